/*
 * Tests TextForm on its own, hosted in a shown Form. Each test instance gets a fresh host and its
 * own temp folder. The tests cover opening and saving files, the edit, find, go-to and bookmark
 * commands, highlighting from language files in the Languages folder, case correction, inserting
 * text and pictures, and export to a web page and RTF. The private SyntaxEditor is reached by
 * reflection so that caret offsets and RTF output can be checked directly.
 */
using System;
using System.Collections;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using ActiproSoftware.SyntaxEditor;
using Xunit;

namespace Ralvetro.Tests
{
    // TextForm hosted in a shown form, driven through the public methods frmMain and frmChild1 call.
    public class TextFormTests : IDisposable
    {
        /// <summary>
        /// Text read back from the editor uses Environment.NewLine line ends, whatever ends the
        /// written text used.
        /// </summary>
        static readonly string NL = Environment.NewLine;
        readonly Form host = new Form();
        readonly TextForm text = new TextForm();
        /// <summary>
        /// A new GUID per test instance keeps each test's files apart, and Dispose deletes the
        /// folder with everything in it.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "ralvetro-text-" + Guid.NewGuid().ToString("N"));

        public TextFormTests()
        {
            Directory.CreateDirectory(dir);
            text.Dock = DockStyle.Fill;
            host.Controls.Add(text);
            // The host is shown so that the editor has its window before the tests drive it.
            host.Show();
        }

        public void Dispose()
        {
            host.Dispose();
            Directory.Delete(dir, true);
        }

        string Write(string name, string content)
        {
            string path = Path.Combine(dir, name);
            File.WriteAllText(path, content);
            return path;
        }

