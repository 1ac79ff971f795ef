' Lets a user pick a curriculum pattern, subject, department, course, year and class, lists the
' matching students with their score for that subject, and saves edited scores back to SQL Server.
' Load reads connection details from the current user's registry, opens the connection and fills
' the department, pattern, class and year lists. Each selection handler clears the choices after
' it and the student list, so choices are made in that order. Only the class selection queries
' students and enables the save button. Scores are edited in a text box laid over the score cell,
' and the save button rewrites the stored score of each listed student.
Imports Microsoft.Win32
Imports System.Data.SqlClient


Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            'SQLログイン情報取得
            Dim RK As RegistryKey = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")

            DB_Cnnect = RK.GetValue("SQL_CN")
            ' The stored password value goes through DC_password with a fixed key, and its result
            ' replaces the placeholder text inside the stored connection string.
            DB_Password = DC_password(RK.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            RK.Close()

            'SQL接続
            Cn.ConnectionString = DB_Cnnect
            Cn.Open()

            Dim sqlc As SqlCommand = Cn.CreateCommand
            Dim DR As SqlDataReader

            'コンボボックスにアイテム追加（学科）
            sqlc.CommandText = "SELECT * FROM m_gakka"
            DR = sqlc.ExecuteReader
            sqlc.Dispose()

            ' Each lookup list is filled the same way. Every row becomes a combo item built from
            ' its display column and its id column, and the selection is then cleared so nothing
            ' is chosen until the user picks.
            While DR.Read
                ComboBox3.Items.Add(New ComboItem(DR.Item("g_name").ToString, DR.Item("gakkaid").ToString))
            End While
            ComboBox3.SelectedIndex = -1
            DR.Close()

            'コンボボックスにアイテム追加（履修パターン）
            sqlc.CommandText = "SELECT * FROM m_risyuu"
            DR = sqlc.ExecuteReader
            sqlc.Dispose()

            While DR.Read
                ComboBox1.Items.Add(New ComboItem(DR.Item("r_name").ToString, DR.Item("risyu_p_id").ToString))
            End While
            ComboBox1.SelectedIndex = -1
            DR.Close()

            'コンボボックスにアイテム追加（クラス）
            sqlc.CommandText = "SELECT * FROM m_class"
            DR = sqlc.ExecuteReader
            sqlc.Dispose()

            While DR.Read
                ComboBox5.Items.Add(New ComboItem(DR.Item("c_name").ToString, DR.Item("classid").ToString))
            End While
            ComboBox5.SelectedIndex = -1
            DR.Close()

            'コンボボックスにアイテム追加（学年）
            ComboBox4.Items.Add(New ComboItem("1", "1"))
            ComboBox4.Items.Add(New ComboItem("2", "2"))
            ComboBox4.Items.Add(New ComboItem("3", "3"))
            ComboBox4.Items.Add(New ComboItem("4", "4"))
            ComboBox4.Items.Add(New ComboItem("5", "5"))
            ComboBox4.Items.Add(New ComboItem("6", "6"))

            ComboBox4.SelectedIndex = -1
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            ' Without a working connection the save button stays disabled. The list columns below
            ' are still set up because they sit outside the Try.
            Me.Button1.Enabled = False
        End Try

        'ListView1にカラム追加
        ListView1.Clear()

        ' Column order fixes the subitem indexes used elsewhere: 0 number, 1 student id, 2 name, 3
        ' score, 4 year, 5 the 必選 value. The widths of the first three columns give the score
        ' column's left edge in SetTensu.
        ListView1.Columns.Add("No", 30)
        ListView1.Columns.Add("学生番号", 150)
        ListView1.Columns.Add("学生氏名", 150)
        ListView1.Columns.Add("点数", 50)
        ListView1.Columns.Add("学年", 40)
        ListView1.Columns.Add("必選", 40)

    End Sub

    '終了時の処理
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

        'SQL接続解除
        Cn.Close()
        ' Closes and releases the connection that Load opened.
        Cn.Dispose()

    End Sub


    ''' <summary>
    ''' Choosing a curriculum pattern reloads the subjects of that pattern and resets every later
    ''' choice, the student list and the score editor.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        Dim ss_risyu As String = String.Empty
        ss_risyu = CType(ComboBox1.SelectedItem, ComboItem).ItemCode

        ComboBox2.Items.Clear()

        ComboBox2.Text = ""
        ListView1.Items.Clear()
        Me.TextBox1.Visible = False

        'コンボボックスにアイテム追加（科目）
        Dim SQLC As SqlCommand = Cn.CreateCommand
        ' Subjects come from the pattern's t_risyuu rows joined to m_kamoku for their names. The
        ' pattern id is sent as a parameter, not pasted into the SQL.
        SQLC.CommandText = "SELECT m_kamoku.k_name,m_kamoku.kamokuid FROM t_risyuu LEFT JOIN m_kamoku ON t_risyuu.kamokuid = m_kamoku.kamokuid " & _
                            " WHERE t_risyuu.risyu_p_id = @risyu_p_id"
        SQLC.Parameters.AddWithValue("@risyu_p_id", ss_risyu)
        Dim DR As SqlDataReader = SQLC.ExecuteReader
        SQLC.Dispose()

        While DR.Read
            ComboBox2.Items.Add(New ComboItem(DR.Item("k_name").ToString, DR.Item("kamokuid").ToString))
        End While
        ComboBox2.SelectedIndex = -1
        ' Clearing these selections raises their own change handlers, which in turn clear the
        ' choices after them.
        ComboBox3.SelectedIndex = -1
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ComboBox10.SelectedIndex = -1


        DR.Close()

    End Sub

    ''' <summary>
    ''' A new subject makes the loaded scores stale, so department, course, year and class are reset
    ''' and the list is emptied.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged

        ComboBox3.SelectedIndex = -1
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ComboBox10.SelectedIndex = -1

        ListView1.Items.Clear()
        Me.TextBox1.Visible = False

    End Sub

    ''' <summary>
    ''' Choosing a department resets year and class and reloads that department's courses into
    ''' ComboBox10.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged

        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1

        ListView1.Items.Clear()
        Me.TextBox1.Visible = False

        'コンボボックスにアイテム追加（コース・専攻）

        If Me.ComboBox3.Text <> "" Then

            Dim ss_gakka As String = String.Empty
            Dim SQLC As SqlCommand
            Dim DR As SqlDataReader
            ss_gakka = CType(ComboBox3.SelectedItem, ComboItem).ItemCode
            Dim i As Integer
            i = 0

            'データ取得
            SQLC = Cn.CreateCommand
            SQLC.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
            SQLC.Parameters.AddWithValue("@gakkaid", ss_gakka)
            DR = SQLC.ExecuteReader

            SQLC.Dispose()

            'コンボボックスクリア
            ComboBox10.Items.Clear()

            ' i counts the courses read, for the empty case below.
            While DR.Read
                ComboBox10.Items.Add(New ComboItem(DR.Item("co_name").ToString, DR.Item("courseid").ToString))
                i = i + 1
            End While

            DR.Close()
            ' When the department has no courses, a blank item with code 00 is added and selected.
            ' This lets the course check (SelectedIndex <> -1) pass, and students are then queried
            ' with courseid 00. For example, a department with zero m_course rows gives one blank
            ' item at index 0.
            If i = 0 Then
                ComboBox10.Items.Add(New ComboItem("", "00"))
                ComboBox10.SelectedIndex = 0
            Else
                ComboBox10.SelectedIndex = -1
            End If

        End If

    End Sub

    ''' <summary>
    ''' A new year resets the class and empties the list, so students are reloaded only when a class
    ''' is picked again.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged

        ComboBox5.SelectedIndex = -1
        ListView1.Items.Clear()
        Me.TextBox1.Visible = False

    End Sub

    ''' <summary>
    ''' Choosing the class is the step that loads students. Saving is disabled first and enabled
    ''' only after rows are loaded, so it stays off when an earlier choice is blank or nothing
    ''' matches.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        Me.Button1.Enabled = False

        ' ComboBox10 is tested by index rather than text because the no-course item has empty
        ' text. And evaluates every test, not just up to the first failure.
        If ComboBox2.Text <> "" And ComboBox3.Text <> "" And ComboBox10.SelectedIndex <> -1 And ComboBox4.Text <> "" And ComboBox5.Text <> "" Then

            Dim ss_risyu As String = String.Empty
            Dim ss_kamoku As String = String.Empty
            Dim ss_gakka As String = String.Empty
            Dim ss_course As String = String.Empty
            Dim ss_year As String = String.Empty
            Dim ss_class As String = String.Empty

            Dim SQLC As SqlCommand
            Dim DR As SqlDataReader
            Dim i As Integer


            ' The codes of the six selected items become the filter parameters shared by both
            ' queries below.
            ss_risyu = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
            ss_kamoku = CType(ComboBox2.SelectedItem, ComboItem).ItemCode
            ss_gakka = CType(ComboBox3.SelectedItem, ComboItem).ItemCode
            ss_course = CType(ComboBox10.SelectedItem, ComboItem).ItemCode
            ss_year = CType(ComboBox4.SelectedItem, ComboItem).ItemCode
            ss_class = CType(ComboBox5.SelectedItem, ComboItem).ItemCode

            ListView1.Items.Clear()
            Me.TextBox1.Visible = False

            'データ有無確認
            SQLC = Cn.CreateCommand
            ' The first query only checks whether any current student (sotsuid = 0) in this
            ' pattern, department, course, year and class has this subject in their pattern. If
            ' there is none, the handler leaves with an empty list and saving disabled.
            SQLC.CommandText = "SELECT * FROM m_gakusei LEFT JOIN t_risyuu ON m_gakusei.risyu_p_id = t_risyuu.risyu_p_id " & _
                               " WHERE m_gakusei.risyu_p_id = @risyu_p_id AND " & _
                               "  m_gakusei.gakkaid = @gakkaid AND " & _
                               "  m_gakusei.courseid = @courseid AND " & _
                               "  m_gakusei.gakunen = @gakunen AND " & _
                               "  m_gakusei.classid = @classid AND " & _
                               "  t_risyuu.kamokuid = @kamokuid AND   m_gakusei.sotsuid = 0 "
            SQLC.Parameters.AddWithValue("@risyu_p_id", ss_risyu)
            SQLC.Parameters.AddWithValue("@gakkaid", ss_gakka)
            SQLC.Parameters.AddWithValue("@courseid", ss_course)
            SQLC.Parameters.AddWithValue("@gakunen", ss_year)
            SQLC.Parameters.AddWithValue("@classid", ss_class)
            SQLC.Parameters.AddWithValue("@kamokuid", ss_kamoku)

            DR = SQLC.ExecuteReader
            If DR.Read = False Then
                SQLC.Dispose()
                DR.Close()
                Exit Sub
            End If
            DR.Close()

            'データ取得
            SQLC = Cn.CreateCommand
            ' The second query lists the same students with their score row for this subject,
            ' ordered by syu_no and then gakuid. The LEFT JOIN to m_seiseki leaves tensu null,
            ' shown as an empty cell, for students not yet scored.
            SQLC.CommandText = "SELECT m_gakusei.gakuid,m_gakusei.name,m_gakusei.syu_no,t_risyuu.r_kubun,m_seiseki.tensu,t_risyuu.r_gakunen " & _
                                " FROM m_gakusei " & _
                                " LEFT JOIN t_risyuu " & _
                                " ON m_gakusei.risyu_p_id = t_risyuu.risyu_p_id " & _
                                " LEFT JOIN m_seiseki" & _
                                " ON m_gakusei.gakuid = m_seiseki.gakuid AND t_risyuu.kamokuid = m_seiseki.kamokuid " & _
                                " WHERE m_gakusei.risyu_p_id = @risyu_p_id AND " & _
                                "  m_gakusei.gakkaid = @gakkaid AND " & _
                                "  m_gakusei.courseid = @courseid AND " & _
                                "  m_gakusei.gakunen = @gakunen AND " & _
                                "  m_gakusei.classid = @classid AND " & _
                                "  t_risyuu.kamokuid = @kamokuid AND   m_gakusei.sotsuid = 0" & _
                                " ORDER BY syu_no,gakuid "
            SQLC.Parameters.AddWithValue("@risyu_p_id", ss_risyu)
            SQLC.Parameters.AddWithValue("@gakkaid", ss_gakka)
            SQLC.Parameters.AddWithValue("@courseid", ss_course)
            SQLC.Parameters.AddWithValue("@gakunen", ss_year)
            SQLC.Parameters.AddWithValue("@classid", ss_class)
            SQLC.Parameters.AddWithValue("@kamokuid", ss_kamoku)

            DR = SQLC.ExecuteReader
            SQLC.Dispose()

            ' i starts at 0 and equals the index of the row just added, so the subitems go onto
            ' that row. The second argument of Add is an image index. Subitems follow the column
            ' order set in Load.
            Do While DR.Read

                'ListViewにデータを追加
                ListView1.Items.Add(DR.Item("syu_no").ToString, i)
                ListView1.Items(i).SubItems.Add(DR.Item("gakuid").ToString)
                ListView1.Items(i).SubItems.Add(DR.Item("name").ToString)
                ListView1.Items(i).SubItems.Add(DR.Item("tensu").ToString)
                ListView1.Items(i).SubItems.Add(DR.Item("r_gakunen").ToString)
                ListView1.Items(i).SubItems.Add(DR.Item("r_kubun").ToString)
                i = i + 1

            Loop
            DR.Close()
            Me.Button1.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Deselecting every row hides the score editor so it is not left over a row that is no longer
    ''' selected.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

        If Me.ListView1.SelectedItems.Count = 0 Then
            Me.TextBox1.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the score box. The text goes into column 3 of the selected row, and
    ''' empty text clears the score.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated

        If Me.ListView1.SelectedItems.Count = 0 Then
            Me.TextBox1.Visible = False
            Exit Sub
        End If
        ' A score that is not a whole number, such as a lone or misplaced "-" or pasted text, is
        ' not taken: the cell keeps its score, so saving never meets it.
        If Me.TextBox1.Text <> "" AndAlso Not Integer.TryParse(Me.TextBox1.Text, Nothing) Then Exit Sub
        Me.ListView1.SelectedItems(0).SubItems(3).Text = Me.TextBox1.Text

    End Sub

    ''' <summary>
    ''' Enter moves focus back to the list before the box is hidden, which lets the Validated
    ''' handler write the text into the cell. The key is then swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress

        If e.KeyChar = vbCr Then

            Me.ListView1.Select()
            Me.TextBox1.Visible = False

            e.Handled = True
            Exit Sub

        End If

        ' Only digits, minus and backspace get through. Any other character is marked handled and
        ' never reaches the text.
        If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "-" AndAlso e.KeyChar <> vbBack Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Scrolling moves rows out from under the fixed-position editor, so the editor is hidden.
    ''' </summary>
    Private Sub ListView1_MouseWheel(sender As Object, e As MouseEventArgs) Handles ListView1.MouseWheel

        Me.TextBox1.Visible = False

    End Sub

    ''' <summary>
    ''' Saving repeats the completeness check. Then, for every listed row, it deletes that student's
    ''' stored score for the subject and inserts a new one only when the score cell has text. For
    ''' example, a row whose cell was emptied ends with no m_seiseki row for this subject, and a row
    ''' showing 80 ends with one row holding 80.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If ComboBox2.Text <> "" And ComboBox3.Text <> "" And ComboBox10.SelectedIndex <> -1 And ComboBox4.Text <> "" And ComboBox5.Text <> "" Then

            Dim ss_kamoku As String = String.Empty
            Dim SQLC As SqlCommand
            Dim i As Integer
            Dim t_tensu As Integer
            Dim t_gakunen As Integer

            ss_kamoku = CType(ComboBox2.SelectedItem, ComboItem).ItemCode

            SQLC = Cn.CreateCommand

            ' One command is reused for every statement. Its parameters are cleared before each
            ' one, since the delete and the insert both declare @gakuid and @kamokuid.
            For i = 0 To ListView1.Items.Count - 1
                '登録値削除
                SQLC.Parameters.Clear()
                SQLC.CommandText = "DELETE FROM m_seiseki WHERE kamokuid = @kamokuid AND gakuid = @gakuid"
                SQLC.Parameters.AddWithValue("@kamokuid", ss_kamoku)
                SQLC.Parameters.AddWithValue("@gakuid", Me.ListView1.Items(i).SubItems(1).Text)
                SQLC.ExecuteNonQuery()
                '成績テーブルに登録
                If ListView1.Items(i).SubItems(3).Text <> "" Then
                    ' Scores in the list are whole numbers (TextBox1_Validated), as are the years.
                    t_tensu = CInt(Me.ListView1.Items(i).SubItems(3).Text)
                    t_gakunen = CInt(Me.ListView1.Items(i).SubItems(4).Text)

                    SQLC.Parameters.Clear()
                    SQLC.CommandText = "INSERT INTO m_seiseki (gakuid,kamokuid,r_kubun,r_gakunen,tensu) VALUES (@gakuid,@kamokuid,@r_kubun,@r_gakunen,@tensu)"
                    SQLC.Parameters.AddWithValue("@gakuid", Me.ListView1.Items(i).SubItems(1).Text)
                    SQLC.Parameters.AddWithValue("@kamokuid", ss_kamoku)
                    ' r_kubun and r_gakunen are taken from the list cells, which were read from
                    ' t_risyuu when the list was loaded.
                    SQLC.Parameters.AddWithValue("@r_kubun", Me.ListView1.Items(i).SubItems(5).Text)
                    SQLC.Parameters.AddWithValue("@r_gakunen", t_gakunen)
                    SQLC.Parameters.AddWithValue("@tensu", t_tensu)
                    SQLC.ExecuteNonQuery()
                End If
            Next
            SQLC.Dispose()

            MessageBox.Show("登録しました。", "成績管理")

        End If

    End Sub

    ''' <summary>
    ''' A click on a row opens the score editor over it. A click that leaves nothing selected hides
    ''' the editor.
    ''' </summary>
    Private Sub ListView1_MouseClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseClick

        If Me.ListView1.SelectedItems.Count = 0 Then
            Me.TextBox1.Visible = False
            Exit Sub
        End If

        SetTensu()

    End Sub

    ''' <summary>
    ''' Enter on a selected row opens the editor, giving keyboard access to editing.
    ''' </summary>
    Private Sub ListView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListView1.KeyPress

        If e.KeyChar = vbCr Then
            If Me.ListView1.SelectedItems.Count = 0 Then
                Me.TextBox1.Visible = False
                Exit Sub
            End If
            SetTensu()
        End If

    End Sub

    ''' <summary>
    ''' Places TextBox1 over the score cell of the first selected row and focuses it. Callers check
    ''' that a row is selected, because SelectedItems(0) needs one. Width and height come from the
    ''' subitem bounds. The left edge is the sum of the first three column widths, so with the
    ''' widths set in Load x = 30 + 150 + 150 = 330, plus ListView1.Left. Top is the row position
    ''' plus ListView1.Top, placing the box in the list container's coordinates.
    ''' </summary>
    Private Sub SetTensu()

        Dim w As Integer = Me.ListView1.SelectedItems(0).SubItems(3).Bounds.Width
        Dim h As Integer = Me.ListView1.SelectedItems(0).SubItems(3).Bounds.Height
        Dim x As Integer = 0

        For i As Integer = 0 To 2
            x += Me.ListView1.Columns(i).Width
        Next

        Me.TextBox1.Visible = True         ' TextBoxを表示
        Me.TextBox1.Text = Me.ListView1.SelectedItems(0).SubItems(3).Text  ' テキストを入れる
        Me.TextBox1.Width = w       ' 幅を ListView の列幅に合わせる
        Me.TextBox1.Height = h       ' 高さを ListView のセル高さに合わせる
        Me.TextBox1.Top = Me.ListView1.SelectedItems(0).Position.Y + Me.ListView1.Top  ' 行の上端に合わせる
        Me.TextBox1.Left = x + Me.ListView1.Left

        Me.TextBox1.Select()

    End Sub

    ''' <summary>
    ''' A new course resets year and class and empties the list.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged

        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1

        ListView1.Items.Clear()
        Me.TextBox1.Visible = False

    End Sub

End Class
