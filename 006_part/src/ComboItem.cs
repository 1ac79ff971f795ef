/*
 * Holds a display name and a code for one combo box entry. ToString returns the name, so the combo
 * box shows it, and the code is read back from whichever item is selected. Both values can be
 * changed after construction.
 */
namespace 学生住所ファイル入力
{
    public class ComboItem
    {
        private string NameValue;
        private string CodeValue;

        public ComboItem(string name, string code)
        {
            NameValue = name;
            CodeValue = code;
        }

        public string ItemName
        {
            get
            {
                return NameValue;
            }
            set
            {
                NameValue = value;
            }
        }

        public string ItemCode
        {
            get
            {
                return CodeValue;
            }
            set
            {
                CodeValue = value;
            }
        }

        public override string ToString()
        {
            // コンボボックスへの表示内容は ItemName
            return NameValue;
        }
    }
}
