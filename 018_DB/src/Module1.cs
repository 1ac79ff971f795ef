/*
 * Holds the state that Form1 shares across its handlers: one SqlConnection plus the connection
 * string, database name and password filled in when the form loads. EC_password and DC_password
 * are inverses. Both build AES key and IV through GenerateKeyFromPassword, so the same passphrase
 * always yields the same key and IV. Encryption returns Base64 text, and decryption expects it.
 */
using System;
using System.Data.SqlClient;
using System.Data;
using System.Security.Cryptography;
using System.Text;


namespace DBバックアップ_リストア
{
    internal sealed class Module1
    {

        // DB接続用コネクションオブジェクト
        public static SqlConnection Cn = new SqlConnection();

        /// <summary>
        /// Set in Form1_Load with the masked token already replaced by the decrypted password.
        /// </summary>
        public static string DB_Cnnect;

        /// <summary>
        /// Used both as the backup target and as the database that restore overwrites and whose
        /// sessions are ended.
        /// </summary>
        public static string DB_Name;

        public static string DB_Password;

        // 共通鍵暗号なので、暗号化と復号化に同じ引数を指定
        public static string EC_password(string sourceString, string password)
        {
            // AES暗号化サービスプロバイダーのオブジェクトを作成
            var aes = new RijndaelManaged();
            // 鍵となるバイト配列
            byte[] key = new byte[1];
            // 初期化ベクタ
            byte[] iv = new byte[1];

            // passwordから鍵とベクタを生成
            GenerateKeyFromPassword(password, aes.KeySize, ref key, aes.BlockSize, ref iv);

            // 鍵と初期化ベクタをセット
            aes.Key = key;
            aes.IV = iv;


            // 暗号化
            byte[] sourceBytes = Encoding.UTF8.GetBytes(sourceString);
            var encryptor = aes.CreateEncryptor();
            // PKCS7 padding rounds the output up to whole 16-byte blocks. A 5-byte UTF-8 input
            // becomes 16 bytes, which is 24 Base64 characters.
            byte[] encryptedBytes = encryptor.TransformFinalBlock(sourceBytes, 0, sourceBytes.Length);
            // 後処理
            encryptor.Dispose();

            // テキスト表現に変換するためBase64でエンコード
            return Convert.ToBase64String(encryptedBytes);
        }

        public static string DC_password(string sourceString, string password)
        {
            // AES暗号化サービスプロバイダーのオブジェクトを作成
            var aes = new RijndaelManaged();
            // 鍵となるバイト配列
            byte[] key = new byte[1];
            // 初期化ベクタ
            byte[] iv = new byte[1];

            // passwordから鍵とベクタを生成
            GenerateKeyFromPassword(password, aes.KeySize, ref key, aes.BlockSize, ref iv);

            // 鍵と初期化ベクタをセット
            aes.Key = key;
            aes.IV = iv;


            // Base64でデコードしてバイト配列へ
            byte[] sourceBytes = Convert.FromBase64String(sourceString);

            // 復号化
            var decryptor = aes.CreateDecryptor();
            // A wrong passphrase or altered ciphertext generally fails the padding check here and
            // throws.
            byte[] decryptedBytes = decryptor.TransformFinalBlock(sourceBytes, 0, sourceBytes.Length);
            // 後処理
            decryptor.Dispose();

            // バイト配列から文字列へ
            return Encoding.UTF8.GetString(decryptedBytes);
        }

        /// <summary>
        /// The key and IV come one after the other from the same derived byte stream. With
        /// RijndaelManaged defaults of 256-bit keys and 128-bit blocks, that is 32 bytes and then
        /// 16 bytes. Fixed salt and iteration count make the result depend only on the password.
        /// </summary>
        private static void GenerateKeyFromPassword(string password, int keySize, ref byte[] key, int blockSize, ref byte[] iv)
        {
            // saltは適当に決める。長さは8バイト以上にすること
            byte[] salt = Encoding.UTF8.GetBytes("saltは必ず8バイト以上");

            // パスワードから共通鍵を生成する
            var deriveBytes = new Rfc2898DeriveBytes(password, salt);

            // 1000回の処理を明示的に指定する
            deriveBytes.IterationCount = 1000;

            // 共通鍵と初期化ベクタを生成する
            key = deriveBytes.GetBytes(keySize / 8);
            iv = deriveBytes.GetBytes(blockSize / 8);
        }
    }
}
