' Edits the text of one row in the master table picked by the global mastasw: machine categories,
' event categories or makers. Combo items read "code.text"; choosing one copies the text into
' txtNaiyo, and the register button writes the edited text back to the row with that code. After
' saving, it reloads the whole table through the shared sql routine, rebinds the grid on that
' master's list form and closes.
Imports System.Data.SqlClient
Namespace computer
Public Class Henkou
    ''' <summary>
    ''' Shift_JIS is used so that a full-width character counts as two bytes in the length check.
    ''' </summary>
    Dim s_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' Keeps the byte count from the most recent Check_moji call.
    ''' </summary>
    Dim LenB As Integer

    Private Sub Henkou_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        txtNaiyo.Text = ""
    End Sub

    Private Sub CmbHenkou_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbHenkou.SelectedIndexChanged
        ' Takes the text after the first dot. For "3.Lathe", Len is 7 and InStr is 2, so Right
        ' returns the last 5 characters, "Lathe". With no dot, InStr is 0 and the whole text is
        ' kept.
        txtNaiyo.Text = Microsoft.VisualBasic.Right(CmbHenkou.Text, Microsoft.VisualBasic.Len(CmbHenkou.Text) - (InStr(CmbHenkou.Text, ".")))
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click

        Me.Close()

    End Sub

#Region "変更　btnTouroku_Click"
    Private Sub btnTouroku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTouroku.Click
        ' With nothing chosen there is no code to use in the WHERE clause.
        If CmbHenkou.Text = "" Then Exit Sub

        Select Case mastasw
            Case "機械区分マスタ"

                ' A limit of 30 bytes allows 15 full-width or 30 half-width characters.
                If Check_moji(txtNaiyo.Text, 30, "種別内容") = False Then
                    txtNaiyo.Focus()
                    Exit Sub
                End If
                Dim cmd As New SqlCommand()
                cmd.Connection = cn
                ' The key is the text up to and including the first dot, so "3.Lathe" gives "3.",
                ' which T-SQL reads as the number 3.
                cmd.CommandText = "UPDATE 機械区分 SET 種別内容 = @naiyo where 機械区分 = " & Microsoft.VisualBasic.Left(CmbHenkou.Text, InStr(1, CmbHenkou.Text, ".", CompareMethod.Text))
                cmd.Parameters.AddWithValue("@naiyo", Trim(txtNaiyo.Text))

                ' The connection is opened outside the Try, so the Catch and the success path each
                ' close it themselves.
                cn.Open()
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("種別内容を変更できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cn.Close()
                    ' On failure the form stays open with the typed text, so the user can retry.
                    Exit Sub
                End Try

                cn.Close()

                ' The grid is unbound first because sql clears the DataSet tables before it fills
                ' "保存" again.
                KikaiKubun.dgvKikaiKubun.DataSource = Nothing

                Call sql("select * from 機械区分")

                KikaiKubun.dgvKikaiKubun.DataSource = ds.Tables("保存")

                ' Binding the new table rebuilds the grid's columns, so the widths and
                ' right-aligned code column are set again.
                KikaiKubun.dgvKikaiKubun.Columns(0).Width = 122
                KikaiKubun.dgvKikaiKubun.Columns(1).Width = 150
                KikaiKubun.dgvKikaiKubun.Columns("機械区分").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                KikaiKubun.dgvKikaiKubun.Columns("機械区分").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                MessageBox.Show("データを変更しました。", "連絡")
                Me.Close()

            Case "事象区分マスタ"
                ' A limit of 20 bytes allows 10 full-width characters; an 11th makes 22 bytes and
                ' is refused.
                If Check_moji(txtNaiyo.Text, 20, "事象内容") = False Then
                    txtNaiyo.Focus()
                    Exit Sub
                End If
                Dim cmd As New SqlCommand()
                cmd.Connection = cn
                cmd.CommandText = "UPDATE 事象区分 SET 事象内容 = @naiyo where 事象区分 = " & Microsoft.VisualBasic.Left(CmbHenkou.Text, InStr(1, CmbHenkou.Text, ".", CompareMethod.Text))
                cmd.Parameters.AddWithValue("@naiyo", Trim(txtNaiyo.Text))

                cn.Open()
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("事象内容を変更できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cn.Close()
                    Exit Sub
                End Try

                cn.Close()
                Jisyo.dgvJisyoKubun.DataSource = Nothing

                Call sql("select * from 事象区分")

                Jisyo.dgvJisyoKubun.DataSource = ds.Tables("保存")

                Jisyo.dgvJisyoKubun.Columns(0).Width = 122
                Jisyo.dgvJisyoKubun.Columns(1).Width = 150
                Jisyo.dgvJisyoKubun.Columns("事象区分").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Jisyo.dgvJisyoKubun.Columns("事象区分").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                MessageBox.Show("データを変更しました。", "連絡")
                Me.Close()

            Case "メーカーマスタ"
                ' Uses the same 20-byte limit as event contents.
                If Check_moji(txtNaiyo.Text, 20, "メーカー名") = False Then
                    txtNaiyo.Focus()
                    Exit Sub
                End If

                Dim cmd As New SqlCommand()
                cmd.Connection = cn
                ' Makers are keyed by メーカーコード rather than by a column named after the table.
                cmd.CommandText = "UPDATE メーカー SET メーカー名 = @naiyo where メーカーコード = " & Microsoft.VisualBasic.Left(CmbHenkou.Text, InStr(1, CmbHenkou.Text, ".", CompareMethod.Text))
                cmd.Parameters.AddWithValue("@naiyo", Trim(txtNaiyo.Text))

                cn.Open()
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("メーカー名を変更できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cn.Close()
                    Exit Sub
                End Try

                cn.Close()
                Maker.dgvMakerKubun.DataSource = Nothing

                Call sql("select * from メーカー")

                Maker.dgvMakerKubun.DataSource = ds.Tables("保存")

                Maker.dgvMakerKubun.Columns(0).Width = 122
                Maker.dgvMakerKubun.Columns(1).Width = 150
                Maker.dgvMakerKubun.Columns("メーカーコード").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                Maker.dgvMakerKubun.Columns("メーカーコード").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                MessageBox.Show("データを変更しました。", "連絡")
                Me.Close()

        End Select



    End Sub

#End Region

    '全角は2桁として数える関数
    Private Function Check_moji(ByVal txt, ByVal max, ByVal ms) As Boolean
        ' The count is in Shift_JIS bytes, so "ABC" gives 3 while three full-width characters give
        ' 6.
        LenB = s_jis.GetByteCount(txt)
        '文字数のチェック ByteCountLen(文字列型)
        If LenB > max Then
            MessageBox.Show(ms & "の文字数がオーバーしています。")
            Check_moji = False
        Else
            Check_moji = True
        End If
    End Function
End Class
End Namespace
