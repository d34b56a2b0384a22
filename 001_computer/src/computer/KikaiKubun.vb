' Maintains the 機械区分 master table behind a form: its grid lists every row, a register button
' inserts a new row, and the delete and change buttons fill the Sakujo and Henkou dialogs' combo
' boxes before opening them. Every query is issued through sql and its result is read back from
' the 保存 table, so each call replaces what the previous one left there. Registration checks, in
' order, that the text is non-blank, its Shift_JIS byte length, the five-row limit, and similar
' existing entries. It then inserts the row under max key + 1 and rebinds the grid through
' MyKKubun.
Imports System.text
Namespace computer
Public Class KikaiKubun
    ''' <summary>
    ''' Key assigned to the row being registered; both insert branches set it before building the
    ''' INSERT.
    ''' </summary>
    Dim kubun As Integer

    Private Sub KikaiKubun_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call MyKKubun()
    End Sub

    Private Sub BtnTouroku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTouroku.Click
        Dim Naiyo As String

        ' InputBox returns an empty string on Cancel, so the blank check below also ends the
        ' procedure on Cancel.
        Naiyo = InputBox("種別内容を入力してください。", "機械区分マスタ登録")
        If Trim(Naiyo) = "" Then '空白か？
            Exit Sub
        End If
        ' The limit is in Shift_JIS bytes, so 30 allows 15 full-width characters or 30 half-width
        ' ones.
        If Check_moji(Trim(Naiyo), 30, "種別内容") = False Then Exit Sub

        Call sql("select count(*) from 機械区分")

        If ds.Tables("保存").Rows.Count <> 0 Then

            ' With 5 rows stored, 5 + 1 = 6 > 5 refuses the entry; with 4 rows, 5 is allowed.
            If CInt(ds.Tables("保存").Rows(0).Item(0)) + 1 > 5 Then
                MessageBox.Show("試用版につき、" & Chr(13) & Chr(10) & "登録は５件までとなっております。", "エラー", MessageBoxButtons.OK)
                Exit Sub
            End If
        End If

        Dim head As String
        Dim i As Integer
        Dim similar As String
        head = ""
        similar = ""
        ' Up to the first three characters of the trimmed text form the search term; "AB" searches
        ' for "AB" itself. Quotes are doubled so the term stays inside the LIKE literal.
        head = Microsoft.VisualBasic.Left(Trim(Naiyo), 3)
        Call sql("select 機械区分,種別内容 from 機械区分 where 種別内容 like '%" & head.Replace("'", "''") & "%'")

        If ds.Tables("保存").Rows.Count > 0 Then
            For i = 0 To ds.Tables("保存").Rows.Count - 1
                ' Each match becomes one line of the form "key.text" in the confirmation message.
                similar += ds.Tables("保存").Rows(i).Item(0) & "." & ds.Tables("保存").Rows(i).Item(1) & vbCrLf
            Next

            Dim result As DialogResult

            result = MessageBox.Show(similar & "が登録されていますが、よろしいでしょうか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If result = DialogResult.No Then Exit Sub


            Call sql("select max(機械区分) from 機械区分")
            If IsDBNull(ds.Tables("保存").Rows(0).Item(0)) Then
                kubun = 1
            Else
                ' The next key is the current maximum plus one, so gaps are not reused: keys 1, 2
                ' and 4 give 5. An empty table yields DBNull and falls back to 1.
                kubun = ds.Tables("保存").Rows(0).Item(0) + 1
            End If


            Dim cmdb As New SqlClient.SqlCommand
            cmdb.Connection = cn
            ' The numeric key is concatenated into the SQL, while the user's text is passed as the
            ' @naiyo parameter.
            cmdb.CommandText = "INSERT INTO 機械区分 (機械区分,種別内容)values (" & kubun & ",@naiyo)"
            cmdb.Parameters.AddWithValue("@naiyo", Trim(Naiyo))
            cn.Open()
            Try

                cmdb.ExecuteNonQuery()

                MessageBox.Show("機械区分「" & kubun & "」で、データを追加しました。" & Chr(13) & Chr(10) & "アプリケーションを再起動すると更新されます。", "連絡")

            Catch ex As Exception
                MessageBox.Show("データを登録出来ませんでした。" & vbCrLf & ex.Message, "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ' Reached after both success and a caught failure, so the connection opened above is
            ' closed either way.
            cn.Close()

            Call MyKKubun()
        Else
            ' Runs when no similar entry exists; it inserts the same way, without asking for
            ' confirmation.
            Call sql("select max(機械区分) from 機械区分")
            If IsDBNull(ds.Tables("保存").Rows(0).Item(0)) Then
                kubun = 1
            Else
                kubun = ds.Tables("保存").Rows(0).Item(0) + 1
            End If

            Dim cma As New SqlClient.SqlCommand
            cma.Connection = cn
            cma.CommandText = "INSERT INTO 機械区分 (機械区分,種別内容)values (" & kubun & ",@naiyo)"
            cma.Parameters.AddWithValue("@naiyo", Trim(Naiyo))
            cn.Open()
            Try

                cma.ExecuteNonQuery()

                MessageBox.Show("機械区分「" & kubun & "」で、データを追加しました。" & Chr(13) & Chr(10) & "アプリケーションを再起動すると更新されます。", "連絡")

            Catch ex As Exception
                MessageBox.Show("データを登録出来ませんでした。" & vbCrLf & ex.Message, "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            cn.Close()

            Call MyKKubun()
        End If

    End Sub

    ''' <summary>
    ''' Rebinds the grid to a fresh read of the whole table. Clearing DataSource first drops the old
    ''' binding. The widths assume at least two columns, and the alignment lines assume a column
    ''' named 機械区分.
    ''' </summary>
    Private Sub MyKKubun()
        dgvKikaiKubun.DataSource = Nothing
        Call sql("select * from 機械区分")
        dgvKikaiKubun.DataSource = ds.Tables("保存")
        dgvKikaiKubun.Columns(0).Width = 122
        dgvKikaiKubun.Columns(1).Width = 150
        dgvKikaiKubun.Columns("機械区分").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvKikaiKubun.Columns("機械区分").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    Private Sub btnSakujo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakujo.Click
        Dim i As Integer

        Sakujo.CmbSakujo.Items.Clear()
        ' The category list is read again first: a refused or declined registration leaves other
        ' rows in 保存.
        Call MyKKubun()
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            Sakujo.CmbSakujo.Items.Add(ds.Tables("保存").Rows(i).Item(0) & "." & ds.Tables("保存").Rows(i).Item(1))
        Next


        mastasw = "機械区分マスタ"
        Sakujo.Text = "機械区分マスタ削除"
        Sakujo.lblBun.Text = "削除する機械区分を選択して下さい。"

        ' ShowDialog is modal, so this handler waits here until the dialog closes.
        Sakujo.ShowDialog()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    Private Sub btnHenkou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHenkou.Click
        Dim i As Integer

        Henkou.CmbHenkou.Items.Clear()
        Call MyKKubun()
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            Henkou.CmbHenkou.Items.Add(ds.Tables("保存").Rows(i).Item(0) & "." & ds.Tables("保存").Rows(i).Item(1))
        Next


        ' The delete path sets the same value before opening its dialog.
        mastasw = "機械区分マスタ"
        Henkou.Text = "機械区分マスタ変更"
        Henkou.lblBun.Text = "変更する機械区分を選択して下さい。"
        Henkou.lblNaiyo.Text = "種別内容を変更してください。"

        Henkou.ShowDialog()
    End Sub

    '-------------------------------------------------------------------------------------
    '   文字数チェック
    '*************************************************************************************

    Dim s_jis As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Counts the bytes of txt in Shift_JIS and stores the count in LenB. If the count exceeds max,
    ''' it shows an overflow message naming ms and returns False; otherwise it returns True.
    ''' </summary>
    Private Function Check_moji(ByVal txt, ByVal max, ByVal ms) As Boolean
        LenB = s_jis.GetByteCount(txt)
        If LenB > max Then
            MessageBox.Show(ms & "の文字数がオーバーしています。")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Holds the byte count from the most recent Check_moji call.
    ''' </summary>
    Dim LenB As Integer

End Class
End Namespace
