using System;
using System.Windows.Forms;

namespace CsTests
{
    /// <summary>
    /// Each C# program starts from its own entry point and opens its window; with no settings in
    /// the registry its Load shows its own error box; once 026 has registered the connection, none does.
    /// </summary>
    public class StartTests
    {
        public static readonly TheoryData<Type, string> Programs = new TheoryData<Type, string>
        {
            { typeof(年次処理.Form1), "年次処理" },
            { typeof(学生住所ファイル入力.Form1), "学生住所ファイル入力" },
            { typeof(履修パターン設定.Form1), "履修パターン設定" },
            { typeof(DBバックアップ_リストア.Form1), "DBバックアップ・リストア（学生管理）" },
            { typeof(学科マスタメンテナンス.Form1), "学科マスタメンテナンス" },
        };

        [Theory]
        [MemberData(nameof(Programs), DisableDiscoveryEnumeration = true)]
        public void WindowOpensWithItsLoadError(Type mainForm, string title)
        {
            Db.Forget();
            string shown = null;
            Ui.Program(mainForm, f => shown = f.Text);
            Assert.Equal(title, shown);
            Assert.StartsWith("次のエラーが発生したため", Assert.Single(Ui.Messages));
        }

        [Theory]
        [MemberData(nameof(Programs), DisableDiscoveryEnumeration = true)]
        public void WindowOpensWithoutErrorOnceRegistered(Type mainForm, string title)
        {
            Db.Register();
            string shown = null;
            Ui.Program(mainForm, f => shown = f.Text);
            Assert.Equal(title, shown);
            Assert.Empty(Ui.Messages);
        }
    }
}
