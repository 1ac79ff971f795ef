''' <summary>026 DB接続文字列作成 against the SQL Server stand-in.</summary>
Public Class ConnectionTests

    <Fact>
    Public Sub ConnectionTestReportsSuccessOrTheServersError()
        ' The connection test runs twice: first with the correct fill, then with the "wrong" fill.
        ' Messages(0) is therefore the success text, and Messages(1) is the failure text followed
        ' by the server's own login error.
        Ui.Program(GetType(DB接続文字列作成.Form1), Sub(f)
                                                       Db.Fill(f)
                                                       Ui.Click(f, "Button2")
                                                       Db.Fill(f, "wrong")
                                                       Ui.Click(f, "Button2")
                                                   End Sub)
        Assert.Equal("Microsoft SQL Server に接続されました", Ui.Messages(0))
        Assert.StartsWith("次のエラーが発生したためDBに接続できません。" & vbCrLf & "Login failed for user 'sa'.", Ui.Messages(1))
    End Sub

    <Fact>
    Public Sub RegistersTheConnectionAndShowsItAtTheNextStart()
        Db.Forget()
        Ui.Program(GetType(DB接続文字列作成.Form1), Sub(f)
                                                       Db.Fill(f)
                                                       Ui.Click(f, "Button3")
                                                   End Sub)
        Assert.Equal({"Microsoft SQL Server に接続されました" & vbCrLf & "DB接続文字列を登録"}, Ui.Messages)
        ' The stored connection string hides the password as [**********]. The real password is
        ' kept apart in SQL_PASSWORD and is recovered by DC_password with the key string passed
        ' here.
        Assert.Equal($"Data Source = 127.0.0.1,{Db.Port};User ID=sa;Password =[**********];initial catalog = DB1;", Db.Setting("SQL_CN"))
        Assert.Equal(Db.Password, DC_password(Db.Setting("SQL_PASSWORD"), "a1b2c3d4e5f6g7"))
        ' Registering the ordinary connection leaves the admin setting unset, and the admin test
        ' checks the reverse.
        Assert.Null(Db.Setting("SQL_KANRI_CN"))

        Dim shown As String() = Nothing
        ' The controls are read as server, port, user, password and database. The second start is
        ' expected to refill all five from the stored settings, including the recovered password.
        Ui.Program(GetType(DB接続文字列作成.Form1),
                   Sub(f) shown = {"TextBox1", "TextBox3", "TextBox4", "TextBox5", "TextBox2"}.Select(Function(n) Ui.Get(Of TextBox)(f, n).Text).ToArray())
        Assert.Equal({"127.0.0.1", Db.Port.ToString(), "sa", Db.Password, "DB1"}, shown)
    End Sub

    <Fact>
    Public Sub RegistersTheAdminConnectionToMaster()
        Db.Forget()
        Ui.Program(GetType(DB接続文字列作成.Form1), Sub(f)
                                                       Db.Fill(f)
                                                       Ui.Click(f, "Button4")
                                                   End Sub)
        Assert.Equal({"Microsoft SQL Server に接続されました" & vbCrLf & "DB接続文字列管理用を登録"}, Ui.Messages)
        ' The admin connection differs only in its catalog, master instead of DB1.
        Assert.Equal($"Data Source = 127.0.0.1,{Db.Port};User ID=sa;Password =[**********];initial catalog = master;", Db.Setting("SQL_KANRI_CN"))
        Assert.Null(Db.Setting("SQL_CN"))
    End Sub

End Class
