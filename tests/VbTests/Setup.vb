''' <summary>Master data made as a user makes it: through the programs that maintain it.</summary>
Public Module Setup

    ''' <summary>Types an ID and a name and clicks 登録, as on every master form.</summary>
    Public Sub Enter(f As Form, id As String, name As String)
        Ui.Type(f, "TextBox1", id)
        Ui.Type(f, "TextBox2", name)
        Ui.Click(f, "Button1")
    End Sub

    Private Sub Register(program As Type, id As String, name As String)
        Db.Run(program, Sub(f) Enter(f, id, name))
    End Sub

    ''' <summary>A prefecture through 020.</summary>
    Public Sub Prefecture(id As String, name As String)
        Register(GetType(都道府県マスタメンテナンス.Form1), id, name)
    End Sub

    ''' <summary>A department through 025.</summary>
    Public Sub Department(id As String, name As String)
        Register(GetType(学科マスタメンテナンス.Form1), id, name)
    End Sub

    ''' <summary>A subject through 010.</summary>
    Public Sub Subject(id As String, name As String)
        Register(GetType(科目マスタメンテナンス.Form1), id, name)
    End Sub

End Module
