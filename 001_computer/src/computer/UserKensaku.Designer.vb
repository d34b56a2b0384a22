Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserKensaku
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserKensaku))
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnEnd = New System.Windows.Forms.Button
        Me.btnTorikesi = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.dgvUser = New System.Windows.Forms.DataGridView
        Me.txtSimei = New System.Windows.Forms.TextBox
        Me.txtKana = New System.Windows.Forms.TextBox
        Me.txtBan2 = New System.Windows.Forms.TextBox
        Me.txtBan = New System.Windows.Forms.TextBox
        Me.btnKensaku = New System.Windows.Forms.Button
        Me.CheckTaisyoku = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.dgvUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(183, 15)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "検索条件を入力してください。"
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(622, 81)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(63, 45)
        Me.btnEnd.TabIndex = 26
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnTorikesi
        '
        Me.btnTorikesi.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTorikesi.Location = New System.Drawing.Point(622, 25)
        Me.btnTorikesi.Name = "btnTorikesi"
        Me.btnTorikesi.Size = New System.Drawing.Size(63, 45)
        Me.btnTorikesi.TabIndex = 25
        Me.btnTorikesi.Text = "取消"
        Me.btnTorikesi.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(249, 15)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "該当する氏名をダブルクリックしてください。"
        '
        'dgvUser
        '
        Me.dgvUser.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUser.Location = New System.Drawing.Point(2, 145)
        Me.dgvUser.Name = "dgvUser"
        Me.dgvUser.ReadOnly = True
        Me.dgvUser.RowTemplate.Height = 21
        Me.dgvUser.Size = New System.Drawing.Size(692, 395)
        Me.dgvUser.TabIndex = 27
        Me.dgvUser.TabStop = False
        '
        'txtSimei
        '
        Me.txtSimei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSimei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSimei.Location = New System.Drawing.Point(215, 77)
        Me.txtSimei.Name = "txtSimei"
        Me.txtSimei.Size = New System.Drawing.Size(236, 22)
        Me.txtSimei.TabIndex = 22
        '
        'txtKana
        '
        Me.txtKana.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKana.ImeMode = System.Windows.Forms.ImeMode.Katakana
        Me.txtKana.Location = New System.Drawing.Point(215, 41)
        Me.txtKana.Name = "txtKana"
        Me.txtKana.Size = New System.Drawing.Size(236, 22)
        Me.txtKana.TabIndex = 20
        '
        'txtBan2
        '
        Me.txtBan2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBan2.Location = New System.Drawing.Point(92, 69)
        Me.txtBan2.Name = "txtBan2"
        Me.txtBan2.Size = New System.Drawing.Size(37, 22)
        Me.txtBan2.TabIndex = 17
        '
        'txtBan
        '
        Me.txtBan.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBan.Location = New System.Drawing.Point(26, 69)
        Me.txtBan.Name = "txtBan"
        Me.txtBan.Size = New System.Drawing.Size(37, 22)
        Me.txtBan.TabIndex = 15
        '
        'btnKensaku
        '
        Me.btnKensaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKensaku.Location = New System.Drawing.Point(550, 81)
        Me.btnKensaku.Name = "btnKensaku"
        Me.btnKensaku.Size = New System.Drawing.Size(63, 45)
        Me.btnKensaku.TabIndex = 24
        Me.btnKensaku.Text = "検索"
        Me.btnKensaku.UseVisualStyleBackColor = True
        '
        'CheckTaisyoku
        '
        Me.CheckTaisyoku.AutoSize = True
        Me.CheckTaisyoku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckTaisyoku.Location = New System.Drawing.Point(467, 60)
        Me.CheckTaisyoku.Name = "CheckTaisyoku"
        Me.CheckTaisyoku.Size = New System.Drawing.Size(98, 19)
        Me.CheckTaisyoku.TabIndex = 23
        Me.CheckTaisyoku.Text = "退職者含む"
        Me.CheckTaisyoku.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(155, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 15)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "氏名"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(155, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 15)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "フリガナ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(69, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 15)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "～"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 15)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "社員番号"
        '
        'UserKensaku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(696, 542)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnTorikesi)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dgvUser)
        Me.Controls.Add(Me.txtSimei)
        Me.Controls.Add(Me.txtKana)
        Me.Controls.Add(Me.txtBan2)
        Me.Controls.Add(Me.txtBan)
        Me.Controls.Add(Me.btnKensaku)
        Me.Controls.Add(Me.CheckTaisyoku)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "UserKensaku"
        Me.Text = "ユーザ検索"
        CType(Me.dgvUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnTorikesi As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dgvUser As System.Windows.Forms.DataGridView
    Friend WithEvents txtSimei As System.Windows.Forms.TextBox
    Friend WithEvents txtKana As System.Windows.Forms.TextBox
    Friend WithEvents txtBan2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBan As System.Windows.Forms.TextBox
    Friend WithEvents btnKensaku As System.Windows.Forms.Button
    Friend WithEvents CheckTaisyoku As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
