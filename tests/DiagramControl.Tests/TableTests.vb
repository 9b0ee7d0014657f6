Imports System.Reflection
Imports DiagramControl
Imports MindFusion.FlowChartX

Public Class TableTests
    <Fact>
    Public Sub DoubleClicksAddAndEditRows()
        Dim d As DiagramForm = NewDiagram()
        d.AddTable()
        Dim t As Table = Chart(d).Tables(0)
        ' Answer fills the row dialog's first two text boxes with the name and type.
        OnDialog(Function(f) Answer(f, "Name", "varchar"))
        Mouse(Chart(d), "DoubleClick", 20, 18)
        ' t(column, row): the last row's two cells must hold the answered name and type.
        Assert.Equal({"Name", "varchar"}, {t(0, t.RowsCount - 1).Text, t(1, t.RowsCount - 1).Text})

        Dim r As RectangleF = t.BoundingRect
        OnDialog(Function(f) Answer(f, "Id", "int"))
        ' Two pixels above the bounding bottom lies inside the last row. The test expects that row
        ' to hold Id and int afterwards.
        Mouse(Chart(d), "DoubleClick", r.X + 5, r.Bottom - 2)
        Assert.Equal({"Id", "int"}, {t(0, t.RowsCount - 1).Text, t(1, t.RowsCount - 1).Text})
    End Sub

    <Fact>
    Public Sub RightClickMenusRenameTheTableAndDeleteARow()
        Dim d As DiagramForm = NewDiagram()
        d.AddTable()
        Dim t As Table = Chart(d).Tables(0)
        OnDialog(Function(f) Answer(f, "Name", "varchar"))
        Mouse(Chart(d), "DoubleClick", 20, 18)
        ' The row count is read after the first row is added. The delete is later aimed at that
        ' last row.
        Dim rows As Integer = t.RowsCount

        OnDialog(Function(f)
                     ' Single requires the rename dialog to have exactly one direct TextBox.
                     f.Controls.OfType(Of TextBox)().Single().Text = "Customer"
                     Click(f, "OK")
                     Return True
                 End Function)
        RightClick(d, 20, 18, "cmTable", 1) ' Rename table
        Assert.Equal("Customer", t.Caption)

        Dim r As RectangleF = t.BoundingRect
        ' (rows - 0.5) row heights below the caption is the middle of the last row. For example,
        ' with 3 rows, a 20 caption and 18-high rows, y = Y + 20 + 45.
        RightClick(d, r.X + 5, r.Y + t.CaptionHeight + (rows - 0.5) * t.RowHeight, "cmRow", 4) ' Delete the last row
        Assert.Equal(rows - 1, t.RowsCount)
    End Sub

    ' A right click on the chart, then the menu that it opens is walked with the arrow keys to the
    ' item'th item and Enter (Mono's menu loop runs no timers; an Invoke reaches it)
    Private Sub RightClick(ByVal d As DiagramForm, ByVal x As Integer, ByVal y As Integer, ByVal menu As String, ByVal item As Integer)
        ' cmTable and cmRow are non-public properties of the form, hence NonPublic Instance.
        Const inside As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim m As Menu = d.GetType().GetProperty(menu, inside).GetValue(d)
        Dim choose As Action = Sub()
                                   Dim tracker As Object = GetType(Menu).GetProperty("Tracker", inside).GetValue(m)
                                   For Each k As Keys In Enumerable.Repeat(Keys.Down, item).Concat({Keys.Return})
                                       ' &H100 is WM_KEYDOWN. Item presses of Down move to the
                                       ' item, then Return chooses it.
                                       tracker.ProcessKeys(Message.Create(IntPtr.Zero, &H100, k, IntPtr.Zero), k)
                                   Next
                               End Sub
        ' The thread waits 300 ms so the menu is open, then BeginInvoke queues the key presses
        ' without waiting on the busy UI thread.
        Dim t As New Threading.Thread(Sub()
                                          Threading.Thread.Sleep(300)
                                          d.BeginInvoke(choose)
                                      End Sub)
        t.Start()
        Mouse(Chart(d), "Down", x, y, MouseButtons.Right)
        Mouse(Chart(d), "Up", x, y, MouseButtons.Right)
    End Sub

    Private Function Answer(ByVal f As Form, ByVal name As String, ByVal type As String) As Boolean
        ' Only direct children are listed, in Controls order. The first box takes the name and the
        ' second takes the type.
        Dim boxes = f.Controls.OfType(Of TextBox)().ToList()
        boxes(0).Text = name
        boxes(1).Text = type
        Click(f, "OK")
        Return True
    End Function

    ' The movie-script lines of a table take its caption, caption colour and edges, as a box's take its text, quotes and line breaks kept in one script literal.
    <Fact>
    Public Sub FontTextListFillsEveryPlaceholderForATable()
        Dim d As DiagramForm = NewDiagram()
        d.AddTable()
        Dim t As Table = Chart(d).Tables(0)
        ' With full opacity, the colour is written as "10,20,30,255" in the script line.
        t.CaptionColor = Color.FromArgb(10, 20, 30)
        Dim r As RectangleF = t.BoundingRect
        Chart(d).CreateBox(0, 0, 40, 20).Text = "say ""hi""" & vbCrLf & "bye"
        Dim lines As String = d.GetFontTextList()
        ' X and Y appear as formatted Singles, while Right and Bottom are converted with CInt.
        Assert.Contains("Text0 = Movie.AddText (""" & t.Caption & """,10,20,30,255,Font0, " & r.X & ", " & r.Y & ", " & CInt(r.Right) & ", " & CInt(r.Bottom) & ")", lines)
        ' Apostrophes become double quotes, so the expected text is "say ""hi""" & vbCr & "" &
        ' vbLf & "bye". Embedded quotes are doubled, and CR and LF are written apart with an empty
        ' literal between them.
        Assert.Contains("Text1 = Movie.AddText (" & "'say ''hi''' & vbCr & '' & vbLf & 'bye',".Replace("'", """"), lines)
    End Sub
End Class
