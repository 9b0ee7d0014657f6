/*
 * Lays out a fixed dialog whose public FileName and StartFrame boxes hold text that is not parsed
 * and whose AutoLoop box holds the loop flag. StartFrame starts at 0, and Enter and Escape map to
 * Add and Done.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvetro
{
	// Sound dialog of the Flash animation: an MP3 file, the frame it starts on and whether it loops.
	// Cancel ends the list of sounds.
	public class AddSound : System.Windows.Forms.Form
	{
		public System.Windows.Forms.TextBox FileName;
		public System.Windows.Forms.TextBox StartFrame;
		public System.Windows.Forms.CheckBox AutoLoop;
		private System.Windows.Forms.Button browse;
		private System.Windows.Forms.Button ok;
		private System.Windows.Forms.Button cancel;

		public AddSound()
		{
			InitializeComponent();
		}

		private void InitializeComponent()
		{
			this.FileName = new System.Windows.Forms.TextBox();
			this.StartFrame = new System.Windows.Forms.TextBox();
			this.AutoLoop = new System.Windows.Forms.CheckBox();
			this.browse = new System.Windows.Forms.Button();
			this.ok = new System.Windows.Forms.Button();
			this.cancel = new System.Windows.Forms.Button();
			Label file = new Label();
			Label start = new Label();
			file.Text = "MP3 file:";
			file.Bounds = new Rectangle(8, 11, 80, 18);
			this.FileName.Bounds = new Rectangle(88, 8, 216, 20);
			this.browse.Text = "...";
			this.browse.Bounds = new Rectangle(312, 7, 32, 22);
			this.browse.Click += new System.EventHandler(this.browse_Click);
			start.Text = "Start frame:";
			start.Bounds = new Rectangle(8, 39, 80, 18);
			this.StartFrame.Text = "0";
			this.StartFrame.Bounds = new Rectangle(88, 36, 64, 20);
			this.AutoLoop.Text = "Loop";
			this.AutoLoop.Bounds = new Rectangle(168, 36, 80, 20);
			this.ok.Text = "Add";
			this.ok.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.ok.Bounds = new Rectangle(168, 68, 84, 24);
			this.cancel.Text = "Done";
			this.cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.cancel.Bounds = new Rectangle(260, 68, 84, 24);
			this.AcceptButton = this.ok;
			this.CancelButton = this.cancel;
			this.ClientSize = new System.Drawing.Size(352, 100);
			this.Controls.AddRange(new Control[] { file, this.FileName, this.browse, start, this.StartFrame, this.AutoLoop, this.ok, this.cancel });
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Add Sound";
		}

		/// <summary>
		/// Overwrites FileName only when an MP3 is picked.
		/// </summary>
		private void browse_Click(object sender, System.EventArgs e)
		{
			OpenFileDialog openFileDlg = new OpenFileDialog();
			openFileDlg.Filter = "MP3 files|*.mp3";
			if (openFileDlg.ShowDialog() == DialogResult.OK)
			{
				FileName.Text = openFileDlg.FileName;
			}
		}
	}
}
