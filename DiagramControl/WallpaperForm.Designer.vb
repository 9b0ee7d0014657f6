Partial Class WallpaperForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents rCenter As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rTile As System.Windows.Forms.RadioButton
    Friend WithEvents rStretch As System.Windows.Forms.RadioButton
    Friend WithEvents WizardPage1 As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Filename As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents WallpaperWizard As ActiproSoftware.Wizard.Wizard
    Friend WithEvents Apply As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WallpaperForm))
		Dim windowsWizardRenderer1 As ActiproSoftware.Wizard.WindowsClassicWizardRenderer = New ActiproSoftware.Wizard.WindowsClassicWizardRenderer
		Me.Filename = New System.Windows.Forms.TextBox
		Me.rCenter = New System.Windows.Forms.RadioButton
		Me.Label1 = New System.Windows.Forms.Label
		Me.rTile = New System.Windows.Forms.RadioButton
		Me.rStretch = New System.Windows.Forms.RadioButton
		Me.WizardPage1 = New ActiproSoftware.Wizard.WizardPage
		Me.Apply = New System.Windows.Forms.Button
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.WallpaperWizard = New ActiproSoftware.Wizard.Wizard
		Me.Label6 = New System.Windows.Forms.Label
		Me.WizardPage1.SuspendLayout()
		CType(Me.WallpaperWizard, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Filename
		'
		Me.Filename.Location = New System.Drawing.Point(32, 32)
		Me.Filename.Name = "Filename"
		Me.Filename.Size = New System.Drawing.Size(304, 20)
		Me.Filename.TabIndex = 6
		Me.Filename.Text = ""
		'
		'rCenter
		'
		Me.rCenter.Checked = True
		Me.rCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.rCenter.Location = New System.Drawing.Point(16, 64)
		Me.rCenter.Name = "rCenter"
		Me.rCenter.Size = New System.Drawing.Size(300, 24)
		Me.rCenter.TabIndex = 0
		Me.rCenter.TabStop = True
		Me.rCenter.Text = "Center"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(32, 88)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(236, 16)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Keep proportion and center image on desktop."
		'
		'rTile
		'
		Me.rTile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.rTile.Location = New System.Drawing.Point(16, 120)
		Me.rTile.Name = "rTile"
		Me.rTile.Size = New System.Drawing.Size(300, 24)
		Me.rTile.TabIndex = 2
		Me.rTile.Text = "Tile"
		'
		'rStretch
		'
		Me.rStretch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.rStretch.Location = New System.Drawing.Point(16, 176)
		Me.rStretch.Name = "rStretch"
		Me.rStretch.Size = New System.Drawing.Size(300, 24)
		Me.rStretch.TabIndex = 4
		Me.rStretch.Text = "Stretch"
		'
		'WizardPage1
		'
		Me.WizardPage1.Controls.Add(Me.Apply)
		Me.WizardPage1.Controls.Add(Me.Label8)
		Me.WizardPage1.Controls.Add(Me.Label7)
		Me.WizardPage1.Controls.Add(Me.Label5)
		Me.WizardPage1.Controls.Add(Me.Label3)
		Me.WizardPage1.Controls.Add(Me.Filename)
		Me.WizardPage1.Controls.Add(Me.rCenter)
		Me.WizardPage1.Controls.Add(Me.Label1)
		Me.WizardPage1.Controls.Add(Me.rTile)
		Me.WizardPage1.Controls.Add(Me.Label2)
		Me.WizardPage1.Controls.Add(Me.rStretch)
		Me.WizardPage1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.WizardPage1.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage1.Name = "WizardPage1"
		Me.WizardPage1.PageCaption = "Desktop Wallpaper Position"
		Me.WizardPage1.PageDescription = "Select a position for the desktop wallpaper."
		Me.WizardPage1.PageTitleBarText = "Desktop Wallpaper"
		Me.WizardPage1.Size = New System.Drawing.Size(360, 267)
		Me.WizardPage1.TabIndex = 0
		'
		'Apply
		'
		Me.Apply.Location = New System.Drawing.Point(256, 240)
		Me.Apply.Name = "Apply"
		Me.Apply.TabIndex = 10
		Me.Apply.Text = "&Apply"
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Location = New System.Drawing.Point(16, 8)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(97, 16)
		Me.Label8.TabIndex = 9
		Me.Label8.Text = "Image File Name:"
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(32, 200)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(183, 16)
		Me.Label7.TabIndex = 8
		Me.Label7.Text = "Resize the image to fill the desktop."
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(32, 144)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(211, 16)
		Me.Label5.TabIndex = 7
		Me.Label5.Text = "Tile repeated images across the desktop."
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(64, 200)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(0, 16)
		Me.Label3.TabIndex = 5
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(64, 144)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(0, 16)
		Me.Label2.TabIndex = 3
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(192, 56)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(48, 40)
		Me.Label4.TabIndex = 6
		'
		'WallpaperWizard
		'
		Me.WallpaperWizard.BackButtonBackColor = System.Drawing.SystemColors.Control
		Me.WallpaperWizard.BackButtonWidth = 76
		Me.WallpaperWizard.CancelButtonBackColor = System.Drawing.SystemColors.Control
		Me.WallpaperWizard.CancelButtonWidth = 76
		Me.WallpaperWizard.Dock = System.Windows.Forms.DockStyle.Fill
		Me.WallpaperWizard.FinishButtonBackColor = System.Drawing.SystemColors.Control
		Me.WallpaperWizard.FinishButtonWidth = 76
		Me.WallpaperWizard.HelpButtonBackColor = System.Drawing.SystemColors.Control
		Me.WallpaperWizard.HelpButtonWidth = 76
		Me.WallpaperWizard.Location = New System.Drawing.Point(0, 0)
		Me.WallpaperWizard.Name = "WallpaperWizard"
		Me.WallpaperWizard.NextButtonBackColor = System.Drawing.SystemColors.Control
		Me.WallpaperWizard.NextButtonWidth = 76
		Me.WallpaperWizard.Pages.AddRange(New ActiproSoftware.Wizard.WizardPage() {Me.WizardPage1})
		Me.WallpaperWizard.Renderer = windowsWizardRenderer1
		Me.WallpaperWizard.Size = New System.Drawing.Size(392, 398)
		Me.WallpaperWizard.TabIndex = 7
		Me.WallpaperWizard.Text = "Wizard1"
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(16, 112)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(80, 24)
		Me.Label6.TabIndex = 6
		Me.Label6.Text = "Label6"
		'
		'WallpaperForm
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(392, 398)
		Me.Controls.Add(Me.WallpaperWizard)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "WallpaperForm"
		Me.Text = "Desktop Wallpaper"
		Me.WizardPage1.ResumeLayout(False)
		CType(Me.WallpaperWizard, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
