/*
 * Menu, toolbar and drag-and-drop handlers for the main MDI window. Most of them cast the active
 * MDI child to frmChild1, stop when there is none, call one method on its diagram, image or text
 * editor inside a try block that discards any exception, and then set the child's caption to the
 * action's name followed by " | ". Other handlers pass straight to helpers defined elsewhere in
 * the class. CreateIcon is the one multi-step path: it renders the current editor or diagram
 * selection to a bitmap, crops it with BitmapCopy, saves BMP and JPEG files, and then has the
 * image editor build an indexed GIF from the saved BMP. The color-chart handlers share the clrpick
 * field with ColorWheelSelect, so the last accepted color seeds the next chooser dialog.
 */
using System;
using System.Drawing;
using System.Collections;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using Keyoti.Thesaurus;
using System.IO;
using System.Net;
using System.Net.Sockets;
using SWFScout;

namespace Ralvetro
{
	public partial class frmMain : System.Windows.Forms.Form
	{
		#region Event Handlers

		private void ImageWallpaper_Activate(object sender, System.EventArgs e)
		{
			SetWallpaper();
		}

		private void ShapeLinkButton_Activate(object sender, System.EventArgs e)
		{
			// The three arguments are the dialog title, the prompt and an empty default value.
			GetText dlg= new GetText("Enter the link URL for this element",
				"Enter the link URL for this element.  (e.g. http://www.link.com)",
				"");
			// Only OK applies the text. Cancelling leaves the element's tag as it was. An empty
			// entry is passed on unchecked.
			if(dlg.ShowDialog()== DialogResult.OK)
			{
				string s;
				s = dlg.txt.Text;
				SetTag(s);
			}
		}

		private void menuButtonItem2_Activate_1(object sender, System.EventArgs e)
		{
		
		}

		/// <summary>
		/// Crops a section of a bitmap into a new bitmap of the section's size, with the section's
		/// top-left pixel at (0,0). For example, section (1,1,32,32) on a 33x33 source gives a
		/// 32x32 result. The source is left as it is, and the caller owns both bitmaps.
		/// </summary>
		public static Bitmap BitmapCopy(Bitmap srcBitmap, Rectangle section)
		{

			// Create the new bitmap and associated graphics object
			Bitmap bmp = new Bitmap(section.Width, section.Height);
			// Bitmap(width, height) creates a 32bpp ARGB image, so the crop returns that format
			// even when the source is 24bpp RGB.
			Graphics g = Graphics.FromImage(bmp);

			// Draw the specified section of the source bitmap to the new one
			Rectangle rect = new Rectangle(0, 0, section.Width, section.Height);
			g.DrawImage(srcBitmap, rect, section.X, section.Y, section.Width, section.Height, GraphicsUnit.Pixel);

			// Clean up
			g.Dispose();
			return bmp;
		}

		private void Iconify_Activate(object sender, System.EventArgs e)
		{
			CreateIcon(32);
		}

