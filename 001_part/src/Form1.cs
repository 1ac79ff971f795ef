/*
 * Runs year-end database updates from three buttons: raise by one the gakunen of rows in m_gakusei
 * whose sotsuid and jyoutai are both 0, lower it by one, or delete the certificate-issue history.
 * On load it reads a connection string and an encrypted password from the current user's registry.
 * It decrypts the password with Module1.DC_password, puts it into the string and opens the shared
 * Module1.Cn connection. Each button handler reuses that open connection, acts only after the user
 * answers Yes, and shows either success or the error text. If loading fails, all buttons are
 * disabled so no handler runs on an unopened connection.
 */
using System;
using System.Data.SqlClient;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;

namespace 年次処理
{
    [DesignerGenerated()]
    public class Form1 : System.Windows.Forms.Form
    {

        public Form1()
        {
            // Load is subscribed before the controls exist, but the handler only runs when the
            // form is shown, by which time InitializeComponent has created the buttons it may
            // disable.
            Load += Form1_Load;
            InitializeComponent();
        }

        // フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components is not null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // メモ: 以下のプロシージャは Windows フォーム デザイナーで必要とされます。
        // Windows フォーム デザイナーを使用して変更できます。  
        // コード エディターを使って変更しないでください。
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            Button1 = new System.Windows.Forms.Button();
            Button2 = new System.Windows.Forms.Button();
            Button3 = new System.Windows.Forms.Button();
            SuspendLayout();
            // 
            // Button1
            // 
            Button1.Location = new System.Drawing.Point(12, 12);
            Button1.Name = "Button1";
            Button1.Size = new System.Drawing.Size(223, 23);
            Button1.TabIndex = 0;
            Button1.Text = "卒業生以外の学年を１加算";
            Button1.UseVisualStyleBackColor = true;
            // 
            // Button2
            // 
            Button2.Location = new System.Drawing.Point(12, 62);
            Button2.Name = "Button2";
            Button2.Size = new System.Drawing.Size(223, 23);
            Button2.TabIndex = 1;
            Button2.Text = "卒業生以外の学年を１減算";
            Button2.UseVisualStyleBackColor = true;
            // 
            // Button3
            // 
            Button3.Location = new System.Drawing.Point(12, 113);
            Button3.Name = "Button3";
            Button3.Size = new System.Drawing.Size(223, 23);
            Button3.TabIndex = 2;
            Button3.Text = "証明書発行履歴のクリア";
            Button3.UseVisualStyleBackColor = true;
            // 
            // Form1
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6f, 12f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(246, 160);
            Controls.Add(Button3);
            Controls.Add(Button2);
            Controls.Add(Button1);
            Name = "Form1";
            Text = "年次処理";
            ResumeLayout(false);
        }
        private System.ComponentModel.IContainer components;
        private void Form1_Load(object sender, System.EventArgs e)
        {
            try
            {
                // If the key is absent, OpenSubKey returns null, so the next GetValue throws and
                // the catch below disables the buttons.
                var regkey = Registry.CurrentUser.OpenSubKey(@"software\jalmetra\学生管理システム");
                // レジストリから接続文字列を作成
                Module1.DB_Cnnect = (string)regkey.GetValue("SQL_CN");
                // The stored value is Base64 ciphertext made by EC_password; a wrong value or
                // passphrase throws here and lands in the catch.
                Module1.DB_Password = Module1.DC_password((string)regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7");
                // Every occurrence of the marker text in the stored connection string is replaced
                // with the decrypted password before connecting.
                Module1.DB_Cnnect = Module1.DB_Cnnect.Replace("[**********]", Module1.DB_Password);
                regkey.Close();
                Module1.Cn.ConnectionString = Module1.DB_Cnnect;
                // The connection stays open for the life of the form; the handlers create their
                // commands on it without reopening.
                Module1.Cn.Open(); // 接続
            }
            catch (Exception ex)
            {
                MessageBox.Show("次のエラーが発生したため入力できません。\r\n" + ex.Message, "学生管理システム");
                // The handlers assume an open connection, so disabling all three buttons keeps
                // them from running.
                Button1.Enabled = false;
                Button2.Enabled = false;
                Button3.Enabled = false;
                return;
            }
        }

        private void Button1_Click(object sender, System.EventArgs e)
        {
            var result = MessageBox.Show("年次処理（学年加算）をします。よろしいですか？", "年次処理", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
            // No and Cancel are treated alike: anything but Yes leaves the data unchanged.
            if (result != DialogResult.Yes)
            {
                return;
            }

            var cmd_update = Module1.Cn.CreateCommand();
            // One statement updates every matching row, so running it twice adds two, for example
            // turning a 1 into 3.
            cmd_update.CommandText = "UPDATE  m_gakusei SET  gakunen = gakunen + 1 WHERE sotsuid = 0　AND jyoutai = 0 ";
            try
            {
                cmd_update.ExecuteNonQuery();
                MessageBox.Show("変更しました。", "年次処理（学年加算）");
            }
            catch (Exception ex)
            {
                // エラーの処理
                MessageBox.Show("次のエラーが発生したため変更できません。\r\n" + ex.Message, "年次処理（学年加算）");
            }
            // Reached after success and after failure alike, because the catch handles the
            // exception and returns normally.
            cmd_update.Dispose();
        }

        private void Button2_Click(object sender, System.EventArgs e)
        {
            var result = MessageBox.Show("年次処理（学年減算）をします。よろしいですか？", "年次処理", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
            if (result != DialogResult.Yes)
            {
                return;
            }

            var cmd_update = Module1.Cn.CreateCommand();
            // This is the exact inverse of Button1's statement over the same filter, so one run of
            // each restores the grades if no row's sotsuid or jyoutai changed in between.
            cmd_update.CommandText = "UPDATE  m_gakusei SET  gakunen = gakunen - 1 WHERE sotsuid = 0　AND jyoutai = 0 ";
            try
            {
                cmd_update.ExecuteNonQuery();
                MessageBox.Show("変更しました。", "年次処理（学年減算）");
            }
            catch (Exception ex)
            {
                // エラーの処理
                MessageBox.Show("次のエラーが発生したため変更できません。\r\n" + ex.Message, "年次処理（学年減算）");
            }
            cmd_update.Dispose();
        }

        private void Button3_Click(object sender, System.EventArgs e)
        {
            var result = MessageBox.Show("証明書発行履歴をクリアします。よろしいですか？", "年次処理", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
            if (result != DialogResult.Yes)
            {
                return;
            }

            var cmd_delete = Module1.Cn.CreateCommand();
            // With no WHERE clause, every row of m_syoumei_ri is deleted.
            cmd_delete.CommandText = "DELETE FROM m_syoumei_ri ";
            try
            {
                cmd_delete.ExecuteNonQuery();
                MessageBox.Show("クリアしました。", "年次処理（発行履歴クリア）");
            }
            catch (Exception ex)
            {
                // エラーの処理
                MessageBox.Show("次のエラーが発生したためクリアできません。\r\n" + ex.Message, "年次処理（発行履歴クリア）");
            }
            cmd_delete.Dispose();
        }
        internal virtual System.Windows.Forms.Button Button1
        {
            get
            {
                return _Button1;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                // Moving the subscription from the old button to the new one keeps Button1_Click
                // wired to whichever button the property holds; the assignment in
                // InitializeComponent is what connects the click.
                System.EventHandler handler = Button1_Click;
                if (_Button1 is not null)
                {
                    _Button1.Click -= handler;
                }
                _Button1 = value;
                if (_Button1 is not null)
                {
                    _Button1.Click += handler;
                }
            }
        }

        private System.Windows.Forms.Button _Button1;

        internal virtual System.Windows.Forms.Button Button2
        {
            get
            {
                return _Button2;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                // Same swap as in Button1, wiring Button2_Click.
                System.EventHandler handler = Button2_Click;
                if (_Button2 is not null)
                {
                    _Button2.Click -= handler;
                }
                _Button2 = value;
                if (_Button2 is not null)
                {
                    _Button2.Click += handler;
                }
            }
        }

        private System.Windows.Forms.Button _Button2;

        internal virtual System.Windows.Forms.Button Button3
        {
            get
            {
                return _Button3;
            }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                // Same swap as in Button1, wiring Button3_Click.
                System.EventHandler handler = Button3_Click;
                if (_Button3 is not null)
                {
                    _Button3.Click -= handler;
                }
                _Button3 = value;
                if (_Button3 is not null)
                {
                    _Button3.Click += handler;
                }
            }
        }

        private System.Windows.Forms.Button _Button3;
    }
}
