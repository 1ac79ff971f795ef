' Provides a Windows Forms screen for searching, entering and deleting student records in SQL
' Server, along with each student's addresses and enrollment-status history. Load reads the
' connection string from the current user's registry, opens the shared connection Cn and fills the
' lookup combo boxes. The department and course filters then drive ListGakusei, and a pick in its
' list loads one student into the detail fields through ListView1_SelectedIndexChanged. Save and
' delete buttons write m_gakusei, m_add and m_zaiseki rows keyed by the student number in
' TextBox3, so a student must be loaded or typed in first. Readmission and leave histories are
' edited in memory in DB_zai and DB_kyu, stepped through with a cursor, and then written back to
' m_zaiseki as a whole.
Imports System.Data.SqlClient
Imports Microsoft.Win32

Public Class Form1
    ''' <summary>
    ''' One address held as the clipboard for Button7 and Button8. Its members match the m_add
    ''' columns shown in the address fields, so a copy can be pasted under another address kind or
    ''' another student.
    ''' </summary>
    Private Structure DBFild
        Dim atesaki As String
        Dim zip As String
        Dim add1 As String
        Dim add2 As String
        Dim add3 As String
        Dim tel1 As String
        Dim tel2 As String
        Dim mailadd As String
    End Structure
    ''' <summary>
    ''' One status-history entry from m_zaiseki. No carries j_no, kaishi the start date text and
    ''' jiyuu the reason. syuryou, the end date, is filled only for leave entries in DB_kyu. All
    ''' members are strings kept exactly as read or typed.
    ''' </summary>
    Private Structure DBFild_zai
        Dim No As String
        Dim kaishi As String
        Dim syuryou As String
        Dim jiyuu As String
    End Structure
    ''' <summary>
    ''' In-memory copy of the loaded student's enrollment/readmission entries (jyoutai 0), indexed
    ''' from 0. It is rebuilt from the database after each load, save or delete of those entries.
    ''' </summary>
    Dim DB_zai() As DBFild_zai
    ''' <summary>
    ''' In-memory copy of the loaded student's leave entries (jyoutai 1), indexed from 0, rebuilt
    ''' the same way as DB_zai.
    ''' </summary>
    Dim DB_kyu() As DBFild_zai
    ''' <summary>
    ''' Number of entries DB_zai holds. Outside Button10, the array is sized so that the last valid
    ''' index is DBcount_zai - 1.
    ''' </summary>
    Dim DBcount_zai As Integer
    Dim DBcount_kyu As Integer
    ''' <summary>
    ''' One-based cursor. The entry shown in MaskedTextBox5 and TextBox17 is DB_zai(Hcount_zai - 1),
    ''' and 0 means no entry is on screen. After a load it equals DBcount_zai, so the last entry is
    ''' the one displayed.
    ''' </summary>
    Dim Hcount_zai As Integer
    ''' <summary>
    ''' One-based cursor into DB_kyu for the leave fields MaskedTextBox6, MaskedTextBox7 and
    ''' TextBox18, kept the same way as Hcount_zai.
    ''' </summary>
    Dim Hcount_kyu As Integer
    ''' <summary>
    ''' Address copied by Button7. It stays set while the user moves between students, until the
    ''' next copy overwrites it.
    ''' </summary>
    Dim CP As DBFild


    ''' <summary>
    ''' Opens the shared connection and fills every table-driven and fixed combo box. Any exception
    ''' on the way skips the rest of the filling and disables Buttons 1 to 5. The ListView header
    ''' setup after the Try still runs, so the list can show results.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim RegKey As RegistryKey
            ' When the key is missing, OpenSubKey returns Nothing, so the next line throws and
            ' control lands in the Catch below.
            RegKey = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            DB_Cnnect = RegKey.GetValue("SQL_CN")
            ' The stored password value and a fixed key string go to DC_password. The next line
            ' writes the result into the connection string where the stored text carries the fixed
            ' marker.
            DB_Password = DC_password(RegKey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            RegKey.Close()
            Cn.ConnectionString = DB_Cnnect
            ' Cn stays open for the life of the form and is closed in Form1_Closed. Most handlers
            ' below run their commands on it.
            Cn.Open()
            '学科コンボボックスにデータベース内容を集積する
            Dim Cm As SqlCommand = Cn.CreateCommand
            Dim DR As SqlDataReader
            ' Each department row fills both the search filter ComboBox1 and the edit box
            ' ComboBox5, showing g_name and carrying gakkaid. Later code reads that id back
            ' through the selected item's ItemCode.
            Cm.CommandText = "SELECT * FROM m_gakka"
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            'DataReaderオブジェクトのインスタンス化
            While DR.Read() = True
                'ユーザー定義のコレクションクラスを注入
                ComboBox1.Items.Add(New ComboItem(DR("g_name").ToString, DR("gakkaid").ToString))
                ComboBox5.Items.Add(New ComboItem(DR("g_name").ToString, DR("gakkaid").ToString))
            End While
            DR.Close()
            ComboBox1.SelectedIndex = -1
            'クラスコンボボックスにデータベース内容を集積する
            Cm.CommandText = "SELECT * FROM m_class"
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            'DataReaderオブジェクトのインスタンス化
            While DR.Read() = True
                'ユーザー定義のコレクションクラスを注入
                ComboBox3.Items.Add(New ComboItem(DR("c_name").ToString, DR("classid").ToString))
                ComboBox7.Items.Add(New ComboItem(DR("c_name").ToString, DR("classid").ToString))
            End While
            ComboBox3.SelectedIndex = -1
            DR.Close()
            '学年コンボボックスにデータ集積
            ComboBox2.Items.Add(New ComboItem("1", "1"))
            ComboBox2.Items.Add(New ComboItem("2", "2"))
            ComboBox2.Items.Add(New ComboItem("3", "3"))
            ComboBox2.Items.Add(New ComboItem("4", "4"))
            ComboBox2.Items.Add(New ComboItem("5", "5"))
            ComboBox2.Items.Add(New ComboItem("6", "6"))
            ComboBox2.SelectedIndex = -1
            ComboBox6.Items.Add(New ComboItem("1", "1"))
            ComboBox6.Items.Add(New ComboItem("2", "2"))
            ComboBox6.Items.Add(New ComboItem("3", "3"))
            ComboBox6.Items.Add(New ComboItem("4", "4"))
            ComboBox6.Items.Add(New ComboItem("5", "5"))
            ComboBox6.Items.Add(New ComboItem("6", "6"))
            ComboBox6.SelectedIndex = -1
            '住所コンボボックスにデータ集積
            ComboBox4.Items.Add(New ComboItem("学生住所", "0"))
            ComboBox4.Items.Add(New ComboItem("保護者住所", "1"))
            ComboBox4.Items.Add(New ComboItem("両親住所", "2"))
            ComboBox4.Items.Add(New ComboItem("会計住所", "3"))
            ComboBox4.SelectedIndex = -1
            '性別コンボボックスにデータ集積
            ComboBox8.Items.Add(New ComboItem("男", "0"))
            ComboBox8.Items.Add(New ComboItem("女", "1"))
            ComboBox8.Items.Add(New ComboItem("他", "2"))
            ComboBox8.SelectedIndex = -1
            '在籍区分にデータ集積
            ComboBox9.Items.Add(New ComboItem("在籍・復学", "0"))
            ComboBox9.Items.Add(New ComboItem("休学", "1"))
            ComboBox9.Items.Add(New ComboItem("退学", "2"))
            ComboBox9.Items.Add(New ComboItem("除籍", "3"))
            ComboBox9.SelectedIndex = -1
        Catch ex As Exception
            ' On failure the user is told why, and every save, delete and search button that
            ' depends on the connection is disabled.
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
        End Try
        'ListView1にヘッダー設定
        ListView1.Clear()
        ListView1.Columns.Add("No", 30)
        ListView1.Columns.Add("学生番号", 150)
        ListView1.Columns.Add("学生氏名", 150)
    End Sub
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' Closes the shared connection opened in Form1_Load.
        Cn.Close()
        Cn.Dispose()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Search button: empties the detail fields first so no earlier student stays on screen
        ' beside the new list.
        Clgakusei()
        ListGakusei()
    End Sub
    ''' <summary>
    ''' A new department filter invalidates the list, the class, grade and graduate filters, and the
    ''' course choice. Save, search and clear stay disabled until ComboBox10_SelectedIndexChanged
    ''' re-enables them after a course is chosen.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox3.SelectedIndex = -1
        ComboBox2.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""
        Button1.Enabled = False
        Button3.Enabled = False
        Button6.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = False
        'フィールドクリア
        Clgakusei()
        'コンボボックスアイテムの値を取得
        Dim gakka As String = String.Empty
        gakka = DirectCast(ComboBox1.SelectedItem, ComboItem).ItemCode
        'コースコンボボックスに集積
        Dim cc As Integer = 0
        Dim Cm As SqlCommand = Cn.CreateCommand
        Dim DR As SqlDataReader
        ' Loads the courses of the chosen department into ComboBox10, counting them in cc.
        Cm.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
        Cm.Parameters.AddWithValue("@gakkaid", gakka)
        DR = Cm.ExecuteReader()
        Cm.Dispose()
        ComboBox10.Items.Clear()
        While DR.Read() = True
            'ユーザー定義のコレクションクラスを注入
            ComboBox10.Items.Add(New ComboItem(DR("co_name").ToString, DR("courseid").ToString))
            cc += 1
        End While
        DR.Close()
        ' A department without courses gets one blank item with code "00", selected at once. That
        ' raises ComboBox10_SelectedIndexChanged, which enables the buttons, and ListGakusei then
        ' filters on courseid "00".
        If cc = 0 Then
            ComboBox10.Items.Add(New ComboItem("", "00"))
            ComboBox10.SelectedIndex = 0
        Else
            ' With real courses, nothing is selected, so the user must pick one before searching.
            ComboBox10.SelectedIndex = -1
        End If
    End Sub
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        ' A cleared selection empties the detail fields. Otherwise the chosen row's student is
        ' read into every detail, address and status field.
        If ListView1.SelectedItems.Count = 0 Then
            'フィールドクリア
            Clgakusei()
        Else
            Button2.Enabled = True
            Dim st As String = ""
            'SELECT文
            st = ListView1.SelectedItems(0).SubItems(1).Text
            Dim Cm As SqlCommand = Cn.CreateCommand
            Dim DR As SqlDataReader
            ' LEFT JOINs keep the student row even when its department, course, class or school is
            ' missing; the missing name columns come back as DBNull, which ToString turns into an
            ' empty string. The course is matched on department and course id together, so a
            ' course id is read within its department.
            Cm.CommandText = "SELECT * FROM m_gakusei " & _
              " LEFT JOIN m_gakka " & _
              " ON m_gakusei.gakkaid = m_gakka.gakkaid " & _
              " LEFT JOIN m_course ON m_gakusei.gakkaid = m_course.gakkaid AND m_gakusei.courseid = m_course.courseid " & _
              " LEFT JOIN m_class " & _
              " ON m_gakusei.classid = m_class.classid " & _
              " LEFT JOIN m_koukou ON m_gakusei.koukouid= m_koukou.koukouid " & _
              " WHERE m_gakusei.gakuid = @gakuid"
            ' This @gakuid parameter stays on Cm and is reused by the four m_zaiseki queries
            ' below, which only change CommandText.
            Cm.Parameters.AddWithValue("@gakuid", st)
            DR = Cm.ExecuteReader()
            If DR.Read = True Then
                TextBox3.Text = DR("gakuid").ToString
                TextBox4.Text = DR("syu_no").ToString
                TextBox5.Text = DR("nendo").ToString
                TextBox6.Text = DR("name").ToString
                TextBox7.Text = DR("furigana").ToString
                MaskedTextBox1.Text = DR("seinen").ToString
                MaskedTextBox3.Text = DR("nyudate").ToString
                MaskedTextBox4.Text = DR("sotsudate").ToString
                ' ComboBox5 is set by name before ComboBox11. A matching name raises
                ' ComboBox5_SelectedIndexChanged, which reloads ComboBox11 with this department's
                ' courses, so the course name two lines down can match an item.
                ComboBox5.Text = DR("g_name").ToString
                ComboBox11.Text = DR("co_name").ToString
                ComboBox6.Text = DR("gakunen").ToString
                ComboBox7.Text = DR("c_name").ToString
                ComboBox8.Text = DR("seibetsu").ToString
                ' Setting the school code raises TextBox15_TextChanged, which may look the name
                ' up. The next line then sets the name from the joined row anyway.
                TextBox15.Text = DR("koukouid").ToString
                TextBox16.Text = DR("ko_name").ToString
                ' A nonzero sotsuid marks the student as graduated, which also decides which
                ' ListGakusei tab finds them.
                If DR("sotsuid") = 0 Then
                    CheckBox1.Checked = False
                Else
                    CheckBox1.Checked = True
                End If
                ' jyoutai 0, 1 and 2 map to the same combo index, and any other value falls to
                ' index 3. Each assignment also switches TabControl2 through
                ' ComboBox9_SelectedIndexChanged.
                If DR("jyoutai") = 0 Then
                    ComboBox9.SelectedIndex = 0
                ElseIf DR("jyoutai") = 1 Then
                    ComboBox9.SelectedIndex = 1
                ElseIf DR("jyoutai") = 2 Then
                    ComboBox9.SelectedIndex = 2
                Else
                    ComboBox9.SelectedIndex = 3
                End If

                ' The address part is reset because the address kind must be chosen again for the
                ' newly loaded student.
                ComboBox4.SelectedIndex = -1
                TextBox8.Text = ""
                TextBox9.Text = ""
                TextBox10.Text = ""
                TextBox11.Text = ""
                TextBox12.Text = ""
                TextBox13.Text = ""
                TextBox14.Text = ""
                MaskedTextBox2.Text = ""
                Button4.Enabled = False
                Button5.Enabled = False
                ' Buttons 13 to 20 save and delete the status histories, which now have a student
                ' to act on.
                Button13.Enabled = True
                Button14.Enabled = True
                Button15.Enabled = True
                Button16.Enabled = True
                Button17.Enabled = True
                Button18.Enabled = True
                Button19.Enabled = True
                Button20.Enabled = True
            End If
            DR.Close()
            Button2.Enabled = True
            '*******************************************
            'DBから在籍復学の読み込み
            '*******************************************
            Cm.CommandText = "SELECT * FROM m_zaiseki WHERE gakuid = @gakuid AND jyoutai = 0 "
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            Dim intProDR As Integer
            While DR.Read() = True
                ' The array grows by one slot per row. For example, three rows leave indexes 0 to
                ' 2, with DBcount_zai and Hcount_zai both 3.
                ReDim Preserve DB_zai(intProDR)
                DB_zai(intProDR).No = DR("j_no").ToString
                DB_zai(intProDR).kaishi = DR("kaishi").ToString
                DB_zai(intProDR).jiyuu = DR("jiyuu").ToString
                MaskedTextBox5.Text = DR("kaishi").ToString
                TextBox17.Text = DR("jiyuu").ToString
                intProDR += 1
            End While
            DBcount_zai = intProDR
            Hcount_zai = intProDR
            DR.Close()
            '*******************************************
            'DBから在籍休学の読み込み
            '*******************************************
            Cm.CommandText = "SELECT * FROM m_zaiseki WHERE gakuid = @gakuid AND jyoutai = 1 "
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            ' intProDR was left at the enrollment row count, so it restarts at 0 for DB_kyu.
            intProDR = 0
            While DR.Read() = True
                ReDim Preserve DB_kyu(intProDR)
                DB_kyu(intProDR).No = DR("j_no").ToString
                DB_kyu(intProDR).kaishi = DR("kaishi").ToString
                DB_kyu(intProDR).syuryou = DR("syuryou").ToString
                DB_kyu(intProDR).jiyuu = DR("jiyuu").ToString
                MaskedTextBox6.Text = DR("kaishi").ToString
                MaskedTextBox7.Text = DR("syuryou").ToString
                TextBox18.Text = DR("jiyuu").ToString
                intProDR += 1
            End While
            DBcount_kyu = intProDR
            Hcount_kyu = intProDR
            DR.Close()
            '*******************************************
            'DBから在籍退学の読み込み
            '*******************************************
            Cm.CommandText = "SELECT * FROM m_zaiseki WHERE gakuid = @gakuid AND jyoutai = 2 "
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            While DR.Read() = True
                MaskedTextBox8.Text = DR("kaishi").ToString
                TextBox19.Text = DR("jiyuu").ToString
            End While
            DR.Close()
            '*******************************************
            'DBから在籍除籍の読み込み
            '*******************************************
            Cm.CommandText = "SELECT * FROM m_zaiseki WHERE gakuid = @gakuid AND jyoutai = 3 "
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            While DR.Read() = True
                MaskedTextBox9.Text = DR("kaishi").ToString
                TextBox20.Text = DR("jiyuu").ToString
            End While
            DR.Close()
        End If
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        'フィールドクリア
        Clgakusei()
    End Sub
    ''' <summary>
    ''' Saves the student in the detail fields: it validates, looks the student number up, then
    ''' updates the existing row or inserts a new one, and finally refreshes the list.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        '*******************************************
        'データの入力チェック
        If TextBox3.Text = "" Then
            MessageBox.Show("学生番号を入力してください。", "学生管理")
            Exit Sub
        ElseIf TextBox4.Text = "" Then
            MessageBox.Show("出席番号を入力してください。", "学生管理")
            Exit Sub
        ElseIf TextBox5.Text = "" Then
            MessageBox.Show("入学年度を入力してください。", "学生管理")
            Exit Sub
        ElseIf TextBox6.Text = "" Then
            MessageBox.Show("氏名を入力してください。", "学生管理")
            Exit Sub
        ElseIf TextBox7.Text = "" Then
            MessageBox.Show("フリガナを入力してください。", "学生管理")
            Exit Sub
        ElseIf MaskedTextBox1.Text = "    年  月  日" Then
            MessageBox.Show("生年月日を入力してください。", "学生管理")
            Exit Sub
        ElseIf ComboBox5.Text = "" Then
            MessageBox.Show("学科を選択してください。", "学生管理")
            Exit Sub
        ElseIf ComboBox6.Text = "" Then
            MessageBox.Show("学年を選択してください。", "学生管理")
            Exit Sub
        ElseIf ComboBox7.Text = "" Then
            MessageBox.Show("クラスを選択してください。", "学生管理")
            Exit Sub
        ElseIf ComboBox11.SelectedIndex = -1 Then
            MessageBox.Show("コース・専攻を選択してください。", "学生管理")
            Exit Sub
        ElseIf ComboBox9.SelectedIndex = -1 Then
            MessageBox.Show("在籍区分を選択してください。", "学生管理")
            Exit Sub
        End If
        '各変数にデータ集積
        Dim gakka As String = String.Empty
        ' DirectCast of SelectedItem gives the codes stored in the edit combo boxes; validation
        ' above made sure each has a selection.
        gakka = DirectCast(ComboBox5.SelectedItem, ComboItem).ItemCode
        Dim course As String = String.Empty
        course = DirectCast(ComboBox11.SelectedItem, ComboItem).ItemCode
        Dim gakunen As String = String.Empty
        gakunen = DirectCast(ComboBox6.SelectedItem, ComboItem).ItemCode
        Dim classname As String = String.Empty
        classname = DirectCast(ComboBox7.SelectedItem, ComboItem).ItemCode
        Dim jyoutai As String = String.Empty
        jyoutai = DirectCast(ComboBox9.SelectedItem, ComboItem).ItemCode
        ' Unfilled date masks are saved as empty strings. The birth date cannot be unfilled after
        ' the check above, but the entry and graduation dates may be.
        Dim valseinen As String
        If MaskedTextBox1.Text <> "    年  月  日" Then
            valseinen = MaskedTextBox1.Text
        Else
            valseinen = ""
        End If
        Dim valnyudate As String
        If MaskedTextBox3.Text <> "    年  月  日" Then
            valnyudate = MaskedTextBox3.Text
        Else
            valnyudate = ""
        End If
        Dim valsotsudate As String
        If MaskedTextBox4.Text <> "    年  月  日" Then
            valsotsudate = MaskedTextBox4.Text
        Else
            valsotsudate = ""
        End If
        'データベースにアクセス
        Dim Cm As SqlCommand = Cn.CreateCommand
        ' All parameters are added up front, so the same command serves the existence check and
        ' then the UPDATE or INSERT.
        Cm.CommandText = "Select * FROM m_gakusei WHERE gakuid = @gakuid"   '操作対象データ存在するか？
        'パラメータの設定
        Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
        Cm.Parameters.AddWithValue("@syu_no", TextBox4.Text)
        Cm.Parameters.AddWithValue("@nendo", TextBox5.Text)
        Cm.Parameters.AddWithValue("@name", TextBox6.Text)
        ' Furigana is stored as half-width katakana, for example hiragana やま becomes ﾔﾏ.
        ' ListGakusei converts search text the same way, so its prefix LIKE can match.
        Cm.Parameters.AddWithValue("@furigana", StrConv(TextBox7.Text, VbStrConv.Katakana + VbStrConv.Narrow))
        Cm.Parameters.AddWithValue("@seibetsu", ComboBox8.Text)
        Cm.Parameters.AddWithValue("@seinen", valseinen)
        Cm.Parameters.AddWithValue("@nyudate", valnyudate)
        Cm.Parameters.AddWithValue("@sotsudate", valsotsudate)
        Cm.Parameters.AddWithValue("@gakkaid", gakka)
        Cm.Parameters.AddWithValue("@courseid", course)
        Cm.Parameters.AddWithValue("@gakunen", gakunen)
        Cm.Parameters.AddWithValue("@classid", classname)
        Cm.Parameters.AddWithValue("@koukouid", TextBox15.Text)
        Cm.Parameters.AddWithValue("@jyoutai", jyoutai)
        Dim DR1 As SqlDataReader
        DR1 = Cm.ExecuteReader()
        ' The reader is closed before ExecuteNonQuery in both branches, since the connection
        ' cannot run another command while it is open.
        If DR1.Read = True Then                                                       '存在する時はアップデート
            DR1.Close()
            Dim sot As String
            ' sotsuid is not a parameter. It is appended as a literal 0 or 1 from CheckBox1 after
            ' "jyoutai = @jyoutai," in the SET list.
            If CheckBox1.Checked = False Then
                sot = "sotsuid = 0 "
            Else
                sot = "sotsuid = 1 "
            End If
            'レコードの更新
            Cm.CommandText = "UPDATE  m_gakusei SET " & _
                " syu_no = @syu_no" &
                ", nendo = @nendo" &
                ", name = @name" &
                ", furigana = @furigana" &
                ", seibetsu = @seibetsu" &
                ", seinen = @seinen" &
                ", nyudate = @nyudate" &
                ", sotsudate = @sotsudate" &
                ", gakkaid = @gakkaid" &
                ", courseid = @courseid" &
                ", gakunen = @gakunen" &
                ", classid = @classid" &
                ", koukouid = @koukouid" &
                ", jyoutai = @jyoutai," &
                sot &
                " WHERE gakuid = @gakuid"
            Try
                ' A failed write only shows a message, and the list is still refreshed below.
                Cm.ExecuteNonQuery()  'アップデート実行
            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "データ入力")
            End Try
        Else
            DR1.Close()
            Dim sot1 As String
            ' The literal 0 or 1 stands in the sotsuid position of the VALUES list, between
            ' @sotsudate and @seibetsu, matching the column list.
            If CheckBox1.Checked = False Then
                sot1 = "0 "
            Else
                sot1 = "1 "
            End If
            'レコードの新規作成
            Cm.CommandText = "INSERT INTO m_gakusei (gakuid,nendo,gakkaid,courseid,gakunen,classid,syu_no,name,furigana,seinen,nyudate,sotsudate,sotsuid,seibetsu,koukouid,jyoutai) " & _
                " VALUES ( @gakuid, @nendo" &
                ", @gakkaid " &
                ", @courseid, @gakunen, " &
                "@classid, " &
                "@syu_no, @name, " &
                "@furigana, " &
                "@seinen, @nyudate, @sotsudate," & sot1 & ",@seibetsu,@koukouid," &
                "@jyoutai)"
            Try
                Cm.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "データ入力")
            End Try
        End If
        Cm.Dispose()
        DR1.Close()
        ' Re-runs the current search so a new or changed student appears in the list if it matches
        ' the filters.
        ListGakusei()
    End Sub

    ''' <summary>
    ''' Fills ListView1 with the students matching the filters. Department and course are required;
    ''' the current-students tab adds grade and class filters, and the other tab adds entry year and
    ''' furigana filters.
    ''' </summary>
    Private Sub ListGakusei()
        ListView1.Items.Clear()
        ' Without a department and a course, the list stays empty and the buttons keep their
        ' state.
        If ComboBox1.Text = "" Then
            Exit Sub
        End If
        If ComboBox1.SelectedIndex = -1 Then
            Exit Sub
        End If
        If ComboBox10.SelectedIndex = -1 Then
            Exit Sub
        End If
        'ListView1にデータ集積
        'コンボボックスアイテムの値を取得
        Dim gakka As String = String.Empty
        gakka = DirectCast(ComboBox1.SelectedItem, ComboItem).ItemCode
        'コンボボックスアイテムの値を取得
        Dim course As String = String.Empty
        course = DirectCast(ComboBox10.SelectedItem, ComboItem).ItemCode
        'データベースにアクセス
        Dim Cm As SqlCommand = Cn.CreateCommand
        Dim SQLs As String = "SELECT * FROM m_gakusei " &
            " WHERE m_gakusei.gakkaid = @gakkaid" &
            " AND   m_gakusei.courseid = @courseid"
        Cm.Parameters.AddWithValue("@gakkaid", gakka)
        Cm.Parameters.AddWithValue("@courseid", course)

        ' Tab 0 lists students not yet graduated (sotsuid 0), optionally by grade and class.
        If TabControl1.SelectedIndex = 0 Then
            SQLs += " AND   m_gakusei.sotsuid = 0 "
            ' A non-empty box is assumed to have a selected item, whose code becomes the filter
            ' value.
            If ComboBox2.Text <> "" Then
                'コンボボックスアイテムの値を取得
                Dim gakunen As String = String.Empty
                gakunen = DirectCast(ComboBox2.SelectedItem, ComboItem).ItemCode
                SQLs += " AND   m_gakusei.gakunen = @gakunen"
                Cm.Parameters.AddWithValue("@gakunen", gakunen)
            End If
            If ComboBox3.Text <> "" Then
                'コンボボックスアイテムの値を取得
                Dim classname As String = String.Empty
                classname = DirectCast(ComboBox3.SelectedItem, ComboItem).ItemCode
                SQLs += " AND   m_gakusei.classid = @classid "
                Cm.Parameters.AddWithValue("@classid", classname)
            End If
        Else
            ' The other tab lists graduates (sotsuid 1), optionally by entry year and furigana
            ' prefix.
            SQLs += " AND   m_gakusei.sotsuid = 1 "
            If TextBox1.Text <> "" Then
                SQLs += " AND   m_gakusei.nendo = @nendo"
                Cm.Parameters.AddWithValue("@nendo", TextBox1.Text)
            End If
            If TextBox2.Text <> "" Then
                ' The search text is normalised like saved furigana and matched as a prefix.
                ' Typing やま finds names whose stored furigana starts with ﾔﾏ.
                SQLs += " AND   m_gakusei.furigana LIKE @furigana + '%' "
                Cm.Parameters.AddWithValue("@furigana", StrConv(TextBox2.Text, VbStrConv.Katakana + VbStrConv.Narrow))
            End If
        End If
        ' ORDER BY is appended after every optional filter, so the WHERE clause stays whole.
        Cm.CommandText = SQLs & " ORDER BY nendo,gakunen,classid,syu_no,gakuid "
        Dim DR As SqlDataReader
        DR = Cm.ExecuteReader()
        Cm.Dispose()
        Dim intProDR As Integer
        While DR.Read() = True
            ' The second argument of Items.Add is an image index. intProDR also counts rows, so
            ' Items.Item(intProDR) is the row just added.
            ListView1.Items.Add(DR.Item("syu_no").ToString, intProDR)
            ListView1.Items.Item(intProDR).SubItems.Add(DR.Item("gakuid").ToString)
            ListView1.Items.Item(intProDR).SubItems.Add(DR.Item("name").ToString)
            intProDR = intProDR + 1
        End While
        DR.Close()
        ' Save becomes available, while delete waits until a row is selected and a student loaded.
        Button1.Enabled = True
        Button2.Enabled = False
    End Sub

    ''' <summary>
    ''' Empties every detail, address and status field and disables the address and status buttons.
    ''' DB_zai, DB_kyu and their counters are left as they are.
    ''' </summary>
    Private Sub Clgakusei()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        MaskedTextBox1.Text = ""
        MaskedTextBox3.Text = ""
        MaskedTextBox4.Text = ""
        ' Resetting ComboBox5 and ComboBox9 to -1 also raises their SelectedIndexChanged handlers.
        ' ComboBox5's handler skips its lookup when the text is blank.
        ComboBox5.SelectedIndex = -1
        ComboBox6.SelectedIndex = -1
        ComboBox7.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        ComboBox11.SelectedIndex = -1
        ComboBox9.SelectedIndex = -1
        CheckBox1.Checked = False
        ComboBox4.SelectedIndex = -1
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        MaskedTextBox2.Text = ""
        ' Address save/delete and status buttons stay off until a student and an address kind are
        ' loaded again.
        Button4.Enabled = False
        Button5.Enabled = False
        MaskedTextBox5.Text = ""
        MaskedTextBox6.Text = ""
        MaskedTextBox7.Text = ""
        MaskedTextBox8.Text = ""
        MaskedTextBox9.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox20.Text = ""
        Button13.Enabled = False
        Button14.Enabled = False
        Button15.Enabled = False
        Button16.Enabled = False
        Button17.Enabled = False
        Button18.Enabled = False
        Button19.Enabled = False
        Button20.Enabled = False
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Of the three buttons only Yes deletes; No and Cancel both leave the data untouched.
        Dim dResult As DialogResult = MessageBox.Show(
            "学生を削除します。よろしいですか？", "学生管理",
            MessageBoxButtons.YesNoCancel,
            MessageBoxIcon.Question)
        '何が選択されたか調べる 
        If dResult = System.Windows.Forms.DialogResult.Yes Then
            '「はい」が選択された時の処理
            Dim Cm As SqlCommand = Cn.CreateCommand
            ' The student number comes from TextBox3, so the loaded or typed student is the one
            ' removed.
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            'レコード削除
            Cm.CommandText = "DELETE FROM m_gakusei WHERE gakuid = @gakuid"
            Cm.ExecuteNonQuery()
            Cm.CommandText = "DELETE FROM m_add WHERE gakuid = @gakuid"
            Cm.ExecuteNonQuery()
            Cm.Dispose()
            ' The list is refreshed before the fields are cleared, so the deleted student
            ' disappears from it.
            ListGakusei()
            'フィールドクリア
            Clgakusei()
        End If
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' A blank address kind clears the address fields and leaves the address buttons as they
        ' are.
        If ComboBox4.Text = "" Then
            TextBox8.Text = ""
            TextBox9.Text = ""
            TextBox10.Text = ""
            TextBox11.Text = ""
            TextBox12.Text = ""
            TextBox13.Text = ""
            TextBox14.Text = ""
            MaskedTextBox2.Text = ""
            Exit Sub
        End If
        'コンボボックスアイテムの値を取得
        Dim add As String = String.Empty
        ' The kind code becomes add_id; together with the student number it picks at most one
        ' m_add row.
        add = DirectCast(ComboBox4.SelectedItem, ComboItem).ItemCode
        'データベースにアクセス
        Dim Cm As SqlCommand = Cn.CreateCommand
        'SQL文の設定
        Cm.CommandText = "SELECT * FROM m_add " _
            & " WHERE gakuid = @gakuid" _
            & " AND   add_id = @add_id"
        Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
        Cm.Parameters.AddWithValue("@add_id", add)
        'DataReaderオブジェクトの生成
        Dim DR As SqlDataReader
        DR = Cm.ExecuteReader()
        ' With no stored row, the fields are emptied so a new address can be typed. Either way
        ' save, delete, copy and paste are enabled.
        If DR.Read = True Then
            TextBox8.Text = DR("atesaki").ToString
            TextBox9.Text = DR("add1").ToString
            TextBox10.Text = DR("add2").ToString
            TextBox11.Text = DR("add3").ToString
            TextBox12.Text = DR("tel1").ToString
            TextBox13.Text = DR("tel2").ToString
            TextBox14.Text = DR("mailadd").ToString
            MaskedTextBox2.Text = DR("zip").ToString
        Else
            TextBox8.Text = ""
            TextBox9.Text = ""
            TextBox10.Text = ""
            TextBox11.Text = ""
            TextBox12.Text = ""
            TextBox13.Text = ""
            TextBox14.Text = ""
            MaskedTextBox2.Text = ""
        End If
        DR.Close()
        Button4.Enabled = True
        Button5.Enabled = True
        Button7.Enabled = True
        Button8.Enabled = True
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' An address is saved only when a student number and an address kind are both present.
        If TextBox3.Text = "" Then
            Exit Sub
        End If
        If ComboBox4.SelectedIndex = -1 Then
            Exit Sub
        End If
        'コンボボックスアイテムの値を取得
        Dim addr_id As String = String.Empty
        addr_id = DirectCast(ComboBox4.SelectedItem, ComboItem).ItemCode
        'データベースにアクセス
        Dim Cm As SqlCommand = Cn.CreateCommand
        ' Existence check on the student and kind. All parameters are added now, so the same
        ' command can then run the UPDATE or INSERT.
        Cm.CommandText = "Select * FROM m_add " _
            & " WHERE gakuid = @gakuid" _
            & " AND   add_id = @add_id"                                                      '操作対象データ存在するか？
        Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
        Cm.Parameters.AddWithValue("@add_id", addr_id)
        Cm.Parameters.AddWithValue("@atesaki", TextBox8.Text)
        ' The zip code is saved as the mask's Text, literal characters included.
        Cm.Parameters.AddWithValue("@zip", MaskedTextBox2.Text)
        Cm.Parameters.AddWithValue("@add1", TextBox9.Text)
        Cm.Parameters.AddWithValue("@add2", TextBox10.Text)
        Cm.Parameters.AddWithValue("@add3", TextBox11.Text)
        Cm.Parameters.AddWithValue("@tel1", TextBox12.Text)
        Cm.Parameters.AddWithValue("@tel2", TextBox13.Text)
        Cm.Parameters.AddWithValue("@mailadd", TextBox14.Text)
        Dim DR As SqlDataReader
        DR = Cm.ExecuteReader()
        ' An existing row is updated in place; otherwise the next branch inserts a new one.
        If DR.Read = True Then                                                                 '存在する時はアップデート
            DR.Close()
            'レコードの更新
            Cm.CommandText = "UPDATE  m_add SET " & _
                " atesaki = @atesaki" &
                ", zip =     @zip" &
                ", add1 =    @add1" &
                ", add2 =    @add2" &
                ", add3 =    @add3" &
                ", tel1 =    @tel1" &
                ", tel2 =    @tel2" &
                ", mailadd = @mailadd" &
                " WHERE gakuid = @gakuid" &
                " AND   add_id = @add_id"
            Try
                Cm.ExecuteNonQuery()  'アップデート実行
            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "データ入力")
            End Try
        Else
            ' With no row for this student and kind, a new m_add row is created from the same
            ' parameters.
            DR.Close()
            'レコードの新規作成
            Cm.CommandText = "INSERT INTO m_add (gakuid,add_id,atesaki,zip,add1,add2,add3,tel1,tel2,mailadd) " & _
                " VALUES ( @gakuid, @add_id, " &
                "@atesaki, " &
                "@zip, " &
                "@add1, " &
                "@add2, " &
                "@add3, " &
                "@tel1, " &
                "@tel2, " &
                "@mailadd)"
            Try
                Cm.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "データ入力")
            End Try
        End If
        Cm.Dispose()
        DR.Close()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' The prompt names the chosen address kind by its shown text.
        Dim dResult As DialogResult = MessageBox.Show(ComboBox4.Text & "を削除します。よろしいですか？",
                                                      "学生管理",
                                                      MessageBoxButtons.YesNoCancel,
                                                      MessageBoxIcon.Question)
        '何が選択されたか調べる 
        If dResult = System.Windows.Forms.DialogResult.Yes Then
            '「はい」が選択された時の処理
            'コンボボックスアイテムの値を取得
            Dim add As String = String.Empty
            ' Deletes only the row for the current student and the chosen address kind.
            add = DirectCast(ComboBox4.SelectedItem, ComboItem).ItemCode
            'データベースにアクセス
            Dim Cm As SqlCommand = Cn.CreateCommand
            'SQL文の設定
            Cm.CommandText = "DELETE FROM m_add " _
                & " WHERE gakuid = @gakuid" _
                & " AND   add_id = @add_id"
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Cm.Parameters.AddWithValue("@add_id", add)
            'レコード削除
            Cm.ExecuteNonQuery()
            'フィールドクリア
            TextBox8.Text = ""
            ' Fields and buttons are reset as if no kind were chosen. Setting ComboBox4 to -1 also
            ' raises its handler, which clears the fields again because the text is blank.
            TextBox9.Text = ""
            TextBox10.Text = ""
            TextBox11.Text = ""
            TextBox12.Text = ""
            TextBox13.Text = ""
            TextBox14.Text = ""
            MaskedTextBox2.Text = ""
            ComboBox4.SelectedIndex = -1
            Button4.Enabled = False
            Button5.Enabled = False
            Button7.Enabled = False
            Button8.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Switching between the current and graduate tabs empties the list and every filter, since
    ''' each tab builds a different query.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox3.SelectedIndex = -1
        ComboBox2.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    ''' <summary>
    ''' When the date field is filled but fails the mask's type validation, the message reports a
    ''' nonexistent date, the text is cleared and focus is returned. An unfilled field is let
    ''' through.
    ''' </summary>
    Private Sub MaskedTextBox1_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox1.TypeValidationCompleted
        If MaskedTextBox1.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "学生管理")
                MaskedTextBox1.Text = ""
                MaskedTextBox1.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same check for the entry date field.
    ''' </summary>
    Private Sub MaskedTextBox3_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox3.TypeValidationCompleted
        If MaskedTextBox3.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "学生管理")
                MaskedTextBox3.Text = ""
                MaskedTextBox3.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same check for the graduation date field.
    ''' </summary>
    Private Sub MaskedTextBox4_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox4.TypeValidationCompleted
        If MaskedTextBox4.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "学生管理")
                MaskedTextBox4.Text = ""
                MaskedTextBox4.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new grade filter empties the list so it never shows results from the old filter.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        ListView1.Items.Clear()
    End Sub

    ''' <summary>
    ''' A new class filter empties the list for the same reason.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ListView1.Items.Clear()
    End Sub

    ''' <summary>
    ''' Setting Handled drops the key. Any character outside "0" to "9" other than backspace is
    ''' dropped; "a" is rejected and "7" goes through.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        '後退および数字の入力だけ有効にする
        If e.KeyChar < "0"c Or e.KeyChar > "9"c Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only rule for the attendance number field.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        '後退および数字の入力だけ有効にする
        If e.KeyChar < "0"c Or e.KeyChar > "9"c Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same digit-only rule for the entry year field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        '後退および数字の入力だけ有効にする
        If e.KeyChar < "0"c Or e.KeyChar > "9"c Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the address fields into CP so Button8 can paste them later, including into another
    ''' student's address.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        CP.atesaki = TextBox8.Text
        CP.zip = MaskedTextBox2.Text
        CP.add1 = TextBox9.Text
        CP.add2 = TextBox10.Text
        CP.add3 = TextBox11.Text
        CP.tel1 = TextBox12.Text
        CP.tel2 = TextBox13.Text
        CP.mailadd = TextBox14.Text
    End Sub

    ''' <summary>
    ''' Pastes the address in CP back into the fields; nothing is written to the database until
    ''' Button4.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click

        TextBox8.Text = CP.atesaki
        MaskedTextBox2.Text = CP.zip
        TextBox9.Text = CP.add1
        TextBox10.Text = CP.add2
        TextBox11.Text = CP.add3
        TextBox12.Text = CP.tel1
        TextBox13.Text = CP.tel2
        TextBox14.Text = CP.mailadd
    End Sub
    ''' <summary>
    ''' A chosen course completes the search filters. It resets the other filters, empties the list
    ''' and detail fields, and enables save, search and clear.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox3.SelectedIndex = -1
        ComboBox2.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""
        Button1.Enabled = True
        Button3.Enabled = True
        Button6.Enabled = True
        Button4.Enabled = False
        Button5.Enabled = False
        Clgakusei()
    End Sub

    ''' <summary>
    ''' Loads the courses of the department chosen in the edit box into ComboBox11. A blank
    ''' department text skips the lookup.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text <> "" Then
            'コンボボックスアイテムの値を取得
            Dim gakka As String = String.Empty
            ' A local Cn is opened for this query. The handler can run while the shared connection
            ' still has a reader open, as when ListView1_SelectedIndexChanged fills ComboBox5.
            gakka = DirectCast(ComboBox5.SelectedItem, ComboItem).ItemCode
            'データベース接続オブジェクト
            Dim Cn As New SqlConnection
            'データベースへ接続
            Cn.ConnectionString = DB_Cnnect
            Cn.Open()
            'コースコンボボックスに集積
            Dim cc As Integer = 0
            Dim Cm As SqlCommand = Cn.CreateCommand
            Dim DR As SqlDataReader
            Cm.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
            Cm.Parameters.AddWithValue("@gakkaid", gakka)
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            ComboBox11.Items.Clear()

            While DR.Read() = True
                'ユーザー定義のコレクションクラスを注入
                ComboBox11.Items.Add(New ComboItem(DR("co_name").ToString, DR("courseid").ToString))
                cc += 1
            End While
            DR.Close()
            ' As with ComboBox10, a department without courses gets a selected blank item with
            ' code "00", so Button1's course check passes.
            If cc = 0 Then
                ComboBox11.Items.Add(New ComboItem("", "00"))
                ComboBox11.SelectedIndex = 0
            Else
                ComboBox11.SelectedIndex = -1
            End If
            Cn.Close()
            Cn.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the school name for the school code. TextBox16 is emptied whenever the code is not
    ''' exactly six characters long.
    ''' </summary>
    Private Sub TextBox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.TextChanged
        If Len(TextBox15.Text) <> 6 Then
            TextBox16.Text = ""
            Exit Sub
        End If
        ' The code is uppercased before the lookup, so lowercase input finds the same school row.
        TextBox15.Text = StrConv(TextBox15.Text, VbStrConv.Uppercase)
        'データベース接続オブジェクト
        Dim Cn As New SqlConnection
        'データベースへ接続
        Cn.ConnectionString = DB_Cnnect
        ' A local connection is used because this handler can fire while the shared connection's
        ' reader is open during a student load.
        Cn.Open()
        Dim Cm As SqlCommand = Cn.CreateCommand
        Dim DR As SqlDataReader
        Cm.CommandText = "SELECT * FROM m_koukou WHERE koukouid = @koukouid"
        Cm.Parameters.AddWithValue("@koukouid", TextBox15.Text)
        DR = Cm.ExecuteReader()
        Cm.Dispose()

        ' Cleared first, so an unknown code leaves the name blank. With several matches, the last
        ' name read is kept.
        TextBox16.Text = ""
        While DR.Read() = True
            TextBox16.Text = DR("ko_name").ToString
        End While
        DR.Close()
        Cn.Close()
        Cn.Dispose()
    End Sub

    ''' <summary>
    ''' Same date validation for the enrollment/readmission date.
    ''' </summary>
    Private Sub MaskedTextBox5_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox5.TypeValidationCompleted
        If MaskedTextBox5.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "学生管理")
                MaskedTextBox5.Text = ""
                MaskedTextBox5.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same date validation for the leave start date.
    ''' </summary>
    Private Sub MaskedTextBox6_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox6.TypeValidationCompleted
        If MaskedTextBox6.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "学生管理")
                MaskedTextBox6.Text = ""
                MaskedTextBox6.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same date validation for the leave end date.
    ''' </summary>
    Private Sub MaskedTextBox7_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox7.TypeValidationCompleted
        If MaskedTextBox7.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "学生管理")
                MaskedTextBox7.Text = ""
                MaskedTextBox7.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same date validation for the withdrawal date.
    ''' </summary>
    Private Sub MaskedTextBox8_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox8.TypeValidationCompleted
        If MaskedTextBox8.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "学生管理")
                MaskedTextBox8.Text = ""
                MaskedTextBox8.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same date validation for the expulsion date.
    ''' </summary>
    Private Sub MaskedTextBox9_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox9.TypeValidationCompleted
        If MaskedTextBox9.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "学生管理")
                MaskedTextBox9.Text = ""
                MaskedTextBox9.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes every expulsion row (jyoutai 3) of the student in TextBox3 and empties its fields.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        Dim dResult As DialogResult = MessageBox.Show(
            "除籍情報を削除します。よろしいですか？", "学生管理",
            MessageBoxButtons.YesNoCancel,
            MessageBoxIcon.Question)
        '何が選択されたか調べる 
        If dResult = System.Windows.Forms.DialogResult.Yes Then
            '「はい」が選択された時の処理
            Dim Cm As SqlCommand = Cn.CreateCommand
            'レコード削除
            Cm.CommandText = "DELETE FROM m_zaiseki WHERE gakuid = @gakuid AND jyoutai = 3 "
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Cm.ExecuteNonQuery()
            Cm.Dispose()

            MaskedTextBox9.Text = ""
            TextBox20.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Deletes every withdrawal row (jyoutai 2) of the student and empties its fields.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        Dim dResult As DialogResult = MessageBox.Show(
           "退学情報を削除します。よろしいですか？", "学生管理",
           MessageBoxButtons.YesNoCancel,
           MessageBoxIcon.Question)
        '何が選択されたか調べる 
        If dResult = System.Windows.Forms.DialogResult.Yes Then
            '「はい」が選択された時の処理
            Dim Cm As SqlCommand = Cn.CreateCommand
            'レコード削除
            Cm.CommandText = "DELETE FROM m_zaiseki WHERE gakuid = @gakuid AND jyoutai = 2 "
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Cm.ExecuteNonQuery()
            Cm.Dispose()

            MaskedTextBox8.Text = ""
            TextBox19.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves the expulsion entry. The reason and date are both required.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        If TextBox20.Text = "" Then
            MessageBox.Show("事由を入力してください。", "学生管理")
            Exit Sub
        End If
        If MaskedTextBox9.Text = "    年  月  日" Then
            MessageBox.Show("除籍日を入力してください。", "学生管理")
            Exit Sub
        End If
        'データベースにアクセス
        Dim Cm As SqlCommand = Cn.CreateCommand
        Try
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Cm.Parameters.AddWithValue("@kaishi", MaskedTextBox9.Text)
            Cm.Parameters.AddWithValue("@jiyuu", TextBox20.Text)
            'レコード削除
            Cm.CommandText = "DELETE FROM m_zaiseki " _
                        & " WHERE gakuid = @gakuid" _
                        & " AND jyoutai = 3 "
            ' Deleting before inserting leaves a single expulsion row with j_no 0, so saving again
            ' replaces it instead of adding one.
            Cm.ExecuteNonQuery()
            'レコードの新規作成
            Cm.CommandText = "INSERT INTO m_zaiseki (gakuid,jyoutai,j_no,kaishi,jiyuu)" & _
                               " VALUES ( @gakuid,3,0,@kaishi,@jiyuu)"
            Cm.ExecuteNonQuery()
            MessageBox.Show("除籍情報を登録しました。", "学生管理")
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため登録できません。" & vbCrLf & ex.Message, "登録")
        End Try
        Cm.Dispose()
    End Sub

    ''' <summary>
    ''' Saves the withdrawal entry with the same delete-then-insert rule: one row, j_no 0.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        If TextBox19.Text = "" Then
            MessageBox.Show("事由を入力してください。", "学生管理")
            Exit Sub
        End If
        If MaskedTextBox8.Text = "    年  月  日" Then
            MessageBox.Show("退学日を入力してください。", "学生管理")
            Exit Sub
        End If
        'データベースにアクセス
        Dim Cm As SqlCommand = Cn.CreateCommand
        Try
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Cm.Parameters.AddWithValue("@kaishi", MaskedTextBox8.Text)
            Cm.Parameters.AddWithValue("@jiyuu", TextBox19.Text)
            'レコード削除
            Cm.CommandText = "DELETE FROM m_zaiseki " _
                        & " WHERE gakuid = @gakuid" _
                        & " AND jyoutai = 2 "
            Cm.ExecuteNonQuery()
            'レコードの新規作成
            Cm.CommandText = "INSERT INTO m_zaiseki (gakuid,jyoutai,j_no,kaishi,jiyuu)" & _
                               " VALUES ( @gakuid,2,0,@kaishi,@jiyuu)"
            Cm.ExecuteNonQuery()
            MessageBox.Show("退学情報を登録しました。", "学生管理")
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため登録できません。" & vbCrLf & ex.Message, "登録")
        End Try
        Cm.Dispose()
    End Sub

    ''' <summary>
    ''' Leave "next" step: stores the fields into the entry under the cursor, then shows the
    ''' following entry, or appends a blank one when the cursor is on the last. Nothing is written
    ''' to the database here. The reason and both dates are required.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        If TextBox18.Text = "" Then
            Exit Sub
        End If
        If MaskedTextBox7.Text = "    年  月  日" Then
            Exit Sub
        End If
        If MaskedTextBox6.Text = "    年  月  日" Then
            Exit Sub
        End If
        ' Grows the array to DBcount_kyu + 1 slots, so both the slot under the cursor and a
        ' trailing new slot exist.
        ReDim Preserve DB_kyu(DBcount_kyu)
        If Hcount_kyu = 0 Then
            DB_kyu(0).No = 0
            DB_kyu(0).kaishi = MaskedTextBox6.Text
            DB_kyu(0).syuryou = MaskedTextBox7.Text
            DB_kyu(0).jiyuu = TextBox18.Text
            ' The first entry now stands in slot 0, so the cursor is on it, as after a load of one entry.
            DBcount_kyu = 1
            Hcount_kyu = 1
        ElseIf Hcount_kyu = 1 Then
            ' Cursor on the first entry: slot 0 is overwritten and keeps number 0.
            DB_kyu(0).No = 0
            DB_kyu(0).kaishi = MaskedTextBox6.Text
            DB_kyu(0).syuryou = MaskedTextBox7.Text
            DB_kyu(0).jiyuu = TextBox18.Text
        Else
            ' The entry is numbered one after the previous slot. No is a string, and adding 1
            ' converts it numerically: a previous No of "1" gives 2.
            DB_kyu(Hcount_kyu - 1).No = DB_kyu(Hcount_kyu - 2).No + 1
            DB_kyu(Hcount_kyu - 1).kaishi = MaskedTextBox6.Text
            DB_kyu(Hcount_kyu - 1).syuryou = MaskedTextBox7.Text
            DB_kyu(Hcount_kyu - 1).jiyuu = TextBox18.Text
        End If
        ' On the last entry, a blank entry is appended and shown. Example: two loaded entries give
        ' DBcount 2 and Hcount 2; after this step both are 3, slot 2 is blank and the fields are
        ' empty.
        If Hcount_kyu = DBcount_kyu Then
            DBcount_kyu += 1
            Hcount_kyu += 1
            ReDim Preserve DB_kyu(DBcount_kyu - 1)
            MaskedTextBox6.Text = ""
            MaskedTextBox7.Text = ""
            TextBox18.Text = ""
        Else
            ' Not on the last entry: DB_kyu(Hcount_kyu) is the next entry in zero-based terms, so
            ' it is shown and the cursor then moves onto it.
            MaskedTextBox6.Text = DB_kyu(Hcount_kyu).kaishi
            MaskedTextBox7.Text = DB_kyu(Hcount_kyu).syuryou
            TextBox18.Text = DB_kyu(Hcount_kyu).jiyuu
            Hcount_kyu += 1
        End If
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        '----------------------------------------
        '比較テーブルから見ている時はリターン
        If Hcount_kyu = 0 Then
            Exit Sub
            '----------------------------------------
        End If
        '----------------------------------------
        '比較テーブルカウントが０だったらリターン
        If DBcount_kyu = 0 Then
            Exit Sub
        End If
        '比較テーブルカウントが１の時
        If Hcount_kyu = 1 Then
            ' Renumbering follows the same rule as Button11: slot 0 gets 0, and later slots get
            ' the previous number plus one.
            DB_kyu(Hcount_kyu - 1).No = 0
        Else
            DB_kyu(Hcount_kyu - 1).No = DB_kyu(Hcount_kyu - 2).No + 1
        End If
        ' Whatever is in the fields is stored into the current slot before moving back.
        DB_kyu(Hcount_kyu - 1).kaishi = MaskedTextBox6.Text
        DB_kyu(Hcount_kyu - 1).syuryou = MaskedTextBox7.Text
        DB_kyu(Hcount_kyu - 1).jiyuu = TextBox18.Text
        ' On the first entry there is nothing before it, so the fields just redisplay slot 0.
        If Hcount_kyu = 1 Then
            MaskedTextBox6.Text = DB_kyu(Hcount_kyu - 1).kaishi
            MaskedTextBox7.Text = DB_kyu(Hcount_kyu - 1).syuryou
            TextBox18.Text = DB_kyu(Hcount_kyu - 1).jiyuu
        Else
            ' Leaving a fully blank entry drops the last slot by shrinking the count and the array
            ' by one, so a blank entry appended by Button11 disappears on stepping back.
            If MaskedTextBox6.Text = "    年  月  日" And MaskedTextBox7.Text = "    年  月  日" And TextBox18.Text = "" Then
                DBcount_kyu -= 1
                ReDim Preserve DB_kyu(DBcount_kyu - 1)
            End If
            ' The cursor moves back one, and the earlier entry is shown; at position 1 that is
            ' slot 0.
            Hcount_kyu -= 1
            If Hcount_kyu = 1 Then
                MaskedTextBox6.Text = DB_kyu(0).kaishi
                MaskedTextBox7.Text = DB_kyu(0).syuryou
                TextBox18.Text = DB_kyu(0).jiyuu
            Else
                MaskedTextBox6.Text = DB_kyu(Hcount_kyu - 1).kaishi
                MaskedTextBox7.Text = DB_kyu(Hcount_kyu - 1).syuryou
                TextBox18.Text = DB_kyu(Hcount_kyu - 1).jiyuu
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the leave entry under the cursor. It blanks that slot, rewrites all leave rows of
    ''' the student from DB_kyu, then reloads them.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim dResult As DialogResult = MessageBox.Show(
           "休学情報を削除します。よろしいですか？", "学生管理",
           MessageBoxButtons.YesNoCancel,
           MessageBoxIcon.Question)
        '何が選択されたか調べる 
        If dResult = System.Windows.Forms.DialogResult.Yes Then
            '「はい」が選択された時の処理
            Dim ii As Integer
            ' With no entries held, only the fields are emptied.
            If DBcount_kyu = 0 Then
                MaskedTextBox6.Text = ""
                MaskedTextBox7.Text = ""
                TextBox18.Text = ""
                Exit Sub
            End If
            ' When no entry is on screen, the array is cut to one blank slot, so the rewrite below
            ' stores no leave rows at all.
            If Hcount_kyu = 0 Then
                ReDim Preserve DB_kyu(0)
                DB_kyu(0).kaishi = ""
                DB_kyu(0).syuryou = ""
                DB_kyu(0).jiyuu = ""
                DBcount_kyu = 1
            Else
                ' Blanking the current slot keeps it out of the reinsert loop, which requires all
                ' three values.
                DB_kyu(Hcount_kyu - 1).kaishi = ""
                DB_kyu(Hcount_kyu - 1).syuryou = ""
                DB_kyu(Hcount_kyu - 1).jiyuu = ""
            End If
            'データベースにアクセス
            Dim Cm As SqlCommand = Cn.CreateCommand
            'レコード削除
            Cm.CommandText = "DELETE FROM m_zaiseki" _
                            & " WHERE gakuid = @gakuid" _
                            & " AND jyoutai = 1 "
            ' All stored leave rows are removed first, so the loop below determines the full set.
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Cm.ExecuteNonQuery()
            Cm.Dispose()
            ' Complete entries are reinserted with their own No, so numbering gaps remain. For
            ' example, numbers 0, 1, 2 with slot 1 deleted store j_no 0 and 2.
            For ii = 0 To DBcount_kyu - 1
                If DB_kyu(ii).kaishi <> "" And DB_kyu(ii).syuryou <> "" And DB_kyu(ii).jiyuu <> "" Then
                    'レコードの新規作成
                    Cm.CommandText = "INSERT INTO m_zaiseki " & _
                       "(gakuid,jyoutai,j_no,kaishi,syuryou,jiyuu)" & _
                       " VALUES ( @gakuid,1,@j_no ,@kaishi,@syuryou,@jiyuu)"
                    ' Parameters are cleared and re-added for each insert because their values
                    ' change per entry.
                    Cm.Parameters.Clear()
                    Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
                    Cm.Parameters.AddWithValue("@j_no", DB_kyu(ii).No)
                    Cm.Parameters.AddWithValue("@kaishi", DB_kyu(ii).kaishi)
                    Cm.Parameters.AddWithValue("@syuryou", DB_kyu(ii).syuryou)
                    Cm.Parameters.AddWithValue("@jiyuu", DB_kyu(ii).jiyuu)
                    Cm.ExecuteNonQuery()
                End If
            Next
            '*******************************************
            'DBから在籍の読み込み
            '*******************************************
            Cm.CommandText = "SELECT * FROM m_zaiseki WHERE gakuid = @gakuid AND jyoutai = 1 "
            ' The reload puts the array, counts and cursor back in line with the database, as
            ' after a student load.
            Cm.Parameters.Clear()
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Dim DR As SqlDataReader
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            Dim intProDR As Integer
            ' The fields are emptied before reading, so no leftover values show when the student
            ' has no leave rows.
            MaskedTextBox6.Text = ""
            MaskedTextBox7.Text = ""
            TextBox18.Text = ""
            While DR.Read() = True
                ReDim Preserve DB_kyu(intProDR)
                DB_kyu(intProDR).No = DR("j_no").ToString
                DB_kyu(intProDR).kaishi = DR("kaishi").ToString
                DB_kyu(intProDR).syuryou = DR("syuryou").ToString
                DB_kyu(intProDR).jiyuu = DR("jiyuu").ToString
                MaskedTextBox6.Text = DR("kaishi").ToString
                MaskedTextBox7.Text = DR("syuryou").ToString
                TextBox18.Text = DR("jiyuu").ToString
                intProDR += 1
            End While
            DBcount_kyu = intProDR
            Hcount_kyu = intProDR
            DR.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves the leave history. It stores the fields into the slot under the cursor, rewrites all
    ''' leave rows of the student from DB_kyu, and reloads them.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim ii As Integer
        ' With no entries held, the fields become the first entry, numbered 0.
        If DBcount_kyu = 0 Then
            ReDim Preserve DB_kyu(0)
            DB_kyu(0).No = 0
            DB_kyu(0).kaishi = MaskedTextBox6.Text
            DB_kyu(0).syuryou = MaskedTextBox7.Text
            DB_kyu(0).jiyuu = TextBox18.Text
            DBcount_kyu = 1
            Hcount_kyu = 1
        ElseIf Hcount_kyu = 1 Then
            DB_kyu(0).No = 0
            DB_kyu(0).kaishi = MaskedTextBox6.Text
            DB_kyu(0).syuryou = MaskedTextBox7.Text
            DB_kyu(0).jiyuu = TextBox18.Text
            ' The cursor advance here is replaced by the reload below, which sets the cursor to
            ' the row count.
            Hcount_kyu += 1
        Else
            DB_kyu(Hcount_kyu - 1).No = DB_kyu(Hcount_kyu - 2).No + 1
            DB_kyu(Hcount_kyu - 1).kaishi = MaskedTextBox6.Text
            DB_kyu(Hcount_kyu - 1).syuryou = MaskedTextBox7.Text
            DB_kyu(Hcount_kyu - 1).jiyuu = TextBox18.Text
        End If
        'データベースにアクセス
        Dim Cm As SqlCommand = Cn.CreateCommand
        Try
            'レコード削除
            Cm.CommandText = "DELETE FROM m_zaiseki " _
                             & " WHERE gakuid = @gakuid" _
                             & " AND jyoutai = 1 "
            ' The same @gakuid parameter first removes all leave rows; the loop then clears and
            ' rebuilds its parameters for each insert.
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Cm.ExecuteNonQuery()
            ' Only entries with a start date, end date and reason are inserted, each under its own
            ' No as j_no.
            For ii = 0 To DBcount_kyu - 1
                If DB_kyu(ii).kaishi <> "" And DB_kyu(ii).syuryou <> "" And DB_kyu(ii).jiyuu <> "" Then
                    'レコードの新規作成
                    Cm.CommandText = "INSERT INTO m_zaiseki " & _
                       "(gakuid,jyoutai,j_no,kaishi,syuryou,jiyuu)" & _
                       " VALUES ( @gakuid,1,@j_no ,@kaishi,@syuryou,@jiyuu)"
                    Cm.Parameters.Clear()
                    Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
                    Cm.Parameters.AddWithValue("@j_no", DB_kyu(ii).No)
                    Cm.Parameters.AddWithValue("@kaishi", DB_kyu(ii).kaishi)
                    Cm.Parameters.AddWithValue("@syuryou", DB_kyu(ii).syuryou)
                    Cm.Parameters.AddWithValue("@jiyuu", DB_kyu(ii).jiyuu)
                    Cm.ExecuteNonQuery()
                End If
            Next
            '*******************************************
            'DBから在籍の読み込み
            '*******************************************
            Cm.CommandText = "SELECT * FROM m_zaiseki WHERE gakuid = @gakuid AND jyoutai = 1 "
            Cm.Parameters.Clear()
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Dim DR As SqlDataReader
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            Dim intProDR As Integer
            ' The reload leaves the last stored entry in the fields and sets both counters to the
            ' number of rows.
            While DR.Read() = True
                ReDim Preserve DB_kyu(intProDR)
                DB_kyu(intProDR).No = DR("j_no").ToString
                DB_kyu(intProDR).kaishi = DR("kaishi").ToString
                DB_kyu(intProDR).syuryou = DR("syuryou").ToString
                DB_kyu(intProDR).jiyuu = DR("jiyuu").ToString
                MaskedTextBox6.Text = DR("kaishi").ToString
                MaskedTextBox7.Text = DR("syuryou").ToString
                TextBox18.Text = DR("jiyuu").ToString
                intProDR += 1
            End While
            DBcount_kyu = intProDR
            Hcount_kyu = intProDR
            DR.Close()
            ' The success message appears only when every delete, insert and reload statement ran
            ' without an exception.
            MessageBox.Show("休学情報を登録しました。", "学生管理")
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため登録できません。" & vbCrLf & ex.Message, "登録")
        End Try
    End Sub

    ''' <summary>
    ''' Readmission "next" step: the same stepping as Button11, applied to DB_zai without an end
    ''' date. The reason and date are required.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If TextBox17.Text = "" Then
            Exit Sub
        End If
        If MaskedTextBox5.Text = "    年  月  日" Then
            Exit Sub
        End If
        ' Grows DB_zai by one slot so the current slot and a possible trailing slot both exist.
        ReDim Preserve DB_zai(DBcount_zai)
        If Hcount_zai = 0 Then
            DB_zai(0).No = 0
            DB_zai(0).kaishi = MaskedTextBox5.Text
            DB_zai(0).jiyuu = TextBox17.Text
            ' The first entry now stands in slot 0, so the cursor is on it, as after a load of one entry.
            DBcount_zai = 1
            Hcount_zai = 1
        ElseIf Hcount_zai = 1 Then
            DB_zai(0).No = 0
            DB_zai(0).kaishi = MaskedTextBox5.Text
            DB_zai(0).jiyuu = TextBox17.Text
        Else
            ' The entry's number is the previous slot's No plus one, converted numerically from
            ' the string.
            DB_zai(Hcount_zai - 1).No = DB_zai(Hcount_zai - 2).No + 1
            DB_zai(Hcount_zai - 1).kaishi = MaskedTextBox5.Text
            DB_zai(Hcount_zai - 1).jiyuu = TextBox17.Text
        End If
        ' On the last entry a blank entry is appended and shown; otherwise the next stored entry
        ' is shown and the cursor moves onto it.
        If Hcount_zai = DBcount_zai Then
            DBcount_zai += 1
            Hcount_zai += 1
            ReDim Preserve DB_zai(DBcount_zai - 1)
            MaskedTextBox5.Text = ""
            TextBox17.Text = ""
        Else
            MaskedTextBox5.Text = DB_zai(Hcount_zai).kaishi
            TextBox17.Text = DB_zai(Hcount_zai).jiyuu
            Hcount_zai += 1
        End If
    End Sub

    ''' <summary>
    ''' Readmission "previous" step: stores the fields into the current slot, drops a trailing blank
    ''' entry, and moves the cursor back one, as Button12 does for leave.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        '----------------------------------------
        '比較テーブルから見ている時はリターン
        If Hcount_zai = 0 Then
            Exit Sub
            '----------------------------------------
        End If
        '----------------------------------------
        '比較テーブルカウントが０だったらリターン
        If DBcount_zai = 0 Then
            Exit Sub
        End If
        '比較テーブルカウントが１の時
        If Hcount_zai = 1 Then
            ' Slot 0 always gets number 0; any later slot gets the previous number plus one.
            DB_zai(Hcount_zai - 1).No = 0
        Else
            DB_zai(Hcount_zai - 1).No = DB_zai(Hcount_zai - 2).No + 1
        End If
        DB_zai(Hcount_zai - 1).kaishi = MaskedTextBox5.Text
        DB_zai(Hcount_zai - 1).jiyuu = TextBox17.Text
        If Hcount_zai = 1 Then
            MaskedTextBox5.Text = DB_zai(Hcount_zai - 1).kaishi
            TextBox17.Text = DB_zai(Hcount_zai - 1).jiyuu
        Else
            ' A fully blank entry being left causes the last slot to be dropped from the count and
            ' the array.
            If MaskedTextBox5.Text = "    年  月  日" And TextBox17.Text = "" Then
                DBcount_zai -= 1
                ReDim Preserve DB_zai(DBcount_zai - 1)
            End If
            Hcount_zai -= 1
            If Hcount_zai = 1 Then
                MaskedTextBox5.Text = DB_zai(0).kaishi
                TextBox17.Text = DB_zai(0).jiyuu
            Else
                MaskedTextBox5.Text = DB_zai(Hcount_zai - 1).kaishi
                TextBox17.Text = DB_zai(Hcount_zai - 1).jiyuu
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the readmission entry under the cursor. It blanks that slot, rewrites all jyoutai 0
    ''' rows from DB_zai, then reloads them.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim dResult As DialogResult = MessageBox.Show(
           "復学情報を削除します。よろしいですか？", "学生管理",
           MessageBoxButtons.YesNoCancel,
           MessageBoxIcon.Question)
        '何が選択されたか調べる 
        If dResult = System.Windows.Forms.DialogResult.Yes Then
            '「はい」が選択された時の処理
            Dim ii As Integer
            If DBcount_zai = 0 Then
                MaskedTextBox5.Text = ""
                TextBox17.Text = ""
                Exit Sub
            End If
            ' Nothing on screen: the array is cut to one blank slot, so the rewrite removes all
            ' readmission rows.
            If Hcount_zai = 0 Then
                ReDim Preserve DB_zai(0)
                DB_zai(0).kaishi = ""
                DB_zai(0).jiyuu = ""
                DBcount_zai = 1
            Else
                DB_zai(Hcount_zai - 1).kaishi = ""
                DB_zai(Hcount_zai - 1).jiyuu = ""
            End If
            'データベースにアクセス
            Dim Cm As SqlCommand = Cn.CreateCommand
            'レコード削除
            Cm.CommandText = "DELETE FROM m_zaiseki" _
                            & " WHERE gakuid = @gakuid" _
                            & " AND jyoutai = 0 "
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Cm.ExecuteNonQuery()
            Cm.Dispose()
            ' Only entries with both a date and a reason are reinserted, keeping their No as j_no.
            For ii = 0 To DBcount_zai - 1
                If DB_zai(ii).kaishi <> "" And DB_zai(ii).jiyuu <> "" Then
                    'レコードの新規作成
                    Cm.CommandText = "INSERT INTO m_zaiseki " & _
                       "(gakuid,jyoutai,j_no,kaishi,jiyuu)" & _
                       " VALUES ( @gakuid,0,@j_no ,@kaishi,@jiyuu)"
                    Cm.Parameters.Clear()
                    Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
                    Cm.Parameters.AddWithValue("@j_no", DB_zai(ii).No)
                    Cm.Parameters.AddWithValue("@kaishi", DB_zai(ii).kaishi)
                    Cm.Parameters.AddWithValue("@jiyuu", DB_zai(ii).jiyuu)
                    Cm.ExecuteNonQuery()
                End If
            Next
            '*******************************************
            'DBから在籍の読み込み
            '*******************************************
            Cm.CommandText = "SELECT * FROM m_zaiseki WHERE gakuid = @gakuid AND jyoutai = 0 "
            ' Reload after the rewrite; the fields are emptied first, so a student with no
            ' remaining entries shows blanks.
            Cm.Parameters.Clear()
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Dim DR As SqlDataReader
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            Dim intProDR As Integer
            MaskedTextBox5.Text = ""
            TextBox17.Text = ""
            While DR.Read() = True
                ReDim Preserve DB_zai(intProDR)
                DB_zai(intProDR).No = DR("j_no").ToString
                DB_zai(intProDR).kaishi = DR("kaishi").ToString
                DB_zai(intProDR).jiyuu = DR("jiyuu").ToString
                MaskedTextBox5.Text = DR("kaishi").ToString
                TextBox17.Text = DR("jiyuu").ToString
                intProDR += 1
            End While
            DBcount_zai = intProDR
            Hcount_zai = intProDR
            DR.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves the readmission history. It stores the fields into the current slot, deletes all
    ''' jyoutai 0 rows, reinserts complete entries and reloads them.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim ii As Integer
        ' With no entries held, the fields become entry 0, and both counters become 1.
        If DBcount_zai = 0 Then
            ReDim Preserve DB_zai(0)
            DB_zai(0).No = 0
            DB_zai(0).kaishi = MaskedTextBox5.Text
            DB_zai(0).jiyuu = TextBox17.Text
            DBcount_zai = 1
            Hcount_zai = 1
        ElseIf Hcount_zai = 1 Then
            DB_zai(0).No = 0
            DB_zai(0).kaishi = MaskedTextBox5.Text
            DB_zai(0).jiyuu = TextBox17.Text
            ' The cursor advance is overwritten by the reload, which sets the cursor to the row
            ' count.
            Hcount_zai += 1
        Else
            DB_zai(Hcount_zai - 1).No = DB_zai(Hcount_zai - 2).No + 1
            DB_zai(Hcount_zai - 1).kaishi = MaskedTextBox5.Text
            DB_zai(Hcount_zai - 1).jiyuu = TextBox17.Text
        End If

        'データベースにアクセス
        Dim Cm As SqlCommand = Cn.CreateCommand
        Try
            'レコード削除
            Cm.CommandText = "DELETE FROM m_zaiseki " _
                                & " WHERE gakuid = @gakuid" _
                                & " AND jyoutai = 0 "
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Cm.ExecuteNonQuery()
            ' Entries lacking a date or reason are skipped, so blank slots added by Button10 are
            ' never stored.
            For ii = 0 To DBcount_zai - 1
                If DB_zai(ii).kaishi <> "" And DB_zai(ii).jiyuu <> "" Then
                    'レコードの新規作成
                    Cm.CommandText = "INSERT INTO m_zaiseki " & _
                       "(gakuid,jyoutai,j_no,kaishi,jiyuu)" & _
                       " VALUES ( @gakuid,0,@j_no ,@kaishi,@jiyuu)"
                    Cm.Parameters.Clear()
                    Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
                    Cm.Parameters.AddWithValue("@j_no", DB_zai(ii).No)
                    Cm.Parameters.AddWithValue("@kaishi", DB_zai(ii).kaishi)
                    Cm.Parameters.AddWithValue("@jiyuu", DB_zai(ii).jiyuu)
                    Cm.ExecuteNonQuery()
                End If
            Next
            '*******************************************
            'DBから在籍の読み込み
            '*******************************************
            Cm.CommandText = "SELECT * FROM m_zaiseki WHERE gakuid = @gakuid AND jyoutai = 0 "
            Cm.Parameters.Clear()
            Cm.Parameters.AddWithValue("@gakuid", TextBox3.Text)
            Dim DR As SqlDataReader
            DR = Cm.ExecuteReader()
            Cm.Dispose()
            Dim intProDR As Integer
            ' The reload leaves the last stored entry in the fields and sets DBcount_zai and
            ' Hcount_zai to the row count.
            While DR.Read() = True
                ReDim Preserve DB_zai(intProDR)
                DB_zai(intProDR).No = DR("j_no").ToString
                DB_zai(intProDR).kaishi = DR("kaishi").ToString
                DB_zai(intProDR).jiyuu = DR("jiyuu").ToString
                MaskedTextBox5.Text = DR("kaishi").ToString
                TextBox17.Text = DR("jiyuu").ToString
                intProDR += 1
            End While
            DBcount_zai = intProDR
            Hcount_zai = intProDR
            DR.Close()
            MessageBox.Show("復学情報を登録しました。", "学生管理")
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため登録できません。" & vbCrLf & ex.Message, "登録")
        End Try
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' The status combo's item order matches the page order of TabControl2, so choosing a
        ' status opens its history page.
        TabControl2.SelectedIndex = ComboBox9.SelectedIndex
    End Sub

End Class
