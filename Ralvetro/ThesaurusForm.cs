/*
 * Holds an editable copy of the text. The constructor and each mouse release in the text run
 * PickWord, which snaps the selection to word bounds and copies it into the word box. Look Up
 * fills matches and the list in the same order, so a list index also indexes matches. Insert, or a
 * double click on the list, writes that term over the selection. The thesaurus component is
 * created inside components and is disposed with the form.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using Keyoti.Thesaurus.Model;

namespace Ralvetro
{
	// Thesaurus dialog: Look Up lists the meanings and synonyms of the word in the word box, which
	// a click in the text fills with the selected word or the word at the caret (or the user types);
	// Insert puts the chosen one in place of that word, and OK hands the text back in textBox1.
	public class ThesaurusForm : System.Windows.Forms.Form
	{
		public System.Windows.Forms.TextBox textBox1;
		public System.Windows.Forms.TextBox word;
		public System.Windows.Forms.ListBox terms;
		public System.Windows.Forms.Button lookUp;
		public System.Windows.Forms.Button insert;
		public System.Windows.Forms.Button ok;
		public System.Windows.Forms.Button cancel;
		private System.ComponentModel.Container components = new System.ComponentModel.Container();
		private Keyoti.Thesaurus.Windows.Thesaurus thesaurus1;
		private ArrayList matches = new ArrayList();

		public ThesaurusForm(string sText)
		{
			InitializeComponent();
			textBox1.Text = sText;
			PickWord(null, null);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				components.Dispose();
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.textBox1 = new System.Windows.Forms.TextBox();
			this.word = new System.Windows.Forms.TextBox();
			this.terms = new System.Windows.Forms.ListBox();
			this.lookUp = new System.Windows.Forms.Button();
			this.insert = new System.Windows.Forms.Button();
			this.ok = new System.Windows.Forms.Button();
			this.cancel = new System.Windows.Forms.Button();
			this.thesaurus1 = new Keyoti.Thesaurus.Windows.Thesaurus(this.components);
			this.textBox1.Multiline = true;
			this.textBox1.HideSelection = false;
			this.textBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.textBox1.MouseUp += new System.Windows.Forms.MouseEventHandler(this.PickWord);
			this.textBox1.Bounds = new Rectangle(8, 8, 376, 150);
			this.word.Bounds = new Rectangle(8, 166, 280, 20);
			this.terms.Bounds = new Rectangle(8, 194, 280, 118);
			this.terms.DoubleClick += new System.EventHandler(this.insert_Click);
			this.lookUp.Text = "&Look Up";
			this.lookUp.Bounds = new Rectangle(296, 164, 88, 24);
			this.lookUp.Click += new System.EventHandler(this.lookUp_Click);
			this.insert.Text = "&Insert";
			this.insert.Bounds = new Rectangle(296, 194, 88, 24);
			this.insert.Click += new System.EventHandler(this.insert_Click);
			this.ok.Text = "OK";
			this.ok.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.ok.Bounds = new Rectangle(200, 320, 88, 24);
			this.cancel.Text = "Cancel";
			this.cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.cancel.Bounds = new Rectangle(296, 320, 88, 24);
			this.AcceptButton = this.ok;
			this.CancelButton = this.cancel;
			this.ClientSize = new System.Drawing.Size(392, 352);
			this.Controls.AddRange(new Control[] { this.textBox1, this.word, this.terms, this.lookUp, this.insert, this.ok, this.cancel });
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Thesaurus";
		}

		// Selects the selected word, or the word at the caret, without the spaces and punctuation
		// around it, and puts it in the word box.
		private void PickWord(object sender, System.EventArgs e)
		{
			string text = textBox1.Text;
			int start = textBox1.SelectionStart, end = start + textBox1.SelectionLength;
			// Only an empty selection grows. With text "a big, dog" and the caret at 3 or at 5,
			// start moves back to 2 and end forward to 5, giving "big".
			if (start == end)
			{
				while (start > 0 && char.IsLetterOrDigit(text[start - 1])) start--;
				while (end < text.Length && char.IsLetterOrDigit(text[end])) end++;
			}
			while (start < end && !char.IsLetterOrDigit(text[start])) start++;
			while (end > start && !char.IsLetterOrDigit(text[end - 1])) end--;
			textBox1.Select(start, end - start);
			word.Text = textBox1.SelectedText;
		}

		private void lookUp_Click(object sender, System.EventArgs e)
		{
			matches = thesaurus1.ThesaurusEngine.GetMatchingTerms(word.Text.Trim());
			terms.Items.Clear();
			foreach (Term t in matches)
				terms.Items.Add(t.Value + " (" + t.WordType + " " + t.Type + ")");
		}

		private void insert_Click(object sender, System.EventArgs e)
		{
			// SelectedIndex is -1 when nothing is chosen, and Insert then does nothing.
			if (terms.SelectedIndex >= 0)
				textBox1.SelectedText = ((Term)matches[terms.SelectedIndex]).Value;
		}
	}
}
