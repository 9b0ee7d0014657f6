using System;
using System.Linq;
using System.Windows.Forms;
using Xunit;
namespace Ralvetro.Tests
{
    public class Scratch13Tests
    {
        static void L(string s) { System.IO.File.AppendAllText("/tmp/h13probe.txt", s + "\n"); }
        static Action<Form> C(string h) { return f => { L(h + ": " + f.GetType() + " " + f.Text + " " + string.Join(",", f.Controls.OfType<ComboBox>().Select(c => c.GetType().Name + ":" + c.DropDownStyle + ":" + c.Text))); if (h == "1") Driver.Choose("/tmp/ralvetro-menu/x.txt")(f); else f.DialogResult = DialogResult.Cancel; }; }
        static string F(Form f) { var b = System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance; return string.Join(",", new[] { "close_raised", "closing", "closed", "is_modal" }.Select(n => n + "=" + typeof(Form).GetField(n, b).GetValue(f))) + " vis=" + f.Visible + " dr=" + f.DialogResult + ";"; }
        [Fact]
        public void Probe()
        {
            frmMain main = Driver.Start(FileMenuTests.Temp("close.txt"));
            Driver.Child(main).textForm1.SetText("unsaved");
            L("dirty " + Driver.Child(main).textForm1.GetDirty() + Driver.Child(main).imageForm1.GetDirty()+ Driver.Child(main).diagramForm1.GetDirty());
            L("n=" + Driver.Run(main, "File_Close_Activate", Driver.Choose("/tmp/ralvetro-menu/x.txt")));
            L("child " + main.ActiveMdiChild);
        }
    }
}
