using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;

namespace CsTests
{
    /// <summary>018 DBバックアップ・リストア against the SQL Server stand-in, after 026 registered both strings.</summary>
    public class BackupTests
    {
        static string Backup()
        {
            // A GUID name keeps the backup files of different runs apart.
            var path = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".bak");
            Ui.Files.Enqueue(path);
            Ui.Program(typeof(DBバックアップ_リストア.Form1), f => Ui.Click(f, "Button1"));
            return path;
        }

        static void Restore(string path)
        {
            Ui.Files.Enqueue(path);
            Ui.Program(typeof(DBバックアップ_リストア.Form1), f => Ui.Click(f, "Button2"));
        }

        /// <summary>
        /// There is no ORDER BY, so comparing two of these arrays relies on both reads returning
        /// the rows in the same order.
        /// </summary>
        static string[] Departments() => Db.Query("SELECT gakkaid FROM m_gakka").Rows.Cast<DataRow>().Select(r => (string)r[0]).ToArray();

        [Fact]
        public void BackupWritesTheDatabaseToTheFile()
        {
            Db.Register();
            var path = Backup();
            Assert.Equal(new[] { "バックアップされました" }, Ui.Messages);
            Assert.True(new FileInfo(path).Length > 0);
        }

        [Fact]
        public void RestoreEndsOtherSessionsAndBringsBackTheBackedUpData()
        {
            Db.Register();
            var before = Departments();
            var path = Backup();
            // R9 is added after the backup, so a restore that works must remove it again.
            Ui.Program(typeof(学科マスタメンテナンス.Form1), f =>
            {
                Ui.Get<TextBox>(f, "TextBox1").Text = "R9";
                Ui.Get<TextBox>(f, "TextBox2").Text = "リストア確認学科";
                Ui.Click(f, "Button1");
            });
            Assert.Contains("R9", Departments());

            // Another program stays open on the database while 018 restores.
            var other = Process.Start(new ProcessStartInfo("mono", "\"" + typeof(学科マスタメンテナンス.Form1).Assembly.Location + "\"") { UseShellExecute = false });
            // The finally kills the other process even when Restore throws.
            try
            {
                // Polls master's sysprocesses up to 100 times, 200 ms apart (about 20 seconds),
                // until a session on DB1 shows up. If none appears, it restores anyway.
                for (var i = 0; i < 100 && Db.Query("SELECT spid FROM sysprocesses, sysdatabases WHERE sysprocesses.dbid = sysdatabases.dbid AND name = 'DB1'", "master").Rows.Count == 0; i++)
                    Thread.Sleep(200);
                Restore(path);
            }
            finally { other.Kill(); }
            Assert.Equal(new[] { "リストアされました" }, Ui.Messages);
            // R9 is gone and the IDs match the list from before the backup.
            Assert.Equal(before, Departments());
        }

        [Fact]
        public void RestoreFromAFileThatIsNotABackupShowsItsError()
        {
            Db.Register();
            var path = Path.GetTempFileName();
            File.WriteAllText(path, "not a backup");
            Restore(path);
            // The message joins the program's prefix and the server's error text with a CRLF.
            Assert.StartsWith("次のエラーが発生したためリストアできません。\r\nThe media family on device", Assert.Single(Ui.Messages));
        }
    }
}
