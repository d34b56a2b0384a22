Imports System.Data.SqlClient
Imports System.IO

''' <summary>The setup program's jobs, through Form1 as My.Application starts it.</summary>
Public Class SetupTests
    Implements IDisposable

    Private ReadOnly server As String = System.Net.Dns.GetHostName() & "\SQLEXPRESS"
    ''' <summary>
    ''' Each test object gets its own folder, and xUnit makes a new object per test.
    ''' </summary>
    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "setup-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly form As Form

    Public Sub New()
        Directory.CreateDirectory(work)
        Environment.CurrentDirectory = work
        ' The folder is made current before Form1 starts, so whatever the setup reads or writes
        ' lands in work.
        form = StartMainForm(GetType(初期設定.Form1).Assembly)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes the form, leaves the folder, then deletes it.
        form.Close()
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(work, True)
    End Sub

    ''' <summary>
    ''' Defaults to master, so it works before the computer database exists.
    ''' </summary>
    Private Function Query(ByVal sql As String, Optional ByVal database As String = "master") As DataTable
        Using cn As New SqlConnection("Data Source=" & server & ";Initial Catalog=" & database & ";User ID=sa;Password=x;")
            Dim table As New DataTable
            Call New SqlDataAdapter(sql, cn).Fill(table)
            Return table
        End Using
    End Function

    <Fact>
    Public Sub StartShowsTheSetupWindowWithTwoButtons()
        Assert.Equal("初期設定", form.Text)
        ' Sorting by text makes the check independent of the order of the controls.
        Dim buttons = form.Controls.OfType(Of Button)().Select(Function(b) b.Text).OrderBy(Function(t) t).ToList()
        Assert.Equal({"SQLServerインストール", "データ設定"}, buttons)
    End Sub

    <Fact>
    Public Sub InstallStartsTheInstallerFromTheWorkingFolder_WhichBringsUpSQLEXPRESS()
        Dim stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/sqlserver"))
        ' The stop script is run first, and the failing query proves the server is down before the
        ' click.
        Environment.SetEnvironmentVariable("SQLSERVER_STUB_START", Path.Combine(stubs, "start.sh"))
        Process.Start("bash", Path.Combine(stubs, "stop.sh")).WaitForExit()
        Assert.ThrowsAny(Of SqlException)(Sub() Query("select 1"))
        ' The setup is expected to find the installer in the current directory, which is work.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SQLEXPR32_JPN.EXE"), Path.Combine(work, "SQLEXPR32_JPN.EXE"))

        CType(form, 初期設定.Form1).btnSQL.PerformClick()

        Dim answered As Boolean = False
        ' Polls up to 120 times, with a 500 ms pause after each failure: about a minute in all.
        ' The first answer ends the loop.
        For i As Integer = 1 To 120
            Try
                answered = Query("select 1").Rows.Count = 1
                Exit For
            Catch ex As SqlException
                Threading.Thread.Sleep(500)
            End Try
        Next
        Assert.True(answered)
    End Sub

    <Fact>
    Public Sub DataSetupCreatesTheDatabaseAndComputerDBxml_AndFailsTheSecondTime()
        Try
            Query("drop database computer")
        Catch ex As SqlException
        End Try
        Dim setup As 初期設定.Form1 = CType(form, 初期設定.Form1)

        ' Both of the job's boxes are answered Yes, and seen records them in order.
        Dim seen = Drive(Sub() setup.btnTable.PerformClick())

        Assert.Equal({"初期設定: データを設定します。", "初期設定: データ設定が完了しました！"}, seen)
        ' The file is read as Shift-JIS. It must name this host's server and the computer
        ' database.
        Dim xml As String = File.ReadAllText(Path.Combine(work, "computerDB.xml"), System.Text.Encoding.GetEncoding("Shift-JIS"))
        Assert.Contains("<Source>" & server & "</Source>", xml)
        Assert.Contains("<Table>computer</Table>", xml)
        ' The category tables get their three rows in code order, while the other three tables
        ' stay empty.
        Assert.Equal({"パソコン", "プリンタ", "サーバ"}, Query("select 種別内容 from 機械区分 order by 機械区分", "computer").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        Assert.Equal({"質問", "異常連絡", "設置依頼"}, Query("select 事象内容 from 事象区分 order by 事象区分", "computer").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        Assert.Equal({"富士通", "ＮＥＣ", "ＳＯＮＹ"}, Query("select メーカー名 from メーカー order by メーカーコード", "computer").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        For Each table In {"機械", "ユーザ", "発生"}
            Assert.Equal(0, Query("select * from " & table, "computer").Rows.Count)
        Next

        Dim second As SqlException = Nothing
        ' Assert.Throws runs inside Drive, so any box shown before the failure is still answered.
        ' The second run fails because the database exists: 1801 is SQL Server's error number for
        ' that case.
        Drive(Sub() second = Assert.Throws(Of SqlException)(Sub() setup.btnTable.PerformClick()))
        Assert.Equal(1801, second.Number)
    End Sub

End Class
