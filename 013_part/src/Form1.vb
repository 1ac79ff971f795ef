Imports System.IO
Imports System.Text
Imports System.Data.SqlClient

Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Try

            'SQLデータベースに接続
            Dim reg As Microsoft.Win32.RegistryKey

            ' If the key is missing, OpenSubKey returns Nothing and the next line throws, which
            ' lands in the Catch that disables the buttons.
            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            DB_Cnnect = reg.GetValue("SQL_CN")
            ' SQL_PASSWORD holds Base64 text produced by EC_password, and it can only be read back
            ' with the same passphrase, because the key and IV are derived from it.
            DB_Password = DC_password(reg.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            ' The stored connection string holds a literal placeholder token where the password
            ' goes; each occurrence is replaced, and without the token the string is used
            ' unchanged.
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            reg.Close()

            Cn.ConnectionString = DB_Cnnect
            ' Cn is opened once here and stays open for every later handler until the form closes.
            Cn.Open()

            'todoufukenデータ入力

            Dim Cm As SqlCommand
            Dim Rd As SqlDataReader
            Cm = Cn.CreateCommand
            Cm.CommandText = "SELECT * FROM m_todoufuken"
            Rd = Cm.ExecuteReader
            Cm.Dispose()

            'コンボボックスに名称セットする

            Do Until Rd.Read = False
                ComboBox1.Items.Add(New ComboItem(Rd("to_name").ToString, Rd("todoufukenid").ToString))
            Loop
            ' The reader must be closed before Cn runs another command.
            Rd.Close()
            ' Changing the index from -1 to 0 raises ComboBox1_SelectedIndexChanged, which loads
            ' ListBox1. With an empty m_todoufuken this throws, and the Catch disables the
            ' buttons.
            ComboBox1.SelectedIndex = 0

            ' Delete stays off until a list row is selected.
            Button2.Enabled = False
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            Button1.Enabled = False
            Button2.Enabled = False
            Button4.Enabled = False
        End Try


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        '入力チェック
        If Len(TextBox1.Text) <> 6 Then
            MessageBox.Show("高校IDは、６字入力してください。", "高校マスタメンテナンス")
            Exit Sub
        End If

        If Len(TextBox2.Text) = 0 Then
            MessageBox.Show("高校名に文字入力してください。", "高校マスタメンテナンス")
            Exit Sub
        End If

        '都道府県コードを求める
        Dim todoufukenid As String
        todoufukenid = String.Empty

        todoufukenid = CType(ComboBox1.SelectedItem, ComboItem).ItemCode

        Dim Cm As SqlCommand
        Cm = Cn.CreateCommand
        ' All three parameters are bound up front so the UPDATE or INSERT that reuses this command
        ' finds them.
        Cm.Parameters.AddWithValue("@koukouid", TextBox1.Text)
        Cm.Parameters.AddWithValue("@todoufukenid", todoufukenid)
        Cm.Parameters.AddWithValue("@ko_name", TextBox2.Text)
        Cm.CommandText = "SELECT * FROM m_koukou WHERE koukouid = @koukouid"
        Dim Rd As SqlDataReader
        Rd = Cm.ExecuteReader
        If Rd.Read Then
            Rd.Close()
            Cm.CommandText = "UPDATE  m_koukou SET ko_name = @ko_name,  todoufukenid = @todoufukenid " & " WHERE koukouid = @koukouid"
            Cm.ExecuteNonQuery()

        Else
            Rd.Close()
            Cm.CommandText = "INSERT INTO m_koukou (koukouid,todoufukenid,ko_name) VALUES (@koukouid, @todoufukenid, @ko_name)"
            ' Only the INSERT is guarded. On error a message is shown and the list is still
            ' refreshed below.
            Try
                Cm.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "データ入力")
            End Try
        End If
        Cm.Dispose()

        Rd.Close()
        Cm.CommandText = "SELECT * FROM m_koukou WHERE todoufukenid = @todoufukenid"
        Rd = Cm.ExecuteReader
        Cm.Dispose()
        Dim bf As String
        bf = String.Empty
        ListBox1.Items.Clear()
        ListBox1.BeginUpdate()
        Do Until Rd.Read = False
            bf = ""
            ' Two spaces follow the 6-character id, for example "ABC123  Name", so the name always
            ' starts at index 8.
            bf &= Rd("koukouid").ToString & "  "
            bf &= Rd("ko_name").ToString

            ListBox1.Items.Add(bf)
        Loop
        ListBox1.EndUpdate()
        ListBox1.SelectedIndex = -1

        Rd.Close()
        ' After the refresh nothing is selected, so delete is disabled again.
        Button2.Enabled = False

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ListBox1.SelectedIndex >= 0 Then


            '都道府県コードを求める
            Dim todoufukenid As String
            todoufukenid = String.Empty

            todoufukenid = CType(ComboBox1.SelectedItem, ComboItem).ItemCode


            Dim Cm As SqlCommand
            Cm = Cn.CreateCommand
            ' The first six characters of the list line are the koukouid.
            Cm.Parameters.AddWithValue("@koukouid", ListBox1.SelectedItem.ToString.Substring(0, 6))
            ' The DELETE ignores this parameter; the SELECT that follows on the same command uses
            ' it.
            Cm.Parameters.AddWithValue("@todoufukenid", todoufukenid)
            ' The row removed is the selected list item's ID, even when TextBox1 was edited since.
            Cm.CommandText = "DELETE FROM m_koukou WHERE koukouid = @koukouid"
            Cm.ExecuteNonQuery()
            Cm.CommandText = "SELECT * FROM m_koukou WHERE todoufukenid = @todoufukenid"

            Dim Rd As SqlDataReader
            Rd = Cm.ExecuteReader
            Cm.Dispose()
            Dim bf As String
            bf = String.Empty
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()
            Do Until Rd.Read = False
                bf = ""
                bf &= Rd("koukouid").ToString & "  "
                bf &= Rd("ko_name").ToString
                ListBox1.Items.Add(bf)
            Loop
            ListBox1.EndUpdate()
            ListBox1.SelectedIndex = -1

            Rd.Close()

        End If
        ' The text boxes are cleared even when nothing was selected.
        Button2.Enabled = False
        TextBox1.Text = ""
        TextBox2.Text = ""

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Any selection change enables delete, following the form's own Enabled state.
        Button2.Enabled = Me.Enabled
        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If
        Dim bf As String

        bf = ListBox1.SelectedItem.ToString
        TextBox1.Text = bf.Substring(0, 6)
        ' For "ABC123  Sample" of length 14, TextBox1 gets "ABC123" and TextBox2 gets Substring(8,
        ' 6) = "Sample".
        TextBox2.Text = bf.Substring(8, Len(bf) - 8)

    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' Closes the connection that Form1_Load opened.
        Cn.Close()

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim res As DialogResult = OpenFileDialog1.ShowDialog()
        Dim filePath As String = OpenFileDialog1.FileName

        If res = DialogResult.OK Then
            Dim reader As StreamReader = Nothing
            Dim rdata As String()
            Dim bf As String
            bf = String.Empty
            Dim i As Integer
            Try
                ' The file is read in the system's default encoding, not necessarily UTF-8.
                reader = New StreamReader(filePath, Encoding.Default)
                ListBox1.Items.Clear()

                '高校テーブルの設定

                Dim Cm As SqlCommand
                Dim Rd As SqlDataReader
                i = 0
                Do Until reader.EndOfStream
                    rdata = reader.ReadLine.Split(","c)
                    ' The counter is incremented before the line is processed, so the error
                    ' message names the failing line, counting from 1.
                    i = i + 1
                    Cm = Cn.CreateCommand
                    Cm.Parameters.AddWithValue("@koukouid", rdata(0))
                    Cm.CommandText = "SELECT * FROM m_koukou WHERE koukouid = @koukouid"
                    Rd = Cm.ExecuteReader
                    If Rd.Read Then
                        Rd.Close()
                        Cm.Parameters.AddWithValue("@ko_name", rdata(2))
                        Cm.CommandText = "UPDATE  m_koukou SET ko_name = @ko_name WHERE koukouid = @koukouid"
                        Cm.ExecuteNonQuery()
                    Else
                        ' New ids are inserted only when exactly six characters long; a line with
                        ' "12345" is skipped silently.
                        If Len(rdata(0)) = 6 Then
                            Rd.Close()
                            Cm.Parameters.AddWithValue("@todoufukenid", rdata(1))
                            Cm.Parameters.AddWithValue("@ko_name", rdata(2))
                            Cm.CommandText = "INSERT INTO m_koukou (koukouid,todoufukenid,ko_name) VALUES (@koukouid, @todoufukenid, @ko_name)"
                            Cm.ExecuteNonQuery()
                        End If
                    End If
                    Cm.Dispose()
                    Rd.Close()
                Loop

                '学生名簿に表示
                '都道府県コードを求める
                Dim todoufukenid As String
                todoufukenid = String.Empty

                todoufukenid = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
                Cm = Cn.CreateCommand
                Cm.Parameters.AddWithValue("@todoufukenid", todoufukenid)
                Cm.CommandText = "SELECT * FROM m_koukou WHERE todoufukenid = @todoufukenid"
                Rd = Cm.ExecuteReader
                Cm.Dispose()
                ListBox1.Items.Clear()
                ListBox1.BeginUpdate()
                Do Until Rd.Read = False
                    bf = ""
                    bf &= Rd("koukouid").ToString & "  "
                    bf &= Rd("ko_name").ToString
                    ListBox1.Items.Add(bf)
                Loop
                ListBox1.EndUpdate()
                ListBox1.SelectedIndex = -1
                Rd.Close()

                Button2.Enabled = False
                TextBox1.Text = ""
                TextBox2.Text = ""
                MessageBox.Show("高校の入力が完了しました。", "ファイル入力")

            Catch ex As Exception
                ' Lines before the failing one have already been written, since each runs as its
                ' own statement.
                MessageBox.Show("次のエラーが発生したため入力できません。" & i & "行目" & vbCrLf & ex.Message, "ファイル入力")
                Button2.Enabled = False
            Finally
                ' The file is closed whether the import finished or failed.
                If reader IsNot Nothing Then
                    reader.Close()
                    reader.Dispose()
                End If
            End Try

        End If
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        '学生名簿に表示
        '都道府県コードを求める
        Dim todoufukenid As String
        Dim bf As String

        todoufukenid = String.Empty

        todoufukenid = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
        Dim Cm As SqlCommand
        Dim Rd As SqlDataReader
        Cm = Cn.CreateCommand
        Cm.Parameters.AddWithValue("@todoufukenid", todoufukenid)
        Cm.CommandText = "SELECT * FROM m_koukou WHERE todoufukenid = @todoufukenid"
        Rd = Cm.ExecuteReader
        Cm.Dispose()
        bf = String.Empty
        ListBox1.Items.Clear()
        ListBox1.BeginUpdate()
        Do Until Rd.Read = False
            bf = ""
            bf &= Rd("koukouid").ToString & "  "
            bf &= Rd("ko_name").ToString
            ListBox1.Items.Add(bf)
        Loop
        ListBox1.EndUpdate()
        ListBox1.SelectedIndex = -1
        Rd.Close()

    End Sub

End Class
