''' <summary>
''' Sets up a local SQL Server Express database for tracking machines, users and incidents, and
''' writes a small XML file that records where that database lives. One button launches a setup
''' program. The other builds a connection string from this computer's host name and runs a series
''' of SQL batches through sqlstring, which reads the shared cSqlConnection field. The batches must
''' run in order: CREATE DATABASE first on one connection, then each table batch on a second
''' connection that switches to the new database itself.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Replaced on every sqlstring call, so after setup it holds only the last batch that ran.
    ''' </summary>
    Private SQLCom As System.Data.SqlClient.SqlCommand
    ''' <summary>
    ''' Shared with sqlstring, which assumes it is already open; btnTable_Click opens it, closes it
    ''' and replaces it.
    ''' </summary>
    Private cSqlConnection As System.Data.SqlClient.SqlConnection

    Private Sub btnSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSQL.Click


        ' A bare file name like this is looked up relative to the working directory and the search
        ' path. The call returns without waiting for the setup program to finish.
        System.Diagnostics.Process.Start("SQLEXPR32_JPN.EXE")

    End Sub

    ''' <summary>
    ''' If CREATE DATABASE fails, for example on a second run when computer already exists, the
    ''' SqlException ends this handler there, and no tables or XML file are created.
    ''' </summary>
    Private Sub btnTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTable.Click

        'ホストのコンピューター名を取得する
        Dim name As String = System.Net.Dns.GetHostName


        MessageBox.Show("データを設定します。", "初期設定", MessageBoxButtons.OK)

        '★カーソルを待機カーソルに変更する
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'SQLServerへの接続文字列(コピーする場合は改行を削除すること)
        Dim constr As String = ""
        ' Targets the SQLEXPRESS named instance on this same machine; for host PC01 this yields
        ' "Data Source = PC01\SQLEXPRESS;".
        constr = constr & "Data Source         = " & name & "\SQLEXPRESS;" '! SQLServerのインスタンス名
        ' With Integrated Security off, the server authenticates with the User ID and Password
        ' that follow, not the Windows account.
        constr = constr & "Integrated Security = False;"                  '  Windows認証は行わない
        constr = constr & "User ID=sa" & ";"                '! ログインユーザー名
        constr = constr & "Password=YOUR_PASSWORD;"                           '! パスワード

        Dim sqlstr As String

        ' The string names no database, so this connection starts in the login's default database.
        cSqlConnection = New System.Data.SqlClient.SqlConnection(constr)

        'SQLServerへの接続を行う
        cSqlConnection.Open()

        ' Must succeed before any table batch, because each of those begins with "use computer".
        sqlstr = "Create database computer"
        'データベース作成
        Call sqlstring(sqlstr)

        ' The second connection below uses the same string, so it also starts outside computer;
        ' every batch that follows therefore repeats USE.
        cSqlConnection.Close()
        cSqlConnection.Dispose()

        'computerデータベースにログオン
        cSqlConnection = New System.Data.SqlClient.SqlConnection(constr)

        'SQLServerへの接続を行う
        cSqlConnection.Open()

        sqlstr = "use computer" & vbCrLf

        ' These session options are set per batch so each CREATE TABLE is made with the same ANSI
        ' settings.
        sqlstr = sqlstr & "SET ANSI_NULLS ON" & vbCrLf
        sqlstr = sqlstr & "SET QUOTED_IDENTIFIER ON" & vbCrLf
        sqlstr = sqlstr & "SET ANSI_PADDING ON" & vbCrLf


        '機械テーブル作成
        sqlstr = sqlstr & "CREATE TABLE [dbo].[機械](" & vbCrLf
        ' Every column is NOT NULL, so an insert must supply all of them, including dates such as
        ' 廃却日 and リース期限 for a machine that has none yet.
        sqlstr = sqlstr & "[機械ID] [int] NOT NULL PRIMARY KEY," & vbCrLf
        sqlstr = sqlstr & "[社内名称] [varchar](25) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[品名] [varchar](50) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[型名] [varchar](50) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[シリアルナンバー] [varchar](20) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[購入日] [DateTime] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[購入形態] [varchar](14) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[廃却日] [datetime] NOT NULL," & vbCrLf
        ' 17 characters fits a colon-separated MAC such as AA:BB:CC:DD:EE:FF, and 15 fits a dotted
        ' IPv4 address such as 255.255.255.255.
        sqlstr = sqlstr & "[有線MACアドレス] [varchar](17) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[有線IPアドレス] [varchar](15) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[無線MACアドレス] [varchar](17) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[無線IPアドレス] [varchar](15) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[設置場所] [varchar](50) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[機器担当者] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[使用目的] [varchar](100) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[リース会社] [varchar](20) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[リース期限] [datetime] NOT NULL," & vbCrLf
        ' Holds a code from the 機械区分 table (1 to 3 below), but no FOREIGN KEY is declared, so the
        ' database does not check it; the same goes for メーカーコード and 機器担当者.
        sqlstr = sqlstr & "[機械区分] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[備考] [varchar](600) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[購入金額] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[メーカーコード] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & ")" & vbCrLf

        ' Runs as one batch, so the USE switch applies to the CREATE TABLE in the same text.
        Call sqlstring(sqlstr)

        'ユーザ
        sqlstr = "use computer" & vbCrLf
        sqlstr = sqlstr & "SET ANSI_NULLS ON" & vbCrLf
        sqlstr = sqlstr & "SET QUOTED_IDENTIFIER ON" & vbCrLf
        sqlstr = sqlstr & "SET ANSI_PADDING ON" & vbCrLf


        'ユーザテーブル作成
        sqlstr = sqlstr & "CREATE TABLE [dbo].[ユーザ](" & vbCrLf
        sqlstr = sqlstr & "[ID] [int] NOT NULL PRIMARY KEY," & vbCrLf
        sqlstr = sqlstr & "[社員番号] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[ログインID] [varchar](15) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[氏名] [varchar](20) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[フリガナ] [varchar](20) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[ログインパス] [varchar](10) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[メールアドレス] [varchar](50) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[メールパス] [varchar](10) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[退職] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & ")" & vbCrLf
        Call sqlstring(sqlstr)


        '機械区分
        sqlstr = "use computer" & vbCrLf
        sqlstr = sqlstr & "SET ANSI_NULLS ON" & vbCrLf
        sqlstr = sqlstr & "SET QUOTED_IDENTIFIER ON" & vbCrLf
        sqlstr = sqlstr & "SET ANSI_PADDING ON" & vbCrLf


        '機械区分テーブル作成
        sqlstr = sqlstr & "CREATE TABLE [dbo].[機械区分](" & vbCrLf
        sqlstr = sqlstr & "[機械区分] [int] NOT NULL PRIMARY KEY," & vbCrLf
        sqlstr = sqlstr & "[種別内容] [varchar](30) NOT NULL," & vbCrLf
        sqlstr = sqlstr & ")" & vbCrLf

        '機械区分テーブル値
        sqlstr = sqlstr & "INSERT INTO [dbo].[機械区分]" & vbCrLf
        ' The quoted '1' is converted to the int key 1 on insert; the table and its seed rows are
        ' created in one batch.
        sqlstr = sqlstr & "VALUES('1','パソコン')" & vbCrLf

        sqlstr = sqlstr & "INSERT INTO [dbo].[機械区分]" & vbCrLf
        sqlstr = sqlstr & "VALUES('2','プリンタ')" & vbCrLf

        sqlstr = sqlstr & "INSERT INTO [dbo].[機械区分]" & vbCrLf
        sqlstr = sqlstr & "VALUES('3','サーバ')" & vbCrLf

        Call sqlstring(sqlstr)

        '事象区分
        sqlstr = "use computer" & vbCrLf
        sqlstr = sqlstr & "SET ANSI_NULLS ON" & vbCrLf
        sqlstr = sqlstr & "SET QUOTED_IDENTIFIER ON" & vbCrLf
        sqlstr = sqlstr & "SET ANSI_PADDING ON" & vbCrLf


        '事象区分テーブル作成
        sqlstr = sqlstr & "CREATE TABLE [dbo].[事象区分](" & vbCrLf
        sqlstr = sqlstr & "[事象区分] [int] NOT NULL PRIMARY KEY," & vbCrLf
        sqlstr = sqlstr & "[事象内容] [varchar](20) NOT NULL," & vbCrLf
        sqlstr = sqlstr & ")" & vbCrLf

        '事象区分テーブル値
        sqlstr = sqlstr & "INSERT INTO [dbo].[事象区分]" & vbCrLf
        sqlstr = sqlstr & "VALUES('1','質問')" & vbCrLf

        sqlstr = sqlstr & "INSERT INTO [dbo].[事象区分]" & vbCrLf
        sqlstr = sqlstr & "VALUES('2','異常連絡')" & vbCrLf

        sqlstr = sqlstr & "INSERT INTO [dbo].[事象区分]" & vbCrLf
        ' The last statement needs no trailing line break because the batch ends here.
        sqlstr = sqlstr & "VALUES('3','設置依頼')"

        Call sqlstring(sqlstr)

        'メーカー
        sqlstr = "use computer" & vbCrLf
        sqlstr = sqlstr & "SET ANSI_NULLS ON" & vbCrLf
        sqlstr = sqlstr & "SET QUOTED_IDENTIFIER ON" & vbCrLf
        sqlstr = sqlstr & "SET ANSI_PADDING ON" & vbCrLf


        'メーカーテーブル作成
        sqlstr = sqlstr & "CREATE TABLE [dbo].[メーカー](" & vbCrLf
        sqlstr = sqlstr & "[メーカーコード] [int] NOT NULL PRIMARY KEY," & vbCrLf
        sqlstr = sqlstr & "[メーカー名] [varchar](20) NOT NULL," & vbCrLf
        sqlstr = sqlstr & ")" & vbCrLf

        'メーカーテーブル値
        sqlstr = sqlstr & "INSERT INTO [dbo].[メーカー]" & vbCrLf
        sqlstr = sqlstr & "VALUES('1','富士通')" & vbCrLf

        sqlstr = sqlstr & "INSERT INTO [dbo].[メーカー]" & vbCrLf
        sqlstr = sqlstr & "VALUES('2','ＮＥＣ')" & vbCrLf

        sqlstr = sqlstr & "INSERT INTO [dbo].[メーカー]" & vbCrLf
        sqlstr = sqlstr & "VALUES('3','ＳＯＮＹ')"

        Call sqlstring(sqlstr)

        '発生テーブル作成
        sqlstr = "use computer" & vbCrLf

        sqlstr = sqlstr & "SET ANSI_NULLS ON" & vbCrLf
        sqlstr = sqlstr & "SET QUOTED_IDENTIFIER ON" & vbCrLf
        sqlstr = sqlstr & "SET ANSI_PADDING ON" & vbCrLf


        sqlstr = sqlstr & "CREATE TABLE [dbo].[発生](" & vbCrLf
        sqlstr = sqlstr & "[ID] [int] NOT NULL PRIMARY KEY," & vbCrLf
        sqlstr = sqlstr & "[発生日時] [datetime] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[発生場所] [varchar](20) NOT NULL," & vbCrLf
        ' 機械ID and 事象区分 point to the 機械 and 事象区分 tables by value only; no constraint links them.
        sqlstr = sqlstr & "[機械ID] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[事象区分] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[事象内容] [varchar](180) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[連絡者コード] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[担当者コード] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[対応内容] [varchar](180) NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[解決日時] [datetime] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[作業時間] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[費用] [int] NOT NULL," & vbCrLf
        sqlstr = sqlstr & "[納期] [datetime] NOT NULL," & vbCrLf
        sqlstr = sqlstr & ")" & vbCrLf

        Call sqlstring(sqlstr)

        'XML書き込み
        Dim st As String
        'ファイル書き込みなので、System.IO名前空間のStreamWriterを使用
        ' 第2引数については追記をする場合はTrue、上書きの場合はFalseを設定
        Dim sw As New System.IO.StreamWriter("computerDB.xml", False, System.Text.Encoding.GetEncoding("Shift-JIS"))

        'XMLヘッダ
        st = "<?xml version=""1.0"" standalone=""yes""?>" & vbCrLf
        'タグ書き込み
        st = st & "<DB>" & vbCrLf

        ' Records the same server and instance used above; the Table element holds the database
        ' name, computer.
        st = st & "<Source>" & name & "\SQLEXPRESS</Source> " & vbCrLf
        st = st & "<Table>computer</Table>" & vbCrLf

        st = st & "</DB>"

        sw.Write(st)
        'クローズ
        sw.Close()

        'データ設定が完了しました
        MessageBox.Show("データ設定が完了しました！", "初期設定", MessageBoxButtons.OK)

        ' The connection stays open through the file write, although no SQL runs after the last
        ' table batch.
        cSqlConnection.Close()
        cSqlConnection.Dispose()

    End Sub

    ''' <summary>
    ''' Runs one batch that returns no rows, on whatever database cSqlConnection is currently using;
    ''' it has no error handling, so a SqlException passes straight to the caller.
    ''' </summary>
    Private Sub sqlstring(ByVal sqlstr As String)

        SQLCom = New System.Data.SqlClient.SqlCommand(sqlstr, cSqlConnection)
        ' The text may hold several statements separated by line breaks; SQL Server runs them in
        ' order as one batch.
        SQLCom.ExecuteNonQuery()

    End Sub
End Class
