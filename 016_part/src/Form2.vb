' Provides a search dialog that lists graduated students from m_gakusei through the shared
' connection Cn. The year, birth date and kana name boxes are optional criteria, and Button3 turns
' them into a parameterized query that fills ListView1 with at most 1000 rows, showing dates in
' the Japanese era calendar. Selecting a row enables Button1, which passes the row's student
' number back through Form1.Rgakuid and sets Form1.ReturnDialog to True, while Button2 and Load
' set it to False. Cn must already be open when Button3 runs.
Imports System.Data
Imports System.Data.SqlClient

Public Class Form2

    ''' <summary>
    ''' Load runs once per instance. The buttons close the dialog, which only hides it, so showing it again keeps the
    ''' earlier criteria and rows.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'リストビューのカラム設定
        ListView1.Clear()
        ' Column order must match the order of SubItems added in Button3_Click, and Button1_Click
        ' reads column 0 as the student number.
        ListView1.Columns.Add("学生番号", 100)
        ListView1.Columns.Add("氏名", 120)
        ListView1.Columns.Add("カナ氏名", 120)
        ListView1.Columns.Add("生年月日", 120)
        ListView1.Columns.Add("入学年度", 70)
        ListView1.Columns.Add("卒業年月日", 120)

        'ボックスのクリア
        Me.TextBox1.Text = ""   '入学年度
        Me.MaskedTextBox1.Text = ""     '生年月日
        Me.TextBox2.Text = ""   'カナ名

        'ボタンの使用可不許可
        Me.Button1.Enabled = False

        'キャンセルにしておく
        Form1.ReturnDialog = False

    End Sub

    ''' <summary>
    ''' Button1 is enabled only while a row is selected, so SelectedItems(0) in Button1_Click always
    ''' has an item.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        '選択した場合
        If ListView1.SelectedItems.Count = 0 Then
            Me.Button1.Enabled = False
        Else
            Me.Button1.Enabled = True
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'キャンセルにしておく
        Form1.ReturnDialog = False
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'OKにしておく
        Form1.ReturnDialog = True
        Form1.Rgakuid = ListView1.SelectedItems(0).SubItems(0).Text

        Me.Close()

    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim CmdSql As SqlCommand
        Dim Sql As String
        Dim Rd As SqlDataReader
        Dim i As Integer

        ' The list is about to be rebuilt, so any earlier selection will disappear.
        Button1.Enabled = False     'OKボタンを無効にする


        CmdSql = Cn.CreateCommand

        '検索するSQL文の作成
        Sql = "Select * FROM m_gakusei  WHERE sotsuid = 1"
        If TextBox1.Text <> "" Then
            '検索条件に年度がある場合
            Sql = Sql & " AND nendo = @nendo"
            CmdSql.Parameters.AddWithValue("@nendo", TextBox1.Text)
        End If
        ' This literal is treated as the untouched date box, so no birth-date condition is added.
        If MaskedTextBox1.Text <> "    年  月  日" Then
            '検索条件に生年月日がある場合
            Sql = Sql & " AND seinen = @seinen "
            CmdSql.Parameters.AddWithValue("@seinen", MaskedTextBox1.Text)
        End If
        If TextBox2.Text <> "" Then
            '検索条件にカナ名がある場合
            Sql = Sql & " AND furigana LIKE @furigana "
            ' Input becomes half-width katakana with "%" appended, so it matches names that start
            ' with it; for example, typed "やま" becomes "ﾔﾏ%".
            CmdSql.Parameters.AddWithValue("@furigana", StrConv(TextBox2.Text, VbStrConv.Narrow Or VbStrConv.Katakana) & "%")
        End If
        Sql = Sql & " ORDER BY nendo,gakuid"

        CmdSql.CommandText = Sql
        Rd = CmdSql.ExecuteReader()
        CmdSql.Dispose()

        '日付をシステム和暦に変換するためのデータ
        Dim Culture As New System.Globalization.CultureInfo("ja-JP")
        ' With JapaneseCalendar, "g" prints the era name and "y" the year within the era; for
        ' example, 1990-04-01 prints as 平成2年04月01日.
        Culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()

        'リストビューの初期化
        ListView1.Items.Clear()

        While Rd.Read()
            Dim dt As DateTime  '日付データの取得用
            ' i starts at 0 on each search and counts rows, so Items(i) is the row just added to
            ' the cleared list.
            ListView1.Items.Add(Rd("gakuid").ToString(), i)     '学生番号
            ListView1.Items(i).SubItems.Add(Rd("name").ToString()) '氏名
            ListView1.Items(i).SubItems.Add(Rd("furigana").ToString()) 'カナ氏名
            ' A DBNull value gives "", which leaves the cell blank.
            If Rd("seinen").ToString <> "" Then '生年月日
                dt = DateTime.Parse(Rd("seinen").ToString)
                ListView1.Items(i).SubItems.Add(dt.ToString("gy年MM月dd日", Culture))
            Else
                ListView1.Items(i).SubItems.Add("")
            End If
            ListView1.Items(i).SubItems.Add(Rd("nendo").ToString()) '入学年度

            If Rd("sotsudate").ToString <> "" Then '卒業年月日
                dt = DateTime.Parse(Rd("sotsudate").ToString)
                ListView1.Items(i).SubItems.Add(dt.ToString("gy年MM月dd日", Culture))    '卒業年月日
            End If

            i = i + 1
            ' Reading stops after 1000 rows, and Rd.Close discards any remaining rows.
            If i >= 1000 Then
                Exit While
            End If
        End While
        Rd.Close()

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Only digits and Backspace get through, and every other key is swallowed by setting
        ' Handled.
        If e.KeyChar < "0" Or e.KeyChar > "9" Then
            If e.KeyChar <> vbBack Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub MaskedTextBox1_TypeValidationCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.TypeValidationEventArgs) Handles MaskedTextBox1.TypeValidationCompleted
        ' An empty box is not reported as an invalid date.
        If MaskedTextBox1.Text = "    年  月  日" Then Exit Sub
        If e.IsValidInput = False Then
            MessageBox.Show("指定した日付は存在しません。", "学生抽出")
            ' Clearing the box makes Button3 treat the date as no criterion.
            MaskedTextBox1.Text = ""
            MaskedTextBox1.Select()
        End If

    End Sub

End Class
