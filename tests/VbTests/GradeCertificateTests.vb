Imports System.IO

''' <summary>007 成績証明書発行 (certificate 3): settings and thresholds, search, Form2, issue, reprint, delete.</summary>
Public Class GradeCertificateTests

    ''' <summary>
    ''' The thresholds file lives in the working directory. Tests that write it delete it again, so
    ''' other tests start without it.
    ''' </summary>
    Private Shared ReadOnly Thresholds As String = Path.Combine(Environment.CurrentDirectory, "成績証明書発行.TXT")

    ''' <summary>A graduate of pattern 01 (GA001 必, GA002 必, GA003 選) with scores 85, -1 and 62; no log.</summary>
    Private Shared Sub Student()
        ' Deleting the file first makes the form start without stored thresholds. Under that
        ' condition the issue test expects 85 to be rated 優 and 62 to be rated 可.
        File.Delete(Thresholds)
        Setup.Department("V1", "成績証明学科")
        Setup.Subject("GA001", "証明国語")
        Setup.Subject("GA002", "証明数学")
        Setup.Subject("GA003", "証明美術")
        Db.Run(GetType(学生管理.Form1), Sub(f) Setup.EnterStudent(f, "T07001", "1", "2021", "成績証子", "セイショウ", "2003年07月07日", "成績証明学科", "3", "1組", "女", graduated:=True))
        Db.Query("UPDATE m_gakusei SET risyu_p_id = '01' WHERE gakuid = 'T07001'")
        Db.Query("DELETE FROM t_risyuu WHERE risyu_p_id = '01'")
        Db.Query("INSERT INTO t_risyuu VALUES ('01', 'GA001', 1, '必'), ('01', 'GA002', 1, '必'), ('01', 'GA003', 1, '選')")
        Db.Query("DELETE FROM m_seiseki WHERE gakuid = 'T07001'")
        ' GA002's score of -1 is expected to print as ＊ next to the subject, together with the
        ' note ＊は履修中の科目を示す。
        Db.Query("INSERT INTO m_seiseki VALUES ('T07001', 'GA001', '必', 1, 85), ('T07001', 'GA002', '必', 1, -1), ('T07001', 'GA003', '選', 1, 62)")
        Db.Query("DELETE FROM m_syoumei_ri")
        Db.Query("DELETE FROM m_syoumei")
        ' Certificate 3's signer settings, read by the settings test and printed as 校長成績署名.
        Db.Query("INSERT INTO m_syoumei VALUES (3, '成績高等学校', '校長', '成績署名', '第', '3')")
    End Sub

    Private Shared Sub Search(f As Form)
        Ui.Type(f, "TextBox1", "T07001")
        Ui.Click(f, "Button1")
    End Sub

    <Fact>
    Public Sub LoadsTheSettingsAndThresholdsAndSavesThemOnClose()
        Student()
        ' The file holds threshold and label pairs from the highest to the lowest. TextBox23 and
        ' TextBox22 are expected to show the first pair (85, 秀), and TextBox15 the last threshold
        ' (0).
        File.WriteAllText(Thresholds, "85,秀,75,優,65,良,50,可,0,不")
        Dim shown As String() = Nothing
        Db.Run(GetType(成績証明書発行.Form1), Sub(f)
                                               shown = {"TextBox6", "TextBox8", "TextBox23", "TextBox22", "TextBox15"}.Select(Function(n) Ui.Get(Of TextBox)(f, n).Text).ToArray()
                                               ' Changing the first threshold to 90 is expected to
                                               ' rewrite only that number in the file on close,
                                               ' giving 90,秀,75,優,65,良,50,可,0,不.
                                               Ui.Type(f, "TextBox23", "90")
                                               Ui.Type(f, "TextBox8", "新署名")
                                           End Sub)
        ' Trim drops any trailing line break. The file is read before it is deleted, so its
        ' contents can still be compared.
        Dim written = File.ReadAllText(Thresholds).Trim()
        File.Delete(Thresholds)
        Assert.Equal({"成績高等学校", "成績署名", "85", "秀", "0"}, shown)
        Assert.Equal("90,秀,75,優,65,良,50,可,0,不", written)
        Assert.Equal({"3|成績高等学校|校長|新署名|第|3"}, Db.Rows("SELECT * FROM m_syoumei"))
    End Sub

    <Fact>
    Public Sub IssuesACertificateWithRatedGradesAndLogsABlankOneWithoutPrinting()
        Student()
        Dim printed As String = Nothing, history As String() = Nothing, pdfs As Integer
        Db.Run(GetType(成績証明書発行.Form1), Sub(f)
                                               Search(f)
                                               printed = Ui.Printed(Sub() Ui.Click(f, "Button2"))
                                               Dim folder = Ui.PdfFolder
                                               ' The PDF count is taken before the blank issue and
                                               ' subtracted after a three-second wait. A result of
                                               ' 0 means the blank issue added no PDF, and the wait
                                               ' gives a late-written file time to appear.
                                               pdfs = Directory.GetFiles(folder, "*.pdf").Length
                                               Ui.Get(Of CheckBox)(f, "CheckBox1").Checked = True
                                               Ui.Click(f, "Button2")
                                               Threading.Thread.Sleep(3000)
                                               pdfs -= Directory.GetFiles(folder, "*.pdf").Length
                                               history = Ui.Items(f, "ListView1")
                                           End Sub)
        Dim page = String.Concat(Ui.Pages(printed))
        Assert.Contains("成績証明書", page)
        Assert.Contains("成績証子", page)
        Assert.Contains("証明国語優", page)
        Assert.Contains("証明数学＊", page)
        Assert.Contains("証明美術可", page)
        Assert.Contains("＊は履修中の科目を示す。", page)
        Assert.Contains("校長成績署名", page)
        Assert.Equal(0, pdfs)
        Assert.Equal(2, history.Length)
        ' The printed issue is number 1 and the blank issue number 2; both are logged for T07001.
        Assert.Equal({"3|1|T07001", "3|2|T07001"}, Db.Rows("SELECT syoumeiid, syoumeino, gakuid FROM m_syoumei_ri ORDER BY 2"))
    End Sub

    <Fact>
    Public Sub PicksAGraduateThenReprintsAndDeletesItsHistory()
        Student()
        ' The log has 51 and 52 for T07001, plus a 51 belonging to T07099. Deleting 51 must leave
        ' T07099's row, and the next issue becomes 53.
        Db.Query("INSERT INTO m_syoumei_ri VALUES (3, 51, '3', '2026年04月01日', 'T07001'), (3, 52, '3', '2026年04月02日', 'T07001'), (3, 51, '2', '2025年04月01日', 'T07099')")
        Ui.OnDialog = Sub(dialog)
                          Ui.Type(dialog, "TextBox2", "セイショウ")
                          Ui.Click(dialog, "Button3")
                          Ui.Choose(dialog, "ListView1", "T07001")
                          Ui.Click(dialog, "Button1")
                      End Sub
        Dim picked As String = Nothing, reprinted As String = Nothing
        Try
            Db.Run(GetType(成績証明書発行.Form1), Sub(f)
                                                   Ui.Click(f, "Button5")
                                                   picked = Ui.Get(Of TextBox)(f, "TextBox1").Text
                                                   ' After the pick fills TextBox1, Button1 searches
                                                   ' for that id so the history list can be chosen
                                                   ' from.
                                                   Ui.Click(f, "Button1")
                                                   Ui.Choose(f, "ListView1", "52")
                                                   reprinted = Ui.Printed(Sub() Ui.Click(f, "Button3"))
                                                   ' A blank issue after the reprint: logged with today's date.
                                                   Ui.Get(Of CheckBox)(f, "CheckBox1").Checked = True
                                                   Ui.Click(f, "Button2")
                                                   Ui.Choose(f, "ListView1", "51")
                                                   Ui.Click(f, "Button4")
                                               End Sub)
        Finally
            Ui.OnDialog = Nothing
        End Try
        Assert.Equal("T07001", picked)
        Assert.Equal({"証明書が再発行されました。", "証明書が発行されました。", "履歴を削除しますか？"}, Ui.Messages)
        Assert.Contains("５２号", String.Concat(Ui.Pages(reprinted)))
        Assert.Equal({"51|2025年04月01日|T07099", "52|2026年04月02日|T07001", "53|" & DateTime.Today.ToString("yyyy年MM月dd日") & "|T07001"},
                     Db.Rows("SELECT syoumeino, syoumeidate, gakuid FROM m_syoumei_ri ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub ReportsAnEmptyThresholdAndKeepsWorking()
        Student()
        Dim issuing, issuingAgain As Boolean
        Db.Run(GetType(成績証明書発行.Form1), Sub(f)
                                               ' An empty first threshold is expected to disable
                                               ' Button2 after a search and to give one error
                                               ' message. Typing 80 and searching again enables it.
                                               Ui.Type(f, "TextBox23", "")
                                               Search(f)
                                               issuing = Ui.Get(Of Button)(f, "Button2").Enabled
                                               Ui.Type(f, "TextBox23", "80")
                                               Search(f)
                                               issuingAgain = Ui.Get(Of Button)(f, "Button2").Enabled
                                           End Sub)
        ' Deleted afterwards so the thresholds typed here do not carry over to other tests.
        File.Delete(Thresholds)
        Assert.False(issuing)
        Assert.True(issuingAgain)
        Assert.Single(Ui.Messages)
        Assert.StartsWith("次のエラーが発生したため入力できません。", Ui.Messages(0))
    End Sub

End Class
