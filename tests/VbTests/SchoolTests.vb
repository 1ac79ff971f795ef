Imports System.IO

''' <summary>013 高校マスタメンテナンス: schools of a prefecture, register/update, delete, CSV import.</summary>
Public Class SchoolTests

    ''' <summary>
    ''' Every test in this class drives 高校マスタメンテナンス.Form1 through this helper.
    ''' </summary>
    Private Shared Sub Run(drive As Action(Of Form))
        Db.Run(GetType(高校マスタメンテナンス.Form1), drive)
    End Sub

    <Fact>
    Public Sub RegistersUpdatesAndListsTheSchoolsOfAPrefecture()
        ' Two prefectures let the test show that ListBox1 lists only the schools of the prefecture
        ' chosen in ComboBox1.
        Setup.Prefecture("71", "北高県")
        Setup.Prefecture("72", "南高県")
        Dim north As String() = Nothing, south As String() = Nothing
        Run(Sub(f)
                Ui.Choose(f, "ComboBox1", "北高県")
                Setup.Enter(f, "K71001", "北高校")
                Setup.Enter(f, "K71002", "北二高校")
                Ui.Choose(f, "ComboBox1", "南高県")
                Setup.Enter(f, "K72001", "南高校")
                Ui.Choose(f, "ComboBox1", "北高県")
                ' Entering K71001 again after switching back to 北高県 renames it to 北第一高校 instead of
                ' adding a row, and raises no message.
                Setup.Enter(f, "K71001", "北第一高校")
                north = Ui.Items(f, "ListBox1")
                Ui.Choose(f, "ComboBox1", "南高県")
                south = Ui.Items(f, "ListBox1")
            End Sub)
        Assert.Empty(Ui.Messages)
        Assert.Equal({"K71001  北第一高校", "K71002  北二高校"}, north)
        Assert.Equal({"K72001  南高校"}, south)
        Assert.Equal({"K71001|71|北第一高校", "K71002|71|北二高校", "K72001|72|南高校"},
                     Db.Rows("SELECT koukouid, todoufukenid, ko_name FROM m_koukou WHERE koukouid LIKE 'K7%' ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub RefusesAnIdNotOfSixCharactersAndAnEmptyName()
        Setup.Prefecture("73", "検査県")
        Run(Sub(f)
                ' K7300 has five characters and the second entry has an empty name. Each is
                ' refused with its own message, and no K73 row is stored.
                Setup.Enter(f, "K7300", "短い高校")
                Setup.Enter(f, "K73001", "")
            End Sub)
        Assert.Equal({"高校IDは、６字入力してください。", "高校名に文字入力してください。"}, Ui.Messages)
        Assert.Empty(Db.Rows("SELECT * FROM m_koukou WHERE koukouid LIKE 'K73%'"))
    End Sub

    <Fact>
    Public Sub DeletesTheSelectedSchool()
        Setup.Prefecture("74", "削除高県")
        Dim listed As String() = Nothing
        Run(Sub(f)
                Ui.Choose(f, "ComboBox1", "削除高県")
                Setup.Enter(f, "K74001", "消える高校")
                Setup.Enter(f, "K74002", "残る高校")
                ' Button2 deletes only the selected K74001, so K74002 remains in both the list and
                ' the table.
                Ui.Choose(f, "ListBox1", "K74001  消える高校")
                Ui.Click(f, "Button2")
                listed = Ui.Items(f, "ListBox1")
            End Sub)
        Assert.Equal({"K74002  残る高校"}, listed)
        Assert.Equal({"K74002"}, Db.Rows("SELECT koukouid FROM m_koukou WHERE koukouid LIKE 'K74%'"))
    End Sub

    <Fact>
    Public Sub ImportsACsvUpdatingAndAddingAndSkippingIdsNotOfSixCharacters()
        Setup.Prefecture("75", "取込県")
        Run(Sub(f)
                Ui.Choose(f, "ComboBox1", "取込県")
                ' K75001 exists before the import, so the first CSV line tests an update.
                Setup.Enter(f, "K75001", "旧名高校")
            End Sub)
        Dim file = Path.GetTempFileName()
        ' The middle column is the prefecture. K75001's line gives 13, yet the row is expected to
        ' keep 75 while taking the new name. K75002 is added under 75, and K7503, only five
        ' characters, is skipped.
        IO.File.WriteAllText(file, "K75001,13,新名高校" & vbCrLf & "K75002,75,追加高校" & vbCrLf & "K7503,75,短い高校" & vbCrLf)
        Ui.Files.Enqueue(file)
        Run(Sub(f) Ui.Click(f, "Button4"))
        Assert.Equal({"高校の入力が完了しました。"}, Ui.Messages)
        Assert.Equal({"K75001|75|新名高校", "K75002|75|追加高校"},
                     Db.Rows("SELECT koukouid, todoufukenid, ko_name FROM m_koukou WHERE koukouid LIKE 'K75%' ORDER BY 1"))
    End Sub

End Class
