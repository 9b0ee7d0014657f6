' Exports the current chart as an HTML page that uses a JPEG snapshot of the chart as its
' background and lays positioned form elements over it. FileSaveasWebPage asks for a target name
' and saves the snapshot beside the page. It then walks the chart's objects twice: the first pass
' reads X=, Y= and W= settings boxes, and the second pass turns each box into an absolutely
' positioned div whose contents depend on the box's Tag. HtmlAttributeEncode escapes box text,
' tags and file names before they are placed in attributes. If the page is written, it is opened
' and the dialog name is switched back to the .emd extension.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.IO.IsolatedStorage


Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports MindFusion.FlowChartX

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements System.Windows.Forms.IMessageFilter

#Region " Windows Form Designer generated code "

#End Region

    Public Sub FileSaveasWebPage()

        sfd.Title = "Save as Web File"
        ' The suggested name is the last opened file with ".emd" swapped for ".htm", so chart.emd
        ' is offered as chart.htm.
        sfd.FileName = Replace(ofd.FileName, ".emd", ".htm")
        sfd.Filter = "HTML Files (*.htm)|*.htm|All files (*.*)|*.*"

        ' Nothing is written unless the dialog returns OK; cancelling leaves every file and the
        ' current-file name untouched.
        If sfd.ShowDialog() = DialogResult.OK Then
            Dim i As Integer

            Dim Arrow As Arrow
            Dim tb As Table
            Dim Box As Box

            Dim sCustomgHTMLColumns As String
            Dim sCustomgHTMLValues As String

            Dim sTextEnd As String
            Dim sHTML As String
            Dim sHTMLElement As String
            Dim sHTMLBGTag As String
            Dim sHTMLEndTag As String

            'Declare GIS Variables
            Dim sGISXRow As Integer
            Dim sGISYCol As Integer
            Dim sGISYRow As Integer
            Dim iGISCount As Integer
            Dim iGISYMaximum As Integer
            Dim iGISXCount As Integer
            Dim iGISYCount As Integer
            'Declare string declarations
            Dim sBgHeader As String

            sBgHeader = ""
            sHTMLElement = ""
            sHTML = ""
            sTextEnd = ""

            iGISXCount = 0
            sGISYRow = 0

            'Intialize GIS variables
            sGISXRow = 2224
            ' These are the GIS start column, start row and tiles-per-row used when no X=, Y= or
            ' W= box overrides them in the first pass.
            sGISYCol = 24880
            iGISYMaximum = 7

            iGISCount = 0
            iGISYCount = 0


            ' Each positioned div is built from this template by filling [LEFT], [TOP] and [Z].
            ' Every div it opens must be matched by sHTMLEndTag, or the later elements end up
            ' nested inside it.
            sHTMLBGTag = "<div style=""position:absolute; left:[LEFT]px; top:[TOP]px; overflow:clip;z-index:[Z]  ""; >"
            sHTMLEndTag = "</div>"
            Dim sFileName As String
            ' The picture takes the page's path with the extension .jpg, so C:\out\chart.htm
            ' gives C:\out\chart.jpg beside the page.
            sFileName = IO.Path.ChangeExtension(sfd.FileName, ".jpg")


            'Fit all of the objects on the chart
            fcx.FitDocToObjects(0)


            ' The snapshot is saved and disposed before any HTML is built, because the page's
            ' background img and the cut-out link images refer to this file by name.
            Dim bmpCurrentScreen As System.Drawing.Bitmap
            bmpCurrentScreen = fcx.CreateBmpFromChart()
            bmpCurrentScreen.Save(sFileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            bmpCurrentScreen.Dispose()

            ' Strips the directory so the page refers to the picture relatively; C:\out\chart.jpg
            ' becomes chart.jpg, which only works while the picture stays beside the page.
            Dim sBackgroundName As Object = sFileName.Replace(sFileName.Substring(0, sFileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1), "").Replace("aspx", "jpg")
            sHTML = ""
            sHTML = sHTML & "<html>" & vbCrLf

            ' The page title is the bare picture name, so chart.jpg gives the title chart.
            Dim sTitle As Object = sBackgroundName.Replace(".jpg", "")
            sHTML = sHTML & "<head><title>" & sTitle & "</title></head>" & vbCrLf
            ' The body takes the chart's back colour and zero margins, so the absolute offsets of
            ' the divs count from the page's top-left corner.
            sHTML = sHTML & "<body bgcolor=" & Chr(34) & ColorToHex(fcx.BackColor) & Chr(34) & " leftMargin=0 topMargin=0 rightMargin=0 marginwidth=" & Chr(34) & "0" & Chr(34) & " marginheight=" & Chr(34) & "0" & Chr(34) & ">" & vbCrLf
            sHTML = sHTML & "<form>" & vbCrLf
            ' sBgHeader holds the whole page from here on; every later step appends to it or
            ' replaces text in it.
            sBgHeader = sBgHeader & sHTML
            ' The background picture goes in a div at 0,0 with z-index 0, so each box div, placed
            ' with its own z-index, is drawn over it.
            sBgHeader = sBgHeader & sHTMLBGTag.Replace("[LEFT]", "0").Replace("[TOP]", "0").Replace("[Z]", "0") & vbCrLf
            sBgHeader = sBgHeader & "<img Border=0 ID=" & Chr(34) & "Background" & Chr(34) & " src=" & Chr(34) & sBackgroundName & Chr(34) & " />"
            sBgHeader = sBgHeader & sHTMLEndTag & vbCrLf

            ' This pass has to finish before the second one, because the GIS tiles need the final
            ' start values. Only text longer than three characters is read, so "W=5" is ignored
            ' and "W=10" sets the tiles per row to 10. If a prefix appears in more than one box,
            ' the last such box wins. The text after the prefix is converted with Int.
            For i = 0 To fcx.Objects.Count - 1
                If TypeOf fcx.Objects(i) Is Box Then
                    Box = CType(fcx.Objects(i), Box)
                    If Box.Text.Length > 3 Then
                        If Box.Text.Substring(0, 2) = "X=" Then
                            sGISXRow = Int(Box.Text.Replace("X=", ""))
                        End If
                        If Box.Text.Substring(0, 2) = "Y=" Then
                            sGISYCol = Int(Box.Text.Replace("Y=", ""))
                        End If
                        If Box.Text.Substring(0, 2) = "W=" Then
                            iGISYMaximum = Int(Box.Text.Replace("W=", ""))

                        End If
                    End If
                End If
            Next


            ' This second pass emits one element per box, in chart object order. The index i is
            ' used in the element IDs and in the names of the cut-out image files.
            For i = 0 To fcx.Objects.Count - 1
                If TypeOf fcx.Objects(i) Is Box Then
                    Box = CType(fcx.Objects(i), Box)
                    sHTMLElement = ""

                    ' Boxes whose text is exactly "GIS" get no div of their own; every other box
                    ' opens a div at its bounding rectangle's top-left corner with its own
                    ' z-index.
                    Select Case Box.Text
                        Case "GIS"


                        Case Else
                            sBgHeader = sBgHeader & sHTMLBGTag.Replace("[LEFT]", Int(Box.BoundingRect.Left)).Replace("[TOP]", Int(Box.BoundingRect.Top)).Replace("[Z]", Box.ZIndex.ToString) & vbCrLf
                    End Select

                    ' The Tag chooses the element. Button, Label and LinkButton leave sHTMLElement
                    ' empty, so those boxes get only an empty positioned div.
                    Select Case Box.Tag
                        Case "ImageButton"
                            ' The box's area of the chart is cut to its own file named from the
                            ' background name, so box 5 gives chartImageButton5linkimage.jpg.
                            Dim sIMHTML As String = sBackgroundName.Replace(".jpg", Box.Tag.ToString & i.ToString & "linkimage.jpg")
                            SaveImageRectangle(Box.BoundingRect.X, Box.BoundingRect.Y, Box.BoundingRect.Width, Box.BoundingRect.Height, sIMHTML)
                            sHTMLElement = "<input type=" & Chr(34) & "image" & Chr(34) & " src=" & Chr(34) & HtmlAttributeEncode(sIMHTML) _
                                                          & Chr(34) & " Width=" & Chr(34) & "[WIDTH]" & Chr(34) & _
                                                           "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & _
                                                           "  ImageUrl=" & Chr(34) & "[IMAGEURL]" & Chr(34) & _
                                                           " ID=" & Chr(34) & "ImageButton[I]" & Chr(34) & _
                                                           " BorderColor=" & _
                            Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & _
                            " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & "[FONTSIZE]" & _
                             Chr(34) & " [END]/>"

                        Case "Button", "Label", "LinkButton"

                        ' Text boxes become text inputs named and IDed after the encoded box text.
                        ' Their tabindex is the box's top coordinate, so tab order follows
                        ' vertical position.
                        Case "TextBox"


                            sHTMLElement = "<input type=" & Chr(34) & "text" & Chr(34) & _
                                                  " style=" & Chr(34) & "height:[HEIGHT]px;width:[WIDTH]px;border-color=" & _
                                                  "[BORDERCOLOR];background-color=[BACKCOLOR]" & Chr(34) & _
                                                  " Text=" & Chr(34) & Chr(34) & _
                                                  " ID=" & Chr(34) & HtmlAttributeEncode(Box.Text) & Chr(34) & _
                                               " Name=" & Chr(34) & HtmlAttributeEncode(Box.Text) & Chr(34) & _
                                                  " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & _
                                                  " Font-Size=" & Chr(34) & "[FONTSIZE]" & Chr(34) & _
                                                  " Runat=" & Chr(34) & "server" & Chr(34) & _
                                                  " tabindex = " & Chr(34) & "[TOP]" & Chr(34) & _
                                                   " [END]/>"

                        Case Else


                            ' Empty tags and tags under three characters produce no element.
                            ' Longer tags are classified first by their last three characters and
                            ' then by a leading "http".
                            If Box.Tag = "" OrElse Box.Tag.ToString.Length < 3 Then
                                sHTMLElement = ""
                            Else
                                ' Shorter tags are handled above, so Tag here has at least
                                ' three characters and Substring cannot start below zero.
                                Dim sLink As String = Box.Tag.Substring(Box.Tag.Length - 3).ToLower
                                Dim sDot As String = Box.Tag.Substring(Box.Tag.Length - 1).ToLower
                                ' A tag ending in an image extension becomes an image input whose
                                ' ImageUrl is the tag itself; no cut-out file is saved.
                                If sLink = "jpg" Or sLink = "png" Or sLink = "gif" Or sLink = "bmp" Or sLink = "jpeg" Then
                                    sHTMLElement = "<input type=" & Chr(34) & "image" & Chr(34) & _
                                                                   " Width=" & Chr(34) & "[WIDTH]" & Chr(34) & _
                                                                    "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & _
                                                                    "  ImageUrl=" & Chr(34) & "[IMAGEURL]" & Chr(34) & _
                                                                    " ID=" & Chr(34) & "ImageButton[I]" & Chr(34) & _
                                                                    " BorderColor=" & _
                                                     Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & _
                                                     " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & _
                                                     "[FONTSIZE]" & Chr(34) & " [END]/>"

                                ElseIf sLink = "swf" Then
                                    ' Tags ending in swf get their markup from GetSWFHTML, sized
                                    ' to the box's bounding rectangle.
                                    sHTMLElement = GetSWFHTML(Box.BoundingRect.Width, _
                                                              Box.BoundingRect.Height, Box.Tag)
                                ElseIf Box.Tag.Length > 4 Then
                                    Dim sHTTP As String = Box.Tag.Substring(0, 4).ToLower
                                    If sHTTP = "http" Then

                                        ' For http tags the cut-out file is named with "URL" plus
                                        ' the index, since the tag itself cannot serve as part of
                                        ' a file name. The tag becomes the link target around that
                                        ' picture.
                                        Dim sIMHTML As String = sBackgroundName.Replace(".jpg", "URL" & i.ToString & "linkimage.jpg")
                                        SaveImageRectangle(Box.BoundingRect.X, Box.BoundingRect.Y, Box.BoundingRect.Width, Box.BoundingRect.Height, sIMHTML)
                                        sHTMLElement = "<a href=" & Chr(34) & HtmlAttributeEncode(Box.Tag) & Chr(34) & ">" & "<img Border=0 alt=" & Chr(34) & HtmlAttributeEncode(Box.Text) & Chr(34) & _
                                                                        " Width=" & Chr(34) & "[WIDTH]" & Chr(34) & _
                                                                        "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & _
                                                                        "  src=" & Chr(34) & HtmlAttributeEncode(sIMHTML) & Chr(34) & _
                                                                        " ID=" & Chr(34) & "ImageButton[I]" & Chr(34) & _
                                                                        " BorderColor=" & _
                                                         Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & _
                                                         " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & _
                                                         "[FONTSIZE]" & Chr(34) & " [END]/>" & "</a>"
                                    Else
                                        ' For any other tag longer than four characters the tag is
                                        ' both the link target and part of the cut-out file name,
                                        ' so a page tag yields chart plus the tag, the index and
                                        ' linkimage.jpg.
                                        Dim sIMHTML As String = sBackgroundName.Replace(".jpg", Box.Tag.ToString & i.ToString & "linkimage.jpg")
                                        SaveImageRectangle(Box.BoundingRect.X, Box.BoundingRect.Y, Box.BoundingRect.Width, Box.BoundingRect.Height, sIMHTML)
                                        sHTMLElement = "<a href=" & Chr(34) & HtmlAttributeEncode(Box.Tag) & Chr(34) & ">" & "<img Border=0 alt=" & Chr(34) & HtmlAttributeEncode(Box.Text) & Chr(34) & _
                                                                        " Width=" & Chr(34) & "[WIDTH]" & Chr(34) & _
                                                                        "  Height=" & Chr(34) & "[HEIGHT]" & Chr(34) & _
                                                                        "  src=" & Chr(34) & HtmlAttributeEncode(sIMHTML) & Chr(34) & _
                                                                        " ID=" & Chr(34) & "ImageButton[I]" & Chr(34) & _
                                                                        " BorderColor=" & _
                                                         Chr(34) & "#ffff66" & Chr(34) & " BackColor=" & Chr(34) & "[BACKCOLOR]" & Chr(34) & _
                                                         " Font-Names=" & Chr(34) & "[FONTNAME]" & Chr(34) & " Font-Size=" & Chr(34) & _
                                                         "[FONTSIZE]" & Chr(34) & " [END]/>" & "</a>"

                                    End If

                                End If
                            End If

                    End Select

                    If sHTMLElement <> "" Then
                        ' Fills the shared placeholders from the box. Sizes and the top coordinate
                        ' are turned into text through implicit conversion, and colours become
                        ' HTML colour strings via ColorTranslator. A placeholder that the chosen
                        ' template lacks is simply left alone.
                        sHTMLElement = sHTMLElement.Replace("[I]", i.ToString).Replace("[WIDTH]", Box.BoundingRect.Width).Replace("[HEIGHT]", Box.BoundingRect.Height).Replace("[TOP]", Box.BoundingRect.Top).Replace("[BACKCOLOR]", System.Drawing.ColorTranslator.ToHtml(Box.FillColor).ToString).Replace("[BORDERCOLOR]", System.Drawing.ColorTranslator.ToHtml(Box.FrameColor).ToString).Replace("[TEXT]", HtmlAttributeEncode(Box.Text)).Replace("[FONTNAME]", HtmlAttributeEncode(Box.Font.Name)).Replace("[FONTSIZE]", Box.Font.Size)


                        sHTMLElement = sHTMLElement.Replace("[IMAGEURL]", HtmlAttributeEncode(Box.Tag))

                        ' Each font flag is inserted before the [END] marker while keeping the
                        ' marker in place, so the flags stack up. Bold plus italic gives
                        ' "Font-Italic=true Font-Bold=true [END]" until the marker is removed when
                        ' the element is appended.
                        If Box.Font.Italic = True Then
                            sHTMLElement = sHTMLElement.Replace("[END]", "Font-Italic=true" & " [END]")
                        End If
                        If Box.Font.Bold = True Then
                            sHTMLElement = sHTMLElement.Replace("[END]", "Font-Bold=true" & " [END]")
                        End If
                        If Box.Font.Underline = True Then
                            sHTMLElement = sHTMLElement.Replace("[END]", "Font-Underline=true" & " [END]")
                        End If
                        If Box.Font.Strikeout = True Then
                            sHTMLElement = sHTMLElement.Replace("[END]", "Font-Strikeout=true" & " [END]")
                        End If
                        ' ForeColor is written only when the text colour is not the known colour
                        ' Black; ToKnownColor gives no match for a colour built from ARGB values.
                        If Box.TextColor.ToKnownColor <> System.Drawing.KnownColor.Black Then
                            sHTMLElement = sHTMLElement.Replace("[END]", "ForeColor=" & Chr(34) & System.Drawing.ColorTranslator.ToHtml(Box.TextColor).ToString & Chr(34) & " [END]")
                        End If

                        If Box.Text = "GIS" Then

                            ' Tiles wrap into rows of iGISYMaximum. With the default of 7, tile n
                            ' gets GISLEFT (n mod 7)*200, GISTOP (n \ 7)*200, GISX start + (n mod
                            ' 7) and GISY start - (n \ 7). The eighth tile therefore lands at
                            ' 0,200 with X back at the start and Y one less.
                            If iGISCount >= iGISYMaximum Then
                                iGISCount = 0
                                iGISXCount = iGISXCount - iGISYMaximum
                                sGISYRow = sGISYRow - 1
                                iGISYCount = iGISYCount + 1
                            End If

                            sHTMLElement = sHTMLElement.Replace("[GISLEFT]", iGISCount * 200).Replace("[GISTOP]", iGISYCount * 200).Replace("[GISX]", sGISXRow + iGISXCount).Replace("[GISY]", sGISYCol + sGISYRow) & vbCrLf
                            iGISCount = iGISCount + 1
                            iGISXCount = iGISXCount + 1

                        End If

                        'Per location insert the element 
                        sBgHeader = sBgHeader.Replace("'*** Custom Columns", sCustomgHTMLColumns & vbCrLf & "'*** Custom Columns")
                        sBgHeader = sBgHeader.Replace("'*** Custom Values", sCustomgHTMLValues & vbCrLf & "'*** Custom Values")


                        sCustomgHTMLColumns = ""
                        sCustomgHTMLValues = ""
                        ' The [END] marker is removed only here, after every attribute that relies
                        ' on it has been inserted.
                        sBgHeader = sBgHeader & sHTMLElement.Replace("[END]", "")

                    End If

                    ' This close is paired with the open written for every non-GIS box, including
                    ' boxes that produced no element, so the divs stay balanced.
                    If Box.Text <> "GIS" Then
                        'End Location Tag
                        sBgHeader = sBgHeader & sHTMLEndTag & vbCrLf
                    End If
                End If

                If TypeOf fcx.Objects(i) Is Table Then
                    tb = CType(fcx.Objects(i), Table)

                End If

                If TypeOf fcx.Objects(i) Is Arrow Then
                    Arrow = CType(fcx.Objects(i), Arrow)
                End If
            Next

            ' The page is closed only after all boxes have been appended, so every element lies
            ' inside the form.
            sTextEnd = "</form>" & vbCrLf
            sTextEnd = sTextEnd & "</body>" & vbCrLf
            sTextEnd = sTextEnd & "</html>" & vbCrLf

            sBgHeader = sBgHeader & sTextEnd
            Dim bResult As Boolean
            Dim sFile As String = ""
            bResult = False
            ' The page is opened and the current-file name changed only if SaveTextToFile reports
            ' success.
            bResult = SaveTextToFile(sBgHeader, sfd.FileName, sFile)
            If bResult Then
                'Open the file in the default web browser
                Process.Start(sfd.FileName)

                ' The extension is swapped back only after the page has been started, so the
                ' browser gets the .htm while the dialog and sCurrentFile keep the .emd name.
                sfd.FileName = IO.Path.ChangeExtension(sfd.FileName, ".emd")

                sCurrentFile = sfd.FileName
            End If

        End If


    End Sub

    ''' <summary>
    ''' Converts any value to text and escapes it for a quoted attribute. The ampersand is replaced
    ''' first so the entities added afterwards are not escaped a second time: a&lt;b "x" becomes
    ''' a&amp;lt;b &amp;quot;x&amp;quot;.
    ''' </summary>
    Private Function HtmlAttributeEncode(ByVal value As Object) As String
        Dim s As String = Convert.ToString(value)
        If s Is Nothing Then
            Return ""
        End If
        Return s.Replace("&", "&amp;").Replace(Chr(34), "&quot;").Replace("'", "&#39;").Replace("<", "&lt;").Replace(">", "&gt;")
    End Function

End Class
