' Sets up the FlowChartX control and this form at startup. FCXSettings sets printing to a 500
' scale with an empty header and document name, and draws arrows with a filled head and no base.
' It sets an 800 by 780 document area with pixel units, then resets the dirty state. FormSettings
' sets the caption and starts an empty clipboard collection, and two helpers turn a percentage
' into pixels of the control's current size.
Imports MindFusion.FlowChartX


Partial Public Class DiagramForm 
    Inherits UserControl
    Implements IMessageFilter

#Region "Class Variables"

#End Region

#Region "Startup Methods"

    Private Sub FCXSettings()
        '
        'Printing settings just go in here for now (lazy)
        'EDIT: Actually, it is more appropriate to put this in the Print Options
        ' dialog itself.
        '
        fcx.PrintOptions.Scale = 500
        fcx.PrintOptions.HeaderFormat = ""
		fcx.PrintOptions.DocumentName = "" 

        fcx.ArrowBase = EArrowHead.ahNone
        fcx.ArrowHead = EArrowHead.ahMediumFilledArrow
        fcx.ArrowsRetainForm = False

        '
        'This should be read from the settings file
        '
		Dim rfDocExtends As New RectangleF()
		rfDocExtends.X = 0
		rfDocExtends.Y = 0
		rfDocExtends.Width = 800
		rfDocExtends.Height = 780
        fcx.DocExtents = rfDocExtends

        fcx.MeasureUnit = GraphicsUnit.Pixel

        ' Runs after every setting is applied, so the chart starts out with its dirty state reset.
        ResetDirty()
    End Sub


    Private Sub FormSettings()
        Me.Text = "EvoModeler"
		clipboard = New ChartObjectCollection
    End Sub

	  
#Region " Resize code "

	Private Sub EvoModeler_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
    End Sub

#End Region

#Region " Document-level command handlers. "

	Private Sub Open_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

#End Region

#Region " Relative Screen functions. Not needed, but ... "

	Private Function GetRelativeScreenX(ByVal iPercentWidth As Integer)
		' For a width of 600 and 25 percent, 600 * 25 / 100 gives 150; the division yields a
		' Double, which CInt rounds to the nearest integer.
		Return CInt(Me.Width * iPercentWidth / 100)
	End Function

	Private Function GetRelativeScreenY(ByVal iPercentHeight As Integer)
		Return CInt(Me.Height * iPercentHeight / 100)
	End Function

#End Region

#End Region

#Region "Component Designer generated code"

#End Region

End Class