        static string Language(string name) { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Languages", name); }

        SyntaxEditor Editor { get { return (SyntaxEditor)typeof(TextForm).GetField("editor", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(text); } }

        /// <summary>
        /// RTF of the whole text in the editor's own font; the tests search it for colour table
        /// entries and \cf control words.
        /// </summary>
        string Rtf() { return text.GetRTF(0, text.GetText().Length, Editor.Font); }

        [Fact]
        public void OpensACodeFileAndTellsItsLinesWordsAndCharacters()
        {
            text.FileOpen(Write("a.cs", "int a;\r\nint b;\r\n"));
            // The two line breaks end three lines, the last one empty. The count of 14 characters
            // counts each break as one character: 6 + 1 + 6 + 1.
            Assert.EndsWith("a.cs    lines: 3    words: 4    characters: 14", text.GetFileInfo());
            Assert.Equal("int a;" + NL + "int b;" + NL, text.GetText());
            Assert.Equal(dir, text.GetCurrentPath());
            Assert.False(text.GetDirty());
            // a file that cannot be read leaves the open file's name, so a save goes back to it
            text.FileOpen(Path.Combine(dir, "missing.cs"));
            Assert.Equal(Path.Combine(dir, "a.cs"), text.GetFilename());
        }

        [Fact]
        public void SavingANewTextRecordsItsNameAndACancelledSaveLeavesItUnsaved()
        {
            text.SetText("new text");
            Assert.True(text.GetDirty());
            // Both saves end without a file chosen, so the text stays dirty and still has no name.
            Driver.Run(() => text.FileSave(""));
            Driver.Run(() => text.FileSaveAs(""));
            Assert.True(text.GetDirty());
            Assert.Equal("", text.GetFilename());

            string c = Path.Combine(dir, "c.txt");
            // Driver.Choose answers the save dialog with c. A completed save clears the dirty flag
            // and records the name.
            Driver.Run(() => text.FileSave(""), Driver.Choose(c));
            Assert.False(text.GetDirty());
            Assert.Equal(c, text.GetFilename());
            Assert.Equal("new text", File.ReadAllText(c));
        }

        [Fact]
        public void EditCommandsWorkOnTheSelection()
        {
            text.SetText("alpha beta");
            text.EditSelectAll();
            text.EditCopy();
            text.EditClear();
            Assert.Equal("", text.GetText());
            text.EditPaste();
            text.EditPaste();
            // The caret follows each paste, so pasting twice appends the copy twice.
            Assert.Equal("alpha betaalpha beta", text.GetText());
            text.EditSelectAll();
            text.EditCut();
            Assert.Equal("", text.GetText());
            text.EditUndo();
            // Two undos are needed: the first reverses the cut, the second the second paste.
            text.EditUndo();
            Assert.Equal("alpha beta", text.GetText());
        }

        [Fact]
        public void FindsReplacesAndGoesToALine()
        {
            text.SetText("one two\r\ntwo three\r\nfour");
            text.EditFindNext();
            RichTextBox box = (RichTextBox)Editor.Controls[0];
            foreach (char c in "tw")
                typeof(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(box, new object[] { new KeyPressEventArgs(c) });
            // Next and then Previous leave the first "tw" selected, so inserting "2" replaces it
            // and gives "one 2o".
            text.EditFindNext();
            text.EditFindPrevious();
            text.InsertText("2");
            Assert.Equal("one 2o" + NL + "two three" + NL + "four", text.GetText());

            text.EditFind();
            FindReplaceForm find = Application.OpenForms.OfType<FindReplaceForm>().Single();
            TextBox[] boxes = find.Controls.OfType<TextBox>().ToArray();
            // "TWO" is matched without regard to case, but only the second line still reads "two",
            // since the first now reads "2o".
            boxes[0].Text = "TWO";
            boxes[1].Text = "2";
            find.Controls.OfType<Button>().Single(b => b.Text == "Replace &All").PerformClick();
            find.Close();
            Assert.Equal("one 2o" + NL + "2 three" + NL + "four", text.GetText());

            Driver.Run(text.EditGoto, dialog => { dialog.Controls.OfType<NumericUpDown>().Single().Value = 3; ((Button)dialog.AcceptButton).PerformClick(); });
            text.InsertText(">");
            Assert.EndsWith(NL + ">four", text.GetText());
        }

        [Fact]
        public void BookmarksAreToggledVisitedAndCleared()
        {
            text.SetText("a\r\nb\r\nc\r\nd");
            // Offsets count one character per line break, so 2 and 6 are the starts of the "b" and
            // "d" lines, and 4 is on "c".
            Editor.Caret.Offset = 2;
            text.BookmarksToggle();
            Editor.Caret.Offset = 6;
            text.BookmarksToggle();
            Editor.Caret.Offset = 4;
            text.BookmarksNext();
            text.InsertText("1");
            text.BookmarksPrevious();
            text.InsertText("2");
            // Toggling on "b" removes its mark, so the next step goes to "d" again and "3" lands
            // before the "1".
            text.BookmarksToggle();
            text.BookmarksNext();
            text.InsertText("3");
            text.BookmarksClear();
            Editor.Caret.Offset = 0;
            // With no bookmarks left, Next leaves the caret at 0, so "4" lands at the very start.
            text.BookmarksNext();
            text.InsertText("4");
            Assert.Equal("4a" + NL + "2b" + NL + "c" + NL + "31d", text.GetText());
        }

        [Fact]
        public void HighlightsByLanguageAndByTheLanguageEditorsWords()
        {
            text.OpenLanguageFile(Language("CS.xml"));
            text.SetText("int x; // note");
            // CS.xml gives keywords colour 1 (blue) and comments colour 2 (green) in the RTF
            // colour table.
            Assert.Contains(@"\red0\green0\blue255;\red0\green128\blue0;", Rtf());
            Assert.Contains(@"{\cf1 int} x; {\cf2 // note}", Rtf());

            // What frmMain.LanguageAndPublishMenus.cs writes to TXT.xml from the language dialog: group 1 red and bold.
            string t = File.ReadAllText(Language("TXTTemplate.xml"));
            // Numbers run from 13 down to 1 so that "--w10" to "--w13" are replaced before "--w1",
            // which would otherwise eat their prefix. Group 1's words become "editor Ralvetro",
            // the other groups are emptied, and every group is red.
            for (int i = 13; i >= 1; i--)
                t = t.Replace("--w" + i, i == 1 ? "editor Ralvetro" : "").Replace("--f" + i, "Red").Replace("--b" + i, "0")
                    .Replace("--l" + i, "True").Replace("--i" + i, "False").Replace("--u" + i, "False");
            text.OpenLanguageFile(Write("TXT.xml", t));
            text.SetText("The EDITOR of ralvetro.");
            // Matching ignores case: "EDITOR" and "ralvetro" are highlighted although the word
            // list spells them differently.
            Assert.Contains(@"The {\cf1\b EDITOR} of {\cf1\b ralvetro}.", Rtf());

            text.NaturalLanguage();
            text.SetText("{A}Heading\r\nbody");
            // In natural-language mode a line starting with {A} is coloured and bold as a heading;
            // its braces appear escaped in the RTF.
            Assert.Contains(@"{\cf1\b \{A\}Heading}\par", Rtf());
            text.LoadXmlLanguageDefinition(TextForm.Language.None);
            // Language.None removes all colouring.
            Assert.DoesNotContain(@"\cf1", Rtf());
        }

        [Fact]
        public void CaseCorrectionFollowsTheLanguagesWords()
        {
            text.OpenLanguageFile(Language("SQL.xml"));
            text.SetText("select name from t where x = 'from'");
            text.CaseCorrect(true);
            // Keywords are upper-cased, but the quoted 'from' stays as written.
            Assert.Equal("SELECT name FROM t WHERE x = 'from'", text.GetText());
        }

        [Fact]
        public void InsertsTextSnippetsAndPictures()
        {
            text.InsertText("{A}");
            text.AppendText("Heading\r\n");
            text.InsertFile(Write("snippet.txt", "snippet body\r\n"));
            text.LoadFiles(new ArrayList { @"C:\pictures\pic.jpg" });
            // A picture path becomes a heading line built from its file name, followed by the path
            // in <AIT> tags and a blank line.
            Assert.Equal("{A}Heading" + NL + "snippet body" + NL + "{A}pic." + NL + @"<AIT>C:\pictures\pic.jpg</AIT>" + NL + NL, text.GetText());
        }

        [Fact]
        public void ExportsAWebPageAndRichText()
        {
            text.FileOpen(Write("page.cs", "int x;"));
            text.OpenLanguageFile(Language("CS.xml"));
            // The page name is the full file name plus the given extension, so page.cs becomes
            // page.cs.aspx, and the export leaves the editor text unchanged.
            Driver.Run(() => text.FileSaveasWebPage("aspx"), f => Driver.Find(f, "Save").PerformClick());
            Assert.Contains("<span style=\"color: Blue; \">int</span> x;", File.ReadAllText(Path.Combine(dir, "page.cs.aspx")));
            Assert.Equal("int x;", text.GetText());

            // The RTF export goes beside the executable under a fixed name.
            string rtf = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "export.rtf");
            try { text.FileSaveasRichTextFile(); }
            catch (System.ComponentModel.Win32Exception) { } // no desktop opener for .rtf here
            Assert.Contains(@"{\cf1 int} x;", File.ReadAllText(rtf));
            File.Delete(rtf);
            // a name with no dot
            text.FileOpen(Write("notes", "plain"));
            // Here the name is chosen through the save dialog, and the page is found at
            // notes.aspx.
            Driver.Run(() => text.FileSaveasWebPage("aspx"), Driver.Choose(Path.Combine(dir, "notes.aspx")));
            Assert.Contains("plain", File.ReadAllText(Path.Combine(dir, "notes.aspx")));
        }
    }
}
