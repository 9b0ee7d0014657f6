/*
 * Checks that File > New opens a new MDI child both when its menu item is clicked and when Ctrl+N
 * reaches the main form, so the number of children goes from one to two to three.
 */
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace Ralvetro.Tests
{
    public class SandBarMenuTests
    {
        /// <summary>
        /// Depth-first search of the control tree that returns the first control of type T. A
        /// control that is not a T has its own children searched before its next sibling, and null
        /// comes back when nothing matches.
        /// </summary>
        static T Find<T>(Control parent) where T : Control
        {
            foreach (Control control in parent.Controls)
            {
                T found = control as T ?? Find<T>(control);
                if (found != null)
                    return found;
            }
            return null;
        }

        [Fact]
        public void FileNewOpensADocumentFromItsMenuItemAndFromCtrlN()
        {
            using (var main = Driver.Start())
            {
                // Items are matched by their exact Text, including the ampersand that marks the
                // mnemonic.
                var file = (ToolStripMenuItem)Find<MenuStrip>(main).Items.Cast<ToolStripItem>().First(i => i.Text == "&File");
                file.DropDownItems.Cast<ToolStripItem>().First(i => i.Text == "&New").PerformClick();
                Assert.Equal(2, main.MdiChildren.Length);

                // Ctrl+N is File > New's key and Technique > Erase Noise's too: the File menu's comes first.
                typeof(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic | BindingFlags.Instance)
                    .Invoke(main, new object[] { new KeyEventArgs(Keys.Control | Keys.N) });
                Assert.Equal(3, main.MdiChildren.Length);
            }
        }
    }
}
