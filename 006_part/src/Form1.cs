/*
 * Loads a comma-separated address file into a list view and stores its rows in m_add under one
 * chosen address type. Loading the form builds the connection string from registry values and
 * opens the shared Module1.Cn connection, which is closed when the form closes. The user picks a
 * type, loads a file and then registers, and each row's delete and insert run on that connection.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;

namespace 学生住所ファイル入力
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

			// レジストリの「HKEY_CURRENT_USER\software\jalmetra\学生管理システム」から
			// 情報を読み取って接続文字列を作成
			try
			{
				RegistryKey regkey;
				regkey = Registry.CurrentUser.OpenSubKey("software\\jalmetra\\学生管理システム");
				Module1.DB_Cnnect = (string)regkey.GetValue("SQL_CN");
				// パスワードは暗号化されているので復号化して接続文字列に挿入する
				Module1.DB_Password = Module1.DC_password((string)regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7");
				// The decrypted password replaces the bracketed token in the stored connection
				// string before the connection is opened.
				Module1.DB_Cnnect = Module1.DB_Cnnect.Replace("[**********]", Module1.DB_Password);
				regkey.Close();

				Module1.Cn.ConnectionString = Module1.DB_Cnnect;
				Module1.Cn.Open();



				ComboBox1.Items.Add(new ComboItem("学生住所", "0"));
				ComboBox1.Items.Add(new ComboItem("保護者住所", "1"));
				ComboBox1.Items.Add(new ComboItem("両親住所", "2"));
				ComboBox1.Items.Add(new ComboItem("会計住所", "3"));
				// Index -1 leaves no type selected, so file input stays disabled until the user
				// picks one.
				ComboBox1.SelectedIndex = -1;
			}
			catch (Exception ex)
			{
				// A failure here, such as a missing registry key or an unreachable server, shows
				// this message and leaves file input disabled, while the columns below are still
				// set up.
				MessageBox.Show("次のエラーが発生したため入力できません。" + "\r\n" + ex.Message, "学生管理システム");
				Button1.Enabled = false;
			}

			// Clear also removes the columns, and the ten columns added below match the ten
			// comma-separated fields in file order.
			ListView1.Clear();
			ListView1.Columns.Add("学生番号", 100, HorizontalAlignment.Left);
			ListView1.Columns.Add("学生氏名", 100, HorizontalAlignment.Left);
			ListView1.Columns.Add("宛先", 100, HorizontalAlignment.Left);
			ListView1.Columns.Add("郵便番号", 100, HorizontalAlignment.Left);
			ListView1.Columns.Add("住所１", 100, HorizontalAlignment.Left);
			ListView1.Columns.Add("住所２", 100, HorizontalAlignment.Left);
			ListView1.Columns.Add("住所３", 100, HorizontalAlignment.Left);
			ListView1.Columns.Add("電話番号１", 100, HorizontalAlignment.Left);
			ListView1.Columns.Add("電話番号２", 100, HorizontalAlignment.Left);
			ListView1.Columns.Add("メールアドレス", 100, HorizontalAlignment.Left);

		}
		private void Form1_Closed(object sender, EventArgs e)
		{
			Module1.Cn.Close();
			Module1.Cn.Dispose();

		}

		private void ComboBox1_SelectedIndexChanged(object sender, EventArgs e)
		{

			// Switching type discards loaded rows and disables registration until a file is loaded
			// again.
			ListView1.Items.Clear();
			Button1.Enabled = true;
			Button2.Enabled = false;
		}

		private void Button1_Click(object sender, EventArgs e)
		{
			int i = 0;
			DialogResult result;
			string fileName;

			Button2.Enabled = false;

			result = OpenFileDialog1.ShowDialog();
			fileName = OpenFileDialog1.FileName;
			if (result == DialogResult.OK)
			{


				StreamReader sr = null;
				ListView1.Items.Clear();

				try
				{

					sr = new StreamReader(fileName, System.Text.Encoding.Default);
					// 一行ずつ読み込んで配列に格納し、取得する
					if (CheckBox1.Checked)
					{
						// With the box checked, the first line is read and discarded as a header.
						string[] temp = sr.ReadLine().Split(',');
					}

					while (!(sr.EndOfStream))
					{
						// Fields are split on every comma, so a line with fewer than ten fields
						// throws and ends the load there, while extra fields are ignored.
						string[] line = sr.ReadLine().Split(',');
						// Items were cleared above, so Items[i] is the item just added; a failure
						// on the third data row leaves i at 2 and reports row 3.
						ListView1.Items.Add(line[0], i);
						ListView1.Items[i].SubItems.Add(line[1]);
						ListView1.Items[i].SubItems.Add(line[2]);
						ListView1.Items[i].SubItems.Add(line[3]);
						ListView1.Items[i].SubItems.Add(line[4]);
						ListView1.Items[i].SubItems.Add(line[5]);
						ListView1.Items[i].SubItems.Add(line[6]);
						ListView1.Items[i].SubItems.Add(line[7]);
						ListView1.Items[i].SubItems.Add(line[8]);
						ListView1.Items[i].SubItems.Add(line[9]);
						i += 1;
					}

					Button2.Enabled = true;
					return;
				}
				catch(Exception ex)
				{
					MessageBox.Show("次のエラーが発生したため入力できません。" + (i + 1) + "行目" + "\r\n" + ex.Message, "ファイル入力");
					// Rows read before the failure stay in the list but cannot be registered.
					Button2.Enabled = false;
				}
				finally
				{
					if (sr != null)
					{
						sr.Close();
						sr.Dispose();
					}
				}
			}



		}

		private void Button2_Click(object sender, EventArgs e)
		{
			int i;
			string addid = string.Empty;
			// The selected type's code, "0" to "3", becomes add_id, and a type is always selected
			// once this button is enabled.
			addid = ((ComboItem)ComboBox1.SelectedItem).ItemCode;

			SqlCommand command = Module1.Cn.CreateCommand();
			SqlDataReader DR;
			bool failed = false;

			for (i = 0; i <= ListView1.Items.Count - 1; i++)
			{
				// The delete and the insert of a row stand or fall together, so a row that fails
				// keeps the stored address.
				SqlTransaction transaction = Module1.Cn.BeginTransaction();
				command.Transaction = transaction;
				try
				{
					command.Parameters.Clear();
					command.Parameters.AddWithValue("@gakuid", ListView1.Items[i].SubItems[0].Text);
					command.Parameters.AddWithValue("@add_id", addid);

                    // 既存データを削除
					command.CommandText = "DELETE FROM m_add " + 
						" WHERE gakuid = @gakuid AND add_id = @add_id";
					// Deleting first makes registration replace the student's address of this type
					// instead of adding a duplicate.
					command.ExecuteNonQuery();

                    // 学生存在チェック
                    command.CommandText = "SELECT * FROM m_gakusei " + 
						" WHERE gakuid = @gakuid";
					DR = command.ExecuteReader();

					command.Dispose();

					if (DR.Read())
					{
						// The reader has to be closed before the connection can run the insert.
						DR.Close();
						// 追加
						command.Parameters.AddWithValue("@atesaki", ListView1.Items[i].SubItems[2].Text);
						command.Parameters.AddWithValue("@zip", ListView1.Items[i].SubItems[3].Text);
						command.Parameters.AddWithValue("@add1", ListView1.Items[i].SubItems[4].Text);
						command.Parameters.AddWithValue("@add2", ListView1.Items[i].SubItems[5].Text);
						command.Parameters.AddWithValue("@add3", ListView1.Items[i].SubItems[6].Text);
						command.Parameters.AddWithValue("@tel1", ListView1.Items[i].SubItems[7].Text);
						command.Parameters.AddWithValue("@tel2", ListView1.Items[i].SubItems[8].Text);
						command.Parameters.AddWithValue("@mailadd", ListView1.Items[i].SubItems[9].Text);
						command.CommandText = "INSERT INTO m_add (gakuid,atesaki,zip,add1,add2,add3,tel1,tel2,mailadd,add_id ) "
							+ "VALUES ( @gakuid, @atesaki, @zip, @add1, @add2, @add3, @tel1, @tel2, @mailadd, @add_id)";

						command.ExecuteNonQuery();
                    }
					// For a student number not found in m_gakusei nothing is inserted, yet the
					// delete still commits.
					DR.Close();
					transaction.Commit();
				}

				catch (Exception ex)
				{
					// A failing row is rolled back, reported and skipped, and the loop goes on with
					// the next row, so earlier rows stay saved.
					transaction.Rollback();
					failed = true;
					MessageBox.Show("次のエラーが発生したため登録できません。" + (i + 1) + "行目" + "\r\n" + ex.Message, "登録");
				}
			}



			command.Dispose();

			if (!failed)
				MessageBox.Show("登録しました。", "ファイル入力");

		}
	}
}
