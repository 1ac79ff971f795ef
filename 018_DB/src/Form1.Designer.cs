using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace DBバックアップ_リストア
{
    [DesignerGenerated()]
    public partial class Form1 : Form
    {

        // Form は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components is object)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Windows フォーム デザイナーで必要です。
        private IContainer components;

        // メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
        // Windows フォーム デザイナーを使用して変更できます。  
        // コード エディターを使って変更しないでください。
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            Button1 = new Button();
            Button1.Click += new EventHandler(Button1_Click);
            Button2 = new Button();
            Button2.Click += new EventHandler(Button2_Click);
            OpenFileDialog1 = new OpenFileDialog();
            SaveFileDialog1 = new SaveFileDialog();
            SuspendLayout();
            // 
            // Button1
            // 
            Button1.Location = new Point(12, 12);
            Button1.Name = "Button1";
            Button1.Size = new Size(312, 23);
            Button1.TabIndex = 2;
            Button1.Text = "バックアップ";
            Button1.UseVisualStyleBackColor = true;
            // 
            // Button2
            // 
            Button2.Location = new Point(12, 48);
            Button2.Name = "Button2";
            Button2.Size = new Size(312, 23);
            Button2.TabIndex = 3;
            Button2.Text = "リストア";
            Button2.UseVisualStyleBackColor = true;
            // 
            // OpenFileDialog1
            // 
            OpenFileDialog1.Title = "DBバックアップ・リストア";
            // 
            // SaveFileDialog1
            // 
            SaveFileDialog1.DefaultExt = "bak";
            // 
            // Form1
            // 
            AutoScaleDimensions = new SizeF(6F, 12F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(335, 83);
            Controls.Add(Button2);
            Controls.Add(Button1);
            Name = "Form1";
            Text = "DBバックアップ・リストア（学生管理）";
            ResumeLayout(false);

        }

        internal virtual Button Button1 { get; set; }
        internal virtual Button Button2 { get; set; }
        internal virtual OpenFileDialog OpenFileDialog1 { get; set; }
        internal virtual SaveFileDialog SaveFileDialog1 { get; set; }
    }
}
