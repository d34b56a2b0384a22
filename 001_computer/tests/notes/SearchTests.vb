Imports System.Reflection

''' <summary>The searches: 作業検索, 機械検索 and the person search of the entry forms.</summary>
Public Class SearchTests
    Inherits Notes

    Public Sub New(ByVal fixture As SetupFixture)
        MyBase.New(fixture)
    End Sub

    <Fact>
    Public Sub IncidentSearch_ChecksDates_AndAResultOpensForChange()
        ' The search window opens modeless: PerformClick returns and Open finds it without Drive.
        Main.作業検索ToolStripMenuItem.PerformClick()
        Dim s As computer.SagyoKensaku = Open(Of computer.SagyoKensaku)()
        ' A month of 13 must be refused by the first search. The next search is refused because
        ' its start lies after its end, so each search yields exactly one error box.
        s.MtxtHi1.Text = "2024/13/01"
        Dim seen = Drive(Sub() s.btnKensaku.PerformClick())
        s.MtxtHi1.Text = "2024/04/30"
        s.MtxtHi2.Text = "2024/04/01"
        seen.AddRange(Drive(Sub() s.btnKensaku.PerformClick()))
        Assert.Equal({"エラー: 発生日時を確認してください。", "エラー: 発生日時を確認してください。"}, seen)

        s.MtxtHi1.Text = "2024/04/01"
        s.MtxtHi2.Text = "2024/04/30"
        ' The four filters together leave one of the three seeded incidents. Its id appears in
        ' column 0.
        s.cmbMeisyo.Text = "PC-01"
        s.txtJisyo.Text = "起動"
        s.cmbRenraku.Text = "佐藤花子"
        s.btnKensaku.PerformClick()
        Assert.Equal({"1"}, Column(s.dgvSagyoKensaku, 0))
        Dim shown As New List(Of String)
        s.dgvSagyoKensaku.CurrentCell = s.dgvSagyoKensaku(3, 0)
        ' OnCellContentClick is protected, so it is raised by reflection, inside Drive, because
        ' the entry form opens modally. The step reads the fields and closes the form so that
        ' Drive can return.
        Drive(Sub() GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(s.dgvSagyoKensaku, {New DataGridViewCellEventArgs(3, 0)}),
              [Step](Of computer.EnSagyo)(Sub(f)
                                              shown.AddRange({f.lblBun.Text, f.btnJikkou.Text, CStr(f.cmbPC.SelectedItem), CStr(f.cmbJisho.SelectedItem), CStr(f.cmbRenraku.SelectedItem), CStr(f.cmbTantou.SelectedItem), f.txtJisho.Text})
                                              f.Close()
                                          End Sub))
        ' The entry form must be in change mode, filled from incident 1's machine, event kind,
        ' people and text.
        Assert.Equal({"作業情報を変更してください。", "変更", "PC-01", "異常連絡", "佐藤花子", "山田太郎", "Excelが起動しない"}, shown)
    End Sub

    <Fact>
    Public Sub MachineSearch_DoubleClickOpensTheMachineForChange()
        ' Assigned inside the step, because the search window is modal and the test only continues
        ' once it closes.
        Dim found As String() = Nothing
        Dim shown As New List(Of String)
        Drive(Sub() Main.機械検索ToolStripMenuItem.PerformClick(),
              [Step](Of computer.KikaiKensaku)(Sub(k)
                                                   ' Before a search the grid has no current cell: a double-click does nothing.
                                                   GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(k.dgvKikaiKensaku, {EventArgs.Empty})
                                                   ' "F" matches the places of PC-01 and PR-01 but not
                                                   ' the storeroom machine, so the grid holds two rows.
                                                   k.txtSettibasyo.Text = "F"
                                                   k.btnKensaku.PerformClick()
                                                   found = Column(k.dgvKikaiKensaku, 1)
                                                   ' Row 1 is PR-01. EnKikai's step runs while this
                                                   ' double-click is still open, because steps are
                                                   ' posted to the message loop. Only after that form
                                                   ' closes does btnEnd end the search.
                                                   DoubleClick(k.dgvKikaiKensaku, 1)
                                                   k.btnEnd.PerformClick()
                                               End Sub),
              [Step](Of computer.EnKikai)(Sub(f)
                                              shown.AddRange({f.lblDai.Text, f.lblBun.Text, f.btnJikkou.Text, f.txtMeisyo.Text, f.txtLease.Text, f.mtxtLease.Text, CStr(f.cmbTantou.SelectedItem)})
                                              f.Close()
                                          End Sub))
        Assert.Equal({"PC-01", "PR-01"}, found)
        ' The title shows the printer class of PR-01, and the lease fields come from its seeded
        ' row.
        Assert.Equal({"プリンタ情報", "機械情報を変更してください。", "変更", "PR-01", "リース社", "2026/03/31", "佐藤花子"}, shown)
        ' 閉じる gives kihon back: its menu takes clicks again.
        Assert.True(Main.表示ToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub UserSearch_ChecksInput_ShowsRetiredUsers_AndFillsTheCallersCombo()
        ' On tab 0, 新規作成 opens EnSagyo modeless, so Open finds it directly.
        Main.新規作成ToolStripMenuItem.PerformClick()
        Dim s As computer.EnSagyo = Open(Of computer.EnSagyo)()
        Dim lists As New List(Of String())
        Dim seen = Drive(Sub() s.btnTantoKensaku.PerformClick(),
                         [Step](Of computer.UserKensaku)(Sub(u)
                                                             ' A double-click before any search must not pick
                                                             ' anyone or show a box, since seen holds only the
                                                             ' two boxes asserted below.
                                                             GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(u.dgvUser, {EventArgs.Empty})
                                                             ' A start number above the end number must be
                                                             ' refused with the 社員番号 box.
                                                             u.txtBan.Text = "103"
                                                             u.txtBan2.Text = "101"
                                                             u.btnKensaku.PerformClick()
                                                             u.txtBan.Text = ""
                                                             u.txtBan2.Text = ""
                                                             ' A kana search containing an apostrophe must be
                                                             ' refused with the フリガナ box.
                                                             u.txtKana.Text = "ス'"
                                                             u.btnKensaku.PerformClick()
                                                             u.txtKana.Text = ""
                                                             ' Only the third seeded user matches 一, and that
                                                             ' user is flagged as retired. Without CheckTaisyoku
                                                             ' the grid stays empty; with it, column 0 shows 退職者.
                                                             u.txtSimei.Text = "一"
                                                             u.btnKensaku.PerformClick()
                                                             lists.Add(Column(u.dgvUser, 4))
                                                             u.CheckTaisyoku.Checked = True
                                                             u.btnKensaku.PerformClick()
                                                             lists.Add(Column(u.dgvUser, 0))
                                                             DoubleClick(u.dgvUser, 0)
                                                         End Sub))
        Assert.Equal({"確認: 社員番号を確認してください。", "確認: フリガナを確認してください。"}, seen)
        Assert.Empty(lists(0))
        Assert.Equal({"退職者"}, lists(1))
        Assert.Equal("鈴木一郎", s.cmbTantou.SelectedItem)

        ' Tab 1 makes 新規作成 open EnKikai instead of EnSagyo.
        ShowTab(1)
        Main.新規作成ToolStripMenuItem.PerformClick()
        Dim k As computer.EnKikai = Open(Of computer.EnKikai)()
        ' 閉じる gives EnKikai back: its search button works again below.
        Drive(Sub() k.btnTantoKensaku.PerformClick(), [Step](Of computer.UserKensaku)(Sub(u) u.btnEnd.PerformClick()))
        ' UserKensaku is reused between calls. Drive handles it again each time, and each caller
        ' must receive the picked person in its own combo.
        For Each pair In {Tuple.Create(s.btnRenrakuKensaku, s.cmbRenraku), Tuple.Create(k.btnTantoKensaku, k.cmbTantou)}
            Drive(Sub() pair.Item1.PerformClick(), [Step](Of computer.UserKensaku)(Sub(u)
                                                                                    u.txtSimei.Text = "佐藤"
                                                                                    u.btnKensaku.PerformClick()
                                                                                    DoubleClick(u.dgvUser, 0)
                                                                                End Sub))
            Assert.Equal("佐藤花子", pair.Item2.SelectedItem)
        Next
    End Sub

End Class
