Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Jisyo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Jisyo))
        Me.btnHenkou = New System.Windows.Forms.Button
        Me.btnEnd = New System.Windows.Forms.Button
        Me.btnSakujo = New System.Windows.Forms.Button
        Me.BtnTouroku = New System.Windows.Forms.Button
        Me.dgvJisyoKubun = New System.Windows.Forms.DataGridView
        CType(Me.dgvJisyoKubun, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHenkou
        '
        Me.btnHenkou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHenkou.Location = New System.Drawing.Point(340, 211)
        Me.btnHenkou.Name = "btnHenkou"
        Me.btnHenkou.Size = New System.Drawing.Size(75, 49)
        Me.btnHenkou.TabIndex = 12
        Me.btnHenkou.Text = "変更する"
        Me.btnHenkou.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(340, 326)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(75, 47)
        Me.btnEnd.TabIndex = 13
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnSakujo
        '
        Me.btnSakujo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSakujo.Location = New System.Drawing.Point(340, 132)
        Me.btnSakujo.Name = "btnSakujo"
        Me.btnSakujo.Size = New System.Drawing.Size(75, 54)
        Me.btnSakujo.TabIndex = 11
        Me.btnSakujo.Text = "削除する"
        Me.btnSakujo.UseVisualStyleBackColor = True
        '
        'BtnTouroku
        '
        Me.BtnTouroku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTouroku.Location = New System.Drawing.Point(340, 56)
        Me.BtnTouroku.Name = "BtnTouroku"
        Me.BtnTouroku.Size = New System.Drawing.Size(75, 57)
        Me.BtnTouroku.TabIndex = 10
        Me.BtnTouroku.Text = "登録する"
        Me.BtnTouroku.UseVisualStyleBackColor = True
        '
        'dgvJisyoKubun
        '
        Me.dgvJisyoKubun.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvJisyoKubun.Location = New System.Drawing.Point(2, 1)
        Me.dgvJisyoKubun.Name = "dgvJisyoKubun"
        Me.dgvJisyoKubun.ReadOnly = True
        Me.dgvJisyoKubun.RowTemplate.Height = 21
        Me.dgvJisyoKubun.Size = New System.Drawing.Size(332, 437)
        Me.dgvJisyoKubun.TabIndex = 14
        Me.dgvJisyoKubun.TabStop = False
        '
        'Jisyo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.MistyRose
        Me.ClientSize = New System.Drawing.Size(425, 439)
        Me.Controls.Add(Me.btnHenkou)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSakujo)
        Me.Controls.Add(Me.BtnTouroku)
        Me.Controls.Add(Me.dgvJisyoKubun)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Jisyo"
        Me.Text = "事象区分マスタ"
        CType(Me.dgvJisyoKubun, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHenkou As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnSakujo As System.Windows.Forms.Button
    Friend WithEvents BtnTouroku As System.Windows.Forms.Button
    Friend WithEvents dgvJisyoKubun As System.Windows.Forms.DataGridView
End Class
End Namespace
