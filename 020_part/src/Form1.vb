' Maintains a SQL Server table of two-character IDs and names (m_todoufuken) through a list, two
' text boxes and a file import. Form1_Load reads the connection string and an encrypted password
' from the registry and opens the shared connection Cn from Module1. Every later handler assumes
' Cn is open. Each write is followed by a full reload of ListBox1, whose "ID  name" lines are
' parsed back by position on selection and on delete. Button1 saves the text boxes, Button2
' deletes the selected row, and Button4 imports a comma-separated file.
Imports System
Imports Microsoft.Win32            'レジストリー情報
Imports System.Data.SqlClient      'SQLサーバー
Imports Microsoft.VisualBasic      'Microsoft.VisualBasicの構文とする
Imports System.IO                  'ファイル操作する
Imports System.Text                'エンコードに使用

Public Class Form1

    '画面ロード時の処理
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                           Handles MyBase.Load
        Try
            'レジストリーから接続状態の取得
            Dim regkey As RegistryKey
            ' The key is under the current user hive. If it is missing, regkey is Nothing, the
            ' next GetValue throws, and the Catch disables the entry buttons.
            regkey = Registry.CurrentUser.OpenSubKey("software\jalmetra\学生管理システム")
            ' SQL_CN is expected to hold the literal placeholder "[**********]". SQL_PASSWORD
            ' holds Base64 text that DC_password decrypts with a key derived from the second
            ' argument.
            DB_Cnnect = regkey.GetValue("SQL_CN")
            'レジストリーから復号化パスワードを取得
            DB_Password = DC_password(regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7")
            'パスワードを接続文字列に格納
            DB_Cnnect = DB_Cnnect.Replace("[**********]", DB_Password)
            regkey.Close()
            'SQLデータベース接続
            Cn.ConnectionString = DB_Cnnect
            ' Cn is module-wide: it is opened once here, shared by every handler, and closed only
            ' in Form1_Closed.
            Cn.Open()

            '都道府県テーブルより、全レコードの読込み
            Dim Cm As SqlCommand = Cn.CreateCommand()
            Cm.CommandText = "SELECT * FROM m_todoufuken "
            Dim Rd As SqlDataReader = Cm.ExecuteReader()
            Cm.Dispose()
            ' リストボックスへの表示
            Dim line As String = String.Empty       '文字列
            ListBox1.Items.Clear()
            ' Each row becomes the ID, two spaces, then the name, so ID "ab" with name "xyz" gives
            ' "ab  xyz". ListBox1_SelectedIndexChanged and Button2_Click rely on this layout.
            Do Until Rd.Read() = False
                line = ""
                line = line & Rd("todoufukenid").ToString & "  "
                line = line & Rd("to_name").ToString
                ListBox1.Items.Add(line)
            Loop
            ListBox1.SelectedIndex = -1
            Rd.Close()
            ' A selection change during the reload runs ListBox1_SelectedIndexChanged, which can
            ' enable Button2, so it is disabled again after the list is rebuilt.
            Button2.Enabled = False

        Catch Ex As Exception
            MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & Ex.Message, "学生管理システム")
            ' After a failed load, all three buttons are disabled so no handler runs against an
            ' unopened connection.
            Button1.Enabled = False
            Button2.Enabled = False
            Button4.Enabled = False
        End Try

    End Sub

    ' 都道府県登録ボタンの処理
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' 入力範囲チェック
        If Len(TextBox1.Text) <> 2 Then
            MessageBox.Show("都道府県IDは、２字入力してください。", "都道府県マスタメンテナンス")
            Exit Sub
        End If
        If Len(TextBox2.Text) = 0 Then
            MessageBox.Show("都道府県名に文字入力してください。", "都道府県マスタメンテナンス")
            Exit Sub
        End If
        'データベースの読込み
        Dim Cm As SqlCommand = Cn.CreateCommand()
        Cm.CommandText = "SELECT * FROM m_todoufuken WHERE todoufukenid = @id"
        Cm.Parameters.AddWithValue("@id", TextBox1.Text)
        ' @name is added here even though the SELECT ignores it, so that the same command carries
        ' both parameters into the UPDATE or INSERT below.
        Cm.Parameters.AddWithValue("@name", TextBox2.Text)
        Dim Rd As SqlDataReader
        Rd = Cm.ExecuteReader()
        ' If a row already has this ID, it is updated in place; otherwise a new row is inserted.
        If Rd.Read() = True Then  '既存の都道府県IDの場合は置き換える
            Rd.Close()
            Cm.CommandText = "UPDATE  m_todoufuken SET " & _
                             "to_name = @name " & _
                             "WHERE todoufukenid = @id"
            Cm.ExecuteNonQuery()
        Else
            Rd.Close()
            Cm.CommandText = "INSERT INTO m_todoufuken (todoufukenid,to_name) VALUES (@id,@name)"
            ' Only the INSERT is guarded. On failure the message is shown and the list is still
            ' reloaded below.
            Try
                Cm.ExecuteNonQuery()
            Catch Ex As Exception
                MessageBox.Show("次のエラーが発生したため入力できません。" & vbCrLf & Ex.Message, "データ入力")
            End Try
        End If
        Cm.Dispose()
        Rd.Close()
        '都道府県テーブルより、全レコードの読込み
        Cm.CommandText = "SELECT * FROM m_todoufuken"
        Rd = Cm.ExecuteReader()
        Cm.Dispose()

        Dim line As String = String.Empty       '文字列
        ListBox1.Items.Clear()
        ' The list is rebuilt from the table so it shows what was actually stored.
        Do Until Rd.Read() = False
            line = ""
            line = line & Rd("todoufukenid").ToString & "  "
            line = line & Rd("to_name").ToString
            ListBox1.Items.Add(line)
        Loop
        ListBox1.SelectedIndex = -1
        Rd.Close()
        Button2.Enabled = False
    End Sub

    '都道府県削除ボタンの処理
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Button2.Click
        ' With no selection nothing is deleted, but the text boxes are still cleared below.
        If ListBox1.SelectedIndex >= 0 Then '指定されたレコードの削除
            Dim Cm As SqlCommand = Cn.CreateCommand()
            Cm.CommandText = "DELETE FROM m_todoufuken WHERE todoufukenid = @id"
            ' The row deleted is the selected item's ID, even when TextBox1 was edited since.
            Cm.Parameters.AddWithValue("@id", ListBox1.SelectedItem.ToString.Substring(0, 2))
            Cm.ExecuteNonQuery()

            '都道府県テーブルより、全レコードの読込み
            Cm.CommandText = "SELECT * FROM m_todoufuken"
            Dim Rd As SqlDataReader = Cm.ExecuteReader()
            Cm.Dispose()

            Dim line As String = String.Empty
            ListBox1.Items.Clear()
            Do Until Rd.Read() = False
                line = ""
                line = line & Rd("todoufukenid").ToString & "  "
                line = line & Rd("to_name").ToString
                ListBox1.Items.Add(line)
            Loop
            ListBox1.SelectedIndex = -1
            Rd.Close()
        End If
        Button2.Enabled = False     '削除ボタンが有効でなくする
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    '一覧リストよりデータを選択するとその選択データを更新用テキストボックス
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ListBox1.SelectedIndexChanged
        ' Any selection change, including a reset to -1, enables delete while the form itself is
        ' enabled.
        Button2.Enabled = Me.Enabled
        ' 一覧リストよりデータをテキスト入力ボックスに保存
        If ListBox1.SelectedIndex <> -1 Then
            Dim line As String = ListBox1.SelectedItem.ToString
            TextBox1.Text = line.Substring(0, 2)
            ' The name starts at index 4, after the two-character ID and two spaces: "ab  xyz"
            ' gives "ab" and "xyz".
            TextBox2.Text = line.Substring(4, Len(line) - 4)
        End If
    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Closes the shared connection that Form1_Load opened.
        Cn.Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim result As DialogResult
        result = OpenFileDialog1.ShowDialog
        Dim filename As String = OpenFileDialog1.FileName

        ' Cancelling the dialog leaves the table and list untouched.
        If result = Windows.Forms.DialogResult.OK Then
            Dim sr As StreamReader = Nothing
            Dim buf As String()
            Dim line As String = String.Empty
            Dim mrec As Integer
            Try
                'テキストファイルの読込。Encoding指定はテキストファイルの文字コード
                sr = New StreamReader(filename, Encoding.Default)
                ListBox1.Items.Clear()
                mrec = 0
                Dim Rd As SqlDataReader
                Do Until sr.EndOfStream
                    ' Every comma splits the line. buf(0) is the ID, buf(1) the name, and any
                    ' further fields are ignored. A line with no comma throws when buf(1) is used,
                    ' unless the line is skipped.
                    buf = sr.ReadLine.Split(","c)    '１行読込み
                    ' mrec counts lines read, so it names the line in progress when an error
                    ' occurs. Rows from earlier lines are already written and stay in the table.
                    mrec = mrec + 1
                    Dim Cm As SqlCommand = Cn.CreateCommand()
                    'データベースの読込み
                    Cm.CommandText = "SELECT * FROM m_todoufuken WHERE todoufukenid = @id"
                    Cm.Parameters.AddWithValue("@id", buf(0))
                    Rd = Cm.ExecuteReader()
                    ' An existing ID is updated whatever its length. A new ID is inserted only
                    ' when it has two characters, and any other line is skipped without notice.
                    If Rd.Read() = True Then    '既にデータがある場合は更新
                        Rd.Close()
                        Cm.CommandText = "UPDATE  m_todoufuken SET " & _
                                         "to_name = @name " & _
                                         "WHERE todoufukenid = @id"
                        Cm.Parameters.AddWithValue("@name", buf(1))
                        Cm.ExecuteNonQuery()
                    ElseIf Len(buf(0)) = 2 Then
                        Rd.Close()
                        Cm.CommandText = "INSERT INTO m_todoufuken " & _
                                         "(todoufukenid,to_name) VALUES (@id,@name)"
                        Cm.Parameters.AddWithValue("@name", buf(1))
                        Cm.ExecuteNonQuery()
                    End If

                    Cm.Dispose()
                    Rd.Close()
                Loop

                '都道府県テーブルより、全レコードの読込み
                Dim Cm2 As SqlCommand = Cn.CreateCommand()
                Cm2.CommandText = "SELECT * FROM m_todoufuken "
                Dim Rd2 As SqlDataReader = Cm2.ExecuteReader()
                Cm2.Dispose()
                ' リストボックスへの表示
                ListBox1.Items.Clear()
                ' The reload follows all imported lines, so the list reflects the whole file at
                ' once.
                Do Until Rd2.Read() = False
                    line = ""
                    line = line & Rd2("todoufukenid").ToString & "  "
                    line = line & Rd2("to_name").ToString
                    ListBox1.Items.Add(line)
                Loop
                ListBox1.SelectedIndex = -1
                Rd2.Close()

                Button2.Enabled = False '削除ボタンが有効でなくする
                TextBox1.Text = ""      ' 都道府県ＩＤをブランクにする
                TextBox2.Text = ""      ' 都道府県名をブランクにする

                MessageBox.Show("都道府県の入力が完了しました。", "ファイル入力")

            Catch ex As Exception
                ' If the third line fails, the message reports 3 and the import stops there.
                MessageBox.Show("次のエラーが発生したため入力できません。" & mrec & "行目" & vbCrLf & ex.Message, "ファイル入力")
                Button2.Enabled = False '削除ボタンが有効でなくする
            Finally
                ' Runs on both success and error, so the file is always released.
                If sr IsNot Nothing Then
                    sr.Close()
                    sr.Dispose()
                End If
            End Try
        End If

    End Sub
End Class
