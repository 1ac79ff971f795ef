' Holds the connection state shared with Form1 (Cn, the assembled connection string and the
' decrypted password) and a pair of passphrase-based Rijndael routines. EC_password and
' DC_password each derive the key and IV through GenerateKeyFromPassword with a fixed salt and
' 1000 iterations. The same passphrase therefore always yields the same key and IV, and text
' encrypted by one can be decrypted by the other. Ciphertext travels as Base64 of the encrypted
' UTF-8 bytes.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Security.Cryptography


Module Module1

    ''' <summary>
    ''' The single connection every Form1 handler uses; Form1_Load opens it.
    ''' </summary>
    Public Cn As New SqlConnection
    Public DB_Cnnect As String
    Public DB_Password As String

    'パスワードによる文字列暗号化
    Public Function EC_password(ByVal sourceString As String,
          ByVal password As String) As String
        'RijndaelManagedオブジェクトを作成
        Dim rijndael As New RijndaelManaged()

        'パスワードから共有キーと初期化ベクタを作成
        Dim key(0) As Byte
        ' One-byte placeholders; GenerateKeyFromPassword replaces both through ByRef.
        Dim iv(0) As Byte
        ' With RijndaelManaged's default sizes, 256 \ 8 = 32 key bytes and 128 \ 8 = 16 IV bytes
        ' are requested.
        GenerateKeyFromPassword(password, rijndael.KeySize, key,
            rijndael.BlockSize, iv)
        '共有キーと初期化ベクタを設定
        rijndael.Key = key
        rijndael.IV = iv

        '文字列をバイト型配列に変換
        Dim strBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(sourceString)

        'バイト型配列を暗号化
        Dim encryptor As ICryptoTransform = rijndael.CreateEncryptor()
        Dim encBytes As Byte() = encryptor.TransformFinalBlock(
            strBytes, 0, strBytes.Length)
        encryptor.Dispose()

        'Base64で文字列に変更して結果を返す
        Return System.Convert.ToBase64String(encBytes)
    End Function

    'パスワードによる文字列復号化
    Public Function DC_password(ByVal sourceString As String,
          ByVal password As String) As String
        'RijndaelManagedオブジェクトを作成
        Dim rijndael As New RijndaelManaged()

        'パスワードから共有キーと初期化ベクタを作成
        Dim key(0) As Byte
        Dim iv(0) As Byte
        GenerateKeyFromPassword(password, rijndael.KeySize, key,
            rijndael.BlockSize, iv)
        '共有キーと初期化ベクタを設定
        rijndael.Key = key
        rijndael.IV = iv

        '暗号化された文字列をバイト型配列に変換
        Dim encBytes As Byte() = System.Convert.FromBase64String(sourceString)

        'バイト型配列を複号化
        Dim decBytes As Byte()
        Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor()
        ' A wrong passphrase or altered ciphertext usually fails the padding check and throws
        ' CryptographicException.
        decBytes = decryptor.TransformFinalBlock(
            encBytes, 0, encBytes.Length)
        decryptor.Dispose()

        '復号化されたデータを文字列に変換して返す
        Return System.Text.Encoding.UTF8.GetString(decBytes)
    End Function

    'パスワードから共有キーと初期化ベクタを生成する
    Private Sub GenerateKeyFromPassword(ByVal password As String,
            ByVal keySize As Integer, ByRef key As Byte(),
            ByVal blockSize As Integer, ByRef iv As Byte())

        'ソルトを作成
        Dim salt As Byte() =
                System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")

        'Rfc2898DeriveBytesオブジェクトを作成する
        '反復処理回数は指定しなければ1000回
        Dim deriveBytes As New Rfc2898DeriveBytes(password, salt)
        deriveBytes.IterationCount = 1000

        '共有キーと初期化ベクタを生成する
        key = deriveBytes.GetBytes(keySize \ 8)
        ' The IV is the next 16 bytes of the same derived stream after the key, so the call order
        ' fixes both values.
        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub

End Module