		/// <summary>
		/// Exports the active child's content as an RGB BMP, an RGB JPEG and an indexed GIF.
		/// Size&gt;0 gives a square of that many pixels, and Size&lt;0 uses the diagram selection.
		/// Size 0 matches neither diagram branch, so the bitmap stays the blank selection-sized one
		/// from the else branch. The active MDI child must be a frmChild1. With none open, nothing
		/// is exported.
		/// </summary>
		private void CreateIcon(int Size)
		{
			int SizeX = Size;
			int SizeY = Size;
			int iX=0;
			int iY=0;
			int iWidth=0;
			int iHeight=0;
			// A null active child casts to null and is caught below. An active child of another
			// form type throws InvalidCastException instead.
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild==null)
				return;
			Bitmap bmp;
			if(Size>0)
			{
				// This blank bitmap is what gets saved when no tab branch below replaces it, for
				// example when the text tab is showing.
				bmp=new Bitmap(SizeX, SizeY, System.Drawing.Imaging.PixelFormat.Format24bppRgb); //use custom size for export
			}
			else
			{
				// With no selection, or one of zero width or height, the Bitmap constructor throws
				// ArgumentException. Only the custom export catches it.
				bmp=new Bitmap(
					frmActiveChild.diagramForm1.GetSelectedRectangle().Width,
					frmActiveChild.diagramForm1.GetSelectedRectangle().Height,
					System.Drawing.Imaging.PixelFormat.Format24bppRgb); //use custom size for export
			}
			// On the image tab only square exports capture anything: an area of SizeX by SizeY
			// from the image origin, after switching to transparent-GIF mode. A custom export
			// there keeps the blank selection-sized bitmap.
			if(frmActiveChild.tab.SelectedTab==frmActiveChild.tabImage&&Size>0)
			{
				frmActiveChild.imageForm1.ImageModeTransparentGIF();
				bmp=frmActiveChild.imageForm1.GetBitmapRectangle(0,0,SizeX, SizeY);
			}
			if(frmActiveChild.tab.SelectedTab==frmActiveChild.tabDiagram)
			{
				if(Size>0)
				{
					// The shape is sized, shadow included, to the target and moved to (1,1). The
					// render then covers (0,0) to Size+1, and the crop from (1,1) removes the
					// one-pixel top and left margin. For Size 32, a 33x33 render is cropped to
					// 32x32.
					frmActiveChild.diagramForm1.SetShapeDimensionsWithShadow(SizeX, SizeY);
					frmActiveChild.diagramForm1.SetShapeLocation(1f,1f);
					bmp=frmActiveChild.diagramForm1.GetBitmapRectangle(0, 0, SizeX+1, SizeY+1);
					Rectangle section;
					section = new Rectangle();
					section.X=1;
					section.Y=1;
					section.Width=SizeX;
					section.Height=SizeY;
					bmp=BitmapCopy(bmp, section);
				}
				if(Size<0)
				{
					// Each capture value grows by one pixel. For a selection at (10,20) sized
					// 50x30, iX=9, iY=19, iWidth=51 and iHeight=31. The render is 52x32 from
					// (9,19), and the crop (1,1,51,31) keeps x 10..60 and y 20..50. That is the
					// selection plus one extra column and row.
					iX=frmActiveChild.diagramForm1.GetSelectedRectangle().X-1;
					iY=frmActiveChild.diagramForm1.GetSelectedRectangle().Y-1;
					iWidth=frmActiveChild.diagramForm1.GetSelectedRectangle().Width+1;
					iHeight=frmActiveChild.diagramForm1.GetSelectedRectangle().Height+1;
					// The selection rectangle must be read into iX..iHeight before this call,
					// because the capture happens after the selection is cleared.
					frmActiveChild.diagramForm1.ClearSelection();
					bmp=frmActiveChild.diagramForm1.GetBitmapRectangleXY((float) iX, (float) iY, (float) (iWidth+1), (float) (iHeight+1));
					Rectangle sectionCustom;
					sectionCustom = new Rectangle();
					sectionCustom.X=1;
					sectionCustom.Y=1;
					sectionCustom.Width=iWidth;
					sectionCustom.Height=iHeight;
					bmp=BitmapCopy(bmp, sectionCustom);
				}
			}
			// The local named Graphics hides the type name for the rest of this method. It is
			// disposed together with bmp at the end.
			Graphics Graphics=Graphics.FromImage(bmp);
			Graphics.SmoothingMode=SmoothingMode.AntiAlias;

			string sFilename;
			// If the UserProfile variable is missing, GetEnvironmentVariable returns null, and the
			// starting folder becomes the relative path "\Desktop\".
			sFilename=System.Environment.GetEnvironmentVariable("UserProfile")+"\\Desktop\\";

			DateTime TodaysDateTime=DateTime.Now;
			string sDateTimeStamp;
			// "F" gives the culture's full date and time. Commas are then removed and colons
			// become dashes, so a time such as "1:45:30 PM" becomes "1-45-30 PM".
			sDateTimeStamp=String.Format("{0:F}", TodaysDateTime);
			sDateTimeStamp=sDateTimeStamp.Replace(",","").Replace(":","-");

