Imports System.IO

''' <summary>010 科目マスタメンテナンス: list by ID range, register/update, delete, CSV import.</summary>
Public Class SubjectTests

    ''' <summary>
    ''' Opens 科目マスタメンテナンス with the given steps; each call is a separate session of the form.
    ''' </summary>
    Private Shared Sub Run(drive As Action(Of Form))
        Db.Run(GetType(科目マスタメンテナンス.Form1), drive)
    End Sub

    <Fact>
    Public Sub RegistersUpdatesAndListsSubjectsUppercasingTheId()
        Dim listed As String() = Nothing
        Run(Sub(f)
                ' The lowercase sa001 is stored as SA001, so the third call updates that row
                ' instead of adding one.
                Setup.Enter(f, "sa001", "数学")
                Setup.Enter(f, "SA002", "英語")
                Setup.Enter(f, "SA001", "数学Ⅰ")
                ' List lines are the ID, two spaces and the name.
                listed = Ui.Items(f, "ListBox1")
            End Sub)
        Assert.Empty(Ui.Messages)
        Assert.Contains("SA001  数学Ⅰ", listed)
        Assert.Contains("SA002  英語", listed)
        Assert.Equal({"SA001|数学Ⅰ", "SA002|英語"}, Db.Rows("SELECT * FROM m_kamoku WHERE kamokuid LIKE 'SA%' ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub ListsOnlyTheSubjectsInTheIdRange()
        Dim listed As String() = Nothing
        Run(Sub(f)
                Setup.Enter(f, "SB001", "範囲内")
                Setup.Enter(f, "SC001", "範囲外")
                ' TextBox3 and TextBox4 bound the ID range; SB001 is listed though it equals the
                ' lower bound, and SC001 falls outside.
                Ui.Type(f, "TextBox3", "SB001")
                Ui.Type(f, "TextBox4", "SB999")
                Ui.Click(f, "Button3")
                listed = Ui.Items(f, "ListBox1")
            End Sub)
        Assert.Equal({"SB001  範囲内"}, listed)
    End Sub

    <Fact>
    Public Sub RefusesAnIdNotOfFiveCharactersAndAnEmptyName()
        Run(Sub(f)
                Setup.Enter(f, "SD01", "短い")
                Setup.Enter(f, "SD001", "")
            End Sub)
        ' The 4-character ID and the empty name each give one message and store nothing.
        Assert.Equal({"科目IDは、５字入力してください。", "科目名に文字入力してください。"}, Ui.Messages)
        Assert.Empty(Db.Rows("SELECT * FROM m_kamoku WHERE kamokuid LIKE 'SD%'"))
    End Sub

    <Fact>
    Public Sub DeletesTheSelectedSubject()
        Run(Sub(f)
                Setup.Enter(f, "SE001", "消える科目")
                ' Selects by the list's displayed text, in the same ID, two spaces, name form.
                Ui.Choose(f, "ListBox1", "SE001  消える科目")
                Ui.Click(f, "Button2")
            End Sub)
        Assert.Empty(Db.Rows("SELECT * FROM m_kamoku WHERE kamokuid = 'SE001'"))
    End Sub

    <Fact>
    Public Sub ImportsACsvUpdatingAndAddingAndSkippingIdsNotOfFiveCharacters()
        Run(Sub(f) Setup.Enter(f, "SF001", "旧科目"))
        Dim file = Path.GetTempFileName()
        ' sf001 renames the stored SF001, sf002 is added uppercased with its third column ignored,
        ' and SF03, four characters long, is skipped without a message of its own.
        IO.File.WriteAllText(file, "sf001,新科目" & vbCrLf & "sf002,追加科目,備考" & vbCrLf & "SF03,短い科目" & vbCrLf)
        Ui.Files.Enqueue(file)
        Run(Sub(f) Ui.Click(f, "Button4"))
        Assert.Equal({"科目の入力が完了しました。"}, Ui.Messages)
        Assert.Equal({"SF001|新科目", "SF002|追加科目"}, Db.Rows("SELECT * FROM m_kamoku WHERE kamokuid LIKE 'SF%' ORDER BY 1"))
    End Sub

End Class
