Imports Microsoft.Win32
Imports DiagramControl
Imports MindFusion.FlowChartX

Public Class DialogTests
    ''' <summary>
    ''' Controls.Find with True searches every nested control by Name. Indexing (0) throws when no
    ''' control has that name, so a misspelt name fails the test there and not later.
    ''' </summary>
    Private Function Field(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return f.Controls.Find(name, True)(0)
    End Function

    ''' <summary>
    ''' Runs the ShapeStepRectangle template and makes its first object the only selected one, so
    ''' dialogs that act on the selection change exactly the returned box. Objects(0) must be a Box,
    ''' or the assignment fails.
    ''' </summary>
    Private Function SelectedStep(ByVal d As DiagramForm) As Box
        d.Command("ShapeStepRectangle")
        Dim b As Box = Chart(d).Objects(0)
        Chart(d).Selection.Clear()
        Chart(d).Selection.AddObject(b)
        Return b
    End Function

    <Fact>
    Public Sub DocumentPropertiesSetTheTabloidPage()
        Dim d As DiagramForm = NewDiagram()
        ' The answer is queued before the call that opens the dialog, because that call blocks in
        ' the modal loop until the dialog closes. The timer then fires inside that loop.
        OnDialog(Function(f)
                     Click(f, "Tabloid 792 x 1224")
                     Click(f, "Finish")
                     Return True
                 End Function)
        d.SetDocumentProperties()
        ' Tabloid is 11 x 17 inches, which at 72 points per inch gives 792 x 1224. The extents and
        ' the Point unit are checked together.
        Assert.Equal(New RectangleF(0, 0, 792, 1224), Chart(d).DocExtents)
        Assert.Equal(GraphicsUnit.Point, Chart(d).MeasureUnit)
    End Sub

    <Fact>
    Public Sub LayoutWizardArrangesATree()
        ' One box is selected and Next is clicked eight times before Finish. The tree layout is
        ' expected to put the second box wholly below the first.
        Dim boxes = LaidOut(1, "Hierarchical Tree", 8)
        Assert.True(boxes(1).BoundingRect.Top > boxes(0).BoundingRect.Bottom)
    End Sub

    <Fact>
    Public Sub LayoutWizardSpreadsLinkedBoxesToTheSpringDistance()
        ' Both boxes are selected, so the force-directed layout moves the pair relative to each
        ' other.
        Dim boxes = LaidOut(2, "Force-Directed Graph", 3)
        ' the wizard's preset Optimal Element Distance, 256, or a larger box's side
        Dim spring As Single = boxes.Max(Function(b) Math.Max(256, Math.Max(b.BoundingRect.Width, b.BoundingRect.Height)))
        Dim a As RectangleF = boxes(0).BoundingRect, b2 As RectangleF = boxes(1).BoundingRect
        ' This is the Euclidean distance between the two box centres, each centre being X +
        ' Width/2 and Y + Height/2.
        Dim apart As Double = Math.Sqrt((a.X + a.Width / 2 - b2.X - b2.Width / 2) ^ 2 + (a.Y + a.Height / 2 - b2.Y - b2.Height / 2) ^ 2)
        ' A 20% tolerance applies: with spring 256 the distance must lie between 204.8 and 307.2.
        Assert.InRange(apart, spring * 0.8, spring * 1.2)
    End Sub

    ' The two linked boxes of the choice template, laid out by the layout wizard with the first
    ' selected ones selected: the first page's choice, then Next through its pages and Finish.
    Private Function LaidOut(ByVal selected As Integer, ByVal choice As String, ByVal pages As Integer) As List(Of Box)
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeChoiceDiamond")
        Dim boxes = Chart(d).Objects.OfType(Of Box)().ToList()
        Chart(d).Selection.Clear()
        boxes.Take(selected).ToList().ForEach(Sub(b) Chart(d).Selection.AddObject(b))
        OnDialog(Function(f)
                     ' Find returns Nothing when no radio button has that text, so a wrong choice
                     ' ends in a NullReferenceException inside the timer.
                     Find(Of RadioButton)(f, Function(r) r.Text = choice).Checked = True
                     For i As Integer = 1 To pages
                         Click(f, "Next >")
                     Next
                     Click(f, "Finish")
                     Return True
                 End Function)
        ' The wizard runs modally, so the boxes list holds the same Box objects whose
        ' BoundingRects now show the new layout.
        d.SetShapeLayout()
        Return boxes
    End Function

    <Fact>
    Public Sub NumericDialogSetsTheShadow()
        Dim d As DiagramForm = NewDiagram()
        Dim b As Box = SelectedStep(d)
        OnDialog(Function(f)
                     Field(Of TextBox)(f, "NumericValue").Text = "7"
                     Click(f, "Finish")
                     Return True
                 End Function)
        d.ShadowHeight()
        ' The value typed as the text "7" must arrive as a Single offset of exactly 7.
        Assert.Equal(7.0F, b.ShadowOffsetY)
    End Sub

    <Fact>
    Public Sub SizeDialogResizesTheSelection()
        Dim d As DiagramForm = NewDiagram()
        Dim b As Box = SelectedStep(d)
        OnDialog(Function(f)
                     Field(Of TextBox)(f, "ShapeWidth").Text = "120"
                     Field(Of TextBox)(f, "ShapeHeight").Text = "80"
                     Click(f, "Finish")
                     Return True
                 End Function)
        d.SetShapeDimensions()
        ' The size is compared exactly, so any rounding or unit conversion in the size dialog
        ' would fail here.
        Assert.Equal(New SizeF(120, 80), b.BoundingRect.Size)
    End Sub

    <Fact>
    Public Sub OptionDialogsSetTransparencyAndLineStyle()
        Dim d As DiagramForm = NewDiagram()
        Dim b As Box = SelectedStep(d)
        ' The first dialog is accepted with its defaults. Its timer is disposed when the answer
        ' returns True, before the second OnDialog is registered, so each timer answers only its
        ' own dialog.
        OnDialog(Function(f)
                     Click(f, "Finish")
                     Return True
                 End Function)
        d.TransparentBackground()
        OnDialog(Function(f)
                     ' A predicate that is always True picks the first ComboBox in a depth-first
                     ' search.
                     Find(Of ComboBox)(f, Function(c) True).SelectedItem = "Dot"
                     Click(f, "Finish")
                     Return True
                 End Function)
        d.LineStyle()
        Assert.True(b.Transparent)
        Assert.Equal(Drawing2D.DashStyle.Dot, b.PenDashStyle)
    End Sub

    <Fact>
    Public Sub WallpaperIsSavedAndItsStyleWritten()
        Dim d As DiagramForm = NewDiagram()
        d.Command("ShapeStepRectangle")
        Dim file As String = TempFile("wall.bmp")
        OnFileDialog(file)
        OnDialog(Function(f)
                     ' The file dialog is also modal and is the newest form while it is open.
                     ' Returning False leaves it to the OnFileDialog timer and keeps this timer
                     ' waiting for the wallpaper form.
                     If Not TypeOf f Is WallpaperForm Then Return False
                     Find(Of RadioButton)(f, Function(r) r.Text = "Tile").Checked = True
                     Click(f, "Apply")
                     Click(f, "Finish")
                     Return True
                 End Function)
        d.SetWallpaper()
        Assert.True(IO.File.Exists(file))
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop")
        ' GetValue returns Object. Both values must equal the string "1" after Tile is applied.
        Assert.Equal({"1", "1"}, {key.GetValue("WallpaperStyle"), key.GetValue("TileWallpaper")})
    End Sub
End Class
