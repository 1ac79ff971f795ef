using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
namespace 学生住所ファイル入力
{
    [DesignerGenerated()]
    public partial class Form1 : System.Windows.Forms.Form
    {

        // フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }

            finally
            {
                base.Dispose(disposing);
            }
        }

        // Windows フォーム デザイナーで必要とされます。
        private System.ComponentModel.IContainer components;

        // メモ: 以下のプロシージャは Windows フォーム デザイナーで必要とされます。
        // Windows フォーム デザイナーを使用して変更できます。  
        // コード エディターを使って変更しないでください。
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            OpenFileDialog1 = new OpenFileDialog();
            Button2 = new Button();
            Button1 = new Button();
            ListView1 = new ListView();
            ComboBox1 = new ComboBox();
            Label1 = new Label();
            CheckBox1 = new CheckBox();
            SuspendLayout();
            // 
            // OpenFileDialog1
            // 
            OpenFileDialog1.Filter = "テキスト(*.txt;*.csv)|*.txt;*.csv|すべて(*.*)|*.*";
            // 
            // Button2
            // 
            Button2.Enabled = false;
            Button2.Location = new Point(713, 56);
            Button2.Name = "Button2";
            Button2.Size = new Size(75, 23);
            Button2.TabIndex = 36;
            Button2.Text = "登録";
            Button2.UseVisualStyleBackColor = true;
            // 
            // Button1
            // 
            Button1.Enabled = false;
            Button1.Location = new Point(713, 16);
            Button1.Name = "Button1";
            Button1.Size = new Size(75, 23);
            Button1.TabIndex = 35;
            Button1.Text = "ファイル入力";
            Button1.UseVisualStyleBackColor = true;
            // 
            // ListView1
            // 
            ListView1.FullRowSelect = true;
            ListView1.GridLines = true;
            ListView1.Location = new Point(24, 99);
            ListView1.MultiSelect = false;
            ListView1.Name = "ListView1";
            ListView1.Size = new Size(764, 374);
            ListView1.TabIndex = 30;
            ListView1.UseCompatibleStateImageBehavior = false;
            ListView1.View = View.Details;
            // 
            // ComboBox1
            // 
            ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList;
            ComboBox1.FormattingEnabled = true;
            ComboBox1.Location = new Point(63, 11);
            ComboBox1.Name = "ComboBox1";
            ComboBox1.Size = new Size(240, 20);
            ComboBox1.TabIndex = 29;
            // 
            // Label1
            // 
            Label1.AutoSize = true;
            Label1.Location = new Point(22, 16);
            Label1.Name = "Label1";
            Label1.Size = new Size(35, 12);
            Label1.TabIndex = 28;
            Label1.Text = "住所：";
            // 
            // CheckBox1
            // 
            CheckBox1.AutoSize = true;
            CheckBox1.Location = new Point(351, 63);
            CheckBox1.Name = "CheckBox1";
            CheckBox1.Size = new Size(193, 16);
            CheckBox1.TabIndex = 37;
            CheckBox1.Text = "1行目は項目行のため読み込まない";
            CheckBox1.UseVisualStyleBackColor = true;
            // 
            // Form1
            // 
            AutoScaleDimensions = new SizeF(6, 12);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(800, 488);
            Controls.Add(CheckBox1);
            Controls.Add(Button2);
            Controls.Add(Button1);
            Controls.Add(ListView1);
            Controls.Add(ComboBox1);
            Controls.Add(Label1);
            Name = "Form1";
            Text = "学生住所ファイル入力";
            ResumeLayout(false);
            PerformLayout();
        }

        internal virtual OpenFileDialog OpenFileDialog1
        {
            get
            {
                return _OpenFileDialog1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _OpenFileDialog1 = value;
            }
        }

        private OpenFileDialog _OpenFileDialog1;

        internal virtual Button Button2
        {
            get
            {
                return _Button2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_Click = Button2_Click;
                var withBlock = _Button2;
                if (withBlock != null)
                    withBlock.Click -= value_Click;
                _Button2 = value;
                value_Click = Button2_Click;
                withBlock = _Button2;
                if (withBlock != null)
                    withBlock.Click += value_Click;
            }
        }

        private Button _Button2;

        internal virtual Button Button1
        {
            get
            {
                return _Button1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_Click = Button1_Click;
                var withBlock = _Button1;
                if (withBlock != null)
                    withBlock.Click -= value_Click;
                _Button1 = value;
                value_Click = Button1_Click;
                withBlock = _Button1;
                if (withBlock != null)
                    withBlock.Click += value_Click;
            }
        }

        private Button _Button1;

        internal virtual ListView ListView1
        {
            get
            {
                return _ListView1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ListView1 = value;
            }
        }

        private ListView _ListView1;

        internal virtual ComboBox ComboBox1
        {
            get
            {
                return _ComboBox1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_SelectedIndexChanged = ComboBox1_SelectedIndexChanged;
                var withBlock = _ComboBox1;
                if (withBlock != null)
                    withBlock.SelectedIndexChanged -= value_SelectedIndexChanged;
                _ComboBox1 = value;
                value_SelectedIndexChanged = ComboBox1_SelectedIndexChanged;
                withBlock = _ComboBox1;
                if (withBlock != null)
                    withBlock.SelectedIndexChanged += value_SelectedIndexChanged;
            }
        }

        private ComboBox _ComboBox1;

        internal virtual Label Label1
        {
            get
            {
                return _Label1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label1 = value;
            }
        }

        private Label _Label1;

        internal virtual CheckBox CheckBox1
        {
            get
            {
                return _CheckBox1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _CheckBox1 = value;
            }
        }

        private CheckBox _CheckBox1;
    }
}
