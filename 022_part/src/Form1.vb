' Prints grade sheets from a SQL Server database. On load, the form reads a connection string from
' the current user's registry, opens the shared connection Cn, and fills the department, grade and
' class lists. Choosing department, course, grade and class (ComboBox3, ComboBox10, ComboBox4,
' ComboBox5) lists the matching students. Selecting one student, or ticking CheckBox1 for the
' whole class, loads grade rows into DB, each with a verdict taken from the threshold boxes, and
' then enables Button1. Button1 previews or prints DB through PrintDocument1_PrintPage, and the
' threshold and verdict boxes are loaded from and saved back to a pattern text file.
Imports Microsoft.Win32
Imports System.Data.SqlClient  'ADO.NETのSQL Server .NETデータプロバイダを使用するためにインポート

Public Class Form1
#Region "構造体・変数"
    ''' <summary>
    ''' One grade row as loaded for printing: student number and name, subject name, score, the
    ''' verdict text chosen from the threshold boxes, and the year the grade was recorded in
    ''' (r_gakunen).
    ''' </summary>
    Private Structure DBFild
        Dim Gakuid As String      '学生番号
        Dim Name As String        '学生氏名
        Dim K_Name As String    '科目名
        Dim Tensu As Integer      '点数
        Dim Handan As String    '判断
        Dim gakunen As Integer '学年
    End Structure
    ''' <summary>
    ''' Each load refills this array from index 0. Only the first DBcount entries belong to the
    ''' latest load, so code must read DBcount, not the array length.
    ''' </summary>
    Private DB() As DBFild    '抽出データ
    Private DBcount As Integer  '抽出データ件数
    ''' <summary>
    ''' Rows per column on a printed page. Each page has two columns, so it holds up to 170 grade
    ''' rows, and the grid is drawn with DB_LINE data rows under one heading row.
    ''' </summary>
    Const DB_LINE As Integer = 85 '1ページの行数

#End Region

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        DBcount = 0 'クリア
        Button1.Enabled = False

        Try
            ' レジストリ読込み
            Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            DB_Cnnect = rk.GetValue("SQL_CN")
            ' The stored password value goes through DC_password with a fixed second argument. The
            ' result replaces the literal placeholder in the connection string before the string
            ' is used.
            DB_Password = DC_password(rk.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            rk.Close()

            Cn.ConnectionString = DB_Cnnect 'レジストリの接続文字列で接続する　グローバルのCnがセットされる
            Cn.Open()
            Dim sqlcm As SqlCommand = Cn.CreateCommand
            sqlcm.CommandText = "SELECT * FROM m_gakka"
            Dim sqldr As SqlDataReader = sqlcm.ExecuteReader
            sqlcm.Dispose()
            While sqldr.Read = True
                ' Each entry shows the department name and carries its gakkaid as ItemCode, which
                ' the course and student queries pass as a parameter value.
                ComboBox3.Items.Add(New ComboItem(sqldr("g_name").ToString, sqldr("gakkaid").ToString))
            End While
            ComboBox3.SelectedIndex = -1
            sqldr.Close()
            sqlcm.CommandText = "SELECT * FROM m_class"
            sqldr = sqlcm.ExecuteReader
            sqlcm.Dispose()
            While sqldr.Read = True
                ComboBox5.Items.Add(New ComboItem(sqldr("c_name").ToString, sqldr("classid").ToString))
            End While
            ComboBox5.SelectedIndex = -1
            sqldr.Close()


            ' Grade choices 1 to 6, matched against m_gakusei.gakunen. Text and code are the same
            ' for each item.
            ComboBox4.Items.Add(New ComboItem("1", "1"))
            ComboBox4.Items.Add(New ComboItem("2", "2"))
            ComboBox4.Items.Add(New ComboItem("3", "3"))
            ComboBox4.Items.Add(New ComboItem("4", "4"))
            ComboBox4.Items.Add(New ComboItem("5", "5"))
            ComboBox4.Items.Add(New ComboItem("6", "6"))

            ' Year filter for grade rows. The blank first entry has empty Text, and both loaders
            ' add the r_gakunen condition only when Text is non-empty, so the blank entry or no
            ' selection means all years. The filter reads Text, not the code "0".
            ComboBox1.Items.Add(New ComboItem("", "0"))
            ComboBox1.Items.Add(New ComboItem("1", "1"))
            ComboBox1.Items.Add(New ComboItem("2", "2"))
            ComboBox1.Items.Add(New ComboItem("3", "3"))
            ComboBox1.Items.Add(New ComboItem("4", "4"))
            ComboBox1.Items.Add(New ComboItem("5", "5"))
            ComboBox1.Items.Add(New ComboItem("6", "6"))

            ComboBox4.SelectedIndex = -1
            ComboBox1.SelectedIndex = -1

        Catch ex As Exception

            ' Button1 is still disabled here, so nothing can be printed after a failed start. The
            ' message shows the exception text.
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            Button1.Enabled = False

        End Try

        '成績表出力パターン読込み
        Dim PatternFileName As String = "成績表印刷.TXT"
        Dim sline() As String
        Dim sr As System.IO.StreamReader = Nothing
        Try
            ' Encoding.Default matches the writer in Form1_Closed, so the file reads back what was
            ' saved. Each line needs at least ten comma-separated fields in the order written
            ' there, and if the file has several lines the last one wins.
            sr = New System.IO.StreamReader(PatternFileName, System.Text.Encoding.Default)
            Do While sr.EndOfStream = False
                sline = sr.ReadLine.Split(","c)
                TextBox1.Text = sline(0)
                TextBox2.Text = sline(1)
                TextBox4.Text = sline(2)
                TextBox3.Text = sline(3)
                TextBox6.Text = sline(4)
                TextBox5.Text = sline(5)
                TextBox8.Text = sline(6)
                TextBox7.Text = sline(7)
                TextBox10.Text = sline(8)
                TextBox9.Text = sline(9)
            Loop
        Catch ex As Exception
        Finally
            ' The empty Catch above silently absorbs a missing file or a line with fewer than ten
            ' fields. Boxes not yet assigned keep the text they already had.
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try

        'リストビューの設定
        ListView2.Clear()
        ' The first column shows syu_no. SubItems(1) is the student number, which
        ' ListView2_SelectedIndexChanged reads to load that student's grades.
        ListView2.Columns.Add("No", 30)
        ListView2.Columns.Add("学生番号", 100)
        ListView2.Columns.Add("学生氏名", 150)


    End Sub

    ''' <summary>
    ''' Closes the shared connection and saves the ten pattern boxes, so the next Form1_Load
    ''' restores them.
    ''' </summary>
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        'DBのクローズ
        Cn.Close()
        Cn.Dispose()

        '成績表出力パターン書込み
        Dim PatternFileName As String = "成績表印刷.TXT"
        Dim sw As System.IO.StreamWriter = Nothing
        Try
            ' False overwrites the file. Fields go out as threshold/verdict pairs (TextBox1/2,
            ' 4/3, 6/5, 8/7, 10/9) on one line, in exactly the order Form1_Load reads them back.
            sw = New System.IO.StreamWriter(PatternFileName, False, System.Text.Encoding.Default)
            sw.Write(TextBox1.Text & ",")
            sw.Write(TextBox2.Text & ",")
            sw.Write(TextBox4.Text & ",")
            sw.Write(TextBox3.Text & ",")
            sw.Write(TextBox6.Text & ",")
            sw.Write(TextBox5.Text & ",")
            sw.Write(TextBox8.Text & ",")
            sw.Write(TextBox7.Text & ",")
            sw.Write(TextBox10.Text & ",")
            sw.WriteLine(TextBox9.Text)
        Catch ex As Exception
            ' Exit Sub still runs the Finally below, which closes the writer.
            MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "成績表印刷ファイル出力")
            Exit Sub
        Finally
            If sw IsNot Nothing Then
                sw.Close()
                sw.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The grade, class and student list all depend on the department, so they are reset first. The
    ''' department's courses are then reloaded into ComboBox10.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ListView2.Items.Clear()
        CheckBox1.Enabled = False
        ' With no department chosen, the course list keeps its previous items.
        If ComboBox3.Text = "" Then
            Exit Sub
        End If
        Dim MyGakkaid As String = String.Empty
        MyGakkaid = DirectCast(ComboBox3.SelectedItem, ComboItem).ItemCode '選択値()

        '' コース・専攻一覧追加
        Dim CourseCount As Integer = 0
        Dim sqlcm As SqlCommand = Cn.CreateCommand
        sqlcm.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
        sqlcm.Parameters.AddWithValue("@gakkaid", MyGakkaid)
        Dim sqldr As SqlDataReader = sqlcm.ExecuteReader()
        sqlcm.Dispose()
        ComboBox10.Items.Clear()
        While sqldr.Read = True
            ComboBox10.Items.Add(New ComboItem(sqldr("co_name").ToString, sqldr("courseid").ToString))
            CourseCount += 1
        End While
        sqldr.Close()

        ' A department with no courses still needs a selected course, because later handlers exit
        ' while ComboBox10.SelectedIndex is -1. A single blank item with code "00" is added and
        ' selected, so the student queries then match courseid "00".
        If CourseCount = 0 Then
            ComboBox10.Items.Add(New ComboItem("", "00"))
            ComboBox10.SelectedIndex = 0
        Else
            ComboBox10.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' A new grade makes the class choice and student list stale, so both are cleared and
    ''' whole-class mode is switched off.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        ComboBox5.SelectedIndex = -1
        ListView2.Items.Clear()
        CheckBox1.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs only once department, course, grade and class are all chosen. It lists the class's
    ''' students and enables CheckBox1, while Button1 stays off until a list selection or CheckBox1
    ''' loads grade rows.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        Button1.Enabled = False
        CheckBox1.Enabled = False
        If ComboBox3.Text = "" OrElse ComboBox10.SelectedIndex = -1 OrElse ComboBox4.Text = "" OrElse ComboBox5.Text = "" Then Exit Sub
        '選択値()
        Dim MyGakkaid As String = String.Empty
        MyGakkaid = DirectCast(ComboBox3.SelectedItem, ComboItem).ItemCode
        Dim MyCourseid As String = String.Empty
        MyCourseid = DirectCast(ComboBox10.SelectedItem, ComboItem).ItemCode
        Dim MyGakunen As String = String.Empty
        MyGakunen = DirectCast(ComboBox4.SelectedItem, ComboItem).ItemCode
        Dim MyClassid As String = String.Empty
        MyClassid = DirectCast(ComboBox5.SelectedItem, ComboItem).ItemCode

        ListView2.Items.Clear() 'クリア
        '該当学生がいるか確認
        Dim sqlcm As SqlCommand = Cn.CreateCommand
        ' This first query only tests whether any student matches with sotsuid 0. If none does,
        ' the list stays empty and CheckBox1 stays disabled.
        sqlcm.CommandText = "SELECT * FROM m_gakusei"
        sqlcm.CommandText = sqlcm.CommandText & "  WHERE m_gakusei.gakkaid = @gakkaid"
        sqlcm.CommandText = sqlcm.CommandText & " AND   m_gakusei.courseid = @courseid"
        sqlcm.CommandText = sqlcm.CommandText & " AND   m_gakusei.gakunen = @gakunen"
        sqlcm.CommandText = sqlcm.CommandText & " AND   m_gakusei.classid = @classid"
        sqlcm.CommandText = sqlcm.CommandText & " AND   m_gakusei.sotsuid = 0 "
        sqlcm.Parameters.AddWithValue("@gakkaid", MyGakkaid)
        sqlcm.Parameters.AddWithValue("@courseid", MyCourseid)
        sqlcm.Parameters.AddWithValue("@gakunen", MyGakunen)
        sqlcm.Parameters.AddWithValue("@classid", MyClassid)

        Dim sqldr As SqlDataReader = sqlcm.ExecuteReader()
        If sqldr.Read = False Then
            sqlcm.Dispose()
            sqldr.Close()
            Exit Sub
        Else
            sqldr.Close()
        End If
        '' 学生一覧追加
        sqlcm = Cn.CreateCommand
        sqlcm.CommandText = "SELECT * "
        sqlcm.CommandText = sqlcm.CommandText & " FROM m_gakusei "
        sqlcm.CommandText = sqlcm.CommandText & " WHERE m_gakusei.gakkaid = @gakkaid"
        sqlcm.CommandText = sqlcm.CommandText & " AND   m_gakusei.courseid = @courseid"
        sqlcm.CommandText = sqlcm.CommandText & " AND   m_gakusei.gakunen = @gakunen"
        sqlcm.CommandText = sqlcm.CommandText & " AND   m_gakusei.classid = @classid"
        sqlcm.CommandText = sqlcm.CommandText & " AND   m_gakusei.sotsuid = 0 "
        ' Ordered by syu_no then gakuid, the same student order the whole-class load uses, so the
        ' list order and print order agree.
        sqlcm.CommandText = sqlcm.CommandText & "ORDER BY syu_no,gakuid "
        sqlcm.Parameters.AddWithValue("@gakkaid", MyGakkaid)
        sqlcm.Parameters.AddWithValue("@courseid", MyCourseid)
        sqlcm.Parameters.AddWithValue("@gakunen", MyGakunen)
        sqlcm.Parameters.AddWithValue("@classid", MyClassid)
        sqldr = sqlcm.ExecuteReader
        sqlcm.Dispose()

        Dim num As Integer
        While sqldr.Read = True
            ' The second argument of Items.Add is an image index, and num is passed there. Because
            ' the list was cleared above, num is also the index of the row just added, which the
            ' next two lines extend with student number and name.
            ListView2.Items.Add(sqldr("syu_no").ToString, num)
            ListView2.Items(num).SubItems.Add(sqldr("gakuid").ToString)
            ListView2.Items(num).SubItems.Add(sqldr("name").ToString)
            num += 1
        End While
        sqldr.Close()
        CheckBox1.Enabled = True

    End Sub

    ''' <summary>
    ''' Loads every grade row of the selected student into DB for printing. Unticking CheckBox1
    ''' first leaves whole-class mode (its handler disables Button1), and Button1 comes back on only
    ''' if this load finishes.
    ''' </summary>
    Private Sub ListView2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView2.SelectedIndexChanged
        If ListView2.SelectedItems.Count <> 0 Then '選択がある
            Dim MyGakuid As String = ListView2.SelectedItems(0).SubItems(1).Text

            CheckBox1.Checked = False
            '選択値()
            Dim sqlcm As SqlCommand = Cn.CreateCommand
            Dim sql As String
            sql = "SELECT m_gakusei.gakuid, m_gakusei.name, m_kamoku.k_name, m_seiseki.tensu, m_seiseki.r_gakunen"
            sql = sql & " FROM m_gakusei"
            sql = sql & " INNER JOIN m_seiseki ON m_gakusei.gakuid = m_seiseki.gakuid"
            sql = sql & " INNER JOIN m_kamoku  ON m_seiseki.kamokuid = m_kamoku.kamokuid "
            sql = sql & " WHERE m_gakusei.gakuid = @gakuid"
            ' Rows with a negative tensu are left out by both loaders, so only scores of zero or
            ' more are printed.
            sql = sql & " AND   m_seiseki.tensu >=  0 "
            sqlcm.Parameters.AddWithValue("@gakuid", MyGakuid)
            ' ComboBox1's text is sent as the year. The blank entry adds no condition.
            If ComboBox1.Text <> "" Then
                sql = sql & " AND m_seiseki.r_gakunen = @r_gakunen"
                sqlcm.Parameters.AddWithValue("@r_gakunen", ComboBox1.Text)
            End If
            sqlcm.CommandText = sql
            Dim sqldr As SqlDataReader = sqlcm.ExecuteReader
            sqlcm.Dispose()

            ' ReDim Preserve grows DB by one slot per row, so three rows give DB(0) to DB(2) and
            ' DBcount 3. With no rows, DBcount becomes 0 but Button1 is still enabled, and its
            ' click then refuses to print.
            Dim DbCnt As Integer = 0
            Try
                While sqldr.Read = True
                    ReDim Preserve DB(DbCnt)
                    DB(DbCnt).Gakuid = sqldr("gakuid").ToString
                    DB(DbCnt).Name = sqldr("name").ToString
                    DB(DbCnt).K_Name = sqldr("k_name").ToString
                    DB(DbCnt).Tensu = CInt(sqldr("tensu"))
                    DB(DbCnt).gakunen = CInt(sqldr("r_gakunen"))
                    ' Thresholds are tested from the highest down, and the first one met wins. With
                    ' the defaults 80/70/60/0, a score of 75 gets TextBox3 and 59 gets TextBox7. CInt
                    ' raises an exception if a threshold box is empty, which the Catch below reports.
                    If DB(DbCnt).Tensu >= CInt(TextBox1.Text) Then
                        DB(DbCnt).Handan = TextBox2.Text
                    ElseIf DB(DbCnt).Tensu >= CInt(TextBox4.Text) Then
                        DB(DbCnt).Handan = TextBox3.Text
                    ElseIf DB(DbCnt).Tensu >= CInt(TextBox6.Text) Then
                        DB(DbCnt).Handan = TextBox5.Text
                    ElseIf DB(DbCnt).Tensu >= CInt(TextBox8.Text) Then
                        DB(DbCnt).Handan = TextBox7.Text
                    Else
                        DB(DbCnt).Handan = TextBox9.Text
                    End If

                    DbCnt += 1

                End While
                DBcount = DbCnt
            Catch ex As Exception
                ' A threshold box that does not convert (an empty one) stops the load, and printing
                ' stays off.
                MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "成績表")
                Exit Sub
            Finally
                ' The reader is closed in Finally, which also runs on the error path's Exit Sub.
                sqldr.Close()
            End Try
            Button1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' When ticked, loads grade rows for every matching student of the chosen class into DB. When
    ''' unticked, it only disables Button1, so a new load is needed before printing.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = False Then
            Button1.Enabled = False
            Exit Sub
        End If
        Button1.Enabled = False
        If ComboBox3.Text = "" OrElse ComboBox10.SelectedIndex = -1 OrElse ComboBox4.Text = "" OrElse ComboBox5.Text = "" Then Exit Sub
        '選択値()
        Dim MyGakkaid As String = String.Empty
        MyGakkaid = DirectCast(ComboBox3.SelectedItem, ComboItem).ItemCode
        Dim MyCourseid As String = String.Empty
        MyCourseid = DirectCast(ComboBox10.SelectedItem, ComboItem).ItemCode
        Dim MyGakunen As String = String.Empty
        MyGakunen = DirectCast(ComboBox4.SelectedItem, ComboItem).ItemCode
        Dim MyClassid As String = String.Empty
        MyClassid = DirectCast(ComboBox5.SelectedItem, ComboItem).ItemCode

        Dim sqlcm As SqlCommand = Cn.CreateCommand
        Dim sql As String

        sql = "SELECT m_gakusei.gakuid,m_gakusei.syu_no, m_gakusei.name, m_seiseki.kamokuid "
        sql = sql & ",m_kamoku.k_name, m_seiseki.tensu, m_seiseki.r_gakunen "
        sql = sql & " FROM m_gakusei "
        sql = sql & " INNER JOIN m_seiseki ON m_gakusei.gakuid = m_seiseki.gakuid "
        sql = sql & " INNER JOIN m_kamoku  ON m_seiseki.kamokuid = m_kamoku.kamokuid "
        sql = sql & " WHERE m_gakusei.gakkaid = @gakkaid"
        sql = sql & " AND   m_gakusei.courseid = @courseid"
        sql = sql & " AND   m_gakusei.gakunen = @gakunen"
        sql = sql & " AND   m_gakusei.classid = @classid"
        sql = sql & " AND   m_gakusei.sotsuid = 0 "
        sql = sql & " AND   m_seiseki.tensu >=  0 "
        sqlcm.Parameters.AddWithValue("@gakkaid", MyGakkaid)
        sqlcm.Parameters.AddWithValue("@courseid", MyCourseid)
        sqlcm.Parameters.AddWithValue("@gakunen", MyGakunen)
        sqlcm.Parameters.AddWithValue("@classid", MyClassid)
        If ComboBox1.Text <> "" Then
            sql = sql & " AND m_seiseki.r_gakunen = @r_gakunen"
            sqlcm.Parameters.AddWithValue("@r_gakunen", ComboBox1.Text)
        End If
        ' Rows come grouped by student (syu_no, gakuid) with subjects ordered by kamokuid.
        ' PrintPage starts a new page whenever gakuid changes between neighbouring rows, so this
        ' grouping puts each student on their own page run.
        sql = sql & " ORDER BY syu_no, gakuid, kamokuid "
        sqlcm.CommandText = sql
        Dim sqldr As SqlDataReader = sqlcm.ExecuteReader
        sqlcm.Dispose()

        ' Uses the same fill and verdict rules as the single-student load. A null tensu or
        ' r_gakunen makes CInt throw, and the Catch reports it.
        Dim DbCnt As Integer = 0
        Try
            While sqldr.Read = True

                ReDim Preserve DB(DbCnt)
                DB(DbCnt).Gakuid = sqldr("gakuid").ToString
                DB(DbCnt).Name = sqldr("name").ToString
                DB(DbCnt).K_Name = sqldr("k_name").ToString
                DB(DbCnt).Tensu = CInt(sqldr("tensu"))
                DB(DbCnt).gakunen = CInt(sqldr("r_gakunen"))
                If DB(DbCnt).Tensu >= CInt(TextBox1.Text) Then
                    DB(DbCnt).Handan = TextBox2.Text
                ElseIf DB(DbCnt).Tensu >= CInt(TextBox4.Text) Then
                    DB(DbCnt).Handan = TextBox3.Text
                ElseIf DB(DbCnt).Tensu >= CInt(TextBox6.Text) Then
                    DB(DbCnt).Handan = TextBox5.Text
                ElseIf DB(DbCnt).Tensu >= CInt(TextBox8.Text) Then
                    DB(DbCnt).Handan = TextBox7.Text
                Else
                    DB(DbCnt).Handan = TextBox9.Text
                End If

                DbCnt += 1

            End While
            DBcount = DbCnt
        Catch ex As Exception
            ' A threshold box that does not convert (an empty one) stops the load, and printing
            ' stays off.
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "成績表")
            Exit Sub
        Finally
            sqldr.Close()
        End Try
        Button1.Enabled = True

    End Sub

    ''' <summary>
    ''' Prints DB(0) to DB(DBcount - 1), either through the preview or straight to the printer.
    ''' Cancel does nothing.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If DBcount = 0 Then
            MessageBox.Show("何も登録されていないので印刷できません。", "成績表")
            Exit Sub
        End If

        Dim pg_set As Printing.PageSettings = PrintDocument1.DefaultPageSettings
        ' Margins are in hundredths of an inch: 0.8 * 1000 / 25.4 is 31.49, and Int gives 31,
        ' about 8 mm on each side.
        Dim workingMargin As Integer = CInt(Int(0.8 * 1000 / 25.4))

        pg_set.Landscape = False
        pg_set.Margins = New Printing.Margins(workingMargin, workingMargin, workingMargin, workingMargin)

        Dim MSG_Result As DialogResult = MessageBox.Show("印刷プレビューを表示しますか？", "成績表", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        Select Case MSG_Result
            Case Windows.Forms.DialogResult.Yes
                ' The preview opens at the first page at 100% zoom, and it renders the pages by
                ' running the PrintPage handler.
                PrintPreviewDialog1.PrintPreviewControl.StartPage = 0 'プレビュー開始ページ
                PrintPreviewDialog1.PrintPreviewControl.Zoom = 1 'プレビュー表示
                PrintPreviewDialog1.ShowDialog()
            Case Windows.Forms.DialogResult.No
                ' Mono's print preview leaves its own preview controller on the document: hand it a
                ' standard one, so that this prints to the printer.
                PrintDocument1.PrintController = New Printing.StandardPrintController()
                PrintDocument1.Print()
        End Select

    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Static, so the value survives between calls within one print job: it is the DB index
        ' where the next page starts. It is reset to 0 only after the last row is drawn, so each
        ' new print or preview starts from row 0.
        Static printStartNUM As Integer = 0 '印字開始位置
        Dim n As Integer = 0 '行数
        Dim x1, y1 As Integer
        Dim hei As Single '1行の高さ
        Dim yy As Integer   '開始Y位置
        Dim YsenStart As Integer '縦線開始位置
        Dim YsenEnd As Integer   '縦線終了位置
        Dim LineCnt As Integer  '行カウント
        'フォントの定義
        Dim titleFont As New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
        Dim rowFont As New System.Drawing.Font("ＭＳ Ｐゴシック", 8)
        '印刷可能領域の左位置（※ｘは無視、yのみ設定可）
        Dim Left_X As Integer
        Left_X = e.MarginBounds.Left
        ' x1 is 50 units right of the left margin. With the 31 margin set in Button1_Click, that
        ' gives 81.
        x1 = Left_X + 50
        y1 = e.MarginBounds.Top
        '１行の高さ
        hei = titleFont.GetHeight(e.Graphics)
        '印刷可能領域の上位置（※yは無視、ｘのみ設定可）
        e.Graphics.DrawString("成　績　表", titleFont, Brushes.Black, 400, y1) 'タイトル
        e.Graphics.DrawString(ComboBox3.Text & "　" & ComboBox10.Text, titleFont, Brushes.Black, x1, y1 + hei * 2) '学科・コース印刷
        ' The header shows the student of the page's first row. Pages break at every change of
        ' gakuid, so all rows on the page belong to that student.
        e.Graphics.DrawString("学生番号：" & DB(printStartNUM).Gakuid, titleFont, Brushes.Black, x1, y1 + hei * 3) '学生番号印刷
        e.Graphics.DrawString("学生氏名：" & DB(printStartNUM).Name, titleFont, Brushes.Black, x1 + 150, y1 + hei * 3) '学生氏名印刷
        titleFont.Dispose()
        n = 5

        'リスト部分の印刷

        Dim x11, x21, x31, x41 As Integer
        Dim x12, x22, x32, x42, x52 As Integer
        Dim T_col As Integer   '値


        hei = rowFont.GetHeight(e.Graphics)
        ' Column edges for the left half (x11 to x41) and right half (x12 to x42), with x52
        ' closing the grid. With x1 = 81 they are 81, 331, 361, 391, then 421, 671, 701, 731, 761.
        x11 = x1
        x21 = x11 + 250
        x31 = x21 + 30
        x41 = x31 + 30
        x12 = x41 + 30

        x22 = x12 + 250
        x32 = x22 + 30
        x42 = x32 + 30
        x52 = x42 + 30

        yy = CInt(y1 + hei * n)
        LineCnt = 0
        e.Graphics.DrawLine(Pens.Black, x11, yy, x52, yy)
        For num = 0 To DB_LINE
            yy = CInt(y1 + hei * (n + num))
            e.Graphics.DrawLine(Pens.Black, x11, yy + hei, x52, yy + hei)
        Next
        YsenStart = CInt(y1 + hei * 5)
        YsenEnd = CInt(yy + hei)
        e.Graphics.DrawLine(Pens.Black, x11, YsenStart, x11, YsenEnd)
        e.Graphics.DrawLine(Pens.Black, x21, YsenStart, x21, YsenEnd)
        e.Graphics.DrawLine(Pens.Black, x31, YsenStart, x31, YsenEnd)
        e.Graphics.DrawLine(Pens.Black, x41, YsenStart, x41, YsenEnd)
        e.Graphics.DrawLine(Pens.Black, x12, YsenStart, x12, YsenEnd)
        e.Graphics.DrawLine(Pens.Black, x22, YsenStart, x22, YsenEnd)
        e.Graphics.DrawLine(Pens.Black, x32, YsenStart, x32, YsenEnd)
        e.Graphics.DrawLine(Pens.Black, x42, YsenStart, x42, YsenEnd)
        e.Graphics.DrawLine(Pens.Black, x52, YsenStart, x52, YsenEnd)

        yy = CInt(y1 + hei * n)
        e.Graphics.DrawString("科目名", rowFont, Brushes.Black, x11, yy)
        e.Graphics.DrawString("点数", rowFont, Brushes.Black, x21, yy)
        e.Graphics.DrawString("判定", rowFont, Brushes.Black, x31, yy)
        e.Graphics.DrawString("学年", rowFont, Brushes.Black, x41, yy)

        e.Graphics.DrawString("科目名", rowFont, Brushes.Black, x12, yy)
        e.Graphics.DrawString("点数", rowFont, Brushes.Black, x22, yy)
        e.Graphics.DrawString("判定", rowFont, Brushes.Black, x32, yy)
        e.Graphics.DrawString("学年", rowFont, Brushes.Black, x42, yy)

        n = 6 '行
        ' The left column takes LineCnt 0 to 84. At 85, n returns to 6 and the rows continue in
        ' the right column, up to 170 rows per page.
        For T_col = printStartNUM To DBcount - 1

            If LineCnt = DB_LINE Then '次ページか
                n = 6
            End If
            ' The + 1 moves the text one unit below the grid line of row n.
            yy = CInt(y1 + hei * n + 1)
            If LineCnt < DB_LINE Then
                e.Graphics.DrawString(DB(T_col).K_Name, rowFont, Brushes.Black, x11, yy)
                e.Graphics.DrawString(DB(T_col).Tensu, rowFont, Brushes.Black, x21, yy)
                e.Graphics.DrawString(DB(T_col).Handan, rowFont, Brushes.Black, x31, yy)
                e.Graphics.DrawString(DB(T_col).gakunen, rowFont, Brushes.Black, x41, yy)
            Else
                e.Graphics.DrawString(DB(T_col).K_Name, rowFont, Brushes.Black, x12, yy)
                e.Graphics.DrawString(DB(T_col).Tensu, rowFont, Brushes.Black, x22, yy)
                e.Graphics.DrawString(DB(T_col).Handan, rowFont, Brushes.Black, x32, yy)
                e.Graphics.DrawString(DB(T_col).gakunen, rowFont, Brushes.Black, x42, yy)
            End If
            n += 1
            printStartNUM += 1 '印字位置へ　+1
            LineCnt += 1
            ' No break check is needed after the final row. Otherwise the page ends when the next
            ' row belongs to another student or when both columns are full: a student with 200
            ' rows fills one page with 170 and puts 30 in the left column of the next.
            If T_col <> DBcount - 1 Then '最終行
                If DB(T_col).Gakuid <> DB(T_col + 1).Gakuid Then '学生番号が異なる
                    e.HasMorePages = True
                    rowFont.Dispose()
                    Exit Sub
                Else
                    If LineCnt = DB_LINE * 2 Then '改頁のため
                        e.HasMorePages = True
                        rowFont.Dispose()
                        Exit Sub
                    End If
                End If
            End If

        Next

        ' All rows are printed, so the job ends and printStartNUM goes back to 0 for the next
        ' preview or print.
        rowFont.Dispose()
        e.HasMorePages = False
        printStartNUM = 0 '印字開始位置
    End Sub

    ''' <summary>
    ''' Accepts only digits and Backspace, so that the threshold boxes (TextBox1, 4, 6, 8, 10) feed
    ''' CInt with whole numbers. An empty box still makes CInt throw in the loaders.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") AndAlso e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") AndAlso e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") AndAlso e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") AndAlso e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        If (e.KeyChar < "0" Or e.KeyChar > "9") AndAlso e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A new course makes the grade, class and student list stale. ComboBox3's handler also raises
    ''' this event when it adds and selects the blank course.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ListView2.Items.Clear()
        CheckBox1.Enabled = False
    End Sub
End Class
