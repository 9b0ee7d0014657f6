/*
 * Tests for the PDF menus. Each test starts the main window with a fixed heading-marked text on
 * the Writing tab, drives the menu's wizards and dialogs, and reads the output back with PdfSharp.
 * The checks cover page counts, the outline tree, the number of text-drawing operators per page,
 * image widths and the placement matrix, passwords, and page widths for splicing and splitting.
 * Temp deletes each output path first, so every file a test reads was written by that test. The
 * static child is set by Main and used by the tests that follow it.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using PdfSharp.Pdf;
using PdfSharp.Pdf.Content;
using PdfSharp.Pdf.Content.Objects;
using PdfSharp.Pdf.IO;
using Xunit;

namespace Ralvetro.Tests
{
    public class PdfTests
    {
        /// <summary>
        /// "Intro" comes before any heading, {A} marks a chapter heading and {B} a lower-level one
        /// under it.
        /// </summary>
        const string Text = "Intro\n{A}Chapter One\nFirst body text.\n{B}Section A\nSecond body.";
        static readonly string Dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ralvetro-pdf")).FullName;
        /// <summary>
        /// Set on each call to Main, so it always refers to the child of the most recently started
        /// window.
        /// </summary>
        static frmChild1 child;

        static string Temp(string name)
        {
            string path = Path.Combine(Dir, name);
            // File.Delete does nothing when the file is absent, and removing an old output keeps a
            // stale file from passing an assertion.
            File.Delete(path);
            return path;
        }

        // frmMain started as Main starts it, its child on the Writing tab with Text
        static frmMain Main()
        {
            frmMain main = Driver.Start();
            child = Driver.Child(main);
            child.tab.SelectedTab = child.tabText;
            child.textForm1.SetText(Text);
            return main;
        }

        static void Cancel(Form f) { f.DialogResult = DialogResult.Cancel; }

        static Action<Form> Password(string text)
        {
            return f => { ((GetText)f).txt.Text = text; Driver.Ok(f); };
        }

        static int Texts(PdfPage page)
        {
            // Counts only the Tj operators in the page content, which here means one per drawn
            // string.
            return ContentReader.ReadContent(page).OfType<COperator>().Count(o => o.OpCode.Name == "Tj");
        }

        static int ImageWidth(PdfPage page)
        {
            // Takes the first XObject in the page's resources, which holds the picture, and
            // returns its /Width in pixels.
            var image = (PdfSharp.Pdf.Advanced.PdfReference)page.Resources.Elements.GetDictionary("/XObject").Elements.Values.First();
            return ((PdfDictionary)image.Value).Elements.GetInteger("/Width");
        }

        static string MakePdf(string name, params double[] widths)
        {
            var doc = new PdfDocument();
            // Each page gets a distinct width in points, so the splice and split tests can tell
            // the pages apart by width alone.
            foreach (double w in widths) doc.AddPage().Width = PdfSharp.Drawing.XUnit.FromPoint(w);
            string path = Temp(name);
            doc.Save(path);
            return path;
        }

        [Fact]
        public void SingleColumnPdfHasAPageAndBookmarkPerHeadingWithMarginsReadInAnyCulture()
        {
            using (frmMain main = Main())
            {
                string path = Temp("single.pdf");
                CultureInfo culture = Thread.CurrentThread.CurrentCulture;
                // German culture uses a decimal comma, so the margins of "1.5" must still parse as
                // one and a half here.
                Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
                try
                {
                    Assert.Equal(2, Driver.Run(main, "menuPDFOneColumn_Activate",
                        f => { var w = (PDFWizard)f; w.lm.Text = w.rm.Text = w.tm.Text = w.bm.Text = "1.5"; Driver.Find(f, "Finish").PerformClick(); },
                        Driver.Choose(path)));
                }
                finally { Thread.CurrentThread.CurrentCulture = culture; }
                PdfDocument pdf = PdfReader.Open(path, PdfDocumentOpenMode.Import);
                Assert.Equal(2, pdf.PageCount);
                Assert.Equal("Chapter One", pdf.Outlines[0].Title);
                // Section A, a {B} heading, is nested under Chapter One.
                Assert.Equal("Section A", pdf.Outlines[0].Outlines[0].Title);
                Assert.Equal(3, Texts(pdf.Pages[0])); // heading, body line, page number
                Assert.Equal(3, Texts(pdf.Pages[1])); // the last line too
            }
        }

        // More than a hundred headings, and a sub-section before any chapter, in both layouts.
        [Fact]
        public void PdfOutlinesTakeAnyNumberOfHeadingsAndALowerLevelFirst()
        {
            using (frmMain main = Main())
            {
                // One {C} heading followed by 101 chapter headings gives 1 + 101 = 102 top-level
                // outline entries.
                child.textForm1.SetText("{C}Detail\n" + string.Join("\n", Enumerable.Range(1, 101).Select(i => "{A}Chapter " + i)));
                string single = Temp("many-single.pdf"), columns = Temp("many-columns.pdf");
                Driver.Run(main, "menuPDFOneColumn_Activate", f => Driver.Find(f, "Finish").PerformClick(), Driver.Choose(single));
                Driver.Run(main, "Scratch_Activate", Cancel, Cancel, Driver.Ok, Driver.Ok, Driver.Choose(columns));
                foreach (string path in new[] { single, columns })
                {
                    PdfDocument pdf = PdfReader.Open(path, PdfDocumentOpenMode.Import);
                    Assert.Equal(102, pdf.Outlines.Count);
                    // EndsWith lets the title carry text before "Detail".
                    Assert.EndsWith("Detail", pdf.Outlines[0].Title);
                }
            }
        }

        // Text with no heading in one column; two columns with both font dialogs cancelled.
        [Fact]
        public void PdfsHoldTheTextWithNoHeadingAndWithTheFontDialogsCancelled()
        {
            using (frmMain main = Main())
            {
                string single = Temp("plain-single.pdf"), columns = Temp("plain-columns.pdf");
                Driver.Run(main, "Scratch_Activate", Cancel, Cancel, Cancel, Cancel, Driver.Choose(columns));
                child.textForm1.SetText("Only body text.");
                Driver.Run(main, "menuPDFOneColumn_Activate", f => Driver.Find(f, "Finish").PerformClick(), Driver.Choose(single));
                // the text before the first heading, then heading and body, each with its page number
                Assert.Equal(new[] { 2, 3, 3 }, PdfReader.Open(columns, PdfDocumentOpenMode.Import).Pages.Cast<PdfPage>().Select(Texts));
                // With no heading, the whole text fits on one page of body line plus page number.
                Assert.Equal(new[] { 2 }, PdfReader.Open(single, PdfDocumentOpenMode.Import).Pages.Cast<PdfPage>().Select(Texts));
            }
        }

        [Fact]
        public void SingleColumnPdfWithBothPasswordsOpensOnlyWithThem()
        {
            using (frmMain main = Main())
            {
                string path = Temp("single-secure.pdf");
                Driver.Run(main, "menuPDFOneColumn_Activate",
                    f => { var w = (PDFWizard)f; w.suserpassword.Text = "reader"; w.sownerpassword.Text = "wr\u00efter"; Driver.Find(f, "Finish").PerformClick(); },
                    Driver.Choose(path));
                // Without a password, opening must fail.
                Assert.Throws<PdfReaderException>(() => PdfReader.Open(path, PdfDocumentOpenMode.Import));
                Assert.Equal(2, PdfReader.Open(path, "reader", PdfDocumentOpenMode.Import).PageCount);
                Assert.Equal(2, PdfReader.Open(path, "wr\u00efter", PdfDocumentOpenMode.Import).PageCount);
                // a character outside ASCII is kept, not made a '?' that other passwords match
                Assert.Throws<PdfReaderException>(() => PdfReader.Open(path, "wr?ter", PdfDocumentOpenMode.Import));
            }
        }

        [Fact]
        public void PdfFromTheViewTakesTheImageOrDiagramTabAndSkipsATabWithoutOne()
        {
            using (frmMain main = Main())
            {
                // No picture is loaded yet and the Writing tab is selected, so the run is expected
                // to report 0.
                Assert.Equal(0, Driver.Run(main, "PDFFromImage_Activate"));
                string png = Temp("view.png"), path = Temp("view.pdf"), diagram = Temp("diagram.pdf");
                using (var bmp = new Bitmap(40, 30)) bmp.Save(png);
                child.imageForm1.FileOpen(png);
                child.tab.SelectedTab = child.tabImage;
                Driver.Run(main, "PDFFromImage_Activate", Cancel, Cancel, Driver.Choose(path));
                Assert.Equal(40, ImageWidth(PdfReader.Open(path, PdfDocumentOpenMode.Import).Pages[0]));
                child.tab.SelectedTab = child.tabDiagram;
                Driver.Run(main, "PDFFromImage_Activate", Cancel, Cancel, Driver.Choose(diagram));
                // A diagram has no fixed pixel size, so only a non-zero image width is required.
                Assert.True(ImageWidth(PdfReader.Open(diagram, PdfDocumentOpenMode.Import).Pages[0]) > 0);
            }
        }

        [Fact]
        public void PrintOnTheImageTabWritesAPdfOfThePageSizeWithThePictureAtItsLeftAndTop()
        {
            using (frmMain main = Main())
            {
                string png = Temp("print.png"), path = Temp("print.pdf");
                using (var bmp = new Bitmap(60, 30)) bmp.Save(png);
                child.imageForm1.FileOpen(png);
                child.tab.SelectedTab = child.tabImage;
                Driver.Run(main, "File_Print_Activate", Driver.Choose(path), f =>
                {
                    var w = (PageSizeWizard)f;
                    w.A5.Checked = w.KeepBoth.Checked = true;
                    w.ImageLeft.Text = "1";
                    w.ImageTop.Text = "2";
                    w.ImageWidth.Text = w.ImageHeight.Text = "3";
                    w.ImageAngle.Text = "0";
                    Driver.Ok(f);
                });
                PdfPage page = PdfReader.Open(path, PdfDocumentOpenMode.Import).Pages[0];
                // A5 is 148 by 210 mm, which rounds to 420 by 595 points.
                Assert.Equal(new[] { 420.0, 595 }, new[] { Math.Round(page.Width.Point), Math.Round(page.Height.Point) });
                var ops = ContentReader.ReadContent(page).OfType<COperator>().ToList();
                // the image's matrix: 3 x 1.5 inches, 1 inch from the left, 2 inches from the top
                Assert.Equal("216 0 0 108 72 343", string.Join(" ", ops[ops.FindIndex(o => o.OpCode.Name == "Do") - 1].Operands.Select(o => o.ToString())));
            }
        }

        [Fact]
        public void PdfFromAnImageFileWithPasswordsHoldsThePicture()
        {
            using (frmMain main = Main())
            {
                string png = Temp("file.png"), path = Temp("file.pdf");
                using (var bmp = new Bitmap(50, 20)) bmp.Save(png);
                // The handlers answer in turn: the picture to add, the user password, the owner
                // password, Cancel, and the output path.
                Driver.Run(main, "meneImageCollection_Activate", Driver.Choose(png), Password("reader"), Password("writer"), Cancel, Driver.Choose(path));
                Assert.Equal(50, ImageWidth(PdfReader.Open(path, "reader", PdfDocumentOpenMode.Import).Pages[0]));
            }
        }

        [Fact]
        public void SpliceJoinsTheBeginningAndEndingPdfsInOrder()
        {
            using (frmMain main = Main())
            {
                string first = MakePdf("first.pdf", 300), last = MakePdf("last.pdf", 400, 500), path = Temp("spliced.pdf");
                Driver.Run(main, "AppendFiles_Activate", Driver.Choose(first), Driver.Choose(last), Driver.Choose(path));
                PdfDocument pdf = PdfReader.Open(path, PdfDocumentOpenMode.Import);
                // The beginning file's 300-point page comes first, then the ending file's 400 and
                // 500.
                Assert.Equal(new[] { 300.0, 400, 500 }, pdf.Pages.Cast<PdfPage>().Select(p => Math.Round(p.Width.Point)));
            }
        }

        [Fact]
        public void SplitWritesEachPageToAFileOfItsOwn()
        {
            using (frmMain main = Main())
            {
                string src = MakePdf("whole.pdf", 300, 400), path = Temp("part.pdf");
                // The part files are named after the chosen path with _1 and _2 added. They are
                // deleted here so only files from this split are read.
                Temp("part_1.pdf");
                Temp("part_2.pdf");
                Driver.Run(main, "menuSplit_Activate", Driver.Choose(src), Driver.Choose(path));
                for (int i = 1; i <= 2; i++)
                {
                    PdfDocument part = PdfReader.Open(Path.Combine(Dir, "part_" + i + ".pdf"), PdfDocumentOpenMode.Import);
                    Assert.Equal(1, part.PageCount);
                    // Page i keeps its source width, 200 + 100 * i, so part 1 is 300 points and
                    // part 2 is 400.
                    Assert.Equal(200 + 100 * i, Math.Round(part.Pages[0].Width.Point));
                }
            }
        }
    }
}
