' Edits a FlowChartX diagram held in the shared fcx control: it moves, numbers and clears
' selection, and it resizes, colours, shades, lays out and reroutes the selected boxes, tables and
' arrows. It also saves the chart and formats colours as hex strings. Most routines walk
' fcx.Objects or fcx.Selection.Objects by index and act only on Box or Table items. Several
' routines also write the control's default colours, so items created later pick up the last
' choice. The file routines keep sfd, ofd, sCurrentFile and sCurrentPath in step, and later saves
' depend on that.
Option Strict Off
Option Explicit On

Imports MindFusion.FlowChartX
Imports MindFusion.FlowChartX.LayoutSystem
Imports System.Drawing.Drawing2D
Imports System.Resources
Imports MindFusion
Imports System.Windows.Forms
Imports Microsoft.Win32.Registry
Imports Microsoft.Win32.RegistryKey

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements IMessageFilter
#Region "Variables"
#End Region

#Region "Form"

#End Region

#Region "Select"
    ''' <summary>
    ''' Clears the Selected flag on every object in the chart, whatever its type.
    ''' </summary>
    Public Sub SelectionDeselect()

        Dim i As Integer

        For i = 0 To fcx.Objects.Count - 1
            fcx.Objects(i).Selected = False
        Next i

    End Sub
    ''' <summary>
    ''' Finds the first selected Box in object order, selects the object at the next index and
    ''' deselects the box. Moving past the last index wraps to index 0. The object selected may be
    ''' any type, not only a Box, and only the first selected box moves. Example: with objects [box
    ''' A (selected), arrow, box B], the arrow becomes selected.
    ''' </summary>
    Public Sub SelectionNext()

        Dim bx As Box

        Dim i As Integer
        For i = 0 To fcx.Objects.Count - 1

            If TypeOf fcx.Objects(i) Is Box Then
                bx = fcx.Objects(i)
                If bx.Selected Then
                    If (i = (fcx.Objects.Count - 1)) Then
                        fcx.Objects(0).Selected = True
                        bx.Selected = False
                        Exit Sub
                    End If
                    fcx.Objects(i + 1).Selected = True
                    bx.Selected = False
                    Exit Sub
                End If
            End If

        Next i

    End Sub
    ''' <summary>
    ''' Mirror of SelectionNext: the object before the first selected Box is selected. From index 0
    ''' it wraps to the last object, so with three objects and index 0 selected, index 2 becomes
    ''' selected.
    ''' </summary>
    Public Sub SelectionPrevious()

        Dim bx As Box

        Dim i As Integer
        For i = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(i) Is Box Then
                bx = fcx.Objects(i)

                If bx.Selected Then
                    If (i = 0) Then
                        fcx.Objects(fcx.Objects.Count - 1).Selected = True
                        bx.Selected = False
                        Exit Sub
                    End If
                    fcx.Objects(i - 1).Selected = True
                    bx.Selected = False
                    Exit Sub
                End If
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Prefixes each selected box's text with a running number in object order, starting at 1.
    ''' Example: selected boxes "Start" and "End" become "1.Start" and "2.End". Running it again
    ''' stacks prefixes, giving "1.1.Start".
    ''' </summary>
    Public Sub SelectionNumber()

        Dim bx As Box

        Dim i, iCounter As Integer
        iCounter = 1

        For i = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(i) Is Box Then
                bx = fcx.Objects(i)
                If bx.Selected Then
                    bx.Text = iCounter.ToString & "." & bx.Text
                    iCounter = iCounter + 1
                End If
            End If
        Next i

    End Sub
#End Region

#Region "Objects"
    Public Sub SetShapeDimensions()

        Dim sD As SizeShapeForm
        Dim bx As Box
        Dim tbl As Table
        Dim i As Integer

        ' A width of zero is treated as unset and defaults to 64. The height test below also
        ' catches negative values.
        If iLastWidth = Nothing Then
            iLastWidth = 64
        End If

        If iLastHeight <= 0.0F Then
            iLastHeight = 64
        End If

        ' Negative shadow offsets are clamped to zero before they seed the dialog.
        If iLastShadowWidth <= 0.0F Then
            iLastShadowWidth = 0
        End If

        If iLastShadowHeight <= 0.0F Then
            iLastShadowHeight = 0
        End If

        ' The dialog opens pre-filled with the last used values and blocks until it is closed.
        sD = New SizeShapeForm(iLastWidth, iLastHeight, iLastShadowWidth, iLastShadowHeight)
        sD.ShowDialog()

        Try

            ' On OK, every selected Box and Table gets the bar values as its size plus the
            ' dialog's shadow offsets. The shared sWidth and sHeight fields keep the last size
            ' applied. An exception ends the loop silently, leaving earlier objects already
            ' changed.
            If sD.DialogResult = Windows.Forms.DialogResult.OK Then
                For i = 0 To fcx.Selection.Objects.Count - 1
                    If TypeOf fcx.Selection.Objects(i) Is Box Then
                        bx = fcx.Selection.Objects(i)
                        sWidth = sD.WidthBar.Value
                        sHeight = sD.HeightBar.Value
                        bx.Resize(sWidth, sHeight)
                        bx.ShadowOffsetX = sD.GetShadowX()
                        bx.ShadowOffsetY = sD.GetShadowY()
                    End If
                    If TypeOf fcx.Selection.Objects(i) Is Table Then
                        tbl = fcx.Selection.Objects(i)
                        sWidth = sD.WidthBar.Value
                        sHeight = sD.HeightBar.Value
                        tbl.Resize(sWidth, sHeight)
                        tbl.ShadowOffsetX = sD.GetShadowX()
                        tbl.ShadowOffsetY = sD.GetShadowY()
                    End If
                Next i
            End If
        Catch e As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Resizes each selected Box or Table so the shape plus its current shadow fits the given outer
    ''' size. Example: iWidth 100 with ShadowOffsetX 5 gives a width of 100 - 5 - 1 = 94. The Try
    ''' sits inside the loop, so one failing object does not stop the rest.
    ''' </summary>
    Public Sub SetShapeDimensionsWithShadow(ByVal iWidth As Integer, ByVal iHeight As Integer)

        Dim bx As Box
        Dim tbl As Table
        Dim i As Integer

        For i = 0 To fcx.Selection.Objects.Count - 1
            Try

                If TypeOf fcx.Selection.Objects(i) Is Box Then
                    bx = fcx.Selection.Objects(i)
                    sWidth = iWidth - bx.ShadowOffsetX - 1
                    sHeight = iHeight - bx.ShadowOffsetY - 1
                    bx.Resize(sWidth, sHeight)
                End If

                If TypeOf fcx.Selection.Objects(i) Is Table Then
                    tbl = fcx.Selection.Objects(i)
                    sWidth = iWidth - tbl.ShadowOffsetX - 1
                    sHeight = iHeight - tbl.ShadowOffsetY - 1
                    tbl.Resize(sWidth, sHeight)
                End If

            Catch e As Exception

            End Try
        Next i

    End Sub
    Public Sub SetShapeLayout()

        Dim oRoot As ChartObject = Nothing
        Dim l As Layout
        l = New Layout()
        l.ShowDialog()
        Dim i, iNode As Integer
        Dim bx As Box
        Dim tbl As Table

        ' The Layout dialog decides the algorithm. Choice 1 is a tree and choice 2 is a spring
        ' layout, and both need at least one selected box. Any other choice, or a cancelled
        ' dialog, changes nothing.
        If l.DialogResult = Windows.Forms.DialogResult.OK Then

            If l.GetLayout() = 1 AndAlso fcx.Selection.Boxes.Count > 0 Then
                ' The first selected box becomes the tree root, and the remaining dialog values
                ' are passed straight to TreeLayout.
                oRoot = fcx.Selection.Boxes(0)
                Dim tree As TreeLayout = New TreeLayout(oRoot, l.GetTreeLayoutType(), False, l.GetTreeArrowType(), l.GetTreeDirection(), l.GetLevelDistance(), l.GetSiblingDistance(), l.GetRootPosition(), l.GetHorizontalGap(), l.GetVerticalGap())
                tree.Arrange(fcx)
                ' Afterwards the document bounds are shrunk to fit the arranged objects, with a
                ' margin of 5.
                fcx.FitDocToObjects(5)
            End If

            If l.GetLayout() = 2 AndAlso fcx.Selection.Boxes.Count > 0 Then
                ' The node distance is raised to the largest width or height among the selected
                ' boxes and tables, so nodes are spaced at least one shape apart. Example: a
                ' dialog value of 50 and a selected box of 80x40 gives 80.
                iNode = l.GetNodeDistance()
                For i = 0 To fcx.Selection.Objects.Count - 1
                    If TypeOf fcx.Selection.Objects(i) Is Box Then
                        bx = fcx.Selection.Objects(i)
                        If bx.BoundingRect.Width > iNode Then
                            iNode = bx.BoundingRect.Width
                        End If
                        If bx.BoundingRect.Height > iNode Then
                            iNode = bx.BoundingRect.Height
                        End If
                    End If
                    If TypeOf fcx.Selection.Objects(i) Is Table Then
                        tbl = fcx.Selection.Objects(i)
                        If tbl.BoundingRect.Width > iNode Then
                            iNode = tbl.BoundingRect.Width
                        End If
                        If tbl.BoundingRect.Height > iNode Then
                            iNode = tbl.BoundingRect.Height
                        End If
                    End If
                Next i
                Dim spring As SpringLayout = New SpringLayout()
                spring.MinimizeCrossings = l.GetMinimizeCrossings()
                spring.NodeDistance = iNode
                spring.IterationCount = l.GetIterationCount()
                spring.Arrange(fcx)
            End If

        End If
    End Sub
    ''' <summary>
    ''' sPart picks which colour to set by exact, case-sensitive name. Each selected Box gets that
    ''' colour, and the matching fcx default is updated so new boxes use it too. "BackColor" only
    ''' changes the chart background, and any other name does nothing.
    ''' </summary>
    Public Sub SetShapeColor(ByVal sPart As String, ByVal clr As Color)

        Dim bx As Box
        Dim i As Integer

        For i = 0 To fcx.Selection.Objects.Count - 1
            If TypeOf fcx.Selection.Objects(i) Is Box Then
                ' Errors are swallowed for each box, so one failing box does not stop the others.
                Try
                    bx = fcx.Selection.Objects(i)
                    If sPart = "FrameColor" Then
                        bx.FrameColor = clr
                        fcx.BoxFrameColor = clr
                    End If
                    If sPart = "FillColor" Then
                        bx.FillColor = clr
                        fcx.BoxFillColor = clr
                    End If
                    If sPart = "TextColor" Then
                        bx.TextColor = clr
                        fcx.TextColor = clr
                    End If
                    If sPart = "ShadowColor" Then
                        bx.ShadowColor = clr
                        fcx.ShadowColor = clr
                    End If
                Catch e As Exception

                End Try
            End If
        Next i
        If sPart = "BackColor" Then
            fcx.BackColor = clr
        End If
    End Sub
    Public Sub TableAdd()

        Dim tb As Table
        ' Adds a table at fixed coordinates with an empty caption. Its first column auto-sizes,
        ' and its anchor pattern is TopInBottomOut.
        tb = fcx.CreateTable(100, 100, 300, 64)
        tb.Caption = ""
        tb.Columns(0).ColumnStyle = EColumnStyle.AutoWidth
        tb.AnchorPattern = AnchorPattern.TopInBottomOut

    End Sub
    ''' <summary>
    ''' Gives every selected Box and Table a four-stop gradient: clr at 0, clr2 at position p, clr2
    ''' again at p, and clr at 1. The result blends to clr2 and back. p is the shape height divided
    ''' by the control's pixel height. Example: a box 30 high in a control 300 high gives p = 0.1.
    ''' </summary>
    Public Sub SetShapeGradient(ByVal clr As Color, ByVal clr2 As Color, ByVal iAngle As Integer)

        Dim i As Integer
        Dim bx As Box
        Dim pColorBlend As ColorBlend
        Dim br As MindFusion.FlowChartX.LinearGradientBrush
        Dim tbl As Table
        Dim pColorBlend2 As ColorBlend
        Dim br2 As MindFusion.FlowChartX.LinearGradientBrush

        For i = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(i) Is Box Then
                bx = fcx.Objects(i)
                If bx.Selected Then
                    ' A new brush and blend are built for each shape, because p depends on that
                    ' shape's height.
                    br = New MindFusion.FlowChartX.LinearGradientBrush(clr, clr2, iAngle)
                    pColorBlend = New ColorBlend(4)
                    pColorBlend.Colors(0) = clr
                    pColorBlend.Colors(1) = clr2
                    pColorBlend.Colors(2) = clr2
                    pColorBlend.Colors(3) = clr
                    pColorBlend.Positions(0) = 0.0F
                    pColorBlend.Positions(1) = bx.BoundingRect.Height / fcx.Height
                    pColorBlend.Positions(2) = bx.BoundingRect.Height / fcx.Height
                    pColorBlend.Positions(3) = 1.0F
                    Dim myInterpolationColors As ColorBlend = pColorBlend
                    br.InterpolationColor = myInterpolationColors
                    bx.Brush = br
                End If
            End If

            If TypeOf fcx.Objects(i) Is Table Then
                tbl = fcx.Objects(i)
                If tbl.Selected Then
                    br2 = New MindFusion.FlowChartX.LinearGradientBrush(clr, clr2, iAngle)
                    pColorBlend2 = New ColorBlend(4)
                    pColorBlend2.Colors(0) = clr
                    pColorBlend2.Colors(1) = clr2
                    pColorBlend2.Colors(2) = clr2
                    pColorBlend2.Colors(3) = clr
                    pColorBlend2.Positions(0) = 0.0F
                    pColorBlend2.Positions(1) = tbl.BoundingRect.Height / fcx.Height
                    pColorBlend2.Positions(2) = tbl.BoundingRect.Height / fcx.Height
                    pColorBlend2.Positions(3) = 1.0F
                    Dim myInterpolationColors As ColorBlend = pColorBlend2
                    br2.InterpolationColor = myInterpolationColors
                    tbl.Brush = br2
                End If
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Applies only to selected boxes. Colours run from clr at 0 through black at p to clr2 at p,
    ''' then stay clr2 up to 1, giving a solid band after a short dark ramp. p is computed the same
    ''' way as in SetShapeGradient.
    ''' </summary>
    Public Sub SetShapeGradientBar(ByVal clr As Color, ByVal clr2 As Color, ByVal iAngle As Integer)

        Dim i As Integer
        Dim bx As Box
        Dim pColorBlend As ColorBlend
        Dim br As MindFusion.FlowChartX.LinearGradientBrush

        For i = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(i) Is Box Then
                bx = fcx.Objects(i)
                If bx.Selected Then
                    br = New MindFusion.FlowChartX.LinearGradientBrush(clr, clr2, iAngle)
                    pColorBlend = New ColorBlend(4)
                    pColorBlend.Colors(0) = clr
                    pColorBlend.Colors(1) = Color.Black
                    pColorBlend.Colors(2) = clr2
                    pColorBlend.Colors(3) = clr2
                    pColorBlend.Positions(0) = 0.0F

                    pColorBlend.Positions(1) = bx.BoundingRect.Height / fcx.Height

                    pColorBlend.Positions(2) = bx.BoundingRect.Height / fcx.Height
                    pColorBlend.Positions(3) = 1.0F
                    Dim myInterpolationColors As ColorBlend = pColorBlend
                    br.InterpolationColor = myInterpolationColors

                    bx.Brush = br

                End If
            End If
        Next i

    End Sub
#End Region

#Region "Line"
    ''' <summary>
    ''' "Curved", "Polyline" and "Perpendicular" are handed to Command under their matching command
    ''' names. Any other string does nothing.
    ''' </summary>
    Public Sub SetLineShape(ByVal sLineShape As String)

        Dim i, iEnd As Integer
        Dim arw As MindFusion.FlowChartX.Arrow

        Select Case sLineShape
            Case "Curved"
                Command("Bezier")

            Case "Polyline"
                Command("Polyline")
            Case "Perpendicular"
                Command("Perpendicular")
            Case "SegmentPolyline"
                ' For "SegmentPolyline", the default style for new arrows becomes Bezier. Each
                ' selected arrow is then set to a single Bezier segment with auto-routing off, and
                ' the chart is refreshed after every change.
                fcx.ArrowStyle = EArrowStyle.asBezier
                If fcx.Selection.Objects.Count > 0 Then
                    iEnd = fcx.Selection.Objects.Count - 1
                    For i = 0 To iEnd
                        If TypeOf fcx.Selection.Objects(i) Is MindFusion.FlowChartX.Arrow Then
                            arw = fcx.Selection.Objects(i)

                            arw.AutoRoute = False
                            arw.SegmentCount = 1
                            arw.Style = EArrowStyle.asBezier
                            arw.AutoRoute = False
                            arw.SegmentCount = 1
                            arw.Style = EArrowStyle.asBezier

                            Me.fcx.Refresh()
                        End If
                    Next i
                End If
        End Select


    End Sub
#End Region

#Region "Transparency"
    ''' <summary>
    ''' iTransparency is used as the alpha channel, where 0 is fully transparent and 255 is opaque.
    ''' Color.FromArgb throws for values outside 0..255. Only the fill of selected boxes and tables
    ''' changes.
    ''' </summary>
    Public Sub SetShapeTransparency(ByVal clr As Color, ByVal iTransparency As Integer)

        Dim i As Integer
        Dim bx As Box
        Dim tbl As Table

        For i = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(i) Is Box Then
                bx = fcx.Objects(i)
                If bx.Selected Then
                    bx.FillColor = System.Drawing.Color.FromArgb(iTransparency, clr)
                End If
            End If

            If TypeOf fcx.Objects(i) Is Table Then
                tbl = fcx.Objects(i)
                If tbl.Selected Then
                    tbl.FillColor = System.Drawing.Color.FromArgb(iTransparency, clr)
                End If
            End If
        Next i

        ' The default fill for new boxes and tables is also set, so later shapes share this
        ' transparency.
        fcx.BoxFillColor = System.Drawing.Color.FromArgb(iTransparency, clr)
        fcx.TableFillColor = System.Drawing.Color.FromArgb(iTransparency, clr)

    End Sub
