' EditRowForm: the AddRowForm dialog, filled with a row's name and type for editing.
Public Class EditRowForm
    Inherits AddRowForm

    Public Sub New()
        Text = "edit row"
    End Sub

End Class
