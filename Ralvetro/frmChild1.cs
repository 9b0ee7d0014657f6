/*
 * A child window that combines four workspaces on tabs: a writing editor, an illustration editor
 * framed by a pair of rulers, a design editor, and a publishing page that drives a local web
 * server control. The main window steers it by assigning text to Command. ChildCommand splits that
 * text on '|', looks the first field up in a freshly built table of menu strings and runs the
 * matching action, most often on the illustration editor. File Open instead picks the editor from
 * the file extension and brings its tab forward. The window caption doubles as a status line that
 * commands, zoom steps, brush sizes and mouse rectangle text all overwrite. Tab changes and focus
 * entry ask the parent frmMain to refresh its toolbars, and closing offers Save As for every
 * editor with unsaved changes.
 */
namespace Ralvetro
{
	using System;
	using System.Drawing;
	using System.Collections;
	using System.ComponentModel;
	using System.Windows.Forms;
	using DiagramControl;
	using Keyoti.RapidSpell;
	using System.IO;

	/// <summary>
	/// Summary description for frmChild1.
	/// </summary>
	public class frmChild1 : System.Windows.Forms.Form
	{
		/// <summary>
		/// Kept invisible, with merging allowed and this form as its owner.
		/// </summary>
		private TD.SandBar.MenuBar menuBar1;
		/// <summary>
		/// The tab control and its pages are public so outside code can see or set which workspace
		/// is showing. ChildCommand compares SelectedTab against these pages to route Save, Save as
		/// Web Page and Explore.
		/// </summary>
		public System.Windows.Forms.TabControl tab;
		public System.Windows.Forms.TabPage tabText;
		public System.Windows.Forms.TabPage tabImage;
		public System.Windows.Forms.TabPage tabDiagram;
		/// <summary>
		/// Besides the server settings, the publishing page hosts the server control itself. Save,
		/// Save As and Explore do nothing while it is selected.
		/// </summary>
		public System.Windows.Forms.TabPage tabServer;
		/// <summary>
		/// Holds the last full string assigned to Command, including any '|' arguments. Dispatch
		/// does not clear it.
		/// </summary>
		private string sCommand = "";
		/// <summary>
		/// Backing field for Filename. It stays empty until the property is set.
		/// </summary>
		private string filename = "";
		private System.Windows.Forms.Panel pnlText;
		/// <summary>
		/// Diagram editor. File New reloads its toolbar, File Open sends .emd files here, and
		/// OnClosing checks it first for unsaved changes.
		/// </summary>
		public DiagramControl.DiagramForm diagramForm1;
		private System.Windows.Forms.Panel pnlDiagramBackground;
		private System.Windows.Forms.Panel pnlImage;
		private System.Windows.Forms.Panel pnlDiagram;
		private System.Windows.Forms.Panel panel1;
		/// <summary>
		/// Disabled, borderless display of the port number. Only trackPort_Scroll writes to it.
		/// </summary>
		private System.Windows.Forms.TextBox txtPort;
		/// <summary>
		/// Web folder path. ServerStart reads it and ServerFolderBrowse rewrites it.
		/// </summary>
		private System.Windows.Forms.TextBox txtDirectory;
		private System.Windows.Forms.Button btnServe;
		/// <summary>
		/// Default page path. It is handed to the server when serving starts and again after a file
		/// is picked with File Browse.
		/// </summary>
		private System.Windows.Forms.TextBox txtDefaultFile;
		/// <summary>
		/// Port slider. The designer limits it to 80 through 1000 and starts it at 80, which
		/// matches the initial text of txtPort.
		/// </summary>
		private System.Windows.Forms.TrackBar trackPort;
		private System.Windows.Forms.Button btnTest;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Button button1;
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Label label2;
		/// <summary>
		/// Disabled until ServerStart runs. It copies the URL through the server control.
		/// </summary>
		private System.Windows.Forms.Button CopyURL;
		private System.Windows.Forms.Button SetDirectory;
		/// <summary>
		/// Writing editor. ChildCommand reaches it for text-like files, saves, web page export and
		/// rich text export.
		/// </summary>
		public TextForm textForm1;
		/// <summary>
		/// One dialog instance is kept for the form's lifetime, so the folder last chosen is still
		/// its SelectedPath the next time it opens.
		/// </summary>
		private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog1;
		private System.Windows.Forms.Button button2;
		/// <summary>
		/// Server control on the publishing tab. Every start, stop, URL and folder action below
		/// goes through it.
		/// </summary>
		public ServerForm serverForm1;
		private System.Windows.Forms.Panel pnlLeft;
		private System.Windows.Forms.Panel pnlTop;
		/// <summary>
		/// Illustration editor. It receives most commands, including every brush preset, filter and
		/// zoom step, and its mouse and drop events feed the caption.
		/// </summary>
		public ImageForm imageForm1;
		private System.Windows.Forms.Panel pnlCenter;
		private System.Windows.Forms.Panel panel2;
		/// <summary>
		/// The two rulers frame the illustration editor. SwapRuler and RulerLine_Click always
		/// change them as a pair.
		/// </summary>
		private Lyquidity.UtilityLibrary.Controls.RulerControl rulerTop;
		private Lyquidity.UtilityLibrary.Controls.RulerControl rulerLeft;
		/// <summary>
		/// Corner button where the rulers meet. A click toggles mouse tracking on both rulers.
		/// </summary>
		private System.Windows.Forms.Button RulerLine;
		
		
		public frmChild1()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			// Runs the selection handler once with null arguments so any selection-dependent state
			// starts out set.
			rtb_SelectionChanged(null, null);


		}

