/*
 * Lays out a fixed dialog whose three public text boxes hold the entry as typed, not parsed.
 * Duration starts at 48 and FadeDuration at 1, and Enter and Escape map to Add and Done.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvetro
{
	// Image dialog of the Flash animation: a JPEG file, the frames it shows for and the seconds
	// it fades out over. Cancel ends the list of images.
	public class AddImage : System.Windows.Forms.Form
	{
		public System.Windows.Forms.TextBox FileName;
		public System.Windows.Forms.TextBox Duration;
		public System.Windows.Forms.TextBox FadeDuration;
		private System.Windows.Forms.Button browse;
		private System.Windows.Forms.Button ok;
		private System.Windows.Forms.Button cancel;

		public AddImage()
		{
			InitializeComponent();
		}

		private void InitializeComponent()
		{
			this.FileName = new System.Windows.Forms.TextBox();
			this.Duration = new System.Windows.Forms.TextBox();
			this.FadeDuration = new System.Windows.Forms.TextBox();
			this.browse = new System.Windows.Forms.Button();
			this.ok = new System.Windows.Forms.Button();
			this.cancel = new System.Windows.Forms.Button();
			Label file = new Label();
			Label frames = new Label();
			Label fade = new Label();
			file.Text = "JPG file:";
			file.Bounds = new Rectangle(8, 11, 80, 18);
			this.FileName.Bounds = new Rectangle(88, 8, 216, 20);
			this.browse.Text = "...";
			this.browse.Bounds = new Rectangle(312, 7, 32, 22);
			this.browse.Click += new System.EventHandler(this.browse_Click);
			frames.Text = "Frames:";
			frames.Bounds = new Rectangle(8, 39, 80, 18);
			this.Duration.Text = "48";
			this.Duration.Bounds = new Rectangle(88, 36, 64, 20);
			fade.Text = "Fade (s):";
			fade.Bounds = new Rectangle(168, 39, 72, 18);
			this.FadeDuration.Text = "1";
			this.FadeDuration.Bounds = new Rectangle(240, 36, 64, 20);
			this.ok.Text = "Add";
			this.ok.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.ok.Bounds = new Rectangle(168, 68, 84, 24);
			this.cancel.Text = "Done";
			this.cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.cancel.Bounds = new Rectangle(260, 68, 84, 24);
			this.AcceptButton = this.ok;
			this.CancelButton = this.cancel;
			this.ClientSize = new System.Drawing.Size(352, 100);
			this.Controls.AddRange(new Control[] { file, this.FileName, this.browse, frames, this.Duration, fade, this.FadeDuration, this.ok, this.cancel });
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Add Image";
		}

		/// <summary>
		/// Fills FileName only when a file is picked, so cancelling the picker keeps any path
		/// already typed.
		/// </summary>
		private void browse_Click(object sender, System.EventArgs e)
		{
			OpenFileDialog openFileDlg = new OpenFileDialog();
			openFileDlg.Filter = "JPG files|*.jpg";
			if (openFileDlg.ShowDialog() == DialogResult.OK)
			{
				FileName.Text = openFileDlg.FileName;
			}
		}
	}
}
