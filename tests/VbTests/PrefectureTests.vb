Imports System.IO

''' <summary>020 都道府県マスタメンテナンス: list, register/update, delete, CSV import.</summary>
Public Class PrefectureTests

    ''' <summary>
    ''' Every test in this class drives 都道府県マスタメンテナンス.Form1 through this helper.
    ''' </summary>
    Private Shared Sub Run(drive As Action(Of Form))
        Db.Run(GetType(都道府県マスタメンテナンス.Form1), drive)
    End Sub

    <Fact>
    Public Sub RegistersUpdatesAndListsPrefectures()
        Run(Sub(f)
                ' Entering 81 a second time replaces its name instead of adding a row. None of the
                ' three entries is expected to raise a message.
                Setup.Enter(f, "81", "登録県")
                Setup.Enter(f, "82", "試験県")
                Setup.Enter(f, "81", "更新県")
            End Sub)
        Assert.Empty(Ui.Messages)
        Assert.Equal({"81|更新県", "82|試験県"}, Db.Rows("SELECT * FROM m_todoufuken WHERE todoufukenid IN ('81','82') ORDER BY 1"))
        Dim listed As String() = Nothing
        ' The list is read in a separate form run, so it shows what was stored. Entries read "ID
        ' name" with two spaces.
        Run(Sub(f) listed = Ui.Items(f, "ListBox1"))
        Assert.Contains("81  更新県", listed)
        Assert.Contains("82  試験県", listed)
    End Sub

    <Fact>
    Public Sub RefusesAnIdNotOfTwoCharactersAndAnEmptyName()
        Run(Sub(f)
                ' "8" has only one character and the second entry has an empty name. Each is
                ' refused with its own message, in this order, and neither is stored.
                Setup.Enter(f, "8", "短い県")
                Setup.Enter(f, "83", "")
            End Sub)
        Assert.Equal({"都道府県IDは、２字入力してください。", "都道府県名に文字入力してください。"}, Ui.Messages)
        Assert.Empty(Db.Rows("SELECT * FROM m_todoufuken WHERE todoufukenid IN ('8','83')"))
    End Sub

    <Fact>
    Public Sub DeletesTheSelectedPrefecture()
        Dim listed As String() = Nothing
        Run(Sub(f)
                Setup.Enter(f, "84", "削除県")
                Ui.Choose(f, "ListBox1", "84  削除県")
                ' Button2 deletes the prefecture selected in ListBox1, and the list is read again
                ' after the deletion.
                Ui.Click(f, "Button2")
                listed = Ui.Items(f, "ListBox1")
            End Sub)
        Assert.DoesNotContain("84  削除県", listed)
        Assert.Empty(Db.Rows("SELECT * FROM m_todoufuken WHERE todoufukenid = '84'"))
    End Sub

    <Fact>
    Public Sub ImportsACsvUpdatingAndAddingAndSkippingIdsNotOfTwoCharacters()
        ' Prefecture 85 exists before the import, so the CSV's first line tests an update.
        Run(Sub(f) Setup.Enter(f, "85", "旧名県"))
        Dim file = Path.GetTempFileName()
        ' The three lines update 85 to 新名県 and add 86. The third line has ID 870, three characters
        ' long, which the import is expected to skip while still reporting completion.
        IO.File.WriteAllText(file, "85,新名県" & vbCrLf & "86,追加県" & vbCrLf & "870,長い県" & vbCrLf)
        Ui.Files.Enqueue(file)
        Run(Sub(f) Ui.Click(f, "Button4"))
        Assert.Equal({"都道府県の入力が完了しました。"}, Ui.Messages)
        Assert.Equal({"85|新名県", "86|追加県"}, Db.Rows("SELECT * FROM m_todoufuken WHERE todoufukenid IN ('85','86','870') ORDER BY 1"))
    End Sub

End Class
