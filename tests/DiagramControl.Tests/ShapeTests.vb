Imports System.IO
Imports DiagramControl
Imports MindFusion.FlowChartX

Public Class ShapeTests
    <Fact>
    Public Sub PaletteClickPastesTheShapeIntoTheDiagram()
        Dim d As DiagramForm = NewDiagram()
        d.LoadToolbar(DataFile("Toolbars/Templates.emd"))
        ' A press and release at the same pixel, with no move between them, is a click on the
        ' palette item there. The test expects it to paste a Decision rhombus into the main chart.
        Mouse(Chart(d, "fcxbar"), "Down", 40, 90)
        Mouse(Chart(d, "fcxbar"), "Up", 40, 90)
        ' Single also asserts that exactly one box was pasted.
        Dim b As Box = Chart(d).Objects.OfType(Of Box)().Single()
        Assert.Equal("Decision", b.Text)
        Assert.Equal(EBoxStyle.bsRhombus, b.Style)
    End Sub

    ' A picture chosen through the palette's folder link puts each picture of its kind in that folder on the palette.
    <Fact>
    Public Sub FolderLinkPutsTheFoldersPicturesOnThePalette()
        Dim d As DiagramForm = NewDiagram()
        ' Each TempFile call makes a new GUID-named folder. Writing b.jpg beside a.jpg therefore
        ' gives one folder of two pictures, while only.jpg sits alone.
        Dim two As String = TempFile("a.jpg"), one As String = TempFile("only.jpg")
        For Each file As String In {two, Path.Combine(Path.GetDirectoryName(two), "b.jpg"), one}
            Using b As New Bitmap(30, 20)
                b.Save(file, Imaging.ImageFormat.Jpeg)
            End Using
        Next
        Dim link As LinkLabel = d.Controls.Find("llFolderName", True)(0)
        ' a folder of two pictures, then one of a single picture
        For Each file As String In {two, one}
            OnFileDialog(file)
            ' The protected OnLinkClicked is invoked by reflection, as a user's click on the link
            ' would do.
            link.GetType().GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(Nothing)})
            ' Each palette box's Tag must hold a picture path, in Directory.GetFiles order. On the
            ' second pass only one path is expected, so the earlier two pictures must have been
            ' removed, not kept.
            Assert.Equal(Directory.GetFiles(Path.GetDirectoryName(file)), Chart(d, "fcxbar").Objects.OfType(Of Box)().Select(Function(b) CStr(b.Tag)))
        Next
    End Sub

    <Fact>
    Public Sub CommandTemplateCreatesItsShapes()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeStepRectangle")
        Assert.Equal({"Step 1", "Step 2"}, Chart(d).Objects.OfType(Of Box)().Select(Function(b) b.Text))
    End Sub

    <Fact>
    Public Sub MouseDrawsShapesAndConnectorsByBehavior()
        Dim d As DiagramForm = NewDiagram()
        ' The behavior decides what a drag draws. Drag sends Down, a single Move and Up.
        d.SetBehavior("Shape")
        Drag(Chart(d), 300, 100, 360, 140)
        Drag(Chart(d), 300, 300, 360, 340)
        d.SetBehavior("Connector")
        ' The drag starts inside the first box (300..360, 100..140) and ends inside the second
        ' (300..340 vertically), so the connector must join them in that direction.
        Drag(Chart(d), 330, 120, 330, 320)
        Dim boxes = Chart(d).Objects.OfType(Of Box)().ToList()
        Dim a As Arrow = Chart(d).Objects.OfType(Of Arrow)().Single()
        ' The rectangle matches the drag pixels exactly, so chart units equal pixels at this view.
        Assert.Equal(New RectangleF(300, 100, 60, 40), boxes(0).BoundingRect)
        Assert.Same(boxes(0), a.Origin)
        Assert.Same(boxes(1), a.Destination)
    End Sub

    <Fact>
    Public Sub HeadTailAndLineCommandsStyleTheSelectedArrow()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeChoiceDiamond")
        Dim a As Arrow = Chart(d).Objects.OfType(Of Arrow)().Single()
        Chart(d).Selection.Clear()
        Chart(d).Selection.AddObject(a)
        ' These three commands act on the selected arrow: the head, then the tail, then the line
        ' style.
        d.Command("TriangleHead")
        d.Command("CircleTail")
        d.Command("Bezier")
        Assert.Equal(EArrowHead.ahTriangle, a.ArrowHead)
        Assert.Equal(EArrowHead.ahCircle, a.ArrowBase)
        Assert.Equal(EArrowStyle.asBezier, a.Style)
    End Sub

    <Fact>
    Public Sub ConnectorTextDialogSetsTheArrowText()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeChoiceDiamond")
        Dim a As Arrow = Chart(d).Objects.OfType(Of Arrow)().Single()
        Chart(d).Selection.AddObject(a)
        OnDialog(Function(f)
                     ' The first TextBox and first ComboBox in depth-first order are taken as the
                     ' text and style fields.
                     Find(Of TextBox)(f, Function(t) True).Text = "yes"
                     Find(Of ComboBox)(f, Function(c) True).SelectedItem = "Segmented"
                     Click(f, "OK")
                     Return True
                 End Function)
        d.SetConnectorText()
        Assert.Equal("yes", a.Text)
        Assert.Equal(EArrowTextStyle.ATS_Segmented, a.TextStyle)
    End Sub

    <Fact>
    Public Sub InsertedTemplatesBringTheirShapesAndConnections()
        Dim d As DiagramForm = NewDiagram()
        d.InsertDiagram(DataFile("Diagrams/Brainstorm.emd"))
        Dim topic As Box = Chart(d).Objects.OfType(Of Box)().First()
        Assert.Equal(5, Chart(d).Objects.OfType(Of Box)().Count())
        ' Every connection in the Brainstorm template must start from its first box.
        Assert.All(Chart(d).Objects.OfType(Of Arrow)(), Sub(a) Assert.Same(topic, a.Origin))
        For Each file As String In IO.Directory.GetFiles(DataFile("Diagrams"), "*.emd")
            Dim n As Integer = Chart(d).Objects.Count
            d.InsertDiagram(file)
            ' Each template is inserted into the same chart and must add objects. The file name is
            ' the assertion message, so a failure names the template.
            Assert.True(Chart(d).Objects.Count > n, file)
        Next
    End Sub
End Class
