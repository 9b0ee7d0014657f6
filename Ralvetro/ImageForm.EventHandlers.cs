/*
 * Handles the image control's user actions: file saving through a dialog, drag and drop of one
 * image file, painting at the current zoom, and the menu clicks. Most menu handlers only pass an
 * action name to Command, while the rest call a filter on m_Bitmap in place. Every such direct
 * edit first stores a clone of the bitmap in m_Undo, and if the filter returns true it calls
 * Invalidate so OnPaint redraws the bitmap. Transform and RayCast work on the pixels directly: one
 * copies them back from the control's window, the other rewrites them while it scans.
 */
using System;
using System.IO;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Collections;
using System.Collections.Generic;
using Ralvetro;


namespace Ralvetro
{
	public partial class ImageForm : System.Windows.Forms.UserControl
	{
		private void SaveFile(string sFileName)
		{
			// grab current Name
			sCurrentFile = sFileName;
			// Keeps the last four characters of the name, so "photo.jpg" gives ".jpg" and
			// "scan.jpeg" gives "jpeg"; a name shorter than four characters makes Remove throw.
			sCurrentFileExt = sCurrentFile.Remove(0, sCurrentFile.Length - 4);
			SaveFileDialog saveDialog = new SaveFileDialog();
			saveDialog.ShowHelp = false;
			saveDialog.InitialDirectory = sCurrentDirectory;
			ImageCodecInfo[] decoders = ImageCodecInfo.GetImageDecoders();
			string sAllFilter = "All Supported Bitmap Files (";
			String sExtString = "";
			ArrayList eachFilter = new ArrayList();
			// Builds one filter entry per installed GDI+ decoder and collects every decoder's
			// extension list into one string for the combined first entry.
			for (int n=0;n<=decoders.GetUpperBound(0);n++ )
			{
				sExtString += (n==0?"":";") + decoders[n].FilenameExtension;
				eachFilter.Add(decoders[n].CodecName + " (" + decoders[n].FilenameExtension + ")|" + decoders[n].FilenameExtension);
			}
			// The combined "All Supported Bitmap Files" entry comes first, so FilterIndex 1
			// selects it.
			saveDialog.Filter = sAllFilter + sExtString +")|"+sExtString+"|"+String.Join("|", (String[])eachFilter.ToArray(typeof(String)));
			saveDialog.FilterIndex = 1;
			saveDialog.FileName = sFileName;
			saveDialog.Title = "Save Image As";
			saveDialog.OverwritePrompt = false;
			saveDialog.CheckPathExists = true;
			saveDialog.ShowHelp = false;
			
			if(DialogResult.OK == saveDialog.ShowDialog())
			{
				// The chosen path replaces the one passed in, and its last four characters are
				// lower-cased so the switch below matches ".JPG" as well as ".jpg".
				sCurrentFile = ((FileDialog)saveDialog).FileName;
				// Set current extension
				sCurrentFileExt = sCurrentFile.Remove(0, sCurrentFile.Length - 4).ToLower();
				// OpenFile opens the stream for the path the user chose.
				FileStream fs = (FileStream)saveDialog.OpenFile();
							#pragma warning disable 612,618
				// Both four-letter endings ("jpeg", "tiff", "exif") and dotted three-letter ones
				// are listed, because the key is the final four characters of the name.
				switch(sCurrentFileExt)
				{
					case "jpeg":
					case ".jpg":
						m_Bitmap.Save(fs, ImageFormat.Jpeg); 
						break;
					case ".emf":
						m_Bitmap.Save(fs, ImageFormat.Emf); 
						break;
					case "exif":
						m_Bitmap.Save(fs, ImageFormat.Exif); 
						break;
					case ".ico":
						m_Bitmap.Save(fs, ImageFormat.Icon); 
						break;
					case ".png":
						m_Bitmap.Save(fs, ImageFormat.Png); 
						break;
					case "tiff":
						m_Bitmap.Save(fs, ImageFormat.Tiff); 
						break;
					case ".tif":
						m_Bitmap.Save(fs, ImageFormat.Tiff); 
						break;
					case ".wmf":
						m_Bitmap.Save(fs, ImageFormat.Wmf); 
						break;
					case ".bmp":
						m_Bitmap.Save(fs, ImageFormat.Bmp); 
						break;
					case ".gif":
						m_Bitmap.Save(fs, ImageFormat.Gif); 
						break;
								#pragma warning restore 612, 618
				}
				// bDirty is cleared only after the stream is closed, and only when the user
				// confirmed the dialog.
				fs.Close();
				bDirty = false;
			}
		}

