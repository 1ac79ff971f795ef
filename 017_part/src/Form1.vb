' Maintains course records (m_course) for each department (m_gakka) in a SQL Server database from
' a single form. Form1_Load reads a connection string and an encrypted password from the current
' user's registry, decrypts the password with DC_password, opens the shared connection Cn and
' fills ComboBox1 with departments. Choosing a department lists its courses in ListBox1 as a
' two-character ID, two spaces, then the name. Selecting a row copies those parts into the text
' boxes. Button1 inserts or renames a course, Button2 deletes the selected one, and both reload
' the list; Cn stays open until the form closes.
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Drawing.Imaging

Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            ' If the subkey does not exist, OpenSubKey returns Nothing and the next line throws;
            ' the Catch below reports it and disables both buttons.
            Dim regkey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            DB_Cnnect = regkey.GetValue("SQL_CN")

            'パスワード復号化

            DB_Password = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")

            ' The stored connection string holds a placeholder token instead of the password, and
            ' the decrypted password is substituted into it here.
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            regkey.Close()

            Cn.ConnectionString = DB_Cnnect  'データベース接続
            Cn.Open()

            Dim i As Integer = 0
            Dim cmd1 As SqlCommand = Cn.CreateCommand           'SQLコマンドを生成する
            cmd1.CommandText = "SELECT * FROM m_gakka"          'SQL文
            'SQLコマンドを実行するためのReaderを取得する
            Dim cmr1 As SqlDataReader = cmd1.ExecuteReader()
            cmd1.Dispose()

            While cmr1.Read()

                ComboBox1.Items.Add(New ComboItem(cmr1("g_name").ToString, cmr1("gakkaid").ToString))
                i += 1
            End While
            cmr1.Close()
            ' i counts the departments read. Setting SelectedIndex to 0 raises
            ' ComboBox1_SelectedIndexChanged, which loads that department's courses into ListBox1.
            If i > 0 Then
                ComboBox1.SelectedIndex = 0
            Else
                ComboBox1.SelectedIndex = -1
            End If

            ' Delete stays disabled until a row of ListBox1 is selected.
            Button2.Enabled = False

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            ' With the connection not usable, both buttons are turned off so no later click runs
            ' SQL against Cn.
            Button1.Enabled = False
            Button2.Enabled = False
        End Try


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' The ID must be exactly two characters, because the list rows are parsed by fixed
        ' positions; for example, a three-character ID would break Substring(0, 2) in
        ' ListBox1_SelectedIndexChanged and Button2_Click.
        If Len(TextBox1.Text) <> 2 Then
            MessageBox.Show("コース・専攻IDは、２字入力してください。", "コース・専攻マスタメンテナンス")
            Exit Sub
        End If
        If TextBox1.Text = "00" Then
            MessageBox.Show("コース・専攻ID('00')は、予約されています。他のIDを入力してください。", "コース・専攻マスタメンテナンス")
            Exit Sub
        End If
        If Len(TextBox2.Text) = 0 Then
            MessageBox.Show("コース・専攻名に文字入力してください。", "コース・専攻マスタメンテナンス")
            Exit Sub
        End If

        If ComboBox1.Text = "" Then
            MessageBox.Show("学科を選択してください。", "コース・専攻マスタメンテナンス")
            Exit Sub
        End If

        Dim cmd1 As SqlCommand
        Dim gakkaid As String = String.Empty
        ' The checks above guarantee that a department is selected, so the cast has an item to
        ' work on.
        gakkaid = DirectCast(ComboBox1.SelectedItem, ComboItem).ItemCode

        cmd1 = Cn.CreateCommand           'SQLコマンドを生成する
        cmd1.CommandText = "SELECT * FROM m_course WHERE courseid = @courseid 　AND gakkaid = @gakkaid "           'SQL文
        cmd1.Parameters.AddWithValue("@courseid", TextBox1.Text)
        cmd1.Parameters.AddWithValue("@gakkaid", gakkaid)
        ' @co_name is not used by this SELECT, but the parameters stay on cmd1 and are reused by
        ' the UPDATE or INSERT text set below.
        cmd1.Parameters.AddWithValue("@co_name", TextBox2.Text)

        'SQLコマンドを実行するためのReaderを取得する
        Dim cmr1 As SqlDataReader = cmd1.ExecuteReader()

        Dim code As String
        ' An existing row with the same course and department IDs means the entry is renamed;
        ' otherwise it is inserted. The reader is closed first because Cn cannot run another
        ' command while a reader on it is open.
        If cmr1.Read() Then
            cmr1.Close()
            cmd1.CommandText = "UPDATE  m_course SET co_name = @co_name  WHERE courseid = @courseid AND gakkaid = @gakkaid "
            cmd1.ExecuteNonQuery()

        Else
            cmr1.Close()
            Dim strSql As String
            strSql = "INSERT INTO m_course (courseid,gakkaid,co_name) " &
                 "VALUES (@courseid, @gakkaid, @co_name)"
            cmd1.CommandText = strSql

            ' Only the INSERT is guarded, so an insert error, such as a rejected key, shows a
            ' message and the list is still refreshed afterwards.
            Try

                '実際にデータベースサーバーへ命令を送って、データの追加を実行
                cmd1.ExecuteNonQuery()

            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "データ入力")
            End Try
        End If

        cmd1.Dispose()
        cmr1.Close()

        ' The @gakkaid parameter still attached to cmd1 filters the reload to the selected
        ' department.
        cmd1.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"          'SQL文

        'SQLコマンドを実行するためのReaderを取得する
        cmr1 = cmd1.ExecuteReader()

        '使用済みのCommandオブジェクトをDispose
        cmd1.Dispose()

        code = String.Empty
        ListBox1.Items.Clear()
        ListBox1.BeginUpdate()


        'Reader.Read()でデータがある場合はTrue、データがない場合はFalseが返ってくる
        While cmr1.Read()
            code = ""

            ' Rows are built as ID, two spaces, then the name; for example, "A1  Web" is later
            ' split into "A1" and "Web".
            code &= cmr1("courseid").ToString & "  "

            code &= cmr1("co_name").ToString

            ListBox1.Items.Add(code)

        End While
        ListBox1.EndUpdate()
        ListBox1.SelectedIndex = -1

        cmr1.Close()
        ' Repopulating the list raises ListBox1_SelectedIndexChanged, which enables Button2, so
        ' Button2 is disabled again here, after the reload.
        Button2.Enabled = False


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim gakkaid As String
        Dim cmd1 As SqlCommand           'SQLコマンドを生成する
        ' With no row selected, nothing is deleted and only the text boxes are cleared.
        If ListBox1.SelectedIndex >= 0 Then
            gakkaid = String.Empty
            gakkaid = DirectCast(ComboBox1.SelectedItem, ComboItem).ItemCode
            cmd1 = Cn.CreateCommand

            cmd1.CommandText = "DELETE FROM m_course WHERE courseid = @courseid AND gakkaid = @gakkaid"
            ' The course deleted is the selected row's ID, even when TextBox1 was edited since.
            cmd1.Parameters.AddWithValue("@courseid", ListBox1.SelectedItem.ToString.Substring(0, 2))
            cmd1.Parameters.AddWithValue("@gakkaid", gakkaid)
            cmd1.ExecuteNonQuery()
            cmd1.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"          'SQL文

            'SQLコマンドを実行するためのReaderを取得する
            Dim Reader1 As SqlDataReader = cmd1.ExecuteReader()

            '使用済みのCommandオブジェクトをDispose
            cmd1.Dispose()

            Dim code As String
            code = String.Empty
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()


            'Reader.Read()でデータがある場合はTrue、データがない場合はFalseが返ってくる
            While Reader1.Read()
                code = ""

                code &= Reader1("courseid").ToString & "  "

                code &= Reader1("co_name").ToString

                ListBox1.Items.Add(code)

            End While
            ListBox1.EndUpdate()
            ListBox1.SelectedIndex = -1

            Reader1.Close()
        End If
        Button2.Enabled = False
        TextBox1.Text = ""
        TextBox2.Text = ""


    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged

        ' The button is enabled even when the selection is cleared; callers that reload the list
        ' disable it again afterwards.
        Button2.Enabled = Me.Enabled

        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If
        Dim selectData As String
        selectData = ListBox1.SelectedItem.ToString
        TextBox1.Text = selectData.Substring(0, 2)
        ' Skips the two-character ID and the two separator spaces, so the remainder of the row is
        ' the course name.
        TextBox2.Text = selectData.Substring(4, Len(selectData) - 4)
    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        ' Cn is the module-level connection opened in Form1_Load.
        Cn.Close()

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' An empty Text means no department is selected, which also keeps the DirectCast below
        ' from running without an item.
        If ComboBox1.Text = "" Then
            Exit Sub
        End If
        Dim gakkaid As String

        gakkaid = String.Empty
        gakkaid = DirectCast(ComboBox1.SelectedItem, ComboItem).ItemCode

        Dim cmd1 As SqlCommand           'SQLコマンドを生成する
        cmd1 = Cn.CreateCommand
        cmd1.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"          'SQL文
        cmd1.Parameters.AddWithValue("@gakkaid", gakkaid)

        'SQLコマンドを実行するためのReaderを取得する
        Dim Reader1 As SqlDataReader = cmd1.ExecuteReader()

        '使用済みのCommandオブジェクトをDispose
        cmd1.Dispose()

        Dim code As String
        code = String.Empty
        ListBox1.Items.Clear()
        ListBox1.BeginUpdate()


        'Reader.Read()でデータがある場合はTrue、データがない場合はFalseが返ってくる
        While Reader1.Read()
            code = ""

            code &= Reader1("courseid").ToString & "  "

            code &= Reader1("co_name").ToString

            ListBox1.Items.Add(code)

        End While
        ListBox1.EndUpdate()
        ListBox1.SelectedIndex = -1

        Reader1.Close()
        ' Clearing the inputs keeps a course picked under the previous department from being saved
        ' under the new one.
        TextBox1.Text = ""
        TextBox2.Text = ""


        Button2.Enabled = False

    End Sub

End Class
