' Holds the connection settings and the single SqlConnection shared by the forms, plus string
' encryption helpers. EC_password and DC_password mirror each other. Both derive the same key and
' IV from a password through GenerateKeyFromPassword, then encrypt UTF-8 text to Base64 or decode
' Base64 back to text. Form1_Load uses DC_password to recover the database password before opening
' Cn.
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports System.Data.SqlClient
Module Module1

    Public DB_Cnnect As String              'データベース接続文字列
    Public DB_Password As String              'データベースパスワード

    ''' <summary>
    ''' It is opened once in Form1_Load and closed in Form1_Closed; every command in Form1 runs on
    ''' it.
    ''' </summary>
    Public Cn As New SqlConnection()            'データベース接続オブジェクト（グローバル）


    ''' <summary>
    ''' AES暗号化を行う
    ''' </summary>
    ''' <param name="sourceString">暗号化する文字列</param>
    ''' <param name="password">暗号化に使うパスワード</param>
    ''' <returns>暗号化された文字列</returns>
    Public Function EC_password(ByVal sourceString As String, _
                                 ByVal password As String) As String
        'Rijndael暗号化オブジェクトの作成
        Dim rijndael As New  _
            System.Security.Cryptography.RijndaelManaged()

        'パスワードから共有キーと初期化ベクトルを作成
        Dim key As Byte() = New Byte(0) {}
        ' These one-byte arrays are only placeholders; GenerateKeyFromPassword replaces both
        ' through ByRef.
        Dim iv As Byte() = New Byte(0) {}
        ' RijndaelManaged defaults to a 256-bit key and a 128-bit block, so 32 key bytes and 16 IV
        ' bytes are derived.
        GenerateKeyFromPassword(password, rijndael.KeySize, key,
                                rijndael.BlockSize, iv)

        '共有キーと初期化ベクトルを設定
        rijndael.Key = key
        rijndael.IV = iv

        '文字列をバイト型配列に変換する
        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(sourceString)

        'データを暗号化する
        Dim encryptor As System.Security.Cryptography.ICryptoTransform =
            rijndael.CreateEncryptor()
        ' With the default CBC mode and PKCS7 padding, a 5-byte input pads to 16 bytes, which
        ' Base64 encodes as 24 characters.
        Dim encrypted As Byte() = encryptor.TransformFinalBlock(data, 0, data.Length)
        encryptor.Dispose()

        'Base64で文字列に変更して結果を返す
        Return System.Convert.ToBase64String(encrypted)
    End Function

    ''' <summary>
    ''' AES復号化を行う
    ''' </summary>
    ''' <param name="sourceString">復号化する文字列</param>
    ''' <param name="password">復号化に使うパスワード</param>
    ''' <returns>復号化された文字列</returns>
    Public Function DC_password(ByVal sourceString As String, _
                                 ByVal password As String) As String
        'Rijndael暗号化オブジェクトの作成
        Dim rijndael As New  _
            System.Security.Cryptography.RijndaelManaged()

        'パスワードから共有キーと初期化ベクトルを作成
        Dim key As Byte() = New Byte(0) {}
        Dim iv As Byte() = New Byte(0) {}
        GenerateKeyFromPassword(password, rijndael.KeySize, key, _
            rijndael.BlockSize, iv)

        '共有キーと初期化ベクトルを設定
        rijndael.Key = key
        rijndael.IV = iv

        'Base64で文字列をバイト型配列に変換する
        Dim data As Byte() = System.Convert.FromBase64String(sourceString)

        'データを復号化する
        Dim decryptor As System.Security.Cryptography.ICryptoTransform =
            rijndael.CreateDecryptor()
        ' A wrong password yields the wrong key and IV, and this call then usually throws on
        ' invalid padding instead of returning text.
        Dim decrypted As Byte() = decryptor.TransformFinalBlock(data, 0, data.Length)
        decryptor.Dispose()

        '文字列に変更して結果を返す
        Return System.Text.Encoding.UTF8.GetString(decrypted)
    End Function

    ''' <summary>
    ''' パスワードから共有キーと初期化ベクトルを作成する
    ''' </summary>
    ''' <param name="password"></param>
    ''' <param name="keySize">共有キーのサイズ（ビット）</param>
    ''' <param name="key">作成された共有キー</param>
    ''' <param name="blockSize">ブロックサイズ（ビット）</param>
    ''' <param name="iv">作成された初期化ベクトル</param>
    Private Sub GenerateKeyFromPassword(ByVal password As String, _
                                     ByVal keySize As Integer, _
                                     ByRef key As Byte(), _
                                     ByVal blockSize As Integer, _
                                     ByRef iv As Byte())
        'パスワードから共有キーと初期化ベクトルを作成する
        'saltを決める
        'saltは必ず8バイト以上必要
        Dim salt As Byte() =
            System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        'Rfc2898DeriveBytesオブジェクトを作成する
        Dim deriveBytes As New  _
            System.Security.Cryptography.Rfc2898DeriveBytes(password, salt)
        '反復処理回数を指定する デフォルトで1000回
        deriveBytes.IterationCount = 1000
        '共有キーと初期化ベクトルを生成する
        key = deriveBytes.GetBytes(keySize \ 8)
        ' The key and IV come from one derived byte stream in this order, with a fixed salt and
        ' 1000 iterations. Encryption and decryption must match all of these for the output to
        ' decrypt.
        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub

End Module
