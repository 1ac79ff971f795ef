/*
 * Shows the department master table m_gakka as a list and lets the user add, rename or delete
 * entries, refilling the list after each change. Form1_Load builds the connection string from
 * current-user registry values and opens the shared Module1.Cn, which every handler reuses until
 * Form1_Closed closes it. Each list line is the two-character ID, two spaces, then the name. The
 * selection and delete handlers cut lines at those fixed positions, so all three refill loops must
 * keep that format.
 */
using System;
using Microsoft.VisualBasic;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Data.SqlClient;

namespace 学科マスタメンテナンス
{
    public partial class Form1
    {
        public Form1()
        {
            Load += Form1_Load;
            Closed += Form1_Closed;
            InitializeComponent();
        }

        private void Form1_Load(object sender, EventArgs e)
        {
            try
            {
                // SQL サーバに接続
                // レジストリー情報取得
                RegistryKey regkey;
                // OpenSubKey returns null when the key is missing, so the following GetValue
                // throws and the catch below disables both buttons.
                regkey = Registry.CurrentUser.OpenSubKey("software\\jalmetra\\学生管理システム");
                Module1.DB_Cnnect = (string)regkey.GetValue("SQL_CN");
                // The registry holds the password as Base64 ciphertext, which decrypts only with
                // the same passphrase that EC_password was given when it was written.
                Module1.DB_Password = Module1.DC_password((string)regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7");
                // The stored connection string has a placeholder where the password belongs; a
                // string without that placeholder is left unchanged.
                Module1.DB_Cnnect = Module1.DB_Cnnect.Replace("[**********]", Module1.DB_Password);
                regkey.Close();
                Module1.Cn.ConnectionString = Module1.DB_Cnnect;
                Module1.Cn.Open();

                // データを取得する

                {
                    var cmd = Module1.Cn.CreateCommand();
                    cmd.CommandText = "SELECT * FROM m_gakka";
                    SqlDataReader dr = cmd.ExecuteReader();
                    cmd.Dispose();

                    // リストボックスにデータを入れる
                    var line = string.Empty;
                    ListBox1.Items.Clear();
                    while (dr.Read())
                    {
                        line = "";
                        // For ID 01 and name 情報 this builds "01  情報".
                        line = line + dr["gakkaid"].ToString() + "  ";
                        line = line + dr["g_name"].ToString();
                        ListBox1.Items.Add(line);
                    }

                    // データが見えないところに飛んでしまう
                    ListBox1.SelectedIndex = -1;
                    dr.Close();
                }
                // エラー発生から回復したときの対処
                Button2.Enabled = false;
            }
            catch (Exception ex)
            {
                // Any failure while reading the registry, decrypting, opening the connection or
                // running the first query lands here. Both buttons are then disabled so no handler
                // runs against a connection that may not be open.
                MessageBox.Show("次のエラーが発生したため入力できません。" + "\r\n" + ex.Message, "学生管理システム");
                Button1.Enabled = false;
                Button2.Enabled = false;
            }
        }

        /// <summary>
        /// After checking that the ID is exactly two characters and the name is not empty, a lookup
        /// by ID picks UPDATE for an existing row or INSERT for a new one, then reloads the whole
        /// table into the list.
        /// </summary>
        private void Button1_Click(object sender, EventArgs e)
        {
            // IDが２文字か
            if (Strings.Len(TextBox1.Text) != 2)
            {
                MessageBox.Show("学科IDは、２文字入力してください。", "学科マスタメンテナンス");
                return;
            }

            // 学科名未記入のチェック
            if (Strings.Len(TextBox2.Text) == 0)
            {
                MessageBox.Show("学科名に文字入力してください。", "学科マスタメンテナンス");
                return;
            }

            // 登録処理
            {
                var cmd = Module1.Cn.CreateCommand();
                cmd.CommandText = "SELECT * FROM m_gakka WHERE gakkaid = @gakkaid";
                cmd.Parameters.AddWithValue("@gakkaid", TextBox1.Text);
                SqlDataReader myreader = cmd.ExecuteReader();

                // 変更の有無を確認
                if (myreader.Read())
                {
                    // The reader is closed first because, by default, a connection cannot run
                    // another command while a reader on it is open.
                    myreader.Close();
                    // The @gakkaid parameter added for the lookup is still on this command, so
                    // only @g_name needs adding.
                    cmd.CommandText = "UPDATE  m_gakka SET g_name = @g_name WHERE gakkaid = @gakkaid";
                    cmd.Parameters.AddWithValue("@g_name", TextBox2.Text);
                    cmd.ExecuteNonQuery();
                }

                // 新規変更をチェック
                else
                {
                    // 新規登録
                    myreader.Close();
                    cmd.CommandText = "INSERT INTO m_gakka (gakkaid,g_name) VALUES (@gakkaid, @g_name)";
                    cmd.Parameters.AddWithValue("@g_name", TextBox2.Text);
                    // An insert failure is shown, and the list is still reloaded below.
                    try
                    {
                        cmd.ExecuteNonQuery();
                    }
                    catch (Exception ex)
                    {
                        MessageBox.Show("次のエラーが発生したため入力できません。" + "\r\n" + ex.Message, "データ入力");
                    }
                }

                // テーブルを取得
                cmd.Dispose();
                myreader.Close();
                cmd.CommandText = "SELECT * FROM m_gakka";
                myreader = cmd.ExecuteReader();
                cmd.Dispose();

                // リストボックスにデータを入れる
                var line = string.Empty;
                ListBox1.Items.Clear();
                while (myreader.Read())
                {
                    line = "";
                    line = line + myreader["gakkaid"].ToString() + "  ";
                    line = line + myreader["g_name"].ToString();
                    ListBox1.Items.Add(line);
                }

                // データが見えないところに飛んでしまう
                ListBox1.SelectedIndex = -1;
                myreader.Close();
            }
            Button2.Enabled = false;
        }

        /// <summary>
        /// Acts only when a line is selected; after deleting, it rebuilds the list the same way
        /// Form1_Load does, and it clears both inputs in every case.
        /// </summary>
        private void Button2_Click(object sender, EventArgs e)
        {
            // 削除処理
            if (ListBox1.SelectedIndex >= 0)
            {
                var cmd = Module1.Cn.CreateCommand();
                cmd.CommandText = "DELETE FROM m_gakka WHERE gakkaid = @gakkaid";
                // The row removed is the selected line's ID (its first two characters), even when
                // TextBox1 was edited since the line was selected.
                cmd.Parameters.AddWithValue("@gakkaid", ListBox1.SelectedItem.ToString().Substring(0, 2));
                cmd.ExecuteNonQuery();

                // テーブルを取得
                cmd.CommandText = "SELECT * FROM m_gakka";
                SqlDataReader myreader = cmd.ExecuteReader();
                cmd.Dispose();

                // リストボックスにデータを入れる
                var line = string.Empty;
                ListBox1.Items.Clear();
                while (myreader.Read())
                {
                    line = "";
                    line = line + myreader["gakkaid"].ToString() + "  ";
                    line = line + myreader["g_name"].ToString();
                    ListBox1.Items.Add(line);
                }

                // データが見えないところに飛んでしまう
                ListBox1.SelectedIndex = -1;
                myreader.Close();
            }

            // 動作の完了
            Button2.Enabled = false;
            TextBox1.Text = "";
            TextBox2.Text = "";
        }

        /// <summary>
        /// For the line "01  情報" (length 6), the ID is "01" and the name is Substring(4, 2), which
        /// gives "情報". At index -1, as after a list refill, the inputs keep their text.
        /// </summary>
        private void ListBox1_SelectedIndexChanged(object sender, EventArgs e)
        {
            Button2.Enabled = Enabled;
            if (ListBox1.SelectedIndex != -1)
            {
                // 選んだものを表示して修正
                string line = ListBox1.SelectedItem.ToString();
                TextBox1.Text = line.Substring(0, 2);      // 左から２桁
                TextBox2.Text = line.Substring(4, Strings.Len(line) - 4); // ５文字目から最後まで
            }
        }

        /// <summary>
        /// Cn is static and shared, so closing it here ends the connection for everything that uses
        /// Module1.
        /// </summary>
        private void Form1_Closed(object sender, EventArgs e)
        {
            // データベースを閉じる
            Module1.Cn.Close();
        }
    }
}
