' Lets a user pick a department and course, search for enrolled students with optional filters,
' choose one student, and edit and save that student's score for each subject. On load a
' connection string from the current user's registry gets a decoded password put in place of its
' placeholder and is opened on the shared connection Cn, which every later query reuses until the
' form closes. Choosing a department fills the course list, the search button fills ListView2 with
' students, and selecting a student fills ListView1 with subjects and scores. A TextBox laid over
' the score column edits one score at a time, and the register button writes every listed score
' back.
Imports System.Data.SqlClient
Imports Microsoft.Win32

Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'DB接続文字列取得（レジストリ）
            Dim reg As RegistryKey = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            ' The password is stored apart from the connection string and decoded by DC_password
            ' with the fixed key argument, so the stored string must contain the exact bracketed
            ' placeholder; if the registry key is missing, reg is Nothing and the next call throws
            ' into the Catch below.
            DB_Cnnect = reg.GetValue("SQL_CN")
            DB_Password = DC_password(reg.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            reg.Close()

            'DB接続
            Cn.ConnectionString = DB_Cnnect
            ' Cn stays open for the life of the form and is closed only in Form1_Closed; every
            ' handler below assumes it is open.
            Cn.Open()

            '学科マスタ検索
            Dim Cm As SqlClient.SqlCommand
            Dim Dr As SqlClient.SqlDataReader

            Cm = Cn.CreateCommand
            Cm.CommandText = "SELECT * FROM m_gakka"
            Dr = Cm.ExecuteReader
            Cm.Dispose()

            'コンボボックス作成
            While Dr.Read = True
                ' Each entry shows g_name and carries gakkaid as its ItemCode, which the selection
                ' handlers read back.
                ComboBox3.Items.Add(New ComboItem(Dr.Item("g_name").ToString, Dr.Item("gakkaid").ToString))
            End While
            ComboBox3.SelectedIndex = -1

            Dr.Close()
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            ' Any failure disables both register and search; the list view columns are still set
            ' up because that code sits outside the Try.
            Button1.Enabled = False
            Button2.Enabled = False
        End Try

        'リストビューの設定
        ListView1.Clear()
        ' The SubItems indexes used elsewhere follow this order: 0 subject ID, 2 score, 3 year, 4
        ' required/elective; SetTensu places its editor after columns 0 and 1.
        ListView1.Columns.Add("科目ID", 50) '0
        ListView1.Columns.Add("科目名", 220) '1
        ListView1.Columns.Add("点数", 50) '2
        ListView1.Columns.Add("学年", 40) '3
        ListView1.Columns.Add("必選", 40)  '4

        ListView2.Clear()
        ListView2.Columns.Add("No", 30) '0
        ListView2.Columns.Add("学生番号", 100) '1
        ListView2.Columns.Add("学生氏名", 150) '2
    End Sub

    'フォームクラス終了時
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Cn.Close()
        Cn.Dispose()
    End Sub

    '学科コンボボックス選択時
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Any department change throws away the shown students and subjects and re-enables search,
        ' even if load had disabled it.
        ListView1.Items.Clear()
        ListView2.Items.Clear()
        TextBox1.Visible = False
        Button2.Enabled = True

        If ComboBox3.Text <> "" Then
            '選択値取得(ComboItemから)
            Dim sCode As String
            sCode = String.Empty
            sCode = CType(ComboBox3.SelectedItem, ComboItem).ItemCode

            Dim lcnt As Integer = 0

            'コース・専攻検索
            Dim Cm As SqlClient.SqlCommand
            Dim Dr As SqlClient.SqlDataReader

            Cm = Cn.CreateCommand
            Cm.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
            Cm.Parameters.AddWithValue("@gakkaid", sCode)
            Dr = Cm.ExecuteReader
            Cm.Dispose()

            'コンボボックス作成
            ComboBox10.Items.Clear()
            While Dr.Read = True
                ComboBox10.Items.Add(New ComboItem(Dr.Item("co_name").ToString, Dr.Item("courseid").ToString))
                lcnt += 1
            End While

            Dr.Close()

            '選択しなおし
            If lcnt = 0 Then
                ComboBox10.Items.Add(New ComboItem("", "00"))
                ComboBox10.SelectedIndex = 0
            Else
                ComboBox10.SelectedIndex = -1
            End If
        End If
    End Sub

    'リストビュー選択時
    Private Sub ListView2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView2.SelectedIndexChanged
        ' With no student selected, the editor is hidden and register is disabled, so
        ' Button1_Click can always read ListView2.SelectedItems(0).
        If ListView2.SelectedItems.Count = 0 Then
            TextBox1.Visible = False
            Button1.Enabled = False
            Exit Sub
        End If

        Dim Dr As SqlClient.SqlDataReader
        Dim Cm As SqlClient.SqlCommand
        Dim cnt As Integer

        ListView1.Items.Clear()
        TextBox1.Visible = False

        '科目履修検索(リストビュー2のコードが対象)
        Cm = Cn.CreateCommand
        ' This query only tests whether the student ID from column 1 of the selected row has any
        ' row; the LEFT JOINs keep the student even without subjects.
        Cm.CommandText = "SELECT * FROM m_gakusei LEFT JOIN t_risyuu " & _
                            " ON m_gakusei.risyu_p_id = t_risyuu.risyu_p_id LEFT JOIN m_kamoku " & _
                            " ON t_risyuu.kamokuid = m_kamoku.kamokuid LEFT JOIN m_seiseki" & _
                            " ON m_seiseki.gakuid = m_gakusei.gakuid AND t_risyuu.kamokuid = m_seiseki.kamokuid " & _
                            " WHERE m_gakusei.gakuid = @gakuid"
        Cm.Parameters.AddWithValue("@gakuid", ListView2.SelectedItems(0).SubItems(1).Text)
        Dr = Cm.ExecuteReader
        Cm.Dispose()

        '登録ボタンイネーブル
        Button1.Enabled = True

        'エラーなし時 
        If Dr.Read = False Then
            Cm.Dispose()
            Dr.Close()
            Exit Sub
        End If

        Dr.Close()

        '科目マスタ検索
        cnt = 0
        Cm = Cn.CreateCommand
        ' m_seiseki is joined on both student and subject, so tensu comes back empty for a subject
        ' not yet scored and the score cell is blank.
        Cm.CommandText = "SELECT t_risyuu.kamokuid, m_kamoku.k_name, t_risyuu.r_kubun, t_risyuu.r_gakunen,m_seiseki.tensu  FROM m_gakusei LEFT JOIN t_risyuu " & _
                            " ON m_gakusei.risyu_p_id = t_risyuu.risyu_p_id LEFT JOIN m_kamoku " & _
                            " ON t_risyuu.kamokuid = m_kamoku.kamokuid LEFT JOIN m_seiseki" & _
                            " ON m_seiseki.gakuid = m_gakusei.gakuid AND t_risyuu.kamokuid = m_seiseki.kamokuid " & _
                            " WHERE m_gakusei.gakuid = @gakuid " & _
                            " ORDER BY kamokuid "
        Cm.Parameters.AddWithValue("@gakuid", ListView2.SelectedItems(0).SubItems(1).Text)
        Dr = Cm.ExecuteReader
        Cm.Dispose()
        While (Dr.Read = True)

            ' cnt is the index of the item just added, so the SubItems below attach to it in the
            ' column order set in Form1_Load.
            ListView1.Items.Add(Dr.Item("kamokuid").ToString, cnt)  '0:科目ID
            ListView1.Items(cnt).SubItems.Add(Dr.Item("k_name").ToString)   '1:科目名
            ListView1.Items(cnt).SubItems.Add(Dr.Item("tensu").ToString) '2:点数
            ListView1.Items(cnt).SubItems.Add(Dr.Item("r_gakunen").ToString)  '3:学年
            ListView1.Items(cnt).SubItems.Add(Dr.Item("r_kubun").ToString)   '4:必選

            cnt = cnt + 1
        End While
        Dr.Close()

        '学生ラベル
        Label2.Text = "選択学生：（" + ListView2.SelectedItems(0).SubItems(1).Text + "）　" + ListView2.SelectedItems(0).SubItems(2).Text

    End Sub

    'リストビュー1で選択時
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        ' Only hides the editor; showing it is left to the click and Enter handlers, which call
        ' SetTensu.
        If ListView1.SelectedItems.Count = 0 Then
            TextBox1.Visible = False
            Exit Sub
        End If
    End Sub

    'ベース１　点数テキストバリデート時
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        '指定されたインデックスが存在しないときは、処理を中止
        If ListView1.SelectedItems.Count = 0 Then
            TextBox1.Visible = False
            Exit Sub
        End If
        ' A score that is not a whole number, such as a lone or misplaced "-" or pasted text, is
        ' not taken: the cell keeps its score, so saving never meets it.
        If TextBox1.Text <> "" AndAlso Not Integer.TryParse(TextBox1.Text, Nothing) Then Exit Sub
        ' An empty text is accepted and blanks the score, which Button1_Click treats as no score:
        ' the row is deleted and nothing is inserted.
        ListView1.SelectedItems(0).SubItems(2).Text = TextBox1.Text
    End Sub

    'ベース１　点数テキストキー入力時
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Moving focus back to ListView1 makes TextBox1 validate, so Validated writes the value
        ' into the cell before the box is hidden.
        If e.KeyChar = vbCr Then
            ListView1.Select()
            TextBox1.Visible = False
            e.Handled = True
        ElseIf (e.KeyChar < "0" Or "9" < e.KeyChar) And e.KeyChar <> "-" AndAlso e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    'ベース１　マウスホイール時
    Private Sub ListView1_MouseWheel(sender As Object, e As MouseEventArgs) Handles ListView1.MouseWheel
        ' The editor sits at a fixed position, so after scrolling it would no longer line up with
        ' its row.
        TextBox1.Visible = False
    End Sub

    '登録ボタンクリック時
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Cm As SqlClient.SqlCommand
        Dim i, iTensu, iGakunen As Integer
        ' One command serves every row; parameters are cleared each pass because the INSERT adds
        ' @r_kubun to the DELETE's two.
        Cm = Cn.CreateCommand

        '成績科目登録
        For i = 0 To ListView1.Items.Count - 1
            '成績データ　存在チェックDELETE
            Cm.Parameters.Clear()
            Cm.CommandText = "DELETE FROM m_seiseki " & _
                            " WHERE gakuid = @gakuid " & _
                            "AND kamokuid = @kamokuid"
            Cm.Parameters.AddWithValue("@gakuid", ListView2.SelectedItems(0).SubItems(1).Text)
            Cm.Parameters.AddWithValue("@kamokuid", ListView1.Items(i).SubItems(0).Text)
            Cm.ExecuteNonQuery()

            '与えられた科目があるときのInsert
            If ListView1.Items(i).SubItems(2).Text <> "" Then
                '数値変換
                iTensu = CInt(ListView1.Items(i).SubItems(2).Text)
                ' Year and score are converted with CInt and written into the SQL text; @gakuid
                ' and @kamokuid from the DELETE are reused.
                iGakunen = CInt(ListView1.Items(i).SubItems(3).Text)

                'insert
                Cm.CommandText = "INSERT INTO m_seiseki (gakuid,kamokuid,r_kubun,r_gakunen,tensu) VALUES (" _
                            + "@gakuid, @kamokuid, @r_kubun, " + CStr(iGakunen) + ", " + CStr(iTensu) + ")"
                Cm.Parameters.AddWithValue("@r_kubun", ListView1.Items(i).SubItems(4).Text)
                Cm.ExecuteNonQuery()
            End If

        Next

        Cm.Dispose()
        MessageBox.Show("登録しました。", "成績管理")
    End Sub
    'リストビュー１　マウスクリック時
    Private Sub ListView1_MouseClick(sender As Object, e As MouseEventArgs) Handles ListView1.MouseClick
        '指定されたインデックスが存在しないときは、処理を中止
        If ListView1.SelectedItems.Count = 0 Then
            TextBox1.Visible = False
            Exit Sub
        End If
        ' A click both selects the row and opens the score editor on it.
        SetTensu()
    End Sub
    'リストビュー１　キー入力時
    Private Sub ListView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListView1.KeyPress
        ' Enter on a selected row opens the editor, the same as a click.
        If e.KeyChar = vbCr Then
            '指定されたインデックスが存在しないときは、処理を中止
            If ListView1.SelectedItems.Count = 0 Then
                TextBox1.Visible = False
                Exit Sub
            End If
            SetTensu()
        End If
    End Sub
    '点数テキスト設定
    Private Sub SetTensu()
        '変数宣言
        Dim nWidth As Integer
        Dim nHeight As Integer
        Dim nTop As Integer
        Dim nLeft As Integer
        Dim nOffset As Integer

        '幅,高さの設定
        nWidth = ListView1.SelectedItems(0).SubItems.Item(2).Bounds.Width
        nHeight = ListView1.SelectedItems(0).SubItems.Item(2).Bounds.Height

        'Top位置調整
        nTop = ListView1.SelectedItems(0).Position.Y + ListView1.Top

        'Left位置調整
        'テキストボックスより左をリストアイテムの幅の合計で計算する
        nOffset = 0
        ' Left is the summed width of columns 0 and 1; with the widths set at load that is 50 +
        ' 220 = 270 pixels plus ListView1.Left.
        For i As Integer = 0 To 1
            nOffset = nOffset + ListView1.Columns(i).Width
        Next

        nLeft = nOffset + ListView1.Left

        'テキストボックス表示
        TextBox1.Visible = True

        'テキストボックス設定
        TextBox1.Text = ListView1.SelectedItems(0).SubItems.Item(2).Text
        TextBox1.Width = nWidth
        TextBox1.Height = nHeight
        TextBox1.Top = nTop
        TextBox1.Left = nLeft

        ' Focus moves into the box so typing goes there and leaving it raises Validated.
        TextBox1.Select()
    End Sub
    '検索ボタンクリック
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        '登録ボタンイネーブル
        Button1.Enabled = False

        ' Without a department and a course nothing is searched, but register stays disabled.
        If ComboBox3.Text <> "" And ComboBox10.SelectedIndex <> -1 Then
            '宣言
            Dim Cm As SqlClient.SqlCommand
            Dim Dr As SqlClient.SqlDataReader
            Dim GakkaCode, CourseCode, strWhere As String
            Dim cnt As Integer

            '選択値取得(ComboItemから)
            GakkaCode = String.Empty
            GakkaCode = CType(ComboBox3.SelectedItem, ComboItem).ItemCode
            CourseCode = String.Empty
            CourseCode = CType(ComboBox10.SelectedItem, ComboItem).ItemCode

            ListView1.Items.Clear()
            ListView2.Items.Clear()
            TextBox1.Visible = False

            ' Students are always limited to sotsuid = 1; each optional filter is appended only
            ' when its input is filled, and SetSearchParameters adds parameters under the same
            ' tests, so both must change together.
            strWhere = " AND   m_gakusei.sotsuid = 1 "
            '入学年度
            If TextBox3.Text <> "" Then
                strWhere = strWhere + " AND   m_gakusei.nendo = @nendo"
            End If
            'カナ氏名部分一致
            If TextBox2.Text <> "" Then
                strWhere = strWhere + " AND   m_gakusei.furigana LIKE @furigana "
            End If
            '生年月日指定完全一致
            If MaskedTextBox1.Text <> "    年  月  日" Then
                strWhere = strWhere + " AND  m_gakusei.seinen = @seinen "
            End If
            'ヒットチェック
            Cm = Cn.CreateCommand
            ' An existence check runs first; with no match both lists stay cleared and the method
            ' ends.
            Cm.CommandText = "SELECT * FROM m_gakusei " _
                            + " WHERE m_gakusei.gakkaid = @gakkaid AND m_gakusei.courseid = @courseid " + strWhere
            SetSearchParameters(Cm, GakkaCode, CourseCode)

            Dr = Cm.ExecuteReader

            'エラーなし時 
            If Dr.Read = False Then
                Cm.Dispose()
                Dr.Close()
                Exit Sub
            End If

            Dr.Close()

            '与えられた学科の学生検索
            Cm = Cn.CreateCommand
            ' A fresh command needs the parameters added again; results are sorted by syu_no, then
            ' gakuid.
            Cm.CommandText = "SELECT * FROM m_gakusei " _
                             + " WHERE m_gakusei.gakkaid = @gakkaid AND   m_gakusei.courseid = @courseid" + strWhere _
                             + " ORDER BY syu_no,gakuid "
            SetSearchParameters(Cm, GakkaCode, CourseCode)
            Dr = Cm.ExecuteReader
            Cm.Dispose()

            'リストビューへ追加
            cnt = 0
            While (Dr.Read = True)
                ListView2.Items.Add(Dr.Item("syu_no").ToString, cnt)  '0:No
                ' Column 1 holds the student ID that the ListView2 handler and Button1_Click read;
                ' column 2 holds the name shown in Label2.
                ListView2.Items(cnt).SubItems.Add(Dr.Item("gakuid").ToString)  '1:学生ID
                ListView2.Items(cnt).SubItems.Add(Dr.Item("name").ToString) '2:氏名
                cnt = cnt + 1
            End While

            Dr.Close()
        End If
    End Sub
    '検索条件パラメータ設定
    Private Sub SetSearchParameters(Cm As SqlClient.SqlCommand, GakkaCode As String, CourseCode As String)
        Cm.Parameters.AddWithValue("@gakkaid", GakkaCode)
        Cm.Parameters.AddWithValue("@courseid", CourseCode)
        If TextBox3.Text <> "" Then
            Cm.Parameters.AddWithValue("@nendo", TextBox3.Text)
        End If
        If TextBox2.Text <> "" Then
            ' The input is turned into half-width katakana and "%" is appended, so LIKE matches
            ' names that start with it; e.g. hiragana "やま" becomes "ﾔﾏ%".
            Cm.Parameters.AddWithValue("@furigana", StrConv(TextBox2.Text, VbStrConv.Narrow + VbStrConv.Katakana, 0) + "%")
        End If
        If MaskedTextBox1.Text <> "    年  月  日" Then
            ' The date is passed as the masked text as it stands and compared for an exact match.
            Cm.Parameters.AddWithValue("@seinen", MaskedTextBox1.Text)
        End If
    End Sub
    '入学年度　キー入力時
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        ' The year box accepts only digits and Backspace.
        If (e.KeyChar < "0" Or "9" < e.KeyChar) AndAlso e.KeyChar <> vbBack Then
            e.Handled = True
        End If
    End Sub

    '生年月日　入力時
    Private Sub MaskedTextBox1_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox1.TypeValidationCompleted
        ' An invalid date is cleared and focus returned, so no partial date reaches the search.
        If MaskedTextBox1.Text <> "    年  月  日" Then
            If e.IsValidInput = False Then
                MessageBox.Show("指定した日付は存在しません。", "学生管理")
                MaskedTextBox1.Text = ""
                MaskedTextBox1.Select()
            End If
        End If
    End Sub

    'ComboBox10変更時
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' Changing course discards the shown results and re-enables search, the same as a
        ' department change.
        ListView1.Items.Clear()
        ListView2.Items.Clear()
        TextBox1.Visible = False
        Button2.Enabled = True
    End Sub

End Class
