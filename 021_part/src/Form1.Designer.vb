<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        ComboBox5 = New ComboBox()
        ComboBox4 = New ComboBox()
        Label4 = New Label()
        Label5 = New Label()
        ListView1 = New ListView()
        Button1 = New Button()
        ComboBox3 = New ComboBox()
        Label3 = New Label()
        ComboBox2 = New ComboBox()
        Label2 = New Label()
        Label1 = New Label()
        ComboBox1 = New ComboBox()
        SaveFileDialog1 = New SaveFileDialog()
        Label6 = New Label()
        ComboBox10 = New ComboBox()
        SuspendLayout()
        ' 
        ' ComboBox5
        ' 
        ComboBox5.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox5.FormattingEnabled = True
        ComboBox5.Location = New Point(111, 152)
        ComboBox5.Name = "ComboBox5"
        ComboBox5.Size = New Size(256, 20)
        ComboBox5.TabIndex = 37
        ' 
        ' ComboBox4
        ' 
        ComboBox4.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox4.FormattingEnabled = True
        ComboBox4.Location = New Point(111, 125)
        ComboBox4.Name = "ComboBox4"
        ComboBox4.Size = New Size(256, 20)
        ComboBox4.TabIndex = 36
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(25, 155)
        Label4.Name = "Label4"
        Label4.Size = New Size(36, 12)
        Label4.TabIndex = 35
        Label4.Text = "クラス："
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(26, 134)
        Label5.Name = "Label5"
        Label5.Size = New Size(35, 12)
        Label5.TabIndex = 34
        Label5.Text = "学年："
        ' 
        ' ListView1
        ' 
        ListView1.FullRowSelect = True
        ListView1.GridLines = True
        ListView1.Location = New Point(28, 190)
        ListView1.Name = "ListView1"
        ListView1.Size = New Size(720, 300)
        ListView1.TabIndex = 32
        ListView1.UseCompatibleStateImageBehavior = False
        ListView1.View = View.Details
        ' 
        ' Button1
        ' 
        Button1.Enabled = False
        Button1.Location = New Point(673, 27)
        Button1.Name = "Button1"
        Button1.Size = New Size(75, 23)
        Button1.TabIndex = 31
        Button1.Text = "ファイル出力"
        Button1.UseVisualStyleBackColor = True
        ' 
        ' ComboBox3
        ' 
        ComboBox3.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox3.FormattingEnabled = True
        ComboBox3.Location = New Point(111, 71)
        ComboBox3.Name = "ComboBox3"
        ComboBox3.Size = New Size(256, 20)
        ComboBox3.TabIndex = 30
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(25, 79)
        Label3.Name = "Label3"
        Label3.Size = New Size(35, 12)
        Label3.TabIndex = 29
        Label3.Text = "学科："
        ' 
        ' ComboBox2
        ' 
        ComboBox2.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox2.FormattingEnabled = True
        ComboBox2.Location = New Point(111, 45)
        ComboBox2.Name = "ComboBox2"
        ComboBox2.Size = New Size(256, 20)
        ComboBox2.TabIndex = 28
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(25, 51)
        Label2.Name = "Label2"
        Label2.Size = New Size(35, 12)
        Label2.TabIndex = 27
        Label2.Text = "科目："
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(26, 27)
        Label1.Name = "Label1"
        Label1.Size = New Size(72, 12)
        Label1.TabIndex = 26
        Label1.Text = "履修パターン："
        ' 
        ' ComboBox1
        ' 
        ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox1.FormattingEnabled = True
        ComboBox1.Location = New Point(111, 19)
        ComboBox1.Name = "ComboBox1"
        ComboBox1.Size = New Size(256, 20)
        ComboBox1.TabIndex = 25
        ' 
        ' SaveFileDialog1
        ' 
        SaveFileDialog1.DefaultExt = "csv"
        SaveFileDialog1.Filter = "テキスト(*.txt;*.csv)|*.txt;*.csv|すべて(*.*)|*.*"
        SaveFileDialog1.Title = "成績ファイル出力"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(27, 104)
        Label6.Name = "Label6"
        Label6.Size = New Size(68, 12)
        Label6.TabIndex = 59
        Label6.Text = "コース・専攻："
        ' 
        ' ComboBox10
        ' 
        ComboBox10.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox10.FormattingEnabled = True
        ComboBox10.Location = New Point(111, 97)
        ComboBox10.Name = "ComboBox10"
        ComboBox10.Size = New Size(256, 20)
        ComboBox10.TabIndex = 58
        ' 
        ' Form1
        ' 
        AutoScaleDimensions = New SizeF(6F, 12F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(766, 514)
        Controls.Add(Label6)
        Controls.Add(ComboBox10)
        Controls.Add(ComboBox5)
        Controls.Add(ComboBox4)
        Controls.Add(Label4)
        Controls.Add(Label5)
        Controls.Add(ListView1)
        Controls.Add(Button1)
        Controls.Add(ComboBox3)
        Controls.Add(Label3)
        Controls.Add(ComboBox2)
        Controls.Add(Label2)
        Controls.Add(Label1)
        Controls.Add(ComboBox1)
        Name = "Form1"
        Text = "成績ファイル出力"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents ComboBox5 As ComboBox
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents ListView1 As ListView
    Friend WithEvents Button1 As Button
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Label6 As Label
    Friend WithEvents ComboBox10 As ComboBox

End Class
