/*
 * Holds the connection and connection settings that Form1 shares, plus a matched pair of helpers
 * that encrypt a string to Base64 and decrypt it back. Both helpers derive key and IV from a
 * passphrase the same way, so a value decrypts only with the passphrase that encrypted it.
 */
using System.Data.SqlClient;
using System.Security.Cryptography;
using System.Text;

namespace 年次処理
{
    internal static class Module1
    {
        public static SqlConnection Cn = new SqlConnection();

        /// <summary>
        /// 文字列暗号化（Crypto利用）
        /// </summary>
        public static string EC_password(string sourceString, string password)
        {
            // Default sizes give a 32-byte key and a 16-byte IV, with CBC and PKCS7 padding; for
            // example, "abc" pads to one 16-byte block, which is 24 Base64 characters.
            var rijndael = new RijndaelManaged();
            byte[] key;
            byte[] iv;
            GenerateKeyFromPassword(password, rijndael.KeySize, out key, rijndael.BlockSize, out iv);
            rijndael.Key = key;
            rijndael.IV = iv;

            byte[] strBytes = Encoding.UTF8.GetBytes(sourceString);
            ICryptoTransform encryptor = rijndael.CreateEncryptor();
            byte[] encBytes = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length);
            encryptor.Dispose();
            return System.Convert.ToBase64String(encBytes);
        }

        /// <summary>
        /// 文字列復号化（Crypto利用）
        /// </summary>
        public static string DC_password(string sourceString, string password)
        {
            var rijndael = new RijndaelManaged();
            byte[] key;
            byte[] iv;
            GenerateKeyFromPassword(password, rijndael.KeySize, out key, rijndael.BlockSize, out iv);
            rijndael.Key = key;
            rijndael.IV = iv;

            // Text that is not Base64 throws FormatException here.
            byte[] strBytes = System.Convert.FromBase64String(sourceString);
            ICryptoTransform decryptor = rijndael.CreateDecryptor();
            byte[] decBytes = decryptor.TransformFinalBlock(strBytes, 0, strBytes.Length);
            decryptor.Dispose();
            return Encoding.UTF8.GetString(decBytes);
        }

        private static void GenerateKeyFromPassword(string password, int keySize, out byte[] key, int blockSize, out byte[] iv)
        {
            byte[] salt = Encoding.UTF8.GetBytes("saltは必ず8バイト以上");
            var deriveBytes = new Rfc2898DeriveBytes(password, salt);
            deriveBytes.IterationCount = 1000;
            // Key and IV are read from one continuous stream, key first, so reordering these calls
            // breaks decryption of existing values.
            key = deriveBytes.GetBytes(keySize / 8);
            iv = deriveBytes.GetBytes(blockSize / 8);
        }

        public static string DB_Cnnect;
        public static string DB_Password;
    }
}
