/*
 * Runs named menu commands on an image control, keeping the shown picture in m_Bitmap and a single
 * backup in m_Undo. Most image cases copy m_Bitmap into m_Undo, run one or more filters that
 * change the bitmap in place, and repaint only when the filter returns true. EditUndo swaps the
 * two bitmaps. Loading goes through FileOpen, which reads the whole file into memory and records
 * the path and extension that revert, save, model export and the stepped difference commands use
 * later. Each load or size change resets AutoScrollMinSize to the image size times Zoom, so the
 * scroll range matches what is painted.
 */
using System;
using System.IO;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Text;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Collections;

namespace Ralvetro {
public partial class ImageForm : UserControl {

   /// <summary>
   /// Takes the command string and picks one case by exact, case-sensitive match. A string that
   /// matches no case falls through the switch and does nothing.
   /// </summary>
   public void Command(String cmd) {

        DialogResult result;
        // This one Settings dialog serves every threshold command. Each such case calls
        // SetDefaults with a title, a default value and a hint, shows the dialog, and then reads
        // nValue.
        Settings SettingsDlg = new Settings();

        // This convolution matrix is shared by the MeanRemoval and BlurMean cases, which fill it
        // before each use.
        ConvMatrix m = new ConvMatrix();

        switch (cmd) {
            case "FileOpen":

                OpenFileDialog loadDlg = new OpenFileDialog();
                ImageCodecInfo[] icdi=ImageCodecInfo.GetImageDecoders();
                // The first filter entry lumps together every extension from the installed
                // decoders. After it comes one entry per codec, in the "description|pattern" pairs
                // that OpenFileDialog expects.
                String formatsFilter=("All Supported Bitmap Files (");
                String formatsExtensions="";
                ArrayList formatsList=new ArrayList();
                for(int i=0; i<=icdi.GetUpperBound(0); ++i){
                    // Joins the codec patterns with ';' and puts no separator before the first
                    // one. For example, "*.BMP;*.DIB" followed by "*.JPG;*.JPEG" gives
                    // "*.BMP;*.DIB;*.JPG;*.JPEG".
                    formatsExtensions += (i==0 ? "" : ";") + icdi[i].FilenameExtension;
                    formatsList.Add(icdi[i].CodecName+" ("+icdi[i].FilenameExtension+")|"+icdi[i].FilenameExtension);
                }
                loadDlg.Filter = formatsFilter+formatsExtensions+"|"+formatsExtensions+"|"+String.Join("|",(string[])formatsList.ToArray(typeof(string)));

                // FilterIndex counts from 1, so this preselects the combined "all supported"
                // entry.
                loadDlg.FilterIndex = 1;
                loadDlg.RestoreDirectory = true;
                if (DialogResult.OK == loadDlg.ShowDialog()) FileOpen(loadDlg.FileName);
                break;
            case "FileRevert":

                if (sCurrentFile != null) {
                   // Read into memory, as FileOpen does, so the file is not locked and can be saved
                   // over. No undo snapshot is taken, so Revert cannot be undone. The false
                   // argument ignores any embedded colour profile.
                   m_Bitmap = (Bitmap)System.Drawing.Image.FromStream(new MemoryStream(File.ReadAllBytes(sCurrentFile)), false);
                   this.AutoScroll = true;
                   // The scroll area follows the zoomed size. An 800x600 image at Zoom 1.5 gives a
                   // 1200x900 minimum, truncated to int.
                   this.AutoScrollMinSize = new Size((int)(m_Bitmap.Width * Zoom), (int)(m_Bitmap.Height * Zoom));
                   Invalidate();
                }
                break;
            case "FileSave": 
                SaveFileDialog saveDlg = new SaveFileDialog();
                saveDlg.ShowHelp = false;
                // The save dialog lists the decoder codecs, the same list as the open dialog.
                ImageCodecInfo[] _icdi=ImageCodecInfo.GetImageDecoders();
                String _formatsFilter=("All Supported Bitmap Files (");
                String _formatsExtensions="";
                ArrayList _formatsList=new ArrayList();
                for(int i=0; i<=_icdi.GetUpperBound(0); ++i){
                    _formatsExtensions += (i==0 ? "" : ";") + _icdi[i].FilenameExtension;
                    _formatsList.Add(_icdi[i].CodecName+" ("+_icdi[i].FilenameExtension+")|"+_icdi[i].FilenameExtension);
                }
                saveDlg.Filter = _formatsFilter+_formatsExtensions+"|"+_formatsExtensions+"|"+String.Join("|",(string[])_formatsList.ToArray(typeof(string)));

                saveDlg.FilterIndex = 1;
                // Starts the dialog at the currently loaded path, which is null if no file has
                // been opened.
                saveDlg.FileName = sCurrentFile;
                saveDlg.RestoreDirectory = true;
                saveDlg.Title = "Save Image As";
                // With OverwritePrompt off, the dialog does not ask before an existing file is
                // chosen. SaveFile receives the path in lower case.
                saveDlg.OverwritePrompt = false;
                saveDlg.CheckPathExists = true;
                saveDlg.ShowHelp = false;


                if (DialogResult.OK == saveDlg.ShowDialog()) SaveFile(saveDlg.FileName.ToLower());              
              
                break;
            case "FileSaveModel": 

                SaveFileDialog saveModelDlg = new SaveFileDialog();
                saveModelDlg.ShowHelp = false;

                // This needs a file to have been opened, because sCurrentFile is dereferenced
                // here. The directory keeps its trailing separator. For example, "C:\img\cat.png"
                // gives "C:\img\".
                String sCurrentModelDirectory = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(Path.DirectorySeparatorChar) + 1);
                // Removes the directory and the stored extension to get the bare name. With
                // sCurrentFileExt ".png", the example becomes "cat", and the dialog offers
                // "C:\img\cat.x".
                String sModelName = sCurrentFile.Replace(sCurrentModelDirectory, "").Replace(sCurrentFileExt, "");

                saveModelDlg.InitialDirectory = sCurrentModelDirectory;
                saveModelDlg.FileName = sCurrentModelDirectory+sModelName + ".x";
                saveModelDlg.Filter = "DirectX .x Model files (*.x)|*.x";
                saveModelDlg.FilterIndex = 1;
                saveModelDlg.RestoreDirectory = false;

                if (DialogResult.OK == saveModelDlg.ShowDialog()) {
                    // Adds a closing brace to the blackboard text before writing it out as plain
                    // text, so the brace is part of the saved .x file.
                    rtbModelBlackboard.Text += "}\n";
                    rtbModelBlackboard.SaveFile(saveModelDlg.FileName, RichTextBoxStreamType.PlainText);

                    // open the saved .x file in the viewer
                    var sSaveFile = "";

                    sSaveFile = saveModelDlg.FileName;

                    // Hands the saved path to the shell, which opens it with whatever program is
                    // registered for .x files.
                    System.Diagnostics.Process.Start(sSaveFile);

                }
                // Runs whether or not the dialog was accepted, so the mesh state is reset even on
                // cancel.
                ModelResetMeshInfo();
                break;
            case "FileExit":

                break;
            case "EditUndo":

                // Swaps the current and backup bitmaps through clones, so a second Undo restores
                // the state the first one removed. If m_Undo is null, its Clone call throws before
                // m_Bitmap is reassigned, and the empty catch leaves the image as it was.
                try {
                    Bitmap m_Tmp = (Bitmap)m_Bitmap.Clone();
                    m_Bitmap = (Bitmap)m_Undo.Clone();
                    m_Undo = (Bitmap)m_Tmp.Clone();
                    Invalidate();
                } catch {
                }

                break;
            case "ViewZoomIn":
                 
                // Each step adds 0.1 to the zoom factor. Zoom is then set from fZoomLevel and the
                // scroll area is recomputed from it.
                fZoomLevel += 0.1f;
                Zoom = fZoomLevel;
                this.AutoScrollMinSize = new Size((int)(m_Bitmap.Width * Zoom), (int)(m_Bitmap.Height * Zoom));
                Invalidate();

                break;
            case "ViewZoomOut":

                fZoomLevel -= 0.1f;
                // Keeps the zoom positive. Stepping down from 0.1 reaches 0, which is put back to
                // 0.1, so the image never shrinks to nothing.
                if (fZoomLevel <= 0) fZoomLevel = 0.1f;
                Zoom = fZoomLevel;
                this.AutoScrollMinSize = new Size((int)(m_Bitmap.Width * Zoom), (int)(m_Bitmap.Height * Zoom));
                Invalidate();

                break;
            case "ImageBinary":

                // The pattern used by every filter case: take the snapshot first, so Undo can
                // bring back this state. Then repaint only if the filter reports success.
                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (Binary(m_Bitmap)) Invalidate();

                break;
            case "ImageGrayScale":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (GrayScale(m_Bitmap)) Invalidate();

                break;
            case "ImageBrightness":

                SettingsDlg.SetDefaults("Image Brightness", "40", "Threshold 0=Soft, 127=Hard");
                result = SettingsDlg.ShowDialog();
                // Cancel leaves before the snapshot, so the earlier undo state survives. Any other
                // dialog result goes on to apply the filter.
                if (result == DialogResult.Cancel) break;

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (Brightness(m_Bitmap, SettingsDlg.nValue)) Invalidate();

                break;
            case "ImageContrast":

                SettingsDlg.SetDefaults("Adjust Contrast", "40", "Contrast Level");
                result = SettingsDlg.ShowDialog();
                if (result == DialogResult.Cancel) break;

                m_Undo = (Bitmap)m_Bitmap.Clone();
                // The value is cast to sbyte, so in an unchecked context input above 127 wraps.
                // For example, 200 becomes -56.
                if (Contrast(m_Bitmap, (sbyte)SettingsDlg.nValue)) Invalidate();

                break;
            case "ImageContrastDefault": // :.: 40

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (Contrast(m_Bitmap, (sbyte)40)) Invalidate();
                break;

            case "ImageColor":

                ColorInput ColorInputDlg = new ColorInput();
                // The colour dialog starts at 0 for all three channels.
                ColorInputDlg.red = ColorInputDlg.green = ColorInputDlg.blue = 0; 
                if (DialogResult.OK != ColorInputDlg.ShowDialog()) break;

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (ImageColor(m_Bitmap, ColorInputDlg.red, ColorInputDlg.green, ColorInputDlg.blue)) Invalidate();

                break;
            case "ImageGamma":

                GammaInput GammaInputDlg = new GammaInput();
                // The gamma dialog starts at 1 for each channel.
                GammaInputDlg.red = GammaInputDlg.green = GammaInputDlg.blue = 1;
                if (DialogResult.OK != GammaInputDlg.ShowDialog()) break;
         
                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (Gamma(m_Bitmap, GammaInputDlg.red, GammaInputDlg.green, GammaInputDlg.blue)) Invalidate();

                break;
            case "ImageInverse":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (Invert(m_Bitmap)) Invalidate();

                break;
            case "ImageFlipHorizontal":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (Flip(m_Bitmap, true, false)) Invalidate();

                break;
            case "ImageFlipVertical":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (Flip(m_Bitmap, false, true)) Invalidate();

                break;
            case "ImageResize":

                Resize ResizeDlg = new Resize();
                ResizeDlg.nWidth = m_Bitmap.Width;
                ResizeDlg.nHeight = m_Bitmap.Height;
                ResizeDlg.bBilinear = true;
                // The snapshot is taken before the dialog opens, so m_Undo is replaced even when
                // the resize is cancelled.
                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (DialogResult.OK != ResizeDlg.ShowDialog()) break;

                // CanvasResize returns a new bitmap, which replaces m_Bitmap instead of changing
                // it in place. The repaint therefore does not depend on a return flag.
                m_Bitmap = CanvasResize(m_Bitmap, ResizeDlg.nWidth, ResizeDlg.nHeight, ResizeDlg.bBilinear);
                Invalidate();

                break;
            case "EnhanceBlur":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (GaussianBlur(m_Bitmap, 4)) Invalidate();

                break;
            case "EnhanceBlurMore":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                // Five passes at strength 20 follow one snapshot, so a single Undo removes all of
                // them. The return values are ignored and the control always repaints.
                GaussianBlur(m_Bitmap, 20);
                GaussianBlur(m_Bitmap, 20);
                GaussianBlur(m_Bitmap, 20);
                GaussianBlur(m_Bitmap, 20);
                GaussianBlur(m_Bitmap, 20);
                Invalidate();

                break;
            case "EnhanceSmooth":
                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (Smooth(m_Bitmap, 1)) Invalidate();
                break;
            case "EnhanceSharpen":
                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (Sharpen(m_Bitmap, 11)) Invalidate();
                break;
            case "EnhanceSharpenEdges":

                SettingsDlg.SetDefaults("Sharpen Edges", "127", "Threshold 0=Soft, 127=Hard");
                result = SettingsDlg.ShowDialog();
                if (result == DialogResult.Cancel) break;
                
                m_Undo = (Bitmap)m_Bitmap.Clone();
                // The threshold is cast to byte, so in an unchecked context values outside 0–255
                // wrap. For example, 300 becomes 44.
                if (EdgeEnhance(m_Bitmap, (byte)SettingsDlg.nValue)) Invalidate();
                break;

            case "EnhanceSharpenEdgesDefault": // :.: 127

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (EdgeEnhance(m_Bitmap, (byte)127)) Invalidate();
                break;

            case "MeanRemoval":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                // SetAll puts -1 in every cell, and the centre is then set to 9, so the nine
                // weights add up to 9 - 8 = 1. Conv3x3's return value is not checked here.
                m.SetAll(-1);
                m.Pixel = 9;
                m.Factor = 1;
                Conv3x3(m_Bitmap, m);
                Invalidate();
                break;

            case "AnalyzeHomogenity":

                SettingsDlg.SetDefaults("Homogenity", "10", "Threshold 0=Sharp, 127=Remove Local Minimums");
                result = SettingsDlg.ShowDialog();
                if (result == DialogResult.Cancel) break;

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (EdgeDetectHomogenity(m_Bitmap, (byte)SettingsDlg.nValue)) Invalidate();
                break;

            case "AnalyzeDifference":

                SettingsDlg.SetDefaults("Edge Difference - Soft Edge Elimination", "20", "Threshold 0=none, 127=soft");
                result = SettingsDlg.ShowDialog();
                if (result == DialogResult.Cancel) break;

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (EdgeDetectDifference(m_Bitmap, (byte)SettingsDlg.nValue)) Invalidate();
                break;

            case "AnalyzeDifferenceIncrease": // Increases current threshold

                // The stepped threshold stays between 0 and 127. This case stops when the
                // threshold is already 127, and the Decrease case stops at 0.
                if (iDifferenceCurrentThreshold >= 127) break;
                if (sCurrentFile != null) {
                    // Reloads the original file before each step, so the thresholds do not stack
                    // on earlier results. When no file is loaded, the step is applied to the
                    // current image instead.
                    m_Bitmap = (Bitmap)System.Drawing.Image.FromFile(sCurrentFile, false);
                    this.AutoScroll = true;
                    this.AutoScrollMinSize = new Size((int)(m_Bitmap.Width * Zoom), (int)(m_Bitmap.Height * Zoom));
                    Invalidate();
                }

                // The counter goes up before it is used. At 20, this step blurs and then detects
                // at 21, and the form title shows "Difference at 21".
                iDifferenceCurrentThreshold++;

                // The snapshot is the freshly reloaded image, so Undo returns to the unfiltered
                // picture and not to the previous threshold step.
                m_Undo = (Bitmap)m_Bitmap.Clone();
                GaussianBlur(m_Bitmap, 4);
                EdgeDetectDifference(m_Bitmap, (byte)iDifferenceCurrentThreshold);
                Invalidate();

                SetFormText("Difference at " + iDifferenceCurrentThreshold);
                break;

            case "AnalyzeDifferenceDecrease": // Decreases current threshold

                if (iDifferenceCurrentThreshold <= 0) break;
                if (sCurrentFile != null) {
                    m_Bitmap = (Bitmap)System.Drawing.Image.FromFile(sCurrentFile, false);
                    this.AutoScroll = true;
                    this.AutoScrollMinSize = new Size((int)(m_Bitmap.Width * Zoom), (int)(m_Bitmap.Height * Zoom));
                    Invalidate();
                }

                iDifferenceCurrentThreshold--;

                m_Undo = (Bitmap)m_Bitmap.Clone();
                GaussianBlur(m_Bitmap, 4);
                EdgeDetectDifference(m_Bitmap, (byte)iDifferenceCurrentThreshold);
                Invalidate();

                SetFormText("Difference at " + iDifferenceCurrentThreshold);
                break;

            case "AnalyzeVertical":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (EdgeDetectVertical(m_Bitmap)) Invalidate();
                break;

            case "AnalyzeHorizontal":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (EdgeDetectHorizontal(m_Bitmap)) Invalidate();
                break;

            case "AnalyzeKirsh":

                SettingsDlg.SetDefaults("Kirsh Compass Operator", "20", "Threshold 0=none, 127=soft");
                result = SettingsDlg.ShowDialog();
                if (result == DialogResult.Cancel) break;

                m_Undo = (Bitmap)m_Bitmap.Clone();
                // The three compass cases differ only in the integer passed here (1, 2 or 3) and
                // in the dialog title.
                if (EdgeDetectConvolution(m_Bitmap, 1, (byte)SettingsDlg.nValue)) Invalidate();
                break;

            case "AnalyzePrewitt":

                SettingsDlg.SetDefaults("Prewitt Compass Operator", "20", "Threshold 0=none, 127=soft");
                result = SettingsDlg.ShowDialog();
                if (result == DialogResult.Cancel) break;

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (EdgeDetectConvolution(m_Bitmap, 2, (byte)SettingsDlg.nValue)) Invalidate();
                break;

            case "AnalyzeSobel":

                SettingsDlg.SetDefaults("Sobel Compass Operator", "20", "Threshold 0=none, 127=soft");
                result = SettingsDlg.ShowDialog();
                if (result == DialogResult.Cancel) break;

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (EdgeDetectConvolution(m_Bitmap, 3, (byte)SettingsDlg.nValue)) Invalidate();
                break;

            case "AnalyzeLaplacian":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (EmbossLaplacian(m_Bitmap)) Invalidate();
                break;

            case "AnalyzeEdge":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                if (EdgeDetectQuick(m_Bitmap)) Invalidate();
                break;

            case "Custom": // ConvolutionFilter, convolves source image with specified filter matrix.

                Convolution ConvDlg = new Convolution();
                if (DialogResult.OK != ConvDlg.ShowDialog()) break;

                m_Undo = (Bitmap)m_Bitmap.Clone();
                // Applies the matrix built in the Convolution dialog, and only after the dialog
                // returns OK.
                if (Conv3x3(m_Bitmap, ConvDlg.Matrix)) Invalidate();
                break;

            case "SplineRegions":

                // Stores the command name itself as the drawing mode. Nothing else changes here;
                // the mode takes effect in code that reads sDrawMode.
                sDrawMode = cmd;
                break;

            case "EdgeRegions":

                sDrawMode = cmd;
                break;

            case "RayCast":
                sDrawMode = cmd;
                break;

            case "Grow":

                // No undo snapshot is taken in this case before GrowFilter runs.
                GrowFilter();
                break;

            case "Thin":

                break;

            case "SizeWindowToImage":

                if (bFullScreenMode == true) {
                    // In full-screen mode, sizing is passed to SetFullScreen instead of being
                    // fitted to the image.
                    SetFullScreen();
                } else if (rtbModelBlackboard.Visible == true) {

                    // Fits the unzoomed image plus the blackboard beside it, with fixed margins. A
                    // 640x480 image with a 300-wide blackboard gives a 972x550 control.
                    this.Width = m_Bitmap.Width + rtbModelBlackboard.Width + 32;
                    this.Height = m_Bitmap.Height + 70;

                    rtbModelBlackboard.Height = m_Bitmap.Height;
                    rtbModelBlackboard.Top = 4;
                    // Places the blackboard 4 pixels to the right of the image and makes it as
                    // tall as the image.
                    rtbModelBlackboard.Left = m_Bitmap.Width + 4;

                } else {
                    this.Width = m_Bitmap.Width + 32;
                    this.Height = m_Bitmap.Height + 70;
                }
                Invalidate();

                break;

            case "SynthesizeEdgeBinary":

                m_Undo = (Bitmap)m_Bitmap.Clone();

                // The order matters because each step works on the previous one's output:
                // difference edges at 70, a strong sharpen, then brightness and contrast at 99.
                // Together these push the edges toward a two-tone result.
                EdgeDetectDifference(m_Bitmap, (byte)70);

                Sharpen(m_Bitmap, 255);

                Brightness(m_Bitmap, 99);
                Contrast(m_Bitmap, 99);

                Invalidate();
                break;

            case "SmoothColors":

                //VERY SLOW (but pretty)

                m_Undo = (Bitmap)m_Bitmap.Clone();

                // Eight smooth passes alternate with eight sharpen passes. The final sharpen is at
                // 100 instead of 1.
                Smooth(m_Bitmap, 1);
                Sharpen(m_Bitmap, 1);
                Smooth(m_Bitmap, 1);
                Sharpen(m_Bitmap, 1);
                Smooth(m_Bitmap, 1);
                Sharpen(m_Bitmap, 1);
                Smooth(m_Bitmap, 1);
                Sharpen(m_Bitmap, 1);
                Smooth(m_Bitmap, 1);
                Sharpen(m_Bitmap, 1);
                Smooth(m_Bitmap, 1);
                Sharpen(m_Bitmap, 1);
                Smooth(m_Bitmap, 1);
                Sharpen(m_Bitmap, 1);
                Smooth(m_Bitmap, 1);
                Sharpen(m_Bitmap, 100);

                Invalidate();
                break;

            case "BlurMean":

                //VERY SLOW

                m_Undo = (Bitmap)m_Bitmap.Clone();

                // Five rounds of a strength-4 blur followed by the mean-removal kernel. The matrix
                // is rebuilt identically before each convolution.
                GaussianBlur(m_Bitmap, 4);
                m.SetAll(-1);
                m.Pixel = 9;
                m.Factor = 1;
                Conv3x3(m_Bitmap, m);
                GaussianBlur(m_Bitmap, 4);
                m.SetAll(-1);
                m.Pixel = 9;
                m.Factor = 1;
                Conv3x3(m_Bitmap, m);
                GaussianBlur(m_Bitmap, 4);
                m.SetAll(-1);
                m.Pixel = 9;
                m.Factor = 1;
                Conv3x3(m_Bitmap, m);
                GaussianBlur(m_Bitmap, 4);
                m.SetAll(-1);
                m.Pixel = 9;
                m.Factor = 1;
                Conv3x3(m_Bitmap, m);
                GaussianBlur(m_Bitmap, 4);
                m.SetAll(-1);
                m.Pixel = 9;
                m.Factor = 1;
                Conv3x3(m_Bitmap, m);

                Invalidate();
                break;

            case "Stripification":

                m_Undo = (Bitmap)m_Bitmap.Clone();
                // Same call as FilterPixelate, and here too the return value is ignored and the
                // control always repaints.
                Pixelate(m_Bitmap, 4, false);
                Invalidate();

                break;

            case "SplineRoundEdges":

                // Only sets the flag that other spline code reads. No image work happens here.
                bSplineRoundEdges = true;
                break;

            case "SplineHardEdges":

                bSplineRoundEdges = false;
                break;            


        }
        

   }



