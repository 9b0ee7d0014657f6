' Arrow keys nudge the selected shapes and tables of the MindFusion FlowChartX diagram `fcx`, and
' the status line shows where each one ends up. Two sliders also act on the diagram. The print
' scale slider sets the print scale and opens a preview. The transparency slider changes the alpha
' of the selected boxes' fill and of the default fill used for new boxes and tables. Every handler
' reads the live selection and settings of `fcx`, so the handlers need no call order between them.
Imports MindFusion.FlowChartX

Partial Public Class DiagramForm
    Inherits System.Windows.Forms.UserControl
    Implements IMessageFilter

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Runs once per key release. Each selected Box or Table moves one document unit in the arrow's
    ''' direction. Any other key still walks the selection but changes nothing.
    ''' </summary>
    Private Sub fcx_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fcx.KeyUp
        Dim i As Integer
        Dim b As Box
        Dim t As Table

        ' With an empty selection the range is 0 To -1, so the body never runs. Selected items
        ' that are neither Box nor Table, such as arrows, are skipped.
        For i = 0 To fcx.Selection.Objects.Count - 1
            If TypeOf (fcx.Selection.Objects(i)) Is Box Then
                b = fcx.Selection.Objects(i)
                ' Only Left changes here; Top is passed back unchanged, so the move is purely
                ' horizontal.
                If e.KeyCode = Keys.Left Then
                    b.Move(b.BoundingRect.Left - 1, b.BoundingRect.Top)
                    ' The status is built after Move, so it reports the new position. Edges are
                    ' given as percentages of the document extents, rounded to one decimal. For
                    ' example, with document width 200, Left 50 and Width 30, the text reads
                    ' "(25-40%)".
                    SetInfo("Shape Left: " & b.BoundingRect.Left.ToString & " (" & System.Math.Round((100 * b.BoundingRect.Left) / fcx.DocExtents.Width, 1).ToString & "-" & System.Math.Round((100 * (b.BoundingRect.Left + b.BoundingRect.Width)) / fcx.DocExtents.Width, 1).ToString & "%)" & "  Top: " & b.BoundingRect.Top.ToString & "(" & System.Math.Round((100 * b.BoundingRect.Top) / fcx.DocExtents.Height, 1).ToString & "-" & System.Math.Round((100 * (b.BoundingRect.Top + b.BoundingRect.Height)) / fcx.DocExtents.Height, 1).ToString & "%)" & "  Width: " & b.BoundingRect.Width.ToString & "  Height: " & b.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)
                End If
                ' Up subtracts one from Top and keeps Left, so the move is purely vertical.
                If e.KeyCode = Keys.Up Then
                    b.Move(b.BoundingRect.Left, b.BoundingRect.Top - 1)
                    SetInfo("Shape Left: " & b.BoundingRect.Left.ToString & " (" & System.Math.Round((100 * b.BoundingRect.Left) / fcx.DocExtents.Width, 1).ToString & "-" & System.Math.Round((100 * (b.BoundingRect.Left + b.BoundingRect.Width)) / fcx.DocExtents.Width, 1).ToString & "%)" & "  Top: " & b.BoundingRect.Top.ToString & "(" & System.Math.Round((100 * b.BoundingRect.Top) / fcx.DocExtents.Height, 1).ToString & "-" & System.Math.Round((100 * (b.BoundingRect.Top + b.BoundingRect.Height)) / fcx.DocExtents.Height, 1).ToString & "%)" & "  Width: " & b.BoundingRect.Width.ToString & "  Height: " & b.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)
                End If
                ' Right adds one to Left, the mirror of the Left key branch.
                If e.KeyCode = Keys.Right Then
                    b.Move(b.BoundingRect.Left + 1, b.BoundingRect.Top)
                    SetInfo("Shape Left: " & b.BoundingRect.Left.ToString & " (" & System.Math.Round((100 * b.BoundingRect.Left) / fcx.DocExtents.Width, 1).ToString & "-" & System.Math.Round((100 * (b.BoundingRect.Left + b.BoundingRect.Width)) / fcx.DocExtents.Width, 1).ToString & "%)" & "  Top: " & b.BoundingRect.Top.ToString & "(" & System.Math.Round((100 * b.BoundingRect.Top) / fcx.DocExtents.Height, 1).ToString & "-" & System.Math.Round((100 * (b.BoundingRect.Top + b.BoundingRect.Height)) / fcx.DocExtents.Height, 1).ToString & "%)" & "  Width: " & b.BoundingRect.Width.ToString & "  Height: " & b.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)
                End If
                ' Down adds one to Top, the mirror of the Up key branch.
                If e.KeyCode = Keys.Down Then
                    b.Move(b.BoundingRect.Left, b.BoundingRect.Top + 1)
                    SetInfo("Shape Left: " & b.BoundingRect.Left.ToString & " (" & System.Math.Round((100 * b.BoundingRect.Left) / fcx.DocExtents.Width, 1).ToString & "-" & System.Math.Round((100 * (b.BoundingRect.Left + b.BoundingRect.Width)) / fcx.DocExtents.Width, 1).ToString & "%)" & "  Top: " & b.BoundingRect.Top.ToString & "(" & System.Math.Round((100 * b.BoundingRect.Top) / fcx.DocExtents.Height, 1).ToString & "-" & System.Math.Round((100 * (b.BoundingRect.Top + b.BoundingRect.Height)) / fcx.DocExtents.Height, 1).ToString & "%)" & "  Width: " & b.BoundingRect.Width.ToString & "  Height: " & b.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)
                End If
            End If
            ' This repeats the Box logic for tables, with a "Table" label. When several items are
            ' selected, each one calls SetInfo in turn, so the status line ends up describing the
            ' last item moved.
            If TypeOf (fcx.Selection.Objects(i)) Is Table Then
                t = fcx.Selection.Objects(i)
                If e.KeyCode = Keys.Left Then
                    t.Move(t.BoundingRect.Left - 1, t.BoundingRect.Top)
                    SetInfo("Table Left: " & t.BoundingRect.Left.ToString & " (" & System.Math.Round((100 * t.BoundingRect.Left) / fcx.DocExtents.Width, 1).ToString & "-" & System.Math.Round((100 * (t.BoundingRect.Left + t.BoundingRect.Width)) / fcx.DocExtents.Width, 1).ToString & "%)" & "  Top: " & t.BoundingRect.Top.ToString & "(" & System.Math.Round((100 * t.BoundingRect.Top) / fcx.DocExtents.Height, 1).ToString & "-" & System.Math.Round((100 * (t.BoundingRect.Top + t.BoundingRect.Height)) / fcx.DocExtents.Height, 1).ToString & "%)" & "  Width: " & t.BoundingRect.Width.ToString & "  Height: " & t.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)
                End If
                If e.KeyCode = Keys.Up Then
                    t.Move(t.BoundingRect.Left, t.BoundingRect.Top - 1)
                    SetInfo("Table Left: " & t.BoundingRect.Left.ToString & " (" & System.Math.Round((100 * t.BoundingRect.Left) / fcx.DocExtents.Width, 1).ToString & "-" & System.Math.Round((100 * (t.BoundingRect.Left + t.BoundingRect.Width)) / fcx.DocExtents.Width, 1).ToString & "%)" & "  Top: " & t.BoundingRect.Top.ToString & "(" & System.Math.Round((100 * t.BoundingRect.Top) / fcx.DocExtents.Height, 1).ToString & "-" & System.Math.Round((100 * (t.BoundingRect.Top + t.BoundingRect.Height)) / fcx.DocExtents.Height, 1).ToString & "%)" & "  Width: " & t.BoundingRect.Width.ToString & "  Height: " & t.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)
                End If
                If e.KeyCode = Keys.Right Then
                    t.Move(t.BoundingRect.Left + 1, t.BoundingRect.Top)
                    SetInfo("Table Left: " & t.BoundingRect.Left.ToString & " (" & System.Math.Round((100 * t.BoundingRect.Left) / fcx.DocExtents.Width, 1).ToString & "-" & System.Math.Round((100 * (t.BoundingRect.Left + t.BoundingRect.Width)) / fcx.DocExtents.Width, 1).ToString & "%)" & "  Top: " & t.BoundingRect.Top.ToString & "(" & System.Math.Round((100 * t.BoundingRect.Top) / fcx.DocExtents.Height, 1).ToString & "-" & System.Math.Round((100 * (t.BoundingRect.Top + t.BoundingRect.Height)) / fcx.DocExtents.Height, 1).ToString & "%)" & "  Width: " & t.BoundingRect.Width.ToString & "  Height: " & t.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)
                End If
                If e.KeyCode = Keys.Down Then
                    t.Move(t.BoundingRect.Left, t.BoundingRect.Top + 1)
                    SetInfo("Table Left: " & t.BoundingRect.Left.ToString & " (" & System.Math.Round((100 * t.BoundingRect.Left) / fcx.DocExtents.Width, 1).ToString & "-" & System.Math.Round((100 * (t.BoundingRect.Left + t.BoundingRect.Width)) / fcx.DocExtents.Width, 1).ToString & "%)" & "  Top: " & t.BoundingRect.Top.ToString & "(" & System.Math.Round((100 * t.BoundingRect.Top) / fcx.DocExtents.Height, 1).ToString & "-" & System.Math.Round((100 * (t.BoundingRect.Top + t.BoundingRect.Height)) / fcx.DocExtents.Height, 1).ToString & "%)" & "  Width: " & t.BoundingRect.Width.ToString & "  Height: " & t.BoundingRect.Height.ToString & "  Doc Width: " & fcx.DocExtents.Width.ToString & "  Height: " & fcx.DocExtents.Height.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub PrintScale_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintScale.Scroll


    End Sub

    ''' <summary>
    ''' The scale is applied on mouse release, not on Scroll. A drag therefore opens the preview
    ''' once, when it ends, rather than on every tick.
    ''' </summary>
    Private Sub PrintScale_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PrintScale.MouseUp
        ' The slider value is passed to the print options unchanged, so the slider's range sets
        ' the range of possible print scales.
        fcx.PrintOptions.Scale = PrintScale.Value
        ' The preview opens right after the scale is set, so it reflects the new value.
        fcx.PrintPreview()
    End Sub

    ''' <summary>
    ''' Fires on every slider tick and updates the selected boxes at once, so the change is visible
    ''' while dragging.
    ''' </summary>
    Private Sub Transparency_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Transparency.Scroll
        ' Without a selection nothing changes, not even the default fill colors. Those defaults
        ' only change through a selected box.
        If fcx.Selection.Objects.Count > 0 Then
            Dim clr As Color
            Dim i As Integer

            For i = 0 To fcx.Selection.Objects.Count - 1
                ' Only boxes get the new alpha. A selected table keeps its own fill, although the
                ' default for new tables is still updated below.
                If TypeOf (fcx.Selection.Objects(i)) Is Box Then
                    Dim b As Box = fcx.Selection.Objects(i)

                    ' The current fill is read first so that its red, green and blue values are
                    ' kept. Only alpha is replaced: a fill of (255, 0, 128, 255) with the slider
                    ' at 100 becomes (100, 0, 128, 255). FromArgb rejects an alpha outside 0 to
                    ' 255, so the slider must stay within that range.
                    clr = b.FillColor

                    b.FillColor = Color.FromArgb(Transparency.Value, clr)
                    ' The defaults for new boxes and tables are taken from the box being
                    ' processed. With several boxes selected, the last box in the selection
                    ' decides the default colors.
                    fcx.BoxFillColor = Color.FromArgb(Transparency.Value, clr)
                    fcx.TableFillColor = Color.FromArgb(Transparency.Value, clr)
                End If
            Next
        End If

    End Sub
End Class
