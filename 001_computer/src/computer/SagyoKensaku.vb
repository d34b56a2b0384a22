' Searches occurrence records by date range, machine name, event text and contact person, shows
' them in a grid, and opens the EnSagyo dialog for a clicked row. Load fills the two combo boxes.
' The search button checks the dates, builds the SQL text clause by clause, runs it and cleans the
' date columns before binding. After each sql call, results are read from ds.Tables("保存"). A row
' click copies that row's values into Gyou, PC, Jisho, Renraku and Tantou before the dialog opens.
Namespace computer
Public Class SagyoKensaku
    Dim i As Integer
    Dim MyTest As Date

    Private Sub SagyoKensaku_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SQLSTR = ""
        SQLSTR += "select  distinct  社内名称   from 機械  where  社内名称 is  not null"
        sql(SQLSTR)
        ' Machine names that are empty after trimming are skipped; distinct already removes
        ' duplicates.
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            If Not Trim(ds.Tables("保存").Rows(i).Item(0)) = "" Then
                cmbMeisyo.Items.Add(Trim(ds.Tables("保存").Rows(i).Item(0)))
            End If
        Next

        ' Unlike the machine list, blank names are not filtered out here; the order follows
        ' employee number.
        SQLSTR = "select 氏名 from ユーザ where 社員番号 Is Not Null order by 社員番号"
        sql(SQLSTR)
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            cmbRenraku.Items.Add(Trim(ds.Tables("保存").Rows(i).Item(0)))
        Next

    End Sub

    Private Sub btnKensaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKensaku.Click
        Dim MtxtHizuke1, MtxtHizuke2 As Integer

        ' Dropping the old tables and unbinding the grid keeps a failed search from leaving stale
        ' rows on screen.
        ds.Tables.Clear()

        dgvSagyoKensaku.DataSource = Nothing

        ' "    /  /" is the mask's empty text. Only a filled date is checked with DateValue. On
        ' failure the field gets focus and the method returns before the button is disabled.
        If MtxtHi1.Text <> "    /  /" Then
            Try
                'DateValueで日付型かチェック
                MyTest = DateValue(MtxtHi1.Text)
            Catch ex As Exception
                MessageBox.Show("発生日時を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MtxtHi1.Focus()
                Exit Sub
            End Try
        End If

        If MtxtHi2.Text <> "    /  /" Then
            Try
                'DateValueで日付型かチェック
                MyTest = DateValue(MtxtHi2.Text)
            Catch ex As Exception
                MessageBox.Show("発生日時を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MtxtHi2.Focus()
                Exit Sub
            End Try
        End If

        ' The button stays disabled during the query. Both the normal end and the range-error exit
        ' enable it again.
        Cursor.Current = Cursors.WaitCursor
        btnKensaku.Enabled = False

        dgvSagyoKensaku.DataSource = Nothing

        SQLSTR = ""
        ' Style 111 formats dates as yyyy/mm/dd text. The left joins keep occurrences that have no
        ' machine, contact or assignee.
        SQLSTR = "select 発生.ID,convert(char,発生.発生日時,111) 発生日時, 機械.社内名称, 発生.事象内容, "
        SQLSTR += "連絡者.氏名,担当者.氏名,convert(char,発生.解決日時,111) 解決日時"
        SQLSTR += " from (((発生 Left JOIN   機械  ON  機械.機械ID = 発生.機械ID)"
        SQLSTR += " left  join  ユーザ as 連絡者 on  発生.連絡者コード = 連絡者.ID)"
        SQLSTR += " left  join  ユーザ as 担当者 on 発生.担当者コード = 担当者.ID)"
        MtxtHizuke1 = 0
        MtxtHizuke2 = 0

        ' "where" is added only when some filter is set. Each later clause adds " and" only if an
        ' earlier filter was set, so these conditions must stay in step.
        If MtxtHi1.Text <> "    /  /" Or MtxtHi2.Text <> "    /  /" Or cmbMeisyo.Text <> "" Or Trim(txtJisyo.Text) <> "" Or cmbRenraku.Text <> "" Then
            SQLSTR += " where "
        End If

        If MtxtHi1.Text <> "    /  /" And MtxtHi2.Text = "    /  /" Then
            ' Characters 1–4, 6–7 and 9–10 are joined without the slashes into an eight-digit
            ' yyyymmdd number, which is then quoted into the SQL.
            MtxtHizuke1 = Strings.Left(MtxtHi1.Text, 4) & Mid(MtxtHi1.Text, 6, 2) & Strings.Right(MtxtHi1.Text, 2)
            SQLSTR += " 発生.発生日時 >= '" & MtxtHizuke1 & "'"
        End If
        If MtxtHi1.Text = "    /  /" And MtxtHi2.Text <> "    /  /" Then
            MtxtHizuke1 = Strings.Left(MtxtHi2.Text, 4) & Mid(MtxtHi2.Text, 6, 2) & Strings.Right(MtxtHi2.Text, 2)
            SQLSTR += " 発生.発生日時 <= '" & MtxtHizuke1 & "'"
        End If
        If MtxtHi1.Text <> "    /  /" And MtxtHi2.Text <> "    /  /" Then
            ' Both masked texts have the same fixed yyyy/mm/dd width, so a plain string comparison
            ' orders them by date.
            If MtxtHi1.Text > MtxtHi2.Text Then
                MessageBox.Show("発生日時を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MtxtHi1.Focus()
                btnKensaku.Enabled = True
                Exit Sub
            End If
            MtxtHizuke1 = Strings.Left(MtxtHi1.Text, 4) & Mid(MtxtHi1.Text, 6, 2) & Strings.Right(MtxtHi1.Text, 2)
            MtxtHizuke2 = Strings.Left(MtxtHi2.Text, 4) & Mid(MtxtHi2.Text, 6, 2) & Strings.Right(MtxtHi2.Text, 2)
            ' With both dates given, between includes both end days.
            SQLSTR += " 発生.発生日時 between '" & MtxtHizuke1 & "' and '" & MtxtHizuke2 & "'"
        End If
        If cmbMeisyo.Text <> "" Then
            If MtxtHi1.Text <> "    /  /" Or MtxtHi2.Text <> "    /  /" Then
                SQLSTR += " and"
            End If
            ' Single quotes are doubled so the text stays inside the SQL literal.
            SQLSTR += " 機械.社内名称 = '" & Replace(cmbMeisyo.Text, "'", "''") & "'"
        End If
        If Trim(txtJisyo.Text) <> "" Then
            If MtxtHi1.Text <> "    /  /" Or MtxtHi2.Text <> "    /  /" Or cmbMeisyo.Text <> "" Then
                SQLSTR += " and"
            End If
            ' Wrapping the text in % on both sides matches it anywhere in the event text.
            SQLSTR += " 発生.事象内容 like '%" & Replace(txtJisyo.Text, "'", "''") & "%'"
        End If
        If cmbRenraku.Text <> "" Then
            If MtxtHi1.Text <> "    /  /" Or MtxtHi2.Text <> "    /  /" Or cmbMeisyo.Text <> "" Or Trim(txtJisyo.Text) <> "" Then
                SQLSTR += " and"
            End If
            SQLSTR += " 連絡者.氏名 = '" & Replace(cmbRenraku.Text, "'", "''") & "'"
        End If
        SQLSTR += " order by 発生.ID asc"

        sql(SQLSTR)
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            ' Columns 1 and 6 hold the occurrence and resolution dates. A "1900/01/01" value is
            ' shown as blank. Other values are trimmed of the padding that convert(char) adds.
            If Trim(ds.Tables("保存").Rows(i).Item(1)) = "1900/01/01" Then
                ds.Tables("保存").Rows(i).Item(1) = ""
            Else
                ds.Tables("保存").Rows(i).Item(1) = Trim(ds.Tables("保存").Rows(i).Item(1))
            End If
            If Trim(ds.Tables("保存").Rows(i).Item(6)) = "1900/01/01" Then
                ds.Tables("保存").Rows(i).Item(6) = ""
            Else
                ds.Tables("保存").Rows(i).Item(6) = Trim(ds.Tables("保存").Rows(i).Item(6))
            End If
        Next

        dgvSagyoKensaku.DataSource = ds.Tables("保存")
        dgvSagyoKensaku.Columns(0).Width = 55
        dgvSagyoKensaku.Columns(1).Width = 80
        dgvSagyoKensaku.Columns(2).Width = 80
        dgvSagyoKensaku.Columns(3).Width = 240
        dgvSagyoKensaku.Columns(4).Width = 80
        ' Columns 4 and 5 both come back named 氏名 from the two user aliases, so their headers are
        ' renamed here.
        dgvSagyoKensaku.Columns(4).HeaderText = "連絡者"
        dgvSagyoKensaku.Columns(5).Width = 80
        dgvSagyoKensaku.Columns(5).HeaderText = "担当者"
        dgvSagyoKensaku.Columns(6).Width = 80

        btnTorikesi.Focus()

        btnKensaku.Enabled = True

    End Sub

    ''' <summary>
    ''' Clears the results and every filter, then returns focus to the first date field.
    ''' </summary>
    Private Sub btnTorikesi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTorikesi.Click
        ds.Tables.Clear()
        dgvSagyoKensaku.DataSource = Nothing
        MtxtHi1.Text = ""
        MtxtHi2.Text = ""
        cmbMeisyo.Text = ""
        txtJisyo.Text = ""
        cmbRenraku.Text = ""
        MtxtHi1.Focus()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Dispose()
        Me.Close()
    End Sub

    Private Sub dgvSagyoKensaku_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSagyoKensaku.CellContentClick
        ' A click on the grid's last row does nothing.
        If dgvSagyoKensaku.CurrentCell.RowIndex + 1 = dgvSagyoKensaku.RowCount Then
            Exit Sub
        End If
        ' The ID from column 0 is put into the SQL without quotes.
        Gyou = dgvSagyoKensaku.Item(0, dgvSagyoKensaku.CurrentCell.RowIndex).Value
        PC = ""
        If IsDBNull(dgvSagyoKensaku.Item(2, dgvSagyoKensaku.CurrentCell.RowIndex).Value) = False Then
            PC = dgvSagyoKensaku.Item(2, dgvSagyoKensaku.CurrentCell.RowIndex).Value
        End If

        ' Rows(0) is read without a count check, so this relies on the clicked ID existing in 発生.
        ' The left join still returns a row when no category matches.
        SQLSTR = "select 事象.事象内容 from 発生 left join 事象区分 as 事象 on 発生.事象区分=事象.事象区分"
        SQLSTR += " where 発生.ID=" & Gyou
        sql(SQLSTR)
        Jisho = ""
        If IsDBNull(ds.Tables("保存").Rows(0).Item(0)) = False Then
            Jisho = ds.Tables("保存").Rows(0).Item(0)
        End If

        Renraku = ""
        If IsDBNull(dgvSagyoKensaku.Item(4, dgvSagyoKensaku.CurrentCell.RowIndex).Value) = False Then
            Renraku = dgvSagyoKensaku.Item(4, dgvSagyoKensaku.CurrentCell.RowIndex).Value
        End If

        Tantou = ""
        If IsDBNull(dgvSagyoKensaku.Item(5, dgvSagyoKensaku.CurrentCell.RowIndex).Value) = False Then
            Tantou = dgvSagyoKensaku.Item(5, dgvSagyoKensaku.CurrentCell.RowIndex).Value
        End If

        ' The dialog's label and button are switched to change mode before it opens modally.
        EnSagyo.lblBun.Text = "作業情報を変更してください。"
        EnSagyo.btnJikkou.Text = "変更"
        EnSagyo.ShowDialog()
    End Sub

    Private Sub btnRenrakuKensaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenrakuKensaku.Click
        ' KensakuMei records this form's name before UserKensaku opens modally.
        KensakuMei = "SagyoKensaku"
        UserKensaku.ShowDialog()
    End Sub

End Class
End Namespace