    // Filters BEGIN


      public void FilterPixelate() {
         // These public filter methods can be called outside Command. They follow the same
         // snapshot-then-filter order, so Undo works for them too.
         m_Undo = (Bitmap)m_Bitmap.Clone();
         Pixelate(m_Bitmap, 4, false);
         Invalidate();
      }

      public void FilterGrid() {
         m_Undo = (Bitmap)m_Bitmap.Clone();
         // Calls Pixelate with a cell size of 15 and the boolean set to true. FilterPixelate calls
         // it with 4 and false.
         if (Pixelate(m_Bitmap, 15, true)) Invalidate();
      }

      public void FilterSpherize() {
         m_Undo = (Bitmap)m_Bitmap.Clone();
         if (Sphere(m_Bitmap, true)) Invalidate();
      }

      public void FilterJitter() {
         m_Undo = (Bitmap)m_Bitmap.Clone();
         if (RandomJitter(m_Bitmap, 5)) Invalidate();
      }


    // Filters END

    public void FileOpen(String sOpenFile) {

        // Clears any spline state before a new image replaces the old one.
        ResetSpline();

        // Copies the whole file into a byte array and closes the handle, so the image is decoded
        // from memory and the file on disk stays free to overwrite.
        FileStream OpenFileinner = File.OpenRead(sOpenFile);
        byte[] OpenFileBuffer = new byte[OpenFileinner.Length];
        OpenFileinner.Read(OpenFileBuffer, 0, OpenFileBuffer.Length);
        OpenFileinner.Close();

        MemoryStream OpenFileBuffStream = new MemoryStream(OpenFileBuffer);

        // The image is decoded from the in-memory copy and is not tied to the file on disk.
        m_Bitmap = (Bitmap)System.Drawing.Image.FromStream(OpenFileBuffStream);
        // Indexed images (GIFs) are drawn on, so they become 32 bpp.
        if ((m_Bitmap.PixelFormat & PixelFormat.Indexed) != 0) m_Bitmap = new Bitmap(m_Bitmap);

        sCurrentFile = sOpenFile;
        // Keeps the last four characters as the extension. For example, "C:\img\cat.png" gives
        // ".png", which FileSaveModel later strips from the name.
        sCurrentFileExt = sCurrentFile.Remove(0, sCurrentFile.Length - 4);
        // Keeps the directory with its trailing separator, as in "C:\img\".
        sCurrentDirectory = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(Path.DirectorySeparatorChar) + 1);

        this.AutoScroll = true;
        this.AutoScrollMinSize = new Size((int)(m_Bitmap.Width * Zoom), (int)(m_Bitmap.Height * Zoom));
        Invalidate();

        // The title shows the path and the pixel format, such as "C:\img\cat.png -
        // Format32bppArgb". After an indexed image has been converted above, it reports the new
        // format.
        String sNewText = sCurrentFile + " - " + m_Bitmap.PixelFormat.ToString();

        SetFormText(sNewText);

        // Gives keyboard focus to the control after the load.
        this.Select(); 
         
    }
}

}
