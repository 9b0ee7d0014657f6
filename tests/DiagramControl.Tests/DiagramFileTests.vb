Imports DiagramControl
Imports MindFusion.FlowChartX

Public Class DiagramFileTests
    <Fact>
    Public Sub SavedDiagramOpensWithTheSameBoxesTextsAndArrow()
        Dim file As String = TempFile("choice.emd")
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeChoiceDiamond")
        OnFileDialog(file)
        d.FileSave()

        Dim d2 As DiagramForm = NewDiagram()
        d2.FileOpen(file)
        Dim boxes = Chart(d2).Objects.OfType(Of Box)().ToList()
        Dim a As Arrow = Chart(d2).Objects.OfType(Of Arrow)().Single()
        Assert.Equal(2, boxes.Count)
        Assert.Same(boxes(0), a.Origin)
        Assert.Same(boxes(1), a.Destination)
        Assert.Equal({"Choice 1", "Choice 2"}, boxes.Select(Function(b) b.Text))
        Assert.Equal(Chart(d).Objects.OfType(Of Box)().Last().BoundingRect, boxes(1).BoundingRect)
    End Sub
End Class
