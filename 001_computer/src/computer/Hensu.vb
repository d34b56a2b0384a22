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

End Module
End Namespace
