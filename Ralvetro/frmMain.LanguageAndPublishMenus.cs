/*
 * Handlers for the main MDI form's language, outline, colour, font, e-mail and PDF menu and
 * toolbar items. Most are thin wrappers that forward to the active frmChild1 document or to shared
 * helpers such as SetLanguage, InsertText and the PDF routines. Custom syntax colouring fills
 * placeholders in a template XML under the Languages folder, writes the result as TXT.xml and
 * reloads it into the active text editor. The PDF tools rely on the GetPDFOpenFile and
 * GetPDFSaveFile prompts, each of which returns an empty string on Cancel and otherwise also
 * stores the chosen path in sCurrentFile. Many document calls sit in empty catch blocks, so a
 * failure can leave the document partly changed without any message.
 */
using System;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using System.IO;
using System.Diagnostics;
using System.Security.Cryptography;
using System.Text;
using DiagramControl;
using TD.SandBar;
using Keyoti.RapidSpell;
using Keyoti.Thesaurus.Windows;
using O2S.Components.PDF4NET;
using O2S.Components.PDF4NET.PDFFile;
using O2S.Components.PDF4NET.Graphics;
using O2S.Components.PDF4NET.Graphics.Fonts;
using O2S.Components.PDF4NET.Security;
using ActiproSoftware.Wizard;


