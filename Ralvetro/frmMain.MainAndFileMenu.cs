/*
 * Starts the program and handles the main MDI window's startup and its File, Edit, View and Window
 * menus. Main passes the first command-line argument to the form; the Load handler then opens a
 * child window, either on the Canvas.jpg placeholder or on the launched file, loads toolbar
 * templates and the language file, sizes the window and checks the license. Most menu handlers
 * take the active frmChild1 and act on whichever tab is selected, calling its image, text, diagram
 * or server sub-form. FileNew must create a child before FileOpenLaunch runs, because
 * FileOpenLaunch casts ActiveMdiChild. The form fields sCurrentFile, sCurrentPath, layout and
 * bRegistered carry state between handlers.
 */
using System;
using System.Drawing;
using System.Collections;
using System.Diagnostics;
using System.Windows.Forms;
using System.Drawing.Imaging;
using System.IO;
using System.Reflection;

using TD.SandBar;
using Keyoti.Thesaurus;
using Keyoti.Thesaurus.Windows;

namespace Ralvetro
{
	/// <summary>
	/// Summary description for frmMain.
	/// </summary>
	public partial class frmMain : System.Windows.Forms.Form
	{

		/// <summary>
		/// Windows Forms needs a single-threaded COM apartment for common dialogs, the clipboard
		/// and drag and drop, all of which the child forms use.
		/// </summary>
		[STAThread]
		static void Main(string[] Args)
		{

			string sLaunchArgument = null;

			// Only the first argument is used and any others are ignored; with no arguments the
			// form gets an empty string, which the Load handler takes to mean "open the
			// placeholder canvas".
			if(Args.Length > 0)
			{
				sLaunchArgument = Args[0];
				Application.Run(new frmMain(sLaunchArgument));
			}
			else
			{
				Application.Run(new frmMain(""));
			}

			Application.EnableVisualStyles();
		}


		private void colorMenuItem9_Activate(object sender, System.EventArgs e)
		{
		
		}

		private void colorMenuItem31_Activate(object sender, System.EventArgs e)
		{
		
		}

		private void colorMenuItem39_Activate(object sender, System.EventArgs e)
		{
		
		}

		private void colorMenuItem47_Activate(object sender, System.EventArgs e)
		{
		
		}

		/// <summary>
		/// Runs once when the main form loads, and its order matters: a child window must exist
		/// before the toolbar and language steps, because both cast ActiveMdiChild.
		/// </summary>
		private void frmMain_Load(object sender, System.EventArgs e)
		{
		
			#region Fix up system colours list

			
			// Lookup all the system colours
			PropertyInfo[] props = typeof(Color).GetProperties(BindingFlags.Static | BindingFlags.Public);

			// Make an array of these colours plus metric values
			Color[] colors = new Color[props.Length];		
			float[] metrics = new float[props.Length];

			// Build our array
			for (int i=0;i<props.Length;i++)
			{
				// Every public static property of Color returns a Color, so GetValue with a null
				// target reads each named colour directly.
				colors[i] = (Color)props[i].GetValue(null, null);
				// Brightness is the HSL lightness from 0 to 1, used as the sort key.
				metrics[i] = colors[i].GetBrightness();
			}

			// Sort
			Array.Sort(metrics, colors);

			#endregion

		
				// sLaunchFile is a form field set outside this method; an empty value means no
				// file was given on the command line.
				if (sLaunchFile == "")
				{
					// The path is built by replacing the text GetExeName returns within the
					// executable path with Canvas.jpg. The same pattern locates Toolbars,
					// Languages and FullLicense.txt further down.
					sLaunchFile = Application.ExecutablePath.Replace(GetExeName(), "Canvas.jpg");
					FileNew(sLaunchFile);		//add child to MDI application

					//Switch to the diagrma tab
					frmChild1 frmActiveChild = (frmChild1) ActiveMdiChild;
					// FileNew leaves the new child active, so the cast is expected to succeed
					// here; there is no try block, so a failure ends the Load handler.
					frmActiveChild.tab.SelectedTab = frmActiveChild.tabDiagram;
					// Clears the diagram's changed flag, so the freshly opened empty diagram does
					// not count as having unsaved changes.
					frmActiveChild.diagramForm1.ResetDirty();

				}
				else
				{
					// An empty name creates a blank child first, so FileOpenLaunch has an active
					// child to route the file to.
					FileNew("");		//add child to MDI application
					FileOpenLaunch(sLaunchFile);
				}



				#region Add toolbars to the toolbar child menu of the active diagram

				Form frmActiveChild2 = this.ActiveMdiChild;
				if (frmActiveChild2 != null)
				{
					try
					{
						frmChild1 myChild = (frmChild1) ActiveMdiChild;

						// pFolderName is set before LoadToolbar runs and SetSettings runs last;
						// any exception in the three calls is swallowed, and the window then opens
						// without these toolbars.
						myChild.diagramForm1.pFolderName = Application.ExecutablePath.Replace(GetExeName(), "Toolbars\\");
						myChild.diagramForm1.LoadToolbar(Application.ExecutablePath.Replace(GetExeName(), "Toolbars\\Templates.emd"));	
						myChild.diagramForm1.SetSettings();
					}
					catch
					{}
				}

				#endregion

				#region Set the language to thet default
				// Loads Languages\TXT.xml. SetNewLanguage copies the chosen language over this
				// file, so the last language picked is the one loaded at the next start.
				SetLanguage("TXT.xml");

				#endregion

				#region Place on the left of screen if high-res
				
				Rectangle screenRectangle = new Rectangle();
				screenRectangle = Screen.GetWorkingArea(this);				
				this.Left = 0;
				this.Top = 0;
				// Working areas wider than 1280 pixels get a half-width window on the left; for
				// example, 1920x1040 gives 960x1040 at (0,0), while 1280x1024 fills the whole
				// area.
				if(screenRectangle.Width > 1280)
				{
					this.Size = new Size(screenRectangle.Width / 2, screenRectangle.Height);
				}
				else
				{
					this.Size = new Size(screenRectangle.Width, screenRectangle.Height);
				}

				#endregion

				// Runs last, after the window is set up; if registration is cancelled the form
				// closes before it is used.
				CheckLicense();


		}


