' Runs a Windows form that issues, reprints and tracks grade certificates for a student, backed by
' a SQL Server database. On load it builds the connection string from registry values, opens Cn,
' fills the signer fields from m_syoumei row 3, and restores the grade thresholds and labels from
' a local text file. On close it saves both back. A search by student ID fills the student boxes,
' the issue-history list and the DB array of graded subjects, and only then enables issuing.
' Issuing records a history row and prints through PrintDocument1, whose PrintPage handler lays DB
' out in two columns over as many pages as needed.
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Globalization
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Public Class Form1
    ''' <summary>
    ''' Graded subject rows of the last searched student, grown with ReDim Preserve while reading.
    ''' Only indexes below DBcount are read, and a search that returns no rows leaves the old array
    ''' in place with DBcount at 0.
    ''' </summary>
    Dim DB() As DBFild
    ''' <summary>
    ''' Number of valid entries in DB. PrintPage prints exactly this many, so 0 gives an empty grade
    ''' table.
    ''' </summary>
    Dim DBcount As Integer
    ''' <summary>
    ''' Data rows per printed column. A page holds two columns, so up to 150 subjects, and the grid
    ''' is drawn with this many rows under the header row.
    ''' </summary>
    Const DB_LINE As Integer = 75

    ''' <summary>
    ''' One printed subject line: the raw score, and the grade text that Button1_Click derives from
    ''' it with the threshold boxes.
    ''' </summary>
    Private Structure DBFild
        Dim Gakuid As String
        Dim Name As String
        Dim K_Name As String
        Dim Tensu As Integer    '点数
        Dim Handan As String    '判断
        Dim Kubun As String     '科目区分

    End Structure

    ''' <summary>
    ''' Read by Button5_Click after the selection dialog closes. True means Rgakuid holds the
    ''' student ID to put into the search box.
    ''' </summary>
    Public ReturnDialog As Boolean
    Public Rgakuid As String

    ''' <summary>
    ''' Runs once before the form is shown. A failure while connecting or reading row 3 disables all
    ''' five buttons, yet the settings file is still read because the second Try does not depend on
    ''' the first.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'レジストリよりSQLServerのログインパスワードを読み取り、接続文字列の該当部分に代入

        Try

            Dim key As RegistryKey
            ' OpenSubKey returns Nothing when the key is absent, and the GetValue on the next line
            ' then throws into the Catch that disables the buttons.
            key = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            ' SQL_CN holds the connection string with a placeholder token where the password goes.
            ' SQL_PASSWORD is first passed through DC_password with the fixed second argument, and
            ' the result is put in place of that token.
            DB_Cnnect = key.GetValue("SQL_CN")                                          '接続文字列
            DB_Password = DC_password(key.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")   'パスワード
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            key.Close()
            'データベースに接続 
            Cn.ConnectionString = DB_Cnnect
            Cn.Open()           '接続を開く。

            'SQLコマンドオブジェクトの生成
            Dim sqlCmd As SqlCommand
            sqlCmd = Cn.CreateCommand()
            ' Row 3 of m_syoumei holds the five values shown in TextBox6 to TextBox10, and
            ' Form1_Closed writes the same five columns back to the same row.
            sqlCmd.CommandText = "SELECT * FROM m_syoumei WHERE syomeiid = 3"
            Dim drT As SqlDataReader

            'Queryの実行
            drT = sqlCmd.ExecuteReader
            sqlCmd.Dispose()
            ' If several rows match, the last one read wins. With no row, the boxes keep their
            ' current text.
            While drT.Read()
                TextBox6.Text = drT("school").ToString
                TextBox7.Text = drT("yakusyoku").ToString
                TextBox8.Text = drT("ha_name").ToString
                TextBox9.Text = drT("mei_name").ToString
                TextBox10.Text = drT("syomeigp").ToString
            End While
            drT.Close()

        Catch ex As System.Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False

        End Try

        '単位取得前のテキストファイル読み込み
        Dim path As String = "成績証明書発行.TXT"

        Dim sr As StreamReader = Nothing
        Try
            ' Encoding.Default matches the encoding Form1_Closed writes with, so the Japanese
            ' grade labels read back unchanged. The relative path resolves against the process's
            ' current directory, and a missing file lands in the empty Catch.
            sr = New StreamReader(path, Encoding.Default)
            ' 最後まで読み込む
            Do While sr.EndOfStream = False
                ' Each line carries ten comma-separated fields in the order Form1_Closed writes
                ' them: five pairs of threshold (TextBox23, 21, 19, 17, 15) and grade label
                ' (TextBox22, 20, 18, 16, 14). Only the last line counts. A short line throws at
                ' the first missing field, so the boxes after it keep their text.
                Dim line As String() = sr.ReadLine().Split(",")
                TextBox23.Text = line(0)
                TextBox22.Text = line(1)
                TextBox21.Text = line(2)
                TextBox20.Text = line(3)
                TextBox19.Text = line(4)
                TextBox18.Text = line(5)
                TextBox17.Text = line(6)
                TextBox16.Text = line(7)
                TextBox15.Text = line(8)
                TextBox14.Text = line(9)

            Loop

        Catch ex As Exception
        Finally
            If sr IsNot Nothing Then
                'すべて読み込めた時、閉じる
                sr.Close()
                'リソースを解放する
                sr.Dispose()
            End If
        End Try

        ' Clear also removes the columns, so both are added again. The refresh code puts the issue
        ' number in No and the era-formatted date in the second column.
        ListView1.Clear()
        ListView1.Columns.Add("No", 80)
        ListView1.Columns.Add("発行日", 150)

    End Sub

    ''' <summary>
    ''' Saves the signer fields to row 3 and the grade settings to the text file, then closes Cn.
    ''' Any failure in the database part is swallowed, so the file is still written.
    ''' </summary>
    Private Sub Form1_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed

        Try
            Dim sqlCmd As SqlCommand
            sqlCmd = Cn.CreateCommand()
            ' The five parameters are added once and shared by the SELECT, the UPDATE and the
            ' INSERT, which only change CommandText.
            sqlCmd.Parameters.AddWithValue("@school", TextBox6.Text)
            sqlCmd.Parameters.AddWithValue("@yakusyoku", TextBox7.Text)
            sqlCmd.Parameters.AddWithValue("@ha_name", TextBox8.Text)
            sqlCmd.Parameters.AddWithValue("@mei_name", TextBox9.Text)
            sqlCmd.Parameters.AddWithValue("@syomeigp", TextBox10.Text)
            '証明書情報が存在するかチェック
            sqlCmd.CommandText = "Select * FROM m_syoumei WHERE syomeiid = 3"
            Dim drT As SqlDataReader = sqlCmd.ExecuteReader
            ' The reader must be closed before the next command runs on the same connection, which
            ' is why both branches close it first.
            If drT.Read = True Then

                drT.Close()
                sqlCmd.CommandText = _
                    "UPDATE  m_syoumei SET  " _
                    & "school    = @school, " _
                    & "yakusyoku = @yakusyoku, " _
                    & "ha_name   = @ha_name, " _
                    & "mei_name  = @mei_name, " _
                    & "syomeigp = @syomeigp" _
                    & " WHERE syomeiid = 3"
                Try
                    sqlCmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "データ出力")
                End Try
            Else
                drT.Close()
                ' Creates the row with id 3 so that the next Form1_Load finds it.
                sqlCmd.CommandText = "INSERT INTO m_syoumei (syomeiid,school,yakusyoku,ha_name,mei_name,syomeigp) " _
                & " VALUES ( 3, @school, @yakusyoku, @ha_name, @mei_name, @syomeigp)"
                Try
                    sqlCmd.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "データ出力")
                End Try
            End If

        Catch ex As System.Exception

        End Try

        '単位取得前の設定をテキストファイル出力
        Dim path As String = "成績証明書発行.TXT"

        Dim sw As StreamWriter = Nothing
        Try
            ' False overwrites the file, and the ten values go out as a single line in the order
            ' Form1_Load reads them back.
            sw = New StreamWriter(path, False, Encoding.Default)
            sw.Write(TextBox23.Text & ",")
            sw.Write(TextBox22.Text & ",")
            sw.Write(TextBox21.Text & ",")
            sw.Write(TextBox20.Text & ",")
            sw.Write(TextBox19.Text & ",")
            sw.Write(TextBox18.Text & ",")
            sw.Write(TextBox17.Text & ",")
            sw.Write(TextBox16.Text & ",")
            sw.Write(TextBox15.Text & ",")
            sw.WriteLine(TextBox14.Text) '改行(WriteLine)で閉じる

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため出力できません。" & vbCrLf & ex.Message, "成績証明書発行ファイル出力")
        Finally
            If sw IsNot Nothing Then
                sw.Close()
                'リソースを解放する
                sw.Dispose()
            End If
        End Try

        ' After this, the form runs no more queries on Cn.
        Cn.Close()
        Cn.Dispose()

    End Sub

    ''' <summary>
    ''' Searches by the ID in TextBox1. On a hit it fills the student boxes with era dates, lists
    ''' the issue history and rebuilds DB; on a miss it clears those boxes and sets DBcount to 0.
    ''' Either way, reprint and delete end up off, since the list has no selection after reloading.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim sqlCmd As SqlCommand = Cn.CreateCommand
        sqlCmd.CommandText = "Select * FROM m_gakusei " _
                             & " LEFT JOIN m_gakka " _
                             & " ON m_gakusei.gakkaid = m_gakka.gakkaid " _
                             & " LEFT JOIN m_course" _
                             & " ON m_gakusei.gakkaid = m_course.gakkaid" _
                             & " AND m_gakusei.courseid = m_course.courseid " _
                             & " WHERE gakuid = @gakuid"
        sqlCmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        Dim drT As SqlDataReader = sqlCmd.ExecuteReader
        sqlCmd.Dispose()
        If drT.Read = True Then
            TextBox2.Text = drT("name").ToString
            TextBox3.Text = drT("g_name").ToString
            TextBox25.Text = drT("co_name").ToString
            ' Japanese culture with the Japanese calendar makes g print the era name and y the
            ' year within the era, so every date on the form and the certificate is era-based.
            ' Button2_Click parses TextBox4 back from this form.
            Dim cul As CultureInfo = New CultureInfo("ja-JP")
            cul.DateTimeFormat.Calendar = New JapaneseCalendar()
            TextBox4.Text = Date.Now.ToString("gy年MM月dd日", cul)

            ' An empty column, including NULL, whose ToString is empty, leaves the box blank
            ' instead of reaching Date.Parse.
            If drT("sotsudate").ToString <> "" Then
                Dim tempdate As Date = Date.Parse(drT("sotsudate").ToString)
                TextBox13.Text = tempdate.ToString("gy年MM月dd日", cul)
            Else
                TextBox13.Text = ""
            End If

            If drT("nyudate").ToString <> "" Then
                Dim tempdate As Date = Date.Parse(drT("nyudate").ToString)
                TextBox24.Text = tempdate.ToString("gy年MM月dd日", cul)
            Else
                TextBox24.Text = ""
            End If
            If drT("seinen").ToString <> "" Then
                Dim tempdate As Date = Date.Parse(drT("seinen").ToString)
                TextBox5.Text = tempdate.ToString("gy年MM月dd日", cul)
            Else
                TextBox5.Text = ""
            End If
            drT.Close()
            ' Issuing becomes possible only after a matching student is found. The grade load
            ' below can turn it off again.
            Button2.Enabled = True

            ' Reuses the same command and its @gakuid parameter. Ordering by syoumeino keeps the
            ' list ascending.
            sqlCmd.CommandText = "SELECT * FROM m_syoumei_ri WHERE gakuid = @gakuid AND syoumeiid = 3 ORDER BY syoumeino"
            drT = sqlCmd.ExecuteReader
            sqlCmd.Dispose()
            ListView1.Items.Clear()             ' ListViewの項目をクリア  
            Dim i As Integer
            While drT.Read()
                ' i is both the image index and the position of the new item, which holds because
                ' the list was just cleared and items are added in order.
                ListView1.Items.Add(drT("syoumeino").ToString, i)  'ListView(名前、代表のインデックス)
                Dim tempdate As Date = Date.Parse(drT("syoumeidate").ToString)
                ListView1.Items(i).SubItems.Add(tempdate.ToString("gy年MM月dd日", cul))
                i += 1
            End While
            drT.Close()

            '成績データ取得（卒業検索用）****************************************************************************************************************
            sqlCmd = Cn.CreateCommand()
            ' AND binds tighter than OR, so the rows are all required (必) subjects of the
            ' student's curriculum plus elective (選) subjects with a score recorded. A required
            ' subject with no score row comes back with NULL tensu and is marked ＊ below.
            Dim sqlTmp As String = "SELECT m_gakusei.gakuid, m_gakusei.name, t_risyuu.kamokuid, m_kamoku.k_name, t_risyuu.r_kubun, m_seiseki.tensu " _
                        & " FROM m_gakusei" _
                        & " LEFT JOIN t_risyuu " _
                        & " ON m_gakusei.risyu_p_id = t_risyuu.risyu_p_id" _
                        & " LEFT JOIN m_kamoku " _
                        & " ON t_risyuu.kamokuid = m_kamoku.kamokuid" _
                        & " LEFT JOIN m_seiseki" _
                        & " ON m_seiseki.gakuid = m_gakusei.gakuid" _
                        & " AND t_risyuu.kamokuid = m_seiseki.kamokuid " _
                        & " WHERE m_gakusei.gakuid = @gakuid AND t_risyuu.r_kubun = '必' " _
                        & " OR (m_gakusei.gakuid = @gakuid AND m_seiseki.r_kubun = '選' AND m_seiseki.tensu IS NOT NULL )" _
                        & " ORDER BY kamokuid "
            sqlCmd.CommandText = sqlTmp
            ' The fresh command needs its own @gakuid parameter.
            sqlCmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)

            Dim drS As SqlDataReader = sqlCmd.ExecuteReader
            sqlCmd.Dispose()
            Dim i2 As Integer
            Try
                While drS.Read()
                    ' ReDim Preserve DB(i2) makes the array exactly i2 + 1 long, so the first row
                    ' of a new search also drops any rows left from the previous one.
                    ReDim Preserve DB(i2)
                    DB(i2).Gakuid = drS.Item("gakuid").ToString          '学生ID
                    DB(i2).Name = drS.Item("name").ToString             '学生名
                    DB(i2).K_Name = drS.Item("k_name").ToString         '科目名
                    DB(i2).Kubun = drS.Item("r_kubun").ToString         '必修選択区分
                    If drS.Item("tensu").ToString <> "" Then
                        DB(i2).Tensu = drS.Item("tensu")                '点数
                        ' Thresholds are checked from the highest down, so each score gets the first
                        ' grade whose lower bound it reaches. With the defaults 80/70/60/0/0, a score
                        ' of 75 gives 良 and 59 gives 不. The boxes are read at search time, so a
                        ' threshold edited later has no effect until the next search. An empty box
                        ' makes CType throw, and the Catch below reports it.
                        If DB(i2).Tensu >= CType(TextBox23.Text, Integer) Then
                            DB(i2).Handan = TextBox22.Text
                        ElseIf DB(i2).Tensu >= CType(TextBox21.Text, Integer) Then
                            DB(i2).Handan = TextBox20.Text
                        ElseIf DB(i2).Tensu >= CType(TextBox19.Text, Integer) Then
                            DB(i2).Handan = TextBox18.Text
                        ElseIf DB(i2).Tensu >= CType(TextBox17.Text, Integer) Then
                            DB(i2).Handan = TextBox16.Text
                        ElseIf DB(i2).Tensu >= CType(TextBox15.Text, Integer) Then
                            DB(i2).Handan = TextBox14.Text
                        ElseIf DB(i2).Tensu <= -1 Then                    '-1点は授業中を表す得点
                            DB(i2).Handan = "＊"
                        Else
                            DB(i2).Handan = "未"
                        End If
                    Else
                        DB(i2).Handan = "＊"                            '点数がNothingは授業中を表す"＊"
                    End If
                    i2 += 1
                    ' A row whose chosen grade label box is empty gets an empty Handan. i2 is
                    ' stepped back so the next row overwrites that slot and DBcount leaves it out,
                    ' which drops the subject from the certificate; if TextBox16 is empty, every
                    ' score in its band disappears from the printout.
                    If DB(i2 - 1).Handan = "" Then
                        ReDim Preserve DB(i2 - 1)
                        i2 -= 1
                    End If
                End While
                DBcount = i2
            Catch ex As Exception
                ' A threshold box that does not convert (an empty one) stops the load: issuing waits
                ' for a search that loads every grade.
                Button2.Enabled = False
                MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            Finally
                drS.Close()
            End Try
        Else
            drT.Close()

            TextBox2.Text = ""
            TextBox13.Text = ""
            TextBox3.Text = ""
            TextBox25.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            TextBox24.Text = ""
            ' With DBcount at 0, a later printout has an empty grade table.
            DBcount = 0
            ListView1.Items.Clear()             ' ListViewの項目をクリア 
            Button2.Enabled = False
        End If

        Button3.Enabled = False
        Button4.Enabled = False


    End Sub

    ''' <summary>
    ''' Reprint and delete both act on SelectedItems(0), so they are enabled only while a history
    ''' entry is selected.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        '一覧が選択されたとき
        If ListView1.SelectedItems.Count = 0 Then
            Button3.Enabled = False
            Button4.Enabled = False
        Else
            Button3.Enabled = True
            Button4.Enabled = True
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        '証明書再発行
        Dim issueDate As String = TextBox4.Text
        ' This number becomes part of the certificate number drawn in PrintPage.
        TextBox11.Text = ListView1.SelectedItems(0).SubItems(0).Text        '選択された発行番号を左下テキストボックスに表示
        ' Overwrites the issue number and date with the selected entry's, so the reprint shows the
        ' original values. The issue date comes back after printing, so a new issue is logged with it.
        TextBox4.Text = ListView1.SelectedItems(0).SubItems(1).Text         '選択された発行日を表示

        'もう一度印刷
        With PrintDocument1.DefaultPageSettings
            ' Margins are in hundredths of an inch: 8 mm is 8 / 25.4 * 100 = 31.49, truncated to
            ' 31.
            Dim Margin As Integer = Int(8 / 25.4 * 100)
            .Landscape = False
            .Margins = New Margins(Margin, Margin, Margin, Margin)
        End With
        ' Print raises PrintPage once per page until HasMorePages is False. A reprint writes no
        ' history row.
        PrintDocument1.Print()
        TextBox4.Text = issueDate
        MessageBox.Show("証明書が再発行されました。", "印刷")

    End Sub

    ''' <summary>
    ''' Takes the next number in the group from TextBox10, records the history row with the issue
    ''' date from TextBox4, prints unless CheckBox1 is ticked, then reloads the history list.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '新規発行
        Dim sqlCmd As SqlCommand
        sqlCmd = Cn.CreateCommand()
        '最新の発行番号を取得して番号を設定（発行番号)と発行対象年（発行グループ）
        sqlCmd.CommandText = "Select syoumeino FROM m_syoumei_ri " _
                           & " WHERE syoumeigp = @syoumeigp" _
                           & " ORDER BY　syoumeino　DESC"
        sqlCmd.Parameters.AddWithValue("@syoumeigp", TextBox10.Text)
        Dim drT As SqlDataReader = sqlCmd.ExecuteReader
        sqlCmd.Dispose()
        Dim cul As CultureInfo = New CultureInfo("ja-JP")
        cul.DateTimeFormat.Calendar = New JapaneseCalendar()

        If drT.Read = True Then
            '追加発行
            Dim seno As Integer
            seno = CType(drT("syoumeino"), Integer)
            seno += 1
            TextBox11.Text = seno.ToString
        Else
            '新規発行
            TextBox11.Text = "1"
        End If

        '発行履歴を登録
        drT.Close()
        ' TextBox4 holds the era date set by Button1_Click. 元年 is turned into 1年 so that the first
        ' year of an era reaches Date.Parse as a number.
        Dim Nendate As Date = Date.Parse(TextBox4.Text.Replace("元年", "1年"))
        sqlCmd.CommandText = "INSERT INTO m_syoumei_ri (syoumeiid,syoumeino,syoumeigp,syoumeidate,gakuid) " _
            & " VALUES ( 3, @syoumeino, @syoumeigp, @syoumeidate, @gakuid)"
        ' @syoumeigp from the number query is still attached to this command, and the INSERT
        ' reuses it.
        sqlCmd.Parameters.AddWithValue("@syoumeino", TextBox11.Text)
        ' The date is stored as a four-digit-year string, which the list refresh parses and shows
        ' in era form again.
        sqlCmd.Parameters.AddWithValue("@syoumeidate", Nendate.ToString("yyyy年MM月dd日"))
        sqlCmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        drT = sqlCmd.ExecuteReader
        sqlCmd.Dispose()
        drT.Close()

        ' A ticked CheckBox1 records the issue without printing.
        If CheckBox1.Checked = False Then
            '印刷
            With PrintDocument1.DefaultPageSettings
                ' Same 31-unit margins as the reprint in Button3_Click.
                Dim Margin As Integer = Int(8 / 25.4 * 100)
                .Landscape = False
                .Margins = New Margins(Margin, Margin, Margin, Margin)
            End With
            PrintDocument1.Print()
        End If

        'リストを更新
        sqlCmd = Cn.CreateCommand
        sqlCmd.CommandText = "SELECT * FROM m_syoumei_ri WHERE gakuid = @gakuid AND syoumeiid = 3 ORDER BY syoumeino"
        sqlCmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
        drT = sqlCmd.ExecuteReader
        sqlCmd.Dispose()
        ListView1.Items.Clear()             ' ListViewの項目をクリア  
        Dim i As Integer
        While drT.Read()
            ListView1.Items.Add(drT("syoumeino").ToString, i)  'ListView(名前、代表のインデックス)
            Dim tempdate As Date = Date.Parse(drT("syoumeidate").ToString)
            ListView1.Items(i).SubItems.Add(tempdate.ToString("gy年MM月dd日", cul))
            i += 1
        End While
        sqlCmd.Dispose()
        drT.Close()

        MessageBox.Show("証明書が発行されました。", "印刷")

        'ボタンをOFF
        Button3.Enabled = False
        ' The reloaded list has no selection, so reprint and delete are turned off.
        Button4.Enabled = False

    End Sub

    ''' <summary>
    ''' Draws one page: title, header fields, a grid of one header row plus DB_LINE data rows, and
    ''' up to 150 subjects from DB, the first 75 down the left column and the next 75 down the
    ''' right. When a page fills, it sets HasMorePages and the next call continues from idx.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage


        ' Static keeps the next subject index between PrintPage calls. The final page resets it to
        ' 0 so that the next print job starts from the first subject.
        Static idx As Integer = 0
        Dim tmp As String

        Dim row As Integer = 0          '行数
        Dim Height As Single            '１行の高さ

        Dim Font18M As Font             '標題Font
        Dim Font9M As Font              'レポート内Font



        Dim x1 As Integer               '左列科目名
        Dim x2 As Integer               '左列判定
        Dim x3 As Integer               '右列科目名
        Dim x4 As Integer               '右列判定
        Dim x5 As Integer               '表の右端

        Dim y1 As Integer               'y座標(表の上端)
        Dim y2 As Integer               'y座標
        Dim CrLR As Integer = 0         '印字済み科目数

        Font18M = New Font("ＭＳ 明朝", 20)
        Font9M = New Font("ＭＳ 明朝", 8)    '8ポイントのフォントを作成する。

        '　用紙情報取得には、ev.PageBounds、ev.Marginboundsがある。
        ev.Graphics.DrawString("　成　績　証　明　書", Font18M, Brushes.Black, 250, 50)
        Font18M.Dispose()             'タイトルFont破棄

        'マージン情報等の取得
        Dim b As Rectangle = ev.MarginBounds
        Dim left As Integer = b.Left
        Dim top As Integer = b.Top


        Dim line1 As Integer

        Height = Font9M.GetHeight(ev.Graphics)  'レポート印字標準内容の設定　行の高さを計算する
        row = 9                                        '表の開始行
        x1 = left
        ' Column widths are fixed in page units: 340 for each subject name and 30 for each grade,
        ' 740 in total from the left margin.
        x2 = x1 + 340
        x3 = x2 + 30
        x4 = x3 + 340
        x5 = x4 + 30
        y1 = top + Height * row
        CrLR = 0

        '科目横線　１行目
        ev.Graphics.DrawLine(Pens.Black, x1, y1, x5, y1)

        '科目横線　内容
        line1 = 0
        ' Draws DB_LINE + 1 lines, at rows 10 through 85 counted from the top margin. The loop
        ' leaves y2 at row 84, so y4 below ends the vertical lines at row 85.
        Do
            y2 = top + Height * (row + line1)
            ev.Graphics.DrawLine(Pens.Black, x1, y2 + Height, x5, y2 + Height)
            line1 = line1 + 1
        Loop While line1 <= DB_LINE


        Dim y3 As Integer = top + Height * 9                           '罫線の開始位置　１行目（固定）
        Dim y4 As Integer = y2 + Height                                '罫線の終了位置　最終行位置

        '科目横線　縦罫線
        With ev.Graphics
            .DrawLine(Pens.Black, x1, y3, x1, y4)
            .DrawLine(Pens.Black, x2, y3, x2, y4)
            .DrawLine(Pens.Black, x3, y3, x3, y4)
            .DrawLine(Pens.Black, x4, y3, x4, y4)
            .DrawLine(Pens.Black, x5, y3, x5, y4)
        End With

        '科目見出し

        y2 = top + Height * row
        With ev.Graphics
            '左２行
            .DrawString("科目名", Font9M, Brushes.Black, x1, y2)              '１列目KAMOKU
            .DrawString("判定", Font9M, Brushes.Black, x2, y2)          '２列目CODE
            '右２行
            .DrawString("科目名", Font9M, Brushes.Black, x3, y2)              '１列目CODE
            .DrawString("判定", Font9M, Brushes.Black, x4, y2)              '２列目KAMOKU
        End With

        '学生氏名、学生ID、コース(卒業証明:卒後, 在籍証明:専攻など）
        With ev.Graphics
            ' Certificate number: the TextBox9 text, the issue number right-aligned in six
            ' characters and turned full-width, then TextBox12. Issue number 42 becomes four
            ' full-width spaces followed by ４２.
            tmp = TextBox9.Text & StrConv(TextBox11.Text.PadLeft(6), VbStrConv.Wide) & TextBox12.Text
            .DrawString(tmp, Font9M, Brushes.Black, 600, 50)               '証明書番号

            '学生情報表
            .DrawString("入学年月日　" & TextBox24.Text, Font9M, Brushes.Black, 100, 100)             '入学年月日
            .DrawString("卒業(見込)日" & TextBox13.Text, Font9M, Brushes.Black, 100, 120)             '卒業年月日
            .DrawString("学生番号　" & TextBox1.Text, Font9M, Brushes.Black, 450, 120)                '学生番号
            .DrawString("氏名　　" & TextBox2.Text, Font9M, Brushes.Black, 600, 100)                '氏名
            .DrawString(TextBox5.Text & "生", Font9M, Brushes.Black, 600, 120)                     '生年月日
            .DrawString(TextBox3.Text, Font9M, Brushes.Black, 300, 100)                 '学科
            .DrawString(TextBox25.Text, Font9M, Brushes.Black, 300, 110)                'コース

            .DrawString("＊は履修中の科目を示す。", Font9M, Brushes.Black, 200, 1000)
            .DrawString("上記の通り相違ないことを証明する。", Font9M, Brushes.Black, 500, 1000)             '証明言葉
            ' During a reprint, Button3_Click has swapped the original issue date into TextBox4.
            .DrawString(TextBox4.Text, Font9M, Brushes.Black, 650, 1030)              '発行日
            .DrawString(TextBox6.Text, Font9M, Brushes.Black, 350, 1050)              '学校名
            .DrawString(TextBox7.Text & "　" & TextBox8.Text, Font9M, Brushes.Black, 600, 1070)              '学校長


        End With


        '科目名
        row = 10

        Dim i As Integer
        For i = idx To DBcount - 1

            ' After 75 subjects, the row counter goes back to the top so the next 75 fill the
            ' right column alongside.
            If CrLR = DB_LINE Then              '右列に移る位置なら
                row = 10
            End If
            y2 = top + Height * row + 1

            If CrLR < DB_LINE Then
                '左２行
                With ev.Graphics
                    .DrawString(DB(i).K_Name, Font9M, Brushes.Black, x1, y2)              '１列目KAMOKU
                    .DrawString(DB(i).Handan, Font9M, Brushes.Black, x2, y2)          '２列目CODE
                End With
            Else
                '右２行
                With ev.Graphics
                    .DrawString(DB(i).K_Name, Font9M, Brushes.Black, x3, y2)              '１列目CODE
                    .DrawString(DB(i).Handan, Font9M, Brushes.Black, x4, y2)              '２列目KAMOKU
                End With
            End If

            row = row + 1                       '印刷の行数を＋１

            idx += 1                           '次に印字するデータ位置＋１
            CrLR += 1                          'このページの印字数を＋1
            ' The page-break check is skipped for the last subject, so exactly 150 subjects fit on
            ' one page with no blank page after. With 200 subjects, page one prints 0 to 149 and
            ' page two prints 150 to 199 in its left column.
            If i <> DBcount - 1 Then                               'まだ最後のデータではない
                '改頁して印刷
                If CrLR = DB_LINE * 2 Then
                    ev.HasMorePages = True
                    Font9M.Dispose()
                    Exit Sub
                End If
            End If
        Next i

        ' Reached once every subject is printed. With DBcount at 0 the loop body never runs and
        ' only the frame and header fields are drawn.
        ev.HasMorePages = False
        idx = 0
        Font9M.Dispose()
    End Sub

    ''' <summary>
    ''' Selecting the whole ID on click lets a newly typed ID replace the old one.
    ''' </summary>
    Private Sub TextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseDown
        '学生ＩＤテキストボックスリセット
        TextBox1.SelectAll()
    End Sub

    ''' <summary>
    ''' After a Yes answer, deletes the selected history entry matched by number, student and id 3,
    ''' then reloads the list.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        '履歴削除ボタン
        Dim ret As DialogResult = MessageBox.Show("履歴を削除しますか？", "卒業証明書発行", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        'YesNoメッセージ　表示
        If ret = Windows.Forms.DialogResult.Yes Then
            Dim sqlCmd As SqlCommand
            sqlCmd = Cn.CreateCommand()
            sqlCmd.CommandText = "DELETE FROM m_syoumei_ri" _
                              & " WHERE syoumeiid = 3 AND syoumeino = @syoumeino AND gakuid = @gakuid"
            sqlCmd.Parameters.AddWithValue("@syoumeino", ListView1.SelectedItems(0).SubItems(0).Text)
            sqlCmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
            Dim dr As SqlDataReader = sqlCmd.ExecuteReader
            sqlCmd.Dispose()
            dr.Close()

            'リストを更新
            sqlCmd = Cn.CreateCommand()
            sqlCmd.CommandText = "SELECT * FROM m_syoumei_ri WHERE gakuid = @gakuid AND syoumeiid = 3 ORDER BY syoumeino"
            sqlCmd.Parameters.AddWithValue("@gakuid", TextBox1.Text)
            dr = sqlCmd.ExecuteReader
            sqlCmd.Dispose()
            Dim cul As CultureInfo = New CultureInfo("ja-JP")
            cul.DateTimeFormat.Calendar = New JapaneseCalendar()

            ListView1.Items.Clear()             ' ListViewの項目をクリア  
            Dim i As Integer
            While dr.Read()
                ListView1.Items.Add(dr("syoumeino").ToString, i)  'ListView(名前、代表のインデックス)
                Dim tempdate As Date = Date.Parse(dr("syoumeidate").ToString)
                ListView1.Items(i).SubItems.Add(tempdate.ToString("gy年MM月dd日", cul))
                i += 1
            End While
            sqlCmd.Dispose()
            dr.Close()

            'ボタンをOFF
            Button3.Enabled = False
            Button4.Enabled = False

        ElseIf ret = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Any edit to the ID, including the one Button5_Click makes, disables issuing until Button1
    ''' finds a student, so issuing follows a search for the ID currently shown.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Button2.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens Form2 modally and reads ReturnDialog and Rgakuid once it closes. A chosen ID replaces
    ''' the search box and the old student's boxes and list are cleared, so Button1 must still be
    ''' pressed before issuing.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        '卒業生抽出
        Form2.ShowDialog()          '卒業者表示フォームの呼び出し。


        If ReturnDialog = True Then               '抽出されたデータを指定
            TextBox1.Text = Rgakuid
            TextBox2.Text = ""
            TextBox13.Text = ""
            TextBox3.Text = ""
            TextBox25.Text = ""
            TextBox4.Text = ""
            TextBox5.Text = ""
            TextBox24.Text = ""
            ListView1.Items.Clear()             ' ListViewの項目をクリア 
            Button2.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Threshold boxes accept only digits and Backspace from the keyboard, so a negative threshold
    ''' cannot be typed. The same rule is repeated for TextBox21, 19, 17 and 15.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        If e.KeyChar < "0" Or e.KeyChar > "9" Then
            If e.KeyChar <> ChrW(Keys.Back) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        If e.KeyChar < "0" Or e.KeyChar > "9" Then
            If e.KeyChar <> ChrW(Keys.Back) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress

        If e.KeyChar < "0" Or e.KeyChar > "9" Then
            If e.KeyChar <> ChrW(Keys.Back) Then
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        If e.KeyChar < "0" Or e.KeyChar > "9" Then
            If e.KeyChar <> ChrW(Keys.Back) Then
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        If e.KeyChar < "0" Or e.KeyChar > "9" Then
            If e.KeyChar <> ChrW(Keys.Back) Then
                e.Handled = True
            End If
        End If

    End Sub
End Class
