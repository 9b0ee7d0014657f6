' A dialog that holds a document width, height and measurement unit as text in three fields,
' filled first by the constructor. Each preset click handler overwrites all three fields at once
' with a sheet size in points, an 8.5 by 11 inch sheet, or a screen or device size in pixels. This
' means the fields never keep a size from one preset with the unit of another. The wizard's finish
' event marks the dialog result OK before closing, while its cancel event only closes, so a modal
' caller can tell the two apart. Nothing here checks that the fields hold numbers.
Imports System.Drawing.Printing
Imports ActiproSoftware.Wizard

Public Class DocumentProperties

    ''' <summary>
    ''' The Single arguments are converted implicitly to strings, which follows the current
    ''' culture's number format; for example 8.5 shows as "8,5" where the culture uses a comma
    ''' decimal separator. The unit string is shown exactly as passed, even if no preset uses that
    ''' value.
    ''' </summary>
    Public Sub New(ByVal sWidth As Single, ByVal sHeight As Single, ByVal sUnit As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        DocumentWidth.Text = sWidth
        DocumentHeight.Text = sHeight
        MeasureUnit.Text = (sUnit)
    End Sub

    Private Sub serialNumberTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub PropertyWizard_FinishButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertyWizard.FinishButtonClick
        ' Setting DialogResult before Close makes ShowDialog return OK. Without it, closing a
        ' modal form reports Cancel, and the entered size would look discarded.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub PropertyWizard_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertyWizard.CancelButtonClick
        ' No DialogResult is set here, so a modally shown dialog returns Cancel, the same as
        ' closing the window from its title bar.
        Close()

    End Sub

    Private Sub DocumentSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Unlike the Letter preset, which puts the shorter side in width, this one puts 11 in width
    ''' and 8.5 in height, and it uses Inch rather than Point as its unit.
    ''' </summary>
    Private Sub Standard8by11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Standard8by11.Click
        'must be the standard 8.5 x 11" inch sheet size
        DocumentWidth.Text = "11"
        DocumentHeight.Text = "8.5"
        MeasureUnit.Text = "Inch"
    End Sub

    Private Sub A0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A0.Click
        ' The presets from here through Size10x14 are in points, at 72 points per inch. Width is
        ' always written before height, and the unit is set last.
        DocumentWidth.Text = "2380"
        DocumentHeight.Text = "3368"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub A1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A1.Click
        DocumentWidth.Text = "1684"
        DocumentHeight.Text = "2380"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub A2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A2.Click
        DocumentWidth.Text = "1190"
        DocumentHeight.Text = "1684"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub A3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A3.Click
        DocumentWidth.Text = "842"
        DocumentHeight.Text = "1190"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub A4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A4.Click
        DocumentWidth.Text = "595"
        DocumentHeight.Text = "842"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub A5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A5.Click
        DocumentWidth.Text = "420"
        DocumentHeight.Text = "595"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub B4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B4.Click
        DocumentWidth.Text = "729"
        DocumentHeight.Text = "1032"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub B5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B5.Click
        DocumentWidth.Text = "516"
        DocumentHeight.Text = "729"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub Letter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Letter.Click
        ' 612 by 792 points divided by 72 gives 8.5 by 11 inches: the same sheet as Standard8by11,
        ' but upright and expressed in points.
        DocumentWidth.Text = "612"
        DocumentHeight.Text = "792"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub Legal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Legal.Click
        DocumentWidth.Text = "612"
        ' A height of 1008 points divided by 72 is 14 inches, so Legal differs from Letter only in
        ' height.
        DocumentHeight.Text = "1008"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub Tabloid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tabloid.Click
        DocumentWidth.Text = "792"
        DocumentHeight.Text = "1224"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub Ledger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ledger.Click
        ' Ledger uses the same two values as Tabloid with width and height swapped, which gives
        ' the sideways orientation of that sheet.
        DocumentWidth.Text = "1224"
        DocumentHeight.Text = "792"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub Statement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Statement.Click
        DocumentWidth.Text = "396"
        DocumentHeight.Text = "612"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub Executive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Executive.Click
        DocumentWidth.Text = "540"
        DocumentHeight.Text = "720"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub Folio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Folio.Click
        DocumentWidth.Text = "612"
        DocumentHeight.Text = "936"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub Quarto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quarto.Click
        DocumentWidth.Text = "610"
        DocumentHeight.Text = "780"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub Size10x14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size10x14.Click
        ' 720 by 1008 points is 10 by 14 inches at 72 points per inch, which matches the handler's
        ' name.
        DocumentWidth.Text = "720"
        DocumentHeight.Text = "1008"
        MeasureUnit.Text = "Point"
    End Sub

    Private Sub s1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles s1.Click
        ' From here on the presets switch the unit to Pixel, so the numbers are resolutions with
        ' width first. 640 by 480 is a 4:3 size, as are 800 by 600, 1024 by 768, 1600 by 1200 and
        ' 1920 by 1440, while 1280 by 1024 is 5:4.
        DocumentWidth.Text = "640"
        DocumentHeight.Text = "480"
        MeasureUnit.Text = "Pixel"

    End Sub

    Private Sub s2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles s2.Click
        DocumentWidth.Text = "800"
        DocumentHeight.Text = "600"
        MeasureUnit.Text = "Pixel"


    End Sub

    Private Sub s3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles s3.Click
        DocumentWidth.Text = "1024"
        DocumentHeight.Text = "768"
        MeasureUnit.Text = "Pixel"

    End Sub

    Private Sub s4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles s4.Click
        DocumentWidth.Text = "1280"
        DocumentHeight.Text = "1024"
        MeasureUnit.Text = "Pixel"

    End Sub

    Private Sub s5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles s5.Click
        DocumentWidth.Text = "1600"
        DocumentHeight.Text = "1200"
        MeasureUnit.Text = "Pixel"

    End Sub

    Private Sub s6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles s6.Click
        DocumentWidth.Text = "1920"
        DocumentHeight.Text = "1440"
        MeasureUnit.Text = "Pixel"

    End Sub

    Private Sub s7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles s7.Click
        ' 2560 divided by 1024 is 2.5, a wider width-to-height ratio than any other preset in this
        ' dialog.
        DocumentWidth.Text = "2560"
        DocumentHeight.Text = "1024"
        MeasureUnit.Text = "Pixel"

    End Sub

    Private Sub c1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c1.Click
        ' These small pixel sizes follow no single shape: this one and c3 are wider than tall, c2
        ' is square at 150 by 150, and c4 and c5 are taller than wide.
        DocumentWidth.Text = "122"
        DocumentHeight.Text = "96"
        MeasureUnit.Text = "Pixel"
    End Sub

    Private Sub c2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c2.Click
        'Palm
        DocumentWidth.Text = "150"
        DocumentHeight.Text = "150"
        MeasureUnit.Text = "Pixel"

    End Sub

    Private Sub c3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c3.Click
        DocumentWidth.Text = "236"
        DocumentHeight.Text = "136"
        MeasureUnit.Text = "Pixel"

    End Sub

    Private Sub c4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c4.Click
        'Pocket PC 225x260
        DocumentWidth.Text = "225"
        DocumentHeight.Text = "260"
        MeasureUnit.Text = "Pixel"

    End Sub

    Private Sub c5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c5.Click
        'Pocket PC 240x320 
        DocumentWidth.Text = "240"
        DocumentHeight.Text = "320"
        MeasureUnit.Text = "Pixel"

    End Sub

End Class
