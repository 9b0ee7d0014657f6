/*
 * Tests the image editor control on its own, outside the main window. Canvas hosts it in a 400 x
 * 300 window and feeds it mouse events as a user would, and Picture writes a small known picture
 * so that pixels at fixed places have known colours. Most tests open a fresh picture, run one
 * command, tool or filter, then compare pixels through At and Changed. Commands that open dialogs
 * run under Driver.Run with answers built by Choose, Fill or PickWhite. Every test instance writes
 * in its own folder, and each test disposes its window last.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace Ralvetro.Tests
{
    public class ImageFormTests
    {
        // An ImageForm shown in a window; the mouse is driven as a user drives it.
        public class Canvas : ImageForm
        {
            /// <summary>
            /// The host window; disposing it also disposes the canvas it contains.
            /// </summary>
            public Form Window = new Form();

            /// <summary>
            /// The canvas fills a 400 x 300 client area, which the fit-to-window zoom assertions
            /// depend on; the window is shown before any file is opened.
            /// </summary>
            public Canvas(string file)
            {
                Dock = DockStyle.Fill;
                Window.ClientSize = new Size(400, 300);
                Window.Controls.Add(this);
                Window.Show();
                if (file != null) FileOpen(file);
            }

            /// <summary>
            /// xy is a flat list of x, y pairs: the first is the press, each later one a move, and
            /// the last is also where the button is released. Drag(Left, 30, 20) is a click: down
            /// and up at (30, 20) with no move.
            /// </summary>
            public void Drag(MouseButtons b, params int[] xy)
            {
                OnMouseDown(new MouseEventArgs(b, 1, xy[0], xy[1], 0));
                for (int i = 2; i < xy.Length; i += 2)
                    OnMouseMove(new MouseEventArgs(b, 0, xy[i], xy[i + 1], 0));
                OnMouseUp(new MouseEventArgs(b, 1, xy[xy.Length - 2], xy[xy.Length - 1], 0));
            }

            /// <summary>
            /// A move with no button held, used to check that tools stop painting once the button
            /// is up.
            /// </summary>
            public void Hover(int x, int y)
            {
                OnMouseMove(new MouseEventArgs(MouseButtons.None, 0, x, y, 0));
            }

            /// <summary>
            /// The whole picture, from (0, 0) at GetWidth() by GetHeight(), taken as a new Bitmap
            /// on each read.
            /// </summary>
            public Bitmap Pixels { get { return GetBitmapRectangle(0, 0, GetWidth(), GetHeight()); } }
        }

        // Each test writes in a folder of its own: Mono's file dialogs make thumbnails of a folder's pictures.
        readonly string Dir = Path.Combine(Path.GetTempPath(), "ralvetro-image-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// The blue-grey (60, 120, 180) of the left half; the adjustment and invert expectations
        /// are computed from it.
        /// </summary>
        static readonly Color Blue = Color.FromArgb(60, 120, 180);

        // A 40 x 30 picture: the left half blue-grey, the right half white, a black square at the top left.
        string Picture(string ext)
        {
            // Each call writes a new file with a random name, so tests may change and overwrite it
            // freely. Blue-grey covers x 0 to 19, white x 20 to 39, and black the 6 x 6 square at
            // the origin.
            Directory.CreateDirectory(Dir);
            string path = Path.Combine(Dir, Guid.NewGuid().ToString("N") + "." + ext);
            using (Bitmap b = new Bitmap(40, 30))
            {
                using (Graphics g = Graphics.FromImage(b))
                {
                    g.Clear(Color.White);
                    g.FillRectangle(new SolidBrush(Blue), 0, 0, 20, 30);
                    g.FillRectangle(Brushes.Black, 0, 0, 6, 6);
                }
                // The format follows the extension, and any other extension is saved as PNG.
                b.Save(path, ext == "jpg" ? ImageFormat.Jpeg : ext == "gif" ? ImageFormat.Gif : ext == "bmp" ? ImageFormat.Bmp : ext == "tif" ? ImageFormat.Tiff : ImageFormat.Png);
            }
            return path;
        }

        static Color At(Canvas c, int x, int y)
        {
            // A fresh copy of the pixels is read for one pixel, then disposed.
            using (Bitmap b = c.Pixels) return b.GetPixel(x, y);
        }

        /// <summary>
        /// Counts pixels whose Color differs; b must be at least as large as a, or GetPixel throws.
        /// </summary>
        static int Changed(Bitmap a, Bitmap b)
        {
            int n = 0;
            for (int x = 0; x < a.Width; x++)
                for (int y = 0; y < a.Height; y++)
                    if (a.GetPixel(x, y) != b.GetPixel(x, y)) n++;
            return n;
        }

        [Theory]
        [InlineData("jpg")]
        [InlineData("png")]
        [InlineData("bmp")]
        [InlineData("gif")]
        [InlineData("tif")]
        [InlineData("ico")]
        public void OpensEditsAndSavesEachFormat(string ext)
        {
            // For ico the picture is written as a PNG first, then turned into an icon through an
            // icon handle and saved beside it.
            string file = Picture(ext == "ico" ? "png" : ext);
            if (ext == "ico")
            {
                string ico = Path.ChangeExtension(file, ".ico");
                using (Bitmap b = new Bitmap(file))
                using (FileStream fs = File.Create(ico))
                    Icon.FromHandle(b.GetHicon()).Save(fs);
                file = ico;
            }
            var c = new Canvas(file);
            Assert.Equal(40, c.GetWidth());
            // One dip-pen click at (30, 20), then a clockwise turn: 40 x 30 becomes 30 x 40, a
            // point (x, y) moves to (29 - y, x), so the black square lands around (27, 2) and the
            // stamp at (9, 30).
            c.SetDrawMode("Pen Dip");
            c.Drag(MouseButtons.Left, 30, 20);
            c.ImageRotateClockwise();
            c.FileSave();
            // FileNew clears the canvas, so the reopen must read from disk and so prove the save.
            c.FileNew();
            c.FileOpen(file);
            Assert.Equal(30, c.GetWidth());
            Assert.Equal(40, c.GetHeight());
            Assert.True(At(c, 27, 2).GetBrightness() < .2, "the black square turned with the picture");
            Assert.True(At(c, 9, 30).GetBrightness() < .2, "the pen's stamp was saved");
            c.Window.Dispose();
        }

        [Fact]
        public void NewPictureIsSavedUnderANewName()
        {
            string file = Picture("png");
            var c = new Canvas(file);
            // After FileNew there is no file name, so FileSave must ask for one, and the original
            // keeps its 40-pixel width.
            c.FileNew();
            Assert.Null(c.GetFilename());
            Driver.Run(c.FileSave, Choose("new.png"));
            Assert.Equal(40, new Bitmap(file).Width);
            Assert.Equal(c.GetWidth(), new Bitmap(Path.Combine(Dir, "new.png")).Width);
            // a name whose extension has four letters
            Driver.Run(c.FileSaveAs, Choose("new.jpeg"));
            Assert.Equal(c.GetWidth(), new Bitmap(Path.Combine(Dir, "new.jpeg")).Width);
            // FileSave runs outside Driver.Run here, so it must write to new.jpeg without asking.
            c.FileSave();
            Assert.Equal(c.GetWidth(), new Bitmap(Path.Combine(Dir, "new.jpeg")).Width);
            c.Window.Dispose();
        }

        // The FileSave command's two dialogs: a .tif or .jpeg name is written too, and a cancel leaves the picture unsaved.
        [Fact]
        public void FileSaveCommandWritesTifAndJpegAndACancelKeepsThePictureUnsaved()
        {
            var c = new Canvas(Picture("png"));
            foreach (string name in new[] { "saved.tif", "saved.jpeg" })
            {
                // Both of the command's file dialogs are answered with the same name.
                Driver.Run(() => c.Command("FileSave"), Choose(name), Choose(name));
                Assert.Equal(40, new Bitmap(Path.Combine(Dir, name)).Width);
            }
            c.SetDrawMode("Pen Dip");
            c.Drag(MouseButtons.Left, 30, 20, 32, 22);
            // A stroke makes the picture dirty, and with a single answer it must still be dirty
            // afterwards.
            Driver.Run(() => c.Command("FileSave"), Choose("unsaved.png"));
            Assert.True(c.GetDirty());
            c.Window.Dispose();
        }

        [Fact]
        public void Zooms()
        {
            var c = new Canvas(Picture("png"));
            // Each step changes the zoom by 0.05 from 1: 1.1 after two steps in, 1.05 after one
            // out.
            c.ViewZoomIn(.05f);
            c.ViewZoomIn(.05f);
            Assert.Equal(1.1, c.GetZoomAmount(), 3);
            c.ViewZoomOut(.05f);
            Assert.Equal(1.05, c.GetZoomAmount(), 3);
            c.ViewFitInWindowWidth();
            // Fit to width is 400 / 40 = 10 less .015, fit to height 300 / 30 = 10 less .03.
            Assert.Equal(400 / 40.0 - .015, c.GetZoomAmount(), 3);
            c.ViewFitInWindowHeight();
            Assert.Equal(300 / 30.0 - .03, c.GetZoomAmount(), 3);
            c.ViewActualSize();
            Assert.Equal(1.0, c.GetZoomAmount(), 3);
            c.Window.Dispose();
        }

        // Every tool frmChild1 sends that paints: a stroke changes the picture, and once the
        // button is up, moving the mouse paints no more.
        [Theory]
        [InlineData("Pen Technical")] [InlineData("Pen Dip")] [InlineData("Pen Rollerball")]
        [InlineData("Knife Diamond")] [InlineData("Knife Trowel")]
        [InlineData("Pencil Black")] [InlineData("Pencil Colored")] [InlineData("Clay")]
        [InlineData("ScriptLiner")] [InlineData("Highliner")] [InlineData("Round")] [InlineData("WhiteMop")]
        [InlineData("BlackMop")] [InlineData("FlatBrush")] [InlineData("Filbert")] [InlineData("SquareWash")]
        [InlineData("Skywash")] [InlineData("OvalWash")]
        [InlineData("Brush Filbert Curved")] [InlineData("Brush Filbert Tongue")] [InlineData("Brush Wash 1")] [InlineData("Brush Wash 2")]
        [InlineData("Eraser Hard")] [InlineData("Eraser Soft")] [InlineData("Air Brush")] [InlineData("Brush Fan")]
        [InlineData("Darken Edges")] [InlineData("Lighten Edges")] [InlineData("Bleed")]
        [InlineData("Dark Gradient")] [InlineData("Light Gradient")] [InlineData("White Mask")] [InlineData("Black Mask")]
        public void DrawsWithEachTool(string tool)
        {
            var c = new Canvas(Picture("png"));
            c.SetColor(Color.Red);
            c.SetBackgroundColor(Color.Lime);
            c.SetDiameter(4);
            c.SetLength(90);
            c.SetDrawMode(tool);
            Bitmap before = c.Pixels;
            var xy = new List<int>();
            // Twenty points going diagonally from (5, 5), with x one further on odd steps: (5, 5),
            // (7, 6), (7, 7), (9, 8) and so on.
            for (int i = 0; i < 20; i++) { xy.Add(5 + i + i % 2); xy.Add(5 + i); }
            c.Drag(MouseButtons.Left, xy.ToArray());
            Bitmap after = c.Pixels;
            // More than ten changed pixels counts as painting.
            Assert.True(Changed(before, after) > 10, tool + " painted");
            // Ten buttonless moves near (30, 15) must leave every pixel as it was after the
            // stroke.
            for (int i = 0; i < 10; i++)
                c.Hover(30 + i, 15 + i % 3);
            Assert.Equal(0, Changed(after, c.Pixels));
            c.Window.Dispose();
        }

        // The coloured pencil fills its stroke see-through and outlines it in the full colour.
        [Fact]
        public void PencilColoredOutlinesItsStrokeInThePaletteColour()
        {
            var c = new Canvas(Picture("png"));
            c.SetColor(Color.Red);
            c.SetDiameter(2);
            c.SetDrawMode("Pencil Colored");
            c.Drag(MouseButtons.Left, 5, 20, 10, 22, 16, 20, 22, 24, 28, 20, 34, 24);
            Bitmap after = c.Pixels;
            int red = 0;
            // Only exactly opaque red is counted, so blended pixels do not add to the total.
            for (int x = 0; x < after.Width; x++)
                for (int y = 0; y < after.Height; y++)
                    if (after.GetPixel(x, y).ToArgb() == Color.Red.ToArgb()) red++;
            Assert.True(red > 10, red + " red pixels");
            c.Window.Dispose();
        }

        [Fact]
        public void RightClickPicksTheColourThePenDraws()
        {
            var c = new Canvas(Picture("png"));
            c.SetDrawMode("Pen Technical");
            c.SetDiameter(3);
            // A right click at (5, 20) in the blue-grey half picks that colour; the stroke then
            // draws it in the white half, through (33, 12).
            c.Drag(MouseButtons.Right, 5, 20);
            c.Drag(MouseButtons.Left, 30, 10, 31, 11, 33, 12, 35, 14);
            Assert.Equal(Blue.ToArgb(), At(c, 33, 12).ToArgb());
            c.Window.Dispose();
        }

        // Each filter frmChild1 and frmMain call changes the picture, and EditUndo brings it back.
        [Theory]
        [InlineData("ImageModeBlackandWhite")] [InlineData("ImageModeGrayscale")] [InlineData("ImageAdjustmentsInvert")]
        [InlineData("FilterBlur")] [InlineData("FilterSmooth")] [InlineData("FilterSharpen")] [InlineData("FilterSharpenEdges")]
        [InlineData("ProcessEdgesEmboss")] [InlineData("ProcessEdgesOrientation")] [InlineData("ProcessEdgesThreshold")]
        [InlineData("ProcessEdgesVertical")] [InlineData("ProcessEdgesHorizontal")] [InlineData("ProcessEdgesSmooth")]
        [InlineData("ProcessEdgesSharp")] [InlineData("FilterPixelate")] [InlineData("FilterGrid")]
        [InlineData("FilterSpherize")] [InlineData("FilterJitter")] [InlineData("PhotoToSketch")] [InlineData("EraseNoise")]
        public void FiltersAndUndoes(string filter)
        {
            var c = new Canvas(Picture("png"));
            Bitmap before = c.Pixels;
            // The filter is a public parameterless method called by name, so each InlineData value
            // must match a method name exactly. Any changed pixel counts as applied, and EditUndo
            // must restore every pixel.
            typeof(ImageForm).GetMethod(filter).Invoke(c, null);
            Assert.True(Changed(before, c.Pixels) > 0);
            c.EditUndo();
            Assert.Equal(0, Changed(before, c.Pixels));
            c.Window.Dispose();
        }

        [Fact]
        public void InvertsGreysAndThresholdsEachPixel()
        {
            var c = new Canvas(Picture("png"));
            c.ImageAdjustmentsInvert();
            // (10, 20) lies in the blue-grey half, and 255 minus (60, 120, 180) gives (195, 135,
            // 75).
            Assert.Equal(Color.FromArgb(195, 135, 75).ToArgb(), At(c, 10, 20).ToArgb());
            c.EditUndo();
            c.ImageModeGrayscale();
            Assert.Equal(Color.FromArgb(108, 108, 108).ToArgb(), At(c, 10, 20).ToArgb());
            c.EditUndo();
            c.SetColor(Color.FromArgb(200, 200, 200));
            c.SetDrawMode("Select");
            // Dragging from (22, 2) to (30, 10) selects a rectangle in the white half holding (25,
            // 5), which is filled with grey 200 before the black and white conversion.
            c.Drag(MouseButtons.Left, 22, 2, 28, 8, 30, 10);
            c.FillRectangle();
            c.ImageModeBlackandWhite();
            Assert.Equal(Color.Black.ToArgb(), At(c, 25, 5).ToArgb());
            Assert.Equal(Color.White.ToArgb(), At(c, 2, 2).ToArgb());
            c.Window.Dispose();
        }

        // The 3x3 filters: each inner pixel, down to the last inner row, takes its own neighbours; the border stays.
        [Fact]
        public void SmoothBlendsEachInnerPixelWithItsOwnNeighbours()
        {
            var c = new Canvas(Picture("png"));
            c.FilterSmooth();
            // (10, 20) is surrounded by blue-grey and keeps it; (20, 28), on the colour boundary
            // in the last inner row, must change; (39, 10) is on the right border and stays white.
            Assert.Equal(Blue.ToArgb(), At(c, 10, 20).ToArgb());
            Assert.NotEqual(Color.White.ToArgb(), At(c, 20, 28).ToArgb());
            Assert.Equal(Color.White.ToArgb(), At(c, 39, 10).ToArgb());
            c.Window.Dispose();
        }

        // frmChild1's "Model Complex": a corner click shows its edge cross-hair, far right on a wide picture too.
        [Fact]
        public void CornerClickOnAWidePictureShowsItsEdgeCrossHair()
        {
            Directory.CreateDirectory(Dir);
            string path = Path.Combine(Dir, "wide.png");
            using (Bitmap b = new Bitmap(1400, 20))
            {
                using (Graphics g = Graphics.FromImage(b)) g.Clear(Color.White);
                b.Save(path, ImageFormat.Png);
            }
            var c = new Canvas(path);
            // On a 1400-pixel-wide picture the click is scaled by the current zoom so that it
            // lands on image pixel (1390, 10), near the right edge.
            c.ModelComplex();
            double zoom = c.GetZoomAmount();
            c.Drag(MouseButtons.Left, (int)(1390 * zoom), (int)(10 * zoom));
            Assert.Equal(Color.Black.ToArgb(), At(c, 1390, 10).ToArgb());
            c.Window.Dispose();
        }

        [Theory]
        [InlineData("ImageAdjustmentsBrightness", 100, 160, 220, "40")]
        [InlineData("ImageAdjustmentsContrast", 0, 112, 230, "40")]
        [InlineData("ImageAdjustmentsColor", 110, 120, 130, "50", "0", "-50")]
        [InlineData("ImageAdjustmentsGamma", 124, 120, 180, "2", "1", "1")]
        [InlineData("ImageAdjustColor", 110, 120, 130, "50", "0", "-50")]
        [InlineData("ImageAdjustGamma", 124, 120, 180, "20", "10", "10")]
        [InlineData("ImageAdjustBrightnessContrast", 100, 160, 220, "40", "0")]
        public void AdjustsThroughItsDialog(string job, int r, int g, int b, params string[] answer)
        {
            var c = new Canvas(Picture("png"));
            // The method is invoked by name. Each row gives the expected colour at (10, 20), then
            // the dialog answers in box order; for example brightness 40 gives (60, 120, 180) + 40
            // = (100, 160, 220), and colour 50, 0, -50 gives (110, 120, 130).
            Driver.Run(() => typeof(ImageForm).GetMethod(job).Invoke(c, null), Fill(answer));
            Assert.Equal(Color.FromArgb(r, g, b).ToArgb(), At(c, 10, 20).ToArgb());
            c.Window.Dispose();
        }

        [Fact]
        public void ResizesRotatesFlipsCropsAndBorders()
        {
            var c = new Canvas(Picture("png"));
            // Counter-clockwise, (x, y) moves to (y, 39 - x), so the black square goes to the
            // bottom left, around (2, 37).
            c.ImageRotateCounterClockwise();
            Assert.Equal(30, c.GetWidth());
            Assert.Equal(Color.Black.ToArgb(), At(c, 2, 37).ToArgb());
            c.EditUndo();
            // After the undo, a horizontal flip puts the square at the top right (37, 2), and a
            // vertical flip then at the bottom right (37, 27).
            c.ImageRotateFlipHorizontal();
            Assert.Equal(Color.Black.ToArgb(), At(c, 37, 2).ToArgb());
            c.ImageRotateFlipVertical();
            Assert.Equal(Color.Black.ToArgb(), At(c, 37, 27).ToArgb());
            c.SetBackgroundColor(Color.Red);
            // The four widths in red grow the picture by 4 across and 6 down, 44 x 36, and the
            // corner (0, 0) is border.
            Driver.Run(c.ImageBorder, Fill("1", "2", "3", "4"));
            Assert.Equal(new Size(44, 36), new Size(c.GetWidth(), c.GetHeight()));
            Assert.Equal(Color.Red.ToArgb(), At(c, 0, 0).ToArgb());
            Driver.Run(c.ImageResize, Fill("20", "15"));
            Assert.Equal(new Size(20, 15), new Size(c.GetWidth(), c.GetHeight()));
            c.SetDrawMode("Select");
            // Select from (2, 3) to (12, 8) is reported as origin 2, 3 and size 10 x 5, which the
            // crop then keeps.
            c.Drag(MouseButtons.Left, 2, 3, 5, 5, 12, 8);
            Assert.Equal("Selection 2, 3 - 10 x 5", c.GetRectangleInfo());
            c.ImageCrop();
            Assert.Equal(new Size(10, 5), new Size(c.GetWidth(), c.GetHeight()));
            c.Window.Dispose();
        }

        [Fact]
        public void CopiesCutsAndUndoesTheSelection()
        {
            var c = new Canvas(Picture("png"));
            c.SetDrawMode("Select");
            // Selecting (0, 0) to (10, 10) covers the black square; after the cut (2, 2) reads
            // white, and after the undo black again.
            c.Drag(MouseButtons.Left, 0, 0, 5, 5, 10, 10);
            c.EditCopy();
            c.EditCut();
            Assert.Equal(Color.White.ToArgb(), At(c, 2, 2).ToArgb());
            c.EditUndo();
            Assert.Equal(Color.Black.ToArgb(), At(c, 2, 2).ToArgb());
            c.Window.Dispose();
        }

        // frmMain's icon export: the picture is quantized, then a palette entry is made transparent.
        [Fact]
        public void QuantizesAndMakesATransparentGifAndIcon()
        {
            string file = Picture("png");
            var c = new Canvas(file);
            string gif = Path.Combine(Dir, "q.gif");
            // The 40 x 30 file is quantized into an 8-bit indexed GIF that keeps the exact black
            // and white, and the canvas then takes the GIF's name.
            c.QuantizeFile(8, 16, 40, 30, ImageFormat.Gif, file, gif, true);
            using (Bitmap q = new Bitmap(gif))
            {
                Assert.Equal(PixelFormat.Format8bppIndexed, q.PixelFormat);
                Assert.Equal(Color.Black.ToArgb(), q.GetPixel(2, 2).ToArgb());
                Assert.Equal(Color.White.ToArgb(), q.GetPixel(30, 20).ToArgb());
            }
            Assert.Equal(gif, c.GetFilename());
            // Answered with the white palette cell, then the output name; the files written add
            // -Transparent and 16Color.ico to that name's stem.
            Driver.Run(c.ImageModeTransparentIcon, PickWhite, Choose("icon.gif"));
            // (Mono's GIF encoder and indexed-to-ARGB copy drop the palette's alpha, so the
            // transparency itself is not checked here.)
            Assert.True(File.Exists(Path.Combine(Dir, "icon-Transparent.gif")));
            using (Icon i = new Icon(Path.Combine(Dir, "icon16Color.ico")))
                Assert.Equal(40, i.Width);
            // cancelling the save of a quantized copy writes and opens nothing, and leaves the written step
            Assert.Equal(1, Driver.Run(() => c.Quantize(8, 255, 40, 30, "-Quantize8", ImageFormat.Gif, ".gif", true)));
            Assert.Equal(gif, c.GetFilename());
            Driver.Run(c.ImageModeTransparentIcon, PickWhite, Choose("icon2.gif"));
            Assert.True(File.Exists(Path.Combine(Dir, "icon2-Transparent.gif")));
            // a four-letter extension is written too
            Driver.Run(() => c.Quantize(8, 255, 40, 30, "-Quantize8", ImageFormat.Gif, ".gif", true), Choose("quantized.jpeg"));
            Assert.Equal(40, c.GetWidth());
            c.Window.Dispose();
        }

        [Fact]
        public void TransparentGifStartsFromTheChosenQuantizedFile()
        {
            var c = new Canvas(Picture("png"));
            // Three answers in order: the quantized file's name, the white palette cell, then the
            // output name whose stem both written files share.
            Driver.Run(c.ImageModeTransparentGIF, Choose("chosen.gif"), PickWhite, Choose("page.gif"));
            Assert.True(File.Exists(Path.Combine(Dir, "page-Transparent.gif")));
            Assert.True(File.Exists(Path.Combine(Dir, "page16Color.ico")));
            c.Window.Dispose();
        }

        // frmChild1's "Model Rectangle": the picture as a DirectX model, its corners fanned round the centre.
        [Fact]
        public void SavesThePictureAsARectangleModel()
        {
            var c = new Canvas(Picture("png"));
            // The model then opens in the .x viewer, which this machine lacks.
            Driver.Run(() => Record.Exception(c.ModelRectangle), Choose("model.x"));
            string x = File.ReadAllText(Path.Combine(Dir, "model.x")).Replace("\r", "");
            // Five vertices: four corners spanning x 1 to 40 and y 0 to 29, then the centre (20.5,
            // 14.5); each face fans an edge to vertex 4. Texture x is the vertex x over the width:
            // 1 / 40 = 0.025, 20.5 / 40 = 0.5125.
            Assert.StartsWith("xof 0302txt 0032\nFrame Model {\nMesh M1 {\n5;\n1;29;0;,\n40;29;0;,\n40;0;0;,\n1;0;0;,\n20.5;14.5;0;;\n4;\n3;0,1,4;,\n", x);
            Assert.EndsWith("3;3,0,4;;\nMeshTextureCoords {\n5;\n0.025;0.0333;,\n1;0.0333;,\n1;1;,\n0.025;1;,\n0.5125;0.5167;;\n}\n}\n}\n", x);
            c.Window.Dispose();
        }

        // frmChild1's "Model Ray Cast": a click casts rays out to the first edge round it, and the model is their outline.
        [Fact]
        public void SavesTheOutlineTheRaysFindAsAModel()
        {
            Directory.CreateDirectory(Dir);
            // Black on the left, lime from x = 20: rays from (14, 15) stop at the colour edge, so
            // every outline vertex x must lie in 20 to 21.
            string path = Path.Combine(Dir, "half green.png");
            using (Bitmap b = new Bitmap(40, 30))
            {
                using (Graphics g = Graphics.FromImage(b))
                {
                    g.Clear(Color.Black);
                    g.FillRectangle(Brushes.Lime, 20, 0, 20, 30);
                }
                b.Save(path, ImageFormat.Png);
            }
            var c = new Canvas(path);
            c.SetDiameter(20);
            c.SetLength(90);
            c.ModelRayCast();
            Driver.Run(() => Record.Exception(() => c.Drag(MouseButtons.Left, 14, 15)), Choose("ray.x"));
            // Takes the x of each vertex line of the form x;y;0; that ends in a comma or
            // semicolon.
            var x = System.Text.RegularExpressions.Regex.Matches(File.ReadAllText(Path.Combine(Dir, "ray.x")), @"\n([\d.]+);[\d.]+;0;[,;]")
                .Cast<System.Text.RegularExpressions.Match>().Select(m => double.Parse(m.Groups[1].Value)).ToList();
            Assert.True(x.Count > 20, x.Count + " vertices");
            Assert.All(x, v => Assert.InRange(v, 20, 21));
            // a ray marks the edge pixel it stops at, full in the channel that changed, in a 24-bit picture too
            string bmp = Path.Combine(Dir, "half green.bmp");
            using (Bitmap b = new Bitmap(40, 30, PixelFormat.Format24bppRgb))
            {
                using (Graphics g = Graphics.FromImage(b))
                {
                    g.Clear(Color.Black);
                    // Green 128 rather than full, so a 255 in column 20 can only come from the
                    // ray's mark.
                    g.FillRectangle(new SolidBrush(Color.FromArgb(0, 128, 0)), 20, 0, 20, 30);
                }
                b.Save(bmp, ImageFormat.Bmp);
            }
            c.FileOpen(bmp);
            c.ModelRayCast();
            Driver.Run(() => Record.Exception(() => c.Drag(MouseButtons.Left, 14, 15)), Choose("ray24.x"));
            using (Bitmap p = c.Pixels) Assert.Contains(255, Enumerable.Range(0, 30).Select(y => (int)p.GetPixel(20, y).G));
            c.Window.Dispose();
        }

        // Answers the Transparent dialog: clicks the white palette cell, then Finish.
        static void PickWhite(Form f)
        {
            // The arithmetic takes the palette grid as 9-pixel cells, 16 to a row, and moves the
            // mouse to the middle of white's cell before clicking; index 17 gives (13, 13).
            Panel p = f.Controls.OfType<Panel>().First();
            int i = Array.FindIndex(f.Controls.OfType<PictureBox>().First().Image.Palette.Entries, e => e.ToArgb() == Color.White.ToArgb());
            var flags = System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance;
            typeof(Control).GetMethod("OnMouseMove", flags).Invoke(p, new object[] { new MouseEventArgs(MouseButtons.None, 0, i % 16 * 9 + 4, i / 16 * 9 + 4, 0) });
            typeof(Control).GetMethod("OnClick", flags).Invoke(p, new object[] { EventArgs.Empty });
            // BeginInvoke posts the Finish click, so it runs after this handler returns.
            f.BeginInvoke((Action)Driver.Find(f, "&Finish").PerformClick);
        }

        [Fact]
        public void SavesTheScreenshotWithADateStamp()
        {
            var c = new Canvas(null);
            // UserProfile + "\\Desktop\\": a folder under MONO_IOMAP, else part of the name.
            Environment.SetEnvironmentVariable("UserProfile", Dir + "/");
            Directory.CreateDirectory(Path.Combine(Dir, "Desktop"));
            // A screen copy is pasted onto the canvas and saved; exactly one file with Screenshot
            // in its name may exist anywhere under Dir, and it must be a JPEG.
            c.EditScreenCopy();
            c.EditPaste();
            c.FileSaveDateStamp();
            string shot = Directory.GetFiles(Dir, "*Screenshot*", SearchOption.AllDirectories).Single();
            using (Bitmap b = new Bitmap(shot))
                Assert.Equal(ImageFormat.Jpeg.Guid, b.RawFormat.Guid);
            c.Window.Dispose();
        }

        [Fact]
        public void SavesAWebPageShowingThePicture()
        {
            string file = Picture("png");
            var c = new Canvas(file);
            // The page then opens in iexplore.exe, which this machine lacks.
            Driver.Run(() => Record.Exception(() => c.FileSaveasWebPage(".htm")), Choose(null));
            string page = File.ReadAllText(Path.ChangeExtension(file, ".htm"));
            Assert.Contains("<img src=\"" + Path.GetFileName(file) + "\"", page);
            c.Window.Dispose();
        }

        // Names the file in Dir (null keeps the name offered) and saves. Mono's file dialog locks up
        // when closed while it still makes thumbnails of the folder's pictures, so it waits a little.
        Action<Form> Choose(string name)
        {
            return f =>
            {
                // A Windows Forms timer ticks on the UI thread; it disposes itself on its first
                // tick, so the answer is given once.
                var t = new Timer { Interval = 500 };
                t.Tick += delegate { t.Dispose(); if (name != null) Driver.Choose(Path.Combine(Dir, name))(f); else Driver.Find(f, "Save").PerformClick(); };
                t.Start();
            };
        }

        // Fills the dialog's boxes or sliders in order and presses OK.
        static Action<Form> Fill(params string[] values)
        {
            return f =>
            {
                // Only text boxes and track bars are filled, taken in the dialog's Controls order;
                // extra boxes keep their values, and the dialog must have an AcceptButton.
                var rows = f.Controls.Cast<Control>().Where(c => c is TextBox || c is TrackBar).ToList();
                for (int i = 0; i < values.Length; i++)
                    if (rows[i] is TrackBar) ((TrackBar)rows[i]).Value = int.Parse(values[i]); else rows[i].Text = values[i];
                ((Button)f.AcceptButton).PerformClick();
            };
        }
    }
}