			SaveFileDialog fdlg = new SaveFileDialog();
			fdlg.Filter="BMP files|*.bmp";
			fdlg.DefaultExt=".bmp";
			// For a custom export, SizeX and SizeY hold the -1 passed in, and the title shows
			// those values.
			fdlg.Title="Save Indexed GIF, RGB Jpeg and RGB Bitmaps for "+SizeX.ToString()+"x"+SizeY.ToString();
			fdlg.AddExtension=true;
			fdlg.ShowHelp=false;
			fdlg.InitialDirectory=sFilename;
			// Cancelling skips every file write, but the bitmap is still disposed below.
			if(fdlg.ShowDialog()==DialogResult.OK)
			{
				// The chosen name loses its extension, so "logo.bmp" yields logo-RGB.bmp,
				// logo-RGB.jpg and logo-Indexed.gif. The BMP must be written and closed before
				// quantizing, because the GIF is built from that file.
				string sBase=Path.ChangeExtension(fdlg.FileName, null);
				// File.Create overwrites an existing file of the same name without asking.
				FileStream fs=File.Create(sBase+"-RGB.bmp");
				bmp.Save(fs,ImageFormat.Bmp);
				fs.Close();
				FileStream fs2=File.Create(sBase+"-RGB.jpg");
				bmp.Save(fs2,ImageFormat.Jpeg);
				fs2.Close();
				// The GIF target is set on the image editor before quantizing. Both quantize
				// branches write to that same path.
				frmActiveChild.imageForm1.SetFileTarget(sBase+"-Indexed.gif");
				if(Size>0)
				{
					// The input is the RGB BMP just written and closed, and the output dimensions
					// are the square export size.
					frmActiveChild.imageForm1.QuantizeFile(
						8, 255, SizeX, SizeY, System.Drawing.Imaging.ImageFormat.Gif, 
						sBase+"-RGB.bmp",
						sBase+"-Indexed.gif",
						false
						);
					// The image editor is switched to transparent-icon mode after the GIF is
					// produced. Both branches do this.
					frmActiveChild.imageForm1.ImageModeTransparentIcon();
				}
				else
				{
					// iWidth and iHeight match the cropped bitmap, one pixel larger than the
					// selection (51x31 in the example above). For Size 0 they are still 0.
					frmActiveChild.imageForm1.QuantizeFile(
						8, 255, 
						iWidth, 
						iHeight, 
						System.Drawing.Imaging.ImageFormat.Gif, 
						sBase+"-RGB.bmp",
						sBase+"-Indexed.gif",
						false
						);
					frmActiveChild.imageForm1.ImageModeTransparentIcon();
				}
			}
			// This cleanup runs on both OK and cancel, but not when an exception has left the
			// method earlier.
			Graphics.Dispose();
			bmp.Dispose();
		}

		/// <summary>
		/// The fixed-size exports call CreateIcon without a try block. Unlike the custom export,
		/// any exception from it reaches the menu event.
		/// </summary>
		private void Iconify16_Activate(object sender, System.EventArgs e)
		{
			CreateIcon(16);
		}

		private void Iconify48_Activate(object sender, System.EventArgs e)
		{
			CreateIcon(48);
		}

		private void Iconify96_Activate(object sender, System.EventArgs e)
		{
			CreateIcon(96);
		}

