using System.Drawing;
using System.Linq;
using System.Reflection;
using MindFusion.FlowChartX;
using Xunit;

namespace Ralvetro.Tests
{
    public class DiagramMenuTests
    {
        static FlowChart Chart(frmMain main)
        {
            return (FlowChart)typeof(DiagramControl.DiagramForm).GetProperty("fcx", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(Driver.Child(main).diagramForm1);
        }

        [Fact]
        public void InsertingATemplateAddsItsDiagram()
        {
            using (frmMain main = Driver.Start(FileMenuTests.Temp("template.emd")))
            {
                frmChild1 child = Driver.Child(main);
                int brainstorm = child.diagramForm1.GetObjectCount();
                Driver.Run(main, "Edit_Clear_Activate");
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
                Driver.Run(main, "Edit_Clear_Activate");
                ColorChooser2 wheel = null;
                Driver.Run(main, "menuColorChart_Activate", f => { wheel = (ColorChooser2)f; wheel.Color = Color.FromArgb(0, 0, 255); Driver.Ok(f); });
                Color[] swatches = Chart(main).Objects.OfType<Box>().Select(b => ((MindFusion.FlowChartX.SolidBrush)b.Brush).Color).ToArray();
                Assert.Equal(25, swatches.Length);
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
                Box box = chart.Objects.OfType<Box>().First();
                chart.Selection.AddObject(box);
                Driver.Run(main, "menuBringToFront_Activate");
                Assert.Equal(chart.Objects.Count - 1, box.ZIndex);
                Driver.Run(main, "menuSendToBack_Activate");
                Assert.Equal(0, box.ZIndex);
            }
        }
    }
}
