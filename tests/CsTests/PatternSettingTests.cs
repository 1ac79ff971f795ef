/*
 * Tests the 履修パターン設定 program. Students makes department P1 and two of its students through the
 * student program, then clears their patterns. Search chooses the department and clicks Button3 to
 * fill ListView1, where each row reads ID, name, pattern ID and pattern name. A single row's
 * pattern is set by selecting the row and choosing in ComboBox4; ComboBox5 with Button2 applies
 * one pattern to every row, and Button1 registers.
 */
namespace CsTests
{
    /// <summary>014 履修パターン設定: search students, set one row's or every row's pattern, 登録.</summary>
    public class PatternSettingTests
    {
        static void Students()
        {
            Setup.Department("P1", "履修学科");
            Db.Run(typeof(学生管理.Form1), f =>
            {
                Setup.EnterStudent(f, "T14001", "1", "2026", "履修一郎", "リシュウ", "2008年04月01日", "履修学科", "1", "1組", "男");
                Setup.EnterStudent(f, "T14002", "2", "2026", "履修二郎", "リシュウ", "2008年05月01日", "履修学科", "1", "1組", "男");
            });
            // Clears risyu_p_id so each test starts with no pattern, whatever the student program
            // stored.
            Db.Query("UPDATE m_gakusei SET risyu_p_id = NULL WHERE gakuid LIKE 'T14%'");
        }

        static void Search(System.Windows.Forms.Form f)
        {
            Ui.Choose(f, "ComboBox1", "履修学科");
            Ui.Click(f, "Button3");
        }

        [Fact]
        public void ListsTheStudentsOfTheDepartmentWithTheirPattern()
        {
            Students();
            // Set straight in the database, so the list has a stored pattern to show.
            Db.Query("UPDATE m_gakusei SET risyu_p_id = '02' WHERE gakuid = 'T14002'");
            string[] listed = null;
            Db.Run(typeof(履修パターン設定.Form1), f =>
            {
                Search(f);
                listed = Ui.Items(f, "ListView1");
            });
            // T14001's NULL pattern shows as two empty fields, and 02 is listed with the name
            // 履修パターン2.
            Assert.Equal(new[] { "T14001|履修一郎||", "T14002|履修二郎|02|履修パターン2" }, listed);
        }

        [Fact]
        public void RegistersThePatternSetInOneRowsCombo()
        {
            Students();
            string[] listed = null;
            Db.Run(typeof(履修パターン設定.Form1), f =>
            {
                Search(f);
                Ui.Choose(f, "ListView1", "T14002");
                Ui.Choose(f, "ComboBox4", "履修パターン2");
                // Read before Button1, so it shows the combo's choice already applied to the row.
                listed = Ui.Items(f, "ListView1");
                Ui.Click(f, "Button1");
            });
            // Index 1 is T14002, the second row of the search.
            Assert.Equal("T14002|履修二郎|02|履修パターン2", listed[1]);
            Assert.Equal(new[] { "登録しました。" }, Ui.Messages);
            // T14001| is an empty (NULL) pattern: only the row that was set gets a value.
            Assert.Equal(new[] { "T14001|", "T14002|02" }, Db.Rows("SELECT gakuid, risyu_p_id FROM m_gakusei WHERE gakuid LIKE 'T14%' ORDER BY 1"));
        }

        [Fact]
        public void RegistersThePatternSetForEveryRow()
        {
            Students();
            Db.Run(typeof(履修パターン設定.Form1), f =>
            {
                Search(f);
                // Button2 copies ComboBox5's choice to both rows before Button1 stores them, and
                // 履修パターン1 is stored as 01.
                Ui.Choose(f, "ComboBox5", "履修パターン1");
                Ui.Click(f, "Button2");
                Ui.Click(f, "Button1");
            });
            Assert.Equal(new[] { "T14001|01", "T14002|01" }, Db.Rows("SELECT gakuid, risyu_p_id FROM m_gakusei WHERE gakuid LIKE 'T14%' ORDER BY 1"));
        }
    }
}
