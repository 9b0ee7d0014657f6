/*
 * A modal options dialog that gathers PDF generation settings on one wizard page: owner and user
 * passwords, a cover image path, a page template path, four margins with a unit, header and page
 * fonts, and line spacing. The input controls are public fields, so code holding the form can read
 * their Text and Font after it closes. Finish closes the form with DialogResult.OK and Cancel
 * closes it with DialogResult.Cancel. Browse buttons fill path boxes from file dialogs. Margin
 * preset buttons write one inch value into all four margin boxes.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using O2S.Components.PDF4NET;

namespace Ralvetro 
{
	/// <summary>
	/// Summary description for PDFWizard.
	/// </summary>
	public class PDFWizard : System.Windows.Forms.Form
	{
		private ActiproSoftware.Wizard.Wizard wizard1;
		private ActiproSoftware.Wizard.WizardPage wizardPage1;
		private System.Windows.Forms.Label userNameLabel;
		private System.Windows.Forms.Label organizationLabel;
		private System.Windows.Forms.Label serialNumberLabel;
		private System.Windows.Forms.Button BrowseTemplate;
		private System.Windows.Forms.Button button1;
		private System.Windows.Forms.Button button2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Label label7;
		/// <summary>
		/// Left, top, right and bottom margins are kept as unparsed text, each starting at "1".
		/// MarginType says whether they are inches or points.
		/// </summary>
		public System.Windows.Forms.TextBox lm;
		public System.Windows.Forms.TextBox tm;
		public System.Windows.Forms.TextBox rm;
		public System.Windows.Forms.TextBox bm;
		/// <summary>
		/// An empty user or owner password is left as an empty string here; the labels say blank
		/// means none.
		/// </summary>
		public System.Windows.Forms.TextBox suserpassword;
		public System.Windows.Forms.TextBox sownerpassword;
		private System.Windows.Forms.Label label8;
		public System.Windows.Forms.TextBox template;
		/// <summary>
		/// The chosen page font is carried in this box's Font property, not its Text, which stays
		/// "Page Font" as a preview caption.
		/// </summary>
		public System.Windows.Forms.TextBox pagefont;
		public System.Windows.Forms.TextBox headerfont;
		private System.Windows.Forms.Button button3;
		private System.Windows.Forms.Label label9;
		public System.Windows.Forms.TextBox cover;
		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.PictureBox pictureBox2;
		/// <summary>
		/// An editable combo, so its Text can hold any typed value, not just "Inches" or "Points".
		/// </summary>
		public System.Windows.Forms.ComboBox MarginType;
		private System.Windows.Forms.Button OneTwoFiveInch;
		private System.Windows.Forms.Button button4;
		private System.Windows.Forms.Button button5;
		private System.Windows.Forms.Button button6;
		private System.Windows.Forms.Button button8;
		private System.Windows.Forms.Label label1;
		/// <summary>
		/// Starts as "Single"; like MarginType it is editable, so Text may be free text.
		/// </summary>
		public System.Windows.Forms.ComboBox LineSpacing;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public PDFWizard()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// The components container is disposed only on an explicit Dispose, not when
			// finalizing.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			ActiproSoftware.Wizard.WindowsClassicWizardRenderer windowsClassicWizardRenderer1 = new ActiproSoftware.Wizard.WindowsClassicWizardRenderer();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(PDFWizard));
			this.wizard1 = new ActiproSoftware.Wizard.Wizard();
			this.wizardPage1 = new ActiproSoftware.Wizard.WizardPage();
			this.label1 = new System.Windows.Forms.Label();
			this.button8 = new System.Windows.Forms.Button();
			this.button6 = new System.Windows.Forms.Button();
			this.button5 = new System.Windows.Forms.Button();
			this.button4 = new System.Windows.Forms.Button();
			this.OneTwoFiveInch = new System.Windows.Forms.Button();
			this.MarginType = new System.Windows.Forms.ComboBox();
			this.button2 = new System.Windows.Forms.Button();
			this.pagefont = new System.Windows.Forms.TextBox();
			this.button1 = new System.Windows.Forms.Button();
			this.headerfont = new System.Windows.Forms.TextBox();
			this.pictureBox2 = new System.Windows.Forms.PictureBox();
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.button3 = new System.Windows.Forms.Button();
			this.label9 = new System.Windows.Forms.Label();
			this.cover = new System.Windows.Forms.TextBox();
			this.label8 = new System.Windows.Forms.Label();
			this.label7 = new System.Windows.Forms.Label();
			this.label6 = new System.Windows.Forms.Label();
			this.bm = new System.Windows.Forms.TextBox();
			this.label5 = new System.Windows.Forms.Label();
			this.rm = new System.Windows.Forms.TextBox();
			this.label4 = new System.Windows.Forms.Label();
			this.tm = new System.Windows.Forms.TextBox();
			this.label3 = new System.Windows.Forms.Label();
			this.lm = new System.Windows.Forms.TextBox();
			this.BrowseTemplate = new System.Windows.Forms.Button();
			this.userNameLabel = new System.Windows.Forms.Label();
			this.suserpassword = new System.Windows.Forms.TextBox();
			this.organizationLabel = new System.Windows.Forms.Label();
			this.sownerpassword = new System.Windows.Forms.TextBox();
			this.serialNumberLabel = new System.Windows.Forms.Label();
			this.template = new System.Windows.Forms.TextBox();
			this.LineSpacing = new System.Windows.Forms.ComboBox();
			((System.ComponentModel.ISupportInitialize)(this.wizard1)).BeginInit();
			this.wizardPage1.SuspendLayout();
			this.SuspendLayout();
			// 
			// wizard1
			// 
			this.wizard1.BackButtonBackColor = System.Drawing.SystemColors.Control;
			this.wizard1.CancelButtonBackColor = System.Drawing.SystemColors.Control;
			this.wizard1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.wizard1.FinishButtonBackColor = System.Drawing.SystemColors.Control;
			this.wizard1.HelpButtonBackColor = System.Drawing.SystemColors.Control;
			this.wizard1.Location = new System.Drawing.Point(0, 0);
			this.wizard1.Name = "wizard1";
			this.wizard1.NextButtonBackColor = System.Drawing.SystemColors.Control;
			this.wizard1.Pages.AddRange(new ActiproSoftware.Wizard.WizardPage[] {
																					this.wizardPage1});
			this.wizard1.Renderer = windowsClassicWizardRenderer1;
			this.wizard1.Size = new System.Drawing.Size(456, 629);
			this.wizard1.TabIndex = 0;
			this.wizard1.Text = "\"";
			this.wizard1.CancelButtonClick += new System.EventHandler(this.wizard1_CancelButtonClick);
			// 
			// wizardPage1
			// 
			this.wizardPage1.Controls.Add(this.LineSpacing);
			this.wizardPage1.Controls.Add(this.label1);
			this.wizardPage1.Controls.Add(this.button8);
			this.wizardPage1.Controls.Add(this.button6);
			this.wizardPage1.Controls.Add(this.button5);
			this.wizardPage1.Controls.Add(this.button4);
			this.wizardPage1.Controls.Add(this.OneTwoFiveInch);
			this.wizardPage1.Controls.Add(this.MarginType);
			this.wizardPage1.Controls.Add(this.button2);
			this.wizardPage1.Controls.Add(this.pagefont);
			this.wizardPage1.Controls.Add(this.button1);
			this.wizardPage1.Controls.Add(this.headerfont);
			this.wizardPage1.Controls.Add(this.pictureBox2);
			this.wizardPage1.Controls.Add(this.pictureBox1);
			this.wizardPage1.Controls.Add(this.button3);
			this.wizardPage1.Controls.Add(this.label9);
			this.wizardPage1.Controls.Add(this.cover);
			this.wizardPage1.Controls.Add(this.label8);
			this.wizardPage1.Controls.Add(this.label7);
			this.wizardPage1.Controls.Add(this.label6);
			this.wizardPage1.Controls.Add(this.bm);
			this.wizardPage1.Controls.Add(this.label5);
			this.wizardPage1.Controls.Add(this.rm);
			this.wizardPage1.Controls.Add(this.label4);
			this.wizardPage1.Controls.Add(this.tm);
			this.wizardPage1.Controls.Add(this.label3);
			this.wizardPage1.Controls.Add(this.lm);
			this.wizardPage1.Controls.Add(this.BrowseTemplate);
			this.wizardPage1.Controls.Add(this.userNameLabel);
			this.wizardPage1.Controls.Add(this.suserpassword);
			this.wizardPage1.Controls.Add(this.organizationLabel);
			this.wizardPage1.Controls.Add(this.sownerpassword);
			this.wizardPage1.Controls.Add(this.serialNumberLabel);
			this.wizardPage1.Controls.Add(this.template);
			this.wizardPage1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.wizardPage1.HelpButtonVisible = false;
			this.wizardPage1.Location = new System.Drawing.Point(16, 76);
			this.wizardPage1.Name = "wizardPage1";
			this.wizardPage1.PageCaption = "PDF Generation Options";
			this.wizardPage1.PageDescription = "Please enter your preferred options for generation of the document.";
			this.wizardPage1.PageTitleBarText = "PDF Generation Options";
			this.wizardPage1.Size = new System.Drawing.Size(424, 498);
			this.wizardPage1.TabIndex = 0;
			this.wizardPage1.FinishButtonClick += new System.EventHandler(this.wizardPage1_FinishButtonClick);
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(32, 376);
			this.label1.Name = "label1";
			this.label1.TabIndex = 35;
			this.label1.Text = "Line Spacing";
			// 
			// button8
			// 
			this.button8.Location = new System.Drawing.Point(32, 232);
			this.button8.Name = "button8";
			this.button8.TabIndex = 34;
			this.button8.Text = ".75 Inch";
			this.button8.Click += new System.EventHandler(this.button8_Click);
			// 
			// button6
			// 
			this.button6.Location = new System.Drawing.Point(32, 256);
			this.button6.Name = "button6";
			this.button6.TabIndex = 32;
			this.button6.Text = "1 Inch";
			this.button6.Click += new System.EventHandler(this.button6_Click);
			// 
			// button5
			// 
			this.button5.Location = new System.Drawing.Point(32, 208);
			this.button5.Name = "button5";
			this.button5.TabIndex = 31;
			this.button5.Text = ".5 Inch";
			this.button5.Click += new System.EventHandler(this.button5_Click);
			// 
			// button4
			// 
			this.button4.Location = new System.Drawing.Point(32, 280);
			this.button4.Name = "button4";
			this.button4.TabIndex = 30;
			this.button4.Text = "1.25 Inches";
			this.button4.Click += new System.EventHandler(this.button4_Click);
			// 
			// OneTwoFiveInch
			// 
			this.OneTwoFiveInch.Location = new System.Drawing.Point(32, 304);
			this.OneTwoFiveInch.Name = "OneTwoFiveInch";
			this.OneTwoFiveInch.TabIndex = 29;
			this.OneTwoFiveInch.Text = "1.5 Inches";
			this.OneTwoFiveInch.Click += new System.EventHandler(this.OneTwoFiveInch_Click);
			// 
			// MarginType
			// 
			this.MarginType.Items.AddRange(new object[] {
															"Inches",
															"Points"});
			this.MarginType.Location = new System.Drawing.Point(32, 184);
			this.MarginType.Name = "MarginType";
			this.MarginType.Size = new System.Drawing.Size(75, 21);
			this.MarginType.TabIndex = 28;
			this.MarginType.Text = "Inches";
			// 
			// button2
			// 
			this.button2.Location = new System.Drawing.Point(320, 280);
			this.button2.Name = "button2";
			this.button2.TabIndex = 12;
			this.button2.Text = "C&hoose";
			this.button2.Click += new System.EventHandler(this.button2_Click);
			// 
			// pagefont
			// 
			this.pagefont.Font = new System.Drawing.Font("Franklin Gothic Medium", 10F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.pagefont.Location = new System.Drawing.Point(208, 280);
			this.pagefont.Name = "pagefont";
			this.pagefont.Size = new System.Drawing.Size(112, 23);
			this.pagefont.TabIndex = 11;
			this.pagefont.Text = "Page Font";
			this.pagefont.TextChanged += new System.EventHandler(this.pagefont_TextChanged);
			// 
			// button1
			// 
			this.button1.Location = new System.Drawing.Point(320, 240);
			this.button1.Name = "button1";
			this.button1.TabIndex = 9;
			this.button1.Text = "&Choose";
			this.button1.Click += new System.EventHandler(this.button1_Click);
			// 
			// headerfont
			// 
			this.headerfont.Font = new System.Drawing.Font("Myriad Web", 16F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.headerfont.Location = new System.Drawing.Point(192, 240);
			this.headerfont.Name = "headerfont";
			this.headerfont.Size = new System.Drawing.Size(128, 32);
			this.headerfont.TabIndex = 8;
			this.headerfont.Text = "Header Font";
			// 
			// pictureBox2
			// 
			this.pictureBox2.BackColor = System.Drawing.Color.White;
			this.pictureBox2.Location = new System.Drawing.Point(192, 240);
			this.pictureBox2.Name = "pictureBox2";
			this.pictureBox2.Size = new System.Drawing.Size(128, 192);
			this.pictureBox2.TabIndex = 27;
			this.pictureBox2.TabStop = false;
			// 
			// pictureBox1
			// 
			this.pictureBox1.BackColor = System.Drawing.Color.LemonChiffon;
			this.pictureBox1.Location = new System.Drawing.Point(176, 224);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new System.Drawing.Size(160, 220);
			this.pictureBox1.TabIndex = 26;
			this.pictureBox1.TabStop = false;
			// 
			// button3
			// 
			this.button3.Location = new System.Drawing.Point(304, 88);
			this.button3.Name = "button3";
			this.button3.TabIndex = 25;
			this.button3.Text = "&Browse";
			this.button3.Click += new System.EventHandler(this.button3_Click);
			// 
			// label9
			// 
			this.label9.AutoSize = true;
			this.label9.Location = new System.Drawing.Point(32, 72);
			this.label9.Name = "label9";
			this.label9.Size = new System.Drawing.Size(154, 16);
			this.label9.TabIndex = 23;
			this.label9.Text = "Cover Image (blank for none):";
			// 
			// cover
			// 
			this.cover.Location = new System.Drawing.Point(32, 88);
			this.cover.Name = "cover";
			this.cover.Size = new System.Drawing.Size(264, 20);
			this.cover.TabIndex = 24;
			this.cover.Text = "";
			// 
			// label8
			// 
			this.label8.AutoSize = true;
			this.label8.Location = new System.Drawing.Point(32, 0);
			this.label8.Name = "label8";
			this.label8.Size = new System.Drawing.Size(224, 16);
			this.label8.TabIndex = 22;
			this.label8.Text = "128 Bit Encryption - (enter both passwords):";
			// 
			// label7
			// 
			this.label7.AutoSize = true;
			this.label7.Location = new System.Drawing.Point(32, 168);
			this.label7.Name = "label7";
			this.label7.Size = new System.Drawing.Size(136, 16);
			this.label7.TabIndex = 21;
			this.label7.Text = "Margin, 1 Inch = 72 Points";
			this.label7.Click += new System.EventHandler(this.label7_Click);
			// 
			// label6
			// 
			this.label6.AutoSize = true;
			this.label6.Location = new System.Drawing.Point(240, 448);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(40, 16);
			this.label6.TabIndex = 19;
			this.label6.Text = "Bottom";
			// 
			// bm
			// 
			this.bm.Location = new System.Drawing.Point(240, 464);
			this.bm.Name = "bm";
			this.bm.Size = new System.Drawing.Size(32, 20);
			this.bm.TabIndex = 20;
			this.bm.Text = "1";
			// 
			// label5
			// 
			this.label5.AutoSize = true;
			this.label5.Location = new System.Drawing.Point(344, 304);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(31, 16);
			this.label5.TabIndex = 17;
			this.label5.Text = "Right";
			// 
			// rm
			// 
			this.rm.Location = new System.Drawing.Point(344, 320);
			this.rm.Name = "rm";
			this.rm.Size = new System.Drawing.Size(32, 20);
			this.rm.TabIndex = 18;
			this.rm.Text = "1";
			// 
			// label4
			// 
			this.label4.AutoSize = true;
			this.label4.Location = new System.Drawing.Point(240, 184);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(24, 16);
			this.label4.TabIndex = 15;
			this.label4.Text = "Top";
			// 
			// tm
			// 
			this.tm.Location = new System.Drawing.Point(240, 200);
			this.tm.Name = "tm";
			this.tm.Size = new System.Drawing.Size(32, 20);
			this.tm.TabIndex = 16;
			this.tm.Text = "1";
			// 
			// label3
			// 
			this.label3.AutoSize = true;
			this.label3.Location = new System.Drawing.Point(136, 304);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(23, 16);
			this.label3.TabIndex = 13;
			this.label3.Text = "Left";
			this.label3.Click += new System.EventHandler(this.label3_Click);
			// 
			// lm
			// 
			this.lm.Location = new System.Drawing.Point(136, 320);
			this.lm.Name = "lm";
			this.lm.Size = new System.Drawing.Size(32, 20);
			this.lm.TabIndex = 14;
			this.lm.Text = "1";
			// 
			// BrowseTemplate
			// 
			this.BrowseTemplate.Location = new System.Drawing.Point(304, 136);
			this.BrowseTemplate.Name = "BrowseTemplate";
			this.BrowseTemplate.TabIndex = 6;
			this.BrowseTemplate.Text = "&Browse";
			this.BrowseTemplate.Click += new System.EventHandler(this.BrowseTemplate_Click);
			// 
			// userNameLabel
			// 
			this.userNameLabel.AutoSize = true;
			this.userNameLabel.Location = new System.Drawing.Point(216, 24);
			this.userNameLabel.Name = "userNameLabel";
			this.userNameLabel.Size = new System.Drawing.Size(166, 16);
			this.userNameLabel.TabIndex = 0;
			this.userNameLabel.Text = "User Password (blank for none):";
			// 
			// suserpassword
			// 
			this.suserpassword.Location = new System.Drawing.Point(216, 40);
			this.suserpassword.Name = "suserpassword";
			this.suserpassword.Size = new System.Drawing.Size(160, 20);
			this.suserpassword.TabIndex = 1;
			this.suserpassword.Text = "";
			// 
			// organizationLabel
			// 
			this.organizationLabel.AutoSize = true;
			this.organizationLabel.Location = new System.Drawing.Point(32, 24);
			this.organizationLabel.Name = "organizationLabel";
			this.organizationLabel.Size = new System.Drawing.Size(176, 16);
			this.organizationLabel.TabIndex = 2;
			this.organizationLabel.Text = "Owner Password (blank for none):";
			// 
			// sownerpassword
			// 
			this.sownerpassword.Location = new System.Drawing.Point(32, 40);
			this.sownerpassword.Name = "sownerpassword";
			this.sownerpassword.Size = new System.Drawing.Size(160, 20);
			this.sownerpassword.TabIndex = 3;
			this.sownerpassword.Text = "";
			// 
			// serialNumberLabel
			// 
			this.serialNumberLabel.AutoSize = true;
			this.serialNumberLabel.Location = new System.Drawing.Point(32, 120);
			this.serialNumberLabel.Name = "serialNumberLabel";
			this.serialNumberLabel.Size = new System.Drawing.Size(166, 16);
			this.serialNumberLabel.TabIndex = 4;
			this.serialNumberLabel.Text = "Page Template (blank for none):";
			// 
			// template
			// 
			this.template.Location = new System.Drawing.Point(32, 136);
			this.template.Name = "template";
			this.template.Size = new System.Drawing.Size(264, 20);
			this.template.TabIndex = 5;
			this.template.Text = "";
			// 
			// LineSpacing
			// 
			this.LineSpacing.Items.AddRange(new object[] {
															 "Single",
															 "Double",
															 "Triple"});
			this.LineSpacing.Location = new System.Drawing.Point(32, 392);
			this.LineSpacing.Name = "LineSpacing";
			this.LineSpacing.Size = new System.Drawing.Size(75, 21);
			this.LineSpacing.TabIndex = 38;
			this.LineSpacing.Text = "Single";
			// 
			// PDFWizard
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(456, 629);
			this.Controls.Add(this.wizard1);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "PDFWizard";
			this.Text = "PDFWizard";
			((System.ComponentModel.ISupportInitialize)(this.wizard1)).EndInit();
			this.wizardPage1.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		private void wizardPage1_FinishButtonClick(object sender, System.EventArgs e)
		{
			// DialogResult is set before Close so that a ShowDialog caller receives OK.
			this.DialogResult=DialogResult.OK;
			this.Close();
		}
		/// <summary>
		/// Opens a font dialog with the same options as the Choose buttons, but keeps nothing from
		/// it, and any exception is swallowed.
		/// </summary>
		private void SetShapeFont()
		{
			FontDialog oDialog = new FontDialog();
			oDialog.AllowScriptChange = true;
			oDialog.AllowSimulations = true;
			oDialog.AllowVectorFonts = true;
			oDialog.AllowVerticalFonts = true;
			// ScriptsOnly leaves OEM and Symbol fonts out of the list.
			oDialog.ScriptsOnly = true;
			oDialog.ShowColor = true;
			oDialog.ShowEffects = true;
			oDialog.ShowHelp = false;
			try
			{
				oDialog.ShowDialog();
			}
			catch
			{}
		}
		/// <summary>
		/// Returns the chosen path, or "" when the dialog is not confirmed with OK. Callers compare
		/// against "" to tell a cancel from a pick.
		/// </summary>
		private string GetPDFOpenFile(string sCaption)
		{
			OpenFileDialog oDialog;
			oDialog = new OpenFileDialog();
			oDialog.Filter = "PDF files|*.pdf";
			oDialog.DefaultExt = ".pdf";
			oDialog.Title = sCaption;
			oDialog.AddExtension = true;
			oDialog.ShowHelp = false;
			if (oDialog.ShowDialog() == DialogResult.OK)
			{
				return oDialog.FileName;
			}
			{
				return "";
			}
		}
		/// <summary>
		/// Same contract as GetPDFOpenFile, except that on OK it also writes the path into cover
		/// itself.
		/// </summary>
		private string GetImageOpenFile(string sCaption)
		{
			OpenFileDialog oDialog;
			oDialog = new OpenFileDialog();
			oDialog.Filter = "Image files|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*.emf";
			oDialog.DefaultExt = ".jpg";
			oDialog.Title = sCaption;
			oDialog.AddExtension = true;
			oDialog.ShowHelp = false;
			if (oDialog.ShowDialog() == DialogResult.OK)
			{
				cover.Text = oDialog.FileName;
				return oDialog.FileName;
			}
			{
				return "";
			}
		}

		private void BrowseTemplate_Click(object sender, System.EventArgs e)
		{
			// On cancel the existing template path is kept rather than cleared.
			string x = GetPDFOpenFile("Select page template or cancel to skip");
			if ( x != "" )
			{
				template.Text = x;
			}
		}

		/// <summary>
		/// Only the dialog's Font is copied to headerfont, even though ShowColor lets the user pick
		/// a color. Any exception from the dialog is swallowed, leaving the previous font in place.
		/// </summary>
		private void button1_Click(object sender, System.EventArgs e)
		{
			FontDialog oDialog = new FontDialog();
			oDialog.AllowScriptChange = true;
			oDialog.AllowSimulations = true;
			oDialog.AllowVectorFonts = true;
			oDialog.AllowVerticalFonts = true;
			oDialog.ScriptsOnly = true;
			oDialog.ShowColor = true;
			oDialog.ShowEffects = true;
			oDialog.ShowHelp = false;
			try
			{
				if ( oDialog.ShowDialog() == DialogResult.OK )
				{
					headerfont.Font  = oDialog.Font;
				}
			}
			catch
			{}
		}

		private void pagefont_TextChanged(object sender, System.EventArgs e)
		{
		
		}

		/// <summary>
		/// Works like button1_Click but stores the choice on pagefont.
		/// </summary>
		private void button2_Click(object sender, System.EventArgs e)
		{
			FontDialog oDialog = new FontDialog();
			oDialog.AllowScriptChange = true;
			oDialog.AllowSimulations = true;
			oDialog.AllowVectorFonts = true;
			oDialog.AllowVerticalFonts = true;
			oDialog.ScriptsOnly = true;
			oDialog.ShowColor = true;
			oDialog.ShowEffects = true;
			oDialog.ShowHelp = false;
			try
			{
				if ( oDialog.ShowDialog() == DialogResult.OK )
				{
					pagefont.Font  = oDialog.Font;
				}
			}
			catch
			{}
		}

		private void wizard1_CancelButtonClick(object sender, System.EventArgs e)
		{
			
			// Set before Close so that ShowDialog returns Cancel.
			this.DialogResult=DialogResult.Cancel;
			this.Close();
		}

		private void button3_Click(object sender, System.EventArgs e)
		{
			string x = GetImageOpenFile("Select an image to use as a cover page");
			// Keeps the previous cover path on cancel. On OK this repeats the assignment
			// GetImageOpenFile already made.
			if ( x != "" )
			{
				cover.Text = x;
			}
		}

		private void label3_Click(object sender, System.EventArgs e)
		{
		
		}

		private void label7_Click(object sender, System.EventArgs e)
		{
		
		}

		private void OneTwoFiveInch_Click(object sender, System.EventArgs e)
		{
			// Each preset forces the unit to Inches so its value is not read as points. For
			// example, this one gives all four margins "1.5", which is 108 points at 72 points per
			// inch.
			MarginType.Text="Inches";
			tm.Text="1.5";
			rm.Text="1.5";
			bm.Text="1.5";
			lm.Text="1.5";

		}

		private void button4_Click(object sender, System.EventArgs e)
		{
			MarginType.Text="Inches";
			tm.Text="1.25";
			rm.Text="1.25";
			bm.Text="1.25";
			lm.Text="1.25";
		}

		private void button5_Click(object sender, System.EventArgs e)
		{
			MarginType.Text="Inches";
			tm.Text=".5";
			rm.Text=".5";
			bm.Text=".5";
			lm.Text=".5";
		}

		private void button8_Click(object sender, System.EventArgs e)
		{
			MarginType.Text="Inches";
			tm.Text=".75";
			rm.Text=".75";
			bm.Text=".75";
			lm.Text=".75";
		}

		private void button6_Click(object sender, System.EventArgs e)
		{
			MarginType.Text="Inches";
			tm.Text="1";
			rm.Text="1";
			bm.Text="1";
			lm.Text="1";
		}

		private void button7_Click(object sender, System.EventArgs e)
		{
		
		}

		private void button7_Click_1(object sender, System.EventArgs e)
		{
			// Writes "2.0" straight into the combo's text, which is not one of its listed items.
			LineSpacing.Text="2.0";
		}
}
}
