Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SagyoKensaku
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SagyoKensaku))
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnRenrakuKensaku = New System.Windows.Forms.Button
        Me.dgvSagyoKensaku = New System.Windows.Forms.DataGridView
        Me.btnEnd = New System.Windows.Forms.Button
        Me.btnTorikesi = New System.Windows.Forms.Button
        Me.btnKensaku = New System.Windows.Forms.Button
        Me.cmbRenraku = New System.Windows.Forms.ComboBox
        Me.txtJisyo = New System.Windows.Forms.TextBox
        Me.cmbMeisyo = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.MtxtHi2 = New System.Windows.Forms.MaskedTextBox
        Me.MtxtHi1 = New System.Windows.Forms.MaskedTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.dgvSagyoKensaku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(183, 15)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "検索条件を入力してください。"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(345, 15)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "文字をダブルクリックすると、その作業内容が確認できます。"
        '
        'btnRenrakuKensaku
        '
        Me.btnRenrakuKensaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRenrakuKensaku.Location = New System.Drawing.Point(325, 117)
        Me.btnRenrakuKensaku.Name = "btnRenrakuKensaku"
        Me.btnRenrakuKensaku.Size = New System.Drawing.Size(88, 27)
        Me.btnRenrakuKensaku.TabIndex = 27
        Me.btnRenrakuKensaku.Text = "ユーザ検索"
        Me.btnRenrakuKensaku.UseVisualStyleBackColor = True
        '
        'dgvSagyoKensaku
        '
        Me.dgvSagyoKensaku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSagyoKensaku.Location = New System.Drawing.Point(2, 173)
        Me.dgvSagyoKensaku.Name = "dgvSagyoKensaku"
        Me.dgvSagyoKensaku.ReadOnly = True
        Me.dgvSagyoKensaku.RowTemplate.Height = 21
        Me.dgvSagyoKensaku.Size = New System.Drawing.Size(751, 371)
        Me.dgvSagyoKensaku.TabIndex = 32
        Me.dgvSagyoKensaku.TabStop = False
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(668, 91)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(75, 53)
        Me.btnEnd.TabIndex = 31
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnTorikesi
        '
        Me.btnTorikesi.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTorikesi.Location = New System.Drawing.Point(572, 91)
        Me.btnTorikesi.Name = "btnTorikesi"
        Me.btnTorikesi.Size = New System.Drawing.Size(75, 53)
        Me.btnTorikesi.TabIndex = 29
        Me.btnTorikesi.Text = "取消"
        Me.btnTorikesi.UseVisualStyleBackColor = True
        '
        'btnKensaku
        '
        Me.btnKensaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKensaku.Location = New System.Drawing.Point(475, 91)
        Me.btnKensaku.Name = "btnKensaku"
        Me.btnKensaku.Size = New System.Drawing.Size(75, 53)
        Me.btnKensaku.TabIndex = 28
        Me.btnKensaku.Text = "検索"
        Me.btnKensaku.UseVisualStyleBackColor = True
        '
        'cmbRenraku
        '
        Me.cmbRenraku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbRenraku.FormattingEnabled = True
        Me.cmbRenraku.Location = New System.Drawing.Point(116, 117)
        Me.cmbRenraku.Name = "cmbRenraku"
        Me.cmbRenraku.Size = New System.Drawing.Size(193, 23)
        Me.cmbRenraku.TabIndex = 26
        '
        'txtJisyo
        '
        Me.txtJisyo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJisyo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtJisyo.Location = New System.Drawing.Point(116, 79)
        Me.txtJisyo.Name = "txtJisyo"
        Me.txtJisyo.Size = New System.Drawing.Size(297, 22)
        Me.txtJisyo.TabIndex = 24
        '
        'cmbMeisyo
        '
        Me.cmbMeisyo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbMeisyo.FormattingEnabled = True
        Me.cmbMeisyo.Location = New System.Drawing.Point(450, 41)
        Me.cmbMeisyo.Name = "cmbMeisyo"
        Me.cmbMeisyo.Size = New System.Drawing.Size(259, 23)
        Me.cmbMeisyo.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(218, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 15)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "～"
        '
        'MtxtHi2
        '
        Me.MtxtHi2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MtxtHi2.Location = New System.Drawing.Point(248, 40)
        Me.MtxtHi2.Mask = "0000/00/00"
        Me.MtxtHi2.Name = "MtxtHi2"
        Me.MtxtHi2.Size = New System.Drawing.Size(89, 22)
        Me.MtxtHi2.TabIndex = 20
        Me.MtxtHi2.ValidatingType = GetType(Date)
        '
        'MtxtHi1
        '
        Me.MtxtHi1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MtxtHi1.Location = New System.Drawing.Point(116, 40)
        Me.MtxtHi1.Mask = "0000/00/00"
        Me.MtxtHi1.Name = "MtxtHi1"
        Me.MtxtHi1.Size = New System.Drawing.Size(89, 22)
        Me.MtxtHi1.TabIndex = 18
        Me.MtxtHi1.ValidatingType = GetType(Date)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(53, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 15)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "連絡者"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(38, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 15)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "事象内容"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(372, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 15)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "社内名称"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(38, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 15)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "発生日時"
        '
        'SagyoKensaku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(755, 546)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnRenrakuKensaku)
        Me.Controls.Add(Me.dgvSagyoKensaku)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnTorikesi)
        Me.Controls.Add(Me.btnKensaku)
        Me.Controls.Add(Me.cmbRenraku)
        Me.Controls.Add(Me.txtJisyo)
        Me.Controls.Add(Me.cmbMeisyo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.MtxtHi2)
        Me.Controls.Add(Me.MtxtHi1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SagyoKensaku"
        Me.Text = "作業検索"
        CType(Me.dgvSagyoKensaku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnRenrakuKensaku As System.Windows.Forms.Button
    Friend WithEvents dgvSagyoKensaku As System.Windows.Forms.DataGridView
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnTorikesi As System.Windows.Forms.Button
    Friend WithEvents btnKensaku As System.Windows.Forms.Button
    Friend WithEvents cmbRenraku As System.Windows.Forms.ComboBox
    Friend WithEvents txtJisyo As System.Windows.Forms.TextBox
    Friend WithEvents cmbMeisyo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MtxtHi2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MtxtHi1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
