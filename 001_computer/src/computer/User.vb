' Lists the rows of the ユーザ table in a grid and opens the EnUser dialog in register, delete or
' change mode. MyUser runs its query through Hensu.sql, which leaves the result in the shared
' dataset ds as a table named 保存. The grid binds to that table, and the delete and change buttons
' read it too. Registration unlocks the dialog's input fields, while delete and change lock them
' and fill its ID combo box from a fresh load of 保存.
Namespace computer
Public Class User

    ''' <summary>
    ''' Loop counter shared by every method; MyUser's own loop ends before a caller's For sets i
    ''' again, so the nested use does not clash.
    ''' </summary>
    Private i As Integer

    Private Sub User_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MyUser()
    End Sub

    Private Sub MyUser()
        ' The grid is unbound first so it lets go of the old 保存 table before the query refills it.
        dgvUser.DataSource = Nothing
        Call Hensu.sql("select ID,社員番号,ログインID,氏名,フリガナ,ログインパス,メールアドレス,メールパス,convert(char,退職,111) 状態 from ユーザ")
        dgvUser.DataSource = ds.Tables("保存")

        ' Column 8 is the 状態 column built from 退職; a row whose value equals 1 shows "退職者", and any
        ' other row shows an empty string.
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            If ds.Tables("保存").Rows(i).Item(8) = 1 Then
                ds.Tables("保存").Rows(i).Item(8) = "退職者"
            Else
                ds.Tables("保存").Rows(i).Item(8) = ""
            End If
        Next
        ' Widths are set by position and follow the SELECT column order, so adding or reordering
        ' query columns shifts them.
        dgvUser.Columns.Item(0).Width = 50
        dgvUser.Columns.Item(1).Width = 80
        dgvUser.Columns.Item(2).Width = 75
        dgvUser.Columns.Item(3).Width = 90
        dgvUser.Columns.Item(4).Width = 90
        dgvUser.Columns.Item(5).Width = 100
        dgvUser.Columns.Item(6).Width = 105
        dgvUser.Columns.Item(7).Width = 80
        dgvUser.Columns.Item(8).Width = 60
        dgvUser.Columns(8).HeaderText = "状態"
    End Sub

    ''' <summary>
    ''' Register mode clears no fields itself; it hides the ID picker, unlocks every input and the
    ''' two radio buttons, and labels the execute button "登録".
    ''' </summary>
    Private Sub btnTouroku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTouroku.Click
        EnUser.Text = "ユーザマスタ登録"
        EnUser.CmbID.Visible = False
        EnUser.lblID.Visible = False
        EnUser.lblSelect.Visible = False
        EnUser.txtShainNo.ReadOnly = False
        EnUser.txtShimei.ReadOnly = False
        EnUser.txtKana.ReadOnly = False
        EnUser.txtUserID.ReadOnly = False
        EnUser.txtPass.ReadOnly = False
        EnUser.txtMail.ReadOnly = False
        EnUser.txtMPass.ReadOnly = False
        EnUser.txtShainNo.Focus()
        EnUser.lblBun.Visible = True
        EnUser.lblBun.Enabled = True
        EnUser.lblBun.Text = "社員情報を登録してください。"
        EnUser.RadioZai.Enabled = True
        EnUser.RadioTai.Enabled = True
        EnUser.BtnJikkou.Enabled = True
        EnUser.BtnJikkou.Text = "登録"
        EnUser.btnTantoKensaku.Visible = False
        EnUser.txtShainNo.Focus()
        ' ShowDialog blocks until EnUser closes, and the grid here is not reloaded afterwards.
        EnUser.ShowDialog()
    End Sub

    Private Sub btnSakujo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakujo.Click
        EnUser.Text = "ユーザマスタ削除"
        EnUser.lblSelect.Text = "削除するIDを選択してください。"
        EnUser.lblSelect.Visible = True
        EnUser.btnTantoKensaku.Visible = False
        EnUser.lblBun.Visible = False
        EnUser.txtShainNo.ReadOnly = True
        EnUser.txtShimei.ReadOnly = True
        EnUser.txtKana.ReadOnly = True
        EnUser.txtUserID.ReadOnly = True
        EnUser.txtPass.ReadOnly = True
        EnUser.txtMail.ReadOnly = True
        EnUser.txtMPass.ReadOnly = True
        EnUser.lblBun.Enabled = False
        EnUser.RadioZai.Enabled = False
        EnUser.RadioTai.Enabled = False

        ' Items are cleared first; otherwise repeated clicks would pile duplicate entries into the
        ' combo box.
        EnUser.CmbID.Items.Clear()
        i = 0
        ' The user list is read again first: a refused registration leaves its count in 保存.
        MyUser()
        For i = 0 To Hensu.ds.Tables("保存").Rows.Count - 1
            ' Each entry joins column 0 (ID) and column 3 (氏名) with a dot, so ID 7 gives "7."
            ' followed by the name.
            EnUser.CmbID.Items.Add(Hensu.ds.Tables("保存").Rows(i).Item(0) & "." & Hensu.ds.Tables("保存").Rows(i).Item(3))
        Next
        EnUser.CmbID.Visible = True
        EnUser.lblID.Visible = True
        ' The execute button starts disabled in delete mode, unlike register mode.
        EnUser.BtnJikkou.Enabled = False
        EnUser.BtnJikkou.Text = "削除"
        EnUser.ShowDialog()
    End Sub

    Private Sub btnHenkou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHenkou.Click
        EnUser.Text = "ユーザマスタ変更"
        EnUser.lblSelect.Text = "変更するIDを選択してください。"
        EnUser.lblSelect.Visible = True
        EnUser.lblBun.Visible = True
        EnUser.lblBun.Enabled = True
        EnUser.lblBun.Text = "社員情報を変更してください。"
        ' Only change mode shows btnTantoKensaku; the register and delete buttons hide it.
        EnUser.btnTantoKensaku.Visible = True
        EnUser.CmbID.Items.Clear()
        i = 0
        MyUser()
        For i = 0 To Hensu.ds.Tables("保存").Rows.Count - 1
            EnUser.CmbID.Items.Add(Hensu.ds.Tables("保存").Rows(i).Item(0) & "." & Hensu.ds.Tables("保存").Rows(i).Item(3))
        Next
        EnUser.CmbID.Visible = True
        EnUser.lblID.Visible = True
        EnUser.txtShainNo.ReadOnly = True
        EnUser.txtShimei.ReadOnly = True
        EnUser.txtKana.ReadOnly = True
        EnUser.txtUserID.ReadOnly = True
        EnUser.txtPass.ReadOnly = True
        EnUser.txtMail.ReadOnly = True
        EnUser.txtMPass.ReadOnly = True
        EnUser.RadioZai.Enabled = False
        EnUser.RadioTai.Enabled = False
        ' As in delete mode, the fields stay read-only and the execute button starts disabled, now
        ' labelled "変更".
        EnUser.BtnJikkou.Enabled = False
        EnUser.BtnJikkou.Text = "変更"
        EnUser.ShowDialog()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub
End Class
End Namespace
