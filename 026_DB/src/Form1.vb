' Form for configuring the SQL Server connection. Each button builds a connection string from the
' host, port, user, password and database boxes, opens the shared module connection Cn to test it,
' and on success may write settings under a per-user registry key. Form1_Load reads that key back.
' The stored password round-trips only because saving passes it through EC_password and loading
' passes it through DC_password with the same passphrase. Each handler closes and disposes Cn in
' its Finally block, and the Closed handler does the same.
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Data.SqlClient

Public Class Form1

    '　DB接続テスト
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        '　DB接続文字列を作成
        Dim CnString As String
        ' Host and port are joined with a comma, so host "dbserver" and port "1433" give "Data
        ' Source = dbserver,1433;".
        CnString = "Data Source = " & TextBox1.Text & "," & TextBox3.Text & ";"
        CnString = CnString & "User ID=" & TextBox4.Text & ";"
        CnString = CnString & "Password =" & TextBox5.Text & ";"
        CnString = CnString & "initial catalog = " & TextBox2.Text
        Cn.ConnectionString = CnString

        ' Only exceptions raised while opening are shown in the error box; the connection is
        ' closed in Finally whether the open succeeded or not.
        Try
            '　オープン
            Cn.Open()

            MessageBox.Show("Microsoft SQL Server に接続されました")
        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したためDBに接続できません。" & vbCrLf & ex.Message, "DB接続")
        Finally
            If Cn IsNot Nothing Then
                Cn.Close()
                Cn.Dispose()
            End If
        End Try

    End Sub
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

        '　グローバルデータベースの状態によりクローズ
        Cn.Close()
        Cn.Dispose()

    End Sub

    '　接続文字列登録
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        '　DB接続文字列を作成
        Dim CnString As String
        CnString = "Data Source = " & TextBox1.Text & "," & TextBox3.Text & ";"
        CnString = CnString & "User ID=" & TextBox4.Text & ";"
        CnString = CnString & "Password =" & TextBox5.Text & ";"
        CnString = CnString & "initial catalog = " & TextBox2.Text & ";"
        Cn.ConnectionString = CnString

        Try
            '　オープン
            Cn.Open()

            MessageBox.Show("Microsoft SQL Server に接続されました" & vbCrLf & "DB接続文字列を登録")

            '　レジストリに登録
            CnString = "Data Source = " & TextBox1.Text & "," & TextBox3.Text & ";"
            CnString = CnString & "User ID=" & TextBox4.Text & ";"
            CnString = CnString & "Password =[**********];"
            CnString = CnString & "initial catalog = " & TextBox2.Text & ";"
            Dim HKCU As RegistryKey = Registry.CurrentUser
            ' CreateSubKey opens the key for writing and creates it if it does not exist yet.
            Dim regkey As RegistryKey = HKCU.CreateSubKey("software\jalmetra\学生管理システム")
            regkey.SetValue("SQL_IP", TextBox1.Text)
            regkey.SetValue("SQL_PORT", TextBox3.Text)
            regkey.SetValue("SQL_USER", TextBox4.Text)
            ' Saved as Base64 ciphertext. Form1_Load can only restore it if it decrypts with this
            ' same passphrase.
            regkey.SetValue("SQL_PASSWORD", EC_password(TextBox5.Text, "a1b2c3d4e5f6g7"))
            regkey.SetValue("SQL_DB", TextBox2.Text)
            regkey.SetValue("SQL_CN", CnString)
            regkey.Close()

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したためDBに接続できません。" & vbCrLf & ex.Message, "DB接続")
        Finally
            If Cn IsNot Nothing Then
                Cn.Close()
                Cn.Dispose()
            End If
        End Try

    End Sub

    '　接続文字列管理用登録
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        '　DB接続文字列を作成
        Dim CnString As String
        CnString = "Data Source = " & TextBox1.Text & "," & TextBox3.Text & ";"
        CnString = CnString & "User ID=" & TextBox4.Text & ";"
        CnString = CnString & "Password =" & TextBox5.Text & ";"
        ' The management entry always targets the master database and ignores TextBox2.
        CnString = CnString & "initial catalog = master;"
        Cn.ConnectionString = CnString

        Try
            '　オープン
            Cn.Open()

            MessageBox.Show("Microsoft SQL Server に接続されました" & vbCrLf & "DB接続文字列管理用を登録")

            '　レジストリに登録
            CnString = "Data Source = " & TextBox1.Text & "," & TextBox3.Text & ";"
            CnString = CnString & "User ID=" & TextBox4.Text & ";"
            CnString = CnString & "Password =[**********];"
            CnString = CnString & "initial catalog = master;"
            Dim HKCU As RegistryKey = Registry.CurrentUser
            Dim regkey As RegistryKey = HKCU.CreateSubKey("software\jalmetra\学生管理システム")
            ' Only SQL_KANRI_CN is written here; the individual field values saved by Button3 are
            ' left as they were.
            regkey.SetValue("SQL_KANRI_CN", CnString)
            regkey.Close()

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したためDBに接続できません。" & vbCrLf & ex.Message, "DB接続")
        Finally
            If Cn IsNot Nothing Then
                Cn.Close()
                Cn.Dispose()
            End If
        End Try

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'レジストリより作業フォルダを取得
        Dim HKCU As RegistryKey = Registry.CurrentUser
        Dim regkey As RegistryKey
        ' OpenSubKey returns Nothing when the key is absent, for example before anything was
        ' saved, and the boxes then stay empty.
        regkey = HKCU.OpenSubKey("software\jalmetra\学生管理システム")
        If regkey IsNot Nothing Then
            TextBox1.Text = regkey.GetValue("SQL_IP")
            TextBox3.Text = regkey.GetValue("SQL_PORT")
            TextBox4.Text = regkey.GetValue("SQL_USER")
            ' CStr turns a missing value into "", so DC_password is called only when an encrypted
            ' password was actually stored.
            If CStr(regkey.GetValue("SQL_PASSWORD")) <> "" Then
                TextBox5.Text = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            End If
            TextBox2.Text = regkey.GetValue("SQL_DB")
            regkey.Close()
        End If

    End Sub

End Class
