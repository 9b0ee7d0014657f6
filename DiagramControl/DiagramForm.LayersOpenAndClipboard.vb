' Adds layer-ordering commands, file loading, a row-and-column placement cursor, selection
' bounding-rectangle queries, and cut, copy and paste to the diagram control, all working on the
' fcx chart. Copy fills the shared clipboard list with clones of the selected boxes and of the
' boxes attached to their groups. It then rebuilds the selected arrows so they join the cloned
' boxes. Paste adds the clipboard objects to a chart, shifts them beside the old selection and
' then copies them again, so each paste works on fresh clones. The cursor methods share iLastX,
' iLastY and the step and limit fields, and RectPasteSelection is overwritten both by paste and by
' the rectangle queries.
Option Strict Off
Option Explicit On

Imports MindFusion.FlowChartX
Imports System.Collections
Imports Microsoft.Win32
Imports System.Drawing.Printing

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements System.Windows.Forms.IMessageFilter

#Region " Windows Form Designer generated code "

#End Region


    Public Sub LayerBringToFront()
        Me.Command("BringToFront")
    End Sub

    Public Sub LayerSendToBack()
        Me.Command("SendToBack")
    End Sub


    Public Sub FileOpen(ByVal sFileName As String)
        ' The chart is loaded first, and the remaining lines record the name for the save dialog
        ' and derive the folder. sFileName must contain a directory separator, or LastIndexOf
        ' yields -1 and Substring throws after the chart has already loaded. Example: C:\d\a.flc
        ' gives the path C:\d, without a trailing separator.
        Me.fcx.LoadFromFile(sFileName)
        Me.sfd.FileName = sFileName
        Me.sCurrentFile = sFileName
        Me.sCurrentPath = sCurrentFile.Substring(0, sCurrentFile.LastIndexOf(IO.Path.DirectorySeparatorChar))
        Me.fcx.Select()
    End Sub

    Public Sub NextLocation()
        ' Steps the placement cursor one column right and wraps to X 0 of the next row once X
        ' passes iLastMaxX. The check comes after the step, so an X equal to the limit is still
        ' used. Example: X 200, step 100 and limit 250 give 300, which wraps to X 0 and adds
        ' iLastSizeY to Y.
        iLastX += iLastSizeX
        If iLastX > iLastMaxX Then
            iLastX = 0
            iLastY += iLastSizeY
        End If
    End Sub


    Public Sub NextLocationEOL()
        ' Forces a new row whatever the current X, and keeps the stored step sizes.
        iLastX = 0
        iLastY = iLastY + iLastSizeY
    End Sub

    Public Sub NextLocationEOLVertical()
        ' Column counterpart of NextLocationEOL: Y returns to 0 and X moves one step right.
        iLastY = 0
        iLastX = iLastX + iLastSizeX
    End Sub

    Public Sub NextLocationXY(ByVal x As Integer, ByVal y As Integer)
        ' Works like NextLocation, but first stores x and y as the step sizes, which later calls
        ' to the other cursor methods keep using.
        iLastSizeX = x
        iLastSizeY = y
        iLastX += iLastSizeX
        If iLastX > iLastMaxX Then
            iLastX = 0
            iLastY += iLastSizeY
        End If
    End Sub

    Public Sub NextLocationVertical(ByVal x As Integer, ByVal y As Integer)
        ' Steps downward and wraps to the top of the next column once Y passes iLastMaxY, and x
        ' and y also become the stored step sizes. Example: Y 400, step 100 and limit 450 give
        ' 500, so Y becomes 0 and X grows by x.
        iLastSizeX = x
        iLastSizeY = y
        iLastY = iLastY + iLastSizeY
        If iLastY > iLastMaxY Then
            iLastX = iLastX + iLastSizeX
            iLastY = 0
        End If
    End Sub


    Private Sub clipCopy(ByVal src As FlowChart)
        ' Fills the shared clipboard list from src's selection; an empty selection leaves it
        ' empty. Order matters: attached group boxes go in first and the selection after them, so
        ' selection index i maps to clipboard index iSelectionStart plus i, which the arrow pass
        ' relies on.
        Dim bIgnoreArrows As Boolean = False
        clipboard.Clear()
        If src.Selection.Objects.Count = 0 Then Return

        ' X and Y start at a large sentinel so the first box becomes the minimum. Width and Height
        ' start at 0 and here collect the largest right and bottom edge coordinates, not extents
        ' measured from X and Y.
        Me.RectCopySelection.X = 1000000
        Me.RectCopySelection.Y = 1000000
        Me.RectCopySelection.Width = 0
        Me.RectCopySelection.Height = 0

        Dim b As Integer
        For b = 0 To src.Selection.Objects.Count - 1
            If TypeOf src.Selection.Objects(b) Is Box Then

                Dim curBox As Box = src.Selection.Objects(b)

                If curBox.BoundingRect.X < RectCopySelection.X Then RectCopySelection.X = curBox.BoundingRect.X
                If curBox.BoundingRect.Y < RectCopySelection.Y Then RectCopySelection.Y = curBox.BoundingRect.Y

                If curBox.BoundingRect.X + curBox.BoundingRect.Width > RectCopySelection.Width Then RectCopySelection.Width = curBox.BoundingRect.X + curBox.BoundingRect.Width
                If curBox.BoundingRect.Y + curBox.BoundingRect.Height > RectCopySelection.Height Then RectCopySelection.Height = curBox.BoundingRect.Y + curBox.BoundingRect.Height

                ' These set the default box colours and brush of fcx, not of src. Every selected
                ' box overwrites them, so the defaults end up matching the last selected box in
                ' selection order.
                Me.fcx.BoxFillColor = curBox.FillColor
                Me.fcx.BoxFrameColor = curBox.FrameColor
                Me.fcx.ShadowColor = curBox.ShadowColor
                Me.fcx.BoxBrush = curBox.Brush

            End If
        Next b

        Dim g As Group
        Dim a As Integer
        For b = 0 To src.Selection.Objects.Count - 1
            ' Boxes attached to a selected object's subordinate group are copied with it even when
            ' they are not selected themselves.
            If Not src.Selection.Objects(b).SubordinateGroup Is Nothing Then
                g = src.Selection.Objects(b).SubordinateGroup

                Dim objBox As Box

                ' Do things for all objects in that group
                For a = 0 To g.AttachedObjects.Count - 1
                    ' An attached box that is selected too is added once, with the selection.
                    If TypeOf g.AttachedObjects(a) Is Box AndAlso Not src.Selection.Objects.Contains(g.AttachedObjects(a)) Then
                        objBox = New Box(g.AttachedObjects(a))
                        clipboard.Add(g.AttachedObjects(a))
                    End If
                Next

            End If
        Next b

        ' Add selected objects to the clipboard, after the group members: selection index i is
        ' clipboard index iSelectionStart + i.
        Dim iSelectionStart As Integer = clipboard.Count
        For b = 0 To src.Selection.Objects.Count - 1
            clipboard.Add(src.Selection.Objects(b))
        Next b

        Dim o As ChartObject

        ' Boxes are replaced by clones here, so the clipboard never keeps the chart's own box
        ' instances. Arrows are rebuilt below, and objects of other types stay as the original
        ' instances.
        For b = 0 To clipboard.Count - 1
            o = clipboard(b)
            If Not o Is Nothing Then

                ' Special handling for boxes
                If TypeOf o Is Box Then
                    Dim no As New Box(o)
                    clipboard(b) = no
                End If

                If TypeOf o Is Table Then

                End If

            End If
        Next

        If Not bIgnoreArrows Then
            Dim invalidArrows As ArrayList = New ArrayList()
            Dim nvd_orig As ChartObject
            Dim nvd_dest As ChartObject
            Dim nvd_origidx, nvd_destidx As Integer
            Dim curArrow As Arrow

            ' Find arrows with deleted end-points
            For b = 0 To clipboard.Count - 1
                If TypeOf clipboard(b) Is Arrow Then
                    curArrow = clipboard(b)
                    ' A result of -1 is treated as an end outside the selection, and such arrows
                    ' are dropped. Otherwise the new arrow copies curArrow but is joined to the
                    ' clipboard entries at iSelectionStart plus each end's selection index, which
                    ' are the cloned boxes. Example: with two group members added first,
                    ' iSelectionStart is 2, so an origin at selection index 1 joins clipboard(3).
                    nvd_origidx = indexInSelection(src, curArrow.Origin)
                    nvd_destidx = indexInSelection(src, curArrow.Destination)

                    If ((nvd_origidx = -1) Or (nvd_destidx = -1)) Then
                        invalidArrows.Add(b)
                    Else
                        clipboard(b) = New Arrow(curArrow, clipboard(iSelectionStart + nvd_origidx), clipboard(iSelectionStart + nvd_destidx))
                    End If
                End If
            Next

            ' Remove invalid arrows
            Dim index As Integer
            ' Indices were recorded in ascending order, so removing from the highest down keeps
            ' the earlier ones valid: index 5 goes before index 2.
            For b = invalidArrows.Count - 1 To 0 Step -1
                index = CInt(invalidArrows(b))
                clipboard.RemoveAt(index)
            Next

        End If

    End Sub


    Private Sub clipCut()
        ' Copies the selection, then deletes the originals from the chart. The selection is
        ' snapshotted into to_del because it is cleared before deletion. A failed delete is
        ' swallowed, so the remaining objects are still removed.
        If Me.fcx.Selection.Objects.Count = 0 Then Return
        clipCopy(Me.fcx)
        Dim b As ChartObject
        Dim to_del As ChartObjectCollection = New ChartObjectCollection()
        For Each b In Me.fcx.Selection.Objects
            to_del.Add(b)
        Next b

        Me.fcx.Selection.Clear()
        For Each b In to_del
            Try
                Me.fcx.DeleteObject(b)
            Catch e As Exception
            End Try
        Next b

    End Sub

    Public Sub ClearSelection()
        Me.fcx.Selection.Clear()
    End Sub

    Public Function GetSelectedRectangle() As System.Drawing.Rectangle

        ' Returns the area covered by the selected boxes, with positive shadow offsets added,
        ' using RectPasteSelection as scratch storage and so overwriting what clipPaste stored
        ' there. The minimum pass must finish first, because the second pass measures Width and
        ' Height from the final X and Y. With no boxes selected the result has X and Y of 1000000
        ' and a size of 0.
        Me.RectPasteSelection.X = 1000000
        Me.RectPasteSelection.Y = 1000000
        Me.RectPasteSelection.Width = 0
        Me.RectPasteSelection.Height = 0

        Dim b As Integer
        For b = 0 To Me.fcx.Selection.Objects.Count - 1
            If TypeOf Me.fcx.Selection.Objects(b) Is Box Then

                Dim nvd As Box = Me.fcx.Selection.Objects(b)

                If nvd.ShadowOffsetX > 0 Then
                    If nvd.BoundingRect.X < Me.RectPasteSelection.X Then Me.RectPasteSelection.X = nvd.BoundingRect.X
                Else
                    ' For a shadow offset that is not positive, the candidate left edge is X minus
                    ' ShadowOffsetX, and a zero offset gives the plain X.
                    If nvd.BoundingRect.X - nvd.ShadowOffsetX < Me.RectPasteSelection.X Then Me.RectPasteSelection.X = nvd.BoundingRect.X - nvd.ShadowOffsetX
                End If

                If nvd.ShadowOffsetY > 0 Then
                    If nvd.BoundingRect.Y < Me.RectPasteSelection.Y Then Me.RectPasteSelection.Y = nvd.BoundingRect.Y
                Else
                    If nvd.BoundingRect.Y - nvd.ShadowOffsetY < Me.RectPasteSelection.Y Then Me.RectPasteSelection.Y = nvd.BoundingRect.Y - nvd.ShadowOffsetY
                End If

            End If
        Next b

        For b = 0 To Me.fcx.Selection.Objects.Count - 1
            If TypeOf Me.fcx.Selection.Objects(b) Is Box Then

                Dim nvd As Box = Me.fcx.Selection.Objects(b)

                If nvd.ShadowOffsetX > 0 Then
                    ' Example: boxes at X 10 with width 50 and at X 100 with width 20 and shadow
                    ' offset 5 give X 10 and Width 100 + 20 + 5 - 10 = 115.
                    If nvd.BoundingRect.X + nvd.BoundingRect.Width + nvd.ShadowOffsetX - Me.RectPasteSelection.X > Me.RectPasteSelection.Width Then Me.RectPasteSelection.Width = nvd.BoundingRect.X + nvd.BoundingRect.Width - Me.RectPasteSelection.X + nvd.ShadowOffsetX
                Else
                    If nvd.BoundingRect.X + nvd.BoundingRect.Width - Me.RectPasteSelection.X > Me.RectPasteSelection.Width Then Me.RectPasteSelection.Width = nvd.BoundingRect.X + nvd.BoundingRect.Width - Me.RectPasteSelection.X
                End If

                If nvd.ShadowOffsetY > 0 Then
                    If nvd.BoundingRect.Y + nvd.BoundingRect.Height + nvd.ShadowOffsetY - Me.RectPasteSelection.Y > Me.RectPasteSelection.Height Then Me.RectPasteSelection.Height = nvd.BoundingRect.Y + nvd.BoundingRect.Height - Me.RectPasteSelection.Y + nvd.ShadowOffsetY
                Else
                    If nvd.BoundingRect.Y + nvd.BoundingRect.Height - Me.RectPasteSelection.Y > Me.RectPasteSelection.Height Then Me.RectPasteSelection.Height = nvd.BoundingRect.Y + nvd.BoundingRect.Height - Me.RectPasteSelection.Y
                End If

            End If
        Next b

        Dim RectSelection As System.Drawing.Rectangle

        ' Math.Round with 0 digits rounds halves to the even neighbour, so 2.5 becomes 2 and 3.5
        ' becomes 4, before the value is stored as an Integer.
        RectSelection.X = Math.Round(Me.RectPasteSelection.X, 0)
        RectSelection.Y = Math.Round(Me.RectPasteSelection.Y, 0)
        RectSelection.Width = Math.Round(Me.RectPasteSelection.Width, 0)
        RectSelection.Height = Math.Round(Me.RectPasteSelection.Height, 0)

        Console.WriteLine(RectSelection.X)
        Console.WriteLine(RectSelection.Y)
        Console.WriteLine(RectSelection.Width)
        Console.WriteLine(RectSelection.Height)


        Return RectSelection
    End Function

    Public Function GetBoundingRectangle() As System.Drawing.Rectangle

        ' Same calculation as GetSelectedRectangle, but over every object in the chart rather than
        ' only the selection. A chart without boxes yields X and Y of 1000000 and a size of 0.
        Me.RectPasteSelection.X = 1000000
        Me.RectPasteSelection.Y = 1000000
        Me.RectPasteSelection.Width = 0
        Me.RectPasteSelection.Height = 0


        Dim b As Integer
        For b = 0 To Me.fcx.Objects.Count - 1
            If TypeOf Me.fcx.Objects(b) Is Box Then

                Dim nvd As Box = Me.fcx.Objects(b)

                If nvd.ShadowOffsetX > 0 Then
                    If nvd.BoundingRect.X < Me.RectPasteSelection.X Then Me.RectPasteSelection.X = nvd.BoundingRect.X
                Else
                    If nvd.BoundingRect.X - nvd.ShadowOffsetX < Me.RectPasteSelection.X Then Me.RectPasteSelection.X = nvd.BoundingRect.X - nvd.ShadowOffsetX
                End If

                If nvd.ShadowOffsetY > 0 Then
                    If nvd.BoundingRect.Y < Me.RectPasteSelection.Y Then Me.RectPasteSelection.Y = nvd.BoundingRect.Y
                Else
                    If nvd.BoundingRect.Y - nvd.ShadowOffsetY < Me.RectPasteSelection.Y Then Me.RectPasteSelection.Y = nvd.BoundingRect.Y - nvd.ShadowOffsetY
                End If

            End If
        Next b

        For b = 0 To Me.fcx.Objects.Count - 1
            If TypeOf Me.fcx.Objects(b) Is Box Then

                Dim nvd As Box = Me.fcx.Objects(b)

                If nvd.ShadowOffsetX > 0 Then
                    If nvd.BoundingRect.X + nvd.BoundingRect.Width + nvd.ShadowOffsetX - Me.RectPasteSelection.X > Me.RectPasteSelection.Width Then Me.RectPasteSelection.Width = nvd.BoundingRect.X + nvd.BoundingRect.Width - Me.RectPasteSelection.X + nvd.ShadowOffsetX
                Else
                    If nvd.BoundingRect.X + nvd.BoundingRect.Width - Me.RectPasteSelection.X > Me.RectPasteSelection.Width Then Me.RectPasteSelection.Width = nvd.BoundingRect.X + nvd.BoundingRect.Width - Me.RectPasteSelection.X
                End If

                If nvd.ShadowOffsetY > 0 Then
                    If nvd.BoundingRect.Y + nvd.BoundingRect.Height + nvd.ShadowOffsetY - Me.RectPasteSelection.Y > Me.RectPasteSelection.Height Then Me.RectPasteSelection.Height = nvd.BoundingRect.Y + nvd.BoundingRect.Height - Me.RectPasteSelection.Y + nvd.ShadowOffsetY
                Else
                    If nvd.BoundingRect.Y + nvd.BoundingRect.Height - Me.RectPasteSelection.Y > Me.RectPasteSelection.Height Then Me.RectPasteSelection.Height = nvd.BoundingRect.Y + nvd.BoundingRect.Height - Me.RectPasteSelection.Y
                End If

            End If
        Next b

        Dim RectSelection As System.Drawing.Rectangle

        RectSelection.X = Math.Round(Me.RectPasteSelection.X, 0)
        RectSelection.Y = Math.Round(Me.RectPasteSelection.Y, 0)
        RectSelection.Width = Math.Round(Me.RectPasteSelection.Width, 0)
        RectSelection.Height = Math.Round(Me.RectPasteSelection.Height, 0)

        Console.WriteLine(RectSelection.X)
        Console.WriteLine(RectSelection.Y)
        Console.WriteLine(RectSelection.Width)
        Console.WriteLine(RectSelection.Height)


        Return RectSelection
    End Function


    Private Sub clipPaste(ByVal target As FlowChart)
        ' Adds the clipboard objects to target, places them beside the previously selected boxes
        ' and selects them. RectPasteSelection is measured from target's selection, without
        ' shadows, before that selection is cleared, and it sets the shift for the pasted boxes.
        Me.RectPasteSelection.X = 1000000
        Me.RectPasteSelection.Y = 1000000
        Me.RectPasteSelection.Width = 0
        Me.RectPasteSelection.Height = 0

        Dim b As Integer
        For b = 0 To target.Selection.Objects.Count - 1
            If TypeOf target.Selection.Objects(b) Is Box Then
                Dim no As Box = target.Selection.Objects(b)
                If no.BoundingRect.X < Me.RectPasteSelection.X Then Me.RectPasteSelection.X = no.BoundingRect.X
                If no.BoundingRect.Y < Me.RectPasteSelection.Y Then Me.RectPasteSelection.Y = no.BoundingRect.Y
            End If
        Next b


        For b = 0 To target.Selection.Objects.Count - 1
            If TypeOf target.Selection.Objects(b) Is Box Then
                Dim no As Box = target.Selection.Objects(b)
                If no.BoundingRect.X + no.BoundingRect.Width - Me.RectPasteSelection.X > Me.RectPasteSelection.Width Then Me.RectPasteSelection.Width = no.BoundingRect.X + no.BoundingRect.Width - Me.RectPasteSelection.X
                If no.BoundingRect.Y + no.BoundingRect.Height - Me.RectPasteSelection.Y > Me.RectPasteSelection.Height Then Me.RectPasteSelection.Height = no.BoundingRect.Y + no.BoundingRect.Height - Me.RectPasteSelection.Y
            End If
        Next b

        ' The old selection is cleared even when the clipboard is empty, so an empty paste still
        ' deselects.
        target.Selection.Clear()
        If clipboard.Count = 0 Then Return

        Dim o As ChartObject
        ' Nodes are added before arrows, so each arrow's end nodes are already in the chart. The
        ' property grid is pointed at each node in turn and ends on the last one.
        For Each o In clipboard
            If TypeOf (o) Is Node Then
                target.Add(o)
                target.Selection.AddObject(o)

                Me.PropertyGrid1.SelectedObject = o

            End If
        Next
        For Each o In clipboard
            If TypeOf (o) Is Arrow Then
                target.Add(o)
                target.Selection.AddObject(o)
            End If
        Next

        Dim maxwidth As Integer
        For Each o In clipboard
            If TypeOf (o) Is Node Then
                Dim co As Node
                co = o
                Dim bbox As New RectangleF
                bbox = co.BoundingRect
                If bbox.Width > maxwidth Then
                    maxwidth = bbox.Width
                End If
            End If
        Next

        For Each o In clipboard
            If TypeOf (o) Is Node Then
                Dim co As Node
                co = o
                Dim bbox As New RectangleF
                bbox = co.BoundingRect
                If TypeOf (co) Is Box Then
                    If Me.clipboard.Count = 1 Then
                        ' A wide selection pushes the paste below it, and a tall or square one
                        ' pushes it to the right. Example: a selection 200 wide and 50 high moves
                        ' each pasted box down by 50. If the old selection had no boxes, Width and
                        ' Height are 0 and nothing moves.
                        If Me.RectPasteSelection.Width > Me.RectPasteSelection.Height Then
                            bbox.Offset(0, Me.RectPasteSelection.Height)
                        Else
                            bbox.Offset(Me.RectPasteSelection.Width, 0)
                        End If
                    Else
                        If Me.RectPasteSelection.Width > Me.RectPasteSelection.Height Then
                            bbox.Offset(0, Me.RectPasteSelection.Height)
                        Else
                            bbox.Offset(Me.RectPasteSelection.Width, 0)
                        End If
                    End If

                    ' bbox is a RectangleF value, so Offset changed only this local copy until it
                    ' is assigned back here.
                    co.BoundingRect = bbox
                End If


            End If

            If TypeOf (o) Is Arrow Then
                Dim cp As Arrow
                cp = o
                Dim pt As PointF

                ' Only the inner control points move, by 10 in each direction; the first and last
                ' are skipped, and an arrow with just two points is left unchanged.
                ' UpdateFromPoints then applies the changed points.
                For i As Integer = 1 To cp.ControlPoints.Count - 2
                    pt = cp.ControlPoints(i)
                    cp.ControlPoints(i) = New PointF(pt.X + 10, pt.Y + 10)
                Next

                cp.UpdateFromPoints()

            End If

        Next

        ' Copying the pasted objects, which are now target's selection, refills the clipboard with
        ' new clones. The next paste therefore adds new objects instead of these same instances,
        ' and it lands beside this paste. This also resets the chart's default box colours.
        clipCopy(target)
    End Sub

End Class
