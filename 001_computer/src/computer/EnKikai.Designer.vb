Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnKikai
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnKikai))
        Me.lblDai = New System.Windows.Forms.Label
        Me.lblBun = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtMeisyo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtHinmei = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtKatamei = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSerial = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbMaker = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.mtxtKounyu = New System.Windows.Forms.MaskedTextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtKeitai = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtKingaku = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.mtxtHaikyaku = New System.Windows.Forms.MaskedTextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtLease = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.mtxtLease = New System.Windows.Forms.MaskedTextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtMac1 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtIP1 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtMac2 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtIP2 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtBasho = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmbTantou = New System.Windows.Forms.ComboBox
        Me.btnTantoKensaku = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtMokuteki = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtBikou = New System.Windows.Forms.TextBox
        Me.btnJikkou = New System.Windows.Forms.Button
        Me.btnEnd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblDai
        '
        Me.lblDai.AutoSize = True
        Me.lblDai.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDai.Location = New System.Drawing.Point(12, 10)
        Me.lblDai.Name = "lblDai"
        Me.lblDai.Size = New System.Drawing.Size(48, 15)
        Me.lblDai.TabIndex = 0
        Me.lblDai.Text = "Label9"
        '
        'lblBun
        '
        Me.lblBun.AutoSize = True
        Me.lblBun.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBun.Location = New System.Drawing.Point(12, 35)
        Me.lblBun.Name = "lblBun"
        Me.lblBun.Size = New System.Drawing.Size(48, 15)
        Me.lblBun.TabIndex = 1
        Me.lblBun.Text = "Label9"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 22)
        Me.Label1.TabIndex = 2
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Text = "社内名称"
        '
        'txtMeisyo
        '
        Me.txtMeisyo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMeisyo.Location = New System.Drawing.Point(130, 65)
        Me.txtMeisyo.Name = "txtMeisyo"
        Me.txtMeisyo.Size = New System.Drawing.Size(233, 22)
        Me.txtMeisyo.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 22)
        Me.Label2.TabIndex = 4
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Text = "品名"
        '
        'txtHinmei
        '
        Me.txtHinmei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHinmei.Location = New System.Drawing.Point(130, 95)
        Me.txtHinmei.Name = "txtHinmei"
        Me.txtHinmei.Size = New System.Drawing.Size(233, 22)
        Me.txtHinmei.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 125)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 22)
        Me.Label3.TabIndex = 6
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Text = "型名"
        '
        'txtKatamei
        '
        Me.txtKatamei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKatamei.Location = New System.Drawing.Point(130, 125)
        Me.txtKatamei.Name = "txtKatamei"
        Me.txtKatamei.Size = New System.Drawing.Size(233, 22)
        Me.txtKatamei.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 155)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 22)
        Me.Label4.TabIndex = 8
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Text = "シリアルナンバー"
        '
        'txtSerial
        '
        Me.txtSerial.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSerial.Location = New System.Drawing.Point(130, 155)
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.Size = New System.Drawing.Size(233, 22)
        Me.txtSerial.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 22)
        Me.Label5.TabIndex = 10
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Text = "メーカー"
        '
        'cmbMaker
        '
        Me.cmbMaker.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbMaker.FormattingEnabled = True
        Me.cmbMaker.Location = New System.Drawing.Point(130, 185)
        Me.cmbMaker.Name = "cmbMaker"
        Me.cmbMaker.Size = New System.Drawing.Size(233, 23)
        Me.cmbMaker.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 216)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 22)
        Me.Label6.TabIndex = 12
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Text = "購入日"
        '
        'mtxtKounyu
        '
        Me.mtxtKounyu.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mtxtKounyu.Location = New System.Drawing.Point(130, 216)
        Me.mtxtKounyu.Mask = "0000/00/00"
        Me.mtxtKounyu.Name = "mtxtKounyu"
        Me.mtxtKounyu.Size = New System.Drawing.Size(89, 22)
        Me.mtxtKounyu.TabIndex = 13
        Me.mtxtKounyu.ValidatingType = GetType(Date)
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 246)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 22)
        Me.Label7.TabIndex = 14
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Text = "購入形態"
        '
        'txtKeitai
        '
        Me.txtKeitai.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKeitai.Location = New System.Drawing.Point(130, 246)
        Me.txtKeitai.Name = "txtKeitai"
        Me.txtKeitai.Size = New System.Drawing.Size(233, 22)
        Me.txtKeitai.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 276)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 22)
        Me.Label8.TabIndex = 16
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label8.Text = "購入金額"
        '
        'txtKingaku
        '
        Me.txtKingaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKingaku.Location = New System.Drawing.Point(130, 276)
        Me.txtKingaku.Name = "txtKingaku"
        Me.txtKingaku.Size = New System.Drawing.Size(100, 22)
        Me.txtKingaku.TabIndex = 17
        Me.txtKingaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 306)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(114, 22)
        Me.Label9.TabIndex = 18
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Text = "廃却日"
        '
        'mtxtHaikyaku
        '
        Me.mtxtHaikyaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mtxtHaikyaku.Location = New System.Drawing.Point(130, 306)
        Me.mtxtHaikyaku.Mask = "0000/00/00"
        Me.mtxtHaikyaku.Name = "mtxtHaikyaku"
        Me.mtxtHaikyaku.Size = New System.Drawing.Size(89, 22)
        Me.mtxtHaikyaku.TabIndex = 19
        Me.mtxtHaikyaku.ValidatingType = GetType(Date)
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(12, 336)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 22)
        Me.Label10.TabIndex = 20
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label10.Text = "リース会社"
        '
        'txtLease
        '
        Me.txtLease.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLease.Location = New System.Drawing.Point(130, 336)
        Me.txtLease.Name = "txtLease"
        Me.txtLease.Size = New System.Drawing.Size(233, 22)
        Me.txtLease.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(12, 366)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(114, 22)
        Me.Label11.TabIndex = 22
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Text = "リース期限"
        '
        'mtxtLease
        '
        Me.mtxtLease.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mtxtLease.Location = New System.Drawing.Point(130, 366)
        Me.mtxtLease.Mask = "0000/00/00"
        Me.mtxtLease.Name = "mtxtLease"
        Me.mtxtLease.Size = New System.Drawing.Size(89, 22)
        Me.mtxtLease.TabIndex = 23
        Me.mtxtLease.ValidatingType = GetType(Date)
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(375, 65)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(126, 22)
        Me.Label12.TabIndex = 24
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label12.Text = "有線MACアドレス"
        '
        'txtMac1
        '
        Me.txtMac1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMac1.Location = New System.Drawing.Point(505, 65)
        Me.txtMac1.Name = "txtMac1"
        Me.txtMac1.Size = New System.Drawing.Size(160, 22)
        Me.txtMac1.TabIndex = 25
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(375, 95)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(126, 22)
        Me.Label13.TabIndex = 26
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label13.Text = "有線IPアドレス"
        '
        'txtIP1
        '
        Me.txtIP1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtIP1.Location = New System.Drawing.Point(505, 95)
        Me.txtIP1.Name = "txtIP1"
        Me.txtIP1.Size = New System.Drawing.Size(160, 22)
        Me.txtIP1.TabIndex = 27
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(375, 125)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(126, 22)
        Me.Label14.TabIndex = 28
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label14.Text = "無線MACアドレス"
        '
        'txtMac2
        '
        Me.txtMac2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMac2.Location = New System.Drawing.Point(505, 125)
        Me.txtMac2.Name = "txtMac2"
        Me.txtMac2.Size = New System.Drawing.Size(160, 22)
        Me.txtMac2.TabIndex = 29
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(375, 155)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(126, 22)
        Me.Label15.TabIndex = 30
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label15.Text = "無線IPアドレス"
        '
        'txtIP2
        '
        Me.txtIP2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtIP2.Location = New System.Drawing.Point(505, 155)
        Me.txtIP2.Name = "txtIP2"
        Me.txtIP2.Size = New System.Drawing.Size(160, 22)
        Me.txtIP2.TabIndex = 31
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(375, 185)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(126, 22)
        Me.Label16.TabIndex = 32
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label16.Text = "設置場所"
        '
        'txtBasho
        '
        Me.txtBasho.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBasho.Location = New System.Drawing.Point(505, 185)
        Me.txtBasho.Name = "txtBasho"
        Me.txtBasho.Size = New System.Drawing.Size(243, 22)
        Me.txtBasho.TabIndex = 33
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(375, 215)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(126, 22)
        Me.Label17.TabIndex = 34
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label17.Text = "機器担当者"
        '
        'cmbTantou
        '
        Me.cmbTantou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbTantou.FormattingEnabled = True
        Me.cmbTantou.Location = New System.Drawing.Point(505, 215)
        Me.cmbTantou.Name = "cmbTantou"
        Me.cmbTantou.Size = New System.Drawing.Size(150, 23)
        Me.cmbTantou.TabIndex = 35
        '
        'btnTantoKensaku
        '
        Me.btnTantoKensaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTantoKensaku.Location = New System.Drawing.Point(663, 213)
        Me.btnTantoKensaku.Name = "btnTantoKensaku"
        Me.btnTantoKensaku.Size = New System.Drawing.Size(88, 27)
        Me.btnTantoKensaku.TabIndex = 36
        Me.btnTantoKensaku.Text = "ユーザ検索"
        Me.btnTantoKensaku.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(375, 246)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(126, 22)
        Me.Label18.TabIndex = 37
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label18.Text = "使用目的"
        '
        'txtMokuteki
        '
        Me.txtMokuteki.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMokuteki.Location = New System.Drawing.Point(505, 246)
        Me.txtMokuteki.Name = "txtMokuteki"
        Me.txtMokuteki.Size = New System.Drawing.Size(243, 22)
        Me.txtMokuteki.TabIndex = 38
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(375, 276)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(126, 22)
        Me.Label19.TabIndex = 39
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label19.Text = "備考"
        '
        'txtBikou
        '
        Me.txtBikou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBikou.Location = New System.Drawing.Point(505, 276)
        Me.txtBikou.Multiline = True
        Me.txtBikou.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(243, 112)
        Me.txtBikou.TabIndex = 40
        '
        'btnJikkou
        '
        Me.btnJikkou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnJikkou.Location = New System.Drawing.Point(555, 423)
        Me.btnJikkou.Name = "btnJikkou"
        Me.btnJikkou.Size = New System.Drawing.Size(91, 35)
        Me.btnJikkou.TabIndex = 41
        Me.btnJikkou.Text = "Button1"
        Me.btnJikkou.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(656, 423)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(91, 35)
        Me.btnEnd.TabIndex = 42
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'EnKikai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(760, 470)
        Me.Controls.Add(Me.lblDai)
        Me.Controls.Add(Me.lblBun)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMeisyo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtHinmei)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtKatamei)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSerial)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbMaker)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.mtxtKounyu)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtKeitai)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtKingaku)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.mtxtHaikyaku)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtLease)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.mtxtLease)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtMac1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtIP1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtMac2)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtIP2)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtBasho)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.cmbTantou)
        Me.Controls.Add(Me.btnTantoKensaku)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtMokuteki)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtBikou)
        Me.Controls.Add(Me.btnJikkou)
        Me.Controls.Add(Me.btnEnd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "EnKikai"
        Me.Text = "機械入力"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDai As System.Windows.Forms.Label
    Friend WithEvents lblBun As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMeisyo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHinmei As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtKatamei As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSerial As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbMaker As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents mtxtKounyu As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtKeitai As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtKingaku As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents mtxtHaikyaku As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtLease As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents mtxtLease As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtMac1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtIP1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtMac2 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtIP2 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtBasho As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbTantou As System.Windows.Forms.ComboBox
    Friend WithEvents btnTantoKensaku As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtMokuteki As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtBikou As System.Windows.Forms.TextBox
    Friend WithEvents btnJikkou As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
End Class
End Namespace
