/*
 * Shows a one-page wizard of buttons that register file extensions under HKEY_CLASSES_ROOT, so the
 * shell opens those files with the running executable. Every extension button, and the manual
 * Associate button, passes its extensions to Associate. Associate writes the extension key, the
 * class key with its display name, and the class's open command, then notifies the shell. Clicks
 * may come in any order and may repeat, and a later write replaces the earlier default values of
 * the same keys.
 */
using System;
using System.Runtime.InteropServices;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Web;
using System.Web.UI;
using System.Web.SessionState;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace Ralvetro {
	/// <summary>
	/// Single-page wizard. Each button writes the associations for its file family immediately when
	/// clicked. Finish only closes the dialog with OK.
	/// </summary>
	public class frmAssociate : System.Windows.Forms.Form {
		/// <summary>
		/// Hosts the single wizardPage1, which holds every button, label and the text box, so all
		/// controls live inside the wizard rather than directly on the form.
		/// </summary>
		private ActiproSoftware.Wizard.Wizard wizard1;
		private ActiproSoftware.Wizard.WizardPage wizardPage1;
		private System.Windows.Forms.Label label1;
		/// <summary>
		/// Each Button field is wired in InitializeComponent to the handler with the same stem, for
		/// example bmp to bmp_Click; the HTML button's caption is ".htm".
		/// </summary>
		private System.Windows.Forms.Button bmp;
		private System.Windows.Forms.Button jpg;
		private System.Windows.Forms.Button txt;
		private System.Windows.Forms.Button xml;
		/// <summary>
		/// Free-form extension read by button1_Click through btnAssociate; it starts as ".txt".
		/// </summary>
		private System.Windows.Forms.TextBox txtExtension;
		private System.Windows.Forms.Button btnAssociate;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Button emd;
		private System.Windows.Forms.Button xaml;
		private System.Windows.Forms.Button cs;
		private System.Windows.Forms.Button aspx;
		private System.Windows.Forms.Button gif;
		private System.Windows.Forms.Button tiff;
		private System.Windows.Forms.Button png;
		private System.Windows.Forms.Button dds;
		private System.Windows.Forms.Button csv;
		private System.Windows.Forms.Button x;
		private System.Windows.Forms.Button ini;
		private System.Windows.Forms.Button vb;
		private System.Windows.Forms.Button sql;
		private System.Windows.Forms.Button asp;
		private System.Windows.Forms.Button jsp;
		private System.Windows.Forms.Button js;
		private System.Windows.Forms.Button vbs;
		private System.Windows.Forms.Button bat;
		private System.Windows.Forms.Button py;
		private System.Windows.Forms.Button HTML;
		private System.Windows.Forms.Button css;
		private System.Windows.Forms.Button xsl;
		private System.Windows.Forms.Button hta;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Button log;
		/// <summary>
		/// Declared with int parameters and no return value. The two item arguments are passed as
		/// zero, so no item pointers are marshalled.
		/// </summary>
		[ DllImport ( "shell32.dll", EntryPoint="SHChangeNotify" ) ]   
		private static extern void SHChangeNotify ( int wEventId, int uFlags, int dwItem1, int dwItem2 );

		/// <summary>
		/// InitializeComponent never assigns this container here, so it stays null unless set
		/// elsewhere, which is why Dispose checks for null first.
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// InitializeComponent must run before anything else, because it creates the controls and
		/// attaches every Click and Finish handler.
		/// </summary>
		public frmAssociate() {
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing ) {
			// When disposing is false the call comes from finalization, and the managed container
			// is left alone.
			if( disposing ) {
				if (components != null) {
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
		private void InitializeComponent() {
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmAssociate));
			this.wizard1 = new ActiproSoftware.Wizard.Wizard();
			this.wizardPage1 = new ActiproSoftware.Wizard.WizardPage();
			this.log = new System.Windows.Forms.Button();
			this.hta = new System.Windows.Forms.Button();
			this.xsl = new System.Windows.Forms.Button();
			this.css = new System.Windows.Forms.Button();
			this.py = new System.Windows.Forms.Button();
			this.bat = new System.Windows.Forms.Button();
			this.vbs = new System.Windows.Forms.Button();
			this.js = new System.Windows.Forms.Button();
			this.HTML = new System.Windows.Forms.Button();
			this.jsp = new System.Windows.Forms.Button();
			this.asp = new System.Windows.Forms.Button();
			this.sql = new System.Windows.Forms.Button();
			this.vb = new System.Windows.Forms.Button();
			this.ini = new System.Windows.Forms.Button();
			this.x = new System.Windows.Forms.Button();
			this.csv = new System.Windows.Forms.Button();
			this.dds = new System.Windows.Forms.Button();
			this.png = new System.Windows.Forms.Button();
			this.tiff = new System.Windows.Forms.Button();
			this.gif = new System.Windows.Forms.Button();
			this.aspx = new System.Windows.Forms.Button();
			this.cs = new System.Windows.Forms.Button();
			this.xaml = new System.Windows.Forms.Button();
			this.emd = new System.Windows.Forms.Button();
			this.label2 = new System.Windows.Forms.Label();
			this.xml = new System.Windows.Forms.Button();
			this.txt = new System.Windows.Forms.Button();
			this.jpg = new System.Windows.Forms.Button();
			this.bmp = new System.Windows.Forms.Button();
			this.btnAssociate = new System.Windows.Forms.Button();
			this.label1 = new System.Windows.Forms.Label();
			this.txtExtension = new System.Windows.Forms.TextBox();
			this.label4 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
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
			this.wizard1.Renderer = new ActiproSoftware.Wizard.WindowsClassicWizardRenderer();
			this.wizard1.Size = new System.Drawing.Size(456, 374);
			this.wizard1.TabIndex = 0;
			this.wizard1.Text = "Choose File Types";
			// 
			// wizardPage1
			// 
			this.wizardPage1.BackButtonVisible = false;
			this.wizardPage1.CancelButtonVisible = false;
			this.wizardPage1.Controls.Add(this.log);
			this.wizardPage1.Controls.Add(this.hta);
			this.wizardPage1.Controls.Add(this.xsl);
			this.wizardPage1.Controls.Add(this.css);
			this.wizardPage1.Controls.Add(this.py);
			this.wizardPage1.Controls.Add(this.bat);
			this.wizardPage1.Controls.Add(this.vbs);
			this.wizardPage1.Controls.Add(this.js);
			this.wizardPage1.Controls.Add(this.HTML);
			this.wizardPage1.Controls.Add(this.jsp);
			this.wizardPage1.Controls.Add(this.asp);
			this.wizardPage1.Controls.Add(this.sql);
			this.wizardPage1.Controls.Add(this.vb);
			this.wizardPage1.Controls.Add(this.ini);
			this.wizardPage1.Controls.Add(this.x);
			this.wizardPage1.Controls.Add(this.csv);
			this.wizardPage1.Controls.Add(this.dds);
			this.wizardPage1.Controls.Add(this.png);
			this.wizardPage1.Controls.Add(this.tiff);
			this.wizardPage1.Controls.Add(this.gif);
			this.wizardPage1.Controls.Add(this.aspx);
			this.wizardPage1.Controls.Add(this.cs);
			this.wizardPage1.Controls.Add(this.xaml);
			this.wizardPage1.Controls.Add(this.emd);
			this.wizardPage1.Controls.Add(this.label2);
			this.wizardPage1.Controls.Add(this.xml);
			this.wizardPage1.Controls.Add(this.txt);
			this.wizardPage1.Controls.Add(this.jpg);
			this.wizardPage1.Controls.Add(this.bmp);
			this.wizardPage1.Controls.Add(this.btnAssociate);
			this.wizardPage1.Controls.Add(this.label1);
			this.wizardPage1.Controls.Add(this.txtExtension);
			this.wizardPage1.Controls.Add(this.label4);
			this.wizardPage1.Controls.Add(this.label3);
			this.wizardPage1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.wizardPage1.HelpButtonVisible = false;
			this.wizardPage1.Location = new System.Drawing.Point(16, 76);
			this.wizardPage1.Name = "wizardPage1";
			this.wizardPage1.PageCaption = "Choose File Types";
			this.wizardPage1.PageDescription = "Please choose file types to associate with this application";
			this.wizardPage1.PageTitleBarText = "Associate File Types";
			this.wizardPage1.Size = new System.Drawing.Size(424, 243);
			this.wizardPage1.TabIndex = 0;
			this.wizardPage1.FinishButtonClick += new System.EventHandler(this.wizardPage1_FinishButtonClick);
			// 
			// log
			// 
			this.log.Location = new System.Drawing.Point(32, 120);
			this.log.Name = "log";
			this.log.Size = new System.Drawing.Size(40, 24);
			this.log.TabIndex = 34;
			this.log.Text = ".log";
			this.log.Click += new System.EventHandler(this.log_Click);
			// 
			// hta
			// 
			this.hta.Location = new System.Drawing.Point(112, 96);
			this.hta.Name = "hta";
			this.hta.Size = new System.Drawing.Size(40, 24);
			this.hta.TabIndex = 31;
			this.hta.Text = ".hta";
			this.hta.Click += new System.EventHandler(this.hta_Click);
			// 
			// xsl
			// 
			this.xsl.Location = new System.Drawing.Point(112, 48);
			this.xsl.Name = "xsl";
			this.xsl.Size = new System.Drawing.Size(40, 24);
			this.xsl.TabIndex = 30;
			this.xsl.Text = ".xsl";
			this.xsl.Click += new System.EventHandler(this.xsl_Click);
			// 
			// css
			// 
			this.css.Location = new System.Drawing.Point(112, 120);
			this.css.Name = "css";
			this.css.Size = new System.Drawing.Size(40, 24);
			this.css.TabIndex = 29;
			this.css.Text = ".css";
			this.css.Click += new System.EventHandler(this.css_Click);
			// 
			// py
			// 
			this.py.Location = new System.Drawing.Point(152, 96);
			this.py.Name = "py";
			this.py.Size = new System.Drawing.Size(40, 24);
			this.py.TabIndex = 28;
			this.py.Text = ".py";
			this.py.Click += new System.EventHandler(this.py_Click);
			// 
			// bat
			// 
			this.bat.Location = new System.Drawing.Point(152, 72);
			this.bat.Name = "bat";
			this.bat.Size = new System.Drawing.Size(40, 24);
			this.bat.TabIndex = 27;
			this.bat.Text = ".bat";
			this.bat.Click += new System.EventHandler(this.bat_Click);
			// 
			// vbs
			// 
			this.vbs.Location = new System.Drawing.Point(152, 48);
			this.vbs.Name = "vbs";
			this.vbs.Size = new System.Drawing.Size(40, 24);
			this.vbs.TabIndex = 26;
			this.vbs.Text = ".vbs";
			this.vbs.Click += new System.EventHandler(this.vbs_Click);
			// 
			// js
			// 
			this.js.Location = new System.Drawing.Point(152, 24);
			this.js.Name = "js";
			this.js.Size = new System.Drawing.Size(40, 24);
			this.js.TabIndex = 25;
			this.js.Text = ".js";
			this.js.Click += new System.EventHandler(this.js_Click);
			// 
			// HTML
			// 
			this.HTML.Location = new System.Drawing.Point(112, 72);
			this.HTML.Name = "HTML";
			this.HTML.Size = new System.Drawing.Size(40, 24);
			this.HTML.TabIndex = 24;
			this.HTML.Text = ".htm";
			this.HTML.Click += new System.EventHandler(this.HTML_Click);
			// 
			// jsp
			// 
			this.jsp.Location = new System.Drawing.Point(72, 144);
			this.jsp.Name = "jsp";
			this.jsp.Size = new System.Drawing.Size(40, 24);
			this.jsp.TabIndex = 23;
			this.jsp.Text = ".jsp";
			this.jsp.Click += new System.EventHandler(this.jsp_Click);
			// 
			// asp
			// 
			this.asp.Location = new System.Drawing.Point(72, 120);
			this.asp.Name = "asp";
			this.asp.Size = new System.Drawing.Size(40, 24);
			this.asp.TabIndex = 22;
			this.asp.Text = ".asp";
			this.asp.Click += new System.EventHandler(this.asp_Click);
			// 
			// sql
			// 
			this.sql.Location = new System.Drawing.Point(72, 72);
			this.sql.Name = "sql";
			this.sql.Size = new System.Drawing.Size(40, 24);
			this.sql.TabIndex = 21;
			this.sql.Text = ".sql";
			this.sql.Click += new System.EventHandler(this.sql_Click);
			// 
			// vb
			// 
			this.vb.Location = new System.Drawing.Point(72, 48);
			this.vb.Name = "vb";
			this.vb.Size = new System.Drawing.Size(40, 24);
			this.vb.TabIndex = 20;
			this.vb.Text = ".vb";
			this.vb.Click += new System.EventHandler(this.vb_Click);
			// 
			// ini
			// 
			this.ini.Location = new System.Drawing.Point(32, 96);
			this.ini.Name = "ini";
			this.ini.Size = new System.Drawing.Size(40, 24);
			this.ini.TabIndex = 19;
			this.ini.Text = ".ini";
			this.ini.Click += new System.EventHandler(this.ini_Click);
			// 
			// x
			// 
			this.x.Location = new System.Drawing.Point(32, 72);
			this.x.Name = "x";
			this.x.Size = new System.Drawing.Size(40, 24);
			this.x.TabIndex = 18;
			this.x.Text = ".x";
			this.x.Click += new System.EventHandler(this.x_Click);
			// 
			// csv
			// 
			this.csv.Location = new System.Drawing.Point(32, 48);
			this.csv.Name = "csv";
			this.csv.Size = new System.Drawing.Size(40, 24);
			this.csv.TabIndex = 17;
			this.csv.Text = ".csv";
			this.csv.Click += new System.EventHandler(this.csv_Click);
			// 
			// dds
			// 
			this.dds.Location = new System.Drawing.Point(224, 120);
			this.dds.Name = "dds";
			this.dds.Size = new System.Drawing.Size(40, 24);
			this.dds.TabIndex = 16;
			this.dds.Text = ".dds";
			this.dds.Click += new System.EventHandler(this.dds_Click);
			// 
			// png
			// 
			this.png.Location = new System.Drawing.Point(224, 144);
			this.png.Name = "png";
			this.png.Size = new System.Drawing.Size(40, 24);
			this.png.TabIndex = 15;
			this.png.Text = ".png";
			this.png.Click += new System.EventHandler(this.png_Click);
			// 
			// tiff
			// 
			this.tiff.Location = new System.Drawing.Point(224, 96);
			this.tiff.Name = "tiff";
			this.tiff.Size = new System.Drawing.Size(40, 24);
			this.tiff.TabIndex = 14;
			this.tiff.Text = ".tiff";
			this.tiff.Click += new System.EventHandler(this.tiff_Click);
			// 
			// gif
			// 
			this.gif.Location = new System.Drawing.Point(224, 72);
			this.gif.Name = "gif";
			this.gif.Size = new System.Drawing.Size(40, 24);
			this.gif.TabIndex = 13;
			this.gif.Text = ".gif";
			this.gif.Click += new System.EventHandler(this.gif_Click);
			// 
			// aspx
			// 
			this.aspx.Location = new System.Drawing.Point(72, 96);
			this.aspx.Name = "aspx";
			this.aspx.Size = new System.Drawing.Size(40, 24);
			this.aspx.TabIndex = 12;
			this.aspx.Text = ".aspx";
			this.aspx.Click += new System.EventHandler(this.aspx_Click);
			// 
			// cs
			// 
			this.cs.Location = new System.Drawing.Point(72, 24);
			this.cs.Name = "cs";
			this.cs.Size = new System.Drawing.Size(40, 24);
			this.cs.TabIndex = 11;
			this.cs.Text = ".cs";
			this.cs.Click += new System.EventHandler(this.cs_Click);
			// 
			// xaml
			// 
			this.xaml.Location = new System.Drawing.Point(112, 144);
			this.xaml.Name = "xaml";
			this.xaml.Size = new System.Drawing.Size(40, 24);
			this.xaml.TabIndex = 10;
			this.xaml.Text = ".xaml";
			this.xaml.Click += new System.EventHandler(this.xaml_Click);
			// 
			// emd
			// 
			this.emd.Location = new System.Drawing.Point(320, 24);
			this.emd.Name = "emd";
			this.emd.Size = new System.Drawing.Size(40, 24);
			this.emd.TabIndex = 9;
			this.emd.Text = ".emd";
			this.emd.Click += new System.EventHandler(this.emd_Click);
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(136, 192);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(208, 16);
			this.label2.TabIndex = 8;
			this.label2.Text = "You can also manually enter a file type:";
			// 
			// xml
			// 
			this.xml.Location = new System.Drawing.Point(112, 24);
			this.xml.Name = "xml";
			this.xml.Size = new System.Drawing.Size(40, 24);
			this.xml.TabIndex = 7;
			this.xml.Text = ".xml";
			this.xml.Click += new System.EventHandler(this.xml_Click);
			// 
			// txt
			// 
			this.txt.Location = new System.Drawing.Point(32, 24);
			this.txt.Name = "txt";
			this.txt.Size = new System.Drawing.Size(40, 24);
			this.txt.TabIndex = 6;
			this.txt.Text = ".txt";
			this.txt.Click += new System.EventHandler(this.txt_Click);
			// 
			// jpg
			// 
			this.jpg.Location = new System.Drawing.Point(224, 24);
			this.jpg.Name = "jpg";
			this.jpg.Size = new System.Drawing.Size(40, 24);
			this.jpg.TabIndex = 5;
			this.jpg.Text = ".jpg";
			this.jpg.Click += new System.EventHandler(this.jpg_Click);
			// 
			// bmp
			// 
			this.bmp.Location = new System.Drawing.Point(224, 48);
			this.bmp.Name = "bmp";
			this.bmp.Size = new System.Drawing.Size(40, 24);
			this.bmp.TabIndex = 4;
			this.bmp.Text = ".bmp";
			this.bmp.Click += new System.EventHandler(this.bmp_Click);
			// 
			// btnAssociate
			// 
			this.btnAssociate.Location = new System.Drawing.Point(312, 216);
			this.btnAssociate.Name = "btnAssociate";
			this.btnAssociate.TabIndex = 3;
			this.btnAssociate.Text = "&Associate";
			this.btnAssociate.Click += new System.EventHandler(this.button1_Click);
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(32, 8);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(152, 23);
			this.label1.TabIndex = 2;
			this.label1.Text = "Text:";
			// 
			// txtExtension
			// 
			this.txtExtension.Location = new System.Drawing.Point(232, 216);
			this.txtExtension.Name = "txtExtension";
			this.txtExtension.Size = new System.Drawing.Size(72, 20);
			this.txtExtension.TabIndex = 1;
			this.txtExtension.Text = ".txt";
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(320, 8);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(72, 23);
			this.label4.TabIndex = 33;
			this.label4.Text = "Design:";
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(224, 8);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(72, 23);
			this.label3.TabIndex = 32;
			this.label3.Text = "Images:";
			// 
			// frmAssociate
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(456, 374);
			this.Controls.Add(this.wizard1);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "frmAssociate";
			this.Text = "Associate File Types";
			((System.ComponentModel.ISupportInitialize)(this.wizard1)).EndInit();
			this.wizardPage1.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Associates the extension typed in the box, named like the buttons' classes ("LOG File").
		/// </summary>
		private void button1_Click(object sender, System.EventArgs e) {
			// TrimStart removes every leading dot before upper-casing, so ".log" and "log" both
			// give "LOG File".
			string sName = txtExtension.Text.TrimStart('.').ToUpper() + " File";
			// The raw box text is passed, not the trimmed one; Associate adds the missing dot
			// itself. The class key and the display name are the same string.
			Associate(txtExtension.Text,sName,sName);
		}

		/// <summary>
		/// Writes three HKEY_CLASSES_ROOT entries: the extension points at a class key, the class
		/// key holds a display name, and the class's Shell\Open\Command holds this executable. A
		/// failure while writing, such as a lack of rights, is shown in a message box, and the shell
		/// notification is still sent.
		/// </summary>
		private void Associate(string sExtension, string sClass, string sType) {
			string Extension = sExtension;
			string Class = sClass;
			string Type = sType;
			// This path is written into the open command, so the association points at wherever
			// this executable runs from when the button is clicked.
			string app = Application.ExecutablePath;
			// An extension given without a leading dot gets one, so "txt" becomes ".txt". An empty
			// string throws here, before any key is opened.
			if (Extension.Substring(0,1)!=".") Extension = "." + Extension;
			// The handles start as null so the finally block can tell which keys were actually
			// opened before a failure.
			RegistryKey rkExtension = null;
			RegistryKey rkType = null;
			RegistryKey rkOpen = null;
			try {
				// CreateSubKey opens the key if it already exists. Re-running a button, or sharing
				// a class between extensions, overwrites the default values rather than failing.
				rkExtension = Registry.ClassesRoot.CreateSubKey(Extension);
				// The extension's default value must equal the class key name written next. That
				// name is how the shell links the two.
				rkExtension.SetValue("",Class);
				// The class key sits at the top of HKEY_CLASSES_ROOT, beside the extension key,
				// not beneath it.
				rkType = Registry.ClassesRoot.CreateSubKey(Class);
				rkType.SetValue("",Type);
				// The path is relative to the class, not the extension. Every extension mapped to
				// the same class therefore shares one open command.
				rkOpen = Registry.ClassesRoot.CreateSubKey(Class + "\\Shell\\Open\\Command");
				// The shell replaces %1 with the file's path. Quoting it and the program keeps paths
				// containing spaces whole, for example "C:\My Files\a.txt".
				rkOpen.SetValue("","\"" + app + "\" \"%1\"");
			} catch (Exception ex) {
				// The form's title is used as the caption. The exception is not rethrown, so in
				// handlers with several calls, such as bmp_Click, one failure is reported and the
				// next extension is still attempted.
				MessageBox.Show(ex.Message, Text);
			} finally {
				// Each key is closed only if it was created. A throw partway through can leave
				// later handles null.
				if (rkExtension != null) rkExtension.Close();
				if (rkType != null) rkType.Close();
				if (rkOpen != null) rkOpen.Close();
			}
			// Notify Windows of the association change
			SHChangeNotify(0x08000000, 0x0000, 0, 0); 
		}

		/// <summary>
		/// Nothing is written here. Every association has already been applied by the button
		/// clicks.
		/// </summary>
		private void wizardPage1_FinishButtonClick(object sender, System.EventArgs e) {
			// Callers that show the form as a dialog read OK from this result.
			DialogResult = DialogResult.OK;
			Close();
		}

		/// <summary>
		/// All three bitmap extensions share one class, so they end up with one display name and
		/// one open command.
		/// </summary>
		private void bmp_Click(object sender, System.EventArgs e) {
			Associate(".bmp","Bitmap File","Bitmap File");
			Associate(".rle","Bitmap File","Bitmap File");
			Associate(".dib","Bitmap File","Bitmap File");
		}

		/// <summary>
		/// As with bitmaps, the three JPEG spellings share the "Jpeg File" class and therefore one
		/// open command.
		/// </summary>
		private void jpg_Click(object sender, System.EventArgs e) {
			Associate(".jpg","Jpeg File","Jpeg File");
			Associate(".jpeg","Jpeg File","Jpeg File");
			Associate(".jpe","Jpeg File","Jpeg File");
		}

		private void txt_Click(object sender, System.EventArgs e) {
			// The manual box turns its default ".txt" into the class "TXT File", so it writes a
			// different class key from this button's "Text File".
			Associate(".txt","Text File","Text File");
		}

		private void xml_Click(object sender, System.EventArgs e) {
			// Each of these six extensions gets its own class key, so changing one open command
			// does not affect the others.
			Associate(".xml","XML File","XML File");
			Associate(".xtl","XTL File","XTL File");
			Associate(".xsx","XSX File","XSX File");
			Associate(".xsd","XML Schema File","XML Schema File");
			Associate(".dtd","DTD File","DTD File");
			Associate(".wsdl","Web Service Description File","Web Service Description File");
		}

		private void emd_Click(object sender, System.EventArgs e) {
			Associate(".emd","Model File","Model File");
		}

		private void xaml_Click(object sender, System.EventArgs e) {
			Associate(".xaml","XAML File","XAML File");
		}

		private void cs_Click(object sender, System.EventArgs e) {
			Associate(".cs","Csharp Code","Csharp Code");
		}

		private void aspx_Click(object sender, System.EventArgs e) {
			Associate(".aspx","ASP.NET File","ASP.NET File");
		}

		private void gif_Click(object sender, System.EventArgs e) {
			Associate(".gif","GIF Image", "GIF Image");
		}

		private void tiff_Click(object sender, System.EventArgs e) {
			Associate(".tiff","TIFF Image", "TIFF Image");
		}

		private void png_Click(object sender, System.EventArgs e) {
			Associate(".png", "PNG Image", "PNG Image");
		}

		private void dds_Click(object sender, System.EventArgs e) {
			Associate(".dds", "DDS Image", "DDS Image");
		}

		private void csv_Click(object sender, System.EventArgs e) {
			Associate(".csv", "CSV Data File", "CSV Data File");
		}

		private void x_Click(object sender, System.EventArgs e) {
			Associate(".x", "X Data File", "X Data File");
		}

		private void ini_Click(object sender, System.EventArgs e) {
			Associate(".ini", "INI File", "INI File");
		}

		private void vb_Click(object sender, System.EventArgs e) {
			Associate(".vb", "VB Code", "VB Code");
		}

		private void sql_Click(object sender, System.EventArgs e) {
			Associate(".sql", "SQL Code", "SQL Code");
		}

		private void asp_Click(object sender, System.EventArgs e) {
			Associate(".asp", "ASP Code", "ASP Code");
		}

		private void jsp_Click(object sender, System.EventArgs e) {
			Associate(".jsp", "JSP Code", "JSP Code");
		}

		private void js_Click(object sender, System.EventArgs e) {
			Associate(".js", "JS Code", "JS Code");
		}

		private void bat_Click(object sender, System.EventArgs e) {
			// .bat and .cmd get separate classes, unlike the HTML pair below.
			Associate(".bat", "BAT Script", "BAT Script");
			Associate(".cmd", "CMD Script", "CMD Script");
		}

		private void py_Click(object sender, System.EventArgs e) {
			Associate(".py", "Python Script", "Python Script");
		}

		private void HTML_Click(object sender, System.EventArgs e) {
			// Both spellings map to the "HTML Document" class and share its open command.
			Associate(".htm", "HTML Document", "HTML Document");
			Associate(".html", "HTML Document", "HTML Document");
		}

		private void css_Click(object sender, System.EventArgs e) {
			Associate(".css", "Style Sheet", "Style Sheet");
		}

		private void xsl_Click(object sender, System.EventArgs e) {
			Associate(".xsl","XML Style Sheet","XML Style Sheet");
			// .xslt gets its own class key but the same display name as .xsl. It therefore shows
			// the same type text in the shell while keeping a separate open command.
			Associate(".xslt","XML Transformation","XML Style Sheet");
		}

		private void hta_Click(object sender, System.EventArgs e) {
			Associate(".hta", "HTML Application", "HTML Application");
		}

		private void log_Click(object sender, System.EventArgs e) {
			// The class name matches what button1_Click builds from "log", so both paths write the
			// same keys.
			Associate(".log", "LOG File", "LOG File");
		}

		private void vbs_Click(object sender, System.EventArgs e) {
			// .wsf gets its own class alongside .vbs rather than sharing one.
			Associate(".vbs","VBS Script","VBS Script");
			Associate(".wsf","WSF Script","WSF Script");
		}
	}
}
