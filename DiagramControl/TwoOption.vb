' TwoOption: a one-page wizard that offers two options, each with a line of description.
Public Class TwoOption
    Inherits System.Windows.Forms.Form
    Friend WithEvents Wizard As New ActiproSoftware.Wizard.Wizard
    Friend RadioButton1 As New RadioButton
    Friend RadioButton2 As New RadioButton

    ''' <summary>
    ''' Option1 and Option2 are the radio button captions, and Option1Text and Option2Text are the
    ''' descriptions shown under each. After OK the caller reads RadioButton1.Checked or
    ''' RadioButton2.Checked.
    ''' </summary>
    Public Sub New(ByVal Text As String, ByVal Caption As String, ByVal Description As String, ByVal Option1 As String, ByVal Option2 As String, ByVal Option1Text As String, ByVal Option2Text As String)
        Dim Page As New ActiproSoftware.Wizard.WizardPage
        Dim Label1 As New Label
        Dim Label2 As New Label
        RadioButton1.SetBounds(16, 16, 280, 20)
        RadioButton1.Text = Option1
        ' The first option starts checked. Both buttons share the page as their container, so
        ' checking one clears the other, and exactly one stays on.
        RadioButton1.Checked = True
        ' Each description is indented 20 pixels past its button and is 28 pixels tall, enough for
        ' two lines. It ends at 66, before the second button at 80.
        Label1.SetBounds(36, 38, 260, 28)
        Label1.Text = Option1Text
        RadioButton2.SetBounds(16, 80, 280, 20)
        RadioButton2.Text = Option2
        Label2.SetBounds(36, 102, 260, 28)
        Label2.Text = Option2Text
        Page.Controls.AddRange(New Control() {RadioButton1, Label1, RadioButton2, Label2})
        Page.Dock = DockStyle.Fill
        Page.PageCaption = Caption
        Page.PageDescription = Description
        ' On a single page Back has nothing to return to, and no help is offered.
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
        ' Only Finish sets OK; Cancel closes without it, so the caller can tell the two apart.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
