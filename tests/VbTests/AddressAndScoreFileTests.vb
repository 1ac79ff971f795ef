Imports System.IO

''' <summary>028 学生住所ファイル出力 and 021 成績ファイル出力.</summary>
Public Class AddressAndScoreFileTests

    ''' <summary>
    ''' Registers two year-1 students of department A8 and gives them addresses of different types:
    ''' T28001 gets a full add_id 0 row and T28002 only an add_id 1 row. The T28% rows are deleted
    ''' first so that repeated runs do not duplicate keys.
    ''' </summary>
    Private Shared Sub AddressStudents()
        Setup.Department("A8", "住所出力学科")
        Db.Run(GetType(学生管理.Form1), Sub(f)
                                          Setup.EnterStudent(f, "T28001", "1", "2026", "住所一郎", "ジュウショ", "2008年04月01日", "住所出力学科", "1", "1組", "男")
                                          Setup.EnterStudent(f, "T28002", "2", "2026", "住所二郎", "ジュウショ", "2008年05月01日", "住所出力学科", "1", "1組", "男")
                                      End Sub)
        Db.Query("DELETE FROM m_add WHERE gakuid LIKE 'T28%'")
        ' The third address field '1-1, 2F' contains a comma, so the CSV export test expects it
        ' quoted. The empty ninth value is the second phone number, which appears as an empty
        ' column between the phone and the mail address.
        Db.Query("INSERT INTO m_add VALUES ('T28001', 0, '住所一郎', '100-0001', '東京都', '千代田区', '1-1, 2F', '03-0000-0001', '', 'ichiro@example.jp'), " &
                 "('T28002', 1, '住所保護者', '200-0002', '神奈川県', '', '', '', '', '')")
    End Sub

    ''' <summary>
    ''' Expected ListView1 rows, with columns joined by "|". The third column (コース・専攻) is empty, and
    ''' the kana comes out half-width even though ジュウショ was entered. T28002 keeps blank address
    ''' columns because its only address row has add_id 1, while the search below picks 学生住所, whose
    ''' data matches the add_id 0 row of T28001.
    ''' </summary>
    Private Shared ReadOnly Addresses As String() = {
        "2026|住所出力学科||1|1組|1|T28001|住所一郎|ｼﾞｭｳｼｮ|住所一郎|100-0001|東京都|千代田区|1-1, 2F|03-0000-0001||ichiro@example.jp",
        "2026|住所出力学科||1|1組|2|T28002|住所二郎|ｼﾞｭｳｼｮ||||||||"}

    ''' <summary>
    ''' Both address tests use this search, so the export is checked against exactly the list that
    ''' the listing test asserts.
    ''' </summary>
    Private Shared Sub SearchAddresses(f As Form)
        Ui.Choose(f, "ComboBox4", "学生住所")
        Ui.Choose(f, "ComboBox1", "住所出力学科")
        Ui.Click(f, "Button3")
    End Sub

    <Fact>
    Public Sub ListsTheStudentsWithTheAddressOfTheChosenType()
        AddressStudents()
        Dim listed As String() = Nothing
        Db.Run(GetType(学生住所ファイル出力.Form1), Sub(f)
                                                    SearchAddresses(f)
                                                    listed = Ui.Items(f, "ListView1")
                                                End Sub)
        Assert.Equal(Addresses, listed)
    End Sub

    <Fact>
    Public Sub ExportsTheAddressListWithItsHeader()
        AddressStudents()
        ' A fresh GUID name keeps a repeated or parallel run from reading an older export; the
        ' assertion below reads this path back.
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        Ui.Files.Enqueue(file)
        Db.Run(GetType(学生住所ファイル出力.Form1), Sub(f)
                                                    SearchAddresses(f)
                                                    ' With CheckBox1 checked, the exported file is
                                                    ' expected to begin with the header line asserted
                                                    ' below.
                                                    Ui.Get(Of CheckBox)(f, "CheckBox1").Checked = True
                                                    Ui.Click(f, "Button1")
                                                End Sub)
        Assert.Equal({"ファイルを出力しました。"}, Ui.Messages)
        Assert.Equal({"入学年度,学科,コース・専攻,学年,クラス,No,学生番号,学生氏名,カナ氏名,宛先,郵便番号,住所１,住所２,住所３,電話番号１,電話番号２,メールアドレス"}.
                     Concat(Addresses.Select(Function(r) r.Replace("1-1, 2F", """1-1, 2F""").Replace("|", ","))), IO.File.ReadAllLines(file))
    End Sub

    ''' <summary>Two students of pattern 01, whose only subject is FA001; one has a score.</summary>
    Private Shared Sub ScoreStudents()
        Setup.Department("F1", "成績出力学科")
        Setup.Subject("FA001", "出力国語")
        Db.Run(GetType(学生管理.Form1), Sub(f)
                                          Setup.EnterStudent(f, "T21001", "1", "2025", "成績一郎", "セイセキ", "2007年04月01日", "成績出力学科", "2", "1組", "男")
                                          Setup.EnterStudent(f, "T21002", "2", "2025", "成績二郎", "セイセキ", "2007年05月01日", "成績出力学科", "2", "1組", "男")
                                      End Sub)
        Db.Query("UPDATE m_gakusei SET risyu_p_id = '01' WHERE gakuid LIKE 'T21%'")
        ' Clearing every pattern 01 row before inserting FA001 makes it the pattern's only
        ' subject, whatever earlier tests left there.
        Db.Query("DELETE FROM t_risyuu WHERE risyu_p_id = '01'")
        ' The 2 and 必 inserted here reappear as the last two columns (必選, 学年) of each expected
        ' score row.
        Db.Query("INSERT INTO t_risyuu VALUES ('01', 'FA001', 2, '必')")
        Db.Query("DELETE FROM m_seiseki WHERE gakuid LIKE 'T21%'")
        ' Only T21001 gets a score, so T21002 is expected in the list with an empty 点数 column.
        Db.Query("INSERT INTO m_seiseki VALUES ('T21001', 'FA001', '必', 2, 85)")
    End Sub

    ''' <summary>
    ''' No button is clicked here, yet the listing test reads ListView1 right after this, so
    ''' choosing the class is expected to fill the list.
    ''' </summary>
    Private Shared Sub SearchScores(f As Form)
        Ui.Choose(f, "ComboBox1", "履修パターン1")
        Ui.Choose(f, "ComboBox2", "出力国語")
        Ui.Choose(f, "ComboBox3", "成績出力学科")
        Ui.Choose(f, "ComboBox4", "2")
        Ui.Choose(f, "ComboBox5", "1組")
    End Sub

    ''' <summary>
    ''' Columns are subject, subject name, No, student id, name, score, 必選 and year; the second
    ''' row's score is empty because that student has no m_seiseki row.
    ''' </summary>
    Private Shared ReadOnly Scores As String() = {"FA001|出力国語|1|T21001|成績一郎|85|必|2", "FA001|出力国語|2|T21002|成績二郎||必|2"}

    <Fact>
    Public Sub ListsAClassesScoresInASubject()
        ScoreStudents()
        Dim listed As String() = Nothing
        Db.Run(GetType(成績ファイル出力.Form1), Sub(f)
                                                SearchScores(f)
                                                listed = Ui.Items(f, "ListView1")
                                            End Sub)
        Assert.Equal(Scores, listed)
    End Sub

    <Fact>
    Public Sub ExportsTheScoresWithTheirHeader()
        ScoreStudents()
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        Ui.Files.Enqueue(file)
        Db.Run(GetType(成績ファイル出力.Form1), Sub(f)
                                                SearchScores(f)
                                                Ui.Click(f, "Button1")
                                            End Sub)
        Assert.Equal({"ファイルを出力しました。"}, Ui.Messages)
        ' No field contains a comma, so each expected data line is just the Scores row with "|"
        ' replaced by ",", after the header; no checkbox is set here.
        Assert.Equal({"科目,科目名,No,学生番号,学生氏名,点数,必選,学年"}.Concat(Scores.Select(Function(r) r.Replace("|", ","))), IO.File.ReadAllLines(file))
    End Sub

End Class
