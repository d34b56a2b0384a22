Imports System.Data.SqlClient
Namespace computer
''' <summary>
''' Enters (btnJikkou 登録) or changes (変更, record Gyou) one machine of table 機械. lblDai names
''' the category as "&lt;種別内容&gt;情報"; a new machine gets that category, a changed one keeps its own.
''' </summary>
Public Class EnKikai

    ''' <summary>
    ''' Category code written by both INSERT and UPDATE. On 変更 it is the record's own 機械区分. On 登録 it
    ''' is the code whose 種別内容 plus "情報" equals lblDai, or 0 when no row matches.
    ''' </summary>
    Dim Kubun As Integer
    ' The codes behind the combo items, index for index; item 0 is blank and stands for code 0.
    Dim MakerID As New List(Of Integer)
    Dim UserID As New List(Of Integer)

    ''' <summary>
    ''' The combos are filled first because the 変更 branch looks up the maker's position in MakerID,
    ''' which is empty until MyList has run. The inputs are then cleared so that a reused form shows
    ''' nothing from an earlier record.
    ''' </summary>
    Private Sub EnKikai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each query returns the code first and the name second. Users are sorted by 社員番号, so a
        ' user's position in UserID need not match the value of its ID.
        MyList(cmbMaker, MakerID, "select メーカーコード,メーカー名 from メーカー order by メーカーコード")
        MyList(cmbTantou, UserID, "select ID,氏名 from ユーザ order by 社員番号")

        For Each t As TextBox In New TextBox() {txtMeisyo, txtHinmei, txtKatamei, txtSerial, txtKeitai, txtKingaku, txtLease, _
                                                txtMac1, txtIP1, txtMac2, txtIP2, txtBasho, txtMokuteki, txtBikou}
            t.Text = ""
        Next
        mtxtKounyu.Text = ""
        mtxtHaikyaku.Text = ""
        mtxtLease.Text = ""

        ' The mode comes from the button text that the caller set, not from Gyou.
        If btnJikkou.Text = "変更" Then
            Dim cmd As New SqlCommand("select * from 機械 where 機械ID=@ID", cn)
            cmd.Parameters.AddWithValue("@ID", Gyou)
            Dim dt As New DataTable
            Dim dap As New SqlDataAdapter(cmd)
            dap.Fill(dt)
            If dt.Rows.Count <> 0 Then
                With dt.Rows(0)
                    ' Trim drops surrounding spaces, so a padded column value is shown, and saved
                    ' back, without them.
                    txtMeisyo.Text = Trim(.Item("社内名称"))
                    txtHinmei.Text = Trim(.Item("品名"))
                    txtKatamei.Text = Trim(.Item("型名"))
                    txtSerial.Text = Trim(.Item("シリアルナンバー"))
                    mtxtKounyu.Text = MyHizuke(.Item("購入日"))
                    txtKeitai.Text = Trim(.Item("購入形態"))
                    mtxtHaikyaku.Text = MyHizuke(.Item("廃却日"))
                    txtMac1.Text = Trim(.Item("有線MACアドレス"))
                    txtIP1.Text = Trim(.Item("有線IPアドレス"))
                    txtMac2.Text = Trim(.Item("無線MACアドレス"))
                    txtIP2.Text = Trim(.Item("無線IPアドレス"))
                    txtBasho.Text = Trim(.Item("設置場所"))
                    txtMokuteki.Text = Trim(.Item("使用目的"))
                    txtLease.Text = Trim(.Item("リース会社"))
                    mtxtLease.Text = MyHizuke(.Item("リース期限"))
                    ' Kept here so that the UPDATE writes the same category back and the machine
                    ' stays on its own tab.
                    Kubun = .Item("機械区分")
                    txtBikou.Text = Trim(.Item("備考"))
                    txtKingaku.Text = .Item("購入金額")
                    ' IndexOf gives the position of the stored code in MakerID. With MakerID {0,
                    ' 1, 2}, code 2 gives index 2. A code not in the list gives -1, which leaves
                    ' no item selected.
                    cmbMaker.SelectedIndex = MakerID.IndexOf(.Item("メーカーコード"))
                End With
            End If
            ' The person in charge is chosen by the name the caller put in Tantou, not from 機器担当者
            ' of the loaded row.
            cmbTantou.SelectedItem = Tantou
        Else
            ' A new machine belongs to the category whose tab opened the form.
            Kubun = 0
            ' Every row is compared, so if two 種別内容 give the same text, the later row wins. For
            ' example, "プリンタ" & "情報" matches the label "プリンタ情報".
            sql("select 機械区分,種別内容 from 機械区分")
            For i As Integer = 0 To ds.Tables("保存").Rows.Count - 1
                If Trim(ds.Tables("保存").Rows(i).Item(1)) & "情報" = lblDai.Text Then
                    Kubun = ds.Tables("保存").Rows(i).Item(0)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Every check runs before the database is touched. The first one that fails ends the click,
    ''' writes nothing and leaves the form open.
    ''' </summary>
    Private Sub btnJikkou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJikkou.Click
        Dim Kounyu, Haikyaku, Lease As Date
        Dim Kingaku As Integer

        ' Byte limits are the varchar sizes of 機械 in Shift_JIS, as the other forms count them.
        Dim checks(,) As Object = {{txtMeisyo, 25, "社内名称"}, {txtHinmei, 50, "品名"}, {txtKatamei, 50, "型名"}, _
                                   {txtSerial, 20, "シリアルナンバー"}, {txtKeitai, 14, "購入形態"}, {txtLease, 20, "リース会社"}, _
                                   {txtMac1, 17, "有線MACアドレス"}, {txtIP1, 15, "有線IPアドレス"}, {txtMac2, 17, "無線MACアドレス"}, _
                                   {txtIP2, 15, "無線IPアドレス"}, {txtBasho, 50, "設置場所"}, {txtMokuteki, 100, "使用目的"}, _
                                   {txtBikou, 600, "備考"}}
        ' Each row of checks holds a control, its byte limit and its caption, and the calls on
        ' Object are late bound. Fields are checked in form order, so the first one that is too
        ' long gets the focus. For example, 13 × "あ" in 社内名称 is 26 bytes against a limit of 25.
        For i As Integer = 0 To checks.GetUpperBound(0)
            If Check_moji(checks(i, 0).Text, checks(i, 1), checks(i, 2)) = False Then
                checks(i, 0).Focus()
                Exit Sub
            End If
        Next
        ' The dates and the amount are checked after the text fields, and a failure here moves no
        ' focus.
        If Check_hizuke(mtxtKounyu, "購入日", Kounyu) = False Then Exit Sub
        If Check_suji(txtKingaku, "購入金額", Kingaku) = False Then Exit Sub
        If Check_hizuke(mtxtHaikyaku, "廃却日", Haikyaku) = False Then Exit Sub
        If Check_hizuke(mtxtLease, "リース期限", Lease) = False Then Exit Sub

        ' Gyou is used as the key only for 変更; 登録 replaces it below.
        Dim ID As Integer = Gyou
        Dim cmd As New SqlCommand
        cmd.Connection = cn
        If btnJikkou.Text = "登録" Then
            ' The new key is one above the largest 機械ID, so 3 gives 4. When the table is empty,
            ' max returns NULL and the key is 1.
            sql("select max(機械ID) from 機械")
            If IsDBNull(ds.Tables("保存").Rows(0).Item(0)) = True Then
                ID = 1
            Else
                ID = ds.Tables("保存").Rows(0).Item(0) + 1
            End If
            cmd.CommandText = "INSERT INTO 機械 (" & _
                              "機械ID,社内名称,品名,型名,シリアルナンバー,購入日,購入形態,廃却日,有線MACアドレス,有線IPアドレス," & _
                              "無線MACアドレス,無線IPアドレス,設置場所,機器担当者,使用目的,リース会社,リース期限,機械区分,備考,購入金額,メーカーコード" & _
                              ") values (@ID,@Meisyo,@Hinmei,@Katamei,@Serial,@Kounyu,@Keitai,@Haikyaku,@Mac1,@IP1," & _
                              "@Mac2,@IP2,@Basho,@Tantou,@Mokuteki,@LeaseKaisya,@Lease,@Kubun,@Bikou,@Kingaku,@Maker)"
        Else
            cmd.CommandText = "UPDATE 機械 SET 社内名称=@Meisyo,品名=@Hinmei,型名=@Katamei,シリアルナンバー=@Serial,購入日=@Kounyu," & _
                              "購入形態=@Keitai,廃却日=@Haikyaku,有線MACアドレス=@Mac1,有線IPアドレス=@IP1,無線MACアドレス=@Mac2," & _
                              "無線IPアドレス=@IP2,設置場所=@Basho,機器担当者=@Tantou,使用目的=@Mokuteki,リース会社=@LeaseKaisya," & _
                              "リース期限=@Lease,機械区分=@Kubun,備考=@Bikou,購入金額=@Kingaku,メーカーコード=@Maker where 機械ID=@ID"
        End If
        ' Both statements take the same parameter set. The INSERT uses all of them, and the UPDATE
        ' uses @ID only in its where clause.
        cmd.Parameters.AddWithValue("@ID", ID)
        cmd.Parameters.AddWithValue("@Meisyo", Trim(txtMeisyo.Text))
        cmd.Parameters.AddWithValue("@Hinmei", Trim(txtHinmei.Text))
        cmd.Parameters.AddWithValue("@Katamei", Trim(txtKatamei.Text))
        cmd.Parameters.AddWithValue("@Serial", Trim(txtSerial.Text))
        cmd.Parameters.AddWithValue("@Kounyu", Kounyu)
        cmd.Parameters.AddWithValue("@Keitai", Trim(txtKeitai.Text))
        cmd.Parameters.AddWithValue("@Haikyaku", Haikyaku)
        cmd.Parameters.AddWithValue("@Mac1", Trim(txtMac1.Text))
        cmd.Parameters.AddWithValue("@IP1", Trim(txtIP1.Text))
        cmd.Parameters.AddWithValue("@Mac2", Trim(txtMac2.Text))
        cmd.Parameters.AddWithValue("@IP2", Trim(txtIP2.Text))
        cmd.Parameters.AddWithValue("@Basho", Trim(txtBasho.Text))
        ' The selected item is turned into its code through the list that was filled with it, so
        ' the blank item writes code 0.
        cmd.Parameters.AddWithValue("@Tantou", MyCode(cmbTantou, UserID))
        cmd.Parameters.AddWithValue("@Mokuteki", Trim(txtMokuteki.Text))
        cmd.Parameters.AddWithValue("@LeaseKaisya", Trim(txtLease.Text))
        cmd.Parameters.AddWithValue("@Lease", Lease)
        cmd.Parameters.AddWithValue("@Kubun", Kubun)
        cmd.Parameters.AddWithValue("@Bikou", Trim(txtBikou.Text))
        cmd.Parameters.AddWithValue("@Kingaku", Kingaku)
        cmd.Parameters.AddWithValue("@Maker", MyCode(cmbMaker, MakerID))

        ' The connection is open only around the statement and is closed on both the failure and
        ' the success path. The adapter fills in EnKikai_Load open and close it by themselves.
        cn.Open()
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' The message for 登録 names the computed ID that the insert tried to use.
            If btnJikkou.Text = "登録" Then
                MessageBox.Show("機械ID[" & ID & "]の情報を登録できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("データを変更できませんでした。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            cn.Close()
            Exit Sub
        End Try
        cn.Close()

        ' The machine tab of kihon and the search show the change after 最新の情報に更新 or a new search.
        If btnJikkou.Text = "登録" Then
            MessageBox.Show("機械ID「" & ID & "」で、データを追加しました。", "連絡")
        Else
            MessageBox.Show("データを変更しました。", "連絡")
        End If
        ' The form closes only after success, so after a failed statement the entries stay on
        ' screen to be corrected and sent again.
        Me.Close()

    End Sub

    Private Sub txtKingaku_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKingaku.KeyPress
        ' Only the digits 0 to 9 and Backspace reach the box; every other key is marked handled
        ' and dropped.
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' KensakuMei is set before the modal UserKensaku dialog opens, and ShowDialog blocks until
    ''' that dialog closes.
    ''' </summary>
    Private Sub btnTantoKensaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTantoKensaku.Click
        KensakuMei = "Kikai"
        UserKensaku.ShowDialog()
    End Sub

    ''' <summary>
    ''' Closes the form without writing anything.
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub
End Class
End Namespace
