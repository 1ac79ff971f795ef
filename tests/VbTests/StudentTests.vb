''' <summary>027 学生管理: search, show, register/update, delete, addresses, history.</summary>
Public Class StudentTests

    ''' <summary>
    ''' Opens 学生管理 with the given steps; every test in this class drives this form through here.
    ''' </summary>
    Private Shared Sub Run(drive As Action(Of Form))
        Db.Run(GetType(学生管理.Form1), drive)
    End Sub

    ''' <summary>Chooses the department, searches current students and shows the one of that ID.</summary>
    Private Shared Sub Pick(f As Form, department As String, id As String)
        Ui.Choose(f, "ComboBox1", department)
        Ui.Click(f, "Button3")
        Dim list = Ui.Get(Of ListView)(f, "ListView1")
        ' Compares the second column, the student ID, and deselects every other row, so only the
        ' matching row stays selected.
        For Each item As ListViewItem In list.Items
            item.Selected = item.SubItems(1).Text = id
        Next
    End Sub

    ''' <summary>
    ''' Returns the student's row joined by "|", or Nothing when no row has that ID, which the
    ''' refusal and deletion tests check with Assert.Null; SingleOrDefault throws if the ID matches
    ''' several rows.
    ''' </summary>
    Private Shared Function Student(id As String) As String
        Return Db.Rows("SELECT gakuid, syu_no, nendo, name, furigana, seinen, gakkaid, courseid, gakunen, classid, seibetsu, sotsuid, jyoutai " &
                       "FROM m_gakusei WHERE gakuid = '" & id & "'").SingleOrDefault()
    End Function

    <Fact>
    Public Sub RegistersANewStudentAndUpdatesIt()
        Setup.Department("S1", "学生学科1")
        Run(Sub(f)
                Setup.EnterStudent(f, "T27001", "1", "2026", "山田太郎", "ヤマダ　タロウ", "2008年04月02日", "学生学科1", "1", "1組", "男")
                ' The same ID a second time updates rather than adds: the stored row has only the
                ' second call's 出席番号, name, grade and class.
                Setup.EnterStudent(f, "T27001", "2", "2026", "山田太朗", "ヤマダ　タロウ", "2008年04月02日", "学生学科1", "2", "2組", "男")
            End Sub)
        Assert.Empty(Ui.Messages)
        ' Full-width kana with its full-width space is stored half-width as ﾔﾏﾀﾞ ﾀﾛｳ, 2組 as
        ' classid 02, and with no course chosen courseid is 00.
        Assert.Equal("T27001|2|2026|山田太朗|ﾔﾏﾀﾞ ﾀﾛｳ|2008年04月02日|S1|00|2|02|男|0|0", Student("T27001"))
    End Sub

    <Fact>
    Public Sub RefusesAStudentWithoutItsRequiredFields()
        Setup.Department("S2", "学生学科2")
        Setup.Department("S9", "学生コース学科")
        Db.Query("DELETE FROM m_course WHERE gakkaid = 'S9'")
        Db.Query("INSERT INTO m_course VALUES ('S9', '01', '学生コース')")
        Run(Sub(f)
                ' Each of these three calls leaves one required field empty, 学生番号, 出席番号 and 生年月日
                ' in turn, giving the first three messages in that order.
                Setup.EnterStudent(f, "", "1", "2026", "名無", "ナナシ", "2008年04月02日", "学生学科2", "1", "1組", "男")
                Setup.EnterStudent(f, "T27002", "", "2026", "名無", "ナナシ", "2008年04月02日", "学生学科2", "1", "1組", "男")
                Setup.EnterStudent(f, "T27002", "1", "2026", "名無", "ナナシ", "", "学生学科2", "1", "1組", "男")
                ' A department with courses: the course, then the 在籍区分, left unchosen.
                Ui.Choose(f, "ComboBox1", "学生コース学科")
                Ui.Choose(f, "ComboBox10", "学生コース")
                Ui.Click(f, "Button6")
                Ui.Type(f, "TextBox3", "T27002")
                Ui.Type(f, "TextBox4", "1")
                Ui.Type(f, "TextBox5", "2026")
                Ui.Type(f, "TextBox6", "名無")
                Ui.Type(f, "TextBox7", "ナナシ")
                Ui.Type(f, "MaskedTextBox1", "2008年04月02日")
                Ui.Choose(f, "ComboBox5", "学生コース学科")
                Ui.Choose(f, "ComboBox6", "1")
                Ui.Choose(f, "ComboBox7", "1組")
                Ui.Choose(f, "ComboBox9", "在籍・復学")
                ' The first press, with no course chosen in ComboBox11, gives the course message.
                Ui.Click(f, "Button1")
                Ui.Choose(f, "ComboBox11", "学生コース")
                ' SelectedIndex -1 clears the 在籍区分 chosen above, so the second press gets past the
                ' course check and stops at 在籍区分.
                Ui.Get(Of ComboBox)(f, "ComboBox9").SelectedIndex = -1
                Ui.Click(f, "Button1")
            End Sub)
        Assert.Equal({"学生番号を入力してください。", "出席番号を入力してください。", "生年月日を入力してください。",
                      "コース・専攻を選択してください。", "在籍区分を選択してください。"}, Ui.Messages)
        ' None of the five refused presses wrote the student.
        Assert.Null(Student("T27002"))
    End Sub

    <Fact>
    Public Sub SearchesCurrentStudentsByGradeAndClassAndGraduatesByKana()
        Setup.Department("S3", "学生学科3")
        Dim byGrade As String() = Nothing, byClass As String() = Nothing, graduates As String() = Nothing
        Run(Sub(f)
                Setup.EnterStudent(f, "T27011", "1", "2025", "青木一郎", "アオキ", "2007年05月01日", "学生学科3", "2", "1組", "男")
                Setup.EnterStudent(f, "T27012", "2", "2025", "石井花子", "イシイ", "2007年06月01日", "学生学科3", "2", "2組", "女")
                Setup.EnterStudent(f, "T27013", "3", "2022", "鈴木次郎", "スズキ", "2004年07月01日", "学生学科3", "3", "1組", "男", graduated:=True)
                Setup.EnterStudent(f, "T27014", "4", "2022", "佐藤三郎", "サトウ", "2004年08月01日", "学生学科3", "3", "1組", "男", graduated:=True)
                Ui.Choose(f, "ComboBox1", "学生学科3")
                Ui.Choose(f, "ComboBox2", "2")
                Ui.Click(f, "Button3")
                byGrade = Ui.Items(f, "ListView1")
                ' ComboBox2 stays on 2, so this search filters by grade and class together and
                ' leaves only T27012.
                Ui.Choose(f, "ComboBox3", "2組")
                Ui.Click(f, "Button3")
                byClass = Ui.Items(f, "ListView1")
                Ui.Choose(f, "TabControl1", "卒業生")
                ' The kana prefix スズ on the 卒業生 tab matches T27013 but not T27014, also a graduate
                ' of the same year.
                Ui.Type(f, "TextBox2", "スズ")
                Ui.Click(f, "Button3")
                graduates = Ui.Items(f, "ListView1")
            End Sub)
        ' Trailing "|" are trimmed so empty trailing columns don't matter; what remains is No, ID
        ' and name.
        Assert.Equal({"1|T27011|青木一郎", "2|T27012|石井花子"}, byGrade.Select(Function(r) r.TrimEnd("|"c)))
        Assert.Equal({"2|T27012|石井花子"}, byClass.Select(Function(r) r.TrimEnd("|"c)))
        Assert.Equal({"3|T27013|鈴木次郎"}, graduates.Select(Function(r) r.TrimEnd("|"c)))
    End Sub

    <Fact>
    Public Sub ShowsTheChosenStudent()
        Setup.Department("S4", "学生学科4")
        Dim shown As String() = Nothing
        Run(Sub(f)
                Setup.EnterStudent(f, "T27021", "5", "2026", "上田美咲", "ウエダ", "2008年01月15日", "学生学科4", "1", "3組", "女")
                Pick(f, "学生学科4", "T27021")
                ' Reads the detail fields in order; the expected values show the kana half-width
                ' and 在籍・復学 in ComboBox9, although no 在籍区分 is passed to EnterStudent here.
                shown = {"TextBox3", "TextBox4", "TextBox5", "TextBox6", "TextBox7", "MaskedTextBox1", "ComboBox5", "ComboBox6", "ComboBox7", "ComboBox8", "ComboBox9"}.
                    Select(Function(n) Ui.Get(Of Control)(f, n).Text).ToArray()
            End Sub)
        Assert.Equal({"T27021", "5", "2026", "上田美咲", "ｳｴﾀﾞ", "2008年01月15日", "学生学科4", "1", "3組", "女", "在籍・復学"}, shown)
    End Sub

    <Fact>
    Public Sub DeletesAStudentAndItsAddressesOnYes()
        Setup.Department("S5", "学生学科5")
        Run(Sub(f)
                Setup.EnterStudent(f, "T27031", "1", "2026", "削除対象", "サクジョ", "2008年02月02日", "学生学科5", "1", "1組", "他")
                Pick(f, "学生学科5", "T27031")
                ' An address is saved first so the test can check that deleting the student also
                ' removes its m_add rows.
                Ui.Choose(f, "ComboBox4", "学生住所")
                Ui.Type(f, "TextBox8", "削除対象")
                Ui.Click(f, "Button4")
                Ui.Click(f, "Button2")
            End Sub)
        ' The delete confirmation is the only message; the test expects the delete to go ahead
        ' after it.
        Assert.Equal({"学生を削除します。よろしいですか？"}, Ui.Messages)
        Assert.Null(Student("T27031"))
        Assert.Empty(Db.Rows("SELECT * FROM m_add WHERE gakuid = 'T27031'"))
    End Sub

    <Fact>
    Public Sub SavesCopiesPastesAndDeletesAddressesKeepingTheGender()
        Setup.Department("S6", "学生学科6")
        Dim gender As String = Nothing
        Run(Sub(f)
                Setup.EnterStudent(f, "T27041", "1", "2026", "住所太郎", "ジュウショ", "2008年03月03日", "学生学科6", "1", "1組", "女")
                Pick(f, "学生学科6", "T27041")
                Ui.Choose(f, "ComboBox4", "学生住所")
                Ui.Type(f, "TextBox8", "住所太郎")
                Ui.Type(f, "MaskedTextBox2", "100-0001")
                Ui.Type(f, "TextBox9", "東京都千代田区")
                Ui.Type(f, "TextBox10", "千代田1-1")
                Ui.Type(f, "TextBox12", "03-1234-5678")
                Ui.Type(f, "TextBox14", "taro@example.jp")
                ' In the order the test name gives: Button4 saves the student address, Button7
                ' copies it, Button8 pastes it into 保護者住所, which Button4 then saves, and Button5
                ' deletes 学生住所 after its confirmation.
                Ui.Click(f, "Button4")
                Ui.Click(f, "Button7")
                Ui.Choose(f, "ComboBox4", "保護者住所")
                Ui.Click(f, "Button8")
                Ui.Click(f, "Button4")
                Ui.Choose(f, "ComboBox4", "学生住所")
                Ui.Click(f, "Button5")
                ' Gender is read after the address steps and before Button1 updates the student,
                ' so both checks show the address steps leave ComboBox8 and the stored 女
                ' untouched.
                gender = Ui.Get(Of ComboBox)(f, "ComboBox8").Text
                Ui.Click(f, "Button1")
            End Sub)
        Assert.Equal({"学生住所を削除します。よろしいですか？"}, Ui.Messages)
        ' Exactly one address row with the typed values remains after the delete; fields not typed
        ' stay empty.
        Assert.Equal({"1|住所太郎|100-0001|東京都千代田区|千代田1-1||03-1234-5678||taro@example.jp"},
                     Db.Rows("SELECT add_id, atesaki, zip, add1, add2, add3, tel1, tel2, mailadd FROM m_add WHERE gakuid = 'T27041'"))
        Assert.Equal("女", gender)
        Assert.Equal({"女"}, Db.Rows("SELECT seibetsu FROM m_gakusei WHERE gakuid = 'T27041'"))
    End Sub

    <Fact>
    Public Sub KeepsTheEnrolmentHistory()
        Setup.Department("S7", "学生学科7")
        Dim previous As String = Nothing
        Run(Sub(f)
                Setup.EnterStudent(f, "T27051", "1", "2024", "履歴花子", "リレキ", "2006年04月04日", "学生学科7", "3", "1組", "女")
                Pick(f, "学生学科7", "T27051")
                Ui.Choose(f, "TabControl2", "休学")
                Ui.Type(f, "MaskedTextBox6", "2025年04月01日")
                Ui.Type(f, "MaskedTextBox7", "2025年09月30日")
                Ui.Type(f, "TextBox18", "療養")
                Ui.Click(f, "Button15")
                ' Button15 stores the 休学 entry as j_no 0; Button11 starts a new entry, which the
                ' next Button15 stores as j_no 1.
                Ui.Click(f, "Button11")
                Ui.Type(f, "MaskedTextBox6", "2026年01月10日")
                Ui.Type(f, "MaskedTextBox7", "2026年03月31日")
                Ui.Type(f, "TextBox18", "留学")
                Ui.Click(f, "Button15")
                ' Button12 goes back to the earlier entry, which the TextBox18 check below expects
                ' to show 療養.
                Ui.Click(f, "Button12")
                previous = Ui.Get(Of TextBox)(f, "TextBox18").Text
                Ui.Choose(f, "TabControl2", "復学")
                Ui.Type(f, "MaskedTextBox5", "2025年10月01日")
                Ui.Type(f, "TextBox17", "回復")
                Ui.Click(f, "Button14")
                Ui.Choose(f, "TabControl2", "退学")
                ' Pressed with nothing typed on the 退学 tab, so it produces 事由を入力してください。 and stores
                ' nothing.
                Ui.Click(f, "Button17")
                Ui.Choose(f, "TabControl2", "除籍")
                Ui.Type(f, "MaskedTextBox9", "2026年12月01日")
                Ui.Type(f, "TextBox20", "長期欠席")
                Ui.Click(f, "Button19")
                Ui.Choose(f, "TabControl2", "復学")
                ' Button13 deletes the 復学 entry after its confirmation, so no jyoutai 0 row
                ' remains.
                Ui.Click(f, "Button13")
            End Sub)
        Assert.Equal({"休学情報を登録しました。", "休学情報を登録しました。", "復学情報を登録しました。", "事由を入力してください。",
                      "除籍情報を登録しました。", "復学情報を削除します。よろしいですか？"}, Ui.Messages)
        Assert.Equal("療養", previous)
        ' jyoutai gives the kind, 1 for 休学 and 3 for 除籍, and j_no counts from 0 within each kind;
        ' the 除籍 entry has no end date.
        Assert.Equal({"1|0|2025年04月01日|2025年09月30日|療養", "1|1|2026年01月10日|2026年03月31日|留学", "3|0|2026年12月01日||長期欠席"},
                     Db.Rows("SELECT jyoutai, j_no, kaishi, syuryou, jiyuu FROM m_zaiseki WHERE gakuid = 'T27051' ORDER BY 1, 2"))
    End Sub

    <Fact>
    Public Sub KeepsTheFirstEntryOfANewHistoryOnNext()
        Setup.Department("S8", "学生学科8")
        Run(Sub(f)
                Setup.EnterStudent(f, "T27061", "1", "2024", "次次郎", "ツギ", "2006年05月05日", "学生学科8", "2", "1組", "男")
                Pick(f, "学生学科8", "T27061")
                Ui.Choose(f, "TabControl2", "復学")
                Ui.Type(f, "MaskedTextBox5", "2025年04月01日")
                Ui.Type(f, "TextBox17", "回復")
                ' Button10 moves to a new 復学 entry and still stores the typed one as j_no 0, so
                ' the later Button14 stores 再開 as j_no 1.
                Ui.Click(f, "Button10")
                Ui.Type(f, "MaskedTextBox5", "2026年04月01日")
                Ui.Type(f, "TextBox17", "再開")
                Ui.Click(f, "Button14")
                Ui.Choose(f, "TabControl2", "休学")
                Ui.Type(f, "MaskedTextBox6", "2024年10月01日")
                Ui.Type(f, "MaskedTextBox7", "2025年03月31日")
                Ui.Type(f, "TextBox18", "療養")
                ' Likewise Button11 keeps 療養 as j_no 0 without a separate save before 留学 is stored
                ' as j_no 1.
                Ui.Click(f, "Button11")
                Ui.Type(f, "MaskedTextBox6", "2025年10月01日")
                Ui.Type(f, "MaskedTextBox7", "2026年03月31日")
                Ui.Type(f, "TextBox18", "留学")
                Ui.Click(f, "Button15")
            End Sub)
        ' jyoutai 0 marks the 復学 rows, which have no end date.
        Assert.Equal({"0|0|2025年04月01日||回復", "0|1|2026年04月01日||再開",
                      "1|0|2024年10月01日|2025年03月31日|療養", "1|1|2025年10月01日|2026年03月31日|留学"},
                     Db.Rows("SELECT jyoutai, j_no, kaishi, syuryou, jiyuu FROM m_zaiseki WHERE gakuid = 'T27061' ORDER BY 1, 2"))
    End Sub

End Class
