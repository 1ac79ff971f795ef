' Holds the shared SQL connection, its connection string and the database password, plus a
' symmetric encrypt and decrypt pair used for the stored password. EC_password and DC_password
' each derive the Rijndael key and IV from a passphrase through GenerateKeyFromPassword, so text
' encrypted with one passphrase decrypts only with the same passphrase. Ciphertext travels as
' Base64 and plaintext as UTF-8.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text

Module Module1
    Public Cn As New SqlConnection
    Public DB_Cnnect As String
    Public DB_Password As String

    Public Function EC_password(sourceString As String, password As String) As String

        ' With the default RijndaelManaged sizes of a 256-bit key and a 128-bit block, 32 key
        ' bytes and 16 IV bytes are derived.
        Dim rijndael As RijndaelManaged = New RijndaelManaged()
        ' One-byte placeholders that GenerateKeyFromPassword replaces through its ByRef
        ' parameters.
        Dim key() As Byte = New Byte(0) {}
        Dim iv() As Byte = New Byte(0) {}
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv '必ず設定する

        Dim bytesPlaintext As Byte() = Encoding.UTF8.GetBytes(sourceString)
        Dim encryptor As ICryptoTransform = rijndael.CreateEncryptor()
        Dim aryCipher As Byte() = encryptor.TransformFinalBlock(bytesPlaintext,
                                                   0, bytesPlaintext.Length)
        encryptor.Dispose()

        Return Convert.ToBase64String(aryCipher)

    End Function

    Public Function DC_password(sourceString As String, password As String) As String
        Dim rijndael As RijndaelManaged = New RijndaelManaged()
        Dim key() As Byte = New Byte(0) {}
        Dim iv() As Byte = New Byte(0) {}
        GenerateKeyFromPassword(password, rijndael.KeySize, key, rijndael.BlockSize, iv)
        rijndael.Key = key
        rijndael.IV = iv '必ず設定する
        Dim bytesCipher As Byte() = Convert.FromBase64String(sourceString)
        Dim decryptor As ICryptoTransform = rijndael.CreateDecryptor()
        Dim resBytes As Byte() = decryptor.TransformFinalBlock(bytesCipher,
                                                 0, bytesCipher.Length)
        decryptor.Dispose()

        Return Encoding.UTF8.GetString(resBytes)

    End Function
    ''' <summary>
    ''' Derives the key and IV with PBKDF2 from the passphrase, a fixed salt and 1000 iterations,
    ''' converting sizes given in bits to bytes.
    ''' </summary>
    Private Sub GenerateKeyFromPassword(password As String,
                                         keySize As Integer, ByRef key() As Byte,
                                         blockSize As Integer, ByRef iv() As Byte)

        Dim salt As Byte() = Encoding.UTF8.GetBytes("saltは必ず8バイト以上")

        Dim deriveBytes As New Rfc2898DeriveBytes(password, salt)

        deriveBytes.IterationCount = 1000
        ' Key bytes are read first and IV bytes next from the same derived stream, and decryption
        ' works only because both functions use this same order.
        key = deriveBytes.GetBytes(keySize \ 8)
        iv = deriveBytes.GetBytes(blockSize \ 8)
    End Sub


End Module
