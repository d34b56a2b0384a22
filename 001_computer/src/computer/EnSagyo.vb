Imports System.Data.SqlClient
Namespace computer
''' <summary>
''' Enters (btnJikkou 登録) or changes (変更, record Gyou) one incident of table 発生. The callers
''' set lblBun and btnJikkou, and for a change Gyou, PC, Jisho, Renraku and Tantou (Hensu).
''' </summary>
Public Class EnSagyo

    ' The codes behind the combo items, index for index. Item 0 is blank and stands for code 0,
    ' which the left joins of the lists show as an empty cell.
    Dim PCID As New List(Of Integer)
    Dim JishoID As New List(Of Integer)
    Dim UserID As New List(Of Integer)

    ''' <summary>
    ''' The four combos are filled before the 変更 branch selects items in them, and the inputs are
    ''' cleared so that no earlier incident shows.
    ''' </summary>
    Private Sub EnSagyo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MyList(cmbPC, PCID, "select 機械ID,社内名称 from 機械 order by 社内名称")
        MyList(cmbJisho, JishoID, "select 事象区分,事象内容 from 事象区分 order by 事象区分")
        MyList(cmbRenraku, UserID, "select ID,氏名 from ユーザ order by 社員番号")
        ' Both person combos map through UserID, so they are filled by the same query and keep the
        ' same item order.
        MyList(cmbTantou, UserID, "select ID,氏名 from ユーザ order by 社員番号")

        mtxtHassei.Text = ""
        txtBasho.Text = ""
        txtJisho.Text = ""
        txtTaiou.Text = ""
        mtxtKaiketsu.Text = ""
        txtJikan.Text = ""
        txtHiyou.Text = ""
        mtxtNouki.Text = ""

        ' For 変更, the text and date fields come from row Gyou of 発生; if that row is missing they
        ' stay empty.
        If btnJikkou.Text = "変更" Then
            Dim cmd As New SqlCommand("select * from 発生 where ID=@ID", cn)
            cmd.Parameters.AddWithValue("@ID", Gyou)
            Dim dt As New DataTable
            Dim dap As New SqlDataAdapter(cmd)
            dap.Fill(dt)
            If dt.Rows.Count <> 0 Then
                mtxtHassei.Text = MyHizuke(dt.Rows(0).Item("発生日時"))
                txtBasho.Text = Trim(dt.Rows(0).Item("発生場所"))
                txtJisho.Text = Trim(dt.Rows(0).Item("事象内容"))
                txtTaiou.Text = Trim(dt.Rows(0).Item("対応内容"))
                mtxtKaiketsu.Text = MyHizuke(dt.Rows(0).Item("解決日時"))
                ' The two numbers are shown as stored, without Trim.
                txtJikan.Text = dt.Rows(0).Item("作業時間")
                txtHiyou.Text = dt.Rows(0).Item("費用")
                mtxtNouki.Text = MyHizuke(dt.Rows(0).Item("納期"))
            End If
            ' The combos are set from the names the caller placed in the shared variables, not
            ' from the codes in the loaded row.
            cmbPC.SelectedItem = PC
            cmbJisho.SelectedItem = Jisho
            cmbRenraku.SelectedItem = Renraku
            cmbTantou.SelectedItem = Tantou
        End If

    End Sub

    ''' <summary>
    ''' The checks run in form order. The first failure ends the click with nothing written and the
    ''' form still open.
    ''' </summary>
    Private Sub btnJikkou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJikkou.Click
        Dim Hassei, Kaiketsu, Nouki As Date
        Dim Jikan, Hiyou As Integer

        If Check_hizuke(mtxtHassei, "発生日時", Hassei) = False Then Exit Sub
        ' For example, 11 × "あ" is 22 Shift_JIS bytes and too long for 20, while 10 × "あ" fits
        ' exactly.
        If Check_moji(txtBasho.Text, 20, "発生場所") = False Then
            txtBasho.Focus()
            Exit Sub
        End If
        If Check_moji(txtJisho.Text, 180, "事象内容") = False Then
            txtJisho.Focus()
            Exit Sub
        End If
        If Check_moji(txtTaiou.Text, 180, "対応内容") = False Then
            txtTaiou.Focus()
            Exit Sub
        End If
        If Check_hizuke(mtxtKaiketsu, "解決日時", Kaiketsu) = False Then Exit Sub
        If Check_suji(txtJikan, "作業時間", Jikan) = False Then Exit Sub
        ' A value beyond Integer, such as 99999999999, is refused here, while an empty box passes.
        If Check_suji(txtHiyou, "費用", Hiyou) = False Then Exit Sub
        ' A date such as 1000/01/01 passes this check, but the database refuses it and the Catch
        ' below reports the failure.
        If Check_hizuke(mtxtNouki, "納期", Nouki) = False Then Exit Sub

        Dim ID As Integer = Gyou
        Dim cmd As New SqlCommand
        cmd.Connection = cn
        If btnJikkou.Text = "登録" Then
            ' The new ID is one above the largest ID, so 3 gives 4. An empty table returns NULL
            ' and gives 1.
            sql("select max(ID) from 発生")
            If IsDBNull(ds.Tables("保存").Rows(0).Item(0)) = True Then
                ID = 1
            Else
                ID = ds.Tables("保存").Rows(0).Item(0) + 1
            End If
            cmd.CommandText = "INSERT INTO 発生 (" & _
                              "ID,発生日時,発生場所,機械ID,事象区分,事象内容,連絡者コード,担当者コード,対応内容,解決日時,作業時間,費用,納期" & _
                              ") values (@ID,@Hassei,@Basho,@PC,@Jisho,@Naiyo,@Renraku,@Tantou,@Taiou,@Kaiketsu,@Jikan,@Hiyou,@Nouki)"
        Else
            cmd.CommandText = "UPDATE 発生 SET 発生日時=@Hassei,発生場所=@Basho,機械ID=@PC,事象区分=@Jisho,事象内容=@Naiyo," & _
                              "連絡者コード=@Renraku,担当者コード=@Tantou,対応内容=@Taiou,解決日時=@Kaiketsu," & _
                              "作業時間=@Jikan,費用=@Hiyou,納期=@Nouki where ID=@ID"
        End If
        ' The same parameters serve both statements: @ID is the new key for the INSERT and the
        ' where key for the UPDATE.
        cmd.Parameters.AddWithValue("@ID", ID)
        cmd.Parameters.AddWithValue("@Hassei", Hassei)
        cmd.Parameters.AddWithValue("@Basho", Trim(txtBasho.Text))
        ' Each combo's code is taken from its own list at the selected item's index.
        cmd.Parameters.AddWithValue("@PC", MyCode(cmbPC, PCID))
        cmd.Parameters.AddWithValue("@Jisho", MyCode(cmbJisho, JishoID))
        cmd.Parameters.AddWithValue("@Naiyo", Trim(txtJisho.Text))
        cmd.Parameters.AddWithValue("@Renraku", MyCode(cmbRenraku, UserID))
        cmd.Parameters.AddWithValue("@Tantou", MyCode(cmbTantou, UserID))
        cmd.Parameters.AddWithValue("@Taiou", Trim(txtTaiou.Text))
        cmd.Parameters.AddWithValue("@Kaiketsu", Kaiketsu)
        cmd.Parameters.AddWithValue("@Jikan", Jikan)
        cmd.Parameters.AddWithValue("@Hiyou", Hiyou)
        cmd.Parameters.AddWithValue("@Nouki", Nouki)

        ' The connection is opened just for the statement and closed on both paths, while the fill
        ' in EnSagyo_Load opens and closes it by itself.
        cn.Open()
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            If btnJikkou.Text = "登録" Then
                MessageBox.Show("ID[" & ID & "]の情報を登録できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("データを変更できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            cn.Close()
            Exit Sub
        End Try
        cn.Close()

        ' The lists of kihon and the searches show the change after 最新の情報に更新 or a new search.
        If btnJikkou.Text = "登録" Then
            MessageBox.Show("ID「" & ID & "」で、データを追加しました。", "連絡")
        Else
            MessageBox.Show("データを変更しました。", "連絡")
        End If
        ' The form closes only on success; after an error the entries stay for another try.
        Me.Close()

    End Sub

    ''' <summary>
    ''' One handler serves both number boxes, letting through only the digits 0 to 9 and Backspace.
    ''' </summary>
    Private Sub txtJikan_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtJikan.KeyPress, txtHiyou.KeyPress
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The two search buttons differ only in the KensakuMei value they set before the modal
    ''' UserKensaku dialog opens.
    ''' </summary>
    Private Sub btnRenrakuKensaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenrakuKensaku.Click
        KensakuMei = "sagyoRenraku"
        UserKensaku.ShowDialog()
    End Sub

    Private Sub btnTantoKensaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTantoKensaku.Click
        KensakuMei = "sagyoTaiou"
        UserKensaku.ShowDialog()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub
End Class
End Namespace
