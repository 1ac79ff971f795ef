/*
 * Reads database settings into Module1's shared static fields when the form loads. It decrypts the
 * stored password with Module1.DC_password and splices it into the connection string. If that
 * fails, both buttons are disabled. The backup button offers a timestamped .bak file name and runs
 * BACKUP DATABASE. The restore button takes a chosen file, ends every session on the database
 * through Kill_User, then runs RESTORE DATABASE. Both handlers reuse the single shared Module1.Cn:
 * they set its connection string, open it and always close it again, so the next click can
 * reassign it.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace DBバックアップ_リストア
{
    public partial class Form1
    {
        /// <summary>
        /// Load is subscribed before the controls are built, but the event only fires later when
        /// the form is shown, so Form1_Load still runs after InitializeComponent.
        /// </summary>
        public Form1()
        {
            Load += Form1_Load;
            InitializeComponent();
        }

        private void Button1_Click(object sender, EventArgs e)
        {
            DialogResult result;
            string strBAFILE;

            DateTime Time = DateTime.Now;

            // The suggested name is the database name, an underscore, then the current time with
            // year, month, day, hour, minute and second each followed by its Japanese unit
            // character, ending in .bak.
            SaveFileDialog1.FileName = Module1.DB_Name + "_" + Strings.Format(Time, "yyyy年MM月dd日HH時mm分ss秒") + ".bak";

            // ダイアログボックスの表示
            result = SaveFileDialog1.ShowDialog();

            // The file name is read whatever button was pressed, but it is used only when the
            // result is OK.
            strBAFILE = SaveFileDialog1.FileName;

            // 「保存」ボタンが押された場合
            if (result == DialogResult.OK)
            {
                // The connection string can only be assigned while Module1.Cn is closed. The
                // finally block closes it on every path, including a failed Open. Calling Close on
                // an already closed SqlConnection does nothing, so the second Close after success
                // is harmless.
                try
                {
                    // 基幹DB接続文字列で接続
                    Module1.Cn.ConnectionString = Module1.DB_Cnnect;
                    // DB接続
                    Module1.Cn.Open();
                    // データベースのバックアップSQL文
                    string SQLTxt;
                    // WITH FORMAT starts a new media set, so any backup sets already in a chosen
                    // existing file are overwritten rather than appended.
                    SQLTxt = "BACKUP DATABASE @DbName " + "TO DISK = @FilePath " + "WITH FORMAT," + "NAME = @BackupName;";
                    // Commandオブジェクトの設定
                    var Cmd = new SqlCommand(SQLTxt, Module1.Cn);
                    // The database name, path and backup set name are sent as parameters instead
                    // of being joined into the SQL text.
                    Cmd.Parameters.AddWithValue("@DbName", Module1.DB_Name);
                    Cmd.Parameters.AddWithValue("@FilePath", strBAFILE);
                    Cmd.Parameters.AddWithValue("@BackupName", "Full Backup of " + Module1.DB_Name);
                    // DataAdapterオブジェクトの設定
                    var Da = new SqlDataAdapter(Cmd);
                    // DataTableオブジェクトの設定
                    var TBL = new DataTable();

                    // バックアップ実行
                    Da.Fill(TBL);

                    // Dataadapterオブジェクト使用終了
                    Da.Dispose();
                    // Commandオブジェクト使用終了
                    Cmd.Dispose();
                    // DB切断
                    Module1.Cn.Close();

                    // This message is reached only if Fill ran the statement without throwing; any
                    // server error goes to the catch below instead.
                    MessageBox.Show("バックアップされました");
                }
                catch (Exception ex)
                {
                    // エラーメッセージを表示
                    MessageBox.Show("次のエラーが発生したためバックアップできません。" + "\r\n" + ex.Message, "DBバックアップ");
                }
                finally
                {
                    // DB切断
                    Module1.Cn.Close();
                }
            }
        }

        private void Button2_Click(object sender, EventArgs e)
        {
            DialogResult result;
            string strBAFILE;

            // ダイアログボックスの表示
            result = OpenFileDialog1.ShowDialog();

            strBAFILE = OpenFileDialog1.FileName;

            // 「開く」ボタンが押された場合
            if (result == DialogResult.OK)
            {
                // Kill_User runs on the same open connection after the restore command is built
                // and before Fill executes it. If ending a session throws, the restore is skipped
                // and the error is shown by the catch below.
                try
                {
                    // 基幹DB接続文字列で接続
                    Module1.Cn.ConnectionString = Module1.DB_Cnnect;
                    // DB接続
                    Module1.Cn.Open();
                    // データベースのリストアSQL文
                    string SQLTxt;
                    // No extra options are given, so the server's default restore behaviour
                    // applies to the database named by Module1.DB_Name.
                    SQLTxt = "RESTORE DATABASE @DbName FROM DISK = @FilePath;";
                    // Commandオブジェクトの設定
                    var Cmd = new SqlCommand(SQLTxt, Module1.Cn);
                    Cmd.Parameters.AddWithValue("@DbName", Module1.DB_Name);
                    Cmd.Parameters.AddWithValue("@FilePath", strBAFILE);
                    // DataAdapterオブジェクトの設定
                    var Da = new SqlDataAdapter(Cmd);

                    // リストア前のProcessKill
                    Kill_User(Module1.Cn);

                    // DataTableオブジェクトの設定
                    var TBL = new DataTable();

                    // リストア実行
                    Da.Fill(TBL);

                    // Dataadapterオブジェクト使用終了
                    Da.Dispose();
                    // Commandオブジェクト使用終了
                    Cmd.Dispose();
                    // DB切断
                    Module1.Cn.Close();

                    MessageBox.Show("リストアされました");
                }
                catch (Exception ex)
                {
                    // エラーメッセージを表示
                    MessageBox.Show("次のエラーが発生したためリストアできません。" + "\r\n" + ex.Message, "DBリストア");
                }
                finally
                {
                    // DB切断
                    Module1.Cn.Close();
                }
            }
        }

        /// <summary>
        /// Lists the session ids in master..sysprocesses whose database id matches the database
        /// named DB_Name, then sends one KILL per id on the caller's already open connection.
        /// Exceptions are not caught here; they propagate to the caller.
        /// </summary>
        private void Kill_User(SqlConnection _con)
        {
            // 接続中の学生管理プロセス取得SQL文

            string strSQL = "SELECT spid FROM master..sysprocesses,master..sysdatabases " +
                            "WHERE master..sysprocesses.dbid = master..sysdatabases.dbid AND name = @DbName;";
            // Commandオブジェクトの設定
            var Cmd = new SqlCommand(strSQL, _con);
            // A null DB_Name is sent as DBNull, so the name comparison matches no rows and no KILL
            // is issued.
            Cmd.Parameters.AddWithValue("@DbName", (object)Module1.DB_Name ?? DBNull.Value);
            // DataAdapterオブジェクトの設定
            var Da = new SqlDataAdapter(Cmd);
            // DataTableオブジェクトの設定
            var TBL = new DataTable();

            // 学生管理プロセス取得
            Da.Fill(TBL);

            // Dataadapterオブジェクト使用終了
            Da.Dispose();
            // Commandオブジェクト使用終了
            Cmd.Dispose();

            // Each id is appended as text. For example, rows 53 and 57 produce "KILL 53" and then
            // "KILL 57", run in row order.
            for (int i = 0; i <= TBL.Rows.Count - 1; i++)
            {
                // プロセスKillSQL文に格納
                string processString = "KILL " + TBL.Rows[i][0];

                // Commandオブジェクトの設定
                var Cmd2 = new SqlCommand(processString, _con);
                // DataAdapterオブジェクトの設定
                var Da2 = new SqlDataAdapter(Cmd2);
                // DataTableオブジェクトの設定
                var TBL2 = new DataTable();

                // プロセスKill
                Da2.Fill(TBL2);

                // Dataadapterオブジェクト使用終了
                Da2.Dispose();
                // Commandオブジェクト使用終了
                Cmd2.Dispose();
            }

        }

        private void Form1_Load(object sender, EventArgs e)
        {
            // If the subkey is missing, OpenSubKey returns null and the first GetValue throws. A
            // missing value leaves a null that makes Replace or the Base64 decode throw. Every
            // case lands in the catch.
            try
            {
                // レジストリキーを読み込むオブジェクトを取得します
                var key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(@"Software\jalmetra\学生管理システム");

                Module1.DB_Cnnect = (string)key.GetValue("SQL_KANRI_CN");

                Module1.DB_Name = (string)key.GetValue("SQL_DB");

                // The registry holds Base64 ciphertext. It decrypts correctly only with the same
                // passphrase that EC_password was given when the value was written.
                Module1.DB_Password = Module1.DC_password((string)key.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7");

                // 文字列の置換
                Module1.DB_Cnnect = Module1.DB_Cnnect.Replace("[**********]", Module1.DB_Password);

                // 値を取り出すキーを閉じます
                key.Close();
            }
            catch (Exception ex)
            {
                // エラーメッセージを表示
                MessageBox.Show("次のエラーが発生したため入力できません。" + "\r\n" + ex.Message, "DB接続文字列管理用レジストリ入力");
                // Disabling both buttons keeps them from running with an unset or partial
                // connection string.
                Button1.Enabled = false;
                Button2.Enabled = false;
            }

        }
    }
}
