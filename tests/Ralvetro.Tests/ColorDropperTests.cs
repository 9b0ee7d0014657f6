/*
 * Checks that the colour dropper sets frmMain's private clrpick field to the screen colour under
 * the mouse. It starts frmMain, runs the dropper handler, shows a borderless topmost square filled
 * with a known colour and parks the cursor over it. Then it pumps messages for up to five seconds,
 * reading the field through reflection until it matches.
 */
using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace Ralvetro.Tests
{
    public class ColorDropperTests
    {
        [Fact]
        public void TheDropperPicksTheScreenColourUnderTheMouse()
        {
            Color paint = Color.FromArgb(51, 102, 153);
            using (var main = Driver.Start())
            using (var spot = new Form { FormBorderStyle = FormBorderStyle.None, StartPosition = FormStartPosition.Manual, Location = new Point(300, 200), Size = new Size(60, 60), BackColor = paint, TopMost = true })
            {
                Driver.Run(main, "menuColorDropper_Activate");
                spot.Show();
                // The square spans (300, 200) to (360, 260), so (330, 230) is its centre and well
                // inside its edges.
                Cursor.Position = new Point(330, 230);
                FieldInfo pick = typeof(frmMain).GetField("clrpick", BindingFlags.NonPublic | BindingFlags.Instance);
                Color picked = Color.Empty;
                // ToArgb compares only the colour value, not how each Color was made. The loop
                // ends on a match or after five seconds, and the assert below then reports the
                // last colour read.
                for (DateTime until = DateTime.Now.AddSeconds(5); picked.ToArgb() != paint.ToArgb() && DateTime.Now < until; )
                {
                    Application.DoEvents(); // frmMain's timer reads the pixel under the mouse
                    picked = (Color)pick.GetValue(main);
                }
                Assert.Equal(paint.ToArgb(), picked.ToArgb());
            }
        }
    }
}
