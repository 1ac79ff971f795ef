Imports System.IO

''' <summary>004 学生情報ファイル出力 and 005 学生情報ファイル入力.</summary>
Public Class StudentFileTests

    ''' <summary>
    ''' Builds the fixture for both export tests: a department, prefecture and school, then three
    ''' students entered through 学生管理, two current and one graduate; only T04001 is given the
    ''' school, so only its row ends with H61001 and 出力高校.
    ''' </summary>
    Private Shared Sub Students()
        Setup.Department("E1", "出力学科")
        Setup.Prefecture("61", "出力県")
        Setup.School("H61001", "出力県", "出力高校")
        Db.Run(GetType(学生管理.Form1), Sub(f)
                                          Setup.EnterStudent(f, "T04001", "1", "2026", "出力一郎", "シュツリョク", "2008年04月01日", "出力学科", "1", "1組", "男", school:="H61001")
                                          Setup.EnterStudent(f, "T04002", "2", "2026", "出力花子", "シュツリョク", "2008年05月01日", "出力学科", "1", "2組", "女")
                                          Setup.EnterStudent(f, "T04003", "3", "2020", "及川卒業", "オイカワ", "2002年06月01日", "出力学科", "3", "1組", "男", graduated:=True)
                                      End Sub)
    End Sub

    ''' <summary>
    ''' Expected list rows for the current students, columns joined by "|" in the export header's
    ''' order: the course, admission date and graduation date columns are empty, kana shows
    ''' half-width, 在学 marks a current student, and T04002's school columns are blank.
    ''' </summary>
    Private Shared ReadOnly Current As String() = {
        "2026|出力学科||1|1組|1|T04001|出力一郎|ｼｭﾂﾘｮｸ|2008年04月01日|在学|男|||H61001|出力高校",
        "2026|出力学科||1|2組|2|T04002|出力花子|ｼｭﾂﾘｮｸ|2008年05月01日|在学|女||||"}

    <Fact>
    Public Sub SearchesCurrentStudentsAndGraduatesByKana()
        Students()
        Dim current As String() = Nothing, graduates As String() = Nothing
        ' Both searches share one window, so the graduate search keeps ComboBox1 on 出力学科 and adds
        ' the kana prefix オイ on the 卒業生 tab; only T04003 matches.
        Db.Run(GetType(学生情報ファイル出力.Form1), Sub(f)
                                                    Ui.Choose(f, "ComboBox1", "出力学科")
                                                    Ui.Click(f, "Button3")
                                                    current = Ui.Items(f, "ListView1")
                                                    Ui.Choose(f, "TabControl1", "卒業生")
                                                    Ui.Type(f, "TextBox2", "オイ")
                                                    Ui.Click(f, "Button3")
                                                    graduates = Ui.Items(f, "ListView1")
                                                End Sub)
        Assert.Equal(Current, current)
        Assert.Equal({"2020|出力学科||3|1組|3|T04003|及川卒業|ｵｲｶﾜ|2002年06月01日|卒業|男||||"}, graduates)
    End Sub

    <Fact>
    Public Sub ExportsTheListWithOrWithoutItsHeader()
        Students()
        ' Each export takes the next queued file name, so the first Button1 press, with CheckBox1
        ' ticked, writes to withHeader and the second to without.
        Dim withHeader = Path.GetTempFileName(), without = Path.GetTempFileName()
        Ui.Files.Enqueue(withHeader)
        Ui.Files.Enqueue(without)
        Db.Run(GetType(学生情報ファイル出力.Form1), Sub(f)
                                                    Ui.Choose(f, "ComboBox1", "出力学科")
                                                    Ui.Click(f, "Button3")
                                                    Ui.Get(Of CheckBox)(f, "CheckBox1").Checked = True
                                                    Ui.Click(f, "Button1")
                                                    Ui.Get(Of CheckBox)(f, "CheckBox1").Checked = False
                                                    Ui.Click(f, "Button1")
                                                End Sub)
        ' The file holds the list columns comma-separated: "2026|出力学科||1|…" becomes
        ' "2026,出力学科,,1,…", so empty columns stay as adjacent commas.
        Dim rows = Current.Select(Function(r) r.Replace("|", ",")).ToArray()
        Assert.Equal({"入学年度,学科,コース・専攻,学年,クラス,No,学生番号,学生氏名,カナ氏名,生年月日,在・卒,性別,入学年月日,卒業年月日,高校ID,高校名"}.Concat(rows),
                     File.ReadAllLines(withHeader))
        Assert.Equal(rows, File.ReadAllLines(without))
    End Sub

    ''' <summary>
    ''' Shared start of the import tests: writes lines to a fresh temp file, queues it as the file
    ''' to open, chooses 入力学科, grade 2 and class 3組, ticks CheckBox1 and reads the file with
    ''' Button1, then passes the same open window to drive; grade 2 and 3組 reappear in the stored
    ''' rows as gakunen 2 and classid 03.
    ''' </summary>
    Private Shared Sub Import(lines As String, drive As Action(Of Form))
        Setup.Department("E2", "入力学科")
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllText(file, lines)
        Ui.Files.Enqueue(file)
        Db.Run(GetType(学生情報ファイル入力.Form1), Sub(f)
                                                    Ui.Choose(f, "ComboBox1", "入力学科")
                                                    Ui.Choose(f, "ComboBox2", "2")
                                                    Ui.Choose(f, "ComboBox3", "3組")
                                                    Ui.Get(Of CheckBox)(f, "CheckBox1").Checked = True
                                                    Ui.Click(f, "Button1")
                                                    drive(f)
                                                End Sub)
    End Sub

    ''' <summary>
    ''' Header of the import format, 11 columns; the error messages below number rows from the first
    ''' line after it, so the second data line is 2行目.
    ''' </summary>
    Private Const Header = "入学年度,No,学生番号,学生氏名,カナ氏名,生年月日,在・卒,性別,入学年月日,卒業年月日,高校ID" & vbCrLf

    <Fact>
    Public Sub ReadsACsvIntoThePreviewAndRegistersIt()
        Dim preview As String() = Nothing
        ' The first row has hiragana kana and the second full-width katakana, yet both become
        ' ﾆｭｳﾘｮｸ; the second row has only 10 columns and no 高校ID, and is still accepted.
        Import(Header & "2025,1,T05001,入力一郎,にゅうりょく,2007年04月01日,在学,男,2025年04月01日,,H61001" & vbCrLf &
               "2021,2,T05002,入力二郎,ニュウリョク,2003年05月01日,卒業,男,2021年04月01日,2024年03月15日" & vbCrLf,
               Sub(f)
                   preview = Ui.Items(f, "ListView1")
                   Ui.Click(f, "Button2")
               End Sub)
        Assert.Equal({"2025|1|T05001|入力一郎|ﾆｭｳﾘｮｸ|2007年04月01日|在学|男|2025年04月01日||H61001",
                      "2021|2|T05002|入力二郎|ﾆｭｳﾘｮｸ|2003年05月01日|卒業|男|2021年04月01日|2024年03月15日|"}, preview)
        Assert.Equal({"登録しました。"}, Ui.Messages)
        ' Stored values show the mapping: gakkaid E2 from the chosen department, courseid 00 with
        ' no course, classid 03 from 3組, sotsuid 0 for 在学 and 1 for 卒業, jyoutai 0 for both.
        Assert.Equal({"T05001|E2|00|03|入力一郎|ﾆｭｳﾘｮｸ|2007年04月01日|男|2025年04月01日||2|2025|1|0|H61001|0",
                      "T05002|E2|00|03|入力二郎|ﾆｭｳﾘｮｸ|2003年05月01日|男|2021年04月01日|2024年03月15日|2|2021|2|1||0"},
                     Db.Rows("SELECT gakuid, gakkaid, courseid, classid, name, furigana, seinen, seibetsu, nyudate, sotsudate, gakunen, nendo, syu_no, sotsuid, koukouid, jyoutai " &
                             "FROM m_gakusei WHERE gakuid LIKE 'T050%' ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub KeepsTheStoredStudentOfARowThatDoesNotConvert()
        Dim stored = "SELECT gakuid, nendo, syu_no, name FROM m_gakusei WHERE gakuid IN ('T05005', 'T05006') ORDER BY 1"
        Db.Query("DELETE FROM m_gakusei WHERE gakuid IN ('T05005', 'T05006')")
        ' Seeded with nendo 2024 and syu_no 5 and 6, so unchanged values after the import prove
        ' neither row was replaced; row 1's 入学年度 R6 does not convert.
        Db.Query("INSERT INTO m_gakusei (gakuid, nendo, gakkaid, courseid, gakunen, classid, syu_no, name) VALUES ('T05005', 2024, 'E2', '00', 2, '03', 5, '入力五郎'), ('T05006', 2024, 'E2', '00', 2, '03', 6, '入力六郎')")
        ' Row 2 converts, but its name is longer than the column: its insert fails after the delete.
        Import(Header & "R6,5,T05005,入力五郎,ニュウリョク,2007年04月01日,在学,男,2025年04月01日,," & vbCrLf &
               "2024,6,T05006,入力六郎入力六郎入力六郎,ニュウリョク,2007年04月01日,在学,男,2025年04月01日,," & vbCrLf, Sub(f) Ui.Click(f, "Button2"))
        Assert.Equal({"T05005|2024|5|入力五郎", "T05006|2024|6|入力六郎"}, Db.Rows(stored))
        ' One message per failing row, numbered as data rows, each with the 登録できません prefix.
        Assert.Equal(2, Ui.Messages.Count)
        Assert.StartsWith("次のエラーが発生したため登録できません。1行目", Ui.Messages(0))
        Assert.StartsWith("次のエラーが発生したため登録できません。2行目", Ui.Messages(1))
    End Sub

    <Fact>
    Public Sub ReadsAFileOnlyOnceACourseIsChosen()
        Setup.Department("E3", "入力コース学科")
        Db.Query("DELETE FROM m_course WHERE gakkaid = 'E3'")
        ' A department with one course, so that choosing the course becomes a precondition for
        ' reading a file.
        Db.Query("INSERT INTO m_course VALUES ('E3', '01', '入力コース')")
        Dim withoutCourse, withCourse As Boolean
        Db.Run(GetType(学生情報ファイル入力.Form1), Sub(f)
                                                    Ui.Choose(f, "ComboBox1", "入力コース学科")
                                                    Ui.Choose(f, "ComboBox2", "2")
                                                    Ui.Choose(f, "ComboBox3", "3組")
                                                    withoutCourse = Ui.Get(Of Button)(f, "Button1").Enabled
                                                    Ui.Choose(f, "ComboBox10", "入力コース")
                                                    ' Grade and class are chosen again after the course,
                                                    ' so Button1 is checked with all four choices made.
                                                    Ui.Choose(f, "ComboBox2", "2")
                                                    Ui.Choose(f, "ComboBox3", "3組")
                                                    withCourse = Ui.Get(Of Button)(f, "Button1").Enabled
                                                End Sub)
        Assert.False(withoutCourse)
        Assert.True(withCourse)
    End Sub

    <Fact>
    Public Sub RefusesALineOfTooFewColumnsNamingIt()
        Dim registrable As Boolean
        Import(Header & "2025,3,T05003,入力三郎,ニュウリョク,2007年04月01日,在学,男,2025年04月01日,," & vbCrLf &
               "2025,4,T05004,入力四郎" & vbCrLf,
               Sub(f) registrable = Ui.Get(Of Button)(f, "Button2").Enabled)
        ' The short second line is refused at read time with the 入力できません prefix, and Button2 stays
        ' disabled, so even the valid first row cannot be registered.
        Assert.StartsWith("次のエラーが発生したため入力できません。2行目", Assert.Single(Ui.Messages))
        Assert.False(registrable)
    End Sub

End Class
