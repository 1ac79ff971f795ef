' Edits which subjects belong to a pattern stored in t_risyuu, where each row ties a risyu_p_id to
' a kamokuid with a grade and a 必/選 category. Form1_Load opens the shared connection Cn and fills
' the pattern pickers from m_risyuu. Picking a pattern in ComboBox1, or copying one from ComboBox4
' with Button5, loads that pattern's rows into ListView1. The list is then edited only in memory:
' Button4 searches m_kamoku into ListBox1, Button3 adds the chosen subject, Button2 removes a row,
' and ComboBox2 and ComboBox3 rewrite the selected row's grade and category. Button1 writes the
' list back under ComboBox1's pattern, and closing the form closes Cn.
Imports System.Data.SqlClient

Public Class Form1

    '-----------------------------------------------------------------------------------------------------
    '-  機能：コンボボックスの内容をDBの値にする
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any failure here, including a missing registry key or a failed connection, goes to the
        ' Catch below, which turns off searching and saving.
        Try

            Dim RegKey As Microsoft.Win32.RegistryKey

            ' OpenSubKey returns Nothing when the key is absent, so the GetValue on the next line
            ' throws and the Catch handles it.
            RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            DB_Cnnect = RegKey.GetValue("SQL_CN")
            ' The stored password goes through DC_password with a fixed second argument, and the
            ' result replaces the [**********] placeholder inside the stored connection string.
            DB_Password = DC_password(RegKey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            RegKey.Close()

            ' Cn is opened once here and stays open for every handler until Form1_Closed.
            Cn.ConnectionString = DB_Cnnect
            Cn.Open()

            Dim Cmd As SqlCommand = Cn.CreateCommand
            Cmd.CommandText = "SELECT * FROM m_risyuu"
            Dim RS As SqlDataReader = Cmd.ExecuteReader
            Cmd.Dispose()
            While RS.Read
                ' Both pattern pickers get the same items: ComboBox1 chooses the pattern to edit
                ' and save, ComboBox4 the source for copying. Each item shows r_name and carries
                ' risyu_p_id as its ItemCode.
                ComboBox1.Items.Add(New ComboItem(RS("r_name").ToString, RS("risyu_p_id").ToString))
                ComboBox4.Items.Add(New ComboItem(RS("r_name").ToString, RS("risyu_p_id").ToString))
            End While
            ' Nothing is preselected, so no pattern loads until the user picks one.
            ComboBox1.SelectedIndex = -1
            ComboBox4.SelectedIndex = -1
            RS.Close()

            ' Grades 1 to 6 have identical text and code, so ComboBox2 writes the same digits into
            ' the list.
            ComboBox2.Items.Add(New ComboItem("1", "1"))
            ComboBox2.Items.Add(New ComboItem("2", "2"))
            ComboBox2.Items.Add(New ComboItem("3", "3"))
            ComboBox2.Items.Add(New ComboItem("4", "4"))
            ComboBox2.Items.Add(New ComboItem("5", "5"))
            ComboBox2.Items.Add(New ComboItem("6", "6"))
            ComboBox2.SelectedIndex = -1

            ' The category shows 必 or 選 with codes 1 and 2, but ComboBox3_SelectedIndexChanged
            ' copies the shown text, not the code.
            ComboBox3.Items.Add(New ComboItem("必", "1"))
            ComboBox3.Items.Add(New ComboItem("選", "2"))
            ComboBox3.SelectedIndex = -1

            ' Clear removes columns as well as items, so the four columns are rebuilt; their order
            ' matches the SubItems indexes 0 to 3 used by every other handler.
            ListView1.Clear()

            ListView1.Columns.Add("科目ID", 50)
            ListView1.Columns.Add("科目名", 220)
            ListView1.Columns.Add("学年", 50)
            ListView1.Columns.Add("必選", 50)

        Catch ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" + vbCrLf & ex.Message, "学生管理システム")
            ' Without a connection, searching and saving are turned off and the list is emptied,
            ' columns included.
            Button1.Enabled = False
            Button4.Enabled = False
            ListView1.Clear()
        End Try
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：抽出ボタン専用処理
    '　　 　ListBoxの選択項目をクリア、科目テーブルから抽出をし表示
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Both range bounds must be exactly five characters; anything else returns silently
        ' without touching ListBox1.
        If Len(TextBox3.Text) <> 5 Then
            Exit Sub
        End If
        If Len(TextBox4.Text) <> 5 Then
            Exit Sub
        End If
        Dim Cmd As SqlCommand = Cn.CreateCommand
        ' BETWEEN is inclusive, so subjects whose ids equal either bound are listed too.
        Cmd.CommandText = "SELECT * FROM m_kamoku WHERE kamokuid BETWEEN @from AND @to"
        Cmd.Parameters.AddWithValue("@from", TextBox3.Text)
        Cmd.Parameters.AddWithValue("@to", TextBox4.Text)
        Dim RS As SqlDataReader = Cmd.ExecuteReader
        Cmd.Dispose()
        Dim Wks As String = String.Empty
        ListBox1.Items.Clear()
        While RS.Read
            Wks = ""
            ' Each entry is the id, two spaces, then the name; Button3_Click relies on this layout
            ' when it cuts the string apart by position.
            Wks = Wks + RS("kamokuid").ToString + "  "
            Wks = Wks + RS("k_name").ToString()
            ListBox1.Items.Add(Wks)
        End While
        ListBox1.SelectedIndex = -1
        RS.Close()
        ' The previous selection is gone after the refill, so adding waits for a new pick in
        ' ListBox1.
        Button3.Enabled = False
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：コンボボックスの内容に応じて履修パターンを抽出
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim Wks As String = String.Empty
        Wks = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
        ' Buttons are reset and the list emptied before any query, so a pattern with no rows still
        ' leaves the user free to build one from scratch and save it.
        Button1.Enabled = True
        Button4.Enabled = True
        Button3.Enabled = False
        Button2.Enabled = False
        Button5.Enabled = False
        ListView1.Items.Clear()

        Dim Cmd As SqlCommand = Cn.CreateCommand
        Cmd.CommandText = "SELECT * FROM t_risyuu WHERE risyu_p_id = @id"
        Cmd.Parameters.AddWithValue("@id", Wks)
        Dim RS As SqlDataReader = Cmd.ExecuteReader
        ' This first query only checks that the pattern has any rows; if it has none, the list
        ' stays empty and the handler ends.
        If RS.Read = False Then
            Cmd.Dispose()
            RS.Close()
            Exit Sub
        End If
        Cmd.Dispose()
        RS.Close()


        ' The command keeps its @id parameter from the first query, so the join reuses the same
        ' pattern id without adding it again.
        Cmd.CommandText = "SELECT m_kamoku.kamokuid, k_name,r_gakunen,r_kubun FROM t_risyuu INNER JOIN m_kamoku ON  m_kamoku.kamokuid = t_risyuu.kamokuid  WHERE risyu_p_id = @id ORDER BY kamokuid "
        RS = Cmd.ExecuteReader
        Cmd.Dispose()
        Dim i As Integer
        ' i tracks the row just added, so its name, grade and category subitems land in columns 1
        ' to 3 of that row.
        While RS.Read
            ListView1.Items.Add(RS("kamokuid").ToString, i)
            ListView1.Items(i).SubItems.Add(RS("k_name").ToString())
            ListView1.Items(i).SubItems.Add(RS("r_gakunen").ToString())
            ListView1.Items(i).SubItems.Add(RS("r_kubun").ToString())
            i = i + 1
        End While
        RS.Close()
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：科目リストボックスでの項目選択をされた時の処理
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Any selection in the search results allows adding; Button4_Click turns this off again
        ' after each new search.
        Button3.Enabled = True
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：科目リストビューでの項目選択をされた時の処理
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        ' Remove is enabled even when the selection was just cleared; Button2_Click checks for an
        ' empty selection itself.
        Button2.Enabled = True
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' The selected row's grade and category are shown in the two editors so they can be
        ' changed there.
        ComboBox2.Text = ListView1.SelectedItems(0).SubItems(2).Text
        ComboBox3.Text = ListView1.SelectedItems(0).SubItems(3).Text
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：リストビューに科目リストボックスで選択された内容を追加
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The selected entry follows Button4_Click's layout, for example "A0001  Math": the first
        ' five characters give "A0001" and the text from index 7 gives "Math".
        Dim Wks As String = ListBox1.SelectedItem.ToString
        Wks = Wks.Substring(0, 5)
        Dim Check As String
        ' A subject already in the list is not added twice; the handler simply returns.
        For I = 0 To ListView1.Items.Count - 1
            Check = ListView1.Items(I).SubItems(0).Text
            If Wks = Check Then Exit Sub
        Next
        Dim Wks2 As String = ListBox1.SelectedItem.ToString
        Wks2 = Wks2.Substring(7, Len(Wks2) - 7)
        ListView1.Items.Add(Wks, ListView1.Items.Count - 1)

        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(Wks2)
        ' A newly added subject starts at grade 1 and category 必 until the editors change it.
        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("1")
        ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("必")
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：リストビュー上の学年を変更
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Changes apply only to a selected row; with none selected the pick has no effect on the
        ' list.
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim Wks As String = String.Empty
        Wks = CType(ComboBox2.SelectedItem, ComboItem).ItemCode
        ListView1.SelectedItems(0).SubItems(2).Text = Wks
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：リストビュー上の必選を変更
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Column 3 gets the display text, so rows edited here hold 必 or 選, and Button1_Click saves
        ' that text as r_kubun.
        ListView1.SelectedItems(0).SubItems(3).Text = ComboBox3.Text
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：登録ボタン押下時、コンボボックスに選択されている値と同じ履修パターンをテーブルから削除
    '　　 　リストビュー上の項目を履修パターンテーブルに挿入
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Wks As String = String.Empty
        ' The target is always ComboBox1's pattern, even when the list was filled from ComboBox4
        ' by Button5_Click.
        Wks = CType(ComboBox1.SelectedItem, ComboItem).ItemCode
        Dim Cmd As SqlCommand = Cn.CreateCommand
        ' Saving replaces the whole pattern: all of its existing rows are deleted, then each list
        ' row is inserted in list order, so an empty list leaves the pattern with no rows.
        Cmd.CommandText = "DELETE FROM t_risyuu WHERE risyu_p_id = @id"
        Cmd.Parameters.AddWithValue("@id", Wks)
        Cmd.ExecuteNonQuery()

        For I = 0 To ListView1.Items.Count - 1
            Dim Wks0 As String = ListView1.Items(I).SubItems(0).Text
            Dim Wks1 As String = ListView1.Items(I).SubItems(2).Text
            Dim Wks2 As String = ListView1.Items(I).SubItems(3).Text
            Cmd.CommandText = "INSERT INTO t_risyuu(risyu_p_id,kamokuid,r_gakunen,r_kubun) VALUES (@id,@kamokuid,@gakunen,@kubun)"
            ' The same command is reused for every row, so its parameters are cleared and all four
            ' values added fresh each time.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@id", Wks)
            Cmd.Parameters.AddWithValue("@kamokuid", Wks0)
            Cmd.Parameters.AddWithValue("@gakunen", Wks1)
            Cmd.Parameters.AddWithValue("@kubun", Wks2)
            Cmd.ExecuteNonQuery()
        Next
        Cmd.Dispose()

        MessageBox.Show("登録しました。", "履修パターンテーブル管理")
        ' After saving, adding and removing wait for a new selection.
        Button3.Enabled = False
        Button2.Enabled = False

    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：リストビュー上から選択された項目を削除
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Only the first selected row is removed, and the table changes only on the next save.
        ListView1.SelectedItems(0).Remove()
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：コピーボタン活性化
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Copying enables saving under the pattern of ComboBox1, so it waits until one is chosen.
        Button5.Enabled = ComboBox1.SelectedIndex <> -1
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：コピーボタン押した時の処理
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim Wks As String = String.Empty
        ' Loads ComboBox4's pattern into the list the same way ComboBox1's handler does; the copy
        ' reaches the table only when Button1_Click saves it under ComboBox1's pattern.
        Wks = CType(ComboBox4.SelectedItem, ComboItem).ItemCode
        Button1.Enabled = True
        Button4.Enabled = True
        Button3.Enabled = False
        Button2.Enabled = False
        ListView1.Items.Clear()

        Dim Cmd As SqlCommand = Cn.CreateCommand
        Cmd.CommandText = "SELECT * FROM t_risyuu WHERE risyu_p_id = @id"
        Cmd.Parameters.AddWithValue("@id", Wks)
        Dim RS As SqlDataReader = Cmd.ExecuteReader
        If RS.Read = False Then
            Cmd.Dispose()
            RS.Close()
            Exit Sub
        End If
        Cmd.Dispose()
        RS.Close()


        ' As in ComboBox1's handler, the @id parameter from the first query is reused here.
        Cmd.CommandText = "SELECT m_kamoku.kamokuid, k_name,r_gakunen,r_kubun FROM t_risyuu INNER JOIN m_kamoku ON  m_kamoku.kamokuid = t_risyuu.kamokuid  WHERE risyu_p_id = @id ORDER BY kamokuid "
        RS = Cmd.ExecuteReader
        Cmd.Dispose()
        Dim i As Integer
        While RS.Read
            ListView1.Items.Add(RS("kamokuid").ToString, i)
            ListView1.Items(i).SubItems.Add(RS("k_name").ToString())
            ListView1.Items(i).SubItems.Add(RS("r_gakunen").ToString())
            ListView1.Items(i).SubItems.Add(RS("r_kubun").ToString())
            i = i + 1
        End While
        RS.Close()
    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-  機能：クローズの時にDB接続の切断
    '-  引数：なし
    '-  戻値：なし
    '-----------------------------------------------------------------------------------------------------
    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' Cn was opened in Form1_Load and shared by all handlers, so it is released only here when
        ' the form closes.
        Cn.Close()
        Cn.Dispose()
    End Sub

End Class
