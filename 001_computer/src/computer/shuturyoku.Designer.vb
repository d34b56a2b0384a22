Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class shuturyoku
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(shuturyoku))
        Me.MtxtHi1 = New System.Windows.Forms.MaskedTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.MtxtHi2 = New System.Windows.Forms.MaskedTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnshuturyoku = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'MtxtHi1
        '
        Me.MtxtHi1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MtxtHi1.Location = New System.Drawing.Point(82, 26)
        Me.MtxtHi1.Mask = "0000/00/00"
        Me.MtxtHi1.Name = "MtxtHi1"
        Me.MtxtHi1.Size = New System.Drawing.Size(89, 22)
        Me.MtxtHi1.TabIndex = 0
        Me.MtxtHi1.ValidatingType = GetType(Date)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 15)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "発生日時"
        '
        'MtxtHi2
        '
        Me.MtxtHi2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MtxtHi2.Location = New System.Drawing.Point(205, 26)
        Me.MtxtHi2.Mask = "0000/00/00"
        Me.MtxtHi2.Name = "MtxtHi2"
        Me.MtxtHi2.Size = New System.Drawing.Size(89, 22)
        Me.MtxtHi2.TabIndex = 1
        Me.MtxtHi2.ValidatingType = GetType(Date)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(177, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 15)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "～"
        '
        'btnshuturyoku
        '
        Me.btnshuturyoku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnshuturyoku.Location = New System.Drawing.Point(219, 58)
        Me.btnshuturyoku.Name = "btnshuturyoku"
        Me.btnshuturyoku.Size = New System.Drawing.Size(75, 23)
        Me.btnshuturyoku.TabIndex = 2
        Me.btnshuturyoku.Text = "出力"
        Me.btnshuturyoku.UseVisualStyleBackColor = True
        '
        'shuturyoku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Moccasin
        Me.ClientSize = New System.Drawing.Size(309, 93)
        Me.Controls.Add(Me.btnshuturyoku)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MtxtHi2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MtxtHi1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "shuturyoku"
        Me.Text = "CSV出力"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MtxtHi1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MtxtHi2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnshuturyoku As System.Windows.Forms.Button
End Class
End Namespace
