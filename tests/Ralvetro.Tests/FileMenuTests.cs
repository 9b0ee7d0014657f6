/*
 * Drives the main window's File menu, toolbar and drop handlers by name through Driver, then
 * checks what they did on disk and in the first child window. Temp writes a fixture whose content
 * depends on the extension: two lines of text, a 40 x 30 picture with one red pixel, or a copy of
 * a bundled diagram. Tests that need no child dispose the start-up one first, so open or drop must
 * create a new one. The printing tests read back what the PDF printer wrote: Printed waits for a
 * new PDF and extracts its text, and Inked looks for dark pixels on a preview page.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace Ralvetro.Tests
{
    public class FileMenuTests
    {
        /// <summary>
        /// Returns a path in one shared temp folder and, for .txt, .png and .emd names, writes that
        /// fixture there, replacing any earlier one. Other extensions, such as .pdf, get only the
        /// path, so callers delete the file themselves.
        /// </summary>
        internal static string Temp(string name)
        {
            string dir = Path.Combine(Path.GetTempPath(), "ralvetro-menu");
            Directory.CreateDirectory(dir);
            string file = Path.Combine(dir, name);
            if (name.EndsWith(".txt")) File.WriteAllText(file, "alpha beta\ngamma delta\n");
            // Only pixel (1, 1) is set red, and the rest of a new Bitmap stays transparent, so
            // tests can tell the picture apart after opening, inverting or reverting it.
            if (name.EndsWith(".png")) using (var b = new Bitmap(40, 30)) { b.SetPixel(1, 1, Color.Red); b.Save(file); }
            // The diagram is copied from the Diagrams folder next to the test assembly, with
            // overwrite on so reruns do not fail.
            if (name.EndsWith(".emd")) File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Diagrams", "Brainstorm.emd"), file, true);
            return file;
        }

        [Fact]
        public void FileNewAddsAChildOnTheBlankCanvas()
        {
            // Start opens one child already, so after File New there are two and the new one is
            // active.
            using (frmMain main = Driver.Start())
            {
                Driver.Run(main, "mnuFileNew_Activate");
                Assert.Equal(2, main.MdiChildren.Length);
                Assert.Equal("New Document", main.ActiveMdiChild.Text);
                // A new document's canvas takes the primary monitor's maximized window size.
                Assert.Equal(SystemInformation.PrimaryMonitorMaximizedWindowSize, Driver.Child(main).imageForm1.GetImage().Size);
            }
        }

        [Theory]
        [InlineData("open.txt", "tabText")]
        [InlineData("open.png", "tabImage")]
        [InlineData("open.emd", "tabDiagram")]
        public void FileOpenWithNoChildOpensEachKindInItsTab(string name, string tab)
        {
            string file = Temp(name);
            using (frmMain main = Driver.Start())
            {
                // Disposing the start-up child leaves no child, which is the case under test:
                // opening must create one rather than load into an existing one.
                main.ActiveMdiChild.Dispose();
                Driver.Run(main, "menuButtonItem2_Activate", Driver.Choose(file));
                frmChild1 child = Driver.Child(main);
                // The expected tab is looked up by field name through reflection, so each
                // InlineData tab string must match a public field of frmChild1 exactly.
                Assert.Same(typeof(frmChild1).GetField(tab).GetValue(child), child.tab.SelectedTab);
                // \r is removed before comparing, so the fixture's \n endings match even if the
                // control returns \r\n.
                if (tab == "tabText") Assert.Equal("alpha beta\ngamma delta\n", child.textForm1.GetText().Replace("\r", ""));
                if (tab == "tabImage") Assert.Equal(Color.Red.ToArgb(), ((Bitmap)child.imageForm1.GetImage()).GetPixel(1, 1).ToArgb());
                if (tab == "tabDiagram") Assert.True(child.diagramForm1.GetObjectCount() > 0);
            }
        }

        [Fact]
        public void DroppedFileWithNoChildOpensInANewChild()
        {
            string file = Temp("drop.txt");
            using (frmMain main = Driver.Start())
            {
                main.ActiveMdiChild.Dispose();
                // The drop carries a one-file list in the FileDrop format; coordinates and key
                // state are all zero.
                var drop = new DragEventArgs(new DataObject(DataFormats.FileDrop, new[] { file }), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy);
                // frmMain_DragDrop is non-public, so it is invoked by reflection with main as the
                // sender and the drop as the event.
                Driver.Run(() => typeof(frmMain).GetMethod("frmMain_DragDrop", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, new object[] { main, drop }));
                Assert.Equal("alpha beta\ngamma delta\n", Driver.Child(main).textForm1.GetText().Replace("\r", ""));
            }
        }

        [Fact]
        public void SaveChecksTheLicenceThenWritesTheNamedText()
        {
            string file = Temp("save.txt");
            using (frmMain main = Driver.Start(file))
            {
                Driver.Child(main).textForm1.SetText("saved text");
                // The same save runs twice, once through the menu handler and once by clicking the
                // toolbar button, and each must write the current text over the file.
                Assert.Equal(1, Driver.Run(main, "File_Save_Activate", Driver.Ok));
                Assert.Equal("saved text", File.ReadAllText(file));
                Driver.Child(main).textForm1.SetText("saved by the toolbar");
                Assert.Equal(1, Driver.Run(() => Driver.Click(main, "btnFileSave"), Driver.Ok));
                Assert.Equal("saved by the toolbar", File.ReadAllText(file));
            }
        }

        [Fact]
        public void SaveAsWritesTheTextUnderTheChosenName()
        {
            // copy is the fixture name with .copy.txt in place of .txt, and it is deleted first so
            // the assertion reads only what Save As wrote.
            string file = Temp("saveas.txt"), copy = Path.ChangeExtension(file, ".copy.txt");
            File.Delete(copy);
            using (frmMain main = Driver.Start(file))
            {
                Driver.Run(main, "File_Save_As_Activate", Driver.Choose(copy));
                Assert.Equal("alpha beta\ngamma delta\n", File.ReadAllText(copy).Replace("\r", ""));
                // Save As also moves the document to the new name, so later saves go to the copy.
                Assert.Equal(copy, Driver.Child(main).textForm1.GetFilename());
            }
        }

        [Fact]
        public void CloseOffersToSaveTheChangedText()
        {
            string file = Temp("close.txt"), saved = Path.ChangeExtension(file, ".saved.txt");
            File.Delete(saved);
            using (frmMain main = Driver.Start(file))
            {
                Driver.Child(main).textForm1.SetText("unsaved");
                // The changed text makes Close offer a save; the file dialog is answered with
                // saved, and afterwards no child is active.
                Driver.Run(main, "File_Close_Activate", Driver.Choose(saved));
                Assert.Null(main.ActiveMdiChild);
                Assert.Equal("unsaved", File.ReadAllText(saved));
            }
        }

        [Fact]
        public void RevertReloadsTheImageFromItsFile()
        {
            using (frmMain main = Driver.Start(Temp("revert.png")))
            {
                ImageForm image = Driver.Child(main).imageForm1;
                // Inverting changes the red pixel, so the first assertion proves the image differs
                // before Revert reloads revert.png.
                Driver.Run(main, "Image_Adjustments_Invert_Activate");
                Assert.NotEqual(Color.Red.ToArgb(), ((Bitmap)image.GetImage()).GetPixel(1, 1).ToArgb());
                Driver.Run(main, "File_Revert_Activate");
                Assert.Equal(Color.Red.ToArgb(), ((Bitmap)image.GetImage()).GetPixel(1, 1).ToArgb());
            }
        }

        [Fact]
        public void RenameMovesTheImageFile()
        {
            string file = Temp("rename.png"), renamed = Path.Combine(Path.GetDirectoryName(file), "renamed.png");
            File.Delete(renamed);
            using (frmMain main = Driver.Start(file))
            {
                // The dialog's first text box gets the name without an extension; renamed.png is
                // expected, so the extension is kept.
                Driver.Run(main, "File_Rename_Activate", f => { f.Controls.OfType<TextBox>().First().Text = "renamed"; Driver.Ok(f); });
                Assert.True(File.Exists(renamed));
                Assert.False(File.Exists(file));
                Assert.Equal(renamed, Driver.Child(main).imageForm1.GetFilename());
                // the same name again leaves the file where it is
                Driver.Run(main, "File_Rename_Activate", Driver.Ok);
                Assert.True(File.Exists(renamed));
            }
        }
    
        [Fact]
        public void PrintOnTheTextAndDiagramTabsGoesToThePrinterAfterPageSetupAndPreview()
        {
            using (frmMain main = Driver.Start(Temp("print.txt")))
            {
                var seen = new List<string>();
                // note records a dialog's title, or Preview for the preview window, and cancels
                // it; textPreview also records whether the first preview page has ink, so a blank
                // text preview shows up as "Preview blank" in seen.
                Action<Form> note = f => { seen.Add(f is PrintPreviewDialog ? "Preview" : f.Text); f.DialogResult = DialogResult.Cancel; };
                Action<Form> textPreview = f => { seen.Add("Preview" + Inked((PrintPreviewDialog)f)); f.DialogResult = DialogResult.Cancel; };
                Driver.Run(main, "File_Page_Setup_Activate", note);
                Driver.Run(main, "File_Print_Preview_Activate", textPreview);
                // print records the print dialog's title and presses its OK button, so the job
                // reaches the printer.
                Action<Form> print = f => { seen.Add(f.Text); Driver.Find(f, "OK").PerformClick(); };
                Assert.Contains("alpha beta", Printed(() => Driver.Run(main, "File_Print_Activate", print)));
                Driver.Run(main, "File_Print_Preview_Activate", textPreview);
                Assert.Contains("alpha beta", Printed(() => Driver.Run(main, "File_Print_Activate", print)));
                // On the diagram tab the preview is answered by note, so its page is not scanned.
                Driver.Child(main).tab.SelectedTab = Driver.Child(main).tabDiagram;
                Driver.Run(main, "File_Print_Preview_Activate", note);
                // The order shows each step's dialogs: page setup once, then preview and print of
                // the text twice, then the diagram preview.
                Assert.Equal(new[] { "Page Setup", "Preview inked", "Print", "Preview inked", "Print", "Preview" }, seen);
            }
            using (frmMain main = Driver.Start(Temp("print.emd")))
            {
                // pdftotext ends each page with a form feed, so two form feeds mean two pages.
                Driver.Child(main).diagramForm1.Command("PrintScale100");
                string printed = Printed(() => Driver.Run(main, "File_Print_Activate"));
                Assert.Contains("Topic", printed);
                Assert.Equal(2, printed.Count(c => c == '\f')); // 800 pixels wide: two pages side by side
            }
        }

        // " inked" when the preview's first page has anything drawn on it
        static string Inked(PrintPreviewDialog preview)
        {
            Control control = preview.Controls.OfType<PrintPreviewControl>().Single();
            // page_infos is a non-public field of PrintPreviewControl that stays null until the
            // pages are rendered, so the loop pumps messages for up to five seconds while waiting
            // for it.
            FieldInfo pages = typeof(PrintPreviewControl).GetField("page_infos", BindingFlags.NonPublic | BindingFlags.Instance);
            for (DateTime t = DateTime.Now.AddSeconds(5); pages.GetValue(control) == null && DateTime.Now < t; ) Application.DoEvents();
            var infos = (System.Drawing.Printing.PreviewPageInfo[])pages.GetValue(control);
            if (infos == null || infos.Length == 0) return " blank";
            var page = (Bitmap)infos[0].Image;
            // Every second pixel in each direction is sampled, a quarter of the page, and any
            // sample with brightness below 0.5 counts as ink.
            for (int y = 0; y < page.Height; y += 2)
                for (int x = 0; x < page.Width; x += 2)
                    if (page.GetPixel(x, y).GetBrightness() < 0.5) return " inked";
            return " blank";
        }

        // The text of the job that the PDF printer (installed by .ci/run) writes into ~/PDF
        static string Printed(Action print)
        {
            string dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF");
            // Files already there are remembered by path plus last-write ticks, so a file that the
            // new job rewrites under an old name still counts as new.
            Func<string, string> stamp = f => f + File.GetLastWriteTimeUtc(f).Ticks;
            var before = Directory.Exists(dir) ? Directory.GetFiles(dir).Select(stamp).ToList() : new List<string>();
            print();
            // Polls every 250 ms for up to 30 seconds, running pdftotext on each new file with its
            // output on stdout; a non-zero exit leaves that file to a later poll.
            for (DateTime t = DateTime.Now.AddSeconds(30); DateTime.Now < t; System.Threading.Thread.Sleep(250))
                foreach (string pdf in Directory.Exists(dir) ? Directory.GetFiles(dir).Where(f => !before.Contains(stamp(f))) : new string[0])
                    using (var read = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("pdftotext", "\"" + pdf + "\" -") { UseShellExecute = false, RedirectStandardOutput = true }))
                    {
                        string text = read.StandardOutput.ReadToEnd();
                        read.WaitForExit();
                        if (read.ExitCode == 0) return text;
                    }
            // An empty result after the timeout makes the callers' Contains assertions fail.
            return "";
        }

        [Theory]
        [InlineData("File_Page_Setup_Activate")]
        [InlineData("File_Print_Preview_Activate")]
        [InlineData("File_Print_Activate")]
        public void PrintingTheImageWritesAPdfOfTheChosenPageSize(string command)
        {
            // The PDF is deleted first, so PdfReader can only open what this run wrote.
            string pdf = Temp("print.pdf");
            File.Delete(pdf);
            using (frmMain main = Driver.Start(Temp("print.png")))
            {
                // The command is answered first with the PDF name, then in the page size wizard
                // with Legal; 612 x 1008 points is 8.5 x 14 inches at 72 points per inch.
                Driver.Run(main, command, Driver.Choose(pdf), f => { ((PageSizeWizard)f).Legal.Checked = true; Driver.Ok(f); });
                using (var doc = PdfSharp.Pdf.IO.PdfReader.Open(pdf, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import))
                    Assert.Equal(new[] { 612.0, 1008.0 }, new[] { doc.Pages[0].Width.Point, doc.Pages[0].Height.Point });
            }
        }
    }
}
