' Holds the connection shared by the form and a pair of functions that encrypt and decrypt a
' string with a passphrase. EC_password and DC_password both get their key and IV from
' GenerateKeyFromPassword, using the passphrase and a fixed salt. The same passphrase therefore
' always yields the same key and IV, so output from one function is reversed by the other. Plain
' text is UTF-8 and ciphertext is carried as Base64.
Imports System.Security.Cryptography
Imports System.Text

Module Module1
    ''' <summary>
    ''' One connection object serves every handler; its ConnectionString is replaced before each
    ''' Open.
    ''' </summary>
    Public Cn As New SqlClient.SqlConnection

    Public Function EC_password(ByVal sourceString As String, ByVal password As String) As String
        '変数宣言
        Dim rijndaelAlg As New RijndaelManaged        '共通鍵暗号のインスタンス作成
        Dim key(0) As Byte, iv(0) As Byte             '暗号化(復号)するためのキーとIV
        Dim encryptBuffer() As Byte                   '暗号化後文字列のバイトデータ
        Dim transform As ICryptoTransform
        Dim sourceBuffer() As Byte                    '暗号化前文字列のバイトデータ
        Dim resultString As String                    '暗号化後文字列

        'パスワードからキーとベクトルを生成
        GenerateKeyFromPassword(password, rijndaelAlg.KeySize, key, rijndaelAlg.BlockSize, iv)
        rijndaelAlg.Key = key
        rijndaelAlg.IV = iv

        '暗号化するデータをUTF-8コードに従ってバイトデータにする
        sourceBuffer = Encoding.UTF8.GetBytes(sourceString)

        '暗号化実行
        transform = rijndaelAlg.CreateEncryptor()
        ' Default PKCS7 padding rounds up to whole 16-byte blocks, so a 5-byte password becomes 16
        ' bytes, or 24 Base64 characters.
        encryptBuffer = transform.TransformFinalBlock(sourceBuffer, 0, sourceBuffer.Length)
        transform.Dispose()

        '暗号化後の文字列を作成
        resultString = Convert.ToBase64String(encryptBuffer)

        Return resultString
    End Function

    Public Function DC_password(ByVal sourceString As String, ByVal password As String) As String
        '変数宣言
        Dim rijndaelAlg As New RijndaelManaged        '共通鍵暗号のインスタンス作成
        Dim key(0) As Byte, iv(0) As Byte             '暗号化(復号)するためのキーとIV
        Dim decryptBuffer() As Byte                   '復号後文字列のバイトデータ
        Dim transform As ICryptoTransform
        Dim sourceBuffer() As Byte                    '復号前文字列のバイトデータ
        Dim resultString As String                    '復号後文字列

        'パスワードからキーとベクトルを生成
        GenerateKeyFromPassword(password, rijndaelAlg.KeySize, key, rijndaelAlg.BlockSize, iv)
        rijndaelAlg.Key = key
        rijndaelAlg.IV = iv

        '復号する文字列をBase64からバイトコードに復元
        sourceBuffer = Convert.FromBase64String(sourceString)

        '復号実行
        transform = rijndaelAlg.CreateDecryptor()
        decryptBuffer = transform.TransformFinalBlock(sourceBuffer, 0, sourceBuffer.Length)
        transform.Dispose()

        '復号後の文字列を作成
        resultString = Encoding.UTF8.GetString(decryptBuffer)

        Return resultString
    End Function

    ''' <summary>
    ''' key and iv are ByRef so the derived arrays replace the caller's one-element placeholders.
    ''' </summary>
    Private Sub GenerateKeyFromPassword(ByVal password As String, ByVal keySize As Integer, ByRef key() As Byte, _
                                        ByVal blockSize As Integer, ByRef iv() As Byte)
        'saltを決める
        Dim salt() As Byte = Encoding.UTF8.GetBytes("saltは必ず8バイト以上")

        'キーを生成する
        Dim rfc2 As New Rfc2898DeriveBytes(password, salt)
        '反復処理回数を指定する 
        rfc2.IterationCount = 1000

        '共通鍵アルゴリズムのキーのバイト数を返す(キーサイズbit÷8bit=byte)
        key = rfc2.GetBytes(keySize \ 8)

        'ベクトルは共通鍵アルゴリズムのブロックのバイト数を返す("ブロックサイズbit÷8bit=byte)
        iv = rfc2.GetBytes(blockSize \ 8)
    End Sub
End Module
