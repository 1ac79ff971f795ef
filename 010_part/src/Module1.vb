' Holds the connection shared with Form1 and pairs of string encryption helpers built on Rijndael.
' EC_password turns UTF-8 text into Base64 ciphertext and DC_password reverses it. Both derive key
' and IV from a passphrase through GenerateKeyFromPassword, so they only round-trip when given the
' same passphrase.
Imports System.Security.Cryptography

Imports System.Data.SqlClient

Imports System.Text

Module Module1
    ''' <summary>
    ''' Opened in Form1_Load and closed when the form closes; every query in Form1 runs on it.
    ''' </summary>
    Public Cn As New SqlConnection

    Public DB_Cnnect As String
    Public DB_Password As String

    Public Function EC_password(ByVal sourceString As String, ByVal password As String) As String
        Dim rijndael As New RijndaelManaged()
        ' パスワードからキーを生成する
        Dim key As Byte() = New Byte(0) {}
        Dim iv As Byte() = New Byte(0) {}

        ' key and iv are replaced through ByRef. With Rijndael's default 256-bit key and 128-bit
        ' block, 32 and 16 bytes are derived.
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        '暗号化キーとIV設定を行う
        rijndael.Key = key
        rijndael.IV = iv

        ' ************ 文字列を暗号化 ****************
        Dim sourceBytes As Byte() = Encoding.UTF8.GetBytes(sourceString)
        Dim encryptor As ICryptoTransform = rijndael.CreateEncryptor()
        Dim resultBytes As Byte() = encryptor.TransformFinalBlock(sourceBytes, 0, sourceBytes.Length)
        encryptor.Dispose()

        Return Convert.ToBase64String(resultBytes)
    End Function

    Public Function DC_password(ByVal sourceString As String, ByVal password As String) As String
        Dim rijndael As New RijndaelManaged()
        ' パスワードからキーを生成する
        Dim key As Byte() = New Byte(0) {}
        Dim iv As Byte() = New Byte(0) {}
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)

        ' キーとIVを設定する
        rijndael.Key = key
        rijndael.IV = iv

        ' *********** 文字列を複号 ***********************
        Dim sourceBytes As Byte() = Convert.FromBase64String(sourceString)
        Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor()
        ' A wrong passphrase or damaged Base64 makes decryption fail, which surfaces in
        ' Form1_Load's error message.
        Dim resultBytes As Byte() = decryptor.TransformFinalBlock(sourceBytes, 0, sourceBytes.Length)
        decryptor.Dispose()

        Return Encoding.UTF8.GetString(resultBytes)
    End Function

    Private Sub GenerateKeyFromPassword(ByVal password As String,
                                        ByVal keySize As Integer, ByRef key As Byte(),
                                        ByVal blockSize As Integer, ByRef iv As Byte())
        'saltを作成する
        'saltは必ず8バイト以上
        Dim salt As Byte() = Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        'saltを使ってkeyとIVを生成する
        Dim deriveBytes As New Rfc2898DeriveBytes(password, salt)
        'stretchingの繰り返し回数を指定する
        deriveBytes.IterationCount = 1000
        'キーを生成する
        key = deriveBytes.GetBytes(keySize \ 8)
        'IVを生成する
        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub

End Module
