/*
 * Shows the text read-only, has the checker scan it once, then walks the flagged words one
 * NextWord call at a time. Each step selects the word in the box and lists its suggestions. Change
 * rewrites the word through the checker and reloads the box from the amended text; Ignore just
 * steps on. Once no word is left, both Change and Ignore are disabled.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Keyoti.RapidSpell;

namespace Ralvetro
{
	// Spelling dialog: steps through the misspelt words of the text; Change puts the chosen
	// suggestion in place of the word, and OK hands the corrected text back in textBox1.
	public class SpellCheck : System.Windows.Forms.Form
	{
		public System.Windows.Forms.TextBox textBox1;
		public System.Windows.Forms.Label label1;
		public System.Windows.Forms.ListBox suggestions;
		public System.Windows.Forms.Button change;
		public System.Windows.Forms.Button ignore;
		public System.Windows.Forms.Button ok;
		public System.Windows.Forms.Button cancel;
		private RapidSpellChecker checker = new RapidSpellChecker();

		public SpellCheck(string sText)
		{
			InitializeComponent();
			textBox1.Text = sText;
			// The text box's own text is checked, so the word positions match its selection.
			checker.Check(textBox1.Text);
			NextWord();
		}

		private void InitializeComponent()
		{
			this.textBox1 = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.suggestions = new System.Windows.Forms.ListBox();
			this.change = new System.Windows.Forms.Button();
			this.ignore = new System.Windows.Forms.Button();
			this.ok = new System.Windows.Forms.Button();
			this.cancel = new System.Windows.Forms.Button();
			this.textBox1.Multiline = true;
			this.textBox1.ReadOnly = true;
			this.textBox1.HideSelection = false;
			this.textBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.textBox1.Bounds = new Rectangle(8, 8, 376, 150);
			this.label1.Bounds = new Rectangle(8, 166, 376, 18);
			this.suggestions.Bounds = new Rectangle(8, 188, 280, 124);
			this.change.Text = "&Change";
			this.change.Bounds = new Rectangle(296, 188, 88, 24);
			this.change.Click += new System.EventHandler(this.change_Click);
			this.ignore.Text = "&Ignore";
			this.ignore.Bounds = new Rectangle(296, 220, 88, 24);
			this.ignore.Click += new System.EventHandler(this.ignore_Click);
			this.ok.Text = "OK";
			this.ok.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.ok.Bounds = new Rectangle(200, 320, 88, 24);
			this.cancel.Text = "Cancel";
			this.cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.cancel.Bounds = new Rectangle(296, 320, 88, 24);
			this.AcceptButton = this.ok;
			this.CancelButton = this.cancel;
			this.ClientSize = new System.Drawing.Size(392, 352);
			this.Controls.AddRange(new Control[] { this.textBox1, this.label1, this.suggestions, this.change, this.ignore, this.ok, this.cancel });
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Spell Check";
		}

		private void NextWord()
		{
			BadWord word = checker.NextBadWord();
			suggestions.Items.Clear();
			ignore.Enabled = word != null;
			if (word == null)
			{
				label1.Text = "Spell check complete.";
				change.Enabled = false;
				return;
			}
			label1.Text = "Not in dictionary: " + word.GetWord();
			textBox1.Select(word.GetStartIndex(), word.GetWord().Length);
			suggestions.Items.AddRange(checker.FindSuggestions().ToArray());
			// Change stays off when there is no suggestion, because change_Click passes the
			// selected suggestion to the checker.
			change.Enabled = suggestions.Items.Count > 0;
			if (change.Enabled)
				suggestions.SelectedIndex = 0;
		}

		private void change_Click(object sender, System.EventArgs e)
		{
			checker.ChangeBadWord((string)suggestions.SelectedItem);
			// The box is refilled from the checker's text so that later start indices, which the
			// checker computes, point into the text the box shows.
			textBox1.Text = checker.GetAmendedText();
			NextWord();
		}

		private void ignore_Click(object sender, System.EventArgs e)
		{
			NextWord();
		}
	}
}
