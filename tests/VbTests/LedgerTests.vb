''' <summary>011 証明書発行台帳印刷: the issue log of a date range and certificate type, printed 37 rows a page.</summary>
Public Class LedgerTests

    ''' <summary>40 卒業証明書 issues (nos. 101-140) in November 2026, one in December, one 在学証明書.</summary>
    Private Shared Sub Log()
        Setup.Department("L1", "台帳学科")
        Db.Run(GetType(学生管理.Form1), Sub(f) Setup.EnterStudent(f, "T11001", "1", "2021", "台帳卒子", "ダイチョウ", "2003年01月01日", "台帳学科", "3", "1組", "女", graduated:=True))
        Db.Query("DELETE FROM m_syoumei_ri")
        ' The day is (n Mod 28) + 1 in two digits. For example, n = 101 gives 18, and n = 140
        ' gives 01. Number 141 falls in December, outside the queried range, and 142 is under
        ' certificate 0.
        Db.Query("INSERT INTO m_syoumei_ri VALUES " &
                 String.Join(", ", Enumerable.Range(101, 40).Select(Function(n) $"(1, {n}, '1', '2026年11月{(n Mod 28) + 1:00}日', 'T11001')")) &
                 ", (1, 141, '1', '2026年12月01日', 'T11001'), (0, 142, '0', '2026年11月02日', 'T11001')")
    End Sub

    Private Shared Sub Query(f As Form, type As String)
        Ui.Type(f, "MaskedTextBox1", "2026年11月01日")
        Ui.Type(f, "MaskedTextBox2", "2026年11月30日")
        Ui.Choose(f, "ComboBox1", type)
    End Sub

    <Fact>
    Public Sub PrintsTheLogOfTheRangeAndType37RowsAPage()
        Log()
        Dim printed As String = Nothing
        Ui.Answer = DialogResult.No
        Db.Run(GetType(証明書発行台帳印刷.Form1), Sub(f)
                                                   Query(f, "卒業証明書発行台帳")
                                                   printed = Ui.Printed(Sub() Ui.Click(f, "Button1"))
                                               End Sub)
        Dim pages = Ui.Pages(printed)
        ' Forty rows at 37 a page make two pages: 101 to 137 on the first and 138 to 140 on the
        ' second.
        Assert.Equal(2, pages.Length)
        Assert.Contains("卒業証明書発行台帳", pages(0))
        Assert.Contains("101令和8年11月18日T11001台帳卒子卒業", pages(0))
        Assert.Contains("137", pages(0))
        Assert.DoesNotContain("138", pages(0))
        Assert.Contains("140令和8年11月01日T11001台帳卒子卒業", pages(1))
        Assert.DoesNotContain("141", pages(1))
        ' 141 is outside the date range and 142 has another certificate type, so neither appears
        ' on any page.
        Assert.DoesNotContain("142", pages(0) & pages(1))
    End Sub

    <Fact>
    Public Sub PreviewsTheLedgerOnYesThenPrintsItAndRefusesAnEmptyOne()
        Log()
        Dim printed As String = Nothing
        Db.Run(GetType(証明書発行台帳印刷.Form1), Sub(f)
                                                   Query(f, "成績証明書発行台帳")
                                                   ' The log holds no 成績証明書 issues, so the first click
                                                   ' only gives the refusal message.
                                                   Ui.Click(f, "Button1")
                                                   Ui.Choose(f, "ComboBox1", "卒業証明書発行台帳")
                                                   ' Answer is still unset here, and this click
                                                   ' produces the single preview. It is set to No only
                                                   ' before the next click, which prints.
                                                   Ui.Click(f, "Button1")
                                                   Ui.Answer = DialogResult.No
                                                   printed = Ui.Printed(Sub() Ui.Click(f, "Button1"))
                                               End Sub)
        Assert.Equal({"何も登録されていないので印刷できません。", "印刷プレビューを表示しますか？", "印刷プレビューを表示しますか？"}, Ui.Messages)
        Assert.Single(Ui.Previews)
        Assert.Contains("101令和8年11月18日T11001台帳卒子卒業", Ui.Pages(printed)(0))
    End Sub

End Class
