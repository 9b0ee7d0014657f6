/*
 * Menu-command handlers for the image control, all working on the shared m_Bitmap, the path in
 * sCurrentFile, the zoom factor and the last left- and right-click positions. The save commands
 * pick an ImageFormat from the file extension, write through a FileStream and then clear bDirty.
 * Region commands (copy, cut, crop, fill) map the two click points from scrolled, zoomed control
 * space into bitmap pixels and hand the rectangle to BitmapCopy or a Graphics fill. Zoom and
 * resize commands recompute AutoScrollMinSize as bitmap size times Zoom before invalidating, so
 * the scroll range matches the painted image. Many commands only forward a name to Command or
 * Transform, or show a dialog and, on acceptance, clone the bitmap into m_Undo before changing
 * pixels.
 */
using System; 
using System.Drawing; 
using System.Drawing.Drawing2D; 
using System.Windows.Forms; 
using System.IO; 
using System.Collections; 
using System.Drawing.Text; 
using System.Drawing.Printing;
using System.Drawing.Imaging;
using System.Diagnostics;


namespace Ralvetro 
{ 
    public partial class ImageForm : System.Windows.Forms.UserControl
    {

    private void ImageForm_Load(object sender, EventArgs e)
    {

    }

    public int GetWidth() {
     return m_Bitmap.Width;
    }

    public int GetHeight() {
        return m_Bitmap.Height;
    }

    public string GetColorInfo() {
        return m_Bitmap.PixelFormat.ToString();
    }

    public string GetFileInfo() {
        string s = "";
        // Keeps only the part after the last separator. With no separator, LastIndexOf gives -1,
        // so the start becomes 0 and the whole string is kept. sCurrentFile must be non-null here.
        s += sCurrentFile.Substring(sCurrentFile.LastIndexOf(Path.DirectorySeparatorChar) + 1);
        s += "    dimensions: " + m_Bitmap.Width + " x " + m_Bitmap.Height;
        // Resolutions are rounded to whole numbers, so 95.9866 dpi shows as 96.
        s += "    dpi: " + Math.Round(m_Bitmap.HorizontalResolution,0) + " x " + Math.Round(m_Bitmap.VerticalResolution,0);
        s += "    format: " + m_Bitmap.PixelFormat.ToString();
        return s;
    }

    public string GetCurrentPath() {
        // The result has no trailing separator: "C:\img\a.png" gives "C:\img". A path with no
        // separator makes the length -1, and Substring then throws ArgumentOutOfRangeException.
        string CurrentPath = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(Path.DirectorySeparatorChar));
        return CurrentPath;
    }

    public void SetDiameter(int iValue) {
        iRadiusSize = iValue;
    }
    public void IncreaseDiameter(int iValue) {
        // There is no upper bound on the diameter; only the decrease path is clamped.
        iRadiusSize += iValue;
    }
    public void DecreaseDiameter(int iValue) {
        // The diameter is floored at 1. For example, a size of 5 reduced by 10 gives -5, which
        // fails the test, so the size becomes 1.
        if ((iRadiusSize - iValue) > 1) {
            iRadiusSize -= iValue;
        } else {
            iRadiusSize = 1;
        }
    }

    public bool GetDirty() {
        return bDirty;
    }

    public int GetDiameter() {
        return iRadiusSize;
    }

    public float GetDiameterFloat() {
        // The int is widened to float implicitly, so the value is the same as GetDiameter.
        return iRadiusSize;
    }



    public void SetOpacity(int iOpacityPercent) {
        // The value is stored as given; no clamp to 0–100 is applied here.
        iOpacity = iOpacityPercent;
    }

    public void SetLength(int iValue) {
        iRayCount = iValue;
    }
    public void IncreaseLength(int iValue) {
        iRayCount += iValue;
    }
    public void DecreaseLength(int iValue) {
        // This uses the same floor-at-1 rule as DecreaseDiameter, applied to iRayCount.
        if ((iRayCount - iValue) > 1) {
            iRayCount -= iValue;
        } else {
            iRayCount = 1;
        }
    }

    public int GetLength() {
        return iRayCount;
    }

