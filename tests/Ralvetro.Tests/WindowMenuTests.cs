/*
 * Tests for the main window's Window, Toolbars, Help and File menu handlers. Each test starts a
 * frmMain through Driver, invokes a handler by its method name with Driver.Run, and checks the
 * effect: child window geometry, toolbar parents or visibility, the main form's visibility, or
 * registry keys. Where a handler opens a dialog, Driver.Run also takes a callback that works that
 * dialog, and two tests compare Driver.Run's return value with a count. Private fields of frmMain
 * are read through reflection. Two tests open a FileMenuTests.Temp file so that Driver.Child
 * returns a child with tabs.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.Win32;
using TD.SandBar;
using Xunit;

namespace Ralvetro.Tests
{
    public class WindowMenuTests
    {
        [Fact]
        public void TileAndCascadeArrangeTheChildWindows()
        {
            using (frmMain main = Driver.Start())
            {
                // The lines below read two MDI children, so after this call at least two must
                // exist.
                Driver.Run(main, "mnuFileNew_Activate");
                Form a = main.MdiChildren[0], b = main.MdiChildren[1];
                Driver.Run(main, "Window_Tile_Vertical_Activate");
                Assert.Equal(a.Top, b.Top);
                // Vertical tiling places the windows side by side, so their left edges differ by
                // one width; a width of 400 gives lefts such as 0 and 400.
                Assert.Equal(a.Width, Math.Abs(a.Left - b.Left));
                Driver.Run(main, "Window_Tile_Horizontally_Activate");
                Assert.Equal(a.Left, b.Left);
                Assert.Equal(a.Height, Math.Abs(a.Top - b.Top));
                Driver.Run(main, "Window_Cascade_Activate");
                // Cascading offsets both coordinates but keeps the two windows the same size.
                Assert.True(a.Left != b.Left && a.Top != b.Top && a.Size == b.Size);
            }
        }

        [Fact]
        public void ToolbarsMoveAndTheSavedLayoutIsRestored()
        {
            using (frmMain main = Driver.Start())
            {
                // The toolbar manager is a private field, so it is read through reflection.
                var manager = (SandBarManager)typeof(frmMain).GetField("sandBarManager1", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(main);
                // Lists each toolbar's parent in GetToolBars order; the checks below match entries
                // by index, so that order must not change between calls.
                Func<Control[]> places = () => manager.GetToolBars().Select(t => t.Parent).ToArray();
                Control[] saved = places();
                Driver.Run(main, "Toolbars_Save_Activate");
                Driver.Run(main, "Move_Activate");
                Control[] moved = places();
                // Only toolbars whose parent was a ToolBarContainer must have a new parent after
                // Move; toolbars with any other parent are not checked.
                Assert.All(Enumerable.Range(0, saved.Length).Where(i => saved[i] is ToolBarContainer), i => Assert.NotSame(saved[i], moved[i]));
                Driver.Run(main, "Toolbars_Restore_Activate");
                // Assert.Equal compares the arrays element by element, so Restore must return
                // every toolbar to the very parent it had when saved.
                Assert.Equal(saved, places());
            }
        }

        [Fact]
        public void FloatingToolbarsShowAndHideWithTheTab()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("float.txt")))
            {
                // Reads the private toolbar field by name and reports whether that toolbar's
                // parent is visible.
                Func<string, bool> shown = bar => ((TD.SandBar.ToolBar)typeof(frmMain).GetField(bar, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(main)).Parent.Visible;
                Driver.Run(main, "Toolbars_Float_Activate");
                // The image tab should show the brushes bar and hide the outline bar; the text tab
                // reverses this.
                Driver.Child(main).tab.SelectedTab = Driver.Child(main).tabImage;
                Assert.False(shown("toolOutline"));
                Assert.True(shown("toolBrushes"));
                Driver.Child(main).tab.SelectedTab = Driver.Child(main).tabText;
                Assert.True(shown("toolOutline"));
                Assert.False(shown("toolBrushes"));
            }
        }

        // A button takes room by its image and by its toolbar's height
        [Fact]
        public void ToolbarButtonsOfTheDesignAndWritingTabsTakeRoom()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("buttons.txt")))
            {
                Driver.Child(main).tab.SelectedTab = Driver.Child(main).tabDiagram;
                // The button name is the assertion message, so a failure names the button.
                Assert.All(new[] { "ShapeTextBox", "ShapeImageButton", "ShapeLinkButton", "ShapeButton", "ShapeFont", "ShapeAutoWidth", "buttonBringToFront", "buttonSendToBack", "ShapeInvisible", "Transparency" }, b => Assert.True(Driver.Item(main, b).Image != null && Driver.Item(main, b).Height > 16, b));
                Driver.Child(main).tab.SelectedTab = Driver.Child(main).tabText;
                Assert.All(new[] { "toolDocumentSpelling", "toolDocumentThesaurus", "toolSpellingSuggestions", "toolSynonyms", "toolAlternatives", "toolDefinitions", "toolRelatedWords", "toolWordFinder2", "typeCSS", "typeJSP", "toolPY" }, b => Assert.True(Driver.Item(main, b).Image != null && Driver.Item(main, b).Height > 16, b));
            }
        }

        [Fact]
        public void AboutShowsTheRegisterDialogOkGoesOnCancelCloses()
        {
            using (frmMain main = Driver.Start())
            {
                // After OK on the frmRegister dialog, Driver.Run must return 1 and the main form
                // must stay visible.
                Assert.Equal(1, Driver.Run(main, "Help_About_Activate", f => { Assert.IsType<frmRegister>(f); Driver.Ok(f); }));
                Assert.True(main.Visible);
                // Cancelling the same dialog hides the main form.
                Driver.Run(main, "Help_About_Activate", f => f.DialogResult = DialogResult.Cancel);
                Assert.False(main.Visible);
            }
        }

        [Fact]
        public void AssociatesTheTypedExtensionWithTheProgram()
        {
            using (frmMain main = Driver.Start())
            {
                Driver.Run(main, "File_Associate_Activate", f =>
                {
                    // The search includes nested controls, so the text box may sit inside a
                    // container.
                    f.Controls.Find("txtExtension", true)[0].Text = "rvt";
                    Driver.Find(f, "&Associate").PerformClick();
                    Driver.Ok(f);
                });
                using (RegistryKey ext = Registry.ClassesRoot.OpenSubKey(".rvt"))
                    Assert.Equal("RVT File", ext.GetValue(""));
                using (RegistryKey open = Registry.ClassesRoot.OpenSubKey("RVT File\\Shell\\Open\\Command"))
                    Assert.Equal("\"" + Application.ExecutablePath + "\" \"%1\"", open.GetValue(""));
                // a key this machine won't write (here a file stands where it would go) says why
                string blocked = Path.Combine("/etc/mono/registry/ClassesRoot", ".rvtblocked");
                // The file takes the place where the registry key would go, so creating the key
                // fails.
                File.WriteAllText(blocked, "");
                try
                {
                    // On this failing path Driver.Run must return 2 instead of 1.
                    Assert.Equal(2, Driver.Run(main, "File_Associate_Activate", f =>
                    {
                        f.Controls.Find("txtExtension", true)[0].Text = "rvtblocked";
                        Driver.Find(f, "&Associate").PerformClick();
                        Driver.Ok(f);
                    }));
                }
                finally { File.Delete(blocked); }
            }
        }
    }
}
