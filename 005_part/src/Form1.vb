' Imports student records from a comma-separated file into the m_gakusei table, for a department,
' course, grade and class chosen on the form. On load the form reads a connection string and an
' encrypted password from the current user's registry, decrypts the password with DC_password and
' puts it into the string. It then opens the shared connection Cn held by Module1 and fills the
' department, class and grade lists. The selection handlers clear the preview and gate the
' buttons, so a file can be read only after a full selection and registered only after a full
' read. Button1 parses the file into ListView1, and Button2 writes each previewed row through the
' same connection, which stays open until the form closes.
Imports Microsoft.Win32
Imports System.Data.SqlClient
Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Dim regkey As RegistryKey
            'データベースのパス
            regkey = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            DB_Cnnect = regkey.GetValue("SQL_CN") 'データベースのパス
            ' The registry holds the password as Base64 ciphertext; a wrong passphrase or altered
            ' value makes decryption throw, which also lands in the Catch.
            DB_Password = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            ' The stored connection string carries this placeholder text instead of the password,
            ' and the placeholder is swapped for the decrypted value only in memory.
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            regkey.Close()

            'データベースのオープン
            Cn.ConnectionString = DB_Cnnect
            Cn.Open()

            Dim Cm As SqlCommand = Cn.CreateCommand
            Dim Dr As SqlDataReader
            '学科
            Cm.CommandText = "SELECT * FROM m_gakka"
            Dr = Cm.ExecuteReader
            Cm.Dispose()
            Do While Dr.Read
                ' Each entry keeps the display name and the database id together; later handlers
                ' read the id back through ItemCode.
                ComboBox1.Items.Add(New ComboItem(Dr("g_name").ToString, Dr("gakkaid").ToString))
            Loop
            ' Index -1 leaves the box unselected, so the user must pick each value before
            ' ComboBox3's handler will enable Button1.
            ComboBox1.SelectedIndex = -1
            Dr.Close()

            'クラス
            Cm.CommandText = "SELECT * FROM m_class"
            Dr = Cm.ExecuteReader
            Cm.Dispose()
            Do While Dr.Read
                ComboBox3.Items.Add(New ComboItem(Dr("c_name").ToString, Dr("classid").ToString))
            Loop
            ComboBox3.SelectedIndex = -1
            Dr.Close()

            '学年
            ComboBox2.Items.Add(New ComboItem("1", "1"))
            ComboBox2.Items.Add(New ComboItem("2", "2"))
            ComboBox2.Items.Add(New ComboItem("3", "3"))
            ComboBox2.Items.Add(New ComboItem("4", "4"))
            ComboBox2.Items.Add(New ComboItem("5", "5"))
            ComboBox2.Items.Add(New ComboItem("6", "6"))
            ComboBox2.SelectedIndex = -1

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & ex.Message, "学生管理システム")
            ' The ListView columns below are still built after a failure, because they sit outside
            ' the Try.
            Button1.Enabled = False
        End Try

        ' The column order must match the subitem order Button1 fills and the indexes Button2
        ' reads: 0 is the entry year, 1 is No, 2 is the student number, and so on up to 10, the
        ' high school id.
        ListView1.Clear()
        ListView1.Columns.Add("入学年度", 50)
        ListView1.Columns.Add("No", 30)
        ListView1.Columns.Add("学生番号", 100)
        ListView1.Columns.Add("学生氏名", 150)
        ListView1.Columns.Add("カナ氏名", 150)
        ListView1.Columns.Add("生年月日", 150)
        ListView1.Columns.Add("在・卒", 50)
        ListView1.Columns.Add("性別", 30)
        ListView1.Columns.Add("入学年月日", 150)
        ListView1.Columns.Add("卒業年月日", 150)
        ListView1.Columns.Add("高校ID", 100)

    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        ' The single connection opened in Load serves every handler, so it is released only here.
        Cn.Close()
        Cn.Dispose()

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ListView1.Items.Clear()
        ' These resets raise the child handlers only when a value was selected, and those handlers
        ' also clear the preview and the buttons.
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ' Must follow the resets above, because resetting ComboBox3 sets Button1 through its
        ' handler.
        Button1.Enabled = False
        Button2.Enabled = False

        If ComboBox1.Text <> "" Then
            Dim GakkaCode As String = String.Empty
            ' The department id selected here filters the course query below and is sent again as
            ' gakkaid on registration.
            GakkaCode = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
            Dim count As Integer = 0


            Dim Cm As SqlCommand = Cn.CreateCommand
            Dim Dr As SqlDataReader
            'コース専攻科の検索
            Cm.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid"
            Cm.Parameters.AddWithValue("@gakkaid", GakkaCode)
            Dr = Cm.ExecuteReader
            Cm.Dispose()
            ComboBox10.Items.Clear()
            Do While Dr.Read
                ComboBox10.Items.Add(New ComboItem(Dr("co_name").ToString, Dr("courseid").ToString))
                count = count + 1
            Loop
            Dr.Close()
            ' A department with no courses gets one blank entry with code "00", selected at once.
            ' For example, a department with no m_course rows still meets the course condition for
            ' Button1, and "00" is stored as its courseid.
            If count = 0 Then
                ComboBox10.Items.Add(New ComboItem("", "00"))
                ComboBox10.SelectedIndex = 0
            Else

                ' When courses exist, the user must choose one before the class box can enable
                ' Button1.
                ComboBox10.SelectedIndex = -1

            End If
        End If



    End Sub

    ''' <summary>
    ''' Changing the grade clears the class, so the class must be chosen again, and that choice is
    ''' what re-enables Button1.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        ListView1.Items.Clear()
        ComboBox3.SelectedIndex = -1
        Button1.Enabled = False
        Button2.Enabled = False
    End Sub


    ''' <summary>
    ''' A change of this box enables file input once department, course, grade and class are all
    ''' chosen, as registration reads all four. Callers reset it before disabling Button1.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ListView1.Items.Clear()
        Button1.Enabled = ComboBox1.SelectedIndex <> -1 And ComboBox10.SelectedIndex <> -1 And ComboBox2.SelectedIndex <> -1 And ComboBox3.SelectedIndex <> -1
        Button2.Enabled = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Line As Integer
        Button2.Enabled = False

        Dim dlgResult As DialogResult
        dlgResult = OpenFileDialog1.ShowDialog()
        Dim filePath As String = OpenFileDialog1.FileName

        ' vbOK has the same value as DialogResult.OK, so a cancelled dialog skips reading
        ' entirely.
        If dlgResult = vbOK Then
            Dim SR As System.IO.StreamReader = Nothing
            Dim s() As String
            ListView1.Items.Clear()
            Try

                ' Encoding.Default is the system's ANSI code page, so the file is expected in that
                ' encoding.
                SR = New System.IO.StreamReader(filePath, System.Text.Encoding.Default)
                '１行目が項目の場合はとばす
                If CheckBox1.Checked = True Then
                    ' When the header box is checked, the first line is read and discarded. An
                    ' empty file makes ReadLine return Nothing, and Split then throws into the
                    ' Catch.
                    s = SR.ReadLine.Split(",")
                End If

                Do While SR.EndOfStream <> True
                    ' A plain comma split with no quote handling, so a field that contains a comma
                    ' shifts every later column.
                    s = SR.ReadLine.Split(",")
                    ' The second argument is an image index, not a position. The new item still
                    ' lands at index Line because the list was cleared and rows are appended in
                    ' order.
                    ListView1.Items.Add(s(0), Line)
                    ListView1.Items(Line).SubItems.Add(s(1))
                    ListView1.Items(Line).SubItems.Add(s(2))
                    ListView1.Items(Line).SubItems.Add(s(3))
                    ' Kana names are stored as narrow katakana, so hiragana or full-width katakana
                    ' input becomes half-width katakana.
                    ListView1.Items(Line).SubItems.Add(StrConv(s(4), VbStrConv.Katakana Or VbStrConv.Narrow))

                    ListView1.Items(Line).SubItems.Add(s(5))
                    ListView1.Items(Line).SubItems.Add(s(6))
                    ListView1.Items(Line).SubItems.Add(s(7))
                    ListView1.Items(Line).SubItems.Add(s(8))
                    ListView1.Items(Line).SubItems.Add(s(9))
                    ' An eleventh field is optional. A ten-field row gets a blank high school id,
                    ' so SubItems(10) always exists for Button2. A row with fewer than ten fields
                    ' throws above and stops the read.
                    Try
                        ListView1.Items(Line).SubItems.Add(s(10))
                    Catch ex As Exception
                        ListView1.Items(Line).SubItems.Add("")
                    End Try

                    Line = Line + 1
                Loop

                ' Registration is allowed only when every line was parsed.
                Button2.Enabled = True

            Catch ex As Exception
                ' Line counts data rows only. For example, a failure on the third data row reports
                ' 3行目 even when a header line was skipped.
                MessageBox.Show("次のエラーが発生したため入力できません。" & CStr(Line + 1) & "行目" & vbCrLf & ex.Message, "ファイル入力")
                ' Rows read before the error stay visible in the list, but they cannot be
                ' registered.
                Button2.Enabled = False
            Finally
                If SR IsNot Nothing Then
                    SR.Close()
                    SR.Dispose()
                End If

            End Try

        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim GakkaCode As String = String.Empty
        ' Button2 is enabled only after a full read with all four boxes chosen, and any later
        ' change to a box disables it, so these casts see selected items.
        GakkaCode = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
        Dim CourseID As String = String.Empty
        CourseID = CType(ComboBox10.SelectedItem, ComboItem).ItemCode
        Dim GakunenCode As String = String.Empty
        GakunenCode = CType(ComboBox2.SelectedItem, ComboItem).ItemCode
        Dim ClassCode As String = String.Empty
        ClassCode = CType(ComboBox3.SelectedItem, ComboItem).ItemCode

        ' One command is reused for every statement, so its parameters are cleared before each
        ' one.
        Dim Cm As SqlCommand = Cn.CreateCommand
        Dim Nyu_Year As Integer
        Dim No As Integer
        Dim Sotsu_Flg As Integer
        Dim Failed As Boolean = False
        For i As Integer = 0 To ListView1.Items.Count - 1
            ' Each row is handled on its own, its delete and insert in one transaction; an error
            ' rolls the row back, is shown with its row number and the loop moves on to the next row.
            Dim Tr As SqlTransaction = Cn.BeginTransaction()
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command is enlisted in it.
            Cm.Transaction = Tr
            Try
                ' Implicit conversion from text; a non-numeric value throws and the row number is
                ' reported before the stored student is touched.
                Nyu_Year = ListView1.Items(i).SubItems(0).Text
                No = ListView1.Items(i).SubItems(1).Text
                Cm.Parameters.Clear()
                Cm.CommandText = "DELETE FROM m_gakusei WHERE gakuid = @gakuid"
                Cm.Parameters.AddWithValue("@gakuid", ListView1.Items(i).SubItems(2).Text)
                ' Delete then insert replaces a student already stored under the same number. A
                ' new number deletes nothing and is simply inserted.
                Cm.ExecuteNonQuery()

                ' 在学 or 在 maps to 0. Any other text, including a blank, maps to 1.
                If ListView1.Items(i).SubItems(6).Text = "在学" Or ListView1.Items(i).SubItems(6).Text = "在" Then
                    Sotsu_Flg = 0
                Else
                    Sotsu_Flg = 1
                End If
                Cm.Parameters.Clear()
                Cm.CommandText = "INSERT INTO m_gakusei " &
                                "(gakuid,gakkaid,courseid,classid,name,furigana,seinen,seibetsu,nyudate,sotsudate,gakunen,nendo,syu_no,sotsuid,koukouid) " &
                              "VALUES ( @gakuid,@gakkaid,@courseid,@classid,@name,@furigana,@seinen,@seibetsu,@nyudate,@sotsudate,@gakunen,@nendo,@syu_no,@sotsuid,@koukouid )"
                Cm.Parameters.AddWithValue("@gakuid", ListView1.Items(i).SubItems(2).Text)
                Cm.Parameters.AddWithValue("@gakkaid", GakkaCode)
                Cm.Parameters.AddWithValue("@courseid", CourseID)
                Cm.Parameters.AddWithValue("@classid", ClassCode)
                Cm.Parameters.AddWithValue("@name", ListView1.Items(i).SubItems(3).Text)
                Cm.Parameters.AddWithValue("@furigana", ListView1.Items(i).SubItems(4).Text)
                Cm.Parameters.AddWithValue("@seinen", ListView1.Items(i).SubItems(5).Text)
                Cm.Parameters.AddWithValue("@seibetsu", ListView1.Items(i).SubItems(7).Text)
                Cm.Parameters.AddWithValue("@nyudate", ListView1.Items(i).SubItems(8).Text)
                Cm.Parameters.AddWithValue("@sotsudate", ListView1.Items(i).SubItems(9).Text)
                Cm.Parameters.AddWithValue("@gakunen", GakunenCode)
                Cm.Parameters.AddWithValue("@nendo", Nyu_Year)
                Cm.Parameters.AddWithValue("@syu_no", No)
                Cm.Parameters.AddWithValue("@sotsuid", Sotsu_Flg)
                ' The blank fallback in Button1 guarantees this subitem exists for every row.
                Cm.Parameters.AddWithValue("@koukouid", ListView1.Items(i).SubItems(10).Text)
                Cm.ExecuteNonQuery()
                Tr.Commit()
            Catch ex As Exception
                Tr.Rollback()
                Failed = True
                MessageBox.Show("次のエラーが発生したため登録できません。" & CStr(i + 1) & "行目" & vbCrLf & ex.Message, "登録")
            End Try

        Next
        ' The command is disposed only after the loop, because every row shared it.
        Cm.Dispose()
        ' Shown only when every row was registered; a failed row has shown its own error.
        If Not Failed Then MessageBox.Show("登録しました。", "ファイル入力")
    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        Button1.Enabled = False
        Button2.Enabled = False
    End Sub
