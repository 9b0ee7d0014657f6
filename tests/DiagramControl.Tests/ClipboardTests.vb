Imports DiagramControl
Imports MindFusion.FlowChartX

Public Class ClipboardTests
    <Fact>
    Public Sub CopyPasteAndDuplicateCopyTheSelectedBox()
        Dim d As DiagramForm = NewDiagram()
        ' ShapeStepRectangle adds "Step 1" and "Step 2"; only the first is then selected and
        ' copied.
        d.Command("ShapeStepRectangle")
        Chart(d).Selection.Clear()
        Chart(d).Selection.AddObject(Chart(d).Objects(0))
        d.Command("Copy")
        d.Command("Paste")
        ' The pasted box is added after the existing ones and keeps the copied text rather than
        ' getting a new number.
        Assert.Equal({"Step 1", "Step 2", "Step 1"}, Chart(d).Objects.OfType(Of Box)().Select(Function(b) b.Text))
    End Sub

    <Fact>
    Public Sub PasteOfTextLinesMakesBoxes()
        Dim d As DiagramForm = NewDiagram()
        ' A tab and a line break both separate entries, so this text gives three boxes in reading
        ' order.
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
        ' Each pass copies box 0 again and pastes onto box 1. Properties and size therefore come
        ' from two separate copies of the same source.
        For Each paste As String In {"PasteProperties", "PasteSize"}
            Chart(d).Selection.Clear()
            Chart(d).Selection.AddObject(boxes(0))
            d.Command("Copy")
            Chart(d).Selection.Clear()
            Chart(d).Selection.AddObject(boxes(1))
            d.Command(paste)
        Next
        Assert.Equal(Color.Red, boxes(1).FillColor)
        ' The 90 by 70 from Resize must show up as box 1's bounding size.
        Assert.Equal(New SizeF(90, 70), boxes(1).BoundingRect.Size)
        ' After the last pass only box 1 is selected, so the cut removes it.
        d.EditCut()
        Assert.DoesNotContain(boxes(1), Chart(d).Objects)
    End Sub

    ' A group master's attached box comes along with it, once, and a copied arrow joins the copies of its own boxes.
    <Fact>
    Public Sub CopyOfAGroupMasterTakesItsAttachedBoxOnceAndArrowsKeepTheirEnds()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeStepRectangle")
        d.Command("ShapeChoiceDiamond")
        Dim boxes = Chart(d).Objects.OfType(Of Box)().ToDictionary(Function(b) b.Text)
        Chart(d).Selection.Clear()
        Chart(d).Selection.AddObject(boxes("Choice 1"))
        Chart(d).Selection.AddObject(boxes("Step 1"))
        ' Choice 1 is added to the selection first, so it becomes the master with Step 1 attached.
        d.ObjectGroup()
        ' In the False pass, Step 1 reaches the copy only through the group. In the True pass it
        ' is also selected, yet it must still appear only once.
        For Each withAttached As Boolean In {False, True}
            Chart(d).Selection.Clear()
            Chart(d).Selection.AddObject(boxes("Choice 1"))
            If withAttached Then Chart(d).Selection.AddObject(boxes("Step 1"))
            Chart(d).Selection.AddObject(boxes("Choice 2"))
            ' Per the assertions below, the diamond's arrow runs from Choice 1 to Choice 2.
            Chart(d).Selection.AddObject(Chart(d).Objects.OfType(Of Arrow)().First())
            d.Command("Copy")
            d.Command("Paste")
            Dim pasted = Chart(d).Selection.Objects.Cast(Of ChartObject)().ToList()
            ' Sorting by length and then by text gives a fixed order: "Step 1" has 6 characters,
            ' and both Choice names have 8.
            Assert.Equal({"Step 1", "Choice 1", "Choice 2"}, pasted.OfType(Of Box)().Select(Function(b) b.Text).OrderBy(Function(t) t.Length).ThenBy(Function(t) t))
            Dim arrow As Arrow = pasted.OfType(Of Arrow)().Single()
            Assert.Equal({"Choice 1", "Choice 2"}, {CType(arrow.Origin, Box).Text, CType(arrow.Destination, Box).Text})
            ' The arrow's ends must be the pasted boxes, not the originals.
            Assert.True(pasted.Contains(arrow.Origin) AndAlso pasted.Contains(arrow.Destination))
        Next
    End Sub

    ' The selection's and the chart's rectangles span every box, wherever a smaller one lies, and a paste lands beside them.
    <Fact>
    Public Sub RectanglesAndPasteSpanEveryBoxOfTheSelection()
        Dim d As DiagramForm = NewDiagram()
        Dim wide As Box = Chart(d).CreateBox(100, 100, 80, 40)
        Dim narrow As Box = Chart(d).CreateBox(120, 200, 20, 20)
        Chart(d).Selection.Clear()
        For Each b As Box In {wide, narrow}
            ' With zero shadow offsets, the rectangles cover only the boxes themselves.
            b.ShadowOffsetX = 0
            b.ShadowOffsetY = 0
            Chart(d).Selection.AddObject(b)
        Next
        ' Wide spans x 100 to 180 and narrow spans x 120 to 140, while y runs from 100 to 220.
        ' That gives 80 by 120 from (100, 100).
        Assert.Equal(New Rectangle(100, 100, 80, 120), d.GetSelectedRectangle())
        Assert.Equal(New Rectangle(100, 100, 80, 120), d.GetBoundingRectangle())
        d.Command("Copy")
        d.Command("Paste")
        ' The copies move right by the span's width of 80: wide goes from 100 to 180, and narrow
        ' from 120 to 200.
        Assert.Equal({180.0F, 200.0F}, Chart(d).Selection.Objects.OfType(Of Box)().Select(Function(b) b.BoundingRect.X).OrderBy(Function(x) x))
    End Sub
End Class
