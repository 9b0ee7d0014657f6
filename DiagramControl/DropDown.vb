' DropDown: a one-page wizard that offers a list of choices ("a|b|c") with one chosen at the start.
Public Class DropDown
    Inherits System.Windows.Forms.Form
    Friend WithEvents Wizard As New ActiproSoftware.Wizard.Wizard
    Friend DropList As New ComboBox

    ''' <summary>
    ''' Items is split on "|", so "a|b|c" gives three entries in that order, and Value then selects
    ''' the entry equal to it. A Value that matches no entry leaves nothing selected.
    ''' </summary>
    Public Sub New(ByVal Text As String, ByVal Caption As String, ByVal Description As String, ByVal LabelText As String, ByVal Items As String, ByVal Value As String)
        Dim Page As New ActiproSoftware.Wizard.WizardPage
        Dim Label1 As New Label
        Label1.SetBounds(16, 16, 280, 20)
        Label1.Text = LabelText
        DropList.SetBounds(16, 40, 200, 21)
        ' DropDownList lets the user pick only from the list and not type, so after OK the caller
        ' reads one of the given entries, or Nothing if none was chosen.
        DropList.DropDownStyle = ComboBoxStyle.DropDownList
        DropList.Items.AddRange(Split(Items, "|"))
        DropList.SelectedItem = Value
        Page.Controls.AddRange(New Control() {Label1, DropList})
        Page.Dock = DockStyle.Fill
        Page.PageCaption = Caption
        Page.PageDescription = Description
        ' There is only one page, so there is nothing to go back to; Back and Help are hidden,
        ' leaving Finish and Cancel.
        Page.BackButtonVisible = False
        Page.HelpButtonVisible = False
        Wizard.Dock = DockStyle.Fill
        Wizard.Text = Text
        Wizard.Pages.Add(Page)
        ClientSize = New Size(344, 309)
        Controls.Add(Wizard)
        Me.Text = Caption
    End Sub

    Private Sub Wizard_CancelButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles Wizard.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub Wizard_FinishButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles Wizard.FinishButtonClick
        ' Only Finish sets OK. Cancel just closes the form, so a caller that checks for OK sees
        ' Cancel as no choice made.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
