''' <summary>
''' Enter or the OK button closes this dialog with DialogResult.OK.
''' </summary>
Public Class RenameForm

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Hinzugefügter Code muss nach dem Aufruf von InitializeComponent durchgekeführt werden.
    End Sub

End Class