#End Region

#Region "File"
    Public Sub FileSave()

        ' When sfd already holds a name, the chart is saved there with no prompt, and the
        ' current-file fields are left as they are. Otherwise the user is prompted, starting from
        ' the name last opened.
        If Not sfd.FileName = "" Then
            fcx.SaveToFile(sfd.FileName, True)
        Else
            sfd.FileName = ofd.FileName
            sfd.Filter = "Diagram Files (*.emd)|*.emd|All files (*.*)|*.*"
            sfd.Title = "Save Diagram"
            If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Not sfd.FileName = "" Then
                    fcx.SaveToFile(sfd.FileName, True)
                    sCurrentFile = sfd.FileName
                    ofd.FileName = sfd.FileName
                    ' sCurrentPath keeps everything before the last directory separator. Example:
                    ' "folder\chart.emd" becomes "folder".
                    sCurrentPath = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Always prompts. The last save name is offered first, or else the opened file's name. On OK
    ''' the chart is saved and the current-file fields are updated the same way FileSave does.
    ''' </summary>
    Public Sub FileSaveAs()

        If sfd.FileName = "" Then
            sfd.FileName = ofd.FileName
        End If
        sfd.Filter = "Diagram Files (*.emd)|*.emd|All files (*.*)|*.*"
        sfd.Title = "Save Diagram As"
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fcx.SaveToFile(sfd.FileName, True)
            sCurrentFile = sfd.FileName
            ofd.FileName = sfd.FileName
            sCurrentPath = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(IO.Path.DirectorySeparatorChar))
        End If

    End Sub
#End Region

#Region "ColorToHex"
    ''' <summary>
    ''' Builds "#RRGGBB" from the red, green and blue bytes, with alpha dropped. Each byte is padded
    ''' to two hex digits, so R=255, G=8, B=0 gives "#FF0800". With no As clause, the function
    ''' returns Object under Option Strict Off.
    ''' </summary>
    Public Function ColorToHex(ByVal cColor As Color)
        Dim sHexString As Object
        sHexString = "#" & Hex(cColor.R).ToString.PadLeft(2, "0"c) & Hex(cColor.G).ToString.PadLeft(2, "0"c) & Hex(cColor.B).ToString().PadLeft(2, "0"c)
        ColorToHex = sHexString
    End Function
#End Region

End Class
