' Issues and reprints student enrollment certificates and keeps their issue history in the
' database. Load builds the connection string from the registry, opens Cn and fills the signer
' fields TextBox6 to TextBox10 from the m_syoumei row with id 0. Closed writes those fields back
' and closes Cn, so every handler in between creates its commands on that same open Cn. Button1
' looks up the student typed in TextBox1 and lists that student's history, Button2 issues a new
' numbered certificate, Button3 reprints a selected one and Button4 deletes one. PrintPage draws
' the certificate purely from the text boxes, so they must be filled before Print is called.
Imports System.Globalization
Imports System.Data.SqlClient

Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            ' OpenSubKey returns Nothing when the key is absent; the GetValue call below then
            ' throws and control lands in the Catch, which disables the buttons.
            Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")

            DB_Cnnect = regkey.GetValue("SQL_CN")
            DB_Password = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            ' The stored SQL_CN value carries the literal placeholder [**********], which is
            ' replaced by what DC_password returns for the stored SQL_PASSWORD value, so the full
            ' connection string is completed only in memory.
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)

            regkey.Close()

            Cn.ConnectionString = DB_Cnnect
            Cn.Open()

            Dim CMD1 As System.Data.SqlClient.SqlCommand = Cn.CreateCommand()
            ' The signer settings live only in the row with syomeiid 0; if it is missing the loop
            ' never runs, the boxes keep their design-time text, and Form1_Closed later inserts
            ' the row.
            CMD1.CommandText = "SELECT * FROM m_syoumei WHERE syomeiid = 0"

            Dim DR1 As SqlDataReader = CMD1.ExecuteReader()
            CMD1.Dispose()
            While DR1.Read
                TextBox6.Text = DR1("school").ToString
                TextBox7.Text = DR1("yakusyoku").ToString
                TextBox8.Text = DR1("ha_name").ToString
                TextBox9.Text = DR1("mei_name").ToString
                TextBox10.Text = DR1("syomeigp").ToString

            End While
            DR1.Close()

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            ' Without an open Cn the lookup, issue and reprint handlers would fail, so their
            ' buttons are turned off; Button4 is enabled only through a selection in the list,
            ' which Button1 fills.
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False

        End Try

        ' 一覧のコラム作成
        ListView1.Clear()
        ' Column 0 holds the issue number and column 1 the era-formatted date; Button3 and Button4
        ' read SubItems(0) and SubItems(1) by these positions.
        ListView1.Columns.Add("No", 80)
        ListView1.Columns.Add("発行日", 150)

    End Sub
    ''' <summary>
    ''' Saves the signer fields so the next start shows them, updating row 0 when it exists and
    ''' inserting it otherwise. An error before the write is swallowed silently, and Cn is closed
    ''' and disposed in every case.
    ''' </summary>
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Try
            Dim CMD1 As System.Data.SqlClient.SqlCommand = Cn.CreateCommand()
            CMD1.CommandText = "Select * FROM m_syoumei WHERE syomeiid = 0"
            Dim DR1 As SqlDataReader = CMD1.ExecuteReader()
            If DR1.Read Then
                ' The reader must be closed before CMD1 runs again on the same connection, because
                ' SqlClient allows one open reader per connection unless multiple active result
                ' sets are enabled.
                DR1.Close()
                CMD1.CommandText = "UPDATE " &
                                " m_syoumei " &
                                "SET " &
                                " school    = @school, " &
                                " yakusyoku = @yakusyoku, " &
                                " ha_name   = @ha_name, " &
                                " mei_name  = @mei_name, " &
                                " syomeigp = @syomeigp " &
                                "WHERE syomeiid = 0"
                CMD1.Parameters.AddWithValue("@school", TextBox6.Text)
                CMD1.Parameters.AddWithValue("@yakusyoku", TextBox7.Text)
                CMD1.Parameters.AddWithValue("@ha_name", TextBox8.Text)
                CMD1.Parameters.AddWithValue("@mei_name", TextBox9.Text)
                CMD1.Parameters.AddWithValue("@syomeigp", TextBox10.Text)
                Try
                    CMD1.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "データ出力")
                End Try
            Else
                DR1.Close()
                CMD1.CommandText = "INSERT INTO m_syoumei " &
                                    "(syomeiid,school,yakusyoku,ha_name,mei_name,syomeigp) " &
                                    " VALUES ( 0, @school, @yakusyoku, @ha_name, @mei_name, " &
                                    " @syomeigp)"
                CMD1.Parameters.AddWithValue("@school", TextBox6.Text)
                CMD1.Parameters.AddWithValue("@yakusyoku", TextBox7.Text)
                CMD1.Parameters.AddWithValue("@ha_name", TextBox8.Text)
                CMD1.Parameters.AddWithValue("@mei_name", TextBox9.Text)
                CMD1.Parameters.AddWithValue("@syomeigp", TextBox10.Text)
                Try
                    CMD1.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "データ出力")
                End Try

            End If

        Catch ex As Exception

        End Try

        Cn.Close()
        Cn.Dispose()
    End Sub

    ''' <summary>
    ''' Only students with sotsuid 0 are found; the LEFT JOINs keep a student whose m_gakka or
    ''' m_course row is missing, leaving g_name or co_name empty.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim CMD1 As System.Data.SqlClient.SqlCommand = Cn.CreateCommand()
        CMD1.CommandText = "Select * " &
                        "FROM m_gakusei " &
                        " LEFT JOIN m_gakka" &
                            " ON m_gakusei.gakkaid = m_gakka.gakkaid " &
                        " LEFT JOIN m_course" &
                            " ON m_gakusei.gakkaid = m_course.gakkaid" &
                                " AND m_gakusei.courseid = m_course.courseid " &
                        " WHERE gakuid = @gakuid" &
                        " AND sotsuid = 0"
        CMD1.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dim DR1 As SqlDataReader = CMD1.ExecuteReader()
        CMD1.Dispose()


        If DR1.Read Then
            TextBox2.Text = DR1("name").ToString
            TextBox13.Text = DR1("gakunen").ToString
            TextBox3.Text = DR1("g_name").ToString
            TextBox14.Text = DR1("co_name").ToString

            Dim culture As New CultureInfo("ja-JP")
            ' Swapping in JapaneseCalendar makes format "g" print the era name and "y" the year
            ' within that era.
            culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()

            ' TextBox4 becomes today's date; Button2 parses it as the issue date and PrintPage
            ' prints it.
            TextBox4.Text = DateTime.Now.ToString("gy年MM月dd日", culture)
            ' An empty seinen, including DBNull whose ToString is empty, leaves the birth date
            ' blank instead of failing in DateTime.Parse.
            If DR1("seinen").ToString <> "" Then
                ' 生年月日
                Dim DT1 As DateTime = DateTime.Parse(DR1("seinen").ToString)
                TextBox5.Text = DT1.ToString("gy年MM月dd日", culture)
            Else
                TextBox5.Text = ""
            End If
            DR1.Close()
            ' Issuing is allowed only after a successful lookup; TextBox1_TextChanged turns it off
            ' again.
            Button2.Enabled = True

            ' 発行履歴を読込
            CMD1.CommandText = "SELECT * " &
                                "FROM m_syoumei_ri " &
                                "WHERE gakuid = @gakuid" &
                                    " AND syoumeiid = 0" &
                                " ORDER BY syoumeino"
            CMD1.Parameters.Clear()
            CMD1.Parameters.AddWithValue("@gakuid", TextBox1.Text)
            Dim DR2 As SqlDataReader = CMD1.ExecuteReader()
            CMD1.Dispose()

            Dim i1 As Integer
            ListView1.Items.Clear()
            While DR2.Read()
                ' The second argument of Items.Add is an image index; the new row is addressed as
                ' Items(i1) because i1 counts from 0 in step with each appended item, so item n
                ' receives its own date sub-item.
                ListView1.Items.Add(DR2("syoumeino").ToString, i1)
                Dim DT1 As DateTime = DateTime.Parse(DR2("syoumeidate").ToString)
                ListView1.Items(i1).SubItems.Add(DT1.ToString("gy年MM月dd日", culture))
                i1 = i1 + 1

            End While
            DR2.Close()
        Else
            ' An unknown number clears every student field and the history, and blocks issuing.
            DR1.Close()
            TextBox2.Text = ""
            TextBox13.Text = ""
            TextBox14.Text = ""
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            ListView1.Items.Clear()
            Button2.Enabled = False

        End If
        ' The list was just rebuilt without a selection, so the selection-dependent buttons are
        ' reset.
        Button3.Enabled = False
        Button4.Enabled = False


    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        ' Button3 and Button4 read SelectedItems(0), so they are enabled only while a row is
        ' selected.
        If ListView1.SelectedItems.Count = 0 Then
            Button3.Enabled = False
            Button4.Enabled = False
        Else
            Button3.Enabled = True
            Button4.Enabled = True

        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' A reissue reuses the number and date of the selected row, not the current date. The
        ' issue date comes back after printing, so a later issue is stored with it.
        Dim issueDate As String = TextBox4.Text
        ' TextBox11 takes the old number so PrintPage prints it instead of a new one.
        TextBox11.Text = ListView1.SelectedItems(0).SubItems(0).Text
        TextBox4.Text = ListView1.SelectedItems(0).SubItems(1).Text

        Dim pageSettings As System.Drawing.Printing.PageSettings = PrintDocument1.DefaultPageSettings
        ' Margins are in hundredths of an inch: Int(80 / 2.54) = Int(31.49…) = 31, about 7.9 mm on
        ' every side.
        Dim margin As Integer = Int(80.0 / (254.0 / 100.0))
        '用紙を縦方向に印刷する
        pageSettings.Landscape = False
        '余白を設定する
        pageSettings.Margins = New System.Drawing.Printing.Margins(margin, margin, margin, margin)

        ' PrintPage reads TextBox4 and TextBox11 while Print runs, so the original date is
        ' restored only after it returns.
        PrintDocument1.Print()
        TextBox4.Text = issueDate

        MessageBox.Show("証明書が再発行されました。", "印刷")

        Button3.Enabled = False
        Button4.Enabled = False

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click


        ' 現在の発行Noを取得
        Dim CMD1 As System.Data.SqlClient.SqlCommand = Cn.CreateCommand()
        ' Numbers are counted per syoumeigp from TextBox10 across all students, so the highest
        ' number in that group decides the next one.
        CMD1.CommandText = "Select syoumeino " &
                        "FROM m_syoumei_ri " &
                        " WHERE syoumeigp = @syoumeigp " &
                        "ORDER BY　syoumeino　DESC"
        CMD1.Parameters.AddWithValue("@syoumeigp", TextBox10.Text)
        Dim DR1 As SqlDataReader = CMD1.ExecuteReader()
        CMD1.Dispose()

        ' 現在の番号を取得
        Dim syoumeino As Integer
        Dim culture As New CultureInfo("ja-JP")
        culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()

        ' Example: if the highest syoumeino in the group is 41, TextBox11 becomes 42; with no rows
        ' for the group numbering starts at 1.
        If DR1.Read Then
            syoumeino = DR1("syoumeino")
            syoumeino = syoumeino + 1
            TextBox11.Text = syoumeino.ToString
        Else
            TextBox11.Text = "1"
        End If
        DR1.Close()

        ' 発行履歴に書き込み
        Dim DT1 As DateTime = DateTime.Parse(TextBox4.Text.Replace("元年", "1年"))
        ' The date is embedded as text in yyyy年MM月dd日 form, which the history reloads read back
        ' with DateTime.Parse; syoumeiid 0 matches the filter those reloads use.
        CMD1.CommandText = "INSERT INTO m_syoumei_ri " &
                            "(syoumeiid,syoumeino,syoumeigp,syoumeidate,gakuid) " &
                            " VALUES ( 0, " &
                            " @syoumeino, " &
                            " @syoumeigp, " &
                            " N'" & DT1.ToString("yyyy年MM月dd日") & "', " &
                            "@gakuid)"
        CMD1.Parameters.Clear()
        CMD1.Parameters.AddWithValue("@syoumeino", TextBox11.Text)
        CMD1.Parameters.AddWithValue("@syoumeigp", TextBox10.Text)
        CMD1.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dim DR2 As SqlDataReader = CMD1.ExecuteReader()
        CMD1.Dispose()
        ' Closing the reader right away frees the connection for the commands that follow.
        DR2.Close()

        ' 白紙印刷を行っていない場合のみ印刷を行う
        If CheckBox1.Checked = False Then
            ' Reached only when CheckBox1 is unchecked; otherwise the new number and history row
            ' above are still kept, just without a printout.
            Dim pageSettings As System.Drawing.Printing.PageSettings = PrintDocument1.DefaultPageSettings
            Dim margin As Integer = Int(80.0 / (254.0 / 100.0))
            '用紙を縦方向に印刷する
            pageSettings.Landscape = False
            '余白を設定する
            pageSettings.Margins = New System.Drawing.Printing.Margins(margin, margin, margin, margin)

            PrintDocument1.Print()
        End If

        ' 発行履歴を再読込
        CMD1 = Cn.CreateCommand()
        CMD1.CommandText = "SELECT * " &
                                "FROM m_syoumei_ri " &
                                "WHERE gakuid = @gakuid" &
                                    " AND syoumeiid = 0" &
                                " ORDER BY syoumeino"
        CMD1.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dim DR3 As SqlDataReader = CMD1.ExecuteReader()
        CMD1.Dispose()

        Dim i1 As Integer
        ListView1.Items.Clear()
        While DR3.Read()
            ' Same list rebuild as in Button1, so the new issue appears in number order.
            ListView1.Items.Add(DR3("syoumeino").ToString, i1)
            Dim DT5 As DateTime = DateTime.Parse(DR3("syoumeidate").ToString)
            ListView1.Items(i1).SubItems.Add(DT5.ToString("gy年MM月dd日", culture))
            i1 = i1 + 1

        End While

        CMD1.Dispose()
        DR3.Close()

        MessageBox.Show("証明書が発行されました。", "印刷")
        Button3.Enabled = False
        Button4.Enabled = False
    End Sub

    ''' <summary>
    ''' Draws one page from the current text box contents, so it prints whatever Button2 or Button3
    ''' left in them.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim no As String


        '使用する書体とサイズ など
        Dim font20 As New Font("ＭＳ 明朝", 20)
        Dim font10 As New Font("ＭＳ 明朝", 10)

        e.Graphics.DrawString("　在　学　証　明　書", font20, Brushes.Black, 250, 100)
        font20.Dispose()

        With e.Graphics
            ' Example: TextBox11 "42" becomes four spaces plus 42 after PadLeft(6), and StrConv
            ' with vbWide turns spaces and digits into full-width characters, so every number
            ' takes six full-width places between the TextBox9 and TextBox12 text.
            no = TextBox9.Text & StrConv(TextBox11.Text.PadLeft(6), vbWide) & TextBox12.Text
            .DrawString(no, font10, Brushes.Black, 600, 50)
            .DrawString("氏名　　" & TextBox2.Text, font10, Brushes.Black, 600, 300)
            .DrawString(TextBox5.Text & "生", font10, Brushes.Black, 600, 330)

            .DrawString("上記の者は本学", font10, Brushes.Black, 150, 500)
            ' Without a course name, department and year share one line at y 550; otherwise the
            ' department goes at 530 and the course with the year at 560.
            If TextBox14.Text = "" Then
                .DrawString(TextBox3.Text & "　" & TextBox13.Text & "年目に在学中であることを証明する。", font10, Brushes.Black, 150, 550)
            Else
                .DrawString(TextBox3.Text, font10, Brushes.Black, 150, 530)
                .DrawString(TextBox14.Text & "　" & TextBox13.Text & "年目に在学中であることを証明する。", font10, Brushes.Black, 150, 560)
            End If


            .DrawString(TextBox4.Text, font10, Brushes.Black, 600, 650)
            .DrawString(TextBox6.Text, font10, Brushes.Black, 350, 800)
            .DrawString(TextBox7.Text & "　" & TextBox8.Text, font10, Brushes.Black, 500, 900)

        End With

        font10.Dispose()
        '後処理
        e.HasMorePages = False


    End Sub

    Private Sub TextBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles TextBox1.MouseDown
        ' Selecting the whole number on click lets typing replace it outright.
        TextBox1.SelectAll()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Only Yes continues to the delete; No leaves the history untouched.
        Dim result As DialogResult = MessageBox.Show("履歴を削除しますか？", "在学証明書発行",
                                                 MessageBoxButtons.YesNo,
                                                 MessageBoxIcon.Question)
        Select Case result
                Case DialogResult.Yes
                'OK
                Case DialogResult.No
                    Exit Sub
        End Select

        Dim CMD1 As System.Data.SqlClient.SqlCommand = Cn.CreateCommand()
        CMD1.CommandText = "DELETE FROM m_syoumei_ri " &
                        "WHERE syoumeiid = 0" &
                            " AND syoumeino = @syoumeino AND gakuid = @gakuid"
        ' Matching both number and gakuid removes only the selected row of this student; other
        ' numbers stay as they are, and Button2 later continues from the highest number remaining
        ' in the group.
        CMD1.Parameters.AddWithValue("@syoumeino", ListView1.SelectedItems(0).SubItems(0).Text)
        CMD1.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dim DR1 As SqlDataReader = CMD1.ExecuteReader()
        CMD1.Dispose()
        DR1.Close()

        ' 削除後一覧を作り直し
        CMD1 = Cn.CreateCommand()
        CMD1.CommandText = "SELECT * " &
                                "FROM m_syoumei_ri " &
                                "WHERE gakuid = @gakuid" &
                                    " AND syoumeiid = 0" &
                                " ORDER BY syoumeino"
        CMD1.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dim DR2 As SqlDataReader = CMD1.ExecuteReader()
        CMD1.Dispose()
        Dim culture As New CultureInfo("ja-JP")
        culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()

        Dim i1 As Integer
        ListView1.Items.Clear()
        ' Rebuilds the list exactly as Button1 does, so the deleted row disappears.
        While DR2.Read()
            ListView1.Items.Add(DR2("syoumeino").ToString, i1)
            Dim DT1 As DateTime = DateTime.Parse(DR2("syoumeidate").ToString)
            ListView1.Items(i1).SubItems.Add(DT1.ToString("gy年MM月dd日", culture))
            i1 = i1 + 1

        End While
        CMD1.Dispose()
        DR2.Close()
        ' The rebuilt list has no selection, so both selection buttons are turned off.
        Button3.Enabled = False
        Button4.Enabled = False
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' Any change of the number box turns off issuing, so a certificate can only be issued
        ' for the number last searched.
        Button2.Enabled = False
    End Sub
End Class
