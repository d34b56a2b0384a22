' Exports incident records to a CSV file that the user chooses, optionally limited by occurrence
' date through two masked text boxes. The click handler first checks that each filled date box
' parses. It then builds a query that joins incidents with machines and with the user table twice,
' once for the reporter and once for the assignee. After sql runs the query, the rows are read
' from the table 保存 in ds and written as Shift-JIS text under a fixed header line. A box left as
' its empty mask "    /  /" drops that bound.
Namespace computer
Public Class shuturyoku
   
    Private Sub btnshuturyoku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnshuturyoku.Click
        Dim ssd As System.IO.StreamWriter
        Dim i, stti, rwmax, st, ed As Integer
        Dim bkpath As String
        Dim wrk As DateTime
        Dim strsv As String
        Dim fld As String

        ' The mask literal is the blank state, so only a filled box is parsed; a failing DateValue
        ' stops the export before the button is disabled.
        If MtxtHi1.Text <> "    /  /" Then
            Try
                wrk = DateValue(MtxtHi1.Text)
            Catch ex As Exception
                MessageBox.Show("発生日時を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MtxtHi1.Focus()
                Return
            End Try
        End If
        If MtxtHi2.Text <> "    /  /" Then
            Try
                wrk = DateValue(MtxtHi2.Text)
            Catch ex As Exception
                MessageBox.Show("発生日時を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MtxtHi2.Focus()
                Return
            End Try
        End If

        ' Keeps the button off while querying and saving; each early return below turns it back
        ' on.
        btnshuturyoku.Enabled = False
        st = 0
        ed = 0
        SQLSTR = ""
        SQLSTR = "select 発生.ID,convert(char(10),発生.発生日時,111) 発生日時,発生.発生場所"
        SQLSTR &= ",発生.機械ID,機械.社内名称, 発生.事象内容,発生.""連絡者コード"",連絡者.氏名,発生.""担当者コード"",担当者.氏名, "
        SQLSTR &= "発生.対応内容,convert(char(10),発生.解決日時,111) 解決日時,発生.作業時間,発生.費用,convert(char(10),発生.納期,111) 納期"
        SQLSTR &= " from (((発生 Left JOIN   機械  ON  機械.機械ID = 発生.機械ID)"
        SQLSTR &= " left  join  ユーザ as 連絡者 on  発生.連絡者コード = 連絡者.ID)"
        SQLSTR &= " left  join  ユーザ as 担当者 on 発生.担当者コード = 担当者.ID)"

        If MtxtHi1.Text <> "    /  /" And MtxtHi2.Text = "    /  /" Then
            ' Characters 1-4, 6-7 and 9-10 of the yyyy/MM/dd text join into one eight-digit
            ' yyyyMMdd integer, which is quoted into the where clause as the date bound.
            st = CInt(Microsoft.VisualBasic.Left(MtxtHi1.Text, 4) & Mid(MtxtHi1.Text, 6, 2) & Microsoft.VisualBasic.Right(MtxtHi1.Text, 2))
            SQLSTR &= " where 発生.発生日時 >= '" & st & "'"
        End If
        If MtxtHi1.Text = "    /  /" And MtxtHi2.Text <> "    /  /" Then
            st = CInt(Microsoft.VisualBasic.Left(MtxtHi2.Text, 4) & Mid(MtxtHi2.Text, 6, 2) & Microsoft.VisualBasic.Right(MtxtHi2.Text, 2))
            SQLSTR &= " where 発生.発生日時 <= '" & st & "'"
        End If

        If MtxtHi1.Text <> "    /  /" And MtxtHi2.Text <> "    /  /" Then
            ' Both texts have the same fixed yyyy/MM/dd width, so comparing them as strings orders
            ' them as dates.
            If MtxtHi1.Text > MtxtHi2.Text Then
                MessageBox.Show("発生日時を確認してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MtxtHi1.Focus()
                btnshuturyoku.Enabled = True
                Return
            End If
            st = CInt(Microsoft.VisualBasic.Left(MtxtHi1.Text, 4) & Mid(MtxtHi1.Text, 6, 2) & Microsoft.VisualBasic.Right(MtxtHi1.Text, 2))
            ed = CInt(Microsoft.VisualBasic.Left(MtxtHi2.Text, 4) & Mid(MtxtHi2.Text, 6, 2) & Microsoft.VisualBasic.Right(MtxtHi2.Text, 2))
            SQLSTR &= " where 発生.発生日時 between '" & st & "' and '" & ed & "'"
        End If

        SQLSTR &= " order by 発生.発生日時 asc"
        sql(SQLSTR)

        bkpath = System.Environment.CurrentDirectory

        btnshuturyoku.Enabled = False

        ' 保存先ファイルのダイアログを表示させる  
        Dim sfd As New SaveFileDialog
        sfd.InitialDirectory = Application.StartupPath & "C:\"

        ' [ファイルの種類]に表示される選択肢を指定する  
        sfd.Filter = "CSV形式（*.csv）|*.csv|XML形式(*.xml)|*.xml|すべて（*.*）|*.*"

        ' ダイアログを表示する  
        If sfd.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            btnshuturyoku.Enabled = True
            Return
        End If
        ssd = New System.IO.StreamWriter(sfd.FileName, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

        strsv = "ID,発生日時,発生場所,機械ID,社内名称,事象内容,連絡者コード,連絡者名,"
        strsv &= "対応者コード,対応者名,対応内容,解決日時,作業時間,費用,希望納期,"
        ssd.WriteLine(strsv)

        ' With no rows the loop does not run and the file holds only the header line.
        rwmax = ds.Tables("保存").Rows.Count
        For stti = 0 To rwmax - 1
            If IsDBNull(ds.Tables("保存").Rows(stti).Item(0)) = True Then
                strsv = " "
            Else
                ' The first column is written as is, without the quoting applied to the others; a
                ' null becomes a single space.
                strsv = ds.Tables("保存").Rows(stti).Item(0)
            End If
            For i = 1 To 14
                ' A field holding a comma, a quote or a line break is quoted, its quotes doubled.
                fld = ds.Tables("保存").Rows(stti).Item(i) & ""
                If fld.IndexOfAny(("," & """" & vbCrLf).ToCharArray()) >= 0 Then fld = """" & fld.Replace("""", """""") & """"
                strsv &= "," & fld
            Next
            ssd.WriteLine(strsv)
        Next
        ssd.Close()
        MessageBox.Show("保存しました", "エクスポート")

        ' The save dialog can change the working directory, so the one saved before the dialog is
        ' put back.
        System.Environment.CurrentDirectory = bkpath
        btnshuturyoku.Enabled = True
        Me.Close()

    End Sub
End Class
End Namespace
