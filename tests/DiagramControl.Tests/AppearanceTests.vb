Imports DiagramControl
Imports MindFusion.FlowChartX

Public Class AppearanceTests
    ''' <summary>
    ''' ShapeStepRectangle adds two boxes, as the tests below show. Only the first box is left
    ''' selected, so each test can check that a command changed the selection and nothing else.
    ''' </summary>
    Private Function Steps(ByVal d As DiagramForm) As List(Of Box)
        d.Command("ShapeStepRectangle")
        Dim boxes = Chart(d).Objects.OfType(Of Box)().ToList()
        Chart(d).Selection.Clear()
        Chart(d).Selection.AddObject(boxes(0))
        Return boxes
    End Function

    <Fact>
    Public Sub SelectionCommandsSelectAllInverseAndSimilar()
        Dim d As DiagramForm = NewDiagram()
        Dim boxes = Steps(d)
        ' With only box 0 selected, inverting selects box 1 alone. SelectionSimilar then adds box
        ' 0 back, since both boxes come from the same step shape.
        d.SelectionInverse()
        Assert.Equal({False, True}, boxes.Select(Function(b) b.Selected))
        d.SelectionSimilar()
        Assert.Equal({True, True}, boxes.Select(Function(b) b.Selected))
        d.SelectionDeselect()
        Assert.Empty(Chart(d).Selection.Objects)
        d.SelectionSelectAll()
        Assert.Equal(2, Chart(d).Selection.Objects.Count)
    End Sub

    <Fact>
    Public Sub ColourGradientAndTransparencyApplyToTheSelection()
        Dim d As DiagramForm = NewDiagram()
        Dim boxes = Steps(d)
        d.SetShapeColor("FrameColor", Color.Red)
        d.SetShapeTransparency(Color.Blue, 150)
        d.SetShapeGradient(Color.Yellow, Color.Green, 90)
        Assert.Equal(Color.Red, boxes(0).FrameColor)
        ' The transparency value 150 becomes the alpha of the fill colour over blue.
        Assert.Equal(Color.FromArgb(150, Color.Blue), boxes(0).FillColor)
        Assert.Equal(Color.Green, CType(boxes(0).Brush, MindFusion.FlowChartX.LinearGradientBrush).Color2)
        ' Box 1 is not selected, so it keeps its own frame colour.
        Assert.NotEqual(Color.Red, boxes(1).FrameColor)
    End Sub

    <Fact>
    Public Sub FontAndZOrderApplyToTheSelection()
        Dim d As DiagramForm = NewDiagram()
        Dim boxes = Steps(d)
        d.SetFont(New Font("DejaVu Sans", 14))
        d.Command("BringToFront")
        Assert.Equal(14.0F, boxes(0).Font.Size)
        ' The chart's object list is its z-order: BringToFront moves the box to the end of the
        ' list and SendToBack moves it to the start.
        Assert.Same(boxes(0), Chart(d).Objects.Last())
        d.Command("SendToBack")
        Assert.Same(boxes(0), Chart(d).Objects.First())
    End Sub

    <Fact>
    Public Sub GroupMovesAttachedBoxesAndUngroupReleasesThem()
        Dim d As DiagramForm = NewDiagram()
        Dim boxes = Steps(d)
        Chart(d).Selection.AddObject(boxes(1))
        d.ObjectGroup()
        ' Box 0 was selected first, so it becomes the group's master and box 1 its only attached
        ' object.
        Assert.Same(boxes(1), boxes(0).SubordinateGroup.AttachedObjects.Single())
        Dim shown As Integer = 0
        ' The callback clicks OK on each dialog that ungrouping shows and returns True at the
        ' second one.
        OnDialog(Function(f)
                     Click(f, "OK")
                     shown += 1
                     Return shown = 2
                 End Function)
        d.ObjectUnGroup()
        Assert.Null(boxes(0).SubordinateGroup)
        Assert.Empty(Chart(d).Groups)
    End Sub

    <Fact>
    Public Sub LayoutGridMenuSizesTheGridByHeight()
        Dim d As DiagramForm = NewDiagram()
        Dim item As MenuItem = Nothing
        ' The grid entry sits one level down in the chart's context menu, so both levels are
        ' searched. If the text ever changes, item stays Nothing and PerformClick throws.
        For Each m As MenuItem In Chart(d).ContextMenu.MenuItems
            For Each s As MenuItem In m.MenuItems
                If s.Text = "Feature List - Height / 9" Then item = s
            Next
        Next
        item.PerformClick()
        ' For example, a chart 450 pixels tall gets a grid size of 50.
        Assert.Equal(Chart(d).Height / 9.0F, Chart(d).GridSize)
    End Sub
End Class
