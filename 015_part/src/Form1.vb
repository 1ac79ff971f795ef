' Lets a user choose a department, course, address type and optional filters, search student
' records with their addresses in SQL Server, list them, and print them as two-column address
' labels. Form1_Load reads the connection string from the current user's registry, opens Cn and
' fills the combo boxes. Button3_Click builds a parameterized query, fills ListView1 and stores
' the row count in DBcount. Button1_Click checks the label sizes and starts a preview or a print,
' and each page then raises PrintDocument1_PrintPage, which reads the listed rows by column index.
' The selection handlers clear the list and the filters that depend on them, and the search button
' is enabled only when a course selection changes.
Imports System.Data.SqlClient
Imports Microsoft.Win32

Public Class Form1
    ''' <summary>
    ''' Number of rows loaded by the last search; PrintDocument1_PrintPage loops up to this value
    ''' rather than up to ListView1.Items.Count.
    ''' </summary>
    Dim DBcount As Integer

    ''' <summary>
    ''' The number of labels per page in PrintPage.
    ''' </summary>
    Private Const DB_LINE As Integer = 10

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Dim regkey As RegistryKey
            ' OpenSubKey returns Nothing when the key is absent, so the GetValue call below then
            ' throws, and the Catch shows the error and disables printing.
            regkey = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")

            DB_Cnnect = regkey.GetValue("SQL_CN")
            ' The stored password value is passed through DC_password with a fixed second
            ' argument, and the result replaces the placeholder token in the stored connection
            ' string on the next line.
            DB_Password = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")

            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)

            regkey.Close()

            'SQL接続確立
            Cn.ConnectionString = DB_Cnnect
            ' Cn stays open for the life of the form; every command here and in the handlers is
            ' created from it, and Form1_Closed closes it.
            Cn.Open()

            'COMMANDオブジェクトのインスタンスを生成
            Dim cmd As SqlCommand
            Dim DataReader As SqlDataReader

            'コマンドオブジェクトに接続オブジェクトを代入
            cmd = Cn.CreateCommand
            cmd.CommandText = "SELECT * FROM m_gakka" 'ヘッダーデータの取得
            DataReader = cmd.ExecuteReader
            cmd.Dispose()

            '学科マスタをリードし、コンボボックスに登録
            'コンボボックスは0から始まり、items.countは画面とは逆に番号が決まる
            Do While DataReader.Read()
                ' Each department becomes a ComboItem pair of display name and id; Button3_Click
                ' sends the id as @gakkaid, and ComboBox1_SelectedIndexChanged uses it to load the
                ' courses.
                Me.ComboBox1.Items.Add(New ComboItem(DataReader.Item("g_name").ToString(), DataReader.Item("gakkaid").ToString()))
            Loop
            ComboBox1.SelectedIndex = -1
            DataReader.Close()

            'クラスマスタを読込、コンボボックスに登録
            cmd.CommandText = "SELECT * FROM m_class"
            DataReader = cmd.ExecuteReader()
            cmd.Dispose()
            Do While DataReader.Read()
                ' The same class list fills ComboBox3 for the current-student tab and ComboBox5
                ' for the graduate tab; Button3_Click reads whichever one belongs to the selected
                ' tab.
                Me.ComboBox3.Items.Add(New ComboItem(DataReader.Item("c_name").ToString(), DataReader.Item("classid").ToString()))
                Me.ComboBox5.Items.Add(New ComboItem(DataReader.Item("c_name").ToString(), DataReader.Item("classid").ToString()))
            Loop
            ComboBox3.SelectedIndex = -1
            ComboBox5.SelectedIndex = -1
            DataReader.Close()

            '学年部分はコードを変換しない
            Me.ComboBox2.Items.Add(New ComboItem("1", "1"))
            Me.ComboBox2.Items.Add(New ComboItem("2", "2"))
            Me.ComboBox2.Items.Add(New ComboItem("3", "3"))
            Me.ComboBox2.Items.Add(New ComboItem("4", "4"))
            Me.ComboBox2.Items.Add(New ComboItem("5", "5"))
            Me.ComboBox2.Items.Add(New ComboItem("6", "6"))
            ComboBox2.SelectedIndex = -1

            '住所の種類をセット
            Me.ComboBox4.Items.Add(New ComboItem("学生住所", "0"))
            Me.ComboBox4.Items.Add(New ComboItem("保護者住所", "1"))
            Me.ComboBox4.Items.Add(New ComboItem("両親住所", "2"))
            Me.ComboBox4.Items.Add(New ComboItem("会計住所", "3"))
            ComboBox4.SelectedIndex = -1

            '性別をセット
            Me.ComboBox8.Items.Add(New ComboItem("男", "0"))
            Me.ComboBox8.Items.Add(New ComboItem("女", "1"))
            Me.ComboBox8.Items.Add(New ComboItem("他", "2"))
            ComboBox8.SelectedIndex = -1
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" + vbCrLf + ex.Message, "学生管理システム")
            ' On any load error the print button is disabled; the list columns below are still set
            ' up because they sit outside the Try.
            Button1.Enabled = False
        End Try

        '一覧の表示をセット
        ListView1.Clear()
        ' The column order fixes the SubItem indexes: PrintDocument1_PrintPage reads 宛先 as 9, 郵便番号
        ' as 10 and 住所１ to 住所３ as 11 to 13, so inserting or moving a column changes what is
        ' printed on the labels.
        ListView1.Columns.Add("入学年度", 50)
        ListView1.Columns.Add("学科", 100)
        ListView1.Columns.Add("コース・専攻", 100)
        ListView1.Columns.Add("学年", 30)
        ListView1.Columns.Add("クラス", 50)
        ListView1.Columns.Add("No", 30)
        ListView1.Columns.Add("学生番号", 100)
        ListView1.Columns.Add("学生氏名", 100)
        ListView1.Columns.Add("カナ氏名", 100)
        ListView1.Columns.Add("宛先", 100)
        ListView1.Columns.Add("郵便番号", 100)
        ListView1.Columns.Add("住所１", 100)
        ListView1.Columns.Add("住所２", 100)
        ListView1.Columns.Add("住所３", 100)
    End Sub

    '****************************************
    'フォームクローズ処理
    '****************************************
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Releases the connection that Form1_Load opened.
        Cn.Close()
        Cn.Dispose()
    End Sub

    '****************************************
    '検索処理
    '****************************************
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        'コンボボックスの選択確認
        If ComboBox1.Text <> "" Then
            ' Department, course and address type are all required, and if any is missing the
            ' click does nothing and shows no message. The course is checked by index because a
            ' department with no courses gets a blank item, whose text is empty even though it is
            ' selected.
            If ComboBox10.SelectedIndex <> -1 Then
                If ComboBox4.Text <> "" Then
                    Dim GakkaCode As String
                    GakkaCode = String.Empty
                    GakkaCode = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
                    Dim CourseCode As String
                    CourseCode = String.Empty
                    CourseCode = CType(ComboBox10.SelectedItem, ComboItem).ItemCode
                    Dim JuusyoCode As String
                    JuusyoCode = String.Empty
                    JuusyoCode = CType(ComboBox4.SelectedItem, ComboItem).ItemCode

                    'リストをクリア
                    ListView1.Items.Clear()

                    'Commandオブジェクトを準備
                    Dim cmd As SqlCommand
                    Dim DataReader As SqlDataReader
                    cmd = Cn.CreateCommand()

                    '検索条件入力
                    '必須部分
                    Dim SQLtext As String
                    ' The LEFT JOINs add the department, course and class names and the student's
                    ' m_add rows; the add_id condition in WHERE keeps only students who have an
                    ' address of the chosen type, one row each.
                    SQLtext = "SELECT m_gakusei.nendo,m_gakusei.gakkaid,m_gakusei.courseid,m_gakusei.gakunen,m_gakusei.classid,m_gakusei.syu_no," &
                        "m_gakusei.gakuid, " &
                        " m_gakusei.name, m_gakusei.furigana, " &
                        " g_name ,co_name ,c_name, atesaki,zip,add1,add2,add3 " &
                        " FROM m_gakusei " &
                        " LEFT JOIN m_gakka " &
                        " ON m_gakusei.gakkaid = m_gakka.gakkaid " &
                        " LEFT JOIN m_course" &
                        " ON m_gakusei.gakkaid = m_course.gakkaid AND m_gakusei.courseid = m_course.courseid " &
                        " LEFT JOIN m_class " &
                        " ON m_gakusei.classid = m_class.classid " &
                        " LEFT JOIN m_add   " &
                        " ON m_gakusei.gakuid = m_add.gakuid " &
                        " WHERE m_gakusei.gakkaid = @gakkaid" &
                        " AND   m_gakusei.courseid = @courseid" &
                        " AND   add_id = @add_id"
                    ' Each optional filter below appends its clause and its parameter together, so
                    ' every placeholder in the final text has a value.
                    cmd.Parameters.AddWithValue("@gakkaid", GakkaCode)
                    cmd.Parameters.AddWithValue("@courseid", CourseCode)
                    cmd.Parameters.AddWithValue("@add_id", JuusyoCode)
                    If ComboBox8.Text <> "" Then
                        SQLtext = SQLtext & " AND   m_gakusei.seibetsu = @seibetsu "
                        cmd.Parameters.AddWithValue("@seibetsu", ComboBox8.Text)
                    End If
                    ' Tab 0 searches current students (sotsuid 0) by grade and class from
                    ' ComboBox2 and ComboBox3; the other tab searches graduates (sotsuid 1) by
                    ' entry year, kana prefix and class from ComboBox5. Only one branch runs, so
                    ' @classid is added at most once.
                    If TabControl1.SelectedIndex = 0 Then
                        '在学生検索
                        SQLtext = SQLtext & " AND   m_gakusei.sotsuid = 0 "
                        If ComboBox2.Text <> "" Then
                            Dim NenJiCode As String
                            NenJiCode = String.Empty
                            NenJiCode = CType(ComboBox2.SelectedItem, ComboItem).ItemCode
                            SQLtext = SQLtext & " AND   m_gakusei.gakunen = @gakunen"
                            cmd.Parameters.AddWithValue("@gakunen", NenJiCode)
                        End If
                        If ComboBox3.Text <> "" Then
                            Dim ClassCode As String
                            ClassCode = String.Empty
                            ClassCode = CType(ComboBox3.SelectedItem, ComboItem).ItemCode
                            SQLtext = SQLtext & " AND   m_gakusei.classid = @classid "
                            cmd.Parameters.AddWithValue("@classid", ClassCode)
                        End If
                    Else
                        '卒業生検索
                        SQLtext = SQLtext & " AND   m_gakusei.sotsuid = 1 "
                        If TextBox1.Text <> "" Then
                            SQLtext = SQLtext & " AND   m_gakusei.nendo = @nendo"
                            cmd.Parameters.AddWithValue("@nendo", TextBox1.Text)
                        End If
                        If TextBox2.Text <> "" Then
                            SQLtext = SQLtext & " AND   m_gakusei.furigana LIKE @furigana "
                            ' The kana input is converted to narrow katakana and given a trailing
                            ' %, so LIKE matches names that begin with it; for example, やま becomes
                            ' ﾔﾏ%.
                            cmd.Parameters.AddWithValue("@furigana", StrConv(TextBox2.Text, VbStrConv.Katakana + VbStrConv.Narrow, 0) & "%")
                        End If
                        If ComboBox5.Text <> "" Then
                            Dim ClassCode As String
                            ClassCode = String.Empty
                            ClassCode = CType(ComboBox5.SelectedItem, ComboItem).ItemCode
                            SQLtext = SQLtext & " AND   m_gakusei.classid = @classid "
                            cmd.Parameters.AddWithValue("@classid", ClassCode)
                        End If
                    End If
                    'ORDER句追加
                    cmd.CommandText = SQLtext & " ORDER BY nendo,gakkaid,courseid,gakunen,classid,syu_no,gakuid "

                    'データを取得
                    DataReader = cmd.ExecuteReader()
                    cmd.Dispose()

                    ' count starts at 0 and always equals the index of the next ListView row,
                    ' because the list was cleared above; Items(count) relies on that.
                    Dim count As Integer

                    '該当レコードがある場合
                    Do While DataReader.Read()

                        ListView1.Items.Add(DataReader.Item("nendo").ToString, count)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("g_name").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("co_name").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("gakunen").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("c_name").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("syu_no").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("gakuid").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("name").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("furigana").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("atesaki").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("zip").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("add1").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("add2").ToString)
                        ListView1.Items(count).SubItems.Add(DataReader.Item("add3").ToString)
                        count = count + 1
                    Loop
                    'レコード数をカウント
                    DBcount = count
                    ' For example, 23 rows set DBcount to 23 and show 23件. Printing is enabled
                    ' even for 0 rows, and Button1_Click then rejects the empty list.
                    Me.Label18.Text = count & "件"
                    'データリーダをクローズ
                    DataReader.Close()

                    '印刷ボタンを使用可能にする
                    Button1.Enabled = True
                End If
            End If
        End If
    End Sub

    '****************************************
    '学科が変更された場合処理
    '****************************************
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Changing the department clears the results and every dependent filter, and disables both
        ' printing and searching until a course selection changes.
        ListView1.Items.Clear()
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label18.Text = "0件"
        Button1.Enabled = False
        Button3.Enabled = False
        If ComboBox1.Text <> "" Then
            Dim GakkaCode As String
            GakkaCode = String.Empty
            GakkaCode = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
            'コースの存在数（レコードの数）をチェックする
            Dim count As Integer
            count = 0
            'COMMANDオブジェクトのインスタンスを生成
            Dim cmd As SqlCommand
            Dim DataReader As SqlDataReader
            'コマンドオブジェクトに接続オブジェクトを代入
            cmd = Cn.CreateCommand
            ' Loads only the courses of the selected department, and counts them to detect a
            ' department that has none.
            cmd.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid" 'ヘッダーデータの取得
            cmd.Parameters.AddWithValue("@gakkaid", GakkaCode)
            DataReader = cmd.ExecuteReader
            cmd.Dispose()

            'コースを読み取り、カウントする
            ComboBox10.Items.Clear()
            Do While DataReader.Read()
                ComboBox10.Items.Add(New ComboItem(DataReader.Item("co_name").ToString(), DataReader.Item("courseid").ToString()))
                count = count + 1
            Loop
            DataReader.Close()

            ' With no course rows, a blank item coded 00 is added and selected; this raises
            ' ComboBox10_SelectedIndexChanged, which enables Button3, and the search then filters
            ' on courseid 00. When courses exist, nothing is selected and the user must pick one.
            If count = 0 Then '学科にコースがない場合
                ComboBox10.Items.Add(New ComboItem("", "00"))
                ComboBox10.SelectedIndex = 0
            Else
                ComboBox10.SelectedIndex = -1
            End If
        End If
    End Sub

    '****************************************
    '住所選択が変わった時の処理
    '****************************************
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Changing the address type resets the department to none, which also raises
        ' ComboBox1_SelectedIndexChanged when a department was selected, so the user starts again
        ' from the department.
        ListView1.Items.Clear()
        ComboBox1.SelectedIndex = -1
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label18.Text = "0件"
        Button1.Enabled = False
        Button3.Enabled = False
    End Sub

    '****************************************
    '在校生学年指定変更時の処理
    '****************************************
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' A new grade clears the list, the class and the gender but leaves the buttons as they
        ' are; the next search applies the new grade.
        ListView1.Items.Clear()
        Label18.Text = "0件"
        ComboBox3.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
    End Sub

    '****************************************
    '在校生クラス指定変更時の処理
    '****************************************
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' A new class clears the list and the gender filter only.
        ListView1.Items.Clear()
        Label18.Text = "0件"
        ComboBox8.SelectedIndex = -1
    End Sub

    '****************************************
    'タブコントロール変更時の処理
    '****************************************
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The query branch depends on the selected tab, so switching tabs clears the filters of
        ' both tabs; department, course and address type are kept.
        ListView1.Items.Clear()
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        Label18.Text = "0件"
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub


    '****************************************
    '数値のみ許可　入学年度用
    '****************************************
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Only digits and backspace reach the box; other keys are marked handled and dropped.
        ' Every key, accepted or not, clears the gender filter.
        If e.KeyChar < "0" Or e.KeyChar > "9" Then
            If Not e.KeyChar = vbBack Then
                e.Handled = True
            End If
        End If
        ComboBox8.SelectedIndex = -1
    End Sub

    '****************************************
    '印刷ボタンクリック時処理
    '****************************************
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        '印刷するものがある場合
        If ListView1.Items.Count = 0 Then
            MessageBox.Show("何も登録されていないので印刷できません。", "住所ラベル印刷")
            Exit Sub
        End If
        ' Page margins are in hundredths of an inch; Int(800 / 25.4) gives Int(31.50) = 31 on each
        ' side.
        Dim ps As Printing.PageSettings
        ps = PrintDocument1.DefaultPageSettings

        Dim KaiSu As Integer
        KaiSu = Int(800 / 25.4)
        ps.Landscape = False
        ps.Margins = New Printing.Margins(KaiSu, KaiSu, KaiSu, KaiSu)

        '数値変換
        Dim Mar_left As Integer
        Dim Mar_top As Integer
        Dim W_size As Integer
        Dim H_size As Integer
        Try
            ' Each box's value is multiplied by 100 / 25.4 and floored, so 10 becomes Int(39.37) =
            ' 39. Text that is not a number makes CSng throw, which shows the message and stops.
            ' PrintDocument1_PrintPage repeats these conversions without a Try and relies on this
            ' check.
            Mar_left = Int(CSng(TextBox7.Text) * 100 / 25.4)
            Mar_top = Int(CSng(TextBox8.Text) * 100 / 25.4)
            W_size = Int(CSng(TextBox9.Text) * 100 / 25.4)
            H_size = Int(CSng(TextBox10.Text) * 100 / 25.4)
        Catch ex As Exception
            MessageBox.Show("正しい数値を入力してください。", "住所ラベル印刷")
            Exit Sub
        End Try

        Dim res As DialogResult
        res = MessageBox.Show("印刷プレビューを表示しますか？", "住所ラベル印刷",
              MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        ' Yes shows the preview, No prints at once, and Cancel does nothing; both preview and
        ' print raise PrintPage once for each page.
        If res = System.Windows.Forms.DialogResult.Yes Then
            'プレビューの開始ページを１ページ目にする
            PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
            'プレビューのズーム設定を１００％に設定する
            PrintPreviewDialog1.PrintPreviewControl.Zoom = 1
            '印刷プレビュー画面を表示する
            PrintPreviewDialog1.ShowDialog()

        ElseIf res = System.Windows.Forms.DialogResult.No Then
            ' Mono's print preview leaves its own preview controller on the document: hand it a
            ' standard one, so that this prints to the printer.
            PrintDocument1.PrintController = New Printing.StandardPrintController()
            PrintDocument1.Print()
        End If
    End Sub

    '****************************************
    '印刷処理
    '****************************************
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' StartLine is Static, so it survives between the PrintPage calls of one job: each page
        ' resumes at the first row not yet printed. It is reset to 0 after the last page, so the
        ' next preview or print starts again at row 0.
        Static StartLine As Integer = 0
        Dim LineCount As Integer = 0

        Dim Mar_left As Integer
        Dim Mar_top As Integer
        Dim W_size As Integer
        Dim H_size As Integer

        ' Both fonts are created for every page and disposed at both exits below.
        Dim DefaultHonbun As New Font("ＭＳ Ｐゴシック", 10)
        Dim DefaultFont As New Font("ＭＳ Ｐゴシック", 10)

        'ラベルサイズ
        Mar_left = Int(CSng(TextBox7.Text) * 100 / 25.4)
        Mar_top = Int(CSng(TextBox8.Text) * 100 / 25.4)
        W_size = Int(CSng(TextBox9.Text) * 100 / 25.4)
        H_size = Int(CSng(TextBox10.Text) * 100 / 25.4)

        'ヘッダー部分印刷
        Dim Header As String

        ' The header is rebuilt on every page from the current selections, for example the address
        ' type, then the department, then the course when one is named, then grade and class, with
        ' 全学年 or 全クラス when those filters are empty.
        Header = ComboBox4.Text + "ラベル（" + ComboBox1.Text + "）"
        If ComboBox10.Text <> "" Then
            Header = Header + "（" + ComboBox10.Text + "）"
        End If
        If TabControl1.SelectedIndex = 0 Then
            If ComboBox2.Text <> "" Then
                Header = Header + "（" + ComboBox2.Text + "年）"
            Else
                Header = Header + "（全学年）"
            End If
            If ComboBox3.Text <> "" Then
                Header = Header + "（" + ComboBox3.Text + "）"
            Else
                Header = Header + "（全クラス）"
            End If
        Else
            Header = Header + "（卒業生） "
            If TextBox1.Text <> "" Then
                Header = Header + "（" + TextBox1.Text + "年度入学）"
            End If
        End If
        e.Graphics.DrawString(Header, DefaultHonbun, Brushes.Black, 50, 10)

        'ラベル印刷
        Dim Honbun_left As Integer
        Dim Honbun_top As Integer
        Dim Furikana_left As Integer
        Dim Furikana_top As Integer

        Honbun_left = 50
        Honbun_top = 100
        Furikana_left = 50
        Furikana_top = 50

        Dim SainyuKaiSu As Integer
        Dim GyouSuu As Integer = 0
        Dim MoziStart As Integer
        Dim MoziRetu As Integer

        ' Labels go two per row: SainyuKaiSu is the column (0, then 1) and GyouSuu \ 2 is the row
        ' on this page. The third label has GyouSuu 2, so it goes to row 1, column 0, at y =
        ' Mar_top + H_size. Inside a label the zip code is drawn 20 below the row top, the address
        ' lines at 40, 60 and 80, and the addressee with 様 at 130; each column shifts x by W_size.
        SainyuKaiSu = 0

        '件数の数だけ繰り返す
        For MoziRetu = StartLine To DBcount - 1
            'ラベルスタート処理（偶数印刷時下の開始行に送る）
            MoziStart = Mar_top + H_size * (GyouSuu \ 2)
            '郵便番号印刷
            e.Graphics.DrawString(ListView1.Items(MoziRetu).SubItems(10).Text, DefaultFont, Brushes.Black, Honbun_left + Mar_left + W_size * SainyuKaiSu, MoziStart + 20)
            '住所１印刷
            e.Graphics.DrawString(ListView1.Items(MoziRetu).SubItems(11).Text, DefaultFont, Brushes.Black, Furikana_left + Mar_left + W_size * SainyuKaiSu, MoziStart + 40)
            '住所２印刷
            e.Graphics.DrawString(ListView1.Items(MoziRetu).SubItems(12).Text, DefaultFont, Brushes.Black, Furikana_left + Mar_left + W_size * SainyuKaiSu, MoziStart + 60)
            '住所３印刷
            e.Graphics.DrawString(ListView1.Items(MoziRetu).SubItems(13).Text, DefaultFont, Brushes.Black, Furikana_left + Mar_left + W_size * SainyuKaiSu, MoziStart + 80)
            '宛先と敬称印刷
            e.Graphics.DrawString(ListView1.Items(MoziRetu).SubItems(9).Text + "　様", DefaultFont, Brushes.Black, Honbun_top + Mar_left + W_size * SainyuKaiSu, MoziStart + 130)

            '改行処理
            If SainyuKaiSu = 0 Then
                ' Moves the next label to the second column; the Else sends it back to the first
                ' column of the next row.
                SainyuKaiSu = 1
            Else
                SainyuKaiSu = 0
            End If
            GyouSuu = GyouSuu + 1
            StartLine = StartLine + 1
            LineCount = LineCount + 1
            ' A page ends after DB_LINE labels, unless the row just printed was the last one. With
            ' DBcount 23 the pages hold rows 0–9, 10–19 and 20–22. With exactly 10 rows no empty
            ' second page is requested.
            If Not MoziRetu = DBcount - 1 Then
                If LineCount = DB_LINE Then
                    e.HasMorePages = True
                    DefaultHonbun.Dispose()
                    DefaultFont.Dispose()
                    Exit Sub
                End If
            End If
        Next

        DefaultHonbun.Dispose()
        DefaultFont.Dispose()
        ' Reached only after the last row, so the job ends and StartLine is rewound for the next
        ' run.
        e.HasMorePages = False
        StartLine = 0

    End Sub

    '****************************************
    'コース変更
    '****************************************
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        ' A new graduate class clears the list and the gender filter only.
        ListView1.Items.Clear()
        Label18.Text = "0件"
        ComboBox8.SelectedIndex = -1
    End Sub

    '****************************************
    'TEXTボックス内容変更
    '****************************************
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Any key in the kana box clears the gender filter and the count label but leaves the
        ' listed rows.
        ComboBox8.SelectedIndex = -1
        Label18.Text = "0件"
    End Sub

    '****************************************
    'コース変更
    '****************************************
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' A new course resets the lower filters and is the only place that enables Button3, so a
        ' search always follows a course selection.
        ListView1.Items.Clear()
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ComboBox8.SelectedIndex = -1
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label18.Text = "0件"
        Button1.Enabled = False
        Button3.Enabled = True
    End Sub
End Class