		/// <summary>
		/// Sets bRegistered from FullLicense.txt next to the executable. A missing file and an
		/// existing but empty file are handled the same way: both end in the registration dialog.
		/// </summary>
		private void CheckLicense()
		{



			string sLicense="";

			string sFilename = Application.ExecutablePath.Replace(GetExeName(), "") + "FullLicense.txt";
			FileInfo inf = new FileInfo(sFilename);
			if (inf.Exists)
			{
				StreamReader sr = File.OpenText(sFilename);
				sLicense = sr.ReadToEnd();
				sr.Close();
				// This is set only because the file exists; the length test below sets it back to
				// false if the file is empty.
				bRegistered = true;
			}
			else
			{
				sLicense = "";
			}


			
			if(sLicense.Length <= 0)
			{
				bRegistered = false;
				// frmRegister gets the full path of FullLicense.txt. OK returns without changing
				// bRegistered in this method; any other result closes the main form.
				frmRegister frmReg = new frmRegister(Application.ExecutablePath.Replace(GetExeName(), "FullLicense.txt"));
				if(frmReg.ShowDialog() == DialogResult.OK)
				{
					return;
				}
				else
				{
					this.Close();
				}
		
			}


		}



		/// <summary>
		/// Returns the whole text of a file, or an empty string when the file does not exist.
		/// Exceptions from opening or reading are not caught.
		/// </summary>
		private string FileToString(string Filename)
		{
			string sText = "";
			string sInputFile = Filename;

			FileInfo inf = new FileInfo(sInputFile);
			if(inf.Exists)
			{
				StreamReader sr = File.OpenText(sInputFile);
				sText = sr.ReadToEnd();
				sr.Close();
			}
			else
			{
				sText = "";
			}

			return sText;		

		}

		/// <summary>
		/// Copies the chosen file from the Languages folder over Languages\TXT.xml and has the
		/// active child reload it. If the chosen file is missing, sText stays empty and TXT.xml is
		/// overwritten with nothing.
		/// </summary>
		private void SetNewLanguage(string sLanguageFile)
		{

			string sText = "";
			string sInputFile = Application.ExecutablePath.Replace(GetExeName(), "") + "Languages\\" + sLanguageFile;

			FileInfo inf = new FileInfo(sInputFile);
			if(inf.Exists)
			{
				StreamReader sr = File.OpenText(sInputFile);
				sText = sr.ReadToEnd();
				sr.Close();
			}

			string sOutputFile = Application.ExecutablePath.Replace(GetExeName(), "") + "Languages\\TXT.xml";
			StreamWriter sw = new StreamWriter (sOutputFile);
			sw.Write (sText);
			sw.Close();

			// There is no try block here, so an active frmChild1 is required; with none, reaching
			// textForm1 throws.
			frmChild1 frmActiveChild = (frmChild1) ActiveMdiChild;
			frmActiveChild.textForm1.OpenLanguageFile(Application.ExecutablePath.Replace(GetExeName(), "Languages\\TXT.xml"));
		}
		/// <summary>
		/// Loads a language file straight from the Languages folder without copying it. Any
		/// failure, including having no active child, is swallowed.
		/// </summary>
		private void SetLanguage(string sLanguageFile)
		{
			try
			{
				frmChild1 frmActiveChild = (frmChild1) ActiveMdiChild;
				frmActiveChild.textForm1.OpenLanguageFile(Application.ExecutablePath.Replace(GetExeName(), "Languages\\" + sLanguageFile));
			}
			catch
			{
			}
		}


		private void mnuHelpAbout_Activate(object sender, System.EventArgs e)
		{
			// The version shown is read from the assembly that contains TD.SandBar.ToolBar.
			MessageBox.Show(this, "Ralvetro Standard Application"+Environment.NewLine+Environment.NewLine+" Version "+ typeof(TD.SandBar.ToolBar).Assembly.GetName().Version, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);		
		}