    public void FileNew() { 
        // The blank canvas is sized to the primary monitor's maximized window size. Clearing
        // sCurrentFile makes the next FileSave fall through to the Save As dialog. bDirty is left
        // as it was.
        fullSize = SystemInformation.PrimaryMonitorMaximizedWindowSize; 
        m_Bitmap = new Bitmap (fullSize.Width, fullSize.Height); 
        sCurrentFile = null; 
        this.AutoScroll = true; 
        this.AutoScrollMinSize = new Size ((int) (m_Bitmap.Width * Zoom), (int) (m_Bitmap.Height * Zoom));  
        this.Invalidate(); 
    }

    public void SetColor(Color cBackColor)
    {
        // PaletteColor is the fill colour later used by FillRectangle. The control's BackColor
        // changes along with it.
        this.BackColor = cBackColor;
        PaletteColor = cBackColor;
    }
    public void SetBackgroundColor(Color cBackColor)
    {
        // PaletteBackgroundColor is the colour ImageBorder clears the enlarged canvas to.
        this.BackColor = cBackColor;
        PaletteBackgroundColor = cBackColor;
    }

    public void ViewFitInWindowHeight() {
        ZoomToFitHeight();
    }
    public void ViewFitInWindowWidth() {
        ZoomToFitWidth();
    }

    public void ViewActualSize() {
        ZoomOriginal();

    }

    public void SetZoom(float fZoomValue) {
        // Both fields are set so that later ViewZoomIn and ViewZoomOut steps start from this
        // value. At 1.5, an 800x600 bitmap gets a 1200x900 scroll area.
        fZoomLevel = (float) fZoomValue;
        Zoom = fZoomLevel;

        this.AutoScrollMinSize = new Size ((int) (m_Bitmap.Width * Zoom), (int) (m_Bitmap.Height * Zoom));
        this.Invalidate();
    }


    public void FileRevert() {
        // This reloads the image from disk at the current path, so in-memory edits are replaced by
        // the saved version.
        FileOpen (sCurrentFile);
    }
    public void FileSaveDateStamp() {

        // The document's path is saved here and restored at the end, so the date-stamped copy
        // never becomes the current file.
        string sCurrentFileSave = sCurrentFile;

        // The target is the Desktop folder under the UserProfile environment variable.
        string dirpath = System.Environment.GetEnvironmentVariable("UserProfile") + "\\Desktop\\";

        DateTime timeNow  = DateTime.Now;
        // "F" is the full date and long time pattern, and its exact text depends on culture.
        // Commas are dropped and colons become hyphens, because colons are not allowed in Windows
        // file names.
        String dateTime = String.Format("{0:F}", timeNow);
        dateTime = dateTime.Replace(",","");
        dateTime = dateTime.Replace(":","-");
        Console.WriteLine(dateTime);

        sCurrentFile = dirpath;
        sCurrentFile += "Screenshot " + dateTime + ".jpg";



        // File.Create replaces any existing file with the same name.
        FileStream fs2 = File.Create (sCurrentFile);

        // Everything up to and including the last dot is removed. Because the name is built ending
        // in ".jpg", this always yields "jpg", so the JPEG branch is the one taken.
        string sTempExt = sCurrentFile.Replace(sCurrentFile.Substring(0, 
sCurrentFile.LastIndexOf(".") + 1), "").ToLower();
        string path2 = dirpath;
        string sCurrentFileSavename = sCurrentFile.Replace(path2, 
"").Replace(".jpg","");

        switch (sTempExt) {
            case "jpg":
                m_Bitmap.Save (fs2, System.Drawing.Imaging.ImageFormat.Jpeg);
                break;
            case "emf":
                m_Bitmap.Save (fs2, System.Drawing.Imaging.ImageFormat.Emf);
                break;
            case "exif":
                m_Bitmap.Save (fs2, System.Drawing.Imaging.ImageFormat.Exif);
                break;
            case "ico":
                m_Bitmap.Save (fs2, System.Drawing.Imaging.ImageFormat.Icon);
                break;
            case "png":
                m_Bitmap.Save (fs2, System.Drawing.Imaging.ImageFormat.Png);
                break;
            case "tiff":
                m_Bitmap.Save (fs2, System.Drawing.Imaging.ImageFormat.Tiff);
                break;
            case "tif":
                m_Bitmap.Save (fs2, System.Drawing.Imaging.ImageFormat.Tiff);
                break;
            case "wmf":
                m_Bitmap.Save (fs2, System.Drawing.Imaging.ImageFormat.Wmf);
                break;
            case "bmp":
                m_Bitmap.Save (fs2, System.Drawing.Imaging.ImageFormat.Bmp);
                break;
            case "gif":
                m_Bitmap.Save (fs2, System.Drawing.Imaging.ImageFormat.Gif);
                break;



        }

        fs2.Close();
        // The flag is cleared even though the document's own file was not rewritten.
        bDirty = false;

        sCurrentFile = sCurrentFileSave;
    }


