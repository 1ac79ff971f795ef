Imports System.IO

''' <summary>022 成績表印刷: a class's students, their rated scores printed one student a page, the thresholds file.</summary>
Public Class ReportTests

    ''' <summary>
    ''' The thresholds file sits in the working directory. The form reads it at start and writes it
    ''' at close, so each test deletes or rewrites it first to keep one test's thresholds from
    ''' reaching the next.
    ''' </summary>
    Private Shared ReadOnly Thresholds As String = Path.Combine(Environment.CurrentDirectory, "成績表印刷.TXT")

    ''' <summary>Two students of year 2, class 2組, with scores of year 2; a -1 (履修中) is left out of the report.</summary>
    Private Shared Sub Students()
        ' Removing the file makes the form start without stored thresholds, and the rating asserts
        ' below depend on that.
        File.Delete(Thresholds)
        Setup.Department("Q1", "成績表学科")
        Setup.Subject("QA001", "表国語")
        Setup.Subject("QA002", "表数学")
        Setup.Subject("QA003", "表英語")
        Db.Run(GetType(学生管理.Form1), Sub(f)
                                          Setup.EnterStudent(f, "T22001", "1", "2025", "表一郎", "ヒョウ", "2007年04月01日", "成績表学科", "2", "2組", "男")
                                          Setup.EnterStudent(f, "T22002", "2", "2025", "表二子", "ヒョウ", "2007年05月01日", "成績表学科", "2", "2組", "女")
                                      End Sub)
        ' Clearing the T22 scores first keeps a rerun from tripping on rows that are already
        ' there.
        Db.Query("DELETE FROM m_seiseki WHERE gakuid LIKE 'T22%'")
        ' T22001 has 85, 72 and -1 in year 2, and T22002 has 60 and 30. The -1 row for QA003 is
        ' the one the printed pages must leave out.
        Db.Query("INSERT INTO m_seiseki VALUES ('T22001', 'QA001', '必', 2, 85), ('T22001', 'QA002', '必', 2, 72), ('T22001', 'QA003', '選', 2, -1), " &
                 "('T22002', 'QA001', '必', 2, 60), ('T22002', 'QA002', '必', 2, 30)")
    End Sub

    ''' <summary>
    ''' Department 成績表学科, year 2 and class 2組 match both students entered in Students().
    ''' </summary>
    Private Shared Sub ChooseClass(f As Form)
        Ui.Choose(f, "ComboBox3", "成績表学科")
        Ui.Choose(f, "ComboBox4", "2")
        Ui.Choose(f, "ComboBox5", "2組")
    End Sub

    <Fact>
    Public Sub ListsTheStudentsOfAClass()
        Students()
        Dim listed As String() = Nothing
        Db.Run(GetType(成績表印刷.Form1), Sub(f)
                                           ChooseClass(f)
                                           listed = Ui.Items(f, "ListView2")
                                       End Sub)
        ' Each row shows a number, the student ID and the name, in ID order.
        Assert.Equal({"1|T22001|表一郎", "2|T22002|表二子"}, listed)
    End Sub

    <Fact>
    Public Sub ReportsAnEmptyThresholdAndKeepsWorking()
        Students()
        Dim printable, printableAgain As Boolean
        Db.Run(GetType(成績表印刷.Form1), Sub(f)
                                           ChooseClass(f)
                                           ' With TextBox1 empty, selecting a student is expected
                                           ' to raise one error message starting with
                                           ' 次のエラーが発生したため入力できません。 and to turn Button1 off.
                                           Ui.Type(f, "TextBox1", "")
                                           Ui.Choose(f, "ListView2", "1")
                                           printable = Ui.Get(Of Button)(f, "Button1").Enabled
                                           ' After a valid 80 is typed and another student is
                                           ' selected, Button1 must be on again, showing the error
                                           ' does not leave the form stuck.
                                           Ui.Type(f, "TextBox1", "80")
                                           Ui.Choose(f, "ListView2", "2")
                                           printableAgain = Ui.Get(Of Button)(f, "Button1").Enabled
                                       End Sub)
        ' The form saves 80 into the file at close, so the file is removed before later tests rely
        ' on the ratings without it.
        File.Delete(Thresholds)
        Assert.False(printable)
        Assert.True(printableAgain)
        Assert.StartsWith("次のエラーが発生したため入力できません。", Assert.Single(Ui.Messages))
    End Sub

    <Fact>
    Public Sub PrintsOneStudentsScoresRatedByTheThresholds()
        Students()
        Dim printed As String = Nothing
        ' With the preview question answered No, the click prints without a preview, and that
        ' question is the only message expected.
        Ui.Answer = DialogResult.No
        Db.Run(GetType(成績表印刷.Form1), Sub(f)
                                           ChooseClass(f)
                                           Ui.Choose(f, "ListView2", "1")
                                           printed = Ui.Printed(Sub() Ui.Click(f, "Button1"))
                                       End Sub)
        Assert.Equal({"印刷プレビューを表示しますか？"}, Ui.Messages)
        Dim page = Assert.Single(Ui.Pages(printed))
        Assert.Contains("成績表", page)
        Assert.Contains("成績表学科", page)
        Assert.Contains("学生氏名：表一郎", page)
        ' Page text runs subject, score, rating and year together. 85 rates 優 and 72 rates 良, both
        ' in year 2, while 表英語 with its -1 must not appear.
        Assert.Contains("表国語85優2", page)
        Assert.Contains("表数学72良2", page)
        Assert.DoesNotContain("表英語", page)
    End Sub

    <Fact>
    Public Sub PrintsTheWholeClassOneStudentAPage()
        Students()
        Dim printed As String = Nothing
        Ui.Answer = DialogResult.No
        Db.Run(GetType(成績表印刷.Form1), Sub(f)
                                           ChooseClass(f)
                                           ' With CheckBox1 checked, no student is selected and
                                           ' each student of the class gets one page, in list
                                           ' order.
                                           Ui.Get(Of CheckBox)(f, "CheckBox1").Checked = True
                                           printed = Ui.Printed(Sub() Ui.Click(f, "Button1"))
                                       End Sub)
        Dim both = Ui.Pages(printed)
        Assert.Equal(2, both.Length)
        Assert.Contains("学生氏名：表一郎", both(0))
        Assert.Contains("学生氏名：表二子", both(1))
        ' The second page belongs to T22002: 60 rates 可 and 30 rates 不.
        Assert.Contains("表国語60可2", both(1))
        Assert.Contains("表数学30不2", both(1))
    End Sub

    <Fact>
    Public Sub RefusesAReportWithNoScoresOfTheYearAndPreviewsOnYesThenPrints()
        Students()
        Dim printed As String = Nothing
        Db.Run(GetType(成績表印刷.Form1), Sub(f)
                                           ChooseClass(f)
                                           ' ComboBox1 set to 1 limits the report to year 1.
                                           ' T22002 has only year-2 scores, so the first click is
                                           ' refused with 何も登録されていないので印刷できません。.
                                           Ui.Choose(f, "ComboBox1", "1")
                                           Ui.Choose(f, "ListView2", "2")
                                           Ui.Click(f, "Button1")
                                           ' Clearing the year and selecting student 1 and then 2
                                           ' again lets the next click reach the preview question.
                                           ' That click is expected to give the single preview.
                                           Ui.Choose(f, "ComboBox1", "")
                                           Ui.Choose(f, "ListView2", "1")
                                           Ui.Choose(f, "ListView2", "2")
                                           Ui.Click(f, "Button1")
                                           ' Only the third click answers No, so it prints
                                           ' T22002's one page without a second preview.
                                           Ui.Answer = DialogResult.No
                                           printed = Ui.Printed(Sub() Ui.Click(f, "Button1"))
                                       End Sub)
        Assert.Equal({"何も登録されていないので印刷できません。", "印刷プレビューを表示しますか？", "印刷プレビューを表示しますか？"}, Ui.Messages)
        Assert.Single(Ui.Previews)
        Assert.Contains("学生氏名：表二子", Assert.Single(Ui.Pages(printed)))
    End Sub

    <Fact>
    Public Sub ReadsTheThresholdsFileAtStartAndWritesItAtClose()
        ' The file holds score and label pairs from the highest score down.
        File.WriteAllText(Thresholds, "90,秀,75,優,60,良,40,可,0,不")
        Dim shown As String() = Nothing
        Db.Run(GetType(成績表印刷.Form1), Sub(f)
                                           ' The expected array puts scores in TextBox1, 4, 6, 8
                                           ' and 10 and labels in TextBox2, 3, 5, 7 and 9, so 秀
                                           ' and 優 sit between 90 and 75.
                                           shown = Enumerable.Range(1, 10).Select(Function(i) Ui.Get(Of TextBox)(f, "TextBox" & i).Text).ToArray()
                                           ' Changing TextBox1 to 95 shows that closing writes the
                                           ' current boxes back in the file's own order, giving
                                           ' 95,秀,75,優,60,良,40,可,0,不.
                                           Ui.Type(f, "TextBox1", "95")
                                       End Sub)
        Dim written = File.ReadAllText(Thresholds).Trim()
        File.Delete(Thresholds)
        Assert.Equal({"90", "秀", "優", "75", "良", "60", "可", "40", "不", "0"}, shown)
        Assert.Equal("95,秀,75,優,60,良,40,可,0,不", written)
    End Sub

End Class