		private void mnuFileExit_Activate(object sender, System.EventArgs e)
		{
			this.Close();
		}
		private void SelectedRendererChanged(object sender, EventArgs e)
		{
			UpdateRenderer();
		}
		private void UpdateRenderer()
		{
		
		}

	
		#region ToolBar Demo Code
		/// <summary>
		/// Move each toolbar to the next container in wrapping order.
		/// </summary>
		private void btnMoveToolbars_Click(object sender, System.EventArgs e)
		{
			// Get array of all containers
			ToolBarContainer[] containers = sandBarManager1.GetContainers();

			// Move each toolbar to the next container if in container
			foreach (TD.SandBar.ToolBar tb in sandBarManager1.GetToolBars())
			{
				// Floating toolbars have a parent that is not a ToolBarContainer, so they are left
				// where they are.
				if (tb.Parent is ToolBarContainer)
				{
					// Next container index calculation
					int index;
					// The index wraps around: with three containers, a toolbar in container 2
					// moves to 3, which resets to 0. A parent missing from the array gives -1, so
					// the toolbar goes to container 0.
					index = Array.IndexOf(containers, tb.Parent); 
					index++;
					if (index >= containers.Length)
						index = 0;

					// Redock within next container
					tb.Redock(containers[index]);
				}
			}
		}
	
		/// <summary>
		/// Cascade toolbars in floating state.
		/// </summary>
		private void btnFloatToolbars_Click(object sender, System.EventArgs e)
		{
			// Start position of first cascaded toolbar
			int x = (Screen.PrimaryScreen.Bounds.X + 50);
			// The cascade starts 50 pixels in from the primary screen's top-left corner.
			int y = (Screen.PrimaryScreen.Bounds.Y + 50);

			// Float all toolbars in cascade
			foreach (TD.SandBar.ToolBar tb in sandBarManager1.GetToolBars())
			{
				// Fire toolbar back into a free floating state
				tb.Float(this.sandBarManager1, new Point(x, y));

				// Update for next toolbar
				x += (tb.Parent.Width + 50);
				// Each toolbar is offset by the size of the previous floating window plus 50. For
				// example, after a 200x30 window at (50,50) the next one goes to (300,130).
				y += (tb.Parent.Height + 50);
			}
		}

		/// <summary>
		/// Dock toolbars back into last known dock positions.
		/// </summary>
		private void btnDockToolbars_Click(object sender, System.EventArgs e)
		{
			// Dock each toolbar in turn
			foreach (TD.SandBar.ToolBar tb in sandBarManager1.GetToolBars())
			{
				// If we know a previous dock position, retore back into it
				if (tb.LastFixedContainer != null)
					tb.Redock(tb.LastFixedContainer);
			}
		}

		/// <summary>
		/// Save the current layout of toolbars.
		/// </summary>
		private void btnSaveLayout_Click(object sender, System.EventArgs e)
		{
			// Stores the layout in the form's layout field; btnRestoreLayout reads it back.
			layout = sandBarManager1.GetLayout(true);
		}

		/// <summary>
		/// Retore a previously saved layout of toolbars.
		/// </summary>
		private void btnRestoreLayout_Click(object sender, System.EventArgs e)
		{
			// Applies whatever the layout field holds; if Save has not been pressed, that is its
			// value from elsewhere.
			sandBarManager1.SetLayout(layout);
		}
		#endregion

		#region Menu Demo Code

		private void btnShowMenu_Click(object sender, System.EventArgs e)
		{
		}


		
		private void cmbMenuAnimation_SelectedIndexChanged(object sender, System.EventArgs e)
		{
		}

		private void chkRightToLeft_CheckedChanged(object sender, System.EventArgs e)
		{
		}

	
	
		private void mnuViewAdvancedOperation_Activate(object sender, System.EventArgs e)
		{
			string message = "You activated the advanced operation!";
			MessageBox.Show(this, message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning);
		}
		#endregion

		#region ShortcutEditor Demo Support
		private void OnSecondaryShortcutAction(object sender, SecondaryShortcutEventArgs e)
		{
			// Determine the source of the event
			if (e.SecondaryShortcut == SecondaryShortcuts.Pressed)
			{
				// Pressed means only the first key of a two-key chord has been seen so far.
				statusBar.Text = "First key in shortcut chord pressed. Waiting for second...";
			}
			else if (e.Item == null)
			{
				// A finished chord with no matching item leaves e.Item null.
				statusBar.Text = "Unrecognised key combination activated.";
			}
			else
				statusBar.Text = "";
		}
		#endregion

		private void shortcutEditor1_ShortcutChanged(object sender, System.EventArgs e)
		{
		}

		private void shortcutEditor2_ShortcutChanged(object sender, System.EventArgs e)
		{
			UpdateSecondaryShortcut();		
		}

