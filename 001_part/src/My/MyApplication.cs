namespace 年次処理.My
{
    // My.Application and My.Computer of VB's My template, which MyProject.Designer.cs and
    // MyProject.Computer.Designer.cs hand out.
    internal sealed partial class MyApplication : Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
    {
    }

    internal sealed partial class MyComputer : Microsoft.VisualBasic.Devices.Computer
    {
    }
}
