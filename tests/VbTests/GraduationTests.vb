''' <summary>029 卒業処理: search current students, set each row's or every row's status and date, 登録.</summary>
Public Class GraduationTests

    ''' <summary>
    ''' Two year-3 students and one year-2 student. The grade-3 search lists only T29001 and T29002,
    ''' and T29003 serves as the row that must stay unchanged.
    ''' </summary>
    Private Shared Sub Students()
        Setup.Department("U1", "卒業学科")
        Db.Run(GetType(学生管理.Form1), Sub(f)
                                          Setup.EnterStudent(f, "T29001", "1", "2023", "卒業一郎", "ソツギョウ", "2005年04月01日", "卒業学科", "3", "1組", "男")
                                          Setup.EnterStudent(f, "T29002", "2", "2023", "卒業二郎", "ソツギョウ", "2005年05月01日", "卒業学科", "3", "1組", "男")
                                          Setup.EnterStudent(f, "T29003", "1", "2024", "在学三郎", "ザイガク", "2006年06月01日", "卒業学科", "2", "1組", "男")
                                      End Sub)
    End Sub

    Private Shared Sub Search(f As Form)
        Ui.Choose(f, "ComboBox1", "卒業学科")
        Ui.Choose(f, "ComboBox2", "3")
        Ui.Click(f, "Button3")
    End Sub

    <Fact>
    Public Sub ListsTheCurrentStudentsOfAGrade()
        Students()
        Dim listed As String() = Nothing
        Db.Run(GetType(卒業処理.Form1), Sub(f)
                                          Search(f)
                                          listed = Ui.Items(f, "ListView1")
                                      End Sub)
        ' Columns are id, name, status code, status label and date; an unprocessed student shows
        ' 0, 在学 and an empty date.
        Assert.Equal({"T29001|卒業一郎|0|在学|", "T29002|卒業二郎|0|在学|"}, listed)
    End Sub

    <Fact>
    Public Sub GraduatesTheRowSetInItsComboWithTheDateSetForAll()
        Students()
        Dim listed As String() = Nothing
        Db.Run(GetType(卒業処理.Form1), Sub(f)
                                          Search(f)
                                          ' ComboBox4 sets only the chosen row's status, while
                                          ' Button4 applies the typed date to every listed row. So
                                          ' T29001 gets the date but stays 0 在学, and T29002
                                          ' becomes 1 卒業.
                                          Ui.Choose(f, "ListView1", "T29002")
                                          Ui.Choose(f, "ComboBox4", "卒業")
                                          Ui.Type(f, "MaskedTextBox1", "2026年03月15日")
                                          Ui.Click(f, "Button4")
                                          listed = Ui.Items(f, "ListView1")
                                          Ui.Click(f, "Button1")
                                      End Sub)
        Assert.Equal({"T29001|卒業一郎|0|在学|2026年03月15日", "T29002|卒業二郎|1|卒業|2026年03月15日"}, listed)
        Assert.Equal({"登録しました。"}, Ui.Messages)
        ' T29003 was never listed, so it keeps status 0 and an empty date after 登録.
        Assert.Equal({"T29001|0|2026年03月15日", "T29002|1|2026年03月15日", "T29003|0|"},
                     Db.Rows("SELECT gakuid, sotsuid, sotsudate FROM m_gakusei WHERE gakuid LIKE 'T29%' ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub GraduatesEveryListedRow()
        Students()
        Db.Run(GetType(卒業処理.Form1), Sub(f)
                                          Search(f)
                                          ' ComboBox5 with Button2 sets the status of every listed
                                          ' row at once. No date is typed here, so only sotsuid is
                                          ' checked.
                                          Ui.Choose(f, "ComboBox5", "卒業")
                                          Ui.Click(f, "Button2")
                                          Ui.Click(f, "Button1")
                                      End Sub)
        Assert.Equal({"T29001|1", "T29002|1", "T29003|0"}, Db.Rows("SELECT gakuid, sotsuid FROM m_gakusei WHERE gakuid LIKE 'T29%' ORDER BY 1"))
    End Sub

End Class
