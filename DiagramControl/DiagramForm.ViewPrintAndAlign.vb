' Wraps the FlowChartX chart held in fcx with commands for image export, printing, view toggles,
' edit actions and layout of selected boxes and tables. The export methods swap DocExtents for a
' requested region just long enough for CreateBmpFromChart to render it. Afterwards they put the
' extents back and re-run the same fit sequence as ViewZoomToFit. The layout methods walk
' fcx.Objects or fcx.Selection.Objects, act only on Box and Table items, and write changes back
' through BoundingRect or Resize. Several of them clear the selection at the end, so a command
' that checks Selected afterwards finds nothing until the user selects again.
Option Explicit On 

Imports ICSharpCode.TextEditor

Imports System
Imports System.IO
Imports System.Xml.Serialization
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging


Imports MindFusion.FlowChartX
Imports ActiproSoftware.UIStudio
Imports ActiproSoftware.UIStudio.Dock
Imports ActiproSoftware.UIStudio.TabStrip
Imports ActiproSoftware.SyntaxEditor
Imports ActiproSoftware.Products.Parsing
Imports ActiproSoftware.UIStudio.ExplorerBar
Imports ActiproSoftware.Products.Awk
Imports ActiproSoftware.Products.Awk.SyntaxEditor
Imports ActiproSoftware.Products.Language
Imports ActiproSoftware.Products.Lexing
Imports ActiproSoftware.Products.Lexing.HtmlXml
Imports ActiproSoftware.Products.Lexing.Xml
Imports ActiproSoftware.Products.SyntaxEditor


Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements IMessageFilter

    ''' <summary>
    ''' Declares the GDI DeleteObject call from gdi32. GetImage uses it to release the GDI bitmap
    ''' handle made by GetHbitmap, which the garbage collector does not free.
    ''' </summary>
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Boolean

    ''' <summary>
    ''' Renders only the region X, Y, Width, Height to a JPEG file at Filename. The Finally block
    ''' restores the extents and re-fits the view even when Save throws, so the on-screen chart ends
    ''' as it was before the export.
    ''' </summary>
    Public Sub SaveImageRectangle(ByVal X As Single, ByVal Y As Single, ByVal Width As Single, ByVal Height As Single, ByVal Filename As String)
        Dim bmpFC As Bitmap, recBounds As RectangleF

        ' The current extents are kept so the Finally block can restore them after rendering.
        recBounds = fcx.DocExtents
        fcx.DocExtents = New RectangleF(X, Y, Width, Height)
        bmpFC = fcx.CreateBmpFromChart()
        Try
            bmpFC.Save(Filename, ImageFormat.Jpeg)
        Finally

            ' Extents are put back before the zoom and fit calls, so those calls start from the
            ' chart's own extents rather than from the exported region.
            fcx.DocExtents = recBounds
            fcx.ZoomToFit()
            fcx.ZoomFactor = 100
            fcx.FitDocToObjects(5)

            fcx.Refresh()

            ' The bitmap is released once the write is over, whether it worked or not. The caller
            ' gets the file, not the image.
            bmpFC.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fits the view, fits the document to its objects with argument 5, and repaints. The export
    ''' methods end with these same steps.
    ''' </summary>
    Public Sub ViewZoomToFit()
        fcx.ZoomToFit()
        fcx.FitDocToObjects(5)
        fcx.Refresh()
    End Sub

    ''' <summary>
    ''' Returns a snapshot of the whole chart as an Image that the caller owns.
    ''' </summary>
    Public Function GetImage() As Image
        Dim im, tmp As Image

        ' BitmapCopy is given a rectangle that starts one pixel in from the top-left corner and
        ' runs to the far edges. For a 200 by 100 render that is X 1, Y 1, width 199, height 99.
        Dim rc As New Rectangle()
        rc.X = 1
        rc.Y = 1
        Dim bmp1 As Bitmap = fcx.CreateBmpFromChart
        rc.Width = bmp1.Width - 1
        rc.Height = bmp1.Height - 1
        Dim bmpCopy As Bitmap = BitmapCopy(bmp1, rc)
        ' The first render is disposed as soon as the copy exists, and bmp1 then refers to the
        ' copy.
        bmp1.Dispose()
        bmp1 = bmpCopy

        ' The result is rebuilt through a GDI handle. Image.FromHbitmap builds a new image from
        ' it, then the handle is deleted and the copy disposed, so only the returned image is left
        ' to dispose.
        Dim hBmp As IntPtr = bmp1.GetHbitmap
        tmp = Image.FromHbitmap(hBmp)
        DeleteObject(hBmp)
        bmp1.Dispose()
        Return tmp
    End Function

    ''' <summary>
    ''' Works like SaveImageRectangle but returns the rendered region instead of writing a file, and
    ''' the caller must dispose the bitmap. Anti-aliasing is set to HighQuality before rendering and
    ''' stays at that setting afterwards.
    ''' </summary>
    Public Function GetBitmapRectangle(ByVal X As Single, ByVal Y As Single, ByVal Width As Single, ByVal Height As Single) As Bitmap
        Dim bmpFC As Bitmap, recBounds As RectangleF

        recBounds = fcx.DocExtents

        fcx.AntiAlias = Drawing2D.SmoothingMode.HighQuality
        fcx.Refresh()

        fcx.DocExtents = New RectangleF(X, Y, Width, Height)
        bmpFC = fcx.CreateBmpFromChart()

        fcx.DocExtents = recBounds
        fcx.ZoomToFit()
        fcx.ZoomFactor = 100
        fcx.FitDocToObjects(5)

        fcx.Refresh()

        Return bmpFC
    End Function

    'Save show image into Bitmap
    Public Function GetBitmapRectangleXY(ByVal X As Single, ByVal Y As Single, ByVal Width As Single, ByVal Height As Single) As Bitmap
        ' Renders the region the same way as GetBitmapRectangle, and the caller owns the returned
        ' bitmap.
        Dim bmpFC As Bitmap, recBounds As RectangleF, recBounds2 As RectangleF
        recBounds = fcx.DocExtents
        ' Both variables hold the extents from before the call.
        recBounds2 = fcx.DocExtents

        fcx.AntiAlias = Drawing2D.SmoothingMode.HighQuality
        fcx.Refresh()

        fcx.DocExtents = New RectangleF(X, Y, Width, Height)
        bmpFC = fcx.CreateBmpFromChart

        fcx.DocExtents = recBounds2
        fcx.ZoomToFit()
        fcx.ZoomFactor = 100
        fcx.FitDocToObjects(5)
        fcx.AntiAlias = Drawing2D.SmoothingMode.HighQuality

        ' Assigning recBounds after the fit calls makes DocExtents end equal to the extents held
        ' at entry, whatever the fit steps set. GetBitmapRectangle ends after FitDocToObjects
        ' instead.
        fcx.DocExtents = recBounds
        fcx.Refresh()

        Return bmpFC
    End Function

    'Explorer
    Public Sub FileExplore()
    End Sub

    Public Function GetCurrentPath() As String
        GetCurrentPath = sCurrentPath
    End Function

    Public Function GetFilename() As String
        GetFilename = sCurrentFile
    End Function

    'File Option Functions
    Public Sub FilePrint()
        fcx.Print()
    End Sub
    Public Sub FilePrintPreview()
        fcx.PrintPreview()
    End Sub

    ''' <summary>
    ''' Flips ShowGrid, so two calls in a row restore the original state.
    ''' </summary>
    Public Sub ViewGrid()
        If fcx.ShowGrid = True Then
            fcx.ShowGrid = False
        Else
            fcx.ShowGrid = True
        End If
    End Sub
    ''' <summary>
    ''' Flips AlignToGrid the same way ViewGrid flips ShowGrid.
    ''' </summary>
    Public Sub ViewSnapTo()
        If fcx.AlignToGrid = True Then
            fcx.AlignToGrid = False
        Else
            fcx.AlignToGrid = True
        End If
    End Sub

    'Edit
    Public Sub EditUndo()
    End Sub
    Public Sub EditCopy()
        clipCopy(fcx)
    End Sub
    Public Sub EditCut()
        clipCut()
    End Sub

    ''' <summary>
    ''' Maps a command name to an EBehavior value. "Relations" and "Table" both select
    ''' TableRelations. Any other string, including Nothing, leaves the current behavior unchanged.
    ''' </summary>
    Public Sub SetBehavior(ByVal sBehavior As String)
        Select Case sBehavior
            Case "Modify"
                fcx.Behavior = EBehavior.Modify
            Case "Shape"
                fcx.Behavior = EBehavior.CreateBox
            Case "Connector"
                fcx.Behavior = EBehavior.CreateArrow
            Case "Flow"
                fcx.Behavior = EBehavior.FlowChart
            Case "Relations"
                fcx.Behavior = EBehavior.TableRelations
            Case "Table"
                fcx.Behavior = EBehavior.TableRelations
        End Select
    End Sub

    'Shapes
    Public Sub SetShapeRotate()
        ' Acts only on the current selection. Each selected box steps its rotation back by 90
        ' degrees: 0 becomes 270, 270 becomes 180, 180 becomes 90 and 90 becomes 0.
        Dim dShapeWidth As Integer
        Dim dShapeHeight As Integer
        ' Any exception ends the loop silently, and boxes handled before it keep their changes.
        Try
            Dim cntr As Integer
            For cntr = 0 To fcx.Selection.Objects.Count - 1
                If TypeOf fcx.Selection.Objects(cntr) Is MindFusion.FlowChartX.Box Then
                    Dim boxes As Box = fcx.Selection.Objects(cntr)
                    'Now rotate the boxes
                    dShapeWidth = boxes.BoundingRect.Width
                    dShapeHeight = boxes.BoundingRect.Height
                    ' An angle other than these four keeps its rotation, but its width and height
                    ' are still swapped below.
                    Select Case boxes.ShapeRotation
                        Case 0
                            boxes.ShapeRotation = 270
                        Case 90
                            boxes.ShapeRotation = 0
                        Case 180
                            boxes.ShapeRotation = 90
                        Case 270
                            boxes.ShapeRotation = 180
                    End Select
                    ' Width and height are swapped to match the quarter turn, so a 120 by 40 box
                    ' becomes 40 by 120. Both sizes were stored as Integer, so fractional sizes
                    ' are rounded before the resize.
                    boxes.Resize(dShapeHeight, dShapeWidth)
                End If
            Next
        Catch e As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scans every object in the chart, not just the selection, and moves the top-left corner of
    ''' each selected box or table to X, Y while keeping its size. Several selected items therefore
    ''' end up stacked at the same point.
    ''' </summary>
    Public Sub SetShapeLocation(ByVal X As Single, ByVal Y As Single)
        Dim cntr As Integer
        For cntr = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Box Then
                Dim boxes As Box = fcx.Objects(cntr)
                If boxes.Selected = True Then
                    Dim rect As RectangleF = boxes.BoundingRect
                    rect.X = X
                    rect.Y = Y
                    boxes.BoundingRect = rect
                End If
            End If
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Table Then
                Dim tables As Table = fcx.Objects(cntr)
                If tables.Selected = True Then
                    Dim rect As RectangleF = tables.BoundingRect
                    rect.X = X
                    rect.Y = Y
                    tables.BoundingRect = rect
                End If
            End If
        Next

        ' Clearing the selection here means a following layout command that checks Selected has
        ' nothing to act on.
        fcx.Selection.Clear()
    End Sub

    ''' <summary>
    ''' Near, Far and Center set the horizontal Alignment of each selected box's StringFormat, and
    ''' the V-prefixed names set the vertical LineAlignment. Any other string changes nothing, but
    ''' the selection is still cleared at the end.
    ''' </summary>
    Public Sub SetShapeTextFormat(ByVal format As String)
        Dim cntr As Integer
        For cntr = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Box Then
                Dim boxes As Box = fcx.Objects(cntr)
                If boxes.Selected = True Then
                    If format = "Near" Then
                        boxes.TextFormat.Alignment = StringAlignment.Near
                    End If
                    If format = "Far" Then
                        boxes.TextFormat.Alignment = StringAlignment.Far
                    End If
                    If format = "Center" Then
                        boxes.TextFormat.Alignment = StringAlignment.Center
                    End If
                    If format = "VNear" Then
                        boxes.TextFormat.LineAlignment = StringAlignment.Near
                    End If
                    If format = "VFar" Then
                        boxes.TextFormat.LineAlignment = StringAlignment.Far
                    End If
                    If format = "VCenter" Then
                        boxes.TextFormat.LineAlignment = StringAlignment.Center
                    End If
                End If
            End If
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Table Then
                Dim tables As Table = fcx.Objects(cntr)
                If tables.Selected = True Then
                End If
            End If
        Next
        fcx.Selection.Clear()
    End Sub

    ''' <summary>
    ''' Moves each selected box or table so its left edge sits at X = 0, no matter where DocExtents
    ''' begins. Width and Y are kept, and SetShapeAlignTop does the same for Y.
    ''' </summary>
    Public Sub SetShapeAlignLeft()
        Dim cntr As Integer
        For cntr = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Box Then
                Dim boxes As Box = fcx.Objects(cntr)
                If boxes.Selected = True Then
                    Dim rect As RectangleF = boxes.BoundingRect
                    rect.X = 0
                    boxes.BoundingRect = rect
                End If
            End If
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Table Then
                Dim tables As Table = fcx.Objects(cntr)
                If tables.Selected = True Then
                    Dim rect As RectangleF = tables.BoundingRect
                    rect.X = 0
                    tables.BoundingRect = rect
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Places the right edge of each selected item on DocExtents.Right. With Right at 500 and a
    ''' width of 80, X becomes 420.
    ''' </summary>
    Public Sub SetShapeAlignRight()
        Dim cntr As Integer
        For cntr = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Box Then
                Dim boxes As Box = fcx.Objects(cntr)
                If boxes.Selected = True Then
                    Dim rect As RectangleF = boxes.BoundingRect
                    rect.X = fcx.DocExtents.Right - rect.Width
                    boxes.BoundingRect = rect
                End If
            End If
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Table Then
                Dim tables As Table = fcx.Objects(cntr)
                If tables.Selected = True Then
                    Dim rect As RectangleF = tables.BoundingRect
                    rect.X = fcx.DocExtents.Right - rect.Width
                    tables.BoundingRect = rect
                End If
            End If
        Next
    End Sub
    Public Sub SetShapeAlignTop()
        Dim cntr As Integer
        For cntr = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Box Then
                Dim boxes As Box = fcx.Objects(cntr)
                If boxes.Selected = True Then
                    Dim rect As RectangleF = boxes.BoundingRect
                    rect.Y = 0
                    boxes.BoundingRect = rect
                End If
            End If
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Table Then
                Dim tables As Table = fcx.Objects(cntr)
                If tables.Selected = True Then
                    Dim rect As RectangleF = tables.BoundingRect
                    rect.Y = 0
                    tables.BoundingRect = rect
                End If
            End If
        Next
    End Sub
    Public Sub SetShapeAlignBottom()
        Dim cntr As Integer
        For cntr = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Box Then
                Dim boxes As Box = fcx.Objects(cntr)
                If boxes.Selected = True Then
                    Dim rect As RectangleF = boxes.BoundingRect
                    ' The bottom edge is placed on the bottom edge of the document extents. For
                    ' example, Bottom 300 and box height 40 give Y = 260.
                    rect.Y = fcx.DocExtents.Bottom - rect.Height
                    boxes.BoundingRect = rect
                End If
            End If
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Table Then
                Dim tables As Table = fcx.Objects(cntr)
                If tables.Selected = True Then
                    Dim rect As RectangleF = tables.BoundingRect
                    rect.Y = fcx.DocExtents.Bottom - rect.Height
                    tables.BoundingRect = rect
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Width works as a divisor of the document width, and 16 is subtracted from the result. All
    ''' selected boxes and tables get the same width, and their position and height are kept.
    ''' </summary>
    Public Sub SetShapeWidth(ByVal Width As Single)
        Dim cntr As Integer
        Dim setWidth As Integer = 16
        For cntr = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Box Then
                Dim boxes As Box = fcx.Objects(cntr)
                If boxes.Selected = True Then
                    Dim rect As RectangleF = boxes.BoundingRect
                    ' With a DocExtents width of 800 and a Width of 4, 800 / 4 − 16 gives 184.
                    ' Math.Round sends halves to the even neighbour, so 184.5 becomes 184. A Width
                    ' of 0 makes the Single division give infinity rather than raise an error.
                    rect.Width = Math.Round(fcx.DocExtents.Width / Width - setWidth, 0)
                    boxes.BoundingRect = rect
                End If
            End If
            If TypeOf fcx.Objects(cntr) Is MindFusion.FlowChartX.Table Then
                Dim tables As Table = fcx.Objects(cntr)
                If tables.Selected = True Then
                    Dim rect As RectangleF = tables.BoundingRect
                    rect.Width = Math.Round(fcx.DocExtents.Width / Width - setWidth, 0)
                    tables.BoundingRect = rect
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Resizes each selected box to fit its text length and each selected table to fit its row
    ''' count. The sizes pass through sWidth and sHeight, and any exception ends the loop silently.
    ''' </summary>
    Public Sub SetShapeAutoWidth()
        Dim cntr As Integer
        Try
            For cntr = 0 To fcx.Selection.Objects.Count - 1
                If TypeOf fcx.Selection.Objects(cntr) Is MindFusion.FlowChartX.Box Then
                    Dim boxes As Box = fcx.Selection.Objects(cntr)
                    ' Width grows by 4 per character from a base of 32. For example, 20 characters
                    ' give 112.
                    sWidth = boxes.Text.Length * 4 + 32
                    ' Height adds 16 for each rounded multiple of 80 characters, and rounding
                    ' sends halves to even. For example, 20 characters give 32, 40 characters also
                    ' give 32, and 120 characters give 64.
                    sHeight = (Math.Round(boxes.Text.Length / 80)) * 16 + 32

                    ' Widths are raised to the next multiple of 32 up to 256, so 112 becomes 128.
                    ' Wider results, such as 512 for 120 characters, match no case and stay as
                    ' computed.
                    Select Case sWidth
                        Case 0 To 32
                            sWidth = 32
                        Case 33 To 64
                            sWidth = 64
                        Case 65 To 96
                            sWidth = 96
                        Case 97 To 128
                            sWidth = 128
                        Case 129 To 160
                            sWidth = 160
                        Case 161 To 192
                            sWidth = 192
                        Case 193 To 224
                            sWidth = 224
                        Case 225 To 256
                            sWidth = 256
                    End Select
                    boxes.Resize(sWidth, sHeight)
                End If
                If TypeOf fcx.Selection.Objects(cntr) Is MindFusion.FlowChartX.Table Then
                    Dim tables As Table = fcx.Selection.Objects(cntr)
                    ' Tables get a fixed width of 128 and 17 per row, so a table with 5 rows
                    ' becomes 128 by 85.
                    sWidth = 128
                    sHeight = tables.RowsCount * 17

                    tables.Resize(sWidth, sHeight)
                End If
            Next
        Catch e As Exception

        End Try
    End Sub

End Class