namespace Ralvetro
{
	public partial class frmMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// Reads 13 text fields (w1 to w13) from the Language dialog, plus two colour buttons and
		/// three check boxes for each, and builds a language definition from TXTTemplate.xml that
		/// is then loaded into the active document's text editor. Every constructor argument is an
		/// empty string, so all fields start blank, and Cancel leaves both files and editor
		/// untouched.
		/// </summary>
		private void SyntaxHighlighting()
		{
				Language dlg=new Language("", "", "", "", "", "", "", "", "", "", "", "", "", "");
				if (dlg.ShowDialog()==DialogResult.OK)
				{
					try
					{
						string t="";
						// The base folder is the executable path with GetExeName()'s result
						// removed, and the template sits in its Languages subfolder. If the
						// template is missing, t stays empty and an empty TXT.xml is still written
						// below.
						string fname=Application.ExecutablePath.Replace(GetExeName(),"") + "Languages\\TXTTemplate.xml";
						System.IO.FileInfo fi=new System.IO.FileInfo(fname);
						if (fi.Exists)
						{
							System.IO.StreamReader r = System.IO.File.OpenText(fname);
							t=r.ReadToEnd();
							r.Close();
						}
						// Two-digit placeholders must be replaced before one-digit ones because
						// --w1 is a prefix of --w10. Replacing --w1 first would turn --w10 into
						// the w1 text followed by a literal 0. The same order holds for the f, b,
						// l, i and u groups below.
						t=t.Replace("--w10",dlg.w10.Text);
						t=t.Replace("--w11",dlg.w11.Text);
						t=t.Replace("--w12",dlg.w12.Text);
						t=t.Replace("--w13",dlg.w13.Text);
						t=t.Replace("--w1",dlg.w1.Text);
						t=t.Replace("--w2",dlg.w2.Text);
						t=t.Replace("--w3",dlg.w3.Text);
						t=t.Replace("--w4",dlg.w4.Text);
						t=t.Replace("--w5",dlg.w5.Text);
						t=t.Replace("--w6",dlg.w6.Text);
						t=t.Replace("--w7",dlg.w7.Text);
						t=t.Replace("--w8",dlg.w8.Text);
						t=t.Replace("--w9",dlg.w9.Text);
						// Colours go in as KnownColor names, and a colour that is not a known
						// colour gives KnownColor 0, which prints as "0". Check box states go in
						// as "True" or "False".
						t=t.Replace("--f10",dlg.f10.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b10",dlg.b10.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l10",dlg.l10.Checked.ToString());
						t=t.Replace("--i10",dlg.i10.Checked.ToString());
						t=t.Replace("--u10",dlg.u10.Checked.ToString());
						t=t.Replace("--f11",dlg.f11.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b11",dlg.b11.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l11",dlg.l11.Checked.ToString());
						t=t.Replace("--i11",dlg.i11.Checked.ToString());
						t=t.Replace("--u11",dlg.u11.Checked.ToString());
						t=t.Replace("--f12",dlg.f12.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b12",dlg.b12.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l12",dlg.l12.Checked.ToString());
						t=t.Replace("--i12",dlg.i12.Checked.ToString());
						t=t.Replace("--u12",dlg.u12.Checked.ToString());
						t=t.Replace("--f13",dlg.f13.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b13",dlg.b13.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l13",dlg.l13.Checked.ToString());
						t=t.Replace("--i13",dlg.i13.Checked.ToString());
						t=t.Replace("--u13",dlg.u13.Checked.ToString());
						t=t.Replace("--f1",dlg.f1.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b1",dlg.b1.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l1",dlg.l1.Checked.ToString());
						t=t.Replace("--i1",dlg.i1.Checked.ToString());
						t=t.Replace("--u1",dlg.u1.Checked.ToString());
						t=t.Replace("--f2",dlg.f2.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b2",dlg.b2.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l2",dlg.l2.Checked.ToString());
						t=t.Replace("--i2",dlg.i2.Checked.ToString());
						t=t.Replace("--u2",dlg.u2.Checked.ToString());
						t=t.Replace("--f3",dlg.f3.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b3",dlg.b3.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l3",dlg.l3.Checked.ToString());
						t=t.Replace("--i3",dlg.i3.Checked.ToString());
						t=t.Replace("--u3",dlg.u3.Checked.ToString());
						t=t.Replace("--f4",dlg.f4.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b4",dlg.b4.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l4",dlg.l4.Checked.ToString());
						t=t.Replace("--i4",dlg.i4.Checked.ToString());
						t=t.Replace("--u4",dlg.u4.Checked.ToString());
						t=t.Replace("--f5",dlg.f5.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b5",dlg.b5.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l5",dlg.l5.Checked.ToString());
						t=t.Replace("--i5",dlg.i5.Checked.ToString());
						t=t.Replace("--u5",dlg.u5.Checked.ToString());
						t=t.Replace("--f6",dlg.f6.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b6",dlg.b6.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l6",dlg.l6.Checked.ToString());
						t=t.Replace("--i6",dlg.i6.Checked.ToString());
						t=t.Replace("--u6",dlg.u6.Checked.ToString());
						t=t.Replace("--f7",dlg.f7.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b7",dlg.b7.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l7",dlg.l7.Checked.ToString());
						t=t.Replace("--i7",dlg.i7.Checked.ToString());
						t=t.Replace("--u7",dlg.u7.Checked.ToString());
						t=t.Replace("--f8",dlg.f8.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b8",dlg.b8.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l8",dlg.l8.Checked.ToString());
						t=t.Replace("--i8",dlg.i8.Checked.ToString());
						t=t.Replace("--u8",dlg.u8.Checked.ToString());
						t=t.Replace("--f9",dlg.f9.BackColor.ToKnownColor().ToString());
						t=t.Replace("--b9",dlg.b9.BackColor.ToKnownColor().ToString());
						t=t.Replace("--l9",dlg.l9.Checked.ToString());
						t=t.Replace("--i9",dlg.i9.Checked.ToString());
						t=t.Replace("--u9",dlg.u9.Checked.ToString());
						// The result always overwrites TXT.xml in the same Languages folder, so
						// only one custom definition exists at a time.
						string fname2=Application.ExecutablePath.Replace(GetExeName(),"") + "Languages\\TXT.xml";
						System.IO.StreamWriter w = new StreamWriter(fname2);
						w.Write(t);
						w.Close();
						//Refresh
						frmChild1 doc=(frmChild1)ActiveMdiChild;
						doc.textForm1.OpenLanguageFile(Application.ExecutablePath.Replace(GetExeName(),"") + "Languages\\TXT.xml");
					}
					catch{}
				}
		}

		private void menuBulletPoints_Activate(object sender, EventArgs e)
		{
			InsertText("List-Bulleted");
		}

		private void menuNumberList_Activate(object sender, EventArgs e)
		{
			InsertText("List-Numbered");
		}

		/// <summary>
		/// Selects shapes similar to the current selection in the diagram, then replaces the child
		/// window's caption with a fixed marker text.
		/// </summary>
		private void Select_Similar_Activate(object sender, EventArgs e)
		{
			frmChild1 doc=(frmChild1)ActiveMdiChild;
			if (doc!=null)
			{
				try
				{
					doc.diagramForm1.SelectionSimilar();
					doc.Text="Select Similar | ";
				}
				catch{}
			}
		}

