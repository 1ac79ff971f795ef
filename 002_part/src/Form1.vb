' Prints a student address list for one department, course, grade and class. On load the form
' opens a SQL Server connection from a registry setting and fills the pick lists, and each later
' change of a pick list clears the lists after it and disables printing. Only when the address
' type is chosen with every other list set does the form query the matching students whose sotsuid
' is 0, join the chosen kind of address, and copy the rows into the DB array with DBcount as its
' length. Button1 then sets the page layout and either previews or prints, and PrintPage draws a
' ruled grid with three text rows per student, carrying its position between pages in static
' variables.
Imports System.Data.SqlClient

Public Class Form1

    ''' <summary>
    ''' One row of the address query; each field holds the column's text, and NULL columns from the
    ''' left join become empty strings through ToString.
    ''' </summary>
    Private Structure DBFild  'DBデータ構造体

        Dim No As String     '番号
        Dim Name As String   '名称
        Dim gakuid As String   '学籍番号
        Dim atesaki As String  '宛先名称
        Dim zip As String        '郵便番号
        Dim add1 As String      '住所１
        Dim add2 As String        '住所２
        Dim add3 As String        '住所３
        Dim tel1 As String        '電話番号１
        Dim tel2 As String       '電話番号２
        Dim mailadd As String       'メールアドレス

    End Structure

    ''' <summary>
    ''' Filled by ComboBox1_SelectedIndexChanged and read by PrintDocument1_PrintPage; a query with
    ''' no rows leaves the previous array in place, so only DBcount tells how many entries are
    ''' current.
    ''' </summary>
    Private DB() As DBFild    'テーブルデータ
    ''' <summary>
    ''' Number of valid entries in DB; zero blocks printing in Button1_Click.
    ''' </summary>
    Private DBcount As Integer
    ''' <summary>
    ''' The printed-line limit before a page break.
    ''' </summary>
    Private Const DB_LINE As Integer = 100

    ''' <summary>
    ''' Runs before any pick list can be used: builds the connection string, opens the connection Cn
    ''' that every later query reuses, and fills the department, class, grade and address-type
    ''' lists. Any failure, including a missing registry key, lands in the Catch, shows the error
    ''' and leaves Button1 disabled.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DBcount = 0

        Button1.Enabled = False

        Try

            Dim regkey As Microsoft.Win32.RegistryKey
            regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey( _
             "software\jalmetra\学生管理システム")

            DB_Cnnect = regkey.GetValue("SQL_CN")
            DB_Password = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")

            ' The stored connection string holds a placeholder that is replaced by the value
            ' returned by DC_password, so the password is read from its own registry value.
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)

            regkey.Close()

            Cn.ConnectionString = DB_Cnnect

            Cn.Open()

            Dim Sql As SqlClient.SqlCommand = Cn.CreateCommand
            Sql.CommandText = "SELECT * FROM m_gakka"
            Dim R As SqlDataReader = Sql.ExecuteReader
            Sql.Dispose()

            While R.Read
                ' Each item shows the name and carries the id as its ItemCode, which the later
                ' queries pass as parameters.
                ComboBox3.Items.Add(New ComboItem(R!g_name.ToString, R!gakkaid.ToString))
            End While

            ' Nothing is preselected, so the user must choose each list and its change handler
            ' runs.
            ComboBox3.SelectedIndex = -1

            R.Close()


            Sql.CommandText = "SELECT * FROM m_class"
            R = Sql.ExecuteReader
            Sql.Dispose()

            While R.Read
                ComboBox5.Items.Add(New ComboItem(R!c_name.ToString, R!classid.ToString))
            End While

            ComboBox5.SelectedIndex = -1

            R.Close()

            ' Grades are fixed at 1 to 6 rather than read from a table; shown text and code are
            ' the same.
            ComboBox4.Items.Add(New ComboItem("1", "1"))
            ComboBox4.Items.Add(New ComboItem("2", "2"))
            ComboBox4.Items.Add(New ComboItem("3", "3"))
            ComboBox4.Items.Add(New ComboItem("4", "4"))
            ComboBox4.Items.Add(New ComboItem("5", "5"))
            ComboBox4.Items.Add(New ComboItem("6", "6"))


            ComboBox4.SelectedIndex = -1

            ' Address-type codes 0 to 3 become the @add_id that picks which m_add rows are joined
            ' to each student.
            ComboBox1.Items.Add(New ComboItem("学生住所", "0"))
            ComboBox1.Items.Add(New ComboItem("保護者住所", "1"))
            ComboBox1.Items.Add(New ComboItem("両親住所", "2"))
            ComboBox1.Items.Add(New ComboItem("会計住所", "3"))

            ComboBox1.SelectedIndex = -1


        Catch exp As Exception

            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & exp.Message, "学生管理システム")
            Button1.Enabled = False

            Exit Sub

        End Try


    End Sub

    ''' <summary>
    ''' Closes the connection opened in Form1_Load.
    ''' </summary>
    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        '終了時の処理

        Cn.Close()
        Cn.Dispose()

    End Sub

    ''' <summary>
    ''' Changing the department invalidates grade, class and address type and reloads the course
    ''' list with the courses whose gakkaid matches. Clearing ComboBox1 also fires its handler,
    ''' which again leaves Button1 disabled.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ComboBox1.SelectedIndex = -1

        Button1.Enabled = False

        If ComboBox3.Text <> "" Then

            Dim gakka As String = String.Empty
            gakka = DirectCast(ComboBox3.SelectedItem, ComboItem).ItemCode
            Dim counts As Integer = 0

            Dim Sql As SqlClient.SqlCommand = Cn.CreateCommand
            Sql.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
            Sql.Parameters.AddWithValue("@gakkaid", gakka)
            Dim R As SqlDataReader = Sql.ExecuteReader
            Sql.Dispose()

            ' Cleared before the reader loop so the list holds only this department's courses.
            ComboBox10.Items.Clear()

            While R.Read

                ComboBox10.Items.Add(New ComboItem(R!co_name.ToString, R!courseid.ToString))

                counts = counts + 1

            End While

            R.Close()

            ' When a department has no courses, one blank item with code 00 is added and selected,
            ' so the ComboBox10.SelectedIndex <> -1 test in ComboBox1_SelectedIndexChanged still
            ' passes and the student query uses courseid 00.
            If counts = 0 Then

                ComboBox10.Items.Add(New ComboItem("", "00"))
                ComboBox10.SelectedIndex = 0

            Else
                ComboBox10.SelectedIndex = -1
            End If

        End If


    End Sub

    ''' <summary>
    ''' Changing the grade clears class and address type; department and course stay.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ComboBox5.SelectedIndex = -1
        ComboBox1.SelectedIndex = -1

        Button1.Enabled = False

    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged

        ' Another course needs its rows loaded again: the address type is chosen anew.
        ComboBox1.SelectedIndex = -1

        Button1.Enabled = False

    End Sub

    ''' <summary>
    ''' Changing the class clears only the address type, so the address type has to be the last list
    ''' chosen before printing.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged

        ComboBox1.SelectedIndex = -1

        Button1.Enabled = False

    End Sub

    ''' <summary>
    ''' The only place that loads DB and enables Button1. It queries only when department, course,
    ''' grade, class and address type are all set, so when another handler clears the address type
    ''' this just disables printing.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        Button1.Enabled = False

        If ComboBox3.Text <> "" AndAlso ComboBox10.SelectedIndex <> -1 AndAlso ComboBox4.Text <> "" AndAlso ComboBox5.Text <> "" AndAlso ComboBox1.Text <> "" Then

            Dim gakka As String = String.Empty
            gakka = DirectCast(ComboBox3.SelectedItem, ComboItem).ItemCode
            Dim course As String = String.Empty
            course = DirectCast(ComboBox10.SelectedItem, ComboItem).ItemCode
            Dim gakuunen As String = String.Empty
            gakuunen = DirectCast(ComboBox4.SelectedItem, ComboItem).ItemCode
            Dim classid As String = String.Empty
            classid = DirectCast(ComboBox5.SelectedItem, ComboItem).ItemCode
            Dim zyuusyotype As String = String.Empty
            zyuusyotype = DirectCast(ComboBox1.SelectedItem, ComboItem).ItemCode

            Dim Sql As SqlClient.SqlCommand = Cn.CreateCommand

            ' The left join keeps every matching student even without an address row of the chosen
            ' type; such a student prints with blank address fields. Filtering m_add by add_id
            ' inside the subquery, before the join, is what keeps those students in the result.
            Dim syukutext As String = "SELECT syu_no,m_gakusei.gakuid, m_gakusei.name, " & _
                " atesaki,zip,add1,add2,add3,tel1,tel2,mailadd " & _
                " FROM m_gakusei " & _
                " LEFT JOIN (SELECT * FROM m_add WHERE add_id = @add_id ) AS m_add2   " & _
                " ON m_gakusei.gakuid = m_add2.gakuid " & _
                " WHERE m_gakusei.gakkaid = @gakkaid AND " & _
                "  m_gakusei.courseid = @courseid AND " & _
                "  m_gakusei.gakunen = @gakunen AND " & _
                "  m_gakusei.classid = @classid AND " & _
                "  m_gakusei.sotsuid = 0 "

            ' Rows come out by syu_no, then gakuid, which is the order they are printed in.
            syukutext = syukutext & " ORDER BY syu_no, gakuid "

            Sql.CommandText = syukutext
            Sql.Parameters.AddWithValue("@add_id", zyuusyotype)
            Sql.Parameters.AddWithValue("@gakkaid", gakka)
            Sql.Parameters.AddWithValue("@courseid", course)
            Sql.Parameters.AddWithValue("@gakunen", gakuunen)
            Sql.Parameters.AddWithValue("@classid", classid)

            Dim R As SqlDataReader = Sql.ExecuteReader
            Sql.Dispose()

            ' Starts at zero on each call, so DB is rebuilt from index 0 for every query.
            Dim count As Integer

            While R.Read

                ' Resizes the array to count + 1 elements, keeping earlier rows; for three rows DB
                ' ends with indices 0 to 2 and DBcount becomes 3.
                ReDim Preserve DB(count)

                DB(count).No = R!syu_no.ToString
                DB(count).gakuid = R!gakuid.ToString
                DB(count).Name = R!name.ToString

                DB(count).atesaki = R!atesaki.ToString
                DB(count).zip = R!zip.ToString
                DB(count).add1 = R!add1.ToString
                DB(count).add2 = R!add2.ToString
                DB(count).add3 = R!add3.ToString
                DB(count).tel1 = R!tel1.ToString
                DB(count).tel2 = R!tel2.ToString
                DB(count).mailadd = R!mailadd.ToString

                count = count + 1

            End While

            ' A query with no rows sets DBcount to 0 while DB keeps its old contents.
            DBcount = count

            R.Close()

            ' Enabled even when no rows matched; the empty case is reported on click.
            Button1.Enabled = True

        End If


    End Sub

    ''' <summary>
    ''' Refuses to print an empty list, then sets the page layout and lets the user choose preview,
    ''' direct print or cancel; preview and print both raise PrintDocument1_PrintPage once per page.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        '印刷処理
        If DBcount = 0 Then

            MessageBox.Show("何も登録されていないので印刷できません。", "学生住所一覧")
            Exit Sub

        End If


        Dim pagesets As System.Drawing.Printing.PageSettings
        Dim ans As DialogResult
        Dim printing_param As Integer

        'ページの設定を初期化する
        pagesets = PrintDocument1.DefaultPageSettings

        ' An 8 mm margin in hundredths of an inch, the unit Margins uses: 8 / 25.4 * 100 = 31.49,
        ' which Int truncates to 31.
        printing_param = Int(8 / 25.4 * 100)

        '大きさ指定
        With pagesets

            .Landscape = False 'A4縦
            .Margins = New System.Drawing.Printing.Margins(printing_param, printing_param, _
                                                           printing_param, printing_param)
        End With

        'プレビュー表示
        ans = MessageBox.Show("印刷プレビューを表示しますか？", _
                              "学生住所一覧", _
                              MessageBoxButtons.YesNoCancel, _
                              MessageBoxIcon.Question _
                             )

        Select Case ans

            Case DialogResult.Yes
                ' Zoom 1.0 shows the page at full size.
                PrintPreviewDialog1.PrintPreviewControl.Zoom = 1.0
                PrintPreviewDialog1.ShowDialog()


            Case DialogResult.No

                ' Mono's print preview leaves its own preview controller on the document: hand it a
                ' standard one, so that this prints to the printer.
                PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController()
                PrintDocument1.Print()

            Case Else
                Exit Sub

        End Select


    End Sub

    ''' <summary>
    ''' Draws one page: the selection header, a ruled grid of 35 three-row blocks, the column
    ''' captions in the first block and up to 34 students below it. The static prn_point (next DB
    ''' index) and page_no survive between calls, so each call resumes where the last page stopped;
    ''' both are reset when the last record is printed, so the next preview or print starts again
    ''' from the first student.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
    Handles PrintDocument1.PrintPage

        'ページの印刷処理
        '一度だけ初期化
        Static prn_point As Integer = 0
        Static page_no As Integer = 0
        Dim line As Integer '行位置
        Dim count As Integer '行数
        Dim prn_count As Integer '改行数

        Dim syo_a As Integer
        Dim syo_b As Integer
        Dim syo_c As Integer
        Dim syo_d As Integer
        Dim syo_e As Integer
        Dim syo_f As Integer
        Dim syo_g As Integer
        Dim syo_i As Integer

        Dim text_a As Integer
        Dim text_b As Integer
        Dim text_c As Integer
        Dim text_f As Integer
        Dim text_g As Integer

        Dim rowline As Integer
        Dim count_line As Integer
        Dim lry As Integer

        'タイトル項目

        prn_count = 0

        ' Both fonts are created on each call and disposed before it returns: titlefont after the
        ' header, rowfont on either exit.
        Dim titlefont As New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
        Dim rowfont As New System.Drawing.Font("ＭＳ Ｐゴシック", 7)
        Dim pageleft As Integer
        Dim pagetop As Integer
        Dim pageHeight As Single

        'ページサイズを測定。ランドスケープの場合は話が違ってくるので要注意
        pageleft = e.MarginBounds.Left + 25
        pagetop = e.MarginBounds.Top
        ' Every y position below is pagetop plus a whole number of row-font heights.
        pageHeight = rowfont.GetHeight(e.Graphics)

        e.Graphics.DrawString("学生住所一覧（" & ComboBox1.Text & "）", _
                                titlefont, _
                                Brushes.Black, _
                                pageleft, _
                                pagetop _
                                )

        e.Graphics.DrawString(ComboBox3.Text, _
                              rowfont, _
                              Brushes.Black, _
                              pageleft, _
                              pagetop + pageHeight * 2 _
                              )

        e.Graphics.DrawString(ComboBox10.Text, _
                      rowfont, _
                      Brushes.Black, _
                      pageleft, _
                      pagetop + pageHeight * 3 _
                      )

        e.Graphics.DrawString("学年：" & ComboBox4.Text, _
                             rowfont, _
                             Brushes.Black, _
                             pageleft, _
                             pagetop + pageHeight * 4 _
                             )

        e.Graphics.DrawString("クラス：" & ComboBox5.Text, _
                             rowfont, _
                             Brushes.Black, _
                             pageleft, _
                             pagetop + pageHeight * 5 _
                             )


        ' The page number sits at a fixed x of 730 on the class row, not relative to the margin.
        e.Graphics.DrawString("Page：" & (page_no + 1).ToString, _
                                rowfont, _
                                Brushes.Black, _
                                730, _
                                pagetop + pageHeight * 5 _
                               )

        titlefont.Dispose()

        '印刷開始行位置

        line = 6

        ' Column edges for the first row of each block: name, zip, addressee, then one more cell;
        ' syo_e ends at pageleft + 750.
        syo_a = pageleft
        syo_b = syo_a + 135
        syo_c = syo_b + 65
        syo_d = syo_c + 135
        syo_e = syo_d + 415

        ' Second row: student number and address; text_c = pageleft + 135 + 615 = pageleft + 750,
        ' the same right edge as the first row.
        text_a = pageleft
        text_b = text_a + 135
        text_c = text_b + 615

        ' Third row: attendance number, two phone numbers and mail address; text_g = pageleft +
        ' 135 + 100 + 100 + 415 = pageleft + 750 as well.
        syo_f = pageleft
        syo_g = syo_f + 135
        syo_i = syo_g + 100
        text_f = syo_i + 100
        text_g = text_f + 415

        lry = pagetop + pageHeight * line

        ' Top border of the grid at row 6; every row below draws only its own bottom line.
        e.Graphics.DrawLine(Pens.Black, syo_a, lry, syo_e, lry)

        ' count_line runs 0, 3, … 102, which is 35 blocks of three rows from row 6 to row 110: the
        ' caption block plus 34 student blocks, matching the 34 records a page holds. The grid is
        ' drawn in full whatever the number of students.
        For count_line = 0 To 103 Step 3

            lry = pagetop + pageHeight * (line + count_line)

            With e.Graphics

                .DrawLine(Pens.Black, _
                            syo_a, _
                            lry, _
                            syo_a, _
                            lry + pageHeight _
                        )

                .DrawLine(Pens.Black, _
                            syo_b, _
                            lry, _
                            syo_b, _
                            lry + pageHeight _
                        )

                .DrawLine(Pens.Black, _
                            syo_c, _
                            lry, _
                            syo_c, _
                            lry + pageHeight _
                        )

                .DrawLine(Pens.Black, _
                            syo_d, _
                            lry, _
                            syo_d, _
                            lry + pageHeight _
                        )

                .DrawLine(Pens.Black, _
                                syo_e, _
                                lry, _
                                syo_e, _
                                lry + pageHeight _
                            )


                ' This bottom line starts at syo_b, as does the second row's, so the leftmost cell
                ' stays open across name and student number and is closed only under the third
                ' row.
                .DrawLine(Pens.Black, _
                                syo_b, _
                                lry + pageHeight, _
                                syo_e, _
                                lry + pageHeight _
                          )


            End With

            lry = pagetop + pageHeight * (line + count_line + 1)

            With e.Graphics

                .DrawLine(Pens.Black, _
                            text_a, _
                            lry, _
                            text_a, _
                            lry + pageHeight _
                          )

                .DrawLine(Pens.Black, _
                                text_b, _
                                lry, _
                                text_b, _
                                lry + pageHeight _
                          )

                .DrawLine(Pens.Black, _
                                text_c, _
                                lry, _
                                text_c, _
                                lry + pageHeight _
                          )

                .DrawLine(Pens.Black, _
                                text_b, _
                                lry + pageHeight, _
                                text_c, _
                                lry + pageHeight _
                         )

            End With

            lry = pagetop + pageHeight * (line + count_line + 2)

            With e.Graphics

                .DrawLine(Pens.Black, syo_f, lry, syo_f, lry + pageHeight)
                .DrawLine(Pens.Black, syo_g, lry, syo_g, lry + pageHeight)
                .DrawLine(Pens.Black, syo_i, lry, syo_i, lry + pageHeight)
                .DrawLine(Pens.Black, text_f, lry, text_f, lry + pageHeight)
                .DrawLine(Pens.Black, text_g, lry, text_g, lry + pageHeight)
                .DrawLine(Pens.Black, syo_f, lry + pageHeight, text_g, lry + pageHeight)

            End With

        Next count_line

        ' Captions fill the first grid block, rows 6 to 8, at the same x positions the data uses.
        rowline = pagetop + pageHeight * 6

        With e.Graphics

            .DrawString("学生氏名", rowfont, Brushes.Black, syo_a, rowline)
            .DrawString("郵便番号", rowfont, Brushes.Black, syo_b, rowline)
            .DrawString("宛先", rowfont, Brushes.Black, syo_c, rowline)

            rowline = pagetop + pageHeight * 7

            .DrawString("学生番号", rowfont, Brushes.Black, text_a, rowline)
            .DrawString("住所", rowfont, Brushes.Black, text_b, rowline)


            rowline = pagetop + pageHeight * 8

            .DrawString("出席番号", rowfont, Brushes.Black, syo_f, rowline)
            .DrawString("電話番号１", rowfont, Brushes.Black, syo_g, rowline)
            .DrawString("電話番号２", rowfont, Brushes.Black, syo_i, rowline)
            .DrawString("メールアドレス", rowfont, Brushes.Black, text_f, rowline)

        End With

        ' Student data starts at row 9, just below the caption block.
        line = 9

        ' Resumes at the first unprinted record; each record fills three rows and adds 3 to
        ' prn_count.
        For count = prn_point To DBcount - 1

            ' The + 1 moves the text one unit below the ruled line of its row.
            lry = pagetop + pageHeight * line + 1

            With e.Graphics

                .DrawString(DB(count).Name, rowfont, Brushes.Black, syo_a, lry)
                .DrawString(DB(count).zip, rowfont, Brushes.Black, syo_b, lry)
                .DrawString(DB(count).atesaki, rowfont, Brushes.Black, syo_c, lry)

                lry = pagetop + pageHeight * (line + 1) + 1

                .DrawString(DB(count).gakuid, rowfont, Brushes.Black, text_a, lry)
                ' The three address parts are joined with no separator into one cell.
                .DrawString(DB(count).add1 & DB(count).add2 & DB(count).add3, rowfont, Brushes.Black, text_b, lry)

                lry = pagetop + pageHeight * (line + 2) + 1

                .DrawString(DB(count).No, rowfont, Brushes.Black, syo_f, lry)
                .DrawString(DB(count).tel1, rowfont, Brushes.Black, syo_g, lry)
                .DrawString(DB(count).tel2, rowfont, Brushes.Black, syo_i, lry)
                .DrawString(DB(count).mailadd, rowfont, Brushes.Black, text_f, lry)

            End With


            '処理したポインタを進める
            line = line + 3
            prn_point = prn_point + 1

            prn_count = prn_count + 3

            ' After 34 records prn_count is 102 and has reached DB_LINE = 100, so the page ends
            ' with prn_point already on the next record. The count <> DBcount - 1 test avoids an
            ' empty extra page when the last record falls exactly on that limit.
            If count <> DBcount - 1 AndAlso prn_count >= DB_LINE Then
                '印刷したポインタ数と最大行数が等しくなれば改ページする
                e.HasMorePages = True
                page_no = page_no + 1
                rowfont.Dispose()
                Exit Sub
            End If

        Next count

        '全ページ印刷を終了
        rowfont.Dispose()
        ' All records are printed: the job ends and the static position is reset for the next job.
        e.HasMorePages = False

        prn_point = 0
        page_no = 0

    End Sub


End Class