		/// <summary>
		/// Drops on the text tab go to the text editor. Elsewhere, and with no active child, each
		/// dropped file opens in its own new child window.
		/// </summary>
		private void frmMain_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Every exception is discarded. If opening fails partway through a multi-file drop,
			// the windows already opened stay open.
			try
			{
				frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
				// On the text tab the text editor reads the file list from the drag arguments and
				// loads the files into the current child, so no new window is made.
				if(frmActiveChild!=null && frmActiveChild.tab.SelectedTab==frmActiveChild.tabText)
				{
					System.Collections.ArrayList arrayList; 
					arrayList=frmActiveChild.textForm1.GetFiles(e);
					frmActiveChild.textForm1.LoadFiles(arrayList);
				}
				else
				{
					// A FileDrop payload is a string array of paths. When the drop carries no file
					// list, GetData returns null and nothing happens.
					System.Array files = (System.Array) e.Data.GetData(DataFormats.FileDrop);
					if(files!=null)
					{
						foreach(string s in files)
						{
							// FileNew runs before each FileOpenLaunch, so every path gets the
							// window created for it.
							FileNew("");
							FileOpenLaunch(s);
						}
						// Tiling happens only for more than one file. A single file keeps the
						// current MDI layout.
						if(files.Length>1)
						{
							LayoutMdi(MdiLayout.TileVertical);
						}
						// Activate brings the main window to the front after a drop from another
						// application.
						Activate();
					}
				}
			}
			catch{}
		}

		private void frmMain_DragEnter(object sender, DragEventArgs e)
		{
			// Copy is offered for any drag, whatever it carries. The DragDrop handler decides what
			// to use.
			e.Effect=DragDropEffects.Copy;
		}

		private void IconifyCustom_Activate(object sender, System.EventArgs e)
		{
			try
			{
				// -1 picks the selection-based export. Any exception it throws, such as one from
				// an empty selection, is discarded here.
				CreateIcon(-1);
			}
			catch{}
		}

		/// <summary>
		/// The selection commands always act on the diagram editor, whichever tab is showing, and
		/// replace the child's whole caption with the action label.
		/// </summary>
		private void Select_All_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.SelectionSelectAll();
					frmActiveChild.Text="Select All | ";
				}
				catch{}
			}
		}

		private void SelectDraw_Activate(object sender, System.EventArgs e)
		{
			DrawSelection();
		}

		private void ShapeDraw_Activate(object sender, System.EventArgs e)
		{
			DrawShape();
		}

		private void Select_Deselect_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.SelectionDeselect();
					frmActiveChild.Text="Deselect | ";			
				}
				catch{}
			}
		}

		private void Select_Inverse_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.SelectionInverse();
					frmActiveChild.Text="Select Inverse | ";			
				}
				catch{}
			}
		}

		private void Select_Next_Object_Above_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					// The "Above" menu item calls SelectionNext.
					frmActiveChild.diagramForm1.SelectionNext();
					frmActiveChild.Text="Select Next | ";			
				}
				catch{}
			}
		}

		private void Select_Next_Object_Below_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					// The "Below" menu item calls SelectionPrevious.
					frmActiveChild.diagramForm1.SelectionPrevious();
					frmActiveChild.Text="Select Previous | ";			
				}
				catch{}
			}
		}

		private void SelectNumber_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.SelectionNumber();
					frmActiveChild.Text="Select Number | ";			
				}
				catch{}
			}
		}

		private void Edit_Repeat_Activate(object sender, System.EventArgs e)
		{
		}

		private void Image_Layer_Blend_Activate(object sender, System.EventArgs e)
		{
		}

		private void Image_Layer_Mask_Activate(object sender, System.EventArgs e)
		{
		}

		private void Help_Online_Help_Activate(object sender, System.EventArgs e)
		{
			// Each Help item hands a fixed web address to Browse.
			Browse("https://www.product-help.example/cs/forums/");
		}

		private void Help_Contents_Activate(object sender, System.EventArgs e)
		{
			string sFilename;
			sFilename="http://www.product-help.example/WiseDesign/manual.pdf";
			Browse(sFilename);
		}

		private void Help_Index_Activate(object sender, System.EventArgs e)
		{
			string sFilename;
			sFilename="http://www.product-help.example/Wisedesign/?Content=Index";
			Browse(sFilename);
		}

		private void Help_Glossary_Activate(object sender, System.EventArgs e)
		{
			string sFilename;
			sFilename="http://www.product-help.example/Wisedesign/?Content=Glossary";
			Browse(sFilename);		
		}

		private void Help_About_Activate(object sender, System.EventArgs e)
		{
			// The license path is the executable path with the GetExeName text replaced by
			// FullLicense.txt, so the file is looked up beside the executable.
			frmRegister dlg=new frmRegister(Application.ExecutablePath.Replace(GetExeName(),"FullLicense.txt"));
			if(dlg.ShowDialog()==DialogResult.OK)
			{

			}
			else
			{
				// Any result other than OK closes the main window.
				this.Close();
			}
		}

		/// <summary>
		/// Returns true only if GetResponse completes. Any exception, including the WebException
		/// raised for an HTTP error status, gives false. The request is synchronous and blocks the
		/// calling thread until it gets a response or times out.
		/// </summary>
		private bool WebFileExists()
		{
			WebRequest webr =  WebRequest.Create("http://www.product-help.example/Wisedesign/default.aspx");
			bool exists = false;
			try
			{
				webr.GetResponse();
				exists = true;
			}
			catch{}
			return exists;
		}

		private void ShapeFlow_Activate(object sender, System.EventArgs e)
		{
			DrawFlowChart();
		}

		private void Expansion_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.Expansion();			
				}
				catch{}
			}
		}

		private void ShapeTransparency_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.TransparentBorder();
				}
				catch{}
			}
		}

		private void ShapeImage_Activate(object sender, System.EventArgs e)
		{
			// The shape and button handlers differ only in their AddShape arguments. Control-type
			// shapes pass a type name and -1 for every numeric argument.
			AddShape(69,"",128,128,3);
		}

		private void TransparentBackground_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.TransparentBackground();			
				}
				catch{}
			}
		}

		private void TextButton_Activate(object sender, System.EventArgs e)
		{
			AddShape(-1,"TextBox",-1,-1,-1);
		}

		private void ImageButton_Activate(object sender, System.EventArgs e)
		{
			AddShape(-1,"ImageButton",-1,-1,-1);
		}

		private void LinkButton_Activate(object sender, System.EventArgs e)
		{
			AddShape(69,"LinkButton",128,128,4);
		}

		private void SubmitButton_Activate(object sender, System.EventArgs e)
		{
			AddShape(-1,"Button",-1,-1,-1);
		}

		private void BlackBox_Activate(object sender, System.EventArgs e)
		{
			AddShape(69,"",256,256,2);
		}

		private void WhiteBox_Activate(object sender, System.EventArgs e)
		{
			AddShape(69,"",256,256,5);
		}

		private void menuLayout_Activate(object sender, System.EventArgs e)
		{
			ArrangeLayout();
		}

		private void menuResize_Activate(object sender, System.EventArgs e)
		{
			ArrangeResize();
		}

		private void menuRotate_Activate(object sender, System.EventArgs e)
		{
			ArrangeRotate();
		}

		private void Table_Draw_Activate(object sender, System.EventArgs e)
		{
			DrawTables();
		}

		private void Table_Insert_Activate(object sender, System.EventArgs e)
		{
			AddTable();
		}

		private void Format_Font_Activate(object sender, System.EventArgs e)
		{
			SetShapeFont();
		}

		private void menuColorDropper_Activate(object sender, System.EventArgs e)
		{
			ColorDropper();
		}

		private void menuTextColor_Activate(object sender, System.EventArgs e)
		{
			TextColor();
		}

		private void menuBorderColor_Activate(object sender, System.EventArgs e)
		{
			BorderColor();
		}

		private void menuShadowColor_Activate(object sender, System.EventArgs e)
		{
			ShadowColor();
		}

		private void menuDocumentColor_Activate(object sender, System.EventArgs e)
		{
			BackgroundColor();
		}

		private void menuBarGradient_Activate(object sender, System.EventArgs e)
		{
			GradientBarColor();
		}

		private void menuFillGradient_Activate(object sender, System.EventArgs e)
		{
			GradientFillColor();
		}

		private void menuTranslucentCOlor_Activate(object sender, System.EventArgs e)
		{
			TranslucentColor();
		}

		private void menuShapeColor_Activate(object sender, System.EventArgs e)
		{
			ShapeColor();
		}

		private void ConnectorPolyline_Activate(object sender, System.EventArgs e)
		{
			SingleSegment();
		}

		private void ConnectorSegmented_Activate(object sender, System.EventArgs e)
		{
			MultiSegment();
		}

		private void ConnectorPerpendicular_Activate(object sender, System.EventArgs e)
		{
			PerpendicularConnector();
		}

		private void ConnectorCurved_Activate(object sender, System.EventArgs e)
		{
			CurvedConnector();
		}


		private void menuLineThickness_Activate(object sender, System.EventArgs e)
		{
			LineThickness();
		}

		private void LineThickness()
		{
			// The line and shadow helpers below call the diagram editor only and leave the child's
			// caption unchanged. The image and text commands further down do update it.
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.LineThickness();
				}
				catch{}
			}
		}

		private void menuLineStyle_Activate(object sender, System.EventArgs e)
		{
			LineStyle();
		}

		private void LineStyle()
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.LineStyle();
				}
				catch{}
			}
		}		

		private void menuShadowWidth_Activate(object sender, System.EventArgs e)
		{
			ShadowWidth();
		}

		private void ShadowWidth()
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.ShadowWidth();
				}
				catch{}
			}
		}		

		private void menuShadowHeight_Activate(object sender, System.EventArgs e)
		{
			ShadowHeight();
		}

		private void ShadowHeight()
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.diagramForm1.ShadowHeight();
				}
				catch{}
			}
		}		

		private void menuSizeToText_Activate(object sender, System.EventArgs e)
		{
			ArrangeSizeToText();
		}

		private void menuPhotoToSketch_Activate(object sender, System.EventArgs e)
		{
			PhotoToSketch();

		}

		private void PhotoToSketch()
		{
			// The image commands act on the image editor whichever tab is selected, and set the
			// caption only when the call returns without an exception.
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.imageForm1.PhotoToSketch();
					frmActiveChild.Text="Photo To Sketch | ";
				}
				catch{}
			}
		}

		private void menuEraseNoise_Activate(object sender, System.EventArgs e)
		{
			EraseNoise();
		}

		private void EraseNoise()
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.imageForm1.EraseNoise();
					frmActiveChild.Text="Erase Noise | ";
				}
				catch{}
			}
		}


		private void menuReplaceWithWhite_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.imageForm1.ReplaceWithWhite();
					frmActiveChild.Text="Replace With White | ";
				}
				catch{}
			}
		}

		private void menuReplaceWithBlack_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.imageForm1.ReplaceWithBlack();
					frmActiveChild.Text="Replace With Black | ";
				}
				catch{}
			}
		}

		private void menuColors_Activate(object sender, System.EventArgs e)
		{
			ColorWheelSelect();
		}

		private void ColorWheelSelect()
		{
			// clrpick seeds the dialog and receives the accepted color, so the last choice carries
			// over to every chooser in this form.
			ColorChooser2 dlg=new ColorChooser2();
			dlg.Color=clrpick;
			if(dlg.ShowDialog(this)==DialogResult.OK)
			{
				clrpick=dlg.Color;
				frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
				if(frmActiveChild!=null)
				{
					try
					{
						// The diagram and the image editor share one try block. If SetShapeColor
						// throws, the image editor never gets the color.
						frmActiveChild.diagramForm1.SetShapeColor("FillColor",clrpick);
						frmActiveChild.imageForm1.SetColor(clrpick);
					}
					catch{}
				}
			}
			// The dialog is disposed whether it was accepted or cancelled.
			dlg.Dispose();
		}

		private void menuColorChart_Activate(object sender, System.EventArgs e)
		{
			ColorChooser2 dlg=new ColorChooser2();
			dlg.Color=clrpick;
			if(dlg.ShowDialog(this)==DialogResult.OK)
			{
				clrpick=dlg.Color;
				frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
				if(frmActiveChild!=null)
				{
					try
					{
						// Adds 25 swatches, starting a new row with NextLocationEOLVertical
						// between groups: the chosen color, eight Mono, eight Mono-b, six Anal,
						// one Comp, then the chosen color again. The same 75 and 23 are passed for
						// every swatch.
						frmActiveChild.diagramForm1.ResetLocation();
						int iX=75;
						int iY=23;
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						frmActiveChild.diagramForm1.AddColorShape(clrpick,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						// The swatch colors are read from the dialog's preview controls, so the
						// dialog must not be disposed until the chart is built.
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono1.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono2.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono3.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono4.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono5.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono6.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono7.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono8.BackColor,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono1b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono2b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono3b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono4b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono5b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono6b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono7b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Mono8b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						frmActiveChild.diagramForm1.AddColorShape(dlg.Anal1.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Anal2.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Anal3.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Anal4.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Anal5.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShape(dlg.Anal6.BackColor,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						frmActiveChild.diagramForm1.AddColorShape(dlg.Comp1.BackColor,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						frmActiveChild.diagramForm1.AddColorShape(clrpick,iX,iY);
					}
					catch{}
				}
			}
			dlg.Dispose();
		}

		private void menuGradientColorChart_Activate(object sender, System.EventArgs e)
		{
			ColorChooser2 dlg=new ColorChooser2();
			dlg.Color=clrpick;
			if(dlg.ShowDialog(this)==DialogResult.OK)
			{
				clrpick=dlg.Color;
				frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
				if(frmActiveChild!=null)
				{
					try
					{
						// Builds the same groups as the color chart, but each swatch is a gradient
						// from the chosen color to the group color. It ends with black-to-chosen
						// and white-to-chosen, 26 swatches in all.
						frmActiveChild.diagramForm1.ResetLocation();
						int iX=75;
						int iY=23;
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick, clrpick,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono1.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono2.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono3.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono4.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono5.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono6.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono7.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono8.BackColor,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono1b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono2b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono3b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono4b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono5b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono6b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono7b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Mono8b.BackColor,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Anal1.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Anal2.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Anal3.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Anal4.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Anal5.BackColor,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Anal6.BackColor,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						frmActiveChild.diagramForm1.AddColorShapeGradient(clrpick,dlg.Comp1.BackColor,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
						// These two reverse the order: the fixed color comes first and the chosen
						// color second.
						frmActiveChild.diagramForm1.AddColorShapeGradient(Color.Black,clrpick,iX,iY);
						frmActiveChild.diagramForm1.AddColorShapeGradient(Color.White,clrpick,iX,iY);
						frmActiveChild.diagramForm1.NextLocationEOLVertical();
					}
					catch{}
				}
			}
			dlg.Dispose();
		}

		private void ColorWheel_Activate(object sender, System.EventArgs e)
		{
			ColorWheelSelect();
		}

		private void menuReplaceStrokes_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.imageForm1.ReplaceWithStroke();
					frmActiveChild.Text="Replace Color With Brush Stroke | ";
				}
				catch{}
			}
		}

		private void View_Outline_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					// The outline and language commands act on the text editor of the active
					// child.
					frmActiveChild.textForm1.ToggleOutlining();
					frmActiveChild.Text="Toggle Outlining | ";
				}
				catch{}
			}		
		}

		private void menuAutoOutline_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.textForm1.AutoOutline();
					frmActiveChild.Text="AutoOutline | ";
				}
				catch{}
			}	
		}

		private void menumenuManualOutlining_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.textForm1.ManualOutline();
					frmActiveChild.Text="Manual Outline | ";
				}
				catch{}
			}					
		}

		private void menuOutliningOff_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.textForm1.NoOutline();
					frmActiveChild.Text="No Outline | ";
				}
				catch{}
			}		
		}

		private void menuNewLanguage_Activate(object sender, System.EventArgs e)
		{
			frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
			if(frmActiveChild!=null)
			{
				try
				{
					frmActiveChild.textForm1.NaturalLanguage();
					frmActiveChild.Text="Natural Language | ";
				}
				catch{}
			}		
		}

		private void richTextBox1_TextChanged(object sender, System.EventArgs e)

		{
		}

		private void GetFontFace()
		{
			// Opening the font dialog always ends color-dropper mode, even if the dialog is then
			// cancelled.
			bColorDropper=false;
			// The chooser's options are set again on every call, so changes made elsewhere do not
			// carry over.
			FontChooser.AllowScriptChange=true;
			FontChooser.AllowSimulations=true;
			FontChooser.AllowVectorFonts=false;
			FontChooser.AllowVerticalFonts=true;
			FontChooser.ScriptsOnly=true;
			FontChooser.ShowColor=true;
			FontChooser.ShowEffects=true;
			FontChooser.ShowHelp=false;
			if(FontChooser.ShowDialog()==DialogResult.OK)
			{
				frmChild1 frmActiveChild=(frmChild1)this.ActiveMdiChild;
				if(frmActiveChild!=null)
				{
					try
					{
						string s="Font";
						// The font and, because ShowColor is on, the chosen color are both applied
						// to the diagram as its font and TextColor. The image and text editors are
						// left unchanged.
						frmActiveChild.diagramForm1.SetFont(FontChooser.Font);
						frmActiveChild.diagramForm1.SetShapeColor("TextColor",FontChooser.Color);
						frmActiveChild.Text=s+" | ";
					}
					catch{}
				}
			}
		}

		#endregion
	}
}
