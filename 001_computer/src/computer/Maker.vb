' A form that shows the maker table in a grid, registers new makers, and fills the delete and
' change dialogs with the current makers. Registration reads a name from an input box and checks
' its Shift_JIS byte length. It refuses once five makers exist, asks for confirmation when similar
' names exist, and inserts the name under the next free code. Every query goes through sql and is
' read back from ds.Tables("保存"), so each read must follow the query that filled that table.
' MyMaker reloads the full table after each insert and before each dialog opens.
Imports System.Data.SqlClient
Namespace computer
Public Class Maker

    ''' <summary>
    ''' Used only to count bytes, so a full-width character counts as two and a half-width one as
    ''' one.
    ''' </summary>
    Dim s_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' Holds the byte count from the latest Check_moji call.
    ''' </summary>
    Dim LenB As Integer
    Private Sub Maker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MyMaker()
    End Sub

    Private Sub MyMaker()

        ' Unbinds the grid first so it rebinds to the freshly filled table; widths and alignment
        ' are set after binding because the columns only exist once bound.
        dgvMakerKubun.DataSource = Nothing          '画面をフレッシュ
        sql("select * from メーカー")
        dgvMakerKubun.DataSource = ds.Tables("保存")
        dgvMakerKubun.Columns(0).Width = 122
        dgvMakerKubun.Columns(1).Width = 150
        dgvMakerKubun.Columns("メーカーコード").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvMakerKubun.Columns("メーカーコード").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    Private Sub BtnTouroku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTouroku.Click
        Dim makerMei As String
        Dim atai As Integer
        Dim i As Integer
        Dim similar As String = ""
        Dim head As String
        Dim kekka As DialogResult
        makerMei = InputBox("メーカー名を入力してください。", "メーカーマスタ登録")
        If Trim(makerMei) = "" Then Return  'メーカー名未入力
        ' With a limit of 20 bytes, ten full-width characters (20 bytes) pass and eleven (22
        ' bytes) are refused.
        If Not Check_moji(Trim(makerMei), 20, "メーカー名") Then Exit Sub
        sql("select count(*) from メーカー")
        If ds.Tables("保存").Rows.Count = 0 Then
            '初めて登録する場合
        Else
            ' Refuses when five rows already exist: a count of 5 gives 6 > 5, while a count of 4
            ' gives 5 and is allowed.
            If CInt(ds.Tables("保存").Rows(0).Item(0)) + 1 > 5 Then
                MessageBox.Show("試用版につき、" & vbCrLf & "登録は５件までとなっております。", "エラー", System.Windows.Forms.MessageBoxButtons.OK)
                Exit Sub
            End If
        End If
        head = ""
        ' The first three characters of the trimmed name, searched anywhere in existing names;
        ' single quotes are doubled so the text stays inside the SQL literal.
        head = Microsoft.VisualBasic.Left(Trim(makerMei), 3)
        sql("select メーカーコード,メーカー名 from メーカー where メーカー名 like '%" & head.Replace("'", "''") & "%'")
        If ds.Tables("保存").Rows.Count > 0 Then
            For i = 0 To ds.Tables("保存").Rows.Count - 1
                ' Builds one "code.name" line per match for the confirmation message.
                similar += ds.Tables("保存").Rows(i).Item(0) & "." & ds.Tables("保存").Rows(i).Item(1) & vbCrLf
            Next
            kekka = MessageBox.Show(similar + "が登録されていますが、よろしいでしょうか？", "確認", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)
            If kekka = System.Windows.Forms.DialogResult.No Then Exit Sub
            sql("select max(メーカーコード) from メーカー")
            ' MAX returns NULL on an empty table, so the first maker gets code 1; otherwise a
            ' maximum of 7 gives code 8.
            If IsDBNull(ds.Tables("保存").Rows(0).Item(0)) Then
                atai = 1
            Else
                atai = ds.Tables("保存").Rows(0).Item(0) + 1
            End If

            Dim ksql1 As New SqlClient.SqlCommand
            ksql1.Connection = cn
            ksql1.CommandText = "INSERT INTO メーカー (メーカーコード,メーカー名)values (@code,@name)"
            ksql1.Parameters.AddWithValue("@code", atai)
            ' The name is stored trimmed, as the checks saw it.
            ksql1.Parameters.AddWithValue("@name", Trim(makerMei))
            ' The shared connection is opened only for the insert and closed afterwards, whether
            ' the insert succeeded or its error was shown.
            cn.Open()   ' 接続オブジェクトを開く       
            Try
                Call ksql1.ExecuteNonQuery()
                MessageBox.Show("メーカーコード" & "「" & atai & "」で、データを追加しました。")
            Catch err As Exception
                MessageBox.Show("データを登録出来ませんでした。" & vbCrLf & err.Message, "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try
            cn.Close()
            ' Reloads the grid, which also replaces 保存 with the whole maker table.
            MyMaker()
        Else
            '保存Nothing以下何も登録されていない場合
            sql("select max(メーカーコード) from メーカー")
            If IsDBNull(ds.Tables("保存").Rows(0).Item(0)) Then
                atai = 1
            Else
                atai = ds.Tables("保存").Rows(0).Item(0) + 1
            End If
            Dim ksql1 As New SqlClient.SqlCommand
            ksql1.Connection = cn
            ksql1.CommandText = "INSERT INTO メーカー (メーカーコード,メーカー名)values (@code,@name)"
            ksql1.Parameters.AddWithValue("@code", atai)
            ksql1.Parameters.AddWithValue("@name", Trim(makerMei))
            cn.Open()   ' 接続オブジェクトを開く       
            Try
                Call ksql1.ExecuteNonQuery()
                MessageBox.Show("メーカーコード" & "「" & atai & "」で、データを追加しました。")
            Catch err As Exception
                MessageBox.Show("データを登録出来ませんでした。" & vbCrLf & err.Message, "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try
            cn.Close()
            MyMaker()
        End If
    End Sub

    Private Sub btnSakujo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakujo.Click
        Sakujo.CmbSakujo.Items.Clear()
        Dim i As Integer
        ' The maker list is read again first: a refused or declined registration leaves other rows
        ' in 保存.
        MyMaker()
        ' Each combo item is "code.name", built from the two columns just loaded by MyMaker.
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            Sakujo.CmbSakujo.Items.Add(ds.Tables("保存").Rows(i).Item(0) & "." & ds.Tables("保存").Rows(i).Item(1)) 'CmbSakujo
        Next i
        ' mastasw is set to this master's name before the modal dialog opens.
        mastasw = "メーカーマスタ"
        Sakujo.Text = "メーカーマスタ削除"
        Sakujo.lblBun.Text = "削除するメーカーコードを選択して下さい。"
        Sakujo.ShowDialog()
    End Sub

    Private Sub btnHenkou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHenkou.Click
        Henkou.CmbHenkou.Items.Clear()
        Dim i As Integer
        MyMaker()
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            Henkou.CmbHenkou.Items.Add(ds.Tables("保存").Rows(i).Item(0) & "." & ds.Tables("保存").Rows(i).Item(1)) 'CmbHenkou
        Next i
        mastasw = "メーカーマスタ"
        Henkou.Text = "メーカーマスタ変更"
        Henkou.lblBun.Text = "変更するメーカーコードを選択して下さい。"
        Henkou.lblNaiyo.Text = "メーカー名を変更してください。"
        Henkou.ShowDialog()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True when the Shift_JIS byte count of txt is at most max; otherwise it shows a
    ''' message naming the field ms and returns False.
    ''' </summary>
    Private Function Check_moji(ByVal txt, ByVal max, ByVal ms) As Boolean
        LenB = s_jis.GetByteCount(txt)
        If LenB > max Then
            MessageBox.Show(ms & "の文字数がオーバーしています。")
            Check_moji = False
        Else
            Check_moji = True
        End If
    End Function
End Class
End Namespace
