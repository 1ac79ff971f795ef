''' <summary>Scores: 008 成績管理（科目別）, 019 成績管理（学生別）, 024 成績管理（卒業生）.</summary>
Public Class ScoreTests

    ''' <summary>
    ''' Pattern 02 holds RA001 and RA002 (year 1, 必); two current students and a graduate of the
    ''' department follow it. Only the first student has a score so far (RA001: 70).
    ''' </summary>
    Private Shared Sub Students()
        Setup.Department("R1", "成績学科")
        Setup.Subject("RA001", "成績国語")
        Setup.Subject("RA002", "成績数学")
        ' T08001 and T08002 are in year 1, class 1組, and T08003 is in year 3 and entered as
        ' graduated. Only T08003's kana starts with ソツ, which is what Graduate() searches by.
        Db.Run(GetType(学生管理.Form1), Sub(f)
                                          Setup.EnterStudent(f, "T08001", "1", "2026", "成績一子", "セイセキ", "2008年04月01日", "成績学科", "1", "1組", "女")
                                          Setup.EnterStudent(f, "T08002", "2", "2026", "成績二郎", "セイセキ", "2008年05月01日", "成績学科", "1", "1組", "男")
                                          Setup.EnterStudent(f, "T08003", "3", "2020", "卒業成績", "ソツセイ", "2002年06月01日", "成績学科", "3", "1組", "男", graduated:=True)
                                      End Sub)
        ' All three students follow pattern 02, so every subject list in these tests comes from
        ' its t_risyuu rows.
        Db.Query("UPDATE m_gakusei SET risyu_p_id = '02' WHERE gakuid LIKE 'T080%'")
        Db.Query("DELETE FROM t_risyuu WHERE risyu_p_id = '02'")
        ' RA001 is stored as year 1 and 必, and RA002 as year 1 and 選. The lists and stored scores
        ' below carry these values.
        Db.Query("INSERT INTO t_risyuu VALUES ('02', 'RA001', 1, '必'), ('02', 'RA002', 1, '選')")
        Db.Query("DELETE FROM m_seiseki WHERE gakuid LIKE 'T080%'")
        ' T08001's RA001 score of 70 is the only score to begin with, so every other score cell
        ' starts blank.
        Db.Query("INSERT INTO m_seiseki VALUES ('T08001', 'RA001', '必', 1, 70)")
    End Sub

    ''' <summary>Edits the score cell of a row as a user does: click the row, type, Enter.</summary>
    Private Shared Sub Score(f As Form, row As String, value As String)
        ' The row argument is the text of an item's first column: a row number in the subject
        ' list, or a subject ID in the student lists.
        Ui.Choose(f, "ListView1", row)
        Ui.MouseClick(f, "ListView1")
        Ui.Type(f, "TextBox1", value)
        Ui.Press(f, "TextBox1", ChrW(13))
    End Sub

    Private Shared Function Scores() As String()
        ' The rows are ordered by student and then by subject, which is the order the expected
        ' arrays follow.
        Return Db.Rows("SELECT gakuid, kamokuid, r_kubun, r_gakunen, tensu FROM m_seiseki WHERE gakuid LIKE 'T080%' ORDER BY 1, 2")
    End Function

    Private Shared Sub BySubject(f As Form)
        ' Pattern 2, subject 成績国語 and 成績学科 year 1, class 1組 pick out T08001 and T08002. T08003 is
        ' in year 3, so it is not listed.
        Ui.Choose(f, "ComboBox1", "履修パターン2")
        Ui.Choose(f, "ComboBox2", "成績国語")
        Ui.Choose(f, "ComboBox3", "成績学科")
        Ui.Choose(f, "ComboBox4", "1")
        Ui.Choose(f, "ComboBox5", "1組")
    End Sub

    <Fact>
    Public Sub ListsAClassWithItsScoresInASubject()
        Students()
        Dim listed As String() = Nothing
        Db.Run(GetType(成績管理_科目別_.Form1), Sub(f)
                                                BySubject(f)
                                                listed = Ui.Items(f, "ListView1")
                                            End Sub)
        ' The columns are number, ID, name, score, year and 必/選. T08002 has no stored score, so
        ' its score cell is empty.
        Assert.Equal({"1|T08001|成績一子|70|1|必", "2|T08002|成績二郎||1|必"}, listed)
    End Sub

    <Fact>
    Public Sub RegistersTheScoresEditedInTheSubjectList()
        Students()
        Db.Run(GetType(成績管理_科目別_.Form1), Sub(f)
                                                BySubject(f)
                                                Score(f, "1", "90")
                                                ' T08002 had no RA001 row, so registering is
                                                ' expected to insert one with the pattern's year 1
                                                ' and 必, while T08001's 70 becomes 90.
                                                Score(f, "2", "55")
                                                Ui.Click(f, "Button1")
                                            End Sub)
        Assert.Equal({"登録しました。"}, Ui.Messages)
        Assert.Equal({"T08001|RA001|必|1|90", "T08002|RA001|必|1|55"}, Scores())
        Dim listed As String() = Nothing
        ' Reopening the form shows the list reading the stored 90 and 55 back.
        Db.Run(GetType(成績管理_科目別_.Form1), Sub(f)
                                                BySubject(f)
                                                listed = Ui.Items(f, "ListView1")
                                            End Sub)
        Assert.Equal({"1|T08001|成績一子|90|1|必", "2|T08002|成績二郎|55|1|必"}, listed)
    End Sub

    Private Shared Sub ByStudent(f As Form, id As String)
        Ui.Choose(f, "ComboBox3", "成績学科")
        Ui.Choose(f, "ComboBox4", "1")
        Ui.Choose(f, "ComboBox5", "1組")
        ' Assigning Selected on every item selects only the item whose ID column, SubItems(1),
        ' matches the ID and clears all the others.
        For Each item As ListViewItem In Ui.Get(Of ListView)(f, "ListView2").Items
            item.Selected = item.SubItems(1).Text = id
        Next
    End Sub

    <Fact>
    Public Sub ListsAStudentsSubjectsWithScores()
        Students()
        Dim classList As String() = Nothing, subjects As String() = Nothing
        Db.Run(GetType(成績管理_学生別_.Form1), Sub(f)
                                                ByStudent(f, "T08001")
                                                classList = Ui.Items(f, "ListView2")
                                                subjects = Ui.Items(f, "ListView1")
                                            End Sub)
        Assert.Equal({"1|T08001|成績一子", "2|T08002|成績二郎"}, classList)
        ' The student's subjects come from pattern 02. RA002 has no score yet, so its cell is
        ' blank.
        Assert.Equal({"RA001|成績国語|70|1|必", "RA002|成績数学||1|選"}, subjects)
    End Sub

    <Fact>
    Public Sub RegistersTheScoresEditedInTheStudentsList()
        Students()
        Db.Run(GetType(成績管理_学生別_.Form1), Sub(f)
                                                ByStudent(f, "T08002")
                                                Score(f, "RA001", "65")
                                                ' -1 is accepted and stored like any other number.
                                                ' The report tests leave such a row out of the
                                                ' printed page.
                                                Score(f, "RA002", "-1")
                                                Ui.Click(f, "Button1")
                                            End Sub)
        Assert.Equal({"登録しました。"}, Ui.Messages)
        ' T08001's 70 stays as it was while T08002 gains rows for both subjects.
        Assert.Equal({"T08001|RA001|必|1|70", "T08002|RA001|必|1|65", "T08002|RA002|選|1|-1"}, Scores())
    End Sub

    <Fact>
    Public Sub KeepsTheStoredScoreOfATypedScoreThatIsNoNumber()
        Students()
        Dim saved As New List(Of String)
        Db.Run(GetType(成績管理_科目別_.Form1), Sub(f)
                                                BySubject(f)
                                                ' "-" here, and "7-0" and the graduate's "-" below,
                                                ' are not numbers. The form still reports 登録しました。
                                                ' each time, but those cells leave stored scores
                                                ' unchanged: T08001 keeps 70, and the graduate gets
                                                ' no RA002 row.
                                                Score(f, "1", "-")
                                                Score(f, "2", "55")
                                                Ui.Click(f, "Button1")
                                            End Sub)
        saved.AddRange(Ui.Messages)
        Db.Run(GetType(成績管理_学生別_.Form1), Sub(f)
                                                ByStudent(f, "T08001")
                                                Score(f, "RA001", "7-0")
                                                Ui.Click(f, "Button1")
                                            End Sub)
        saved.AddRange(Ui.Messages)
        Db.Run(GetType(成績管理_卒業生_.Form1), Sub(f)
                                                Graduate(f)
                                                ' The graduate's 60 is a number, so it is stored
                                                ' with the pattern's year 1 and 必.
                                                Score(f, "RA001", "60")
                                                Score(f, "RA002", "-")
                                                Ui.Click(f, "Button1")
                                            End Sub)
        saved.AddRange(Ui.Messages)
        Assert.Equal({"登録しました。", "登録しました。", "登録しました。"}, saved)
        Assert.Equal({"T08001|RA001|必|1|70", "T08002|RA001|必|1|55", "T08003|RA001|必|1|60"}, Scores())
    End Sub

    <Fact>
    Public Sub TurnsSavingOffWhenTheStudentIsDeselected()
        Students()
        Dim studentSaving, graduateSaving As Boolean
        Db.Run(GetType(成績管理_学生別_.Form1), Sub(f)
                                                ByStudent(f, "T08001")
                                                ' Deselecting the student is expected to turn
                                                ' Button1 off in both forms, so scores cannot be
                                                ' saved without a chosen student.
                                                Ui.Choose(f, "ListView2", "")
                                                studentSaving = Ui.Get(Of Button)(f, "Button1").Enabled
                                            End Sub)
        Db.Run(GetType(成績管理_卒業生_.Form1), Sub(f)
                                                Graduate(f)
                                                Ui.Choose(f, "ListView2", "")
                                                graduateSaving = Ui.Get(Of Button)(f, "Button1").Enabled
                                            End Sub)
        Assert.False(studentSaving)
        Assert.False(graduateSaving)
    End Sub

    <Fact>
    Public Sub SearchesGraduatesOnlyWithACourse()
        Students()
        Dim graduates As String() = Nothing
        ' With a course row for R1, a search by department alone is expected to find no graduate.
        ' The Finally block removes the row even if the run fails, so later graduate searches do
        ' not see it.
        Db.Query("INSERT INTO m_course VALUES ('R1', '01', '成績コース')")
        Try
            Db.Run(GetType(成績管理_卒業生_.Form1), Sub(f)
                                                    Ui.Choose(f, "ComboBox3", "成績学科")
                                                    Ui.Click(f, "Button2")
                                                    graduates = Ui.Items(f, "ListView2")
                                                End Sub)
        Finally
            Db.Query("DELETE FROM m_course WHERE gakkaid = 'R1'")
        End Try
        Assert.Empty(graduates)
    End Sub

    Private Shared Sub Graduate(f As Form)
        Ui.Choose(f, "ComboBox3", "成績学科")
        ' ソツ matches only T08003's kana ソツセイ, so the search lists a single graduate and row 3 can
        ' then be chosen.
        Ui.Type(f, "TextBox2", "ソツ")
        Ui.Click(f, "Button2")
        Ui.Choose(f, "ListView2", "3")
    End Sub

    <Fact>
    Public Sub SearchesGraduatesAndListsTheChosenOnesSubjects()
        Students()
        Dim graduates As String() = Nothing, subjects As String() = Nothing
        Db.Run(GetType(成績管理_卒業生_.Form1), Sub(f)
                                                Graduate(f)
                                                graduates = Ui.Items(f, "ListView2")
                                                subjects = Ui.Items(f, "ListView1")
                                            End Sub)
        Assert.Equal({"3|T08003|卒業成績"}, graduates)
        ' The graduate has no scores yet, so both score cells are blank, and the subjects come
        ' from pattern 02.
        Assert.Equal({"RA001|成績国語||1|必", "RA002|成績数学||1|選"}, subjects)
    End Sub

    <Fact>
    Public Sub RegistersAGraduatesEditedScores()
        Students()
        Db.Run(GetType(成績管理_卒業生_.Form1), Sub(f)
                                                Graduate(f)
                                                ' Only RA002 is edited. RA001 is left blank and is
                                                ' not stored, so the result adds T08003's RA002
                                                ' score of 88 beside T08001's untouched 70.
                                                Score(f, "RA002", "88")
                                                Ui.Click(f, "Button1")
                                            End Sub)
        Assert.Equal({"登録しました。"}, Ui.Messages)
        Assert.Equal({"T08001|RA001|必|1|70", "T08003|RA002|選|1|88"}, Scores())
    End Sub

End Class
