' Builds a printable class roster from SQL Server. On load it opens the shared connection Cn using
' a connection string read from the current user's registry, with the password decrypted by
' DC_password, and fills the department, grade and class lists. Choosing a department reloads the
' course list. Each earlier change clears the later selections and disables Button1. Only a class
' choice made with all four lists set queries the matching students into DB and DBcount and
' enables Button1, which previews or prints them through PrintDocument1_PrintPage at up to DB_LINE
' rows per page.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Microsoft.Win32

Public Class Form1

    ''' <summary>
    ''' One roster row as read in ComboBox5_SelectedIndexChanged: No holds syu_no, Name holds name
    ''' and gakuid holds gakuid.
    ''' </summary>
    Private Structure DBFild
        Dim No As String
        Dim Name As String
        Dim gakuid As String
    End Structure
    ''' <summary>
    ''' Grows by one element per row through ReDim Preserve, and only the first DBcount entries
    ''' belong to the current query, because a query returning fewer rows leaves older entries in
    ''' place.
    ''' </summary>
    Private DB() As DBFild
    Private DBcount As Integer
    ''' <summary>
    ''' Rows per printed page: the grid always draws this many row lines, and PrintPage starts a new
    ''' page after this many records.
    ''' </summary>
    Private Const DB_LINE As Integer = 90

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DBcount = 0

        ' Stays disabled until ComboBox5_SelectedIndexChanged has loaded a roster.
        Button1.Enabled = False
        Try
            Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(
            "software\jalmetra\学生管理システム")
            ' The stored connection string holds a placeholder token instead of the password; the
            ' password is stored encrypted in a separate value, then decrypted and substituted in
            ' before the connection opens.
            DB_Cnnect = regkey.GetValue("SQL_CN")
            DB_Password = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            regkey.Close()

            ' Cn stays open for the form's lifetime, every later query reuses it, and Form1_Closed
            ' closes it.
            Cn.ConnectionString = DB_Cnnect
            Cn.Open()


            Dim cmd As SqlCommand
            Dim dr As SqlDataReader


            cmd = Cn.CreateCommand
            cmd.CommandText = "SELECT * FROM m_gakka"
            dr = cmd.ExecuteReader
            cmd.Dispose()

            ' Each ComboItem shows the name and carries the id as ItemCode, which the later
            ' handlers read back as query parameters.
            Do While dr.Read

                With ComboBox3.Items
                    .Add(New ComboItem(
                        dr("g_name").ToString,
                        dr("gakkaid").ToString
                    ))
                End With
            Loop
            ' No department is preselected, so the user must pick one to start the cascade.
            ComboBox3.SelectedIndex = -1
            dr.Close()

            cmd.CommandText = "SELECT * FROM m_class"
            dr = cmd.ExecuteReader
            cmd.Dispose()

            Do While dr.Read

                With ComboBox5.Items
                    .Add(New ComboItem(
                        dr("c_name").ToString,
                        dr("classid").ToString
                    ))
                End With
            Loop
            ComboBox5.SelectedIndex = -1
            dr.Close()

            ' Grades 1 to 6 are fixed, with text and code equal, and the code is sent as @gakunen.
            ComboBox4.Items.Add(New ComboItem("1", "1"))
            ComboBox4.Items.Add(New ComboItem("2", "2"))
            ComboBox4.Items.Add(New ComboItem("3", "3"))
            ComboBox4.Items.Add(New ComboItem("4", "4"))
            ComboBox4.Items.Add(New ComboItem("5", "5"))
            ComboBox4.Items.Add(New ComboItem("6", "6"))
            ComboBox4.SelectedIndex = -1

        Catch ex As Exception
            ' Any failure above ends here, including a missing registry key, a failed decryption,
            ' connection or query; lists filled before the failure keep their items and Button1
            ' stays disabled.
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message,
                            "学生管理システム")
            Button1.Enabled = False
        End Try


    End Sub

    ''' <summary>
    ''' Releases the shared connection opened in Form1_Load.
    ''' </summary>
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        Cn.Close()
        Cn.Dispose()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Courses reload only while a department is shown.
        If ComboBox3.Text <> "" Then
            Dim gakkaid As String = String.Empty
            Dim cmd As SqlCommand
            Dim dr As SqlDataReader
            Dim courseCount As Integer

            gakkaid = CType(ComboBox3.SelectedItem, ComboItem).ItemCode

            courseCount = 0

            cmd = Cn.CreateCommand
            cmd.CommandText = "SELECT * FROM m_course " &
                 "WHERE " &
                 "gakkaid = @gakkaid"
            cmd.Parameters.AddWithValue("@gakkaid", gakkaid)

            dr = cmd.ExecuteReader
            cmd.Dispose()

            ' Clearing first keeps the course list limited to the selected department.
            ComboBox10.Items.Clear()
            Do While dr.Read
                With ComboBox10.Items
                    .Add(New ComboItem(
                        dr("co_name").ToString,
                        dr("courseid").ToString
                    ))
                End With
                courseCount = courseCount + 1
            Loop
            dr.Close()
            ' A department with no courses gets one blank entry with code 00, and selecting it
            ' lets the SelectedIndex check in ComboBox5_SelectedIndexChanged pass, so the student
            ' query then filters on courseid 00.
            If courseCount = 0 Then
                ComboBox10.Items.Add(New ComboItem("", "00"))
                ComboBox10.SelectedIndex = 0
            Else
                ComboBox10.SelectedIndex = -1
            End If

            ' Grade and class are cleared so that no roster is built from an old combination; the
            ' user picks them again in order.
            ComboBox4.SelectedIndex = -1
            ComboBox5.SelectedIndex = -1

            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Changing the grade clears the class, so the roster query runs only after the class is picked
    ''' again.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        ComboBox5.SelectedIndex = -1
        Button1.Enabled = False
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' Disabled first, so the button stays off unless every guard below passes and the query
        ' completes.
        Button1.Enabled = False
        If ComboBox3.Text <> "" Then
            If ComboBox10.SelectedIndex <> -1 Then
                If ComboBox4.Text <> "" Then
                    If ComboBox5.Text <> "" Then
                        Dim gakkaid As String = String.Empty
                        Dim courseid As String = String.Empty
                        Dim gakunen As String = String.Empty
                        Dim classid As String = String.Empty
                        Dim cmd As SqlCommand
                        Dim sql As String
                        Dim dr As SqlDataReader
                        Dim i As Integer

                        gakkaid = CType(ComboBox3.SelectedItem, ComboItem).ItemCode
                        courseid = CType(ComboBox10.SelectedItem, ComboItem).ItemCode
                        gakunen = CType(ComboBox4.SelectedItem, ComboItem).ItemCode
                        classid = CType(ComboBox5.SelectedItem, ComboItem).ItemCode

                        cmd = Cn.CreateCommand

                        ' All four codes come from ComboItem.ItemCode values and are bound as
                        ' parameters; rows are sorted by syu_no and then gakuid, which is the
                        ' printed order.
                        sql = "SELECT m_gakusei.gakuid,m_gakusei.syu_no, m_gakusei.name  " &
                            "FROM m_gakusei  " &
                            "WHERE " &
                            "m_gakusei.gakkaid = @gakkaid AND   " &
                            "m_gakusei.courseid = @courseid AND   " &
                            "m_gakusei.gakunen = @gakunen AND   " &
                            "m_gakusei.classid = @classid AND   " &
                            "m_gakusei.sotsuid = 0 "
                        sql = sql & " ORDER BY syu_no, gakuid "

                        cmd.CommandText = sql
                        cmd.Parameters.AddWithValue("@gakkaid", gakkaid)
                        cmd.Parameters.AddWithValue("@courseid", courseid)
                        cmd.Parameters.AddWithValue("@gakunen", gakunen)
                        cmd.Parameters.AddWithValue("@classid", classid)

                        dr = cmd.ExecuteReader
                        cmd.Dispose()

                        ' Example: 3 matching rows give DB(0) to DB(2) and DBcount = 3, while 0
                        ' rows leave DB as it was with DBcount = 0, which Button1_Click rejects.
                        i = 0
                        Do While dr.Read

                            ReDim Preserve DB(i)
                            DB(i).gakuid = dr("gakuid").ToString
                            DB(i).Name = dr("name").ToString
                            DB(i).No = dr("syu_no").ToString
                            i = i + 1
                        Loop

                        DBcount = i
                        dr.Close()

                        ' Enabled even when no rows matched, because Button1_Click handles the
                        ' empty case.
                        Button1.Enabled = True
                    End If
                End If
            End If
        End If

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim result As DialogResult
        If DBcount = 0 Then
            MessageBox.Show("何も登録されていないので印刷できません。",
                            "学生一覧")
            Exit Sub
        End If
        Dim ps As Drawing.Printing.PageSettings = PrintDocument1.DefaultPageSettings
        ' Margins are in hundredths of an inch: Int(80 / 2.54) = Int(31.5) = 31, about 0.31 inch
        ' or roughly 8 mm on each side.
        Dim mr As Integer = CInt(Int(80 / 2.54))

        ps.Landscape = False
        ps.Margins = New Drawing.Printing.Margins(mr, mr, mr, mr)

        result = MessageBox.Show("印刷プレビューを表示しますか？",
                            "学生一覧",
                            MessageBoxButtons.YesNoCancel,
                            MessageBoxIcon.Question)

        ' Yes shows the preview at 100% zoom, No prints directly, and Cancel does nothing.
        Select Case result
            Case DialogResult.Yes
                PrintPreviewDialog1.PrintPreviewControl.Zoom = 1
                PrintPreviewDialog1.ShowDialog()
            Case DialogResult.No
                ' Mono's print preview leaves its own preview controller on the document: hand it a
                ' standard one, so that this prints to the printer.
                PrintDocument1.PrintController = New Drawing.Printing.StandardPrintController()
                PrintDocument1.Print()
            Case DialogResult.Cancel
        End Select

    End Sub



    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Static so the next record index carries over between PrintPage calls of one job; it is
        ' reset to 0 after the last page, so a new preview or print starts again at the first
        ' record.
        Static rec As Integer = 0

        Dim sx As Integer
        Dim sy As Integer
        Dim lh As Single
        Dim i As Integer
        Dim cnt As Integer = 0
        Dim j As Integer
        Dim sfont As Font = New Font("ＭＳ Ｐゴシック", 10)
        Dim rfont As Font = New Font("ＭＳ Ｐゴシック", 8)
        Dim rect As Rectangle = e.MarginBounds
        Dim x1 As Integer
        Dim x2 As Integer
        Dim x3 As Integer
        Dim x4 As Integer
        Dim x5 As Integer
        Dim y11 As Integer
        Dim y21 As Integer
        Dim y12 As Integer

        ' Everything is placed relative to the margin box, indented 25 units, with lh, the height
        ' of the 8-point font, as the row unit.
        sx = rect.Left + 25
        sy = rect.Top
        lh = rfont.GetHeight(e.Graphics)

        e.Graphics.DrawString("学生一覧", sfont, Brushes.Black,
                    sx, sy)

        e.Graphics.DrawString(ComboBox3.Text & "  " & ComboBox10.Text, rfont, Brushes.Black,
                                sx, sy + lh * 2)

        e.Graphics.DrawString("学年：" & ComboBox4.Text, rfont, Brushes.Black,
                            sx, sy + lh * 3)

        e.Graphics.DrawString("クラス：" & ComboBox5.Text, rfont, Brushes.Black,
                            sx, sy + lh * 4)
        sfont.Dispose()

        '      罫線の出力 ===========================================================
        i = 6
        x1 = sx
        ' Column widths are 30 for No, 100 for the student number, 150 for the name and 450 for
        ' remarks, so the grid spans 730 units from x1 to x5.
        x2 = x1 + 30
        x3 = x2 + 100
        x4 = x3 + 150
        x5 = x4 + 450
        y11 = CInt(sy + lh * i)
        e.Graphics.DrawLine(Pens.Black, x1, y11, x5, y11) 'タイトル
        ' The grid is always DB_LINE rows tall whatever the record count: lines fall on rows 7
        ' through 96 below sy, and after the loop y11 is on row 95, so y12 is row 96, the bottom
        ' of the vertical lines.
        For j = 0 To DB_LINE - 1
            y11 = CInt(sy + lh * (i + j))
            e.Graphics.DrawLine(Pens.Black, x1, y11 + lh, x5, y11 + lh) '１行目
        Next
        y21 = CInt(sy + lh * 6)
        y12 = CInt(y11 + lh)

        e.Graphics.DrawLine(Pens.Black, x1, y21, x1, y12)  '左側
        e.Graphics.DrawLine(Pens.Black, x2, y21, x2, y12)  '左より２本目
        e.Graphics.DrawLine(Pens.Black, x3, y21, x3, y12)  '左より３本目
        e.Graphics.DrawLine(Pens.Black, x4, y21, x4, y12)  '左より４本目
        e.Graphics.DrawLine(Pens.Black, x5, y21, x5, y12)  '右側

        ' Headings sit in row 6, between the title line and the first loop line at row 7.
        e.Graphics.DrawString("No", rfont, Brushes.Black, x1, y21)
        e.Graphics.DrawString("学生番号", rfont, Brushes.Black, x2, y21)
        e.Graphics.DrawString("学生氏名", rfont, Brushes.Black, x3, y21)
        e.Graphics.DrawString("備考", rfont, Brushes.Black, x4, y21)

        i = 7
        For j = rec To DBcount - 1
            ' The + 1 is added after lh * i, so it moves the text one unit below the row line
            ' rather than by a whole row.
            y11 = CInt(sy + lh * i + 1)
            e.Graphics.DrawString(DB(j).No, rfont, Brushes.Black, x1, y11)
            e.Graphics.DrawString(DB(j).gakuid, rfont, Brushes.Black, x2, y11)
            e.Graphics.DrawString(DB(j).Name, rfont, Brushes.Black, x3, y11)
            i = i + 1
            rec = rec + 1
            cnt = cnt + 1
            ' A page breaks only after DB_LINE records and only when more records remain: 200
            ' records print as records 0-89, 90-179 and 180-199, while exactly 90 records fit on
            ' one page with no empty second page.
            If j <> DBcount - 1 Then
                If cnt = DB_LINE Then
                    e.HasMorePages = True
                    rfont.Dispose()
                    Exit Sub
                End If
            End If
        Next

        rfont.Dispose()
        e.HasMorePages = False
        rec = 0

    End Sub

    ''' <summary>
    ''' A new course makes the grade and class choices invalid, so both are cleared and printing is
    ''' disabled.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        Button1.Enabled = False
    End Sub

End Class
