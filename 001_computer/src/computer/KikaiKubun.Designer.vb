Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KikaiKubun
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KikaiKubun))
        Me.btnHenkou = New System.Windows.Forms.Button
        Me.btnEnd = New System.Windows.Forms.Button
        Me.btnSakujo = New System.Windows.Forms.Button
        Me.BtnTouroku = New System.Windows.Forms.Button
        Me.dgvKikaiKubun = New System.Windows.Forms.DataGridView
        CType(Me.dgvKikaiKubun, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnHenkou
        '
        Me.btnHenkou.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHenkou.Location = New System.Drawing.Point(340, 211)
        Me.btnHenkou.Name = "btnHenkou"
        Me.btnHenkou.Size = New System.Drawing.Size(75, 49)
        Me.btnHenkou.TabIndex = 7
        Me.btnHenkou.Text = "変更する"
        Me.btnHenkou.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(340, 326)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(75, 47)
        Me.btnEnd.TabIndex = 8
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnSakujo
        '
        Me.btnSakujo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSakujo.Location = New System.Drawing.Point(340, 132)
        Me.btnSakujo.Name = "btnSakujo"
        Me.btnSakujo.Size = New System.Drawing.Size(75, 54)
        Me.btnSakujo.TabIndex = 6
        Me.btnSakujo.Text = "削除する"
        Me.btnSakujo.UseVisualStyleBackColor = True
        '
        'BtnTouroku
        '
        Me.BtnTouroku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTouroku.Location = New System.Drawing.Point(340, 56)
        Me.BtnTouroku.Name = "BtnTouroku"
        Me.BtnTouroku.Size = New System.Drawing.Size(75, 57)
        Me.BtnTouroku.TabIndex = 4
        Me.BtnTouroku.Text = "登録する"
        Me.BtnTouroku.UseVisualStyleBackColor = True
        '
        'dgvKikaiKubun
        '
        Me.dgvKikaiKubun.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKikaiKubun.Location = New System.Drawing.Point(2, 1)
        Me.dgvKikaiKubun.Name = "dgvKikaiKubun"
        Me.dgvKikaiKubun.ReadOnly = True
        Me.dgvKikaiKubun.RowTemplate.Height = 21
        Me.dgvKikaiKubun.Size = New System.Drawing.Size(332, 436)
        Me.dgvKikaiKubun.TabIndex = 5
        Me.dgvKikaiKubun.TabStop = False
        '
        'KikaiKubun
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.MistyRose
        Me.ClientSize = New System.Drawing.Size(425, 439)
        Me.Controls.Add(Me.btnHenkou)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSakujo)
        Me.Controls.Add(Me.BtnTouroku)
        Me.Controls.Add(Me.dgvKikaiKubun)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "KikaiKubun"
        Me.Text = "機械区分マスタ"
        CType(Me.dgvKikaiKubun, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHenkou As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnSakujo As System.Windows.Forms.Button
    Friend WithEvents BtnTouroku As System.Windows.Forms.Button
    Friend WithEvents dgvKikaiKubun As System.Windows.Forms.DataGridView
End Class
End Namespace
