' Student lookup form. On load it builds a connection string from the current user's registry,
' opens the shared connection Cn, and fills the department and class combos from master tables,
' plus fixed grade and gender lists. Picking a department loads its courses into ComboBox10, and
' picking a course enables the search button. The search runs a parameterised query on m_gakusei
' joined to its master tables and fills ListView1, which the export button writes to a CSV file.
' Changing the department, course, grade, class or tab clears the list and resets the filters
' after it, and Cn stays open until the form closes.
Imports Microsoft.Win32
Imports System
Imports System.Data.SqlClient
Imports System.IO

Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim reg As RegistryKey
        'レジストリーキーの読込み
        Try
            ' OpenSubKey is read-only and returns Nothing when the key is absent; the GetValue
            ' call after it then throws, and the Catch below reports the error.
            reg = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            DB_Cnnect = reg.GetValue("SQL_CN")
            ' The stored SQL_PASSWORD value goes through DC_password with a fixed second argument,
            ' and the result is substituted into the connection string on the next line.
            DB_Password = DC_password(reg.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            ' The stored connection string holds the literal token "[**********]" where the
            ' password belongs, so the password itself is never kept inside SQL_CN.
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            'レジストリーの閉じ
            reg.Close()
            'データベースオープン
            Cn.ConnectionString = DB_Cnnect
            ' Cn is opened once here and reused by every handler, so the search and course queries
            ' assume this succeeded.
            Cn.Open()

            '学科コンボ設定
            Dim Cmd = Cn.CreateCommand
            Dim Rd As SqlDataReader

            Cmd.CommandText = "SELECT * FROM m_gakka"
            Rd = Cmd.ExecuteReader

            Cmd.Dispose()

            Do While Rd.Read() = True
                ' Each ComboItem pairs a display name with a code; handlers read the code back
                ' through ItemCode for query parameters, while Text is only tested for emptiness.
                ComboBox1.Items.Add(New ComboItem(Rd("g_name").ToString(), Rd("gakkaid").ToString()))
            Loop
            ' With no item selected, Text is empty, which the search and export handlers treat as
            ' "no filter".
            ComboBox1.SelectedIndex = -1
            Rd.Close()
            '
            'クラスコンボ設定
            Cmd.CommandText = "SELECT * FROM m_class"
            Rd = Cmd.ExecuteReader

            Cmd.Dispose()

            Do While Rd.Read() = True
                ComboBox3.Items.Add(New ComboItem(Rd("c_name").ToString(), Rd("classid").ToString()))
            Loop
            ComboBox3.SelectedIndex = -1
            Rd.Close()
            '
            '学年コンボ設定
            ComboBox2.Items.Add(New ComboItem("1", "1"))
            ComboBox2.Items.Add(New ComboItem("2", "2"))
            ComboBox2.Items.Add(New ComboItem("3", "3"))
            ComboBox2.Items.Add(New ComboItem("4", "4"))
            ComboBox2.Items.Add(New ComboItem("5", "5"))
            ComboBox2.Items.Add(New ComboItem("6", "6"))
            ComboBox2.SelectedIndex = -1
            '
            '性別コンボ設定
            ComboBox8.Items.Add(New ComboItem("男", "0"))
            ComboBox8.Items.Add(New ComboItem("女", "1"))
            ComboBox8.Items.Add(New ComboItem("他", "2"))
            ComboBox8.SelectedIndex = -1
            '

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            ' On any load failure the export button stays off, but the code after End Try still
            ' runs, so the list columns are built either way.
            Button1.Enabled = False
        End Try
        'カラム設定
        ListView1.Clear()
        ' These 16 columns line up one-to-one with the sub-items added in the search loop and with
        ' the CSV header and fields in Button1_Click; the three must change together.
        ListView1.Columns.Add("入学年度", 50)
        ListView1.Columns.Add("学科", 100)
        ListView1.Columns.Add("コース・専攻", 100)
        ListView1.Columns.Add("学年", 30)
        ListView1.Columns.Add("クラス", 50)
        ListView1.Columns.Add("No", 30)
        ListView1.Columns.Add("学生番号", 100)
        ListView1.Columns.Add("学生氏名", 150)
        ListView1.Columns.Add("カナ氏名", 150)
        ListView1.Columns.Add("生年月日", 150)
        ListView1.Columns.Add("在・卒", 50)
        ListView1.Columns.Add("性別", 30)
        ListView1.Columns.Add("入学年月日", 150)
        ListView1.Columns.Add("卒業年月日", 150)
        ListView1.Columns.Add("高校ID", 100)
        ListView1.Columns.Add("高校名", 100)
    End Sub
    ''' <summary>
    ''' Releases the connection opened in Form1_Load.
    ''' </summary>
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        'データベースクロース
        Cn.Close()
        Cn.Dispose()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        '検索ボタン
        Dim Cmd As SqlCommand
        Dim sql As String
        Dim Rd As SqlDataReader
        Dim gakkaid As String
        Dim courseid As String
        Dim i As Integer
        '学部学科必須、専攻・コース必須
        If ComboBox1.Text = "" Or ComboBox10.SelectedIndex = -1 Then
            Exit Sub
        End If

        '学科
        gakkaid = String.Empty
        gakkaid = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
        '専攻・コース
        courseid = String.Empty
        ' Button3 is enabled only from ComboBox10's change handler, which also runs when a new
        ' department clears the courses, so the check above stops a search without a course.
        courseid = CType(ComboBox10.SelectedItem, ComboItem).ItemCode

        ' Clearing first keeps the item index i in the loop below equal to the row number.
        ListView1.Items.Clear()

        Cmd = Cn.CreateCommand

        sql = "SELECT m_gakusei.nendo,m_gakusei.gakkaid,m_gakusei.gakunen,m_gakusei.classid,m_gakusei.syu_no,m_gakusei.gakuid, " & _
                " m_gakusei.name, m_gakusei.furigana, m_gakusei.seinen, m_gakusei.seibetsu, " & _
                " g_name, co_name, c_name, nyudate, sotsudate,CASE WHEN m_gakusei.sotsuid = 0 THEN " & _
                "'在学' ELSE '卒業' END AS sotsu ,m_gakusei.koukouid,ko_name " & _
                " FROM m_gakusei " & _
                " LEFT JOIN m_gakka " & _
                " ON m_gakusei.gakkaid = m_gakka.gakkaid " & _
                " LEFT JOIN m_course ON m_gakusei.gakkaid = m_course.gakkaid AND m_gakusei.courseid = m_course.courseid" & _
                " LEFT JOIN m_class " & _
                " ON m_gakusei.classid = m_class.classid " & _
                " LEFT JOIN m_koukou ON m_gakusei.koukouid = m_koukou.koukouid " & _
                " WHERE m_gakusei.gakkaid = @gakkaid AND  " & _
                " m_gakusei.courseid = @courseid"
        ' Values go in as parameters rather than being spliced into the SQL text; each optional
        ' filter below appends its own clause and parameter together.
        Cmd.Parameters.AddWithValue("@gakkaid", gakkaid)
        Cmd.Parameters.AddWithValue("@courseid", courseid)

        '性別
        If ComboBox8.Text <> "" Then
            sql += " AND   m_gakusei.seibetsu = @seibetsu "
            Cmd.Parameters.AddWithValue("@seibetsu", ComboBox8.Text)
        End If

        ' Tab 0 lists enrolled students (sotsuid 0) with grade and class filters; any other tab
        ' lists graduates (sotsuid 1) with year and kana filters.
        If TabControl1.SelectedIndex = 0 Then
            sql += " AND   m_gakusei.sotsuid = 0 "
            '在学生
            '学年
            If ComboBox2.Text <> "" Then
                Dim gakunen As String
                gakunen = String.Empty
                gakunen = CType(ComboBox2.SelectedItem, ComboItem).ItemCode
                sql += " AND   m_gakusei.gakunen = @gakunen"
                Cmd.Parameters.AddWithValue("@gakunen", gakunen)
            End If
            'クラス
            If ComboBox3.Text <> "" Then
                Dim classid As String
                classid = String.Empty
                classid = CType(ComboBox3.SelectedItem, ComboItem).ItemCode
                sql += " AND   m_gakusei.classid = @classid "
                Cmd.Parameters.AddWithValue("@classid", classid)
            End If
        Else
            '卒業生
            sql += " AND   m_gakusei.sotsuid = 1 "
            '卒業年度
            If TextBox1.Text <> "" Then
                sql += " AND   m_gakusei.nendo = @nendo"
                Cmd.Parameters.AddWithValue("@nendo", TextBox1.Text)
            End If
            'カナ
            If TextBox2.Text <> "" Then
                ' Prefix match: "@furigana + '%'" makes a search for "ﾔﾏ" match "ﾔﾏﾀﾞ ﾀﾛｳ".
                sql += " And   m_gakusei.furigana Like @furigana + '%' "
                ' Input is turned into half-width katakana before matching, so typing "やま" or "ヤマ"
                ' both search for "ﾔﾏ".
                Cmd.Parameters.AddWithValue("@furigana", StrConv(TextBox2.Text, VbStrConv.Katakana Or VbStrConv.Narrow))
            End If

        End If

        ' The sort is by year, department, grade, class, then number and student ID.
        Cmd.CommandText = sql & _
                " ORDER BY nendo,gakkaid,gakunen,classid,syu_no,gakuid "

        Rd = Cmd.ExecuteReader()

        Cmd.Dispose()

        Do While Rd.Read() = True
            ' i starts at 0 because it is never assigned before this point; it is passed as the
            ' image index and is also the position of the item just added. For example, the third
            ' row read is added at index 2 and then gets its sub-items.
            ListView1.Items.Add(Rd("nendo").ToString, i)
            ListView1.Items(i).SubItems.Add(Rd("g_name").ToString)
            ListView1.Items(i).SubItems.Add(Rd("co_name").ToString)
            ListView1.Items(i).SubItems.Add(Rd("gakunen").ToString)
            ListView1.Items(i).SubItems.Add(Rd("c_name").ToString)
            ListView1.Items(i).SubItems.Add(Rd("syu_no").ToString)
            ListView1.Items(i).SubItems.Add(Rd("gakuid").ToString)
            ListView1.Items(i).SubItems.Add(Rd("name").ToString)
            ListView1.Items(i).SubItems.Add(Rd("furigana").ToString)
            ListView1.Items(i).SubItems.Add(Rd("seinen").ToString)
            ListView1.Items(i).SubItems.Add(Rd("sotsu").ToString)
            ListView1.Items(i).SubItems.Add(Rd("seibetsu").ToString)
            ListView1.Items(i).SubItems.Add(Rd("nyudate").ToString)
            ListView1.Items(i).SubItems.Add(Rd("sotsudate").ToString)
            ListView1.Items(i).SubItems.Add(Rd("koukouid").ToString)
            ListView1.Items(i).SubItems.Add(Rd("ko_name").ToString)
            i = i + 1
        Loop
        Rd.Close()
        ' Export becomes possible only after a search, even when it returned no rows.
        Button1.Enabled = True

    End Sub


    ''' <summary>
    ''' Choosing a department resets every lower filter and disables both buttons until a course is
    ''' chosen.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim gakkaid As String
        Dim cnt As Integer

        ListView1.Items.Clear()
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""

        Button1.Enabled = False
        Button3.Enabled = False

        If ComboBox1.Text = "" Then
            Exit Sub
        End If
        '学科
        gakkaid = String.Empty
        gakkaid = CType(ComboBox1.SelectedItem, ComboItem).ItemCode

        '専攻
        Dim Cmd As SqlCommand
        Dim Rd As SqlDataReader
        cnt = 0
        Cmd = Cn.CreateCommand
        Cmd.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
        Cmd.Parameters.AddWithValue("@gakkaid", gakkaid)
        Rd = Cmd.ExecuteReader
        Cmd.Dispose()
        ' Clearing the course list resets its selection, which runs
        ' ComboBox10_SelectedIndexChanged as well.
        ComboBox10.Items.Clear()
        Do While Rd.Read() = True
            ComboBox10.Items.Add(New ComboItem(Rd("co_name").ToString(), Rd("courseid").ToString()))
            cnt = cnt + 1
        Loop
        Rd.Close()
        ' When the department has no courses, a blank item with code "00" is added and selected.
        ' That selection fires the course handler and enables search, so the query then matches
        ' courseid "00".
        If cnt = 0 Then
            ComboBox10.Items.Add(New ComboItem("", "00"))
            ComboBox10.SelectedIndex = 0
        Else
            ComboBox10.SelectedIndex = -1
        End If
    End Sub
    ''' <summary>
    ''' Exports the listed rows. With the header option checked, an empty list still produces a file
    ''' holding only the header line.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'ファイル出力
        If ListView1.Items.Count = 0 And CheckBox1.Checked = False Then
            Exit Sub
        End If
        ' Builds a suggested name from the selections, e.g. 学生情報_<department>_<course>_2年_全クラス on
        ' the enrolled tab, or 学生情報_<department>_<course>_卒業生 on the other tab.
        Dim fileName As String = "学生情報_" & ComboBox1.Text

        If ComboBox10.Text <> "" Then
            fileName += "_" & ComboBox10.Text
        End If

        If TabControl1.SelectedIndex = 0 Then
            If ComboBox2.Text = "" Then
                fileName += "_全学年"
            Else
                fileName += "_" & ComboBox2.Text & "年"
            End If
            If ComboBox3.Text = "" Then
                fileName += "_全クラス"
            Else
                fileName += "_" & ComboBox3.Text
            End If
        Else

            fileName += "_卒業生"
        End If
        SaveFileDialog1.FileName = fileName
        Dim kekka As DialogResult
        kekka = SaveFileDialog1.ShowDialog()
        ' The name is read back before the result is checked, but it is used only when the user
        ' pressed OK.
        fileName = SaveFileDialog1.FileName
        If kekka = Windows.Forms.DialogResult.OK Then
            'ファイル出力
            Dim sw As StreamWriter = Nothing
            Dim i As Integer
            Try
                ' False overwrites any existing file, and Encoding.Default writes in the system's
                ' ANSI code page rather than UTF-8.
                sw = New StreamWriter(fileName, False, System.Text.Encoding.Default)
                '在学テーブル
                If CheckBox1.Checked = True Then
                    sw.WriteLine("入学年度,学科,コース・専攻,学年,クラス,No,学生番号,学生氏名,カナ氏名,生年月日,在・卒,性別,入学年月日,卒業年月日,高校ID,高校名")
                End If

                ' Every row writes 16 fields, each passed through CsvField, with commas between
                ' them and a line break after the last.
                For i = 0 To (ListView1.Items.Count - 1)
                    sw.Write(CsvField(ListView1.Items(i).SubItems(0).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(1).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(2).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(3).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(4).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(5).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(6).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(7).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(8).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(9).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(10).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(11).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(12).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(13).Text) & ",")
                    sw.Write(CsvField(ListView1.Items(i).SubItems(14).Text) & ",")
                    sw.WriteLine(CsvField(ListView1.Items(i).SubItems(15).Text))
                Next

                MessageBox.Show("ファイルを出力しました。", "ファイル出力")

            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "ファイル出力")

            Finally
                ' The writer is closed whether or not writing failed, so a partial file is
                ' released on error.
                If Not sw Is Nothing Then
                    sw.Close()
                    sw.Dispose()
                End If
            End Try

        End If

    End Sub
    ''' <summary>
    ''' A new grade invalidates the shown rows and the class and gender choices made under it.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox3.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox8.SelectedIndex = -1
    End Sub
    ''' <summary>
    ''' The two tabs use different filters, so switching resets all of them and clears the list.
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
        '数字のみ
        If e.KeyChar < "0" Or "9" < e.KeyChar Then
            If e.KeyChar <> vbBack Then
                e.Handled = True
            End If
        End If
        ' Every keypress also clears the gender filter, as the kana box below does.
        ComboBox8.SelectedIndex = -1
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        ComboBox8.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Any course change, including the reset caused by clearing the list, enables search and
    ''' disables export until a new search runs.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""

        Button1.Enabled = False
        Button3.Enabled = True

    End Sub

End Class