End Class

''' <summary>
''' Holds the one connection the form shares, plus the registry-derived connection values, and the
''' password encryption helpers.
''' </summary>
Module Module1
    ''' <summary>
    ''' The connection object is created when the module is first used, but it has no connection
    ''' string until Form1_Load assigns one.
    ''' </summary>
    Public Cn As SqlConnection = New SqlConnection()
    Public DB_Cnnect As String
    Public DB_Password As String


    ''' <summary>
    ''' AES暗号化を行う
    ''' </summary>
    ''' <param name="sourceString">暗号化する文字列</param>
    ''' <param name="password">複合化にも使う必要なパスワード/キー</param>
    ''' <returns>暗号化された文字列</returns>
    Public Function EC_password(sourceString As String, password As String) As String

        'RijndaelManagedオブジェクトを作成
        Dim rijndael As New System.Security.Cryptography.RijndaelManaged()
        ' These one-byte arrays are placeholders, replaced through the ByRef parameters of
        ' GenerateKeyFromPassword.
        Dim key(0), iv(0) As Byte

        '共通鍵を作成
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        ' The key and IV come from one PBKDF2 stream with a fixed salt and 1000 iterations. With
        ' RijndaelManaged defaults, that gives 32 key bytes followed by the next 16 bytes as IV.
        ' The same passphrase therefore always yields the same key and IV, which is what lets
        ' DC_password reverse this output.
        rijndael.Key = key
        rijndael.IV = iv

        '文字列をバイト型配列に変換
        Dim strBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(sourceString)

        '対称暗号化オブジェクトの作成
        Dim encryptor As System.Security.Cryptography.ICryptoTransform = rijndael.CreateEncryptor()

        '文字列をバイト型配列を暗号化する
        Dim encBytes As Byte() = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)

        '閉じる
        encryptor.Dispose()

        'バイト型配列を文字列に変換して返す
        Return System.Convert.ToBase64String(encBytes)

    End Function

    ''' <summary>
    ''' AES複合化を行う
    ''' </summary>
    ''' <param name="sourceString">複合化する文字列</param>
    ''' <param name="password">複合化の鍵</param>
    ''' <returns>複合化された文字列</returns>
    Public Function DC_password(sourceString As String, password As String) As String

        'RijndaelManagedオブジェクトを作成
        Dim rijndael As New System.Security.Cryptography.RijndaelManaged()
        ' The derivation repeats the encrypting side exactly, so the passphrase passed here must
        ' match the one used by EC_password.
        Dim key(0), iv(0) As Byte

        '共通鍵を作成
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv

        '文字列をバイト型配列に変換
        Dim strBytes As Byte() = System.Convert.FromBase64String(sourceString)

        '対称暗号化オブジェクトの作成
        Dim decryptor As System.Security.Cryptography.ICryptoTransform _
            = rijndael.CreateDecryptor()

        'バイト型配列を復号化する
        'ただし、復号化時にパディングエラーが発生する場合は、鍵が間違っている
        Dim decBytes As Byte() = decryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)

        '閉じる
        decryptor.Dispose()

        'バイト型配列を文字列に変換して返す
        Return System.Text.Encoding.UTF8.GetString(decBytes)

    End Function

    '関数: GenerateKeyFromPassword
    '  パスワードから共通鍵と初期化ベクタを生成する
    '引数: 
    '  password:生成元のパスワード
    '  keySize:取得できる共通鍵のサイズ（ビット単位）
    '  key:生成された共通鍵を返す
    '  blockSize:取得できる初期化ベクタのサイズ（ビット単位）
    '  iv:生成された初期化ベクタを返す
    '戻り値: なし
    Private Sub GenerateKeyFromPassword(password As String, keySize As Integer, ByRef key As Byte(), blockSize As Integer, ByRef iv As Byte())
        'パスワードから共通鍵を生成する
        'saltを決める（required to be at least eight bytes long）
        Dim salt As Byte() = System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        'Rfc2898DeriveBytesオブジェクトを作成する
        Dim deriveBytes As System.Security.Cryptography.Rfc2898DeriveBytes = New System.Security.Cryptography.Rfc2898DeriveBytes(password, salt)
        'ハッシュ関数を繰り返す回数を指定する（1000回がデフォルト）
        deriveBytes.IterationCount = 1000

        '共通鍵を取得する
        key = deriveBytes.GetBytes(keySize \ 8)
        '初期化ベクタを取得する
        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub

End Module
