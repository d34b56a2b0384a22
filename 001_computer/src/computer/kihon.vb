' Main form that lists work records (発生) on its first tab and, on each later tab, the machines of
' one machine category. Every read query goes through sql(), and the result is then read from
' ds.Tables("保存"). Each query therefore replaces the previous result, so anything still needed,
' such as the category list copied into dai, must be saved before the next call. Tab index k ≥ 1
' maps to dgvKikai(k - 1), dai(k - 1, …) and KanriSW(k - 1). Grids are built in Kihon_Load,
' MySagyo and Mykikai, and dgvsagyosw and dgvkikaisw track whether each one is on its page. Menu
' handlers reload or filter lists, delete rows with parameterized commands, or copy the selected
' row into shared variables and then open the EnSagyo or EnKikai dialog.
Imports System.Data.SqlClient
Namespace computer
Public Class kihon
    ''' <summary>
    ''' Grid on tab 0 for work records; each MySagyo call creates a new one, and dgvsagyosw tells
    ''' whether one is currently placed on the page.
    ''' </summary>
    Dim dgvSagyo As DataGridView
    ''' <summary>
    ''' One grid per machine category, indexed by tab index minus one; Load gives it
    ''' category-count-plus-one slots because VB ReDim takes an upper bound.
    ''' </summary>
    Dim dgvKikai() As DataGridView
    ''' <summary>
    ''' fm1 and fm2 tell Kihon_SizeChanged that the work grid or the machine grids exist, so a
    ''' resize that comes before Load has built them changes nothing.
    ''' </summary>
    Dim fm1 As Boolean = False
    Dim fm2 As Boolean = False
    ''' <summary>
    ''' Filter mode for each category tab: 0 while it lists machines in use (廃却日 NULL or the
    ''' sentinel), 1 while it lists disposed ones. The 表示 and 廃却物 menu handlers read and flip it.
    ''' </summary>
    Dim KanriSW() As Integer
    ''' <summary>
    ''' True while a work grid is placed on tab 0. 最新 sets it back to False after clearing the page,
    ''' so the next load that returns rows builds a new grid through MySagyo.
    ''' </summary>
    Dim dgvsagyosw As Boolean = False
    ''' <summary>
    ''' Per-category flag that the grid has been placed on its tab and has columns; it starts with
    ''' one slot and Load resizes it to match dgvKikai.
    ''' </summary>
    Dim dgvkikaisw(0) As Boolean

    ''' <summary>
    ''' Builds tab 0 from the unresolved work records, then adds one tab per machine category in
    ''' 機械区分 order. The first query on 発生 only tests whether any work records exist; the grid itself
    ''' is filled from the joined query.
    ''' </summary>
    Private Sub Kihon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Call sql("select * from 発生")              '発生テーブルを読む

        '発生（作業）一覧シート登録
        tbc.TabPages.Add(0, "作業一覧")

        ' Tab 0 gets a grid only when 発生 has at least one row; otherwise dgvsagyosw stays False
        ' and 全表示 or 最新 create the grid later.
        If ds.Tables("保存").Rows.Count <> 0 Then

            ' convert(char, …, 111) turns each date into a yyyy/mm/dd string padded with trailing
            ' blanks, which is why every date cell is trimmed below. Column order sets the indexes
            ' the other handlers use: 0 ID, 3 社内名称, 4 事象区分 text, 6 連絡者 (ユーザ2), 8 担当者 (ユーザ1).
            SQLSTR = "select 発生.ID,convert(char,発生.発生日時,111) 発生日時,発生.発生場所,機械.社内名称,事象.事象内容,発生.事象内容,"
            SQLSTR &= " ユーザ2.氏名,convert(char,発生.解決日時,111) 解決日時,ユーザ1.氏名,発生.対応内容,発生.作業時間,発生.費用,convert(char,発生.納期,111) 納期 "
            SQLSTR &= " from ((((発生 left join 機械 on 発生.機械ID = 機械.機械ID)"
            SQLSTR &= " left join 事象区分 AS 事象 on 発生.事象区分 = 事象.事象区分) "
            SQLSTR &= " left join ユーザ AS ユーザ1 on 発生.担当者コード = ユーザ1.ID) "
            SQLSTR &= " left join ユーザ AS ユーザ2 on 発生.連絡者コード = ユーザ2.ID)"
            ' A resolution date equal to the sentinel '1900/01/01' counts as unresolved, the same
            ' as NULL; ordering by ID after the date keeps records with the same date in a fixed
            ' order.
            SQLSTR &= " where (発生.解決日時 is null or 発生.解決日時 = '1900/01/01' ) order by 発生.発生日時 asc,発生.ID asc"
            Call sql(SQLSTR)
            ' Columns 1, 7 and 12 are the three converted dates. A sentinel value becomes an empty
            ' string and any other value loses its padding, so the grid shows a blank instead of
            ' the sentinel.
            For i = 0 To ds.Tables("保存").Rows.Count - 1

                If Trim(ds.Tables("保存").Rows(i).Item(1)) = "1900/01/01" Then      '発生日時 nullか？
                    ds.Tables("保存").Rows(i).Item(1) = ""
                Else
                    ds.Tables("保存").Rows(i).Item(1) = Trim(ds.Tables("保存").Rows(i).Item(1))
                End If

                If Trim(ds.Tables("保存").Rows(i).Item(7)) = "1900/01/01" Then      '解決日時 nullか？
                    ds.Tables("保存").Rows(i).Item(7) = ""
                Else
                    ds.Tables("保存").Rows(i).Item(7) = Trim(ds.Tables("保存").Rows(i).Item(7))
                End If

                If Trim(ds.Tables("保存").Rows(i).Item(12)) = "1900/01/01" Then     '納期　nullか？
                    ds.Tables("保存").Rows(i).Item(12) = ""
                Else
                    ds.Tables("保存").Rows(i).Item(12) = Trim(ds.Tables("保存").Rows(i).Item(12))
                End If
            Next
            Call MySagyo() '作業一覧シート設定

        End If

        SQLSTR = ""
        '機械区分テーブルを読む
        Call sql("select * from 機械区分 order by 機械区分")

        ' VB ReDim takes the upper bound, so with 4 categories dgvKikai and KanriSW get 5 slots
        ' and dai becomes 5 x 2.
        ReDim dgvKikai(ds.Tables("保存").Rows.Count)      '機械区分ごとのdgv機械一覧シート
        ReDim dai(ds.Tables("保存").Rows.Count, 1)         '機械区分一覧
        ReDim KanriSW(ds.Tables("保存").Rows.Count)

        ' dai keeps column 0 (機械区分) and column 1 (name) of each category, because the next loop
        ' overwrites the 保存 table with 機械 rows.
        For i = 0 To ds.Tables("保存").Rows.Count - 1                    '機械区分一覧に機械区分、名称を設定

            dai(i, 0) = ds.Tables("保存").Rows(i).Item(0)
            dai(i, 1) = ds.Tables("保存").Rows(i).Item(1)

        Next

        ' After the loop, i equals the category count, so dgvkikaisw gets as many slots as
        ' dgvKikai.
        ReDim dgvkikaisw(i)

        ' VB evaluates the For upper bound once, so this loop still runs once per category even
        ' though its body replaces the 保存 table.
        For i = 0 To ds.Tables("保存").Rows.Count - 1

            ' Each category's grid object is created here whether or not it is placed, so Mykikai
            ' can later attach it by index.
            dgvKikai(i) = New DataGridView

            ' Tabs are added in category order after tab 0, which is what makes tab index i + 1
            ' match dai(i, …).
            tbc.TabPages.Add(1 + i, Trim(dai(i, 1)))

            ' This unfiltered read only tests whether 機械 has any rows at all. When it has none,
            ' the grid is not placed on this pass and its dgvkikaisw flag stays False.
            Call sql("select * from 機械")         '機械テーブルを読む

            If ds.Tables("保存").Rows.Count <> 0 Then
                tbc.TabPages(1 + i).Controls.Add(dgvKikai(i))

                SQLSTR = ""
                SQLSTR = "select 機械.機械ID,機械.社内名称,機械.品名,機械.型名,機械.有線IPアドレス 有線IP"
                SQLSTR &= ",機械.無線IPアドレス 無線IP,機械.設置場所,ユーザ.氏名,機械.備考 "
                SQLSTR &= " from ( 機械 left join  ユーザ on 機械.機器担当者 = ユーザ.ID)"

                ' The category code from dai is appended to the SQL text as it stands, without
                ' quotes.
                SQLSTR &= " where 機械.機械区分 = " & dai(i, 0)
                SQLSTR &= " and (機械.廃却日 is null or 機械.廃却日 = '1900/01/01') order by 機械.社内名称"

                ' If the query fails, its message is shown and the code goes on, binding the grid
                ' to whatever the 保存 table then holds.
                Try
                    Call sql(SQLSTR)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try


                ' Binding happens before the column widths are set, because the grid has no
                ' columns until DataSource is assigned.
                dgvKikai(i).RowHeadersWidth = 30
                dgvKikai(i).DataSource = ds.Tables("保存")
                AddHandler dgvKikai(i).DoubleClick, AddressOf dgvKikai_DoubleClick

                dgvKikai(i).Width = 980
                dgvKikai(i).Height = 525

                dgvKikai(i).ReadOnly = True
                dgvKikai(i).AllowUserToDeleteRows = False

                ' The nine columns are ID, 社内名称, 品名, 型名, 有線IP, 無線IP, 設置場所, 氏名 (機器担当者) and 備考; the
                ' resize handler later recomputes column 8.
                dgvKikai(i).Columns(0).Width = 50
                dgvKikai(i).Columns(1).Width = 80
                dgvKikai(i).Columns(2).Width = 115
                dgvKikai(i).Columns(3).Width = 90
                dgvKikai(i).Columns(4).Width = 100
                dgvKikai(i).Columns(5).Width = 100
                dgvKikai(i).Columns(6).Width = 150
                dgvKikai(i).Columns(7).Width = 80
                dgvKikai(i).Columns(8).Width = 165

                ' Marking the grid as placed lets Kihon_SizeChanged size its column 8 and lets 最新
                ' rebind it instead of calling Mykikai.
                fm2 = True
                dgvkikaisw(i) = True

            End If

        Next


    End Sub

    ''' <summary>
    ''' Shared double-click handler for the work grid and every machine grid. It copies the current
    ''' row's key and display values into shared variables, then opens the matching edit dialog
    ''' modally with the same captions that 内容変更 uses.
    ''' </summary>
    Private Sub dgvKikai_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        '選択したページがタブページ０（作業一覧）??
        PC = ""            'ﾊﾟｿｺﾝ
        Jisho = ""         '事象区分
        Renraku = ""       '連絡者
        Tantou = ""        '担当者

        ' Focus() returns True only when the control can take focus, and a tab page can only do
        ' that while it is showing, so this works as a test for the 作業一覧 tab. As a side effect it
        ' moves input focus to that page.
        If (tbc.TabPages(0).Focus) Then
            '選択した行番号？
            Dim z As Integer
            '行数＝０？
            If Trim(dgvSagyo(0, 0).Value) = "" Then
                Exit Sub
            End If
            ' The last grid row is refused: with RowCount 5, a current row index of 4 gives 4 + 1
            ' = 5 and the handler returns. The check before it also returns when the first ID cell
            ' is blank.
            If (dgvSagyo.CurrentCell.RowIndex + 1) = dgvSagyo.RowCount Then
                Exit Sub
            End If


            ' The index goes through ToString and back again, so z is just the current row index.
            z = CType(dgvSagyo.CurrentCell.RowIndex.ToString, Integer)


            ' The ID cell is copied without the DBNull check that the columns below get.
            Gyou = dgvSagyo(0, z).Value               'ID

            If IsDBNull(dgvSagyo(3, z).Value) = False Then '社内名称
                PC = dgvSagyo(3, z).Value

            End If
            If IsDBNull(dgvSagyo(4, z).Value) = False Then '事象区分
                Jisho = dgvSagyo(4, z).Value

            End If
            If IsDBNull(dgvSagyo(6, z).Value) = False Then '連絡者
                Renraku = dgvSagyo(6, z).Value

            End If
            If IsDBNull(dgvSagyo(8, z).Value) = False Then '担当者
                Tantou = dgvSagyo(8, z).Value

            End If

            ' One dialog serves both new and change modes, so its heading and button caption are
            ' set every time before it opens; ShowDialog waits until the dialog closes.
            EnSagyo.lblBun.Text = "作業情報を変更してください。"
            EnSagyo.btnJikkou.Text = "変更"
            EnSagyo.ShowDialog()
        Else
            '行数 > 選択した行
            If (dgvKikai(tbc.SelectedIndex - 1).RowCount - 1 <> dgvKikai(tbc.SelectedIndex - 1).CurrentCell.RowIndex.ToString()) Then

                ' tbc.SelectedIndex - 1 maps tab 3 to dgvKikai(2) and dai(2, …). The test above
                ' compares RowCount - 1 with the row index as text, which VB converts for the
                ' comparison, and refuses the last row just as the work branch does.
                Dim num As Integer

                num = CType(dgvKikai(tbc.SelectedIndex - 1).CurrentCell.RowIndex.ToString, Integer)
                Gyou = dgvKikai(tbc.SelectedIndex - 1)(0, num).Value
                ' Column 7 of a machine grid holds the 機器担当者 name.
                If IsDBNull(dgvKikai(tbc.SelectedIndex - 1)(7, num).Value) = False Then
                    Tantou = dgvKikai(tbc.SelectedIndex - 1)(7, num).Value
                End If
                ' The dialog heading is the trimmed category name from dai followed by 情報.
                EnKikai.lblDai.Text = Trim(dai(tbc.SelectedIndex - 1, 1)) & "情報"
                EnKikai.lblBun.Text = "機械情報を変更してください。"
                EnKikai.btnJikkou.Text = "変更"
                EnKikai.ShowDialog()
            Else
                MessageBox.Show("行を選択して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End If

    End Sub

    ''' <summary>
    ''' The master-data dialogs open modally. 出力, 作業検索 and 新規作成 use Show instead, so the main window
    ''' stays usable while they are open.
    ''' </summary>
    Private Sub ユーザマスタToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ユーザマスタToolStripMenuItem.Click
        User.ShowDialog()

    End Sub

    Private Sub 機械区分マスタToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 機械区分マスタToolStripMenuItem.Click
        KikaiKubun.ShowDialog()

    End Sub

    Private Sub メーカーマスタToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メーカーマスタToolStripMenuItem.Click
        Maker.ShowDialog()
    End Sub

    Private Sub 事象マスタToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 事象マスタToolStripMenuItem.Click
        Jisyo.ShowDialog()
    End Sub

    Private Sub 出力ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 出力ToolStripMenuItem.Click

        shuturyoku.Show()

    End Sub


    Private Sub ファイルToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイルToolStripMenuItem.Click

        ' 出力 is enabled only while tab 0 is selected; the check runs each time the ファイル menu is
        ' clicked.
        If tbc.SelectedIndex = 0 Then
            出力ToolStripMenuItem.Enabled = True
        Else
            出力ToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each time the 表示 menu is clicked, its item states are worked out again from the selected
    ''' tab: 廃却物 is enabled only on machine tabs and 全表示 only on tab 0.
    ''' </summary>
    Private Sub 表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表示ToolStripMenuItem.Click

        If tbc.SelectedIndex = 0 Then               '０（作業一覧）
            廃却物ToolStripMenuItem.Enabled = False
        Else
            廃却物ToolStripMenuItem.Enabled = True
        End If

        If tbc.SelectedIndex <> 0 Then              '０（作業一覧）
            全表示ToolStripMenuItem.Enabled = False
        Else
            全表示ToolStripMenuItem.Enabled = True
        End If

        ' One menu item serves every machine tab, so its caption is reset from that tab's KanriSW.
        ' A value of 0 shows '廃却物', the mode a click would switch to, and 1 shows '管理物'.
        If tbc.TabPages(0).Focus = False Then
            If KanriSW(tbc.SelectedIndex - 1) = 0 Then
                廃却物ToolStripMenuItem.Text = "廃却物"
            Else
                廃却物ToolStripMenuItem.Text = "管理物"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Switches the selected machine tab between in-use and disposed machines, reloads the list and
    ''' flips KanriSW(tab - 1) and the caption to match. The 表示 handler disables this item on tab 0.
    ''' </summary>
    Private Sub 廃却物ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 廃却物ToolStripMenuItem.Click

        If KanriSW(tbc.SelectedIndex - 1) = 0 Then
            SQLSTR = ""
            SQLSTR = "select 機械.機械ID,機械.社内名称,機械.品名,機械.型名,機械.有線IPアドレス 有線IP"
            SQLSTR &= ",機械.無線IPアドレス 無線IP,機械.設置場所,ユーザ.氏名,機械.備考 "
            SQLSTR &= " from ( 機械 left join  ユーザ on 機械.機器担当者 = ユーザ.ID)"

            SQLSTR &= " where 機械.機械区分 = " & dai(tbc.SelectedIndex - 1, 0)
            ' Disposed means 廃却日 holds something other than the sentinel. A NULL 廃却日 never
            ' satisfies <> in SQL, so those rows stay in the in-use list.
            SQLSTR &= " and 機械.廃却日 <> '1900/01/01'  order by 機械.社内名称"
            Call sql(SQLSTR)

            dgvKikai(tbc.SelectedIndex - 1).DataSource = ds.Tables("保存")
            廃却物ToolStripMenuItem.Text = "管理物"
            KanriSW(tbc.SelectedIndex - 1) = 1
        Else
            SQLSTR = ""
            SQLSTR = "select 機械.機械ID,機械.社内名称,機械.品名,機械.型名,機械.有線IPアドレス 有線IP"
            SQLSTR &= ",機械.無線IPアドレス 無線IP,機械.設置場所,ユーザ.氏名,機械.備考 "
            SQLSTR &= " from (機械 left join  ユーザ on 機械.機器担当者 = ユーザ.ID)"

            SQLSTR &= " where 機械.機械区分 = " & dai(tbc.SelectedIndex - 1, 0)
            ' In-use machines are those whose 廃却日 is NULL or the sentinel, the same filter Load
            ' uses.
            SQLSTR &= " and (機械.廃却日 is null or 機械.廃却日 = '1900/01/01')  order by 機械.社内名称"
            Call sql(SQLSTR)

            dgvKikai(tbc.SelectedIndex - 1).DataSource = ds.Tables("保存")
            廃却物ToolStripMenuItem.Text = "廃却物"
            KanriSW(tbc.SelectedIndex - 1) = 0
        End If


    End Sub

    Private Sub 全表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全表示ToolStripMenuItem.Click

        ' The caption doubles as the mode flag. '全表示' means tab 0 shows only unresolved records,
        ' so a click loads every record and changes the caption to '未解決'; '未解決' does the reverse.
        If 全表示ToolStripMenuItem.Text = "全表示" Then
            SQLSTR = "select 発生.ID,convert(char,発生.発生日時,111) 発生日時,発生.発生場所,機械.社内名称,事象.事象内容"
            SQLSTR &= " ,発生.事象内容,ユーザ2.氏名,convert(char,発生.解決日時,111) 解決日時,ユーザ1.氏名,発生.対応内容,"
            SQLSTR &= "発生.作業時間,発生.費用,convert(char,発生.納期,111) 納期  "
            SQLSTR &= " from (((( 発生 left join  機械 on 発生.機械ID = 機械.機械ID)"
            SQLSTR &= " left join 事象区分 AS 事象 on 発生.事象区分 = 事象.事象区分) "
            SQLSTR &= " left join ユーザ AS ユーザ1 on 発生.担当者コード = ユーザ1.ID) "
            SQLSTR &= " left join ユーザ AS ユーザ2 on 発生.連絡者コード = ユーザ2.ID)"
            SQLSTR &= " order by 発生.発生日時"
            Call sql(SQLSTR)

            ' The date clean-up matches Kihon_Load. With rows, MySagyo builds the grid if none is
            ' placed, otherwise the grid is rebound. With no rows, an existing grid is rebound to
            ' the empty table and no new grid is created.
            If ds.Tables("保存").Rows.Count <> 0 Then
                For i As Integer = 0 To ds.Tables("保存").Rows.Count - 1

                    If Trim(ds.Tables("保存").Rows(i).Item(1)) = "1900/01/01" Then      '発生日時 nullか？
                        ds.Tables("保存").Rows(i).Item(1) = ""
                    Else
                        ds.Tables("保存").Rows(i).Item(1) = Trim(ds.Tables("保存").Rows(i).Item(1))
                    End If

                    If Trim(ds.Tables("保存").Rows(i).Item(7)) = "1900/01/01" Then      '解決日時 nullか？
                        ds.Tables("保存").Rows(i).Item(7) = ""
                    Else
                        ds.Tables("保存").Rows(i).Item(7) = Trim(ds.Tables("保存").Rows(i).Item(7))
                    End If

                    If Trim(ds.Tables("保存").Rows(i).Item(12)) = "1900/01/01" Then     '納期　nullか？
                        ds.Tables("保存").Rows(i).Item(12) = ""
                    Else
                        ds.Tables("保存").Rows(i).Item(12) = Trim(ds.Tables("保存").Rows(i).Item(12))
                    End If
                Next

                If dgvsagyosw = False Then
                    Call MySagyo()      '作業一覧シート設定
                Else
                    dgvSagyo.DataSource = ds.Tables("保存")
                End If
            Else
                If dgvsagyosw = True Then dgvSagyo.DataSource = ds.Tables("保存")
            End If

            全表示ToolStripMenuItem.Text = "未解決"
        Else
            SQLSTR = "select 発生.ID,convert(char,発生.発生日時,111) 発生日時,発生.発生場所,機械.社内名称,事象.事象内容,"
            SQLSTR &= " 発生.事象内容,ユーザ2.氏名,convert(char,発生.解決日時,111) 解決日時,ユーザ1.氏名,発生.対応内容,"
            SQLSTR &= "発生.作業時間,発生.費用,convert(char,発生.納期,111) 納期  "
            SQLSTR &= " from (((( 発生 left join  機械 on 発生.機械ID = 機械.機械ID)"
            SQLSTR &= " left join 事象区分 AS 事象 on 発生.事象区分 = 事象.事象区分) "
            SQLSTR &= " left join ユーザ AS ユーザ1 on 発生.担当者コード = ユーザ1.ID) "
            SQLSTR &= " left join ユーザ AS ユーザ2 on 発生.連絡者コード = ユーザ2.ID)"
            SQLSTR &= " where (発生.解決日時 is null or 発生.解決日時 = '1900/01/01') order by 発生.発生日時"
            Call sql(SQLSTR)

            If ds.Tables("保存").Rows.Count <> 0 Then
                For i As Integer = 0 To ds.Tables("保存").Rows.Count - 1

                    If Trim(ds.Tables("保存").Rows(i).Item(1)) = "1900/01/01" Then      '発生日時 nullか？
                        ds.Tables("保存").Rows(i).Item(1) = ""
                    Else
                        ds.Tables("保存").Rows(i).Item(1) = Trim(ds.Tables("保存").Rows(i).Item(1))
                    End If

                    If Trim(ds.Tables("保存").Rows(i).Item(7)) = "1900/01/01" Then      '解決日時 nullか？
                        ds.Tables("保存").Rows(i).Item(7) = ""
                    Else
                        ds.Tables("保存").Rows(i).Item(7) = Trim(ds.Tables("保存").Rows(i).Item(7))
                    End If

                    If Trim(ds.Tables("保存").Rows(i).Item(12)) = "1900/01/01" Then     '納期　nullか？
                        ds.Tables("保存").Rows(i).Item(12) = ""
                    Else
                        ds.Tables("保存").Rows(i).Item(12) = Trim(ds.Tables("保存").Rows(i).Item(12))
                    End If
                Next
                If dgvsagyosw = False Then
                    Call MySagyo()      '作業一覧シート設定
                Else
                    dgvSagyo.DataSource = ds.Tables("保存")
                End If
            Else
                If dgvsagyosw = True Then dgvSagyo.DataSource = ds.Tables("保存")
            End If

            全表示ToolStripMenuItem.Text = "全表示"
        End If

    End Sub

    ''' <summary>
    ''' Reloads the selected tab in its current mode. The mode is read from menu captions: the 全表示
    ''' caption on tab 0 and the 廃却物 caption on machine tabs.
    ''' </summary>
    Private Sub 最新のToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最新のToolStripMenuItem.Click

        If tbc.TabPages(0).Focus = True Then

            ' The '未解決' caption means tab 0 is in show-all mode, so every record is reloaded,
            ' sorted by date and then ID.
            If 全表示ToolStripMenuItem.Text = "未解決" Then
                SQLSTR = "select 発生.ID,convert(char,発生.発生日時,111) 発生日時,発生.発生場所,機械.社内名称,事象.事象内容,"
                SQLSTR &= "発生.事象内容,ユーザ2.氏名,convert(char,発生.解決日時,111) 解決日時,ユーザ1.氏名,発生.対応内容,"
                SQLSTR &= "発生.作業時間,発生.費用,convert(char,発生.納期,111) 納期  "
                SQLSTR &= " from (((( 発生 left join  機械 on 発生.機械ID = 機械.機械ID)"
                SQLSTR &= " left join 事象区分 AS 事象 on 発生.事象区分 = 事象.事象区分) "
                SQLSTR &= " left join ユーザ AS ユーザ1 on 発生.担当者コード = ユーザ1.ID) "
                SQLSTR &= " left join ユーザ AS ユーザ2 on 発生.連絡者コード = ユーザ2.ID)"
                SQLSTR &= " order by  発生.発生日時 asc,発生.ID asc"
                Call sql(SQLSTR)

                If ds.Tables("保存").Rows.Count <> 0 Then
                    For i As Integer = 0 To ds.Tables("保存").Rows.Count - 1

                        If Trim(ds.Tables("保存").Rows(i).Item(1)) = "1900/01/01" Then      '発生日時 nullか？
                            ds.Tables("保存").Rows(i).Item(1) = ""
                        Else
                            ds.Tables("保存").Rows(i).Item(1) = Trim(ds.Tables("保存").Rows(i).Item(1))
                        End If

                        If Trim(ds.Tables("保存").Rows(i).Item(7)) = "1900/01/01" Then      '解決日時 nullか？
                            ds.Tables("保存").Rows(i).Item(7) = ""
                        Else
                            ds.Tables("保存").Rows(i).Item(7) = Trim(ds.Tables("保存").Rows(i).Item(7))
                        End If

                        If Trim(ds.Tables("保存").Rows(i).Item(12)) = "1900/01/01" Then     '納期　nullか？
                            ds.Tables("保存").Rows(i).Item(12) = ""
                        Else
                            ds.Tables("保存").Rows(i).Item(12) = Trim(ds.Tables("保存").Rows(i).Item(12))
                        End If
                    Next

                    If dgvsagyosw = False Then
                        Call MySagyo()      '作業一覧シート設定
                    Else
                        dgvSagyo.DataSource = ds.Tables("保存")
                    End If
                Else
                    ' With no rows, the page is emptied and dgvsagyosw cleared, so the next load
                    ' that returns rows builds a fresh grid through MySagyo.
                    tbc.TabPages(0).Controls.Clear()
                    dgvsagyosw = False
                End If
            Else
                '未解決表示
                SQLSTR = "select 発生.ID,convert(char,発生.発生日時,111) 発生日時,発生.発生場所,機械.社内名称,事象.事象内容,"
                SQLSTR &= " 発生.事象内容,ユーザ2.氏名,convert(char,発生.解決日時,111) 解決日時,ユーザ1.氏名,発生.対応内容,"
                SQLSTR &= "発生.作業時間,発生.費用,convert(char,発生.納期,111) 納期  "
                SQLSTR &= " from ((((発生 left join  機械 on 発生.機械ID = 機械.機械ID)"
                SQLSTR &= " left join 事象区分 AS 事象 on 発生.事象区分 = 事象.事象区分) "
                SQLSTR &= " left join ユーザ AS ユーザ1 on 発生.担当者コード = ユーザ1.ID) "
                SQLSTR &= " left join ユーザ AS ユーザ2 on 発生.連絡者コード = ユーザ2.ID)"
                ' Unresolved mode uses the same NULL-or-sentinel test on 解決日時 as Kihon_Load.
                SQLSTR &= " where (発生.解決日時 is null or 発生.解決日時 = '1900/01/01') order by  発生.発生日時 asc,発生.ID asc"
                Call sql(SQLSTR)

                If ds.Tables("保存").Rows.Count <> 0 Then
                    For i As Integer = 0 To ds.Tables("保存").Rows.Count - 1

                        If Trim(ds.Tables("保存").Rows(i).Item(1)) = "1900/01/01" Then      '発生日時 nullか？
                            ds.Tables("保存").Rows(i).Item(1) = ""
                        Else
                            ds.Tables("保存").Rows(i).Item(1) = Trim(ds.Tables("保存").Rows(i).Item(1))
                        End If

                        If Trim(ds.Tables("保存").Rows(i).Item(7)) = "1900/01/01" Then      '解決日時 nullか？
                            ds.Tables("保存").Rows(i).Item(7) = ""
                        Else
                            ds.Tables("保存").Rows(i).Item(7) = Trim(ds.Tables("保存").Rows(i).Item(7))
                        End If

                        If Trim(ds.Tables("保存").Rows(i).Item(12)) = "1900/01/01" Then     '納期　nullか？
                            ds.Tables("保存").Rows(i).Item(12) = ""
                        Else
                            ds.Tables("保存").Rows(i).Item(12) = Trim(ds.Tables("保存").Rows(i).Item(12))
                        End If
                    Next

                    If dgvsagyosw = False Then
                        Call MySagyo()      '作業一覧シート設定 
                    Else
                        dgvSagyo.DataSource = ds.Tables("保存")
                    End If
                Else
                    tbc.TabPages(0).Controls.Clear()
                    dgvsagyosw = False
                End If
            End If
        Else


            ' The '管理物' caption means disposed machines are showing, so the disposed list is
            ' reloaded.
            If 廃却物ToolStripMenuItem.Text = "管理物" Then
                SQLSTR = ""
                SQLSTR = "select 機械.機械ID,機械.社内名称,機械.品名,機械.型名,機械.有線IPアドレス 有線IP"
                SQLSTR &= ",機械.無線IPアドレス 無線IP,機械.設置場所,ユーザ.氏名,機械.備考 "
                SQLSTR &= " from  機械 left join  ユーザ on 機械.機器担当者 = ユーザ.ID"

                SQLSTR &= " where 機械.機械区分 = " & dai(tbc.SelectedIndex - 1, 0)
                SQLSTR &= " and 機械.廃却日 <> '1900/01/01' order by 機械.社内名称"
                Call sql(SQLSTR)

                ' A category grid that was never placed, because 機械 had no rows at load time, is
                ' attached now by Mykikai, which works on the selected tab.
                If dgvkikaisw(tbc.SelectedIndex - 1) = False Then
                    Call Mykikai()
                Else
                    dgvKikai(tbc.SelectedIndex - 1).DataSource = ds.Tables("保存")
                End If
            Else
                SQLSTR = ""
                SQLSTR = "select 機械.機械ID,機械.社内名称,機械.品名,機械.型名,機械.有線IPアドレス 有線IP"
                SQLSTR &= ",機械.無線IPアドレス 無線IP,機械.設置場所,ユーザ.氏名,機械.備考 "
                SQLSTR &= " from 機械 left join ユーザ on 機械.機器担当者 = ユーザ.ID"

                SQLSTR &= " where 機械.機械区分 = " & dai(tbc.SelectedIndex - 1, 0)
                SQLSTR &= " and (機械.廃却日 is null or 機械.廃却日 = '1900/01/01') order by 機械.社内名称"
                Call sql(SQLSTR)

                If dgvkikaisw(tbc.SelectedIndex - 1) = False Then
                    Call Mykikai()

                Else
                    dgvKikai(tbc.SelectedIndex - 1).DataSource = ds.Tables("保存")
                End If
            End If

        End If

    End Sub

    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        Dim result As DialogResult
        ' The form closes only when the user answers Yes.
        result = MessageBox.Show("管理者のノート～コンピュータ編～を終了します。よろしいですか？", _
             "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = DialogResult.Yes Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Hands the selected row to the edit dialog like the double-click handler, but starts from the
    ''' menu and also resets Gyou to 0.
    ''' </summary>
    Private Sub 内容変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 内容変更ToolStripMenuItem.Click
        Gyou = 0
        PC = ""             'ﾊﾟｿｺﾝ
        Jisho = ""         '事象区分
        Renraku = ""       '連絡者
        Tantou = ""        '担当者

        If tbc.TabPages(0).Focus = True Then

            Dim num As Integer
            ' If there is no current cell, or no grid on tab 0 yet, reading RowIndex throws and
            ' the catch reports that no row is selected.
            Try
                num = CType(dgvSagyo.CurrentCell.RowIndex.ToString, Integer)
            Catch
                MessageBox.Show("行を選択して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            Gyou = dgvSagyo(0, num).Value           'ID

            If IsDBNull(dgvSagyo(3, num).Value) = False Then
                PC = dgvSagyo(3, num).Value

            End If
            If IsDBNull(dgvSagyo(4, num).Value) = False Then '事象区分
                Jisho = dgvSagyo(4, num).Value

            End If
            If IsDBNull(dgvSagyo(6, num).Value) = False Then '連絡者
                Renraku = dgvSagyo(6, num).Value

            End If
            If IsDBNull(dgvSagyo(8, num).Value) = False Then '担当者
                Tantou = dgvSagyo(8, num).Value

            End If
            EnSagyo.lblBun.Text = "作業情報を変更してください。"
            EnSagyo.btnJikkou.Text = "変更"
            EnSagyo.ShowDialog()

        Else

            '機械一覧シート
            Dim bango As Integer

            Try
                bango = CType(dgvKikai(tbc.SelectedIndex - 1).CurrentCell.RowIndex.ToString, Integer)
            Catch
                MessageBox.Show("行を選択して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' The machine branch refuses the last row, as the double-click handler does.
            If (dgvKikai(tbc.SelectedIndex - 1).RowCount - 1 <> dgvKikai(tbc.SelectedIndex - 1).CurrentCell.RowIndex.ToString()) Then

                bango = CType(dgvKikai(tbc.SelectedIndex - 1).CurrentCell.RowIndex.ToString, Integer)
                Gyou = dgvKikai(tbc.SelectedIndex - 1)(0, bango).Value
                If IsDBNull(dgvKikai(tbc.SelectedIndex - 1)(7, bango).Value) = False Then
                    Tantou = dgvKikai(tbc.SelectedIndex - 1)(7, bango).Value
                End If
                EnKikai.lblDai.Text = Trim(dai(tbc.SelectedIndex - 1, 1)) & "情報"
                EnKikai.lblBun.Text = "機械情報を変更してください。"
                EnKikai.btnJikkou.Text = "変更"
                EnKikai.ShowDialog()
            Else
                MessageBox.Show("行を選択して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the entry dialog in 登録 mode with Show. Unlike the change path, it does not wait for
    ''' the dialog, and it sets no shared row values.
    ''' </summary>
    Private Sub 新規作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規作成ToolStripMenuItem.Click

        If tbc.TabPages(0).Focus = True Then
            EnSagyo.lblBun.Text = "作業情報を入力してください。"
            EnSagyo.btnJikkou.Text = "登録"
            EnSagyo.Show()
        Else
            EnKikai.lblDai.Text = Trim(dai(tbc.SelectedIndex - 1, 1)) & "情報"
            EnKikai.lblBun.Text = "機械情報を入力してください。"
            EnKikai.btnJikkou.Text = "登録"
            EnKikai.Show()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected work record or machine by its ID after a Yes/No confirmation, using a
    ''' parameterized DELETE.
    ''' </summary>
    Private Sub 削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除ToolStripMenuItem.Click

        If tbc.TabPages(0).Focus = True Then

            Dim num As Integer
            Try
                num = CType(dgvSagyo.CurrentCell.RowIndex.ToString, Integer)
            Catch
                MessageBox.Show("行を選択してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            Gyou = dgvSagyo(0, num).Value '削除する行番号の取得

            Dim result As DialogResult

            ' 確認メッセージ
            result = MessageBox.Show("ID「" & Gyou & "」を削除しますが、よろしいですか？", "削除確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' 結果によって処理を分岐
            If result = DialogResult.Yes Then
                '削除処理　発生
                Dim cmd As New SqlCommand()
                ' The connection is opened only for this command and closed on both the success
                ' and failure paths; a failure shows the server's message and ends the handler.
                cmd.Connection = cn
                cmd.CommandText = "delete from 発生 where ID=@ID"
                cmd.Parameters.AddWithValue("@ID", Gyou)
                cn.Open()
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    cn.Close()
                    MessageBox.Show("ID[" & Gyou & "]を削除出来ませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                cn.Close()
                MessageBox.Show("データを削除しました。", "確認")

            End If
        Else
            '機械一覧シート

            Dim bango As Integer

            Try
                bango = CType(dgvKikai(tbc.SelectedIndex - 1).CurrentCell.RowIndex.ToString, Integer)
            Catch
                MessageBox.Show("行を選択して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' The last row of a machine grid is refused before confirmation, matching 内容変更.
            If (dgvKikai(tbc.SelectedIndex - 1).RowCount - 1 = dgvKikai(tbc.SelectedIndex - 1).CurrentCell.RowIndex.ToString()) Then
                MessageBox.Show("行を選択して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '行数 > 選択した行番号
            Dim result As DialogResult
            bango = 0

            Try
                bango = CType(dgvKikai(tbc.SelectedIndex - 1).CurrentCell.RowIndex.ToString, Integer)
            Catch
                MessageBox.Show("行を選択して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            Gyou = dgvKikai(tbc.SelectedIndex - 1)(0, bango).Value
            ' 確認メッセージ
            result = MessageBox.Show("機械ID「" & dgvKikai(tbc.SelectedIndex - 1)(0, bango).Value & "」を削除しますが、よろしいですか？", "削除確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' 結果によって処理を分岐
            If result = DialogResult.Yes Then
                '削除処理　機械
                Dim cmd As New SqlCommand()
                ' Deletes from 機械 by 機械ID with the same open, execute and close pattern as the
                ' work branch.
                cmd.Connection = cn
                cmd.CommandText = "delete from 機械 where 機械ID=@ID"
                cmd.Parameters.AddWithValue("@ID", Gyou)
                cn.Open()
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    cn.Close()
                    MessageBox.Show("機械ID[" & Gyou & "]を削除出来ませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                cn.Close()
                MessageBox.Show("データを削除しました。", "確認")

            End If

        End If

    End Sub

    Private Sub 機械検索ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 機械検索ToolStripMenuItem.Click
        KikaiKensaku.ShowDialog()

    End Sub

    Private Sub 作業検索ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 作業検索ToolStripMenuItem.Click

        SagyoKensaku.Show()

    End Sub

    ''' <summary>
    ''' Keeps the tab control the size of the form and each grid 15 narrower and 85 shorter than the
    ''' form.
    ''' </summary>
    Private Sub Kihon_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If fm1 = True Then
            tbc.Size = New System.Drawing.Size(Size.Width, Size.Height)
            dgvSagyo.Width = Size.Width - 15
            dgvSagyo.Height = Size.Height - 85
            ' Columns 5 (事象内容) and 9 (対応内容) split the spare width. With a form width of 1009,
            ' (1009 - 509) / 2 - 148 = 102 each. The division gives a Double, which VB rounds when
            ' it assigns the Integer width.
            dgvSagyo.Columns(5).Width = (Size.Width - 509) / 2 - 148
            dgvSagyo.Columns(9).Width = (Size.Width - 509) / 2 - 148

        End If

        If fm2 = True Then
            Dim i As Integer
            i = tbc.SelectedIndex
            ' dai has (categories + 1) x 2 elements, so dai.Length / 2 - 1 equals the category
            ' count: with 4 categories, 10 / 2 - 1 = 4, and grids 0 to 3 are resized.
            For i = 1 To dai.Length / 2 - 1

                dgvKikai(i - 1).Width = Size.Width - 15
                dgvKikai(i - 1).Height = Size.Height - 85

                ' Column 8 (備考) takes the remaining width. At width 1000 it gets 170. A grid not
                ' yet placed on its page has no columns.
                If dgvkikaisw(i - 1) = True Then dgvKikai(i - 1).Columns(8).Width = Size.Width - 830

            Next

        End If
    End Sub


    ''' <summary>
    ''' Creates a new work grid on tab 0 and binds it to the current 保存 table, so the work-record
    ''' query must run first. Callers check dgvsagyosw before calling it, because each call adds
    ''' another grid to the page.
    ''' </summary>
    Private Sub MySagyo()
        '作業一覧シート設定

        dgvSagyo = New DataGridView
        tbc.TabPages(0).Controls.Add(dgvSagyo)
        ' Double-clicks on the work grid go to the same handler as the machine grids, which
        ' branches on the selected tab.
        AddHandler dgvSagyo.DoubleClick, AddressOf dgvKikai_DoubleClick
        dgvSagyo.Width = 980            '作業一覧のwidth設定
        dgvSagyo.Height = 525           '作業一覧のheight設定
        dgvSagyo.AllowUserToDeleteRows = False          '追加行をなくす
        dgvSagyo.ReadOnly = True                        '変更させない
        dgvSagyo.DataSource = ds.Tables("保存")        '作業一覧へのデータビューの設定
        dgvSagyo.RowHeadersWidth = 30

        ' Widths and headers are set after binding, because the grid's columns come from the bound
        ' table.
        dgvSagyo.Columns(0).Width = 35
        dgvSagyo.Columns(1).Width = 70
        dgvSagyo.Columns(2).Width = 65

        ' The query returns two 事象内容 columns and two 氏名 columns, so the headers of columns 4 and 5
        ' and of 6 and 8 are set explicitly to tell them apart.
        dgvSagyo.Columns(3).HeaderText = "社内名称"
        dgvSagyo.Columns(3).Width = 60
        dgvSagyo.Columns(4).Width = 60
        dgvSagyo.Columns(4).HeaderText = "事象区分"
        dgvSagyo.Columns(5).Width = 135
        dgvSagyo.Columns(5).HeaderText = "事象内容"
        dgvSagyo.Columns(6).Width = 70
        dgvSagyo.Columns(6).HeaderText = "連絡者"
        dgvSagyo.Columns(7).Width = 70
        dgvSagyo.Columns(8).Width = 70
        dgvSagyo.Columns(8).HeaderText = "対応者"
        dgvSagyo.Columns(9).Width = 135
        dgvSagyo.Columns(10).Width = 45
        dgvSagyo.Columns(10).HeaderText = "時間"
        dgvSagyo.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvSagyo.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' '#,#' groups thousands, so 12345 shows as 12,345, and a value of 0 shows as an empty
        ' cell.
        dgvSagyo.Columns(10).DefaultCellStyle.Format = "#,#"
        dgvSagyo.Columns(11).Width = 50
        dgvSagyo.Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvSagyo.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvSagyo.Columns(11).DefaultCellStyle.Format = "#,#"
        dgvSagyo.Columns(12).Width = 70


        ' From here on, Kihon_SizeChanged resizes this grid and its columns 5 and 9.
        fm1 = True
        dgvsagyosw = True
    End Sub

    ''' <summary>
    ''' Places the selected tab's grid, created in Load, on that tab and binds it to the current 保存
    ''' table, so the caller must have just run that tab's 機械 query. TabPages(1 + SelectedIndex - 1)
    ''' is simply the selected page.
    ''' </summary>
    Private Sub Mykikai()
        '機械一覧シート設定
        tbc.TabPages(1 + tbc.SelectedIndex - 1).Controls.Add(dgvKikai(tbc.SelectedIndex - 1))         '機械一覧へのシートの貼り付け

        dgvKikai(tbc.SelectedIndex - 1).RowHeadersWidth = 30
        dgvKikai(tbc.SelectedIndex - 1).DataSource = ds.Tables("保存")       '機械一覧へのデータビューの設定
        AddHandler dgvKikai(tbc.SelectedIndex - 1).DoubleClick, AddressOf dgvKikai_DoubleClick
        dgvKikai(tbc.SelectedIndex - 1).Width = 980             '機械一覧のwidth設定
        dgvKikai(tbc.SelectedIndex - 1).Height = 525            '機械一覧のheight設定
        dgvKikai(tbc.SelectedIndex - 1).ReadOnly = True                                 '変更させない
        dgvKikai(tbc.SelectedIndex - 1).AllowUserToDeleteRows = False

        dgvKikai(tbc.SelectedIndex - 1).Columns(0).Width = 50
        dgvKikai(tbc.SelectedIndex - 1).Columns(1).Width = 80
        dgvKikai(tbc.SelectedIndex - 1).Columns(2).Width = 115
        dgvKikai(tbc.SelectedIndex - 1).Columns(3).Width = 90
        dgvKikai(tbc.SelectedIndex - 1).Columns(4).Width = 100
        dgvKikai(tbc.SelectedIndex - 1).Columns(5).Width = 100
        dgvKikai(tbc.SelectedIndex - 1).Columns(6).Width = 150
        dgvKikai(tbc.SelectedIndex - 1).Columns(7).Width = 80
        ' Column 8 starts at 170 here, 5 more than in Load.
        dgvKikai(tbc.SelectedIndex - 1).Columns(8).Width = 170

        fm2 = True
        ' Setting the flag makes later 最新 calls rebind this grid instead of adding it again.
        dgvkikaisw(tbc.SelectedIndex - 1) = True

    End Sub

End Class
End Namespace
