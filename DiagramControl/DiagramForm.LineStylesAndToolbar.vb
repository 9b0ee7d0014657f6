' Toolbar commands in this part of DiagramForm each show a small modal dialog (Numeric, DropDown
' or TwoOption) and, only when it returns OK, walk the current selection of the main chart fcx and
' apply the chosen value to the supported item kinds. A second chart, fcxbar, acts as a palette:
' LoadToolbar and InsertDiagram load a file into it, and InsertDiagram copies its whole content
' into fcx through the shared clipboard list. The fcxbarMode string ties these together, since
' both loaders set it to "Design Elements" and fcxbar_TableClicked only creates tables while it
' holds that value. The click handlers keep PropertyGrid1 pointed at the clicked item or the
' chart, and the Box handler stores the box geometry in the iLast fields. The file helpers at the
' end read and write whole text files.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Imports MindFusion.FlowChartX
Imports Microsoft.Win32

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements IMessageFilter


#Region "Variables"
    'Modes
    'Custom
#End Region

#Region "Controls"
#End Region

#Region "Toolbar Methods"
    ''' <summary>
    ''' Sets the vertical shadow offset of each selected Box, Table and Arrow to the number typed in
    ''' the dialog; cancelling the dialog changes nothing.
    ''' </summary>
    Public Sub ShadowHeight()
        'Display InputForm
        'Sizable Dialog
        Dim textForm As New Numeric _
        ("Shadow Height", "Shadow Height", "Choose a shadow height in pixels for shapes.", "Height in pixels", -100, 100, 0, 3)
        Dim dr As DialogResult = textForm.ShowDialog()
        'Component must be created
        If dr = DialogResult.OK Then
            Try
                If fcx.Selection.Objects.Count > 0 Then
                    Dim iCount As Integer
                    For iCount = 0 To fcx.Selection.Objects.Count - 1
                        If TypeOf fcx.Selection.Objects(iCount) Is Box Then
                            Dim fcxBox As Box = fcx.Selection.Objects(iCount)
                            ' The dialog text is a String assigned to a numeric property, so
                            ' Visual Basic converts it here; text that cannot be converted throws,
                            ' which jumps to the empty Catch and ends the loop with earlier items
                            ' already changed.
                            fcxBox.ShadowOffsetY = (textForm.NumericValue.Text)
                            ' The chart-level ShadowOffsetY is written too, so after the loop it
                            ' holds the value just applied to the last matching item.
                            fcx.ShadowOffsetY = (textForm.NumericValue.Text)
                            ' Refresh runs once per matching item, so a selection of five boxes
                            ' repaints the chart five times.
                            fcx.Refresh()
                        End If
                        If TypeOf fcx.Selection.Objects(iCount) Is Table Then
                            Dim fcxTable As Table = fcx.Selection.Objects(iCount)
                            fcxTable.ShadowOffsetY = (textForm.NumericValue.Text)
                            fcx.ShadowOffsetY = (textForm.NumericValue.Text)
                            fcx.Refresh()
                        End If
                        If TypeOf fcx.Selection.Objects(iCount) Is MindFusion.FlowChartX.Arrow Then
                            Dim fcxArrow As MindFusion.FlowChartX.Arrow = fcx.Selection.Objects(iCount)
                            fcxArrow.ShadowOffsetY = (textForm.NumericValue.Text)
                            fcx.ShadowOffsetY = (textForm.NumericValue.Text)
                            fcx.Refresh()
                        End If
                    Next
                Else
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same flow as ShadowHeight but for the horizontal offset, ShadowOffsetX, on boxes, tables and
    ''' arrows.
    ''' </summary>
    Public Sub ShadowWidth()
        'Display InputForm
        'Sizable Dialog
        Dim textForm As New Numeric _
        ("Shadow Width", "Shadow Width", "Choose a shadow width in pixels for shapes.", "Width in pixels", -100, 100, 0, 3)
        Dim dr As DialogResult = textForm.ShowDialog()
        'Component must be created
        If dr = DialogResult.OK Then
            Try
                If fcx.Selection.Objects.Count > 0 Then
                    Dim iCount As Integer
                    For iCount = 0 To fcx.Selection.Objects.Count - 1
                        If TypeOf fcx.Selection.Objects(iCount) Is Box Then
                            Dim fcxBox As Box = fcx.Selection.Objects(iCount)
                            ' Same implicit String-to-number conversion as in ShadowHeight; a
                            ' failure stops the loop through the Catch.
                            fcxBox.ShadowOffsetX = (textForm.NumericValue.Text)
                            fcx.ShadowOffsetX = (textForm.NumericValue.Text)
                            fcx.Refresh()
                        End If
                        If TypeOf fcx.Selection.Objects(iCount) Is Table Then
                            Dim fcxTable As Table = fcx.Selection.Objects(iCount)
                            fcxTable.ShadowOffsetX = (textForm.NumericValue.Text)
                            fcx.ShadowOffsetX = (textForm.NumericValue.Text)
                            fcx.Refresh()
                        End If
                        If TypeOf fcx.Selection.Objects(iCount) Is MindFusion.FlowChartX.Arrow Then
                            Dim fcxArrow As MindFusion.FlowChartX.Arrow = fcx.Selection.Objects(iCount)
                            fcxArrow.ShadowOffsetX = (textForm.NumericValue.Text)
                            fcx.ShadowOffsetX = (textForm.NumericValue.Text)
                            fcx.Refresh()
                        End If
                    Next
                Else
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Applies a dash pattern chosen from a drop-down list to every selected Box, Table and Arrow.
    ''' </summary>
    Public Sub LineStyle()
        'Display InputForm
        'Sizable Dialog
        Dim textForm As New DropDown _
        ("Line Style", "Line Style", "Choose a line style", "Line style", "Solid|Dash|Dot|Dash Dot|Dash Dot Dot", "Solid")
        Dim dr As DialogResult = textForm.ShowDialog()
        'Component must be created
        If dr = DialogResult.OK Then
            Try
                If fcx.Selection.Objects.Count > 0 Then
                    Dim iCount As Integer
                    For iCount = 0 To fcx.Selection.Objects.Count - 1
                        If TypeOf fcx.Selection.Objects(iCount) Is Box Then
                            Dim fcxBox As Box = fcx.Selection.Objects(iCount)
                            ' SelectedIndex follows the order of the pipe-separated list passed to
                            ' DropDown, so "Dash Dot" at position 3 maps to DashStyle.DashDot;
                            ' Case Else covers any other index, such as -1 when nothing is chosen,
                            ' by falling back to Solid.
                            Select Case textForm.DropList.SelectedIndex
                                ' For boxes and tables the chart's own PenDashStyle is set
                                ' alongside the item's.
                                Case 0 : fcxBox.PenDashStyle = DashStyle.Solid : fcx.PenDashStyle = DashStyle.Solid
                                Case 1 : fcxBox.PenDashStyle = DashStyle.Dash : fcx.PenDashStyle = DashStyle.Dash
                                Case 2 : fcxBox.PenDashStyle = DashStyle.Dot : fcx.PenDashStyle = DashStyle.Dot
                                Case 3 : fcxBox.PenDashStyle = DashStyle.DashDot : fcx.PenDashStyle = DashStyle.DashDot
                                Case 4 : fcxBox.PenDashStyle = DashStyle.DashDotDot : fcx.PenDashStyle = DashStyle.DashDotDot
                                Case Else : fcxBox.PenDashStyle = DashStyle.Solid : fcx.PenDashStyle = DashStyle.Solid
                            End Select
                            fcx.Refresh()
                        End If
                        If TypeOf fcx.Selection.Objects(iCount) Is Table Then
                            Dim fcxTable As Table = fcx.Selection.Objects(iCount)
                            Select Case textForm.DropList.SelectedIndex
                                Case 0 : fcxTable.PenDashStyle = DashStyle.Solid : fcx.PenDashStyle = DashStyle.Solid
                                Case 1 : fcxTable.PenDashStyle = DashStyle.Dash : fcx.PenDashStyle = DashStyle.Dash
                                Case 2 : fcxTable.PenDashStyle = DashStyle.Dot : fcx.PenDashStyle = DashStyle.Dot
                                Case 3 : fcxTable.PenDashStyle = DashStyle.DashDot : fcx.PenDashStyle = DashStyle.DashDot
                                Case 4 : fcxTable.PenDashStyle = DashStyle.DashDotDot : fcx.PenDashStyle = DashStyle.DashDotDot
                                Case Else : fcxTable.PenDashStyle = DashStyle.Solid : fcx.PenDashStyle = DashStyle.Solid
                            End Select
                            fcx.Refresh()
                        End If
                        If TypeOf fcx.Selection.Objects(iCount) Is MindFusion.FlowChartX.Arrow Then
                            Dim fcxArrow As MindFusion.FlowChartX.Arrow = fcx.Selection.Objects(iCount)
                            ' Unlike the box and table branches, arrows change only their own
                            ' PenDashStyle and leave the chart-level one alone.
                            Select Case textForm.DropList.SelectedIndex
                                Case 0 : fcxArrow.PenDashStyle = DashStyle.Solid
                                Case 1 : fcxArrow.PenDashStyle = DashStyle.Dash
                                Case 2 : fcxArrow.PenDashStyle = DashStyle.Dot
                                Case 3 : fcxArrow.PenDashStyle = DashStyle.DashDot
                                Case 4 : fcxArrow.PenDashStyle = DashStyle.DashDotDot
                                Case Else : fcxArrow.PenDashStyle = DashStyle.Solid
                            End Select
                            fcx.Refresh()
                        End If
                    Next
                Else
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Hides or shows the frame of selected boxes only; tables and arrows in the selection are
    ''' passed over.
    ''' </summary>
    Public Sub TransparentBorder()
        'Display InputForm
        'Sizable Dialog
        Dim textForm As New TwoOption _
        ("Transparent Border", "Transparent Border", "Display text and images inside shapes without viewing the border", _
        "Transparent Border", "Opaque Border", "Hide border", "Show border")
        Dim dr As DialogResult = textForm.ShowDialog()
        'Component must be created
        If dr = DialogResult.OK Then
            If fcx.Selection.Objects.Count > 0 Then
                Dim iCount As Integer
                For iCount = 0 To fcx.Selection.Objects.Count - 1
                    If TypeOf fcx.Selection.Objects(iCount) Is Box Then
                        Dim fcxBox As Box = fcx.Selection.Objects(iCount)
                        ' RadioButton1 makes the frame transparent and RadioButton2 makes it
                        ' Black; if neither is checked the frame keeps its current color.
                        If textForm.RadioButton1.Checked Then
                            fcxBox.FrameColor = Drawing.Color.Transparent
                            fcx.BoxFrameColor = Drawing.Color.Transparent
                        End If
                        If textForm.RadioButton2.Checked Then
                            ' Showing the border sets it to Black rather than restoring whatever
                            ' color the box had before it was hidden.
                            fcxBox.FrameColor = Drawing.Color.Black
                            fcx.BoxFrameColor = Drawing.Color.Black
                        End If
                        fcx.Refresh()
                    End If
                Next
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles the Transparent flag on selected boxes; as with TransparentBorder, other item kinds
    ''' are skipped and no Try block surrounds the loop.
    ''' </summary>
    Public Sub TransparentBackground()
        'Display InputForm
        'Sizable Dialog
        Dim textForm As New TwoOption _
        ("Transparency", "Transparency", "Display text and images inside shapes without viewing the interior or border", _
        "Transparent Background", "Opaque Background", "Hide interior and border", "Show interior and border")
        Dim dr As DialogResult = textForm.ShowDialog()
        'Component must be created
        If dr = DialogResult.OK Then
            If fcx.Selection.Objects.Count > 0 Then
                Dim iCount As Integer
                For iCount = 0 To fcx.Selection.Objects.Count - 1
                    If TypeOf fcx.Selection.Objects(iCount) Is Box Then
                        Dim fcxBox As Box = fcx.Selection.Objects(iCount)
                        If textForm.RadioButton1.Checked Then
                            fcxBox.Transparent = True
                        End If
                        If textForm.RadioButton2.Checked Then
                            fcxBox.Transparent = False
                        End If
                        fcx.Refresh()
                    End If
                Next
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads a palette file into fcxbar and switches the main chart to user-defined box shapes with
    ''' a fixed entry of ShapeTemplate.Shapes, so the next boxes drawn in fcx use that shape.
    ''' </summary>
    Public Sub LoadToolbar(ByVal sFilename As String)
        fcxbar.LoadFromFile(sFilename)
        ' The mode string must read "Design Elements" exactly, because fcxbar_TableClicked
        ' compares against this literal before creating tables.
        fcxbarMode = "Design Elements"
        fcx.BoxStyle = EBoxStyle.embsUser 'Use User Shape
        fcx.ShapeTemplate = ShapeTemplate.Shapes(69)
    End Sub
    ''' <summary>
    ''' Copies every item of a diagram file into the main chart: boxes and tables are cloned, arrows
    ''' are cloned only when both ends map to cloned nodes, and the result is added to fcx, selected
    ''' and shifted by 10 units. Loading replaces fcxbar's content, and clipboard is cleared both at
    ''' the start and at the end, so anything it held beforehand is lost.
    ''' </summary>
    Public Sub InsertDiagram(ByVal sFilename As String)
        fcxbar.LoadFromFile(sFilename)
        'Copy
        clipboard.Clear()
        Dim iCount As Integer
        ' Nodes go into the selection before arrows, and clipboard below is filled in the same two
        ' passes, so position k in fcxbar's selection and position k in clipboard refer to the
        ' same item; the arrow remapping depends on that match.
        For iCount = 0 To fcxbar.Objects.Count - 1
            If Not TypeOf fcxbar.Objects(iCount) Is MindFusion.FlowChartX.Arrow Then
                fcxbar.Selection.AddObject(fcxbar.Objects(iCount))
            End If
        Next
        For iCount = 0 To fcxbar.Objects.Count - 1
            If TypeOf fcxbar.Objects(iCount) Is MindFusion.FlowChartX.Arrow Then
                fcxbar.Selection.AddObject(fcxbar.Objects(iCount))
            End If
        Next
        For iCount = 0 To fcxbar.Objects.Count - 1
            If Not TypeOf fcxbar.Objects(iCount) Is MindFusion.FlowChartX.Arrow Then
                clipboard.Add(fcxbar.Objects(iCount))
            End If
        Next
        For iCount = 0 To fcxbar.Objects.Count - 1
            If TypeOf fcxbar.Objects(iCount) Is MindFusion.FlowChartX.Arrow Then
                clipboard.Add(fcxbar.Objects(iCount))
            End If
        Next
        Dim index As Integer
        For index = 0 To clipboard.Count - 1
            Dim chartObj As ChartObject = clipboard(index)
            If TypeOf chartObj Is Box Then
                ' replace the object in the list with a copy
                Dim srcBox As Box = CType(chartObj, Box)
                ' Box and Table copies replace their sources in place, keeping every index
                ' unchanged for the arrow pass.
                Dim copy As New Box(srcBox)
                clipboard(index) = copy
            End If
            If TypeOf chartObj Is Table Then
                Dim srcTable As Table = CType(chartObj, Table)
                Dim copy As New Table(srcTable)
                clipboard(index) = copy
            End If
        Next

        ' enumerate the arrows, select the ones that are connected
        ' to objects that remain in the list
        Dim removeList As New ArrayList
        For index = 0 To clipboard.Count - 1
            If TypeOf clipboard(index) Is MindFusion.FlowChartX.Arrow Then
                Try
                    If clipboard(index) Is Nothing Then
                        Continue For
                    End If

                    Dim srcArrow As MindFusion.FlowChartX.Arrow = CType(clipboard(index), MindFusion.FlowChartX.Arrow)
                    ' The indexes returned for the arrow's ends are used directly as clipboard
                    ' positions, which works only because of the matching order built above; a
                    ' negative result means that end is not among the selected items.
                    Dim iOrigin As Integer = indexInSelection(fcxbar, srcArrow.Origin)
                    Dim iDest As Integer = indexInSelection(fcxbar, srcArrow.Destination)

                    If iOrigin < 0 Or iDest < 0 Then
                        removeList.Add(index)
                    Else
                        ' The copied arrow is attached to the copied nodes at those positions
                        ' rather than to the originals still in fcxbar; if a position holds
                        ' something that is not a Node the cast throws and the Catch marks the
                        ' arrow for removal.
                        Dim copy As New MindFusion.FlowChartX.Arrow(srcArrow, DirectCast(clipboard(iOrigin), Node), DirectCast(clipboard(iDest), Node))
                        clipboard(index) = copy
                    End If
                Catch ex As Exception
                    removeList.Add(index)
                End Try
            End If
        Next

        ' cleanup the arrows connected to objects that are not in the list
        For index = removeList.Count - 1 To 0 Step -1
            Dim idx As Integer = CInt(removeList(index))
            clipboard.RemoveAt(idx)
        Next

        ' Both selections are cleared so that only the inserted items end up selected in fcx.
        fcx.Selection.Clear()
        fcxbar.Selection.Clear()

        If clipboard.Count = 0 Then
            Return
        End If

        ' add the objects in the clipboard to the chart
        Dim chartObject As ChartObject
        ' All nodes are added before any arrow so that each arrow's ends are already in the chart
        ' when the arrow itself is added.
        For Each chartObject In clipboard
            If TypeOf chartObject Is Node Then
                fcx.Add(chartObject)
                ' select the newly added object
                fcx.Selection.AddObject(chartObject)
            End If
        Next
        For Each chartObject In clipboard
            If TypeOf chartObject Is MindFusion.FlowChartX.Arrow Then
                fcx.Add(chartObject)
                ' select the newly added object
                fcx.Selection.AddObject(chartObject)
            End If
        Next

        ' offset the new shapes so they can be distinguished from the originals
        For Each chartObject In clipboard
            If chartObject Is Nothing Then
                Continue For
            End If
            If TypeOf chartObject Is Node Then
                Dim n As Node = CType(chartObject, Node)
                ' BoundingRect returns a RectangleF structure, so the rectangle is offset in a
                ' local copy and then written back; offsetting the property's value directly would
                ' change only a temporary copy.
                Dim r As RectangleF = n.BoundingRect
                r.Offset(10, 10)
                n.BoundingRect = r
            End If
            If TypeOf chartObject Is MindFusion.FlowChartX.Arrow Then
                Dim newArrow As MindFusion.FlowChartX.Arrow = CType(chartObject, MindFusion.FlowChartX.Arrow)
                ' Clipboard holds all nodes ahead of all arrows, so by the time an arrow is
                ' reached every node has already been shifted when UpdateFromPoints is called on
                ' it.
                newArrow.UpdateFromPoints()
            End If
        Next chartObject

        ' empty the clipboard
        clipboard.Clear()
        fcxbarMode = "Design Elements"
    End Sub
#End Region

#Region "Toolbar Clicks"


    ''' <summary>
    ''' In "Design Elements" mode, a table click in the palette creates one new table in fcx for
    ''' each table selected in fcxbar, each preset with a caption, one row and a primary-key first
    ''' column.
    ''' </summary>
    Private Sub fcxbar_TableClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.TableMouseArgs) Handles fcxbar.TableClicked
        If fcxbarMode = "Design Elements" Then
            iLastMouseX = 0
            If fcxbar.Selection.Objects.Count > 0 Then
                Dim iCount As Integer
                For iCount = 0 To fcxbar.Selection.Objects.Count - 1
                    If TypeOf fcxbar.Selection.Objects(iCount) Is MindFusion.FlowChartX.Table Then
                        Dim t As Table
                        ' iTableCount is never reset here, so each new table gets the next number
                        ' and a position further down and right; the third table, for example, is
                        ' created at (24, 27) with size 50 by 60 and captioned "Table3".
                        iTableCount = iTableCount + 1
                        t = fcx.CreateTable(15 + iTableCount * 3, 15 + iTableCount * 4, 50, 60)
                        t.Caption = "Table" & iTableCount.ToString()
                        ' AddRow gives the table a row so that cells (0, 0) and (1, 0) exist
                        ' before their text is set.
                        t.AddRow()
                        t.Columns(0).ColumnStyle = EColumnStyle.ecsPrimaryKey
                        t(0, 0).Text = "integer"
                        t(1, 0).Text = "ID"
                    End If
                Next
            End If
        End If
        ' These steps run in every mode: fcx is repainted and activated with its behavior set to
        ' Creating, both selections are cleared, and fcxbar is then activated again.
        fcx.Refresh()
        fcx.Select()
        fcx.Behavior = EBehavior.Creating
        fcx.Selection.Clear()
        fcxbar.Refresh()
        fcxbar.Select()
        fcxbar.Selection.Clear()
    End Sub


