/*
 * Holds the database connection state shared with the form and converts strings to and from Base64
 * ciphertext under a passphrase. EC_password and DC_password each derive the key and IV from the
 * passphrase through Rfc2898DeriveBytes, with a fixed salt and 1000 iterations. Because of this,
 * the same passphrase always gives the same key and IV, and text encrypted by one method decrypts
 * with the other. Form1 fills DB_Cnnect and DB_Password and opens Cn.
 */
using System;
using Microsoft.VisualBasic;
using System.Data.SqlClient;
using Microsoft.VisualBasic.CompilerServices;
using System.Text;
using System.Security.Cryptography;

namespace 学科マスタメンテナンス
{
    public static class Module1
    {

        /// <summary>
        /// First holds the connection string read from the registry, then the same text with the
        /// decrypted password substituted in.
        /// </summary>
        public static string DB_Cnnect;                           // 接続文字列
        public static string DB_Password;                   //  SQLのパスワード
        /// <summary>
        /// Created with no connection string; Form1_Load sets one and opens it, and all of the
        /// form's handlers share this instance.
        /// </summary>
        public static SqlConnection Cn = new SqlConnection();    // 接続用オブジェクト

        /// <summary>
        /// 文字列をRijndaelアルゴリズムで暗号化する
        /// </summary>
        /// <param name="sourceString">暗号化文字列</param>
        /// <param name="password">暗号化、複合化キー</param>
        public static string EC_password(string sourceString, string password)
        {
            var rijndael = new RijndaelManaged();

            //共有キーとIVを生成する
            byte[] key = new byte[] { };
            byte[] iv = new byte[] { };
            // With the RijndaelManaged defaults of a 256-bit key and a 128-bit block, this takes
            // 32 key bytes and then 16 IV bytes from one derived stream. Those arrays replace the
            // empty ones through ref.
            GenerateKeyFromPassword(password, rijndael.KeySize, ref key, rijndael.BlockSize, ref iv);
            rijndael.Key = key;
            rijndael.IV = iv;

            //文字列をバイト型配列に変換する
            byte[] strBytes = Encoding.UTF8.GetBytes(sourceString);

            //対称暗号化オブジェクトの作成
            var encryptor = rijndael.CreateEncryptor();

            //バイト型配列を暗号化する
            var encBytes = encryptor.TransformFinalBlock(strBytes, 0, strBytes.Length);

            //リソースを解放する
            encryptor.Dispose();

            //暗号化されたデータをBase64形式の string に変換して返す
            return Convert.ToBase64String(encBytes);
        }

        /// <summary>
        /// Rijndaelアルゴリズムで暗号化された文字列を複合化する
        /// </summary>
        /// <param name="sourceString">複合化する文字列</param>
        /// <param name="password">暗号化、複合化キー</param>
        public static string DC_password(string sourceString, string password)
        {
            var rijndael = new RijndaelManaged();

            //共有キーとIVを生成する
            byte[] key = new byte[] { };
            byte[] iv = new byte[] { };
            // Derivation has to match EC_password exactly, because a different passphrase gives a
            // different key and IV. Decryption then usually fails on padding with a
            // CryptographicException.
            GenerateKeyFromPassword(password, rijndael.KeySize, ref key, rijndael.BlockSize, ref iv);
            rijndael.Key = key;
            rijndael.IV = iv;

            //複合化する文字列をバイト型配列に変換する
            byte[] encBytes = Convert.FromBase64String(sourceString);

            //対称複合化オブジェクトの作成
            var decryptor = rijndael.CreateDecryptor();

            //バイト型配列を複合化する
            byte[] strBytes = decryptor.TransformFinalBlock(encBytes, 0, encBytes.Length);

            //リソースを開放する
            decryptor.Dispose();

            //複合化されたバイト配列を string に変換して返す
            return Encoding.UTF8.GetString(strBytes);
        }

        /// <summary>
        /// パスワードから共有キーと初期化ベクタを生成する
        /// </summary>
        /// <param name="password">元になるパスワード</param>
        /// <param name="keySize">取得するキーのサイズ（ビット）</param>
        /// <param name="key">キー</param>
        /// <param name="blockSize">取得する初期化ベクタのサイズ（ビット）</param>
        /// <param name="iv">初期化ベクタ</param>
        private static void GenerateKeyFromPassword(string password, int keySize, ref byte[] key, int blockSize, ref byte[] iv)
        {
            //saltを決める
            byte[] salt = Encoding.UTF8.GetBytes("saltは必ず8バイト以上");

            //Rfc2898DeriveBytesオブジェクトを作成する
            var deriveBytes = new Rfc2898DeriveBytes(password, salt);
            //反復回数を明示的に指定する
            deriveBytes.IterationCount = 1000;

            //共有キーを作成する
            //bit長をbyte長に変換する
            key = deriveBytes.GetBytes(keySize / 8);

            //初期化ベクタを作成する
            //bit長をbyte長に変換する
            iv = deriveBytes.GetBytes(blockSize / 8);
        }

    }
}
