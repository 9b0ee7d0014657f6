Imports System.IO
Imports Microsoft.Win32
Imports DiagramControl
Imports MindFusion.FlowChartX

Public Class DiagramFileTests
    <Fact>
    Public Sub SavedDiagramOpensWithTheSameBoxesTextsAndArrow()
        Dim file As String = TempFile("choice.emd")
        Dim d As DiagramForm = NewDiagram()
        ' ShapeChoiceDiamond gives two boxes joined by one arrow, which is what the reopened file
        ' must contain.
        d.Command("ShapeChoiceDiamond")
        ' The save dialog is answered with this path, while FileOpen below takes the path
        ' directly.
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
        ' Positions survive the round trip, and the second box's rectangle matches the one saved.
        Assert.Equal(Chart(d).Objects.OfType(Of Box)().Last().BoundingRect, boxes(1).BoundingRect)
    End Sub

    <Fact>
    Public Sub TextOutlineImportMakesTablesWithOneRowPerLine()
        Dim file As String = TempFile("outline.txt")
        ' Lines without a tab become tables, and tabbed lines become rows of the table above. Here
        ' Customer gets 2 rows and Order gets 1.
        IO.File.WriteAllText(file, "Customer" & vbLf & vbTab & "Name" & vbLf & vbTab & "Address" & vbLf & "Order" & vbLf & vbTab & "Date" & vbLf)
        Dim d As DiagramForm = NewDiagram()
        OnFileDialog(file)
        d.Command("OpenText")
        Dim t = Chart(d).Tables
        Assert.Equal({"Customer", "Order"}, t.Select(Function(x) x.Caption))
        Assert.Equal({2, 1}, t.Select(Function(x) x.RowsCount))
        ' The cell at (1, 1) is the second row, "Address", compared after trimming surrounding
        ' whitespace.
        Assert.Equal("Address", t(0)(1, 1).Text.Trim())
    End Sub

    <Fact>
    Public Sub XmlImportMakesABoxPerNodeLinkedToItsParent()
        Dim file As String = TempFile("doc.xml")
        IO.File.WriteAllText(file, "<root><item>text</item></root>")
        Dim d As DiagramForm = NewDiagram()
        OnFileDialog(file)
        d.Command("OpenXML")
        Dim boxes = Chart(d).Objects.OfType(Of Box)().ToList()
        ' There is one box per element and per text node, in document order.
        Assert.Equal({"root", "item", "text"}, boxes.Select(Function(b) b.Text))
        ' Root links to item and item links to its text, so the arrows start at boxes 0 and 1.
        Assert.Equal({boxes(0), boxes(1)}, Chart(d).Objects.OfType(Of Arrow)().Select(Function(a) a.Origin))
        ' a file that is not XML is reported, and the chart stays as it was
        IO.File.WriteAllText(file, "not xml")
        OnFileDialog(file)
        OnDialog(Function(f)
                     ' Only the message box is handled; any other form returns False.
                     If f.GetType().Name <> "MessageBoxForm" Then Return False
                     Click(f, "OK")
                     Return True
                 End Function)
        d.Command("OpenXML")
        ' The failed import adds nothing, so the three boxes from the first import remain.
        Assert.Equal(3, Chart(d).Objects.OfType(Of Box)().Count())
    End Sub

    <Fact>
    Public Sub PrintPreviewLaysTheDiagramOutOnAsManyPagesAsItsScaleNeeds()
        Dim d As DiagramForm = NewDiagram()
        Dim pages As New List(Of Integer)
        ' Both scales run through the same preview, giving one page count each.
        For Each scale As String In {"PrintScale10", "PrintScale200"}
            d.Command(scale)
            OnDialog(Function(f)
                         ' Printing into a PreviewPrintController builds the pages without showing
                         ' them, and closing the form lets the PrintPreview command return.
                         Dim pd As Printing.PrintDocument = CType(f, PrintPreviewDialog).Document
                         Dim pagesOf As New Printing.PreviewPrintController
                         pd.PrintController = pagesOf
                         pd.Print()
                         pages.Add(pagesOf.GetPreviewPageInfo().Length)
                         f.Close()
                         Return True
                     End Function)
            d.Command("PrintPreview")
        Next
        ' 800 by 780 pixels at 200% is 3 pages wide and 2 high within the margins of A4 or Letter
        Assert.Equal({1, 6}, pages)
    End Sub

    <Fact>
    Public Sub ImageExportsWriteTheDiagramPicture()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeStepRectangle")
        ' Each format has a command of the same name. Loading the file as an image shows it is a
        ' valid picture, and Using releases the file afterwards.
        For Each format As String In {"JPG", "GIF", "BMP"}
            Dim file As String = TempFile("d." & format)
            OnFileDialog(file)
            d.Command(format)
            Using img As Image = Image.FromFile(file)
                Assert.True(img.Width > 0)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub WebPageExportWritesOneElementPerTaggedBox()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeStepRectangle")
        Chart(d).Selection.AddObject(Chart(d).Objects(0))
        ' AddShape tags the selected box with a control kind; these two boxes get TextBox and
        ' Button.
        d.AddShape(0, "TextBox", 0, 0, -1)
        Chart(d).Selection.Clear()
        Chart(d).Selection.AddObject(Chart(d).Objects(1))
        d.AddShape(0, "Button", 0, 0, -1)
        Dim file As String = TempFile("page.htm")
        OnFileDialog(file)
        Try
            d.FileSaveasWebPage()
        Catch ex As ComponentModel.Win32Exception
            ' The page is written before it is shown; this machine has no browser to show it.
        End Try
        Dim html As String = IO.File.ReadAllText(file)
        ' Exactly one text input must appear, since only the box tagged TextBox yields one.
        Assert.Equal(1, html.Split({"<input type=""text"""}, StringSplitOptions.None).Length - 1)
        ' The element's ID comes from the box text.
        Assert.Contains("ID=""Step 1""", html)
    End Sub

    <Fact>
    Public Sub AspxExportWritesServerControlsForTaggedBoxes()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeStepRectangle")
        ' Objects(1) is "Step 2", so the Label must carry that text.
        Chart(d).Selection.AddObject(Chart(d).Objects(1))
        d.AddShape(0, "Label", 0, 0, -1)
        ' a box tagged for a control that the page leaves out, after it
        d.Command("ShapeChoiceDiamond")
        Chart(d).Selection.Clear()
        Chart(d).Selection.AddObject(Chart(d).Objects(2))
        d.AddShape(0, "Table", 0, 0, -1)
        Chart(d).Selection.Clear()
        Chart(d).Selection.AddObject(Chart(d).Objects(0))
        d.AddShape(0, "Hyperlink", 0, 0, -1)
        Dim file As String = TempFile("page.aspx")
        OnFileDialog(file)
        d.FileSaveasASPNET()
        Dim html As String = IO.File.ReadAllText(file)
        ' The "Step 2" label must appear exactly once.
        Assert.Equal(1, html.Split({">Step 2</asp:Label>"}, StringSplitOptions.None).Length - 1)
        ' The Hyperlink control's NavigateUrl holds the tag name.
        Assert.Contains("NavigateUrl=""Hyperlink""", html)
        ' A picture of the diagram is saved beside the page, with the same name and a .jpg
        ' extension.
        Assert.True(IO.File.Exists(file.Replace(".aspx", ".jpg")))
    End Sub

    <Fact>
    Public Sub DirectXExportWritesAMeshPerBox()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeStepRectangle")
        Dim file As String = TempFile("Model.x")
        OnFileDialog(file)
        d.Command("Model")
        Dim x As String = IO.File.ReadAllText(file)
        ' "xof " opens the DirectX text file format.
        Assert.StartsWith("xof ", x)
        ' ShapeStepRectangle made two boxes, so there are two meshes.
        Assert.Equal(2, x.Split({"Mesh CubeMesh"}, StringSplitOptions.None).Length - 1)
        ' one material for each of a mesh's four triangles
        Assert.Matches("MeshMaterialList {\s+1;[^\n]*\n4;[^\n]*\n(0;[^\n]*\n){3}0;;", x)
    End Sub

    <Fact>
    Public Sub StartupAssociatesDiagramFilesWithTheProgram()
        NewDiagram()
        ' Creating the diagram at startup writes the association checked here.
        Dim ext As RegistryKey = Registry.ClassesRoot.OpenSubKey(".emd")
        Assert.Equal("Ralvetro/EvoModeler", ext.GetValue("Content Type"))
        ' The extension key's default value names the file type key, and that key's
        ' shell\open\command holds the quoted program path followed by "%1".
        Dim open As RegistryKey = Registry.ClassesRoot.OpenSubKey(ext.GetValue("") & "\shell\open\command")
        Assert.Equal("""" & Application.ExecutablePath & """ ""%1""", open.GetValue(""))
    End Sub
End Class
