Imports System.IO
Imports System.Reflection

''' <summary>The masters (the trial limit of 5 rows stays in force) and the CSV export.</summary>
Public Class MasterTests
    Inherits Notes

    Public Sub New(ByVal fixture As SetupFixture)
        MyBase.New(fixture)
    End Sub

    ''' <summary>
    ''' Combo items read "code.name", so an item is found by its code followed by a dot; First
    ''' throws if nothing matches.
    ''' </summary>
    Private Shared Function Item(ByVal combo As ComboBox, ByVal code As String) As Object
        Return combo.Items.Cast(Of Object)().First(Function(x) CStr(x).StartsWith(code & "."))
    End Function

    <Fact>
    Public Sub UserMaster_RegistersWithChecksAndTrialLimit_ChangesAndDeletes()
        Dim states As String() = Nothing
        ' Each time EnUser opens, the next action from this queue drives it, following the order
        ' of the clicks in the User step.
        Dim opens As New Queue(Of Action(Of computer.EnUser))
        opens.Enqueue(Sub(e)
                          ' 11 × "あ" is too long for 氏名; after that, 田中次郎 is registered as the
                          ' fourth user.
                          e.txtShimei.Text = New String("あ"c, 11)
                          e.BtnJikkou.PerformClick()
                          e.txtShimei.Text = "田中次郎"
                          e.BtnJikkou.PerformClick()
                      End Sub)
        opens.Enqueue(Sub(e)
                          ' 高橋三郎, with 社員番号 105, becomes the fifth row.
                          e.txtShainNo.Text = "105"
                          e.txtShimei.Text = "高橋三郎"
                          e.BtnJikkou.PerformClick()
                      End Sub)
        opens.Enqueue(Sub(e)
                          ' A sixth row is refused by the trial limit of 5, so this action closes
                          ' the form itself.
                          e.txtShimei.Text = "伊藤四郎"
                          e.BtnJikkou.PerformClick()
                          e.Close()
                      End Sub)
        opens.Enqueue(Sub(e)
                          ' 変更 picks user 1 by its code and changes only the mail address.
                          e.CmbID.SelectedItem = Item(e.CmbID, "1")
                          e.txtMail.Text = "new@example.jp"
                          e.BtnJikkou.PerformClick()
                      End Sub)
        opens.Enqueue(Sub(e)
                          ' 削除 picks user 5, 高橋三郎, which leaves users 1 to 4.
                          e.CmbID.SelectedItem = Item(e.CmbID, "5")
                          e.BtnJikkou.PerformClick()
                      End Sub)
        Dim enUser = [Step](Of computer.EnUser)(Sub(e) opens.Dequeue()(e))
        Dim seen = Drive(Sub() Main.ユーザマスタToolStripMenuItem.PerformClick(), enUser,
                         [Step](Of computer.User)(Sub(u)
                                                      ' Column 8 of the user grid holds each user's state,
                                                      ' with 退職者 for the third user.
                                                      states = Column(u.dgvUser, 8)
                                                      ' The three registrations open EnUser three times
                                                      ' and use the first three queued actions.
                                                      For i As Integer = 1 To 3
                                                          u.btnTouroku.PerformClick()
                                                      Next
                                                      ' 変更 and 削除 list the users right after the refused registration.
                                                      u.btnHenkou.PerformClick()
                                                      u.btnSakujo.PerformClick()
                                                      u.Close()
                                                  End Sub))
        Assert.Equal({"", "", "退職者"}, states)
        Assert.Equal({": 氏名の文字数がオーバーしています。", "エラー: 試用版につき、" & vbCrLf & "登録は５件までとなっております。", "連絡: データを変更しました。",
                      "削除確認: 社員番号「105」 氏名「高橋三郎」を削除しますが、よろしいでしょうか？", "確認: 削除しました。"}, seen)
        ' User 1 has the new address, and the new user 4 has none.
        Assert.Equal({"1 new@example.jp", "2 sato@example.jp", "3 suzuki@example.jp", "4 "}, Query("select ID,メールアドレス from ユーザ order by ID").Select(Function(r) r(0) & " " & r(1)))
    End Sub

    <Theory>
    <InlineData("機械区分マスタToolStripMenuItem", "機械区分", "種別内容", 30, "パソコン２")>
    <InlineData("メーカーマスタToolStripMenuItem", "メーカー", "メーカー名", 20, "富士通２")>
    <InlineData("事象マスタToolStripMenuItem", "事象区分", "事象内容", 20, "異常連絡２")>
    Public Sub Masters_RegisterWithChecksAndTrialLimit_ChangeAndDelete(ByVal menu As String, ByVal table As String, ByVal name As String, ByVal limit As Integer, ByVal similar As String)
        ' The menu item is a non-public instance property of kihon, so it is fetched by name
        ' through reflection.
        Dim menuItem As ToolStripMenuItem = CType(GetType(computer.kihon).GetProperty(menu, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Main), ToolStripMenuItem)
        ' 変更 and 削除 come right after the refused registration, and 変更 again after a similar name is declined.
        Dim shown As String = Nothing
        Dim listed As String() = Nothing
        ' Each queued array is the button sequence for one opening of the master list form: first
        ' the run that registers data, then the declined case.
        Dim clicks As New Queue(Of String())({New String() {"BtnTouroku", "BtnTouroku", "BtnTouroku", "BtnTouroku", "btnHenkou", "btnSakujo"}, New String() {"BtnTouroku", "btnHenkou"}})
        Dim master As Action(Of Form) = Sub(f)
                                            ' The step drives only forms that have a btnHenkou
                                            ' control.
                                            If Not f.Controls.ContainsKey("btnHenkou") Then Return
                                            For Each b In clicks.Dequeue()
                                                CType(f.Controls(b), Button).PerformClick()
                                            Next
                                            f.Close()
                                        End Sub
        ' Typed inputs in order are a name of limit \ 2 + 1 × "あ" (for example 16 × 2 = 32 bytes
        ' against 30), the similar name, テスト and 予備. The similar name is confirmed and registered
        ' as 4, テスト as 5, and 予備 hits the trial limit.
        Dim seen = Drive(Sub() menuItem.PerformClick(), Typing(New String("あ"c, limit \ 2 + 1), similar, "テスト", "予備"), master,
                         [Step](Of computer.Henkou)(Sub(h)
                                                        ' Item 4 shows the similar name before it is renamed
                                                        ' 変更後, and item 5, テスト, is then deleted.
                                                        h.CmbHenkou.SelectedItem = Item(h.CmbHenkou, "4")
                                                        shown = h.txtNaiyo.Text
                                                        h.txtNaiyo.Text = "変更後"
                                                        h.btnTouroku.PerformClick()
                                                    End Sub),
                         [Step](Of computer.Sakujo)(Sub(d)
                                                        d.CmbSakujo.SelectedItem = Item(d.CmbSakujo, "5")
                                                        d.btnSakujo.PerformClick()
                                                    End Sub))
        ' The second run answers No to the similar-name question, so nothing is registered and the
        ' 変更 list shows the four rows as code.name.
        Drive(Sub() menuItem.PerformClick(), DialogResult.No, Typing(similar), master,
              [Step](Of computer.Henkou)(Sub(h)
                                             listed = h.CmbHenkou.Items.Cast(Of Object)().Select(Function(x) CStr(x)).ToArray()
                                             h.Close()
                                         End Sub))
        Assert.Equal(": " & name & "の文字数がオーバーしています。", seen(0))
        Assert.StartsWith("確認: ", seen(1))
        Assert.EndsWith("が登録されていますが、よろしいでしょうか？", seen(1))
        ' The trial-limit message is the fifth one seen, and the change message follows it.
        Assert.Equal({"エラー: 試用版につき、" & vbCrLf & "登録は５件までとなっております。", "連絡: データを変更しました。"}, seen.Skip(4).Take(2))
        Assert.Equal("連絡: データを削除しました。", seen.Last())
        Dim rows = Query("select * from " & table & " order by 1")
        Assert.Equal({"1", "2", "3", "4"}, rows.Select(Function(r) CStr(r(0))))
        Assert.Equal(similar, shown)
        Assert.Equal("変更後", rows(3)(1))
        Assert.Equal(rows.Select(Function(r) r(0) & "." & r(1)), listed)
    End Sub

    <Fact>
    Public Sub CsvExport_OnlyOnTheWorkTab_RefusesBadDates_AndWritesShiftJis()
        ' 出力 is enabled only while the work tab is selected, as seen once the ファイル menu has
        ' opened.
        ShowTab(1)
        Main.ファイルToolStripMenuItem.PerformClick()
        Assert.False(Main.出力ToolStripMenuItem.Enabled)
        ShowTab(0)
        Main.ファイルToolStripMenuItem.PerformClick()
        Assert.True(Main.出力ToolStripMenuItem.Enabled)
        Main.出力ToolStripMenuItem.PerformClick()
        Dim s As computer.shuturyoku = Open(Of computer.shuturyoku)()
        ' An impossible start date is refused before any file dialog appears.
        s.MtxtHi1.Text = "2024/02/30"
        Dim seen = Drive(Sub() s.btnshuturyoku.PerformClick())
        s.MtxtHi1.Text = "2024/04/01"
        s.MtxtHi2.Text = "2024/04/30"
        ' A value containing a comma and quotes shows how fields are quoted: 補充,"A4" is written as
        ' "補充,""A4""".
        Exec("update 発生 set 対応内容 = '補充,""A4""' where ID = 2", "computer")
        ' Each run uses a fresh temp file name, and the file is deleted at the end.
        Dim file As String = Path.Combine(Path.GetTempPath(), "notes-" & Guid.NewGuid().ToString("N") & ".csv")
        seen.AddRange(Drive(Sub() s.btnshuturyoku.PerformClick(), SavingAs(file)))
        Assert.Equal({"エラー: 発生日時を確認してください。", "エクスポート: 保存しました"}, seen)

        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Dim header As String = "ID,発生日時,発生場所,機械ID,社内名称,事象内容,連絡者コード,連絡者名,対応者コード,対応者名,対応内容,解決日時,作業時間,費用,希望納期,"
        ' The header is compared as Shift_JIS bytes, trailing comma included.
        Assert.Equal(sjis.GetBytes(header), IO.File.ReadAllBytes(file).Take(sjis.GetByteCount(header)))
        Dim lines As String() = IO.File.ReadAllLines(file, sjis)
        ' The file holds the header plus the two incidents in the date range.
        Assert.Equal(3, lines.Length)
        ' Fields are trimmed before comparing, so any padding in the file does not matter.
        Assert.Equal({"1", "2024/04/01", "1F", "1", "PC-01", "Excelが起動しない", "2", "佐藤花子", "1", "山田太郎"}, lines(1).Split(","c).Take(10).Select(Function(v) v.Trim()))
        Assert.StartsWith("2,2024/04/05", lines(2))
        Assert.Contains(",""補充,""""A4"""""",", lines(2))
        IO.File.Delete(file)
    End Sub

End Class
