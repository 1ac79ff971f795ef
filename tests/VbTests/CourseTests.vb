''' <summary>017 コース・専攻マスタメンテナンス: courses of a department, register/update, delete.</summary>
Public Class CourseTests

    ''' <summary>
    ''' The department is chosen before any drive step because the course list and every entry
    ''' belong to the chosen department.
    ''' </summary>
    Private Shared Sub Run(department As String, drive As Action(Of Form))
        Db.Run(GetType(コース_専攻マスタメンテナンス.Form1), Sub(f)
                                                                  Ui.Choose(f, "ComboBox1", department)
                                                                  drive(f)
                                                              End Sub)
    End Sub

    <Fact>
    Public Sub RegistersUpdatesAndListsTheCoursesOfADepartment()
        Setup.Department("C1", "コース学科1")
        Setup.Department("C2", "コース学科2")
        Dim first As String() = Nothing, second As String() = Nothing
        Run("コース学科1", Sub(f)
                              Setup.Enter(f, "01", "普通コース")
                              Setup.Enter(f, "02", "特進コース")
                              ' Entering an existing id again replaces its name (普通コース becomes
                              ' 総合コース) without any message, as Assert.Empty shows.
                              Setup.Enter(f, "01", "総合コース")
                              first = Ui.Items(f, "ListBox1")
                              ' Switching the department is expected to show only that
                              ' department's courses, so id 01 can be used again under C2.
                              Ui.Choose(f, "ComboBox1", "コース学科2")
                              Setup.Enter(f, "01", "別学科コース")
                              second = Ui.Items(f, "ListBox1")
                          End Sub)
        Assert.Empty(Ui.Messages)
        ' List entries are formatted as the id, two spaces, then the name, sorted by id.
        Assert.Equal({"01  総合コース", "02  特進コース"}, first)
        Assert.Equal({"01  別学科コース"}, second)
        Assert.Equal({"C1|01|総合コース", "C1|02|特進コース", "C2|01|別学科コース"},
                     Db.Rows("SELECT gakkaid, courseid, co_name FROM m_course WHERE gakkaid IN ('C1','C2') ORDER BY 1, 2"))
    End Sub

    <Fact>
    Public Sub RefusesAShortIdTheReservedIdAndAnEmptyName()
        Setup.Department("C3", "コース学科3")
        Run("コース学科3", Sub(f)
                              ' Three rejected inputs in turn: an id of one character, the id 00
                              ' and an empty name. Each shows its own message, and no row is saved
                              ' for C3.
                              Setup.Enter(f, "1", "短いコース")
                              Setup.Enter(f, "00", "予約コース")
                              Setup.Enter(f, "03", "")
                          End Sub)
        Assert.Equal({"コース・専攻IDは、２字入力してください。",
                      "コース・専攻ID('00')は、予約されています。他のIDを入力してください。",
                      "コース・専攻名に文字入力してください。"}, Ui.Messages)
        Assert.Empty(Db.Rows("SELECT * FROM m_course WHERE gakkaid = 'C3'"))
    End Sub

    <Fact>
    Public Sub DeletesTheSelectedCourse()
        Setup.Department("C4", "コース学科4")
        Dim listed As String() = Nothing
        Run("コース学科4", Sub(f)
                              Setup.Enter(f, "01", "消えるコース")
                              Setup.Enter(f, "02", "残るコース")
                              ' The course is chosen by its displayed text in the "id  name" form,
                              ' before Button2 removes it.
                              Ui.Choose(f, "ListBox1", "01  消えるコース")
                              Ui.Click(f, "Button2")
                              listed = Ui.Items(f, "ListBox1")
                          End Sub)
        Assert.Equal({"02  残るコース"}, listed)
        Assert.Equal({"02"}, Db.Rows("SELECT courseid FROM m_course WHERE gakkaid = 'C4'"))
    End Sub

End Class
