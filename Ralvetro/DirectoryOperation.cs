using System;
using System.Windows.Forms;

namespace Ralvetro
{
	// Asks for a folder. Result is 0 when one was chosen (then SelectedDirectory holds it), 1
	// otherwise.
	public class DirectoryOperation
	{
		private FolderBrowserDialog dialog = new FolderBrowserDialog();
		public int Result = 1;
		public string SelectedDirectory = "";

		public DirectoryOperation(string title)
		{
			dialog.Description = title;
		}

		public DialogResult ShowDialog()
		{
			DialogResult result = dialog.ShowDialog();
			Result = (result == DialogResult.OK) ? 0 : 1;
			SelectedDirectory = dialog.SelectedPath;
			return result;
		}
	}
}
