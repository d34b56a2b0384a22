Namespace computer
Public Class EnUser

    ''' <summary>
    ''' Loop counter for MyUser's row loop, kept as a field rather than a local.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Set to 1 when RadioTai is checked and 0 otherwise, just before the insert or update that
    ''' sends it.
    ''' </summary>
    Dim Jotai As Integer
    ''' <summary>
    ''' Check_moji uses this Shift_JIS encoder, so the limits are counted in bytes and most
    ''' full-width characters count as two.
    ''' </summary>
    Private s_jis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' Holds the byte count from the latest Check_moji call.
    ''' </summary>
    Dim LenB As Integer

    ''' <summary>
    ''' Clears every entry box and selects RadioZai, so the form starts blank.
    ''' </summary>
    Private Sub EnUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtShainNo.Text = ""
        txtShimei.Text = ""
        txtKana.Text = ""
        txtUserID.Text = ""
        txtPass.Text = ""
        txtMail.Text = ""
        txtMPass.Text = ""
        RadioZai.Checked = True


    End Sub

    ''' <summary>
    ''' One button handles three modes, chosen by its caption: 登録 inserts, 削除 deletes and 変更
    ''' updates. The byte-length checks run first in every mode, so even a delete stops if a loaded
    ''' value is over its limit. The first field that fails gets focus.
    ''' </summary>
    Private Sub BtnJikkou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnJikkou.Click

        If Check_moji(txtShimei.Text, 20, "氏名") = False Then
            txtShimei.Focus()
            Exit Sub
        End If
        If Check_moji(txtKana.Text, 20, "フリガナ") = False Then
            txtKana.Focus()
            Exit Sub
        End If
        If Check_moji(txtUserID.Text, 15, "ログインID") = False Then
            txtUserID.Focus()
            Exit Sub
        End If
        If Check_moji(txtPass.Text, 15, "ログインパスワード") = False Then
            txtPass.Focus()
            Exit Sub
        End If
        If Check_moji(txtMail.Text, 50, "メールアドレス") = False Then
            txtMail.Focus()
            Exit Sub
        End If
        If Check_moji(txtMPass.Text, 50, "メールパスワード") = False Then
            txtMPass.Focus()
            Exit Sub
        End If

        Select Case BtnJikkou.Text
            Case "登録"
                ' The name is required only when registering. The byte checks above pass an empty
                ' string, because it has zero bytes.
                If txtShimei.Text = "" Then
                    MessageBox.Show("氏名を入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                Dim ShainNo As Integer
                Dim UserID As String
                Dim Shimei As String
                Dim Kana As String
                Dim PassWord As String
                Dim Mail As String
                Dim MailPass As String

                Dim Max_ID As Integer

                ' When the employee number box is empty, Check_suji is skipped and ShainNo keeps
                ' its default 0, which is the value inserted.
                If txtShainNo.Text <> "" Then
                    If Check_suji(txtShainNo, "社員番号", ShainNo) = False Then Exit Sub
                End If
                UserID = txtUserID.Text
                Shimei = txtShimei.Text
                Kana = txtKana.Text
                PassWord = txtPass.Text
                Mail = txtMail.Text
                MailPass = txtMPass.Text

                If RadioTai.Checked = True Then
                    Jotai = 1
                Else
                    Jotai = 0
                End If

                ' A name made only of spaces passes the empty check above, but Trim stops it here
                ' with no message.
                If Trim(Shimei) = "" Then Exit Sub

                ' The insert is refused once the table already holds five rows. With a count of 5,
                ' 5 + 1 > 5 refuses; with a count of 4 the new row makes 5 and is allowed.
                sql("select count(*) from ユーザ")
                If ds.Tables("保存").Rows.Count <> 0 Then
                    If CInt(ds.Tables("保存").Rows(0).Item(0)) + 1 > 5 Then
                        MessageBox.Show("試用版につき、" & vbCrLf & "登録は５件までとなっております。", "エラー", MessageBoxButtons.OK)
                        Exit Sub
                    End If
                End If


                ' A new ID is the current maximum plus one, so IDs 1, 2 and 5 give 6. On an empty
                ' table max returns NULL, so the first ID is 1.
                sql("select max(ID) from ユーザ")
                If IsDBNull(ds.Tables("保存").Rows(0).Item(0)) = True Then
                    Max_ID = 1
                Else
                    Max_ID = ds.Tables("保存").Rows(0).Item(0) + 1
                End If

                Dim cmd As New System.Data.SqlClient.SqlCommand
                cmd.Connection = cn
                ' All values are sent as parameters, and every text value is trimmed. Jotai also
                ' passes through Trim, so it is sent as the text "0" or "1".
                cmd.CommandText = "INSERT INTO ユーザ (" & _
                                  "ID,社員番号,ログインID,氏名,フリガナ,ログインパス,メールアドレス,メールパス,退職" & _
                                  ")" & _
                                  "values (@ID,@ShainNo,@UserID,@Shimei,@Kana,@PassWord,@Mail,@MailPass,@Jotai)"
                cmd.Parameters.AddWithValue("@ID", Max_ID)
                cmd.Parameters.AddWithValue("@ShainNo", ShainNo)
                cmd.Parameters.AddWithValue("@UserID", Trim(UserID))
                cmd.Parameters.AddWithValue("@Shimei", Trim(Shimei))
                cmd.Parameters.AddWithValue("@Kana", Trim(Kana))
                cmd.Parameters.AddWithValue("@PassWord", Trim(PassWord))
                cmd.Parameters.AddWithValue("@Mail", Trim(Mail))
                cmd.Parameters.AddWithValue("@MailPass", Trim(MailPass))
                cmd.Parameters.AddWithValue("@Jotai", Trim(Jotai))

                ' The connection opens here and is closed on both paths. On failure the method
                ' exits before the grid refresh, and the form stays open.
                cn.Open()
                Try
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    MessageBox.Show("ID[" & Max_ID & "]の情報を登録できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cn.Close()
                    Exit Sub
                End Try
                cn.Close()
                ' Reloads the grid on the User form before this form closes.
                MyUser()

                Me.Close()
            Case "削除"

                ' The confirmation reads the employee number and name from the 保存 row at the
                ' combo's index. The combo's item order must therefore match that table's rows.
                Dim result As DialogResult = MessageBox.Show("社員番号「" & ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(1) & _
                                                            "」 氏名「" & _
                                                            ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(3) & _
                                                            "」を削除しますが、よろしいでしょうか？", "削除確認", MessageBoxButtons.YesNo, _
                                                            MessageBoxIcon.Question)

                If result = DialogResult.Yes Then
                    Dim cmd As New System.Data.SqlClient.SqlCommand
                    cmd.Connection = cn
                    cmd.CommandText = "delete from ユーザ where ID=@ID"
                    ' The ID is the number before the first dot in the combo text. For "12.Name",
                    ' Left gives "12." and Val gives 12. Text with no dot makes InStr return 0, so
                    ' Left is empty, Val gives 0 and no row matches.
                    cmd.Parameters.AddWithValue("@ID", Val(Microsoft.VisualBasic.Left(CmbID.Text, InStr(1, CmbID.Text, ".", CompareMethod.Text))))
                    cn.Open()
                    Try
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MessageBox.Show("ID[" & Microsoft.VisualBasic.Left(CmbID.Text, InStr(1, CmbID.Text, ".", CompareMethod.Text)) & "]を削除出来ませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cn.Close()
                        Exit Sub
                    End Try
                    MessageBox.Show("削除しました。", "確認")
                    cn.Close()
                    MyUser()
                    Me.Close()
                End If

            Case "変更"
                ' The edited values are written into the 保存 row first. Column 7 is overwritten
                ' only when the mail password box is not empty.
                ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(1) = txtShainNo.Text
                ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(2) = txtUserID.Text
                ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(3) = txtShimei.Text
                ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(4) = txtKana.Text
                ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(5) = txtPass.Text
                ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(6) = txtMail.Text
                If txtMPass.Text <> "" Then
                    ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(7) = txtMPass.Text
                End If
                If RadioTai.Checked = True Then
                    Jotai = 1
                Else
                    Jotai = 0
                End If

                Dim cmd As New System.Data.SqlClient.SqlCommand
                cmd.Connection = cn
                cmd.CommandText = "UPDATE ユーザ SET " & _
                                  "社員番号=@ShainNo," & _
                                  "ログインID=@UserID," & _
                                  "氏名=@Shimei," & _
                                  "フリガナ=@Kana," & _
                                  "ログインパス=@PassWord," & _
                                  "メールアドレス=@Mail," & _
                                  "メールパス=@MailPass," & _
                                  "退職=@Jotai" & _
                                  " where ID=@ID"
                ' The employee number, login ID, password and mail are sent untrimmed here, unlike
                ' in the insert.
                cmd.Parameters.AddWithValue("@ShainNo", txtShainNo.Text)
                cmd.Parameters.AddWithValue("@UserID", txtUserID.Text)
                cmd.Parameters.AddWithValue("@Shimei", Trim(txtShimei.Text))
                cmd.Parameters.AddWithValue("@Kana", Trim(txtKana.Text))
                cmd.Parameters.AddWithValue("@PassWord", txtPass.Text)
                cmd.Parameters.AddWithValue("@Mail", txtMail.Text)
                ' This value comes from the row, not the box. Leaving txtMPass empty therefore
                ' keeps the stored mail password.
                cmd.Parameters.AddWithValue("@MailPass", ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(7))
                cmd.Parameters.AddWithValue("@Jotai", Jotai)
                ' The ID is parsed the same way as in the delete: the number before the first dot
                ' of the combo text.
                cmd.Parameters.AddWithValue("@ID", Val(Microsoft.VisualBasic.Left(CmbID.Text, InStr(1, CmbID.Text, ".", CompareMethod.Text))))

                cn.Open()
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("データを変更できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cn.Close()
                    Exit Sub
                End Try

                cn.Close()
                MessageBox.Show("データを変更しました。", "連絡")
                MyUser()
                Me.Close()

        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the User form's grid. It detaches the grid's source, reloads all users, turns
    ''' column 8 into a display label, rebinds the grid and sets fixed column widths.
    ''' </summary>
    Private Sub MyUser()
        User.dgvUser.DataSource = Nothing
        ' The retirement flag comes back through convert(char,…,111) under the alias 状態 and is
        ' rewritten row by row below.
        sql("select ID,社員番号,ログインID,氏名,フリガナ,ログインパス,メールアドレス,メールパス,convert(char,退職,111) 状態 from ユーザ")
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            ' Rows whose value equals 1 show 退職者, and every other value becomes an empty string.
            ' CmbID_SelectedIndexChanged reads this label back to set the radio buttons.
            If ds.Tables("保存").Rows(i).Item(8) = 1 Then
                ds.Tables("保存").Rows(i).Item(8) = "退職者"
            Else
                ds.Tables("保存").Rows(i).Item(8) = ""
            End If
        Next
        User.dgvUser.DataSource = ds.Tables("保存")

        ' These widths assume the nine columns of the select above, in that order. Changing its
        ' column list means changing these indexes.
        User.dgvUser.Columns(0).Width = 50
        User.dgvUser.Columns(1).Width = 80
        User.dgvUser.Columns(2).Width = 75
        User.dgvUser.Columns(3).Width = 90
        User.dgvUser.Columns(4).Width = 90
        User.dgvUser.Columns(5).Width = 100
        User.dgvUser.Columns(6).Width = 105
        User.dgvUser.Columns(7).Width = 80
        User.dgvUser.Columns(8).Width = 60
        User.dgvUser.Columns(8).HeaderText = "状態"
        Me.Close()

    End Sub


    Private Sub BtnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnd.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Loads the chosen 保存 row into the boxes. It clears everything first, then copies each of
    ''' columns 1 to 7 only when the value is not DBNull, so a null column leaves its box blank.
    ''' </summary>
    Private Sub CmbID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbID.SelectedIndexChanged

        txtShainNo.Text = ""
        txtUserID.Text = ""
        txtShimei.Text = ""
        txtKana.Text = ""
        txtPass.Text = ""
        txtMail.Text = ""
        txtMPass.Text = ""
        RadioZai.Checked = True

        If IsDBNull(ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(1)) = False Then txtShainNo.Text = ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(1)
        If IsDBNull(ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(2)) = False Then txtUserID.Text = ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(2)
        If IsDBNull(ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(3)) = False Then txtShimei.Text = ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(3)
        If IsDBNull(ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(4)) = False Then txtKana.Text = ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(4)
        If IsDBNull(ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(5)) = False Then txtPass.Text = ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(5)
        If IsDBNull(ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(6)) = False Then txtMail.Text = ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(6)
        If IsDBNull(ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(7)) = False Then txtMPass.Text = ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(7)

        ' Column 8 holds the label set by MyUser. An empty label selects RadioZai, a trimmed 退職者
        ' selects RadioTai, and any other text falls back to RadioZai.
        If ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(8) = "" Then
            RadioZai.Checked = True
        Else
            Select Case Trim(ds.Tables("保存").Rows(CmbID.SelectedIndex).Item(8))
                Case "退職者"
                    RadioTai.Checked = True
                Case Else
                    RadioZai.Checked = True
            End Select
        End If

        ' The button becomes usable only after a row is chosen. In 変更 mode the boxes and radio
        ' buttons are also unlocked for editing.
        BtnJikkou.Enabled = True

        If BtnJikkou.Text = "変更" Then
            txtShainNo.ReadOnly = False
            txtShimei.ReadOnly = False
            txtKana.ReadOnly = False
            txtUserID.ReadOnly = False
            txtPass.ReadOnly = False
            txtMail.ReadOnly = False
            txtMPass.ReadOnly = False
            lblBun.Enabled = True
            RadioZai.Enabled = True
            RadioTai.Enabled = True
        End If
    End Sub

    Private Sub txtShainNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtShainNo.KeyPress

        ' Only the digits 0 to 9 and Backspace reach the box. Any other key is marked handled and
        ' dropped.
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnTantoKensaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTantoKensaku.Click

        ' The marker is set before the dialog opens, so it is already in place while UserKensaku
        ' runs. ShowDialog blocks until that dialog closes.
        Hensu.KensakuMei = "UserHenkou"

        UserKensaku.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns False and shows a message naming the field when the text's Shift_JIS byte count
    ''' exceeds max. With a limit of 20, ten full-width characters are 20 bytes and pass, while
    ''' eleven are 22 and fail; an empty string is 0 bytes and passes.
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
