using System;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace Ralvetro.Tests
{
    // Drives the program as a user does: starts frmMain as Main does and answers the modal dialogs a
    // command opens.
    static class Driver
    {
        // frmMain shown, the licence dialog (no FullLicense.txt here) answered with the given answer
        public static frmMain Start(string file = "", Action<Form> licence = null)
        {
            var main = new frmMain(file);
            Run(main.Show, licence ?? Ok);
            return main;
        }

        public static frmChild1 Child(frmMain main)
        {
            return (frmChild1)main.ActiveMdiChild;
        }

        // Runs frmMain's handler or method by name
        public static int Run(frmMain main, string method, params Action<Form>[] answers)
        {
            MethodInfo m = typeof(frmMain).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance);
            object[] args = m.GetParameters().Length == 2 ? new object[] { null, EventArgs.Empty } : new object[0];
            return Run(() => m.Invoke(main, args), answers);
        }

        // Runs the job, answering the modal dialogs it opens in turn (those beyond the answers are
        // cancelled); returns how many it opened
        public static int Run(Action job, params Action<Form>[] answers)
        {
            int n = 0;
            Form seen = null;
            var timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                Form f = Application.OpenForms.Cast<Form>().LastOrDefault(x => x.Modal && x.Visible);
                if (f == null || f == seen) return;
                seen = f;
                f.VisibleChanged += delegate { seen = null; };
                // Answered after the tick, so a message box the answer opens doesn't stop the timer
                f.BeginInvoke(n < answers.Length ? answers[n] : f2 => { if (IsFileDialog(f2)) Settle(); f2.DialogResult = DialogResult.Cancel; }, f);
                n++;
            };
            timer.Start();
            try { job(); }
            catch (TargetInvocationException e) when (e.InnerException is Win32Exception) { } // no desktop opener here
            finally { timer.Stop(); }
            return n;
        }

        public static void Ok(Form f) { f.DialogResult = DialogResult.OK; }

        // A left-button mouse event ("MouseDown", "MouseMove", "MouseUp") on the control at (x, y)
        public static void Mouse(Control c, string what, int x, int y)
        {
            typeof(Control).GetMethod("On" + what, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(c, new object[] { new MouseEventArgs(MouseButtons.Left, 1, x, y, 0) });
        }

        // Clicks frmMain's menu item or toolbar button of that name
        public static void Click(frmMain main, string item)
        {
            Item(main, item).PerformClick();
        }

        // What shows frmMain's menu item or toolbar button of that name
        public static ToolStripItem Item(frmMain main, string item)
        {
            object sandBarItem = typeof(frmMain).GetField(item, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(main);
            return (ToolStripItem)typeof(TD.SandBar.ToolbarItemBase).GetField("Item", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(sandBarItem);
        }

        // Types the path into a file dialog and presses Open or Save
        public static Action<Form> Choose(string path)
        {
            return f =>
            {
                f.Controls.OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
                Settle();
                Find(f, "Open", "Save").PerformClick();
            };
        }

        // Mono's file dialog makes thumbnails of the folder's images on a thread that Invokes the
        // dialog; closing it in the middle deadlocks, so let that finish first
        static void Settle()
        {
            for (DateTime t = DateTime.Now.AddSeconds(1); DateTime.Now < t; ) Application.DoEvents();
        }

        static bool IsFileDialog(Control c)
        {
            return c.GetType().Name == "MWFFileView" || c.Controls.Cast<Control>().Any(IsFileDialog);
        }

        // The first button under c with one of the texts
        public static Button Find(Control c, params string[] texts)
        {
            foreach (Control k in c.Controls)
            {
                Button b = k as Button;
                if (b != null && texts.Contains(b.Text) || (b = Find(k, texts)) != null) return b;
            }
            return null;
        }
    }
}
