/*
 * Each button first copies the boxes and check boxes into the shared FindReplaceOptions, then runs
 * FindNext, Replace or ReplaceAll on the editor's selected view and reports through the owning
 * TextForm's status bar. Nothing runs while the find text is empty. AddControl adds the controls
 * in the order the constructor calls it, and the accept and cancel button lookups rely on that
 * order.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using ActiproSoftware.SyntaxEditor;

namespace Ralvetro
{
	// Modeless find and replace dialog on a TextForm's editor. The options object is the
	// TextForm's own, so the last search is offered again the next time.
	public class FindReplaceForm : System.Windows.Forms.Form
	{
		private TextForm owner;
		private SyntaxEditor editor;
		private FindReplaceOptions options;
		private TextBox findTextBox = new TextBox();
		private TextBox replaceTextBox = new TextBox();
		private CheckBox matchCaseCheckBox = new CheckBox();
		private CheckBox matchWholeWordCheckBox = new CheckBox();
		private CheckBox searchUpCheckBox = new CheckBox();

		public FindReplaceForm(TextForm owner, SyntaxEditor editor, FindReplaceOptions options)
		{
			this.owner = owner;
			this.editor = editor;
			this.options = options;
			this.Text = "Find and Replace";
			this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
			this.ShowInTaskbar = false;
			this.ClientSize = new Size(392, 124);
			AddControl(new Label(), "Fi&nd what:", 8, 10, 80);
			AddControl(findTextBox, options.FindText, 88, 8, 192);
			AddControl(new Label(), "Re&place with:", 8, 38, 80);
			AddControl(replaceTextBox, options.ReplaceText, 88, 36, 192);
			matchCaseCheckBox.Checked = options.MatchCase;
			matchWholeWordCheckBox.Checked = options.MatchWholeWord;
			searchUpCheckBox.Checked = options.SearchUp;
			AddControl(matchCaseCheckBox, "Match &case", 8, 64, 120);
			AddControl(matchWholeWordCheckBox, "Match &whole word", 8, 84, 140);
			AddControl(searchUpCheckBox, "Search &up", 160, 64, 120);
			AddControl(new Button(), "&Find Next", 296, 8, 88).Click += new EventHandler(this.findNextButton_Click);
			AddControl(new Button(), "&Replace", 296, 36, 88).Click += new EventHandler(this.replaceButton_Click);
			AddControl(new Button(), "Replace &All", 296, 64, 88).Click += new EventHandler(this.replaceAllButton_Click);
			AddControl(new Button(), "Close", 296, 92, 88).Click += new EventHandler(this.closeButton_Click);
			// The four buttons are the last controls added, so Count - 4 is Find Next, which Enter
			// triggers, and Count - 1 is Close, which Escape triggers.
			this.AcceptButton = (Button)this.Controls[this.Controls.Count - 4];
			this.CancelButton = (Button)this.Controls[this.Controls.Count - 1];
			// A selection within one line is what the user most likely wants to find.
			if (editor.SelectedView.SelectedText.Length > 0 && editor.SelectedView.SelectedText.IndexOf('\n') < 0)
				findTextBox.Text = editor.SelectedView.SelectedText;
		}

		/// <summary>
		/// Every control gets the same 22-pixel height. Returning the control lets the constructor
		/// hook Click on the same line.
		/// </summary>
		private Control AddControl(Control control, string text, int x, int y, int width)
		{
			control.Text = text;
			control.SetBounds(x, y, width, 22);
			this.Controls.Add(control);
			return control;
		}

		/// <summary>
		/// Runs before each search so that the options object, which outlives this form, holds what
		/// is on screen.
		/// </summary>
		private void UpdateOptions()
		{
			options.FindText = findTextBox.Text;
			options.ReplaceText = replaceTextBox.Text;
			options.MatchCase = matchCaseCheckBox.Checked;
			options.MatchWholeWord = matchWholeWordCheckBox.Checked;
			options.SearchUp = searchUpCheckBox.Checked;
		}

		private void ShowResult(bool found)
		{
			// Names the searched text when nothing was found and shows Ready otherwise.
			owner.SetStatusMessage(found ? "Ready" : "\"" + options.FindText + "\" not found");
		}

		private void findNextButton_Click(object sender, System.EventArgs e)
		{
			UpdateOptions();
			if (options.FindText.Length > 0) ShowResult(editor.SelectedView.FindReplace.FindNext(options));
		}

		private void replaceButton_Click(object sender, System.EventArgs e)
		{
			UpdateOptions();
			if (options.FindText.Length > 0) ShowResult(editor.SelectedView.FindReplace.Replace(options));
		}

		private void replaceAllButton_Click(object sender, System.EventArgs e)
		{
			UpdateOptions();
			// Shows whatever ReplaceAll returns followed by "replaced", with no found or not-found
			// branch.
			if (options.FindText.Length > 0) owner.SetStatusMessage(editor.SelectedView.FindReplace.ReplaceAll(options) + " replaced");
		}

		private void closeButton_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}
	}
}
