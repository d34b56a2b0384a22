Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnUser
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnUser))
        Me.lblSelect = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioTai = New System.Windows.Forms.RadioButton
        Me.RadioZai = New System.Windows.Forms.RadioButton
        Me.lblBun = New System.Windows.Forms.Label
        Me.lblID = New System.Windows.Forms.Label
        Me.BtnEnd = New System.Windows.Forms.Button
        Me.BtnJikkou = New System.Windows.Forms.Button
        Me.txtMPass = New System.Windows.Forms.TextBox
        Me.txtMail = New System.Windows.Forms.TextBox
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.txtKana = New System.Windows.Forms.TextBox
        Me.txtShimei = New System.Windows.Forms.TextBox
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.txtShainNo = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmbID = New System.Windows.Forms.ComboBox
        Me.btnTantoKensaku = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSelect
        '
        Me.lblSelect.AutoSize = True
        Me.lblSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelect.Location = New System.Drawing.Point(12, 10)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(48, 15)
        Me.lblSelect.TabIndex = 43
        Me.lblSelect.Text = "Label6"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioTai)
        Me.GroupBox1.Controls.Add(Me.RadioZai)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(14, 344)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(153, 44)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "状態"
        '
        'RadioTai
        '
        Me.RadioTai.AutoSize = True
        Me.RadioTai.Location = New System.Drawing.Point(71, 18)
        Me.RadioTai.Name = "RadioTai"
        Me.RadioTai.Size = New System.Drawing.Size(70, 19)
        Me.RadioTai.TabIndex = 1
        Me.RadioTai.TabStop = True
        Me.RadioTai.Text = "退職者"
        Me.RadioTai.UseVisualStyleBackColor = True
        '
        'RadioZai
        '
        Me.RadioZai.AutoSize = True
        Me.RadioZai.Location = New System.Drawing.Point(6, 18)
        Me.RadioZai.Name = "RadioZai"
        Me.RadioZai.Size = New System.Drawing.Size(70, 19)
        Me.RadioZai.TabIndex = 0
        Me.RadioZai.TabStop = True
        Me.RadioZai.Text = "在職者"
        Me.RadioZai.UseVisualStyleBackColor = True
        '
        'lblBun
        '
        Me.lblBun.AutoSize = True
        Me.lblBun.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBun.Location = New System.Drawing.Point(12, 57)
        Me.lblBun.Name = "lblBun"
        Me.lblBun.Size = New System.Drawing.Size(48, 15)
        Me.lblBun.TabIndex = 42
        Me.lblBun.Text = "Label9"
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblID.Location = New System.Drawing.Point(98, 32)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(21, 15)
        Me.lblID.TabIndex = 41
        Me.lblID.Text = "ID"
        '
        'BtnEnd
        '
        Me.BtnEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnEnd.Location = New System.Drawing.Point(277, 353)
        Me.BtnEnd.Name = "BtnEnd"
        Me.BtnEnd.Size = New System.Drawing.Size(91, 35)
        Me.BtnEnd.TabIndex = 40
        Me.BtnEnd.Text = "閉じる"
        Me.BtnEnd.UseVisualStyleBackColor = True
        '
        'BtnJikkou
        '
        Me.BtnJikkou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnJikkou.Location = New System.Drawing.Point(176, 353)
        Me.BtnJikkou.Name = "BtnJikkou"
        Me.BtnJikkou.Size = New System.Drawing.Size(91, 35)
        Me.BtnJikkou.TabIndex = 39
        Me.BtnJikkou.Text = "Button1"
        Me.BtnJikkou.UseVisualStyleBackColor = True
        '
        'txtMPass
        '
        Me.txtMPass.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMPass.Location = New System.Drawing.Point(125, 309)
        Me.txtMPass.Name = "txtMPass"
        Me.txtMPass.Size = New System.Drawing.Size(233, 22)
        Me.txtMPass.TabIndex = 36
        '
        'txtMail
        '
        Me.txtMail.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMail.Location = New System.Drawing.Point(125, 271)
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(233, 22)
        Me.txtMail.TabIndex = 34
        '
        'txtPass
        '
        Me.txtPass.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPass.Location = New System.Drawing.Point(125, 232)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.Size = New System.Drawing.Size(233, 22)
        Me.txtPass.TabIndex = 33
        '
        'txtKana
        '
        Me.txtKana.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKana.ImeMode = System.Windows.Forms.ImeMode.Katakana
        Me.txtKana.Location = New System.Drawing.Point(125, 153)
        Me.txtKana.Name = "txtKana"
        Me.txtKana.Size = New System.Drawing.Size(233, 22)
        Me.txtKana.TabIndex = 28
        '
        'txtShimei
        '
        Me.txtShimei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtShimei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtShimei.Location = New System.Drawing.Point(125, 116)
        Me.txtShimei.Name = "txtShimei"
        Me.txtShimei.Size = New System.Drawing.Size(233, 22)
        Me.txtShimei.TabIndex = 26
        '
        'txtUserID
        '
        Me.txtUserID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUserID.Location = New System.Drawing.Point(125, 193)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(233, 22)
        Me.txtUserID.TabIndex = 31
        '
        'txtShainNo
        '
        Me.txtShainNo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtShainNo.Location = New System.Drawing.Point(125, 78)
        Me.txtShainNo.Name = "txtShainNo"
        Me.txtShainNo.Size = New System.Drawing.Size(67, 22)
        Me.txtShainNo.TabIndex = 24
        Me.txtShainNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(57, 196)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 15)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "ログインID"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(54, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 15)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "社員番号"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(25, 312)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 15)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "メールパスワード"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(38, 274)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 15)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "メールアドレス"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(17, 235)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 15)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "ログインパスワード"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(71, 153)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 15)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "フリガナ"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(84, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 15)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "氏名"
        '
        'CmbID
        '
        Me.CmbID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbID.FormattingEnabled = True
        Me.CmbID.Location = New System.Drawing.Point(125, 29)
        Me.CmbID.Name = "CmbID"
        Me.CmbID.Size = New System.Drawing.Size(121, 23)
        Me.CmbID.TabIndex = 23
        '
        'btnTantoKensaku
        '
        Me.btnTantoKensaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTantoKensaku.Location = New System.Drawing.Point(277, 26)
        Me.btnTantoKensaku.Name = "btnTantoKensaku"
        Me.btnTantoKensaku.Size = New System.Drawing.Size(81, 31)
        Me.btnTantoKensaku.TabIndex = 44
        Me.btnTantoKensaku.Text = "ユーザ検索"
        Me.btnTantoKensaku.UseVisualStyleBackColor = True
        '
        'EnUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(380, 399)
        Me.Controls.Add(Me.btnTantoKensaku)
        Me.Controls.Add(Me.lblSelect)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblBun)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.BtnEnd)
        Me.Controls.Add(Me.BtnJikkou)
        Me.Controls.Add(Me.txtMPass)
        Me.Controls.Add(Me.txtMail)
        Me.Controls.Add(Me.txtPass)
        Me.Controls.Add(Me.txtKana)
        Me.Controls.Add(Me.txtShimei)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.txtShainNo)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmbID)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EnUser"
        Me.Text = "ユーザ入力"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioTai As System.Windows.Forms.RadioButton
    Friend WithEvents RadioZai As System.Windows.Forms.RadioButton
    Friend WithEvents lblBun As System.Windows.Forms.Label
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents BtnEnd As System.Windows.Forms.Button
    Friend WithEvents BtnJikkou As System.Windows.Forms.Button
    Friend WithEvents txtMPass As System.Windows.Forms.TextBox
    Friend WithEvents txtMail As System.Windows.Forms.TextBox
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents txtKana As System.Windows.Forms.TextBox
    Friend WithEvents txtShimei As System.Windows.Forms.TextBox
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents txtShainNo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbID As System.Windows.Forms.ComboBox
    Friend WithEvents btnTantoKensaku As System.Windows.Forms.Button
End Class
End Namespace
