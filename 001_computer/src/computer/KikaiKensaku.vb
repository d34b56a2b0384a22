' Machine search form. On load it fills the machine-name and staff combo boxes from query results.
' The search button builds one SELECT over 機械 left-joined to ユーザ from whichever filters are filled
' in, runs it through sql and binds the 保存 table of ds to the grid. Double-clicking a row stores
' its 機械ID in Gyou and its staff name in Tantou, looks up the machine's category text and opens
' EnKikai modally as a change dialog. The queries share SQLSTR and ds, so each step reads the 保存
' result before the next sql call replaces it.
Namespace computer
Public Class KikaiKensaku

    Dim i As Integer

    Private Sub KikaiKensaku_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sql("select distinct 社内名称 from 機械 where 社内名称 is not null")
        ' Blank or whitespace-only names are skipped so the combo holds only real names; the loop
        ' counter is the class field i.
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            If Trim(ds.Tables("保存").Rows(i)(0)) <> "" Then
                cmbMeisyo.Items.Add(Trim(ds.Tables("保存").Rows(i)(0)))
            End If
        Next

        ' Staff names are listed in 社員番号 order and, unlike machine names, blanks are not filtered
        ' out.
        sql("select 氏名 from ユーザ where 社員番号 Is Not Null order by 社員番号")
        For i = 0 To ds.Tables("保存").Rows.Count - 1
            cmbKTantousya.Items.Add(Trim(ds.Tables("保存").Rows(i)(0)))
        Next

    End Sub

    Private Sub btnKensaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKensaku.Click
        Cursor.Current = Cursors.WaitCursor
        dgvKikaiKensaku.DataSource = Nothing
        btnKensaku.Enabled = False

        ' Every table in ds is dropped first, so the grid binds only to the table this search
        ' produces.
        ds.Tables.Clear()
        SQLSTR = ""
        SQLSTR = "select  機械.機械ID,機械.社内名称,機械.品名,機械.有線IPアドレス 有線IP,機械.無線IPアドレス 無線IP"
        SQLSTR = SQLSTR & ",機械.設置場所,ユーザ.氏名"
        SQLSTR = SQLSTR & " from   機械  left join  ユーザ on 機械.機器担当者 = ユーザ.ID"
        ' WHERE is appended only when at least one filter has text, so an empty form returns every
        ' machine.
        If cmbMeisyo.Text <> "" Or Trim(txtIP.Text) <> "" Or cmbKTantousya.Text <> "" Or Trim(txtSettibasyo.Text) <> "" Then
            SQLSTR = SQLSTR & " where"
        End If
        If cmbMeisyo.Text <> "" Then
            SQLSTR = SQLSTR & " 機械.社内名称 = '" & Replace(cmbMeisyo.Text, "'", "''") & "'"
        End If
        If Trim(txtIP.Text) <> "" Then
            ' Each condition gets " and " only when an earlier filter is present. For example, a
            ' name plus a location gives "where 機械.社内名称 = 'X' and 機械.設置場所 like '%Y%'". Single
            ' quotes in input are doubled.
            If cmbMeisyo.Text <> "" Then
                SQLSTR = SQLSTR & " and "
            End If
            ' One IP value matches either the wired or the wireless address column.
            SQLSTR = SQLSTR & " (機械.有線IPアドレス = '" & Replace(Trim(txtIP.Text), "'", "''") & "' or 機械.無線IPアドレス ='" & Replace(Trim(txtIP.Text), "'", "''") & "')"
        End If
        If cmbKTantousya.Text <> "" Then
            If cmbMeisyo.Text <> "" Or Trim(txtIP.Text) <> "" Then
                SQLSTR = SQLSTR & " and "
            End If
            SQLSTR = SQLSTR & " ユーザ.氏名 = '" & Replace(cmbKTantousya.Text, "'", "''") & "'"
        End If
        If Trim(txtSettibasyo.Text) <> "" Then
            If cmbMeisyo.Text <> "" Or Trim(txtIP.Text) <> "" Or cmbKTantousya.Text <> "" Then
                SQLSTR = SQLSTR & " and "
            End If
            SQLSTR = SQLSTR & " 機械.設置場所 like '%" & Replace(Trim(txtSettibasyo.Text), "'", "''") & "%'"
        End If

        SQLSTR = SQLSTR & " order by 機械.機械ID"
        sql(SQLSTR)

        dgvKikaiKensaku.DataSource = ds.Tables("保存")

        ' These widths assume the seven columns come back in the SELECT order above.
        dgvKikaiKensaku.Columns(0).Width = 70
        dgvKikaiKensaku.Columns(1).Width = 110
        dgvKikaiKensaku.Columns(2).Width = 130
        dgvKikaiKensaku.Columns(3).Width = 95
        dgvKikaiKensaku.Columns(4).Width = 95
        dgvKikaiKensaku.Columns(5).Width = 100
        dgvKikaiKensaku.Columns(6).Width = 90

        btnTorikesi.Focus()
        btnKensaku.Enabled = True

    End Sub

    Private Sub btnTorikesi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTorikesi.Click
        cmbMeisyo.Text = ""
        txtIP.Text = ""
        cmbKTantousya.Text = ""
        txtSettibasyo.Text = ""
        dgvKikaiKensaku.DataSource = Nothing
        cmbMeisyo.Focus()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Close()
        Dispose()
    End Sub

    Private Sub dgvKikaiKensaku_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvKikaiKensaku.DoubleClick
        ' A double-click with no current cell, or on the last grid row, does nothing.
        If dgvKikaiKensaku.CurrentCell Is Nothing OrElse dgvKikaiKensaku.CurrentCell.RowIndex + 1 = dgvKikaiKensaku.RowCount Then
            Exit Sub
        End If
        ' Column 0 is 機械ID, which is converted to an integer for the follow-up query.
        Gyou = CInt(dgvKikaiKensaku(0, dgvKikaiKensaku.CurrentCell.RowIndex).Value)
        Tantou = ""
        ' Column 6 is 氏名 in that select order; a null leaves Tantou empty.
        If IsDBNull(dgvKikaiKensaku(6, dgvKikaiKensaku.CurrentCell.RowIndex).Value) = False Then
            Tantou = CStr(dgvKikaiKensaku(6, dgvKikaiKensaku.CurrentCell.RowIndex).Value)
        End If
        ' Only the first returned row's 機械区分 is used, and it is concatenated into the next query
        ' unquoted.
        SQLSTR = "select 機械区分 from 機械 where 機械ID = " & Gyou
        sql(SQLSTR)
        dbsw = "kikai"
        SQLSTR = "select 種別内容 from 機械区分 where 機械区分 =" & ds.Tables("保存").Rows(0)(0)
        sql(SQLSTR)
        ' After dbsw is set to "kikai", the heading text is read from the 機械 table of ds rather
        ' than from 保存.
        EnKikai.lblDai.Text = Trim(ds.Tables("機械").Rows(0)(0)) & "情報"
        EnKikai.lblBun.Text = "機械情報を変更してください。"
        EnKikai.btnJikkou.Text = "変更"
        EnKikai.ShowDialog()

    End Sub

    Private Sub btnTantoKensaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTantoKensaku.Click
        ' This form's name is stored in KensakuMei before UserKensaku opens modally.
        KensakuMei = "KikaiKensaku"
        UserKensaku.ShowDialog()
    End Sub

End Class
End Namespace
