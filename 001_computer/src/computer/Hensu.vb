Imports System.Data.SqlClient
Namespace computer
Module Hensu
    Public mastasw As String
    Public IUser() As String   '利用者名
    Public PC As String        'PC名
    Public ds As DataSet = New DataSet
    Public cn As New SqlClient.SqlConnection
    Public dbsw As String


    Public da As SqlDataAdapter
    Public SQLSTR As String


    Public Jisho As String
    Public Renraku As String
    Public Tantou As String


    Public dai(,) As String = New String(0, 0) {}
    Public Gyou As Integer = 0
    Public KensakuMei As String = ""  '検索項目名
    Public Current As String


    Public Sub sql(ByVal str As String)  'SQL文字数指定用

        ' The connection settings are read from computerDB.xml on every call, before the query
        ' runs.
        ds.ReadXmlSchema("computerDB.xml")
        ds.ReadXml("computerDB.xml")

        ' Row 0 of table "DB" holds the server in column 0 and the database name in column 1.
        Dim ipadd As String = ds.Tables("DB").Rows(0).Item(0)
        Dim DBN As String = ds.Tables("DB").Rows(0).Item(1)
        cn.ConnectionString = "Data Source=" & ipadd & ";Initial Catalog=" & DBN & ";User ID=sa;Password=<password>;"


        da = New SqlDataAdapter(str, cn)

        ' "" clears all tables of ds, dropping whatever grids are bound to. "kikai" keeps them,
        ' fills "機械" and resets dbsw so the next call clears again.
        Select Case dbsw

            Case ""
                ds.Tables.Clear()
                da.Fill(ds, "保存")
            Case "kikai"
                da.Fill(ds, "機械")
                dbsw = ""

        End Select

    End Sub

    ''' <summary>Shows "ms の文字数がオーバーしています。" when txt is longer than max Shift_JIS bytes.</summary>
    Public Function Check_moji(ByVal txt, ByVal max, ByVal ms) As Boolean
        If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(txt) > max Then
            MessageBox.Show(ms & "の文字数がオーバーしています。")
            Check_moji = False
        Else
            Check_moji = True
        End If

    End Function

    ''' <summary>Fills a combo with column 1 of the query and ids with column 0, after a blank item.</summary>
    Public Sub MyList(ByVal cmb As ComboBox, ByVal ids As List(Of Integer), ByVal str As String)
        cmb.Items.Clear()
        ids.Clear()
        cmb.Items.Add("")
        ids.Add(0)
        sql(str)
        For i As Integer = 0 To ds.Tables("保存").Rows.Count - 1
            ids.Add(ds.Tables("保存").Rows(i).Item(0))
            cmb.Items.Add(ds.Tables("保存").Rows(i).Item(1))
        Next
        cmb.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The code of the name shown in the combo: the picked item's, else the first item of that name;
    ''' 0 (none) for a blank or unknown name.
    ''' </summary>
    Public Function MyCode(ByVal cmb As ComboBox, ByVal ids As List(Of Integer)) As Integer
        Dim i As Integer = cmb.SelectedIndex
        If i < 0 OrElse CStr(cmb.Items(i)) <> cmb.Text Then i = cmb.Items.IndexOf(cmb.Text)
        If i < 0 Then Return 0
        Return ids(i)
    End Function

    ''' <summary>A date of 1900/01/01 means "no date" and shows as an empty box.</summary>
    Public Function MyHizuke(ByVal hi As Object) As String
        If IsDBNull(hi) OrElse CDate(hi) = #1/1/1900# Then Return ""
        Return Format(CDate(hi), "yyyy/MM/dd")
    End Function

    ''' <summary>An empty box gives 1900/01/01, the "no date" of the lists; other text must be a date.</summary>
    Public Function Check_hizuke(ByVal mtxt As MaskedTextBox, ByVal ms As String, ByRef hi As Date) As Boolean
        hi = #1/1/1900#
        If mtxt.Text = "    /  /" Then Return True
        Try
            hi = DateValue(mtxt.Text)
        Catch ex As Exception
            MessageBox.Show(ms & "を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            mtxt.Focus()
            Return False
        End Try
        Return True
    End Function

    ''' <summary>An empty box gives 0; other text must be a whole number that fits the int column.</summary>
    Public Function Check_suji(ByVal txt As TextBox, ByVal ms As String, ByRef su As Integer) As Boolean
        su = 0
        If Trim(txt.Text) = "" OrElse Integer.TryParse(Trim(txt.Text), su) Then Return True
        MessageBox.Show(ms & "を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        txt.Focus()
        Return False
    End Function

End Module
End Namespace
