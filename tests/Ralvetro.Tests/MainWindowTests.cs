/*
 * Tests for how the main window starts. It must be an MDI container whose child holds four tabs,
 * each with its own form, and it must start on the Design tab. Cancelling the licence dialog has
 * to end the program. A file given at start must open on the tab that matches its extension.
 */
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace Ralvetro.Tests
{
    public class MainWindowTests
    {
        [Fact]
        public void StartsOnABlankCanvasWithTheFourTabsAfterTheLicenceDialog()
        {
            using (frmMain main = Driver.Start())
            {
                Assert.True(main.IsMdiContainer);
                frmChild1 child = Driver.Child(main);
                // The tab titles and their order are checked. The selected tab is the Design one,
                // tabDiagram, and not the first tab.
                Assert.Equal(new[] { "Writing", "Illustration", "Design", "Publishing" }, child.tab.TabPages.Cast<TabPage>().Select(p => p.Text));
                Assert.Same(child.tabDiagram, child.tab.SelectedTab);
                Assert.True(child.tabText.Contains(child.textForm1));
                Assert.True(child.tabImage.Contains(child.imageForm1));
                Assert.True(child.tabDiagram.Contains(child.diagramForm1));
                Assert.True(child.tabServer.Contains(child.serverForm1));
            }
        }

        [Fact]
        public void CancelOnTheLicenceDialogEndsTheProgram()
        {
            // The window is built and run directly rather than through Driver.Start, so the
            // licence dialog can be cancelled inside Application.Run.
            var main = new frmMain("");
            bool ended = true;
            // A Windows Forms timer ticks on the UI loop. If the program is still running after 30
            // seconds, it marks the run as not ended and closes the window, so the test fails
            // instead of hanging.
            var guard = new Timer { Interval = 30000 };
            guard.Tick += delegate { ended = false; guard.Stop(); main.Close(); };
            guard.Start();
            Driver.Run(() => Application.Run(main), f => f.DialogResult = DialogResult.Cancel);
            guard.Stop();
            Assert.True(ended);
        }

        [Theory]
        [InlineData(".txt")]
        [InlineData(".png")]
        [InlineData(".emd")]
        public void StartedWithAFileOpensItInItsTab(string extension)
        {
            string file = Path.Combine(Path.GetTempPath(), "ralvetro-start" + extension);
            if (extension == ".txt") File.WriteAllText(file, "started with a file");
            if (extension == ".png") using (var b = new Bitmap(40, 30)) b.Save(file);
            // The diagram is copied from the Diagrams folder next to the executable, and overwrite
            // is allowed so repeated runs work.
            if (extension == ".emd") File.Copy(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Diagrams", "Brainstorm.emd"), file, true);
            using (frmMain main = Driver.Start(file))
            {
                frmChild1 child = Driver.Child(main);
                if (extension == ".txt")
                {
                    Assert.Same(child.tabText, child.tab.SelectedTab);
                    Assert.Equal("started with a file", child.textForm1.GetText());
                }
                if (extension == ".png")
                {
                    Assert.Same(child.tabImage, child.tab.SelectedTab);
                    Assert.Equal(40, child.imageForm1.GetImage().Width);
                }
                if (extension == ".emd")
                {
                    Assert.Same(child.tabDiagram, child.tab.SelectedTab);
                    Assert.True(child.diagramForm1.GetObjectCount() > 0);
                }
            }
        }
    }
}
