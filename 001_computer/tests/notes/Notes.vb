Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Diagnostics
Imports System.Reflection

''' <summary>
''' Creates the database as users do: the setup program's データ設定 in a fresh working folder, which
''' then holds computerDB.xml for the computer notes.
''' </summary>
Public Class SetupFixture
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder under the temp path for each fixture. The GUID in "N" form is 32 hex digits
    ''' without dashes, so two runs do not share a folder. The setup leaves computerDB.xml here, and
    ''' each Notes test makes the folder current again.
    ''' </summary>
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "notes-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Try
            ' Dropping first makes data setup build the database from nothing. When there is
            ' nothing to drop, the SqlException is expected and swallowed; any other exception
            ' still fails the fixture.
            Notes.Exec("drop database computer", "master")
        Catch ex As SqlException
        End Try
        Directory.CreateDirectory(Work)
        ' The setup is expected to write computerDB.xml into the current directory, so the folder
        ' must be current before the button is clicked.
        Environment.CurrentDirectory = Work
        Using setup As New 初期設定.Form1
            setup.Show()
            ' Drive runs the click and answers the setup's message boxes with Yes, so the job runs
            ' to its end without a user.
            Drive(Sub() setup.Controls.OfType(Of Button)().First(Function(b) b.Text = "データ設定").PerformClick())
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Leaves Work before the recursive delete, so the process is not left in a removed folder.
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Work, True)
    End Sub
End Class

''' <summary>
''' Every class marked with the "notes" collection shares one SetupFixture, so the database is
''' created once. xUnit runs these classes one after another, which the shared database and current
''' directory rely on.
''' </summary>
<CollectionDefinition("notes")>
Public Class NotesCollection
    Implements ICollectionFixture(Of SetupFixture)
End Class

