Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Windows.Forms

Namespace computer
''' <summary>
''' Deletes one row from a master table chosen by the shared mastasw value, then refreshes that
''' master's grid on its own form. The delete button first asks for confirmation. It then builds a
''' DELETE whose key is the leading part of CmbSakujo's text, runs it on the shared connection cn,
''' and reports either success or the exception message. After a confirmed delete it reloads the
''' table through sql and rebinds ds.Tables("保存") to the matching grid on KikaiKubun, Jisyo or
''' Maker.
''' </summary>
Public Class Sakujo
    ''' <summary>
    ''' Closes the dialog without touching the database.
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Close()
    End Sub

    Private Sub btnSakujo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakujo.Click
        ' mastasw picks the table, key column and grid; a value matching none of the three cases
        ' does nothing and leaves the form open.
        Select Case mastasw
            Case "機械区分マスタ"
                Dim cmd As SqlCommand
                Dim result As DialogResult = MessageBox.Show("「" & CmbSakujo.SelectedItem & "」を削除しますが、よろしいでしょうか？", "削除確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) ' OkとCanselを取得
                ' Only Yes proceeds; No skips the delete and the refresh but still reaches Close
                ' below.
                If result = System.Windows.Forms.DialogResult.Yes Then
                    cmd = New SqlCommand
                    cmd.Connection = cn
                    ' The key is the text up to and including the first dot: for "12.Desktop",
                    ' InStr returns 3 and Left yields "12.", so the statement ends with =12. as a
                    ' numeric literal.
                    cmd.CommandText = "delete from 機械区分 where 機械区分=" & Microsoft.VisualBasic.Left(CmbSakujo.Text, InStr(1, CmbSakujo.Text, ".", CompareMethod.Text))
                    ' The connection is opened only for this one command and closed after the Try,
                    ' so a delete that throws still closes it.
                    cn.Open()
                    Try
                        cmd.ExecuteNonQuery()
                        MessageBox.Show("データを削除しました。", "連絡")
                    Catch ex As Exception
                        MessageBox.Show("データを削除出来ませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    cn.Close()
                    ' The grid is reloaded even when the delete failed, so it shows the table's
                    ' current rows either way.
                    With KikaiKubun
                        ' Unbinding before rebinding lets the grid regenerate its columns from the
                        ' reloaded table, so the widths and alignment below apply to the fresh
                        ' columns.
                        .dgvKikaiKubun.DataSource = Nothing
                        sql("select * from 機械区分")
                        .dgvKikaiKubun.DataSource = ds.Tables("保存")
                        ' Columns are sized by position: the first at 122 pixels, the second at
                        ' 150.
                        .dgvKikaiKubun.Columns(0).Width = 122
                        .dgvKikaiKubun.Columns(1).Width = 150
                        ' The code column is right-aligned in both its header and its cells.
                        .dgvKikaiKubun.Columns("機械区分").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .dgvKikaiKubun.Columns("機械区分").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End With
                End If
                ' Close runs after both Yes and No, so the dialog handles at most one delete per
                ' opening.
                Close()
            Case "事象区分マスタ"
                Dim cmd As SqlCommand
                Dim result As DialogResult = MessageBox.Show("「" & CmbSakujo.SelectedItem & "」を削除しますが、よろしいでしょうか？", "削除確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) ' OkとCanselを取得
                If result = System.Windows.Forms.DialogResult.Yes Then
                    cmd = New SqlCommand
                    cmd.Connection = cn
                    ' Same key extraction as the machine branch, applied to the 事象区分 column.
                    cmd.CommandText = "delete from 事象区分 where 事象区分=" & Microsoft.VisualBasic.Left(CmbSakujo.Text, InStr(1, CmbSakujo.Text, ".", CompareMethod.Text))
                    cn.Open()
                    Try
                        cmd.ExecuteNonQuery()
                        MessageBox.Show("データを削除しました。", "連絡")
                    Catch ex As Exception
                        MessageBox.Show("データを削除出来ませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    cn.Close()
                    ' The refresh mirrors the machine branch but targets the grid on Jisyo.
                    With Jisyo
                        .dgvJisyoKubun.DataSource = Nothing
                        sql("select * from 事象区分")
                        .dgvJisyoKubun.DataSource = ds.Tables("保存")
                        .dgvJisyoKubun.Columns(0).Width = 122
                        .dgvJisyoKubun.Columns(1).Width = 150
                        .dgvJisyoKubun.Columns("事象区分").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .dgvJisyoKubun.Columns("事象区分").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End With
                End If
                Close()
            Case "メーカーマスタ"
                Dim cmd As SqlCommand
                Dim result As DialogResult = MessageBox.Show("「" & CmbSakujo.SelectedItem & "」を削除しますが、よろしいでしょうか？", "削除確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) ' OkとCanselを取得
                If result = System.Windows.Forms.DialogResult.Yes Then
                    cmd = New SqlCommand
                    cmd.Connection = cn
                    ' Unlike the other two branches, the key column here is メーカーコード rather than
                    ' the table name.
                    cmd.CommandText = "delete from メーカー where メーカーコード=" & Microsoft.VisualBasic.Left(CmbSakujo.Text, InStr(1, CmbSakujo.Text, ".", CompareMethod.Text))
                    cn.Open()
                    Try
                        cmd.ExecuteNonQuery()
                        MessageBox.Show("データを削除しました。", "連絡")
                    Catch ex As Exception
                        MessageBox.Show("データを削除出来ませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                    cn.Close()
                    ' The refresh targets the grid on Maker, with the same widths and
                    ' right-aligned メーカーコード column.
                    With Maker
                        .dgvMakerKubun.DataSource = Nothing
                        sql("select * from メーカー")
                        .dgvMakerKubun.DataSource = ds.Tables("保存")
                        .dgvMakerKubun.Columns(0).Width = 122
                        .dgvMakerKubun.Columns(1).Width = 150
                        .dgvMakerKubun.Columns("メーカーコード").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .dgvMakerKubun.Columns("メーカーコード").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End With
                End If
                Close()
        End Select
    End Sub
End Class
End Namespace
