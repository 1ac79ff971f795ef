' Runs a form that looks up an enrolled student in SQL Server, prints an expected-graduation
' certificate and keeps a numbered issue history. On load it builds the connection string from the
' current user's registry, opens the shared connection Cn and fills the issuer fields from the
' m_syoumei row with syomeiid 2; on close it writes those fields back and closes Cn. Button1 loads
' the student and history, Button2 assigns the next number in the group, records it and prints,
' Button3 reprints a selected history row, and Button4 deletes one. PrintDocument1_PrintPage takes
' every printed value from the text boxes, so they must be filled before Print is called. Every
' command runs only after the previous reader on Cn has been closed.
Imports System.Data.SqlClient            'SQLServer使用のためのライブラリの取り込み
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Strings     'Namespaceかぶる為追加

Public Class Form1
#Region "非デザイナー変数定義"



#End Region

#Region "フォームロード関連"
    ''' <summary>
    ''' If any step fails, for example a missing registry key (regkey is then Nothing) or an
    ''' unreachable server, the error is shown and Buttons 1 to 4 are disabled, so no lookup or
    ''' issue can run without a connection.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sql As String
        Dim Dr As SqlDataReader


        'レジストリからデータの読み出し
        Try
            Dim regkey = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            DB_Cnnect = regkey.GetValue("SQL_CN")
            ' The stored password value goes through DC_password with a fixed second argument, and
            ' the result replaces the placeholder token in the stored connection string on the
            ' next line.
            DB_Password = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            regkey.Close()

            ''DB接続
            Cn.ConnectionString = DB_Cnnect
            Cn.Open()


            'SQL文
            sql = "SELECT * FROM m_syoumei " _
                & "WHERE syomeiid = 2"

            'SQLコマンドオブジェクトの定義
            Dim Cm As SqlCommand = Cn.CreateCommand
            Cm.CommandText = sql

            'SQL文実行　Dr：戻り値
            Dr = Cm.ExecuteReader()
            Cm.Dispose()

            ' Only the row with syomeiid 2 is read; if it is missing, the five issuer boxes stay
            ' empty and Form1_Closed inserts the row.
            While Dr.Read()
                TextBox6.Text = Dr.Item("school").ToString  '学校名
                TextBox7.Text = Dr.Item("yakusyoku").ToString  '役職
                TextBox8.Text = Dr.Item("ha_name").ToString    '発行者
                TextBox9.Text = Dr.Item("mei_name").ToString  '番号　前
                TextBox10.Text = Dr.Item("syomeigp").ToString 'グループ
            End While

            Dr.Close()

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf _
                            & ex.Message, "学生管理システム")
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
        End Try

        ' The history list gets two columns, number and issue date; the handlers below add the
        ' number as item text and the date as SubItems(1), which Button3 and Button4 read back.
        ListView1.Clear()                                       'クリア
        ListView1.Columns.Add("No", 80)       'ヘッダー追加
        ListView1.Columns.Add("発行日", 150)

    End Sub
    ''' <summary>
    ''' Saves the issuer fields as the syomeiid 2 row, updating it when present and inserting it
    ''' otherwise. Errors from the write are shown; any other error, such as Cn never having opened,
    ''' is ignored so the form still closes, and Cn is then closed and disposed.
    ''' </summary>
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Dim sql As String
        Dim Dr As SqlDataReader

        Try
            Dim cmd As SqlCommand = Cn.CreateCommand()                          'SQLコマンド
            cmd.CommandText = "Select * FROM m_syoumei " _
                & "WHERE syomeiid = 2"
            Dr = cmd.ExecuteReader

            If Dr.Read Then
                ' The reader is closed before cmd runs again on Cn, since a SqlConnection serves
                ' one open reader at a time unless multiple active result sets are enabled.
                Dr.Close()

                'データの更新SQL文
                sql = "UPDATE  m_syoumei SET " _
                    & " school    = @school," _
                    & " yakusyoku = @yakusyoku," _
                    & " ha_name   = @ha_name," _
                    & " mei_name  = @mei_name," _
                    & " syomeigp = @syomeigp" _
                    & " WHERE syomeiid = 2"

                ' The lookup query added no parameters, so the five added here are the only ones
                ' on cmd.
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@school", TextBox6.Text)
                cmd.Parameters.AddWithValue("@yakusyoku", TextBox7.Text)
                cmd.Parameters.AddWithValue("@ha_name", TextBox8.Text)
                cmd.Parameters.AddWithValue("@mei_name", TextBox9.Text)
                cmd.Parameters.AddWithValue("@syomeigp", TextBox10.Text)

                Try
                    cmd.ExecuteNonQuery()        'データ出力
                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf _
                                    & ex.Message, "データ出力")
                End Try

            Else

                Dr.Close()

                'データの挿入SQL文
                sql = "INSERT INTO m_syoumei (syomeiid,school,yakusyoku,ha_name,mei_name,syomeigp) " _
                & " VALUES ( 2, @school, " _
                & "@yakusyoku, " _
                & "@ha_name, " _
                & "@mei_name, " _
                & " @syomeigp)"

                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@school", TextBox6.Text)
                cmd.Parameters.AddWithValue("@yakusyoku", TextBox7.Text)
                cmd.Parameters.AddWithValue("@ha_name", TextBox8.Text)
                cmd.Parameters.AddWithValue("@mei_name", TextBox9.Text)
                cmd.Parameters.AddWithValue("@syomeigp", TextBox10.Text)
                Try
                    cmd.ExecuteNonQuery()                   'データ出力
                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf _
                                    & ex.Message, "データ出力")
                End Try


            End If

        Catch ex As Exception
        End Try

        Cn.Close()
        Cn.Dispose()

    End Sub

#End Region

#Region "コントロール関連"
    ''' <summary>
    ''' Finds the student in TextBox1 with sotsuid 0, joined to department and course by LEFT JOIN,
    ''' so a missing course leaves co_name empty. On success it fills name, department, course,
    ''' today's date, the graduation and birth dates and the history; otherwise it clears them.
    ''' Either way Button3 and Button4 go off because the list selection is gone.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Dr As SqlDataReader
        Dim Dr5 As SqlDataReader

        Dim cmd As SqlCommand = Cn.CreateCommand()                          'SQLコマンド
        cmd.CommandText = "Select * FROM m_gakusei " _
            & " LEFT JOIN m_gakka " _
            & " ON m_gakusei.gakkaid = m_gakka.gakkaid " _
            & " LEFT JOIN m_course" _
            & " ON m_gakusei.gakkaid = m_course.gakkaid AND m_gakusei.courseid = m_course.courseid " _
            & " WHERE gakuid = @gakuid AND sotsuid = 0"
        cmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dr = cmd.ExecuteReader
        cmd.Dispose()

        Dim strWare As New Globalization.CultureInfo("ja-JP")             '変数定義
        Dim regist As DateTime                                              '変数定義

        If Dr.Read Then

            TextBox2.Text = Dr("name").ToString
            TextBox3.Text = Dr("g_name").ToString
            TextBox14.Text = Dr("co_name").ToString

            ' With JapaneseCalendar on the ja-JP culture, gy年MM月dd日 writes the era name and the
            ' year within the era instead of the Gregorian year; TextBox4 keeps this as the issue
            ' date that Button2 parses and PrintPage prints.
            strWare.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar
            TextBox4.Text = DateTime.Now.ToString("gy年MM月dd日", strWare)

            ' An empty column (DBNull gives "") leaves the box blank instead of failing in
            ' DateTime.Parse.
            If Dr("sotsudate").ToString <> "" Then
                regist = DateTime.Parse(Dr("sotsudate").ToString)
                TextBox13.Text = regist.ToString("gy年MM月dd日", strWare)
            Else
                TextBox13.Text = ""
            End If

            If Dr("seinen").ToString <> "" Then
                regist = DateTime.Parse(Dr("seinen").ToString)
                TextBox5.Text = regist.ToString("gy年MM月dd日", strWare)
            Else
                TextBox5.Text = ""
            End If

            Dr.Close()

            ' Issuing is allowed only after a successful lookup. A change of the student number
            ' turns it off again.
            Button2.Enabled = True

            '最新の発行履歴を取得
            cmd.CommandText = "SELECT * FROM m_syoumei_ri WHERE gakuid = @gakuid AND syoumeiid = 2 ORDER BY syoumeino"
            ' cmd still carries @gakuid from the student query, so the history query reuses it
            ' without adding it again.
            Dr5 = cmd.ExecuteReader()
            cmd.Dispose()

            Dim i As Integer                                    'カウンタ変数

            '発行履歴のリストビューに出力
            ListView1.Items.Clear()

            While Dr5.Read

                ' The list was just cleared, so the item added here sits at index i, which is
                ' where its date goes as the second column.
                ListView1.Items.Add(Dr5("syoumeino").ToString, i)                           '番号
                regist = DateTime.Parse(Dr5("syoumeidate").ToString)                        '登録日付取得
                ListView1.Items(i).SubItems.Add(regist.ToString("gy年MM月dd日", strWare))   '登録日付

                i += 1

            End While

            Dr5.Close()

        Else

            Dr.Close()

            TextBox2.Text = ""
            TextBox13.Text = ""
            TextBox3.Text = ""
            TextBox14.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            ListView1.Items.Clear()
            Button2.Enabled = False

        End If

        Button3.Enabled = False
        Button4.Enabled = False

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

        If ListView1.SelectedItems.Count = 0 Then
            Button3.Enabled = False
            Button4.Enabled = False
        Else
            Button3.Enabled = True
            Button4.Enabled = True
        End If

    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' 83 / 2.54 is about 32.68 and Int gives 32, used for all four page margins.
        Dim pageUperY As Integer = Int(83 / 2.54)

        ' The reprint shows the selected row's date; the issue date comes back after it, so a
        ' later issue is recorded with it.
        Dim issueDate As String = TextBox4.Text
        '号の代入とテキストボックス変換
        TextBox11.Text = ListView1.SelectedItems(0).SubItems(0).Text
        ' TextBox11 and TextBox4 are what PrintPage prints as number and date, so taking them from
        ' the selected row makes the reprint match that entry; no history row is written.
        TextBox4.Text = ListView1.SelectedItems(0).SubItems(1).Text

        With PrintDocument1.DefaultPageSettings
            .Landscape = False
            .Margins = New System.Drawing.Printing.Margins(pageUperY, pageUperY, pageUperY, pageUperY)
        End With
        ' Print raises PrintPage before it returns, which is why TextBox4 can be restored right
        ' after it.
        PrintDocument1.Print()
        TextBox4.Text = issueDate

        MessageBox.Show("証明書が再発行されました。", "印刷")

        Button3.Enabled = False
        Button4.Enabled = False

        Exit Sub

    End Sub
    ''' <summary>
    ''' Assigns the next certificate number within the group in TextBox10, records it with the date
    ''' in TextBox4 and the student in TextBox1, prints unless CheckBox1 is checked, and reloads the
    ''' history. The number counts every m_syoumei_ri row of the group, whatever its syoumeiid or
    ''' student.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Dr As SqlDataReader
        Dim Dr2 As SqlDataReader
        Dim Dr5 As SqlDataReader
        Dim cmd As SqlCommand = Cn.CreateCommand()  'SQLコマンド
        Dim strWare As New Globalization.CultureInfo("ja-JP")       '和暦
        Dim syoumeino As Integer
        Dim dt As DateTime

        '最大の番号を取得
        cmd.CommandText = "Select syoumeino FROM m_syoumei_ri " _
            & " WHERE syoumeigp = @syoumeigp " & "ORDER BY　syoumeino　DESC"
        cmd.Parameters.AddWithValue("@syoumeigp", TextBox10.Text)
        Dr = cmd.ExecuteReader

        cmd.Dispose()
        strWare.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar

        ' Rows come highest first, so the first holds the current maximum: a maximum of 41 gives
        ' 42, and an empty group starts at 1.
        If Dr.Read Then

            '号の代入とテキストボックス変換
            syoumeino = Dr("syoumeino")
            syoumeino += 1
            TextBox11.Text = syoumeino.ToString

        Else

            TextBox11.Text = "1"

        End If

        Dr.Close()

        ' The era's first year may be formatted as 元年; it is turned into 1年 so the year reaches
        ' DateTime.Parse as a number.
        dt = DateTime.Parse(TextBox4.Text.Replace("元年", "1年"))

        ' @syoumeigp is still on cmd from the maximum query and is reused here rather than added a
        ' second time.
        cmd.CommandText = "INSERT INTO m_syoumei_ri (syoumeiid,syoumeino,syoumeigp,syoumeidate,gakuid) " _
        & " VALUES ( 2, " _
        & " @syoumeino, " _
        & " @syoumeigp, " _
        & "@syoumeidate, " _
        & "@gakuid)"
        cmd.Parameters.AddWithValue("@syoumeino", TextBox11.Text)
        ' The date is stored as text in yyyy年MM月dd日 form using the current culture, and the
        ' history listings read it back with DateTime.Parse.
        cmd.Parameters.AddWithValue("@syoumeidate", dt.ToString("yyyy年MM月dd日"))
        cmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dr2 = cmd.ExecuteReader

        cmd.Dispose()

        Dr2.Close()

        ' A checked CheckBox1 records the number without printing; the issued message below is
        ' shown either way.
        If CheckBox1.Checked = False Then

            Dim pageUperY As Integer = Int(83 / 2.54)

            With PrintDocument1.DefaultPageSettings
                .Landscape = False
                .Margins = New System.Drawing.Printing.Margins(pageUperY, pageUperY, pageUperY, pageUperY)
            End With
            PrintDocument1.Print()

        End If

        '最新の発行履歴を取得
        cmd = Cn.CreateCommand
        ' This is a new command without the insert's parameters, so @gakuid has to be added again.
        cmd.CommandText = "SELECT * FROM m_syoumei_ri WHERE gakuid = @gakuid AND syoumeiid = 2 ORDER BY syoumeino"
        cmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dr5 = cmd.ExecuteReader
        cmd.Dispose()

        Dim regist As DateTime                                              '変数定義
        Dim i As Integer                                    'カウンタ変数

        '発行履歴のリストビューに出力
        ListView1.Items.Clear()

        While Dr5.Read

            ListView1.Items.Add(Dr5("syoumeino").ToString, i)                           '番号
            regist = DateTime.Parse(Dr5("syoumeidate").ToString)                        '登録日付取得
            ListView1.Items(i).SubItems.Add(regist.ToString("gy年MM月dd日", strWare))   '登録日付

            i += 1

        End While

        cmd.Dispose()
        Dr5.Close()

        MessageBox.Show("証明書が発行されました。", "印刷")

        Button3.Enabled = False
        Button4.Enabled = False

        Exit Sub

    End Sub
    ''' <summary>
    ''' After a Yes answer, deletes the selected history entry of the listed student and reloads the
    ''' list; No leaves everything unchanged. The selected number is read before the list is
    ''' cleared.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Dr As SqlDataReader
        Dim cmd As SqlCommand = Cn.CreateCommand()  'SQLコマンド
        Dim result As DialogResult = MessageBox.Show("履歴を削除しますか？", _
                                                     "卒業見込証明書発行", _
                                                     MessageBoxButtons.YesNo, _
                                                     MessageBoxIcon.Question)

        '警告
        Select Case result
            Case DialogResult.Yes
                '処理なし

            Case DialogResult.No
                Exit Sub
        End Select

        ' This matches on number, syoumeiid and the listed student, so another student's row
        ' with the same number stays.
        cmd.CommandText = "DELETE FROM m_syoumei_ri " _
            & "WHERE syoumeiid = 2 AND " _
            & "syoumeino = @syoumeino AND gakuid = @gakuid"
        cmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        cmd.Parameters.AddWithValue("@syoumeino", ListView1.SelectedItems(0).SubItems(0).Text)
        Dr = cmd.ExecuteReader()


        cmd.Dispose()
        Dr.Close()

        '最新の発行履歴を取得
        cmd = Cn.CreateCommand
        cmd.CommandText = "SELECT * FROM m_syoumei_ri WHERE gakuid = @gakuid AND syoumeiid = 2 ORDER BY syoumeino"
        cmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dim Dr5 As SqlDataReader = cmd.ExecuteReader
        cmd.Dispose()

        Dim strWare As New Globalization.CultureInfo("ja-JP")
        Dim regist As DateTime                                              '変数定義
        Dim i As Integer                                    'カウンタ変数

        strWare.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar

        '発行履歴のリストビューに出力
        ListView1.Items.Clear()

        While Dr5.Read

            ListView1.Items.Add(Dr5("syoumeino").ToString, i)                           '番号
            regist = DateTime.Parse(Dr5("syoumeidate").ToString)                        '登録日付取得
            ListView1.Items(i).SubItems.Add(regist.ToString("gy年MM月dd日", strWare))   '登録日付

            i += 1

        End While

        cmd.Dispose()
        Dr5.Close()

        ' The reloaded list has no selection, so reprint and delete stay off until a row is chosen
        ' again.
        Button3.Enabled = False
        Button4.Enabled = False

    End Sub

#End Region

#Region "非コントロール関連"

    ''' <summary>
    ''' Selecting all on click lets a new student number replace the old one by typing.
    ''' </summary>
    Private Sub TextBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles TextBox1.MouseDown '全選択
        TextBox1.SelectAll()
    End Sub
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' TextBox1 supplies gakuid to the Button2 insert, so issuing stays off until Button1 has
        ' loaded the student for the new number.
        Button2.Enabled = False
    End Sub

    ''' <summary>
    ''' Draws a one-page certificate from the text boxes at fixed positions: title, number and issue
    ''' date at the top, name and birth date, the graduation line with department and course, then
    ''' school, title and issuer at the bottom.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim Font1 As New System.Drawing.Font("ＭＳ 明朝", 20)
        Dim Font2 As New System.Drawing.Font("ＭＳ 明朝", 10)
        Dim no As String


        '卒業式...TextBox13
        e.Graphics.DrawString("　卒　業　見　込　証　明　書", Font1, Brushes.Black, 200, 100)

        'フォント開放
        Font1.Dispose()

        ' The number is TextBox9, then TextBox11 padded on the left to six characters and widened
        ' by StrConv with vbWide, then TextBox12; "42" becomes four spaces followed by 42, all in
        ' full-width characters.
        no = TextBox9.Text & StrConv(TextBox11.Text.PadLeft(6), vbWide) & TextBox12.Text

        With e.Graphics

            .DrawString(no, Font2, Brushes.Black, 600, 50) '番号出力
            .DrawString(TextBox4.Text, Font2, Brushes.Black, 600, 80) '年月日出力

            .DrawString("氏名　　" & TextBox2.Text, Font2, Brushes.Black, 600, 300) '氏名
            .DrawString(TextBox5.Text & "生", Font2, Brushes.Black, 600, 330) '生年月日

            .DrawString("上記の者は　" & TextBox13.Text & "　本学", Font2, Brushes.Black, 150, 500) '卒業日

            ' Without a course, the department line carries the closing sentence at y 550; with a
            ' course, the department moves to 530 and the course line with the sentence is drawn
            ' at 560.
            If TextBox14.Text = "" Then
                .DrawString(TextBox3.Text & "を卒業見込であることを証明します。", Font2, Brushes.Black, 150, 550) '所属
            Else
                .DrawString(TextBox3.Text, Font2, Brushes.Black, 150, 530) '所属
                .DrawString(TextBox14.Text & "を卒業見込であることを証明します。", Font2, Brushes.Black, 150, 560) 'コース・専攻

            End If


            .DrawString(TextBox6.Text, Font2, Brushes.Black, 350, 800) '学校名
            .DrawString(TextBox7.Text & "　" & TextBox8.Text, Font2, Brushes.Black, 500, 900) '長と名前

        End With

        Font2.Dispose()

        'プリント終了
        e.HasMorePages = False

    End Sub
#End Region


End Class