    public void FileSave() {
        // An untitled image, such as one from FileNew, has no path, so the dialog asks for one.
        if (sCurrentFile == null) {
            FileSaveAs();
        } else {
        
        // The old file is deleted before File.Create writes the new one.
        if (File.Exists (sCurrentFile)) {
            File.Delete (sCurrentFile);
        }
        FileStream fs = File.Create (sCurrentFile);

            // Everything through the last dot is removed and the rest is lowercased, so
            // "C:\pics\Photo.JPG" gives "jpg". The path needs a dot: with none, the prefix is
            // empty and Replace throws ArgumentException for an empty search string.
            string sTempExt = sCurrentFile.Replace(sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(".") 
 + 1), "").ToLower();
            string path = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(Path.DirectorySeparatorChar) + 1);
            string filename = sCurrentFile.Replace(path, "").Replace(sCurrentFileExt,"");



            // Extensions not listed fall to the default and are written as PNG, whatever the file
            // is named.
            switch (sTempExt) {
                case "jpeg":
                case "jpg":
                    m_Bitmap.Save (fs, System.Drawing.Imaging.ImageFormat.Jpeg);
                    break;
                case "emf":
                    m_Bitmap.Save (fs, System.Drawing.Imaging.ImageFormat.Emf);
                    break;
                case "exif":
                    m_Bitmap.Save (fs, System.Drawing.Imaging.ImageFormat.Exif);
                    break;
                case "ico":
                    // Icons have no ImageFormat encoder path here. The bitmap is turned into an
                    // HICON and saved through Icon instead.
                    Icon.FromHandle(m_Bitmap.GetHicon()).Save(fs);
                    break;
                case "png":
                    m_Bitmap.Save (fs, System.Drawing.Imaging.ImageFormat.Png);
                    break;
                case "tiff":
                    m_Bitmap.Save (fs, System.Drawing.Imaging.ImageFormat.Tiff);
                    break;
                case "tif":
                    m_Bitmap.Save (fs, System.Drawing.Imaging.ImageFormat.Tiff);
                    break;
                case "wmf":
                    m_Bitmap.Save (fs, System.Drawing.Imaging.ImageFormat.Wmf);
                    break;
                case "bmp":
                    m_Bitmap.Save (fs, System.Drawing.Imaging.ImageFormat.Bmp);
                    break;
                case "gif":
                    m_Bitmap.Save (fs, System.Drawing.Imaging.ImageFormat.Gif);
                    break;
                default:
                    m_Bitmap.Save (fs, System.Drawing.Imaging.ImageFormat.Png);
                    break;



            }
            fs.Close();
            bDirty = false;
        }
    }

    public void FileSaveAs() { 
            SaveImageFileStream(sCurrentFile);
    }

    private void SaveImageFileStream(string sCurrentSave) { 
        SaveFileDialog ofd2 = new SaveFileDialog(); 
        
        ofd2.ShowHelp = false; 
        
        // The installed GDI+ decoders supply the codec names and extension patterns for the filter
        // list.
        ImageCodecInfo[] info = ImageCodecInfo.GetImageDecoders(); 
        
        string AllFormat = "All Supported Bitmap Files (";
        string AllFormatFilter = ""; 
        ArrayList al = new ArrayList(); 
        
        for (int i = 0; i <= info.GetUpperBound(0); i++) 
          { 
            // The patterns are joined with semicolons, with no leading separator on the first one.
            AllFormatFilter += (i == 0 ? "" : ";") + info[i].FilenameExtension;
            al.Add(info[i].CodecName + " (" + info[i].FilenameExtension + ")|" + info[i].FilenameExtension);
          }


        // A filter is made of display|pattern pairs. The first pair combines every pattern, and
        // each codec then adds its own pair, for example "X (*.BMP;*.DIB)|*.BMP;*.DIB".
        ofd2.Filter = AllFormat + AllFormatFilter + "|" + AllFormatFilter + "|" + String.Join("|", (string[])al.ToArray(typeof(string)));
        ofd2.FileName = sCurrentFile; 
        if (sCurrentFile != null) {
        // The initial folder is set only when a path is already known. Otherwise the dialog picks
        // its own default.
        ofd2.InitialDirectory = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(Path.DirectorySeparatorChar) + 1); 
        }
        ofd2.RestoreDirectory = true; 
        ofd2.Title = "Save Image As"; 
        // No overwrite prompt is shown. OpenFile opens the chosen file in Create mode, so any
        // existing content is replaced.
        ofd2.OverwritePrompt = false; 
        ofd2.CheckPathExists = true; 
        ofd2.ShowHelp = false; 
        if (DialogResult.OK == ofd2.ShowDialog()) { 
            sCurrentFile = ofd2.FileName; 
            // The last four characters are taken and lowercased. "a.png" gives ".png", while
            // "a.jpeg" and "b.tiff" give "jpeg" and "tiff". This is why the case labels mix dotted
            // three-letter forms with four-letter ones.
            sCurrentFileExt = sCurrentFile.Remove(0, sCurrentFile.Length - 4).ToLower(); 
            FileStream fsTemp = (FileStream) ofd2.OpenFile(); 
            
            // Anything unmatched, including "exif" written as ".exi" or other four-character
            // tails, is saved as PNG.
            switch (sCurrentFileExt)
            {
                case "jpeg":
                case ".jpg":
                    m_Bitmap.Save(fsTemp, System.Drawing.Imaging.ImageFormat.Jpeg);
                    break;
                case ".emf":
                    m_Bitmap.Save(fsTemp, System.Drawing.Imaging.ImageFormat.Emf);
                    break;
                case "exif":
                    m_Bitmap.Save(fsTemp, System.Drawing.Imaging.ImageFormat.Exif);
                    break;
                case ".ico":
                    Icon.FromHandle(m_Bitmap.GetHicon()).Save(fsTemp);
                    break;
                case ".png":
                    m_Bitmap.Save(fsTemp, System.Drawing.Imaging.ImageFormat.Png);
                    break;
                case "tiff":
                    m_Bitmap.Save(fsTemp, System.Drawing.Imaging.ImageFormat.Tiff);
                    break;
                case ".tif":
                    m_Bitmap.Save(fsTemp, System.Drawing.Imaging.ImageFormat.Tiff);
                    break;
                case ".wmf":
                    m_Bitmap.Save(fsTemp, System.Drawing.Imaging.ImageFormat.Wmf);
                    break;
                case ".bmp":
                    m_Bitmap.Save(fsTemp, System.Drawing.Imaging.ImageFormat.Bmp);
                    break;
                case ".gif":
                    m_Bitmap.Save(fsTemp, System.Drawing.Imaging.ImageFormat.Gif);
                    break;
                default:
                    m_Bitmap.Save(fsTemp, System.Drawing.Imaging.ImageFormat.Png);
                    break;
            }

            fsTemp.Close(); 
            bDirty = false;
        } 
    } 

    public void FileSaveasWebPage(string sExtension) {
        SaveFileDialog ofd2 = new SaveFileDialog(); 
        ofd2.ShowHelp = false; 
        // sCurrentFile must be set. The directory keeps its trailing separator so it can be
        // prefixed straight back on.
        string path = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(Path.DirectorySeparatorChar) + 1);
        // The extension keeps its dot: "C:\p\cat.png" gives ".png", and the filename line that
        // follows then yields "cat".
        string sCurrentExt = sCurrentFile.Replace(sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(".")), ""); 
        string filename = sCurrentFile.Replace(path, "").Replace(sCurrentExt,"");
        ofd2.FileName = path + filename + sExtension; 
        ofd2.RestoreDirectory = true; 
        ofd2.Title = "Save Web Page"; 
        ofd2.OverwritePrompt = false; 
        ofd2.CheckPathExists = true; 

        // Starting from the template each time means placeholders replaced on an earlier call are
        // present again.
        rtbWeb.Text = rtbWebTemp.Text; 
        rtbWeb.Text = rtbWeb.Text.Replace("[picName]", filename); 
        // [picFile] uses sCurrentFileExt as set by the last Save As or rename, not the extension
        // read just above.
        rtbWeb.Text = rtbWeb.Text.Replace("[picFile]", filename + sCurrentFileExt); 

        if (DialogResult.OK == ofd2.ShowDialog()) { 
            // The old file is removed so that CreateText starts from an empty file.
            if (File.Exists (ofd2.FileName)) {
                File.Delete (ofd2.FileName);
            }
              
            System.IO.FileInfo f2 = new System.IO.FileInfo(ofd2.FileName); 
            System.IO.StreamWriter fs2 = f2.CreateText(); 
            fs2.WriteLine(rtbWeb.Text); 
            fs2.Close(); 
            // Only the ".htm" variant launches an external program, passing it the written file's
            // path.
            if (sExtension == ".htm") {
                string filetobelaunch = "iexplore.exe";
                string datatobelaunched = ofd2.FileName;
                Process.Start(filetobelaunch, datatobelaunched);
            }
        } 
    } 

    public void FileRename() {

        // The original path is kept because File.Move below needs both the old and the new name.
        string sCurrentOld = sCurrentFile;



        string path = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(Path.DirectorySeparatorChar) + 1);
        string filename = sCurrentFile.Replace(path, "").Replace(sCurrentFileExt, "");


        ParameterText f3 = new ParameterText();
        // The dialog is prefilled with the current base name. The directory and sCurrentFileExt
        // are kept around whatever the user types.
        f3.SetDefaults("Enter New File Name", filename, "FileName");
        if (DialogResult.OK == f3.ShowDialog())
        {

            sCurrentFile = path + f3.sValue + sCurrentFileExt;
            // If the old file does not exist on disk, an empty file is created so that File.Move
            // has a source.
            if (!File.Exists (sCurrentOld)) {    
                FileStream fs = File.Create (sCurrentOld);
                if (fs != null)
                {
                    fs.Dispose();
                }
            }

            // An existing target is deleted unless it is the same file compared without case.
            // Deleting it during a change of letter case alone would remove the source itself.
            if (File.Exists (sCurrentFile) && !String.Equals(sCurrentFile, sCurrentOld, StringComparison.OrdinalIgnoreCase)) {    
                File.Delete (sCurrentFile);
            }
            File.Move(sCurrentOld, sCurrentFile);

            // The last four characters are stored here without lowercasing, unlike in
            // SaveImageFileStream.
            sCurrentFileExt = sCurrentFile.Remove(0, sCurrentFile.Length - 4); 
            string imageAsText = sCurrentFile + " - " + m_Bitmap.PixelFormat.ToString();
            SetFormText(imageAsText);
        }
        // The dialog is disposed whether or not the rename was confirmed.
        f3.Dispose();
    }


    public void FileExplore() {

        // A local copy shadows the field for the rest of the method.
        string sCurrentFile = this.sCurrentFile;
        string sCurrentFilePath = "";
        // An empty path does nothing. A null path explores the application's startup folder, and
        // any other path explores the folder that holds the current file.
        if (sCurrentFile != "")
        {
            if (sCurrentFile != null)
            {
                sCurrentFilePath = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(Path.DirectorySeparatorChar));
            }
            else
            {
                sCurrentFilePath = Application.StartupPath;
            }

            ShellExecute se = new ShellExecute();
            // The shell "explore" verb opens a folder window, owned by this control's handle.
            se.Verb = "explore";
            se.Path = sCurrentFilePath;
            se.OwnerHandle = this.Handle;
            se.Execute();
        }
    }

    public void FilePrint() {

    }

    public void FilePrintPreview() {

    }

    public void EditUndo() { 
        // Undo is handled by the shared Command dispatcher, by name.
        this.Command("EditUndo");
    } 

    public void EditCopy() { 
        // Client coordinates are moved into bitmap space by removing the scroll offset and
        // dividing by the zoom. AutoScrollPosition is zero or negative, so a click at X=150
        // scrolled 100 pixels right at zoom 2 gives (150+100)/2 = 125.
        int fromX = (int) ((this.iLastClickX - AutoScrollPosition.X) / Zoom); 
        int fromY = (int) ((this.iLastClickY - AutoScrollPosition.Y) / Zoom); 
        
        int x = (int) ((this.iLastRClickX - AutoScrollPosition.X) / Zoom); 
        int y = (int) ((this.iLastRClickY - AutoScrollPosition.Y) / Zoom); 
        
        // The left click is the top-left and the right click the bottom-right. If the right click
        // is not below and to the right, width or height is zero or negative, and the Bitmap
        // constructor in BitmapCopy throws ArgumentException.
        Rectangle r = new Rectangle (fromX, fromY, (x - fromX), (y - fromY));
        
        Clipboard.SetDataObject(ImageForm.BitmapCopy (m_Bitmap, r));
        
    } 

    public void EditCopyImage() { 
        int fromX = (int) (0); 
        int fromY = (int) (0); 
        int x = (int) (0 + m_Bitmap.Width); 
        int y = (int) (0 + m_Bitmap.Height);
        Rectangle r = new Rectangle (fromX, fromY, (x - fromX), (y - fromY));
        // The whole bitmap is copied through BitmapCopy, so the clipboard gets a separate bitmap
        // rather than m_Bitmap itself.
        Clipboard.SetDataObject(ImageForm.BitmapCopy (m_Bitmap, r));
        
    } 

    public void ImageCrop() {
        int fromX = (int) ((this.iLastClickX - AutoScrollPosition.X) / Zoom); 
        int fromY = (int) ((this.iLastClickY - AutoScrollPosition.Y) / Zoom); 
        
        int x = (int) ((this.iLastRClickX - AutoScrollPosition.X) / Zoom); 
        int y = (int) ((this.iLastRClickY - AutoScrollPosition.Y) / Zoom); 
        Rectangle r = new Rectangle (fromX, fromY, (x - fromX), (y - fromY));

        // The bitmap is replaced by the selected region. No m_Undo copy is taken first.
        m_Bitmap = ImageForm.BitmapCopy(m_Bitmap, r);
        
        this.Invalidate();
    }

    public Image GetImage() {
        // The image is built from a GDI HBITMAP, so later edits to m_Bitmap do not change what is
        // returned.
        return System.Drawing.Image.FromHbitmap(this.m_Bitmap.GetHbitmap());
    }

    public Bitmap GetBitmapRectangle(int x, int y, int width, int height)
    {
        Rectangle r = new Rectangle(x, y, width, height);
        return ImageForm.BitmapCopy(m_Bitmap, r);
    }

    static public Bitmap BitmapCopy(Bitmap srcBitmap, Rectangle section) 
    { 
        // The output uses the Bitmap(int,int) default 32bpp ARGB format, whatever the source
        // format is.
        Bitmap outBitmap = new Bitmap(section.Width,section.Height); 
        Graphics g = Graphics.FromImage(outBitmap); 
        
        Rectangle destRect = new Rectangle(0,0,section.Width,section.Height); 
        // Drawing between explicit pixel rectangles copies one to one, with no scaling for
        // differing DPI. Parts of the section outside the source stay as the new bitmap's initial
        // pixels.
        g.DrawImage(srcBitmap,destRect,section.X,section.Y,section.Width,section.Height,GraphicsUnit.Pixel); 
        g.Dispose(); 
        return outBitmap; 
    } 


    public void EditCut() { 
        int fromX = (int) ((this.iLastClickX - AutoScrollPosition.X) / Zoom); 
        int fromY = (int) ((this.iLastClickY - AutoScrollPosition.Y) / Zoom); 



        int x = (int) ((this.iLastRClickX - AutoScrollPosition.X) / Zoom); 
        int y = (int) ((this.iLastRClickY - AutoScrollPosition.Y) / Zoom); 
        Rectangle r = new Rectangle (fromX, fromY, (x - fromX), (y - fromY));
        // The selection goes to the clipboard before it is blanked, so the cut content is
        // preserved.
        Clipboard.SetDataObject(ImageForm.BitmapCopy (m_Bitmap, r));

        // The undo copy is cloned before the fill, so it holds the pixels from before the cut.
        m_Undo = (Bitmap)m_Bitmap.Clone();
        Graphics g = Graphics.FromImage (m_Bitmap);
        g.FillRectangle (new SolidBrush(Color.White), fromX, fromY, (x - fromX), (y - fromY));
        g.Dispose();
        this.Invalidate();
        
    } 

    public void EditClear() {
        Graphics g = Graphics.FromImage (m_Bitmap);
        // The whole canvas is painted white, without saving an m_Undo copy.
        g.FillRectangle (new SolidBrush(Color.White), 0, 0, m_Bitmap.Width, m_Bitmap.Height);
        g.Dispose();
        this.Invalidate();        
    }

    public void FillRectangle() {
        int fromX = (int) ((this.iLastClickX - AutoScrollPosition.X) / Zoom); 
        int fromY = (int) ((this.iLastClickY - AutoScrollPosition.Y) / Zoom); 
        
        int x = (int) ((this.iLastRClickX - AutoScrollPosition.X) / Zoom); 
        int y = (int) ((this.iLastRClickY - AutoScrollPosition.Y) / Zoom); 
        Rectangle r = new Rectangle (fromX, fromY, (x - fromX), (y - fromY));
        
        Graphics g = Graphics.FromImage (m_Bitmap);
        // The fill uses PaletteColor, set through SetColor, over the same click rectangle that
        // copy and cut use.
        g.FillRectangle (new SolidBrush(PaletteColor), fromX, fromY, (x - fromX), (y - fromY));
        g.Dispose();
        this.Invalidate();
    }


    public void EditDuplicate() { 
    } 

    public void EditSelectAll() { 
    } 

    public void EditScreenCopy() { 
        // This captures the desktop via GetDesktopImage rather than the current bitmap.
        Clipboard.SetDataObject(this.GetDesktopImage()); 
    } 

    public string GetFilename() { 
        return sCurrentFile;
    } 

    public void ViewZoomIn(float fAmount) { 
        // Zoom steps are additive with no upper limit: 1.0 plus 0.25 gives 1.25.
        fZoomLevel += (float) fAmount;
        Zoom = fZoomLevel;

        this.AutoScrollMinSize = new Size ((int) (m_Bitmap.Width * Zoom), (int) (m_Bitmap.Height * Zoom));  
        this.Invalidate(); 
    } 

    public void ViewZoomOut(float fAmount) { 
        fZoomLevel -= (float) fAmount;
        // A zoom at or below zero is reset to the step size, not clamped. From 0.2 with a step of
        // 0.25, the result is -0.05, which becomes 0.25.
        if (fZoomLevel <= 0) {
            fZoomLevel = (float)fAmount;
        }
        Zoom = fZoomLevel;

        this.AutoScrollMinSize = new Size ((int) (m_Bitmap.Width * Zoom), (int) (m_Bitmap.Height * Zoom));  
        this.Invalidate(); 
    } 


    public void ImageModeBlackandWhite() { 
        this.Command("ImageBinary");
    } 

    public void ImageModeGrayscale() { 
        this.Command("ImageGrayScale");
    } 

    public void ImageModeTransparentGIF() {
        // The image is reduced to 8-bit GIF through Quantize first. The transparency dialog then
        // loads the file named by sCurrentFileStep.
        this.Quantize (8, 255, m_Bitmap.Width, m_Bitmap.Height, "-Quantize8", System.Drawing.Imaging.ImageFormat.Gif, ".gif", false);
        Transparent transPrefs = new Transparent("");
        transPrefs.LoadImage(sCurrentFileStep);
        if (DialogResult.OK == transPrefs.ShowDialog()) {
            this.Invalidate();
        }    
    }


    public void ImageModeTransparentIcon() {
        // Unlike the GIF variant, no quantization runs before the dialog opens.
        Transparent transPrefs = new Transparent("");
        transPrefs.LoadImage(sCurrentFileStep);
        Console.WriteLine(sCurrentFileStep);
        if (DialogResult.OK == transPrefs.ShowDialog()) {
            this.Invalidate();
        }    
    }


    public void ImageResize() { 
        this.Command("ImageResize");
    } 

    public void ImageRotateFlipHorizontal() { 
        this.Command("ImageFlipHorizontal");

    } 

    public void ImageRotateFlipVertical() { 
        this.Command("ImageFlipVertical");
    } 

    public void ImageRotateClockwise() { 
        // The two rotate commands differ only in the sign of Transform's second argument.
        this.Transform("Rotate", 1, 0);
    } 

    public void ImageRotateCounterClockwise() { 
        this.Transform("Rotate", -1, 0);
    } 

    public void ImageBorder() { 
        frmBorder f = new frmBorder();
        // Cancelling returns before m_Undo or the bitmap is touched.
        if (DialogResult.OK != f.ShowDialog()) return;
        int ileft = f.GetLeft();
        int itop = f.GetTop();
        int iright = f.GetRight();
        int ibottom = f.GetBottom();
        // The canvas grows by the border widths, which take the background colour.
        m_Undo = (Bitmap)m_Bitmap.Clone();
        // Each dimension grows by its two border widths. An 800x600 image with left 10, right 10,
        // top 5 and bottom 20 becomes 820x625, with the old image drawn at (10,5).
        m_Bitmap = new Bitmap(m_Undo.Width + ileft + iright, m_Undo.Height + itop + ibottom);
        Graphics g = Graphics.FromImage(m_Bitmap);
        g.Clear(PaletteBackgroundColor);
        // Passing the width and height draws the image pixel for pixel. Without them, DrawImage
        // would size it by its DPI.
        g.DrawImage(m_Undo, ileft, itop, m_Undo.Width, m_Undo.Height);
        g.Dispose();
        // The scroll range is recomputed because the canvas size has changed.
        this.AutoScrollMinSize = new Size((int)(m_Bitmap.Width * Zoom), (int)(m_Bitmap.Height * Zoom));
        this.Invalidate();
    } 

    public void ImageAdjustColor() { 
        RGBDialog f = new RGBDialog (m_Bitmap);
        
        DialogResult answer = f.ShowDialog();
        // Any result except Cancel applies the adjustment.
        if (answer != DialogResult.Cancel) {
            // The clone is taken before ImageColor changes pixels in place. The view is only
            // refreshed when ImageColor reports success.
            m_Undo = (Bitmap)m_Bitmap.Clone(); 
            if (ImageColor (m_Bitmap, f.GetSlider1(), f.GetSlider2(), f.GetSlider3())) {
                this.Invalidate();
            }
        } 
    } 

    public void ImageAdjustGamma() {
        GammaDialog f = new GammaDialog (m_Bitmap);
        
        DialogResult answer = f.ShowDialog();
        if (answer != DialogResult.Cancel) {
            m_Undo = (Bitmap)m_Bitmap.Clone(); 
            // This follows the same pattern as the colour adjustment, using the three gamma slider
            // values.
            if (Gamma (m_Bitmap, f.GetSlider1(), f.GetSlider2(), f.GetSlider3())) {
                this.Invalidate(); 
            }
        }
    }

    public void ImageAdjustBrightnessContrast() {
        SliderDialog f = new SliderDialog (m_Bitmap);

        DialogResult answer = f.ShowDialog();
        if (answer != DialogResult.Cancel) {
            m_Undo = (Bitmap)m_Bitmap.Clone(); 
            // Brightness is applied before contrast, on the same bitmap, so contrast works on the
            // already brightened pixels.
            Brightness (m_Bitmap, f.GetSlider1());
            Contrast (m_Bitmap, f.GetSlider2());
            this.Invalidate(); 
        }

    }

    public void ImageAdjustmentsBrightness() { 
        this.Command("ImageBrightness");
    } 

    public void ImageAdjustmentsContrast() { 
        this.Command("ImageContrast");

    } 

    public void ImageAdjustmentsColor() { 
        this.Command("ImageColor");
    }


    public void ImageAdjustmentsGamma() { 
        this.Command("ImageGamma");

    } 

    public void ImageAdjustmentsInvert() { 
        this.Command("ImageInverse");
    } 

    public void ProcessOpticalCharacterRecognition() {
        // The file path is wrapped in quotes so that a path with spaces reaches the external
        // program as a single argument.
        Process.Start("C:\\Program Files\\ScanSoft\\OmniPagePro11.0\\omnipage.exe", "\"" + sCurrentFile + "\"");
    }

} 
} 
