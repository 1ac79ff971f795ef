using System.Diagnostics.CodeAnalysis;
using System.Windows.Forms;
using Microsoft.VisualBasic.ApplicationServices;
using Microsoft.VisualBasic.CompilerServices;
using 学生住所ファイル入力.My;
namespace 学生住所ファイル入力.My
{
    internal sealed partial class MyApplication
    {
    }
}
