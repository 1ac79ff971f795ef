' Prints a ledger of issued certificates for a chosen certificate type and date range. Form load
' builds the connection string from per-user registry values, opens the connection and fills the
' type list. Picking a type while both date boxes are filled runs the query, stores the rows in
' DB, formats the dates in the Japanese era calendar and enables printing. Clicking a date box or
' either month button clears the type selection, which disables printing until a type is picked
' again. The page handler reads DB, DBcount and the three formatted dates, and keeps its page and
' record position in static variables between pages.
Imports System.Drawing.Printing

Public Class Form1
    ''' <summary>
    ''' One ledger row, held as display-ready strings; adate holds the issue date already formatted
    ''' in the era calendar.
    ''' </summary>
    Structure DBFild
        Dim No As String
        Dim Name As String
        Dim gakuid As String
        Dim adate As String
        Dim kubun As String
    End Structure

    ''' <summary>
    ''' Set by the query handler and printed in the page header, so they always match the last
    ''' successful query.
    ''' </summary>
    Private SYdate As String
    Private Fromdate As String
    Private Todate As String

    ''' <summary>
    ''' Grown one element per row by ReDim Preserve; only the first DBcount entries belong to the
    ''' current query.
    ''' </summary>
    Private DB() As DBFild
    Private DBcount As Integer

    ''' <summary>
    ''' Line heights of data per page; each record takes two, so a page holds 37 records.
    ''' </summary>
    Const DB_LINE = 74
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DBcount = 0
        Button1.Enabled = False
        Try
            Dim regkey As Microsoft.Win32.RegistryKey
            ' If the key is missing, OpenSubKey returns Nothing and the next call throws, which
            ' the Catch below reports.
            regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            DB_Cnnect = regkey.GetValue("SQL_CN")
            DB_Password = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            ' The value returned by DC_password replaces the bracketed placeholder in the stored
            ' connection string.
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            regkey.Close()
            Cn.ConnectionString = DB_Cnnect
            Cn.Open()
            ' The codes 0 to 3 become the @id parameter of the query.
            ComboBox1.Items.Add(New ComboItem("在学証明書発行台帳", "0"))
            ComboBox1.Items.Add(New ComboItem("卒業証明書発行台帳", "1"))
            ComboBox1.Items.Add(New ComboItem("卒業見込証明書発行台帳", "2"))
            ComboBox1.Items.Add(New ComboItem("成績証明書発行台帳", "3"))
            ComboBox1.SelectedIndex = -1
        Catch ex As Exception
            ' The items are added only after the connection opens, so on failure the list stays
            ' empty and no query can run.
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            Button1.Enabled = False
            Exit Sub
        End Try
    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Cn.Close()
        Cn.Dispose()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim RC As DialogResult
        Dim PageSet As PageSettings
        Dim m As Integer
        ' DBcount is 0 until a query returns at least one row.
        If DBcount = 0 Then
            MessageBox.Show("何も登録されていないので印刷できません。", "証明書発行台帳")
            Exit Sub
        End If

        ' 見開きではないマージン値を取得
        PageSet = PrintDocument1.DefaultPageSettings

        ' Margins are in hundredths of an inch, and 8 mm is 80/254 inch, so m = Int(31.49…) = 31
        ' on every side.
        m = Int(80 / 254 * 100)
        PageSet.Landscape = False
        PageSet.Margins = New Margins(m, m, m, m)

        RC = MessageBox.Show("印刷プレビューを表示しますか？", "証明書発行台帳",
                             MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        ' Cancel falls through both cases and does nothing.
        Select Case RC
            Case DialogResult.Yes
                ' A zoom of 1 shows the page at 100%.
                PrintPreviewDialog1.PrintPreviewControl.Zoom = 1
                PrintPreviewDialog1.ShowDialog()
            Case DialogResult.No
                ' Mono's print preview leaves its own preview controller on the document: hand it a
                ' standard one, so that this prints to the printer.
                PrintDocument1.PrintController = New StandardPrintController()
                'プリント処理を実行します。
                PrintDocument1.Print()
        End Select
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim i As Integer
        Dim ID As String
        Dim Sql As String
        Dim Cmd As SqlClient.SqlCommand
        Dim Dr As SqlClient.SqlDataReader
        Button1.Enabled = False
        ' Setting SelectedIndex to -1 empties Text, so each reset from the date controls ends here
        ' with Button1 left disabled.
        If ComboBox1.Text = "" Then Exit Sub
        ' This is the mask's text when the user has entered nothing.
        If MaskedTextBox1.Text = "    年  月  日" Then Exit Sub
        If MaskedTextBox2.Text = "    年  月  日" Then Exit Sub
        ID = String.Empty
        ID = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
        Cmd = Cn.CreateCommand()

        ' The LEFT JOIN keeps certificates whose student row is missing; their name comes back as
        ' DBNull, which ToString turns into an empty string.
        Sql = "SELECT m_syoumei_ri.syoumeino, m_syoumei_ri.gakuid, m_gakusei.name, m_syoumei_ri.syoumeidate," &
                "CASE WHEN sotsuid = 0 THEN '在学' ELSE '卒業' END AS kubun " &
                " FROM m_syoumei_ri " &
                " LEFT JOIN m_gakusei ON m_syoumei_ri.gakuid = m_gakusei.gakuid " &
                " WHERE m_syoumei_ri.syoumeiid = @id AND  " &
                " syoumeidate BETWEEN @fromdate AND @todate"
        Sql = Sql & " ORDER BY syoumeino "
        Cmd.CommandText = Sql
        Cmd.Parameters.AddWithValue("@id", ID)
        Cmd.Parameters.AddWithValue("@fromdate", MaskedTextBox1.Text)
        Cmd.Parameters.AddWithValue("@todate", MaskedTextBox2.Text)
        Dr = Cmd.ExecuteReader()
        Cmd.Dispose()

        ' With the Japanese calendar set, "g" prints the era name and "y" the year within that
        ' era.
        Dim ja As New System.Globalization.CultureInfo("ja-JP")
        Dim ja_date As DateTime
        'in put date change
        ja.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()

        'System
        SYdate = DateTime.Now.ToString("gy年MM月dd日", ja)

        'from
        ja_date = DateTime.Parse(MaskedTextBox1.Text)
        Fromdate = ja_date.ToString("gy年MM月dd日", ja)

        'to
        ja_date = DateTime.Parse(MaskedTextBox2.Text)
        Todate = ja_date.ToString("gy年MM月dd日", ja)

        i = 0
        While Dr.Read
            ' Entries beyond the new count keep values from an earlier query, but DBcount hides
            ' them.
            ReDim Preserve DB(i)
            DB(i).No = Dr("syoumeino").ToString
            DB(i).gakuid = Dr("gakuid").ToString
            DB(i).Name = Dr("name").ToString
            DB(i).kubun = Dr("kubun").ToString
            ja_date = DateTime.Parse(Dr("syoumeidate").ToString)
            DB(i).adate = ja_date.ToString("gy年MM月dd日", ja)
            i = i + 1
        End While
        DBcount = i
        Dr.Close()

        Button1.Enabled = True
    End Sub

    ''' <summary>
    ''' Layout is measured in 8-point line heights from the top margin: title on row 0, period on
    ''' row 3, output date on row 4, page number on row 5, column headings on row 6 and records from
    ''' row 8.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Static values survive between PrintPage calls, so each page resumes at record CNL; both
        ' are reset after the last page.
        Static Page As Integer = 1
        Static CNL As Integer = 0

        Dim CNT As Integer = 0           '表示数
        Dim M_left As Integer           '左余白
        Dim M_top As Integer            '上余白
        Dim M_Height As Single          '１行
        Dim S_i As Integer              '行数
        Dim i, j, k, l, m, n, o, p, q, r As Integer
        Dim fnt1 As Font
        Dim fnt As Font

        'フォントの設定
        fnt1 = New Font("ＭＳ　ゴシック", 20)
        fnt = New Font("ＭＳ　ゴシック", 8)

        Dim rectangle As Rectangle = e.MarginBounds
        ' Shifts the whole layout 50 units right of the left margin.
        M_left = rectangle.Left + 50
        M_top = rectangle.Top

        'タイトル印字
        M_Height = fnt.GetHeight(e.Graphics)

        e.Graphics.DrawString(ComboBox1.Text, fnt1,
                              Brushes.Black,
                              M_left + 200, M_top)
        'タイトル印字
        e.Graphics.DrawString("期　間：" & Fromdate & "～" & Todate, fnt,
                              Brushes.Black,
                              M_left, M_top + M_Height * 3)

        e.Graphics.DrawString("出力日：" & SYdate, fnt,
                              Brushes.Black,
                              M_left, M_top + M_Height * 4)

        e.Graphics.DrawString("ページ：" & Page, fnt,
                              Brushes.Black,
                              740, M_top + M_Height * 5)

        fnt1.Dispose()
        '行数の設定
        S_i = 6
        ' Column edges give widths of 50, 110, 80, 150 and 50, and then 275 for the remarks
        ' column, so the right edge k is M_left + 715.
        m = M_left
        n = m + 50
        o = n + 110
        p = o + 80
        q = p + 150
        r = q + 50
        k = r + 275
        '罫線描画
        '横線
        l = M_top + M_Height * S_i
        ' Top rule of the heading row, on row 6.
        e.Graphics.DrawLine(Pens.Black, m, l, k, l)

        ' j runs 0, 2, …, 74, which draws 38 rules on rows 7, 9, …, 81 and leaves l on row 80.
        For j = 0 To DB_LINE Step 2
            l = M_top + M_Height * (S_i + j)
            e.Graphics.DrawLine(Pens.Black, m, l + M_Height, k, l + M_Height)
        Next

        '縦線 
        i = M_top + M_Height * 6 '項目行
        ' Bottom of the verticals is row 81, the last horizontal rule.
        j = l + M_Height

        e.Graphics.DrawLine(Pens.Black, m, i, m, j)
        e.Graphics.DrawLine(Pens.Black, n, i, n, j)
        e.Graphics.DrawLine(Pens.Black, o, i, o, j)
        e.Graphics.DrawLine(Pens.Black, p, i, p, j)
        e.Graphics.DrawLine(Pens.Black, q, i, q, j)
        e.Graphics.DrawLine(Pens.Black, r, i, r, j)
        e.Graphics.DrawLine(Pens.Black, k, i, k, j)

        e.Graphics.DrawString("No", fnt, Brushes.Black, m, i)
        e.Graphics.DrawString("発行日", fnt, Brushes.Black, n, i)
        e.Graphics.DrawString("学生番号", fnt, Brushes.Black, o, i)
        e.Graphics.DrawString("学生氏名", fnt, Brushes.Black, p, i)
        e.Graphics.DrawString("在籍区分", fnt, Brushes.Black, q, i)
        e.Graphics.DrawString("備考", fnt, Brushes.Black, r, i)

        ' The first record's text is drawn on row 8, between the rules on rows 7 and 9, and each
        ' later record moves down two rows.
        S_i = 7
        'データの表示
        For j = CNL To DBcount - 1

            l = M_top + M_Height * (S_i + 1)
            e.Graphics.DrawString(DB(j).No, fnt, Brushes.Black, m, l)
            e.Graphics.DrawString(DB(j).adate, fnt, Brushes.Black, n, l)
            e.Graphics.DrawString(DB(j).gakuid, fnt, Brushes.Black, o, l)
            e.Graphics.DrawString(DB(j).Name, fnt, Brushes.Black, p, l)
            e.Graphics.DrawString(DB(j).kubun, fnt, Brushes.Black, q, l)

            S_i = S_i + 2
            CNL = CNL + 1
            CNT = CNT + 2
            ' The page breaks after 37 records. The check against the last index prevents an empty
            ' extra page when the count is a multiple of 37; for example, with 37 records the 37th
            ' still ends the job.
            If j <> DBcount - 1 AndAlso CNT = DB_LINE Then
                e.HasMorePages = True
                Page = Page + 1
                fnt.Dispose()
                Exit Sub
            End If
        Next

        fnt.Dispose()
        e.HasMorePages = False
        ' Resetting the statics lets the next preview or print start from page 1 and the first
        ' record.
        CNL = 0
        Page = 1
    End Sub
    Private Sub MaskedTextBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles MaskedTextBox1.MouseClick
        ' Clearing the selection forces the user to pick the type again after changing a date, and
        ' so re-runs the query.
        ComboBox1.SelectedIndex = -1
        Button1.Enabled = False
    End Sub

    Private Sub MaskedTextBox2_MouseClick(sender As Object, e As MouseEventArgs) Handles MaskedTextBox2.MouseClick
        ComboBox1.SelectedIndex = -1
        Button1.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills the range with the whole previous month.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim dt As Date = Date.Now
        Dim y, m, d As Integer
        dt = dt.AddMonths(-1)
        y = dt.Year
        m = dt.Month
        d = 1
        MaskedTextBox1.Text = y & "年" & m.ToString("00") & "月01日"
        dt = Date.Now
        ' Subtracting the day number lands on the last day of the previous month. That day is
        ' always 28 or more, so it needs no zero padding.
        dt = dt.AddDays(-dt.Day)
        y = dt.Year
        m = dt.Month
        d = dt.Day
        MaskedTextBox2.Text = y & "年" & m.ToString("00") & "月" & d & "日"
        ComboBox1.SelectedIndex = -1
        Button1.Enabled = False
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim dt As DateTime = DateTime.Now
        Dim y, m, d As Integer
        y = dt.Year
        m = dt.Month
        d = 1
        MaskedTextBox1.Text = y & "年" & m.ToString("00") & "月01日"
        dt = DateTime.Now
        ' On the 31st, when the next month has 30 days, AddMonths gives its 30th, and subtracting
        ' 30 days still lands on this month's last day.
        dt = dt.AddMonths(1)
        dt = dt.AddDays(-dt.Day)
        y = dt.Year
        m = dt.Month
        d = dt.Day
        MaskedTextBox2.Text = y & "年" & m.ToString("00") & "月" & d & "日"
        ComboBox1.SelectedIndex = -1
        Button1.Enabled = False
    End Sub

    Private Sub MaskedTextBox1_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox1.TypeValidationCompleted
        ' A blank mask is accepted here; the query handler refuses it instead.
        If MaskedTextBox1.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "証明書発行台帳印刷")
                Button1.Enabled = False
                ' An impossible date is cleared and focus returns to the box so it can be
                ' re-entered.
                MaskedTextBox1.Text = ""
                MaskedTextBox1.Select()
            End If
        End If
    End Sub

    Private Sub MaskedTextBox2_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox2.TypeValidationCompleted
        ' Same check for the end date.
        If MaskedTextBox2.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "証明書発行台帳印刷")
                Button1.Enabled = False
                MaskedTextBox2.Text = ""
                MaskedTextBox2.Select()
            End If
        End If
    End Sub
End Class
