/*
 * Tests the diagram commands: the palette's table shape, the connector menu, template insertion,
 * the colour chart and the layer order. Each test starts frmMain through Driver, runs a handler by
 * name or clicks an item, and reads the result from the private FlowChart controls, which Chart
 * reaches through reflection. One test also saves and checks the XML the file holds.
 */
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Linq;
using MindFusion.FlowChartX;
using Xunit;

namespace Ralvetro.Tests
{
    public class DiagramMenuTests
    {
        // The diagram ("fcx") or the shape palette beside it ("fcxbar")
        static FlowChart Chart(frmMain main, string name = "fcx")
        {
            // The name picks a non-public instance property of DiagramForm. An unknown name makes
            // GetProperty return null, so the test fails with a NullReferenceException rather than
            // an assert.
            return (FlowChart)typeof(DiagramControl.DiagramForm).GetProperty(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(Driver.Child(main).diagramForm1);
        }

        [Fact]
        public void ThePalettesTableAddsANumberedTableWithItsKeyRowThatSaveWrites()
        {
            string file = FileMenuTests.Temp("palette.emd");
            using (frmMain main = Driver.Start(file))
            {
                // Each pass is one down/up pair at the same palette point, and the test expects
                // each pair to drop one table. Two passes should therefore give Table1 and Table2.
                for (int i = 0; i < 2; i++)
                {
                    Driver.Mouse(Chart(main, "fcxbar"), "MouseDown", 40, 205);
                    Driver.Mouse(Chart(main, "fcxbar"), "MouseUp", 40, 205);
                }
                Table[] tables = Chart(main).Objects.OfType<Table>().ToArray();
                Assert.Equal(new[] { "Table1", "Table2" }, tables.Select(t => t.Caption));
                // Every table is checked, not just the last, so the second table must get the same
                // single key row as the first.
                Assert.All(tables, t =>
                {
                    Assert.Equal(1, t.RowsCount);
                    Assert.Equal(new[] { "integer", "ID" }, new[] { t[0, 0].Text, t[1, 0].Text });
                    Assert.Equal(EColumnStyle.ecsPrimaryKey, t.Columns[0].ColumnStyle);
                });
                // The one dialog Save opens is answered with OK, and Driver.Run cancels any beyond
                // it.
                Driver.Run(main, "File_Save_Activate", Driver.Ok);
                // Single throws unless exactly one saved Table element has the caption Table2.
                XElement saved = XDocument.Load(file).Root.Elements("Table").Single(t => (string)t.Attribute("Caption") == "Table2");
                // Descendants walks the table's cells in document order, so the saved table must
                // hold exactly these two cell values in this order.
                Assert.Equal(new[] { "integer", "ID" }, saved.Descendants("Cell").Select(c => c.Value));
                Assert.Equal("ecsPrimaryKey", (string)saved.Element("Column").Attribute("Style"));
            }
        }

        [Fact]
        public void TheConnectorMenuDrawsConnectorsAndTableRelations()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("connectors.emd")))
            {
                // Click performs the ToolStripItem's click, which raises the item's Activate. This
                // tests the menu wiring, whereas Driver.Run calls a handler directly.
                Driver.Click(main, "Connector_Draw");
                Assert.Equal(EBehavior.CreateArrow, Chart(main).Behavior);
                Driver.Click(main, "Connector_Draw_Relations");
                Assert.Equal(EBehavior.TableRelations, Chart(main).Behavior);
            }
        }

        [Fact]
        public void InsertingATemplateAddsItsDiagram()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("template.emd")))
            {
                frmChild1 child = Driver.Child(main);
                // The count of the diagram a new document starts with is kept and used as the
                // expected size of the inserted template.
                int brainstorm = child.diagramForm1.GetObjectCount();
                Driver.Run(main, "Edit_Clear_Activate");
                // The text tab is selected first, so the check below proves that inserting
                // switches back to the diagram tab.
                child.tab.SelectedTab = child.tabText;
                Driver.Run(main, "Insert_Brainstorm_Activate");
                Assert.Same(child.tabDiagram, child.tab.SelectedTab);
                Assert.Equal("Inserted Brainstorm", child.Text);
                Assert.Equal(brainstorm, child.diagramForm1.GetObjectCount());
            }
        }

        [Fact]
        public void TheColourChartAddsASwatchForEachColourOfTheWheel()
        {
            using (frmMain main = Driver.Start())
            {
                // Clearing first means the only boxes counted afterwards are the swatches the
                // chart adds.
                Driver.Run(main, "Edit_Clear_Activate");
                ColorChooser2 wheel = null;
                // The answer runs on the dialog itself: it keeps the dialog in wheel, sets pure
                // blue and presses OK. The wheel's swatch controls can then be read after the
                // dialog closes.
                Driver.Run(main, "menuColorChart_Activate", f => { wheel = (ColorChooser2)f; wheel.Color = Color.FromArgb(0, 0, 255); Driver.Ok(f); });
                Color[] swatches = Chart(main).Objects.OfType<Box>().Select(b => ((MindFusion.FlowChartX.SolidBrush)b.Brush).Color).ToArray();
                Assert.Equal(25, swatches.Length);
                // Index 0 holds the chosen colour, and the sampled later indices must match the
                // wheel's swatches; for example, swatch 23 is Comp1.
                Assert.Equal(Color.FromArgb(0, 0, 255), swatches[0]);
                Assert.Equal(new[] { wheel.Mono1.BackColor, wheel.Mono8b.BackColor, wheel.Anal6.BackColor, wheel.Comp1.BackColor }, new[] { swatches[1], swatches[16], swatches[22], swatches[23] });
                Assert.Equal(Color.FromArgb(255, 255, 0), wheel.Comp1.BackColor);
            }
        }

        [Fact]
        public void LayerMenuBringsTheSelectedShapeToFrontAndSendsItToBack()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("layers.emd")))
            {
                FlowChart chart = Chart(main);
                // First throws if the diagram holds no box.
                Box box = chart.Objects.OfType<Box>().First();
                chart.Selection.AddObject(box);
                Driver.Run(main, "menuBringToFront_Activate");
                // Bring to Front must give the highest index, one below the object count, and Send
                // to Back must give 0. The indices therefore run from 0 to Count - 1.
                Assert.Equal(chart.Objects.Count - 1, box.ZIndex);
                Driver.Run(main, "menuSendToBack_Activate");
                Assert.Equal(0, box.ZIndex);
            }
        }
    }
}
