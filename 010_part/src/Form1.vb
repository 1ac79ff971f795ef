' Keeps the m_kamoku table of subject IDs and names up to date through a small form. On load it
' reads a connection string from the user registry and decrypts the embedded password with
' DC_password. It then opens the shared connection Cn and lists the rows whose IDs fall between
' TextBox3 and TextBox4. The buttons save one record (update or insert), delete the selected row,
' re-run the range query, or import a comma-separated file that saves each line in the same way.
' Every action rebuilds ListBox1 as "ID␣␣name" strings, and the selection handler parses those
' strings back into the edit boxes, so Form1_Load must succeed before any other handler can work.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'データベース接続
            Dim MyKey As Microsoft.Win32.RegistryKey
            MyKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            ' The stored connection string carries the literal placeholder "[**********]", which
            ' is replaced below by the decrypted password. If the key is absent, OpenSubKey
            ' returns Nothing, the next line throws, and the Catch disables the buttons.
            DB_Cnnect = MyKey.GetValue("SQL_CN")
            ' The registry value is Base64 ciphertext, so it can only be read back with the same
            ' passphrase that EC_password used to encrypt it.
            DB_Password = DC_password(MyKey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            MyKey.Close()
            ' Cn is the module-wide connection that every later handler reuses without reopening
            ' it.
            Cn.ConnectionString = DB_Cnnect
            Cn.Open()

            Dim Cm As SqlCommand = Cn.CreateCommand()

            ' データベース検索と読み込み
            Cm.CommandText = "SELECT * FROM m_kamoku WHERE kamokuid BETWEEN @from AND @to"
            ' BETWEEN is inclusive and compares strings, so with bounds "A0001" and "A0099" both
            ' end IDs are listed.
            Cm.Parameters.AddWithValue("@from", TextBox3.Text)
            Cm.Parameters.AddWithValue("@to", TextBox4.Text)
            Dim Dr As SqlDataReader = Cm.ExecuteReader()

            Cm.Dispose()

            Dim MyText As String = String.Empty
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()
            'ListBox1に読込結果を表示
            Do While Dr.Read
                MyText = ""
                ' Each item is the ID, two spaces, then the name. ListBox1_SelectedIndexChanged
                ' depends on this layout, taking five characters for the ID and skipping seven for
                ' the name.
                MyText = MyText & Dr("kamokuid").ToString & "  "
                MyText = MyText & Dr("k_name").ToString
                ListBox1.Items.Add(MyText)
            Loop
            ListBox1.EndUpdate()
            ' Clearing items and the selection can raise SelectedIndexChanged, which enables
            ' Button2, so the handler turns it off again afterwards.
            ListBox1.SelectedIndex = -1
            Dr.Close()

            '削除ボタンに使用不可
            Button2.Enabled = False
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf &
                         ex.Message, "学生管理システム")
            '　入力不可
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' 入力チェック
        If Len(TextBox1.Text) <> 5 Then
            MessageBox.Show("科目IDは、５字入力してください。", "科目マスタメンテナンス")
            Exit Sub
        End If
        If Len(TextBox2.Text) = 0 Then
            MessageBox.Show("科目名に文字入力してください。", "科目マスタメンテナンス")
            Exit Sub
        End If


        Dim Cm As SqlCommand = Cn.CreateCommand()
        Dim Dr As SqlDataReader
        ' 該当データの検索
        Cm.CommandText = "SELECT * FROM m_kamoku WHERE kamokuid = @id"
        ' @id stays in the collection and is reused by the UPDATE or INSERT below, so each branch
        ' adds only @name.
        Cm.Parameters.AddWithValue("@id", TextBox1.Text)
        Dr = Cm.ExecuteReader()

        ' A row found means the ID exists, so its name is overwritten; otherwise a new row is
        ' inserted. The reader is closed first because the connection cannot run another command
        ' while a reader is open.
        If Dr.Read Then
            ' 該当データがある為、更新
            Dr.Close()
            Cm.CommandText = "UPDATE  m_kamoku SET k_name = @name WHERE kamokuid = @id"
            Cm.Parameters.AddWithValue("@name", TextBox2.Text)
            Cm.ExecuteNonQuery()
        Else
            '該当データが無いため新規作成
            Dr.Close()
            Cm.CommandText = "INSERT INTO m_kamoku (kamokuid,k_name) VALUES (@id,@name)"
            Cm.Parameters.AddWithValue("@name", TextBox2.Text)
            ' Only the insert is guarded; if it fails, a message is shown and the list refresh
            ' below still runs.
            Try
                Cm.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf &
                                ex.Message, "データ入力")
            End Try
        End If
        Cm.Dispose()
        Dr.Close()

        ' The same command object is reused, so @id and @name are removed before the range bounds
        ' are added.
        Cm.Parameters.Clear()
        Cm.CommandText = "SELECT * FROM m_kamoku WHERE kamokuid BETWEEN @from AND @to"
        Cm.Parameters.AddWithValue("@from", TextBox3.Text)
        Cm.Parameters.AddWithValue("@to", TextBox4.Text)
        Dr = Cm.ExecuteReader()
        Cm.Dispose()
        Dim MyText As String = String.Empty
        ListBox1.Items.Clear()
        ListBox1.BeginUpdate()
        'ListBox1に読込結果を表示
        Do While Dr.Read
            MyText = ""
            MyText = MyText & Dr("kamokuid").ToString & "  "
            MyText = MyText & Dr("k_name").ToString
            ListBox1.Items.Add(MyText)
        Loop
        ListBox1.EndUpdate()
        ListBox1.SelectedIndex = -1
        Dr.Close()

        Button2.Enabled = False


    End Sub

    ''' <summary>
    ''' Deletes the row of the selected item, refreshes the range list, then empties the edit boxes
    ''' whether or not anything was selected.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'ListBox1で科目が選択されている場合
        If ListBox1.SelectedIndex >= 0 Then
            'Cmにコマンドオブジェクトを生成

            Dim Cm As SqlCommand = Cn.CreateCommand()
            'データベースから削除
            Cm.CommandText = "DELETE FROM m_kamoku WHERE kamokuid = @id"
            ' The key is the chosen row's ID, even when TextBox1 was edited since the selection.
            Cm.Parameters.AddWithValue("@id", ListBox1.SelectedItem.ToString.Substring(0, 5))
            Cm.ExecuteNonQuery()

            'データベース検索と読み込み
            Cm.Parameters.Clear()
            Cm.CommandText = "SELECT * FROM m_kamoku WHERE kamokuid BETWEEN @from AND @to"
            Cm.Parameters.AddWithValue("@from", TextBox3.Text)
            Cm.Parameters.AddWithValue("@to", TextBox4.Text)
            Dim Dr As SqlDataReader = Cm.ExecuteReader()

            Cm.Dispose()

            Dim MyText As String = String.Empty
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()
            'ListBox1に読込結果を表示
            Do While Dr.Read
                MyText = ""
                MyText = MyText & Dr("kamokuid").ToString & "  "
                MyText = MyText & Dr("k_name").ToString
                ListBox1.Items.Add(MyText)
            Loop
            ListBox1.EndUpdate()
            ListBox1.SelectedIndex = -1
            Dr.Close()
        End If
        '削除ボタンに使用不可
        Button2.Enabled = False

        TextBox1.Text = ""
        TextBox2.Text = ""

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        '削除ボタンは使用可にする
        Button2.Enabled = Me.Enabled
        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If
        Dim MyText As String
        MyText = ListBox1.SelectedItem.ToString
        TextBox1.Text = MyText.Substring(0, 5)
        ' For "AB123  Math" (length 11), the ID is characters 0–4 "AB123" and the name starts at
        ' index 7 with length 11 − 7 = 4, giving "Math".
        TextBox2.Text = MyText.Substring(7, Len(MyText) - 7)
    End Sub

    ''' <summary>
    ''' Closing the form releases the shared connection opened in Form1_Load.
    ''' </summary>
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        'データベース切断
        Cn.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Both bounds must be exactly five characters; otherwise the click does nothing and the
        ' current list stays.
        If Len(TextBox3.Text) = 5 AndAlso Len(TextBox4.Text) = 5 Then
            Dim Cm As SqlCommand = Cn.CreateCommand()

            ' データベース検索と読み込み
            Cm.CommandText = "SELECT * FROM m_kamoku WHERE kamokuid BETWEEN @from AND @to"
            Cm.Parameters.AddWithValue("@from", TextBox3.Text)
            Cm.Parameters.AddWithValue("@to", TextBox4.Text)
            Dim Dr As SqlDataReader = Cm.ExecuteReader()

            Cm.Dispose()

            Dim MyText As String = String.Empty
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()
            'ListBox1に読込結果を表示
            Do While Dr.Read
                MyText = ""
                MyText = MyText & Dr("kamokuid").ToString & "  "
                MyText = MyText & Dr("k_name").ToString
                ListBox1.Items.Add(MyText)
            Loop
            ListBox1.EndUpdate()
            ListBox1.SelectedIndex = -1
            Dr.Close()

            '削除ボタンに使用不可
            Button2.Enabled = False
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' ファイルを開く
        Dim res As DialogResult = OpenFileDialog1.ShowDialog()
        ' 選択されたファイルを取得
        Dim filePath As String = OpenFileDialog1.FileName

        Dim mySR As StreamReader = Nothing

        Dim MyText As String = String.Empty
        Dim MyTexts As String()
        Dim i As Integer
        '実行結果の判定
        If res = DialogResult.OK Then
            Try
                'ファイルをオープン
                mySR = New StreamReader(filePath, System.Text.Encoding.Default)
                ' ListBox1をクリア
                ListBox1.Items.Clear()
                ' 最後まで読込
                i = 0
                Dim Cm As SqlCommand
                Dim Dr As SqlDataReader
                Do While Not mySR.EndOfStream
                    ' Field 0 is the ID and field 1 the name. A line "ab123,Math" is looked up as
                    ' "AB123". A line without a comma makes MyTexts(1) throw once an update or
                    ' insert is reached.
                    MyTexts = mySR.ReadLine().Split(","c)
                    ' i counts the lines read so the error message can report the line where the
                    ' import stopped.
                    i = i + 1

                    ' データベース検索と読み込み
                    Cm = Cn.CreateCommand()
                    Cm.CommandText = "SELECT * FROM m_kamoku WHERE kamokuid = @id"
                    Cm.Parameters.AddWithValue("@id", StrConv(MyTexts(0), vbUpperCase))
                    Dim Dr2 As SqlDataReader = Cm.ExecuteReader()
                    ' A matching ID is updated whatever its length. A new ID is inserted only when
                    ' it has five characters; other lines are skipped without notice.
                    If Dr2.Read Then
                        ' 該当データがある為、更新
                        Dr2.Close()
                        Cm.CommandText = "UPDATE  m_kamoku SET k_name = @name WHERE kamokuid = @id"
                        Cm.Parameters.AddWithValue("@name", MyTexts(1))
                        Cm.ExecuteNonQuery()
                    ElseIf Len(MyTexts(0)) = 5 Then
                        '該当データが無いため新規作成
                        Dr2.Close()
                        Cm.CommandText = "INSERT INTO m_kamoku (kamokuid,k_name) VALUES (@id,@name)"
                        Cm.Parameters.AddWithValue("@name", MyTexts(1))
                        Cm.ExecuteNonQuery()
                    End If
                    Cm.Dispose()
                    Dr2.Close()
                Loop

                ' データベース検索と読み込み
                Cm = Cn.CreateCommand()
                Cm.CommandText = "SELECT * FROM m_kamoku WHERE kamokuid BETWEEN @from AND @to"
                Cm.Parameters.AddWithValue("@from", TextBox3.Text)
                Cm.Parameters.AddWithValue("@to", TextBox4.Text)
                Dr = Cm.ExecuteReader()
                Cm.Dispose()

                ListBox1.Items.Clear()
                ListBox1.BeginUpdate()
                'ListBox1に読込結果を表示
                Do While Dr.Read
                    MyText = ""
                    MyText = MyText & Dr("kamokuid").ToString & "  "
                    MyText = MyText & Dr("k_name").ToString
                    ListBox1.Items.Add(MyText)
                Loop
                ListBox1.EndUpdate()
                ListBox1.SelectedIndex = -1
                Dr.Close()

                '削除ボタンに使用不可
                Button2.Enabled = False
                TextBox1.Text = ""
                TextBox2.Text = ""

                MessageBox.Show("科目の入力が完了しました。", "ファイル入力")

            Catch ex As Exception
                ' Each line runs as its own command, so lines saved before the failure stay in the
                ' table.
                MessageBox.Show("次のエラーが発生したため入力できません。" & i & "行目" & vbCrLf & ex.Message, "ファイル入力")
                Button2.Enabled = False
            Finally
                If Not mySR Is Nothing Then
                    mySR.Close()
                    mySR.Dispose()
                End If
            End Try
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' Uppercasing a complete five-character ID makes it match the form the CSV import uses for
        ' IDs.
        If Len(TextBox1.Text) = 5 Then
            TextBox1.Text = StrConv(TextBox1.Text, vbUpperCase)
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        ' The range bounds get the same uppercasing, so string comparison in BETWEEN lines up with
        ' uppercase IDs.
        If Len(TextBox3.Text) = 5 Then
            TextBox3.Text = StrConv(TextBox3.Text, vbUpperCase)
        End If
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        If Len(TextBox4.Text) = 5 Then
            TextBox4.Text = StrConv(TextBox4.Text, vbUpperCase)
        End If
    End Sub
End Class
