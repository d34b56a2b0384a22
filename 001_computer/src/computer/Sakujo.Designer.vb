Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sakujo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Sakujo))
        Me.btnEnd = New System.Windows.Forms.Button
        Me.btnSakujo = New System.Windows.Forms.Button
        Me.lblBun = New System.Windows.Forms.Label
        Me.CmbSakujo = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(247, 57)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(62, 23)
        Me.btnEnd.TabIndex = 6
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnSakujo
        '
        Me.btnSakujo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSakujo.Location = New System.Drawing.Point(247, 20)
        Me.btnSakujo.Name = "btnSakujo"
        Me.btnSakujo.Size = New System.Drawing.Size(62, 23)
        Me.btnSakujo.TabIndex = 5
        Me.btnSakujo.Text = "削除"
        Me.btnSakujo.UseVisualStyleBackColor = True
        '
        'lblBun
        '
        Me.lblBun.AutoSize = True
        Me.lblBun.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBun.Location = New System.Drawing.Point(2, 24)
        Me.lblBun.Name = "lblBun"
        Me.lblBun.Size = New System.Drawing.Size(48, 15)
        Me.lblBun.TabIndex = 4
        Me.lblBun.Text = "Label1"
        '
        'CmbSakujo
        '
        Me.CmbSakujo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSakujo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbSakujo.FormattingEnabled = True
        Me.CmbSakujo.Location = New System.Drawing.Point(10, 58)
        Me.CmbSakujo.Name = "CmbSakujo"
        Me.CmbSakujo.Size = New System.Drawing.Size(185, 23)
        Me.CmbSakujo.TabIndex = 3
        '
        'Sakujo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(313, 101)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSakujo)
        Me.Controls.Add(Me.lblBun)
        Me.Controls.Add(Me.CmbSakujo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Sakujo"
        Me.Text = "削除"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnSakujo As System.Windows.Forms.Button
    Friend WithEvents lblBun As System.Windows.Forms.Label
    Friend WithEvents CmbSakujo As System.Windows.Forms.ComboBox
End Class
End Namespace
