''' <summary>
''' Each VB program starts from its own entry point and opens its window; with no settings in the
''' registry its Load shows its own error box (026 then just shows its defaults); once 026 has
''' registered the connection, none shows an error.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' Pairs each program's main form type with the exact window title it must show; both theories
    ''' read this table, so each program listed here is checked both before and after the connection
    ''' is registered.
    ''' </summary>
    Public Shared ReadOnly Programs As New TheoryData(Of Type, String) From {
        {GetType(学生住所一覧印刷.Form1), "学生住所一覧印刷"},
        {GetType(卒業見込証明書発行.Form1), "卒業見込証明書発行"},
        {GetType(学生情報ファイル出力.Form1), "学生情報ファイル出力"},
        {GetType(学生情報ファイル入力.Form1), "学生情報ファイル入力"},
        {GetType(成績証明書発行.Form1), "成績証明書発行"},
        {GetType(成績管理_科目別_.Form1), "成績管理（科目別）"},
        {GetType(在学証明書発行.Form1), "在学証明書発行"},
        {GetType(科目マスタメンテナンス.Form1), "科目マスタメンテナンス"},
        {GetType(証明書発行台帳印刷.Form1), "証明書発行台帳印刷"},
        {GetType(履修パターンテーブル管理.Form1), "履修パターンテーブル管理"},
        {GetType(高校マスタメンテナンス.Form1), "高校マスタメンテナンス"},
        {GetType(学生住所ラベル印刷.Form1), "学生住所ラベル印刷"},
        {GetType(卒業証明書発行.Form1), "卒業証明書発行"},
        {GetType(コース_専攻マスタメンテナンス.Form1), "コース・専攻マスタメンテナンス"},
        {GetType(成績管理_学生別_.Form1), "成績管理（学生別）"},
        {GetType(都道府県マスタメンテナンス.Form1), "都道府県マスタメンテナンス"},
        {GetType(成績ファイル出力.Form1), "成績ファイル出力"},
        {GetType(成績表印刷.Form1), "成績表印刷"},
        {GetType(学生一覧印刷.Form1), "学生一覧印刷"},
        {GetType(成績管理_卒業生_.Form1), "成績管理（卒業生）"},
        {GetType(学生管理.Form1), "学生管理"},
        {GetType(学生住所ファイル出力.Form1), "学生住所ファイル出力"},
        {GetType(卒業処理.Form1), "卒業処理"}
    }

    <Theory>
    <MemberData(NameOf(Programs), DisableDiscoveryEnumeration:=True)>
    Public Sub WindowOpensWithItsLoadError(mainForm As Type, title As String)
        ' Db.Forget must run before the program starts, since the single error message asserted
        ' below depends on the state it leaves.
        Db.Forget()
        Dim shown As String = Nothing
        ' The callback copies the open form's Text; if it never ran, shown stays Nothing and the
        ' title check fails.
        Ui.Program(mainForm, Sub(f) shown = f.Text)
        Assert.Equal(title, shown)
        ' Assert.Single fails on zero or several messages and returns the lone one for the prefix
        ' check.
        Assert.StartsWith("次のエラーが発生したため", Assert.Single(Ui.Messages))
    End Sub

    <Theory>
    <MemberData(NameOf(Programs), DisableDiscoveryEnumeration:=True)>
    Public Sub WindowOpensWithoutErrorOnceRegistered(mainForm As Type, title As String)
        Db.Register()
        ' Only 高校マスタメンテナンス gets this extra step, run as a separate program session before the form
        ' under test opens.
        If mainForm Is GetType(高校マスタメンテナンス.Form1) Then
            ' 013 lists the schools of a prefecture: the user registers one in 020 first.
            Ui.Program(GetType(都道府県マスタメンテナンス.Form1), Sub(f)
                                                                  Ui.Type(f, "TextBox1", "13")
                                                                  Ui.Type(f, "TextBox2", "東京都")
                                                                  Ui.Click(f, "Button1")
                                                              End Sub)
        End If
        Dim shown As String = Nothing
        Ui.Program(mainForm, Sub(f) shown = f.Text)
        Assert.Equal(title, shown)
        ' Once registered, no program may show any message at all while opening.
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub ConnectionSetupOpensWithItsDefaults()
        Db.Forget()
        Dim address As String = Nothing
        ' The connection program is checked through its first text box rather than its title;
        ' after Forget its default address is expected there.
        Ui.Program(GetType(DB接続文字列作成.Form1), Sub(f) address = Ui.Get(Of TextBox)(f, "TextBox1").Text)
        Assert.Equal("127.0.0.1", address)
        Assert.Empty(Ui.Messages)
    End Sub

End Class
