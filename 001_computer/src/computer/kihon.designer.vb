Namespace computer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class kihon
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(kihon))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.マスタ保守ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ユーザマスタToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.機械区分マスタToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.メーカーマスタToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.事象マスタToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.新規作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.内容変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.作業検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.機械検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.全表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.最新のToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.廃却物ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tbc = New System.Windows.Forms.TabControl
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.編集ToolStripMenuItem, Me.表示ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(988, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.マスタ保守ToolStripMenuItem, Me.出力ToolStripMenuItem, Me.終了ToolStripMenuItem})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        Me.ファイルToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.ファイルToolStripMenuItem.Text = "ファイル"
        '
        'マスタ保守ToolStripMenuItem
        '
        Me.マスタ保守ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ユーザマスタToolStripMenuItem, Me.機械区分マスタToolStripMenuItem, Me.メーカーマスタToolStripMenuItem, Me.事象マスタToolStripMenuItem})
        Me.マスタ保守ToolStripMenuItem.Name = "マスタ保守ToolStripMenuItem"
        Me.マスタ保守ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.マスタ保守ToolStripMenuItem.Text = "マスタ保守"
        '
        'ユーザマスタToolStripMenuItem
        '
        Me.ユーザマスタToolStripMenuItem.Name = "ユーザマスタToolStripMenuItem"
        Me.ユーザマスタToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ユーザマスタToolStripMenuItem.Text = "ユーザマスタ"
        '
        '機械区分マスタToolStripMenuItem
        '
        Me.機械区分マスタToolStripMenuItem.Name = "機械区分マスタToolStripMenuItem"
        Me.機械区分マスタToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.機械区分マスタToolStripMenuItem.Text = "機械区分マスタ"
        '
        'メーカーマスタToolStripMenuItem
        '
        Me.メーカーマスタToolStripMenuItem.Name = "メーカーマスタToolStripMenuItem"
        Me.メーカーマスタToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.メーカーマスタToolStripMenuItem.Text = "メーカーマスタ"
        '
        '事象マスタToolStripMenuItem
        '
        Me.事象マスタToolStripMenuItem.Name = "事象マスタToolStripMenuItem"
        Me.事象マスタToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.事象マスタToolStripMenuItem.Text = "事象マスタ"
        '
        '出力ToolStripMenuItem
        '
        Me.出力ToolStripMenuItem.Name = "出力ToolStripMenuItem"
        Me.出力ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.出力ToolStripMenuItem.Text = "CSV出力"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.終了ToolStripMenuItem.Text = "終了"
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規作成ToolStripMenuItem, Me.内容変更ToolStripMenuItem, Me.削除ToolStripMenuItem, Me.検索ToolStripMenuItem})
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.編集ToolStripMenuItem.Text = "編集"
        '
        '新規作成ToolStripMenuItem
        '
        Me.新規作成ToolStripMenuItem.Name = "新規作成ToolStripMenuItem"
        Me.新規作成ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.新規作成ToolStripMenuItem.Text = "新規作成"
        '
        '内容変更ToolStripMenuItem
        '
        Me.内容変更ToolStripMenuItem.Name = "内容変更ToolStripMenuItem"
        Me.内容変更ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.内容変更ToolStripMenuItem.Text = "内容変更"
        '
        '削除ToolStripMenuItem
        '
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        Me.削除ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.削除ToolStripMenuItem.Text = "削除"
        '
        '検索ToolStripMenuItem
        '
        Me.検索ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.作業検索ToolStripMenuItem, Me.機械検索ToolStripMenuItem})
        Me.検索ToolStripMenuItem.Name = "検索ToolStripMenuItem"
        Me.検索ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.検索ToolStripMenuItem.Text = "検索"
        '
        '作業検索ToolStripMenuItem
        '
        Me.作業検索ToolStripMenuItem.Name = "作業検索ToolStripMenuItem"
        Me.作業検索ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.作業検索ToolStripMenuItem.Text = "作業検索"
        '
        '機械検索ToolStripMenuItem
        '
        Me.機械検索ToolStripMenuItem.Name = "機械検索ToolStripMenuItem"
        Me.機械検索ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.機械検索ToolStripMenuItem.Text = "機械検索"
        '
        '表示ToolStripMenuItem
        '
        Me.表示ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.全表示ToolStripMenuItem, Me.最新のToolStripMenuItem, Me.廃却物ToolStripMenuItem})
        Me.表示ToolStripMenuItem.Name = "表示ToolStripMenuItem"
        Me.表示ToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.表示ToolStripMenuItem.Text = "表示"
        '
        '全表示ToolStripMenuItem
        '
        Me.全表示ToolStripMenuItem.Name = "全表示ToolStripMenuItem"
        Me.全表示ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.全表示ToolStripMenuItem.Text = "全表示"
        '
        '最新のToolStripMenuItem
        '
        Me.最新のToolStripMenuItem.Name = "最新のToolStripMenuItem"
        Me.最新のToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.最新のToolStripMenuItem.Text = "最新の情報に更新"
        '
        '廃却物ToolStripMenuItem
        '
        Me.廃却物ToolStripMenuItem.Name = "廃却物ToolStripMenuItem"
        Me.廃却物ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.廃却物ToolStripMenuItem.Text = "廃却物"
        '
        'tbc
        '
        Me.tbc.Location = New System.Drawing.Point(0, 27)
        Me.tbc.Name = "tbc"
        Me.tbc.SelectedIndex = 0
        Me.tbc.Size = New System.Drawing.Size(985, 530)
        Me.tbc.TabIndex = 1
        '
        'kihon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(988, 560)
        Me.Controls.Add(Me.tbc)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "kihon"
        Me.Text = "管理者のノート～コンピュータ編（試用版）～"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マスタ保守ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ユーザマスタToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 機械区分マスタToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents メーカーマスタToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 事象マスタToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新規作成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 内容変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 作業検索ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 機械検索ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最新のToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 廃却物ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbc As System.Windows.Forms.TabControl
    Friend WithEvents 出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
