Imports System.Globalization

''' <summary>
''' 009 在学証明書 (certificate 0), 003 卒業見込証明書 (2), 016 卒業証明書 (1): signer settings, search,
''' issue, reprint, delete a history row; 016 also picks a graduate in its Form2.
''' </summary>
Public Class CertificateTests

    ''' <summary>Each program, its certificate id, the title it prints, and a student it finds.</summary>
    Public Shared ReadOnly Programs As New TheoryData(Of Type, Integer, String, String) From {
        {GetType(在学証明書発行.Form1), 0, "在学証明書", "T09001"},
        {GetType(卒業見込証明書発行.Form1), 2, "卒業見込証明書", "T09001"},
        {GetType(卒業証明書発行.Form1), 1, "卒業証明書", "T09002"}
    }

    ''' <summary>
    ''' A ja-JP culture whose calendar is switched to the Japanese calendar, so that "gy年MM月dd日"
    ''' yields an era name and era year. For example, 2026-04-01 becomes 令和8年04月01日, the form the
    ''' programs show.
    ''' </summary>
    Private Shared ReadOnly Era As New CultureInfo("ja-JP")

    ''' <summary>
    ''' ja-JP starts on the Gregorian calendar, so without this assignment "g" and "y" would give a
    ''' Gregorian era and a year such as 2026 instead of 8.
    ''' </summary>
    Shared Sub New()
        Era.DateTimeFormat.Calendar = New JapaneseCalendar()
    End Sub

    ''' <summary>A current student and a graduate, no issue log and no signer settings.</summary>
    Private Shared Sub Students()
        Setup.Department("Z1", "証明学科")
        Db.Run(GetType(学生管理.Form1), Sub(f)
                                          Setup.EnterStudent(f, "T09001", "1", "2025", "証明一郎", "ショウメイ", "2007年04月01日", "証明学科", "2", "1組", "男")
                                          Setup.EnterStudent(f, "T09002", "2", "2021", "証明卒子", "ショウメイ", "2003年05月06日", "証明学科", "3", "1組", "女", graduated:=True)
                                      End Sub)
        ' The graduation date reappears in era form (令和6年03月15日) in the Form2 listing of
        ' PicksAGraduateInForm2.
        Db.Query("UPDATE m_gakusei SET sotsudate = '2024年03月15日' WHERE gakuid = 'T09002'")
        ' Emptying the issue log makes a first issue get number 1. Emptying the signer table makes
        ' the settings test find exactly the one row it saves.
        Db.Query("DELETE FROM m_syoumei_ri")
        Db.Query("DELETE FROM m_syoumei")
    End Sub

    Private Shared Sub Search(f As Form, id As String)
        Ui.Type(f, "TextBox1", id)
        Ui.Click(f, "Button1")
    End Sub

    <Theory>
    <MemberData(NameOf(Programs), DisableDiscoveryEnumeration:=True)>
    Public Sub SavesTheSignerSettingsOnCloseAndShowsThemAtStart(program As Type, id As Integer, title As String, student As String)
        Students()
        Db.Run(program, Sub(f)
                            Ui.Type(f, "TextBox6", "証明高等学校")
                            Ui.Type(f, "TextBox7", "校長")
                            Ui.Type(f, "TextBox8", "署名太郎")
                            Ui.Type(f, "TextBox9", "証")
                            Ui.Type(f, "TextBox10", "7")
                        End Sub)
        ' The assertion runs after the first run has returned, so the typed settings are expected
        ' to be stored by then. The certificate id from Programs is the first column, for example
        ' 2|証明高等学校|校長|署名太郎|証|7.
        Assert.Equal({id & "|証明高等学校|校長|署名太郎|証|7"}, Db.Rows("SELECT * FROM m_syoumei"))
        Dim shown As String() = Nothing
        ' Range(6, 5) reads TextBox6 through TextBox10 in order, matching the five values typed in
        ' the first run.
        Db.Run(program, Sub(f) shown = Enumerable.Range(6, 5).Select(Function(i) Ui.Get(Of TextBox)(f, "TextBox" & i).Text).ToArray())
        Assert.Equal({"証明高等学校", "校長", "署名太郎", "証", "7"}, shown)
    End Sub

    <Theory>
    <MemberData(NameOf(Programs), DisableDiscoveryEnumeration:=True)>
    Public Sub FindsTheStudentWithItsIssueHistory(program As Type, id As Integer, title As String, student As String)
        Students()
        ' One row is logged under this certificate id and one under id + 1. Only number 5 is
        ' expected in the history, so the list must be limited to the program's own certificate;
        ' its date 2026年04月01日 is shown as 令和8年04月01日.
        Db.Query($"INSERT INTO m_syoumei_ri VALUES ({id}, 5, '1', '2026年04月01日', '{student}'), ({id + 1}, 6, '1', '2026年04月02日', '{student}')")
        Dim name As String = Nothing, history As String() = Nothing
        Db.Run(program, Sub(f)
                            Search(f, student)
                            name = Ui.Get(Of TextBox)(f, "TextBox2").Text
                            history = Ui.Items(f, "ListView1")
                        End Sub)
        ' Each program searches the student listed for it in Programs: the current student, or the
        ' graduate for 卒業証明書.
        Assert.Equal(If(student = "T09001", "証明一郎", "証明卒子"), name)
        Assert.Equal({"5|令和8年04月01日"}, history)
    End Sub

    <Theory>
    <MemberData(NameOf(Programs), DisableDiscoveryEnumeration:=True)>
    Public Sub IssuesNumberedCertificatesLogsAndPrintsThem(program As Type, id As Integer, title As String, student As String)
        Students()
        Db.Query($"INSERT INTO m_syoumei VALUES ({id}, '発行高等学校', '校長', '署名花子', '第', '1')")
        Dim first As String = Nothing, second As String = Nothing, history As String() = Nothing
        Db.Run(program, Sub(f)
                            Search(f, student)
                            ' Two issues in a row on an empty log are expected to be numbered 1
                            ' and 2; both get today's date, as the history check shows.
                            first = Ui.Printed(Sub() Ui.Click(f, "Button2"))
                            second = Ui.Printed(Sub() Ui.Click(f, "Button2"))
                            history = Ui.Items(f, "ListView1")
                        End Sub)
        ' The list and the page show dates in era form, while the table stores the Gregorian
        ' yyyy年MM月dd日 form, as the reprint test's row check shows.
        Dim today = DateTime.Today.ToString("gy年MM月dd日", Era)
        Assert.Equal({"証明書が発行されました。", "証明書が発行されました。"}, Ui.Messages)
        Assert.Equal({"1|" & today, "2|" & today}, history)
        Assert.Equal({id & "|1|" & student, id & "|2|" & student}, Db.Rows("SELECT syoumeiid, syoumeino, gakuid FROM m_syoumei_ri ORDER BY 2"))
        Dim page = String.Concat(Ui.Pages(first))
        Assert.Contains(title, page)
        ' The issue number is printed in full-width digits: number 1 as "１号", and the second issue
        ' as "２号".
        Assert.Contains("１号", page)
        ' The birth date prints in era form: 2007年04月01日 becomes 平成19年04月01日 and 2003年05月06日
        ' becomes 平成15年05月06日, with the name run on after 氏名.
        Assert.Contains(If(student = "T09001", "氏名証明一郎平成19年04月01日生", "氏名証明卒子平成15年05月06日生"), page)
        Assert.Contains("証明学科", page)
        Assert.Contains(today, page)
        Assert.Contains("発行高等学校", page)
        Assert.Contains("校長署名花子", page)
        Assert.Contains("２号", String.Concat(Ui.Pages(second)))
    End Sub

    <Theory>
    <MemberData(NameOf(Programs), DisableDiscoveryEnumeration:=True)>
    Public Sub ReprintsAndDeletesAHistoryRow(program As Type, id As Integer, title As String, student As String)
        Students()
        ' Numbers 41 and 42 belong to this student, while another 41 under the same certificate
        ' belongs to T09099. Deleting "41" for this student must therefore leave T09099's row in
        ' place.
        Db.Query($"INSERT INTO m_syoumei_ri VALUES ({id}, 41, '1', '2026年04月01日', '{student}'), ({id}, 42, '1', '2026年05月01日', '{student}'), ({id}, 41, '2', '2025年04月01日', 'T09099')")
        Db.Query($"INSERT INTO m_syoumei VALUES ({id}, '発行高等学校', '校長', '署名花子', '第', '1')")
        Dim reprinted As String = Nothing
        Db.Run(program, Sub(f)
                            Search(f, student)
                            ' Row 42 carries 2026年05月01日, so the reprint is expected to show 42
                            ' and that date in era form rather than today's.
                            Ui.Choose(f, "ListView1", "42")
                            reprinted = Ui.Printed(Sub() Ui.Click(f, "Button3"))
                            ' A blank issue after the reprint: logged with today's date, not the reprinted one.
                            Ui.Get(Of CheckBox)(f, "CheckBox1").Checked = True
                            ' With 42 the highest number in the log, this blank issue is expected
                            ' to be logged as 43.
                            Ui.Click(f, "Button2")
                            Ui.Choose(f, "ListView1", "41")
                            ' The delete asks 履歴を削除しますか？ first; the row check below shows that
                            ' only this student's 41 goes.
                            Ui.Click(f, "Button4")
                        End Sub)
        Assert.Equal({"証明書が再発行されました。", "証明書が発行されました。", "履歴を削除しますか？"}, Ui.Messages)
        Assert.Contains("４２号", String.Concat(Ui.Pages(reprinted)))
        Assert.Contains("令和8年05月01日", String.Concat(Ui.Pages(reprinted)))
        ' Ordered by number: T09099's 41 remains, 42 is unchanged, and the new 43 has today's
        ' Gregorian date.
        Assert.Equal({"41|2025年04月01日|T09099", "42|2026年05月01日|" & student, "43|" & DateTime.Today.ToString("yyyy年MM月dd日") & "|" & student},
                     Db.Rows("SELECT syoumeino, syoumeidate, gakuid FROM m_syoumei_ri ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub PicksAGraduateInForm2()
        Students()
        ' A second graduate whose birth date is blanked afterwards, so the Form2 listing must cope
        ' with an empty birth column.
        Db.Run(GetType(学生管理.Form1), Sub(f) Setup.EnterStudent(f, "T09003", "3", "2021", "誕生日無", "ショウメイ", "2003年01月01日", "証明学科", "3", "1組", "男", graduated:=True))
        Db.Query("UPDATE m_gakusei SET seinen = '' WHERE gakuid = 'T09003'")
        Dim listed As String() = Nothing, picked As String = Nothing
        ' The handler drives the dialog that Button5 brings up. Searching the kana ショウメイ is
        ' expected to list only the two graduates, not the current student T09001.
        Ui.OnDialog = Sub(dialog)
                          Ui.Type(dialog, "TextBox2", "ショウメイ")
                          Ui.Click(dialog, "Button3")
                          listed = Ui.Items(dialog, "ListView1")
                          Ui.Choose(dialog, "ListView1", "T09002")
                          Ui.Click(dialog, "Button1")
                      End Sub
        Try
            Db.Run(GetType(卒業証明書発行.Form1), Sub(f)
                                                  Ui.Click(f, "Button5")
                                                  picked = Ui.Get(Of TextBox)(f, "TextBox1").Text
                                              End Sub)
        Finally
            ' Cleared in Finally, so a failure inside the run still leaves no handler for the
            ' tests that follow.
            Ui.OnDialog = Nothing
        End Try
        ' T09003's row keeps an empty birth column and ends after the year 2021. T09002 shows both
        ' dates in era form, for example 2024年03月15日 as 令和6年03月15日.
        Assert.Equal({"T09002|証明卒子|ｼｮｳﾒｲ|平成15年05月06日|2021|令和6年03月15日", "T09003|誕生日無|ｼｮｳﾒｲ||2021"}, listed)
        Assert.Equal("T09002", picked)
    End Sub

End Class
