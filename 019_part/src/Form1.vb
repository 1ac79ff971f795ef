' Lets a user pick a department, course, grade and class, list the students who match, choose one
' student, edit that student's score for each subject in a text box laid over the list, and save
' the scores. On load, the form reads connection settings from the current user's registry, opens
' the shared connection Cn, and fills the department and class lists plus fixed grades 1 to 6. The
' selection handlers cascade from department to course, grade, class, student and subjects, and
' each one clears the views below it. SetTensu lays TextBox1 over a score cell, and Validated
' writes the typed value back into the list. Button1 rewrites the student's m_seiseki rows from
' the list, and Cn stays open until the form closes.
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices


Public Class Form1


    ''' <summary>
    ''' Any failure in the registry or database steps jumps to the Catch, which shows the message
    ''' and disables Button1 so nothing can be saved. The ListView columns are built after the Try
    ''' block either way. A missing registry key makes OpenSubKey return Nothing, so the GetValue
    ''' call throws and lands in the same Catch.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim reg As RegistryKey
        Dim SQL As String
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand

        Try

            '学生管理システムのレジストリキーを開く
            reg = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            '接続文字列とパスワードをレジストリから読み込む
            DB_Cnnect = reg.GetValue("SQL_CN")
            ' The stored password value is passed to DC_password with a fixed key string. The
            ' result replaces every "[**********]" placeholder in the stored connection string.
            DB_Password = DC_password(reg.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            reg.Close()

            'DB接続
            Cn.ConnectionString = DB_Cnnect
            ' Cn is opened once here and is reused by every handler below until Form1_Closed
            ' closes it.
            Cn.Open()

            '学科
            cmd = Cn.CreateCommand
            SQL = "SELECT * FROM m_gakka"

            cmd.CommandText = SQL
            dr = cmd.ExecuteReader
            cmd.Dispose()

            Do While dr.Read
                ' Each item shows the department name and carries gakkaid as ItemCode, which the
                ' course and student queries read back.
                ComboBox3.Items.Add(New ComboItem(dr("g_name").ToString, dr("gakkaid").ToString))

            Loop
            ComboBox3.SelectedIndex = -1
            ' Each reader is closed before the next ExecuteReader, because a SqlConnection allows
            ' only one open reader at a time unless multiple active result sets are enabled.
            dr.Close()

            'クラス
            cmd.CommandText = "SELECT * FROM m_class"
            dr = cmd.ExecuteReader
            cmd.Dispose()

            Do While dr.Read
                ComboBox5.Items.Add(New ComboItem(dr("c_name").ToString, dr("classid").ToString))

            Loop
            ComboBox5.SelectedIndex = -1
            dr.Close()

            '学年
            ComboBox4.Items.Add(New ComboItem("1", "1"))
            ComboBox4.Items.Add(New ComboItem("2", "2"))
            ComboBox4.Items.Add(New ComboItem("3", "3"))
            ComboBox4.Items.Add(New ComboItem("4", "4"))
            ComboBox4.Items.Add(New ComboItem("5", "5"))
            ComboBox4.Items.Add(New ComboItem("6", "6"))
            ComboBox4.SelectedIndex = -1

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" + vbCrLf + ex.Message, "学生管理システム")
            Button1.Enabled = False
        End Try

        ' The column order fixes the sub-item indexes used elsewhere: 0 is the subject id, 2 is
        ' the score that SetTensu edits and Button1_Click reads, 3 is the grade and 4 is r_kubun.
        ListView1.Clear()
        ListView1.Columns.Add("科目ID", 50)
        ListView1.Columns.Add("科目名", 220)
        ListView1.Columns.Add("点数", 50)
        ListView1.Columns.Add("学年", 40)
        ListView1.Columns.Add("必選", 40)

        ' Sub-item 1 holds the gakuid that every student query and the save use as the key, and
        ' sub-item 2 holds the name shown in Label2.
        ListView2.Clear()
        ListView2.Columns.Add("No", 30)
        ListView2.Columns.Add("学生番号", 100)
        ListView2.Columns.Add("学生氏名", 150)
    End Sub

    Private Sub Form1_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Closes the connection that Form1_Load opened and the handlers shared.
        Cn.Close()
        Cn.Dispose()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim SQL As String
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand

        Dim course As Integer

        ' Changing the department resets grade and class, empties both lists and hides the editor,
        ' so nothing from the previous department stays on screen.
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ListView1.Items.Clear()
        ListView2.Items.Clear()
        TextBox1.Visible = False

        ' The course lookup runs only for a non-empty selection; otherwise ComboBox10 keeps its
        ' previous items.
        If Not ComboBox3.Text = "" Then
            Dim key As String = String.Empty
            key = DirectCast(ComboBox3.SelectedItem, ComboItem).ItemCode

            'テーブルを検索
            course = 0
            cmd = Cn.CreateCommand
            SQL = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"

            cmd.CommandText = SQL
            cmd.Parameters.AddWithValue("@gakkaid", key)
            dr = cmd.ExecuteReader
            cmd.Dispose()

            ComboBox10.Items.Clear()

            Do While dr.Read
                ComboBox10.Items.Add(New ComboItem(dr("co_name").ToString, dr("courseid").ToString))
                course = course + 1
            Loop

            dr.Close()

            ' A department with no m_course rows gets one blank entry with code "00", selected at
            ' once, so the class handler's ComboBox10.SelectedIndex check passes and students are
            ' filtered by courseid "00". For example, zero rows leave course at 0, and ComboBox10
            ' then holds ("", "00") at index 0.
            If course = 0 Then
                ComboBox10.Items.Add(New ComboItem("", "00"))
                ComboBox10.SelectedIndex = 0
            Else
                ComboBox10.SelectedIndex = -1
            End If

        End If

    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Changing the grade clears the class and both lists, so a stale student list cannot
        ' remain.
        ComboBox5.SelectedIndex = -1
        ListView1.Items.Clear()
        ListView2.Items.Clear()
        TextBox1.Visible = False

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        Dim SQL As String
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand

        Dim index As Integer


        ' Button1 stays disabled until a student is picked in ListView2.
        Button1.Enabled = False
        ' All four selections must be set. When another handler resets ComboBox5 to -1, this
        ' handler runs too, fails the check and only disables Button1.
        If Not ComboBox3.Text = "" AndAlso ComboBox10.SelectedIndex <> -1 AndAlso Not ComboBox4.Text = "" AndAlso Not ComboBox5.Text = "" Then
            '学科選択キー
            Dim gakka As String = String.Empty
            gakka = DirectCast(ComboBox3.SelectedItem, ComboItem).ItemCode

            Dim course As String = String.Empty
            course = DirectCast(ComboBox10.SelectedItem, ComboItem).ItemCode

            '学年選択キー
            Dim gakunen As String = String.Empty
            gakunen = DirectCast(ComboBox4.SelectedItem, ComboItem).ItemCode

            'クラス選択キー
            Dim clas As String = String.Empty
            clas = DirectCast(ComboBox5.SelectedItem, ComboItem).ItemCode

            ListView1.Items.Clear()
            ListView2.Items.Clear()
            TextBox1.Visible = False

            'テーブルを検索
            cmd = Cn.CreateCommand
            SQL = "SELECT * FROM m_gakusei " _
                & " WHERE m_gakusei.gakkaid =@gakka AND " _
                & "  m_gakusei.courseid =@course AND " _
                & "  m_gakusei.gakunen =@gakunen AND " _
                & "  m_gakusei.classid =@clas AND " _
                & "  m_gakusei.sotsuid = 0 "

            cmd.CommandText = SQL
            cmd.Parameters.AddWithValue("@gakka", gakka)
            cmd.Parameters.AddWithValue("@course", course)
            cmd.Parameters.AddWithValue("@gakunen", gakunen)
            cmd.Parameters.AddWithValue("@clas", clas)
            dr = cmd.ExecuteReader

            ' The first query only tests whether any matching student exists; with none, the lists
            ' stay cleared and the handler returns.
            If dr.Read = False Then
                cmd.Dispose()
                dr.Close()
                Exit Sub
            End If

            dr.Close()

            cmd = Cn.CreateCommand
            ' The filter matches the first query, and the ordering by syu_no and then gakuid sets
            ' the row order in the No column.
            SQL = "SELECT * " _
                & " FROM m_gakusei " _
                & " WHERE m_gakusei.gakkaid =@gakka AND " _
                & "  m_gakusei.courseid =@course AND " _
                & "  m_gakusei.gakunen =@gakunen AND " _
                & "  m_gakusei.classid =@clas AND " _
                & "  m_gakusei.sotsuid = 0 ORDER BY syu_no,gakuid "

            cmd.CommandText = SQL
            cmd.Parameters.AddWithValue("@gakka", gakka)
            cmd.Parameters.AddWithValue("@course", course)
            cmd.Parameters.AddWithValue("@gakunen", gakunen)
            cmd.Parameters.AddWithValue("@clas", clas)
            dr = cmd.ExecuteReader
            cmd.Dispose()

            'リストビュー表示
            Do While dr.Read
                ' index starts at 0 and rises once per row, so ListView2.Items(index) is always
                ' the item just added.
                ListView2.Items.Add(dr("syu_no").ToString, index)
                ListView2.Items(index).SubItems.Add(dr("gakuid").ToString)
                ListView2.Items(index).SubItems.Add(dr("name").ToString)
                index = index + 1
            Loop

            dr.Close()

        End If

    End Sub

    Private Sub ListView2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged
        Dim SQL As String
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand

        ' When the selection clears, the editor is hidden and saving is disabled, because
        ' Button1_Click reads SelectedItems(0).
        If ListView2.SelectedItems.Count = 0 Then
            TextBox1.Visible = False
            Button1.Enabled = False
            Exit Sub
        End If

        Dim item As ListViewItem
        Dim index As Integer

        ListView1.Items.Clear()
        TextBox1.Visible = False

        '学生テーブルを検索
        cmd = Cn.CreateCommand
        ' The joins follow the student's risyu_p_id to the t_risyuu subject rows, then to m_kamoku
        ' names and to m_seiseki scores that match both student and subject. The LEFT JOINs keep
        ' subjects that have no score, and this first query only checks that a row exists.
        SQL = "SELECT * FROM m_gakusei LEFT JOIN t_risyuu " _
               & " ON m_gakusei.risyu_p_id = t_risyuu.risyu_p_id LEFT JOIN m_kamoku " _
               & " ON t_risyuu.kamokuid = m_kamoku.kamokuid LEFT JOIN m_seiseki" _
               & " ON m_seiseki.gakuid = m_gakusei.gakuid AND t_risyuu.kamokuid = m_seiseki.kamokuid " _
               & " WHERE m_gakusei.gakuid =@gakuid"
        cmd.CommandText = SQL
        cmd.Parameters.AddWithValue("@gakuid", ListView2.SelectedItems(0).SubItems(1).Text)
        dr = cmd.ExecuteReader
        cmd.Dispose()


        Button1.Enabled = True
        If dr.Read = False Then
            cmd.Dispose()
            dr.Close()
            Exit Sub
        End If

        dr.Close()

        '科目名テーブルを検索

        cmd = Cn.CreateCommand
        ' These are the same joins, selecting only the five columns placed in ListView1. A subject
        ' without an m_seiseki row gives a null tensu, which ToString turns into an empty score
        ' cell, and Button1_Click treats that as no score.
        SQL = "SELECT t_risyuu.kamokuid, m_kamoku.k_name, " _
            & "t_risyuu.r_kubun, t_risyuu.r_gakunen,m_seiseki.tensu " _
            & " FROM m_gakusei LEFT JOIN t_risyuu " _
            & " ON m_gakusei.risyu_p_id = t_risyuu.risyu_p_id LEFT JOIN m_kamoku " _
            & " ON t_risyuu.kamokuid = m_kamoku.kamokuid LEFT JOIN m_seiseki" _
            & " ON m_seiseki.gakuid = m_gakusei.gakuid AND t_risyuu.kamokuid = m_seiseki.kamokuid " _
            & " WHERE m_gakusei.gakuid =@gakuid " _
            & " ORDER BY kamokuid "

        cmd.CommandText = SQL
        cmd.Parameters.AddWithValue("@gakuid", ListView2.SelectedItems(0).SubItems(1).Text)
        dr = cmd.ExecuteReader
        cmd.Dispose()

        Do While dr.Read
            item = ListView1.Items.Add(dr("kamokuid").ToString, index)
            item.SubItems.Add(dr("k_name").ToString)
            item.SubItems.Add(dr("tensu").ToString)
            item.SubItems.Add(dr("r_gakunen").ToString)
            item.SubItems.Add(dr("r_kubun").ToString)
            index = index + 1
        Loop
        dr.Close()

        ' ChrW(12288) is the full-width space U+3000, placed between the student number and the
        ' name.
        Label2.Text = "選択学生：（" + ListView2.SelectedItems(0).SubItems(1).Text + "）" + ChrW(12288) + ListView2.SelectedItems(0).SubItems(2).Text

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

        If ListView1.SelectedItems.Count = 0 Then
            TextBox1.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Validated runs when focus leaves TextBox1 and writes its value into the score cell of the
    ''' selected subject. Empty text is accepted and clears the score, so saving then deletes that
    ''' subject's row without inserting a new one.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If ListView1.SelectedItems.Count = 0 Then
            TextBox1.Visible = False
            Exit Sub
        End If

        ' A score that is not a whole number, such as a lone or misplaced "-" or pasted text, is
        ' not taken: the cell keeps its score, so saving never meets it.
        If TextBox1.Text <> "" AndAlso Not Integer.TryParse(TextBox1.Text, Nothing) Then Exit Sub
        ListView1.SelectedItems(0).SubItems(2).Text = TextBox1.Text

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        ' Moving focus to ListView1 makes Validated commit the value before the box is hidden.
        ' Setting Handled stops the Enter key from reaching the box.
        If e.KeyChar = vbCr Then 'Enter
            ListView1.Select()
            TextBox1.Visible = False
            e.Handled = True
            Exit Sub
        End If
        '数値とバックスペース、マイナス以外の時は、イベントをキャンセル
        If (e.KeyChar < "0" Or "9" < e.KeyChar) And
        e.KeyChar <> "-" AndAlso e.KeyChar <> vbBack Then
            ' Blocking keys keeps letters out while typing, but Validated still checks the
            ' complete value.
            e.Handled = True
        End If
    End Sub

    Private Sub ListView1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseWheel
        ' Scrolling moves the rows but not the overlaid box, so the box is hidden instead of
        ' staying over the wrong row.
        TextBox1.Visible = False
    End Sub
    ''' <summary>
    ''' Saving works by delete-then-insert for each subject row of the selected student. For
    ''' example, if subject A has "80" and subject B is empty, A is deleted and reinserted with 80,
    ''' while B is deleted only. Each statement runs on its own as the loop reaches it, so rows
    ''' handled before an exception keep their changes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim cmd As SqlCommand
        Dim t_tensu As Integer
        Dim t_gakunen As Integer

        'データ入力
        cmd = Cn.CreateCommand

        ' The loop reads ListView2.SelectedItems(0) and so needs a selected student, which is the
        ' only state in which Button1 is enabled after a successful load.
        For i As Integer = 0 To ListView1.Items.Count - 1
            '成績テーブルから該当の学生がいるか調べ、レコードがある場合は削除
            cmd.Parameters.Clear()
            cmd.CommandText = "DELETE FROM m_seiseki " _
                & " WHERE gakuid = @gakuid AND kamokuid = @kamokuid"
            cmd.Parameters.AddWithValue("@gakuid", ListView2.SelectedItems(0).SubItems(1).Text)
            cmd.Parameters.AddWithValue("@kamokuid", ListView1.Items(i).SubItems(0).Text)
            cmd.ExecuteNonQuery()


            If Not ListView1.Items(i).SubItems(2).Text = "" Then
                ' Conversion runs after this row's delete. Scores in the list are whole numbers
                ' (TextBox1_Validated), so it does not throw.
                t_tensu = CType(ListView1.Items(i).SubItems(2).Text, Integer)
                ' The grade column text, loaded from t_risyuu.r_gakunen, is converted the same way
                ' as the score.
                t_gakunen = CType(ListView1.Items(i).SubItems(3).Text, Integer)
                '入力がある場合はデータ再登録
                cmd.Parameters.Clear()
                cmd.CommandText = "INSERT INTO m_seiseki (gakuid,kamokuid,r_kubun,r_gakunen,tensu) VALUES " _
                & "(@gakuid,@kamokuid,@r_kubun,@r_gakunen,@tensu)"
                cmd.Parameters.AddWithValue("@gakuid", ListView2.SelectedItems(0).SubItems(1).Text)
                cmd.Parameters.AddWithValue("@kamokuid", ListView1.Items(i).SubItems(0).Text)
                cmd.Parameters.AddWithValue("@r_kubun", ListView1.Items(i).SubItems(4).Text)
                cmd.Parameters.AddWithValue("@r_gakunen", t_gakunen)
                cmd.Parameters.AddWithValue("@tensu", t_tensu)

                cmd.ExecuteNonQuery()
            End If
        Next

        cmd.Dispose()

        MessageBox.Show("登録しました。", "成績管理")
    End Sub


    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick

        ' A click on a row opens the score editor over that row's score cell.
        If ListView1.SelectedItems.Count = 0 Then
            TextBox1.Visible = False
            Exit Sub
        End If

        SetTensu()

    End Sub

    Private Sub ListView1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListView1.KeyPress

        ' Enter on a selected subject opens the editor, the same as a click.
        If e.KeyChar = vbCr Then 'Enter
            If ListView1.SelectedItems.Count = 0 Then
                TextBox1.Visible = False
                Exit Sub
            End If

            SetTensu()

        End If

    End Sub

    ''' <summary>
    ''' Lays TextBox1 over the score column of the selected row. Width and height come from that
    ''' sub-item's Bounds, and the left edge is ListView1.Left plus the widths of columns 0 and 1.
    ''' With the default widths of 50 and 220, the box starts 270 pixels right of the list's left
    ''' edge. The top is the row's Position.Y plus ListView1.Top, and x ignores any horizontal
    ''' scroll offset.
    ''' </summary>
    Private Sub SetTensu()

        Dim myWidth As Integer
        Dim myHeight As Integer
        Dim x As Integer

        myWidth = ListView1.SelectedItems(0).SubItems(2).Bounds.Width
        myHeight = ListView1.SelectedItems(0).SubItems(2).Bounds.Height
        x = 0
        For i = 0 To 1
            x = x + ListView1.Columns(i).Width
        Next

        'アイテムの値をコピー
        TextBox1.Visible = True
        ' The box is loaded with the current score, so leaving it unchanged writes the same value
        ' back. Select gives the box focus so typing goes straight into it.
        TextBox1.Text = ListView1.SelectedItems(0).SubItems(2).Text
        TextBox1.Width = myWidth
        TextBox1.Height = myHeight

        TextBox1.Top = ListView1.SelectedItems(0).Position.Y + ListView1.Top
        TextBox1.Left = x + ListView1.Left

        TextBox1.Select()
    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' Changing the course resets grade and class and clears both lists; selecting the "00"
        ' placeholder also runs this handler.
        ComboBox4.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        ListView1.Items.Clear()
        ListView2.Items.Clear()
        TextBox1.Visible = False
    End Sub
End Class
