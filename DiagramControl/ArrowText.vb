' ArrowText: asks for a connector's text and its style (Centered or Segmented); OK or Enter closes it with DialogResult.OK.
Public Class ArrowText
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the connector's text; getText returns it as typed, so an empty box gives an empty
    ''' string.
    ''' </summary>
    Friend ConnectorText As New TextBox
    Friend TextStyle As New ComboBox

    Public Sub New()
        Dim button1 As New Button
        ConnectorText.SetBounds(2, 11, 288, 20)
        TextStyle.SetBounds(2, 43, 100, 21)
        ' DropDownList forbids typing, so the combo's Text comes only from the two item strings
        ' added next.
        TextStyle.DropDownStyle = ComboBoxStyle.DropDownList
        TextStyle.Items.AddRange(New String() {"Centered", "Segmented"})
        ' Preselecting index 0 makes getTextStyle return "Centered" if the user never opens the
        ' list.
        TextStyle.SelectedIndex = 0
        button1.SetBounds(210, 43, 80, 24)
        button1.Text = "OK"
        button1.DialogResult = DialogResult.OK
        Controls.AddRange(New Control() {ConnectorText, TextStyle, button1})
        AcceptButton = button1
        ClientSize = New Size(292, 78)
        Text = "connector text"
    End Sub

    Public Function getText() As String
        Return ConnectorText.Text
    End Function

    Public Function getTextStyle() As String
        Return TextStyle.Text
    End Function

End Class
