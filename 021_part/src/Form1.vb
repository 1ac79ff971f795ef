' Fills lookup combo boxes from SQL Server tables and lists students and their scores for one
' chosen subject, department, course, year and class, then writes that list to a CSV file. On load
' it builds the connection string from values under the current user's registry key, opens the
' shared connection Cn and fills ComboBox3, ComboBox1 and ComboBox5 from m_gakka, m_risyuu and
' m_class. Each SelectedIndexChanged handler resets the combos below it, and those resets fire
' their own handlers, so ListView1 is emptied whenever an earlier choice changes. Picking a class
' runs the score query and enables Button1, and Cn stays open until the form closes.
Imports Microsoft.Win32

Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'データベース関連-----------------------------------------------------------------------------------------------

        Try
            'レジストリより接続文字取得
            Dim regKey As RegistryKey
            'レジストリキーを開く
            regKey =
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")

            DB_Cnnect = regKey.GetValue("SQL_CN")
            DB_Password = DC_password(regKey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            regKey.Close()

            'データベース接続
            Cn.ConnectionString = DB_Cnnect
            ' Cn is opened here and left open, because every later handler creates its commands on
            ' it; Form1_Closed is where it is closed.
            Cn.Open()

            Dim Cmd As SqlClient.SqlCommand
            Dim Dr As SqlClient.SqlDataReader

            Cmd = Cn.CreateCommand
            Cmd.CommandText = "SELECT * FROM m_gakka"
            Dr = Cmd.ExecuteReader
            Cmd.Dispose()
            Do While Dr.Read
                ' Each item pairs the shown name with the table's id column as the second
                ' argument, and the handlers later send the selected item's ItemCode to SQL as a
                ' parameter.
                ComboBox3.Items.Add(New ComboItem(Dr("g_name").ToString, Dr("gakkaid").ToString))
            Loop
            ' Starting with no selection forces the user to choose each list explicitly before the
            ' final query can run.
            ComboBox3.SelectedIndex = -1
            Dr.Close()

            Cmd.CommandText = "SELECT * FROM m_risyuu"
            Dr = Cmd.ExecuteReader
            Cmd.Dispose()
            Do While Dr.Read
                ComboBox1.Items.Add(New ComboItem(Dr("r_name").ToString, Dr("risyu_p_id").ToString))
            Loop
            ComboBox1.SelectedIndex = -1
            Dr.Close()

            Cmd.CommandText = "SELECT * FROM m_class"
            Dr = Cmd.ExecuteReader
            Cmd.Dispose()
            Do While Dr.Read
                ComboBox5.Items.Add(New ComboItem(Dr("c_name").ToString, Dr("classid").ToString))
            Loop
            ComboBox5.SelectedIndex = -1
            Dr.Close()

            ' Year choices are fixed at 1 to 6 rather than read from a table, with text and code
            ' the same, so ComboBox4.Text and its ItemCode match, for example both "3".
            ComboBox4.Items.Add(New ComboItem("1", "1"))
            ComboBox4.Items.Add(New ComboItem("2", "2"))
            ComboBox4.Items.Add(New ComboItem("3", "3"))
            ComboBox4.Items.Add(New ComboItem("4", "4"))
            ComboBox4.Items.Add(New ComboItem("5", "5"))
            ComboBox4.Items.Add(New ComboItem("6", "6"))
            ComboBox4.SelectedIndex = -1

        Catch ex As Exception
            ' Any failure above, whether registry, connection or lookup query, lands here, and
            ' Button1 is disabled so nothing can be exported; the ListView columns below are still
            ' built because they sit outside the Try.
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            Button1.Enabled = False

        End Try

        'データベース関連-----------------------------------------------------------------------------------------------

        ListView1.Clear()
        ' These eight columns are in the same order as SubItems 0 to 7 filled in
        ' ComboBox5_SelectedIndexChanged and as the CSV header written by Button1_Click.
        ListView1.Columns.Add("科目", 50)
        ListView1.Columns.Add("科目名", 220)
        ListView1.Columns.Add("No", 30)
        ListView1.Columns.Add("学生番号", 100)
        ListView1.Columns.Add("学生氏名", 150)
        ListView1.Columns.Add("点数", 40)
        ListView1.Columns.Add("必選", 40)
        ListView1.Columns.Add("学年", 40)
    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        'データベース関連-----------------------------------------------------------------------------------------------

        Cn.Close()
        Cn.Dispose()

        'データベース関連-----------------------------------------------------------------------------------------------
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim risyu_p_id As String = String.Empty
        ' A new m_risyuu choice rebuilds the subject list from t_risyuu joined to m_kamoku, so
        ' ComboBox2 only offers subjects linked to that choice.
        risyu_p_id = CType(ComboBox1.SelectedItem, ComboItem).ItemCode

        ComboBox2.Items.Clear()
        ComboBox2.Text = ""
        ListView1.Items.Clear()

        Dim Cmd As SqlClient.SqlCommand
        Dim Dr As SqlClient.SqlDataReader
        Cmd = Cn.CreateCommand
        Cmd.CommandText = "SELECT m_kamoku.k_name,m_kamoku.kamokuid FROM t_risyuu " &
                          "LEFT JOIN m_kamoku ON t_risyuu.kamokuid = m_kamoku.kamokuid  " &
                          "WHERE t_risyuu.risyu_p_id = @risyu_p_id"
        Cmd.Parameters.AddWithValue("@risyu_p_id", risyu_p_id)
        Dr = Cmd.ExecuteReader
        Cmd.Dispose()
        Do While Dr.Read
            ComboBox2.Items.Add(New ComboItem(Dr("k_name").ToString, Dr("kamokuid").ToString))
        Loop
        ComboBox2.SelectedIndex = -1
        ' Resetting every later combo restarts the selection chain; each reset that changes an
        ' index fires that combo's handler, which also clears ListView1.
        ComboBox3.SelectedIndex = -1
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ComboBox10.SelectedIndex = -1
        Dr.Close()

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        ComboBox3.SelectedIndex = -1
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ComboBox10.SelectedIndex = -1
        ListView1.Items.Clear()
    End Sub

    ''' <summary>
    ''' Picking a department clears year and class and reloads the course list for that department
    ''' from m_course.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ListView1.Items.Clear()

        ' Resets to -1 from other handlers re-enter here with empty text, and this branch skips
        ' the course query in that case.
        If ComboBox3.Text = "" Then
        Else

            Dim gakkaid As String = String.Empty
            gakkaid = CType(ComboBox3.SelectedItem, ComboItem).ItemCode

            'コース取得
            Dim Cmd As SqlClient.SqlCommand
            Dim Dr As SqlClient.SqlDataReader
            Dim course_count As Integer = 0
            Cmd = Cn.CreateCommand
            Cmd.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
            Cmd.Parameters.AddWithValue("@gakkaid", gakkaid)
            Dr = Cmd.ExecuteReader()
            Cmd.Dispose()
            ComboBox10.Items.Clear()
            Do While Dr.Read()
                ComboBox10.Items.Add(New ComboItem(Dr("co_name").ToString, Dr("courseid").ToString))
                course_count += 1

            Loop

            Dr.Close()

            ' With no course rows, a single blank item with code "00" is added and selected, so
            ' ComboBox10.SelectedIndex becomes 0 and the check in ComboBox5_SelectedIndexChanged
            ' passes; for example, a department with zero m_course rows then queries with courseid
            ' "00".
            If course_count = 0 Then
                ComboBox10.Items.Add(New ComboItem("", "00"))
                ComboBox10.SelectedIndex = 0
            Else
                ComboBox10.SelectedIndex = -1
            End If

        End If
    End Sub

    ''' <summary>
    ''' Changing the year or course keeps earlier choices but clears the class, so the list is only
    ''' rebuilt once a class is picked again.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        ComboBox5.SelectedIndex = -1
        ListView1.Items.Clear()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Button1 stays disabled unless this handler reaches the end, so export is only possible
        ' after a full successful load.
        Button1.Enabled = False

        ' Every combo must have a choice; ComboBox10 is tested by index rather than text because
        ' its blank placeholder item has empty text yet counts as chosen.
        If ComboBox2.Text = "" OrElse ComboBox3.Text = "" OrElse ComboBox10.SelectedIndex = -1 OrElse
            ComboBox4.Text = "" OrElse ComboBox5.Text = "" Then

        Else

            Dim risyu_p_id As String = String.Empty
            risyu_p_id = CType(ComboBox1.SelectedItem, ComboItem).ItemCode


            Dim kamokuid As String = String.Empty
            kamokuid = CType(ComboBox2.SelectedItem, ComboItem).ItemCode


            Dim gakkaid As String = String.Empty
            gakkaid = CType(ComboBox3.SelectedItem, ComboItem).ItemCode

            Dim courseid As String = String.Empty
            courseid = CType(ComboBox10.SelectedItem, ComboItem).ItemCode

            Dim gakunen As String = String.Empty
            gakunen = CType(ComboBox4.SelectedItem, ComboItem).ItemCode

            Dim classid As String = String.Empty
            classid = CType(ComboBox5.SelectedItem, ComboItem).ItemCode

            ' Clearing here makes each new row's position start at 0, which the loop below relies
            ' on when it reads ListView1.Items.Item(i).
            ListView1.Items.Clear()

            '対象学生いるかみる
            Dim CheckCmd As SqlClient.SqlCommand
            Dim CheckDr As SqlClient.SqlDataReader

            CheckCmd = Cn.CreateCommand
            CheckCmd.CommandText = "SELECT * FROM m_gakusei " &
                               "LEFT JOIN t_risyuu ON m_gakusei.risyu_p_id = t_risyuu.risyu_p_id " &
                               " WHERE m_gakusei.risyu_p_id = @risyu_p_id AND   t_risyuu.kamokuid = @kamokuid AND   m_gakusei.gakkaid = @gakkaid" &
                               " AND   m_gakusei.courseid = @courseid AND   m_gakusei.gakunen = @gakunen AND   m_gakusei.classid = @classid" &
                               " AND   m_gakusei.sotsuid = 0 "
            CheckCmd.Parameters.AddWithValue("@risyu_p_id", risyu_p_id)
            CheckCmd.Parameters.AddWithValue("@kamokuid", kamokuid)
            CheckCmd.Parameters.AddWithValue("@gakkaid", gakkaid)
            CheckCmd.Parameters.AddWithValue("@courseid", courseid)
            CheckCmd.Parameters.AddWithValue("@gakunen", gakunen)
            CheckCmd.Parameters.AddWithValue("@classid", classid)

            CheckDr = CheckCmd.ExecuteReader
            ' A first query only checks that at least one matching row exists with sotsuid equal
            ' to 0; with none, the method leaves with the list empty and Button1 disabled.
            If CheckDr.Read() Then
                'あり
                CheckDr.Close()
            Else
                'なし
                CheckCmd.Dispose()
                CheckDr.Close()
                Exit Sub
            End If

            '成績を取得
            Dim Cmd As SqlClient.SqlCommand
            Dim Dr As SqlClient.SqlDataReader

            Cmd = Cn.CreateCommand
            ' Because m_seiseki is LEFT JOINed on both gakuid and kamokuid, a student without a
            ' score row is still listed, and the DBNull tensu becomes an empty string through
            ' ToString.
            Cmd.CommandText = "SELECT m_gakusei.gakuid,m_gakusei.name,m_gakusei.syu_no,t_risyuu.r_kubun,m_seiseki.tensu,t_risyuu.r_gakunen, " &
                              " m_kamoku.k_name,t_risyuu.kamokuid " &
                              " FROM m_gakusei " &
                              " LEFT JOIN t_risyuu " &
                              " ON m_gakusei.risyu_p_id = t_risyuu.risyu_p_id " &
                              " LEFT JOIN m_kamoku " &
                              " ON t_risyuu.kamokuid = m_kamoku.kamokuid " &
                              " LEFT JOIN m_seiseki" &
                              " ON m_gakusei.gakuid = m_seiseki.gakuid AND t_risyuu.kamokuid = m_seiseki.kamokuid " &
                              " WHERE m_gakusei.risyu_p_id = @risyu_p_id AND   m_gakusei.gakkaid = @gakkaid AND   m_gakusei.courseid = @courseid" &
                              " AND   m_gakusei.gakunen = @gakunen AND   m_gakusei.classid = @classid AND   t_risyuu.kamokuid = @kamokuid" &
                              " AND   m_gakusei.sotsuid = 0 " &
                              "ORDER BY syu_no,gakuid "
            Cmd.Parameters.AddWithValue("@risyu_p_id", risyu_p_id)
            Cmd.Parameters.AddWithValue("@gakkaid", gakkaid)
            Cmd.Parameters.AddWithValue("@courseid", courseid)
            Cmd.Parameters.AddWithValue("@gakunen", gakunen)
            Cmd.Parameters.AddWithValue("@classid", classid)
            Cmd.Parameters.AddWithValue("@kamokuid", kamokuid)

            Dr = Cmd.ExecuteReader()
            Cmd.Dispose()

            ' i starts at 0 and rises by one per row, so it always equals the index of the item
            ' just added, and the SubItems calls attach to that row.
            Dim i As Integer
            Do While Dr.Read()
                ListView1.Items.Add(Dr("kamokuid").ToString(), i)
                ListView1.Items.Item(i).SubItems.Add(Dr("k_name").ToString())
                ListView1.Items.Item(i).SubItems.Add(Dr("syu_no").ToString())
                ListView1.Items.Item(i).SubItems.Add(Dr("gakuid").ToString())
                ListView1.Items.Item(i).SubItems.Add(Dr("name").ToString())
                ListView1.Items.Item(i).SubItems.Add(Dr("tensu").ToString())
                ListView1.Items.Item(i).SubItems.Add(Dr("r_kubun").ToString())
                ListView1.Items.Item(i).SubItems.Add(Dr("r_gakunen").ToString())
                i = i + 1

            Loop
            Dr.Close()

            Button1.Enabled = True
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim i As Integer

        If ListView1.Items.Count = 0 Then
            ' 何もしない
            Exit Sub
        Else
            ' When the course text is empty, such as the "00" placeholder, the course part is left
            ' out of the file name; subject A, department B, year 2 and class C give A_B_2年_C.csv,
            ' and a course D gives A_B_D_2年_C.csv.
            If ComboBox10.Text = "" Then
                SaveFileDialog1.FileName = ComboBox2.Text & "_" & ComboBox3.Text & "_" & ComboBox4.Text & "年" & "_" & ComboBox5.Text & ".csv"
            Else
                SaveFileDialog1.FileName = ComboBox2.Text & "_" & ComboBox3.Text & "_" & ComboBox10.Text & "_" & ComboBox4.Text & "年" & "_" & ComboBox5.Text & ".csv"
            End If

            '保存ダイアログを表示
            Dim ret As DialogResult = SaveFileDialog1.ShowDialog()
            ' The name is read back after the dialog, so any change the user made in the dialog is
            ' used.
            Dim filename As String = SaveFileDialog1.FileName
            If ret = DialogResult.OK Then
                Dim sw As IO.StreamWriter = Nothing

                Try
                    ' False makes the writer overwrite an existing file instead of appending, and
                    ' the text is written in the system's default encoding.
                    sw = New IO.StreamWriter(filename, False, System.Text.Encoding.Default)

                    sw.WriteLine("科目,科目名,No,学生番号,学生氏名,点数,必選,学年")

                    ' Each row writes SubItems 0 to 6 each followed by a comma and SubItem 7
                    ' followed by a line end, giving eight fields to match the header.
                    For i = 0 To ListView1.Items.Count - 1
                        sw.Write(CsvField(ListView1.Items(i).SubItems(0).Text) & ",")
                        sw.Write(CsvField(ListView1.Items(i).SubItems(1).Text) & ",")
                        sw.Write(CsvField(ListView1.Items(i).SubItems(2).Text) & ",")
                        sw.Write(CsvField(ListView1.Items(i).SubItems(3).Text) & ",")
                        sw.Write(CsvField(ListView1.Items(i).SubItems(4).Text) & ",")
                        sw.Write(CsvField(ListView1.Items(i).SubItems(5).Text) & ",")
                        sw.Write(CsvField(ListView1.Items(i).SubItems(6).Text) & ",")
                        sw.WriteLine(CsvField(ListView1.Items(i).SubItems(7).Text))
                    Next
                    MessageBox.Show("ファイルを出力しました。", "ファイル出力")

                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "ファイル出力")

                Finally
                    ' Finally closes the writer whether the loop finished or threw, and the check
                    ' skips closing when the constructor itself failed and sw is still Nothing.
                    If sw IsNot Nothing Then
                        sw.Close()
                        sw.Dispose()
                    End If
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Choosing a different course resets year and class so the class choice has to be made again
    ''' before scores are reloaded.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ListView1.Items.Clear()
    End Sub
End Class