		private void chkSecondaryShortcut_CheckedChanged(object sender, System.EventArgs e)
		{
			UpdateSecondaryShortcut();		
		}
		private void UpdateSecondaryShortcut()
		{

		}

		private void chkToolBarVisible_CheckedChanged(object sender, System.EventArgs e)
		{
		}
		/// <summary>
		/// Sets the active child's caption and then forwards the same text to ChildCommand. The
		/// caption is set before the cast, so a child that is not a frmChild1 still gets the new
		/// title, and the cast exception is swallowed.
		/// </summary>
		public void SetActiveChildText(string sText)
		{

			Form frmActiveChild = this.ActiveMdiChild;
			if (frmActiveChild != null)
			{
				try
				{
					//Set the Child Text
					frmActiveChild.Text = sText;

					frmChild1 myChild = (frmChild1) ActiveMdiChild;
					myChild.ChildCommand(sText);
				}
				catch
				{}
				
		

			}


		}

		private void menuButtonItem2_Activate(object sender, System.EventArgs e)
		{
			FileOpen();

		}

		private void FileOpen()
		{
	
			// Each entry is a "description|pattern" pair, and joining the entries with "|" gives
			// the alternating list that FileDialog.Filter expects. The first entry, All Files, is
			// the one selected by default.
			ArrayList arrayFileOpenFilter = new ArrayList();
			arrayFileOpenFilter.Add("All Files (*.*)|*.*");
			arrayFileOpenFilter.Add("Jpeg Image (*.JPG;*.JPEG;*.JPE)|*.JPG;*.JPEG;*.JPE");
			arrayFileOpenFilter.Add("Bitmap Image (*.BMP;*.RLE;*.DIB)|*.BMP;*.RLE;*.DIB");
			arrayFileOpenFilter.Add("Gif Image (*.GIF)|*.GIF");
			arrayFileOpenFilter.Add("Tiff Image (*.TIFF)|*.TIFF");
			arrayFileOpenFilter.Add("PNG Image (*.PNG)|*.PNG");
			arrayFileOpenFilter.Add("DDS Image (*.DDS)|*.DDS");
			arrayFileOpenFilter.Add("Text Data File (*.TXT)|*.TXT");
			arrayFileOpenFilter.Add("CSV Data File (*.CSV)|*.CSV");
			arrayFileOpenFilter.Add("X Data File (*.X)|*.X");
			arrayFileOpenFilter.Add("INI File (*.INI)|*.INI");
			arrayFileOpenFilter.Add("C# Code (*.CS)|*.CS");
			arrayFileOpenFilter.Add("VB Code (*.VB)|*.VB");
			arrayFileOpenFilter.Add("SQL Code (*.SQL)|*.SQL");
			arrayFileOpenFilter.Add("ASPX Code (*.ASPX)|*.ASPX");
			arrayFileOpenFilter.Add("ASP Code (*.ASP)|*.ASP");
			arrayFileOpenFilter.Add("JSP Code (*.JSP)|*.JSP");
			arrayFileOpenFilter.Add("Javascript  (*.JS)|*.JS");
			arrayFileOpenFilter.Add("VBS Script (*.VBS;*.WSF)|*.VBS;*.WSF");
			arrayFileOpenFilter.Add("BAT Script (*.BAT)|*.BAT");
			arrayFileOpenFilter.Add("CMD Script (*.CMD)|*.CMD");
			arrayFileOpenFilter.Add("Python Script (*.PY)|*.PY");
			arrayFileOpenFilter.Add("HTML Document (*.HTM)|*.HTM");
			arrayFileOpenFilter.Add("Style Sheet (*.CSS)|*.CSS");
			arrayFileOpenFilter.Add("XML Document (*.XML;*.XTL;*.XSX;*.XSD;*.DTD)|*.XML;*.XTL;*.XSX;*.XSD;*.DTD");
			arrayFileOpenFilter.Add("XML Style Sheet (*.XSL;*.XSLT)|*.XSL;*.XSLT");
			arrayFileOpenFilter.Add("WSDL Web Service Descriptor (*.WSDL)|*.WSDL");
			arrayFileOpenFilter.Add("HTML Application (*.HTA)|*.HTA");
			arrayFileOpenFilter.Add("Ralvetro Model Files (*.EMD)|*.EMD");
			
			string[] filters = (string[])arrayFileOpenFilter.ToArray(typeof(string));
			FileOpenDialog.Filter = String.Join("|", filters);
			if (FileOpenDialog.ShowDialog() == DialogResult.OK)
			{
				string sFilename = FileOpenDialog.FileName;
				// A child is created only when none is active; otherwise the file replaces content
				// in the current child.
				if (ActiveMdiChild == null) FileNew("");
				FileOpenLaunch(sFilename);
			}
			// This runs even when the dialog was cancelled, so sCurrentFile takes whatever
			// FileName the dialog still holds.
			sCurrentFile = FileOpenDialog.FileName;
			if(sCurrentFile.Length > 0)
			{
				// Keeps everything before the last separator; for example, C:\img\a.jpg gives
				// C:\img.
				sCurrentPath = sCurrentFile.Substring(0,sCurrentFile.LastIndexOf(System.IO.Path.DirectorySeparatorChar));
			}
		}

