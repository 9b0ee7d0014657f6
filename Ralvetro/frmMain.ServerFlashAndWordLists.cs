/*
 * Routes menu and toolbar commands from the main MDI form to the active child document window, and
 * builds output from that document. The server commands cast the active child to frmChild1 and
 * call its server methods. The Flash commands size a movie from the child's selected image or
 * diagram tab, or use 640 by 480 otherwise, build it through the SWFScout library, save it and
 * open it; CreateSWF also writes an HTML page beside the movie. The script commands fill a script
 * template with the same size and colour and run it through wscript.exe. The word-list commands
 * reduce the child's text to one word per line and pass it to a finder dialog.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;

namespace Ralvetro
{
	public partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// Each server and toolbar handler below works the same way. If the active child is not a
		/// frmChild1, the cast throws InvalidCastException, and the empty catch turns the command
		/// into a silent no-op. Any exception from the child's server method is swallowed the same
		/// way.
		/// </summary>
		private void menuServerStart_Activate(object sender, System.EventArgs e)
		{
			if(ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frm = (frmChild1) ActiveMdiChild;
					frm.ServerStart();
				}
				catch{}
			}
		}

		private void menuServerStop_Activate(object sender, System.EventArgs e)
		{
			if(ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frm = (frmChild1) ActiveMdiChild;
					frm.ServerStop();
				}
				catch{}
			}
		}

		private void toolCopyURL_Activate(object sender, System.EventArgs e)
		{
			if(ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frm = (frmChild1) ActiveMdiChild;
					frm.ServerCopyUrl();
				}
				catch{}
			}
		}

		private void toolBrowse_Activate(object sender, System.EventArgs e)
		{
			if(ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frm = (frmChild1) ActiveMdiChild;
					frm.ServerBrowse();
				}
				catch{}
			}
		}

		private void toolBrowseForFolder_Activate(object sender, System.EventArgs e)
		{
			if(ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frm = (frmChild1) ActiveMdiChild;
					frm.ServerFolderBrowse();
				}
				catch{}
			}
		}

		private void toolBrowseFile_Activate(object sender, System.EventArgs e)
		{
			if(ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frm = (frmChild1) ActiveMdiChild;
					frm.ServerFileBrowse();
				}
				catch{}
			}
		}

		private void toolStart_Activate(object sender, System.EventArgs e)
		{
			if(ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frm = (frmChild1) ActiveMdiChild;
					frm.ServerStart();
				}
				catch{}
			}
		}

		private void toolStop_Activate(object sender, System.EventArgs e)
		{
			if(ActiveMdiChild != null)
			{
				try
				{
					frmChild1 frm = (frmChild1) ActiveMdiChild;
					frm.ServerStop();
				}
				catch{}
			}
		}

		private void menuButtonItem1_Activate(object sender, System.EventArgs e)
		{
			Execute();
		}

		/// <summary>
		/// The current file is saved before it runs, so the script host executes what is on screen.
		/// If sCurrentFile is still empty after FileSave, for example because a save dialog was
		/// cancelled, nothing is started.
		/// </summary>
		private void Execute()
		{
			FileSave();
			if(sCurrentFile != "")
			{
				// The path is quoted so that a path with spaces reaches wscript.exe as one
				// argument.
				string sArguments = "\"" + sCurrentFile + "\"";
				string sProcess = "wscript.exe";
				System.Diagnostics.Process.Start(sProcess, sArguments);
			}

		}

		/// <summary>
		/// Builds a fixed demo movie at 30 frames per second: a title text with a fade-out and a
		/// filled rectangle, sized to the selected image or diagram tab. Only those two tabs change
		/// the 640 by 480 default.
		/// </summary>
		private void SWfSlideshow_Activate(object sender, System.EventArgs e)
		{
			int iWidth = 640;
			int iHeight = 480;
			frmChild1 frm = (frmChild1) ActiveMdiChild;
			if(frm != null)
			{
				string sFile = GetSWFSaveFile();
				if(sFile != "")
				{
					SWFScout.FlashMovie swf = new SWFScout.FlashMovieClass();
					swf = new SWFScout.FlashMovieClass();
					// The library is initialised before BeginMovie; every movie built in this file
					// does this first.
					swf.InitLibrary("licensee@mail.example","LICENSE-KEY");
					if(frm.tab.SelectedTab == frm.tabImage)
					{
						iWidth = frm.imageForm1.GetWidth();
						iHeight = frm.imageForm1.GetHeight();
					}
					if(frm.tab.SelectedTab == frm.tabDiagram)
					{
						iWidth = frm.diagramForm1.GetWidth();
						iHeight = frm.diagramForm1.GetHeight();
					}
					TabPage test = frm.tab.SelectedTab;
					TabPage s = frm.tabText;
					swf.BeginMovie(0,0,iWidth,iHeight,SWFScout.SWFSystemCoord.CoordOriginAtUperLeft, 30,(byte)6);
					int iFont= swf.AddFont("Helvetica",32,true,false,false, false, 0);
					int iPlaceText = swf.AddText("Ralvetro WiseDesign",0,0,0,255,(int)iFont, (int) 0,(int) 100,(int) 550,(int) 160);
					// CurrentMaxDepth is passed as the depth, so each new object is placed above
					// the ones already on the stage.
					swf.PlaceText(iPlaceText,(int) swf.CurrentMaxDepth);
					swf.PLACE_FadeOut(5.5F);
					int iShape = swf.AddShape();
					swf.SHAPE_Rectangle(0,140,150,285);
					swf.SHAPE_SetSolidColor(50,255,50,true,255);
					swf.PlaceShape(iShape,swf.CurrentMaxDepth);

					swf.ShowFrame(100);

					swf.EndMovie(); 
					swf.SaveToFile(sFile); 
					// Starting the saved file, rather than an executable, opens it with whatever
					// program the shell associates with its extension.
					System.Diagnostics.Process.Start(sFile);

				}
			}
		}

		/// <summary>
		/// Returns the chosen path, or "" if the dialog is cancelled. As a side effect, a chosen
		/// file also becomes sCurrentFile, which Execute and other callers rely on.
		/// </summary>
		private string GetMP3OpenFile (string sCaption)
		{
			OpenFileDialog openFileDlg = new OpenFileDialog();

			openFileDlg.Filter = "MP3 files|*.mp3" ;
			openFileDlg.DefaultExt = ".mp3" ;
			openFileDlg.Title = sCaption ;
			openFileDlg.AddExtension = true;
			openFileDlg.ShowHelp = false;
			if (openFileDlg.ShowDialog() == DialogResult.OK)
			{
				sCurrentFile = openFileDlg.FileName;
				return openFileDlg.FileName;
			}
			return "";
		}
		private string GetJPGOpenFile (string sCaption)
		{
			OpenFileDialog openFileDlg = new OpenFileDialog();

			openFileDlg.Filter = "JPG files|*.jpg" ;
			openFileDlg.DefaultExt = ".jpg" ;
			openFileDlg.Title = sCaption ;
			openFileDlg.AddExtension = true;
			openFileDlg.ShowHelp = false;
			if (openFileDlg.ShowDialog() == DialogResult.OK)
			{
				sCurrentFile = openFileDlg.FileName;
				return openFileDlg.FileName;
			}
			return "";
		}

		/// <summary>
		/// Builds a slideshow movie interactively: it asks for a frame rate, then for sounds until
		/// a dialog is cancelled, then for images until a dialog is cancelled, and finally for a
		/// total frame count. After that it saves the movie and a matching HTML page. The calls
		/// must stay in this order, because sounds and images can only be added between BeginMovie
		/// and EndMovie.
		/// </summary>
		private void CreateSWF()
		{
			int iWidth = 640;
			int iHeight = 480;
			int iFPS = 24;
			int iTotalFrames = 240;
			int iFrame = 0;
			double dSoundDuration = 100;
			bool bFirstImage = true;
			bool bPlaySound = false;
			int iFramesFromImage = 0;

			frmChild1 frm = (frmChild1) ActiveMdiChild;
			if(frm != null)
			{
				string sFile = GetSWFSaveFile();
				if(sFile != "")
				{
					if(frm.tab.SelectedTab == frm.tabImage)
					{
						iWidth = frm.imageForm1.GetWidth();
						iHeight = frm.imageForm1.GetHeight();
					}
					if(frm.tab.SelectedTab == frm.tabDiagram)
					{
						iWidth = frm.diagramForm1.GetWidth();
						iHeight = frm.diagramForm1.GetHeight();
					}
					TabPage test = frm.tab.SelectedTab;
					TabPage s = frm.tabText;

					SWFScout.FlashMovie swf = new SWFScout.FlashMovieClass();
					swf.InitLibrary("licensee@mail.example","LICENSE-KEY");

					GetText frmFPS = new GetText("Frame Rate","Choose the frame rate for the animation","24");
					if (frmFPS.ShowDialog() == DialogResult.OK)
					{
						// Convert.ToInt16 throws FormatException on non-numeric text and
						// OverflowException above 32767; nothing here catches either, so bad input
						// aborts the whole build. Cancelling this dialog keeps 24.
						iFPS = System.Convert.ToInt16(frmFPS.txt.Text);
					}
					swf.BeginMovie(0,0,iWidth,iHeight,SWFScout.SWFSystemCoord.CoordOriginAtUperLeft, iFPS,(byte)6);

					bool bExit = false;
					// Each OK adds one sound that starts at the frame typed into the dialog, and
					// its duration is added to dSoundDuration.
					while (!bExit)
					{
						AddSound frmAdd = new AddSound();
						if (frmAdd.ShowDialog() == DialogResult.OK)
						{
							int iSound = swf.AddSoundFromFileName(frmAdd.FileName.Text);
							swf.SOUND_StartFrame = (int) System.Convert.ToInt16(frmAdd.StartFrame.Text);
							swf.StartSound(iSound);
							swf.SOUND_AutoLoop = frmAdd.AutoLoop.Checked;
							dSoundDuration+=(double)swf.SOUND_Duration;
							bPlaySound = true;
						}
						else
						{
							bExit = true;
							bPlaySound = false;
						}
					}
					bExit = false;
					while (!bExit)
					{
						AddImage frmAdd = new AddImage();
						if (frmAdd.ShowDialog() == DialogResult.OK)
						{

							// Every image fills a rectangle of the full movie size. The increasing
							// iFrame counter is passed as the depth, so the second image sits at
							// depth 2 above the first, and so on. Every image except the first
							// gets the typed fade.
							int iImage = swf.AddImageFromFilename(frmAdd.FileName.Text);
							float fFade = System.Convert.ToInt16(frmAdd.FadeDuration.Text);
							// The typed durations are summed as the default total. For example,
							// durations of 48, 48 and 72 frames suggest 168 frames.
							iFramesFromImage+=System.Convert.ToInt16(frmAdd.Duration.Text);

							int iShape = swf.AddShape();
							swf.SHAPE_Rectangle(0,0,iWidth,iHeight);
							swf.SHAPE_SetImageFill(iImage, 0);
							if(bFirstImage)
							{
								iFrame++;
								swf.PlaceShape(iShape,iFrame);
								bFirstImage = false;
							}
							else
							{
								iFrame++;
								swf.PlaceShape(iShape,iFrame);
								swf.PLACE_FadeOut(fFade);
							}
							int iD = System.Convert.ToInt16(frmAdd.Duration.Text);
							swf.ShowFrame(iD);
						}
						else
						{
							bExit = true;
						}
					}

					if(bPlaySound)
					{
						iTotalFrames = (int)dSoundDuration*iFPS;
					}
					else
					{
						iTotalFrames = iFramesFromImage;
					}

					// The computed total is only offered as a default; the user's value wins if
					// the dialog is confirmed.
					GetText frmFrame = new GetText("Total Frames","Choose the total number of frames",iTotalFrames.ToString() );
					if (frmFrame.ShowDialog() == DialogResult.OK)
					{
						iTotalFrames = System.Convert.ToInt16(frmFrame.txt.Text);
					}

					swf.ShowFrame(iTotalFrames);

					swf.EndMovie(); 
					swf.SaveToFile(sFile); 

					string sCode = GetSWFHTML(iWidth, iHeight, sFile);
					// The page is written beside the movie under the same name, so trip.swf gets
					// trip.htm. GetSWFHTML also leaves the page on the clipboard.
					string sFileHTML = Path.ChangeExtension(sFile, ".htm");
					System.IO.StreamWriter sw = new StreamWriter(sFileHTML);
					sw.Write(sCode);
					sw.Close();
					System.Diagnostics.Process.Start(sFile);
				}
			}
		}
		/// <summary>
		/// Fills the embed template's placeholders with the movie's file name and pixel size.
		/// </summary>
		private string GetSWFHTML(int iWidth, int iHeight, string sSaveFile)
		{
			string sHTML = "";
			sHTML += "<html><head></head><body>";
			sHTML += "<div align=\"center\">";
			sHTML += "<!-- #BeginFlashMovie \"movie\" -->";
			sHTML += "<object classid=\"clsid:D27CDB6E-AE6D-11cf-96B8-444553540000\" codebase=\"http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0\" width=\"WIDTHPIXELS\" height=\"HEIGHTPIXELS\">";
			sHTML += "<param name=movie value=\"FILENAME\">";
			sHTML += "<param name=quality value=high>";
			sHTML += "<embed src=\"FILENAME\" quality=high pluginspage=\"http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash\" type=\"application/x-shockwave-flash\" width=\"WIDTHPIXELS\" height=\"HEIGHTPIXELS\">";
			sHTML += "</embed>";
			sHTML += "</object><!-- #EndFlashMovie --></div>";
			sHTML += "</body></html>";
			// FILENAME gets only the bare file name: "C:\Shows\trip.swf" gives "trip.swf", so the
			// page loads the movie from its own folder. A path with no separator makes the search
			// string empty, and String.Replace rejects that with ArgumentException.
			sHTML = sHTML.Replace("FILENAME", sSaveFile.Replace(sSaveFile.Substring(0,sSaveFile.LastIndexOf(System.IO.Path.DirectorySeparatorChar)+1),""));
			sHTML = sHTML.Replace("WIDTHPIXELS", iWidth.ToString());
			sHTML = sHTML.Replace("HEIGHTPIXELS", iHeight.ToString());

			DataObject data = new DataObject();
			data.SetData(DataFormats.Text,true,sHTML);
			// Passing true for copy keeps the HTML on the clipboard after the application exits.
			Clipboard.SetDataObject(data, true );
			return sHTML;
		}

		private void SWFTemplate_Activate(object sender, System.EventArgs e)
		{
			CreateSWF();
		}
		/// <summary>
		/// Fills a script template with the active document's size and background colour, then runs
		/// it. The size comes from the image or diagram tab, and the colour only from the diagram
		/// tab; otherwise the form's BackColor is used. An empty sSaveFile skips everything.
		/// </summary>
		private void ExecuteScript(string sScriptTemplate, string sSaveFile)
		{
			//selected tab
			string sScript = "";
			int iWidth = 640;
			int iHeight = 480;
			System.Drawing.Color BackgroundColor = this.BackColor;
			frmChild1 frm = (frmChild1) ActiveMdiChild;
			if(frm != null)
			{
				if(frm.tab.SelectedTab == frm.tabImage)
				{
					iWidth = frm.imageForm1.GetWidth();
					iHeight = frm.imageForm1.GetHeight();
				}
				if(frm.tab.SelectedTab == frm.tabDiagram)
				{
					iWidth = frm.diagramForm1.GetWidth();
					iHeight = frm.diagramForm1.GetHeight();
					BackgroundColor = frm.diagramForm1.GetBackgroundColor();
				}
			}
			if(sSaveFile != "")
			{
				// A missing template leaves sScript empty, so an empty Temp.wsf is still written
				// and run.
				System.IO.FileInfo fileExist = new System.IO.FileInfo(sScriptTemplate);
				if(fileExist.Exists)
				{
					System.IO.StreamReader sr = System.IO.File.OpenText(sScriptTemplate);
					sScript = sr.ReadToEnd();
					sr.Close();
				}
				sScript = sScript.Replace("Out.swf",sSaveFile);
				sScript = sScript.Replace("InitUser","licensee@mail.example");
				sScript = sScript.Replace("InitPass","LICENSE-KEY");

				// These replacements match the template's exact text; for example, "W = 640" must
				// appear with single spaces or the width stays unchanged.
				sScript = sScript.Replace("W = 640","W = " + iWidth.ToString());
				sScript = sScript.Replace("H = 480","H = " + iHeight.ToString());
				sScript = sScript.Replace("ColorRed = 255", "ColorRed = " + BackgroundColor.R.ToString());
				sScript = sScript.Replace("ColorGreen = 255", "ColorGreen = " + BackgroundColor.G.ToString());
				sScript = sScript.Replace("ColorBlue = 255", "ColorBlue = " + BackgroundColor.B.ToString());

				sScript = sScript.Replace("Main Text","Ralvetro WiseDesign");

				string sFontTextList = frm != null ? frm.diagramForm1.GetFontTextList() : "";
				sScript = sScript.Replace("'FontTextList",sFontTextList);
				// The script is always written to the same Temp.wsf in the Scripts folder beside
				// the executable, so each run overwrites the previous one.
				string sFile = Application.ExecutablePath.Replace(GetExeName() ,"") + "Scripts\\Temp.wsf";
				string sScriptTemp = sFile;
				System.IO.StreamWriter sWriteRead = new StreamWriter(sScriptTemp);
				sWriteRead.Write(sScript);
				sWriteRead.Close();

				System.Diagnostics.Process.Start("wscript.exe","\"" + sFile + "\"");

			}
		}

		private void Object_Arrange_Activate(object sender, System.EventArgs e)
		{

		}

		private void ListNouns_Activate(object sender, System.EventArgs e)
		{
			GetSubstrings("WordListNouns.txt", 0);
		}
		/// <summary>
		/// sSpeechPart names the word-list file the finder should use, for example
		/// "WordListNouns.txt". For an executable at C:\App\Ralvetro.exe, sDictionary becomes
		/// C:\App\Dictionary\, using the name GetExeName returns.
		/// </summary>
		private void GetSubstrings(string sSpeechPart, int iOutputMode)
		{
			string sText = "";
			frmChild1 frm = (frmChild1) ActiveMdiChild;
			if(frm != null)
			{
				sText = frm.textForm1.GetText();
			}

			string sDictionary = Application.ExecutablePath.Replace(GetExeName() ,"Dictionary\\");
			WordFinder frmFinder = new WordFinder(sDictionary, GetAlphabeticText(sText),sSpeechPart, iOutputMode);
			// Results are appended only when the finder is confirmed and a child window exists to
			// receive them.
			if (frmFinder.ShowDialog() == DialogResult.OK && frm != null)
			{
				frm.textForm1.AppendText(frmFinder.ResultsBox.Text);
			}
		}

		/// <summary>
		/// Keeps digits and letters, and turns each punctuation or whitespace character into a line
		/// break. For example, "Hi, there" gives "Hi", a line break for the comma, another for the
		/// space, then "there". The result is in the one-word-per-line form that the word matching
		/// expects.
		/// </summary>
		public string GetAlphabeticText(string input)
		{
			bool bAddedSpacer = false;
			System.Text.StringBuilder returnValue = new System.Text.StringBuilder(input.Length);
			foreach (char c in input)
			{
				if (char.IsDigit(c))
					returnValue.Append(c);

				bAddedSpacer = false;
				if (char.IsLetter(c))
				{
					returnValue.Append(c);
					bAddedSpacer = false;
				}

				if (char.IsPunctuation(c) && (bAddedSpacer == false))
				{
					returnValue.Append("\r\n");
					bAddedSpacer = true;
				}
				if (char.IsWhiteSpace(c) && (bAddedSpacer == false))
				{
					returnValue.Append("\r\n");
					bAddedSpacer = true;
				}
			}
			Console.Write("[" + returnValue + "]");
			return returnValue.ToString();
		}

		private void ExtractVerbSubstrings_Activate(object sender, System.EventArgs e)
		{
			GetSubstrings("WordListVerbs.txt", 0);
		}

		private void ExtractAdjectiveSubstrings_Activate(object sender, System.EventArgs e)
		{
			GetSubstrings("WordListAdjectives.txt",0);
		}

		private void ExtractAdverbSubstrings_Activate(object sender, System.EventArgs e)
		{
			GetSubstrings("WordListAdverbs.txt",0);
		}
		/// <summary>
		/// Returns the dictionary words found among the lines of sText, compared case-insensitively
		/// after stripping carriage returns. They come back in dictionary order, space-separated,
		/// and each has a trailing space. The resource is read from this assembly under the
		/// "RalvetroStandard." prefix.
		/// </summary>
		private string GetWordList(string sText, string sResource)
		{
			string sReturn = "";
			string sMatchWord = "";
			System.Reflection.Assembly thisExe;
			thisExe = System.Reflection.Assembly.GetExecutingAssembly();
			System.IO.StreamReader file = new System.IO.StreamReader(thisExe.GetManifestResourceStream("RalvetroStandard." + sResource));
			string sSpeechSource = file.ReadToEnd();
			file.Close();

			string[] dictionaryParts = sSpeechSource.Split('\n');
			string[] textParts = sText.Split('\n');

			int i = 0;
			foreach(string part in dictionaryParts)
			{
				i = 0;
				foreach(string parttext in textParts)
				{
					// Once a dictionary word has matched one text line, i is 1 and the remaining
					// lines are skipped, so each dictionary entry is added at most once per
					// occurrence in the dictionary.
					if(i <= 0)
					{
						//gets rid of /r... a problem occurred with that added whitespace
						if (parttext.Replace("\r","").ToLower() == part.Replace("\r","").ToLower())
						{
							i++;
						}
					}
				}

				if(i > 0)
				{
					sMatchWord = part.Replace("\r","");
					// Single-character entries are left out, so "a" in the text never produces a
					// match.
					if(sMatchWord.Length > 1)
					{
						sReturn = sReturn + sMatchWord + " ";
					}
				}
			}

			return sReturn;
		}
	}
}