		private void meneImageCollection_Activate(object sender, EventArgs e)
		{
			PDFImages();
		}

		/// <summary>
		/// Lets the user pick a base colour, kept in clrpick so the next call starts from it, and
		/// adds groups of swatches to the active diagram built from that colour and the related
		/// colours the ColorChooser2 dialog shows.
		/// </summary>
		private void AddTranslucentPalette_Activate(object sender, EventArgs e)
		{
			ColorChooser2 dlg=new ColorChooser2();
			dlg.Color=clrpick;
			if (dlg.ShowDialog(this)==DialogResult.OK)
			{
				clrpick=dlg.Color;
				frmChild1 doc=(frmChild1)ActiveMdiChild;
				if (doc!=null)
				{
					try
					{
						// Every swatch call gets the same n and n2, so changing them here changes
						// all groups at once.
						int n=75;
						int n2=23;
						// The NextLocationEOLVertical calls separate the groups: one swatch of the
						// plain colour, Mono1 to Mono8 plus black, white and two gradients (12),
						// the same with Mono1b to Mono8b (12), then Anal1 to Anal6 plus the same
						// four (10). An exception partway through leaves the swatches added so far
						// in place.
						doc.diagramForm1.ResetLocation();
						doc.diagramForm1.NextLocationEOLVertical();
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, clrpick, n, n2);
						doc.diagramForm1.NextLocationEOLVertical();
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono1.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono2.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono3.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono4.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono5.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono6.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono7.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono8.BackColor, n, n2);
						doc.diagramForm1.AddColorShape(Color.Black, n, n2);
						doc.diagramForm1.AddColorShape(Color.White, n, n2);
						doc.diagramForm1.AddColorShapeGradient(Color.Black, clrpick, n, n2);
						doc.diagramForm1.AddColorShapeGradient(Color.White, clrpick, n, n2);
						doc.diagramForm1.NextLocationEOLVertical();
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono1b.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono2b.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono3b.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono4b.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono5b.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono6b.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono7b.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Mono8b.BackColor, n, n2);
						doc.diagramForm1.AddColorShape(Color.Black, n, n2);
						doc.diagramForm1.AddColorShape(Color.White, n, n2);
						doc.diagramForm1.AddColorShapeGradient(Color.Black, clrpick, n, n2);
						doc.diagramForm1.AddColorShapeGradient(Color.White, clrpick, n, n2);
						doc.diagramForm1.NextLocationEOLVertical();
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Anal1.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Anal2.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Anal3.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Anal4.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Anal5.BackColor, n, n2);
						doc.diagramForm1.AddColorShapeTranslucent(clrpick, dlg.Anal6.BackColor, n, n2);
						doc.diagramForm1.AddColorShape(Color.Black, n, n2);
						doc.diagramForm1.AddColorShape(Color.White, n, n2);
						doc.diagramForm1.AddColorShapeGradient(Color.Black, clrpick, n, n2);
						doc.diagramForm1.AddColorShapeGradient(Color.White, clrpick, n, n2);
						doc.diagramForm1.NextLocationEOLVertical();
					}
					catch{}
				}
			}
			// Runs on both OK and Cancel, since the modal dialog is not reused after this handler.
			dlg.Dispose();
		}

		/// <summary>
		/// Loads a TrueType font from a fixed path into a private collection and applies it at 30
		/// points to the active diagram. If the file cannot be added, the handler returns without
		/// changing anything.
		/// </summary>
		private void TrueTypeFont_Activate(object sender, EventArgs e)
		{
			System.Drawing.Text.PrivateFontCollection pfc=new System.Drawing.Text.PrivateFontCollection();
			try
			{
				pfc.AddFontFile(@"c:\\Designer\\Fonts\\Nationfd.ttf");
			}
			catch
			{
				return;
			}
			// The family name given here must match the name stored inside the font file for
			// FontFamily to find it in pfc.
			FontFamily ff=new FontFamily("National First Font Dotted",pfc);
			Font f=new Font(ff,30);
			frmChild1 doc=(frmChild1)ActiveMdiChild;
			if (doc!=null)
			{
				try
				{
					doc.diagramForm1.SetFont(f);
				}
				catch{}
			}
		}

		private void menuEmail_Activate(object sender, EventArgs e)
		{
			EmailAttachment();
		}

		/// <summary>
		/// Saves first so that sCurrentFile names the file as it is on disk, then passes that path
		/// to the Email dialog.
		/// </summary>
		private void EmailAttachment()
		{
            FileSave();
			Email dlg=new Email(sCurrentFile);
			dlg.ShowDialog();
		}

		private void PDFFromImage_Activate(object sender, EventArgs e)
		{
			PDFImage();
		}

		private void menuFill_Activate(object sender, EventArgs e)
		{
			Form doc1=ActiveMdiChild;
			if (doc1!=null)
			{
				frmChild1 doc=(frmChild1)ActiveMdiChild;
				// Filling applies only when the image tab is showing, and on any other tab the
				// command does nothing.
				if (doc.tab.SelectedTab==doc.tabImage)
				{
					doc.imageForm1.FillRectangle();
				}
			}
		}

		private void menuWordFinder_Activate(object sender, EventArgs e)
		{
			FindWords();
		}

		/// <summary>
		/// Opens WordFinder on the Dictionary folder next to the executable and, on OK, appends the
		/// contents of its results box to the active text editor. With no active document the
		/// dialog is never shown.
		/// </summary>
		private void FindWords()
		{
			frmChild1 doc=(frmChild1)ActiveMdiChild;
			if (doc!=null)
			{
				string p=Application.ExecutablePath.Replace(GetExeName(),"") + "Dictionary\\";
				WordFinder dlg=new WordFinder(p, "", "", 0);
				if (dlg.ShowDialog()==DialogResult.OK)
				{
					doc.textForm1.AppendText(dlg.ResultsBox.Text);
				}
			}
		}

		private void menuPDFOneColumn_Activate(object sender, EventArgs e)
		{
			// Reads Outline.txt from the Dictionary folder and hands its text to
			// PDF4NETSingleColumn to lay out as a one-column PDF.
			string sfilename=Application.ExecutablePath.Replace(GetExeName(),"") + "Dictionary\\Outline.txt";
			if (sfilename=="")
				return;
			PDF4NETSingleColumn(FileToString(sfilename));
		}

		/// <summary>
		/// Builds a one-page demo PDF protected by a user password and an owner password.
		/// Cancelling either prompt ends the handler before any PDF is created or saved, so no
		/// unprotected file is written either.
		/// </summary>
		private void EncryptedPDF_Activate(object sender, EventArgs e)
		{
			string User="";
			string Owner="";
			PDFDocument doc = new PDFDocument();
			GetText g=new GetText("Choose user password", "Choose user password for limited rights, or click cancel to skip PDF encryption", "");
			if (g.ShowDialog()==DialogResult.OK)
			{
				User=g.txt.Text;
				GetText g2=new GetText("Choose owner password", "Choose owner password for full rights, or click cancel to skip PDF encryption", "");
				if (g2.ShowDialog()==DialogResult.OK)
				{
					Owner=g2.txt.Text;
					doc.SecurityManager = new PDFSecurityManager();
					// Uses 128-bit keys. The flags below allow printing at full quality and
					// accessibility extraction, and deny editing, content copying, form filling
					// and page assembly when the file is opened with the user password.
					doc.SecurityManager.KeySize = EncryptionKeySize.Encryption128Bit;
					// PDF passwords are Latin-1 (ISO-8859-1) bytes, as a reader takes them.
					doc.SecurityManager.UserPassword = Encoding.GetEncoding("iso-8859-1").GetBytes(User);
					doc.SecurityManager.OwnerPassword = Encoding.GetEncoding("iso-8859-1").GetBytes(Owner);
					doc.SecurityManager.AllowPrint = true;
					doc.SecurityManager.FullQualityPrint = true;
					doc.SecurityManager.AllowModifyDocument = false;
					doc.SecurityManager.AllowExtractContent = false;
					doc.SecurityManager.AllowInteractiveEdit = false;
					doc.SecurityManager.AllowFormsFill = false;
					doc.SecurityManager.AllowAccessibilityExtractContent = true;
					doc.SecurityManager.AllowAssembleDocument = false;			
					PDFPage page = doc.AddPage();
					// Both texts are anchored at the page centre, shifted 3 units apart
					// vertically, with opposite alignments (RightTop and LeftBottom).
					page.Canvas.DrawText("Encrypted", new PDFFont(FontFace.Helvetica, 100f), new PDFPen(new PDFColor(255, 0, 0), 1f), new PDFBrush(new PDFColor(0, 0, 255)), page.Width / 2f, page.Height / 2f - 3, 0, O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.RightTop);
					page.Canvas.DrawText("Hello world !", new PDFFont(FontFace.Helvetica, 100f), new PDFPen(new PDFColor(255, 0, 0), 1f), new PDFBrush(new PDFColor(0, 0, 255)), page.Width / 2f, page.Height / 2f + 3, 0, O2S.Components.PDF4NET.Graphics.Shapes.TextAlign.LeftBottom);
					// Besides returning the path, GetPDFSaveFile also overwrites sCurrentFile with
					// it.
					string sSaveFile=GetPDFSaveFile();
					if (sSaveFile!="")
					{
						doc.SaveToFile(sSaveFile);
						// Opens the saved PDF in whatever program the shell associates with .pdf
						// files.
						System.Diagnostics.Process.Start(sSaveFile);
					}
				}
			}
		}

		/// <summary>
		/// Shared save prompt for the PDF tools. It returns the chosen path, or an empty string on
		/// Cancel, which callers test as their signal to stop. On OK it also stores the path in
		/// sCurrentFile, so the form's current-file name changes even when the caller is only
		/// exporting.
		/// </summary>
		private string GetPDFSaveFile()
		{
			SaveFileDialog GetFile=new SaveFileDialog();
			GetFile.Filter="PDF files|*.pdf";
			GetFile.DefaultExt = ".pdf";
			GetFile.Title="Save Acrobat PDF File";
			// Together with DefaultExt, this appends .pdf when the user types a name without an
			// extension.
			GetFile.AddExtension=true;
			GetFile.ShowHelp=false;		
			if (GetFile.ShowDialog()==DialogResult.OK)
			{
				sCurrentFile=GetFile.FileName;
				return GetFile.FileName;
			}
			else
			{
				return "";
			}
		}

		/// <summary>
		/// Same contract as GetPDFSaveFile for .swf names: an empty string on Cancel, and
		/// sCurrentFile updated on OK.
		/// </summary>
		private string GetSWFSaveFile()
		{
			SaveFileDialog GetFile=new SaveFileDialog();
			GetFile.Filter="SWF files|*.swf";
			GetFile.DefaultExt = ".swf";
			GetFile.Title="Choose a filename for the Flash SWF file";
			GetFile.AddExtension=true;
			GetFile.ShowHelp=false;		
			if (GetFile.ShowDialog()==DialogResult.OK)
			{
				sCurrentFile=GetFile.FileName;
				return GetFile.FileName;
			}
			else
			{
				return "";
			}
		}

		/// <summary>
		/// Open prompt with the same contract as the save prompts. sCaption becomes the dialog
		/// title, so each tool can say which file it wants.
		/// </summary>
		private string GetPDFOpenFile(string sCaption)
		{
			OpenFileDialog GetFile=new OpenFileDialog();
			GetFile.Filter="PDF files|*.pdf";
			GetFile.DefaultExt = ".pdf";
			GetFile.Title=sCaption;
			GetFile.AddExtension=true;
			GetFile.ShowHelp=false;		
			if (GetFile.ShowDialog()==DialogResult.OK)
			{
				sCurrentFile=GetFile.FileName;
				return GetFile.FileName;
			}
			else
			{
				return "";
			}
		}

		/// <summary>
		/// Image variant of the open prompt. One filter entry covers jpg, jpeg, gif, bmp, png and
		/// emf, and on OK the choice also goes into sCurrentFile.
		/// </summary>
		private string GetImageOpenFile(string sCaption)
		{
			OpenFileDialog GetFile=new OpenFileDialog();
			GetFile.Filter="Image files|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*.emf";
			GetFile.DefaultExt = ".jpg";
			GetFile.Title=sCaption;
			GetFile.AddExtension=true;
			GetFile.ShowHelp=false;		
			if (GetFile.ShowDialog()==DialogResult.OK)
			{
				sCurrentFile=GetFile.FileName;
				return GetFile.FileName;
			}
			else
			{
				return "";
			}
		}

		

		private void AppendFiles_Activate(object sender, EventArgs e)
		{
			ToolPDFSplice();
		}

		/// <summary>
		/// Prompts in order for the first PDF, the second PDF and the output file, and Cancel at
		/// any step returns before anything is written. Because GetPDFSaveFile runs last,
		/// sCurrentFile holds the output path afterwards.
		/// </summary>
		private void ToolPDFSplice()
		{
			string sFile1=GetPDFOpenFile("Select the beginning PDF file");
			if (sFile1=="")
				return;
			string sFile2=GetPDFOpenFile("Select the ending PDF file");
			if (sFile2=="")
				return;
			string sSaveFile=GetPDFSaveFile();
			if (sSaveFile=="")
				return;
			string destFile=sSaveFile;
			// The array order matches the prompts: the beginning file first, the ending file
			// second.
			string[] srcFiles={sFile1, sFile2};
			PDFFile.MergeFiles(destFile, srcFiles);
			System.Diagnostics.Process.Start(sSaveFile);
		}

		private void menuSplit_Activate(object sender, EventArgs e)
		{
			ToolPDFSplit();
		}

		/// <summary>
		/// Passes the chosen PDF and the chosen save path to PDFFile.SplitFile. Unlike the merge,
		/// it opens no viewer afterwards.
		/// </summary>
		private void ToolPDFSplit()
		{
			string sFile1=GetPDFOpenFile("Select PDF file to split");
			if (sFile1=="")
				return;
			string sSaveFile=GetPDFSaveFile();
			if (sSaveFile=="")
				return;
			PDFFile.SplitFile(sFile1, sSaveFile);
		}
		
		private void menuExtract_Activate(object sender, EventArgs e)
		{
			//an example how to load a PDF file from file system
			string sFile1=GetPDFOpenFile("Select PDF file to extract");
			if (sFile1=="")
				return;
			PDFFile f = PDFFile.FromFile(sFile1);
			PDFImportedPage importedPage = null;

			// Walks page indexes 0 to PagesCount-1. A file with no pages skips the loop and is
			// simply closed.
			for (int i = 0; i < f.PagesCount; i++)
			{
				importedPage = f.ExtractPage(i);

				// extract page contents. stores contents as it is
				f.ExtractPageContent(i);

				PDFCanvas c = importedPage.Canvas;
				Console.WriteLine(Convert.ToString(c));
			}

			// Every ExtractPage and ExtractPageContent call has to come before this Close on the
			// loaded file.
			f.Close();
		}
		private void ConnectorDraw_Activate(object sender, EventArgs e)
		{
		}

		private void menuCustomColorPicker_Activate(object sender, EventArgs e)
		{
			CustomColorPicker();
		}

		/// <summary>
		/// The tool and menu handlers below pass identical file names to SetLanguage, so each
		/// language can be chosen from either the toolbar or the menu. Adding a language means
		/// adding both entries.
		/// </summary>
		private void toolcs_Activate(object sender, EventArgs e)
		{
			SetLanguage("CS.xml");
		}

		private void toolVB_Activate(object sender, EventArgs e)
		{
			SetLanguage("VB.xml");
		}

		private void toolVBS_Activate(object sender, EventArgs e)
		{
			SetLanguage("VBS.xml");
		}

		private void toolSQL_Activate(object sender, EventArgs e)
		{
			SetLanguage("SQL.xml");
		}

		private void toolXML_Activate(object sender, EventArgs e)
		{
			SetLanguage("XML.xml");
		}

		private void toolXSD_Activate(object sender, EventArgs e)
		{
			SetLanguage("XSD.xml");
		}

		private void toolXSL_Activate(object sender, EventArgs e)
		{
			SetLanguage("XSL.xml");
		}

		private void toolWSDL_Activate(object sender, EventArgs e)
		{
			SetLanguage("WSDL.xml");
		}

		private void typeDTD_Activate(object sender, EventArgs e)
		{
			SetLanguage("DTD.xml");
		}

		private void typeHTM_Activate(object sender, EventArgs e)
		{
			SetLanguage("HTM.xml");
		}

		private void typeASPX_Activate(object sender, EventArgs e)
		{
			SetLanguage("ASPX.xml");
		}

		private void typeJS_Activate(object sender, EventArgs e)
		{
			SetLanguage("JS.xml");
		}

		private void typeCSS_Activate(object sender, EventArgs e)
		{
			SetLanguage("CSS.xml");
		}

		private void typeJSP_Activate(object sender, EventArgs e)
		{
			SetLanguage("JSP.xml");
		}

		private void toolPY_Activate(object sender, EventArgs e)
		{
			SetLanguage("PY.xml");
		}

		/// <summary>
		/// These handlers select InsertText templates by name. The bullet and numbered entries
		/// repeat the names used by menuBulletPoints and menuNumberList, so the toolbar and the
		/// menu insert the same content.
		/// </summary>
		private void toolSentenceOutline_Activate(object sender, EventArgs e)
		{
			InsertText("SentenceOutline");
		}

		private void toolTopicOutline_Activate(object sender, EventArgs e)
		{
			InsertText("TopicOutline");
		}

		private void toolMindMap_Activate(object sender, EventArgs e)
		{
			InsertText("Mind Map");
		}

		private void toolBulletList_Activate(object sender, EventArgs e)
		{
			InsertText("List-Bulleted");
		}

		private void toolNumberedList_Activate(object sender, EventArgs e)
		{
			InsertText("List-Numbered");
		}

		private void toolVariableList_Activate(object sender, EventArgs e)
		{
			InsertText("List-Variable");
		}

		private void menuCSharp_Activate(object sender, EventArgs e)
		{
			SetLanguage("CS.xml");
		}

		private void menuVisualBasic_Activate(object sender, EventArgs e)
		{
			SetLanguage("VB.xml");
		}

		private void menuVBScript_Activate(object sender, EventArgs e)
		{
			SetLanguage("VBS.xml");
		}

		private void menuSQL_Activate(object sender, EventArgs e)
		{
			SetLanguage("SQL.xml");
		}

		private void menuXML_Activate(object sender, EventArgs e)
		{
			SetLanguage("XML.xml");
		}

		private void menuXSD_Activate(object sender, EventArgs e)
		{
			SetLanguage("XSD.xml");
		}

		private void menuXSL_Activate(object sender, EventArgs e)
		{
			SetLanguage("XSL.xml");
		}

		private void menuWSDL_Activate(object sender, EventArgs e)
		{
			SetLanguage("WSDL.xml");
		}

		private void menuDTD_Activate(object sender, EventArgs e)
		{
			SetLanguage("DTD.xml");
		}

		private void menuHTM_Activate(object sender, EventArgs e)
		{
			SetLanguage("HTM.xml");
		}

		private void menuASPX_Activate(object sender, EventArgs e)
		{
			SetLanguage("ASPX.xml");
		}

		private void menuJS_Activate(object sender, EventArgs e)
		{
			SetLanguage("JS.xml");
		}

		private void menuCSS_Activate(object sender, EventArgs e)
		{
			SetLanguage("CSS.xml");
		}

		private void menuJSP_Activate(object sender, EventArgs e)
		{
			SetLanguage("JSP.xml");
		}

		private void menuPY_Activate(object sender, EventArgs e)
		{
			SetLanguage("PY.xml");
		}

		private void toolBookmark_Activate(object sender, EventArgs e)
		{
			BookmarkToggle();
		}

		/// <summary>
		/// The server handlers check for an active child first and do the cast inside the try, so
		/// any exception from the cast or from the frmChild1 call ends silently.
		/// </summary>
		private void menuCopyURL_Activate(object sender, EventArgs e)
		{
			Form doc1=ActiveMdiChild;
			if (doc1!=null)
			{
				try
				{
					frmChild1 doc=(frmChild1)ActiveMdiChild;
					doc.ServerCopyUrl();
				}
				catch{}
			}
		}

		private void menuServerBrowse_Activate(object sender, EventArgs e)
		{
			Form doc1=ActiveMdiChild;
			if (doc1!=null)
			{
				try
				{
					frmChild1 doc=(frmChild1)ActiveMdiChild;
					doc.ServerBrowse();
				}
				catch{}
			}
		}

		private void menuServerFolderBrowse_Activate(object sender, EventArgs e)
		{
			Form doc1=ActiveMdiChild;
			if (doc1!=null)
			{
				try
				{
					frmChild1 doc=(frmChild1)ActiveMdiChild;
					doc.ServerFolderBrowse();
				}
				catch{}
			}
		}

		private void menuFileBrowse_Activate(object sender, EventArgs e)
		{
			Form doc1=ActiveMdiChild;
			if (doc1!=null)
			{
				try
				{
					frmChild1 doc=(frmChild1)ActiveMdiChild;
					doc.ServerFileBrowse();
				}
				catch{}
			}
		}

	}
}