		private void OnDragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Puts the type name of the dragged data object in the control's Text.
			this.Text = e.Data.GetType().ToString();
			String sFileDropped = String.Empty;
			// Only drags whose source allows copying are considered, matching the Copy effect that
			// OnDragEnter sets.
			if ((e.AllowedEffect & DragDropEffects.Copy) == DragDropEffects.Copy)
			{
				Array a = e.Data.GetData(DataFormats.FileDrop) as Array;
				// Exactly one dropped file is accepted; several files, or data that isn't a file
				// list, are ignored.
				if(a != null && a.Length == 1 && a.GetValue(0) is String)
				{
					sFileDropped = ((string[])a)[0];
					string ext = Path.GetExtension(sFileDropped).ToLower();
					// Path.GetExtension keeps the dot, so ".tiff" is accepted while ".tif" and
					// ".jpeg" are not.
					if ( ext == ".jpg" || ext == ".png" || ext == ".bmp" || ext == ".gif" ||
						ext == ".tiff")
					{
						// We have valid image
						sCurrentFile = sFileDropped;
						// Set current extension
						sCurrentFileExt = sCurrentFile.Remove(0, sCurrentFile.Length - 4).ToLower();
						// We loaded a valid image so now load it
						FileOpen(sFileDropped);
				
					}
				}
			}
			// Focus returns to the control whether or not a file was loaded.
			this.Select();
		}
		
		private void OnDragEnter(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Shows the copy cursor for any drag, whatever it carries; the type and extension
			// checks happen only on drop.
			e.Effect = DragDropEffects.Copy;
		}
		
		private void OnDragLeave(object sender, System.EventArgs e)
		{
		}
		
		private void OnDragOver(object sender, System.Windows.Forms.DragEventArgs e)
		{
		}
		
		
		protected override void OnPaint(PaintEventArgs e)
		{
			// AutoScrollPosition is zero or negative when scrolled, so the image shifts up and
			// left. A 400 by 300 bitmap at Zoom 1.5 is drawn 600 by 450.
			Graphics g = e.Graphics;
			// draw the bitmap m_Bitmap at base.AutoScrollPosition.X,
			// base.AutoScrollPosition.Y, scaled by Zoom
			g.DrawImage(m_Bitmap, new Rectangle(base.AutoScrollPosition.X, base.AutoScrollPosition.Y,(int)(m_Bitmap.Width*Zoom),(int)(m_Bitmap.Height*Zoom)));
		}

		public void SetAntiAliasing(int i)
		{
			// Only stores the mode number; SetAntiAliasingMode applies it to a Graphics later.
			iAntiAliasing = i;
		}

		private void SetAntiAliasingMode(Graphics g, int i)
		{
			// Values 1 to 4 each pick a SmoothingMode; any other value leaves the Graphics as it
			// was.
			switch(i)
			{
				case 1:
					g.SmoothingMode = SmoothingMode.AntiAlias;
					break;
				case 2:
					g.SmoothingMode = SmoothingMode.HighQuality;
					break;
				case 3:
					g.SmoothingMode = SmoothingMode.HighSpeed;
					break;
				case 4:
					g.SmoothingMode = SmoothingMode.None;
					break;
			}
		}

		public void Rotate(float angle)
		{
			// The undo copy is taken before RotateImage replaces m_Bitmap, so EditUndo can restore
			// the unrotated image.
			m_Undo = (Bitmap)m_Bitmap.Clone();
			m_Bitmap = RotateImage(m_Bitmap, angle);
			Invalidate();
		}