		/// <summary>
		/// Chooses the active child's image, text or diagram sub-form from the file extension, then
		/// selects the matching tab and sets the window title. Any exception falls back to opening
		/// the file as text.
		/// </summary>
		private void FileOpenLaunch(string sFilename)
		{
			
			string ft = "";
			
			try
			{
				string sOldFilter;



				//filter out the extension from the file name
				string sFilter;
				sOldFilter = sFilename;
				// Removes everything up to and including the last dot and upper-cases the rest, so
				// C:\a.b\notes.txt becomes TXT. A name with no dot gives an empty search string,
				// which String.Replace rejects with an exception, so such files go to the catch
				// block.
				sFilter = sOldFilter.Replace(sOldFilter.Substring(0,sOldFilter.LastIndexOf(".") + 1), "").ToUpper();


				//now call the fileload method for the apppropriate child window
				frmChild1 frmActiveChild = (frmChild1) ActiveMdiChild;

				switch (sFilter)
				{
	
					// The switch also accepts TIF, LOG and RTF, which have no entry in the open
					// dialog's filter list.
					case "JPG":
					case "JPEG":
					case "JPE":
					case "BMP":
					case "GIF":
					case "TIFF":
					case "TIF":
					case "PNG":
					case "DDS":

						//Image
						frmActiveChild.imageForm1.FileOpen(sFilename);
						ft = "Image";
						break;

					case "ASP":
					case "ASPX":
					case "BAT":
					case "CMD":
					case "CS":
					case "CSS":
					case "CSV":
					case "HTA":
					case "HTM":
					case "INI":
					case "JS":
					case "JSP":
					case "LOG":
					case "PY":
					case "RTF":
					case "SQL":
					case "TXT":
					case "VB":
					case "VBS":
					case "WSF":
					case "X":
					case "XML":
					case "XTL":
					case "XSX":
					case "XSL":
					case "XSD":
					case "DTD":
					case "WSDL":
					case "XSLT":

						//Text
						frmActiveChild.textForm1.FileOpen(sFilename);
						frmActiveChild.tab.SelectedTab = frmActiveChild.tabText;
						ft = "Text";
						break;

					case "EMD":

						//Diagram
						frmActiveChild.diagramForm1.FileOpen(sFilename);
						ft = "Model";
						break;

					// Any unknown extension is opened as text.
					default:

						//Treat as Text
						frmActiveChild.textForm1.FileOpen(sFilename);
						ft = "Text";
						break;

					}

				if (ft == "Text")
				{
					// Text and model files reset the image tab to the Canvas.jpg placeholder, so
					// it does not keep showing an earlier image.
					frmActiveChild.imageForm1.FileOpen(Application.ExecutablePath.Replace(GetExeName(), "Canvas.jpg"));
					frmActiveChild.tab.SelectedTab = frmActiveChild.tabText;
					DateTime currentDateAndTime = System.DateTime.Now;
					// The {0:F} format is the culture's full date and long time pattern.
					string sDateTime = String.Format("{0:F}", currentDateAndTime );
					frmActiveChild.Text = frmActiveChild.textForm1.GetFileInfo() + "   opened: " + sDateTime;
				}

				if (ft == "Model")
				{
					frmActiveChild.imageForm1.FileOpen(Application.ExecutablePath.Replace(GetExeName(), "Canvas.jpg"));
					frmActiveChild.tab.SelectedTab = frmActiveChild.tabDiagram;
					frmActiveChild.Text = "Opened File " + sFilename;
				}

				if (ft == "Image")
				{
					frmActiveChild.tab.SelectedTab = frmActiveChild.tabImage;
					DateTime currentDateAndTime = System.DateTime.Now;
					string sDateTime = String.Format("{0:F}", currentDateAndTime );
					frmActiveChild.Text = frmActiveChild.imageForm1.GetFileInfo() + "   opened: " + sDateTime;
				}


			}
			catch
			{

				//Just call a FileOpen on the child window
				frmChild1 frmActiveChild = (frmChild1) ActiveMdiChild;
				// The cast itself is inside the catch block and is not guarded, but a null child
				// is skipped.
				if(frmActiveChild != null)
				{
					frmActiveChild.textForm1.FileOpen(sFilename);
					frmActiveChild.Text = "Opened File " + sFilename;
					frmActiveChild.tab.SelectedTab = frmActiveChild.tabText;
				}

			}

		

		}




		private void buttonItem3_Activate(object sender, System.EventArgs e)
		{
		
		}

		private void pnlProgrammaticToolbar_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
		
		}


		private void Window_Cascade_Activate(object sender, System.EventArgs e)
		{
			this.LayoutMdi(MdiLayout.Cascade);
		
		}

		private void Window_Arrange_Activate(object sender, System.EventArgs e)
		{
			this.LayoutMdi(MdiLayout.ArrangeIcons);
		}

