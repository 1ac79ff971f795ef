''' <summary>
''' Lets a user choose a department, course, address kind and further filters, query matching
''' students together with one address each, show them in a list view and export the rows as a
''' comma-separated file. Load builds the connection string from values under the current user's
''' registry key, opens Cn and fills the fixed and database-driven combo boxes; picking a department
''' then loads its courses, and picking a course enables the search and export buttons. The search
''' builds a parameterized query whose extra conditions depend on the active tab (enrolled students
''' or graduates), and export walks the list view's sub-items in the same column order. Most
''' selection handlers clear the results and reset the filters below them, so rows from an earlier
''' search are not left on screen under changed filters. Cn is opened on load, reused by the query
''' handlers and closed when the form closes.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            'レジストリ情報をもとにDB接続
            Dim reg As Microsoft.Win32.RegistryKey =
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey(
                "software\jalmetra\学生管理システム")
            ' DB_Cnnect starts as the SQL_CN registry value, a connection string template that is
            ' completed on the next lines.
            DB_Cnnect = reg.GetValue("SQL_CN")
            ' The SQL_PASSWORD registry value and a fixed key are passed to DC_password, and its
            ' result is kept in DB_Password.
            DB_Password = DC_password(reg.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            ' The template must contain this exact bracketed token for the result to be inserted;
            ' if it is absent, Replace returns the string unchanged.
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            reg.Close()
            'データベース接続
            Cn.ConnectionString = DB_Cnnect
            ' Any failure in this Try block (missing key, failed open, failed query) shows the
            ' message and disables Button1. The list view columns are still set up, because that
            ' code sits after the Try.
            Cn.Open()

            Dim cmd As SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader
            '存在する学科をコンボボックスに追加
            cmd = Cn.CreateCommand
            ' Each department row becomes a ComboItem with g_name as display text and gakkaid as
            ' code; the handlers below read the code back through ItemCode.
            cmd.CommandText = "SELECT * FROM m_gakka"
            dr = cmd.ExecuteReader
            cmd.Dispose()
            'レコードを取得できる間ループする
            While (dr.Read())
                ComboBox1.Items.Add(New ComboItem(dr("g_name").ToString, dr("gakkaid").ToString))
            End While
            ' No department starts selected, so Button3_Click exits early until the user picks
            ' one.
            ComboBox1.SelectedIndex = -1
            dr.Close()

            'クラスをコンボボックスに追加
            cmd.CommandText = "SELECT * FROM m_class"
            dr = cmd.ExecuteReader
            cmd.Dispose()
            'レコードを取得できる間ループする
            While (dr.Read())
                ComboBox3.Items.Add(New ComboItem(dr("c_name").ToString, dr("classid").ToString))
            End While
            ComboBox3.SelectedIndex = -1
            dr.Close()

            ' Grades are fixed at 1 to 6, with the text equal to the code. The search uses
            ' ItemCode, and the export file name uses the text.
            ComboBox2.Items.Add(New ComboItem("1", "1"))
            ComboBox2.Items.Add(New ComboItem("2", "2"))
            ComboBox2.Items.Add(New ComboItem("3", "3"))
            ComboBox2.Items.Add(New ComboItem("4", "4"))
            ComboBox2.Items.Add(New ComboItem("5", "5"))
            ComboBox2.Items.Add(New ComboItem("6", "6"))
            ComboBox2.SelectedIndex = -1

            ' The codes 0 to 3 become @addid in the search, which selects which kind of m_add row
            ' is joined to each student.
            ComboBox4.Items.Add(New ComboItem("学生住所", "0"))
            ComboBox4.Items.Add(New ComboItem("保護者住所", "1"))
            ComboBox4.Items.Add(New ComboItem("両親住所", "2"))
            ComboBox4.Items.Add(New ComboItem("会計住所", "3"))
            ComboBox4.SelectedIndex = -1

            ' The search compares seibetsu with ComboBox8.Text, the display text, not this code;
            ' choosing 女 filters on '女', not on '1'.
            ComboBox8.Items.Add(New ComboItem("男", "0"))
            ComboBox8.Items.Add(New ComboItem("女", "1"))
            ComboBox8.Items.Add(New ComboItem("他", "2"))
            ComboBox8.SelectedIndex = -1


        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" + vbCrLf + ex.Message, "学生管理システム")
            Button1.Enabled = False
        End Try


        '********************************** リストビュー設定
        ListView1.Clear()   'クリア
        ' This column order must match the SubItems order filled in Button3_Click and the indexes
        ' 0 to 16 written in Button1_Click. Adding or moving a column means changing all three
        ' places.
        ListView1.Columns.Add("入学年度", 50)
        ListView1.Columns.Add("学科", 100)
        ListView1.Columns.Add("コース・専攻", 100)
        ListView1.Columns.Add("学年", 30)
        ListView1.Columns.Add("クラス", 50)
        ListView1.Columns.Add("No", 30)
        ListView1.Columns.Add("学生番号", 100)
        ListView1.Columns.Add("学生氏名", 100)
        ListView1.Columns.Add("カナ氏名", 100)
        ListView1.Columns.Add("宛先", 100)
        ListView1.Columns.Add("郵便番号", 100)
        ListView1.Columns.Add("住所１", 100)
        ListView1.Columns.Add("住所２", 100)
        ListView1.Columns.Add("住所３", 100)
        ListView1.Columns.Add("電話番号１", 100)
        ListView1.Columns.Add("電話番号２", 100)
        ListView1.Columns.Add("メールアドレス", 100)


    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        'データベース接続クローズ
        Cn.Close()
        Cn.Dispose()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        '検索ボタン


        If ComboBox1.Text = "" Then Exit Sub

        ' Course is checked by index rather than text because the placeholder course added for
        ' departments without courses has empty text. That item must still count as a selection.
        If ComboBox10.SelectedIndex = -1 Then Exit Sub

        If ComboBox4.Text = "" Then Exit Sub


        Dim gakkaid As String = String.Empty
        gakkaid = CType(ComboBox1.SelectedItem, ComboItem).ItemCode


        Dim courseid As String = String.Empty
        courseid = CType(ComboBox10.SelectedItem, ComboItem).ItemCode

        Dim addid As String = String.Empty
        addid = CType(ComboBox4.SelectedItem, ComboItem).ItemCode

        ListView1.Items.Clear()

        Dim cmd As SqlClient.SqlCommand
        Dim SQLStr As String
        Dim dr As SqlClient.SqlDataReader
        Dim ListViewCnt As Integer

        cmd = Cn.CreateCommand
        ' LEFT JOINs keep every student matching the WHERE clause even when the department,
        ' course, class or address row is missing. The missing columns come back as DBNull, which
        ' ToString turns into empty text. The address subquery is filtered to the chosen kind
        ' before the join, so a student without that kind still appears, with blank address
        ' fields.
        SQLStr = "SELECT m_gakusei.nendo,m_gakusei.gakkaid,m_gakusei.courseid,m_gakusei.gakunen,m_gakusei.classid,m_gakusei.syu_no," & _
                                       "m_gakusei.gakuid, " & _
                                       " m_gakusei.name, m_gakusei.furigana, " & _
                                       " g_name,co_name, c_name, atesaki,zip,add1,add2,add3,tel1,tel2,mailadd " & _
                                       " FROM m_gakusei " & _
                                       " LEFT JOIN m_gakka " & _
                                       " ON m_gakusei.gakkaid = m_gakka.gakkaid " & _
                                       " LEFT JOIN m_course" & _
                                       " ON m_gakusei.gakkaid = m_course.gakkaid" & _
                                       " AND m_gakusei.courseid = m_course.courseid " & _
                                       " LEFT JOIN m_class " & _
                                       " ON m_gakusei.classid = m_class.classid " & _
                                       " LEFT JOIN (SELECT * FROM m_add WHERE add_id = @addid ) AS m_add2 " & _
                                       "   ON m_gakusei.gakuid = m_add2.gakuid " & _
                                       " WHERE m_gakusei.gakkaid = @gakkaid AND m_gakusei.courseid = @courseid"
        cmd.Parameters.AddWithValue("@addid", addid)
        cmd.Parameters.AddWithValue("@gakkaid", gakkaid)
        cmd.Parameters.AddWithValue("@courseid", courseid)
        '性別の指定がある場合
        If ComboBox8.Text <> "" Then
            ' Optional conditions are appended with AND after the fixed WHERE clause, and each one
            ' adds its own parameter at the same time.
            SQLStr += " AND   m_gakusei.seibetsu = @seibetsu "
            cmd.Parameters.AddWithValue("@seibetsu", ComboBox8.Text)
        End If
        ' Tab 0 limits the search to sotsuid = 0 and offers grade and class filters. Any other tab
        ' limits it to sotsuid = 1 and offers admission year and kana-name filters.
        If TabControl1.SelectedIndex = 0 Then
            '在学生
            SQLStr = SQLStr & " AND   m_gakusei.sotsuid = 0 "
            '学年の指定がある場合
            If ComboBox2.Text <> "" Then
                Dim gakunen As String = String.Empty
                gakunen = CType(ComboBox2.SelectedItem, ComboItem).ItemCode
                SQLStr = SQLStr & " AND   m_gakusei.gakunen = @gakunen"
                cmd.Parameters.AddWithValue("@gakunen", gakunen)
            End If

            'クラスの指定がある場合
            If ComboBox3.Text <> "" Then
                Dim classid As String = String.Empty
                classid = CType(ComboBox3.SelectedItem, ComboItem).ItemCode
                SQLStr = SQLStr & " AND   m_gakusei.classid = @classid "
                cmd.Parameters.AddWithValue("@classid", classid)
            End If
        Else
            '卒業生
            SQLStr = SQLStr & " AND   m_gakusei.sotsuid = 1 "
            '年度の指定がある場合
            If TextBox1.Text <> "" Then
                SQLStr += " AND   m_gakusei.nendo = @nendo"
                cmd.Parameters.AddWithValue("@nendo", TextBox1.Text)
            End If

            '氏名の指定がある場合
            If TextBox2.Text <> "" Then
                SQLStr += " AND   m_gakusei.furigana LIKE @furigana "
                ' StrConv with vbNarrow Or vbKatakana turns the input into half-width katakana,
                ' and the appended % makes it a prefix match. For example, やま becomes ﾔﾏ%, which
                ' matches furigana values beginning with ﾔﾏ.
                cmd.Parameters.AddWithValue("@furigana", StrConv(TextBox2.Text, vbNarrow Or vbKatakana) & "%")
            End If
        End If

        ' Rows are sorted by admission year, department, course, grade, class, number and student
        ' id, so the list and the export keep that order.
        cmd.CommandText = SQLStr & " ORDER BY nendo,gakkaid,courseid,gakunen,classid,syu_no,gakuid "
        dr = cmd.ExecuteReader
        cmd.Dispose()
        'レコードを取得できる間ループする
        ListViewCnt = 0
        While (dr.Read())
            ' Items(ListViewCnt) below refers to the item just added. This holds only because the
            ' list was cleared before the query, so the counter equals the new item's index.
            ListView1.Items.Add(dr("nendo").ToString, ListViewCnt)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("g_name").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("co_name").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("gakunen").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("c_name").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("syu_no").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("gakuid").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("name").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("furigana").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("atesaki").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("zip").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("add1").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("add2").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("add3").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("tel1").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("tel2").ToString)
            ListView1.Items(ListViewCnt).SubItems.Add(dr("mailadd").ToString)

            ListViewCnt = ListViewCnt + 1
        End While
        dr.Close()

        ' Export is enabled even when no row was found; Button1_Click then writes only the header,
        ' or nothing if the header box is unchecked.
        Button1.Enabled = True

    End Sub

    ''' <summary>
    ''' Changing the department clears the results and lower filters, disables both buttons, and
    ''' reloads the courses for the new department.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        ListView1.Items.Clear()
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""
        Button1.Enabled = False
        ' Both buttons stay disabled until a course selection fires
        ' ComboBox10_SelectedIndexChanged, which re-enables them.
        Button3.Enabled = False

        If ComboBox1.Text = "" Then Exit Sub

        Dim gakkaid As String = String.Empty
        gakkaid = CType(ComboBox1.SelectedItem, ComboItem).ItemCode

        Dim i As Int32
        i = 0
        Dim cmd As SqlClient.SqlCommand
        cmd = Cn.CreateCommand
        cmd.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
        cmd.Parameters.AddWithValue("@gakkaid", gakkaid)
        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader()
        cmd.Dispose()
        ComboBox10.Items.Clear()
        'レコードを取得できる間
        While (dr.Read())
            'コンボボックス10のアイテムに追加
            ComboBox10.Items.Add(New ComboItem(dr("co_name").ToString, dr("courseid").ToString))
            i += 1
        End While
        dr.Close()

        '項目が存在しない場合は空の項目を選択
        If i = 0 Then
            ' A department with no courses gets one blank item with code 00. Selecting it fires
            ' the course handler, which enables the buttons, so the search runs with courseid
            ' '00'.
            ComboBox10.Items.Add(New ComboItem("", "00"))
            ComboBox10.SelectedIndex = 0
        Else
            'データが存在する場合は、選択なしとする
            ComboBox10.SelectedIndex = -1
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'ファイル出力
        If ListView1.Items.Count = 0 And CheckBox1.Checked = False Then Exit Sub

        Dim WriteFileName As String
        Dim myStrWd As System.IO.StreamWriter = Nothing

        ' The suggested file name is built from display texts. For example, address kind 学生住所,
        ' department A, course B, grade 2 and no class gives 学生住所_A_B_2年_全クラス; on a graduate tab
        ' it ends in _卒業生.
        WriteFileName = ComboBox4.Text + "_" + ComboBox1.Text

        If ComboBox10.Text <> "" Then
            WriteFileName = WriteFileName + "_" + ComboBox10.Text
        End If

        If TabControl1.SelectedIndex = 0 Then
            If ComboBox2.Text = "" Then
                WriteFileName = WriteFileName + "_全学年"
            Else
                WriteFileName = WriteFileName + "_" + ComboBox2.Text + "年"
            End If
            If ComboBox3.Text = "" Then
                WriteFileName = WriteFileName + "_全クラス"
            Else
                WriteFileName = WriteFileName + "_" + ComboBox3.Text
            End If
        Else
            WriteFileName = WriteFileName + "_卒業生"
        End If

        SaveFileDialog1.FileName = WriteFileName
        Dim ret As DialogResult = SaveFileDialog1.ShowDialog()

        ' The chosen name is read back before the result is checked; on cancel it is simply not
        ' used.
        WriteFileName = SaveFileDialog1.FileName

        If ret = DialogResult.OK Then

            Try

                ' False overwrites an existing file rather than appending, and Encoding.Default
                ' writes text in the platform's default encoding.
                myStrWd = New System.IO.StreamWriter(
                WriteFileName, False, System.Text.Encoding.Default)

                If CheckBox1.Checked = True Then
                    myStrWd.WriteLine("入学年度,学科,コース・専攻,学年,クラス,No,学生番号,学生氏名,カナ氏名,宛先,郵便番号,住所１,住所２,住所３,電話番号１,電話番号２,メールアドレス")
                End If

                Dim ListViewCnt As Int32

                For ListViewCnt = 0 To ListView1.Items.Count - 1
                    ' Each of the 17 sub-items passes through CsvField and is joined with commas,
                    ' in the same order as the header line and the list view columns.
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(0).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(1).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(2).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(3).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(4).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(5).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(6).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(7).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(8).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(9).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(10).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(11).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(12).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(13).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(14).Text) + ",")
                    myStrWd.Write(CsvField(ListView1.Items(ListViewCnt).SubItems(15).Text) + ",")
                    myStrWd.WriteLine(CsvField(ListView1.Items(ListViewCnt).SubItems(16).Text))
                Next

                MessageBox.Show("ファイルを出力しました。", "ファイル出力")

            Catch ex As Exception

                MessageBox.Show("次のエラーが発生したため出力できません。" + vbCrLf + ex.Message, "ファイル出力")

            Finally

                ' The writer is closed whether writing succeeded or failed. It is still Nothing
                ' when the constructor itself threw, hence the check.
                If myStrWd IsNot Nothing Then
                    myStrWd.Close()
                    myStrWd.Dispose()
                End If

            End Try

        End If


    End Sub

    ''' <summary>
    ''' Changing the address kind resets everything, including the department and course. Both
    ''' buttons are disabled, so the user must pick a department and course again.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged

        ListView1.Items.Clear()
        ComboBox1.SelectedIndex = -1
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        ComboBox10.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""
        Button1.Enabled = False
        Button3.Enabled = False

    End Sub

    ''' <summary>
    ''' A new grade invalidates the class and sex choices and the shown results, but leaves the
    ''' buttons as they are.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged

        ListView1.Items.Clear()
        ComboBox3.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' A new class clears the results and the sex filter.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox8.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Switching between the enrolled and graduate tabs clears every filter that belongs to either
    ''' tab, along with the results.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        ListView1.Items.Clear()
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress

        ' Only digits and Backspace reach the year box; any other key is marked handled, so it is
        ' not inserted.
        If e.KeyChar < "0" Or "9" < e.KeyChar Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        End If
        ' Every key press in the year box, accepted or not, also clears the sex filter.
        ComboBox8.SelectedIndex = -1
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Any key press in the name box clears the sex filter.
        ComboBox8.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Choosing a course resets the lower filters and the results, then enables search and export.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""
        Button1.Enabled = True
        Button3.Enabled = True
    End Sub
End Class