		/// <summary>
		/// Draws the scaled, sheared or translated image onto the control's surface, copies iWidth
		/// by iHeight pixels from that surface into a new bitmap, and reloads the result through a
		/// temporary file. Any other sType leaves both sizes at 0, and the Bitmap constructor
		/// rejects that.
		/// </summary>
		private void Transform(string sType, float xAmount, float yAmount)
		{
			if ( sType == "Rotate" )
			{
				// xAmount 1 turns 90 degrees clockwise, -1 counter-clockwise.
				Rotate(90.0F * xAmount);
				return;
			}

			// This Graphics draws straight onto the control's window, and the copy step below
			// reads its pixels back from there.
			Graphics screen_g = CreateGraphics();
			screen_g.Clear(this.BackColor);

			Bitmap new_bm = (Bitmap)m_Bitmap.Clone();

			// Make a matrix to transform the image.
			System.Drawing.Drawing2D.Matrix matrix = new System.Drawing.Drawing2D.Matrix();

			int iWidth = 0;
			int iHeight = 0;

			// Apply the user's scale.
			if ( sType == "Scale" )
			{
				matrix.Scale(xAmount, yAmount, System.Drawing.Drawing2D.MatrixOrder.Append);
				screen_g.Transform = matrix;
				// The target size is the source size times the factors, so 400 by 300 scaled by
				// 0.5 and 0.5 becomes 200 by 150.
				iWidth = (int)(m_Bitmap.Width * xAmount);
				iHeight = (int)(m_Bitmap.Height * yAmount);
				screen_g.DrawImage(m_Bitmap, 
					new Rectangle(0, 0, iWidth, iHeight), 
					0, 0, iWidth, iHeight, GraphicsUnit.Pixel);
			}
			if ( sType == "Shear")
			{
				matrix.Shear(xAmount, yAmount);
				screen_g.Transform = matrix;
				// Shearing by 1 and 0 widens 400 by 300 to 700 by 300.
				iWidth = (int)(m_Bitmap.Width + m_Bitmap.Height * xAmount);
				iHeight = (int)(m_Bitmap.Height + m_Bitmap.Width * yAmount);
				screen_g.DrawImage(m_Bitmap, 
					new Rectangle(0, 0, iWidth, iHeight), 
					0, 0, iWidth, iHeight, GraphicsUnit.Pixel);
			}
			if ( sType == "Translate" )
			{
				matrix.Translate(xAmount, yAmount);
				screen_g.Transform = matrix;
				// Translating by 10 and 20 grows 400 by 300 to 410 by 320. The source offset is
				// each half cut to an integer and then doubled, so 10 gives 10 but 5 gives 4.
				iWidth = (int)(m_Bitmap.Width + xAmount);
				iHeight = (int)(m_Bitmap.Height + yAmount);
				screen_g.DrawImage(m_Bitmap, 
					new Rectangle(0, 0, iWidth, iHeight), 
					(int)(xAmount/2) + (int)(xAmount/2),  (int)(yAmount/2) + (int)(yAmount/2), iWidth, iHeight, GraphicsUnit.Pixel);
			}
			Graphics g = CreateGraphics();
			// The new bitmap takes the resolution of the window's Graphics.
			Image img = new Bitmap(iWidth, iHeight, g);
			Graphics gr = Graphics.FromImage(img);
			// Both device contexts are released right after the copy, because a Graphics can't be
			// used for drawing while its HDC is held.
			IntPtr dc1 = g.GetHdc();
			IntPtr dc2 = gr.GetHdc();
			BitBlt(dc2, 0, 0, iWidth, iHeight, dc1, 
				0, 0, 13369376);
			g.ReleaseHdc(dc1);
			gr.ReleaseHdc(dc2);
			// Everything up to and including the last backslash. With no backslash, LastIndexOf
			// gives -1 and sDir is empty.
			string sDir = sCurrentFile.Substring(0,sCurrentFile.LastIndexOf("\\")+1);
			string sFileName = sCurrentFile.Replace(sDir,"").Replace(sCurrentFileExt,"");
			// A new temporary file, so no file of the user's is overwritten.
			string outFileName = Path.GetTempFileName();

			// Path.GetTempFileName has already created an empty file under that name, so it is
			// deleted and then made again by File.Create.
			if ( File.Exists(outFileName) )
			{
				File.Delete(outFileName);
			}
			FileStream aFile = File.Create(outFileName);
			// Saving as BMP and reading the file back through FileOpen turns the captured pixels
			// into the control's current image.
			img.Save(aFile, ImageFormat.Bmp);
			aFile.Close();
			bDirty = true;
			// FileOpen must read the temporary file before the delete below removes it.
			FileOpen(outFileName);
			if ( File.Exists(outFileName) )
			{
				File.Delete(outFileName);
			}
		}
		
