' Provides a user search window: employee number range, kana and name boxes plus a retired
' checkbox become a select on the ユーザ table, and the result is shown in dgvUser. The search
' handler builds SQLSTR step by step, with each filter adding "where" when it is the first
' condition and "and" otherwise. It then passes the text to sql and binds the grid to
' ds.Tables("保存"). Double-clicking a row hands the chosen name, or ID and name, to a combo box on
' the form picked by KensakuMei, then closes this window.
Imports System.Data.SqlClient
Namespace computer
Public Class UserKensaku
    ''' <summary>
    ''' Loop counter shared by the search and double-click handlers.
    ''' </summary>
    Dim i As Integer
    Private Sub UserKensaku_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtBan.Text = ""
        txtBan2.Text = ""
        txtKana.Text = ""
        txtSimei.Text = ""
        CheckTaisyoku.Checked = False
        txtBan.Focus()
        dgvUser.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Disables the button while it works; every early exit turns it back on so the form is not
    ''' left locked.
    ''' </summary>
    Private Sub btnKensaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKensaku.Click
        Cursor.Current = Cursors.WaitCursor
        dgvUser.DataSource = Nothing
        btnKensaku.Enabled = False
        SQLSTR = ""
        SQLSTR = SQLSTR + "select convert(char,退職,111) 退職,ID,社員番号,ログインID,氏名,フリガナ from ユーザ"
        ' Only one of the three number-range branches can match: start only gives ">= start", end
        ' only gives "<= end", and both give "between". For example, 100 and 200 give " where 社員番号
        ' between 100 and 200".
        If txtBan.Text <> "" And txtBan2.Text = "" Then
            SQLSTR = SQLSTR + " where 社員番号 >= " + CStr(Val(txtBan.Text))
        End If
        If txtBan2.Text <> "" And txtBan.Text = "" Then
            SQLSTR = SQLSTR + " where 社員番号 <= " + CStr(Val(txtBan2.Text))
        End If
        If txtBan.Text <> "" And txtBan2.Text <> "" Then
            ' A start above the end, such as 300 to 200, is rejected before any query runs.
            If Val(txtBan.Text) > Val(txtBan2.Text) Then
                MessageBox.Show("社員番号を確認してください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtBan.Focus()
                btnKensaku.Enabled = True
                Exit Sub
            End If
            SQLSTR = SQLSTR + " where 社員番号 between " + CStr(Val(txtBan.Text)) + " and " + CStr(Val(txtBan2.Text))
        End If
        Dim a, b As Integer
        a = 0
        b = 0
        ' Input holding an apostrophe is refused outright rather than searched for.
        If txtKana.Text <> "" Then
            a = InStr(1, txtKana.Text, "'")
            b = InStr(1, txtKana.Text, "’")
            If a <> 0 Or b <> 0 Then
                MessageBox.Show("フリガナを確認してください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtKana.Focus()
                btnKensaku.Enabled = True
                Exit Sub
            End If

            ' Uses "where" only when no number filter has opened the clause already.
            If txtBan.Text = "" And txtBan2.Text = "" Then
                SQLSTR = SQLSTR + " where フリガナ like " + LikeLiteral(txtKana.Text)
            Else
                SQLSTR = SQLSTR + " and フリガナ like  " + LikeLiteral(txtKana.Text)
            End If

        End If

        a = 0
        b = 0
        If txtSimei.Text <> "" Then
            a = InStr(1, txtSimei.Text, "'")
            b = InStr(1, txtSimei.Text, "' ")
            If a <> 0 Or b <> 0 Then
                MessageBox.Show("氏名を確認してください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtSimei.Focus()
                btnKensaku.Enabled = True
                Exit Sub
            End If
            ' Adds "where" only if neither the number range nor the kana filter is set; otherwise
            ' it continues the clause with "and".
            If txtBan.Text = "" And txtBan2.Text = "" And txtKana.Text = "" Then
                SQLSTR = SQLSTR + " where 氏名 like " + LikeLiteral(txtSimei.Text)
            Else
                SQLSTR = SQLSTR + " and 氏名 like " + LikeLiteral(txtSimei.Text)
            End If
        End If

        ' With the box unchecked only rows whose 退職 is 0 are listed, so retired users appear only
        ' when it is checked. The where/and choice follows the same rule as the filters above.
        If CheckTaisyoku.CheckState <> CheckState.Checked Then
            If txtBan.Text = "" And txtBan2.Text = "" And txtKana.Text = "" And txtSimei.Text = "" Then
                SQLSTR = SQLSTR + " where 退職 = 0 "
            Else
                SQLSTR = SQLSTR + " and 退職  = 0 "
            End If
        End If
        sql(SQLSTR)
        ' Column 0 holds 退職 converted to text; a trimmed "1" is shown as 退職者 and anything else as
        ' blank.
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            If Trim(ds.Tables("保存").Rows(i)(0)) = "1" Then
                ds.Tables("保存").Rows(i)(0) = "退職者"
            Else
                ds.Tables("保存").Rows(i)(0) = ""
            End If

        Next
        dgvUser.DataSource = ds.Tables("保存")
        ' Indices follow the select order: 0 退職, 1 ID, 4 氏名, 5 フリガナ.
        dgvUser.Columns(0).Width = 62
        dgvUser.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '見出しの中央揃え
        dgvUser.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter  '項目の中央揃え
        dgvUser.Columns(1).Width = 30
        dgvUser.Columns(4).Width = 185
        dgvUser.Columns(5).Width = 185

        Cursor.Current = Cursors.Default
        btnKensaku.Enabled = True
    End Sub

    Private Sub dgvUser_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvUser.DoubleClick

        ' KensakuMei picks the screen that receives the row. Any other value, or no current cell,
        ' does nothing and leaves this window open.
        If dgvUser.CurrentCell Is Nothing Then Exit Sub
        ' Every handled case copies column 4 (氏名) into a combo on another form, except UserHenkou.
        Select Case KensakuMei
            Case "Kikai"
                EnKikai.cmbTantou.SelectedItem = dgvUser.Item(4, dgvUser.CurrentCell.RowIndex).Value
                Me.Close()
                Exit Sub
            Case "sagyoRenraku"
                EnSagyo.cmbRenraku.SelectedItem = dgvUser.Item(4, dgvUser.CurrentCell.RowIndex).Value
                Me.Close()
                Exit Sub
            Case "sagyoTaiou"
                EnSagyo.cmbTantou.SelectedItem = dgvUser.Item(4, dgvUser.CurrentCell.RowIndex).Value
                Me.Close()
                Exit Sub
            Case "KikaiKensaku"
                KikaiKensaku.cmbKTantousya.SelectedItem = dgvUser.Item(4, dgvUser.CurrentCell.RowIndex).Value
                Me.Close()
                Exit Sub
            Case "SagyoKensaku"
                SagyoKensaku.cmbRenraku.SelectedItem = dgvUser.Item(4, dgvUser.CurrentCell.RowIndex).Value
                Me.Close()
                Exit Sub
            ' Selects the item built as ID, a dot and 氏名 from the clicked row, e.g. ID 5 gives
            ' "5.<氏名>". The combo must hold items in that form for the match to succeed.
            Case "UserHenkou"
                sql("select ID,社員番号,ログインID,氏名,フリガナ,ログインパス,メールアドレス,メールパス,convert(char,退職,111) 状態 from ユーザ")
                For i = 0 To ds.Tables("保存").Rows.Count - 1
                    If ds.Tables("保存").Rows(i)(8) = 1 Then
                        ds.Tables("保存").Rows(i)(8) = "退職者"
                    Else
                        ds.Tables("保存").Rows(i)(8) = ""
                    End If
                Next
                EnUser.CmbID.SelectedItem = dgvUser.Item(1, dgvUser.CurrentCell.RowIndex).Value & "." & dgvUser.Item(4, dgvUser.CurrentCell.RowIndex).Value
                Me.Close()
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Doubles each single quote and wraps the value as a Unicode partial-match literal, e.g. "abc"
    ''' becomes N'%abc%'.
    ''' </summary>
    Private Function LikeLiteral(ByVal value As String) As String
        Return "N'%" & value.Replace("'", "''") & "%'"
    End Function

    ''' <summary>
    ''' Returns the form to its loaded state, clearing all filters and the grid.
    ''' </summary>
    Private Sub btnTorikesi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTorikesi.Click
        txtBan.Text = ""
        txtBan2.Text = ""
        txtKana.Text = ""
        txtSimei.Text = ""
        CheckTaisyoku.CheckState = CheckState.Unchecked
        dgvUser.DataSource = Nothing
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Lets through only characters 0 through 9 and backspace; any other typed key is swallowed.
    ''' </summary>
    Private Sub txtBan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBan.KeyPress
        If (e.KeyChar < ChrW(48) Or e.KeyChar > ChrW(57)) _
            And e.KeyChar <> ChrW(Keys.Back) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit-and-backspace filter as the start-number box.
    ''' </summary>
    Private Sub txtBan2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBan2.KeyPress
        If (e.KeyChar < ChrW(48) Or e.KeyChar > ChrW(57)) _
            And e.KeyChar <> ChrW(Keys.Back) Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
