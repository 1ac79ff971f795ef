using System;
using System.Windows.Forms;

namespace Harness
{
    /// <summary>The data the jobs need, made as a user makes it: through the programs that maintain it.</summary>
    public static class Setup
    {
        /// <summary>Types an ID and a name and clicks 登録, as on every master form.</summary>
        public static void Enter(Form f, string id, string name)
        {
            Ui.Type(f, "TextBox1", id);
            Ui.Type(f, "TextBox2", name);
            Ui.Click(f, "Button1");
        }

        static void Register(Type program, string id, string name) => Db.Run(program, f => Enter(f, id, name));

        /// <summary>A prefecture through 020.</summary>
        public static void Prefecture(string id, string name) => Register(typeof(都道府県マスタメンテナンス.Form1), id, name);

        /// <summary>A department through 025.</summary>
        public static void Department(string id, string name) => Register(typeof(学科マスタメンテナンス.Form1), id, name);

        /// <summary>A high school of a prefecture through 013.</summary>
        public static void School(string id, string prefecture, string name) =>
            Db.Run(typeof(高校マスタメンテナンス.Form1), f =>
            {
                Ui.Choose(f, "ComboBox1", prefecture);
                Enter(f, id, name);
            });

        /// <summary>A subject through 010.</summary>
        public static void Subject(string id, string name) => Register(typeof(科目マスタメンテナンス.Form1), id, name);

        /// <summary>
        /// Fills 027's basic record of a student of a department without courses (course "00"), in
        /// 在籍・復学, and clicks 登録. birth is typed as 027's mask shows it: yyyy年MM月dd日.
        /// </summary>
        public static void EnterStudent(Form f, string id, string number, string year, string name, string kana, string birth,
                                        string department, string grade, string klass, string gender, bool graduated = false, string school = "")
        {
            Ui.Choose(f, "ComboBox1", department);
            Ui.Click(f, "Button6");
            Ui.Type(f, "TextBox3", id);
            Ui.Type(f, "TextBox4", number);
            Ui.Type(f, "TextBox5", year);
            Ui.Type(f, "TextBox6", name);
            Ui.Type(f, "TextBox7", kana);
            Ui.Type(f, "MaskedTextBox1", birth);
            Ui.Choose(f, "ComboBox5", department);
            Ui.Choose(f, "ComboBox6", grade);
            Ui.Choose(f, "ComboBox7", klass);
            Ui.Choose(f, "ComboBox8", gender);
            Ui.Choose(f, "ComboBox9", "在籍・復学");
            Ui.Get<CheckBox>(f, "CheckBox1").Checked = graduated;
            Ui.Type(f, "TextBox15", school);
            Ui.Click(f, "Button1");
        }

        /// <summary>A student through 027 (see EnterStudent).</summary>
        public static void Student(string id, string number, string year, string name, string kana, string birth,
                                   string department, string grade, string klass, string gender, bool graduated = false) =>
            Db.Run(typeof(学生管理.Form1), f => EnterStudent(f, id, number, year, name, kana, birth, department, grade, klass, gender, graduated));
    }
}
