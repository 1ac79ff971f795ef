Imports System
Imports System.Data                '派遣型プロバイダ
Imports System.Data.SqlClient      'SQLサーバー
Imports System.IO                  'ファイル操作する
Imports System.Text                'エンコードに使用
Imports System.Security.Cryptography
''' <summary>
''' Module1 holds the connection shared by Form1 and the encryption used for the registry password.
''' </summary>
Public Module Module1
    '接続コマンドセット
    Public Cn As New SqlClient.SqlConnection()         'コネクション準備
    '接続文字列（レジストリーより）
    Public DB_Cnnect As String
    '接続パスワード(レジストリーより)
    Public DB_Password As String

    ''' <summary>
    ''' 暗号化する
    ''' </summary>
    ''' <param name="sourceString">暗号化する文字列</param>
    ''' <param name="password">暗号化に使用するパスワード</param>
    ''' <returns>暗号化された文字列</returns>
    Public Function EC_password( _
        ByVal sourceString As String, ByVal password As String) As String


        ' Default sizes are used: KeySize 256 and BlockSize 128, so the key is 32 bytes and the IV
        ' 16.
        Dim rijndael As New RijndaelManaged()
        Dim key As Byte() = New Byte(0) {}
        Dim iv As Byte() = New Byte(0) {}

        'パスワードから共有キーと初期化ベクトルを作る
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv

        '文字列をバイト型配列に変換する
        Dim strBytes As Byte() = Encoding.UTF8.GetBytes(sourceString)

        '暗号化する
        Dim encryptor As ICryptoTransform = rijndael.CreateEncryptor()
        ' Key and IV both come from the password with a fixed salt, so the same input always gives
        ' the same Base64 output, and DC_password reverses it only with the same password.
        Dim encBytes As Byte() = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)
        encryptor.Dispose()

        'バイト型配列からBase64形式の文字列に変換
        Return Convert.ToBase64String(encBytes)
    End Function

    ''' <summary>
    ''' 復号化する
    ''' </summary>
    ''' <param name="sourceString">復号化する文字列</param>
    ''' <param name="password">暗号化に使用するパスワード</param>
    ''' <returns>復号化された文字列</returns>
    Public Function DC_password( _
        ByVal sourceString As String, ByVal password As String) As String


        Dim rijndael As New RijndaelManaged()
        Dim key As Byte() = New Byte(0) {}
        Dim iv As Byte() = New Byte(0) {}

        'パスワードから共有キーと初期化ベクトルを作る
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv

        'Base64形式の文字列をバイト型配列に変換
        Dim strBytes As Byte() = Convert.FromBase64String(sourceString)

        '復号化する
        Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor()
        Dim decBytes As Byte() = decryptor.TransformFinalBlock(strBytes, 0, strBytes.Length)
        decryptor.Dispose()

        'バイト型配列から文字列に変換する
        Return Encoding.UTF8.GetString(decBytes)
    End Function

    ''' <summary>
    ''' パスワードから共有キーと初期化ベクトルを作成する
    ''' </summary>
    ''' <param name="password">基になるパスワード</param>
    ''' <param name="keySize">共有キーのサイズ(ビット)</param>
    ''' <param name="key">作成された共有キー</param>
    ''' <param name="blockSize">初期化ベクトルのサイズ(ビット)</param>
    ''' <param name="iv">作成された初期化ベクトル</param>
    Private Sub GenerateKeyFromPassword( _
        ByVal password As String, ByVal keySize As Integer, _
        ByRef key As Byte(), ByVal blockSize As Integer, ByRef iv As Byte())


        'パスワードから共有キーと初期化ベクトルを作る
        'ソルトを決める
        'ソルトは必ず8バイト以上必要
        Dim salt As Byte() = Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        'Rfc2898DeriveBytesオブジェクトを作成する
        'ここでは反復処理は1000回としている
        Dim deriveBytes As New Rfc2898DeriveBytes(password, salt)
        ' This must be set before the first GetBytes. Changing the salt or the count makes values
        ' already stored undecryptable.
        deriveBytes.IterationCount = 1000
        '暗号化サービスプロバイダが要求する長さのキーとIVを作成する
        'プロパティKeySize、BlockSizeはビット単位なので、8で割りバイト単位にする
        key = deriveBytes.GetBytes(keySize \ 8)
        ' GetBytes continues one derived stream, so the key must be taken before the IV. Swapping
        ' them changes both.
        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub

    ''' <summary>
    ''' One field of an exported CSV line: a field holding a comma, a double quote or a line break
    ''' is put in double quotes, its own quotes doubled, so the columns stay in place.
    ''' </summary>
    Public Function CsvField(text As String) As String
        If text.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return text
        Return """" & text.Replace("""", """""") & """"
    End Function


End Module
