''' <summary>
''' Keeps the pixel text boxes and the sliders in step. Feet and inch boxes feed into the pixel
''' boxes, never the other way. Invalid or empty text is ignored and leaves the other fields as they
''' were.
''' </summary>
Public Class SizeShapeForm

    Private iLastLeft As Single = 0
    Private iLastTop As Single = 0
    Private iLastWidth As Single = 0
    Private iLastHeight As Single = 0
    Private iLastShadowWidth As Single = 0
    Private iLastShadowHeight As Single = 0

    Public Sub New(ByVal sWidth As Single, ByVal sHeight As Single, ByVal sShadowWidth As Single, ByVal sShadowHeight As Single)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        WidthBar.Value = sWidth
        ' The bars accept only 1 to 2048. A size outside that range throws here, because the
        ' constructor has no Try. Single values are rounded to whole pixels when they are assigned
        ' to Value.
        HeightBar.Value = sHeight
        ShapeWidth.Text = sWidth
        ShapeHeight.Text = sHeight
        ShadowWidth.Text = sShadowWidth
        ShadowHeight.Text = sShadowHeight
    End Sub

    Private Sub SizeShapeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Function GetShadowX() As Integer
        Try
            ' CInt already rounds to the nearest whole number, with halves to even, so "2.5" gives
            ' 2. Empty or non-numeric text gives 0.
            Dim retVal As Decimal = CInt(ShadowWidth.Text)
            Return Convert.ToInt32(Math.Round(retVal, 0))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function GetShadowY() As Integer
        Try
            Dim retVal As Decimal = CInt(ShadowHeight.Text)
            Return Convert.ToInt32(Math.Round(retVal, 0))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Sub SizeWizard_FinishButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SizeWizard.FinishButtonClick
        ' Callers that show the form with ShowDialog should check for OK. Closing through Cancel
        ' leaves the result as Cancel.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub HeightBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles HeightBar.Scroll
        ' Setting the text fires ShapeHeight_TextChanged, which writes the same value back to the
        ' bar. Scroll is raised only by the user, so this does not loop.
        ShapeHeight.Text = HeightBar.Value
    End Sub

    Private Sub WidthBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles WidthBar.Scroll
        ShapeWidth.Text = WidthBar.Value
    End Sub
    Public Function GetWidth() As Single
        ' This reads the bar, not the text box, so the caller always gets a whole number from 1 to
        ' 2048.
        Dim retVal As Single = WidthBar.Value
        Return retVal
    End Function
    Public Function GetHeight() As Single
        Dim retVal As Single = HeightBar.Value
        Return retVal
    End Function


    ''' <summary>
    ''' Only the text is set here. The bars follow through the TextChanged handlers.
    ''' </summary>
    Public Sub SetSize(ByVal sWidth As Single, ByVal sHeight As Single)
        Try
            ShapeWidth.Text = sWidth
            ShapeHeight.Text = sHeight
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShapeWidth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShapeWidth.TextChanged
        Try
            ' CInt rounds halves to even, so "36.5" puts the bar at 36 while the box still shows
            ' 36.5. Text that does not parse, or a number outside 1 to 2048, leaves the bar where
            ' it was.
            WidthBar.Value = CInt(ShapeWidth.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShapeHeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShapeHeight.TextChanged
        Try
            HeightBar.Value = CInt(ShapeHeight.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SetSize(75, 23)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        SetSize(16, 16)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetSize(59, 16)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        SetSize(32, 32)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        SetSize(48, 48)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        SetSize(24, 24)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        SetSize(16, 21)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        SetSize(96, 96)
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        SetSize(96, 32)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        SetSize(96, 24)
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        SetSize(128, 32)
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SetSize(72, 72)
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        SetSize(176, 96)
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        SetSize(256, 32)
    End Sub

    Private Sub Feet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Feet.TextChanged
        Try
            ' Called when the amount of width in feet has been changed by the user
            ' Update the width in pixels based on the feet width and pixels per feet
            Dim feetWidth, pixelWidth As Single
            feetWidth = CSng(Feet.Text)
            pixelWidth = CSng(PixelFeet.Text)
            ' With the default scale of 24 pixels per foot, 1.5 feet gives 36 pixels. Changing
            ' PixelFeet on its own recomputes nothing, because the scale is read only when a feet
            ' box changes.
            ShapeWidth.Text = (feetWidth * pixelWidth).ToString
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeightFeet.TextChanged
        Try
            ' Called when the amount of height in feet has been changed by the user
            ' Update the height in pixels based on the feet height and pixels per feet
            Dim feetHeight, pixelHeight As Single
            feetHeight = CSng(HeightFeet.Text)
            pixelHeight = CSng(PixelFeet.Text)
            ShapeHeight.Text = (feetHeight * pixelHeight).ToString
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DepthFeet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DepthFeet.TextChanged
        Try
            ' Called when the amount of depth in feet has been changed by the user
            ' Update the shadow size in pixels based on the feet depth and pixels per feet
            Dim feetDepth, pixelDepth As Single
            feetDepth = CSng(DepthFeet.Text)
            pixelDepth = CSng(PixelFeet.Text)
            ' Depth sets both shadow offsets to the same value.
            ShadowWidth.Text = (feetDepth * pixelDepth).ToString
            ShadowHeight.Text = (feetDepth * pixelDepth).ToString
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Inches_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inches.TextChanged
        Try
            ' Called when the amount of width in inches has been changed by the user
            ' Convert the inches to feet
            Dim iWidth As Double = CDbl(Inches.Text)
            ' For example, 18 inches becomes 1.5 feet. Writing Feet.Text then fires
            ' Feet_TextChanged, which turns the feet into pixels.
            Dim fWidth As Single = CSng(iWidth / 12)
            Feet.Text = CStr(fWidth)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub HeightInches_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeightInches.TextChanged
        Try
            ' Called when the amount of height in inches has been changed by the user
            ' Convert the inches to feet
            Dim iHeight As Double = CDbl(HeightInches.Text)
            Dim fHeight As Single = CSng(iHeight / 12)
            HeightFeet.Text = CStr(fHeight)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DepthInches_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DepthInches.TextChanged
        Try
            ' Called when the amount of depth in inches has been changed by the user
            ' Convert the inches to feet
            Dim iWidth As Double = CDbl(DepthInches.Text)
            Dim fWidth As Single = CSng(iWidth / 12)
            DepthFeet.Text = CStr(fWidth)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SizeWizard_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeWizard.CancelButtonClick
        Close()
    End Sub

End Class
