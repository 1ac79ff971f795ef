''' <summary>002 学生住所一覧印刷, 023 学生一覧印刷, 015 学生住所ラベル印刷: list a class, print across pages, preview.</summary>
Public Class ListPrintTests

    ''' <summary>
    ''' 95 students of year 1, class 1組 (一覧01-一覧95) and 12 of class 2組 (札01-札12, 女 for odd numbers),
    ''' each with a 学生住所 (宛先 = name).
    ''' </summary>
    Private Shared Sub Students()
        ' Old W1 students and T3% addresses are removed first. Each tuple is (id, number, name,
        ' class id), for 95 students in class 01 and 12 in class 02.
        Setup.Department("W1", "一覧学科")
        Db.Query("DELETE FROM m_gakusei WHERE gakkaid = 'W1'")
        Db.Query("DELETE FROM m_add WHERE gakuid LIKE 'T3%'")
        Dim rows = Enumerable.Range(1, 95).Select(Function(n) ($"T30{n:000}", n, $"一覧{n:00}", "01")).
            Concat(Enumerable.Range(1, 12).Select(Function(n) ($"T31{n:000}", n, $"札{n:00}", "02"))).ToArray()
        ' Every row whose number is odd gets 女, in both classes, so the women search below finds
        ' 札01, 札03 and so on up to 札11.
        Db.Query("INSERT INTO m_gakusei (gakuid, nendo, gakkaid, courseid, gakunen, classid, syu_no, name, furigana, seibetsu) VALUES " &
                 String.Join(", ", rows.Select(Function(r) $"('{r.Item1}', 2026, 'W1', '00', 1, '{r.Item4}', {r.Item2}, '{r.Item3}', 'ｲﾁﾗﾝ', '{If(r.Item2 Mod 2 = 1, "女", "男")}')")))
        ' Each address is built from the student's number. For example, number 34 gets zip
        ' 100-0034, add3 34番 and tel 03-0000-0034, with the name as 宛先.
        Db.Query("INSERT INTO m_add (gakuid, add_id, atesaki, zip, add1, add2, add3, tel1) VALUES " &
                 String.Join(", ", rows.Select(Function(r) $"('{r.Item1}', 0, '{r.Item3}', '100-{r.Item2:0000}', '東京都', '千代田区', '{r.Item2}番', '03-0000-{r.Item2:0000}')")))
    End Sub

    ''' <summary>Asserts that the pages hold the names prefix01.., perPage a page, in order.</summary>
    Private Shared Sub AssertPaged(pages As String(), prefix As String, count As Integer, perPage As Integer)
        ' The page count is the ceiling of count / perPage, and student n must appear on page (n -
        ' 1) \ perPage. For example, 95 students at 34 a page give 3 pages, and 一覧35 lands on the
        ' second page.
        Assert.Equal((count + perPage - 1) \ perPage, pages.Length)
        For n = 1 To count
            Assert.Contains($"{prefix}{n:00}", pages((n - 1) \ perPage))
        Next
    End Sub

    Private Shared Sub ChooseClass(f As Form)
        Ui.Choose(f, "ComboBox3", "一覧学科")
        Ui.Choose(f, "ComboBox4", "1")
        Ui.Choose(f, "ComboBox5", "1組")
    End Sub

    <Fact>
    Public Sub PrintsTheAddressList34StudentsAPage()
        Students()
        Dim printed As String = Nothing
        Ui.Answer = DialogResult.No
        Db.Run(GetType(学生住所一覧印刷.Form1), Sub(f)
                                                ChooseClass(f)
                                                Ui.Choose(f, "ComboBox1", "学生住所")
                                                printed = Ui.Printed(Sub() Ui.Click(f, "Button1"))
                                            End Sub)
        Dim all = Ui.Pages(printed)
        AssertPaged(all, "一覧", 95, 34)
        Assert.Contains("学生住所一覧（学生住所）", all(0))
        ' The 34th student's zip and joined address must still be on the first page, which shows
        ' that a page holds exactly 34 students.
        Assert.Contains("100-0034", all(0))
        Assert.Contains("東京都千代田区34番", all(0))
    End Sub

    <Fact>
    Public Sub TurnsAddressPrintingOffWhenTheCourseChanges()
        Setup.Department("W2", "一覧コース学科")
        Db.Query("DELETE FROM m_course WHERE gakkaid = 'W2'")
        Db.Query("DELETE FROM m_gakusei WHERE gakkaid = 'W2'")
        Db.Query("INSERT INTO m_course VALUES ('W2', '01', '一覧コース1'), ('W2', '02', '一覧コース2')")
        ' A single student in course 01 of W2, so the choices below have something to load.
        Db.Query("INSERT INTO m_gakusei (gakuid, nendo, gakkaid, courseid, gakunen, classid, syu_no, name) VALUES ('T32001', 2026, 'W2', '01', 1, '01', 1, 'コース生')")
        Dim loaded, afterCourse As Boolean
        Db.Run(GetType(学生住所一覧印刷.Form1), Sub(f)
                                                Ui.Choose(f, "ComboBox3", "一覧コース学科")
                                                Ui.Choose(f, "ComboBox10", "一覧コース1")
                                                Ui.Choose(f, "ComboBox4", "1")
                                                Ui.Choose(f, "ComboBox5", "1組")
                                                Ui.Choose(f, "ComboBox1", "学生住所")
                                                loaded = Ui.Get(Of Button)(f, "Button1").Enabled
                                                ' Choosing another course after the address type is
                                                ' expected to disable Button1 again.
                                                Ui.Choose(f, "ComboBox10", "一覧コース2")
                                                afterCourse = Ui.Get(Of Button)(f, "Button1").Enabled
                                            End Sub)
        Assert.True(loaded)
        Assert.False(afterCourse)
    End Sub

    <Fact>
    Public Sub PrintsTheClassList90StudentsAPage()
        Students()
        Dim printed As String = Nothing
        Ui.Answer = DialogResult.No
        Db.Run(GetType(学生一覧印刷.Form1), Sub(f)
                                             ChooseClass(f)
                                             printed = Ui.Printed(Sub() Ui.Click(f, "Button1"))
                                         End Sub)
        Dim all = Ui.Pages(printed)
        AssertPaged(all, "一覧", 95, 90)
        ' Number, id and name run together. With 90 a page, 95 students make two pages and the
        ' 90th is still on the first.
        Assert.Contains("90T30090一覧90", all(0))
    End Sub

    ''' <summary>Previews (Yes), then prints (No) in the same run, and returns what was printed.</summary>
    Private Shared Function PreviewThenPrint(f As Form) As String
        Ui.Click(f, "Button1")
        Assert.Single(Ui.Previews)
        Ui.Answer = DialogResult.No
        Return Ui.Printed(Sub() Ui.Click(f, "Button1"))
    End Function

    <Fact>
    Public Sub PreviewsBothListsAndTheLabelsOnYesThenPrintsThem()
        Students()
        Dim addresses As String = Nothing, list As String = Nothing, labels As String = Nothing
        Db.Run(GetType(学生住所一覧印刷.Form1), Sub(f)
                                                ChooseClass(f)
                                                Ui.Choose(f, "ComboBox1", "保護者住所")
                                                addresses = PreviewThenPrint(f)
                                            End Sub)
        Db.Run(GetType(学生一覧印刷.Form1), Sub(f)
                                             ChooseClass(f)
                                             list = PreviewThenPrint(f)
                                         End Sub)
        Db.Run(GetType(学生住所ラベル印刷.Form1), Sub(f)
                                                  SearchLabels(f, Nothing)
                                                  labels = PreviewThenPrint(f)
                                              End Sub)
        Assert.Contains("学生住所一覧（保護者住所）", Ui.Pages(addresses)(0))
        Assert.Contains("一覧34", Ui.Pages(addresses)(0))
        Assert.Contains("90T30090一覧90", Ui.Pages(list)(0))
        ' Labels print the 宛先 followed by 様; 札10 is on the first page because a page holds ten.
        Assert.Contains("札10様", Ui.Pages(labels)(0))
    End Sub

    Private Shared Sub SearchLabels(f As Form, gender As String)
        Ui.Choose(f, "ComboBox4", "学生住所")
        Ui.Choose(f, "ComboBox1", "一覧学科")
        Ui.Choose(f, "ComboBox2", "1")
        Ui.Choose(f, "ComboBox3", "2組")
        ' ComboBox8 is left untouched when no gender is given, so the search covers the whole
        ' class.
        If gender IsNot Nothing Then Ui.Choose(f, "ComboBox8", gender)
        Ui.Click(f, "Button3")
    End Sub

    <Fact>
    Public Sub SearchesLabelsByClassAndGender()
        Students()
        Dim women As String() = Nothing
        Db.Run(GetType(学生住所ラベル印刷.Form1), Sub(f)
                                                  SearchLabels(f, "女")
                                                  ' The eighth "|" field of each row holds the name,
                                                  ' which is compared against the odd-numbered
                                                  ' students.
                                                  women = Ui.Items(f, "ListView1").Select(Function(r) r.Split("|"c)(7)).ToArray()
                                              End Sub)
        Assert.Equal({"札01", "札03", "札05", "札07", "札09", "札11"}, women)
    End Sub

    <Fact>
    Public Sub PrintsTenLabelsAPage()
        Students()
        Dim printed As String = Nothing
        Ui.Answer = DialogResult.No
        Db.Run(GetType(学生住所ラベル印刷.Form1), Sub(f)
                                                  SearchLabels(f, Nothing)
                                                  printed = Ui.Printed(Sub() Ui.Click(f, "Button1"))
                                              End Sub)
        Dim all = Ui.Pages(printed)
        ' Twelve labels at 10 a page make two pages. 千代田区 on the second page shows that the
        ' addresses continue there as well.
        AssertPaged(all, "札", 12, 10)
        Assert.Contains("札10様", all(0))
        Assert.Contains("100-0010", all(0))
        Assert.Contains("千代田区", all(1))
    End Sub

End Class
