/*
 * Tests the spell check, thesaurus and pop-up word lists that frmMain offers for its child's text.
 * Each test starts the main form with given text and arms OnDialog to drive the modal dialog once
 * it opens. It then invokes by reflection the frmMain method that shows that dialog and checks the
 * text afterward. The static child field lets the helpers reach the editor of the most recently
 * started main form.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace Ralvetro.Tests
{
    public class SpellingTests
    {
        /// <summary>
        /// Set by each Start, so it always refers to the child of the last main form started.
        /// </summary>
        static frmChild1 child;

        // frmMain started as Main starts it, with sText in its child's Writing tab
        static frmMain Start(string sText)
        {
            var main = Driver.Start();
            child = Driver.Child(main);
            child.tab.SelectedTab = child.tabText;
            child.textForm1.SetText(sText);
            return main;
        }

        static void Run(frmMain main, string method)
        {
            // Invokes a private parameterless instance method of frmMain by name.
            typeof(frmMain).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, null);
        }

        // The texts of the pop-up list that TextForm's editor shows
        static string[] Popup()
        {
            var editor = (ActiproSoftware.SyntaxEditor.SyntaxEditor)typeof(TextForm)
                .GetField("editor", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(child.textForm1);
            return editor.IntelliPrompt.MemberList.Select(i => i.Text).ToArray();
        }

        // Does act on the dialog T once frmMain shows it
        static void OnDialog<T>(Action<T> act) where T : Form
        {
            // The dialog is modal, so the code acting on it must run from the message loop while
            // ShowDialog blocks. The timer checks the open forms every 50 ms until a T appears,
            // then stops itself so the action runs once, and closes the dialog if the action left
            // it open.
            var timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                T f = Application.OpenForms.OfType<T>().FirstOrDefault();
                if (f == null) return;
                timer.Stop();
                try { act(f); }
                finally { if (f.Visible) f.Close(); }
            };
            timer.Start();
        }

        [Fact]
        public void SpellCheckReplacesAMisspeltWordWithASuggestion()
        {
            var main = Start("I realy like teh cat.");
            string second = null;
            OnDialog<SpellCheck>(d =>
            {
                d.suggestions.SelectedItem = "really";
                d.change.PerformClick();
                second = d.textBox1.SelectedText;
                d.suggestions.SelectedItem = "the";
                d.change.PerformClick();
                d.ok.PerformClick();
            });
            // OnDialog is armed before this call because DocumentSpellCheck does not return until
            // the dialog closes.
            Run(main, "DocumentSpellCheck");
            // After the first change the dialog moves on to select the next misspelt word, "teh".
            Assert.Equal("teh", second);
            Assert.Equal("I really like the cat.", child.textForm1.GetText());
        }

        [Fact]
        public void SpellCheckStepsOverIgnoredWordsAndCancelKeepsTheText()
        {
            var main = Start("Teh cat sat on teh mat.");
            int second = 0;
            string label = null;
            bool canChange = true;
            OnDialog<SpellCheck>(d =>
            {
                d.ignore.PerformClick();
                second = d.textBox1.SelectionStart;
                d.ignore.PerformClick();
                label = d.label1.Text;
                canChange = d.change.Enabled;
                d.cancel.PerformClick();
            });
            Run(main, "DocumentSpellCheck");
            // Offset 15 is where the second "teh" starts, so ignoring the first misspelling moved
            // the selection there.
            Assert.Equal(15, second);
            // Ignoring the last misspelling ends the check: the label reports it, Change is
            // disabled, and Cancel leaves the text unchanged.
            Assert.Equal("Spell check complete.", label);
            Assert.False(canChange);
            Assert.Equal("Teh cat sat on teh mat.", child.textForm1.GetText());
        }

        [Fact]
        public void ThesaurusLooksUpTheClickedWordAndInsertsASynonymInItsPlace()
        {
            var main = Start("I am happy today. The library.");
            string opened = null;
            bool found = false;
            OnDialog<ThesaurusForm>(d =>
            {
                // Records the selection and the lookup word as the dialog opens; both are expected
                // to be the first word, "I".
                opened = d.textBox1.SelectedText + "|" + d.word.Text;
                // A click is simulated by selecting a range, raising MouseUp on the text box and
                // pressing Look Up.
                Action<int, int> click = (start, length) =>
                {
                    d.textBox1.Select(start, length);
                    Driver.Mouse(d.textBox1, "MouseUp", 0, 0);
                    d.lookUp.PerformClick();
                };
                click(27, 0); // in "library."
                found = d.terms.Items.Count > 0;
                click(5, 6); // "happy ", as a double click selects it
                d.terms.SelectedItem = "glad (adj synonym)";
                d.insert.PerformClick();
                d.ok.PerformClick();
            });
            Run(main, "DocumentThesaurus");
            Assert.Equal("I|I", opened);
            Assert.True(found);
            // Only "happy" is replaced: the space that was selected with it stays in place.
            Assert.Equal("I am glad today. The library.", child.textForm1.GetText());
        }

        [Fact]
        public void PopupListsSpellingSuggestionsAndThesaurusWordsForTheSelectedWord()
        {
            var main = Start("recieve");
            child.textForm1.EditSelectAll();
            Run(main, "SpellSuggestions");
            Assert.Contains("receive", Popup());
            child.textForm1.SetText("happy");
            child.textForm1.EditSelectAll();
            Run(main, "GetSynonyms");
            // Synonyms are checked as an exact list in this order, while the other lists are
            // checked only for one member each.
            Assert.Equal(new[] { "felicitous", "glad", "well-chosen" }, Popup());
            Run(main, "GetRelatedWords");
            Assert.Contains("cheerful", Popup());
            Run(main, "GetMatchingTerms");
            Assert.Contains("unhappy (adj antonym)", Popup());
            child.textForm1.SetText("port");
            child.textForm1.EditSelectAll();
            Run(main, "GetSuggestions");
            Assert.Contains("portable", Popup());
            // Every suggestion for "port" is expected to contain "port" itself.
            Assert.All(Popup(), w => Assert.Contains("port", w));
        }
    }
}