		private void Form1_Load(object sender, System.EventArgs e)
		{
		}
		
		private void File_Load(object sender, System.EventArgs e)
		{
            Command("FileOpen");
		}

		private void File_Save(object sender, System.EventArgs e)
		{
			// There is nothing to save until a file name is known.
			if (sCurrentFile == null)
				return;
			SaveImageFileStream("");

		}
		private void File_Exit(object sender, System.EventArgs e)
		{
			// Exit the Application
            Command("FileExit");
		}

		private void OnFilterSmooth(object sender, System.EventArgs e)
		{
			Command("EnhanceSmooth");
		}

		private void OnGaussianBlur(object sender, System.EventArgs e)
		{
			Command("EnhanceBlur");
		}

		private void OnMeanRemoval(object sender, System.EventArgs e)
		{
			Command("MeanRemoval");
		}

		private void OnSharpen(object sender, System.EventArgs e)
		{
			Command("EnhanceSharpen");
		}

		private void OnEmbossLaplacian(object sender, System.EventArgs e)
		{
			Command("EnhanceEmboss");
		}


		private void OnEdgeDetectQuick(object sender, System.EventArgs e)
		{
			Command("EdgeDetect");
		}

		private void OnUndo(object sender, System.EventArgs e)
		{
			Command("EditUndo");
		}
		
		private void OnFilterCustom(object sender, EventArgs e)
		{
            Command("Custom");
		}

		private void OnEdgePrewitt(object sender, System.EventArgs e)
		{
			Parameter param = new Parameter();
			param.nValue = 0;
			if(DialogResult.OK == param.ShowDialog())
			{
				m_Undo = (Bitmap)m_Bitmap.Clone();
				// Prewitt and Sobell differ only in the second argument, 2 or 3, passed to
				// EdgeDetectConvolution. The dialog's value starts at 0 and is passed as a byte.
				if(EdgeDetectConvolution(m_Bitmap,2,(byte)param.nValue))
				{
					Invalidate();
				}
			}
		}

		private void OnEdgeSobell(object sender, System.EventArgs e)
		{
			Parameter param = new Parameter();
			param.nValue = 0;
			if(DialogResult.OK == param.ShowDialog())
			{
				// The undo copy is taken before the filter runs, even if the filter then returns
				// false.
				m_Undo = (Bitmap)m_Bitmap.Clone();
				if(EdgeDetectConvolution(m_Bitmap,3,(byte)param.nValue))
				{
					Invalidate();
				}
			}
		}

		private void EdgeEnhance_Click(object sender, System.EventArgs e)
		{
			Command("EnhanceSharpenEdges");
		}

		private void OnResize(object sender, System.EventArgs e)
		{
		}

		private void menuItem10_Click(object sender, System.EventArgs e)
		{
		}

		private void flipVert_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			// The two flip handlers differ only in the first boolean passed to Flip.
			if(Flip(m_Bitmap, false, true))
				Invalidate();
		}

		private void flipBoth_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(Flip(m_Bitmap, true, true))
				Invalidate();		
		}

		private void randomJitter_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(RandomJitter(m_Bitmap, 5) == true)
				Invalidate();
		}

		private void menuItem11_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			// This handler and swirlAntiAlias_Click use the same amount, 0.04, and differ only in
			// the final flag; the Sphere, TimeWarp, Water and Pixelate pairs below follow the same
			// pattern.
			if(Swirl(m_Bitmap, 0.04, false) == true)
				Invalidate();		
		}

		private void swirlAntiAlias_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(Swirl(m_Bitmap, 0.04, true) == true)
				Invalidate();		
		}

		private void menuItem11_Click_1(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(Sphere(m_Bitmap, false))
				Invalidate();		
		}

		private void sphereAntialias_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(Sphere(m_Bitmap, true))
				Invalidate();		
		}

		private void timeWarpNormal_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(TimeWarp(m_Bitmap, 15, false))
				Invalidate();		
		}

		private void timeWarpAntiAlias_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(TimeWarp(m_Bitmap, 15, true))
				Invalidate();		
		}

		private void Moire_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(Moire(m_Bitmap, 3))
				Invalidate();		
		}

		private void waterNormal_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(Water(m_Bitmap, 15, false))
				Invalidate();		
		}

		private void waterAntialias_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(Water(m_Bitmap, 15, true))
				Invalidate();		
		}

		private void PixelateNoGrid_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(Pixelate(m_Bitmap, 15, false))
				Invalidate();		
		}

		private void PixelateGrid_Click(object sender, System.EventArgs e)
		{
			m_Undo = (Bitmap)m_Bitmap.Clone();
			if(Pixelate(m_Bitmap, 15, true))
				Invalidate();		
		}
	/// <summary>
