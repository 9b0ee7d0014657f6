using System;
using System.Windows.Forms;
using Xunit;
namespace Ralvetro.Tests
{
    public class Scratch13Tests
    {
        static void L(string s) { System.IO.File.AppendAllText("/tmp/h13probe.txt", s + "\n"); }
        static Action<Form> C(string h) { return f => { L(h + ": " + f.GetType() + " " + f.Text + " " + string.Join(",", System.Linq.Enumerable.Select(f.GetType().GetFields(System.Reflection.BindingFlags.NonPublic|System.Reflection.BindingFlags.Instance), x => x.Name + "=" + x.GetValue(f)))); f.DialogResult = DialogResult.Cancel; }; }
        [Theory]
        [InlineData("t.txt")]
        [InlineData("t.png")]
        public void Probe(string n)
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp(n)))
            {
                foreach (string h in new[] { "File_Page_Setup_Activate", "File_Print_Preview_Activate", "File_Print_Activate" })
                    L(h + " -> " + Driver.Run(main, h, C(h), C(h)));
                Driver.Child(main).tab.SelectedTab = Driver.Child(main).tabDiagram;
                foreach (string h in new[] { "File_Print_Preview_Activate", "File_Print_Activate" })
                    L(h + " -> " + Driver.Run(main, h, C(h), C(h)));
            }
        }
    }
}
