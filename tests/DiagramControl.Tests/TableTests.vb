Imports DiagramControl
Imports MindFusion.FlowChartX

Public Class TableTests
    <Fact>
    Public Sub DoubleClicksAddAndEditRows()
        Dim d As DiagramForm = NewDiagram()
        d.AddTable()
        Dim t As Table = Chart(d).Tables(0)
        OnDialog(Function(f) Answer(f, "Name", "varchar"))
        Mouse(Chart(d), "DoubleClick", 20, 18)
        Assert.Equal({"Name", "varchar"}, {t(0, t.RowsCount - 1).Text, t(1, t.RowsCount - 1).Text})

        Dim r As RectangleF = t.BoundingRect
        OnDialog(Function(f) Answer(f, "Id", "int"))
        Mouse(Chart(d), "DoubleClick", r.X + 5, r.Bottom - 2)
        Assert.Equal({"Id", "int"}, {t(0, t.RowsCount - 1).Text, t(1, t.RowsCount - 1).Text})
    End Sub

    Private Function Answer(ByVal f As Form, ByVal name As String, ByVal type As String) As Boolean
        Dim boxes = f.Controls.OfType(Of TextBox)().ToList()
        boxes(0).Text = name
        boxes(1).Text = type
        Click(f, "OK")
        Return True
    End Function
End Class