/// Reload the currently loaded image reverting to the previously saved file.
/// </summary>
	  private void Revert_Click(object sender, System.EventArgs e)
	  {
			// The reload goes through Command first; ModelResetMeshInfo runs after it.
			Command("FileRevert");
			ModelResetMeshInfo();
	  }

	  private void Inverse_Click(object sender, System.EventArgs e)
	  {
			Command("ImageInverse");
	  }

	  private void FlipCanvasHorizontal_Click(object sender, System.EventArgs e)
	  {
			Command("ImageFlipHorizontal");
	  }

	  private void FlipCanvasVertical_Click(object sender, System.EventArgs e)
	  {
			Command("ImageFlipVertical");
	  }

	  private void CanvasResize_Click(object sender, System.EventArgs e)
	  {
			Command("ImageResize");
	  }

	  private void ZoomIn_Click(object sender, System.EventArgs e)
	  {
			Command("ViewZoomIn");
	  }

	  private void ZoomOut_Click(object sender, System.EventArgs e)
	  {
			Command("ViewZoomOut");
	  }

	  private void GrayScale_Click(object sender, System.EventArgs e)
	  {
			Command("ImageGrayScale");
	  }

	  private void AdjustBrightness_Click(object sender, System.EventArgs e)
	  {
			Command("ImageBrightness");
	  }

	  private void AdjustContrast_Click(object sender, System.EventArgs e)
	  {
			Command("ImageContrast");
	  }

	  private void AdjustGamma_Click(object sender, System.EventArgs e)
	  {
			Command("ImageGamma");
	  }

	  private void AdjustColor_Click(object sender, System.EventArgs e)
	  {
			Command("ImageColor");
	  }
	
	private void SetFormText(string sText)
	{
		// An empty string shows just the base title; anything else gives "title - text".
		if(sText == "")
		{
			this.Text = sFormText;
			return;
		}
		this.Text = sFormText + " - " + sText;
	}

		/// <summary>
		/// Scans every pixel at least iRadiusSize from each edge. From each one it samples
		/// iRayCount directions at radii 1 to iRadiusSize and compares every farther sample's
		/// colour with a colour taken at radius 1. A sample whose difference passes a channel
		/// threshold, on a ray not yet flagged for that channel, is painted white. The bitmap is
		/// locked ReadWrite and changed in place, so pixels painted white are read as white by the
		/// pixels scanned after them.
		/// </summary>
		private unsafe void RayCast()
		{
			Graphics g = Graphics.FromHwnd(this.Handle);
			int iMaxCount = 1;
			byte red1 = 0;
			byte green1 = 0;
			byte blue1 = 0;
			byte red2 = 0;
			byte green2 = 0;
			byte blue2 = 0;
			byte redDif = 0;
			byte greenDif = 0;
			byte blueDif = 0;
			int iFallOffCount = 0;
			int iMaxCounter = 0;
			// Arrays indexed by the in-bounds sample count at each radius have two slots more than
			// iRayCount.
			bool[] bRed = new bool[iRayCount+2];
			bool[] bGreen = new bool[iRayCount+2];
			bool[] bBlue = new bool[iRayCount+2];

			// The compare arrays have a fixed 19 slots and are indexed by iMaxCounter, not by the
			// ray.
			byte[] redCompare = new byte[19];
			byte[] greenCompare = new byte[19];
			byte[] blueCompare = new byte[19];
			byte[] last_red1_value = new byte[iRayCount+2];
			byte[] last_green1_value = new byte[iRayCount+2];
			byte[] last_blue1_value = new byte[iRayCount+2];

			byte[] iRedThreshold = new byte[iRayCount+2];
			byte[] iGreenThreshold = new byte[iRayCount+2];
			byte[] iBlueThreshold = new byte[iRayCount+2];

			Font drawFont = new Font("Arial", 10);
			BitmapData bmd = m_Bitmap.LockBits(new Rectangle(0,0,m_Bitmap.Width,m_Bitmap.Height),
				ImageLockMode.ReadWrite,
				m_Bitmap.PixelFormat);
			// Formats not listed below take their size from the pixel format. Pixels of fewer than 3
			// bytes are left alone.
			int iPixelSize = System.Drawing.Image.GetPixelFormatSize(m_Bitmap.PixelFormat) / 8;
			#pragma warning disable 612,618
			// The listed formats set the size directly and show what is being analysed in the
			// control's text.
			switch (m_Bitmap.PixelFormat) {
				case PixelFormat.Format24bppRgb:
					iPixelSize = 3;
					SetFormText("Analyzing Format24bppRgb");
					break;
				case PixelFormat.Format32bppArgb:
					iPixelSize = 4;
					SetFormText("Analyzing Format32bppArgb");
					break;
				case PixelFormat.Format8bppIndexed:
					iPixelSize = 1;
					SetFormText("Analyzing Format8bppIndexed");
					break;
			}
			#pragma warning restore 612, 618

			for (int x=iRadiusSize;x<m_Bitmap.Width-iRadiusSize;x++)
			{
				for (int y=iRadiusSize;y<m_Bitmap.Height-iRadiusSize;y++)
				{
					// Flags, compare values and last values are cleared again for each centre
					// pixel, so one pixel's results don't carry over to the next.
					for (int c=1;c<iRayCount-1;c++)
					{
						bRed[c] = false;
					}
					for (int c=1;c<iRayCount-1;c++)
					{
						bGreen[c] = false;
					}
					for (int c=1;c<iRayCount-1;c++)
					{
						bBlue[c] = false;
					}
					for (int c=1;c<19-1;c++)
					{
						redCompare[c] = 0;
					}
					for (int c=1;c<19-1;c++)
					{
						greenCompare[c] = 0;
					}
					for (int c=1;c<19-1;c++)
					{
						blueCompare[c] = 0;
					}
					for (int c=1;c<iRayCount-1;c++)
					{
						last_red1_value[c] = 0;
					}
					for (int c=1;c<iRayCount-1;c++)
					{
						last_green1_value[c] = 0;
					}
					for (int c=1;c<iRayCount-1;c++)
					{
						last_blue1_value[c] = 0;
					}
					// Thresholds are reloaded from the cThreshold constants for each centre pixel,
					// undoing any fall-off from the pixel before.
					for (int c = 0; c <= iRayCount+1; c++)
					{
						iGreenThreshold[c] = cThresholdGreen;
					}
					for (int c = 0; c <= iRayCount+1; c++)
					{
						iRedThreshold[c] = cThresholdRed;
					}
					for (int c = 0; c <= iRayCount+1; c++)
					{
						iBlueThreshold[c] = cThresholdBlue;
					}
					// Each pass is one ring of radius z. iMaxCount restarts at 0, so it counts the
					// in-bounds samples of this ring and serves as the ray index.
					for (int z=1;z<=iRadiusSize;z++)
					{
						bGreen[iMaxCount] = false;
						bRed[iMaxCount] = false;
						bBlue[iMaxCount] = false;
						iMaxCount = 0;
						// iMaxCounter goes up once per ring and is reset by a radius-1 sample. At
						// z 2 it is therefore 1, which is the compare slot filled below.
						iMaxCounter++;
						double fAngle = 0.0;
						while ( fAngle < Math.PI*2 )
						{
							// The sample angle is fAngle minus π/10, wrapped back into 0 to 2π,
							// then minus π/3 more. At fAngle 0 the ray points at 2π − 13π/30,
							// which is the same direction as −13π/30.
							double fCheck = fAngle - (Math.PI/10);
							if ( fCheck < 0.0 )
							{
								fCheck += Math.PI*2;
							}
							double fXPos = (double)x + (double)z*Math.Cos(fCheck-(Math.PI/3));
							double fYPos= (double)y + (double)z*Math.Sin(fCheck-(Math.PI/3));
							int nXPos = (int)fXPos;
							int nYPos = (int)fYPos;

							// The test excludes row 0 and column 0, and the far edges through the
							// < Width and < Height checks.
							if(iPixelSize >= 3 && nXPos > 0 && nYPos > 0 && nXPos < m_Bitmap.Width && nYPos < m_Bitmap.Height)
							{
								byte* curpos;
								// Byte address is Scan0 + y·Stride + x·size; x 10, y 2, Stride
								// 1200 and size 3 give offset 2430.
								curpos = ((byte*)bmd.Scan0 + nYPos*bmd.Stride + (nXPos*iPixelSize));
								// The first three bytes at the sample are read in memory order
								// into red2, green2 and blue2.
								red2 = *(curpos++);
								green2 = *(curpos++);
								blue2 = *(curpos++);

								iMaxCount++;
								if ( iFallOffCount > iFallOffBeginThreshold )
								{
									iGreenThreshold[iMaxCount] -= (byte)iFallOffAmount;
									iRedThreshold[iMaxCount] -= (byte)iFallOffAmount;
									iBlueThreshold[iMaxCount] -= (byte)iFallOffAmount;
									iFallOffCount = 0;
								}
								// Each radius-1 sample overwrites red1 to blue1, so later radii
								// compare against the last in-bounds radius-1 sample. Its ray's
								// thresholds are also reset to the constants.
								if ( z == 1)
								{
									red1 = red2;
									green1 = green2;
									blue1 = blue2;
									iGreenThreshold[iMaxCount] = cThresholdGreen;
									iRedThreshold[iMaxCount] = cThresholdRed;
									iBlueThreshold[iMaxCount] = cThresholdBlue;
									iMaxCounter = 0;
								}
								if ( z == 2 )
								{
									redCompare[iMaxCounter] = red2;
									greenCompare[iMaxCounter] = green2;
									blueCompare[iMaxCounter] = blue2;
								}
								// The differences are absolute and cast to byte; 30 against 200
								// gives 170.
								if ( z > 1 )
								{
									redDif = (byte)Math.Abs(red2-red1);
									greenDif = (byte)Math.Abs(green2-green1);
									blueDif = (byte)Math.Abs(blue2-blue1);

									bool bDidItWork=false;

									// A reference channel of exactly 255 skips that channel's
									// test, and a flag already set stops the same ray from firing
									// twice for one channel.
									if ( red1 != 255 && redDif > iRedThreshold[iMaxCount] && bRed[iMaxCount] == false )
									{
										bDidItWork = true;
										bRed[iMaxCount] = true;
									}
									if ( green1 != 255 && greenDif > iGreenThreshold[iMaxCount] && bGreen[iMaxCount] == false )
									{
										bDidItWork = true;
										bGreen[iMaxCount] = true;
									}
									// Painting happens only inside this block, so a reference blue
									// of 255 stops the white write even when red or green passed.
									if ( blue1 != 255 )
									{
										if ( blueDif > iBlueThreshold[iMaxCount] && bBlue[iMaxCount] == false )
										{
											bDidItWork = true;
											bBlue[iMaxCount] = true;
										}
										if ( bDidItWork == true )
										{
											
											byte* pos;
											// The write goes to the sample position, not the
											// centre pixel, and sets its first three bytes to 255.
											pos = ((byte*)bmd.Scan0 + nYPos*bmd.Stride + (nXPos*iPixelSize));
											*(pos++) = 255;
											*(pos++) = 255;
											*(pos++) = 255;
										}
									}
								}
								last_red1_value[iMaxCount] = red2;
								last_green1_value[iMaxCount] = green2;
								last_blue1_value[iMaxCount] = blue2;
							}
							// The angle moves on by 2π / iRayCount, so the loop takes about
							// iRayCount samples per ring.
							fAngle+=((Math.PI*2)/iRayCount);
						}
					}
				}
			}
			// The bits are unlocked before Invalidate, so the repaint draws the updated bitmap.
			m_Bitmap.UnlockBits(bmd);
			Invalidate();
		}
	}
}
