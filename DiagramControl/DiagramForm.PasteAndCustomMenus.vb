' Implements the diagram control's paste, clear, duplicate and select-all commands, builds and
' dispatches its custom main menu, and registers file types for the application. EditPaste turns
' text on the system clipboard into boxes, one per tab-separated cell or one per line, and turns a
' clipboard bitmap into a picture box. Placement uses the shared cursor fields iLastX and iLastY,
' which NextLocationXY and NextLocationEOL advance, together with the last-size fields iLastSizeX
' and iLastSizeY. PasteSpecial instead re-adds chart objects held in the control's own clipboard
' collection. CustomMenuCreate wires every item to the one handler CustomMenu_Click, which
' dispatches on the item's caption, so captions and the handler's cases must stay in step.
Option Explicit On 

Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports MindFusion.FlowChartX

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements IMessageFilter

    Public Sub EditPaste()
        Dim dataafterpasting As IDataObject = System.Windows.Forms.Clipboard.GetDataObject()
        ' Every paste starts from a 96 by 96 cell size. The anti-alias, box style and gradient
        ' brush settings are set on the whole chart, not on a single box, so they also carry over
        ' to boxes created later.
        iLastSizeX = 96
        iLastSizeY = 96
        fcx.AntiAlias = SmoothingMode.AntiAlias
        fcx.BoxStyle = EBoxStyle.Custom
        fcx.BoxBrush = New MindFusion.FlowChartX.LinearGradientBrush(Color.Yellow, Color.BurlyWood)


        '''''''''''''''''''''''''' Paste Table/Box object ''''''''''''''''''''''''''''''''''''
        If dataafterpasting.GetDataPresent(System.Windows.Forms.DataFormats.Text) Then

            Dim i As Integer = 1
            Dim s As String
            s = dataafterpasting.GetData(DataFormats.Text).ToString()
            Dim b As Box

            ' The text is split on carriage returns only. For CRLF text, every line after the
            ' first keeps a leading line feed, which shifts the tab positions tested below by one.
            Dim lines As Object() = CStr(s).Split(Chr(13))
            For i = 0 To lines.Length - 1
                Dim s2 As String
                s2 = CType(lines(i), String)
                ' s2 is the line with all tabs, CR and LF removed and trimmed. It decides whether
                ' the line is blank and becomes the text of a single-box line.
                s2 = Trim(s2.Replace(Chr(9), "").Replace(Chr(13), "")).Replace(Chr(10), "")

                Dim c As Integer = s2.Length
                ' A line that is empty after cleaning creates nothing and only moves the cursor to
                ' a new row (the Else branch at the end).
                If (c >= 1) Then
                    Dim v As Object
                    Select Case c
                        Case -32
                            iLastSizeX = 32
                            iLastSizeY = 32
                        Case -167
                            iLastSizeX = 96
                            iLastSizeY = 96
                    End Select

                    Dim src As String
                    src = CType(lines(i), String)
                    Dim index As Integer = src.IndexOf(vbTab)


                    ' Only a tab at character index 2 or later of the raw line makes the line a
                    ' row of cells. A line whose first tab is at index 0 or 1, such as "\n\tText"
                    ' after the first line, is treated as one indented box in the Else branch.
                    If index > 1 Then
                        Dim parts As Object() = lines(i).Split(vbTab)
                        If parts.GetLength(0) = 0 Then
                            NextLocationXY(iLastSizeX, iLastSizeY)
                        ElseIf parts.Length > 0 Then
                            Dim i2 As Integer
                            Dim s3 As String
                            c = 0
                            ' Each non-empty cell becomes one box. Empty cells from consecutive
                            ' tabs are skipped without moving the cursor, so they leave no gap in
                            ' the row.
                            For i2 = 0 To parts.Length - 1
                                If String.Copy(parts(i2)).Length > 0 Then
                                    s3 = CType(parts(i2), String)
                                    If s3.Length > 0 Then
                                        ' Shape template 33 is used for every pasted text box. The
                                        ' box is created at a screen-relative spot with the
                                        ' previous size, then resized and moved to the cursor
                                        ' below.
                                        fcx.ShapeTemplate = ShapeTemplate.Shapes(33)
                                        b = fcx.CreateBox(GetRelativeScreenX(10), GetRelativeScreenY(10), iLastSizeX, iLastSizeY)
                                        b.Text = LTrim(LTrim(s3.Replace(Chr(9), "").Replace(Chr(13), "").Replace(Chr(10), "")))
                                        b.ToolTip = b.Text
                                        b.ShadowOffsetX = 2
                                        b.ShadowOffsetY = 3
                                        ' Cell sizing: the default is 60 by 29, the first column
                                        ' is 190 wide, and every cell on the first line is 96
                                        ' high. Text length overrides both values. For example, a
                                        ' 60-character cell becomes 320 by 120, and a
                                        ' 200-character cell becomes 570 by 120.
                                        iLastSizeX = 60
                                        iLastSizeY = 29
                                        If i2 = 0 Then
                                            iLastSizeX = 190
                                        End If
                                        If i = 0 Then
                                            iLastSizeY = 96
                                        End If
                                        v = b.Text.Length
                                        Select Case v
                                            Case 0 To 47
                                            Case 48 To 128
                                                iLastSizeX = 320
                                                iLastSizeY = 120
                                            Case 129 To 2048
                                                iLastSizeX = 570
                                                iLastSizeY = 120
                                        End Select
                                        b.Resize(iLastSizeX * 1, iLastSizeY * 1)
                                        b.Move(iLastX, iLastY)
                                    End If
                                    ' The cursor advances by the size just given to this cell, so
                                    ' the next cell is laid out after it.
                                    NextLocationXY(iLastSizeX, iLastSizeY)
                                End If
                            Next
                            ' Ends the row once all cells of the line are placed.
                            NextLocationEOL()
                        End If
                    Else
                        ' Single-box line: the whole cleaned line becomes one box whose size
                        ' depends on the text length.
                        fcx.ShapeTemplate = ShapeTemplate.Shapes(33)
                        b = fcx.CreateBox(GetRelativeScreenX(10), GetRelativeScreenY(10), iLastSizeX, iLastSizeY)
                        b.Text = LTrim(LTrim(s2.Replace(Chr(9), "").Replace(vbCrLf, "")))
                        iLastSizeX = 120
                        iLastSizeY = 16
                        ' The width is 4 pixels per character plus 55. For example, 10 characters
                        ' give 95, which the Select below rounds up to 96.
                        sWidth = b.Text.Length * 4 + 32 + 23
                        ' The height gets 16 pixels per 80 characters plus 8. Math.Round rounds
                        ' halves to even, so 40 characters give 0.5, which rounds to 0 for a
                        ' height of 8, and 120 characters give 1.5, which rounds to 2 for a height
                        ' of 40.
                        sHeight = Math.Round(b.Text.Length / 80, 0) * 16 + 8
                        ' Widths up to 256 are rounded up to the next multiple of 32. Wider values
                        ' keep their width and get a fixed height instead. For example, 60
                        ' characters give a width of 295, which keeps that width with height 50.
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
                            Case 257 To 512
                                sHeight = 50
                            Case 512 To 2048
                                sHeight = 75
                        End Select

                        iLastSizeX = CInt(sWidth)
                        iLastSizeY = CInt(sHeight)


                        ' Leading-tab indentation: each consecutive tab at raw character positions
                        ' 1 through 5 advances the cursor by one box size, for up to five steps.
                        ' Checking stops at the first position that is not a tab.
                        If lines(i).Length > 1 Then
                            If lines(i).Substring(1, 1) = vbTab Then
                                NextLocationXY(iLastSizeX, iLastSizeY)

                                If lines(i).Length > 2 Then
                                    If lines(i).Substring(2, 1) = vbTab Then
                                        NextLocationXY(iLastSizeX, iLastSizeY)
                                        If lines(i).Length > 3 Then
                                            If lines(i).Substring(3, 1) = vbTab Then
                                                NextLocationXY(iLastSizeX, iLastSizeY)

                                                If lines(i).Length > 4 Then
                                                    If lines(i).Substring(4, 1) = vbTab Then
                                                        NextLocationXY(iLastSizeX, iLastSizeY)
                                                        If lines(i).Length > 5 Then
                                                            If lines(i).Substring(5, 1) = vbTab Then
                                                                NextLocationXY(iLastSizeX, iLastSizeY)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                ' A line without a tab at position 1 starts on a fresh row.
                                ' Together with the call after the move, such a line calls
                                ' NextLocationEOL twice.
                                NextLocationEOL()
                            End If
                        Else
                            NextLocationEOL()
                        End If
                        ' The box takes its final size only here, with 8 extra pixels of height,
                        ' and is moved to the cursor after any indentation. For example, a
                        ' 10-character line ends up 96 by 16.
                        b.Resize(iLastSizeX, iLastSizeY + 8)
                        b.Move(iLastX, iLastY)
                        ' Every single-box line ends its own row.
                        NextLocationEOL()
                    End If

                Else
                    NextLocationEOL()
                End If
            Next i

            NextLocationEOL()
            ' Grows the document to enclose all objects with a margin of 10 after the text boxes
            ' are placed.
            fcx.FitDocToObjects(10)
        End If
        '''''''''''''''''' Paste Image object '''''''''''''''''''''''''''''''''''''''''''''
        If dataafterpasting.GetDataPresent(System.Windows.Forms.DataFormats.Bitmap) Then
            Dim b As Box
            b = fcx.CreateBox(iLastX, iLastY, iLastSizeX, iLastSizeX)
            ' autoConvert is True, so any format the data object can convert to a bitmap is
            ' accepted.
            b.Picture = CType(dataafterpasting.GetData(System.Windows.Forms.DataFormats.Bitmap, True), Image)
            b.Text = ""
            b.Tag = ""
            ' Removes the border, fill, shadow and frame so only the image shows.
            b.Style = EBoxStyle.Borderless
            b.FillColor = Color.Transparent
            b.ShadowOffsetX = 0
            b.ShadowOffsetY = 0
            b.ShadowColor = Color.Transparent
            b.FrameColor = Color.Transparent
            ' The box is first fitted to the picture and then scaled by the zoom percentage. For
            ' example, at zoom 150, a box 100 wide becomes 150 wide.
            b.FitSizeToPicture()
            b.Resize(b.BoundingRect.Width * fcx.ZoomFactor / 100, b.BoundingRect.Height * fcx.ZoomFactor / 100)
            Call fcx.Refresh()
        End If
    End Sub

    Public Sub PasteSpecial()

        ' The selection is cleared even when there is nothing to paste, so an empty clipboard
        ' collection leaves nothing selected.
        fcx.Selection.Clear()
        If clipboard.Count = 0 Then Exit Sub

        Dim i As Integer

        ' Add copied and cut nodes
        Dim obj As ChartObject
        ' Nodes are added before arrows so that they are already in the chart when the arrows are
        ' added. The selection collects everything that is pasted.
        For Each obj In clipboard
            If TypeOf obj Is Node Then
                fcx.Add(obj)
                fcx.Selection.AddObject(obj)
                ' The property grid ends up showing the last node in the collection.
                Me.PropertyGrid1.SelectedObject = obj
            End If
        Next

        ' Add copied and cut arrows
        For Each obj In clipboard
            If TypeOf obj Is Arrow Then
                fcx.Add(obj)
                fcx.Selection.AddObject(obj)
            End If
        Next

        ' Finally, offset all objects added
        For Each obj In clipboard
            If TypeOf obj Is Node Then
                Dim pastedNode As Node = obj

                Dim rc As RectangleF = pastedNode.BoundingRect
                ' Each pasted node moves 40 down, which keeps it from covering its source.
                rc.Offset(0, 40)
                pastedNode.BoundingRect = rc
            End If

            If TypeOf obj Is Arrow Then
                Dim pastedArrow As Arrow = obj
                ' Only interior control points move, each by 10 on both axes. The endpoints stay
                ' where they are, and an arrow with just two points is unchanged. UpdateFromPoints
                ' then rebuilds the arrow from the edited points.
                For i = 1 To pastedArrow.ControlPoints.Count - 2
                    Dim pt As PointF = pastedArrow.ControlPoints(i)
                    pastedArrow.ControlPoints(i) = New PointF(pt.X + 10, pt.Y + 10)
                Next
                pastedArrow.UpdateFromPoints()
            End If
        Next
    End Sub


    ''' <summary>
    ''' Resets the placement cursor as well, so the next text paste starts at the origin of the
    ''' empty chart.
    ''' </summary>
    Public Sub EditClear()
        fcx.ClearAll()
        iLastX = 0
        iLastY = 0
    End Sub

    ''' <summary>
    ''' Copy must run before paste, so the duplicate is made from what was just copied out of the
    ''' same chart.
    ''' </summary>
    Public Sub EditDuplicate()
        iLastMouseX = 0
        clipCopy(fcx)
        clipPaste(fcx)
    End Sub

    ''' <summary>
    ''' Selects by setting the Selected flag on each object in the chart's object list.
    ''' </summary>
    Public Sub EditSelectAll()
        Dim i As Integer
        For i = 0 To fcx.Objects.Count - 1
            fcx.Objects(i).Selected = True
        Next
    End Sub

    Private Sub CustomMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim m As MenuItem
        Dim fn As String

        m = sender
        ' Normalizes the caption by dropping the '&' mnemonic and the padding spaces. For example,
        ' "Save &As" becomes "Save As" and "&Cut   " becomes "Cut".
        Dim o As Object = m.Text.Replace("&", "").Trim
        Select Case o
            Case "New"
                Call EditClear()
            Case "Open"
                ' The Open variants differ only in the file filter they set before delegating to
                ' the shared FileOpen command.
                ofd.Filter = "Text Files (*.txt)|*.txt|All files (*.*)|*.*"
                Command("FileOpen")
            Case "Open XML"
                ofd.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
                Command("FileOpen")
            Case "Open Text"
                ' The current file name is saved, cleared so the dialog opens empty, and restored
                ' afterwards. This way, a text load does not replace the name the other file
                ' commands rely on.
                If ofd.FileName <> "" Then fn = ofd.FileName
                ofd.Filter = "Text Files (*.txt)|*.txt|All files (*.*)|*.*"
                ofd.FileName = ""
                If ofd.ShowDialog() = DialogResult.OK Then
                    LoadText(ofd.FileName, "OpenText")
                    Me.Text = Application.ProductName + " - " + ofd.FileName
                End If
                ofd.FileName = fn
            Case "Save"
                Command("FileSave")
            Case "Save As"
                Command("FileSaveAs")
            ' Exit is matched so that it does not fall through to the default case. It performs no
            ' action.
            Case "Exit"
            Case Else
                ' Any caption with no case, including top-level menus and most Edit, Appearance
                ' and connector items, just copies the raw caption into the control's Text.
                Me.Text = m.Text
        End Select
    End Sub

    Private Sub CustomMenuCreate()

        ' One handler instance is shared by all submenu items. Dispatch happens entirely on the
        ' caption text in CustomMenu_Click.
        Dim h As New System.EventHandler(AddressOf CustomMenu_Click)
        MainMenu1.MenuItems.Add("&File  ", New System.EventHandler(AddressOf CustomMenu_Click))

        ' Submenus are filled by position, so the top-level Add order fixes which list lands under
        ' which menu.
        With MainMenu1.MenuItems(0).MenuItems
            .Add(New CustomMenuItem("&New", Nothing, h, Shortcut.CtrlN))
            .Add(New CustomMenuItem("&Open", Nothing, h, Shortcut.CtrlO))
            .Add(New CustomMenuItem("&Open XML", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("&Open Text", Nothing, h, Shortcut.CtrlT))
            .Add(New CustomMenuItem("&Save", Nothing, h, Shortcut.CtrlS))
            .Add("-")
            .Add(New CustomMenuItem("Save &As", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Save &Web Page", Nothing, h, Shortcut.CtrlW))
            .Add(New CustomMenuItem("Save &JPG", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Save &GIF", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Save &BMP", Nothing, h, Shortcut.None))
            .Add("-")
            .Add(New CustomMenuItem("Save &DirectX Model", Nothing, h, Shortcut.None))
            .Add("-")
            .Add(New CustomMenuItem("Print", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Print Preview", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Print Scale", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("E&xit", Nothing, h, Shortcut.None))
        End With

        ' Menu indices are: 0 File, 1 Edit, 2 View, 3 Appearance, 4 Behavior, 5 Connector, 6
        ' Object. View and the menus after Object get no items here.
        MainMenu1.MenuItems.Add("&Edit", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&View", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Appearance", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Behavior", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Connector", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Object", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Select", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Effect", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Insert", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Modify", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Text", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Control", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Window", New System.EventHandler(AddressOf CustomMenu_Click))
        MainMenu1.MenuItems.Add("&Help", New System.EventHandler(AddressOf CustomMenu_Click))


        With MainMenu1.MenuItems(1).MenuItems
            ' The trailing spaces in these captions are trimmed by CustomMenu_Click before
            ' matching.
            .Add(New CustomMenuItem("&Cut   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Copy   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Duplicate   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Select All   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Paste Properties   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Paste Size   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Paste Width   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Paste Height   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Paste Left   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Paste Top   ", Nothing, h, Shortcut.None))
        End With


        With MainMenu1.MenuItems(3).MenuItems
            .Add(New CustomMenuItem("Handle Color   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Shape Color   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Background Color   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Frame Color   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Shadow Color   ", Nothing, h, Shortcut.None))
        End With

        With MainMenu1.MenuItems(4).MenuItems
            .Add(New CustomMenuItem("Modify   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Create Box   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Create Arrow   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Flow Chart   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Table Relations   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Create Table   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Grid On   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Grid Off   ", Nothing, h, Shortcut.None))
        End With

        With MainMenu1.MenuItems(5).MenuItems
            .Add(New CustomMenuItem("Head   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Tail   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Bezier   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Polygon Line   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Perpendicular   ", Nothing, h, Shortcut.None))
        End With
        ' Gives the Object menu the same five items as the Connector menu, so both reach the same
        ' cases in the handler.
        With MainMenu1.MenuItems(6).MenuItems
            .Add(New CustomMenuItem("Head   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Tail   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Bezier   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Polygon Line   ", Nothing, h, Shortcut.None))
            .Add(New CustomMenuItem("Perpendicular   ", Nothing, h, Shortcut.None))
        End With
    End Sub

    Private Sub FCXBarLoad()
        ' Records the executable's folder in pFolderName.
        pFolderName = Application.StartupPath
    End Sub
    ''' <summary>
    ''' Registers two extensions in sequence with one FileAssociation instance. Each Create call
    ''' uses whatever properties are set at that moment.
    ''' </summary>
    Private Sub FCXFileTypes()
        ' Declare an instance of the FileAssociation class.
        Dim fas As New FileAssociation
        ' Set the properties of the file association.
        fas.Extension = "emd"
        fas.ContentType = "Ralvetro/EvoModeler"
        fas.FullName = "EvoModeler Files"
        ' The open command quotes both the executable path and %1, so paths with spaces reach the
        ' program as a single argument.
        fas.ProperName = "EvoModeler File"

        ' Add process execution string to the open action
        fas.AddCommand("open", """" + Application.ExecutablePath + """ ""%1""")

        ' Associate emd extension
        fas.Create()

        ' Set the properties of the file association.
        fas.Extension = "xml"
        ' The same instance is reconfigured for the xml extension, so these properties replace the
        ' earlier ones before the second Create.
        fas.ContentType = "Ralvetro/EvoXMLModel"
        fas.FullName = "EvoModeler XML Files"
        fas.ProperName = "EvoModeler XML File"

        ' Add process execution string to the open action
        fas.AddCommand("open", """" + Application.ExecutablePath + """ ""%1""")

        ' Associate xml extension
        fas.Create()

    End Sub
End Class
