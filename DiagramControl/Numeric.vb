' A single-page wizard dialog that asks for an integer within a range, keeping a track bar and a
' text box in step, and reports OK only when Finish is pressed.
Imports FlowChart

Public Class Numeric

    Public Sub New(ByVal Text As String, ByVal Caption As String, ByVal Description As String, ByVal LabelText As String, ByVal Min As Integer, ByVal Max As Integer, ByVal Value As Integer, ByVal Tick As Integer)
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        Wizard.Text = Text
        Wizard.Pages(0).PageCaption = Caption
        Wizard.Pages(0).PageDescription = Description
        Wizard.Pages(0).BackButtonVisible = False
        Me.Text = Caption
        NumericText.Text = LabelText
        NumericMin.Text = CStr(Min)
        NumericMax.Text = CStr(Max)
        NumericTrack.Minimum = Min
        NumericTrack.Maximum = Max
        NumericTrack.TickFrequency = Tick
        ' Setting the text normally raises TextChanged, which moves the slider to the starting
        ' value; a value outside Min to Max throws there and is swallowed.
        NumericValue.Text = CStr(Value)
        'Hinzugfügter Code muss nach dem Aufruf von InitializeComponent durchgekeführt werden.        
    End Sub

    Private Sub Wizard_CancelButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles Wizard.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub Wizard_FinishButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles Wizard.FinishButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub NumericTrack_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles NumericTrack.Scroll
        Try
            ' The text change re-assigns this same value to the slider, which raises no further
            ' Scroll event, so the two handlers do not loop.
            NumericValue.Text = CStr(NumericTrack.Value)
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub NumericValue_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericValue.TextChanged
        Try
            ' Non-numeric or out-of-range text throws here; swallowing it leaves the slider at its
            ' last valid position while the user types.
            NumericTrack.Value = CInt(NumericValue.Text)
        Catch ex As System.Exception
        End Try
    End Sub

End Class