		/// <summary>
		/// Chains to the parameterless constructor, so the controls are built exactly as in the
		/// default case.
		/// </summary>
		public frmChild1(string rtf) : this()
		{
		}

		

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Only an explicit Dispose releases the designer's component container. A call with
			// disposing false goes straight to the base class.
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			// The base call runs whether or not disposing is true.
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmChild1));
			this.menuBar1 = new TD.SandBar.MenuBar();
			this.tab = new System.Windows.Forms.TabControl();
			this.tabText = new System.Windows.Forms.TabPage();
			this.pnlText = new System.Windows.Forms.Panel();
			this.textForm1 = new Ralvetro.TextForm();
			this.tabImage = new System.Windows.Forms.TabPage();
			this.pnlImage = new System.Windows.Forms.Panel();
			this.panel1 = new System.Windows.Forms.Panel();
			this.pnlCenter = new System.Windows.Forms.Panel();
			this.imageForm1 = new Ralvetro.ImageForm();
			this.pnlTop = new System.Windows.Forms.Panel();
			this.rulerTop = new Lyquidity.UtilityLibrary.Controls.RulerControl();
			this.pnlLeft = new System.Windows.Forms.Panel();
			this.panel2 = new System.Windows.Forms.Panel();
			this.RulerLine = new System.Windows.Forms.Button();
			this.rulerLeft = new Lyquidity.UtilityLibrary.Controls.RulerControl();
			this.tabDiagram = new System.Windows.Forms.TabPage();
			this.pnlDiagramBackground = new System.Windows.Forms.Panel();
			this.pnlDiagram = new System.Windows.Forms.Panel();
			this.diagramForm1 = new DiagramControl.DiagramForm();
			this.tabServer = new System.Windows.Forms.TabPage();
			this.button2 = new System.Windows.Forms.Button();
			this.SetDirectory = new System.Windows.Forms.Button();
			this.CopyURL = new System.Windows.Forms.Button();
			this.label2 = new System.Windows.Forms.Label();
			this.btnTest = new System.Windows.Forms.Button();
			this.btnServe = new System.Windows.Forms.Button();
			this.button1 = new System.Windows.Forms.Button();
			this.trackPort = new System.Windows.Forms.TrackBar();
			this.txtDefaultFile = new System.Windows.Forms.TextBox();
			this.txtDirectory = new System.Windows.Forms.TextBox();
			this.txtPort = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.serverForm1 = new Ralvetro.ServerForm();
			this.folderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
			this.tab.SuspendLayout();
			this.tabText.SuspendLayout();
			this.pnlText.SuspendLayout();
			this.tabImage.SuspendLayout();
			this.pnlImage.SuspendLayout();
			this.panel1.SuspendLayout();
			this.pnlCenter.SuspendLayout();
			this.pnlTop.SuspendLayout();
			this.pnlLeft.SuspendLayout();
			this.panel2.SuspendLayout();
			this.tabDiagram.SuspendLayout();
			this.pnlDiagramBackground.SuspendLayout();
			this.pnlDiagram.SuspendLayout();
			this.tabServer.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.trackPort)).BeginInit();
			this.SuspendLayout();
			// 
			// menuBar1
			// 
			this.menuBar1.AllowMerge = true;
			this.menuBar1.Guid = new System.Guid("1a345149-9a70-498d-a3f0-92bec9dc4265");
			this.menuBar1.Location = new System.Drawing.Point(0, 0);
			this.menuBar1.Name = "menuBar1";
			this.menuBar1.OwnerForm = this;
			this.menuBar1.Size = new System.Drawing.Size(824, 18);
			this.menuBar1.TabIndex = 0;
			this.menuBar1.Text = "menuBar1";
			this.menuBar1.Visible = false;
			// 
			// tab
			// 
			this.tab.Controls.Add(this.tabText);
			this.tab.Controls.Add(this.tabImage);
			this.tab.Controls.Add(this.tabDiagram);
			this.tab.Controls.Add(this.tabServer);
			this.tab.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tab.Location = new System.Drawing.Point(0, 18);
			this.tab.Name = "tab";
			this.tab.SelectedIndex = 0;
			this.tab.Size = new System.Drawing.Size(824, 580);
			this.tab.TabIndex = 1;
			this.tab.SelectedIndexChanged += new System.EventHandler(this.tab_SelectedIndexChanged);
			// 
			// tabText
			// 
			this.tabText.Controls.Add(this.pnlText);
			this.tabText.Location = new System.Drawing.Point(4, 22);
			this.tabText.Name = "tabText";
			this.tabText.Size = new System.Drawing.Size(816, 554);
			this.tabText.TabIndex = 0;
			this.tabText.Text = "Writing";
			// 
			// pnlText
			// 
			this.pnlText.Controls.Add(this.textForm1);
			this.pnlText.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlText.Location = new System.Drawing.Point(0, 0);
			this.pnlText.Name = "pnlText";
			this.pnlText.Size = new System.Drawing.Size(816, 554);
			this.pnlText.TabIndex = 0;
			this.pnlText.Paint += new System.Windows.Forms.PaintEventHandler(this.pnlText_Paint);
			// 
			// textForm1
			// 
			this.textForm1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.textForm1.Location = new System.Drawing.Point(0, 0);
			this.textForm1.Name = "textForm1";
			this.textForm1.Size = new System.Drawing.Size(816, 554);
			this.textForm1.TabIndex = 0;
			// 
			// tabImage
			// 
			this.tabImage.Controls.Add(this.pnlImage);
			this.tabImage.Location = new System.Drawing.Point(4, 22);
			this.tabImage.Name = "tabImage";
			this.tabImage.Size = new System.Drawing.Size(816, 554);
			this.tabImage.TabIndex = 1;
			this.tabImage.Text = "Illustration";
			// 
			// pnlImage
			// 
			this.pnlImage.Controls.Add(this.panel1);
			this.pnlImage.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlImage.Location = new System.Drawing.Point(0, 0);
			this.pnlImage.Name = "pnlImage";
			this.pnlImage.Size = new System.Drawing.Size(816, 554);
			this.pnlImage.TabIndex = 0;
			// 
			// panel1
			// 
			this.panel1.Controls.Add(this.pnlCenter);
			this.panel1.Controls.Add(this.pnlTop);
			this.panel1.Controls.Add(this.pnlLeft);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel1.Location = new System.Drawing.Point(0, 0);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(816, 554);
			this.panel1.TabIndex = 1;
			this.panel1.Paint += new System.Windows.Forms.PaintEventHandler(this.panel1_Paint);
			// 
			// pnlCenter
			// 
			this.pnlCenter.Controls.Add(this.imageForm1);
			this.pnlCenter.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlCenter.Location = new System.Drawing.Point(27, 27);
			this.pnlCenter.Name = "pnlCenter";
			this.pnlCenter.Size = new System.Drawing.Size(789, 527);
			this.pnlCenter.TabIndex = 6;
			// 
			// imageForm1
			// 
			this.imageForm1.AllowDrop = true;
			this.imageForm1.BackColor = System.Drawing.Color.White;
			this.imageForm1.Brush = ((byte)(0));
			this.imageForm1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.imageForm1.DownFill = ((byte)(0));
			this.imageForm1.DrawImage = ((byte)(0));
			this.imageForm1.FillShape = ((byte)(0));
			this.imageForm1.Join = ((byte)(0));
			this.imageForm1.Line = ((byte)(0));
			this.imageForm1.LineFill = ((byte)(0));
			this.imageForm1.LinePath = ((byte)(0));
			this.imageForm1.Location = new System.Drawing.Point(0, 0);
			this.imageForm1.Mode = ((byte)(0));
			this.imageForm1.Name = "imageForm1";
			this.imageForm1.Point = ((byte)(0));
			this.imageForm1.Size = new System.Drawing.Size(789, 527);
			this.imageForm1.TabIndex = 5;
			this.imageForm1.Verts = ((byte)(0));
			this.imageForm1.Load += new System.EventHandler(this.imageForm1_Load);
			this.imageForm1.MouseUp += new System.Windows.Forms.MouseEventHandler(this.imageForm1_MouseUp);
			this.imageForm1.DragDrop += new System.Windows.Forms.DragEventHandler(this.imageForm1_DragDrop);
			this.imageForm1.MouseMove += new System.Windows.Forms.MouseEventHandler(this.imageForm1_MouseMove);
			// 
			// pnlTop
			// 
			this.pnlTop.Controls.Add(this.rulerTop);
			this.pnlTop.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlTop.Location = new System.Drawing.Point(27, 0);
			this.pnlTop.Name = "pnlTop";
			this.pnlTop.Size = new System.Drawing.Size(789, 27);
			this.pnlTop.TabIndex = 4;
			// 
			// rulerTop
			// 
			this.rulerTop.BackColor = System.Drawing.SystemColors.Control;
			this.rulerTop.DivisionMarkFactor = 5;
			this.rulerTop.Divisions = 10;
			this.rulerTop.ForeColor = System.Drawing.Color.Black;
			this.rulerTop.Location = new System.Drawing.Point(-1, 0);
			this.rulerTop.MajorInterval = 100;
			this.rulerTop.MiddleMarkFactor = 3;
			this.rulerTop.MouseTrackingOn = false;
			this.rulerTop.Name = "rulerTop";
			this.rulerTop.Orientation = Lyquidity.UtilityLibrary.Controls.enumOrientation.Horizontal;
			this.rulerTop.RulerAlignment = Lyquidity.UtilityLibrary.Controls.enumRulerAlignment.BottomRight;
			this.rulerTop.ScaleMode = Lyquidity.UtilityLibrary.Controls.enumScaleMode.Inches;
			this.rulerTop.Size = new System.Drawing.Size(3000, 27);
			this.rulerTop.StartValue = 0;
			this.rulerTop.TabIndex = 0;
			this.rulerTop.Text = "rulerControl1";
			this.rulerTop.VerticalNumbers = true;
			this.rulerTop.ZoomFactor = 1;
			this.rulerTop.Click += new System.EventHandler(this.rulerTop_Click);
			this.rulerTop.MouseUp += new System.Windows.Forms.MouseEventHandler(this.rulerTop_MouseUp);
			// 
			// pnlLeft
			// 
			this.pnlLeft.Controls.Add(this.panel2);
			this.pnlLeft.Controls.Add(this.rulerLeft);
			this.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left;
			this.pnlLeft.Location = new System.Drawing.Point(0, 0);
			this.pnlLeft.Name = "pnlLeft";
			this.pnlLeft.Size = new System.Drawing.Size(27, 554);
			this.pnlLeft.TabIndex = 3;
			// 
			// panel2
			// 
			this.panel2.Controls.Add(this.RulerLine);
			this.panel2.Dock = System.Windows.Forms.DockStyle.Top;
			this.panel2.Location = new System.Drawing.Point(0, 0);
			this.panel2.Name = "panel2";
			this.panel2.Size = new System.Drawing.Size(27, 27);
			this.panel2.TabIndex = 1;
			// 
			// RulerLine
			// 
			this.RulerLine.Location = new System.Drawing.Point(1, 1);
			this.RulerLine.Name = "RulerLine";
			this.RulerLine.Size = new System.Drawing.Size(25, 25);
			this.RulerLine.TabIndex = 0;
			this.RulerLine.Click += new System.EventHandler(this.RulerLine_Click);
			// 
			// rulerLeft
			// 
			this.rulerLeft.BackColor = System.Drawing.SystemColors.Control;
			this.rulerLeft.DivisionMarkFactor = 5;
			this.rulerLeft.Divisions = 10;
			this.rulerLeft.ForeColor = System.Drawing.Color.Black;
			this.rulerLeft.Location = new System.Drawing.Point(0, 26);
			this.rulerLeft.MajorInterval = 100;
			this.rulerLeft.MiddleMarkFactor = 3;
			this.rulerLeft.MouseTrackingOn = false;
			this.rulerLeft.Name = "rulerLeft";
			this.rulerLeft.Orientation = Lyquidity.UtilityLibrary.Controls.enumOrientation.Vertical;
			this.rulerLeft.RulerAlignment = Lyquidity.UtilityLibrary.Controls.enumRulerAlignment.BottomRight;
			this.rulerLeft.ScaleMode = Lyquidity.UtilityLibrary.Controls.enumScaleMode.Inches;
			this.rulerLeft.Size = new System.Drawing.Size(27, 2048);
			this.rulerLeft.StartValue = 0;
			this.rulerLeft.TabIndex = 0;
			this.rulerLeft.Text = "rulerControl2";
			this.rulerLeft.VerticalNumbers = true;
			this.rulerLeft.ZoomFactor = 1;
			this.rulerLeft.Click += new System.EventHandler(this.rulerControl2_Click);
			this.rulerLeft.MouseUp += new System.Windows.Forms.MouseEventHandler(this.rulerLeft_MouseUp);
			// 
			// tabDiagram
			// 
			this.tabDiagram.Controls.Add(this.pnlDiagramBackground);
			this.tabDiagram.Location = new System.Drawing.Point(4, 22);
			this.tabDiagram.Name = "tabDiagram";
			this.tabDiagram.Size = new System.Drawing.Size(816, 554);
			this.tabDiagram.TabIndex = 2;
			this.tabDiagram.Text = "Design";
			// 
			// pnlDiagramBackground
			// 
			this.pnlDiagramBackground.Controls.Add(this.pnlDiagram);
			this.pnlDiagramBackground.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlDiagramBackground.Location = new System.Drawing.Point(0, 0);
			this.pnlDiagramBackground.Name = "pnlDiagramBackground";
			this.pnlDiagramBackground.Size = new System.Drawing.Size(816, 554);
			this.pnlDiagramBackground.TabIndex = 1;
			// 
			// pnlDiagram
			// 
			this.pnlDiagram.Controls.Add(this.diagramForm1);
			this.pnlDiagram.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlDiagram.Location = new System.Drawing.Point(0, 0);
			this.pnlDiagram.Name = "pnlDiagram";
			this.pnlDiagram.Size = new System.Drawing.Size(816, 554);
			this.pnlDiagram.TabIndex = 0;
			// 
			// diagramForm1
			// 
			this.diagramForm1.BackColor = System.Drawing.Color.Transparent;
			this.diagramForm1.CreateFolder = true;
			this.diagramForm1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.diagramForm1.Location = new System.Drawing.Point(0, 0);
			this.diagramForm1.Name = "diagramForm1";
			this.diagramForm1.pFolderName = "c:\\Program Files\\Microsoft Visual Studio .NET 2003\\Common7\\IDE";
			this.diagramForm1.Size = new System.Drawing.Size(816, 554);
			this.diagramForm1.TabIndex = 0;
			// 
			// tabServer
			// 
			this.tabServer.BackColor = System.Drawing.SystemColors.Control;
			this.tabServer.Controls.Add(this.button2);
			this.tabServer.Controls.Add(this.SetDirectory);
			this.tabServer.Controls.Add(this.CopyURL);
			this.tabServer.Controls.Add(this.label2);
			this.tabServer.Controls.Add(this.btnTest);
			this.tabServer.Controls.Add(this.btnServe);
			this.tabServer.Controls.Add(this.button1);
			this.tabServer.Controls.Add(this.trackPort);
			this.tabServer.Controls.Add(this.txtDefaultFile);
			this.tabServer.Controls.Add(this.txtDirectory);
			this.tabServer.Controls.Add(this.txtPort);
			this.tabServer.Controls.Add(this.label1);
			this.tabServer.Controls.Add(this.label4);
			this.tabServer.Controls.Add(this.label5);
			this.tabServer.Controls.Add(this.serverForm1);
			this.tabServer.Location = new System.Drawing.Point(4, 22);
			this.tabServer.Name = "tabServer";
			this.tabServer.Size = new System.Drawing.Size(816, 554);
			this.tabServer.TabIndex = 7;
			this.tabServer.Text = "Publishing";
			this.tabServer.Click += new System.EventHandler(this.tabServer_Click);
			// 
			// button2
			// 
			this.button2.Location = new System.Drawing.Point(496, 160);
			this.button2.Name = "button2";
			this.button2.Size = new System.Drawing.Size(96, 23);
			this.button2.TabIndex = 21;
			this.button2.Text = "F&ile Browse";
			this.button2.Click += new System.EventHandler(this.button2_Click);
			// 
			// SetDirectory
			// 
			this.SetDirectory.Location = new System.Drawing.Point(496, 128);
			this.SetDirectory.Name = "SetDirectory";
			this.SetDirectory.Size = new System.Drawing.Size(96, 23);
			this.SetDirectory.TabIndex = 20;
			this.SetDirectory.Text = "&Folder Browse";
			this.SetDirectory.Click += new System.EventHandler(this.SetDirectory_Click);
			// 
			// CopyURL
			// 
			this.CopyURL.Enabled = false;
			this.CopyURL.Location = new System.Drawing.Point(288, 240);
			this.CopyURL.Name = "CopyURL";
			this.CopyURL.TabIndex = 19;
			this.CopyURL.Text = "&Copy URL";
			this.CopyURL.Click += new System.EventHandler(this.CopyURL_Click);
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(8, 8);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(192, 23);
			this.label2.TabIndex = 18;
			this.label2.Text = "Personal Web Server:";
			// 
			// btnTest
			// 
			this.btnTest.Enabled = false;
			this.btnTest.Location = new System.Drawing.Point(368, 240);
			this.btnTest.Name = "btnTest";
			this.btnTest.TabIndex = 6;
			this.btnTest.Text = "&Browse";
			this.btnTest.Click += new System.EventHandler(this.btnTest_Click);
			// 
			// btnServe
			// 
			this.btnServe.Location = new System.Drawing.Point(208, 240);
			this.btnServe.Name = "btnServe";
			this.btnServe.TabIndex = 3;
			this.btnServe.Text = "&Start";
			this.btnServe.Click += new System.EventHandler(this.btnServe_Click);
			// 
			// button1
			// 
			this.button1.Location = new System.Drawing.Point(520, 240);
			this.button1.Name = "button1";
			this.button1.TabIndex = 12;
			this.button1.Text = "Stop/E&xit";
			this.button1.Click += new System.EventHandler(this.button1_Click);
			// 
			// trackPort
			// 
			this.trackPort.Location = new System.Drawing.Point(144, 184);
			this.trackPort.Maximum = 1000;
			this.trackPort.Minimum = 80;
			this.trackPort.Name = "trackPort";
			this.trackPort.Size = new System.Drawing.Size(344, 42);
			this.trackPort.TabIndex = 5;
			this.trackPort.Value = 80;
			this.trackPort.Scroll += new System.EventHandler(this.trackPort_Scroll);
			// 
			// txtDefaultFile
			// 
			this.txtDefaultFile.Location = new System.Drawing.Point(104, 160);
			this.txtDefaultFile.Name = "txtDefaultFile";
			this.txtDefaultFile.Size = new System.Drawing.Size(384, 21);
			this.txtDefaultFile.TabIndex = 4;
			this.txtDefaultFile.Text = "c:\\web\\default.htm";
			// 
			// txtDirectory
			// 
			this.txtDirectory.Location = new System.Drawing.Point(104, 128);
			this.txtDirectory.Name = "txtDirectory";
			this.txtDirectory.Size = new System.Drawing.Size(384, 21);
			this.txtDirectory.TabIndex = 2;
			this.txtDirectory.Text = "c:\\web";
			// 
			// txtPort
			// 
			this.txtPort.BackColor = System.Drawing.SystemColors.Control;
			this.txtPort.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.txtPort.Enabled = false;
			this.txtPort.Location = new System.Drawing.Point(104, 192);
			this.txtPort.Name = "txtPort";
			this.txtPort.Size = new System.Drawing.Size(64, 14);
			this.txtPort.TabIndex = 1;
			this.txtPort.Text = "80";
			this.txtPort.TextChanged += new System.EventHandler(this.txtPort_TextChanged);
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(16, 192);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(120, 23);
			this.label1.TabIndex = 7;
			this.label1.Text = "Listening Port:";
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(8, 128);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(128, 23);
			this.label4.TabIndex = 10;
			this.label4.Text = "Web Directory:";
			// 
			// label5
			// 
			this.label5.Location = new System.Drawing.Point(16, 160);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(88, 23);
			this.label5.TabIndex = 11;
			this.label5.Text = "Default Page:";
			// 
			// serverForm1
			// 
			this.serverForm1.Location = new System.Drawing.Point(8, 24);
			this.serverForm1.Name = "serverForm1";
			this.serverForm1.Size = new System.Drawing.Size(616, 96);
			this.serverForm1.TabIndex = 22;
			// 
			// frmChild1
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
			this.ClientSize = new System.Drawing.Size(824, 598);
			this.Controls.Add(this.tab);
			this.Controls.Add(this.menuBar1);
			this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = "frmChild1";
			this.Text = "frmChild1";
			this.BackColorChanged += new System.EventHandler(this.frmChild1_BackColorChanged);
			this.Enter += new System.EventHandler(this.frmChild1_Enter);
			this.Load += new System.EventHandler(this.frmChild1_Load);
			this.TextChanged += new System.EventHandler(this.frmChild1_TextChanged);
			this.tab.ResumeLayout(false);
			this.tabText.ResumeLayout(false);
			this.pnlText.ResumeLayout(false);
			this.tabImage.ResumeLayout(false);
			this.pnlImage.ResumeLayout(false);
			this.panel1.ResumeLayout(false);
			this.pnlCenter.ResumeLayout(false);
			this.pnlTop.ResumeLayout(false);
			this.pnlLeft.ResumeLayout(false);
			this.panel2.ResumeLayout(false);
			this.tabDiagram.ResumeLayout(false);
			this.pnlDiagramBackground.ResumeLayout(false);
			this.pnlDiagram.ResumeLayout(false);
			this.tabServer.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.trackPort)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
		/// <summary>
		/// Filename stores a name and copies it into the caption. Reading it returns the stored
		/// name even after other code has overwritten the caption.
		/// </summary>
		public string Filename
		{
			get{	return filename;  }
			set
			{
				filename = value;
				// Setting the file name also puts it in the window caption.
				this.Text = filename;
			}
		}
				
		/// <summary>
		/// Assigning Command is what runs a command. Setting the property dispatches it through
		/// ChildCommand.
		/// </summary>
		public string Command
		{
			// Returns the raw string last assigned, arguments included, not just the action part.
			get{	return sCommand; }	
			set
			{
				sCommand = value;
				// The command is shown in the caption before it is dispatched. Many actions below
				// then overwrite the caption with their own status.
				this.Text = sCommand;
				// Dispatch runs synchronously inside the setter. Assigning Command does not return
				// until the chosen action has finished.
				ChildCommand(value);
			}
		}

		protected override void OnClosing(CancelEventArgs e)
		{
			// The base handler runs first, so any Closing subscribers see the event before the
			// save prompts appear.
			base.OnClosing (e);

			// Each editor with unsaved changes is offered Save As in turn: diagram, then image,
			// then text. This runs on every close, whichever tab is showing.
			if (diagramForm1.GetDirty())  diagramForm1.FileSaveAs();

			// Each check is independent. A window with several dirty editors shows several Save As
			// prompts, one after another.
			if (imageForm1.GetDirty())  imageForm1.FileSaveAs();

			// The text editor's Save As takes a string argument, unlike the diagram and image
			// editors.
			if (textForm1.GetDirty()) textForm1.FileSaveAs("");
		}
	
		/// <summary>
		/// Adds nothing to the base behaviour; it only forwards the event.
		/// </summary>
		protected override void OnParentChanged(EventArgs e)
		{
			base.OnParentChanged (e);
		}

		/// <summary>
		/// Closing this way still goes through OnClosing, so the unsaved-change prompts appear.
		/// </summary>
		private void mnuFileClose_Activate(object sender, System.EventArgs e)
		{
			Close();
		}

		private void rtb_SelectionChanged(object sender, System.EventArgs e)
		{
		}

		private void rtb_TextChanged(object sender, System.EventArgs e)
		{
		}

		private void mnuEditUndo_Activate(object sender, System.EventArgs e)
		{
		}

		private void mnuEditRedo_Activate(object sender, System.EventArgs e)
		{
		}

		private void mnuEditCut_Activate(object sender, System.EventArgs e)
		{	
		}

		private void mnuEditCopy_Activate(object sender, System.EventArgs e)
		{
		}

		private void mnuEditPaste_Activate(object sender, System.EventArgs e)
		{
		}

		private void mnuEditSelectAll_Activate(object sender, System.EventArgs e)
		{
		}

		private void frmChild1_Load(object sender, System.EventArgs e)
		{
		}

		/// <summary>
		/// Every member must have a matching key in ChildCommand's table, or it can never be
		/// reached.
		/// </summary>
		private enum Commands
		{
			/// <summary>
			/// There are 81 members, one for each key that ChildCommand adds, and each member has
			/// its own case in ChildCommand's switch.
			/// </summary>
			File_New, File_Open, View_Fit_In_Window_Width, View_Fit_In_Window_Height, View_Actual_Size, View_Zoom_In,  View_Zoom_Out, File_Revert, 
			File_Rename, File_Save, File_Save_As, File_Save_as_Web_Page, File_Save_as_Rich_Text_File, File_Explore, File_Close, 
			Edit_Undo, Edit_Copy, Image_Crop, Image_Mode_Black_and_White, Image_Mode_Grayscale, Image_Mode_Transparent_GIF,
			Image_Resize, Image_Rotate_Flip_Horizontal, Image_Rotate_Flip_Vertical, Image_Rotate_Clockwise, Image_Rotate_Counter_Clockwise, 
			Image_Border,  Image_Adjustments_Brightness,  Image_Adjustments_Contrast, Image_Adjustments_Color, Image_Adjustments_Gamma, 
			Image_Adjustments_Invert,  Process_Optical_Character_Recognition,  Process_Edges_Emboss, Process_Edges_Orientation, 
			Process_Edges_Threshold, Process_Edges_Vertical, Process_Edges_Horizontal, Process_Edges_Smooth, Process_Edges_Sharp, 
			Filter_Blur, Filter_Smooth, Filter_Sharpen, Filter_Sharpen_Edges, Eraser_Hard, Eraser_Soft, Air_Brush, Air_Sprayer, 
			Brush_Fan, Brush_Round_1, Brush_Round_2, Brush_Round_3, Brush_Japanese, Brush_Squirrel_Mop, Brush_Squirrel_Wide, 
			Brush_Filbert_Curved, Brush_Filbert_Tongue, Brush_Wash_1, Brush_Wash_2, Knife_Diamond, Knife_Trowel, Pencil_Colored, 
			Pencil_Black, Pen_Dip, Pen_Rollerball, Pen_Technical, Clay, Scratch, Select, 
			Model_Rectangle,  Increase_Diameter, Decrease_Diameter, Increase_Length, Decrease_Length, 
			Increase_Diameter_Large,  Decrease_Diameter_Large, Increase_Length_Large, Decrease_Length_Large,
			Model_Ray_Cast, Model_Splines, Model_Complex
		};

		/// <summary>
		/// Public, so the main window can call it directly as well as through Command. A direct
		/// call leaves sCommand and the caption untouched, unlike the Command setter.
		/// </summary>
		public void ChildCommand(string Cmd)
		{
			// The table is rebuilt on every call, so each command pays for building all of these
			// entries. Capacity 162 with load factor 0.5 leaves room for the keys added below.
			System.Collections.Hashtable htCommands = new Hashtable(162, .5f);

			// Each key here must equal the menu text sent by the main window. Hashtable.Add throws
			// on a duplicate key, so a new command needs a unique string.
			htCommands.Add("File New",  Commands.File_New);
			htCommands.Add("File Open",  Commands.File_Open);
			htCommands.Add("View Fit In Window Width",  Commands.View_Fit_In_Window_Width);
			htCommands.Add("View Fit In Window Height",  Commands.View_Fit_In_Window_Height);
			htCommands.Add("View Actual Size",  Commands.View_Actual_Size);
			htCommands.Add("View Zoom In",  Commands.View_Zoom_In);
			htCommands.Add("View Zoom Out",  Commands.View_Zoom_Out);

			htCommands.Add("File Revert",  Commands.File_Revert);
			htCommands.Add("File Rename",  Commands.File_Rename);
			htCommands.Add("File Save",  Commands.File_Save);
			htCommands.Add("File Save As",  Commands.File_Save_As);
			htCommands.Add("File Save as Web Page",  Commands.File_Save_as_Web_Page);
			htCommands.Add("File Save as Rich Text File",  Commands.File_Save_as_Rich_Text_File);
			htCommands.Add("File Explore",  Commands.File_Explore);
			htCommands.Add("File Close",  Commands.File_Close);

			htCommands.Add("Edit Undo",  Commands.Edit_Undo);
			htCommands.Add("Edit Copy",  Commands.Edit_Copy);

			htCommands.Add("Image Crop",  Commands.Image_Crop);
			htCommands.Add("Image Mode Black and White",  Commands.Image_Mode_Black_and_White);
			htCommands.Add("Image Mode Grayscale",  Commands.Image_Mode_Grayscale);
			htCommands.Add("Image Mode Transparent GIF",  Commands.Image_Mode_Transparent_GIF);
			htCommands.Add("Image Resize",  Commands.Image_Resize);
			htCommands.Add("Image Rotate Flip Horizontal",  Commands.Image_Rotate_Flip_Horizontal);
			htCommands.Add("Image Rotate Flip Vertical",  Commands.Image_Rotate_Flip_Vertical);
			htCommands.Add("Image Rotate Clockwise",  Commands.Image_Rotate_Clockwise);
			htCommands.Add("Image Rotate Counter Clockwise",  Commands.Image_Rotate_Counter_Clockwise);
			htCommands.Add("Image Border",  Commands.Image_Border);
			htCommands.Add("Image Adjustments Brightness",  Commands.Image_Adjustments_Brightness);
			htCommands.Add("Image Adjustments Contrast",  Commands.Image_Adjustments_Contrast);
			htCommands.Add("Image Adjustments Color",  Commands.Image_Adjustments_Color);
			htCommands.Add("Image Adjustments Gamma",  Commands.Image_Adjustments_Gamma);
			htCommands.Add("Image Adjustments Invert",  Commands.Image_Adjustments_Invert);

			htCommands.Add("Process Optical Character Recognition",  Commands.Process_Optical_Character_Recognition);
			htCommands.Add("Process Edges Emboss",  Commands.Process_Edges_Emboss);
			htCommands.Add("Process Edges Orientation",  Commands.Process_Edges_Orientation);
			htCommands.Add("Process Edges Threshold",  Commands.Process_Edges_Threshold);
			htCommands.Add("Process Edges Vertical",  Commands.Process_Edges_Vertical);
			htCommands.Add("Process Edges Horizontal",  Commands.Process_Edges_Horizontal);
			htCommands.Add("Process Edges Smooth",  Commands.Process_Edges_Smooth);
			htCommands.Add("Process Edges Sharp",  Commands.Process_Edges_Sharp);

			htCommands.Add("Filter Blur",  Commands.Filter_Blur);
			htCommands.Add("Filter Smooth",  Commands.Filter_Smooth);
			htCommands.Add("Filter Sharpen",  Commands.Filter_Sharpen);
			htCommands.Add("Filter Sharpen Edges",  Commands.Filter_Sharpen_Edges);

			htCommands.Add("Eraser Hard",  Commands.Eraser_Hard);
			htCommands.Add("Eraser Soft",  Commands.Eraser_Soft);
			htCommands.Add("Air Brush",  Commands.Air_Brush);
			htCommands.Add("Air Sprayer",  Commands.Air_Sprayer);
			htCommands.Add("Brush Fan",  Commands.Brush_Fan);
			htCommands.Add("Brush Round 1",  Commands.Brush_Round_1);
			htCommands.Add("Brush Round 2",  Commands.Brush_Round_2);
			htCommands.Add("Brush Round 3",  Commands.Brush_Round_3);
			htCommands.Add("Brush Japanese",  Commands.Brush_Japanese);
			htCommands.Add("Brush Squirrel Mop",  Commands.Brush_Squirrel_Mop);
			htCommands.Add("Brush Squirrel Wide",  Commands.Brush_Squirrel_Wide);
			htCommands.Add("Brush Filbert Curved",  Commands.Brush_Filbert_Curved);
			htCommands.Add("Brush Filbert Tongue",  Commands.Brush_Filbert_Tongue);
			htCommands.Add("Brush Wash 1",  Commands.Brush_Wash_1);
			htCommands.Add("Brush Wash 2",  Commands.Brush_Wash_2);
			htCommands.Add("Knife Diamond",  Commands.Knife_Diamond);
			htCommands.Add("Knife Trowel",  Commands.Knife_Trowel);
			htCommands.Add("Pencil Colored",  Commands.Pencil_Colored);
			htCommands.Add("Pencil Black",  Commands.Pencil_Black);
			htCommands.Add("Pen Dip",  Commands.Pen_Dip);
			htCommands.Add("Pen Rollerball",  Commands.Pen_Rollerball);
			htCommands.Add("Pen Technical",  Commands.Pen_Technical);
			htCommands.Add("Clay",  Commands.Clay);
			htCommands.Add("Scratch",  Commands.Scratch);
			htCommands.Add("Select",  Commands.Select);

			htCommands.Add("Model Rectangle",  Commands.Model_Rectangle);
			htCommands.Add("Increase Diameter",  Commands.Increase_Diameter);
			htCommands.Add("Decrease Diameter",  Commands.Decrease_Diameter);
			htCommands.Add("Increase Length",  Commands.Increase_Length);
			htCommands.Add("Decrease Length",  Commands.Decrease_Length);
			htCommands.Add("Increase Diameter Large",  Commands.Increase_Diameter_Large);
			htCommands.Add("Decrease Diameter Large",  Commands.Decrease_Diameter_Large);
			htCommands.Add("Increase Length Large",  Commands.Increase_Length_Large);
			htCommands.Add("Decrease Length Large",  Commands.Decrease_Length_Large);

			htCommands.Add("Model Ray Cast",  Commands.Model_Ray_Cast);
			htCommands.Add("Model Splines",  Commands.Model_Splines);
			// That makes 81 keys in all, exactly half the table's initial capacity of 162.
			htCommands.Add("Model Complex",  Commands.Model_Complex);

			// The command string is split on '|'. Only the first field, trimmed, picks the action.
			// Later fields are arguments that some actions read.
			string[] saCmd = Cmd.Split("|".ToCharArray());
			// Trimming drops spaces around the action only. For example, "View Zoom In |" splits
			// into "View Zoom In " and "", and the first field trims to "View Zoom In".
			string sAction = saCmd[0].Trim();
			// Hashtable string keys are case-sensitive, so the action text must match a key
			// exactly, including spacing.
			object oCommand = htCommands[sAction];
			// An unknown or empty action does nothing and returns quietly.
			if (oCommand == null) return;
			// The table stores boxed enum values, so casting a found entry back to Commands always
			// succeeds.
			Commands c = (Commands)oCommand;

			// These three locals are assigned only in the File Open case.
			string FilePrefix;	string FilePath; string FileExt;
			
			switch(c)
			{
				case Commands.File_New:
					// File New goes to the illustration editor and then reloads the diagram
					// toolbar. The text editor is not called.
					imageForm1.FileNew();
					// The toolbar folder is found by replacing the executable's file name in its
					// own path.
					diagramForm1.pFolderName = Application.ExecutablePath.Replace(System.IO.Path.GetFileName(Application.ExecutablePath), "Toolbars\\");
					// For an executable at C:\App\R.exe, the name R.exe is replaced, giving
					// C:\App\Toolbars\ as the folder and C:\App\Toolbars\Templates.emd as the
					// toolbar file. The folder is set before the toolbar is loaded.
					diagramForm1.LoadToolbar(Application.ExecutablePath.Replace(System.IO.Path.GetFileName(Application.ExecutablePath), "Toolbars\\Templates.emd"));
					break;
				// Without a '|' argument saCmd has only one element, so reading saCmd[1] throws
				// IndexOutOfRangeException.
				case Commands.File_Open:
					// File Open expects the form "File Open|path". The path is the second '|'
					// field, trimmed.
					FilePath = saCmd[1].Trim();
					// The extension is whatever follows the last dot, lowercased. For example,
					// "C:\docs\Pic.JPG" gives the prefix "C:\docs\Pic." and the extension "jpg".
					// The comparisons below are against lowercase names without the dot.
					FilePrefix = FilePath.Substring(0, FilePath.LastIndexOf(".") + 1);
					// If the path has no dot, LastIndexOf gives -1, the prefix is empty, and the
					// whole lowercased path becomes the extension. That matches none of the lists
					// below.
					FileExt = FilePath.Substring(FilePrefix.Length).ToLower();
					// Text-like files open in the writing editor and bring its tab forward. The
					// early return skips the trailing break.
					if(FileExt == "txt" | FileExt == "aspx" | FileExt == "cs")
					{
						textForm1.LoadFile(FilePath);
						tab.SelectedTab = tabText;
						return;
					}
					// Raster image extensions open in the illustration editor. Both "tif" and
					// "tiff" are accepted.
					if(FileExt == "bmp" | FileExt == "jpg" | FileExt == "gif" | FileExt == "png" | FileExt == "tiff" | FileExt == "tif")
					{
						imageForm1.FileOpen(FilePath);
						tab.SelectedTab = tabImage;
						return;
					}
					// Diagram files open in the design editor.
					if(FileExt == "emd")
					{
						diagramForm1.FileOpen(FilePath);
						tab.SelectedTab = tabDiagram;
						return;
					}
						
					// A file with any other extension is ignored without a message.
					break;
				// The view commands act on the illustration editor whichever tab is showing.
				case Commands.View_Fit_In_Window_Width:
					imageForm1.ViewFitInWindowWidth();
					break;
				case Commands.View_Fit_In_Window_Height:
					imageForm1.ViewFitInWindowHeight();
					break;
				case Commands.View_Actual_Size:
					imageForm1.ViewActualSize();
					break;
				case Commands.View_Zoom_In:
					// Each zoom step is 0.05. The caption then shows the resulting zoom amount.
					imageForm1.ViewZoomIn(.05f);
					// The caption shows GetZoomAmount's value through ToString, with no rounding
					// or unit added.
					this.Text = "Zoom " + imageForm1.GetZoomAmount().ToString();
					break;
				case Commands.View_Zoom_Out:
					imageForm1.ViewZoomOut(.05f);
					this.Text = "Zoom " + imageForm1.GetZoomAmount().ToString();
					break;

				// Revert and Rename go to the illustration editor whatever tab is selected.
				case Commands.File_Revert:
					imageForm1.FileRevert();
					break;
				// After renaming, the caption is refreshed from the editor's file name.
				case Commands.File_Rename:
					imageForm1.FileRename();
					this.Text = imageForm1.GetFilename();
					break;
				// Save goes to whichever editor's tab is selected. On the publishing tab it does
				// nothing.
				case Commands.File_Save:
					if(tab.SelectedTab == tabImage)
					{
						imageForm1.FileSave();
						break;
					}
					if(tab.SelectedTab == tabText)
					{
						textForm1.FileSave("");
						break;
					}
					if(tab.SelectedTab == tabDiagram)
					{
						diagramForm1.FileSave();
						break;
					}
					break;
				// Save As only acts on the illustration tab.
				case Commands.File_Save_As:
					if(tab.SelectedTab == tabImage)
					{
						imageForm1.FileSaveAs();
						break;
					}
					break;
				// Web page export exists for the image and text editors only. Both write with the
				// ".htm" extension.
				case Commands.File_Save_as_Web_Page:
					if(tab.SelectedTab == tabImage)
					{
						// The image editor is given the extension with its dot and the text editor
						// without it, so each call keeps the form its editor takes.
						imageForm1.FileSaveasWebPage(".htm");
						break;
					}
					if(tab.SelectedTab == tabText)
					{
						textForm1.FileSaveasWebPage("htm");
						break;
					}
					break;
				// Rich text export goes to the text editor from any tab.
				case Commands.File_Save_as_Rich_Text_File:
					textForm1.FileSaveasRichTextFile();
					break;
				// Like Save as Web Page, Explore has no branch for the design tab, so it does
				// nothing there or on the publishing tab.
				case Commands.File_Explore:
					if(tab.SelectedTab == tabImage)
					{
						imageForm1.FileExplore();
						break;
					}
					if(tab.SelectedTab == tabText)
					{
						textForm1.FileExplore();
						break;
					}
					break;
				// Close starts the closing sequence, so OnClosing's save prompts run before the
				// window goes away.
				case Commands.File_Close:
					Close();
					break;
			
				// Undo and Copy reach only the illustration editor, even when another tab is
				// selected.
				case Commands.Edit_Undo:
					imageForm1.EditUndo();
					break;
				case Commands.Edit_Copy:
					imageForm1.EditCopy();
					break;

				case Commands.Image_Crop:
					// The caption shows a wait message while the crop resamples. It is then
					// restored to the file name.
					this.Text = "Please Wait - Resampling New Cropped Document...";
					imageForm1.ImageCrop();
					this.Text = imageForm1.GetFilename();
					break;
				// From here through Filter Sharpen Edges, each case makes one call without
				// arguments to the illustration editor and leaves the caption unchanged.
				case Commands.Image_Mode_Black_and_White:
					imageForm1.ImageModeBlackandWhite();
					break;
				case Commands.Image_Mode_Grayscale:
					imageForm1.ImageModeGrayscale();
					break;
				case Commands.Image_Mode_Transparent_GIF:
					imageForm1.ImageModeTransparentGIF();
					break;
				case Commands.Image_Resize:
					imageForm1.ImageResize();
					break;
				case Commands.Image_Rotate_Flip_Horizontal:
					imageForm1.ImageRotateFlipHorizontal();
					break;
				case Commands.Image_Rotate_Flip_Vertical:
					imageForm1.ImageRotateFlipVertical();
					break;
				case Commands.Image_Rotate_Clockwise:
					imageForm1.ImageRotateClockwise();
					break;
				case Commands.Image_Rotate_Counter_Clockwise:
					imageForm1.ImageRotateCounterClockwise();
					break;
				case Commands.Image_Border:
					imageForm1.ImageBorder();
					break;
				case Commands.Image_Adjustments_Brightness:
					imageForm1.ImageAdjustmentsBrightness();
					break;
				case Commands.Image_Adjustments_Contrast:
					imageForm1.ImageAdjustmentsContrast();
					break;
				case Commands.Image_Adjustments_Color:
					imageForm1.ImageAdjustmentsColor();
					break;
				case Commands.Image_Adjustments_Gamma:
					imageForm1.ImageAdjustmentsGamma();
					break;
				case Commands.Image_Adjustments_Invert:
					imageForm1.ImageAdjustmentsInvert();
					break;
				case Commands.Process_Optical_Character_Recognition:
					imageForm1.ProcessOpticalCharacterRecognition();
					break;
				case Commands.Process_Edges_Emboss:
					imageForm1.ProcessEdgesEmboss();
					break;
				case Commands.Process_Edges_Orientation:
					imageForm1.ProcessEdgesOrientation();
					break;
				case Commands.Process_Edges_Threshold:
					imageForm1.ProcessEdgesThreshold();
					break;
				case Commands.Process_Edges_Vertical:
					imageForm1.ProcessEdgesVertical();
					break;
				case Commands.Process_Edges_Horizontal:
					imageForm1.ProcessEdgesHorizontal();
					break;
				case Commands.Process_Edges_Smooth:
					imageForm1.ProcessEdgesSmooth();
					break;
				case Commands.Process_Edges_Sharp:
					imageForm1.ProcessEdgesSharp();
					break;
					
				
				case Commands.Filter_Blur:
					imageForm1.FilterBlur();
					break;
				case Commands.Filter_Smooth:
					imageForm1.FilterSmooth();
					break;
				case Commands.Filter_Sharpen:
					imageForm1.FilterSharpen();
					break;
				case Commands.Filter_Sharpen_Edges:
					imageForm1.FilterSharpenEdges();
					break;

				// Stroke lengths are built from 20 * 18 = 360 in integer arithmetic. /4 gives 90,
				// /2 gives 180, /24 gives 15, and /4*3 gives 360/4 = 90, times 3 = 270.
				case Commands.Eraser_Hard:
					// Opacity values are passed straight through. The hard eraser pairs 20 with
					// the full length of 360, and the soft eraser pairs 50 with 90.
					imageForm1.SetDiameter(20);
					imageForm1.SetLength(20 * 18);
					imageForm1.SetOpacity(20);
					// The action text itself is passed as the draw mode, so it must match what the
					// image editor expects.
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Eraser_Soft:
					imageForm1.SetDiameter(20);
					imageForm1.SetLength(20 * 18 / 4);
					imageForm1.SetOpacity(50);
					imageForm1.SetDrawMode(sAction);
					break;
				// The air tools change only length and opacity. Diameter keeps whatever the
				// previous tool left.
				case Commands.Air_Brush:
					imageForm1.SetLength(20 * 18 / 4);
					imageForm1.SetOpacity(60);
					imageForm1.SetDrawMode(sAction);
					break;
				// The sprayer's length is 360 / 2 = 180, twice the air brush's 90.
				case Commands.Air_Sprayer:
					imageForm1.SetLength(20 * 18 / 2);
					imageForm1.SetOpacity(30);
					imageForm1.SetDrawMode(sAction);
					break;
				// Length is set twice here; the second value, 15, is the one that stays.
				case Commands.Brush_Fan:
					imageForm1.SetLength(20 * 18 / 4);
					imageForm1.SetOpacity(20);
					imageForm1.SetLength(20 * 18 / 24);
					imageForm1.SetDrawMode(sAction);
					break;
				// The caption reports width and rays after setting them, so the user sees the new
				// brush size.
				case Commands.Brush_Round_1:
					// Round 1 sets length 9 directly instead of deriving it from 360. It is the
					// only tool preset that rewrites the caption.
					imageForm1.SetDiameter(1);
					imageForm1.SetLength(9);
					imageForm1.SetDrawMode(sAction);
					this.Text = "Width: " + imageForm1.GetDiameter().ToString() + " - Rays: " + imageForm1.GetLength().ToString();
					break;
				case Commands.Brush_Round_2:
					// Round 2 and Round 3 pair diameters 3 and 6 with lengths 90 and 180. Neither
					// changes opacity, which keeps the earlier tool's value.
					imageForm1.SetDiameter(3);
					imageForm1.SetLength(20 * 18 / 4);
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Brush_Round_3:
					imageForm1.SetDiameter(6);
					imageForm1.SetLength(20 * 18 / 2);
					imageForm1.SetDrawMode(sAction);
					break;
				// Japanese gets diameter 9 with length 270. The squirrel brushes get diameter 12
				// or 30, each with the full 360.
				case Commands.Brush_Japanese:
					imageForm1.SetDiameter(9);
					imageForm1.SetLength(20 * 18 / 4 * 3);
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Brush_Squirrel_Mop:
					imageForm1.SetDiameter(12);
					imageForm1.SetLength(20 * 18);
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Brush_Squirrel_Wide:
					imageForm1.SetDiameter(30);
					imageForm1.SetLength(20 * 18);
					imageForm1.SetDrawMode(sAction);
					break;
				// These brushes change only diameter. Length carries over from the previous tool.
				case Commands.Brush_Filbert_Curved:
					imageForm1.SetDiameter(12);
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Brush_Filbert_Tongue:
					imageForm1.SetDiameter(6);
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Brush_Wash_1:
					imageForm1.SetDiameter(20);
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Brush_Wash_2:
					imageForm1.SetDiameter(40);
					imageForm1.SetDrawMode(sAction);
					break;
				
				// These tools pass only the action name. Size and opacity stay as they were.
				case Commands.Knife_Diamond:
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Knife_Trowel:
					imageForm1.SetDrawMode(sAction);
					break;
				
				case Commands.Pencil_Colored:
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Pencil_Black:
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Pen_Dip:
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Pen_Rollerball:
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Pen_Technical:
					imageForm1.SetDrawMode(sAction);
					break;
				case Commands.Clay:
					imageForm1.SetDrawMode(sAction);
					break;
				
				case Commands.Scratch:
					imageForm1.SetDrawMode(sAction);
					break;
				
				case Commands.Select:
					imageForm1.SetDrawMode(sAction);
					break;
				

				// The model commands hand off to the illustration editor without changing any size
				// settings.
				case Commands.Model_Rectangle:
					imageForm1.ModelRectangle();
					break;
				// Small steps change size by 1 and large steps by 10. Each step refreshes the
				// width and rays shown in the caption.
				case Commands.Increase_Diameter:
					// The caption is rebuilt from GetDiameter and GetLength after the change, so
					// it shows the values the editor now holds rather than the requested step.
					imageForm1.IncreaseDiameter(1);
					this.Text = "Width: " + imageForm1.GetDiameter().ToString() + " - Rays: " + imageForm1.GetLength().ToString();
					break;
				case Commands.Decrease_Diameter:
					imageForm1.DecreaseDiameter(1);
					this.Text = "Width: " + imageForm1.GetDiameter().ToString() + " - Rays: " + imageForm1.GetLength().ToString();
					break;
				case Commands.Increase_Length:
					imageForm1.IncreaseLength(1);
					this.Text = "Width: " + imageForm1.GetDiameter().ToString() + " - Rays: " + imageForm1.GetLength().ToString();
					break;
				case Commands.Decrease_Length:
					imageForm1.DecreaseLength(1);
					this.Text = "Width: " + imageForm1.GetDiameter().ToString() + " - Rays: " + imageForm1.GetLength().ToString();
					break;
	
				// Same pattern with a step of 10. For example, from a diameter of 12, Increase
				// Diameter Large asks the editor to raise it by 10.
				case Commands.Increase_Diameter_Large:
					imageForm1.IncreaseDiameter(10);
					this.Text = "Width: " + imageForm1.GetDiameter().ToString() + " - Rays: " + imageForm1.GetLength().ToString();
					break;
				case Commands.Decrease_Diameter_Large:
					imageForm1.DecreaseDiameter(10);
					this.Text = "Width: " + imageForm1.GetDiameter().ToString() + " - Rays: " + imageForm1.GetLength().ToString();
					break;
				case Commands.Increase_Length_Large:
					imageForm1.IncreaseLength(10);
					this.Text = "Width: " + imageForm1.GetDiameter().ToString() + " - Rays: " + imageForm1.GetLength().ToString();
					break;
				case Commands.Decrease_Length_Large:
					imageForm1.DecreaseLength(10);
					this.Text = "Width: " + imageForm1.GetDiameter().ToString() + " - Rays: " + imageForm1.GetLength().ToString();
					break;
				
				case Commands.Model_Ray_Cast:
					imageForm1.ModelRayCast();
					break;
				case Commands.Model_Splines:
					imageForm1.ModelSplines();
					break;
				case Commands.Model_Complex:
					imageForm1.ModelComplex();
					break;

			}

		}

		private void frmChild1_TextChanged(object sender, System.EventArgs e)
		{
		}

		private void webForm1_KeyUp(object sender, System.Windows.Forms.KeyEventArgs e)
		{
		}

		private void threeDForm1_KeyUp(object sender, System.Windows.Forms.KeyEventArgs e)
		{
		}

		private void threeDForm1_KeyUp_1(object sender, System.Windows.Forms.KeyEventArgs e)
		{
		}


		/// <summary>
		/// The button handlers only forward to public methods, so the main window can run the same
		/// server actions without the buttons.
		/// </summary>
		private void btnServe_Click(object sender, System.EventArgs e)
		{
			ServerStart();
		}

		public void ServerStart()
		{
			// The port comes from the track bar, which is limited to 80 to 1000. The server starts
			// before the default file is set.
			serverForm1.StartServer(trackPort.Value, txtDirectory.Text);
			serverForm1.SetDefaultFile(txtDefaultFile.Text);
			// Browse and Copy URL start disabled in the designer and become usable only here.
			btnTest.Enabled = true;
			CopyURL.Enabled = true;
			// The port slider is locked once serving starts, so the port shown stays the one in
			// use.
			trackPort.Enabled = false;
			// Pumps pending messages so the newly enabled buttons repaint at once.
			Application.DoEvents();
		}

		private void trackPort_Scroll(object sender, System.EventArgs e)
		{
			// The port text box only mirrors the slider value. It is disabled, so the slider is
			// the only way to change it.
			txtPort.Text = trackPort.Value.ToString();
		}

		private void btnTest_Click(object sender, System.EventArgs e)
		{
			ServerBrowse();
		}

		public void ServerBrowse()
		{
			// The URL is whatever the server control reports, and it is passed to Browse
			// unchanged.
			string sURL = serverForm1.GetServerURL();
			Browse(sURL);
		}

		public void Browse(string sURL)
		{
			// Any failure to launch the URL, such as having no handler, is swallowed without a
			// message.
			try 
			{
				// Process.Start with a URL string asks the shell to open it with its registered
				// handler, usually the default browser.
				System.Diagnostics.Process.Start(sURL);
			}
			catch 
			{	}
		}

		private void button1_Click(object sender, System.EventArgs e)
		{
			ServerStop();
		}

		public void ServerStop()
		{
			// Only the server control is told to stop. The slider, Browse and Copy URL keep the
			// states ServerStart gave them.
			serverForm1.StopServer();
		}

		private void tabServer_Click(object sender, System.EventArgs e)
		{
		}

		private void txtPort_TextChanged(object sender, System.EventArgs e)
		{
		}

		private void textForm1_Load(object sender, System.EventArgs e)
		{
		
		}

		private void captureForm1_Load(object sender, System.EventArgs e)
		{
		
		}

		private void captureForm1_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
		
		}

		private void imageForm1_Load(object sender, System.EventArgs e)
		{
		}

		private void imageForm1_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// After a drop, the caption takes the dropped file's name from the editor.
			this.Text = imageForm1.GetFilename();
		}

		private void imageForm1_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			string s = imageForm1.GetRectangleInfo();
			// An empty string means there is no rectangle to report, so the current caption is
			// kept.
			if(s != "") this.Text = s;
		}

		private void imageForm1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			string s = imageForm1.GetRectangleInfo();
			// Same rule as MouseUp: the caption only changes while there is rectangle text to
			// show.
			if(s != "") this.Text = s;
		}

		private void frmChild1_BackColorChanged(object sender, System.EventArgs e)
		{
			
			// The form's back colour is passed on to the image editor as its current colour.
			imageForm1.SetColor(this.BackColor);
		}

		private void tab_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// ParentForm must be a frmMain. A different parent makes the cast throw, and no parent
			// leaves it null.
			frmMain frmParentForm = (frmMain)ParentForm;
			// This also fires when ChildCommand's File Open changes SelectedTab, so the toolbars
			// follow a file-driven tab switch as well.
			frmParentForm.UpdateToolbars();

		}

		private void frmChild1_MdiChildActivate(object sender, System.EventArgs e)
		{
			
		}

		private void frmChild1_MouseEnter(object sender, System.EventArgs e)
		{
			// Same toolbar refresh as on a tab change, with the same cast to frmMain.
			frmMain frmParentForm = (frmMain)ParentForm;
			frmParentForm.UpdateToolbars();
		}

		private void frmChild1_Enter(object sender, EventArgs e)
		{
			// Entering the window refreshes the parent's toolbars, so they match this window's
			// current tab when focus moves between windows.
			frmMain frmParentForm = (frmMain)ParentForm;
			frmParentForm.UpdateToolbars();
		}

		private void CopyURL_Click(object sender, System.EventArgs e)
		{
			ServerCopyUrl();
		}

		public void ServerCopyUrl()
		{
			// Copying the URL is left to the server control's own copy action.
			serverForm1.EditCopy();
		}

		public void SetDirectory_Click(object sender, System.EventArgs e)
		{
			ServerFolderBrowse();
		}

		public void ServerFolderBrowse()
		{
			// The directory changes only when the dialog returns OK. The text box and the server
			// are updated together.
			if(folderBrowserDialog1.ShowDialog()==DialogResult.OK)
			{
				// The server is given the text box value just set, so the field and the server
				// hold the same folder.
				txtDirectory.Text = folderBrowserDialog1.SelectedPath;
				serverForm1.SetBaseDirectory(txtDirectory.Text);
			}
		}


		private void radianceForm2_Load(object sender, System.EventArgs e)
		{
		
		}

		private void pnlText_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
		
		}

		private void button2_Click(object sender, System.EventArgs e)
		{
			ServerFileBrowse();
		}

		public void ServerFileBrowse()
		{
			// A new dialog is built on each call, so filter, title and start file are set fresh
			// every time.
			OpenFileDialog openFileDialog1 = new OpenFileDialog();
            
			
			// A single filter entry covers all the listed web file types at once.
			openFileDialog1.Filter = "Web files|*.htm;*.pdf;*.jpg;*.jpeg;*.gif;*.bmp;*.png;*.emf" ;
			openFileDialog1.DefaultExt = ".htm";
			openFileDialog1.Title = "Add Image File";
			openFileDialog1.AddExtension = true;
			openFileDialog1.ShowHelp  = false ;
			// The dialog starts at default.htm inside the current web directory.
			openFileDialog1.FileName = txtDirectory.Text + "\\default.htm";
			
			
            
			// Cancelling leaves the text box and the server's default file as they were. For
			// example, with c:\web in the directory box, the dialog proposes c:\web\default.htm.
			if(openFileDialog1.ShowDialog() == DialogResult.OK)
			{
				// The chosen file becomes both the shown and the served default page.
				txtDefaultFile.Text = openFileDialog1.FileName;
				serverForm1.SetDefaultFile(openFileDialog1.FileName);
			}
		}

		private void panel1_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
		
		}

		private void rulerControl2_Click(object sender, System.EventArgs e)
		{
		
		}

		private void rulerTop_Click(object sender, System.EventArgs e)
		{
		
		}

		/// <summary>
		/// Releasing the mouse on either ruler cycles the unit.
		/// </summary>
		private void rulerTop_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			SwapRuler();
		}

		/// <summary>
		/// Each click advances both rulers one step: Inches, Millimeters, Centimeters, Pixels, then
		/// back to Inches. The top ruler's mode decides the step, so both rulers always share one
		/// mode.
		/// </summary>
		private void SwapRuler()
		{
			// A mode outside these four cases matches nothing and leaves both rulers unchanged.
			switch(rulerTop.ScaleMode)
			{
				// For example, from Centimeters a click gives Pixels, and three more clicks pass
				// through Inches and Millimeters back to Centimeters.
				case Lyquidity.UtilityLibrary.Controls.enumScaleMode.Centimeters:
					rulerTop.ScaleMode = Lyquidity.UtilityLibrary.Controls.enumScaleMode.Pixels;
					rulerLeft.ScaleMode = Lyquidity.UtilityLibrary.Controls.enumScaleMode.Pixels;
					break;
				case Lyquidity.UtilityLibrary.Controls.enumScaleMode.Pixels:
					rulerTop.ScaleMode = Lyquidity.UtilityLibrary.Controls.enumScaleMode.Inches;
					rulerLeft.ScaleMode = Lyquidity.UtilityLibrary.Controls.enumScaleMode.Inches;
					break;
				case Lyquidity.UtilityLibrary.Controls.enumScaleMode.Inches:
					rulerTop.ScaleMode = Lyquidity.UtilityLibrary.Controls.enumScaleMode.Millimeters;
					rulerLeft.ScaleMode = Lyquidity.UtilityLibrary.Controls.enumScaleMode.Millimeters;
					break;
				case Lyquidity.UtilityLibrary.Controls.enumScaleMode.Millimeters:
					rulerTop.ScaleMode = Lyquidity.UtilityLibrary.Controls.enumScaleMode.Centimeters;
					rulerLeft.ScaleMode = Lyquidity.UtilityLibrary.Controls.enumScaleMode.Centimeters;
					break;
			}
		}

		/// <summary>
		/// The left ruler cycles the same shared mode as the top ruler, since SwapRuler reads only
		/// the top one.
		/// </summary>
		private void rulerLeft_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			SwapRuler();
		}

		private void RulerLine_Click(object sender, System.EventArgs e)
		{
			// Tracking is toggled for both rulers together, keyed off the top ruler, so they never
			// disagree.
			if(rulerTop.MouseTrackingOn)
			{
				rulerTop.MouseTrackingOn = false;
				rulerLeft.MouseTrackingOn = false;
			}
			else
			{
				rulerTop.MouseTrackingOn = true;
				rulerLeft.MouseTrackingOn = true;
			}

		}

	}
}
