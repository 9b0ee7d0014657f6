/*
 * Adds image-processing and file commands to the ImageForm control. Most are menu handlers that
 * read or replace the shared m_Bitmap and the current-file fields sCurrentFile, sCurrentFileExt
 * and sCurrentFileStep. Quantize cuts a resized copy of the file on disk down to a palette with
 * OctreeQuantizer, asks where to save it, and can reopen the result; the size and format handlers
 * differ only in the arguments they pass. Several edits first clone m_Bitmap into m_Undo, then run
 * filters on it in place and call Invalidate to repaint. ReplaceColor and ReplaceStroke lock a
 * bitmap as 24-bit pixels and walk it with pointers, either overwriting matching pixels or
 * painting dots over them.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Collections;
using System.Data;
using ActiproSoftware.Wizard;

namespace Ralvetro
{

	public partial class ImageForm : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Reads the image from sCurrentFile on disk rather than from m_Bitmap, so edits made only
		/// in memory are not part of the result. The saved format follows the extension of the name
		/// the user picks, not the format passed in.
		/// </summary>
		public void Quantize(int iBit, int iColor, int iWidth, int iHeight, string sFileSuffix,
			System.Drawing.Imaging.ImageFormat iFormat, string sNewFileExtension, bool bOpenNewFile)
		{
			// Builds the suggested name by swapping the extension text. For example,
			// "C:\pics\cat.png" with suffix "-Quantize8" and extension ".gif" becomes
			// "C:\pics\cat-Quantize8.gif".
			string sNewFile = sCurrentFile.Replace(sCurrentFileExt, sFileSuffix + sNewFileExtension);
			Bitmap srcImage = new Bitmap(sCurrentFile);
			// Scales to the requested size. The fractional-size handlers pass integer-divided
			// dimensions, so a width of 1001 becomes 500 for half size.
			Image smallImage = srcImage.GetThumbnailImage(iWidth, iHeight, null, new IntPtr(0));
			OctreeQuantizer quantizer = new OctreeQuantizer(iColor, iBit);

			Bitmap quantizedImage = null;

			try
			{
				quantizedImage = quantizer.Quantize(smallImage);

				SaveFileDialog saveFileDialog1 = new SaveFileDialog();
				saveFileDialog1.ShowHelp = false;

				System.Drawing.Imaging.ImageCodecInfo[] info = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders();
				string fileTypes = "All Supported Bitmap Files (";
				string fileTypes2 = "";

				ArrayList filters = new ArrayList();
				// Joins every decoder's extension pattern with ";" into one combined pattern and
				// also adds one "name (pattern)|pattern" entry per codec. The combined pattern
				// becomes the first filter, and FilterIndex 1 (one-based) selects it.
				for (int i=0; i <= info.GetUpperBound(0); i++)
				{
					fileTypes2 += (i==0 ? "" : ";") + info[i].FilenameExtension;
					filters.Add(info[i].CodecName + " (" + info[i].FilenameExtension + ")|" + info[i].FilenameExtension);
				}
				saveFileDialog1.Filter = fileTypes +  fileTypes2 + "|" + fileTypes2 + "|" + String.Join("|", (string[]) filters.ToArray(typeof(string)));
				saveFileDialog1.FilterIndex = 1 ; 
				saveFileDialog1.FileName = sNewFile;
				// Keeps the text up to and including the last backslash, so "C:\pics\cat.jpg"
				// opens the dialog in "C:\pics\".
				saveFileDialog1.InitialDirectory = sCurrentFile.Substring(0,sCurrentFile.LastIndexOf("\\")+1);
				saveFileDialog1.RestoreDirectory = true ;
				saveFileDialog1.Title = "Save Image As";
				saveFileDialog1.OverwritePrompt = false;
				saveFileDialog1.CheckPathExists = true;
				saveFileDialog1.ShowHelp = false;
	
				if(DialogResult.OK == saveFileDialog1.ShowDialog()) 
				{
					// Only a written file becomes the step that mTransparentGIF_Click loads.
					sCurrentFile = sCurrentFileStep = sNewFile = saveFileDialog1.FileName;
					// Takes the last four characters of the name, so ".jpeg" yields "jpeg" and
					// ".tiff" yields "tiff". That is why those cases below have no leading dot.
					sCurrentFileExt = sCurrentFile.Remove(0, sCurrentFile.Length - 4);
					sCurrentFileExt = sCurrentFileExt.ToLower();
					// OpenFile creates or truncates the chosen file. For an extension that matches
					// no case, the file stays empty because nothing is saved into the stream.
					System.IO.FileStream x = (System.IO.FileStream) saveFileDialog1.OpenFile();
					switch(sCurrentFileExt) 
					{
						case "jpeg" :
						case ".jpg" :    quantizedImage.Save(x, ImageFormat.Jpeg);
							break;
						case ".emf" :    quantizedImage.Save(x, ImageFormat.Emf);
							break;
						case "exif" :    quantizedImage.Save(x, ImageFormat.Exif);
							break;
						case ".ico" :    quantizedImage.Save(x, ImageFormat.Icon);
							break;
						case ".png" :    quantizedImage.Save(x, ImageFormat.Png);
							break;
						case "tiff" :    quantizedImage.Save(x, ImageFormat.Tiff);
							break;
						case ".tif" :    quantizedImage.Save(x, ImageFormat.Tiff);
							break;
						case ".wmf" :    quantizedImage.Save(x, ImageFormat.Wmf);
							break;
						case ".bmp" :    quantizedImage.Save(x, ImageFormat.Bmp);
							break;
						case ".gif" :    quantizedImage.Save(x, ImageFormat.Gif);
							break;
					}
					x.Close();

					bDirty = false;
				}
				else
				{
					// Nothing was written, so there is no new file to open.
					bOpenNewFile = false;
				}
			}
			finally
			{
				// The quantized bitmap is disposed whether the quantizing, the dialog or the save
				// completes or throws.
				if (quantizedImage != null)
				{
					quantizedImage.Dispose();
				}
			}

			// Runs after the dispose. After a confirmed save, sNewFile holds the path the user
			// chose.
			if (bOpenNewFile)
			{
				FileOpen(sNewFile);
			}
		}

		/// <summary>
		/// Saves directly to the derived name in the given format, with no dialog. It records only
		/// sCurrentFileStep and leaves sCurrentFile and bDirty unchanged.
		/// </summary>
		private void QuantizeOld(int iBit, int iColor, int iWidth, int iHeight, string sFileSuffix,
			System.Drawing.Imaging.ImageFormat iFormat, string sNewFileExtension, bool bOpenNewFile)
		{
			string sNewFile = sCurrentFile.Replace(sCurrentFileExt, sFileSuffix + sNewFileExtension);
			Bitmap srcImage = new Bitmap(sCurrentFile);
			Image smallImage = srcImage.GetThumbnailImage(iWidth, iHeight, null, new IntPtr(0));
			OctreeQuantizer quantizer = new OctreeQuantizer(iColor, iBit);

			Bitmap quantizedImage = null;

			try
			{
				quantizedImage = quantizer.Quantize(smallImage);

				quantizedImage.Save(sNewFile, iFormat);

				sCurrentFileStep = sNewFile;
			}
			finally
			{
				if (quantizedImage != null)
				{
					quantizedImage.Dispose();
				}
			}

			if (bOpenNewFile)
			{
				FileOpen(sNewFile);
			}
		}
		private void mQuantizeHalfSize_Click(object sender, System.EventArgs e)
		{
			// Asks for 8 bits and 255 colours at half the current bitmap's size, offering a JPEG
			// name by default.
			Quantize(8, 255, m_Bitmap.Width/2, m_Bitmap.Height/2, "-Quantize8Half", ImageFormat.Jpeg, ".jpg", true);
		}

		private void mQuantizeQuarterSize_Click(object sender, System.EventArgs e)
		{
			Quantize(8, 255, m_Bitmap.Width/4, m_Bitmap.Height/4, "-Quantize8Quarter", ImageFormat.Jpeg, ".jpg", true);
		}

		private void mQuantizeOneThirdSize_Click(object sender, System.EventArgs e)
		{
			Quantize(8, 255, m_Bitmap.Width/3, m_Bitmap.Height/3, "-Quantize8Third", ImageFormat.Jpeg, ".jpg", true);
		}
		private void mOpenCurrentFolder_Click(object sender, System.EventArgs e)
		{
			FileExplore();
		}

		private void mSearchFolder_Click(object sender, System.EventArgs e)
		{
			// With a current file, the folder is the text before the last backslash
			// ("C:\pics\cat.jpg" gives "C:\pics"). Without one, the application's start-up folder
			// is used.
			string sPath = sCurrentFile;
			string sFolder = "";
			if (sPath != null)
			{
				int iFolder = sPath.LastIndexOf("\\");
				sFolder = sPath.Substring(0, iFolder);
			}
			else
			{
				sFolder = Application.StartupPath;
			}

			// Runs the shell "find" verb on that folder, with this control's window as owner.
			ShellExecute shxEx = new ShellExecute();
			shxEx.Verb = "find";
			shxEx.Path = sFolder;
			shxEx.OwnerHandle = this.Handle;
			shxEx.Execute();
		}

		private void mVertexEditor_Click(object sender, System.EventArgs e)
		{
			// Hands the window the current path and the in-memory bitmap, then blocks until it
			// closes.
			frmCuttingEars pWindow = new frmCuttingEars();
			pWindow.LoadImageCopy(sCurrentFile, m_Bitmap);
			pWindow.ShowDialog();
		}

		private void mQuantizeGIF_Click(object sender, System.EventArgs e)
		{
			Quantize(8, 255, m_Bitmap.Width, m_Bitmap.Height, "-Quantize8", ImageFormat.Gif, ".gif", true);
		}

		private void mAssociateGIF_Click(object sender, System.EventArgs e)
		{
			Associate(".gif");
		}

		private void mQuantizePNG_Click(object sender, System.EventArgs e)
		{
			Quantize(8, 255, m_Bitmap.Width, m_Bitmap.Height, "-Quantize8", ImageFormat.Png, ".png", true);
		}

		private void mTransparentGIF_Click(object sender, System.EventArgs e)
		{
			// Passes false so Quantize does not reopen the file. The Transparent window loads
			// sCurrentFileStep, which Quantize sets only when the user confirms the save; after a
			// cancel it still holds the previous step path.
			Quantize(8, 255, m_Bitmap.Width, m_Bitmap.Height, "-Quantize8", ImageFormat.Gif, ".gif", false);
			Transparent pWindow = new Transparent("");
			pWindow.LoadImage(sCurrentFileStep);
			if(DialogResult.OK == pWindow.ShowDialog())
			{
				Invalidate();
			}
		}

		/// <summary>
		/// Builds a 5 by 5 grid of 100 by 100 squares as separate meshes, then saves them as one
		/// model. The x and y loops take the values 1, 101, 201, 301 and 401, because 501 fails the
		/// test against 500.
		/// </summary>
		private void mVertexSurface_Click(object sender, System.EventArgs e)
		{
			int node = 100;
			int width = 100;
			int xcount = 5;
			int ycount = 5;
			string sNetwork = "";

			for (int x = 1; x < xcount * node; x += node)
			{
				for (int y = 1; y < ycount * width; y += width)
				{
					ResetSpline();

					sTexCoords = "";
					iVertexCount = 0;
					xCenterTotal = 0;
					yCenterTotal = 0;
					dFirstX = 0;
					dFirstY = 0;
					iVertexCount = 0;
					xCenterTotal = 0;
					yCenterTotal = 0;
					// Clearing the blackboard for every cell means the text appended to sNetwork
					// after ModelComplete leaves out earlier cells.
					rtbModelBlackboard.Text = "";

					if ((x == 1) && (y == 1))
					{
						// Only the first cell starts a new model; the later cells add to it.
						ModelNew();
					}

					SetFormText("");

					// Adds the corners in order: top-left, top-right, bottom-right, bottom-left.
					// The flag is true only for the first corner.
					ModelAddVertex(x, y, 0, true);
					ModelAddVertex(x + node, y, 0, false);
					ModelAddVertex(x + node, y + width, 0, false);
					ModelAddVertex(x, y + width, 0, false);
					ModelComplete(false);
					// Gives each mesh a name unique to its cell, for example "Mesh M101-201" for x
					// = 101 and y = 201.
					rtbModelBlackboard.Text = rtbModelBlackboard.Text.Replace("Mesh M1", "Mesh M" + x.ToString() + "-" + y.ToString());
					sNetwork += rtbModelBlackboard.Text;
				}
			}

			rtbModelBlackboard.Text = sNetwork;
			Command("FileSaveModel");
		}
		private void mCornerMarking_Click(object sender, System.EventArgs e)
		{
			sDrawMode = "CornerMarking";
		}


		private void mCopy_Click(object sender, System.EventArgs e)
		{
			CopyObject(DataFormats.Bitmap, m_Bitmap);
		}

		/// <summary>
		/// With autoConvert set to true, readers can ask for compatible formats. Passing true to
		/// SetDataObject keeps the data on the clipboard after the application exits.
		/// </summary>
		private void CopyObject(string format, object data)
		{
			IDataObject dataObj = new DataObject();
			dataObj.SetData(format, true, data);
			Clipboard.SetDataObject(dataObj, true);
		}

		private void mPaste_Click(object sender, System.EventArgs e)
		{
			IDataObject data = Clipboard.GetDataObject();
			// m_Bitmap is replaced only when the clipboard holds a bitmap. Nothing is stored in
			// m_Undo first.
			if (data.GetDataPresent(DataFormats.Bitmap))
			{
				Bitmap br = (Bitmap) data.GetData(DataFormats.Bitmap, true);
				m_Bitmap = (Bitmap) data.GetData(DataFormats.Bitmap, true);
				Invalidate();
			}
		}

		private void mCropandPlaceVertices_Click(object sender, System.EventArgs e)
		{
			string sOriginalFile = "";
			sOriginalFile = sCurrentFile;

			// Runs only once both a left click and a right click have set positive coordinates,
			// which mark the two crop corners.
			if ((iLastClickX > 0) && (iLastClickY > 0) && (iLastRClickX > 0) && (iLastRClickY > 0))
			{
				ParameterText pText = new ParameterText();
				string sPath = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf("\\")) + "\\";
				// Strips the folder and extension, so "C:\pics\cat.jpg" gives "cat". The user's
				// new name is saved in the same folder with the same extension.
				string sFilename = sCurrentFile.Replace(sPath, "").Replace(sCurrentFileExt, "");

				pText.SetDefaults("Enter New File Name", sFilename, "FileName");
				if(DialogResult.OK == pText.ShowDialog())
				{
					string sNewName = pText.sValue;
					string sNewFile = sPath + sNewName + sCurrentFileExt;

					// Converts screen clicks to image pixels. At zoom 1.5, a click at 300 maps to
					// pixel 200.
					iLastClickX = (int) (iLastClickX / fZoomLevel);
					iLastClickY = (int) (iLastClickY / fZoomLevel);
					iLastRClickX = (int) (iLastRClickX / fZoomLevel);
					iLastRClickY = (int) (iLastRClickY / fZoomLevel);

					m_Bitmap = Crop(m_Bitmap, iLastClickX, iLastClickY, iLastRClickX, iLastRClickY);

					SaveFile(sNewFile);
					FileOpen(sNewFile);
					ZoomToFitWidth();
					// Clearing the clicks means the next crop needs two new clicks.
					iLastClickX = 0;
					iLastClickY = 0;
					iLastRClickX = 0;
					iLastRClickY = 0;
				}


            
			}


			// This step runs even when no crop happened. The window copies the current file and
			// bitmap, cropped or not, before FileOpen switches the main view back to the original
			// file.
			frmCuttingEars pWindow = new frmCuttingEars();
			pWindow.LoadImageCopy(sCurrentFile, m_Bitmap);
			FileOpen(sOriginalFile);
			pWindow.ShowDialog();
		}

		private void mTransparent_Click(object sender, System.EventArgs e)
		{
			// Maps the last left click to image coordinates and makes every pixel of that colour
			// transparent in a copy, which then replaces m_Bitmap. Nothing is stored in m_Undo.
			iLastClickX = (int) (iLastClickX / fZoomLevel);
			iLastClickY = (int) (iLastClickY / fZoomLevel);
			Bitmap srcImage = new Bitmap(m_Bitmap);
			srcImage.MakeTransparent(srcImage.GetPixel(iLastClickX, iLastClickY));
			m_Bitmap = srcImage;
			Invalidate();
		}

		private void mSaveWeb_Click(object sender, System.EventArgs e)
		{
			SaveFileDialog saveFileDialog1 = new SaveFileDialog();

			string sPath = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf("\\")) + "\\";
			// Both placeholders in the template come from the current file. For "C:\pics\cat.jpg",
			// [picName] becomes "cat" and [picFile] becomes "cat.jpg".
			string sFilename = sCurrentFile.Replace(sPath, "").Replace(sCurrentFileExt, "");
			saveFileDialog1.FileName = sPath + sFilename + ".htm";
			saveFileDialog1.RestoreDirectory = true;
			saveFileDialog1.Title = "Save Web Page";
			saveFileDialog1.OverwritePrompt = false;
			saveFileDialog1.CheckPathExists = true;
			saveFileDialog1.ShowHelp = true;
			rtbWeb.Text = rtbWebTemp.Text;
			rtbWeb.Text = rtbWeb.Text.Replace("[picName]", sFilename);
			rtbWeb.Text = rtbWeb.Text.Replace("[picFile]", sFilename + sCurrentFileExt);
			if(DialogResult.OK == saveFileDialog1.ShowDialog()) 
			{
				// Deleting any existing file first means the page is written into a new file.
				if (System.IO.File.Exists(saveFileDialog1.FileName))
				{
					System.IO.File.Delete(saveFileDialog1.FileName);
				}
				System.IO.FileInfo fi = new System.IO.FileInfo(saveFileDialog1.FileName);
				System.IO.StreamWriter sw = fi.CreateText();
				sw.WriteLine(rtbWeb.Text);
				sw.Close();
			}
		}

		private void mPhotoPerfect_Click(object sender, System.EventArgs e)
		{
			// Saves an undo copy, then applies brightness, contrast, blur and sharpen in that
			// order to m_Bitmap in place.
			m_Undo = (Bitmap) m_Bitmap.Clone();
			Brightness(m_Bitmap, 15);
			Contrast(m_Bitmap, 15);
			GaussianBlur(m_Bitmap, 4);
			Sharpen(m_Bitmap, 11);
			Invalidate();
		}

		private void button1_Click(object sender, System.EventArgs e)
		{
			SaveFileDialog saveFileDialog1 = new SaveFileDialog();
			saveFileDialog1.Filter = "JPeg Image|*.jpg|Bitmap Image|*.bmp|Gif Image|*.gif";
			saveFileDialog1.Title = "Save an Image File";
			// The dialog's result is not checked. Cancelling leaves FileName empty, which the test
			// below depends on.
			saveFileDialog1.ShowDialog();
			// If the file name is not an empty string open it for saving.
			if(saveFileDialog1.FileName != "")
			{
				// Saves the Image via a FileStream created by the OpenFile method.
				System.IO.FileStream fs = (System.IO.FileStream) saveFileDialog1.OpenFile();
				// Saves the Image in the appropriate ImageFormat based upon the
				// File type selected in the dialog box.
				// NOTE that the FilterIndex property is one-based.
				switch(saveFileDialog1.FilterIndex) 
				{
					case 1 :    m_Bitmap.Save(fs, ImageFormat.Jpeg);
						break;
					case 2 :    m_Bitmap.Save(fs, ImageFormat.Bmp);
						break;
					case 3 :    m_Bitmap.Save(fs, ImageFormat.Gif);
						break;
				}
				fs.Close();
				// bDirty is cleared only after the stream has been written and closed.
				bDirty = false;
			}
		}

		private void mTransform_Click(object sender, System.EventArgs e)
		{
			Transform pWindow = new Transform(sCurrentFile);
			pWindow.ShowDialog();
		}

		private void mOCR_Click(object sender, System.EventArgs e)
		{
			// With no current file, the image is saved first so that sCurrentFile has a value for
			// the path work below.
			if (sCurrentFile == null)
			{
				SaveImageFileStream("");
			}
			// Replaces the last four characters of the path, so "C:\scans\page.png" gives
			// "C:\scans\page.jpg" and "C:\scans\page.txt".
			string sCom = sCurrentFile.Substring(0, sCurrentFile.Length - 4) + ".jpg";
			string sOut = sCurrentFile.Substring(0, sCurrentFile.Length - 4) + ".txt";
			string sDir = "\"" + Application.ExecutablePath.Replace("ImageAnalyzer.exe", "").Replace("%", "%%");
			SaveJPGFileCopy(sCurrentFile, sCom);
			// Writes a three-line batch file next to the executable. The lines convert the JPEG to
			// grayscale "1.pnm", run a text recogniser that writes its output to the .txt path,
			// and then open that text file. Each % is doubled because batch files treat % as a
			// variable marker.
			string sLine = sDir + "djpeg.exe\" -pnm -grayscale \"" + sCom.Replace("%", "%%") + "\" 1.pnm\n";
			sLine += sDir + "gocr039.exe\" -f ASCII 1.pnm > \"" + sOut.Replace("%", "%%") + "\"\n";
			sLine += "\"" + sOut.Replace("%", "%%") + "\"\n";
			System.IO.StreamWriter sw = new System.IO.StreamWriter(Application.ExecutablePath.Replace("ImageAnalyzer.exe", "ocr.bat"));
			sw.WriteLine(sLine);
			sw.Close();
			// Starts the batch file and returns without waiting for it to finish.
			System.Diagnostics.Process pr = System.Diagnostics.Process.Start(Application.ExecutablePath.Replace("ImageAnalyzer.exe", "") + "ocr.bat"); 
		}

		/// <summary>
		/// Uses SaveFileDialog only for OpenFile, which creates the named file without showing the
		/// dialog. It then writes m_Bitmap there as JPEG and clears bDirty.
		/// </summary>
		private void SaveJPGFileCopy(string sFileName, string sJPGName)
		{
			string sTemp = sJPGName;
			SaveFileDialog saveFileDialog1 = new SaveFileDialog();
			saveFileDialog1.FileName = sTemp;
			System.IO.FileStream fs = (System.IO.FileStream) saveFileDialog1.OpenFile();

			m_Bitmap.Save(fs, ImageFormat.Jpeg);
			fs.Close();
			bDirty = false;
		}

		private void mSelectFolder_Click(object sender, System.EventArgs e)
		{
			SelectDirectory();	
		}

		private void SelectDirectory()
		{
			DirectoryOperation pWindow = new DirectoryOperation("Select a Folder");
			pWindow.ShowDialog();
			// A Result of 0 keeps the chosen folder. Any other value sets sCurrentDirectory to an
			// empty string.
			if (pWindow.Result == 0)
			{
				sCurrentDirectory = pWindow.SelectedDirectory;
			}
			else
			{
				sCurrentDirectory = "";
			}
		}

		private void mRename_Click(object sender, System.EventArgs e)
		{
			string sPath = sCurrentFile;
			string sBox = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf("\\")) + "\\";
			string sFilename = sCurrentFile.Replace(sBox, "").Replace(sCurrentFileExt, "");
			ParameterText pText = new ParameterText();
			pText.SetDefaults("Enter New File Name", sFilename, "FileName");
			if(DialogResult.OK == pText.ShowDialog())
			{
				string sNewName = pText.sValue;
				string sNewFile = sBox + sNewName + sCurrentFileExt;
				// If the current file does not exist on disk, an empty file is created first so
				// that Move has a source.
				if (!System.IO.File.Exists(sPath))
				{
					System.IO.FileStream fs = System.IO.File.Create(sPath);
					fs.Dispose();
				}
				// The comparison ignores case, so a rename from "Cat" to "cat" does not delete the
				// target, which is the file itself. Move still runs because the ordinal test below
				// sees two different strings.
				bool bSameFile = string.Compare(sNewFile, sPath, true) == 0;
				if (!bSameFile && System.IO.File.Exists(sNewFile))
				{
					System.IO.File.Delete(sNewFile);
				}
				if (sNewFile != sPath)
				{
					System.IO.File.Move(sPath, sNewFile);
				}
				sCurrentFile = sNewFile;
				sCurrentFileExt = sCurrentFile.Remove(0, sCurrentFile.Length - 4);
				// The title shows the new path and the bitmap's pixel format.
				string sTitle = sCurrentFile + " - " + ((PixelFormat) m_Bitmap.PixelFormat).ToString();
				SetFormText(sTitle);
			}
		}
		public void PhotoToSketch()
		{
			// Saves an undo copy, then runs the filter chain in place: grayscale, blur, sharpen,
			// edge detection, strong brightness and contrast, another blur and sharpen, and
			// finally inversion.
			m_Undo = (Bitmap) m_Bitmap.Clone();

			GrayScale(m_Bitmap);
			GaussianBlur(m_Bitmap, 1);
			Sharpen(m_Bitmap, 255);
			EdgeDetectDifference(m_Bitmap, 1);
			Sharpen(m_Bitmap, 255);
			Brightness(m_Bitmap, 99);
			Contrast(m_Bitmap, 99);
			GaussianBlur(m_Bitmap, 1);
			Sharpen(m_Bitmap, 255);
			Invert(m_Bitmap);
			Invalidate();
		}

		public void EraseNoise()
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			Brightness(m_Bitmap, 40);
			Contrast(m_Bitmap, 40);
			Invalidate();
		}

		public void ReplaceWithStroke()
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();
			// The clone is the bitmap that gets scanned, so the colours ReplaceStroke compares do
			// not change while it paints onto m_Bitmap.
			Bitmap srcImage = (Bitmap) m_Bitmap.Clone();

			// Passing -1 for the position makes the match colour PaletteBackgroundColor, with a
			// tolerance of 50.
			ReplaceStroke(srcImage, -1, -1, 50, PaletteBackgroundColor, PaletteColor, fZoomLevel);

			Invalidate();
		}

		public void ReplaceWithWhite()
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();

			// Any pixel within 50 of white on every channel becomes pure white. For example, (210,
			// 230, 240) differs by 45, 25 and 15, so it matches.
			ReplaceColor(m_Bitmap, -1, -1, 50, System.Drawing.Color.White, System.Drawing.Color.White, fZoomLevel);
			Invalidate();
		}

		public void ReplaceWithBlack()
		{
			m_Undo = (Bitmap) m_Bitmap.Clone();

			// Uses the same test against black with a wider tolerance of 80. For example, (70, 60,
			// 79) becomes black.
			ReplaceColor(m_Bitmap, -1, -1, 80, System.Drawing.Color.Black, System.Drawing.Color.Black, fZoomLevel);
			Invalidate();
		}


		/// <summary>
		/// Locks the bitmap as 24 bits per pixel, so each pixel is three bytes in the order blue,
		/// green, red. Each row is padded out to Stride. For a width of 5, the row holds 15 bytes,
		/// the stride is 16, and nOffset skips 1 byte.
		/// </summary>
		public static unsafe bool ReplaceColor(Bitmap b, int eX, int eY, int iTolerance,
			System.Drawing.Color FindColor, System.Drawing.Color ReplaceColor, float ZoomLevel)
		{

			BitmapData bmData = b.LockBits(new Rectangle(0, 0,
				b.Width, b.Height),
				ImageLockMode.ReadWrite,
				PixelFormat.Format24bppRgb);

			int stride = bmData.Stride;
			int stride2 = bmData.Stride;
			IntPtr Scan0 = bmData.Scan0;
			IntPtr Scan02 = bmData.Scan0;
			byte r,g,b2;
			r=g=b2 =0;
			// When eX is 0 or more, the match colour comes from the pixel at the zoom-corrected
			// point, found by scanning the whole image. If that point lies outside the bitmap, the
			// colour stays black (0, 0, 0).
			if (eX >= 0)
			{
				int x = (int) (eX / ZoomLevel);
				int y = (int) (eY / ZoomLevel);
				byte* p = (byte*)(void*)Scan0;
				int nOffset = stride - b.Width*3;
				for(int yy=0;yy < b.Height; ++yy)
				{
					for(int xx=0; xx < b.Width; ++xx )
					{
						if ((xx == x) && (yy == y))
						{
							b2 = p[0];
							g = p[1];
							r = p[2];
						}
						p += 3;
					}
					p += nOffset;
				}
			}
			else
			{
				b2 = FindColor.B;
				r = FindColor.R;
				g = FindColor.G;
			}

			byte* p2 = (byte*)(void*)Scan02;
			int nOffset2 = stride2 - b.Width*3;
			byte red = 0, green = 0, blue = 0;
			for(int yy=0;yy < b.Height; ++yy)
			{
				for(int xx=0; xx < b.Width; ++xx )
				{
					blue = p2[0];
					green = p2[1];
					red = p2[2];

					// The test is strictly less than the tolerance on each channel, so a tolerance
					// of 0 or less matches nothing. Matching pixels are overwritten in place while
					// the bits are still locked.
					if((Math.Abs(r - red) < iTolerance) && (Math.Abs(g - green) < iTolerance) && (Math.Abs(b2 - blue) < iTolerance))
					{
						p2[0] = ReplaceColor.B;
						p2[1] = ReplaceColor.G;
						p2[2] = ReplaceColor.R;
					}
					p2 += 3;
				}
				p2 += nOffset2;
			}
			// Unlocking writes the changes back into b. The method returns true whatever it
			// matched.
			b.UnlockBits(bmData);

			return true;
		}

		/// <summary>
		/// Uses the same colour selection and matching as ReplaceColor, but reads from b and draws
		/// onto m_Bitmap. The brush colour comes from the PaletteColor field, not from the
		/// ReplaceColor parameter. Callers pass a clone as b, so the locked bitmap and the drawing
		/// target are different bitmaps.
		/// </summary>
		public unsafe bool ReplaceStroke(Bitmap b, int eX, int eY, int iTolerance,
			System.Drawing.Color FindColor, System.Drawing.Color ReplaceColor, float ZoomLevel)
		{
			System.Drawing.Graphics g = Graphics.FromImage(m_Bitmap);

			BitmapData bmData = b.LockBits(new Rectangle(0, 0,
				b.Width, b.Height),
				ImageLockMode.ReadWrite,
				PixelFormat.Format24bppRgb);

			int stride = bmData.Stride;
			int stride2 = bmData.Stride;
			IntPtr Scan0 = bmData.Scan0;
			IntPtr Scan02 = bmData.Scan0;
			byte r,gr,br;
			r=gr=br = 0;
			if (eX >= 0)
			{
				int x = (int) (eX / ZoomLevel);
				int y = (int) (eY / ZoomLevel);
				byte* p = (byte*)(void*)Scan0;
				int nOffset = stride - b.Width*3;
				for(int yy=0;yy < b.Height; ++yy)
				{
					for(int xx=0; xx < b.Width; ++xx )
					{
						if ((xx == x) && (yy == y))
						{
							br = p[0];
							gr = p[1];
							r = p[2];
						}
						p += 3;
					}
					p += nOffset;
				}
			}
			else
			{
				br = FindColor.B;
				r = FindColor.R;
				gr = FindColor.G;
			}

			byte* p2 = (byte*)(void*)Scan02;
			int nOffset2 = stride2 - b.Width*3;
			byte red = 0, green = 0, blue = 0;
			SolidBrush eraseBrush = new SolidBrush(PaletteColor);
			for(int yy=0;yy < b.Height; ++yy)
			{
				for(int xx=0; xx < b.Width; ++xx )
				{
					blue = p2[0];
					green = p2[1];
					red = p2[2];
					if((Math.Abs(r - red) < iTolerance) && (Math.Abs(gr - green) < iTolerance) && (Math.Abs(br - blue) < iTolerance))
					{
						// Draws a 2 by 2 ellipse starting one pixel up and left of each match,
						// which covers the matched pixel and its neighbours on that side.
						g.FillEllipse(eraseBrush, xx-1, yy-1, 2, 2);
					}
					p2 += 3;
				}
				p2 += nOffset2;
			}
			eraseBrush.Dispose();
			b.UnlockBits(bmData);
			g.Dispose();
			Invalidate();
			return true;
		}

	}
}
