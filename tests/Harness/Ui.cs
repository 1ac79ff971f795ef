using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

namespace Harness
{
    /// <summary>
    /// Starts a program through its own entry point on one UI thread and drives its window as a
    /// user does. Modal windows are answered as they open: message boxes (their text is kept),
    /// file dialogs (given a path), preview dialogs (closed), and any other dialog by OnDialog.
    /// </summary>
    public static class Ui
    {
        const BindingFlags Private = BindingFlags.NonPublic | BindingFlags.Instance;
        static readonly BlockingCollection<Action> work = new BlockingCollection<Action>();

        /// <summary>Every message box shown since the program started: its text.</summary>
        public static readonly List<string> Messages = new List<string>();
        /// <summary>The button pressed on a message box that has it, else the first button; Yes again once the program ends.</summary>
        public static DialogResult Answer = DialogResult.Yes;
        /// <summary>The paths given to file dialogs, one a dialog; with none left, Cancel.</summary>
        public static readonly Queue<string> Files = new Queue<string>();
        /// <summary>The preview dialogs shown since the program started: their titles.</summary>
        public static readonly List<string> Previews = new List<string>();
        /// <summary>Called with any other modal window (e.g. a program's Form2).</summary>
        public static Action<Form> OnDialog;

        static Ui()
        {
            var thread = new Thread(() => { foreach (var action in work.GetConsumingEnumerable()) action(); });
            thread.SetApartmentState(ApartmentState.STA);
            thread.IsBackground = true;
            thread.Start();
        }

        /// <summary>
        /// Runs the program whose main form type is given, from its entry point; once its window
        /// shows, calls drive with it, then closes it as the user would.
        /// </summary>
        public static void Program(Type mainForm, Action<Form> drive, int seconds = 120)
        {
            Exception failure = null;
            var done = new ManualResetEventSlim();
            work.Add(() =>
            {
                Messages.Clear();
                Previews.Clear();
                var handled = new HashSet<Form>();
                var timer = new System.Windows.Forms.Timer { Interval = 100 };
                timer.Tick += (s, e) =>
                {
                    var open = Application.OpenForms.Cast<Form>().Where(f => f.Visible).ToArray();
                    handled.RemoveWhere(f => !open.Contains(f)); // a dialog shown again is answered again
                    foreach (Form f in open)
                    {
                        // The main window is driven once its Load has ended, i.e. no box of its own is open.
                        if (f.GetType() == mainForm && open.Length > 1 || !handled.Add(f)) continue;
                        if (f.GetType() == mainForm)
                            f.BeginInvoke((Action)(() =>
                            {
                                try { drive(f); }
                                catch (Exception ex) { failure = failure ?? ex; }
                                f.Close();
                            }));
                        else
                            f.BeginInvoke((Action)(() =>
                            {
                                try { Answer_(f); }
                                catch (Exception ex) { failure = failure ?? ex; f.Close(); }
                            }));
                    }
                };
                ThreadExceptionEventHandler unhandled = (s, e) => failure = failure ?? e.Exception;
                Application.ThreadException += unhandled;
                timer.Start();
                try
                {
                    var main = mainForm.Assembly.EntryPoint;
                    main.Invoke(null, main.GetParameters().Length == 0 ? null : new object[] { new string[0] });
                }
                catch (Exception ex) { failure = failure ?? ex; }
                timer.Stop();
                timer.Dispose();
                Application.ThreadException -= unhandled;
                foreach (Form f in Application.OpenForms.Cast<Form>().ToArray()) f.Dispose();
                EndConnections();
                Answer = DialogResult.Yes;
                done.Set();
            });
            if (!done.Wait(TimeSpan.FromSeconds(seconds)))
                throw new TimeoutException("the program did not end: " + string.Join(" / ", Messages));
            if (failure != null) throw new Exception("the program failed: " + failure.Message, failure);
        }

        static void Answer_(Form f)
        {
            var type = f.GetType();
            if (type.Name == "MessageBoxForm")
            {
                Messages.Add((string)type.GetField("msgbox_text", Private).GetValue(f));
                if (type.GetField("msgbox_buttons", Private).GetValue(f).ToString().Contains(Answer.ToString()))
                    f.DialogResult = Answer;
                else ((Button[])type.GetField("buttons", Private).GetValue(f))[0].PerformClick();
            }
            else if (f.GetType().GetField("owner", Private)?.GetValue(f) is FileDialog dialog)
            {
                if (Files.Count == 0) { f.DialogResult = DialogResult.Cancel; return; }
                ((ComboBox)typeof(FileDialog).GetField("fileNameComboBox", Private).GetValue(dialog)).Text = Files.Dequeue();
                ((Button)typeof(FileDialog).GetField("openSaveButton", Private).GetValue(dialog)).PerformClick();
            }
            else if (f is PrintPreviewDialog)
            {
                Previews.Add(f.Text);
                f.Close();
            }
            else OnDialog?.Invoke(f);
        }

