' Exports the diagram held in fcx in three ways: as an ASP.NET page, as a clipboard image, and as
' a cropped bitmap that is either saved or returned. FileSaveasASPNET renders the whole chart to a
' JPEG background. It then walks the diagram's boxes twice: once to read map settings from boxes
' whose text starts with "X=", "Y=" or "W=", and once to write positioned markup for each box
' chosen by its Tag. The image helpers each set the document extents, select and then clear every
' object, repaint, render the chart, and crop it with BitmapCopy. GetSWFHTML is a separate helper
' that builds a Flash embed block.
Imports MindFusion.FlowChartX

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements IMessageFilter

    ''' <summary>
    ''' Fills a fixed template by swapping in the placeholder words FILENAME, WIDTHPIXELS and
    ''' HEIGHTPIXELS. Each Replace hits every occurrence, so the object tag and the embed tag get
    ''' the same values; for example, (640, 480, "intro.swf") yields width="640" height="480" in
    ''' both.
    ''' </summary>
    Public Function GetSWFHTML(ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal sSaveFile As String) As String
        Dim sVal As String = ""
        sVal &= "<div align=" & Chr(34) & "center" & Chr(34) & ">"
        sVal &= "<!-- #BeginFlashMovie ""movie"" -->"
        sVal &= "<object classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000"" codebase=""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0"" width=""WIDTHPIXELS"" height=""HEIGHTPIXELS"">"
        sVal &= "<param name=movie value=""FILENAME"">"
        sVal &= "<param name=quality value=high>"
        sVal &= "<embed src=""FILENAME"" quality=high pluginspage=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" type=""application/x-shockwave-flash"" width=""WIDTHPIXELS"" height=""HEIGHTPIXELS"">"
        sVal &= "</embed>"
        sVal &= "</object><!-- #EndFlashMovie --></div>"
        sVal = sVal.Replace("FILENAME", sSaveFile)
        sVal = sVal.Replace("WIDTHPIXELS", iWidth.ToString)
        sVal = sVal.Replace("HEIGHTPIXELS", iHeight.ToString)
        Return sVal
    End Function

    ''' <summary>
    ''' Saves the diagram as an .aspx page next to a same-named .jpg of the whole chart, then points
    ''' the dialog and sCurrentFile back at the .emd name.
    ''' </summary>
    Sub FileSaveasASPNET()
        sfd.Title = "Save as ASP.NET 2.0 Web File"
        ' The suggested page name comes from the last opened diagram, so "plan.emd" becomes
        ' "plan.aspx".
        sfd.FileName = Replace(ofd.FileName, ".emd", ".aspx")
        sfd.Filter = "ASPX Files (*.aspx)|*.aspx|All files (*.*)|*.*"
        If sfd.ShowDialog() = DialogResult.OK Then
            Dim sVal As String = ""
            Dim sVal1 As String = ""
            Dim sVal3 As String = ""
            Dim sVal2 As String = ""
            Dim sVal4 As String = ""
            Dim iV As Integer = 0
            Dim iH As Integer = 0
            ' These starting map-tile coordinates and the row width of 7 tiles stay in force
            ' unless a box sets X=, Y= or W=.
            Dim iLatitude As Integer = 2224
            Dim iLongitude As Integer = 24880
            Dim iZ As Integer = 7
            Dim gx As Integer = 0
            Dim gy As Integer = 0
            ' Each non-GIS box is wrapped in one absolutely placed div; [LEFT], [TOP] and [Z] are
            ' filled per box.
            Dim sImageDiv As String = "<div style=""position:absolute; left:[LEFT]px; top:[TOP]px; overflow:clip;z-index:[Z]  ""; >"
            Dim sImageCloseDiv As String = "</div>"
            ' The picture takes the page's path with the extension .jpg.
            Dim sImageFileName As String = IO.Path.ChangeExtension(sfd.FileName, ".jpg")

            ' The document is shrunk to fit its objects before rendering, so the background image
            ' holds only the drawn area.
            fcx.FitDocToObjects(0)
            Dim mybitmap As System.Drawing.Bitmap = fcx.CreateBmpFromChart()
            mybitmap.Save(sImageFileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            ' Keeps only the file name after the last directory separator, because the page refers
            ' to the image relative to itself.
            Dim sBackground As String = sImageFileName.Replace(sImageFileName.Substring(0, sImageFileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1), "").Replace("aspx", "jpg")
            'Create HTML File
            sVal3 = Me.XMLFilemaker.Text
            sVal3 &= "<html>" & vbCrLf
            sVal3 &= "<head><title>" & sBackground.Replace(".jpg", "") & "</title></head>" & vbCrLf
            sVal3 &= "<body leftMargin=0 topMargin=0 rightMargin=0 marginwidth=" & Chr(34) & "0" & Chr(34) & " marginheight=" & Chr(34) & "0" & Chr(34) & ">" & vbCrLf
            sVal3 &= "<form runat=" & Chr(34) & "server" & Chr(34) & ">" & vbCrLf
            sVal1 &= sVal3
            ' The background image sits first at 0,0 with z-index 0, and every box's markup is
            ' appended after it.
            sVal1 &= sImageDiv.Replace("[LEFT]", "0").Replace("[TOP]", "0").Replace("[Z]", "0") & vbCrLf
            sVal1 &= "<asp:Image Border=0 ID=" & Chr(34) & "Background" & Chr(34) & " ImageUrl=" & Chr(34) & sBackground & Chr(34) & " Runat=" & Chr(34) & "server" & Chr(34) & " />"
            sVal1 &= sImageCloseDiv & vbCrLf
            Dim i As Integer
            ' The first pass reads the map settings; if several boxes set the same key, the last
            ' one in object order wins.
            For i = 0 To fcx.Objects.Count - 1
                If TypeOf fcx.Objects.Item(i) Is Box Then
                    Dim b As Box = fcx.Objects.Item(i)
                    ' The text must be longer than 3 characters, so "W=5" is ignored while "W=12"
                    ' sets the row width to 12.
                    If b.Text.Length > 3 Then
                        If b.Text.Substring(0, 2) = "X=" Then iLatitude = Int(b.Text.Replace("X=", ""))
                        If b.Text.Substring(0, 2) = "Y=" Then iLongitude = Int(b.Text.Replace("Y=", ""))
                        If b.Text.Substring(0, 2) = "W=" Then iZ = Int(b.Text.Replace("W=", ""))
                    End If
                End If
            Next
            For i = 0 To fcx.Objects.Count - 1
                If TypeOf fcx.Objects.Item(i) Is Box Then
                    Dim b As Box = fcx.Objects.Item(i)
                    ' GIS boxes get no wrapper div here because their own template carries a div
                    ' placed by grid position.
                    Select Case b.Text
                        Case "GIS"
                        Case Else
                            ' Int rounds the box position down, so a left of 12.7 becomes 12px.
                            sVal1 &= sImageDiv.Replace("[LEFT]", Int(b.BoundingRect.Left)).Replace("[TOP]", Int(b.BoundingRect.Top)).Replace("[Z]", b.ZIndex.ToString) & vbCrLf
                    End Select
                    ' A tag with no markup of its own (ImageMap, Table and the others) writes nothing.
                    sVal2 = ""
                    ' The markup template is picked by the box's Tag; placeholders in square
                    ' brackets are filled after the Select.
                    Select Case b.Tag
                        Case "ImageButton"
                            sVal2 = "<asp:ImageButton Width=" & Chr(34) & "[WIDTH]" & Chr(34) & "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & "  ImageUrl=" & Chr(34) & "[IMAGEURL]" & Chr(34) & " ID=" & Chr(34) & "ImageButton[I]" & Chr(34) & " BorderColor=" & Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & "[FONTSIZE]" & Chr(34) & " Runat=" & Chr(34) & "server" & Chr(34) & " [END]/>"
                        Case "Button"
                            sVal2 = "<asp:Button Width=" & Chr(34) & "[WIDTH]" & Chr(34) & "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & " ID=" & Chr(34) & "Button[I]" & Chr(34) & " BorderColor=" & Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & "[FONTSIZE]" & Chr(34) & " Runat=" & Chr(34) & "server" & Chr(34) & " Text=" & Chr(34) & "[TEXT]" & Chr(34) & " [END]/>"
                        Case "Label"
                            sVal2 = "<asp:Label Width=" & Chr(34) & "[WIDTH]" & Chr(34) & "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & " ID=" & Chr(34) & "Label" & "[I]" & Chr(34) & " BorderColor=" & Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & "[FONTSIZE]" & Chr(34) & " Runat=" & Chr(34) & "server" & Chr(34) & " [END]>[TEXT]</asp:Label>"
                        Case "LinkButton"
                            sVal2 = "<asp:LinkButton Width=" & Chr(34) & "[WIDTH]" & Chr(34) & "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & " ID=" & Chr(34) & "LinkButton[I]" & Chr(34) & " BorderColor=" & Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & "[FONTSIZE]" & Chr(34) & " Runat=" & Chr(34) & "server" & Chr(34) & " [END]>[TEXT]</asp:LinkButton>"
                        Case "TextBox"
                            ' A TextBox's ID and Name come from the box text, which also names a
                            ' data column and a row assignment, e.g. text "City" gives
                            ' myTable.Columns.Add("City", ...) and myDataRow("City") = City.Text.
                            sVal2 = "<asp:TextBox Width=" & Chr(34) & "[WIDTH]" & Chr(34) & "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & " Text=" & Chr(34) & "" & Chr(34) & " ID=" & Chr(34) & b.Text & Chr(34) & " Name=" & Chr(34) & b.Text & Chr(34) & " BorderColor=" & Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & "[FONTSIZE]" & Chr(34) & " Runat=" & Chr(34) & "server" & Chr(34) & " [END]/>"
                            sVal &= "myTable.Columns.Add(" & Chr(34) & b.Text & Chr(34) & ", Type.GetType(" & Chr(34) & "System.String" & Chr(34) & "))" & vbCrLf
                            sVal4 &= "myDataRow(" & Chr(34) & b.Text & Chr(34) & ") = " & b.Text & ".Text" & vbCrLf
                        Case "Hyperlink"
                            ' The Hyperlink's target is the Tag itself, written into [TAG].
                            sVal2 = "<asp:Hyperlink Runat=" & Chr(34) & "server" & Chr(34) & " NavigateUrl=" & Chr(34) & "[TAG]" & Chr(34) & " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & "[FONTSIZE]" & Chr(34) & ">[TEXT]</asp:Hyperlink>"
                        Case "GIS"
                            ' One 200-pixel map tile; [GISLEFT], [GISTOP], [GISX] and [GISY] are
                            ' filled only when the box text is also "GIS".
                            sVal2 = "<div style=""position:absolute; left:[GISLEFT]px; top:[GISTOP]px; overflow:clip;z-index:0  ""; >" & _
                            "<img src=""http://terraserver-usa.com/tile.ashx?T=1&S=10&X=[GISX]&Y=[GISY]&Z=15""/>" & _
                            "</div>"
                        Case "DynamicImage"
                            sVal2 = "<asp:DynamicImage ID=""DynamicImage1"" Runat=""server""></asp:DynamicImage> "
                        Case "ImageMap"
                        Case "Table"
                        Case "GridView"
                        Case "DataList"
                        Case "DetailsView"
                        Case ""
                            sVal2 = ""
                        Case Else
                            ' Any other Tag is taken as either an image path, judged by its last
                            ' three letters or a "jpeg" ending, or a link target.
                            Dim sExt As String = b.Tag.Substring(b.Tag.Length - 3).ToLower
                            Dim sType As String = b.Tag.Substring(b.Tag.Length - 1).ToLower
                            If sExt = "jpg" Or sExt = "png" Or sExt = "gif" Or sExt = "bmp" Or b.Tag.ToString.ToLower.EndsWith("jpeg") Then
                                sVal2 = "<asp:ImageButton Width=" & Chr(34) & "[WIDTH]" & Chr(34) & "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & "  ImageUrl=" & Chr(34) & "[IMAGEURL]" & Chr(34) & " ID=" & Chr(34) & "ImageButton[I]" & Chr(34) & " BorderColor=" & Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & "[FONTSIZE]" & Chr(34) & " Runat=" & Chr(34) & "server" & Chr(34) & " [END]/>"
                            Else
                                ' For a link, the part of the chart under the box is saved as its
                                ' own picture; with background "site.jpg" and Tag "page2.aspx",
                                ' the name is "sitepage2.aspxlinkimage.jpg".
                                Dim sSavefileimage As String = sBackground.Replace(".jpg", b.Tag.ToString & "linkimage.jpg")
                                SaveImageRectangle(b.BoundingRect.X, b.BoundingRect.Y, b.BoundingRect.Width, b.BoundingRect.Height, sSavefileimage)
                                sVal2 = "<a href=" & Chr(34) & b.Tag & Chr(34) & ">" & "<img Border=0 alt=" & Chr(34) & b.Text & Chr(34) & " Width=" & Chr(34) & "[WIDTH]" & Chr(34) & "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & "  src=" & Chr(34) & sSavefileimage & Chr(34) & " ID=" & Chr(34) & "ImageButton[I]" & Chr(34) & " BorderColor=" & Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & "[FONTSIZE]" & Chr(34) & " Runat=" & Chr(34) & "server" & Chr(34) & " [END]/></a>"
                            End If
                    End Select
                    ' Tags that produced no markup skip filling, style flags and marker insertion;
                    ' only the wrapper div is closed for them.
                    If sVal2 <> "" Then
                        ' [I] is the object's index in fcx.Objects, so IDs such as Button4 are
                        ' distinct across objects. ToHtml gives a name or hex form of the fill
                        ' colour.
                        sVal2 = sVal2.Replace("[I]", i.ToString).Replace("[WIDTH]", b.BoundingRect.Width).Replace("[HEIGHT]", b.BoundingRect.Height).Replace("[BACKCOLOR]", System.Drawing.ColorTranslator.ToHtml(b.FillColor).ToString).Replace("[TEXT]", b.Text).Replace("[FONTNAME]", b.Font.Name).Replace("[FONTSIZE]", b.Font.Size)
                        sVal2 = sVal2.Replace("[IMAGEURL]", b.Tag).Replace("[TAG]", b.Tag)
                        ' [END] is an insertion point: each style flag is written in front of it
                        ' and keeps it for the next, until it is removed when appended.
                        If b.Font.Italic Then sVal2 = sVal2.Replace("[END]", "Font-Italic=true [END]")
                        If b.Font.Bold Then sVal2 = sVal2.Replace("[END]", "Font-Bold=true [END]")
                        If b.Font.Underline Then sVal2 = sVal2.Replace("[END]", "Font-Underline=true [END]")
                        If b.Font.Strikeout Then sVal2 = sVal2.Replace("[END]", "Font-Strikeout=true [END]")
                        ' A colour built from ARGB values has no known colour, so even a pure
                        ' black made that way gets a ForeColor attribute.
                        If b.TextColor.ToKnownColor <> Color.Black.ToKnownColor Then sVal2 = sVal2.Replace("[END]", "ForeColor=" & Chr(34) & System.Drawing.ColorTranslator.ToHtml(b.TextColor).ToString & Chr(34) & " [END]")
                        If b.Text = "GIS" Then
                            ' Tiles fill rows of iZ. With the default iZ = 7, tiles one to seven
                            ' get X 2224 to 2230, Y 24880 and left 0 to 1200. The eighth wraps to
                            ' left 0, top 200, X 2224, Y 24879.
                            If gx >= iZ Then
                                gx = 0
                                iV -= iZ
                                iH -= 1
                                gy += 1
                            End If
                            Dim GisLeft As Integer = gx * 200
                            Dim GisTop As Integer = gy * 200
                            Dim ix As Integer = iLatitude + iV
                            Dim iy As Integer = iLongitude + iH
                            sVal2 = sVal2.Replace("[GISLEFT]", GisLeft.ToString).Replace("[GISTOP]", GisTop.ToString).Replace("[GISX]", ix.ToString).Replace("[GISY]", iy.ToString) & vbCrLf
                            gx += 1
                            iV += 1
                        End If
                        ' The column and value lines gathered for this box are placed just before
                        ' their markers, which stay in place for later boxes. If the page text has
                        ' no marker, Replace changes nothing and the lines are dropped.
                        sVal1 = sVal1.Replace("'*** Custom Columns", sVal & vbCrLf & "'*** Custom Columns")
                        sVal1 = sVal1.Replace("'*** Custom Values", sVal4 & vbCrLf & "'*** Custom Values")
                        sVal = "" 'clear custom columns
                        sVal4 = "" 'clear custom values
                        sVal1 &= sVal2.Replace("[END]", "")
                    End If
                    ' This closes the div opened for every non-GIS box, matching the skip made
                    ' when it was opened.
                    If b.Text <> "GIS" Then sVal1 &= sImageCloseDiv & vbCrLf
                End If
                If TypeOf fcx.Objects.Item(i) Is Table Then
                    Dim t As Table = fcx.Objects.Item(i)
                End If
                If TypeOf fcx.Objects.Item(i) Is MindFusion.FlowChartX.Arrow Then
                    Dim r As MindFusion.FlowChartX.Arrow = fcx.Objects.Item(i)
                End If
            Next
            ' The form, body and html tags are closed after all objects, matching what the header
            ' opened.
            sVal2 = "</form>" & vbCrLf
            sVal2 &= "</body>" & vbCrLf
            sVal2 &= "</html>" & vbCrLf
            sVal1 &= sVal2
            Dim bReturn As Boolean = False
            Dim sMsg As String = ""
            ' The page is written in one call. The result and message are collected, but nothing
            ' further depends on them.
            bReturn = SaveTextToFile(sVal1, sfd.FileName, sMsg)
            ' After saving, the dialog name and the current file go back to the diagram's .emd
            ' name.
            sfd.FileName = IO.Path.ChangeExtension(sfd.FileName, ".emd")
            sCurrentFile = sfd.FileName
        End If
    End Sub

    ''' <summary>
    ''' Copies a render of the chart to the clipboard, cropped with a rectangle that starts at (1,1)
    ''' and has the full bitmap size.
    ''' </summary>
    Sub EditCopyImage()
        ' The extents are widened to 3000 by 3000 and stay that size after the call.
        fcx.DocExtents = New RectangleF(0, 0, 3000, 3000)
        Dim i As Integer
        For i = 0 To fcx.Objects.Count - 1
            fcx.Objects.Item(i).Selected = True
        Next
        fcx.Refresh()
        Dim r As New Rectangle
        ClearSelection()
        fcx.Invalidate()
        fcx.Refresh()
        Dim mybitmap As Bitmap = fcx.CreateBmpFromChart
        ' The copy is cropped again with the same rectangle before it goes to the clipboard.
        r.X = 1
        r.Y = 1
        r.Width = mybitmap.Width
        r.Height = mybitmap.Height
        Dim tempImage As Bitmap = Me.BitmapCopy(mybitmap, r)
        System.Windows.Forms.Clipboard.SetDataObject(Me.BitmapCopy(tempImage, r))
    End Sub

    ''' <summary>
    ''' Renders the chart the same way, crops it to r, and writes the result to sFileName.
    ''' </summary>
    Sub SaveSelectionAsImage(ByVal r As Rectangle, ByVal sFileName As String)
        fcx.DocExtents = New RectangleF(0, 0, 3000, 3000)
        Dim i As Integer
        For i = 0 To fcx.Objects.Count - 1
            fcx.Objects.Item(i).Selected = True
        Next
        fcx.Refresh()
        Dim rNew As New Rectangle
        ClearSelection()
        fcx.Invalidate()
        fcx.Refresh()
        Dim mybitmap As Bitmap = fcx.CreateBmpFromChart
        rNew.X = r.X
        rNew.Y = r.Y
        rNew.Width = r.Width
        rNew.Height = r.Height
        Dim tempImage As Bitmap = Me.BitmapCopy(mybitmap, rNew)
        ' The file is always written as BMP, whatever its extension says.
        tempImage.Save(sFileName, System.Drawing.Imaging.ImageFormat.Bmp)
        mybitmap.Dispose()
        tempImage.Dispose()
        ' Both bitmaps are disposed first, then pending window messages are handled before the
        ' method returns.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Renders and crops the chart like SaveSelectionAsImage but hands the cropped bitmap back
    ''' instead of saving it; the widened extents also remain set.
    ''' </summary>
    Function GetSelectionAsImage(ByVal r As Rectangle) As Bitmap
        fcx.DocExtents = New RectangleF(0, 0, 3000, 3000)
        Dim i As Integer
        For i = 0 To fcx.Objects.Count - 1
            fcx.Objects.Item(i).Selected = True
        Next
        fcx.Refresh()
        Dim rNew As New Rectangle
        ClearSelection()
        fcx.Invalidate()
        fcx.Refresh()
        Dim mybitmap As Bitmap = fcx.CreateBmpFromChart
        rNew.X = r.X
        rNew.Y = r.Y
        rNew.Width = r.Width
        rNew.Height = r.Height
        Dim tempImage As Bitmap = Me.BitmapCopy(mybitmap, rNew)
        Return tempImage
    End Function

End Class
