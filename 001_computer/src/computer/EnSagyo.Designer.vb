Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnSagyo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnSagyo))
        Me.lblBun = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.mtxtHassei = New System.Windows.Forms.MaskedTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtBasho = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbPC = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbJisho = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtJisho = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbRenraku = New System.Windows.Forms.ComboBox
        Me.btnRenrakuKensaku = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbTantou = New System.Windows.Forms.ComboBox
        Me.btnTantoKensaku = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtTaiou = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.mtxtKaiketsu = New System.Windows.Forms.MaskedTextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtJikan = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtHiyou = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.mtxtNouki = New System.Windows.Forms.MaskedTextBox
        Me.btnJikkou = New System.Windows.Forms.Button
        Me.btnEnd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblBun
        '
        Me.lblBun.AutoSize = True
        Me.lblBun.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBun.Location = New System.Drawing.Point(12, 12)
        Me.lblBun.Name = "lblBun"
        Me.lblBun.Size = New System.Drawing.Size(48, 15)
        Me.lblBun.TabIndex = 0
        Me.lblBun.Text = "Label9"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 22)
        Me.Label1.TabIndex = 1
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Text = "発生日時"
        '
        'mtxtHassei
        '
        Me.mtxtHassei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mtxtHassei.Location = New System.Drawing.Point(108, 45)
        Me.mtxtHassei.Mask = "0000/00/00"
        Me.mtxtHassei.Name = "mtxtHassei"
        Me.mtxtHassei.Size = New System.Drawing.Size(89, 22)
        Me.mtxtHassei.TabIndex = 2
        Me.mtxtHassei.ValidatingType = GetType(Date)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 22)
        Me.Label2.TabIndex = 3
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Text = "発生場所"
        '
        'txtBasho
        '
        Me.txtBasho.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBasho.Location = New System.Drawing.Point(108, 75)
        Me.txtBasho.Name = "txtBasho"
        Me.txtBasho.Size = New System.Drawing.Size(233, 22)
        Me.txtBasho.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 22)
        Me.Label3.TabIndex = 5
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Text = "社内名称"
        '
        'cmbPC
        '
        Me.cmbPC.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbPC.FormattingEnabled = True
        Me.cmbPC.Location = New System.Drawing.Point(108, 105)
        Me.cmbPC.Name = "cmbPC"
        Me.cmbPC.Size = New System.Drawing.Size(233, 23)
        Me.cmbPC.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 22)
        Me.Label4.TabIndex = 7
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Text = "事象区分"
        '
        'cmbJisho
        '
        Me.cmbJisho.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbJisho.FormattingEnabled = True
        Me.cmbJisho.Location = New System.Drawing.Point(108, 136)
        Me.cmbJisho.Name = "cmbJisho"
        Me.cmbJisho.Size = New System.Drawing.Size(233, 23)
        Me.cmbJisho.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 167)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 22)
        Me.Label5.TabIndex = 9
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Text = "事象内容"
        '
        'txtJisho
        '
        Me.txtJisho.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJisho.Location = New System.Drawing.Point(108, 167)
        Me.txtJisho.Multiline = True
        Me.txtJisho.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtJisho.Name = "txtJisho"
        Me.txtJisho.Size = New System.Drawing.Size(430, 60)
        Me.txtJisho.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 235)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 22)
        Me.Label6.TabIndex = 11
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Text = "連絡者"
        '
        'cmbRenraku
        '
        Me.cmbRenraku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbRenraku.FormattingEnabled = True
        Me.cmbRenraku.Location = New System.Drawing.Point(108, 235)
        Me.cmbRenraku.Name = "cmbRenraku"
        Me.cmbRenraku.Size = New System.Drawing.Size(193, 23)
        Me.cmbRenraku.TabIndex = 12
        '
        'btnRenrakuKensaku
        '
        Me.btnRenrakuKensaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRenrakuKensaku.Location = New System.Drawing.Point(309, 233)
        Me.btnRenrakuKensaku.Name = "btnRenrakuKensaku"
        Me.btnRenrakuKensaku.Size = New System.Drawing.Size(88, 27)
        Me.btnRenrakuKensaku.TabIndex = 13
        Me.btnRenrakuKensaku.Text = "ユーザ検索"
        Me.btnRenrakuKensaku.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 266)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 22)
        Me.Label7.TabIndex = 14
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Text = "担当者"
        '
        'cmbTantou
        '
        Me.cmbTantou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbTantou.FormattingEnabled = True
        Me.cmbTantou.Location = New System.Drawing.Point(108, 266)
        Me.cmbTantou.Name = "cmbTantou"
        Me.cmbTantou.Size = New System.Drawing.Size(193, 23)
        Me.cmbTantou.TabIndex = 15
        '
        'btnTantoKensaku
        '
        Me.btnTantoKensaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTantoKensaku.Location = New System.Drawing.Point(309, 264)
        Me.btnTantoKensaku.Name = "btnTantoKensaku"
        Me.btnTantoKensaku.Size = New System.Drawing.Size(88, 27)
        Me.btnTantoKensaku.TabIndex = 16
        Me.btnTantoKensaku.Text = "ユーザ検索"
        Me.btnTantoKensaku.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 297)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 22)
        Me.Label8.TabIndex = 17
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label8.Text = "対応内容"
        '
        'txtTaiou
        '
        Me.txtTaiou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTaiou.Location = New System.Drawing.Point(108, 297)
        Me.txtTaiou.Multiline = True
        Me.txtTaiou.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTaiou.Name = "txtTaiou"
        Me.txtTaiou.Size = New System.Drawing.Size(430, 60)
        Me.txtTaiou.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 365)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 22)
        Me.Label9.TabIndex = 19
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Text = "解決日時"
        '
        'mtxtKaiketsu
        '
        Me.mtxtKaiketsu.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mtxtKaiketsu.Location = New System.Drawing.Point(108, 365)
        Me.mtxtKaiketsu.Mask = "0000/00/00"
        Me.mtxtKaiketsu.Name = "mtxtKaiketsu"
        Me.mtxtKaiketsu.Size = New System.Drawing.Size(89, 22)
        Me.mtxtKaiketsu.TabIndex = 20
        Me.mtxtKaiketsu.ValidatingType = GetType(Date)
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 395)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 22)
        Me.Label10.TabIndex = 21
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label10.Text = "作業時間"
        '
        'txtJikan
        '
        Me.txtJikan.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJikan.Location = New System.Drawing.Point(108, 395)
        Me.txtJikan.Name = "txtJikan"
        Me.txtJikan.Size = New System.Drawing.Size(80, 22)
        Me.txtJikan.TabIndex = 22
        Me.txtJikan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 425)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(92, 22)
        Me.Label11.TabIndex = 23
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Text = "費用"
        '
        'txtHiyou
        '
        Me.txtHiyou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHiyou.Location = New System.Drawing.Point(108, 425)
        Me.txtHiyou.Name = "txtHiyou"
        Me.txtHiyou.Size = New System.Drawing.Size(80, 22)
        Me.txtHiyou.TabIndex = 24
        Me.txtHiyou.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 455)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 22)
        Me.Label12.TabIndex = 25
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label12.Text = "納期"
        '
        'mtxtNouki
        '
        Me.mtxtNouki.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mtxtNouki.Location = New System.Drawing.Point(108, 455)
        Me.mtxtNouki.Mask = "0000/00/00"
        Me.mtxtNouki.Name = "mtxtNouki"
        Me.mtxtNouki.Size = New System.Drawing.Size(89, 22)
        Me.mtxtNouki.TabIndex = 26
        Me.mtxtNouki.ValidatingType = GetType(Date)
        '
        'btnJikkou
        '
        Me.btnJikkou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJikkou.Location = New System.Drawing.Point(350, 513)
        Me.btnJikkou.Name = "btnJikkou"
        Me.btnJikkou.Size = New System.Drawing.Size(91, 35)
        Me.btnJikkou.TabIndex = 27
        Me.btnJikkou.Text = "Button1"
        Me.btnJikkou.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(451, 513)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(91, 35)
        Me.btnEnd.TabIndex = 28
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'EnSagyo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(560, 560)
        Me.Controls.Add(Me.lblBun)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.mtxtHassei)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtBasho)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbPC)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbJisho)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtJisho)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbRenraku)
        Me.Controls.Add(Me.btnRenrakuKensaku)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbTantou)
        Me.Controls.Add(Me.btnTantoKensaku)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtTaiou)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.mtxtKaiketsu)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtJikan)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtHiyou)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.mtxtNouki)
        Me.Controls.Add(Me.btnJikkou)
        Me.Controls.Add(Me.btnEnd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EnSagyo"
        Me.Text = "作業入力"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBun As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mtxtHassei As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBasho As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbPC As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbJisho As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtJisho As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbRenraku As System.Windows.Forms.ComboBox
    Friend WithEvents btnRenrakuKensaku As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbTantou As System.Windows.Forms.ComboBox
    Friend WithEvents btnTantoKensaku As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTaiou As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents mtxtKaiketsu As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtJikan As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtHiyou As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents mtxtNouki As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnJikkou As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
End Class
End Namespace
