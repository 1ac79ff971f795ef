' Holds the shared connection Cn and symmetric string encryption. EC_password encrypts UTF-8 text
' with Rijndael and returns Base64, and DC_password reverses this. Both get their key and IV from
' GenerateKeyFromPassword, which runs PBKDF2 (Rfc2898DeriveBytes) with a fixed salt. The same
' password therefore always gives the same key and IV, and text encrypted with one password
' decrypts only with that password.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text

Module Module1

    Public Cn As New SqlConnection
    Public DB_Cnnect As String
    Public DB_Password As String
    Public Function EC_password(ByVal sourceString As String, ByVal password As String) As String

        Dim rijndael As New RijndaelManaged()
        Dim key() As Byte = {}, iv() As Byte = {}
        ' With the default 256-bit key and 128-bit block, this derives a 32-byte key and a 16-byte
        ' IV.
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv
        Dim strBytes() As Byte = Encoding.UTF8.GetBytes(sourceString)
        '変換する
        Dim encTrans As ICryptoTransform = rijndael.CreateEncryptor()
        ' The default CBC mode with PKCS7 padding rounds the output up to 16-byte blocks; for
        ' example, a 10-byte input becomes 16 bytes, which is 24 Base64 characters.
        Dim encBytes() As Byte = encTrans.TransformFinalBlock(strBytes, 0, strBytes.Length)
        encTrans.Dispose()
        Return Convert.ToBase64String(encBytes)

    End Function
    Public Function DC_password(ByVal sourceString As String, ByVal password As String) As String

        Dim rijndael As New RijndaelManaged()
        Dim key() As Byte = {}, iv() As Byte = {}
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv
        Dim strBytes() As Byte = Convert.FromBase64String(sourceString)
        '変換する
        Dim decTrans As ICryptoTransform = rijndael.CreateDecryptor()
        ' A different password gives a different key, and the padding check then generally throws
        ' a CryptographicException.
        Dim decBytes() As Byte = decTrans.TransformFinalBlock(strBytes, 0, strBytes.Length)
        decTrans.Dispose()
        Return Encoding.UTF8.GetString(decBytes)

    End Function
    Private Sub GenerateKeyFromPassword(ByVal password As String, _
            ByVal keySize As Integer, ByRef key() As Byte, _
            ByVal blockSize As Integer, ByRef iv() As Byte)

        '文字列をbyte配列にする
        Dim salt As Byte() = Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        'パスワードから共有キーと初期化ベクタを作成する
        'PasswordDeriveBytesでもよいが、.NET Framework 2.0ではRfc2898DeriveBytesが推奨
        Dim deriveBytes As New Rfc2898DeriveBytes(password, salt)
        '反復処理回数を指定する デフォルトで1000回
        deriveBytes.IterationCount = 1000
        '共有キーと初期化ベクタを生成する
        key = deriveBytes.GetBytes(keySize \ 8)
        '初期化ベクタを生成する
        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub

End Module
