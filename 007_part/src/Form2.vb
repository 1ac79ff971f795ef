' Lets the user search graduated students (sotsuid = 1) in m_gakusei by entry year, birth date and
' kana-name prefix, and lists them in ListView1. Load resets the conditions and sets
' Form1.ReturnDialog to False, so a dismissed dialog reports no choice. Button3 runs the query on
' the shared connection Cn from Module1. Picking a row enables Button1, which is the only path
' that writes Form1.Rgakuid. Because the conditions are cleared on each Load, a fresh search
' starts each time the dialog is shown.
Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' Student search dialog. The chosen student comes back through Form1.ReturnDialog and
''' Form1.Rgakuid; closing the dialog only hides it, so the instance is kept.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clear also drops the columns, so they are rebuilt here on each load rather than piling
        ' up.
        ListView1.Clear()
        'ヘッダーにタイトルを追加する
        ListView1.Columns.Add("学生番号", 100)
        ListView1.Columns.Add("氏名", 120)
        ListView1.Columns.Add("カナ氏名", 120)
        ListView1.Columns.Add("生年月日", 120)
        ListView1.Columns.Add("入学年度", 70)
        ListView1.Columns.Add("卒業年月日", 120)
        '入力条件をクリア
        TextBox1.Text = ""
        MaskedTextBox1.Text = ""
        TextBox2.Text = ""
        Button1.Enabled = False
        ' Stays False unless Button1 is pressed, so closing by the window frame also counts as a
        ' cancel.
        Form1.ReturnDialog = False
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count = 0 Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form1.ReturnDialog = False
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Form1.ReturnDialog = True
        ' Column 0 holds gakuid, so the student number is read from the first sub-item of the
        ' single selected row.
        Form1.Rgakuid = ListView1.SelectedItems(0).SubItems(0).Text       '学生番号取得
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' A new search empties the list, so any earlier selection is gone until the user picks
        ' again.
        Button1.Enabled = False
        ' コマンドオブジェクトを作成　
        Dim CmndC As SqlCommand = Cn.CreateCommand()
        'SQLの文字列を作成
        Dim strSql As String
        ' Each condition below is appended only when its input is filled, and its value goes in as
        ' a parameter rather than into the SQL text.
        strSql = "Select * FROM m_gakusei  WHERE sotsuid = 1"
        If Not TextBox1.Text = "" Then
            strSql = strSql + " AND nendo = @nendo"
            CmndC.Parameters.AddWithValue("@nendo", TextBox1.Text)
        End If
        ' The text equals this literal pattern when no digits have been typed, so only an entered
        ' date adds the birth-date filter.
        If Not MaskedTextBox1.Text = "    年  月  日" Then
            strSql = strSql + " AND seinen = @seinen "
            CmndC.Parameters.AddWithValue("@seinen", MaskedTextBox1.Text)
        End If

        If Not TextBox2.Text = "" Then
            strSql = strSql + " AND furigana LIKE @furigana "
            ' StrConv turns hiragana or full-width input into half-width katakana, and the
            ' trailing % makes a prefix match, for example やま becomes ﾔﾏ%.
            CmndC.Parameters.AddWithValue("@furigana", StrConv(TextBox2.Text, vbNarrow Or vbKatakana) + "%")
        End If
        strSql = strSql + " ORDER BY nendo,gakuid"
        CmndC.CommandText = strSql
        ' データリーダーにデータセット
        Dim rs As SqlDataReader
        ' ExecuteReader needs Cn to be open already, because it is shared and is not opened here.
        rs = CmndC.ExecuteReader()

        CmndC.Dispose()
        Dim CultureTH As New System.Globalization.CultureInfo("ja-JP")
        CultureTH.DateTimeFormat.Calendar = New JapaneseCalendar
        ListView1.Items.Clear()
        'データを読み込む
        Dim i As Integer
        Do While rs.Read()
            ' Items are added in order after Clear, so i is both the image index and the position
            ' used by the SubItems calls below.
            ListView1.Items.Add(rs("gakuid").ToString(), i)    '学生番号

            ListView1.Items(i).SubItems.Add(rs("name").ToString)       '名前
            ListView1.Items(i).SubItems.Add(rs("furigana").ToString)   'カナ氏名
            If Not rs("seinen").ToString = "" Then
                Dim SE As DateTime = DateTime.Parse(rs("seinen").ToString)
                ' With the Japanese calendar, "gy" gives era name plus era year, so 2001-04-01
                ' shows as 平成13年04月01日.
                ListView1.Items(i).SubItems.Add(SE.ToString("gy年MM月dd日", CultureTH))
            Else
                ListView1.Items(i).SubItems.Add("")
            End If
            ListView1.Items(i).SubItems.Add(rs("nendo").ToString)      '年度
            If Not rs("sotsudate").ToString = "" Then
                Dim SO As DateTime = DateTime.Parse(rs("sotsudate").ToString)
                ListView1.Items(i).SubItems.Add(SO.ToString("gy年MM月dd日", CultureTH))
            End If
            i = i + 1
            ' Counting stops at 1000 rows and the reader is closed without reading the rest.
            If i >= 1000 Then '大量に表示するのはまずいので１０００でBREAK
                Exit Do
            End If
        Loop
        rs.Close()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Only digits and Backspace reach the box; Handled = True swallows every other key.
        If e.KeyChar < "0" Or e.KeyChar > "9" Then
            If e.KeyChar <> Microsoft.VisualBasic.vbBack Then
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub MaskedTextBox1_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox1.TypeValidationCompleted
        ' Checks only when something was typed, and clears the box and refocuses it if the date
        ' does not exist.
        If Not MaskedTextBox1.Text = "    年  月  日" Then
            If Not e.IsValidInput Then
                MessageBox.Show("指定した日付は存在しません。", "学生抽出")
                MaskedTextBox1.Text = ""
                MaskedTextBox1.Select()
            End If
        End If
    End Sub

End Class
