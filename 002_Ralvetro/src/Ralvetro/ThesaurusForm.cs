using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using Keyoti.Thesaurus.Model;

namespace Ralvetro
{
	// Thesaurus dialog: Look Up lists the meanings and synonyms of the word selected in the text
	// (or typed in the word box); Insert puts the chosen one in place of the selection, and OK
	// hands the text back in textBox1.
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

		private void lookUp_Click(object sender, System.EventArgs e)
		{
			if (textBox1.SelectionLength > 0)
				word.Text = textBox1.SelectedText.Trim();
			matches = thesaurus1.ThesaurusEngine.GetMatchingTerms(word.Text);
			terms.Items.Clear();
			foreach (Term t in matches)
				terms.Items.Add(t.Value + " (" + t.WordType + " " + t.Type + ")");
		}

		private void insert_Click(object sender, System.EventArgs e)
		{
			if (terms.SelectedIndex >= 0)
				textBox1.SelectedText = ((Term)matches[terms.SelectedIndex]).Value;
		}
	}
}