		private void File_Open_Recent_Activate(object sender, System.EventArgs e)
		{
		
		}

		private void File_Close_Activate(object sender, System.EventArgs e)
		{
			// Only sends the command text to the child; nothing is closed here.
			SetActiveChildText("File Close | ");
		}

		private void File_Associate_Activate(object sender, System.EventArgs e)
		{
			frmAssociate frmAssoc = new frmAssociate();
			frmAssoc.ShowDialog();	
	
		
	}

		private void cmbRendererColorScheme_SelectedIndexChanged(object sender, System.EventArgs e)
	{
	
		UpdateRenderer();
	
	}

		private void pnlText_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
	{
	
	}

		private void Window_Tile_Horizontally_Activate(object sender, System.EventArgs e)
		{
			this.LayoutMdi(MdiLayout.TileHorizontal);
		}

		private void Window_Tile_Vertical_Activate(object sender, System.EventArgs e)
		{
			this.LayoutMdi(MdiLayout.TileVertical);
		}


		private void View_Actual_Size_Activate(object sender, System.EventArgs e)
	{

		frmChild1 frmActiveChild = (frmChild1) ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{

				// On the image tab this only sends a command string to the child; the diagram tab
				// zooms directly to 100%. Other tabs do nothing.
				if(frmActiveChild.tab.SelectedTab == frmActiveChild.tabImage)
				{
					SetActiveChildText("View Actual Size | ");
				}

				if(frmActiveChild.tab.SelectedTab == frmActiveChild.tabDiagram)
				{
					frmActiveChild.diagramForm1.ViewZoomTo100();
				}

			}
			catch
			{}
		}

	}

		private void View_Fit_In_Window_Height_Activate(object sender, System.EventArgs e)
	{
	
		frmChild1 frmActiveChild = (frmChild1) ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{

				if(frmActiveChild.tab.SelectedTab == frmActiveChild.tabImage)
				{
					// The size sent is the child window's outer Width and Height at the time of
					// the click.
					SetActiveChildText("View Fit In Window Height | Width: " + frmActiveChild.Width + ", Height: " + frmActiveChild.Height);
				}

				if(frmActiveChild.tab.SelectedTab == frmActiveChild.tabDiagram)
				{
					frmActiveChild.diagramForm1.ViewZoomToFit();
				}
			}
			catch
			{}
		}

	}

		private void View_Fit_In_Window_Activate(object sender, System.EventArgs e)
	{
	
		frmChild1 frmActiveChild = (frmChild1) ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{

				if(frmActiveChild.tab.SelectedTab == frmActiveChild.tabImage)
				{
					SetActiveChildText("View Fit In Window Width | Width: " + frmActiveChild.Width + ", Height: " + frmActiveChild.Height);
				}

				if(frmActiveChild.tab.SelectedTab == frmActiveChild.tabDiagram)
				{
					// The diagram branch calls the same ViewZoomToFit as the height handler above.
					frmActiveChild.diagramForm1.ViewZoomToFit();
				}
			}
			catch
			{}
		}

		}

		private void btnView_Fit_In_Window_Width_Activate(object sender, System.EventArgs e)
	{
		Form frmActiveChild = this.ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{
				SetActiveChildText("View Fit In Window Width | Width: " + frmActiveChild.Width + ", Height: " + frmActiveChild.Height);
			}
			catch
			{}
		}
		
		}

		private void btnOpen_Activate(object sender, System.EventArgs e)
	{
	
		// Uses whatever Filter the dialog last had, and only passes the chosen name to the child
		// as a command string; it does not load the file.
		if (FileOpenDialog.ShowDialog() == DialogResult.OK)
		{
			SetActiveChildText("File Open | " + FileOpenDialog.FileName);
		}
	}

		private void File_Revert_Activate(object sender, System.EventArgs e)
	{
		// Sends the revert command and then resets the child's caption and command to an empty
		// string.
		SetActiveChildText("File Revert | ");
		SetActiveChildText("");
	
	}

		private void File_Save_Activate(object sender, System.EventArgs e)
	{
		FileSave();
	}

		/// <summary>
		/// Saves the selected tab's content. CheckLicense runs first, so saving can open the
		/// registration dialog and may close the main form. Unlike most handlers here, errors are
		/// shown in a message box.
		/// </summary>
		private void FileSave()
		{
		CheckLicense();

		Form frmActiveChild = this.ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{
				frmChild1 myChild = (frmChild1) ActiveMdiChild;

				if(myChild.tab.SelectedTab == myChild.tabImage)
				{
					// The Canvas.jpg placeholder is never written by a plain save; it always goes
					// through Save As, so the user picks a new file.
					if(myChild.imageForm1.GetFilename() == Application.ExecutablePath.Replace(GetExeName(), "Canvas.jpg"))
					{
						myChild.imageForm1.FileSaveAs();
						DateTime currentDateAndTime = System.DateTime.Now;
						string sDateTime = String.Format("{0:F}", currentDateAndTime );
						myChild.Text = myChild.imageForm1.GetFilename() + "   " + sDateTime;
						sCurrentFile = myChild.imageForm1.GetFilename();
					}
					else
					{
						myChild.imageForm1.FileSave();
						DateTime currentDateAndTime = System.DateTime.Now;
						string sDateTime = String.Format("{0:F}", currentDateAndTime );
						myChild.Text = myChild.imageForm1.GetFilename() + "   " + sDateTime;
						sCurrentFile = myChild.imageForm1.GetFilename();
					}
				}


				if(myChild.tab.SelectedTab == myChild.tabText)
				{
					// The text form is called with FileSave when it has no filename, and with
					// FileSaveNoDialog when it already has one.
					if(myChild.textForm1.GetFilename() == "")
					{
						myChild.textForm1.FileSave(myChild.textForm1.GetFilename());
						sCurrentFile = myChild.textForm1.GetFilename();
					}
					else
					{
						myChild.textForm1.FileSaveNoDialog(myChild.textForm1.GetFilename());
						sCurrentFile = myChild.textForm1.GetFilename();
					}

					DateTime currentDateAndTime = System.DateTime.Now;
					string sDateTime = String.Format("{0:F}", currentDateAndTime );

					// The title is built after the save, so it reflects the file as written.
					myChild.Text = myChild.textForm1.GetFileInfo() + "   saved: " + sDateTime;
				

				}

				if(myChild.tab.SelectedTab == myChild.tabDiagram)
				{
					myChild.diagramForm1.FileSave();
					DateTime currentDateAndTime = System.DateTime.Now;
					string sDateTime = String.Format("{0:F}", currentDateAndTime );
					myChild.Text =  myChild.diagramForm1.GetFilename() + "   " + sDateTime;
					sCurrentFile = myChild.diagramForm1.GetFilename();
				}


			}
			catch (Exception ex)
			{
				MessageBox.Show(this, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

	}



		private void File_Save_As_Activate(object sender, System.EventArgs e)
	{
		FileSaveAs();

	}

		/// <summary>
		/// Saves the selected tab under a new name. The text form gets sCurrentFile, which FileOpen
		/// and FileSave last set. Exceptions are swallowed, so a failed save leaves the title
		/// unchanged.
		/// </summary>
		private void FileSaveAs()
		{


		Form frmActiveChild = this.ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{
				frmChild1 myChild = (frmChild1) ActiveMdiChild;

				if(myChild.tab.SelectedTab == myChild.tabImage)
				{
					myChild.imageForm1.FileSaveAs();
					DateTime currentDateAndTime = System.DateTime.Now;
					string sDateTime = String.Format("{0:F}", currentDateAndTime );
					myChild.Text = myChild.imageForm1.GetFilename() + "   " + sDateTime;
				}

				if(myChild.tab.SelectedTab == myChild.tabText)
				{
					myChild.textForm1.FileSaveAs(sCurrentFile);
					DateTime currentDateAndTime = System.DateTime.Now;
					string sDateTime = String.Format("{0:F}", currentDateAndTime );
					myChild.Text = myChild.textForm1.GetFilename() + "   " + sDateTime;

				}

				if(myChild.tab.SelectedTab == myChild.tabDiagram)
				{
					myChild.diagramForm1.FileSaveAs();
					DateTime currentDateAndTime = System.DateTime.Now;
					string sDateTime = String.Format("{0:F}", currentDateAndTime );
					myChild.Text =  myChild.diagramForm1.GetFilename() + "   " + sDateTime;
				}

			}
			catch
			{}
		}
	}

		private void File_Save_as_Web_Page_Activate(object sender, System.EventArgs e)
	{

		FileSaveasWebPage();

			
	
	}


		/// <summary>
		/// Exports the selected tab as a web page. There is no try block, so exceptions reach the
		/// caller.
		/// </summary>
		public void FileSaveasWebPage()
	{
		Form frmActiveChild = this.ActiveMdiChild;
		if (frmActiveChild != null)
		{
			{
				frmChild1 myChild = (frmChild1) ActiveMdiChild;

				#region If it is an image..

					if(myChild.tab.SelectedTab == myChild.tabImage)
					{
						// The image is saved through FileSave first, which also runs the license
						// check, and only then exported.
						FileSave();
						// The image form is given the extension with its dot, while the text form
						// below gets "htm" without one.
						myChild.imageForm1.FileSaveasWebPage(".htm");

					}
			
				#endregion

				#region Text

					if(myChild.tab.SelectedTab == myChild.tabText)
					{
						myChild.textForm1.FileSaveasWebPage("htm");

					}
			
					#endregion

				#region Diagram

					if(myChild.tab.SelectedTab == myChild.tabDiagram)
					{
						myChild.diagramForm1.FileSaveasWebPage();

					}
			
					#endregion

			}
		}

	}

		/// <summary>
		/// Same routing as FileSaveasWebPage but with the aspx extension and a diagram-specific
		/// ASP.NET export, and here exceptions are swallowed.
		/// </summary>
		public void FileSaveasASPNET()
	{
		Form frmActiveChild = this.ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{
				{
					frmChild1 myChild = (frmChild1) ActiveMdiChild;

					#region If it is an image..

					if(myChild.tab.SelectedTab == myChild.tabImage)
					{
						FileSave();
						myChild.imageForm1.FileSaveasWebPage(".aspx");

					}
			
					#endregion

					#region Text

					if(myChild.tab.SelectedTab == myChild.tabText)
					{
						myChild.textForm1.FileSaveasWebPage("aspx");

					}
			
					#endregion

					#region Diagram

					if(myChild.tab.SelectedTab == myChild.tabDiagram)
					{
						myChild.diagramForm1.FileSaveasASPNET();

					}
			
					#endregion

				}
			}
			catch
			{}
		}

	}

		private void File_Rename_Activate(object sender, System.EventArgs e)
	{
		SetActiveChildText("File Rename | ");
	
	}

		/// <summary>
		/// Sends undo to the image, text or diagram form of the selected tab; the server tab has no
		/// undo branch.
		/// </summary>
		private void Edit_Undo_Activate(object sender, System.EventArgs e)
	{
		Form frmActiveChild = this.ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{
				frmChild1 myChild = (frmChild1) ActiveMdiChild;

				if(myChild.tab.SelectedTab == myChild.tabImage)
				{
					myChild.imageForm1.EditUndo();
				}

				if(myChild.tab.SelectedTab == myChild.tabText)
				{
					myChild.textForm1.EditUndo();
				}

				if(myChild.tab.SelectedTab == myChild.tabDiagram)
				{
					myChild.diagramForm1.EditUndo();
				}

			}
			catch
			{}
		}
	
	}

		/// <summary>
		/// Unlike undo, copy also covers the server tab.
		/// </summary>
		private void Edit_Copy_Activate(object sender, System.EventArgs e)
	{

		Form frmActiveChild = this.ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{
				frmChild1 myChild = (frmChild1) ActiveMdiChild;

				if(myChild.tab.SelectedTab == myChild.tabImage)
				{
					myChild.imageForm1.EditCopy();
				}

				if(myChild.tab.SelectedTab == myChild.tabText)
				{
					myChild.textForm1.EditCopy();
				}

				if(myChild.tab.SelectedTab == myChild.tabDiagram)
				{
					myChild.diagramForm1.EditCopy();
				}

				if(myChild.tab.SelectedTab == myChild.tabServer)
				{
					myChild.serverForm1.EditCopy();
				}

			}
			catch
			{}
		}


	}

		private void Image_Crop_Activate(object sender, System.EventArgs e)
	{
		SetActiveChildText("Image Crop | ");
	
	}

		private void File_Explore_Activate(object sender, System.EventArgs e)
		{

		// This local hides the form's sCurrentPath field, so the path stored by FileOpen is not
		// used here.
		string sCurrentPath = "";
		Form frmActiveChild = this.ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{
				frmChild1 myChild = (frmChild1) ActiveMdiChild;

				if(myChild.tab.SelectedTab == myChild.tabImage)
				{
					sCurrentPath = myChild.imageForm1.GetCurrentPath();
				}

				if(myChild.tab.SelectedTab == myChild.tabText)
				{
					sCurrentPath = myChild.textForm1.GetCurrentPath();
				}

				if(myChild.tab.SelectedTab == myChild.tabDiagram)
				{
					sCurrentPath = myChild.diagramForm1.GetCurrentPath();
				}

				if(myChild.tab.SelectedTab == myChild.tabServer)
				{
					// The server tab supplies a server path instead of a file folder.
					sCurrentPath = myChild.serverForm1.GetServerPath();
				}

				// An empty path, for example an unsaved child or an unrecognised tab, skips the
				// shell call.
				if(sCurrentPath.Length > 0)
				{
					ShellExecute shellExec = new ShellExecute();
					// Uses the Windows shell verb explore on the folder, with this window as
					// owner.
					shellExec.Verb = "explore"; 
					shellExec.Path = sCurrentPath; 
					shellExec.OwnerHandle = this.Handle; 
					shellExec.Execute(); 
				}


			}
			catch
			{}
		}

	}

		private void View_Zoom_In_Activate(object sender, System.EventArgs e)
	{

		Form frmActiveChild = this.ActiveMdiChild;
		if (frmActiveChild != null)
		{
			try
			{
				frmChild1 myChild = (frmChild1) ActiveMdiChild;

				if(myChild.tab.SelectedTab == myChild.tabImage)
				{
					// The image form gets an explicit factor of 1.0; the diagram zooms by its own
					// step. The text tab has no zoom.
					myChild.imageForm1.ViewZoomIn(1.0F);
				}

				if(myChild.tab.SelectedTab == myChild.tabDiagram)
				{
					myChild.diagramForm1.ViewZoomIn();
				}

			}
			catch
			{}
		}
	
	}

	}
}
