' Backs a diagram editor built around two flowchart canvases: the main drawing surface `fcx` and a
' side bar `fcxbar` that holds picture or element boxes. Files reach the main canvas through
' `OpenDocument`, chosen by the last three characters of the path. A folder picked with the link
' label is turned into a column of thumbnail boxes by `GetFileList` and `LoadEachImage`. Clicking
' a side-bar box then opens or pastes it into `fcx`, depending on `fcxbarMode`. The methods share
' the fields `iLastMouseX`/`iLastMouseY` and `iLastX`/`iLastY`/`iLastSizeX`; a zero `iLastMouseX`
' means "no mouse position to centre on". Status text for mouse moves and folder events goes to
' `lbEvent`.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.IO
Imports MindFusion.FlowChartX
Imports ActiproSoftware
Imports ActiproSoftware.Wizard
Imports TextControl
Imports System.Drawing.Printing

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements System.Windows.Forms.IMessageFilter

    ''' <summary>
    ''' An empty canvas always reports clean, even if the canvas's own `Dirty` flag is set, so
    ''' callers never prompt to save a blank diagram.
    ''' </summary>
    Public Function GetDirty() As Boolean
        If fcx.Objects.Count = 0 Then
            Return False
        Else
            Return (fcx.Dirty)
        End If
    End Function
    Public Function GetBackgroundColor() As Color
        Return fcx.BackColor
    End Function
    Public Function GetObjectCount() As Integer
        Return fcx.Objects.Count
    End Function
    Public Sub ResetDirty()
        fcx.Dirty = False
    End Sub
    ''' <summary>
    ''' The extension is the last three characters, compared without regard to case. A path such as
    ''' "a.jpeg" yields "peg" and matches no branch, so nothing happens. Paths of four characters or
    ''' fewer are ignored.
    ''' </summary>
    Private Sub OpenDocument(ByVal sDoc As String)
        If Not sDoc.Length > 4 Then
            Exit Sub
        End If
        Dim fileExt As String = sDoc.Substring(sDoc.Length - 3)
        If fileExt.ToLower = "xml" Then
            LoadXML(sDoc)
            Me.Text = System.Windows.Forms.Application.ProductName & " - " & sDoc
            Invalidate()
        End If
        If fileExt.ToLower = "emd" Then
            fcx.LoadFromFile(sDoc)
            Me.Text = System.Windows.Forms.Application.ProductName & " - " & sDoc
            Invalidate()
            ' Storing the path in the save dialog lets a later save default to the .emd file just
            ' opened.
            sfd.FileName = sDoc
        End If
        If fileExt.ToLower = "bmp" Or fileExt.ToLower = "gif" Or fileExt.ToLower = "jpg" Or fileExt.ToLower = "ico" Or fileExt.ToLower = "wmf" Then
            Dim obBox As Box

            ' The box starts at the last recorded placement, with `iLastSizeX` passed for both
            ' width and height, and is resized from the picture below.
            obBox = fcx.CreateBox(iLastX, iLastY, iLastSizeX, iLastSizeX)
            obBox.Picture = Image.FromFile(sDoc)
            Dim sName
            ' `sName` first holds the directory prefix up to and including the last separator, and
            ' the `Replace` then strips it. For example, "C:\pics\a.jpg" gives the prefix
            ' "C:\pics\" and the tag "a.jpg".
            sName = sDoc.Substring(0, sDoc.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
            sName = sDoc.Replace(sName, "")
            obBox.Tag = sName
            obBox.Style = EBoxStyle.bsRect
            obBox.FillColor = Color.Transparent
            obBox.ShadowOffsetX = 0
            obBox.ShadowOffsetY = 0
            obBox.ShadowColor = Color.Transparent
            obBox.FrameColor = Color.Transparent
            obBox.FitSizeToPicture()

            ' `FitSizeToPicture` sizes the box in unzoomed units, so scaling by `ZoomFactor`/100
            ' matches it to the current view. At zoom 50, a 200-wide picture becomes 100 wide.
            obBox.Resize(obBox.BoundingRect.Width * fcx.ZoomFactor / 100, obBox.BoundingRect.Height * fcx.ZoomFactor / 100)

            ' A nonzero `iLastMouseX` comes from `fcx_MouseMove`, so the box is centred on the
            ' cursor. Side-bar clicks zero it first, so their boxes stay at the creation point.
            If Not iLastMouseX = 0 Then
                If (fcx.MeasureUnit = GraphicsUnit.Pixel) Then
                    obBox.Move(iLastMouseX - Int(obBox.BoundingRect.Width / 2), iLastMouseY - Int(obBox.BoundingRect.Height / 2))
                Else
                    obBox.Move(0, 0)
                End If
            End If
            fcx.Refresh()
        End If
    End Sub
    Private Sub FillActualSize()
    End Sub
    ''' <summary>
    ''' Returns how many page units one device pixel spans on each axis. At 96 DPI in millimetre
    ''' mode, each pixel is 25.4/96 ≈ 0.2646 mm. World and Pixel units map one to one.
    ''' </summary>
    Public Function CalcReciprocals(ByVal g As System.Drawing.Graphics) As SizeF
        Select Case g.PageUnit
            Case GraphicsUnit.World
                Return New SizeF(1.0F, 1.0F)
            Case GraphicsUnit.Pixel
                Return New SizeF(1.0F, 1.0F)
            Case GraphicsUnit.Inch
                Return New SizeF(1.0F / g.DpiX, 1.0F / g.DpiY)
            Case GraphicsUnit.Millimeter
                Return New SizeF(25.4F / g.DpiX, 25.4F / g.DpiY)
            Case GraphicsUnit.Point
                Return New SizeF(72.0F / g.DpiX, 72.0F / g.DpiY)
            Case GraphicsUnit.Display
                Return New SizeF(75.0F / g.DpiX, 75.0F / g.DpiY)
            Case GraphicsUnit.Document
                Return New SizeF(300.0F / g.DpiX, 300.0F / g.DpiY)
            Case Else
                Return New SizeF(10.0F, 10.0F)
        End Select
    End Function
    ''' <summary>
    ''' Entry point for drag-and-drop; an empty name is ignored, and any other name goes through the
    ''' same extension dispatch as opened files.
    ''' </summary>
    Public Sub HandleDroppedFiles(ByVal file As String)
        If Len(file) > 0 Then
            OpenDocument(file)
        End If
    End Sub
    ''' <summary>
    ''' Only checks that a name was supplied; it returns True for any non-empty string without
    ''' opening the file.
    ''' </summary>
    Public Function LoadPicture(ByVal File As String) As Boolean
        If Len(File) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Maps property-grid rows, by their label text, onto canvas settings. The "Grid" row switches
    ''' both grid display and snapping together, so they can't get out of step from this handler.
    ''' </summary>
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged
        If Not e Is Nothing Then
            Select Case e.ChangedItem.Label
                Case "HandleColor"
                    fcx.ActiveMnpColor = e.ChangedItem.Value
                Case "BackColor"
                    fcx.BackColor = e.ChangedItem.Value
                Case "Grid"
                    If e.ChangedItem.Value = True Then
                        fcx.ShowGrid = True
                        fcx.AlignToGrid = True
                    Else
                        fcx.ShowGrid = False
                        fcx.AlignToGrid = False
                    End If
                Case "Background"
                    ' A cleared Background value leaves the existing background image in place.
                    If Not e.ChangedItem.Value Is Nothing Then
                        fcx.BackgroundImage = e.ChangedItem.Value
                    End If
                Case ""
            End Select
        End If
    End Sub
    'Used to change the InfoConsole
    Private Sub fcx_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fcx.MouseMove
        ' The cursor position is kept so that `OpenDocument` can centre a dropped image on it.
        iLastMouseX = e.X
        iLastMouseY = e.Y
        If TypeOf (fcx.ActiveObject) Is Box Then
            Dim obox As Box = fcx.ActiveObject
            ' Shows the box's left and right edges as a percentage of the document width (likewise
            ' for top and bottom). For left 20, width 30 and document width 200, the text reads
            ' "(10-25%)".
            SetInfo("Shape Left: " & obox.BoundingRect.Left.ToString & " (" & Math.Round((100 * obox.BoundingRect.Left / fcx.DocExtents.Width), 1).ToString & "-" & Math.Round((100 * (obox.BoundingRect.Left + obox.BoundingRect.Width) / fcx.DocExtents.Width), 1).ToString & "%)" & "  Top: " & obox.BoundingRect.Top.ToString & "(" & Math.Round((100 * obox.BoundingRect.Top / fcx.DocExtents.Height), 1).ToString & "-" & Math.Round((100 * (obox.BoundingRect.Top + obox.BoundingRect.Height) / fcx.DocExtents.Height), 1).ToString & "%)" & "  Width: " & obox.BoundingRect.Width.ToString & "  Height: " & obox.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)
        End If
        If TypeOf (fcx.ActiveObject) Is Table Then
            Dim otable As Table = fcx.ActiveObject
            ' Tables show only their starting percentage, rounded to two decimals instead of one.
            SetInfo("Table Left: " & otable.BoundingRect.Left.ToString & "(" & Math.Round((100 * otable.BoundingRect.Left / fcx.DocExtents.Width), 2).ToString & "%)" & "  Top: " & otable.BoundingRect.Top.ToString & "(" & Math.Round((100 * otable.BoundingRect.Top / fcx.DocExtents.Height), 2).ToString & "%)" & "  Width: " & otable.BoundingRect.Width.ToString & "  Height: " & otable.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)
        End If
        'not active object
        If fcx.Selection.Objects.Count = 0 Then
            ' This runs last, so with an empty selection it overwrites any box or table text
            ' written above.
            SetInfo("Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString & "  X:" & e.X.ToString & "  Y:" & e.Y.ToString)
        End If
    End Sub
    'Set objects groups
    Public Sub ObjectGroup()
        ' `iFirstBox` acts as a flag, so only the first selected Box becomes the group master.
        ' Every other selected Box is attached to it at corner 2. Selected objects that are not
        ' boxes are left out.
        Dim iFirstBox As Integer = 0
        Dim iCnt As Integer
        Dim obbox As Box
        Dim obGroup As Group
        Dim iCnt2 As Integer
        Dim obotherbox As Box
        For iCnt = 0 To fcx.Selection.Objects.Count - 1
            If TypeOf fcx.Selection.Objects(iCnt) Is Box Then
                If iFirstBox = 0 Then
                    obbox = fcx.Selection.Objects(iCnt)
                    obGroup = fcx.CreateGroup(obbox)
                    iFirstBox = 1
                    For iCnt2 = 0 To fcx.Selection.Objects.Count - 1
                        If TypeOf fcx.Selection.Objects(iCnt2) Is Box Then
                            If Not iCnt = iCnt2 Then
                                obotherbox = fcx.Selection.Objects(iCnt2)
                                obGroup.AttachToCorner(obotherbox, 2)
                            End If
                        End If
                    Next
                End If
            End If

        Next
    End Sub
    'Ungroup objects
    Public Sub ObjectUnGroup()
        Dim obGroup As Group
        Dim iCnt As Integer
        Dim obSubGroup As Group
        obGroup = Nothing
        ' Each selected object produces its own message box. Selecting three objects shows three
        ' messages, one per object, whether or not it had a group.
        For iCnt = 0 To fcx.Selection.Objects.Count - 1
            If fcx.Selection.Objects(iCnt).SubordinateGroup Is Nothing Then
                MsgBox("No groups were selected")
            Else
                obSubGroup = fcx.Selection.Objects(iCnt).SubordinateGroup
                fcx.DestroyGroup(obSubGroup)
                MsgBox("Objects attached to selected main object are now ungrouped")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the paths matching a pattern such as "*.jpg" in the folder. Any error, such as a
    ''' missing or unreadable directory, gives Nothing instead of raising.
    ''' </summary>
    Public Function GetFileList(ByVal m_SourceDirectory, ByVal m_MediaType) As String()
        On Error GoTo exit_path
        GetFileList = Directory.GetFiles(m_SourceDirectory, m_MediaType)
        Exit Function
exit_path:
        GetFileList = Nothing
    End Function
    ''' <summary>
    ''' Fills the side bar with one picture box per file in `ImageFileList`, stacked downwards 100
    ''' units apart and sized 150 by 100. `TextureNameEnumerator` is the index of the file being
    ''' placed and advances only when a file is loaded. `LoadCount` is the index whose extension is
    ''' tested, and it wraps back to zero at the end of the list.
    ''' </summary>
    Public Function LoadEachImage()
        fcxbarMode = "Design Elements"
        TextureNameEnumerator = 0
        LoadCount = 0
        Dim fileExt As String
        While TextureNameEnumerator < Me.ImageFileList.GetLength(0)
            '*** Resetting the list if it is greater than the length of the array
            If LoadCount = ImageFileList.GetLength(0) Then
                LoadCount = 0
            End If
            fileExt = Mid(ImageFileList(LoadCount), Len(ImageFileList(LoadCount)) - 2, 3).ToLower
            If fileExt.ToLower = "jpg" Or fileExt.ToLower = "gif" Or fileExt.ToLower = "bmp" Then
                If LoadCount >= 0 Then
                    Dim str As String = ImageFileList(TextureNameEnumerator)
                    Dim pixelsHeight, pixelsWidth As Integer
                    ' The bitmap is opened only to read its size and is disposed at once, so the
                    ' file is not held open by this object.
                    Dim bm As Bitmap = Image.FromFile(str)
                    pixelsHeight = bm.Height
                    pixelsWidth = bm.Width
                    bm.Dispose()
                    Dim obBox As Box

                    obBox = fcxbar.CreateBox(0, 100 * TextureNameEnumerator, 150, 100)

                    obBox.Picture = Image.FromFile(str)

                    ' The full path is kept in the tag, so that a click in "Image Files" mode can
                    ' pass it straight to `OpenDocument`.
                    obBox.Tag = str
                    obBox.Style = EBoxStyle.bsRect
                    obBox.FillColor = Color.Transparent
                    obBox.ShadowOffsetX = 0
                    obBox.ShadowOffsetY = 0
                    obBox.ShadowColor = Color.Transparent
                    obBox.FrameColor = Color.Transparent

                    ' With no mouse position recorded, the placement fields are reset and handed
                    ' to `NextLocationXY`. Otherwise the box is centred on the last cursor point.
                    If iLastMouseX = 0 Then
                        iLastSizeX = 100
                        iLastSizeY = 1
                        iLastX = 0
                        NextLocationXY(100, 1)
                    Else
                        obBox.Move(iLastMouseX - Int(obBox.BoundingRect.Width / 2), iLastMouseY - Int(obBox.BoundingRect.Height / 2))
                    End If
                    ' Zooming to fit after each box keeps the whole growing column visible in the
                    ' side bar.
                    fcxbar.ZoomToFit()
                    fcxbar.Refresh()
                    TextureNameEnumerator = TextureNameEnumerator + 1
                End If
            End If
            LoadCount = LoadCount + 1
        End While
    End Function
    ''' <summary>
    ''' Behaviour depends on `fcxbarMode`. In "Image Files" mode, each selected box's tagged path is
    ''' opened on the main canvas. In "Design Elements" mode, the side-bar selection is copied and
    ''' pasted into `fcx`. Either way, the main canvas is left in modify mode.
    ''' </summary>
    Private Sub fcxbar_BoxClicked(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.BoxMouseArgs) Handles fcxbar.BoxClicked
        Dim i As Integer
        Dim iCnt As Integer
        If fcxbarMode = "Image Files" Then
            ' Zeroing the mouse position stops `OpenDocument` from re-centring the new box on a
            ' stale cursor point.
            iLastMouseX = 0
            If fcxbar.Selection.Objects.Count > 0 Then
                For iCnt = 0 To fcxbar.Selection.Objects.Count - 1
                    If TypeOf fcxbar.Selection.Objects(iCnt) Is Box Then
                        Dim str As String = fcxbar.Selection.Objects(iCnt).Tag
                        OpenDocument(str)
                    End If
                Next
            End If
        End If
        ' If any selected side-bar object heads a group, the paste uses the offset (5000, -300)
        ' instead of (0, 0). The copy and paste are repeated once per selected Box.
        Dim blgroup As Boolean = False
        For i = 0 To fcxbar.Selection.Objects.Count - 1
            If Not fcxbar.Selection.Objects(i).SubordinateGroup Is Nothing Then
                blgroup = True
            End If
        Next
        If fcxbarMode = "Design Elements" Then
            iLastMouseX = 0
            If fcxbar.Selection.Objects.Count > 0 Then
                For iCnt = 0 To fcxbar.Selection.Objects.Count - 1
                    If TypeOf fcxbar.Selection.Objects(iCnt) Is Box Then
                        clipCopy(fcxbar)
                        Dim dp As New PointF
                        If blgroup = True Then
                            dp.X = 5000
                            dp.Y = -300
                            clipPasteFromToolbar(fcx, dp)
                        Else
                            dp.X = 0
                            dp.Y = 0
                            clipPasteFromToolbar(fcx, dp)
                        End If
                    End If
                Next
            End If
        End If
        fcx.Behavior = EBehavior.bhModify
        fcx.Refresh()
    End Sub

    ''' <summary>
    ''' The folder lives only in the link label's text, so it is shown to the user and also reused
    ''' as the file dialog's starting directory.
    ''' </summary>
    Public Property pFolderName() As String
        Get
            pFolderName = llFolderName.Text
        End Get
        Set(ByVal Value As String)
            llFolderName.Text = Value
        End Set
    End Property
    Public Property CreateFolder As Boolean
    ''' <summary>
    ''' Has a FileSystemWatcher event signature. A Renamed change matches no case here, which leaves
    ''' `changeType` empty, so the text reads "file : " followed by the path.
    ''' </summary>
    Public Sub FolderChanged(ByVal source As Object, ByVal e As FileSystemEventArgs)

        Dim changeType As String

        Select Case e.ChangeType

            Case WatcherChangeTypes.Changed

                changeType = "Changed"

            Case WatcherChangeTypes.Created

                changeType = "Created"

            Case WatcherChangeTypes.Deleted

                changeType = "Deleted"

        End Select

        'Specify what is done when a file is changed, created, or deleted.

        Me.lbEvent.Text = "file " & changeType & ": " & e.FullPath & ", " & Now

    End Sub

    ''' <summary>
    ''' The single place that writes status text to `lbEvent` for mouse-move information.
    ''' </summary>
    Public Function SetInfo(ByVal Info As String)

        lbEvent.Text = Info

    End Function

    Public Sub Timestamp()
        Dim d As DateTime = DateTime.Now
        Dim Year As String = d.Year.ToString.Substring(3, 1)
        Dim Month As String = (d.Month + 10).ToString.Substring(0, 2)
        Dim Day As String = d.Day.ToString.Substring(0, 1)
        ' The "F" format gives the full date with long time in the current culture's pattern.
        Dim sDate As String = String.Format("{0:F}", d)
        Me.lbEvent.Text = (sDate)
    End Sub

    Public Sub FolderRenamed(ByVal source As Object, ByVal e As RenamedEventArgs)

        'Specify what is done when a file is renamed.

        Me.lbEvent.Text = "file " & e.OldFullPath & " renamed to " & e.FullPath

    End Sub

    Public Sub FolderCreated(ByVal source As Object, ByVal e As FileSystemEventArgs)

        'Specify what is done when a file is created.

        Me.lbEvent.Text = "file created: " & e.FullPath

    End Sub

    Public Sub FolderDeleted(ByVal source As Object, ByVal e As FileSystemEventArgs)

        'Specify what is done when a file is deleted.

        Me.lbEvent.Text = "file deleted: " & e.FullPath

    End Sub

    ''' <summary>
    ''' Picking any file selects its folder. A gif, jpg or bmp choice then loads every file in that
    ''' folder with the same extension into the side bar, while fns or emd files go to `LoadToolbar`
    ''' instead.
    ''' </summary>
    Private Sub llFolderName_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llFolderName.LinkClicked
        oDialog.Title = "Select an image file or a design model file"
        oDialog.Filter = "All Files (*.*)|*.*|Image Files (*.bmp;*.gif;*.jpg)|*.bmp;*.gif;*.jpg|BMP Files (*.bmp)|*.bmp|GIF Files (*.gif)|*.gif|JPEG Files (*.jpg)|*.jpg|Model Design Files (*.emd)|*.emd|DirectX Model Files (*.x)|*.x|Text Files (*.txt)|*.txt|XML Files (*.xml)|*.xml"
        oDialog.InitialDirectory = llFolderName.Text
        If Not oDialog.ShowDialog() = DialogResult.OK Then
            Exit Sub
        End If
        Dim obj As New FileInfo(oDialog.FileName)
        pFolderName = obj.DirectoryName

        Dim fileExt As String
        fcxbar.ClearAll()
        ' Only the last three characters are used, so a .x model file yields a longer string that
        ' matches neither branch.
        fileExt = Me.oDialog.FileName.Substring(Me.oDialog.FileName.Length - 3).ToLower
        If fileExt.ToLower = "gif" Or fileExt.ToLower = "jpg" Or fileExt.ToLower = "bmp" Then
            ImageFileList = Nothing
            fcxbar.ClearAll()
            ImageFileList = Me.GetFileList(Me.pFolderName, "*." & fileExt)
            ' The placement fields are zeroed before loading so that thumbnails take the no-mouse
            ' path. They are zeroed again afterwards so that the next open starts from the origin.
            iLastMouseX = 0
            iLastMouseY = 0
            iLastX = 0
            iLastY = 0
            Me.LoadEachImage()
            iLastMouseX = 0
            iLastMouseY = 0
            iLastX = 0
            iLastY = 0
            ' This is set after `LoadEachImage` has set "Design Elements", so a folder of images
            ' ends in open-on-click mode.
            fcxbarMode = "Image Files"
        End If
        If fileExt.ToLower = "fns" Or fileExt.ToLower = "emd" Then
            LoadToolbar(oDialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' The dialog is shown before the selection is checked, so the user can pick an option even
    ''' when nothing will change. If neither radio button is checked, boxes keep their current
    ''' setting. Only boxes are affected.
    ''' </summary>
    Public Sub Expansion()
        Dim N As Integer
        Dim mybox As Box
        Dim obTwoOption As New TwoOption("Shape Expansion", "Expandable Shapes", "Expandable shapes allow you to hide expand and collapse connected child shapes", "Expand / Collapse Box", "No Expand Box", "Show an expansion box next to shape to expand and collapse child shapes.", "Don't show an expand / collapse box")
        If Not obTwoOption.ShowDialog() = DialogResult.OK Then
            Exit Sub
        End If
        If Not fcx.Selection.Objects.Count > 0 Then
            Exit Sub
        End If
        For N = 0 To fcx.Selection.Objects.Count - 1
            If TypeOf (fcx.Selection.Objects(N)) Is Box Then
                mybox = fcx.Selection.Objects(N)
                If obTwoOption.RadioButton1.Checked = True Then
                    mybox.Expandable = True
                End If
                If obTwoOption.RadioButton2.Checked = True Then
                    mybox.Expandable = False
                End If
                fcx.Refresh()
            End If
        Next N
    End Sub

    ''' <summary>
    ''' Applies the chosen width to each selected box, table and arrow, and also to the canvas
    ''' default, so items drawn later share it. The dialog text is converted implicitly to a number.
    ''' If that conversion or any other step throws, the exception is discarded and the remaining
    ''' objects are left unchanged.
    ''' </summary>
    Public Sub LineThickness()
        Dim N As Integer
        Dim mybox As Box
        Dim mytable As Table
        Dim mylink As MindFusion.FlowChartX.Arrow
        Dim obNumericInput As New Numeric("Line Thickness", "Line Thickness", "Choose a thickness in pixels for selected bordering or connecting lines", "Thickness in pixels", 1, 100, 1, 10)
        If Not obNumericInput.ShowDialog() = DialogResult.OK Then
            Exit Sub
        End If
        Try
            If Not fcx.Selection.Objects.Count > 0 Then
                Exit Sub
            End If
            For N = 0 To fcx.Selection.Objects.Count - 1
                If TypeOf (fcx.Selection.Objects(N)) Is Box Then
                    mybox = fcx.Selection.Objects(N)
                    mybox.PenWidth = obNumericInput.NumericValue.Text
                    fcx.PenWidth = obNumericInput.NumericValue.Text
                    fcx.Refresh()
                End If
                If TypeOf (fcx.Selection.Objects(N)) Is Table Then
                    mytable = fcx.Selection.Objects(N)
                    mytable.PenWidth = obNumericInput.NumericValue.Text
                    fcx.PenWidth = obNumericInput.NumericValue.Text
                    fcx.Refresh()
                End If
                If TypeOf (fcx.Selection.Objects(N)) Is MindFusion.FlowChartX.Arrow Then
                    mylink = fcx.Selection.Objects(N)
                    mylink.PenWidth = obNumericInput.NumericValue.Text
                    fcx.PenWidth = obNumericInput.NumericValue.Text
                    fcx.Refresh()
                End If
            Next N
        Catch ex As Exception
        End Try
    End Sub


End Class
