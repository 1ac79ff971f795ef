using System;
using System.Windows.Forms;

namespace CsTests
{
    /// <summary>025 学科マスタメンテナンス: list, register/update, delete.</summary>
    public class DepartmentTests
    {
        static void Run(Action<Form> drive) => Db.Run(typeof(学科マスタメンテナンス.Form1), drive);

        static void Register(Form f, string id, string name)
        {
            Ui.Type(f, "TextBox1", id);
            Ui.Type(f, "TextBox2", name);
            Ui.Click(f, "Button1");
        }

        [Fact]
        public void RegistersUpdatesAndListsDepartments()
        {
            Run(f =>
            {
                Register(f, "G1", "情報学科");
                Register(f, "G2", "電気学科");
                // Registering G1 a second time replaces its name; it adds no row and shows no
                // message.
                Register(f, "G1", "情報工学科");
            });
            Assert.Empty(Ui.Messages);
            // SELECT * returns the ID and the name, joined with |.
            Assert.Equal(new[] { "G1|情報工学科", "G2|電気学科" }, Db.Rows("SELECT * FROM m_gakka WHERE gakkaid IN ('G1','G2') ORDER BY 1"));
            string[] listed = null;
            // A second run of the program, so the list is the one loaded from the database.
            Run(f => listed = Ui.Items(f, "ListBox1"));
            Assert.Contains("G1  情報工学科", listed);
            Assert.Contains("G2  電気学科", listed);
        }

        [Fact]
        public void RefusesAnIdNotOfTwoCharactersAndAnEmptyName()
        {
            Run(f =>
            {
                // A one-character ID and an empty name each get their own message, and neither is
                // stored.
                Register(f, "G", "短い学科");
                Register(f, "G3", "");
            });
            Assert.Equal(new[] { "学科IDは、２文字入力してください。", "学科名に文字入力してください。" }, Ui.Messages);
            Assert.Empty(Db.Rows("SELECT * FROM m_gakka WHERE gakkaid IN ('G','G3')"));
        }

        [Fact]
        public void DeletesTheSelectedDepartment()
        {
            string[] listed = null;
            Run(f =>
            {
                Register(f, "G4", "消える学科");
                Register(f, "G5", "残る学科");
                // G4 is chosen in the list, but TextBox1 then holds G5. G4 is the one deleted
                // while G5 stays, so Button2 acts on the list selection, not on the typed ID.
                Ui.Choose(f, "ListBox1", "G4  消える学科");
                Ui.Type(f, "TextBox1", "G5");
                Ui.Click(f, "Button2");
                listed = Ui.Items(f, "ListBox1");
            });
            Assert.DoesNotContain("G4  消える学科", listed);
            Assert.Empty(Db.Rows("SELECT * FROM m_gakka WHERE gakkaid = 'G4'"));
            Assert.Equal(new[] { "G5|残る学科" }, Db.Rows("SELECT * FROM m_gakka WHERE gakkaid = 'G5'"));
        }
    }
}
