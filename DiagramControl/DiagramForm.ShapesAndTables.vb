' Lets a user control edit a FlowChartX diagram held in fcx: it sets chart-wide defaults, creates
' and restyles boxes, saves the chart as a bitmap and offers it as wallpaper, and manages tables
' through dialogs and right-click menus. Most shape methods branch on the current selection:
' selected objects are restyled, and with nothing selected a new box is created. The fields
' iLastX/iLastY and iLastSizeX/iLastSizeY carry position and size from one creation to the next,
' and ResetLocation clears the position. Right-click handlers store tblClicked and rowClicked, and
' the menu handlers read them later, so a menu action always works on the last table or row
' right-clicked. AddShape borrows the open dialog ofd and restores its FileName afterwards,
' because SaveBMPFile derives the export name from it.
Imports System.Windows.Forms.UserControl
Imports TextControl
Imports MindFusion.FlowChartX

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Resets iLastMouseX, copies through ClipCopy, then hands ClipPasteBevel a fixed point of
    ''' (10,10).
    ''' </summary>
    Public Sub DuplicateConcentric()
        iLastMouseX = 0
        ClipCopy(fcx)
        Dim posSrcLeftTop As PointF
        posSrcLeftTop.X = 10
        posSrcLeftTop.Y = 10
        ClipPasteBevel(fcx, posSrcLeftTop)
    End Sub
    ''' <summary>
    ''' AddColorShape and its variants create their box at iLastX/iLastY, so after this call the
    ''' next colour shape starts at (0,0).
    ''' </summary>
    Public Sub ResetLocation()
        iLastX = 0
        iLastY = 0
    End Sub
    ''' <summary>
    ''' Chart-wide defaults: high-quality smoothing, tiled background image, no expansion on
    ''' incoming links but recursive expansion otherwise, drag-and-drop on, and no heads on
    ''' intermediate arrow segments.
    ''' </summary>
    Public Sub SetSettings()

        fcx.AntiAlias = Drawing2D.SmoothingMode.HighQuality
        fcx.BkgrImagePos = EImagePos.imTile
        fcx.ExpandOnIncoming = False
        fcx.RecursiveExpand = True

        fcx.AllowDrop = True
        fcx.DynamicArrows = True
        fcx.IntermArrowHead = EArrowHead.ahNone
        Panel3.Visible = False
    End Sub
    ''' <summary>
    ''' SaveBMPFile leaves sCurrentBMP empty when its save dialog is cancelled, so the wallpaper
    ''' form opens only after a bitmap was actually written. The dialog result is not acted on.
    ''' </summary>
    Public Sub SetWallpaper()
        Call SaveBMPFile()
        If sCurrentBMP <> "" Then
            Dim f As New WallpaperForm(sCurrentBMP)
            If f.ShowDialog() = DialogResult.OK Then
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same wallpaper dialog, but for a bitmap that already exists; an empty name skips it.
    ''' </summary>
    Public Sub SetBMPWallpaper(ByVal sBMPFilename As String)
        If sBMPFilename <> "" Then
            Dim f As New WallpaperForm(sBMPFilename)
            If f.ShowDialog() = DialogResult.OK Then
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns a new bitmap exactly the size of section, holding that part of srcBitmap drawn at
    ''' (0,0). The caller owns both bitmaps and must dispose them; a zero width or height makes the
    ''' Bitmap constructor throw ArgumentException.
    ''' </summary>
    Public Function BitmapCopy(ByVal srcBitmap As Bitmap, ByVal section As Rectangle) As Bitmap

        ' Create the new bitmap and associated graphics object
        Dim bmp As New Bitmap(section.Width, section.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)

        ' Draw the specified section of the source bitmap to the new one
        Dim destRect As Rectangle
        destRect = New Rectangle(0, 0, section.Width, section.Height)
        ' Source and destination have the same size, so the pixels are copied 1:1 with no scaling.
        g.DrawImage(srcBitmap, destRect, section.X, section.Y, section.Width, section.Height, GraphicsUnit.Pixel)

        ' Clean up
        g.Dispose()

        ' Return the bitmap
        Return bmp

    End Function
    ''' <summary>
    ''' Renders the whole chart to a bitmap, crops it and writes it where the user chose.
    ''' sCurrentBMP is cleared first and set only on success, which is how SetWallpaper tells a
    ''' saved file from a cancelled dialog.
    ''' </summary>
    Public Sub SaveBMPFile()
        Dim tmpImage As Bitmap
        sCurrentBMP = ""
        ' Suggests the open document's name with the extension swapped, e.g. "plan.emd" becomes
        ' "plan.bmp". VB Replace compares case-sensitively by default, so ".EMD" is left as it is.
        sfd.FileName = Replace(ofd.FileName, ".emd", ".bmp")
        sfd.Filter = "BMP Files (*.bmp)|*.bmp|All files (*.*)|*.*"
        If sfd.ShowDialog() = DialogResult.OK Then
            ' Clearing the selection first keeps selected objects from being rendered in their
            ' selected state in the export.
            fcx.Selection.Clear()
            ' Shrinks the document bounds to the objects with a zero margin, so the bitmap holds
            ' only the drawing.
            fcx.FitDocToObjects(0)
            tmpImage = fcx.CreateBmpFromChart
            Dim theBounds As Rectangle = New Rectangle()

            ' Drops the top row and left column of pixels. For an 800x600 render the box is X=1,
            ' Y=1, 799x599, and 1+799 still reaches the right edge.
            With theBounds
                .X = 1
                .Y = 1
                .Width = tmpImage.Width - 1
                .Height = tmpImage.Height - 1

            End With
            Dim srcImage As Bitmap = tmpImage
            tmpImage = BitmapCopy(srcImage, theBounds)
            ' BitmapCopy draws into a new bitmap, so the full render is no longer needed and is
            ' disposed here.
            srcImage.Dispose()
            tmpImage.Save(sfd.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
            tmpImage.Dispose()
            sCurrentBMP = sfd.FileName
        End If
        ' Puts the save dialog back to the document name whether or not the user saved.
        sfd.FileName = ofd.FileName
    End Sub
    ''' <summary>
    ''' Writes sText into the Tag of every selected box and table; other selected objects, such as
    ''' arrows, are skipped. sText has no declared type, so any value can be passed.
    ''' </summary>
    Public Sub SetTag(ByVal sText)
        Dim selBox As Box
        Dim t As Table
        Dim i As Integer

        For i = 0 To fcx.Selection.Objects.Count - 1
            If TypeOf fcx.Selection.Objects(i) Is Box Then
                selBox = CType(fcx.Selection.Objects(i), Box)
                selBox.Tag = sText
            End If
            ' If a table is selected
            If TypeOf fcx.Selection.Objects(i) Is Table Then

                t = CType(fcx.Selection.Objects(i), Table)

                t.Tag = sText
            End If
        Next
    End Sub
    ''' <summary>
    ''' iStyle picks the action: -1 sets only the tag, 0 applies the template, 1 white and
    ''' transparent with no shadow, 2 black, 5 white fill with a black frame, 3 loads a picture from
    ''' a file, 4 stores a chosen file's name as the tag. With a selection, selected boxes are
    ''' restyled and tables only take style 3; with none, a new box is created for any iStyle above
    ''' -1.
    ''' </summary>
    Public Sub AddShape(ByVal iShapeNumber As Int32, ByVal sText As String, ByVal iWidth As Int32, ByVal iHeight As Int32, ByVal iStyle As Int32)
        Dim bSaveAR As Boolean = True
        Dim sOldFilename As String
        sOldFilename = ofd.FileName

        ' Sets the chart defaults too (gradient brush, programmed style, template), so boxes
        ' created later also get this look, not only the ones handled here.
        If iStyle > -1 Then
            fcx.AntiAlias = Drawing2D.SmoothingMode.AntiAlias
            fcx.BoxStyle = EBoxStyle.bsProgrammed
            fcx.BoxBrush = New LinearGradientBrush(Color.Yellow, Color.BurlyWood)
            fcx.BoxStyle = EBoxStyle.bsProgrammed
            fcx.ShapeTemplate = ShapeTemplate.Shapes(iShapeNumber)
        End If
        ' Styles 3 and 4 clear FileName so the dialog opens empty; the document name saved in
        ' sOldFilename is restored at the end.
        If iStyle = 3 Then
            ofd.Filter = "Image Files (*.bmp;*.gif;*.jpg)|*.bmp;*.gif;*.jpg|BMP Files (*.bmp)|*.bmp|GIF Files (*.gif)|*.gif|JPEG Files (*.jpg)|*.jpg"
            ofd.FileName = ""
        End If
        If iStyle = 4 Then
            ofd.Filter = "All Files (*.*;*.*)|*.*"
            ofd.FileName = ""

        End If
        Dim i As Integer
        Dim newBox As Box
        If fcx.Selection.Objects.Count > 0 Then
            For i = 0 To fcx.Selection.Objects.Count - 1
                If TypeOf fcx.Selection.Objects(i) Is Box Then
                    With CType(fcx.Selection.Objects(i), Box)
                        If iStyle = -1 Then
                            .Tag = sText
                        End If
                        If iStyle = 0 Then

                            .Style = EBoxStyle.bsProgrammed
                            .ShapeTemplate = ShapeTemplate.Shapes(iShapeNumber)
                            .Tag = ""
                        End If
                        If iStyle = 1 Then
                            .Style = EBoxStyle.bsProgrammed
                            .ShapeTemplate = ShapeTemplate.Shapes(iShapeNumber)
                            .FillColor = Color.White
                            .FrameColor = Color.White
                            .Transparent = True
                            .ShadowOffsetX = 0
                            .ShadowOffsetY = 0
                            .Tag = ""
                        End If
                        If iStyle = 2 Then
                            .Style = EBoxStyle.bsProgrammed
                            .ShapeTemplate = ShapeTemplate.Shapes(iShapeNumber)
                            .FillColor = Color.Black
                            .FrameColor = Color.Black
                            .Tag = ""
                        End If
                        If iStyle = 5 Then
                            .Style = EBoxStyle.bsProgrammed
                            .ShapeTemplate = ShapeTemplate.Shapes(iShapeNumber)
                            .FillColor = Color.White
                            .FrameColor = Color.Black
                            .Tag = ""
                        End If
                        If iStyle = 3 Then
                            ' The dialog is shown once for each selected box, so three selected
                            ' boxes mean three prompts, each able to load a different picture.
                            If ofd.ShowDialog() = DialogResult.OK Then
                                If ofd.FileName <> "" Then
                                    .Picture = Image.FromFile(ofd.FileName)
                                    .Tag = ofd.FileName
                                End If
                            End If
                        End If
                        If iStyle = 4 Then
                            If ofd.ShowDialog() = DialogResult.OK Then
                                If ofd.FileName <> "" Then
                                    Dim sDocName As String
                                    ' Keeps only the file name. For "C:\docs\spec.txt" the prefix
                                    ' up to and including the last separator is "C:\docs\", and
                                    ' removing it leaves "spec.txt".
                                    sDocName = ofd.FileName.Substring(0, ofd.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                                    sDocName = ofd.FileName.Replace(sDocName, "")
                                    .Tag = sDocName
                                End If
                            End If
                        End If

                    End With
                End If
                ' For tables only style 3 has an effect; the chosen image is loaded and its full
                ' path is stored in Tag.
                If TypeOf fcx.Selection.Objects(i) Is Table Then
                    If iStyle = 3 Then
                        If ofd.ShowDialog() = DialogResult.OK Then
                            Dim tb As Table
                            tb = CType(fcx.Selection.Objects(i), Table)
                            tb.Picture = Image.FromFile(ofd.FileName)
                            tb.Tag = ofd.FileName
                        End If
                    End If
                End If
            Next
        Else
            ' The new box is placed through GetRelativeScreenX/Y(10), and its size is stored in
            ' iLastSizeX/iLastSizeY for later colour shapes. Selecting it lets the style 3 branch
            ' below find it through the selection.
            If iStyle > -1 Then
                iLastSizeX = iWidth
                iLastSizeY = iHeight

                newBox = fcx.CreateBox(GetRelativeScreenX(10), GetRelativeScreenY(10), iLastSizeX, iLastSizeY)
                newBox.Text = sText
                newBox.ToolTip = newBox.Text

                newBox.ShadowOffsetX = 2
                newBox.ShadowOffsetY = 3


                newBox.ShapeTemplate = ShapeTemplate.Shapes(iShapeNumber)
                newBox.Selected = True
            End If
            ' Styles 1, 2 and 5 lie above -1, so newBox has already been created by the branch
            ' above.
            If iStyle = 1 Then
                newBox.FillColor = Color.White
                newBox.FrameColor = Color.White

                newBox.ShadowOffsetX = 0
                newBox.ShadowOffsetY = 0
            End If
            If iStyle = 2 Then
                newBox.FillColor = Color.Black
                newBox.FrameColor = Color.Black

            End If

            If iStyle = 5 Then
                newBox.FillColor = Color.White
                newBox.FrameColor = Color.Black


            End If
            ' With nothing selected at the start, the selection now holds only the new box, so the
            ' loop below gives that box the picture.
            If iStyle = 3 Then
                Dim sFilename As String
                If ofd.FileName <> "" Then sFilename = ofd.FileName

                ofd.Filter = "Image Files (*.bmp;*.gif;*.jpg)|*.bmp;*.gif;*.jpg|BMP Files (*.bmp)|*.bmp|GIF Files (*.gif)|*.gif|JPEG Files (*.jpg)|*.jpg"
                ofd.FileName = ""
                If ofd.ShowDialog() = DialogResult.OK Then
                    If ofd.FileName <> "" Then
                        If fcx.Selection.Objects.Count > 0 Then
                            For i = 0 To fcx.Selection.Objects.Count - 1
                                If TypeOf fcx.Selection.Objects(i) Is Box Then

                                    With CType(fcx.Selection.Objects(i), Box)

                                        .Picture = Image.FromFile(ofd.FileName)
                                        ' GetBounds returns the image's pixel rectangle, normally
                                        ' placed at 0,0, so the box takes the image's size and
                                        ' position: a 200x150 picture gives a 200x150 box.
                                        .BoundingRect = .Picture.GetBounds(GraphicsUnit.Pixel)
                                        .Tag = ofd.FileName
                                    End With
                                End If
                                If TypeOf fcx.Selection.Objects(i) Is Table Then

                                    Dim tb As Table
                                    tb = CType(fcx.Selection.Objects(i), Table)
                                    tb.Picture = Image.FromFile(ofd.FileName)
                                    tb.Tag = ofd.FileName

                                End If
                            Next

                        End If

                    End If

                End If
                ofd.FileName = sFilename

            End If

            ' Deselecting the new box means the next AddShape call creates another box instead of
            ' restyling this one.
            fcx.Selection.Clear()

        End If

        ofd.FileName = sOldFilename
    End Sub

    ''' <summary>
    ''' Fills with a solid colour, a transparent frame and a shadow in the same colour. With a
    ''' selection, style, template and size come from the selected boxes (the last box in the loop
    ''' wins); otherwise the last remembered size is used. The new box is placed at iLastX/iLastY.
    ''' </summary>
    Public Sub AddColorShape(ByVal ForeColor As Color, ByVal Width As Int32, ByVal Height As Int32)
        fcx.AntiAlias = Drawing2D.SmoothingMode.HighQuality

        fcx.BoxStyle = EBoxStyle.bsProgrammed

        fcx.BoxBrush = New SolidBrush(ForeColor)
        fcx.BoxFrameColor = Color.Transparent
        fcx.ShadowColor = ForeColor

        Dim newBox As Box
        Dim iHeight, iWidth As Int32
        If fcx.Selection.Objects.Count > 0 Then
            Dim i As Integer

            For i = 0 To fcx.Selection.Objects.Count - 1
                If TypeOf fcx.Selection.Objects(i) Is Box Then
                    With CType(fcx.Selection.Objects(i), Box)
                        ' Copies the selected box's style and template into the chart defaults
                        ' that CreateBox uses for the new box.
                        fcx.BoxStyle = .Style
                        fcx.ShapeTemplate = .ShapeTemplate
                        iWidth = .BoundingRect.Width
                        iHeight = .BoundingRect.Height
                    End With
                End If
            Next
        Else
            iWidth = iLastSizeX
            iHeight = iLastSizeY
        End If
        iLastSizeX = iWidth
        iLastSizeY = iHeight


        newBox = fcx.CreateBox(iLastX, iLastY, iLastSizeX, iLastSizeY)
        newBox.Text = ""
        newBox.ToolTip = newBox.Text
        newBox.Selected = True
        ' RectangleF is a structure, so myRect is a copy; changing X and Y has no effect until it
        ' is assigned back to BoundingRect.
        Dim myRect As RectangleF = newBox.BoundingRect
        myRect.X = iLastX
        myRect.Y = iLastY

        newBox.BoundingRect = myRect

        ' Passes the final size to NextLocationVertical, after iLastX/iLastY have been used for
        ' this box.
        NextLocationVertical(myRect.Width, myRect.Height)

    End Sub
    ''' <summary>
    ''' Like AddColorShape, but with a gradient brush and a fill whose alpha comes from
    ''' Transparency.Value. A value of 128 with a blue BackColor gives half-transparent blue.
    ''' Color.FromArgb throws ArgumentException if the value is outside 0 to 255.
    ''' </summary>
    Public Sub AddColorShapeTranslucent(ByVal ForeColor As Color, ByVal BackColor As Color, ByVal iWidth As Int32, ByVal iHeight As Int32)
        fcx.AntiAlias = Drawing2D.SmoothingMode.HighQuality

        fcx.BoxBrush = New LinearGradientBrush(ForeColor, BackColor)
        fcx.BoxFrameColor = Color.Transparent
        fcx.ShadowColor = BackColor
        fcx.BoxFillColor = Color.FromArgb(Transparency.Value, BackColor)
        fcx.TableFillColor = Color.FromArgb(Transparency.Value, BackColor)

        Dim newBox As Box
        If fcx.Selection.Objects.Count > 0 Then
            Dim i As Integer

            For i = 0 To fcx.Selection.Objects.Count - 1
                If TypeOf fcx.Selection.Objects(i) Is Box Then
                    With CType(fcx.Selection.Objects(i), Box)
                        fcx.BoxStyle = .Style
                        fcx.ShapeTemplate = .ShapeTemplate
                        iWidth = .BoundingRect.Width
                        iHeight = .BoundingRect.Height
                        ' Unlike the other colour methods, this one also refills the selected
                        ' boxes themselves with the translucent colour.
                        .FillColor = Color.FromArgb(Transparency.Value, BackColor)
                    End With
                End If
            Next
        Else
            iWidth = iLastSizeX
            iHeight = iLastSizeY
        End If
        iLastSizeX = iWidth
        iLastSizeY = iHeight


        newBox = fcx.CreateBox(iLastX, iLastY, iLastSizeX, iLastSizeY)
        newBox.Text = ""
        newBox.ToolTip = newBox.Text
        newBox.Selected = True
        Dim myRect As RectangleF = newBox.BoundingRect
        myRect.X = iLastX
        myRect.Y = iLastY

        newBox.BoundingRect = myRect

        NextLocationVertical(myRect.Width, myRect.Height)

    End Sub
    ''' <summary>
    ''' Same flow as AddColorShapeTranslucent, with a gradient brush but no alpha fill and no change
    ''' to the selected boxes.
    ''' </summary>
    Public Sub AddColorShapeGradient(ByVal ForeColor As Color, ByVal BackColor As Color, ByVal iWidth As Int32, ByVal iHeight As Int32)
        fcx.AntiAlias = Drawing2D.SmoothingMode.HighQuality

        fcx.BoxBrush = New LinearGradientBrush(ForeColor, BackColor)
        fcx.BoxFrameColor = Color.Transparent
        fcx.ShadowColor = BackColor

        Dim newBox As Box
        If fcx.Selection.Objects.Count > 0 Then
            Dim i As Integer

            For i = 0 To fcx.Selection.Objects.Count - 1
                If TypeOf fcx.Selection.Objects(i) Is Box Then
                    With CType(fcx.Selection.Objects(i), Box)
                        fcx.BoxStyle = .Style
                        fcx.ShapeTemplate = .ShapeTemplate
                        iWidth = .BoundingRect.Width
                        iHeight = .BoundingRect.Height
                    End With
                End If
            Next
        Else
            iWidth = iLastSizeX
            iHeight = iLastSizeY
        End If
        iLastSizeX = iWidth
        iLastSizeY = iHeight


        newBox = fcx.CreateBox(iLastX, iLastY, iLastSizeX, iLastSizeY)
        newBox.Text = ""
        newBox.ToolTip = newBox.Text
        newBox.Selected = True
        Dim myRect As RectangleF = newBox.BoundingRect
        myRect.X = iLastX
        myRect.Y = iLastY

        newBox.BoundingRect = myRect

        NextLocationVertical(myRect.Width, myRect.Height)

    End Sub


    ''' <summary>
    ''' Double-clicking a table body adds a row, while double-clicking a cell edits that row.
    ''' </summary>
    Private Sub fc_TableDblClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.TableMouseArgs) Handles fcx.TableDblClicked
        Me.addRow(e.table)
    End Sub

    Private Sub fc_TableCellDblClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.TableMouseArgs) Handles fcx.TableCellDblClicked
        Me.editRow(e.table, e.row)
    End Sub

    ''' <summary>
    ''' Column 0 takes the field name and column 1 the type, so the table needs at least two
    ''' columns. The row is added only when the dialog returns OK.
    ''' </summary>
    Private Sub addRow(ByVal tbl As Table)
        Dim f As New AddRowForm
        If f.ShowDialog(Me) = DialogResult.OK Then
            Dim row As Integer = tbl.AddRow()
            tbl(0, row).Text = f.fieldName.Text
            tbl(1, row).Text = f.fieldType.Text
            generateSQL()
        End If
    End Sub

    ''' <summary>
    ''' The dialog is filled with the row's current values, and they are written back only on OK, so
    ''' Cancel leaves the row unchanged.
    ''' </summary>
    Private Sub editRow(ByVal tbl As Table, ByVal row As Integer)
        Dim f As New EditRowForm
        f.fieldName.Text = tbl(0, row).Text
        f.fieldType.Text = tbl(1, row).Text
        If f.ShowDialog(Me) = DialogResult.OK Then
            tbl(0, row).Text = f.fieldName.Text
            tbl(1, row).Text = f.fieldType.Text
            generateSQL()
        End If
    End Sub

    Private Sub renameTable(ByVal tbl As Table)
        Dim f As New RenameForm
        If f.ShowDialog(Me) = DialogResult.OK Then
            tbl.Caption = f.tblName.Text
            generateSQL()
        End If
    End Sub

    ''' <summary>
    ''' Tables drawn by the user are named from tableCount before it is incremented, and their first
    ''' column is styled as labels.
    ''' </summary>
    Private Sub fc_TableCreated(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.TableEventArgs) Handles fcx.TableCreated
        e.table.Caption = "Table" + tableCount.ToString()
        tableCount += 1

        e.table.Columns(0).ColumnStyle = EColumnStyle.csLabels
        generateSQL()
    End Sub

    Private Sub generateSQL()
        Dim index As Integer
        Dim tbl As Table
        For Each tbl In fcx.Tables
            For index = 0 To tbl.RowsCount - 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Remembers the table for the cmTable menu handlers and opens the menu at the mouse position,
    ''' converted to client coordinates.
    ''' </summary>
    Private Sub fc_TableClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.TableMouseArgs) Handles fcx.TableClicked
        If e.button = MouseButtons.Right Then
            tblClicked = e.table
            cmTable.Show(Me, Me.PointToClient(Control.MousePosition))
        End If
    End Sub

    ''' <summary>
    ''' Also stores the row index, which miRowEdit and miRowDelete read later.
    ''' </summary>
    Private Sub fc_TableCellClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.TableMouseArgs) Handles fcx.TableCellClicked
        If e.button = MouseButtons.Right Then
            tblClicked = e.table
            rowClicked = e.row
            cmRow.Show(Me, Me.PointToClient(Control.MousePosition))
        End If
    End Sub


    Private Sub miTableAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTableAddRow.Click
        Me.addRow(tblClicked)
    End Sub

    Private Sub miTableRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTableRename.Click
        Me.renameTable(tblClicked)
    End Sub

    Private Sub miRowRenameTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRowRenameTable.Click
        Me.renameTable(tblClicked)
    End Sub

    Private Sub miRowAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRowAdd.Click
        Me.addRow(tblClicked)
    End Sub

    Private Sub miRowEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRowEdit.Click
        Me.editRow(tblClicked, rowClicked)
    End Sub

    ''' <summary>
    ''' Deletes the row recorded by the last cell right-click.
    ''' </summary>
    Private Sub miRowDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRowDelete.Click
        tblClicked.DeleteRow(rowClicked)
        Me.generateSQL()
    End Sub

    ''' <summary>
    ''' Each new table is offset by tableCount: with tableCount 2 it goes to (21, 23) with size
    ''' 50x60. The caption uses the count before it is incremented.
    ''' </summary>
    Private Sub miCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCreate.Click
        Dim t As Table = fcx.CreateTable(15 + tableCount * 3, 15 + tableCount * 4, 50, 60)
        t.Caption = "Table" + tableCount.ToString()

        t.Columns(0).ColumnStyle = EColumnStyle.csLabels
        generateSQL()
        tableCount += 1
    End Sub

    ''' <summary>
    ''' Acts only when the active object is a table; anything else is ignored.
    ''' </summary>
    Private Sub miRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRename.Click
        If fcx.ActiveObject Is Nothing Then Return

        If fcx.ActiveObject.getType() = EObjectType.otTable Then
            Dim t As Table = fcx.ActiveObject
            Me.renameTable(t)
        End If
    End Sub

    Private Sub miDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDelete.Click
        If fcx.ActiveObject Is Nothing Then Return

        If fcx.ActiveObject.getType() = EObjectType.otTable Then
            fcx.DeleteObject(fcx.ActiveObject)
            generateSQL()
        End If
    End Sub

    ''' <summary>
    ''' Applies the font to every selected object and to the chart default. Exceptions are
    ''' swallowed, so a failure part-way leaves the objects already changed with the new font.
    ''' </summary>
    Public Sub SetFont(ByVal fnt As Font)
        Try
            For i As Integer = 0 To fcx.Selection.Objects.Count - 1
                fcx.Selection.Objects(i).Font = fnt

            Next
            fcx.Font = fnt

        Catch er As Exception

        End Try
    End Sub

    Public Sub SelectionSelectAll()
        For j As Integer = 0 To CInt(fcx.Objects.Count) - 1
            fcx.Objects(j).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' For each selected box, also selects every unselected box with exactly the same width and
    ''' height. The Single values are compared exactly, so 100.0 and 100.01 do not match. Only boxes
    ''' take part.
    ''' </summary>
    Public Sub SelectionSimilar()

        For i As Integer = 0 To CInt(fcx.Objects.Count) - 1
            If TypeOf (fcx.Objects(i)) Is Box Then
                Dim b As Box = DirectCast(fcx.Objects(i), Box)
                If b.Selected = True Then
                    Dim sel As Single = b.BoundingRect.Width
                    Dim sel2 As Single = b.BoundingRect.Height
                    For i2 As Integer = 0 To fcx.Objects.Count - 1
                        If TypeOf (fcx.Objects(i2)) Is Box Then
                            Dim b2 As Box = DirectCast(fcx.Objects(i2), Box)
                            If b2.Selected = False Then
                                If b2.BoundingRect.Width = sel And b2.BoundingRect.Height = sel2 Then
                                    b2.Selected = True
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Flips the selection state of every object in the chart, including arrows and tables.
    ''' </summary>
    Public Sub SelectionInverse()
        For j As Integer = 0 To CInt(fcx.Objects.Count) - 1
            If fcx.Objects(j).Selected = True Then
                fcx.Objects(j).Selected = False
            Else
                fcx.Objects(j).Selected = True
            End If
        Next
    End Sub
End Class
