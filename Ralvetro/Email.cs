/*
 * Sends one fixed attachment. The constructor records the file and prefills the subject with its
 * file name. Send builds the message from the four boxes and closes the dialog with OK only after
 * the SMTP send returns.
 */
using System;
using System.Configuration;
using System.Drawing;
using System.Net.Mail;
using System.Windows.Forms;

namespace Ralvetro
{
	/// <summary>
	/// Sends the saved file as an attachment by SMTP, to the server named by the SmtpServer and
	/// SmtpPort settings.
	/// </summary>
	public class Email : System.Windows.Forms.Form
	{
		public TextBox txtTo, txtFrom, txtSubject, txtBody;
		public Button btnSend;
		private Button btnCancel;
		private Label lblAttachment, lblStatus;
		private string sAttachment;

		public Email(string sFile)
		{
			InitializeComponent();
			sAttachment = sFile;
			lblAttachment.Text = "Attachment: " + sFile;
			txtSubject.Text = System.IO.Path.GetFileName(sFile);
		}

		private void btnSend_Click(object sender, EventArgs e)
		{
			try
			{
				MailMessage msg = new MailMessage(txtFrom.Text, txtTo.Text, txtSubject.Text, txtBody.Text);
				msg.Attachments.Add(new Attachment(sAttachment));
				// Missing settings fall back to localhost and port 25; a port that is not a number
				// throws here and lands in the catch.
				SmtpClient smtp = new SmtpClient(ConfigurationManager.AppSettings["SmtpServer"] ?? "localhost", int.Parse(ConfigurationManager.AppSettings["SmtpPort"] ?? "25"));
				smtp.Send(msg);
				msg.Dispose();
				this.DialogResult = DialogResult.OK;
			}
			catch (Exception ex)
			{
				// Any failure, such as a bad address or an unreachable server, is shown in the
				// status label and leaves the dialog open for another try.
				lblStatus.Text = ex.Message;
			}
		}

		private TextBox Field(string sLabel, int y, int iHeight)
		{
			Label l = new Label();
			l.Text = sLabel;
			l.Location = new Point(8, y + 3);
			l.Size = new Size(56, 16);
			TextBox t = new TextBox();
			t.Location = new Point(64, y);
			t.Size = new Size(400, iHeight);
			// Only the Body field, 120 high, becomes multiline.
			t.Multiline = iHeight > 20;
			this.Controls.AddRange(new Control[] {l, t});
			return t;
		}

		private void InitializeComponent()
		{
			txtTo = Field("To", 8, 20);
			txtFrom = Field("From", 34, 20);
			txtSubject = Field("Subject", 60, 20);
			txtBody = Field("Body", 86, 120);
			this.lblAttachment = new Label();
			this.lblAttachment.Location = new Point(8, 212);
			this.lblAttachment.Size = new Size(456, 16);
			this.lblStatus = new Label();
			this.lblStatus.Location = new Point(8, 236);
			this.lblStatus.Size = new Size(290, 32);
			this.btnSend = new Button();
			this.btnSend.Location = new Point(308, 240);
			this.btnSend.Text = "Send";
			this.btnSend.Click += new EventHandler(this.btnSend_Click);
			this.btnCancel = new Button();
			this.btnCancel.DialogResult = DialogResult.Cancel;
			this.btnCancel.Location = new Point(388, 240);
			this.btnCancel.Text = "Cancel";
			this.Controls.AddRange(new Control[] {this.lblAttachment, this.lblStatus, this.btnSend, this.btnCancel});
			this.CancelButton = this.btnCancel;
			this.ClientSize = new Size(472, 272);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = "Email As Attachment";
		}
	}
}
