using System;
using System.Drawing;
using System.Windows.Forms;
using ActiproSoftware.SyntaxEditor;

namespace Ralvetro
{
	// Shows a one-line editor, like a text box, highlighted with the C# language definition
	// found in languagePath.
	public class SingleLineModeForm : System.Windows.Forms.Form
	{
		private SyntaxEditor editor = new SyntaxEditor();

		public SingleLineModeForm(string languagePath)
		{
			this.Text = "Single-Line Mode";
			this.ClientSize = new Size(400, 32);
			editor.Dock = DockStyle.Top;
			editor.Height = editor.Font.Height + 12;
			editor.WordWrap = WordWrapType.None;
			this.Controls.Add(editor);
			editor.Document.LoadLanguageFromXml(languagePath + "ActiproSoftware.CSharp.xml", 0);
		}
	}
}
