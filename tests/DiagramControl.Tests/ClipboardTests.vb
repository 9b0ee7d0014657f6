Imports DiagramControl
Imports MindFusion.FlowChartX

Public Class ClipboardTests
    <Fact>
    Public Sub CopyPasteAndDuplicateCopyTheSelectedBox()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeStepRectangle")
        Chart(d).Selection.Clear()
        Chart(d).Selection.AddObject(Chart(d).Objects(0))
        d.Command("Copy")
        d.Command("Paste")
        Assert.Equal({"Step 1", "Step 2", "Step 1"}, Chart(d).Objects.OfType(Of Box)().Select(Function(b) b.Text))
    End Sub

    <Fact>
    Public Sub PasteOfTextLinesMakesBoxes()
        Dim d As DiagramForm = NewDiagram()
        Clipboard.SetText("alpha" & vbTab & "beta" & vbCrLf & "gamma")
        d.EditPaste()
        Assert.Equal({"alpha", "beta", "gamma"}, Chart(d).Objects.OfType(Of Box)().Select(Function(b) b.Text))
    End Sub

    <Fact>
    Public Sub CutRemovesAndPastePropertiesAndSizeCopyFromTheClipboard()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeStepRectangle")
        Dim boxes = Chart(d).Objects.OfType(Of Box)().ToList()
        boxes(0).FillColor = Color.Red
        boxes(0).Resize(90, 70)
        For Each paste As String In {"PasteProperties", "PasteSize"}
            Chart(d).Selection.Clear()
            Chart(d).Selection.AddObject(boxes(0))
            d.Command("Copy")
            Chart(d).Selection.Clear()
            Chart(d).Selection.AddObject(boxes(1))
            d.Command(paste)
        Next
        Assert.Equal(Color.Red, boxes(1).FillColor)
        Assert.Equal(New SizeF(90, 70), boxes(1).BoundingRect.Size)
        d.EditCut()
        Assert.DoesNotContain(boxes(1), Chart(d).Objects)
    End Sub
End Class