        /// <summary>Closes each program's shared connection and the pooled ones, as the end of its process does.</summary>
        static void EndConnections()
        {
            foreach (var assembly in AppDomain.CurrentDomain.GetAssemblies())
                foreach (var type in assembly.GetTypes().Where(t => t.Name == "Module1"))
                    (type.GetField("Cn", BindingFlags.Public | BindingFlags.Static)?.GetValue(null) as IDisposable)?.Dispose();
            System.Data.SqlClient.SqlConnection.ClearAllPools();
        }

        /// <summary>The control of that name anywhere on the form.</summary>
        public static T Get<T>(Form form, string name) where T : Control => (T)form.Controls.Find(name, true).Single();

        public static void Click(Form form, string name) => Get<Button>(form, name).PerformClick();

        /// <summary>Clicks the control with the left mouse button (its MouseClick event).</summary>
        public static void MouseClick(Form form, string name) =>
            typeof(Control).GetMethod("OnMouseClick", Private).Invoke(Get<Control>(form, name), new object[] { new MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0) });

        /// <summary>Presses a key on the control (its KeyPress event), e.g. '\r' for Enter.</summary>
        public static void Press(Form form, string name, char key) =>
            typeof(Control).GetMethod("OnKeyPress", Private).Invoke(Get<Control>(form, name), new object[] { new KeyPressEventArgs(key) });

        /// <summary>Types text into the control, replacing what it held.</summary>
        public static void Type(Form form, string name, string text) => Get<Control>(form, name).Text = text;

        /// <summary>Picks the item shown as text in a combo box or list box, the row of a list view with that first column, or the tab of that title.</summary>
        public static void Choose(Form form, string name, string text)
        {
            if (Get<Control>(form, name) is ListView view)
            {
                foreach (ListViewItem item in view.Items) item.Selected = item.Text == text;
                return;
            }
            if (Get<Control>(form, name) is TabControl tabs)
            {
                tabs.SelectedTab = tabs.TabPages.Cast<TabPage>().Single(p => p.Text == text);
                return;
            }
            var list = Get<ListControl>(form, name);
            System.Collections.IList items = list is ComboBox c ? c.Items : ((ListBox)list).Items;
            var index = items.Cast<object>().Select(list.GetItemText).ToList().IndexOf(text);
            if (index < 0) throw new ArgumentException($"{name} has no item {text}");
            list.SelectedIndex = index;
        }

        /// <summary>The items of a list box or combo box as shown, or the rows of a list view with their columns joined by |.</summary>
        public static string[] Items(Form form, string name)
        {
            var control = Get<Control>(form, name);
            if (control is ListView view)
                return view.Items.Cast<ListViewItem>().Select(i => string.Join("|", i.SubItems.Cast<ListViewItem.ListViewSubItem>().Select(s => s.Text))).ToArray();
            System.Collections.IList items = control is ComboBox c ? c.Items : ((ListBox)control).Items;
            return items.Cast<object>().Select(((ListControl)control).GetItemText).ToArray();
        }

        /// <summary>
        /// The pages of printed text (split at form feeds), each without white space: the PDF's text
        /// breaks between scripts and columns where the page shows none.
        /// </summary>
        public static string[] Pages(string printed) =>
            printed.Split('\f').Select(p => System.Text.RegularExpressions.Regex.Replace(p, "\\s+", "")).Where(p => p != "").ToArray();

        /// <summary>Where the cups-pdf printer writes: PDF in the user's home (from the passwd file).</summary>
        public static string PdfFolder =>
            Path.Combine(File.ReadLines("/etc/passwd").First(l => l.StartsWith(Environment.UserName + ":")).Split(':')[5], "PDF");

        /// <summary>
        /// Runs print, waits for the PDF that the cups-pdf printer writes for it, and returns its
        /// text as pdftotext reads it (pages separated by form feeds).
        /// </summary>
        public static string Printed(Action print, int seconds = 60)
        {
            var dir = Directory.CreateDirectory(PdfFolder).FullName;
            var before = new HashSet<string>(Directory.GetFiles(dir, "*.pdf"));
            print();
            var stop = DateTime.Now.AddSeconds(seconds);
            while (DateTime.Now < stop)
            {
                Application.DoEvents();
                var pdf = Directory.GetFiles(dir, "*.pdf").FirstOrDefault(p => !before.Contains(p));
                if (pdf != null && new FileInfo(pdf).Length > 0 && !Process.GetProcessesByName("cups-pdf").Any())
                {
                    var text = Path.ChangeExtension(pdf, ".txt");
                    Process.Start("pdftotext", "-layout \"" + pdf + "\" \"" + text + "\"").WaitForExit();
                    return File.ReadAllText(text);
                }
                Thread.Sleep(200);
            }
            throw new TimeoutException("nothing was printed");
        }
    }
}
