' Holds the SqlConnection shared with the forms and provides reversible string encryption. Both
' EC_password and DC_password build Rijndael with a key and IV derived from the password by
' GenerateKeyFromPassword. The derivation always gives the same bytes for the same password, so
' DC_password undoes EC_password. Plain text goes UTF-8, encrypt, Base64 one way and back the
' other way.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text

Module Module1
    ''' <summary>
    ''' Form2 runs its queries through this single connection object, so whatever opens it must do
    ''' so before a search.
    ''' </summary>
    Public Cn As New SqlConnection
    Public DB_Cnnect As String
    Public DB_Password As String
    ''' <summary>
    ''' 暗号化
    ''' </summary>
    ''' <param name="sourceString">元の文字列</param>
    ''' <param name="password">暗号鍵PAS</param>
    ''' <returns>暗号化した文字列</returns>
    Public Function EC_password(sourceString As String, password As String) As String
        'RijndaelマネージアルゴリズムObjの新しいインスタンスを生成する
        Dim rijndael As New RijndaelManaged

        ' One-byte placeholders only; GenerateKeyFromPassword replaces both arrays through ByRef.
        Dim key() As Byte = New Byte(0) {}
        Dim iv() As Byte = New Byte(0) {}

        'パスワードから共有キーと初期化ベクタを生成する
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        ' 共有キーをセット
        rijndael.Key = key
        ' 初期化ベクタをセット
        rijndael.IV = iv

        '文字列をバイト型配列に変換する
        Dim strBytes() As Byte = Encoding.UTF8.GetBytes(sourceString)

        '対称暗号Objを作成
        Dim encryptor As ICryptoTransform = rijndael.CreateEncryptor

        '生成する
        Dim destBytes() As Byte = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)

        'リソースを解放する
        encryptor.Dispose()

        'バイト型配列からBase64形式の文字列に変換する
        Return Convert.ToBase64String(destBytes)
    End Function

    ''' <summary>
    ''' 復号化
    ''' </summary>
    ''' <param name="sourceString">元の文字列</param>
    ''' <param name="password">暗号鍵PAS</param>
    ''' <returns>復号化した文字列</returns>
    Public Function DC_password(sourceString As String, password As String) As String
        'RijndaelマネージアルゴリズムObjの新しいインスタンスを生成する
        Dim rijndael As New RijndaelManaged

        ' A wrong password usually fails padding in TransformFinalBlock and throws, and non-Base64
        ' input throws in FromBase64String.
        Dim key() As Byte = New Byte(0) {}
        Dim iv() As Byte = New Byte(0) {}

        'パスワードから共有キーと初期化ベクタを生成する
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        ' 共有キーをセット
        rijndael.Key = key
        ' IV(初期化ベクタ)をセット
        rijndael.IV = iv

        'Base64形式の文字列をバイト型配列に変換する
        Dim strBytes() As Byte = Convert.FromBase64String(sourceString)

        '対称暗号Objを作成
        Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor

        '生成する
        Dim destBytes() As Byte = decryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)


        'リソースを解放する
        decryptor.Dispose()

        '文字列に直す
        Return Encoding.UTF8.GetString(destBytes)
    End Function



    '文字列から鍵を生成する
    Private Sub GenerateKeyFromPassword(password As String, keySize As Integer, ByRef key() As Byte, _
               blockSize As Integer, ByRef iv() As Byte)
        'パスワードから共有キーと初期化ベクタを生成する
        'saltを決める
        '（必ず8バイト以上にすること。8バイト未満の時はRfc2898DeriveBytesを作成する時に例外が発生する）
        Dim salt As Byte() = System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")

        'Rfc2898DeriveBytesオブジェクトを作成する
        Dim deriveBytes As New Rfc2898DeriveBytes(password, salt)
        'ハッシュ繰り返し回数を指定する
        deriveBytes.IterationCount = 1000
        '共有キーと初期化ベクタを生成する
        key = deriveBytes.GetBytes(keySize \ 8)
        ' The key and IV come one after another from the same derived stream, so with
        ' RijndaelManaged defaults of 256 and 128 bits this takes 32 bytes and then the next 16.
        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub
End Module
