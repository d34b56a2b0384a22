''' <summary>The main window kihon: its tabs, menus and grids.</summary>
Public Class KihonTests
    Inherits Notes

    Public Sub New(ByVal fixture As SetupFixture)
        MyBase.New(fixture)
    End Sub

    <Fact>
    Public Sub StartListsOpenIncidents_AndOneTabPerCategory()
        ' There is one tab for the work list and one tab per row of 機械区分.
        Assert.Equal({"作業一覧", "パソコン", "プリンタ", "サーバ"}, Main.tbc.TabPages.Cast(Of TabPage)().Select(Function(t) t.Text))
        ' At start only unresolved incidents show, in the order 3, 1, and column 7, the resolution
        ' date, is empty for both.
        Assert.Equal({"3", "1"}, Column(Grid(0), 0))
        Assert.Equal({"", "2024/04/01"}, Column(Grid(0), 1))
        Assert.Equal({"", ""}, Column(Grid(0), 7))
        Assert.Equal({"2024/05/01", ""}, Column(Grid(0), 12))
        Assert.Equal({"PC-01"}, Column(Grid(1), 1))
        Assert.Equal({"PR-01"}, Column(Grid(2), 1))
        ' The サーバ tab has no machines, so its grid column is empty.
        Assert.Empty(Column(Grid(3), 1))
    End Sub

    <Fact>
    Public Sub AllAndOpenIncidentsToggle()
        ' Each click flips both the list and the menu text. 全表示 adds the resolved incident 2 with
        ' its 2024/04/06 in column 7 and renames the item 未解決.
        Main.全表示ToolStripMenuItem.PerformClick()
        Assert.Equal({"3", "1", "2"}, Column(Grid(0), 0))
        Assert.Equal({"", "", "2024/04/06"}, Column(Grid(0), 7))
        Assert.Equal("未解決", Main.全表示ToolStripMenuItem.Text)
        Main.全表示ToolStripMenuItem.PerformClick()
        Assert.Equal({"3", "1"}, Column(Grid(0), 0))
        Assert.Equal("全表示", Main.全表示ToolStripMenuItem.Text)
    End Sub

    <Fact>
    Public Sub RefreshReloadsTheWorkList_AndAnEmptyListRemovesTheGrid()
        ' Exec changes the database behind the open window, and only 最新の情報に更新 makes the change
        ' visible.
        Assert.NotNull(Main)
        Exec("update 発生 set 事象内容 = 'Excelが起動しない(再)' where ID = 1", "computer")
        Main.最新のToolStripMenuItem.PerformClick()
        Assert.Equal("Excelが起動しない(再)", Column(Grid(0), 5)(1))
        ' Every incident now has a 解決日時, so the unresolved list is empty and tab 0 has no grid at
        ' all.
        Exec("update 発生 set 解決日時 = @p0", "computer", #6/1/2024#)
        Main.最新のToolStripMenuItem.PerformClick()
        Assert.Null(Grid(0))
    End Sub

    <Fact>
    Public Sub ScrappedAndInUseMachinesToggle_AndRefreshKeepsTheMode()
        ' 廃却物 lists only PC-OLD and renames the item 管理物.
        ShowTab(1)
        Main.表示ToolStripMenuItem.PerformClick()
        Main.廃却物ToolStripMenuItem.PerformClick()
        Assert.Equal({"PC-OLD"}, Column(Grid(1), 1))
        Assert.Equal("管理物", Main.廃却物ToolStripMenuItem.Text)
        ' After machine 1 gets a scrap date, the refresh stays in scrapped mode and lists it too.
        ' The next click returns to machines in use, none of which are left, and the item is named
        ' 廃却物 again.
        Exec("update 機械 set 廃却日 = @p0 where 機械ID = 1", "computer", #4/1/2024#)
        Main.最新のToolStripMenuItem.PerformClick()
        Assert.Equal({"PC-01", "PC-OLD"}, Column(Grid(1), 1))
        Main.廃却物ToolStripMenuItem.PerformClick()
        Assert.Empty(Column(Grid(1), 1))
        Assert.Equal("廃却物", Main.廃却物ToolStripMenuItem.Text)
    End Sub

    <Fact>
    Public Sub NewIncidentAndNewMachine()
        ' The new incident gets ID 4, one above the 3 existing rows.
        Main.新規作成ToolStripMenuItem.PerformClick()
        Dim s As computer.EnSagyo = Open(Of computer.EnSagyo)()
        Assert.Equal({"作業情報を入力してください。", "登録"}, {s.lblBun.Text, s.btnJikkou.Text})
        s.mtxtHassei.Text = "2024/06/01"
        s.txtBasho.Text = "2F"
        s.cmbPC.SelectedItem = "PR-01"
        s.cmbJisho.SelectedItem = "設置依頼"
        s.txtJisho.Text = "増設"
        s.cmbRenraku.SelectedItem = "佐藤花子"
        s.cmbTantou.SelectedItem = "山田太郎"
        s.txtJikan.Text = "30"
        s.txtHiyou.Text = "5000"
        Assert.Equal({"連絡: ID「4」で、データを追加しました。"}, Drive(Sub() s.btnJikkou.PerformClick()))
        Dim r As DataRow = Query("select * from 発生 where ID = 4").Single()
        ' The stored codes are machine 2 for PR-01, category 3 for 設置依頼, reporter 2 and handler 1.
        ' The empty 対応内容 is stored as "", and both unset dates as 1900/01/01.
        Assert.Equal(New Object() {#6/1/2024#, "2F", 2, 3, "増設", 2, 1, "", #1/1/1900#, 30, 5000, #1/1/1900#}, r.ItemArray.Skip(1))
        Main.最新のToolStripMenuItem.PerformClick()
        ' The new incident is unresolved, so it joins the list after 3 and 1.
        Assert.Equal({"3", "1", "4"}, Column(Grid(0), 0))

        ' From the プリンタ tab, lblDai reads プリンタ情報, so the new machine gets 機械区分 2 and 機械ID 4 (max 3
        ' plus 1). Its 1900/01/01 廃却日 keeps it in the in-use list.
        ShowTab(2)
        Main.新規作成ToolStripMenuItem.PerformClick()
        Dim k As computer.EnKikai = Open(Of computer.EnKikai)()
        Assert.Equal({"プリンタ情報", "機械情報を入力してください。", "登録"}, {k.lblDai.Text, k.lblBun.Text, k.btnJikkou.Text})
        k.txtMeisyo.Text = "PR-02"
        k.cmbMaker.SelectedItem = "ＮＥＣ"
        k.cmbTantou.SelectedItem = "佐藤花子"
        k.mtxtKounyu.Text = "2024/01/15"
        k.txtKingaku.Text = "30000"
        k.txtBasho.Text = "1F"
        Assert.Equal({"連絡: 機械ID「4」で、データを追加しました。"}, Drive(Sub() k.btnJikkou.PerformClick()))
        r = Query("select 社内名称,購入日,廃却日,設置場所,機器担当者,機械区分,購入金額,メーカーコード from 機械 where 機械ID = 4").Single()
        Assert.Equal(New Object() {"PR-02", #1/15/2024#, #1/1/1900#, "1F", 2, 2, 30000, 2}, r.ItemArray)
        Main.最新のToolStripMenuItem.PerformClick()
        Assert.Equal({"PR-01", "PR-02"}, Column(Grid(2), 1))
    End Sub

    <Fact>
    Public Sub ChangeOpensTheRecord_FromTheMenuAndByDoubleClick()
        Dim seen As New List(Of String)
        Dim shown As New List(Of String)
        Dim change As Action(Of computer.EnSagyo) = Sub(f)
                         shown.AddRange({f.btnJikkou.Text, CStr(f.cmbPC.SelectedItem), CStr(f.cmbJisho.SelectedItem), CStr(f.cmbRenraku.SelectedItem), CStr(f.cmbTantou.SelectedItem), f.mtxtHassei.Text, f.mtxtKaiketsu.Text})
                         f.txtTaiou.Text = "再インストール"
                         f.mtxtKaiketsu.Text = "2024/04/02"
                         f.btnJikkou.PerformClick()
                     End Sub
        ' In the list 3, 1, row 1 is incident 1.
        Grid(0).CurrentCell = Grid(0)(0, 1)
        seen.AddRange(Drive(Sub() Main.内容変更ToolStripMenuItem.PerformClick(), [Step](change)))
        ' The combos show incident 1's names, and an empty date mask reads "    /  /". Once
        ' resolved on 2024/04/02, the incident leaves the unresolved list.
        Assert.Equal({"変更", "PC-01", "異常連絡", "佐藤花子", "山田太郎", "2024/04/01", "    /  /"}, shown)
        Assert.Equal(New Object() {"再インストール", #4/2/2024#}, Query("select 対応内容,解決日時 from 発生 where ID = 1").Single().ItemArray)
        Main.最新のToolStripMenuItem.PerformClick()
        Assert.Equal({"3"}, Column(Grid(0), 0))

        Main.全表示ToolStripMenuItem.PerformClick()
        shown.Clear()
        ' In the full list 3, 1, 2, row 2 is incident 2, loaded with its handler, its resolution
        ' date and a 作業時間 of 15.
        seen.AddRange(Drive(Sub() DoubleClick(Grid(0), 2), [Step](Of computer.EnSagyo)(Sub(f)
                                                                                         shown.AddRange({CStr(f.cmbTantou.SelectedItem), f.mtxtKaiketsu.Text, f.txtJikan.Text})
                                                                                         f.Close()
                                                                                     End Sub)))
        Assert.Equal({"佐藤花子", "2024/04/06", "15"}, shown)

        ShowTab(1)
        shown.Clear()
        ' A double-click on the PC tab opens PC-01 in 変更 mode. After a refresh, the changed 設置場所
        ' shows in column 6.
        seen.AddRange(Drive(Sub() DoubleClick(Grid(1), 0), [Step](Of computer.EnKikai)(Sub(f)
                                                                                         shown.AddRange({f.lblDai.Text, f.btnJikkou.Text, f.txtMeisyo.Text, f.txtIP1.Text, CStr(f.cmbTantou.SelectedItem), CStr(f.cmbMaker.SelectedItem), f.mtxtKounyu.Text, f.mtxtHaikyaku.Text})
                                                                                         f.txtBasho.Text = "4F 経理"
                                                                                         f.btnJikkou.PerformClick()
                                                                                     End Sub)))
        Assert.Equal({"パソコン情報", "変更", "PC-01", "192.168.0.10", "山田太郎", "富士通", "2019/04/01", "    /  /"}, shown)
        Main.最新のToolStripMenuItem.PerformClick()
        Assert.Equal({"4F 経理"}, Column(Grid(1), 6))

        ' The empty サーバ tab has no row to change, so 内容変更 only reports the error.
        ShowTab(3)
        seen.AddRange(Drive(Sub() Main.内容変更ToolStripMenuItem.PerformClick()))
        Assert.Equal({"連絡: データを変更しました。", "連絡: データを変更しました。", "エラー: 行を選択して下さい。"}, seen)
    End Sub

    <Fact>
    Public Sub DeleteAsksThenDeletesTheIncidentOrMachine()
        ' Row 0 of each list is incident 3 and machine 1. Both confirmations are answered with the
        ' default, and both rows are deleted.
        Grid(0).CurrentCell = Grid(0)(0, 0)
        Dim seen = Drive(Sub() Main.削除ToolStripMenuItem.PerformClick())
        ShowTab(1)
        Grid(1).CurrentCell = Grid(1)(0, 0)
        seen.AddRange(Drive(Sub() Main.削除ToolStripMenuItem.PerformClick()))
        Assert.Equal({"削除確認: ID「3」を削除しますが、よろしいですか？", "確認: データを削除しました。",
                      "削除確認: 機械ID「1」を削除しますが、よろしいですか？", "確認: データを削除しました。"}, seen)
        Assert.Equal({1, 2}, Query("select ID from 発生 order by ID").Select(Function(r) CInt(r(0))))
        Assert.Equal({2, 3}, Query("select 機械ID from 機械 order by 機械ID").Select(Function(r) CInt(r(0))))
    End Sub

    <Fact>
    Public Sub ExitAsksFirst()
        ' Answering No keeps the window. The second call answers with the default and closes it.
        Assert.Equal({"確認: 管理者のノート～コンピュータ編～を終了します。よろしいですか？"}, Drive(Sub() Main.終了ToolStripMenuItem.PerformClick(), DialogResult.No))
        Assert.True(Main.Visible)
        Drive(Sub() Main.終了ToolStripMenuItem.PerformClick())
        Assert.True(Main.IsDisposed OrElse Not Main.Visible)
    End Sub

    <Fact>
    Public Sub ResizingTheWindowResizesTheGrids()
        ' At a 1200 × 700 window the grids take 1185 × 615, and the wide columns grow to 198 for
        ' column 9 of the work list and 370 for column 8 of a machine list.
        Main.Size = New Drawing.Size(1200, 700)
        Application.DoEvents()
        Assert.Equal({1185, 615, 198}, {Grid(0).Width, Grid(0).Height, Grid(0).Columns(9).Width})
        Assert.Equal({1185, 615, 370}, {Grid(3).Width, Grid(3).Height, Grid(3).Columns(8).Width})
    End Sub

    <Fact>
    Public Sub EmptyTablesAtStart_ShowAllRefreshAndResize()
        ' Starts a fresh kihon on empty 発生 and 機械 tables. The toggle, refresh and resize must all
        ' run without rows, and the empty machine grid still gets 370 for column 8.
        Main.Dispose()
        Exec("delete from 発生 delete from 機械", "computer")
        Dim k As computer.kihon = CType(StartMainForm(GetType(computer.kihon).Assembly), computer.kihon)
        k.全表示ToolStripMenuItem.PerformClick()
        k.全表示ToolStripMenuItem.PerformClick()
        Assert.Equal("全表示", k.全表示ToolStripMenuItem.Text)
        k.tbc.SelectedIndex = 1
        Application.DoEvents()
        k.最新のToolStripMenuItem.PerformClick()
        k.Size = New Drawing.Size(1200, 700)
        Application.DoEvents()
        Assert.Equal(370, k.tbc.TabPages(1).Controls.OfType(Of DataGridView)().Single().Columns(8).Width)
    End Sub

End Class
