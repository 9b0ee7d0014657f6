/*
 * Tests the Edit menu on each of the child window's tabs: text, image and diagram. Each test
 * starts frmMain with a temporary file, calls the Edit handlers by name through Driver.Run, and
 * checks the text, a pixel or the diagram's object count after each step.
 */
using System.Drawing;
using Xunit;

namespace Ralvetro.Tests
{
    public class EditMenuTests
    {
        [Fact]
        public void TextSelectAllCutPasteClearAndUndo()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("edit.txt")))
            {
                TextForm text = Driver.Child(main).textForm1;
                text.SetText("cut me");
                Driver.Run(main, "Edit_Select_All_Activate");
                Driver.Run(main, "Edit_Cut_Activate");
                Assert.Equal("", text.GetText());
                Driver.Run(main, "Edit_Paste_Activate");
                Driver.Run(main, "Edit_Paste_Activate");
                // Pasting twice after the cut doubles the text. This shows the cut put the whole
                // text on the clipboard and each paste inserts rather than replaces.
                Assert.Equal("cut mecut me", text.GetText());
                // A single undo takes back only the second paste.
                Driver.Run(main, "Edit_Undo_Activate");
                Assert.Equal("cut me", text.GetText());
                Driver.Run(main, "Edit_Clear_Activate");
                Assert.Equal("", text.GetText());
            }
        }

        // Mono's X11 clipboard carries no bitmaps, so the image tab's copy and paste can't be run here
        [Fact]
        public void ImageUndoAndClear()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("edit.png")))
            {
                ImageForm image = Driver.Child(main).imageForm1;
                // Undo after Invert must bring pixel (1, 1) back to red, the colour the test
                // expects the image to start with.
                Driver.Run(main, "Image_Adjustments_Invert_Activate");
                Driver.Run(main, "Edit_Undo_Activate");
                Assert.Equal(Color.Red.ToArgb(), ((Bitmap)image.GetImage()).GetPixel(1, 1).ToArgb());
                Driver.Run(main, "Edit_Clear_Activate");
                Assert.Equal(Color.White.ToArgb(), ((Bitmap)image.GetImage()).GetPixel(1, 1).ToArgb());
            }
        }

        [Fact]
        public void DiagramPastesCopiedTextAsABoxThenDuplicatesCutsAndClears()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("edit.txt")))
            {
                frmChild1 child = Driver.Child(main);
                child.textForm1.SetText("idea");
                Driver.Run(main, "Edit_Select_All_Activate");
                Driver.Run(main, "Edit_Copy_Activate");
                // Text copied on the text tab is pasted on the diagram tab, where it must arrive
                // as one object.
                child.tab.SelectedTab = child.tabDiagram;
                // Clearing first makes the count start at 0.
                Driver.Run(main, "Edit_Clear_Activate");
                Driver.Run(main, "Edit_Paste_Activate");
                Assert.Equal(1, child.diagramForm1.GetObjectCount());
                Driver.Run(main, "Edit_Select_All_Activate");
                Driver.Run(main, "Edit_Duplicate_Activate");
                Assert.Equal(2, child.diagramForm1.GetObjectCount());
                // Cut removes one of the two objects, so after Duplicate only one of them remains
                // selected.
                Driver.Run(main, "Edit_Cut_Activate");
                Assert.Equal(1, child.diagramForm1.GetObjectCount());
                Driver.Run(main, "Edit_Clear_Activate");
                Assert.Equal(0, child.diagramForm1.GetObjectCount());
            }
        }
    }
}
