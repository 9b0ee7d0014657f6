/*
 * The constructor reads the document's line count and the selection's line to set the spinner's
 * range and starting value. OK moves the caret and scrolls to it before closing.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using ActiproSoftware.SyntaxEditor;

namespace Ralvetro
{
	// Asks for a line number, 1 to the document's line count, and moves the editor's caret to
	// the start of that line.
	public class GoToLineForm : System.Windows.Forms.Form
	{
		private SyntaxEditor editor;
		private NumericUpDown lineNumericUpDown = new NumericUpDown();

		public GoToLineForm(SyntaxEditor editor)
		{
			this.editor = editor;
			this.Text = "Go To Line";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.ClientSize = new Size(248, 72);
			Label label = new Label();
			label.Text = "&Line number (1 - " + editor.Document.Lines.Count + "):";
			label.SetBounds(8, 10, 140, 20);
			lineNumericUpDown.Minimum = 1;
			lineNumericUpDown.Maximum = editor.Document.Lines.Count;
			// Selection lines count from zero while the spinner counts from one, hence the +1.
			lineNumericUpDown.Value = editor.SelectedView.Selection.FirstPosition.Line + 1;
			lineNumericUpDown.SetBounds(152, 8, 88, 20);
			Button okButton = new Button();
			okButton.Text = "OK";
			okButton.SetBounds(80, 40, 76, 24);
			okButton.Click += new EventHandler(this.okButton_Click);
			Button cancelButton = new Button();
			cancelButton.Text = "Cancel";
			cancelButton.DialogResult = DialogResult.Cancel;
			cancelButton.SetBounds(164, 40, 76, 24);
			this.Controls.AddRange(new Control[] { label, lineNumericUpDown, okButton, cancelButton });
			this.AcceptButton = okButton;
			this.CancelButton = cancelButton;
		}

		private void okButton_Click(object sender, System.EventArgs e)
		{
			// The spinner's 1-based value maps back to a 0-based index; for example, 5 reads
			// Lines[4]. The spinner's range keeps the index inside the document.
			editor.Caret.Offset = editor.Document.Lines[(int)lineNumericUpDown.Value - 1].StartOffset;
			editor.SelectedView.ScrollToCaret();
			// The OK button has no DialogResult of its own, so the dialog closes here, only after
			// the caret has moved.
			this.DialogResult = DialogResult.OK;
		}
	}
}
