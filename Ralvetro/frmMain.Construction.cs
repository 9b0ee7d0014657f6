/*
 * Main form state and start-up for the application. The constructor takes an optional launch file,
 * records it as the current file and derives its folder, then titles the window with the product
 * name and version. GetIcon asks the Windows shell for a file type's small or large icon from the
 * path and attribute value alone. Dispose releases the designer's components before the base form
 * cleans up.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Runtime.InteropServices;



namespace Ralvetro {
	/// <summary>
	/// Summary description for frmMain.
	/// </summary>
	public partial class frmMain : System.Windows.Forms.Form {

		public string sCurrentPath = "";
		private string sLaunchFile = "";
		public string sCurrentFile = "";
		private bool bRegistered = false;
		private bool bColorDropper = false;

		private int iColorHistory = 1;
		private int ColorHistory1 = 0; private int ColorHistory2 = 0; private int ColorHistory3 = 0; private int ColorHistory4 = 0;
		private int ColorHistory5 = 0; private int ColorHistory6 = 0; private int ColorHistory7 = 0; private int ColorHistory8 = 0;
		private int ColorHistory9 = 0; private int ColorHistory10 = 0; private int ColorHistory11 = 0; private int ColorHistory12 = 0;
		private int ColorHistory13 = 0; private int ColorHistory14 = 0; private int ColorHistory15 = 0; private int ColorHistory16 = 0;

		public static Icon GetIcon(string strPath, bool bSmall) {
			SHFILEINFO info = new SHFILEINFO(true);
			// The marshalled size of the struct tells SHGetFileInfo how large the output buffer
			// is.
			int cbFileInfo = Marshal.SizeOf(info);
			SHGFI flags;
			if (bSmall)
				flags = SHGFI.Icon | SHGFI.SmallIcon | SHGFI.UseFileAttributes;
			else
				flags = SHGFI.Icon | SHGFI.LargeIcon | SHGFI.UseFileAttributes;
			// With UseFileAttributes the shell works from the name and the given attributes, so
			// the file need not exist.
			SHGetFileInfo(strPath, 256, out info, (uint)cbFileInfo, flags);
			return Icon.FromHandle(info.hIcon);
		}
		//-------------------------------------------------------------
		public string GetAppName() {
			return "Ralvetro WiseDesign - v." + Application.ProductVersion.ToString();
		}
		//-------------------------------------------------------------
		public string GetExeName() {
			return System.IO.Path.GetFileName(Application.ExecutablePath);
		}
		//-------------------------------------------------------------
		public string GetAppStatement() {
			return "Easy Authoring, Illustration, Design, and Presentation For Print and Web Publishing";
		}
		//-------------------------------------------------------------
		private int newDocumentSeed = 1;
		//-------------------------------------------------------------
		public frmMain(string sFileName) {			
			#region INIT
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			// An empty string means no file was given; the path fields then stay empty.
			if(sFileName != "") {
				sLaunchFile = sFileName;
				sCurrentFile = sFileName;
				// For "C:\Docs\card" the folder becomes "C:\Docs". A name with no backslash leaves
				// sCurrentPath empty.
				if(sCurrentFile.LastIndexOf("\\") >= 0)
					sCurrentPath = sCurrentFile.Substring(0,sCurrentFile.LastIndexOf("\\"));
			}

			this.Text = GetAppName();

			#endregion INIT
		}
		//-------------------------------------------------------------
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing ) {
			// Designer components are released only on an explicit Dispose, not from the finalizer
			// path. The base form is disposed in both cases.
			if( disposing ) {
				if(components != null) {
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
	}
}
