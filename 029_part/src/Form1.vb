' A form for setting students' enrollment status. It lists the students of one department and
' course who are still enrolled, lets the user change each row's status and graduation date, and
' writes those rows back. Load fills the department, class, status and grade lists from the
' database. Choosing a department loads its courses into ComboBox10, and Button3 runs the search
' into ListView1. Row edits go through ComboBox4, which floats over the status cell, or through
' the bulk controls ComboBox5 with Button2 and MaskedTextBox1 with Button4. Button1 then saves
' every row. All handlers rely on the same ListView1 column order.
Imports System.Data.SqlClient

Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim regkey As Microsoft.Win32.RegistryKey

            ' If this key does not exist, OpenSubKey returns Nothing and the next line throws, so
            ' the Catch below shows the error and disables both buttons.
            regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            DB_Cnnect = regkey.GetValue("SQL_CN")

            ' DC_password turns the stored password value into the text that replaces the
            ' "[**********]" marker in the stored connection string.
            DB_Password = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            regkey.Close()
            Cn.ConnectionString = DB_Cnnect
            Cn.Open() 'データベースのオープン

            Dim Cmd As SqlCommand '// SqlCommandオブジェクト
            Dim Rd As SqlDataReader   '// SqlDataReaderオブジェクト
            Cmd = Cn.CreateCommand()

            Cmd.CommandText = "SELECT * FROM m_gakka"

            ' Each reader is closed after its loop before the next ExecuteReader, because
            ' SqlClient allows one open reader per connection by default.
            Rd = Cmd.ExecuteReader()
            Cmd.Dispose()

            ' Each ComboItem pairs a display name with a code, and later handlers read the code
            ' through ItemCode to use as a query parameter.
            While Rd.Read
                '文字列としてコンボボックスに追加
                ComboBox1.Items.Add(New ComboItem(Rd("g_name").ToString, Rd("gakkaid").ToString))
            End While
            ' Index -1 leaves the box empty, so the ComboBox1.Text <> "" checks fail until the
            ' user picks a department.
            ComboBox1.SelectedIndex = -1
            Rd.Close()

            Cmd.CommandText = "SELECT * FROM m_class"

            Rd = Cmd.ExecuteReader()
            Cmd.Dispose()


            While Rd.Read
                '文字列としてコンボボックスに追加
                ComboBox3.Items.Add(New ComboItem(Rd("c_name").ToString, Rd("classid").ToString))
            End While
            ComboBox3.SelectedIndex = -1
            Rd.Close()

            'コンボボックスに項目を挿入
            ComboBox4.Items.Add(New ComboItem("在学", "0"))
            ' The codes 0 and 1 are the sotsuid values: Button3's CASE maps 0 to 在学 and anything
            ' else to 卒業, and Button1 writes these codes back.
            ComboBox4.Items.Add(New ComboItem("卒業", "1"))

            ComboBox5.Items.Add(New ComboItem("在学", "0"))
            ComboBox5.Items.Add(New ComboItem("卒業", "1"))
            '何も選択されていない状態にする
            ComboBox4.SelectedIndex = -1
            ComboBox5.SelectedIndex = -1

            ' Grade codes 1 to 4, with the same text shown and sent as the @gakunen parameter.
            ComboBox2.Items.Add(New ComboItem("1", "1"))
            ComboBox2.Items.Add(New ComboItem("2", "2"))
            ComboBox2.Items.Add(New ComboItem("3", "3"))
            ComboBox2.Items.Add(New ComboItem("4", "4"))
            ComboBox2.SelectedIndex = -1

            'ListView1の設定
            ListView1.Clear()
            ' This order fixes the subitem indexes used everywhere else: 0 student number, 1 name,
            ' 2 sotsuid code, 3 status name and 4 graduation date.
            ListView1.Columns.Add("学生番号", 100)
            ListView1.Columns.Add("学生氏名", 150)
            ListView1.Columns.Add("コード", 50)
            ListView1.Columns.Add("在学・卒業", 100)
            ListView1.Columns.Add("卒業年月日", 100)

        Catch ex As Exception
            ' After any load failure, updates and bulk changes stay disabled, and Clear removes
            ' the columns as well as the rows.
            MessageBox.Show("次のエラーが発生したため入力できません。" + vbCrLf + ex.Message, "学生管理システム")
            Button1.Enabled = False
            Button2.Enabled = False
            ListView1.Clear()

        End Try

    End Sub

    ''' <summary>
    ''' A new department makes the list and the course, grade and class choices stale, so all of
    ''' them are reset before the courses are reloaded.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox4.Visible = False
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1


        If ComboBox1.Text <> "" Then
            Dim s_gakkaid As String
            s_gakkaid = String.Empty
            s_gakkaid = CType(ComboBox1.SelectedItem, ComboItem).ItemCode

            Dim course_knt As Integer = 0
            Dim Cmd1 As SqlCommand '// SqlCommandオブジェクト
            Dim Rd1 As SqlDataReader   '// SqlDataReaderオブジェクト
            Cmd1 = Cn.CreateCommand()

            Cmd1.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
            Cmd1.Parameters.AddWithValue("@gakkaid", s_gakkaid)

            Rd1 = Cmd1.ExecuteReader()
            Cmd1.Dispose()
            'コンボボックスの前クリア
            ComboBox10.Items.Clear()

            While Rd1.Read
                '文字列としてコンボボックスに追加
                ComboBox10.Items.Add(New ComboItem(Rd1("co_name").ToString, Rd1("courseid").ToString))

                ' course_knt counts the courses found, so the case of a department with no course
                ' rows can be detected below.
                course_knt += 1
            End While
            Rd1.Close()

            'コース専攻テーブルに未登録の場合
            If course_knt = 0 Then
                ' When there are no courses, a blank item with code "00" is selected, so Button3's
                ' SelectedIndex check passes and the search filters on courseid = "00".
                ComboBox10.Items.Add(New ComboItem("", "00"))
                ComboBox10.SelectedIndex = 0
            Else
                '何も選択されていない状態にする
                ComboBox10.SelectedIndex = -1
            End If

            'ボタン
            Button3.Enabled = True
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox4.Visible = False
        ComboBox3.SelectedIndex = -1
        Button3.Enabled = True
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox4.Visible = False
        Button3.Enabled = True
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ListView1.Items.Clear()
        '非表示にする
        ComboBox4.Visible = False
        If ComboBox1.Text <> "" Then
            Dim s_gakkaid As String
            s_gakkaid = String.Empty
            s_gakkaid = CType(ComboBox1.SelectedItem, ComboItem).ItemCode

            ' With no course chosen, the search is skipped and the list stays cleared.
            If ComboBox10.SelectedIndex <> -1 Then
                Dim s_courseid As String
                s_courseid = String.Empty
                s_courseid = CType(ComboBox10.SelectedItem, ComboItem).ItemCode

                Dim Cmd As SqlCommand '// SqlCommandオブジェクト
                Dim Rd As SqlDataReader   '// SqlDataReaderオブジェクト
                Cmd = Cn.CreateCommand()
                Dim s_select As String

                ' The CASE supplies column 3's status name, and the department and course filters
                ' are always present.
                s_select = "SELECT m_gakusei.gakkaid, m_gakusei.classid, m_gakusei.gakunen, " &
            " m_gakusei.gakuid, m_gakusei.name,sotsuid,sotsudate, " &
            "CASE WHEN sotsuid = 0 THEN '在学' ELSE '卒業' END AS s_name " &
            "FROM m_gakusei " &
            " WHERE  m_gakusei.gakkaid = @gakkaid" &
            " AND    m_gakusei.courseid = @courseid"
                Cmd.Parameters.AddWithValue("@gakkaid", s_gakkaid)
                Cmd.Parameters.AddWithValue("@courseid", s_courseid)

                ' Only enrolled students (sotsuid = 0) are listed, so each search shows students
                ' who have not yet been marked as graduated.
                s_select &= " AND   m_gakusei.sotsuid = 0 "
                ' The grade and class filters are optional, and each one adds its SQL condition
                ' together with its parameter only when its box has text.
                If ComboBox2.Text <> "" Then
                    Dim s_gakunen As String
                    s_gakunen = String.Empty
                    s_gakunen = CType(ComboBox2.SelectedItem, ComboItem).ItemCode
                    s_select &= " AND   m_gakusei.gakunen = @gakunen"
                    Cmd.Parameters.AddWithValue("@gakunen", s_gakunen)
                End If
                If ComboBox3.Text <> "" Then
                    Dim s_classid As String
                    s_classid = String.Empty
                    s_classid = CType(ComboBox3.SelectedItem, ComboItem).ItemCode
                    s_select &= " AND   m_gakusei.classid = @classid "
                    Cmd.Parameters.AddWithValue("@classid", s_classid)
                End If
                s_select &= " ORDER BY gakkaid,gakunen,classid,syu_no,gakuid "
                Cmd.CommandText = s_select
                Rd = Cmd.ExecuteReader()
                Cmd.Dispose()

                ' knt starts at 0 and is the index of the row just added, so each subitem goes
                ' onto that row; for the third student, knt is 2.
                Dim knt As Integer
                While Rd.Read
                    ListView1.Items.Add(Rd("gakuid").ToString, knt)
                    ListView1.Items(knt).SubItems.Add(Rd("name").ToString())
                    ListView1.Items(knt).SubItems.Add(Rd("sotsuid").ToString())
                    ListView1.Items(knt).SubItems.Add(Rd("s_name").ToString())
                    ListView1.Items(knt).SubItems.Add(Rd("sotsudate").ToString())
                    knt += 1

                End While
                Rd.Close()
                ' Saving becomes possible only after a search has filled the list.
                Button1.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing a status here writes its code into column 2 and its name into column 3 of the
    ''' selected row.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        If ListView1.SelectedItems.Count = 0 Then
            '一覧を選択していない
            ComboBox4.Visible = False
            Exit Sub
        End If
        Dim s_code As String
        s_code = String.Empty
        s_code = CType(ComboBox4.SelectedItem, ComboItem).ItemCode
        ListView1.SelectedItems(0).SubItems(2).Text = s_code
        ListView1.SelectedItems(0).SubItems(3).Text = ComboBox4.Text
    End Sub

    ''' <summary>
    ''' ComboBox4's position is computed from the row when it is selected, so after scrolling it
    ''' would no longer sit over that row and is hidden.
    ''' </summary>
    Private Sub ListView1_MouseWheel(sender As Object, e As MouseEventArgs) Handles ListView1.MouseWheel
        ComboBox4.Visible = False
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim s_code As String
        Dim s_Name As String
        s_code = String.Empty
        s_Name = String.Empty

        Dim s_item As ComboItem = CType(ComboBox5.SelectedItem, ComboItem)
        ' The chosen bulk status is applied to every listed row, both the code and the display
        ' name.
        s_code = s_item.ItemCode
        s_Name = s_item.ItemName

        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            ListView1.Items(i).SubItems(2).Text = s_code
            ListView1.Items(i).SubItems(3).Text = s_Name
        Next
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        ComboBox4.Visible = False
        Button2.Enabled = True
    End Sub

    ''' <summary>
    ''' ComboBox4 is moved over the status cell: Left is ListView1.Left plus the widths of columns 0
    ''' to 2, so with widths 100, 150 and 50 it sits 300 pixels in. Top is the row's Y position plus
    ''' ListView1.Top.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        If ListView1.SelectedItems.Count = 0 Then
            '一覧を選択していない
            ComboBox4.Visible = False
            Exit Sub
        End If
        Dim Control_W As Integer = ListView1.SelectedItems(0).SubItems(3).Bounds.Width
        Dim Control_H As Integer = ListView1.SelectedItems(0).SubItems(3).Bounds.Height

        Dim Wside As Integer = 0
        Dim i As Integer
        For i = 0 To 2
            Wside += ListView1.Columns(i).Width
        Next

        ComboBox4.Visible = True
        ' The editor opens showing the row's current status text.
        ComboBox4.Text = ListView1.SelectedItems(0).SubItems(3).Text
        ComboBox4.Width = Control_W
        ComboBox4.Height = Control_H
        ComboBox4.Top = ListView1.SelectedItems(0).Position.Y + ListView1.Top
        ComboBox4.Left = Wside + ListView1.Left

    End Sub

    ''' <summary>
    ''' When focus leaves the editor, the selection is committed again, but only if a list item is
    ''' chosen; text that matches no item leaves SelectedIndex at -1 and is ignored.
    ''' </summary>
    Private Sub ComboBox4_Validated(sender As Object, e As EventArgs) Handles ComboBox4.Validated
        If ListView1.SelectedItems.Count = 0 Then
            '一覧を選択していない
            ComboBox4.Visible = False
            Exit Sub
        End If
        If ComboBox4.Text = "" Then
            Exit Sub
        End If

        If ComboBox4.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim s_code As String
        s_code = String.Empty
        s_code = CType(ComboBox4.SelectedItem, ComboItem).ItemCode
        ListView1.SelectedItems(0).SubItems(2).Text = s_code
        ListView1.SelectedItems(0).SubItems(3).Text = ComboBox4.Text

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' The editor is hidden so that it is not left showing over a row during the save.
        ComboBox4.Visible = False

        Dim Cmd As SqlCommand '// SqlCommandオブジェクト
        Cmd = Cn.CreateCommand()

        Dim i As Integer

        ' Each listed row is updated by student number (column 0), with sotsuid taken from column
        ' 2 and sotsudate from column 4, all passed as text.
        For i = 0 To ListView1.Items.Count - 1
            Cmd.CommandText = "UPDATE m_gakusei SET sotsuid = @sotsuid" _
                & ", sotsudate = @sotsudate" _
                & " WHERE gakuid = @gakuid"
            ' The parameters are cleared on each pass; otherwise the same names would be added
            ' again to the reused command.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@sotsuid", ListView1.Items(i).SubItems(2).Text)
            Cmd.Parameters.AddWithValue("@sotsudate", ListView1.Items(i).SubItems(4).Text)
            Cmd.Parameters.AddWithValue("@gakuid", ListView1.Items(i).SubItems(0).Text)
            Cmd.ExecuteNonQuery()

        Next
        Cmd.Dispose()
        MessageBox.Show("登録しました。", "在学・卒業設定")

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' The bulk date copy is skipped while the box still shows its empty mask form, and
        ' otherwise the text goes into column 4 of every row.
        If MaskedTextBox1.Text <> "    年  月  日" Then
            Dim s_sotsudate As String
            s_sotsudate = MaskedTextBox1.Text
            Dim i As Integer
            For i = 0 To ListView1.Items.Count - 1
                ListView1.Items(i).SubItems(4).Text = s_sotsudate
            Next
        End If
    End Sub

    Private Sub MaskedTextBox1_TypeValidationCompleted(sender As Object, e As TypeValidationEventArgs) Handles MaskedTextBox1.TypeValidationCompleted
        If MaskedTextBox1.Text <> "    年  月  日" Then
            ' IsValidInput is false when the typed text cannot be converted, such as a day that
            ' does not exist, and the box is then cleared so that date cannot be copied by
            ' Button4.
            If e.IsValidInput = False Then              '正しい年月日が入力されているかチェック
                MessageBox.Show("指定した日付は存在しません。", "在学・卒業設定")
                MaskedTextBox1.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new course invalidates the list and the grade and class filters, so they are reset and
    ''' searching is enabled again.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox4.Visible = False
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        Button3.Enabled = True
    End Sub
End Class
