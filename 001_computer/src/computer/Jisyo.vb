' A Windows form that maintains the 事象区分 master table, which pairs a numeric code with a content
' text. MyJKubun binds the grid to the whole table on load, after each registration attempt and
' before either edit dialog opens. Registration trims the input, limits its Shift_JIS byte length,
' caps the row count, shows similar entries for confirmation, then inserts with the next code.
' Every step reads ds.Tables("保存") straight after a sql call, so each read sees only the latest
' query.
Imports System.Data.SqlClient.SqlConnection
Imports System.Text

Namespace computer
Public Class Jisyo
    Dim s_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    Dim LenB As Integer

    Private Sub Jisyo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        MyJKubun()
    End Sub

    ''' <summary>
    ''' Clears the binding first so the grid takes the columns of the freshly queried table, then
    ''' sets widths and right-aligns the code column's header and cells.
    ''' </summary>
    Private Sub MyJKubun()
        dgvJisyoKubun.DataSource = Nothing
        sql("select * from 事象区分")
        dgvJisyoKubun.DataSource = ds.Tables("保存")
        dgvJisyoKubun.Columns(0).Width = 122
        dgvJisyoKubun.Columns(1).Width = 150
        dgvJisyoKubun.Columns("事象区分").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvJisyoKubun.Columns("事象区分").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

    Private Sub BtnTouroku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTouroku.Click

        Dim stgJBun As String

        stgJBun = InputBox("事象内容を入力してください。", "事象区分マスタ登録", "")
        If Trim(stgJBun) = "" Then
            Exit Sub
        End If

        ' The limit is 20 bytes, not characters: in Shift_JIS a full-width character takes 2
        ' bytes, so 10 kanji (20 bytes) pass and 11 kanji (22 bytes) are refused.
        If Check_moji(Trim(stgJBun), 20, "事象内容") = False Then
            Exit Sub
        End If

        'データ数制限
        sql("select count(*) from 事象区分")

        If ds.Tables("保存").Rows.Count <> 0 Then
            ' Refuses when one more row would pass 5: with 4 rows, 4+1=5 is allowed; with 5 rows,
            ' 6 is refused.
            If ds.Tables("保存").Rows(0).Item(0) + 1 > 5 Then
                MessageBox.Show("試用版につき、" & Chr(13) & Chr(10) & "登録は５件までとなっております。", "エラー", MessageBoxButtons.OK)
                Exit Sub
            End If
        End If
        Dim stgMsg As String
        Dim stgMsgh As String = ""
        stgMsg = ""


        ' Up to the first three characters of the trimmed input become the search key, for example
        ' "ディスク故障" gives "ディス". Single quotes are doubled so the key stays inside the SQL literal.
        stgMsgh = Strings.Left(Trim(stgJBun), 3)
        sql("select 事象区分,事象内容 from 事象区分 where 事象内容 like '%" & Replace(stgMsgh, "'", "''") & "%'")

        If ds.Tables("保存").Rows.Count > 0 Then
            For k As Integer = 0 To ds.Tables("保存").Rows.Count - 1
                ' Each match is listed as "code.content" on its own line above the question.
                stgMsg += ds.Tables("保存").Rows(k).Item(0) & "." & ds.Tables("保存").Rows(k).Item(1) & vbCrLf '画面に表示するための膨大な文字数を確保する
            Next
            Dim result As DialogResult = MessageBox.Show(stgMsg & "が登録されていますが、よろしいでしょうか？", _
                                                         "確認", _
                                                         MessageBoxButtons.YesNo, _
                                                         MessageBoxIcon.Question)
            If result = DialogResult.No Then
                Exit Sub
            End If
            Dim jkubun As Integer
            jkubun = 0
            sql("select max(事象区分) from  事象区分")

            ' MAX over an empty table returns NULL, so the first code is 1. Otherwise the code is
            ' one past the highest, so a maximum of 7 gives 8.
            If IsDBNull(ds.Tables("保存").Rows(0).Item(0)) = True Then
                jkubun = 1
            Else
                jkubun = ds.Tables("保存").Rows(0).Item(0) + 1
            End If

            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = cn
            ' The integer code is joined into the SQL text, while the content goes in as the
            ' @naiyo parameter.
            cmd.CommandText = "INSERT INTO 事象区分 (事象区分,事象内容)values (" & jkubun & ",@naiyo)"
            ' The trimmed input is stored, as the length and similarity checks used it.
            cmd.Parameters.AddWithValue("@naiyo", Trim(stgJBun))

            'コマンドの実行
            cn.Open()
            Try
                cmd.ExecuteNonQuery()
                MessageBox.Show("区分コード「" & jkubun & "」で、データを追加しました。")
            Catch ex As Exception
                MessageBox.Show("データを登録出来ませんでした。" & Chr(13) & Chr(10) & ex.Message, _
                                            "エラー", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error)
            End Try
            ' The connection is closed and the grid reloaded whether or not the insert threw.
            cn.Close()
            MyJKubun()
        Else


            ' With no similar entry, the same insert runs without asking for confirmation.
            Dim jkubun As Integer
            jkubun = 0

            sql("select max(事象区分) from  事象区分")

            If IsDBNull(ds.Tables("保存").Rows(0).Item(0)) = True Then
                jkubun = 1
            Else
                jkubun = ds.Tables("保存").Rows(0).Item(0) + 1
            End If

            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = cn
            cmd.CommandText = "INSERT INTO 事象区分 (事象区分,事象内容)values (" & jkubun & ",@naiyo)"
            cmd.Parameters.AddWithValue("@naiyo", Trim(stgJBun))

            'コマンドの実行
            cn.Open()
            Try
                cmd.ExecuteNonQuery()
                MessageBox.Show("区分コード「" & jkubun & "」で、データを追加しました。")
            Catch ex As Exception
                MessageBox.Show("データを登録出来ませんでした。" & Chr(13) & Chr(10) & ex.Message, _
                                            "エラー", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error)
            End Try
            cn.Close()
            MyJKubun()
        End If
    End Sub

    Private Sub btnSakujo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakujo.Click
        Dim i As Integer
        Sakujo.CmbSakujo.Items.Clear()
        ' The category list is read again first: a refused or declined registration leaves other
        ' rows in ds.Tables("保存").
        MyJKubun()
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            Sakujo.CmbSakujo.Items.Add(ds.Tables("保存").Rows(i).Item(0) & "." & ds.Tables("保存").Rows(i).Item(1))
        Next
        ' mastasw is set before the modal dialog opens, so it already holds this master's name
        ' while the dialog runs.
        mastasw = "事象区分マスタ"
        Sakujo.Text = "事象区分マスタ削除"
        Sakujo.lblBun.Text = "削除する事象区分を選択して下さい。"

        Sakujo.ShowDialog()

    End Sub

    Private Sub btnHenkou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHenkou.Click
        Dim i As Integer
        Henkou.CmbHenkou.Items.Clear()
        MyJKubun()
        ' Fills the change dialog's list in the same "code.content" form that the delete dialog
        ' uses.
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            Henkou.CmbHenkou.Items.Add(ds.Tables("保存").Rows(i).Item(0) & "." & ds.Tables("保存").Rows(i).Item(1))
        Next

        mastasw = "事象区分マスタ"


        Henkou.Text = "事象区分マスタ変更"
        Henkou.lblBun.Text = "変更する事象区分コードを選択して下さい。"
        Henkou.lblNaiyo.Text = "事象内容を変更してください。"

        Henkou.ShowDialog()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Close()
    End Sub
    Private Function Check_moji(ByVal txt, ByVal max, ByVal ms) As Boolean
        ' The byte count is also kept in the LenB field. A count equal to max passes.
        LenB = s_jis.GetByteCount(txt)
        If LenB > max Then
            MessageBox.Show(ms & "の文字数がオーバーしています。")
            Check_moji = False
            Exit Function

        End If
        Check_moji = True
    End Function
End Class
End Namespace
