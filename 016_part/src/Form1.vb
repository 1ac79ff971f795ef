' Windows Forms screen that looks up a student, issues and prints a graduation certificate, and
' keeps a history of issued certificates. Load builds the connection string from the registry,
' opens the shared connection Cn and fills the signature boxes from m_syoumei row 1; closing
' writes those boxes back and closes Cn. Searching fills the student fields and the history list,
' issuing numbers and records a new certificate and may print it, and reprint and delete act on
' the selected history row. Printing draws only from the text boxes, so each caller fills them
' before calling PrintDocument1.Print. Issuing is enabled only after a successful search and is
' disabled again by any edit of the student number.
Imports System.Data.SqlClient
Imports Microsoft.Win32

Public Class Form1
    ''' <summary>
    ''' ReturnDialog and Rgakuid are only read in this class, after Form2's dialog closes in
    ''' Button5_Click; nothing here assigns them.
    ''' </summary>
    Public ReturnDialog As Boolean, Rgakuid As String

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' If the key is absent, OpenSubKey returns Nothing and the next GetValue throws, which
            ' lands in the Catch that disables the buttons.
            Dim rKey As RegistryKey = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")

            'レジストリよりデータベース接続文字を取得する
            DB_Cnnect = rKey.GetValue("SQL_CN")
            ' The stored password is passed through DC_password with the fixed second argument,
            ' and the result replaces the [**********] marker inside the SQL_CN value.
            DB_Password = DC_password(rKey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            rKey.Close()

            'Sqlserverオブジェクト作成
            Cn.ConnectionString = DB_Cnnect
            ' Cn stays open for the form's lifetime; every handler below runs its commands on it,
            ' and Form1_Closed closes it.
            Cn.Open()


            Dim Sqlcmd As SqlCommand = Cn.CreateCommand
            ' Row 1 of m_syoumei holds the school, title and signer details printed on every
            ' certificate; if it is missing the boxes keep their designer values and Form1_Closed
            ' inserts the row.
            Sqlcmd.CommandText = "SELECT * FROM m_syoumei WHERE syomeiid = 1"
            Dim Rd As SqlDataReader = Sqlcmd.ExecuteReader
            Sqlcmd.Dispose()
            While (Rd.Read)
                TextBox6.Text = Rd("school").ToString
                TextBox7.Text = Rd("yakusyoku").ToString
                TextBox8.Text = Rd("ha_name").ToString
                TextBox9.Text = Rd("mei_name").ToString
                TextBox10.Text = Rd("syomeigp").ToString
            End While
            Rd.Close()

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            ' Any failure while connecting or reading leaves all five action buttons disabled, so
            ' the form can only be viewed and closed.
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
        End Try

        ' This runs outside the Try, so the columns exist even after a failed connection; Clear
        ' also removes columns, so they are added exactly once per load.
        ListView1.Clear()                           'リストビューをクリアする
        With ListView1                              '明細一覧の構成
            .Columns.Add("No", 80)
            .Columns.Add("発行日", 150)
        End With


    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' An existing row 1 is updated, otherwise it is created, so the next Load finds whatever
        ' was edited in the signature boxes.
        Try
            Dim Sqlcmd As SqlCommand = Cn.CreateCommand
            Sqlcmd.CommandText = "Select * FROM m_syoumei WHERE syomeiid = 1"
            Dim Rd As SqlDataReader = Sqlcmd.ExecuteReader
            ' Rd is closed before the same connection runs the write, since a SqlConnection
            ' without multiple active result sets refuses a command while a reader is open.
            If Rd.Read Then
                Rd.Close()
                Sqlcmd.CommandText = "UPDATE  m_syoumei SET  school    = @school, yakusyoku = @yakusyoku, ha_name   = @ha_name, mei_name  = @mei_name, syomeigp = @syomeigp WHERE syomeiid = 1"
                Sqlcmd.Parameters.AddWithValue("@school", TextBox6.Text)
                Sqlcmd.Parameters.AddWithValue("@yakusyoku", TextBox7.Text)
                Sqlcmd.Parameters.AddWithValue("@ha_name", TextBox8.Text)
                Sqlcmd.Parameters.AddWithValue("@mei_name", TextBox9.Text)
                Sqlcmd.Parameters.AddWithValue("@syomeigp", TextBox10.Text)
                Try
                    Sqlcmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "データ出力")
                End Try
            Else
                Rd.Close()
                Sqlcmd.CommandText = "INSERT INTO m_syoumei (syomeiid,school,yakusyoku,ha_name,mei_name,syomeigp) " &
                                     " VALUES ( 1, @school, @yakusyoku, @ha_name, @mei_name, @syomeigp)"
                Sqlcmd.Parameters.AddWithValue("@school", TextBox6.Text)
                Sqlcmd.Parameters.AddWithValue("@yakusyoku", TextBox7.Text)
                Sqlcmd.Parameters.AddWithValue("@ha_name", TextBox8.Text)
                Sqlcmd.Parameters.AddWithValue("@mei_name", TextBox9.Text)
                Sqlcmd.Parameters.AddWithValue("@syomeigp", TextBox10.Text)
                Try
                    Sqlcmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "データ出力")
                End Try
            End If
        Catch ex As Exception

        End Try

        Cn.Close()
        Cn.Dispose()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Sqlcmd As SqlCommand = Cn.CreateCommand
        ' The LEFT JOINs keep a student whose department or course row is missing, and g_name or
        ' co_name then read as empty text; the course join needs both gakkaid and courseid to
        ' match.
        Sqlcmd.CommandText = "Select * FROM m_gakusei " &
                          " LEFT JOIN m_gakka " &
                          " ON m_gakusei.gakkaid = m_gakka.gakkaid " &
                          " LEFT JOIN m_course" &
                          " ON m_gakusei.gakkaid = m_course.gakkaid AND m_gakusei.courseid = m_course.courseid " &
                          " WHERE gakuid = @gakuid"
        Sqlcmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dim Rd As SqlDataReader = Sqlcmd.ExecuteReader
        Sqlcmd.Dispose()

        If Rd.Read Then
            TextBox2.Text = Rd("name").ToString
            TextBox3.Text = Rd("g_name").ToString
            TextBox14.Text = Rd("co_name").ToString
            ' Dates are shown in Japanese-era form by replacing the ja-JP culture's calendar with
            ' JapaneseCalendar; the same Culture object formats the history dates below.
            Dim Culture As New System.Globalization.CultureInfo("ja-JP")
            Culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar '和暦表示
            ' The issue date always starts as today; Button2_Click later parses this text back to
            ' store it.
            TextBox4.Text = DateTime.Now.ToString("gy年MM月dd日", Culture)
            ' A NULL graduation or birth date reads as empty text and leaves its box blank instead
            ' of failing in DateTime.Parse.
            If Rd("sotsudate").ToString <> "" Then
                Dim sotsudate As DateTime = DateTime.Parse(Rd("sotsudate").ToString)
                TextBox13.Text = sotsudate.ToString("gy年MM月dd日", Culture)
            Else
                TextBox13.Text = ""
            End If
            If Rd("seinen").ToString <> "" Then
                Dim seinen As DateTime = DateTime.Parse(Rd("seinen").ToString)
                TextBox5.Text = seinen.ToString("gy年MM月dd日", Culture)
            Else
                TextBox5.Text = ""
            End If

            Rd.Close()
            ' Issuing is enabled only once a student is found; TextBox1_TextChanged disables it
            ' again on any edit.
            Button2.Enabled = True

            '発行履歴の出力
            Sqlcmd.CommandText = "SELECT * FROM m_syoumei_ri WHERE gakuid = @gakuid AND syoumeiid = 1 ORDER BY syoumeino"
            Dim Rd1 As SqlDataReader = Sqlcmd.ExecuteReader
            Sqlcmd.Dispose()
            ListView1.Items.Clear()
            Dim Row As Integer = 0
            While (Rd1.Read)
                ' Row is passed as the image index and also tracks the new item's position;
                ' because the list was just cleared and items append in order, Items(Row) is the
                ' item added on this line.
                ListView1.Items.Add(Rd1("syoumeino").ToString, Row)         '明細一覧の出力
                Dim syoumeidate As DateTime = DateTime.Parse(Rd1("syoumeidate").ToString)
                ListView1.Items(Row).SubItems.Add(syoumeidate.ToString("gy年MM月dd日", Culture))
                Row = Row + 1
            End While
            Rd1.Close()
        Else
            Rd.Close()
            TextBox2.Text = ""
            TextBox13.Text = ""
            TextBox3.Text = ""
            TextBox14.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            ListView1.Items.Clear()
            Button2.Enabled = False
        End If

        ' The history list was rebuilt or emptied, so nothing is selected and reprint and delete
        ' wait for a new selection.
        Button3.Enabled = False
        Button4.Enabled = False
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        ' Reprint and delete both read SelectedItems(0), so they are enabled only while a row is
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
        ' Reprint takes the number and date from the selected history row, so the page shows the
        ' original issue. It adds no history row, and the issue date comes back after printing.
        Dim issueDate As String = TextBox4.Text
        TextBox11.Text = ListView1.SelectedItems.Item(0).SubItems.Item(0).Text    '発行者号
        TextBox4.Text = ListView1.SelectedItems.Item(0).SubItems.Item(1).Text     '発行日
        '卒業証書印刷
        Dim pageSettings As Printing.PageSettings = PrintDocument1.DefaultPageSettings
        ' 20 / 2.54 * 4 is about 31.5 and Int truncates it to 31; Margins takes hundredths of an
        ' inch, so every edge gets 31. These settings stay on PrintDocument1's defaults for later
        ' prints.
        Dim margin As Integer = CInt(Int(20 / 2.54 * 4))  '余白を指定
        pageSettings.Landscape = False                       '縦印刷を指定
        pageSettings.Margins = New Printing.Margins(margin, margin, margin, margin)   '余白
        PrintDocument1.Print()
        TextBox4.Text = issueDate
        MessageBox.Show("証明書が再発行されました。", "印刷")
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        '最終発行者号を取得
        Dim Sqlcmd As SqlCommand = Cn.CreateCommand
        ' The next number is the highest syoumeino in the same group (TextBox10), taken across all
        ' students, plus one: a highest of 41 gives 42, and no rows gives 1.
        Sqlcmd.CommandText = "Select syoumeino FROM m_syoumei_ri " &
                          " WHERE syoumeigp = @syoumeigp " & "ORDER BY　syoumeino　DESC"
        Sqlcmd.Parameters.AddWithValue("@syoumeigp", TextBox10.Text)
        Dim Rd0 As SqlDataReader = Sqlcmd.ExecuteReader
        Sqlcmd.Dispose()
        Dim syoumeino As Integer
        Dim Culture As New System.Globalization.CultureInfo("ja-JP")
        Culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar '和暦表示
        If Rd0.Read Then
            syoumeino = CInt(Rd0("syoumeino"))
            syoumeino += 1
            TextBox11.Text = syoumeino.ToString
        Else
            TextBox11.Text = "1"
        End If
        Rd0.Close()

        '発行履歴ファイルへ登録
        Dim syoumeidate = DateTime.Parse(TextBox4.Text.Replace("元年", "1年"))
        Sqlcmd.CommandText = "INSERT INTO m_syoumei_ri (syoumeiid,syoumeino,syoumeigp,syoumeidate,gakuid) " &
                             " VALUES ( 1, @syoumeino, @syoumeigp, @syoumeidate, @gakuid)"
        Sqlcmd.Parameters.Clear()
        Sqlcmd.Parameters.AddWithValue("@syoumeino", TextBox11.Text)
        Sqlcmd.Parameters.AddWithValue("@syoumeigp", TextBox10.Text)
        ' The date is stored as yyyy年MM月dd日 text formatted with the current culture rather than
        ' the era Culture, and the history lists parse it back with DateTime.Parse.
        Sqlcmd.Parameters.AddWithValue("@syoumeidate", syoumeidate.ToString("yyyy年MM月dd日"))
        Sqlcmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        ' The history row is written before printing, so the number is taken even if printing
        ' fails or is skipped.
        Dim rd1 As SqlDataReader = Sqlcmd.ExecuteReader
        Sqlcmd.Dispose()
        rd1.Close()

        ' With CheckBox1 checked only the history row is recorded; nothing is printed, but the
        ' message below still reports an issue.
        If CheckBox1.Checked = False Then           '白紙発行処理が選択されていない場合
            '卒業証書印刷
            Dim pageSettings As Printing.PageSettings = PrintDocument1.DefaultPageSettings
            Dim margin As Integer = CInt(Int(20 / 2.54 * 4))  '余白を指定
            pageSettings.Landscape = False                       '縦印刷を指定
            pageSettings.Margins = New Printing.Margins(margin, margin, margin, margin)   '余白
            PrintDocument1.Print()
        End If

        '発行履歴の出力
        Sqlcmd = Cn.CreateCommand
        Sqlcmd.CommandText = "SELECT * FROM m_syoumei_ri WHERE gakuid = @gakuid AND syoumeiid = 1 ORDER BY syoumeino"
        Sqlcmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dim Rd2 As SqlDataReader = Sqlcmd.ExecuteReader
        Sqlcmd.Dispose()
        ListView1.Items.Clear()
        Dim Row As Integer = 0
        While (Rd2.Read)
            ListView1.Items.Add(Rd2("syoumeino").ToString, Row)         '明細一覧の出力
            Dim syoumeidate2 As DateTime = DateTime.Parse(Rd2("syoumeidate").ToString)
            ListView1.Items(Row).SubItems.Add(syoumeidate2.ToString("gy年MM月dd日", Culture))
            Row = Row + 1
        End While
        Sqlcmd.Dispose()
        Rd2.Close()

        MessageBox.Show("証明書が発行されました。", "印刷")

        Button3.Enabled = False
        Button4.Enabled = False
    End Sub

    ''' <summary>
    ''' Every value comes from the form's text boxes at print time, which is why reprint swaps
    ''' TextBox11 and TextBox4 before calling Print; the certificate is always a single page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim no As String
        Dim font20 As Font, font10 As Font
        font20 = New Font("ＭＳ 明朝", 20)
        font10 = New Font("ＭＳ 明朝", 10)

        e.Graphics.DrawString("　卒　業　証　明　書", font20, Brushes.Black, 250, 100)
        font20.Dispose()
        With e.Graphics
            ' The number is TextBox9, then TextBox11 left-padded with spaces to six characters and
            ' made full-width, then TextBox12: "42" becomes four full-width spaces followed by a
            ' full-width 42.
            no = TextBox9.Text & StrConv(TextBox11.Text.PadLeft(6), VbStrConv.Wide) & TextBox12.Text
            .DrawString(no, font10, Brushes.Black, 600, 50)      '発行者号
            .DrawString(TextBox4.Text, font10, Brushes.Black, 600, 80)      '発行日

            .DrawString("氏名　　" & TextBox2.Text, font10, Brushes.Black, 600, 300)       '氏名
            .DrawString(TextBox5.Text & "生", font10, Brushes.Black, 600, 330)      '生年月日

            .DrawString("上記の者は　" & TextBox13.Text & "　本学", font10, Brushes.Black, 150, 500)     '卒業年月日
            ' Without a course name the department and the closing phrase share one line at y 550;
            ' with one, the department sits at 530 and the course with the phrase at 560.
            If TextBox14.Text = "" Then
                .DrawString(TextBox3.Text & "を卒業したことを証明します。", font10, Brushes.Black, 150, 550)
            Else
                .DrawString(TextBox3.Text, font10, Brushes.Black, 150, 530)
                .DrawString(TextBox14.Text & "を卒業したことを証明します。", font10, Brushes.Black, 150, 560)
            End If

            .DrawString(TextBox6.Text, font10, Brushes.Black, 350, 800)       '学校名
            .DrawString(TextBox7.Text & "　" & TextBox8.Text, font10, Brushes.Black, 500, 900)       '学校役職名

        End With
        font10.Dispose()
        e.HasMorePages = False
    End Sub

    Private Sub TextBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles TextBox1.MouseDown
        ' Selecting everything on a click lets a new student number be typed straight over the old
        ' one.
        TextBox1.SelectAll()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim selectResult = MessageBox.Show("履歴を削除しますか？",
                "卒業証明書発行",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question)

        If selectResult = DialogResult.Yes Then
            Dim Sqlcmd As SqlCommand = Cn.CreateCommand
            ' Matching both the number and the student removes only this student's entry, and the
            ' query that follows rebuilds the list from the table.
            Sqlcmd.CommandText = "DELETE FROM m_syoumei_ri WHERE syoumeiid = 1 AND syoumeino = @syoumeino AND gakuid = @gakuid"      'ヘッダー明細を削除
            Sqlcmd.Parameters.AddWithValue("@syoumeino", ListView1.SelectedItems.Item(0).SubItems.Item(0).Text)
            Sqlcmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)

            Dim Rd0 As SqlDataReader = Sqlcmd.ExecuteReader
            Sqlcmd.Dispose()
            Rd0.Close()

            ' A new command avoids reusing the delete's parameters; the list is re-read so it
            ' matches the table after the delete.
            Sqlcmd = Cn.CreateCommand
            Sqlcmd.CommandText = "SELECT * FROM m_syoumei_ri WHERE gakuid = @gakuid AND syoumeiid = 1 ORDER BY syoumeino"
            Sqlcmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
            Dim Rd As SqlDataReader = Sqlcmd.ExecuteReader
            Sqlcmd.Dispose()

            '発行履歴の再出力
            Dim Culture As New System.Globalization.CultureInfo("ja-JP")
            Culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar '和暦表示
            ListView1.Items.Clear()
            Dim Row As Integer = 0
            While (Rd.Read)
                ListView1.Items.Add(Rd("syoumeino").ToString, Row)         '明細一覧の出力
                Dim syoumeidate As DateTime = DateTime.Parse(Rd("syoumeidate").ToString)
                ListView1.Items(Row).SubItems.Add(syoumeidate.ToString("gy年MM月dd日", Culture))
                Row = Row + 1
            End While
            Sqlcmd.Dispose()
            Rd.Close()

            Button3.Enabled = False
            Button4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Any change of the student number disables issuing until the student is searched again.
    ''' The displayed details may then belong to another number.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        Button2.Enabled = False
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Form2.ShowDialog()
        ' Setting TextBox1.Text raises TextChanged, which already disables issuing; the other
        ' fields are cleared so the previous student's details are not shown until Button1
        ' searches the new number.
        If ReturnDialog Then
            TextBox1.Text = Rgakuid
            TextBox2.Text = ""
            TextBox13.Text = ""
            TextBox3.Text = ""
            TextBox14.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            ListView1.Items.Clear()
            Button2.Enabled = False
        End If
    End Sub
End Class
