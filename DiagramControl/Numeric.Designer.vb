Partial Public Class Numeric
    Inherits System.Windows.Forms.Form
    Friend WithEvents Wizard As ActiproSoftware.Wizard.Wizard
    Friend WithEvents WizardPage1 As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents NumericMin As System.Windows.Forms.Label
    Friend WithEvents NumericMax As System.Windows.Forms.Label
    Friend WithEvents NumericTrack As System.Windows.Forms.TrackBar
    Friend WithEvents NumericValue As System.Windows.Forms.TextBox
    Friend WithEvents NumericText As System.Windows.Forms.Label

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Die Dispose-Methode der Form wird vom zugrundeliegenden Framework verwendet,
    'um die Komponentendefinitionen zu entsorgen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Kann mit dem Windows Form-Designer erzeugt werden.
    'Verwenden Sie nicht den Code-Editor, um sie zu bearbeiten.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Renderer As ActiproSoftware.Wizard.WindowsClassicWizardRenderer = New ActiproSoftware.Wizard.WindowsClassicWizardRenderer
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Numeric))
        Me.Wizard = New ActiproSoftware.Wizard.Wizard
        Me.WizardPage1 = New ActiproSoftware.Wizard.WizardPage
        Me.NumericText = New System.Windows.Forms.Label
        Me.NumericValue = New System.Windows.Forms.TextBox
        Me.NumericTrack = New System.Windows.Forms.TrackBar
        Me.NumericMax = New System.Windows.Forms.Label
        Me.NumericMin = New System.Windows.Forms.Label
        CType(Me.Wizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage1.SuspendLayout()
        CType(Me.NumericTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Wizard
        '
        Me.Wizard.BackButtonBackColor = System.Drawing.SystemColors.Control
        Me.Wizard.CancelButtonBackColor = System.Drawing.SystemColors.Control
        Me.Wizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Wizard.FinishButtonBackColor = System.Drawing.SystemColors.Control
        Me.Wizard.HelpButtonBackColor = System.Drawing.SystemColors.Control
        Me.Wizard.Location = New System.Drawing.Point(0, 0)
        Me.Wizard.Name = "Wizard"
        Me.Wizard.NextButtonBackColor = System.Drawing.SystemColors.Control
        Me.Wizard.Pages.AddRange(New ActiproSoftware.Wizard.WizardPage() {Me.WizardPage1})
        Me.Wizard.Renderer = Renderer
        Me.Wizard.Size = New System.Drawing.Size(344, 309)
        Me.Wizard.TabIndex = 0
        Me.Wizard.Text = "Wizard1"
        '
        'WizardPage1
        '
        Me.WizardPage1.Controls.Add(Me.NumericText)
        Me.WizardPage1.Controls.Add(Me.NumericValue)
        Me.WizardPage1.Controls.Add(Me.NumericTrack)
        Me.WizardPage1.Controls.Add(Me.NumericMax)
        Me.WizardPage1.Controls.Add(Me.NumericMin)
        Me.WizardPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage1.HelpButtonVisible = False
        Me.WizardPage1.Location = New System.Drawing.Point(16, 76)
        Me.WizardPage1.Name = "WizardPage1"
        Me.WizardPage1.Size = New System.Drawing.Size(312, 178)
        Me.WizardPage1.TabIndex = 0
        '
        'NumericText
        '
        Me.NumericText.Location = New System.Drawing.Point(24, 24)
        Me.NumericText.Name = "NumericText"
        Me.NumericText.TabIndex = 6
        Me.NumericText.Text = "Label1"
        '
        'NumericValue
        '
        Me.NumericValue.Location = New System.Drawing.Point(96, 136)
        Me.NumericValue.Name = "NumericValue"
        Me.NumericValue.TabIndex = 5
        Me.NumericValue.Text = "TextBox1"
        '
        'NumericTrack
        '
        Me.NumericTrack.Location = New System.Drawing.Point(16, 88)
        Me.NumericTrack.Name = "NumericTrack"
        Me.NumericTrack.Size = New System.Drawing.Size(264, 42)
        Me.NumericTrack.TabIndex = 4
        '
        'NumericMax
        '
        Me.NumericMax.Location = New System.Drawing.Point(240, 64)
        Me.NumericMax.Name = "NumericMax"
        Me.NumericMax.TabIndex = 3
        Me.NumericMax.Text = "Label1"
        '
        'NumericMin
        '
        Me.NumericMin.Location = New System.Drawing.Point(16, 64)
        Me.NumericMin.Name = "NumericMin"
        Me.NumericMin.TabIndex = 2
        Me.NumericMin.Text = "Label1"
        '
        'Numeric
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(344, 309)
        Me.Controls.Add(Me.Wizard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Numeric"
        Me.Text = "Numeric"
        CType(Me.Wizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage1.ResumeLayout(False)
        CType(Me.NumericTrack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
