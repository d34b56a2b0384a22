Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KikaiKensaku
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KikaiKensaku))
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnTantoKensaku = New System.Windows.Forms.Button
        Me.dgvKikaiKensaku = New System.Windows.Forms.DataGridView
        Me.btnEnd = New System.Windows.Forms.Button
        Me.btnTorikesi = New System.Windows.Forms.Button
        Me.btnKensaku = New System.Windows.Forms.Button
        Me.txtSettibasyo = New System.Windows.Forms.TextBox
        Me.cmbKTantousya = New System.Windows.Forms.ComboBox
        Me.txtIP = New System.Windows.Forms.TextBox
        Me.cmbMeisyo = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.dgvKikaiKensaku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(183, 15)
        Me.Label6.TabIndex = 72
        Me.Label6.Text = "検索条件を入力してください。"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(11, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(345, 15)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "文字をダブルクリックすると、その機械情報が確認できます。"
        '
        'btnTantoKensaku
        '
        Me.btnTantoKensaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTantoKensaku.Location = New System.Drawing.Point(354, 77)
        Me.btnTantoKensaku.Name = "btnTantoKensaku"
        Me.btnTantoKensaku.Size = New System.Drawing.Size(87, 24)
        Me.btnTantoKensaku.TabIndex = 62
        Me.btnTantoKensaku.Text = "ユーザ検索"
        Me.btnTantoKensaku.UseVisualStyleBackColor = True
        '
        'dgvKikaiKensaku
        '
        Me.dgvKikaiKensaku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKikaiKensaku.Location = New System.Drawing.Point(2, 166)
        Me.dgvKikaiKensaku.Name = "dgvKikaiKensaku"
        Me.dgvKikaiKensaku.ReadOnly = True
        Me.dgvKikaiKensaku.RowTemplate.Height = 21
        Me.dgvKikaiKensaku.Size = New System.Drawing.Size(751, 377)
        Me.dgvKikaiKensaku.TabIndex = 70
        Me.dgvKikaiKensaku.TabStop = False
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(667, 83)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(75, 53)
        Me.btnEnd.TabIndex = 69
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnTorikesi
        '
        Me.btnTorikesi.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTorikesi.Location = New System.Drawing.Point(573, 83)
        Me.btnTorikesi.Name = "btnTorikesi"
        Me.btnTorikesi.Size = New System.Drawing.Size(75, 53)
        Me.btnTorikesi.TabIndex = 68
        Me.btnTorikesi.Text = "取消"
        Me.btnTorikesi.UseVisualStyleBackColor = True
        '
        'btnKensaku
        '
        Me.btnKensaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKensaku.Location = New System.Drawing.Point(479, 83)
        Me.btnKensaku.Name = "btnKensaku"
        Me.btnKensaku.Size = New System.Drawing.Size(75, 53)
        Me.btnKensaku.TabIndex = 67
        Me.btnKensaku.Text = "検索"
        Me.btnKensaku.UseVisualStyleBackColor = True
        '
        'txtSettibasyo
        '
        Me.txtSettibasyo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSettibasyo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSettibasyo.Location = New System.Drawing.Point(103, 114)
        Me.txtSettibasyo.Name = "txtSettibasyo"
        Me.txtSettibasyo.Size = New System.Drawing.Size(338, 22)
        Me.txtSettibasyo.TabIndex = 64
        '
        'cmbKTantousya
        '
        Me.cmbKTantousya.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbKTantousya.FormattingEnabled = True
        Me.cmbKTantousya.Location = New System.Drawing.Point(103, 77)
        Me.cmbKTantousya.Name = "cmbKTantousya"
        Me.cmbKTantousya.Size = New System.Drawing.Size(235, 23)
        Me.cmbKTantousya.TabIndex = 60
        '
        'txtIP
        '
        Me.txtIP.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtIP.Location = New System.Drawing.Point(441, 38)
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(197, 22)
        Me.txtIP.TabIndex = 66
        '
        'cmbMeisyo
        '
        Me.cmbMeisyo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbMeisyo.FormattingEnabled = True
        Me.cmbMeisyo.Location = New System.Drawing.Point(103, 41)
        Me.cmbMeisyo.Name = "cmbMeisyo"
        Me.cmbMeisyo.Size = New System.Drawing.Size(235, 23)
        Me.cmbMeisyo.TabIndex = 58
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(25, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 15)
        Me.Label4.TabIndex = 65
        Me.Label4.Text = "設置場所"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 15)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "機器担当者"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(371, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 15)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "IPアドレス"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 15)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "社内名称"
        '
        'KikaiKensaku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(755, 546)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnTantoKensaku)
        Me.Controls.Add(Me.dgvKikaiKensaku)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnTorikesi)
        Me.Controls.Add(Me.btnKensaku)
        Me.Controls.Add(Me.txtSettibasyo)
        Me.Controls.Add(Me.cmbKTantousya)
        Me.Controls.Add(Me.txtIP)
        Me.Controls.Add(Me.cmbMeisyo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "KikaiKensaku"
        Me.Text = "機械検索"
        CType(Me.dgvKikaiKensaku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnTantoKensaku As System.Windows.Forms.Button
    Friend WithEvents dgvKikaiKensaku As System.Windows.Forms.DataGridView
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnTorikesi As System.Windows.Forms.Button
    Friend WithEvents btnKensaku As System.Windows.Forms.Button
    Friend WithEvents txtSettibasyo As System.Windows.Forms.TextBox
    Friend WithEvents cmbKTantousya As System.Windows.Forms.ComboBox
    Friend WithEvents txtIP As System.Windows.Forms.TextBox
    Friend WithEvents cmbMeisyo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
