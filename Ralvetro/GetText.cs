/*
 * Shows a fixed OK/Cancel prompt whose answer the caller reads from the public txt box; Enter and
 * Escape map to OK and Cancel.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvetro
{
	/// <summary>
	/// Asks for one line of text: the caption, the prompt above the box and the box's starting text.
	/// </summary>
	public class GetText : System.Windows.Forms.Form
	{
		/// <summary>
		/// Public so the caller can read the answer after the dialog closes.
		/// </summary>
		public System.Windows.Forms.TextBox txt;
		private System.Windows.Forms.Label lblPrompt;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;

		public GetText(string sTitle, string sPrompt, string sDefault)
		{
			InitializeComponent();
			this.Text = sTitle;
			this.lblPrompt.Text = sPrompt;
			this.txt.Text = sDefault;
		}

		private void InitializeComponent()
		{
			this.lblPrompt = new System.Windows.Forms.Label();
			this.txt = new System.Windows.Forms.TextBox();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.lblPrompt.Location = new System.Drawing.Point(8, 8);
			this.lblPrompt.Size = new System.Drawing.Size(376, 32);
			this.txt.Location = new System.Drawing.Point(8, 44);
			this.txt.Size = new System.Drawing.Size(376, 20);
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(228, 72);
			this.btnOK.Text = "OK";
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(308, 72);
			this.btnCancel.Text = "Cancel";
			this.AcceptButton = this.btnOK;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(392, 104);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {this.lblPrompt, this.txt, this.btnOK, this.btnCancel});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
		}
	}
}
