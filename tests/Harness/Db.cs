using System;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Windows.Forms;
using Microsoft.Win32;

namespace Harness
{
    /// <summary>
    /// The SQL Server stand-in from stubs/ for one test run (its own port and data folder, DB1
    /// made from db/schema.sql), and the registry settings that 026 writes for the programs.
    /// </summary>
    public static class Db
    {
        public const string Login = "sa", Password = "test-pw", Name = "DB1", Key = @"software\jalmetra\学生管理システム";
        public static readonly int Port;
        public static readonly string Root, Data;
        static readonly Process server;

        static Db()
        {
            Root = Path.GetDirectoryName(typeof(Db).Assembly.Location);
            while (!File.Exists(Path.Combine(Root, "学生管理システム.slnx"))) Root = Path.GetDirectoryName(Root.TrimEnd('/'));
            Data = Path.Combine(Path.GetTempPath(), "sqlserver-" + Guid.NewGuid().ToString("N"));
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            Port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            server = Process.Start(new ProcessStartInfo("dotnet",
                $"\"{Root}/stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll\" --data \"{Data}\" --port {Port} " +
                $"--login {Login} --password {Password} --create {Name}=\"{Root}/db/schema.sql\"")
            { UseShellExecute = false, RedirectStandardOutput = true });
            if (server.StandardOutput.ReadLine()?.Contains("listening") != true)
                throw new Exception("the SQL Server stand-in did not start");
            AppDomain.CurrentDomain.DomainUnload += (s, e) => Stop();
            AppDomain.CurrentDomain.ProcessExit += (s, e) => Stop();
        }

        static void Stop()
        {
            if (server.HasExited) return;
            server.Kill();
            server.WaitForExit();
            Directory.Delete(Data, true);
        }

        /// <summary>Types this server's address, login and database into 026's form.</summary>
        public static void Fill(Form form, string password = Password)
        {
            Ui.Get<TextBox>(form, "TextBox1").Text = "127.0.0.1";
            Ui.Get<TextBox>(form, "TextBox3").Text = Port.ToString();
            Ui.Get<TextBox>(form, "TextBox4").Text = Login;
            Ui.Get<TextBox>(form, "TextBox5").Text = password;
            Ui.Get<TextBox>(form, "TextBox2").Text = Name;
        }

        /// <summary>Registers both connection strings through 026, as a user does before the other programs.</summary>
        public static void Register()
        {
            Ui.Program(typeof(DB接続文字列作成.Form1), f =>
            {
                Fill(f);
                Ui.Click(f, "Button3");
                Ui.Click(f, "Button4");
            });
        }

        /// <summary>Runs a program once the connection is registered (through 026 when the registry does not yet point at this stand-in), as a user does.</summary>
        public static void Run(Type mainForm, Action<Form> drive)
        {
            if (Setting("SQL_CN")?.Contains($",{Port};") != true || Setting("SQL_KANRI_CN") == null)
            {
                var answer = Ui.Answer;
                Register();
                Ui.Answer = answer;
            }
            Ui.Program(mainForm, drive);
        }

        /// <summary>Removes the programs' settings from the registry.</summary>
        public static void Forget() => Registry.CurrentUser.DeleteSubKeyTree(Key, false);

        /// <summary>Runs SQL against the stand-in directly, to read what a program stored.</summary>
        public static DataTable Query(string sql, string database = Name)
        {
            using (var connection = new SqlConnection($"Data Source=127.0.0.1,{Port};User ID={Login};Password={Password};Initial Catalog={database};Pooling=false"))
            using (var adapter = new SqlDataAdapter(sql, connection))
            {
                var table = new DataTable();
                adapter.Fill(table);
                return table;
            }
        }

        /// <summary>The rows a query returns, each as its values joined by |.</summary>
        public static string[] Rows(string sql) =>
            Query(sql).Rows.Cast<DataRow>().Select(r => string.Join("|", r.ItemArray.Select(v => Convert.ToString(v)))).ToArray();

        public static string Setting(string name) => (string)Registry.CurrentUser.OpenSubKey(Key)?.GetValue(name);
    }
}
