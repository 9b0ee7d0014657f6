' AddRowForm: asks for the name and type of a new table row; OK or Enter closes it with DialogResult.OK.
Public Class AddRowForm
    Inherits System.Windows.Forms.Form
    Friend fieldName As New TextBox
    Friend fieldType As New TextBox

    Public Sub New()
        Dim button1 As New Button
        fieldName.SetBounds(2, 11, 180, 20)
        fieldType.SetBounds(186, 11, 104, 20)
        button1.SetBounds(106, 43, 80, 24)
        button1.Text = "OK"
        button1.DialogResult = DialogResult.OK
        Controls.AddRange(New Control() {fieldName, fieldType, button1})
        AcceptButton = button1
        ClientSize = New Size(292, 78)
        Text = "add row"
    End Sub

End Class
