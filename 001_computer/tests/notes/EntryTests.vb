''' <summary>The input checks of EnSagyo and EnKikai, and the 1900/01/01 that stands for an empty date.</summary>
Public Class EntryTests
    Inherits Notes

    Public Sub New(ByVal fixture As SetupFixture)
        MyBase.New(fixture)
    End Sub

    <Fact>
    Public Sub EnSagyo_ChecksDatesShiftJisBytesAndNumbers_AndShowsDatabaseErrors()
        ' 新規作成 on the work tab opens EnSagyo in 登録 mode.
        Main.新規作成ToolStripMenuItem.PerformClick()
        Dim s As computer.EnSagyo = Open(Of computer.EnSagyo)()
        Dim click As Action = Sub() s.btnJikkou.PerformClick()
        ' February 30 is not a date, so the first click stops at 発生日時.
        s.mtxtHassei.Text = "2024/02/30"
        Dim seen = Drive(click)
        s.mtxtHassei.Text = "2024/02/29"
        ' 11 × "あ" is 22 bytes against the 20 allowed for 発生場所. The message box for this error has
        ' an empty caption.
        s.txtBasho.Text = New String("あ"c, 11)
        seen.AddRange(Drive(click))
        s.txtBasho.Text = New String("あ"c, 10)
        ' This value is too large for Integer, so 費用 is refused.
        s.txtHiyou.Text = "99999999999"
        seen.AddRange(Drive(click))
        s.txtHiyou.Text = ""
        ' This date passes the form's checks but the insert fails. The error therefore names ID 4
        ' (three existing rows plus one), and the table still has 3 rows.
        s.mtxtNouki.Text = "1000/01/01"
        seen.AddRange(Drive(click))
        Assert.Equal({"エラー: 発生日時を確認してください。", ": 発生場所の文字数がオーバーしています。", "エラー: 費用を確認してください。"}, seen.Take(3))
        Assert.StartsWith("エラー: ID[4]の情報を登録できませんでした。", seen(3))
        Assert.Equal(3, Query("select ID from 発生").Length)

        ' With 納期 empty again, the same click stores ID 4. The unset 解決日時 and 納期 read back as
        ' 1900/01/01, and the blank machine reads back as 0.
        s.mtxtNouki.Text = ""
        Assert.Equal({"連絡: ID「4」で、データを追加しました。"}, Drive(click))
        Assert.Equal(New Object() {#2/29/2024#, New String("あ"c, 10), 0, #1/1/1900#, #1/1/1900#}, Query("select 発生日時,発生場所,機械ID,解決日時,納期 from 発生 where ID = 4").Single().ItemArray)
    End Sub

    <Fact>
    Public Sub EnKikai_ChecksBytes_AndAnEmptyScrapDateReturnsTheMachineToUse()
        ' Tab 1 lists the PC machines. The 表示 menu is opened before 廃却物 switches the tab to
        ' scrapped machines, whose first row is machine 3.
        ShowTab(1)
        Main.表示ToolStripMenuItem.PerformClick()
        Main.廃却物ToolStripMenuItem.PerformClick()
        Dim shown As String = Nothing
        Dim seen = Drive(Sub() DoubleClick(Grid(1), 0),
                         [Step](Of computer.EnKikai)(Sub(k)
                                                         shown = k.mtxtHaikyaku.Text
                                                         ' 13 × "あ" is 26 bytes against 25 and is refused,
                                                         ' while 12 × "あ" plus "a" is exactly 25 and passes.
                                                         k.txtMeisyo.Text = New String("あ"c, 13)
                                                         k.btnJikkou.PerformClick()
                                                         k.txtMeisyo.Text = New String("あ"c, 12) & "a"
                                                         ' Clearing 廃却日 stores 1900/01/01, and the record
                                                         ' keeps its 機械区分 of 1.
                                                         k.mtxtHaikyaku.Text = ""
                                                         k.btnJikkou.PerformClick()
                                                     End Sub))
        Assert.Equal("2020/03/31", shown)
        Assert.Equal({": 社内名称の文字数がオーバーしています。", "連絡: データを変更しました。"}, seen)
        Assert.Equal(New Object() {New String("あ"c, 12) & "a", #1/1/1900#, #1/1/1900#, 1}, Query("select 社内名称,廃却日,リース期限,機械区分 from 機械 where 機械ID = 3").Single().ItemArray)
        Main.最新のToolStripMenuItem.PerformClick()
        ' The refresh keeps the scrapped mode, which no longer lists machine 3. Back in the in-use
        ' mode, machine 3 appears next to PC-01.
        Assert.Empty(Column(Grid(1), 1))
        Main.廃却物ToolStripMenuItem.PerformClick()
        Assert.Equal({"PC-01", New String("あ"c, 12) & "a"}, Column(Grid(1), 1))
    End Sub

End Class
