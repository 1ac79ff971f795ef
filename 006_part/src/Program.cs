namespace 学生住所ファイル入力
{
    /// <summary>The program's start: it runs Form1.</summary>
    static class Program
    {
        [System.STAThread]
        static void Main() => System.Windows.Forms.Application.Run(new Form1());
    }
}
