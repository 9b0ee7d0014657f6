using System;
using System.Drawing;
using System.Windows.Forms;

namespace Ralvetro
{
	/// <summary>
	/// Page size, aspect rule and image placement (in inches) for printing an image to PDF.
	/// </summary>
	public class PageSizeWizard : System.Windows.Forms.Form
	{
		public RadioButton A0, A1, A2, A3, A4, A5, B4, B5, Executive, Folio, Ledger, Legal, Quarto, TenByFourteen, Statement, Tabloid;
		public RadioButton KeepBoth, KeepWidth, KeepHeight, KeepNone;
		public TextBox ImageTop, ImageLeft, ImageWidth, ImageHeight, ImageAngle;
		private GroupBox grpSize, grpAspect;
		private Button btnOK, btnCancel;

		public PageSizeWizard()
		{
			InitializeComponent();
		}

		private RadioButton Option(Control parent, string sText, int x, int y)
		{
			RadioButton r = new RadioButton();
			r.Text = sText;
			r.Location = new Point(x, y);
			r.Size = new Size(110, 20);
			parent.Controls.Add(r);
			return r;
		}

		private TextBox Field(string sLabel, string sValue, int y)
		{
			Label l = new Label();
			l.Text = sLabel;
			l.Location = new Point(260, y + 3);
			l.Size = new Size(110, 16);
			TextBox t = new TextBox();
			t.Text = sValue;
			t.Location = new Point(372, y);
			t.Size = new Size(60, 20);
			this.Controls.AddRange(new Control[] {l, t});
			return t;
		}

		private void InitializeComponent()
		{
			this.grpSize = new GroupBox();
			this.grpSize.Text = "Page Size";
			this.grpSize.Location = new Point(8, 8);
			this.grpSize.Size = new Size(240, 200);
			A0 = Option(grpSize, "A0", 8, 16); A1 = Option(grpSize, "A1", 8, 38); A2 = Option(grpSize, "A2", 8, 60); A3 = Option(grpSize, "A3", 8, 82);
			A4 = Option(grpSize, "A4", 8, 104); A5 = Option(grpSize, "A5", 8, 126); B4 = Option(grpSize, "B4", 8, 148); B5 = Option(grpSize, "B5", 8, 170);
			Executive = Option(grpSize, "Executive", 124, 16); Folio = Option(grpSize, "Folio", 124, 38); Ledger = Option(grpSize, "Ledger", 124, 60);
			Legal = Option(grpSize, "Legal", 124, 82); Quarto = Option(grpSize, "Quarto", 124, 104); TenByFourteen = Option(grpSize, "10 x 14", 124, 126);
			Statement = Option(grpSize, "Statement", 124, 148); Tabloid = Option(grpSize, "Tabloid", 124, 170);
			A4.Checked = true;
			this.grpAspect = new GroupBox();
			this.grpAspect.Text = "Keep Aspect Ratio";
			this.grpAspect.Location = new Point(8, 212);
			this.grpAspect.Size = new Size(240, 68);
			KeepBoth = Option(grpAspect, "Both", 8, 16); KeepWidth = Option(grpAspect, "Width", 124, 16);
			KeepHeight = Option(grpAspect, "Height", 8, 40); KeepNone = Option(grpAspect, "None", 124, 40);
			KeepBoth.Checked = true;
			this.Controls.AddRange(new Control[] {this.grpSize, this.grpAspect});
			ImageTop = Field("Image Top (in)", "0.5", 16);
			ImageLeft = Field("Image Left (in)", "0.5", 44);
			ImageWidth = Field("Image Width (in)", "7", 72);
			ImageHeight = Field("Image Height (in)", "10", 100);
			ImageAngle = Field("Angle (degrees)", "0", 128);
			this.btnOK = new Button();
			this.btnOK.DialogResult = DialogResult.OK;
			this.btnOK.Location = new Point(276, 256);
			this.btnOK.Text = "OK";
			this.btnCancel = new Button();
			this.btnCancel.DialogResult = DialogResult.Cancel;
			this.btnCancel.Location = new Point(356, 256);
			this.btnCancel.Text = "Cancel";
			this.Controls.AddRange(new Control[] {this.btnOK, this.btnCancel});
			this.AcceptButton = this.btnOK;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new Size(440, 288);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = "Page Size";
		}
	}
}
