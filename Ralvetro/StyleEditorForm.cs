/*
 * Binds a list box to the language's highlighting style collection and puts the selected style
 * object into a property grid, so edits in the grid change that style directly. Closing reparses
 * the caller's editor so its text is recoloured with the edited styles.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using ActiproSoftware.SyntaxEditor;

namespace Ralvetro
{
	// Lists the highlighting styles of the editor's language and edits the chosen one; the
	// document is recoloured when the dialog closes.
	public class StyleEditorForm : System.Windows.Forms.Form
	{
		private SyntaxEditor editor;
		private ListBox styleListBox = new ListBox();
		private PropertyGrid propertyGrid = new PropertyGrid();

		public StyleEditorForm(SyntaxEditor editor)
		{
			this.editor = editor;
			this.Text = "Highlighting Style Editor";
			this.ClientSize = new Size(480, 320);
			styleListBox.Dock = DockStyle.Left;
			styleListBox.Width = 180;
			styleListBox.DisplayMember = "Key";
			styleListBox.DataSource = editor.Document.Language.HighlightingStyles;
			styleListBox.SelectedIndexChanged += new EventHandler(this.styleListBox_SelectedIndexChanged);
			propertyGrid.Dock = DockStyle.Fill;
			propertyGrid.SelectedObject = styleListBox.SelectedItem;
			// The grid is added before the left-docked list, so the list takes its strip first and
			// the grid fills only the rest.
			this.Controls.Add(propertyGrid);
			this.Controls.Add(styleListBox);
			this.Closed += new EventHandler(this.StyleEditorForm_Closed);
		}

		private void styleListBox_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			propertyGrid.SelectedObject = styleListBox.SelectedItem;
		}

		private void StyleEditorForm_Closed(object sender, System.EventArgs e)
		{
			editor.Document.Reparse();
		}
	}
}
