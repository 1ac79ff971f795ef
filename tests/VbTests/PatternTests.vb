''' <summary>012 履修パターンテーブル管理: a pattern's subjects, 抽出, edit rows, copy, 登録.</summary>
Public Class PatternTests

    ''' <summary>
    ''' Every test in this class drives 履修パターンテーブル管理.Form1 through this helper, so the form type is
    ''' named in one place.
    ''' </summary>
    Private Shared Sub Run(drive As Action(Of Form))
        Db.Run(GetType(履修パターンテーブル管理.Form1), drive)
    End Sub

    ''' <summary>Lists the subjects of the range and adds the one of that ID to the pattern's rows.</summary>
    Private Shared Sub Add(f As Form, id As String, name As String)
        ' The range PA001 to PA999 takes in every subject that Subjects() adds. Button4 then lists
        ' them as "ID  name" with two spaces, which is the exact text ListBox1 is chosen by.
        Ui.Type(f, "TextBox3", "PA001")
        Ui.Type(f, "TextBox4", "PA999")
        Ui.Click(f, "Button4")
        Ui.Choose(f, "ListBox1", id & "  " & name)
        ' Button3 adds the chosen subject to ListView1, the rows that Button1 later registers for
        ' the pattern chosen in ComboBox1.
        Ui.Click(f, "Button3")
    End Sub

    ''' <summary>The subjects PA001-PA003, and both patterns empty.</summary>
    Private Shared Sub Subjects()
        ' The whole of t_risyuu is cleared, not just one pattern. Patterns 1 and 2 therefore both
        ' start without rows, and the copy test depends on that.
        Db.Query("DELETE FROM t_risyuu")
        Setup.Subject("PA001", "国語")
        Setup.Subject("PA002", "数学")
        Setup.Subject("PA003", "理科")
    End Sub

    <Fact>
    Public Sub ExtractsTheSubjectsOfTheIdRange()
        Subjects()
        ' PB001 lies outside PA001 to PA999. Its absence from the expected list shows that the
        ' typed range bounds the extraction.
        Setup.Subject("PB001", "範囲外")
        Dim listed As String() = Nothing
        Run(Sub(f)
                Ui.Choose(f, "ComboBox1", "履修パターン1")
                Ui.Type(f, "TextBox3", "PA001")
                Ui.Type(f, "TextBox4", "PA999")
                Ui.Click(f, "Button4")
                listed = Ui.Items(f, "ListBox1")
            End Sub)
        Assert.Equal({"PA001  国語", "PA002  数学", "PA003  理科"}, listed)
    End Sub

    <Fact>
    Public Sub EditsRowsAndRegistersThemThenShowsThePattern()
        Subjects()
        Dim edited As String() = Nothing
        Run(Sub(f)
                Ui.Choose(f, "ComboBox1", "履修パターン1")
                ' PA003 is added first and PA001 twice. The expected rows show the list ordered by
                ' ID with PA001 only once, and each new row starting at year 1 and 必.
                Add(f, "PA003", "理科")
                Add(f, "PA001", "国語")
                Add(f, "PA002", "数学")
                Add(f, "PA001", "国語")
                ' Selecting a row lets ComboBox2 and ComboBox3 change that row's year and its 必/選
                ' value. Here PA002 becomes 3 and 選.
                Ui.Choose(f, "ListView1", "PA002")
                Ui.Choose(f, "ComboBox2", "3")
                Ui.Choose(f, "ComboBox3", "選")
                Ui.Choose(f, "ListView1", "PA003")
                ' Button2 removes the selected PA003, which leaves two rows to register.
                Ui.Click(f, "Button2")
                edited = Ui.Items(f, "ListView1")
                Ui.Click(f, "Button1")
            End Sub)
        Assert.Equal({"PA001|国語|1|必", "PA002|数学|3|選"}, edited)
        Assert.Equal({"登録しました。"}, Ui.Messages)
        ' Pattern 1 is stored under risyu_p_id '01', one row per subject with its edited year and
        ' 必/選.
        Assert.Equal({"PA001|1|必", "PA002|3|選"}, Db.Rows("SELECT kamokuid, r_gakunen, r_kubun FROM t_risyuu WHERE risyu_p_id = '01' ORDER BY 1"))
        Dim shown As String() = Nothing
        ' A new form run shows the same two rows, so the list is read back from t_risyuu rather
        ' than held in the form.
        Run(Sub(f)
                Ui.Choose(f, "ComboBox1", "履修パターン1")
                shown = Ui.Items(f, "ListView1")
            End Sub)
        Assert.Equal({"PA001|国語|1|必", "PA002|数学|3|選"}, shown)
    End Sub

    <Fact>
    Public Sub CopiesAnotherPatternAndRegistersItUnderTheChosenOne()
        Subjects()
        Dim copyWithoutPattern As Boolean
        Run(Sub(f)
                Ui.Choose(f, "ComboBox4", "履修パターン2")
                ' Button5 is read before any pattern is chosen in ComboBox1, and copying is
                ' expected to be off at that point.
                copyWithoutPattern = Ui.Get(Of Button)(f, "Button5").Enabled
                Ui.Choose(f, "ComboBox1", "履修パターン1")
                Add(f, "PA002", "数学")
                Add(f, "PA003", "理科")
                ' Pattern 1 is registered first so that there are stored rows to copy.
                Ui.Click(f, "Button1")
                Ui.Choose(f, "ComboBox1", "履修パターン2")
                Ui.Choose(f, "ComboBox4", "履修パターン1")
                ' Copying pattern 1 while pattern 2 is chosen, then pressing Button1, is expected
                ' to store PA002 and PA003 under '02' with their year 1 and 必.
                Ui.Click(f, "Button5")
                Ui.Click(f, "Button1")
            End Sub)
        Assert.False(copyWithoutPattern)
        Assert.Equal({"PA002|1|必", "PA003|1|必"}, Db.Rows("SELECT kamokuid, r_gakunen, r_kubun FROM t_risyuu WHERE risyu_p_id = '02' ORDER BY 1"))
    End Sub

End Class
