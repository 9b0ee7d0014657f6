/*
 * Tests for the image menus that each open a small generated PNG in the main window and run a menu
 * handler through Driver. Each test then reads the edited picture back from the child's image form
 * and checks particular pixels or the picture's size. The picture is white with one red pixel, so
 * paint, blur, contrast, grayscale, rotation and flip all show up at known coordinates. The
 * screen-capture test points UserProfile at a temporary folder so it can count the saved file, and
 * restores the variable afterwards.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace Ralvetro.Tests
{
    public class ImageMenuTests
    {
        /// <summary>
        /// Fetched again on every call, so each assertion sees the picture as it is after the
        /// latest handler ran.
        /// </summary>
        static Bitmap Picture(frmMain main) { return (Bitmap)Driver.Child(main).imageForm1.GetImage(); }

        /// <summary>
        /// Writes a white 40 by 30 picture whose only coloured pixel is red at (1, 1), and returns
        /// its path.
        /// </summary>
        static string Png(string name)
        {
            string file = FileMenuTests.Temp(name);
            using (var b = new Bitmap(40, 30))
            {
                using (Graphics g = Graphics.FromImage(b)) g.Clear(Color.White);
                b.SetPixel(1, 1, Color.Red);
                b.Save(file);
            }
            return file;
        }

        // A drag across the picture from x 5 to 35 along y
        static void Stroke(ImageForm image, int y)
        {
            // x runs from 5 to 35 one pixel at a time, so column 20, which the tests check, lies
            // inside the stroke.
            Driver.Mouse(image, "MouseDown", 5, y);
            for (int x = 6; x <= 35; x++) Driver.Mouse(image, "MouseMove", x, y);
            Driver.Mouse(image, "MouseUp", 35, y);
        }

        [Fact]
        public void TheDipPenPaintsAStroke()
        {
            using (frmMain main = Driver.Start(Png("tool.png")))
            {
                Driver.Run(main, "menuDipPen_Activate");
                ImageForm image = Driver.Child(main).imageForm1;
                Stroke(image, 15);
                // Row 15 is painted, while row 5, ten pixels away, must stay white, so the pen
                // does not paint the whole picture.
                Assert.NotEqual(Color.White.ToArgb(), Picture(main).GetPixel(20, 15).ToArgb());
                Assert.Equal(Color.White.ToArgb(), Picture(main).GetPixel(20, 5).ToArgb());
            }
        }

        [Fact]
        public void TheToolMenusFilbertAndSquareWashBrushesPaint()
        {
            using (frmMain main = Driver.Start(Png("brushes.png")))
            {
                ImageForm image = Driver.Child(main).imageForm1;
                // Each brush gets its own row, 5 and then 25, and both rows fit in the 30-pixel
                // height.
                int y = 5;
                foreach (string brush in new[] { "menuFilbertBrush", "menuSquareWashBrush" })
                {
                    // The row is checked white before each stroke, so a change seen afterwards
                    // comes from this brush and not from the one before.
                    Assert.Equal(Color.White.ToArgb(), Picture(main).GetPixel(20, y).ToArgb());
                    Driver.Click(main, brush);
                    Stroke(image, y);
                    Assert.NotEqual(Color.White.ToArgb(), Picture(main).GetPixel(20, y).ToArgb());
                    y += 20;
                }
            }
        }

        // The palette grid of the transparent-GIF dialog is wider than high here
        [Fact]
        public void TheTransparentColourIsThePaletteEntryUnderThePointer()
        {
            using (frmMain main = Driver.Start(Png("transparent.png")))
            {
                ColorPalette palette = null;
                Driver.Run(main, "Image_Mode_Transparent_GIF_Activate", Driver.Choose(FileMenuTests.Temp("transparent-Quantize8.gif")), f =>
                {
                    Panel grid = f.Controls.OfType<Panel>().Single();
                    // The point is the last pixel column of the first sixteenth of the grid's
                    // width, on its top row, and the assertion below expects it to pick palette
                    // entry 0.
                    Driver.Mouse(grid, "MouseMove", grid.Width / 16 - 1, 1);
                    // OnClick is protected, so it is invoked through reflection to make the grid
                    // take the entry under the pointer.
                    typeof(Control).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(grid, new object[] { EventArgs.Empty });
                    // The dialog's private palette field is read before the dialog is cancelled.
                    palette = (ColorPalette)f.GetType().GetField("cp", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f);
                    f.DialogResult = DialogResult.Cancel;
                });
                // Entry 0, the one under the pointer, must be fully transparent and entry 1 must
                // stay opaque.
                Assert.Equal(new byte[] { 0, 255 }, new[] { palette.Entries[0].A, palette.Entries[1].A });
            }
        }

        [Fact]
        public void BlurSpreadsThePixel()
        {
            using (frmMain main = Driver.Start(Png("blur.png")))
            {
                Driver.Run(main, "Filter_Blur_Activate");
                // The red pixel's colour reaches its neighbour at (2, 2), and the pixel itself no
                // longer stays pure red.
                Assert.NotEqual(Color.White.ToArgb(), Picture(main).GetPixel(2, 2).ToArgb());
                Assert.NotEqual(Color.Red.ToArgb(), Picture(main).GetPixel(1, 1).ToArgb());
            }
        }

        [Fact]
        public void AdjustmentsModesAndRotations()
        {
            using (frmMain main = Driver.Start(Png("adjust.png")))
            {
                Driver.Run(main, "Image_Adjustments_Contrast_Activate", f => { f.Controls.OfType<TrackBar>().First().Value += 50; Driver.Ok(f); });
                Assert.NotEqual(Color.Red.ToArgb(), Picture(main).GetPixel(1, 1).ToArgb());
                Driver.Run(main, "Image_Mode_Grayscale_Activate");
                Color c = Picture(main).GetPixel(1, 1);
                // A red pixel turned gray has equal channels, and a value below 255 shows it was
                // not turned white.
                Assert.True(c.R == c.G && c.G == c.B && c.R < 255);
                Driver.Run(main, "menuRotate90Clockwise_Activate");
                // A quarter turn swaps the sides, so 40 by 30 becomes 30 by 40.
                Assert.Equal(new Size(30, 40), Picture(main).Size);
                // A further 90 degrees makes a half turn in all, which brings the size back to 40
                // by 30.
                Driver.Run(main, "menuRotateSpecifiedAmount_Activate", f => { ((GetText)f).txt.Text = "90"; Driver.Ok(f); });
                Assert.Equal(new Size(40, 30), Picture(main).Size);
                // After a half turn, pixel (1, 1) lands at (40 - 1 - 1, 30 - 1 - 1), that is (38,
                // 28).
                Assert.Equal(c, Picture(main).GetPixel(38, 28));
                Driver.Run(main, "Image_Rotate_Flip_Horizontal_Activate");
                // A horizontal flip moves x 38 to 40 - 1 - 38 = 1 and keeps y at 28.
                Assert.Equal(c, Picture(main).GetPixel(1, 28));
            }
        }

        // Mono's clipboard carries no bitmaps, so the capture pasted into the new picture can't be
        // checked here: what is checked is the new window and the date-stamped file on the Desktop
        [Fact]
        public void ScreenCaptureOpensANewWindowAndSavesADateStampedPicture()
        {
            string profile = Path.GetDirectoryName(FileMenuTests.Temp("profile"));
            Directory.CreateDirectory(Path.Combine(profile, "Desktop"));
            // Emptying the Desktop folder first means the single screenshot counted below can only
            // come from this run.
            foreach (string f in Directory.GetFiles(Path.Combine(profile, "Desktop"))) File.Delete(f);
            Environment.SetEnvironmentVariable("UserProfile", profile);
            try
            {
                using (frmMain main = Driver.Start())
                {
                    Driver.Run(main, "Image_Screen_Capture_Activate");
                    // The capture adds a second MDI child next to the starting one.
                    Assert.Equal(2, main.MdiChildren.Length);
                    Assert.Equal(FormWindowState.Normal, main.WindowState);
                    Assert.Single(Directory.GetFiles(Path.Combine(profile, "Desktop"), "Screenshot *.jpg"));
                }
            }
            finally { Environment.SetEnvironmentVariable("UserProfile", null); }
        }

        [Fact]
        public void IconExportWritesTheRgbBitmapJpegAndIndexedGif()
        {
            string png = Png("icon.png"), bmp = FileMenuTests.Temp("icon.bmp");
            using (frmMain main = Driver.Start(png))
            {
                // first the image's own transparent-GIF step: its save dialog and transparency dialog
                Driver.Run(main, "Iconify16_Activate", Driver.Choose(png.Replace(".png", "-Quantize8.gif")), Driver.Ok, Driver.Choose(bmp), Driver.Ok);
                // The output names are derived from the chosen BMP path by adding -RGB or -Indexed
                // with their own extensions.
                using (var b = new Bitmap(bmp.Replace(".bmp", "-RGB.bmp"))) Assert.Equal(new Size(16, 16), b.Size);
                using (var b = new Bitmap(bmp.Replace(".bmp", "-RGB.jpg"))) Assert.Equal(new Size(16, 16), b.Size);
                using (var b = new Bitmap(bmp.Replace(".bmp", "-Indexed.gif"))) Assert.Equal(System.Drawing.Imaging.PixelFormat.Format8bppIndexed, PixelFormatOf(b));
            }
        }

        static System.Drawing.Imaging.PixelFormat PixelFormatOf(Image i) { return i.PixelFormat; }
    }
}
