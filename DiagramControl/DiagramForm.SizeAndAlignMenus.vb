' Handles the diagram control's grid, size, alignment, image-placement, text-format and
' connector-text menu commands, and builds a script listing of the text in each box and table.
' Most click handlers either set grid properties directly on the shared chart field fcx or forward
' to helper methods of the same partial class, so they all act on that one chart. The
' selection-based commands act only on its current selection. GetFontTextList walks the chart's
' objects and fills a three-line template for each box or table with its font, color, text and
' bounds. ImgPosition and SetConnectorText apply a chosen option only to the selected boxes or
' arrows.
Imports MindFusion.FlowChartX

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements IMessageFilter

#Region "xml workaround"

    ''' <summary>
    ''' Builds one three-line block per Box or Table in fcx.Objects, in collection order, and joins
    ''' them with line breaks; objects of any other kind are skipped. XMLList starts as Nothing and
    ''' &amp;= treats that as empty, so the result is Nothing when the chart holds no boxes or
    ''' tables.
    ''' </summary>
    Public Function GetFontTextList() As String

        Dim XMLList, FontTypeText, NewText As String

        ' Placeholder words in this template are swapped with plain String.Replace. Replacing
        ' "Number" turns both FontNumber and TextNumber into position-indexed names, so the object
        ' at index 3 yields Font3 and Text3, and the third line places Text3.
        FontTypeText = "FontNumber = Movie.AddFont(FontName,12,IsBold,IsItalic,AntiAlias,IsEmbedded,0)" & vbCrLf
        FontTypeText &= "TextNumber = Movie.AddText (TextName,ColorRed,ColorGreen,ColorBlue,ColorAlpha,FontNumber, RectX, RectY, RectWidth, RectHeight)" & vbCrLf
        FontTypeText &= "Movie.PlaceText TextNumber,Movie.CurrentMaxDepth" & vbCrLf

        NewText = ""

        For i As Integer = 0 To fcx.Objects.Count - 1

            If TypeOf fcx.Objects.Item(i) Is Box Then
                Dim NewBox As MindFusion.FlowChartX.Box
                NewBox = CType(fcx.Objects.Item(i), Box)
                ' The font name is wrapped in double quotes so it lands as a string literal. Size
                ' and the Boolean bold and italic flags are converted to text implicitly, giving
                ' e.g. True or False.
                NewText = FontTypeText.Replace("FontName", """" & NewBox.Font.Name & """")
                NewText = NewText.Replace("12", NewBox.Font.Size)

                NewText = NewText.Replace("IsBold", NewBox.Font.Bold)
                NewText = NewText.Replace("IsItalic", NewBox.Font.Italic)
                NewText = NewText.Replace("AntiAlias", "false")
                NewText = NewText.Replace("IsEmbedded", "false")
                ' The index comes from fcx.Objects, not from a count of boxes, so the numbers skip
                ' wherever objects of other kinds sit between boxes and tables.
                NewText = NewText.Replace("Number", i.ToString)

                ' Each channel of the box text color is written as its 0 to 255 byte value.
                NewText = NewText.Replace("ColorRed", NewBox.TextColor.R.ToString)
                NewText = NewText.Replace("ColorGreen", NewBox.TextColor.G.ToString)
                NewText = NewText.Replace("ColorBlue", NewBox.TextColor.B.ToString)
                NewText = NewText.Replace("ColorAlpha", NewBox.TextColor.A.ToString)
                ' Quotes are doubled and line breaks joined in with vbCr and vbLf, so the text stays
                ' one script literal.
                NewText = NewText.Replace("TextName", """" & NewBox.Text.Replace("""", """""").Replace(vbCr, """ & vbCr & """).Replace(vbLf, """ & vbLf & """) & """")

                ' X and Y are converted from Single without rounding, so fractional coordinates
                ' appear with their decimals.
                NewText = NewText.Replace("RectX", NewBox.BoundingRect.X)
                NewText = NewText.Replace("RectY", NewBox.BoundingRect.Y)

                Dim RectWidth, RectHeight As Integer

                ' The script's width and height slots receive the right and bottom edges, not the
                ' sizes: a box at X 10 with Width 50 yields 60. Assigning the Single sum to an
                ' Integer rounds it to the nearest whole number, with halves going to the even
                ' neighbour.
                RectWidth = NewBox.BoundingRect.X + NewBox.BoundingRect.Width
                RectHeight = NewBox.BoundingRect.Y + NewBox.BoundingRect.Height


                NewText = NewText.Replace("RectWidth", RectWidth)
                NewText = NewText.Replace("RectHeight", RectHeight)

                XMLList &= NewText & vbCrLf
            End If

            ' Tables go through the same substitutions as boxes, using the caption and caption
            ' color in place of the box text and text color.
            If TypeOf fcx.Objects.Item(i) Is Table Then
                Dim NewTable As MindFusion.FlowChartX.Table
                NewTable = CType(fcx.Objects.Item(i), Table)
                NewText = FontTypeText.Replace("FontName", """" & NewTable.Font.Name & """")
                NewText = NewText.Replace("12", NewTable.Font.Size)

                NewText = NewText.Replace("IsBold", NewTable.Font.Bold)
                NewText = NewText.Replace("IsItalic", NewTable.Font.Italic)
                NewText = NewText.Replace("AntiAlias", "false")
                NewText = NewText.Replace("IsEmbedded", "false")
                NewText = NewText.Replace("Number", i.ToString)

                NewText = NewText.Replace("ColorRed", NewTable.CaptionColor.R.ToString)
                NewText = NewText.Replace("ColorGreen", NewTable.CaptionColor.G.ToString)
                NewText = NewText.Replace("ColorBlue", NewTable.CaptionColor.B.ToString)
                NewText = NewText.Replace("ColorAlpha", NewTable.CaptionColor.A.ToString)
                ' Caption escaping matches the box text: a caption a"b becomes "a""b", and x, CR
                ' LF, y becomes "x" & vbCr & "" & vbLf & "y".
                NewText = NewText.Replace("TextName", """" & NewTable.Caption.Replace("""", """""").Replace(vbCr, """ & vbCr & """).Replace(vbLf, """ & vbLf & """) & """")

                NewText = NewText.Replace("RectX", NewTable.BoundingRect.X)
                NewText = NewText.Replace("RectY", NewTable.BoundingRect.Y)
                ' CInt rounds the right and bottom edges the same way the Integer assignment does
                ' for boxes, so both kinds produce whole-number edges.
                NewText = NewText.Replace("RectWidth", CInt(NewTable.BoundingRect.X + NewTable.BoundingRect.Width))
                NewText = NewText.Replace("RectHeight", CInt(NewTable.BoundingRect.Y + NewTable.BoundingRect.Height))
                XMLList &= NewText & vbCrLf
            End If

        Next

        Return XMLList

    End Function

#End Region

    Private Sub Transparency_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Transparency.MouseUp

    End Sub

    ''' <summary>
    ''' Each grid handler turns on snapping and grid display, then sets GridSize to a fraction of
    ''' the chart control's current Width or Height. The cell size therefore depends on how large
    ''' the control is when the item is clicked: a control 800 wide gives cells of 100 here.
    ''' </summary>
    Private Sub Grid8x10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid8x10.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Width / 8
    End Sub

    Private Sub Height7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Height7.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Height / 7
    End Sub

    Private Sub Width25_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Width25.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Width / 25
    End Sub

    Private Sub Width3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Width3.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Width / 3
    End Sub


    Private Sub Width7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Width7.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Width / 7
    End Sub

    Private Sub Height5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Height5.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Height / 5
    End Sub

    Private Sub Height9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Height9.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Height / 9
    End Sub


    Private Sub Cover4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cover4.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Width / 4
    End Sub

    Private Sub Width5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Width5.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Width / 5
    End Sub

    Private Sub Height12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Height12.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Height / 14
    End Sub

    Private Sub Width2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Width2.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Width / 2
    End Sub

    Private Sub Height32_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Height32.Click
        fcx.AlignToGrid = True
        fcx.ShowGrid = True
        fcx.GridSize = fcx.Height / 32
    End Sub

    Private Sub ShapeWidth2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShapeWidth2.Click
        SetShapeWidth(2)
    End Sub

    Private Sub ShapeWidth3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShapeWidth3.Click
        SetShapeWidth(3)
    End Sub

    Private Sub ShapeWidth4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShapeWidth4.Click
        SetShapeWidth(4)
    End Sub

    Private Sub ShapeWidth8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShapeWidth8.Click
        SetShapeWidth(8)
    End Sub

    Private Sub MenuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuPaste.Click
        clipPaste(fcx)
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        SetShapeLocation(0, 0)
    End Sub

    Private Sub AlignLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlignLeft.Click
        SetShapeAlignLeft()
    End Sub

    Private Sub AlignRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlignRight.Click
        SetShapeAlignRight()
    End Sub

    Private Sub AlignTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignTop.Click
        SetShapeAlignTop()
    End Sub

    Private Sub AlignBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignBottom.Click
        SetShapeAlignBottom()
    End Sub

    Private Sub ZoomTo100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomTo100.Click
        ViewZoomTo100()
    End Sub

    ''' <summary>
    ''' Sets the trackbar first and then copies its value into ZoomFactor, so the slider and the
    ''' chart zoom both show 100.
    ''' </summary>
    Public Sub ViewZoomTo100()

        trkZoom.Value = 100
        fcx.ZoomFactor = trkZoom.Value

    End Sub

    Private Sub ShapeWidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeWidth.Click
        SetShapeWidth(1)
    End Sub

    Private Sub ShapeToIcon_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub MoveTo11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveTo11.Click
        SetShapeLocation(1, 1)
    End Sub

    Private Sub ImgCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgCenter.Click
        ImgPosition(1)
    End Sub

    ''' <summary>
    ''' Applies one placement code to every selected Box; selected objects of other kinds are left
    ''' alone. Codes 1 to 8 map to the named EImagePos members below, and any code outside 1 to 9
    ''' matches no Case and changes nothing.
    ''' </summary>
    Public Sub ImgPosition(ByVal Position As Integer)

        If fcx.Selection.Objects.Count > 0 Then

            For i As Integer = 0 To fcx.Selection.Objects.Count - 1

                If TypeOf fcx.Selection.Objects(i) Is Box Then

                    Dim newBox As Box = CType(fcx.Selection.Objects(i), Box)
                    Select Case Position
                        Case 1
                            newBox.PicturePos = EImagePos.DIP_CenterCenter
                        Case 2
                            newBox.PicturePos = EImagePos.DIP_Fit
                        Case 3
                            newBox.PicturePos = EImagePos.DIP_Stretch
                        Case 4
                            newBox.PicturePos = EImagePos.DIP_Tile
                        Case 5
                            newBox.PicturePos = EImagePos.DIP_TopLeft
                        Case 6
                            newBox.PicturePos = EImagePos.DIP_BottomLeft
                        Case 7
                            newBox.PicturePos = EImagePos.DIP_TopRight
                        Case 8
                            newBox.PicturePos = EImagePos.DIP_BottomRight
                        Case 9
                            ' Code 9 assigns a raw numeric value rather than one of the named
                            ' EImagePos members used by the other cases.
                            newBox.PicturePos = 4096
                    End Select

                End If

            Next

        End If

    End Sub

    Private Sub ImgFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgFit.Click
        ImgPosition(2)
    End Sub

    Private Sub ImgStretch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgStretch.Click
        ImgPosition(3)
    End Sub

    Private Sub ImgTile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgTile.Click
        ImgPosition(4)
    End Sub

    Private Sub ImgTopLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgTopLeft.Click
        ImgPosition(5)
    End Sub

    Private Sub ImgBottomLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgBottomLeft.Click
        ImgPosition(6)
    End Sub

    Private Sub ImgTopRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgTopRight.Click
        ImgPosition(7)
    End Sub

    Private Sub ImgBottomRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImgBottomRight.Click
        ImgPosition(8)
    End Sub

    Private Sub ImgDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ImgPosition(9)
    End Sub

    Private Sub fcx_BoxCreating(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.BoxConfirmArgs) Handles fcx.BoxCreating

    End Sub

    Private Sub fcx_BoxModified(ByVal sender As Object, ByVal e As MindFusion.FlowChartX.BoxMouseArgs) Handles fcx.BoxModified

    End Sub

    Private Sub TextFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFormat.Click

    End Sub

    Private Sub TextCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextCenter.Click
        SetShapeTextFormat("Center")
    End Sub

    Private Sub TextFar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFar.Click
        SetShapeTextFormat("Far")
    End Sub

    Private Sub TextNear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextNear.Click
        SetShapeTextFormat("Near")
    End Sub

    Private Sub TextVCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextVCenter.Click
        SetShapeTextFormat("VCenter")
    End Sub

    Private Sub TextVFar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextVFar.Click
        SetShapeTextFormat("VFar")
    End Sub

    Private Sub TextVNear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextVNear.Click
        SetShapeTextFormat("VNear")
    End Sub

    Private Sub Bevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bevel.Click
        DuplicateConcentric()
    End Sub

    ''' <summary>
    ''' Resizes every selected Box or Table so it covers the document, using DocExtents' width and
    ''' height; unselected nodes and other kinds are untouched. The origin is always 0,0, whatever
    ''' the X and Y of DocExtents are.
    ''' </summary>
    Private Sub SizeShapeToDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeShapeToDocument.Click
        For i As Integer = 0 To fcx.Objects.Count - 1
            If TypeOf fcx.Objects.Item(i) Is Box Then
                Dim NewBox As MindFusion.FlowChartX.Box
                NewBox = CType(fcx.Objects.Item(i), Box)
                If (CType(NewBox, ChartObject).Selected) Then
                    Dim rect As System.Drawing.RectangleF
                    ' RectangleF is a structure, so this is a copy; it must be assigned back to
                    ' BoundingRect for the change to take effect. Extents of 210 by 297, for
                    ' example, give a rectangle of 0, 0, 210, 297.
                    rect = CType(NewBox, Node).BoundingRect
                    rect.X = 0
                    rect.Y = 0
                    rect.Width = fcx.DocExtents.Width
                    rect.Height = fcx.DocExtents.Height
                    CType(NewBox, Node).BoundingRect = rect
                End If
            End If

            ' Tables get the same treatment as boxes, read through the same ChartObject and Node
            ' casts.
            If TypeOf fcx.Objects.Item(i) Is Table Then
                Dim NewTable As MindFusion.FlowChartX.Table
                NewTable = CType(fcx.Objects.Item(i), Table)
                If (CType(NewTable, ChartObject).Selected) Then
                    Dim rect As System.Drawing.RectangleF
                    rect = CType(NewTable, Node).BoundingRect
                    rect.X = 0
                    rect.Y = 0
                    rect.Width = fcx.DocExtents.Width
                    rect.Height = fcx.DocExtents.Height
                    CType(NewTable, Node).BoundingRect = rect
                End If
            End If

        Next
    End Sub

    Private Sub ConnectorText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectorText.Click
        SetConnectorText()
    End Sub

    ''' <summary>
    ''' Shows the ArrowText dialog modally with this control as owner, and changes nothing unless it
    ''' returns OK. On OK every selected Arrow gets the dialog's text. The style string is compared
    ''' exactly: "Centered" and "Segmented" pick the matching text style, while any other value
    ''' keeps the arrow's current TextStyle but still replaces its text.
    ''' </summary>
    Sub SetConnectorText()

        Dim ArrowTextForm As New ArrowText
        If ArrowTextForm.ShowDialog(Me) = DialogResult.OK Then
            ' ArrowStyle is set on the chart itself, before the loop, so it changes even when no
            ' arrow is selected.
            fcx.ArrowStyle = EArrowStyle.AS_Polyline
            If fcx.Selection.Objects.Count > 0 Then
                For i As Integer = 0 To fcx.Selection.Objects.Count - 1
                    If TypeOf fcx.Selection.Objects(i) Is MindFusion.FlowChartX.Arrow Then
                        Dim NewArrow As MindFusion.FlowChartX.Arrow = CType(fcx.Selection.Objects(i), MindFusion.FlowChartX.Arrow)
                        If ArrowTextForm.getTextStyle = "Centered" Then
                            NewArrow.TextStyle = EArrowTextStyle.ATS_Centered
                        End If
                        If ArrowTextForm.getTextStyle = "Segmented" Then
                            NewArrow.TextStyle = EArrowTextStyle.ATS_Segmented
                        End If
                        NewArrow.Text = ArrowTextForm.getText
                    End If
                Next
            End If
        End If
        ' The refresh runs whether the dialog was confirmed or cancelled.
        fcx.Refresh()

    End Sub

End Class
