/*
 * Drives the address import program end to end. Import makes department A6 and two students
 * through the student program, deletes their m_add rows and writes the CSV text to a temp file
 * whose path goes into Ui.Files for the program to take. It then chooses 保護者住所, ticks CheckBox1,
 * clicks Button1 to read the file and, if asked, Button2 to register. The preview field carries
 * the ListView1 items out of the form callback, and the asserts read m_add back through Db.Rows.
 */
using System.IO;

namespace CsTests
{
    /// <summary>006 学生住所ファイル入力: read a 10-column address CSV for an address type, 登録 into m_add.</summary>
    public class AddressImportTests
    {
        /// <summary>
        /// Static and set by every Import call, so a test must check it before calling Import
        /// again.
        /// </summary>
        static string[] preview;

        /// <summary>
        /// With register false it stops after reading the file, so nothing is written. stored is
        /// SQL run after the T06 addresses are deleted, to seed an address that is already there.
        /// </summary>
        static void Import(string lines, bool register, string stored = null)
        {
            Setup.Department("A6", "住所入力学科");
            Db.Run(typeof(学生管理.Form1), f =>
            {
                Setup.EnterStudent(f, "T06001", "1", "2026", "住所入一", "ジュウショ", "2008年04月01日", "住所入力学科", "1", "1組", "男");
                Setup.EnterStudent(f, "T06002", "2", "2026", "住所入二", "ジュウショ", "2008年05月01日", "住所入力学科", "1", "1組", "女");
            });
            // Clears any T06 addresses already in m_add, so the row checks see only what this
            // import stored.
            Db.Query("DELETE FROM m_add WHERE gakuid LIKE 'T06%'");
            if (stored != null) Db.Query(stored);
            var file = Path.GetTempFileName();
            File.WriteAllText(file, lines);
            Ui.Files.Enqueue(file);
            Db.Run(typeof(学生住所ファイル入力.Form1), f =>
            {
                Ui.Choose(f, "ComboBox1", "保護者住所");
                Ui.Get<System.Windows.Forms.CheckBox>(f, "CheckBox1").Checked = true;
                Ui.Click(f, "Button1");
                preview = Ui.Items(f, "ListView1");
                if (register) Ui.Click(f, "Button2");
            });
        }

        /// <summary>
        /// Ten header fields for the ten columns, each line ending in CRLF like the data lines.
        /// </summary>
        const string Header = "学生番号,学生氏名,宛先,郵便番号,住所１,住所２,住所３,電話番号１,電話番号２,メールアドレス\r\n";

        [Fact]
        public void ReadsTheCsvIntoThePreviewAndRegistersKnownStudentsOnly()
        {
            // T06999 is not a student: it still shows in the preview, but no m_add row is stored
            // for it.
            Import(Header +
                   "T06001,住所入一,保護者一,300-0003,茨城県,水戸市,1-2-3,029-000-0001,090-0000-0001,p1@example.jp\r\n" +
                   "T06999,不明,不明宛先,400-0004,山梨県,,,,,\r\n" +
                   "T06002,住所入二,保護者二,500-0005,岐阜県,岐阜市,,058-000-0002,,\r\n", true);
            Assert.Equal(new[]
            {
                "T06001|住所入一|保護者一|300-0003|茨城県|水戸市|1-2-3|029-000-0001|090-0000-0001|p1@example.jp",
                "T06999|不明|不明宛先|400-0004|山梨県|||||",
                "T06002|住所入二|保護者二|500-0005|岐阜県|岐阜市||058-000-0002||",
            }, preview);
            Assert.Equal(new[] { "登録しました。" }, Ui.Messages);
            // add_id reads 1 for the 保護者住所 choice. Empty CSV fields show as nothing between the
            // bars, because Db.Rows turns NULL into an empty string.
            Assert.Equal(new[]
            {
                "T06001|1|保護者一|300-0003|茨城県|水戸市|1-2-3|029-000-0001|090-0000-0001|p1@example.jp",
                "T06002|1|保護者二|500-0005|岐阜県|岐阜市||058-000-0002||",
            }, Db.Rows("SELECT gakuid, add_id, atesaki, zip, add1, add2, add3, tel1, tel2, mailadd FROM m_add WHERE gakuid LIKE 'T06%' ORDER BY 1"));
        }

        [Fact]
        public void KeepsTheStoredAddressOfARowThatFails()
        {
            // The insert of row 1 fails after its delete: the 宛先 is longer than its column.
            Import(Header + "T06001,住所入一,保護者一保護者一保護者一保護者一保護者一,300-0003,茨城県,,,,,\r\n" +
                   "T06002,住所入二,保護者二,500-0005,岐阜県,,,,,\r\n", true,
                   "INSERT INTO m_add (gakuid, add_id, atesaki) VALUES ('T06001', 1, '元の宛先')");
            // The seeded 元の宛先 survives the failed first row, and the second row is still stored
            // after it.
            Assert.Equal(new[] { "T06001|元の宛先", "T06002|保護者二" }, Db.Rows("SELECT gakuid, atesaki FROM m_add WHERE gakuid LIKE 'T06%' ORDER BY 1"));
            Assert.StartsWith("次のエラーが発生したため登録できません。1行目", Assert.Single(Ui.Messages));
        }

        [Fact]
        public void RefusesALineOfTooFewColumnsNamingIt()
        {
            // Four fields where ten are needed. The message says 入力, not 登録, because the line is
            // refused while the file is read.
            Import(Header + "T06001,住所入一,保護者一,300-0003\r\n", false);
            Assert.StartsWith("次のエラーが発生したため入力できません。1行目", Assert.Single(Ui.Messages));
        }
    }
}