#End Region

#Region "FlowChart X Bar Events"

    Private Sub sfd_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles sfd.FileOk


    End Sub

#End Region

#Region "FlowChart Events"

    ''' <summary>
    ''' Shows the clicked box, arrow or table in PropertyGrid1, or the chart itself when nothing is
    ''' active; an active item of any other type leaves the grid as it was.
    ''' </summary>
    Private Sub fcx_BoxClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.BoxMouseArgs) Handles fcx.BoxClicked
        If fcx.ActiveObject Is Nothing Then
            PropertyGrid1.SelectedObject = fcx
            PropertyGrid1.Refresh()
        Else
            If fcx.ActiveObject.getType() = EObjectType.otBox Or fcx.ActiveObject.getType() = EObjectType.otArrow Or fcx.ActiveObject.getType() = EObjectType.otTable Then
                PropertyGrid1.SelectedObject = fcx.ActiveObject
                PropertyGrid1.Refresh()
            End If


            'Size Location Height Width Shadow Position
            If TypeOf fcx.ActiveObject Is Box Then
                With DirectCast(fcx.ActiveObject, Box)
                    ' Positions are also given as percentages of the document extents; for a box
                    ' with Left 20 and Width 30 in a document 200 wide, the text begins "Shape
                    ' Left: 20 (10-25%)".
                    SetInfo("Shape Left: " + .BoundingRect.Left.ToString() + " (" + Math.Round(100 * .BoundingRect.Left / fcx.DocExtents.Width, 1).ToString() + "-" + Math.Round(100 * (.BoundingRect.Left + .BoundingRect.Width) / fcx.DocExtents.Width, 1).ToString() + "%)" + _
                    "  Top: " + .BoundingRect.Top.ToString() + "(" + Math.Round(100 * .BoundingRect.Top / fcx.DocExtents.Height, 1).ToString() + "-" + Math.Round(100 * (.BoundingRect.Top + .BoundingRect.Height) / fcx.DocExtents.Height, 1).ToString() + "%)" + _
                    "  Width: " + .BoundingRect.Width.ToString() + "  Height: " + .BoundingRect.Height.ToString() + _
                    "  Doc Width: " + fcx.DocExtents.Width.ToString() + "  Height: " + fcx.DocExtents.Height.ToString())

                    ' The geometry and shadow offsets of the last clicked box are kept in these
                    ' fields, where other code in the class can read them.
                    iLastLeft = .BoundingRect.Left
                    iLastTop = .BoundingRect.Top
                    iLastWidth = .BoundingRect.Width
                    iLastHeight = .BoundingRect.Height
                    iLastShadowWidth = .ShadowOffsetX
                    iLastShadowHeight = .ShadowOffsetY
                    ' On each click the tooltip is overwritten with the box's Tag converted to
                    ' text.
                    .ToolTip = CStr(.Tag)
                End With
            End If
        End If
        ' A middle-button click calls EditDuplicate after the grid and fields have been updated.
        If e.button = MouseButtons.Middle Then
            EditDuplicate()
        End If
        fcx.Refresh()
    End Sub

    ''' <summary>
    ''' Same grid logic as fcx_BoxClicked, without the status text, plus middle-button duplication.
    ''' </summary>
    Private Sub fcx_TableClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.TableMouseArgs) Handles fcx.TableClicked
        If fcx.ActiveObject Is Nothing Then
            PropertyGrid1.SelectedObject = fcx
            PropertyGrid1.Refresh()
        ElseIf fcx.ActiveObject.getType() = EObjectType.otBox Or fcx.ActiveObject.getType() = EObjectType.otArrow Or fcx.ActiveObject.getType() = EObjectType.otTable Then
            PropertyGrid1.SelectedObject = fcx.ActiveObject
            PropertyGrid1.Refresh()
        End If
        If e.button = MouseButtons.Middle Then
            EditDuplicate()
        End If
        fcx.Refresh()
    End Sub

    ''' <summary>
    ''' Keeps PropertyGrid1 in step when an arrow is clicked; there is no middle-button duplication
    ''' here.
    ''' </summary>
    Private Sub fcx_ArrowClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.ArrowMouseArgs) Handles fcx.ArrowClicked
        If fcx.ActiveObject Is Nothing Then
            PropertyGrid1.SelectedObject = fcx
            PropertyGrid1.Refresh()
        ElseIf fcx.ActiveObject.getType() = EObjectType.otBox Or fcx.ActiveObject.getType() = EObjectType.otArrow Or fcx.ActiveObject.getType() = EObjectType.otTable Then
            PropertyGrid1.SelectedObject = fcx.ActiveObject
            PropertyGrid1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' A click on the document shows the chart in the grid when no item is active, otherwise the
    ''' active box, arrow or table.
    ''' </summary>
    Private Sub fcx_DocClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.MousePosArgs) Handles fcx.DocClicked
        If fcx.ActiveObject Is Nothing Then
            PropertyGrid1.SelectedObject = fcx
            PropertyGrid1.Refresh()
        ElseIf fcx.ActiveObject.getType() = EObjectType.otBox Or fcx.ActiveObject.getType() = EObjectType.otArrow Or fcx.ActiveObject.getType() = EObjectType.otTable Then
            PropertyGrid1.SelectedObject = fcx.ActiveObject
            PropertyGrid1.Refresh()
        End If
    End Sub

#End Region

#Region "Track Bar Zoom Events"

    Private Sub trkZoom_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkZoom.Scroll
        ' The track bar value is passed straight to ZoomFactor; CShort throws OverflowException
        ' for values beyond the Short range.
        fcx.ZoomFactor = CShort(trkZoom.Value)
    End Sub

#End Region

#Region "Internal Functions"

    Private Sub mSaveMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Returns the full text of a file; on any failure ErrInfo receives the exception message and,
    ''' since no Return is reached, the function yields Nothing.
    ''' </summary>
    Public Function GetFileContents(ByVal FullPath As String, _
       Optional ByRef ErrInfo As String = "") As String
        'Purpose: Fetch the entire contents of a text file directly into a string
        Dim strContents As String
        Dim objReader As StreamReader
        Try
            ' StreamReader detects the encoding from a byte order mark and otherwise reads UTF-8.
            objReader = New StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch ex As Exception
            ErrInfo = ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Writes strData to FullPath, replacing any existing file, and returns True only when the
    ''' write and the close both completed.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False
        Dim objReader As StreamWriter
        Try
            ' This StreamWriter constructor overwrites rather than appends and writes UTF-8.
            objReader = New StreamWriter(FullPath)
            objReader.Write(strData)
            objReader.Close()
            bAns = True
        Catch Ex As Exception
            ' ErrInfo is passed ByRef, so the caller sees this message along with the False
            ' result.
            ErrInfo = Ex.Message
        End Try
        Return bAns
    End Function

    Private Sub fcxbar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fcxbar.Click

    End Sub

#End Region

End Class
