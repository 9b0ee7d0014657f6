/*
 * Builds Flash animations through two main-window commands and checks the written SWF files with a
 * small parser, and also tests the rulers beside the image. Start opens the main window on a
 * chosen tab, and small helpers build the dialog answers passed to Driver.Run, writing any input
 * file they refer to into one shared temp folder first. Swf reads an uncompressed file's header
 * and splits the rest into tags, which the tests count and inspect by tag code. A Swf constructor
 * fails the test at once if the header length, end tag or frame count is inconsistent.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using Lyquidity.UtilityLibrary.Controls;
using Xunit;

namespace Ralvetro.Tests
{
    public class FlashTests
    {
        /// <summary>
        /// Created once for the class; every input and output file of these tests lives here.
        /// </summary>
        static readonly string Dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ralvetro-flash")).FullName;

        // Mono's file dialog starts in the Desktop folder and stops on a message box where there is none
        static FlashTests() { Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)); }

        // frmMain started as Main starts it, with its first child on the given tab
        static frmMain Start(Func<frmChild1, TabPage> tab)
        {
            frmMain main = Driver.Start();
            Driver.Child(main).tab.SelectedTab = tab(Driver.Child(main));
            return main;
        }

        static Action<Form> Save(string name)
        {
            // The old file is deleted so that the SWF read afterwards can only be the one this run
            // wrote.
            File.Delete(Path.Combine(Dir, name));
            return Driver.Choose(Path.Combine(Dir, name));
        }

        static Action<Form> Text(string text)
        {
            // Types the answer into the GetText dialog's box and closes it with OK; the image test
            // uses it for the frame rate and for the closing frame count.
            return f => { ((GetText)f).txt.Text = text; f.DialogResult = DialogResult.OK; };
        }

        static Action<Form> Picture(Color color, string frames, string fade)
        {
            // Each colour gets its own flat 64 x 48 JPEG named after the colour; frames and fade
            // go into the dialog as text.
            string path = Path.Combine(Dir, color.Name + ".jpg");
            using (var bmp = new Bitmap(64, 48))
            {
                using (var g = Graphics.FromImage(bmp)) g.Clear(color);
                bmp.Save(path, ImageFormat.Jpeg);
            }
            return f => { var a = (AddImage)f; a.FileName.Text = path; a.Duration.Text = frames; a.FadeDuration.Text = fade; f.DialogResult = DialogResult.OK; };
        }

        // Ten silent MPEG-1 layer III frames: 128 kbit/s, 44.1 kHz, 417 bytes and 1152 samples each
        static Action<Form> Sound()
        {
            string path = Path.Combine(Dir, "silence.mp3");
            byte[] mp3 = new byte[417 * 10];
            // Only the four header bytes at the start of each 417-byte frame are set and the rest
            // stay zero; 10 frames of 1152 samples give the 11520 samples the image test checks.
            for (int i = 0; i < mp3.Length; i += 417) { mp3[i] = 0xFF; mp3[i + 1] = 0xFB; mp3[i + 2] = 0x90; mp3[i + 3] = 0x44; }
            File.WriteAllBytes(path, mp3);
            return f => { var a = (AddSound)f; a.FileName.Text = path; a.StartFrame.Text = "0"; a.AutoLoop.Checked = true; f.DialogResult = DialogResult.OK; };
        }

        // The SWF header (frame size in twips, rate, frame count) and its tags as (code, body)
        class Swf
        {
            /// <summary>
            /// Width and Height are in twips, 20 per pixel; Rate is the integer byte of the frame
            /// rate; Frames is the header's frame count.
            /// </summary>
            public int Width, Height, Rate, Frames;
            public List<Tuple<int, byte[]>> Tags = new List<Tuple<int, byte[]>>();

            public Swf(string path)
            {
                byte[] b = File.ReadAllBytes(path);
                // FWS marks an uncompressed file, and bytes 4 to 7 hold the total file length,
                // which must equal the bytes read.
                Assert.Equal("FWS", Encoding.ASCII.GetString(b, 0, 3));
                Assert.Equal(b.Length, BitConverter.ToInt32(b, 4));
                // The frame rectangle starts at byte 8, bit 64: a 5-bit size n, then four n-bit
                // values xmin, xmax, ymin, ymax, most significant bit first.
                int bit = 64, n = Bits(b, ref bit, 5);
                int x0 = Bits(b, ref bit, n), x1 = Bits(b, ref bit, n), y0 = Bits(b, ref bit, n), y1 = Bits(b, ref bit, n);
                Width = x1 - x0;
                Height = y1 - y0;
                // The rectangle is padded to a whole byte; after it come the rate's fraction byte,
                // its integer byte and a 16-bit frame count.
                int p = (bit + 7) / 8;
                Rate = b[p + 1];
                Frames = BitConverter.ToUInt16(b, p + 2);
                for (p += 4; p < b.Length; )
                {
                    // A tag header is a little-endian 16-bit value with the code in the top ten
                    // bits and the length in the low six; for example 0x0040 is code 1, length 0.
                    // A length of 63 means a 32-bit length follows.
                    int code = BitConverter.ToUInt16(b, p) >> 6, length = BitConverter.ToUInt16(b, p) & 63;
                    p += 2;
                    if (length == 63) { length = BitConverter.ToInt32(b, p); p += 4; }
                    Tags.Add(Tuple.Create(code, b.Skip(p).Take(length).ToArray()));
                    p += length;
                }
                // The last tag must have code 0, and the number of code-1 tags must match the
                // header's frame count.
                Assert.Equal(0, Tags.Last().Item1);
                Assert.Equal(Frames, Of(1).Count());
            }

            /// <summary>
            /// Bodies of every tag with the given code, in file order.
            /// </summary>
            public IEnumerable<byte[]> Of(int code) { return Tags.Where(t => t.Item1 == code).Select(t => t.Item2); }

            // Depths of PlaceObject2 tags that place a character (0x02) or move one with a colour transform (0x09)
            public int[] Placed(int flags) { return Of(26).Where(t => t[0] == flags).Select(t => (int)BitConverter.ToUInt16(t, 1)).ToArray(); }

            // The first fill style of a DefineShape3: its type and the four bytes after it
            public static byte[] Fill(byte[] shape) { return shape.Skip(2 + (5 + 4 * (shape[2] >> 3) + 7) / 8 + 1).Take(5).ToArray(); }

            /// <summary>
            /// Reads n bits from bit index bit, most significant first, and moves bit past them.
            /// </summary>
            static int Bits(byte[] b, ref int bit, int n)
            {
                int v = 0;
                for (int i = 0; i < n; i++, bit++) v = v << 1 | (b[bit >> 3] >> (7 - (bit & 7)) & 1);
                return v;
            }
        }

        [Fact]
        public void FlashFromSelectionHasTheTitleFadingOutUnderAGreenRectangleAtTheImageSize()
        {
            frmMain main = Start(c => c.tabImage);
            string png = Path.Combine(Dir, "picture.png");
            // A blank 320 x 200 PNG; the animation takes its size, 6400 x 4000 twips.
            using (var bmp = new Bitmap(320, 200)) bmp.Save(png);
            Driver.Child(main).imageForm1.FileOpen(png);
            Driver.Run(main, "DesignToAnimation_Activate", Save("title.swf"));
            var swf = new Swf(Path.Combine(Dir, "title.swf"));
            Assert.Equal(320 * 20, swf.Width);
            Assert.Equal(200 * 20, swf.Height);
            Assert.Equal(30, swf.Rate);
            Assert.Equal(100, swf.Frames);
            Assert.Contains("Ralvetro WiseDesign", Encoding.UTF8.GetString(swf.Of(37).Single()));
            // The single shape's first fill is type 0, a solid fill, followed by its colour and
            // alpha bytes.
            Assert.Equal(new byte[] { 0, 50, 255, 50, 255 }, Swf.Fill(swf.Of(32).Single()));
            Assert.Equal(new[] { 1, 2 }, swf.Placed(0x02));
            // Every colour-transform move is at depth 1.
            Assert.True(swf.Placed(0x09).Length > 0 && swf.Placed(0x09).All(d => d == 1));
        }

        [Fact]
        public void FlashAnimationFromImagesLoopsTheSoundAndFadesAllButTheFirstImage()
        {
            frmMain main = Start(c => c.tabText);
            // The page is deleted so the htm read at the end is the one this run wrote.
            File.Delete(Path.Combine(Dir, "images.htm"));
            // The answers follow the command's dialogs in order: name, rate 12, the sound, a
            // cancel, two pictures of 6 frames with a 1-frame fade, a cancel, then 20 closing
            // frames, giving the 6 + 6 + 20 frames checked below.
            Driver.Run(main, "SWFTemplate_Activate", Save("images.swf"), Text("12"), Sound(), f => f.DialogResult = DialogResult.Cancel,
                Picture(Color.Red, "6", "1"), Picture(Color.Blue, "6", "1"), f => f.DialogResult = DialogResult.Cancel, Text("20"));
            var swf = new Swf(Path.Combine(Dir, "images.swf"));
            Assert.Equal(640 * 20, swf.Width);
            Assert.Equal(480 * 20, swf.Height);
            Assert.Equal(12, swf.Rate);
            Assert.Equal(6 + 6 + 20, swf.Frames);
            // The one code-14 tag holds the sound: the high nibble of byte 2 is the format and
            // bytes 3 to 6 the sample count, 10 x 1152 = 11520.
            byte[] sound = swf.Of(14).Single();
            Assert.Equal(2, sound[2] >> 4); // MP3
            Assert.Equal(11520, BitConverter.ToInt32(sound, 3));
            // Bit 2 of byte 2 of the code-15 tag is the loop flag.
            Assert.Equal(4, swf.Of(15).Single()[2] & 4); // loops
            Assert.Equal(2, swf.Of(21).Count());
            // Every shape fills with a bitmap, fill type 0x41, rather than a colour.
            Assert.All(swf.Of(32), s => Assert.Equal(0x41, Swf.Fill(s)[0])); // clipped bitmap fill
            Assert.Equal(new[] { 1, 2 }, swf.Placed(0x02));
            // Twelve colour-transform moves are at depth 2 and none at depth 1, so the image
            // placed first is not faded.
            Assert.Equal(12, swf.Placed(0x09).Count(d => d == 2));
            Assert.DoesNotContain(1, swf.Placed(0x09));
            string page = File.ReadAllText(Path.Combine(Dir, "images.htm"));
            // The companion page embeds the SWF by its bare file name at the 640 x 480 stage size.
            Assert.Contains("<embed src=\"images.swf\"", page);
            Assert.Contains("width=\"640\" height=\"480\"", page);
        }

        /// <summary>
        /// Searches the control tree depth first: direct children of type T, then the same search
        /// under each child.
        /// </summary>
        static IEnumerable<T> All<T>(Control c) where T : Control
        {
            return c.Controls.OfType<T>().Concat(c.Controls.Cast<Control>().SelectMany(k => All<T>(k)));
        }

        [Fact]
        public void RulersBesideTheImageStepTogetherToTheNextUnitOnAClickOnEither()
        {
            frmMain main = Start(c => c.tabImage);
            frmChild1 child = Driver.Child(main);
            // Sorted by orientation so rulers[0] is horizontal and rulers[1] vertical; the next
            // assertion also requires exactly these two.
            var rulers = All<RulerControl>(child.tabImage).OrderBy(r => r.Orientation).ToArray();
            Assert.Equal(new[] { enumOrientation.Horizontal, enumOrientation.Vertical }, rulers.Select(r => r.Orientation).ToArray());
            Assert.All(rulers, r => Assert.True(r.Visible && r.ScaleMode == enumScaleMode.Inches));
            // OnMouseUp is protected on Control, so it is invoked by reflection. A click on either
            // ruler moves both on together: inches, then millimetres, then centimetres.
            MethodInfo mouseUp = typeof(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic | BindingFlags.Instance);
            mouseUp.Invoke(rulers[1], new object[] { new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0) });
            Assert.All(rulers, r => Assert.Equal(enumScaleMode.Millimeters, r.ScaleMode));
            mouseUp.Invoke(rulers[0], new object[] { new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0) });
            Assert.All(rulers, r => Assert.Equal(enumScaleMode.Centimeters, r.ScaleMode));
        }
    }
}
