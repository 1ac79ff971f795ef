/*
 * Tests the year-end program. Students makes three students of department Y1 through the student
 * program, then sets T01003's jyoutai to 1 in the database. Click sets Ui.Answer and then runs the
 * program, so its confirmation is answered Yes or No. The tests compare the messages shown and the
 * gakunen values that Grades reads back.
 */
using System.Windows.Forms;

namespace CsTests
{
    /// <summary>001 年次処理: grade +1, grade −1, clear the certificate history; each only after Yes.</summary>
    public class YearEndTests
    {
        /// <summary>
        /// Each row is "ID|grade", ordered by ID.
        /// </summary>
        static string[] Grades() => Db.Rows("SELECT gakuid, gakunen FROM m_gakusei WHERE gakuid LIKE 'T01%' ORDER BY 1");

        /// <summary>A current student, a graduate and one on leave (休学), through 027.</summary>
        static void Students()
        {
            Setup.Department("Y1", "年次学科");
            Db.Run(typeof(学生管理.Form1), f =>
            {
                Setup.EnterStudent(f, "T01001", "1", "2025", "在学生", "ザイガク", "2007年04月01日", "年次学科", "2", "1組", "男");
                Setup.EnterStudent(f, "T01002", "2", "2022", "卒業生", "ソツギョウ", "2004年04月01日", "年次学科", "4", "1組", "男", graduated: true);
                Setup.EnterStudent(f, "T01003", "3", "2025", "休学生", "キュウガク", "2007年05月01日", "年次学科", "2", "1組", "女");
            });
            // EnterStudent always chooses 在籍・復学, so the leave state has to be set afterwards, in
            // the database.
            Db.Query("UPDATE m_gakusei SET jyoutai = 1 WHERE gakuid = 'T01003'");
        }

        static void Click(string button, DialogResult answer)
        {
            // Db.Run keeps Ui.Answer across any registration it does first, so this answer is the
            // one the year-end program sees.
            Ui.Answer = answer;
            Db.Run(typeof(年次処理.Form1), f => Ui.Click(f, button));
        }

        [Fact]
        public void AddsAYearToCurrentStudentsOnYes()
        {
            Students();
            Click("Button1", DialogResult.Yes);
            Assert.Equal(new[] { "年次処理（学年加算）をします。よろしいですか？", "変更しました。" }, Ui.Messages);
            // Only T01001 moves, from 2 to 3; the graduate stays at 4 and the student on leave at
            // 2.
            Assert.Equal(new[] { "T01001|3", "T01002|4", "T01003|2" }, Grades());
        }

        [Fact]
        public void TakesAYearFromCurrentStudentsOnYes()
        {
            Students();
            Click("Button2", DialogResult.Yes);
            Assert.Equal(new[] { "年次処理（学年減算）をします。よろしいですか？", "変更しました。" }, Ui.Messages);
            // T01001 drops from 2 to 1, and the others keep their grades.
            Assert.Equal(new[] { "T01001|1", "T01002|4", "T01003|2" }, Grades());
        }

        [Fact]
        public void LeavesTheGradesAloneOnNo()
        {
            Students();
            Click("Button1", DialogResult.No);
            Assert.Equal(new[] { "年次処理（学年加算）をします。よろしいですか？" }, Ui.Messages);
            // On No every grade stays as entered: 2, 4 and 2, and no result message follows.
            Assert.Equal(new[] { "T01001|2", "T01002|4", "T01003|2" }, Grades());
        }

        [Fact]
        public void ClearsTheCertificateHistoryOnYes()
        {
            // Two history rows are inserted directly; this test does not call Students.
            Db.Query("INSERT INTO m_syoumei_ri (syoumeiid, syoumeino, syoumeigp, syoumeidate, gakuid) VALUES (0, 1, '0', '2026年04月01日', 'T01001'), (1, 2, '1', '2026年04月02日', 'T01002')");
            Click("Button3", DialogResult.Yes);
            Assert.Equal(new[] { "証明書発行履歴をクリアします。よろしいですか？", "クリアしました。" }, Ui.Messages);
            // The whole table is checked, so every row must be gone, not only these two.
            Assert.Empty(Db.Rows("SELECT * FROM m_syoumei_ri"));
        }
    }
}
