/*
 * Drives frmMain's text menus end to end: find and go to, bookmarks, choosing a highlighting
 * language, running a script, editing the user language file, inserting templates and headings,
 * and the word finder and noun concordance. Handlers are invoked by name through Driver and
 * dialogs are answered from callbacks. Results are read back from the child's TextForm, its
 * private SyntaxEditor or files on disk. One test rewrites Languages/TXT.xml and restores its
 * earlier content in a finally block.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using ActiproSoftware.SyntaxEditor;
using Xunit;

namespace Ralvetro.Tests
{
    public class TextMenuTests
    {
        /// <summary>
        /// Reaches the private editor field of the child's TextForm by reflection.
        /// </summary>
        static SyntaxEditor Editor(frmMain main)
        {
            return (SyntaxEditor)typeof(TextForm).GetField("editor", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(Driver.Child(main).textForm1);
        }

        [Fact]
        public void FindSelectsTheWordAndGoToMovesToTheLine()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("find.txt")))
            {
                // The Image tab is selected first so that the test can show Find switching to the
                // Writing tab.
                Driver.Child(main).tab.SelectedTab = Driver.Child(main).tabImage;
                Driver.Run(main, "Edit_Find_Activate");
                // The dialog is found by its caption; Single throws if none or more than one such
                // form is open.
                Form find = Application.OpenForms.Cast<Form>().Single(f => f.Text == "Find and Replace");
                find.Controls.OfType<TextBox>().First().Text = "gamma";
                Driver.Find(find, "&Find Next").PerformClick();
                find.Close();
                Assert.Same(Driver.Child(main).tabText, Driver.Child(main).tab.SelectedTab);
                Assert.Equal("gamma", Driver.Child(main).textForm1.GetSelectedText());
                Driver.Run(main, "Edit_Go_To_Activate", f => { f.Controls.OfType<NumericUpDown>().Single().Value = 2; Driver.Find(f, "OK").PerformClick(); });
                // Line index 1 is the second line, matching the value 2 entered in the dialog.
                Assert.Equal(Editor(main).Document.Lines[1].StartOffset, Editor(main).Caret.Offset);
            }
        }

        [Fact]
        public void BookmarksToggleStepAndClear()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("bookmarks.txt")))
            {
                SyntaxEditor editor = Editor(main);
                editor.Caret.Offset = editor.Document.Lines[1].StartOffset;
                Driver.Run(main, "Bookmarks_Toggle_Activate");
                // Toggle puts the default bookmark indicator on the caret's line.
                Assert.True(editor.Document.Lines[1].Indicators.Contains(BookmarkIndicator.DefaultName));
                editor.Caret.Offset = 0;
                Driver.Run(main, "Bookmarks_Next_Activate");
                // From offset 0, Next moves to the start of the only marked line.
                Assert.Equal(editor.Document.Lines[1].StartOffset, editor.Caret.Offset);
                Driver.Run(main, "Bookmarks_Clear_Activate");
                Assert.False(editor.Document.Lines[1].Indicators.Contains(BookmarkIndicator.DefaultName));
            }
        }

        [Fact]
        public void ChoosingALanguageHighlightsItsKeywords()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("language.txt")))
            {
                TextForm text = Driver.Child(main).textForm1;
                text.SetText("class");
                // 5 is the length of "class". Its RTF holds no blue entry until C# highlighting is
                // chosen, after which the keyword's blue shows up.
                Assert.DoesNotContain("\\blue255", text.GetRTF(0, 5, SystemFonts.DefaultFont));
                Driver.Run(main, "menuCSharp_Activate");
                Assert.Contains("\\blue255", text.GetRTF(0, 5, SystemFonts.DefaultFont));
            }
        }

        // The script host is stubs/wscript, on PATH under test.sh
        [Fact]
        public void ExecuteSavesTheScriptAndStartsTheScriptHost()
        {
            string file = FileMenuTests.Temp("run script.vbs");
            using (frmMain main = Driver.Start(file))
            {
                Driver.Child(main).textForm1.SetText("WScript.Echo 1");
                Assert.Equal(1, Driver.Run(() => Driver.Click(main, "Language_Execute_as_Windows_Script"), Driver.Ok));
                // Execute writes the editor text to the script's own file before starting the
                // host.
                Assert.Equal("WScript.Echo 1", File.ReadAllText(file));
            }
        }

        [Fact]
        public void EditingTheLanguageWritesTxtXmlFromTheTemplateAndHighlightsTheWords()
        {
            // TXT.xml's content is kept here and written back in the finally block, so other tests
            // see the file unchanged.
            string txt = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Languages", "TXT.xml"), saved = File.ReadAllText(txt);
            try
            {
                using (frmMain main = Driver.Start(FileMenuTests.Temp("language.txt")))
                {
                    Driver.Run(main, "menuLanguage_Activate", f => { var d = (Language)f; d.w1.Text = "alpha"; d.l1.Checked = true; Driver.Ok(f); });
                    // Group 1's entry is expected as blue and bold, holding the word "alpha".
                    Assert.Contains("<Words Fore=\"Blue\" Back=\"White\" Bold=\"True\" Italic=\"False\" Underline=\"False\">alpha</Words>", File.ReadAllText(txt));
                    // Blue in the RTF shows that the rewritten file was loaded into the open
                    // editor.
                    Assert.Contains("\\blue255", Driver.Child(main).textForm1.GetRTF(0, 5, SystemFonts.DefaultFont));
                }
            }
            finally { File.WriteAllText(txt, saved); }
        }

        [Fact]
        public void InsertsTemplatesSnippetsCitationsAndHeadings()
        {
            string dictionary = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dictionary");
            using (frmMain main = Driver.Start(FileMenuTests.Temp("insert.txt")))
            {
                TextForm text = Driver.Child(main).textForm1;
                text.SetText("");
                Driver.Child(main).tab.SelectedTab = Driver.Child(main).tabDiagram;
                Driver.Run(main, "SentenceOutline_Activate");
                // SentenceOutline switches back to the Writing tab before inserting.
                Assert.Same(Driver.Child(main).tabText, Driver.Child(main).tab.SelectedTab);
                // Carriage returns are stripped from the template file before it is compared with
                // the editor text.
                Assert.Equal(File.ReadAllText(Path.Combine(dictionary, "SentenceOutline.txt")).Replace("\r", ""), text.GetText());
                text.SetText("");
                Driver.Run(main, "List_Insert_Trademark_Activate");
                Driver.Run(main, "Insert_Text_AHead_Activate");
                Driver.Run(main, "Insert_Thesis_Activate");
                // The three inserts append in order: the trademark list, the "{A}" heading marker
                // and the thesis citation template.
                Assert.Equal(File.ReadAllText(Path.Combine(dictionary, "Trademark.txt")).Replace("\r", "") + "{A}#. LastName Initials. Title [dissertation]. City (State): University; Year. Available from: Department, City, State; Number.", text.GetText());
            }
        }

        [Fact]
        public void WordFinderListsMatchingNounsAndAppendsThem()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("finder.txt")))
            {
                Driver.Run(main, "menuWordFinder_Activate", f =>
                {
                    ((RadioButton)f.Controls.Find("noun", true)[0]).Checked = true;
                    f.Controls.Find("txtFind", true)[0].Text = "quick";
                    Driver.Find(f, "&Find").PerformClick();
                    Driver.Find(f, "&OK").PerformClick();
                });
                // OK appends the nouns found for "quick" to the text, one per line.
                Assert.Contains("quicklime\nquickness\n", Driver.Child(main).textForm1.GetText().Replace("\r", ""));
            }
        }

        [Fact]
        public void WordFinderCountsTheLinesOfAChosenFileForEachNoun()
        {
            string file = FileMenuTests.Temp("nouns.txt");
            // Two of the three lines contain "kettle", and the result lists only that noun, with a
            // count of 2.
            File.WriteAllText(file, "a kettle\nxyz qq\nthe kettle\n");
            using (frmMain main = Driver.Start())
            {
                string results = null;
                Driver.Run(main, "menuWordFinder_Activate", f =>
                {
                    Driver.Find(f, "&Nouns").PerformClick();
                    results = ((WordFinder)f).ResultsBox.Text;
                }, Driver.Choose(file));
                Assert.Equal("kettle\t(2)\n", results.Replace("\r", ""));
            }
        }

        [Fact]
        public void NounConcordanceCountsTheTextsNouns()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("concordance.txt")))
            {
                Driver.Child(main).textForm1.SetText("The house, the garden. A house!");
                string results = null;
                Driver.Run(main, "ListNouns_Activate", f => { results = ((WordFinder)f).ResultsBox.Text; Driver.Ok(f); });
                // Punctuation does not stop a match: "house," and "house!" both count toward 2,
                // and the same result is also written into the text.
                Assert.Equal("house\t(2)\n", results.Replace("\r", ""));
                Assert.Contains("house\t(2)\n", Driver.Child(main).textForm1.GetText().Replace("\r", ""));
            }
        }
    }
}
