/*
 * A Windows Forms screen for assigning a study pattern to students stored in SQL Server, where
 * each pattern is a code plus a display name. On Load it reads connection settings from the
 * current user's registry, opens the shared connection held in Module1.Cn, and fills the
 * department, class, pattern and school-year drop-downs. Choosing a department loads its courses,
 * and any change to course, year, class or tab clears the result list and disables registration
 * until Button3 searches again. ListGakusei builds a parameterized query and fills ListView1 with
 * four columns. A hidden drop-down (ComboBox4) edits one row's pattern, ComboBox5 with Button2
 * sets the pattern on every row, and Button1 writes each row back with one UPDATE.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.Win32;

namespace 履修パターン設定
{
    /// <summary>
    /// Each control lives in a private field behind a property whose setter moves the control's
    /// event handlers from the old instance to the new one, so the assignments in
    /// InitializeComponent are what wire up every handler except Load.
    /// </summary>
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public class Form1 : System.Windows.Forms.Form
    {
        /// <summary>
        /// Load is subscribed here because it is the only handler not attached by a control
        /// property setter.
        /// </summary>
        public Form1()
        {
            Load += Form1_Load;
            // The control properties assigned inside InitializeComponent attach their handlers as
            // they are set, so no handler is wired before this call returns.
            InitializeComponent();
        }
        // Form1 は System.Windows.Forms.Form をオーバーライドし、
        // 後処理を実行してコンポーネント一覧を消去します。
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                // InitializeComponent never assigns components, so the null check is what keeps
                // this from throwing; base.Dispose sits in finally so it runs even if disposing
                // the container throws.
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

        // コンポーネント デザイナーで必要です。
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// These fields are assigned only through the matching properties below, because assigning
        /// a field directly would skip the handler wiring done in the setters.
        /// </summary>
        [AccessedThroughProperty("ComboBox1")]
        private ComboBox _ComboBox1;
        [AccessedThroughProperty("Label1")]
        private Label _Label1;
        [AccessedThroughProperty("ListView1")]
        private ListView _ListView1;
        [AccessedThroughProperty("Button1")]
        private Button _Button1;
        [AccessedThroughProperty("ComboBox4")]
        private ComboBox _ComboBox4;
        [AccessedThroughProperty("ComboBox5")]
        private ComboBox _ComboBox5;
        [AccessedThroughProperty("Button2")]
        private Button _Button2;
        [AccessedThroughProperty("Button3")]
        private Button _Button3;
        [AccessedThroughProperty("TabControl1")]
        private TabControl _TabControl1;
        [AccessedThroughProperty("TabPage1")]
        private TabPage _TabPage1;
        [AccessedThroughProperty("ComboBox3")]
        private ComboBox _ComboBox3;
        [AccessedThroughProperty("ComboBox2")]
        private ComboBox _ComboBox2;
        [AccessedThroughProperty("Label4")]
        private Label _Label4;
        [AccessedThroughProperty("Label5")]
        private Label _Label5;
        [AccessedThroughProperty("TabPage2")]
        private TabPage _TabPage2;
        [AccessedThroughProperty("MaskedTextBox1")]
        private MaskedTextBox _MaskedTextBox1;
        [AccessedThroughProperty("Label2")]
        private Label _Label2;
        [AccessedThroughProperty("TextBox2")]
        private TextBox _TextBox2;
        [AccessedThroughProperty("Label6")]
        private Label _Label6;
        [AccessedThroughProperty("TextBox1")]
        private TextBox _TextBox1;
        [AccessedThroughProperty("Label7")]
        private Label _Label7;
        [AccessedThroughProperty("Label3")]
        private Label _Label3;
        [AccessedThroughProperty("ComboBox10")]
        private ComboBox _ComboBox10;

        // メモ : 以下のプロシージャはコンポーネント デザイナーで必要です。
        // 変更するには、コンポーネント デザイナーを使用します。 
        // コード エディターで変更しないでください。
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.ComboBox1 = new System.Windows.Forms.ComboBox();
            this.Label1 = new System.Windows.Forms.Label();
            this.ListView1 = new System.Windows.Forms.ListView();
            this.Button1 = new System.Windows.Forms.Button();
            this.ComboBox4 = new System.Windows.Forms.ComboBox();
            this.ComboBox5 = new System.Windows.Forms.ComboBox();
            this.Button2 = new System.Windows.Forms.Button();
            this.Button3 = new System.Windows.Forms.Button();
            this.TabControl1 = new System.Windows.Forms.TabControl();
            this.TabPage1 = new System.Windows.Forms.TabPage();
            this.ComboBox3 = new System.Windows.Forms.ComboBox();
            this.ComboBox2 = new System.Windows.Forms.ComboBox();
            this.Label4 = new System.Windows.Forms.Label();
            this.Label5 = new System.Windows.Forms.Label();
            this.TabPage2 = new System.Windows.Forms.TabPage();
            this.MaskedTextBox1 = new System.Windows.Forms.MaskedTextBox();
            this.Label2 = new System.Windows.Forms.Label();
            this.TextBox2 = new System.Windows.Forms.TextBox();
            this.Label6 = new System.Windows.Forms.Label();
            this.TextBox1 = new System.Windows.Forms.TextBox();
            this.Label7 = new System.Windows.Forms.Label();
            this.Label3 = new System.Windows.Forms.Label();
            this.ComboBox10 = new System.Windows.Forms.ComboBox();
            this.TabControl1.SuspendLayout();
            this.TabPage1.SuspendLayout();
            this.TabPage2.SuspendLayout();
            this.SuspendLayout();
            // 
            // ComboBox1
            // 
            this.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ComboBox1.FormattingEnabled = true;
            this.ComboBox1.Location = new System.Drawing.Point(60, 12);
            this.ComboBox1.Name = "ComboBox1";
            this.ComboBox1.Size = new System.Drawing.Size(230, 20);
            this.ComboBox1.TabIndex = 1;
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Location = new System.Drawing.Point(19, 17);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(35, 12);
            this.Label1.TabIndex = 7;
            this.Label1.Text = "学科：";
            // 
            // ListView1
            // 
            this.ListView1.FullRowSelect = true;
            this.ListView1.GridLines = true;
            this.ListView1.Location = new System.Drawing.Point(12, 194);
            this.ListView1.MultiSelect = false;
            this.ListView1.Name = "ListView1";
            this.ListView1.Size = new System.Drawing.Size(601, 363);
            this.ListView1.TabIndex = 10;
            this.ListView1.UseCompatibleStateImageBehavior = false;
            this.ListView1.View = System.Windows.Forms.View.Details;
            // 
            // Button1
            // 
            this.Button1.Enabled = false;
            this.Button1.Location = new System.Drawing.Point(534, 17);
            this.Button1.Name = "Button1";
            this.Button1.Size = new System.Drawing.Size(75, 23);
            this.Button1.TabIndex = 11;
            this.Button1.Text = "登録";
            this.Button1.UseVisualStyleBackColor = true;
            // 
            // ComboBox4
            // 
            this.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ComboBox4.FormattingEnabled = true;
            this.ComboBox4.Location = new System.Drawing.Point(311, 365);
            this.ComboBox4.Name = "ComboBox4";
            this.ComboBox4.Size = new System.Drawing.Size(121, 20);
            this.ComboBox4.TabIndex = 12;
            this.ComboBox4.Visible = false;
            // 
            // ComboBox5
            // 
            this.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ComboBox5.FormattingEnabled = true;
            this.ComboBox5.Location = new System.Drawing.Point(11, 567);
            this.ComboBox5.Name = "ComboBox5";
            this.ComboBox5.Size = new System.Drawing.Size(239, 20);
            this.ComboBox5.TabIndex = 13;
            // 
            // Button2
            // 
            this.Button2.Enabled = false;
            this.Button2.Location = new System.Drawing.Point(257, 563);
            this.Button2.Name = "Button2";
            this.Button2.Size = new System.Drawing.Size(75, 23);
            this.Button2.TabIndex = 14;
            this.Button2.Text = "全員に設定";
            this.Button2.UseVisualStyleBackColor = true;
            // 
            // Button3
            // 
            this.Button3.Enabled = false;
            this.Button3.Location = new System.Drawing.Point(301, 158);
            this.Button3.Name = "Button3";
            this.Button3.Size = new System.Drawing.Size(75, 23);
            this.Button3.TabIndex = 15;
            this.Button3.Text = "検索";
            this.Button3.UseVisualStyleBackColor = true;
            // 
            // TabControl1
            // 
            this.TabControl1.Controls.Add(this.TabPage1);
            this.TabControl1.Controls.Add(this.TabPage2);
            this.TabControl1.Location = new System.Drawing.Point(21, 64);
            this.TabControl1.Name = "TabControl1";
            this.TabControl1.SelectedIndex = 0;
            this.TabControl1.Size = new System.Drawing.Size(278, 124);
            this.TabControl1.TabIndex = 16;
            // 
            // TabPage1
            // 
            this.TabPage1.Controls.Add(this.ComboBox3);
            this.TabPage1.Controls.Add(this.ComboBox2);
            this.TabPage1.Controls.Add(this.Label4);
            this.TabPage1.Controls.Add(this.Label5);
            this.TabPage1.Location = new System.Drawing.Point(4, 22);
            this.TabPage1.Name = "TabPage1";
            this.TabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage1.Size = new System.Drawing.Size(270, 98);
            this.TabPage1.TabIndex = 0;
            this.TabPage1.Text = "在学生";
            this.TabPage1.UseVisualStyleBackColor = true;
            // 
            // ComboBox3
            // 
            this.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ComboBox3.FormattingEnabled = true;
            this.ComboBox3.Location = new System.Drawing.Point(57, 45);
            this.ComboBox3.Name = "ComboBox3";
            this.ComboBox3.Size = new System.Drawing.Size(193, 20);
            this.ComboBox3.TabIndex = 9;
            // 
            // ComboBox2
            // 
            this.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ComboBox2.FormattingEnabled = true;
            this.ComboBox2.Location = new System.Drawing.Point(57, 20);
            this.ComboBox2.Name = "ComboBox2";
            this.ComboBox2.Size = new System.Drawing.Size(193, 20);
            this.ComboBox2.TabIndex = 8;
            // 
            // Label4
            // 
            this.Label4.AutoSize = true;
            this.Label4.Location = new System.Drawing.Point(16, 45);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(36, 12);
            this.Label4.TabIndex = 7;
            this.Label4.Text = "クラス：";
            // 
            // Label5
            // 
            this.Label5.AutoSize = true;
            this.Label5.Location = new System.Drawing.Point(16, 23);
            this.Label5.Name = "Label5";
            this.Label5.Size = new System.Drawing.Size(35, 12);
            this.Label5.TabIndex = 6;
            this.Label5.Text = "学年：";
            // 
            // TabPage2
            // 
            this.TabPage2.Controls.Add(this.MaskedTextBox1);
            this.TabPage2.Controls.Add(this.Label2);
            this.TabPage2.Controls.Add(this.TextBox2);
            this.TabPage2.Controls.Add(this.Label6);
            this.TabPage2.Controls.Add(this.TextBox1);
            this.TabPage2.Controls.Add(this.Label7);
            this.TabPage2.Location = new System.Drawing.Point(4, 22);
            this.TabPage2.Name = "TabPage2";
            this.TabPage2.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage2.Size = new System.Drawing.Size(270, 98);
            this.TabPage2.TabIndex = 1;
            this.TabPage2.Text = "卒業生";
            this.TabPage2.UseVisualStyleBackColor = true;
            // 
            // MaskedTextBox1
            // 
            this.MaskedTextBox1.Location = new System.Drawing.Point(71, 69);
            this.MaskedTextBox1.Mask = "0000年90月90日";
            this.MaskedTextBox1.Name = "MaskedTextBox1";
            this.MaskedTextBox1.Size = new System.Drawing.Size(125, 19);
            this.MaskedTextBox1.TabIndex = 5;
            this.MaskedTextBox1.ValidatingType = typeof(System.DateTime);
            // 
            // Label2
            // 
            this.Label2.AutoSize = true;
            this.Label2.Location = new System.Drawing.Point(10, 69);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(59, 12);
            this.Label2.TabIndex = 4;
            this.Label2.Text = "生年月日：";
            // 
            // TextBox2
            // 
            this.TextBox2.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf;
            this.TextBox2.Location = new System.Drawing.Point(71, 39);
            this.TextBox2.MaxLength = 20;
            this.TextBox2.Name = "TextBox2";
            this.TextBox2.Size = new System.Drawing.Size(193, 19);
            this.TextBox2.TabIndex = 3;
            // 
            // Label6
            // 
            this.Label6.AutoSize = true;
            this.Label6.Location = new System.Drawing.Point(6, 39);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(42, 12);
            this.Label6.TabIndex = 2;
            this.Label6.Text = "カナ名：";
            // 
            // TextBox1
            // 
            this.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.TextBox1.Location = new System.Drawing.Point(71, 11);
            this.TextBox1.MaxLength = 4;
            this.TextBox1.Name = "TextBox1";
            this.TextBox1.Size = new System.Drawing.Size(56, 19);
            this.TextBox1.TabIndex = 1;
            // 
            // Label7
            // 
            this.Label7.AutoSize = true;
            this.Label7.Location = new System.Drawing.Point(6, 14);
            this.Label7.Name = "Label7";
            this.Label7.Size = new System.Drawing.Size(59, 12);
            this.Label7.TabIndex = 0;
            this.Label7.Text = "入学年度：";
            // 
            // Label3
            // 
            this.Label3.AutoSize = true;
            this.Label3.Location = new System.Drawing.Point(19, 34);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(35, 24);
            this.Label3.TabIndex = 59;
            this.Label3.Text = "コース\r\n専攻：";
            // 
            // ComboBox10
            // 
            this.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ComboBox10.FormattingEnabled = true;
            this.ComboBox10.Location = new System.Drawing.Point(60, 38);
            this.ComboBox10.Name = "ComboBox10";
            this.ComboBox10.Size = new System.Drawing.Size(231, 20);
            this.ComboBox10.TabIndex = 58;
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(634, 604);
            this.Controls.Add(this.Label3);
            this.Controls.Add(this.ComboBox10);
            this.Controls.Add(this.TabControl1);
            this.Controls.Add(this.Button3);
            this.Controls.Add(this.Button2);
            this.Controls.Add(this.ComboBox5);
            this.Controls.Add(this.ComboBox4);
            this.Controls.Add(this.Button1);
            this.Controls.Add(this.ListView1);
            this.Controls.Add(this.ComboBox1);
            this.Controls.Add(this.Label1);
            this.Name = "Form1";
            this.Text = "履修パターン設定";
            this.TabControl1.ResumeLayout(false);
            this.TabPage1.ResumeLayout(false);
            this.TabPage1.PerformLayout();
            this.TabPage2.ResumeLayout(false);
            this.TabPage2.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        /// <summary>
        /// The setter pattern used by every control property with events: detach from the old
        /// control, store the new one, attach to it; assigning null detaches and leaves nothing
        /// attached. Synchronized makes the setter lock on the form instance.
        /// </summary>
        [DebuggerNonUserCode()]
        internal virtual ComboBox ComboBox1
        {
            get
            {
                return _ComboBox1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // A new delegate is created on each set, but delegate equality compares target and
                // method, so removing it still unsubscribes the one added earlier.
                EventHandler selectedIndexChanged = ComboBox1_SelectedIndexChanged;
                if (_ComboBox1 is object)
                {
                    _ComboBox1.SelectedIndexChanged -= selectedIndexChanged;
                }
                _ComboBox1 = value;
                if (_ComboBox1 is object)
                {
                    _ComboBox1.SelectedIndexChanged += selectedIndexChanged;
                }
            }
        }

        [DebuggerNonUserCode()]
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

        /// <summary>
        /// ListView1 has two handlers: selection moves the inline pattern editor onto the selected
        /// row, and the wheel hides it.
        /// </summary>
        [DebuggerNonUserCode()]
        internal virtual ListView ListView1
        {
            get
            {
                return _ListView1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler selectedIndexChanged = ListView1_SelectedIndexChanged;
                MouseEventHandler mouseWheel = ListView1_MouseWheel;
                if (_ListView1 is object)
                {
                    _ListView1.SelectedIndexChanged -= selectedIndexChanged;
                    _ListView1.MouseWheel -= mouseWheel;
                }
                _ListView1 = value;
                if (_ListView1 is object)
                {
                    _ListView1.SelectedIndexChanged += selectedIndexChanged;
                    _ListView1.MouseWheel += mouseWheel;
                }
            }
        }

        [DebuggerNonUserCode()]
        internal virtual Button Button1
        {
            get
            {
                return _Button1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler click = Button1_Click;
                if (_Button1 is object)
                {
                    _Button1.Click -= click;
                }
                _Button1 = value;
                if (_Button1 is object)
                {
                    _Button1.Click += click;
                }
            }
        }

        /// <summary>
        /// ComboBox4 has two handlers, and both write the chosen pattern into the selected row: one
        /// fires as the selection changes and the other when focus leaves the drop-down.
        /// </summary>
        [DebuggerNonUserCode()]
        internal virtual ComboBox ComboBox4
        {
            get
            {
                return _ComboBox4;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler validated = ComboBox4_Validated;
                EventHandler selectedIndexChanged = ComboBox4_SelectedIndexChanged;
                if (_ComboBox4 is object)
                {
                    _ComboBox4.Validated -= validated;
                    _ComboBox4.SelectedIndexChanged -= selectedIndexChanged;
                }
                _ComboBox4 = value;
                if (_ComboBox4 is object)
                {
                    _ComboBox4.Validated += validated;
                    _ComboBox4.SelectedIndexChanged += selectedIndexChanged;
                }
            }
        }

        [DebuggerNonUserCode()]
        internal virtual ComboBox ComboBox5
        {
            get
            {
                return _ComboBox5;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler selectedIndexChanged = ComboBox5_SelectedIndexChanged;
                if (_ComboBox5 is object)
                {
                    _ComboBox5.SelectedIndexChanged -= selectedIndexChanged;
                }
                _ComboBox5 = value;
                if (_ComboBox5 is object)
                {
                    _ComboBox5.SelectedIndexChanged += selectedIndexChanged;
                }
            }
        }

        [DebuggerNonUserCode()]
        internal virtual Button Button2
        {
            get
            {
                return _Button2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler click = Button2_Click;
                if (_Button2 is object)
                {
                    _Button2.Click -= click;
                }
                _Button2 = value;
                if (_Button2 is object)
                {
                    _Button2.Click += click;
                }
            }
        }

        [DebuggerNonUserCode()]
        internal virtual Button Button3
        {
            get
            {
                return _Button3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler click = Button3_Click;
                if (_Button3 is object)
                {
                    _Button3.Click -= click;
                }
                _Button3 = value;
                if (_Button3 is object)
                {
                    _Button3.Click += click;
                }
            }
        }

        [DebuggerNonUserCode()]
        internal virtual TabControl TabControl1
        {
            get
            {
                return _TabControl1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler selectedIndexChanged = TabControl1_SelectedIndexChanged;
                if (_TabControl1 is object)
                {
                    _TabControl1.SelectedIndexChanged -= selectedIndexChanged;
                }
                _TabControl1 = value;
                if (_TabControl1 is object)
                {
                    _TabControl1.SelectedIndexChanged += selectedIndexChanged;
                }
            }
        }

        [DebuggerNonUserCode()]
        internal virtual TabPage TabPage1
        {
            get
            {
                return _TabPage1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _TabPage1 = value;
            }
        }

        [DebuggerNonUserCode()]
        internal virtual ComboBox ComboBox3
        {
            get
            {
                return _ComboBox3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler selectedIndexChanged = ComboBox3_SelectedIndexChanged;
                if (_ComboBox3 is object)
                {
                    _ComboBox3.SelectedIndexChanged -= selectedIndexChanged;
                }
                _ComboBox3 = value;
                if (_ComboBox3 is object)
                {
                    _ComboBox3.SelectedIndexChanged += selectedIndexChanged;
                }
            }
        }

        [DebuggerNonUserCode()]
        internal virtual ComboBox ComboBox2
        {
            get
            {
                return _ComboBox2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler selectedIndexChanged = ComboBox2_SelectedIndexChanged;
                if (_ComboBox2 is object)
                {
                    _ComboBox2.SelectedIndexChanged -= selectedIndexChanged;
                }
                _ComboBox2 = value;
                if (_ComboBox2 is object)
                {
                    _ComboBox2.SelectedIndexChanged += selectedIndexChanged;
                }
            }
        }

        [DebuggerNonUserCode()]
        internal virtual Label Label4
        {
            get
            {
                return _Label4;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label4 = value;
            }
        }

        [DebuggerNonUserCode()]
        internal virtual Label Label5
        {
            get
            {
                return _Label5;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label5 = value;
            }
        }

        [DebuggerNonUserCode()]
        internal virtual TabPage TabPage2
        {
            get
            {
                return _TabPage2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _TabPage2 = value;
            }
        }

        /// <summary>
        /// TypeValidationCompleted fires because the designer gave this box a DateTime
        /// ValidatingType; the handler rejects dates that cannot be parsed.
        /// </summary>
        [DebuggerNonUserCode()]
        internal virtual MaskedTextBox MaskedTextBox1
        {
            get
            {
                return _MaskedTextBox1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                TypeValidationEventHandler typeValidationCompleted = MaskedTextBox1_TypeValidationCompleted;
                if (_MaskedTextBox1 is object)
                {
                    _MaskedTextBox1.TypeValidationCompleted -= typeValidationCompleted;
                }
                _MaskedTextBox1 = value;
                if (_MaskedTextBox1 is object)
                {
                    _MaskedTextBox1.TypeValidationCompleted += typeValidationCompleted;
                }
            }
        }

        [DebuggerNonUserCode()]
        internal virtual Label Label2
        {
            get
            {
                return _Label2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label2 = value;
            }
        }

        [DebuggerNonUserCode()]
        internal virtual TextBox TextBox2
        {
            get
            {
                return _TextBox2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _TextBox2 = value;
            }
        }

        [DebuggerNonUserCode()]
        internal virtual Label Label6
        {
            get
            {
                return _Label6;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label6 = value;
            }
        }

        /// <summary>
        /// KeyPress is the only filter on the entry-year box; the designer limits it to 4
        /// characters.
        /// </summary>
        [DebuggerNonUserCode()]
        internal virtual TextBox TextBox1
        {
            get
            {
                return _TextBox1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                KeyPressEventHandler keyPress = TextBox1_KeyPress;
                if (_TextBox1 is object)
                {
                    _TextBox1.KeyPress -= keyPress;
                }
                _TextBox1 = value;
                if (_TextBox1 is object)
                {
                    _TextBox1.KeyPress += keyPress;
                }
            }
        }

        [DebuggerNonUserCode()]
        internal virtual Label Label7
        {
            get
            {
                return _Label7;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label7 = value;
            }
        }

        [DebuggerNonUserCode()]
        internal virtual Label Label3
        {
            get
            {
                return _Label3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label3 = value;
            }
        }

        /// <summary>
        /// Course changes reset the search filters and enable the search button, which is the only
        /// path that enables Button3 right after a department change.
        /// </summary>
        [DebuggerNonUserCode()]
        internal virtual ComboBox ComboBox10
        {
            get
            {
                return _ComboBox10;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler selectedIndexChanged = ComboBox10_SelectedIndexChanged;
                if (_ComboBox10 is object)
                {
                    _ComboBox10.SelectedIndexChanged -= selectedIndexChanged;
                }
                _ComboBox10 = value;
                if (_ComboBox10 is object)
                {
                    _ComboBox10.SelectedIndexChanged += selectedIndexChanged;
                }
            }
        }

        /// <summary>
        /// Load must succeed for the rest of the form to work, since every later handler creates
        /// its commands on Module1.Cn, which is opened here and left open.
        /// </summary>
        private void Form1_Load(object sender, EventArgs e)
        {
            try
            {
                RegistryKey regkey;
                // Reads connection settings from the current user's registry; a missing key leaves
                // regkey null and is reported through the catch below.
                regkey = Registry.CurrentUser.OpenSubKey("software\\jalmetra\\学生管理システム");
                // If SQL_CN is missing, GetValue yields null and the Replace two lines down throws
                // into the catch.
                Module1.DB_Cnnect = (string)regkey.GetValue("SQL_CN");
                // The stored password value is passed through Module1.DC_password with a fixed
                // second argument, and the result is what goes into the connection string.
                Module1.DB_Password = Module1.DC_password((string)regkey.GetValue("SQL_PASSWORD"), "a1b2c3d4e5f6g7");
                // The result replaces the bracketed placeholder token in the stored connection
                // string; if the token is absent, Replace leaves the string as read.
                Module1.DB_Cnnect = Module1.DB_Cnnect.Replace("[**********]", Module1.DB_Password);
                regkey.Close();

                // データベースに接続
                Module1.Cn.ConnectionString = Module1.DB_Cnnect;
                Module1.Cn.Open();
                System.Data.SqlClient.SqlCommand Cm = Module1.Cn.CreateCommand();
                Cm.CommandText = "SELECT * FROM m_gakka";
                System.Data.SqlClient.SqlDataReader Dr;
                Dr = Cm.ExecuteReader();
                Cm.Dispose();
                while (Dr.Read())
                {
                    // Each item carries a row's name and id; later handlers read ItemCode from the
                    // selected item and use it as the query value.
                    ComboBox1.Items.Add(new ComboItem(Dr["g_name"].ToString(), Dr["gakkaid"].ToString()));
                }
                // Items.Add never selects anything, so this keeps the department unselected;
                // choosing one is what loads the course list.
                ComboBox1.SelectedIndex = -1;
                Dr.Close();
                Cm.CommandText = "SELECT * FROM m_class";
                Dr = Cm.ExecuteReader();
                Cm.Dispose();
                while (Dr.Read())
                {
                    ComboBox3.Items.Add(new ComboItem(Dr["c_name"].ToString(), Dr["classid"].ToString()));
                }
                ComboBox3.SelectedIndex = -1;
                Dr.Close();
                Cm.CommandText = "SELECT * FROM m_risyuu";
                Dr = Cm.ExecuteReader();
                Cm.Dispose();
                while (Dr.Read())
                {
                    // The same pattern rows fill both the per-row editor and the bulk selector, so
                    // both offer identical codes and names.
                    ComboBox4.Items.Add(new ComboItem(Dr["r_name"].ToString(), Dr["risyu_p_id"].ToString()));
                    ComboBox5.Items.Add(new ComboItem(Dr["r_name"].ToString(), Dr["risyu_p_id"].ToString()));
                }
                ComboBox4.SelectedIndex = -1;
                ComboBox5.SelectedIndex = -1;
                Dr.Close();
                // School years 1 to 6 are fixed, with the shown text and the code equal.
                ComboBox2.Items.Add(new ComboItem("1", "1"));
                ComboBox2.Items.Add(new ComboItem("2", "2"));
                ComboBox2.Items.Add(new ComboItem("3", "3"));
                ComboBox2.Items.Add(new ComboItem("4", "4"));
                ComboBox2.Items.Add(new ComboItem("5", "5"));
                ComboBox2.Items.Add(new ComboItem("6", "6"));
                ComboBox2.SelectedIndex = -1;
                // Clear removes columns as well as items, which is why the four columns are
                // re-added. The handlers depend on this order: SubItems[0] is the student id, [2]
                // the pattern code and [3] the pattern name.
                ListView1.Clear();
                ListView1.Columns.Add("学生番号", 100);
                ListView1.Columns.Add("学生氏名", 150);
                ListView1.Columns.Add("コード", 50);
                ListView1.Columns.Add("履修パターン名称", 210);
            }
            // エラー処理
            catch (Exception ex)
            {
                // After a failure the register buttons are turned off and the list is cleared of
                // both items and columns.
                System.Windows.Forms.MessageBox.Show("次のエラーが発生したため入力できません。" + "\r\n" + ex.Message, "学生管理システム", System.Windows.Forms.MessageBoxButtons.OK);
                Button1.Enabled = false;
                Button2.Enabled = false;
                ListView1.Clear();
            }
        }

        /// <summary>
        /// Places ComboBox4 over the fourth cell of the selected row so it acts as an inline
        /// editor. When the selection moves, this event also fires for the deselection with zero
        /// selected rows, so the editor is hidden before it reappears.
        /// </summary>
        private void ListView1_SelectedIndexChanged(object sender, EventArgs e)
        {
            int itemY;                     // アイテムのY座標
            int itemWidth;                 // アイテムの幅
            int itemHeight;                // アイテムの高さ
            int columnWidth;               // アイテムのカラムの幅

            // アイテムが選択されていない場合はコンボボックスを非表示にして抜ける
            if (ListView1.SelectedItems.Count == 0)
            {
                ComboBox4.Visible = false;
                return;
            }

            // The editor takes the size of the selected row's pattern cell.
            itemWidth = ListView1.SelectedItems[0].SubItems[3].Bounds.Width;
            itemHeight = ListView1.SelectedItems[0].SubItems[3].Bounds.Height;

            // Left edge = sum of the first three column widths plus the list's offset on the form.
            // With the default widths 100+150+50 and ListView1.Left at 12, the editor's Left is
            // 312.
            columnWidth = 0;
            for (int i = 0; i <= 2; i++)
                columnWidth = columnWidth + ListView1.Columns[i].Width;

            // コンボボックスを表示する
            ComboBox4.Visible = true;
            // On a DropDownList, setting Text selects the item with that name and raises
            // ComboBox4_SelectedIndexChanged, which rewrites the row. If two patterns share a
            // name, the first one's code is written.
            ComboBox4.Text = ListView1.SelectedItems[0].SubItems[3].Text;
            ComboBox4.Width = itemWidth;
            ComboBox4.Height = itemHeight;
            // Position is relative to the list, so the list's Top is added to get form
            // coordinates; ComboBox4 was added to the form's controls before ListView1 and is
            // therefore drawn in front of it.
            itemY = ListView1.SelectedItems[0].Position.Y + ListView1.Top;
            ComboBox4.Top = itemY;
            ComboBox4.Left = columnWidth + ListView1.Left;
        }

        /// <summary>
        /// Runs when focus leaves the editor and writes its current choice into the selected row,
        /// the same write the selection handler does.
        /// </summary>
        private void ComboBox4_Validated(object sender, EventArgs e)
        {
            // アイテムが選択されていない場合はコンボボックスを非表示にして抜ける
            if (ListView1.SelectedItems.Count == 0)
            {
                ComboBox4.Visible = false;
                return;
            }

            // If the text is empty or nothing is selected, the row keeps its current code and
            // name.
            if (ComboBox4.Text != "" && ComboBox4.SelectedIndex != -1)
            {
                var ItemCode = string.Empty;
                ItemCode = ((ComboItem)ComboBox4.SelectedItem).ItemCode;
                ListView1.SelectedItems[0].SubItems[2].Text = ItemCode;
                ListView1.SelectedItems[0].SubItems[3].Text = ComboBox4.Text;
            }
        }

        /// <summary>
        /// Search rebuilds the list from scratch and enables registration only when at least one
        /// student came back.
        /// </summary>
        private void Button3_Click(object sender, EventArgs e)
        {
            ListView1.Items.Clear();
            ComboBox4.Visible = false;
            // ListGakusei does nothing unless both a department and a course are chosen; the list
            // then stays empty and Button1 stays disabled.
            ListGakusei();
            if (ListView1.Items.Count > 0)
            {
                Button1.Enabled = true;
            }
            else
            {
                Button1.Enabled = false;
            }
        }

        // 履修パターン用コンボボックスの選択が変更されたとき
        private void ComboBox4_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Writes the pick into the row as soon as it changes, so the row is already updated
            // before Validated fires.
            string code;                // アイテムのコード

            // アイテムが選択されていない場合はコンボボックスを非表示にして抜ける
            if (ListView1.SelectedItems.Count == 0)
            {
                ComboBox4.Visible = false;
                return;
            }

            // SelectedIndexChanged also fires when SelectedIndex goes to -1 (a row whose pattern
            // matches no item), and then the row keeps its pattern.
            if (ComboBox4.SelectedIndex == -1)
                return;

            // カレントアイテムにコンボボックスの表示を設定する
            code = string.Empty;
            // The code goes into column 2 and the name into column 3; Button1 later sends only
            // column 2 to the database.
            code = ((ComboItem)ComboBox4.SelectedItem).ItemCode;
            ListView1.SelectedItems[0].SubItems[2].Text = code;
            ListView1.SelectedItems[0].SubItems[3].Text = ComboBox4.Text;
        }

        // MouseWheelのイベントプロシージャ 
        private void ListView1_MouseWheel(object sender, MouseEventArgs e)
        {
            // Scrolling moves the rows but not the editor, so the editor is hidden rather than
            // left over the wrong row.
            ComboBox4.Visible = false;
        }

        /// <summary>
        /// A department change resets every filter and reloads the course list for that department.
        /// </summary>
        private void ComboBox1_SelectedIndexChanged(object sender, EventArgs e)
        {
            ListView1.Items.Clear();
            ComboBox4.Visible = false;
            // Resetting ComboBox2 and ComboBox3 raises their handlers, which enable Button3; the
            // button lines below run after those resets so both buttons end up disabled.
            ComboBox2.SelectedIndex = -1;
            ComboBox3.SelectedIndex = -1;
            TextBox1.Text = "";
            TextBox2.Text = "";
            MaskedTextBox1.Text = "";
            Button1.Enabled = false;
            Button3.Enabled = false;
            // Text of a DropDownList is the selected item's name, so this is empty only while no
            // department is selected.
            if (ComboBox1.Text != "")
            {
                var gakkaid = string.Empty;
                gakkaid = ((ComboItem)ComboBox1.SelectedItem).ItemCode;
                // コースをコンボに表示
                int i = 0;
                System.Data.SqlClient.SqlCommand Cm = Module1.Cn.CreateCommand();
                Cm.CommandText = "SELECT * FROM m_course WHERE gakkaid = @gakkaid";
                Cm.Parameters.AddWithValue("@gakkaid", gakkaid);
                System.Data.SqlClient.SqlDataReader Dr;
                Dr = Cm.ExecuteReader();
                Cm.Dispose();
                ComboBox10.Items.Clear();
                while (Dr.Read())
                {
                    ComboBox10.Items.Add(new ComboItem(Dr["co_name"].ToString(), Dr["courseid"].ToString()));
                    i = i + 1;
                }

                Dr.Close();
                // A department with no courses gets one blank course with code "00", selected at
                // once. Its change handler then enables search, and the query filters on courseid
                // "00".
                if (i == 0)
                {
                    ComboBox10.Items.Add(new ComboItem("", "00"));
                    ComboBox10.SelectedIndex = 0;
                }
                else
                {
                    // With courses present nothing is selected, so a search needs a course choice
                    // to pass ListGakusei's course check.
                    ComboBox10.SelectedIndex = -1;
                }
            }
        }

        /// <summary>
        /// Hides the inline editor whenever the bulk pattern choice changes.
        /// </summary>
        private void ComboBox5_SelectedIndexChanged(object sender, EventArgs e)
        {
            ComboBox4.Visible = false;
            // A chosen bulk pattern enables the apply-to-all button; a reset to -1 disables it.
            Button2.Enabled = ComboBox5.SelectedIndex != -1;
        }

        /// <summary>
        /// Overwrites the code and name on every listed row with the bulk choice; nothing reaches
        /// the database until Button1 is clicked.
        /// </summary>
        private void Button2_Click(object sender, EventArgs e)
        {
            string code;
            string name;
            // Button2 is enabled only while ComboBox5 has a selection.
            var item = (ComboItem)ComboBox5.SelectedItem;
            code = item.ItemCode;
            name = item.ItemName;
            int i;
            for (i = 0; i <= ListView1.Items.Count - 1; i++)
            {
                ListView1.Items[i].SubItems[2].Text = code;
                ListView1.Items[i].SubItems[3].Text = name;
            }
        }

        // 登録ボタンが押された時の処理
        private void Button1_Click(object sender, EventArgs e)
        {
            int i;
            // Clicking the button has already moved focus off ComboBox4, so its Validated handler
            // has written any pending choice before the loop reads the rows.
            ComboBox4.Visible = false;

            System.Data.SqlClient.SqlCommand Cm = Module1.Cn.CreateCommand();

            // 各学生の履修パターンを更新
            // Each displayed row is written back, changed or not; an empty code cell sends an
            // empty string as risyu_p_id.
            for (i = 0; i <= ListView1.Items.Count - 1; i++)
            {
                Cm.CommandText = "UPDATE m_gakusei SET risyu_p_id = @risyu_p_id WHERE gakuid = @gakuid";
                // The same command is reused for every row, so clearing the parameters keeps each
                // row from adding a second @risyu_p_id and @gakuid.
                Cm.Parameters.Clear();
                Cm.Parameters.AddWithValue("@risyu_p_id", ListView1.Items[i].SubItems[2].Text);
                // Column 0 holds the gakuid read by the search, which is what identifies the
                // student row to update.
                Cm.Parameters.AddWithValue("@gakuid", ListView1.Items[i].SubItems[0].Text);
                // There is no transaction here, so if one update throws, the rows already written
                // stay written and the success message is not shown.
                Cm.ExecuteNonQuery();
            }

            Cm.Dispose();
            System.Windows.Forms.MessageBox.Show("登録しました。", "履修パターン設定", System.Windows.Forms.MessageBoxButtons.OK);
        }

        // コンボボックスの値が変化したら 学生リストをクリアし、ボタンなどを初期化にする
        private void ComboBox2_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Resetting ComboBox3 also raises its handler, which repeats the clear and enables
            // search.
            ListView1.Items.Clear();
            ComboBox4.Visible = false;
            ComboBox3.SelectedIndex = -1;
            Button1.Enabled = false;
            Button3.Enabled = true;
        }

        // コンボボックスの値が変化したら 学生リストをクリアし、ボタンなどを初期化にする
        private void ComboBox3_SelectedIndexChanged(object sender, EventArgs e)
        {
            // A class change keeps the year choice and only clears the results.
            ListView1.Items.Clear();
            ComboBox4.Visible = false;
            Button1.Enabled = false;
            Button3.Enabled = true;
        }

        // 学生リストを作成
        private void ListGakusei()
        {
            var gakkaid = string.Empty;
            // Returns without touching the list unless a department and a course are both
            // selected.
            if (ComboBox1.Text != "")
            {
                gakkaid = ((ComboItem)ComboBox1.SelectedItem).ItemCode;
                if (ComboBox10.SelectedIndex != -1)
                {
                    string courseid;
                    courseid = string.Empty;
                    courseid = ((ComboItem)ComboBox10.SelectedItem).ItemCode;
                    int count;
                    ListView1.Items.Clear();
                    System.Data.SqlClient.SqlCommand Cm = Module1.Cn.CreateCommand();
                    string sql;
                    // The LEFT JOIN keeps students whose pattern id is empty or has no matching
                    // m_risyuu row; their pattern name comes back as null.
                    sql = "SELECT m_gakusei.gakkaid, m_gakusei.classid, m_gakusei.gakunen, " + " m_gakusei.gakuid, m_gakusei.name, m_gakusei.risyu_p_id, m_risyuu.r_name" + " FROM m_gakusei " + " LEFT JOIN m_risyuu ON " + " m_gakusei.risyu_p_id = m_risyuu.risyu_p_id " + " WHERE " + " m_gakusei.gakkaid = @gakkaid" + " AND " + "   m_gakusei.courseid = @courseid";
                    Cm.Parameters.AddWithValue("@gakkaid", gakkaid);
                    Cm.Parameters.AddWithValue("@courseid", courseid);
                    // Tab 0 searches current students (sotsuid 0) with optional year and class;
                    // the other tab searches graduates (sotsuid 1) with optional entry year, kana
                    // prefix and birth date.
                    if (TabControl1.SelectedIndex == 0)
                    {
                        sql = sql + " AND " + "   m_gakusei.sotsuid = 0 ";
                        if (ComboBox2.Text != "")
                        {
                            string nengen;
                            nengen = string.Empty;
                            nengen = ((ComboItem)ComboBox2.SelectedItem).ItemCode;
                            sql = sql + " AND " + "   m_gakusei.gakunen = @gakunen";
                            Cm.Parameters.AddWithValue("@gakunen", nengen);
                        }

                        if (ComboBox3.Text != "")
                        {
                            string classid;
                            classid = string.Empty;
                            classid = ((ComboItem)ComboBox3.SelectedItem).ItemCode;
                            sql = sql + " AND " + "   m_gakusei.classid = @classid ";
                            Cm.Parameters.AddWithValue("@classid", classid);
                        }
                    }
                    else
                    {
                        sql = sql + " AND " + "   m_gakusei.sotsuid = 1 ";
                        if (TextBox1.Text != "")
                        {
                            sql = sql + " AND " + "   m_gakusei.nendo = @nendo";
                            Cm.Parameters.AddWithValue("@nendo", TextBox1.Text);
                        }

                        if (TextBox2.Text != "")
                        {
                            sql = sql + " AND " + "   m_gakusei.furigana LIKE @furigana ";
                            // StrConv with Narrow and Katakana turns the input into half-width
                            // katakana, and the appended % makes it a prefix match; for example,
                            // hiragana やま is sent as ﾔﾏ%.
                            Cm.Parameters.AddWithValue("@furigana", Strings.StrConv(TextBox2.Text, Microsoft.VisualBasic.VbStrConv.Narrow | Microsoft.VisualBasic.VbStrConv.Katakana) + "%");
                        }

                        // An untouched mask reads as spaces between the 年月日 literals, so this
                        // skips the filter. Otherwise the text, literals included, is sent as the
                        // seinen value.
                        if (MaskedTextBox1.Text != "    年  月  日")
                        {
                            sql = sql + " AND " + "   m_gakusei.seinen = @seinen ";
                            Cm.Parameters.AddWithValue("@seinen", MaskedTextBox1.Text);
                        }
                    }

                    Cm.CommandText = sql + " ORDER BY nendo,gakunen,classid,syu_no,gakuid ";
                    System.Data.SqlClient.SqlDataReader Dr;
                    Dr = Cm.ExecuteReader();
                    Cm.Dispose();
                    count = 0;
                    while (Dr.Read())
                    {
                        // count tracks the index of the item just added, so the subitems are
                        // attached to that row; it depends on the list being cleared above
                        // first.
                        ListView1.Items.Add(Dr["gakuid"].ToString(), count);
                        ListView1.Items[count].SubItems.Add(Dr["name"].ToString());
                        // A null pattern id or name turns into an empty string through
                        // DBNull.ToString, so unassigned students show blank cells, and Button1
                        // would send that empty code back.
                        ListView1.Items[count].SubItems.Add(Dr["risyu_p_id"].ToString());
                        ListView1.Items[count].SubItems.Add(Dr["r_name"].ToString());
                        count = count + 1;
                    }

                    Dr.Close();
                }
            }
        }

        /// <summary>
        /// A mask left empty is ignored. For any other input that does not parse as a date, such as
        /// a month of 13, the user is told, the box is cleared and focus is returned to it.
        /// </summary>
        private void MaskedTextBox1_TypeValidationCompleted(object sender, TypeValidationEventArgs e)
        {
            // 全部空の場合は無視
            if (MaskedTextBox1.Text != "    年  月  日")
            {
                if (!e.IsValidInput)
                {
                    System.Windows.Forms.MessageBox.Show("指定した日付は存在しません。", "学生管理", System.Windows.Forms.MessageBoxButtons.OK);
                    MaskedTextBox1.Text = "";
                    MaskedTextBox1.Select();
                }
            }
        }

        // 数値タイプのみ入力可能とする
        private void TextBox1_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Only digits and backspace get through; every other key is swallowed by setting
            // Handled.
            if ((e.KeyChar < '0' || e.KeyChar > '9') && e.KeyChar != '\b')
            {
                // 押したキーの処理を行わない
                e.Handled = true;
            }
        }

        // タブが切り替わったら 学生リストをクリアし、検索条件を初期化する
        private void TabControl1_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Switching tabs clears the filters on both tabs. Resetting ComboBox2 raises its
            // handler, which enables search again.
            ListView1.Items.Clear();
            Button1.Enabled = false;
            ComboBox4.Visible = false;
            ComboBox2.SelectedIndex = -1;
            ComboBox3.SelectedIndex = -1;
            TextBox1.Text = "";
            TextBox2.Text = "";
            MaskedTextBox1.Text = "";
        }

        /// <summary>
        /// The reset lines raise the ComboBox2 and ComboBox3 handlers, and the final lines leave
        /// registration off and search on.
        /// </summary>
        private void ComboBox10_SelectedIndexChanged(object sender, EventArgs e)
        {
            ListView1.Items.Clear();
            ComboBox4.Visible = false;
            ComboBox2.SelectedIndex = -1;
            ComboBox3.SelectedIndex = -1;
            TextBox1.Text = "";
            TextBox2.Text = "";
            MaskedTextBox1.Text = "";
            Button1.Enabled = false;
            Button3.Enabled = true;
        }
    }
}