''' <summary>
''' Base of the computer-notes tests: the same rows in every table, then kihon started as
''' My.Application starts it, on the test's thread.
''' </summary>
<Collection("notes")>
Public MustInherit Class Notes
    Implements IDisposable

    Private Shared ReadOnly Server As String = System.Net.Dns.GetHostName() & "\SQLEXPRESS"
    Private ReadOnly work As String
    ''' <summary>
    ''' Nothing until Main is first read. xUnit builds a new test object for each test, so each test
    ''' starts its own kihon.
    ''' </summary>
    Private started As computer.kihon

    Protected Sub New(ByVal fixture As SetupFixture)
        work = fixture.Work
    End Sub

    ''' <summary>kihon, started on first use after the rows are reset.</summary>
    Protected ReadOnly Property Main As computer.kihon
        Get
            ' Order matters: the folder holding computerDB.xml becomes current, the rows are
            ' reset, and only then is kihon started, so whatever it loads at start sees the seeded
            ' rows.
            If started Is Nothing Then
                Environment.CurrentDirectory = work
                Seed()
                started = CType(StartMainForm(GetType(computer.kihon).Assembly), computer.kihon)
            End If
            Return started
        End Get
    End Property

    ''' <summary>Closes every window and drops the default instances (My.Forms) of this thread.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied with ToList first, because disposing a form removes it from that
        ' collection during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        ' My.MyProject.Forms is not public, so it is reached by reflection. Setting each
        ' Form-typed property to Nothing drops that default instance, so the next test's use of
        ' My.Forms builds a new window.
        Dim forms As Object = GetType(computer.kihon).Assembly.GetType("My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        For Each p As PropertyInfo In forms.GetType().GetProperties().Where(Function(x) GetType(Form).IsAssignableFrom(x.PropertyType))
            p.SetValue(forms, Nothing)
        Next
        ' Hensu.dbsw is shared and outlives the windows, so it is put back between tests.
        computer.Hensu.dbsw = ""
    End Sub

    Private Shared Sub Seed()
        ' Deletes run in this order and inserts in the reverse table order. Exec binds the
        ' trailing values by position: @p0 is the first date after "computer", @p1 the second, up
        ' to @p7. The third 発生 row, for example, takes @p1 and @p7.
        Exec("delete from 発生 delete from 機械 delete from ユーザ delete from 機械区分 delete from 事象区分 delete from メーカー " &
             "insert into 機械区分 values (1,'パソコン'),(2,'プリンタ'),(3,'サーバ') " &
             "insert into 事象区分 values (1,'質問'),(2,'異常連絡'),(3,'設置依頼') " &
             "insert into メーカー values (1,'富士通'),(2,'ＮＥＣ'),(3,'ＳＯＮＹ') " &
             "insert into ユーザ values (1,101,'yamada','山田太郎','ヤマダタロウ','p','yamada@example.jp','m',0)," &
             "(2,102,'sato','佐藤花子','サトウハナコ','p','sato@example.jp','m',0),(3,103,'suzuki','鈴木一郎','スズキイチロウ','p','suzuki@example.jp','m',1) " &
             "insert into 機械 values (1,'PC-01','ノートPC','FMV-A','SN1',@p0,'購入',@p1,'','192.168.0.10','','','3F 総務',1,'事務','',@p1,1,'',150000,1)," &
             "(2,'PR-01','プリンタ','LP-1','SN2',@p0,'リース',@p1,'','192.168.0.20','','','2F 営業',2,'印刷','リース社',@p2,2,'',0,2)," &
             "(3,'PC-OLD','デスクトップ','FMV-D','SN3',@p0,'購入',@p3,'','','','','倉庫',3,'','',@p1,1,'',0,1) " &
             "insert into 発生 values (1,@p4,'1F',1,2,'Excelが起動しない',2,1,'',@p1,0,0,@p1)," &
             "(2,@p5,'2F',2,1,'用紙切れ',1,2,'補充',@p6,15,0,@p1),(3,@p1,'',0,3,'設置依頼',2,0,'',@p1,0,0,@p7)",
             "computer", #4/1/2019#, #1/1/1900#, #3/31/2026#, #3/31/2020#, #4/1/2024#, #4/5/2024#, #4/6/2024#, #5/1/2024#)
    End Sub

    Friend Shared Sub Exec(ByVal sql As String, ByVal database As String, ByVal ParamArray values() As Object)
        Using cn As New SqlConnection("Data Source=" & Server & ";Initial Catalog=" & database & ";User ID=sa;Password=x;")
            Dim cmd As New SqlCommand(sql, cn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Protected Shared Function Query(ByVal sql As String) As DataRow()
        ' Fill opens and closes the connection itself and copies the rows into the table, so the
        ' returned rows stay readable after the connection is disposed.
        Using cn As New SqlConnection("Data Source=" & Server & ";Initial Catalog=computer;User ID=sa;Password=x;")
            Dim table As New DataTable
            Call New SqlDataAdapter(sql, cn).Fill(table)
            Return table.Rows.Cast(Of DataRow)().ToArray()
        End Using
    End Function

    ''' <summary>The grid on kihon's tab, Nothing if the tab has none.</summary>
    Protected Function Grid(ByVal tab As Integer) As DataGridView
        ' Reading Main starts kihon if needed. Only a grid placed directly on the tab page is
        ' found.
        Return Main.tbc.TabPages(tab).Controls.OfType(Of DataGridView)().FirstOrDefault()
    End Function

    Protected Shared Function Column(ByVal g As DataGridView, ByVal col As Integer) As String()
        ' The new-row placeholder is skipped and DBNull becomes an empty string. Everything else
        ' goes through CStr, so a numeric id 1 comes back as "1".
        Return g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(If(IsDBNull(r.Cells(col).Value), "", r.Cells(col).Value))).ToArray()
    End Function

    Protected Sub ShowTab(ByVal tab As Integer)
        Main.tbc.SelectedIndex = tab
        Application.DoEvents()
    End Sub

    Protected Shared Function Open(Of T As Form)() As T
        ' Single throws if no window of type T is open, or if more than one is, so a window that
        ' failed to open or one left over fails the test here.
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    ''' <summary>Makes a row current and double-clicks the grid, as the user does.</summary>
    Protected Shared Sub DoubleClick(ByVal g As DataGridView, ByVal row As Integer)
        g.CurrentCell = g(1, row)
        ' OnDoubleClick is protected, so reflection raises the grid's DoubleClick with the chosen
        ' row current.
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {EventArgs.Empty})
    End Sub

    ''' <summary>A step for the modal windows of type T only.</summary>
    Protected Shared Function [Step](Of T As Form)(ByVal a As Action(Of T)) As Action(Of Form)
        ' Windows of other types are passed over, so one Drive call can carry a step for each
        ' window it expects. TypeOf also matches types derived from T.
        Return Sub(f) If TypeOf f Is T Then a(CType(f, T))
    End Function

    ''' <summary>A step that types the texts, in turn, into the InputBoxes and presses OK.</summary>
    Protected Shared Function Typing(ByVal ParamArray texts() As String) As Action(Of Form)
        ' The queue is shared by every call of the returned step, so the first InputBox gets
        ' texts(0) and the next texts(1). An extra InputBox makes Dequeue throw, which Drive
        ' reports as a failed step.
        Dim q As New Queue(Of String)(texts)
        Return Sub(f)
                   If f.GetType() Is GetType(Form) Then
                       f.Controls.OfType(Of TextBox)().Single().Text = q.Dequeue()
                       f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                   End If
               End Sub
    End Function

    ''' <summary>A step that types the path into Mono's save dialog and presses Save.</summary>
    Protected Shared Function SavingAs(ByVal file As String) As Action(Of Form)
        Return Sub(f)
                   If f.GetType().Name = "DialogForm" Then
                       ' The first combo of exactly type ComboBox with the editable DropDown style
                       ' takes the path. Matching on the type name leaves other modal windows
                       ' untouched.
                       f.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                       f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                   End If
               End Sub
    End Function

End Class
