Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Henkou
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Henkou))
        Me.txtNaiyo = New System.Windows.Forms.TextBox()
        Me.lblNaiyo = New System.Windows.Forms.Label()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnTouroku = New System.Windows.Forms.Button()
        Me.lblBun = New System.Windows.Forms.Label()
        Me.CmbHenkou = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'txtNaiyo
        '
        Me.txtNaiyo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNaiyo.Location = New System.Drawing.Point(13, 113)
        Me.txtNaiyo.Name = "txtNaiyo"
        Me.txtNaiyo.Size = New System.Drawing.Size(185, 22)
        Me.txtNaiyo.TabIndex = 10
        '
        'lblNaiyo
        '
        Me.lblNaiyo.AutoSize = True
        Me.lblNaiyo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNaiyo.Location = New System.Drawing.Point(11, 88)
        Me.lblNaiyo.Name = "lblNaiyo"
        Me.lblNaiyo.Size = New System.Drawing.Size(48, 15)
        Me.lblNaiyo.TabIndex = 14
        Me.lblNaiyo.Text = "Label1"
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(204, 113)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(75, 23)
        Me.btnEnd.TabIndex = 12
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnTouroku
        '
        Me.btnTouroku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTouroku.Location = New System.Drawing.Point(204, 77)
        Me.btnTouroku.Name = "btnTouroku"
        Me.btnTouroku.Size = New System.Drawing.Size(75, 23)
        Me.btnTouroku.TabIndex = 11
        Me.btnTouroku.Text = "変更登録"
        Me.btnTouroku.UseVisualStyleBackColor = True
        '
        'lblBun
        '
        Me.lblBun.AutoSize = True
        Me.lblBun.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBun.Location = New System.Drawing.Point(11, 19)
        Me.lblBun.Name = "lblBun"
        Me.lblBun.Size = New System.Drawing.Size(48, 15)
        Me.lblBun.TabIndex = 13
        Me.lblBun.Text = "Label1"
        '
        'CmbHenkou
        '
        Me.CmbHenkou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbHenkou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbHenkou.FormattingEnabled = True
        Me.CmbHenkou.Location = New System.Drawing.Point(13, 44)
        Me.CmbHenkou.Name = "CmbHenkou"
        Me.CmbHenkou.Size = New System.Drawing.Size(185, 23)
        Me.CmbHenkou.TabIndex = 9
        '
        'Henkou
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(291, 155)
        Me.Controls.Add(Me.txtNaiyo)
        Me.Controls.Add(Me.lblNaiyo)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnTouroku)
        Me.Controls.Add(Me.lblBun)
        Me.Controls.Add(Me.CmbHenkou)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Henkou"
        Me.Text = "変更"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNaiyo As System.Windows.Forms.TextBox
    Friend WithEvents lblNaiyo As System.Windows.Forms.Label
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnTouroku As System.Windows.Forms.Button
    Friend WithEvents lblBun As System.Windows.Forms.Label
    Friend WithEvents CmbHenkou As System.Windows.Forms.ComboBox
End Class
End Namespace
