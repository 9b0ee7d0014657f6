Partial Public Class DocumentProperties
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents WizardPage1 As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents userNameLabel As System.Windows.Forms.Label
    Friend WithEvents Letter As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents organizationLabel As System.Windows.Forms.Label
    Friend WithEvents DocumentWidth As System.Windows.Forms.TextBox
    Friend WithEvents DocumentHeight As System.Windows.Forms.TextBox
    Friend WithEvents B5 As System.Windows.Forms.Button
    Friend WithEvents B4 As System.Windows.Forms.Button
    Friend WithEvents PropertyWizard As ActiproSoftware.Wizard.Wizard
    Friend WithEvents Boundaries As System.Windows.Forms.ComboBox
    Friend WithEvents MeasureUnit As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Standard8by11 As System.Windows.Forms.Button
    Friend WithEvents s4 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents A0 As System.Windows.Forms.Button
    Friend WithEvents A1 As System.Windows.Forms.Button
    Friend WithEvents A5 As System.Windows.Forms.Button
    Friend WithEvents A2 As System.Windows.Forms.Button
    Friend WithEvents A3 As System.Windows.Forms.Button
    Friend WithEvents A4 As System.Windows.Forms.Button
    Friend WithEvents s3 As System.Windows.Forms.Button
    Friend WithEvents s7 As System.Windows.Forms.Button
    Friend WithEvents s6 As System.Windows.Forms.Button
    Friend WithEvents s5 As System.Windows.Forms.Button
    Friend WithEvents s2 As System.Windows.Forms.Button
    Friend WithEvents s1 As System.Windows.Forms.Button
    Friend WithEvents Size10x14 As System.Windows.Forms.Button
    Friend WithEvents Quarto As System.Windows.Forms.Button
    Friend WithEvents Folio As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Executive As System.Windows.Forms.Button
    Friend WithEvents Statement As System.Windows.Forms.Button
    Friend WithEvents Ledger As System.Windows.Forms.Button
    Friend WithEvents Tabloid As System.Windows.Forms.Button
    Friend WithEvents c1 As System.Windows.Forms.Button
    Friend WithEvents c2 As System.Windows.Forms.Button
    Friend WithEvents Legal As System.Windows.Forms.Button
    Friend WithEvents c3 As System.Windows.Forms.Button
    Friend WithEvents c4 As System.Windows.Forms.Button
    Friend WithEvents c5 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager
        Dim WindowsClassicWizardRenderer1 As ActiproSoftware.Wizard.WindowsClassicWizardRenderer = New ActiproSoftware.Wizard.WindowsClassicWizardRenderer
        resources = New System.Resources.ResourceManager(GetType(DocumentProperties))
        Me.PropertyWizard = New ActiproSoftware.Wizard.Wizard
        Me.WizardPage1 = New ActiproSoftware.Wizard.WizardPage
        Me.c5 = New System.Windows.Forms.Button
        Me.c4 = New System.Windows.Forms.Button
        Me.c3 = New System.Windows.Forms.Button
        Me.c2 = New System.Windows.Forms.Button
        Me.c1 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.s4 = New System.Windows.Forms.Button
        Me.s3 = New System.Windows.Forms.Button
        Me.s7 = New System.Windows.Forms.Button
        Me.s6 = New System.Windows.Forms.Button
        Me.s5 = New System.Windows.Forms.Button
        Me.s2 = New System.Windows.Forms.Button
        Me.Size10x14 = New System.Windows.Forms.Button
        Me.Quarto = New System.Windows.Forms.Button
        Me.Folio = New System.Windows.Forms.Button
        Me.Executive = New System.Windows.Forms.Button
        Me.Statement = New System.Windows.Forms.Button
        Me.Ledger = New System.Windows.Forms.Button
        Me.Tabloid = New System.Windows.Forms.Button
        Me.Legal = New System.Windows.Forms.Button
        Me.Letter = New System.Windows.Forms.Button
        Me.B5 = New System.Windows.Forms.Button
        Me.B4 = New System.Windows.Forms.Button
        Me.A5 = New System.Windows.Forms.Button
        Me.A4 = New System.Windows.Forms.Button
        Me.A3 = New System.Windows.Forms.Button
        Me.A2 = New System.Windows.Forms.Button
        Me.A1 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.A0 = New System.Windows.Forms.Button
        Me.s1 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Standard8by11 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Boundaries = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.MeasureUnit = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.userNameLabel = New System.Windows.Forms.Label
        Me.DocumentWidth = New System.Windows.Forms.TextBox
        Me.organizationLabel = New System.Windows.Forms.Label
        Me.DocumentHeight = New System.Windows.Forms.TextBox
        CType(Me.PropertyWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PropertyWizard
        '
        Me.PropertyWizard.BackButtonBackColor = System.Drawing.SystemColors.Control
        Me.PropertyWizard.CancelButtonBackColor = System.Drawing.SystemColors.Control
        Me.PropertyWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyWizard.FinishButtonBackColor = System.Drawing.SystemColors.Control
        Me.PropertyWizard.HelpButtonBackColor = System.Drawing.SystemColors.Control
        Me.PropertyWizard.Location = New System.Drawing.Point(0, 0)
        Me.PropertyWizard.Name = "PropertyWizard"
        Me.PropertyWizard.NextButtonBackColor = System.Drawing.SystemColors.Control
        Me.PropertyWizard.Pages.AddRange(New ActiproSoftware.Wizard.WizardPage() {Me.WizardPage1})
        Me.PropertyWizard.Renderer = WindowsClassicWizardRenderer1
        Me.PropertyWizard.Size = New System.Drawing.Size(600, 493)
        Me.PropertyWizard.TabIndex = 0
        Me.PropertyWizard.Text = "Wizard1"
        '
        'WizardPage1
        '
        Me.WizardPage1.Controls.Add(Me.c5)
        Me.WizardPage1.Controls.Add(Me.c4)
        Me.WizardPage1.Controls.Add(Me.c3)
        Me.WizardPage1.Controls.Add(Me.c2)
        Me.WizardPage1.Controls.Add(Me.c1)
        Me.WizardPage1.Controls.Add(Me.Label7)
        Me.WizardPage1.Controls.Add(Me.s4)
        Me.WizardPage1.Controls.Add(Me.s3)
        Me.WizardPage1.Controls.Add(Me.s7)
        Me.WizardPage1.Controls.Add(Me.s6)
        Me.WizardPage1.Controls.Add(Me.s5)
        Me.WizardPage1.Controls.Add(Me.s2)
        Me.WizardPage1.Controls.Add(Me.Size10x14)
        Me.WizardPage1.Controls.Add(Me.Quarto)
        Me.WizardPage1.Controls.Add(Me.Folio)
        Me.WizardPage1.Controls.Add(Me.Executive)
        Me.WizardPage1.Controls.Add(Me.Statement)
        Me.WizardPage1.Controls.Add(Me.Ledger)
        Me.WizardPage1.Controls.Add(Me.Tabloid)
        Me.WizardPage1.Controls.Add(Me.Legal)
        Me.WizardPage1.Controls.Add(Me.Letter)
        Me.WizardPage1.Controls.Add(Me.B5)
        Me.WizardPage1.Controls.Add(Me.B4)
        Me.WizardPage1.Controls.Add(Me.A5)
        Me.WizardPage1.Controls.Add(Me.A4)
        Me.WizardPage1.Controls.Add(Me.A3)
        Me.WizardPage1.Controls.Add(Me.A2)
        Me.WizardPage1.Controls.Add(Me.A1)
        Me.WizardPage1.Controls.Add(Me.Label6)
        Me.WizardPage1.Controls.Add(Me.A0)
        Me.WizardPage1.Controls.Add(Me.s1)
        Me.WizardPage1.Controls.Add(Me.Label5)
        Me.WizardPage1.Controls.Add(Me.Label4)
        Me.WizardPage1.Controls.Add(Me.Standard8by11)
        Me.WizardPage1.Controls.Add(Me.Label3)
        Me.WizardPage1.Controls.Add(Me.Boundaries)
        Me.WizardPage1.Controls.Add(Me.Label2)
        Me.WizardPage1.Controls.Add(Me.MeasureUnit)
        Me.WizardPage1.Controls.Add(Me.Label1)
        Me.WizardPage1.Controls.Add(Me.userNameLabel)
        Me.WizardPage1.Controls.Add(Me.DocumentWidth)
        Me.WizardPage1.Controls.Add(Me.organizationLabel)
        Me.WizardPage1.Controls.Add(Me.DocumentHeight)
        Me.WizardPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage1.HelpButtonVisible = False
        Me.WizardPage1.Location = New System.Drawing.Point(16, 76)
        Me.WizardPage1.Name = "WizardPage1"
        Me.WizardPage1.PageCaption = "Document Properties"
        Me.WizardPage1.PageDescription = "Please enter the properties for your document"
        Me.WizardPage1.PageTitleBarText = "Document Properties"
        Me.WizardPage1.Size = New System.Drawing.Size(568, 362)
        Me.WizardPage1.TabIndex = 0
        '
        'c5
        '
        Me.c5.Location = New System.Drawing.Point(424, 200)
        Me.c5.Name = "c5"
        Me.c5.Size = New System.Drawing.Size(112, 23)
        Me.c5.TabIndex = 48
        Me.c5.Text = "Pocket PC 240x320"
        '
        'c4
        '
        Me.c4.Location = New System.Drawing.Point(424, 176)
        Me.c4.Name = "c4"
        Me.c4.Size = New System.Drawing.Size(112, 23)
        Me.c4.TabIndex = 47
        Me.c4.Text = "Pocket PC 225x260"
        '
        'c3
        '
        Me.c3.Location = New System.Drawing.Point(424, 152)
        Me.c3.Name = "c3"
        Me.c3.Size = New System.Drawing.Size(112, 23)
        Me.c3.TabIndex = 46
        Me.c3.Text = "Sidekick 236 x 136"
        '
        'c2
        '
        Me.c2.Location = New System.Drawing.Point(424, 128)
        Me.c2.Name = "c2"
        Me.c2.Size = New System.Drawing.Size(112, 23)
        Me.c2.TabIndex = 45
        Me.c2.Text = "Palm 150 x 150"
        '
        'c1
        '
        Me.c1.Location = New System.Drawing.Point(424, 104)
        Me.c1.Name = "c1"
        Me.c1.Size = New System.Drawing.Size(112, 23)
        Me.c1.TabIndex = 44
        Me.c1.Text = "Nokia 122 x 96"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(424, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 16)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "Compact Pixels:"
        '
        's4
        '
        Me.s4.Location = New System.Drawing.Point(296, 176)
        Me.s4.Name = "s4"
        Me.s4.Size = New System.Drawing.Size(112, 23)
        Me.s4.TabIndex = 42
        Me.s4.Text = "1280 x 1024"
        '
        's3
        '
        Me.s3.Location = New System.Drawing.Point(296, 152)
        Me.s3.Name = "s3"
        Me.s3.Size = New System.Drawing.Size(112, 23)
        Me.s3.TabIndex = 41
        Me.s3.Text = "1024 x 768"
        '
        's7
        '
        Me.s7.Location = New System.Drawing.Point(296, 248)
        Me.s7.Name = "s7"
        Me.s7.Size = New System.Drawing.Size(112, 23)
        Me.s7.TabIndex = 38
        Me.s7.Text = "2560 x 1024"
        '
        's6
        '
        Me.s6.Location = New System.Drawing.Point(296, 224)
        Me.s6.Name = "s6"
        Me.s6.Size = New System.Drawing.Size(112, 23)
        Me.s6.TabIndex = 37
        Me.s6.Text = "1920 x 1440"
        '
        's5
        '
        Me.s5.Location = New System.Drawing.Point(296, 200)
        Me.s5.Name = "s5"
        Me.s5.Size = New System.Drawing.Size(112, 23)
        Me.s5.TabIndex = 36
        Me.s5.Text = "1600 x 1200"
        '
        's2
        '
        Me.s2.Location = New System.Drawing.Point(296, 128)
        Me.s2.Name = "s2"
        Me.s2.Size = New System.Drawing.Size(112, 23)
        Me.s2.TabIndex = 34
        Me.s2.Text = "800 x 600"
        '
        'Size10x14
        '
        Me.Size10x14.Location = New System.Drawing.Point(152, 312)
        Me.Size10x14.Name = "Size10x14"
        Me.Size10x14.Size = New System.Drawing.Size(112, 23)
        Me.Size10x14.TabIndex = 33
        Me.Size10x14.Text = "10x14 720 x 1008"
        '
        'Quarto
        '
        Me.Quarto.Location = New System.Drawing.Point(152, 288)
        Me.Quarto.Name = "Quarto"
        Me.Quarto.Size = New System.Drawing.Size(112, 23)
        Me.Quarto.TabIndex = 32
        Me.Quarto.Text = "Quarto 610 x 780"
        '
        'Folio
        '
        Me.Folio.Location = New System.Drawing.Point(152, 264)
        Me.Folio.Name = "Folio"
        Me.Folio.Size = New System.Drawing.Size(112, 23)
        Me.Folio.TabIndex = 31
        Me.Folio.Text = "Folio 612 x 936"
        '
        'Executive
        '
        Me.Executive.Location = New System.Drawing.Point(152, 240)
        Me.Executive.Name = "Executive"
        Me.Executive.Size = New System.Drawing.Size(112, 23)
        Me.Executive.TabIndex = 30
        Me.Executive.Text = "Executive 540 x 720"
        '
        'Statement
        '
        Me.Statement.Location = New System.Drawing.Point(152, 216)
        Me.Statement.Name = "Statement"
        Me.Statement.Size = New System.Drawing.Size(112, 23)
        Me.Statement.TabIndex = 29
        Me.Statement.Text = "Statement 396 x 612"
        '
        'Ledger
        '
        Me.Ledger.Location = New System.Drawing.Point(152, 192)
        Me.Ledger.Name = "Ledger"
        Me.Ledger.Size = New System.Drawing.Size(112, 23)
        Me.Ledger.TabIndex = 28
        Me.Ledger.Text = "Ledger 1224 x 792"
        '
        'Tabloid
        '
        Me.Tabloid.Location = New System.Drawing.Point(152, 168)
        Me.Tabloid.Name = "Tabloid"
        Me.Tabloid.Size = New System.Drawing.Size(112, 23)
        Me.Tabloid.TabIndex = 27
        Me.Tabloid.Text = "Tabloid 792 x 1224"
        '
        'Legal
        '
        Me.Legal.Location = New System.Drawing.Point(152, 144)
        Me.Legal.Name = "Legal"
        Me.Legal.Size = New System.Drawing.Size(112, 23)
        Me.Legal.TabIndex = 26
        Me.Legal.Text = "Legal 612 x 1008"
        '
        'Letter
        '
        Me.Letter.Location = New System.Drawing.Point(152, 104)
        Me.Letter.Name = "Letter"
        Me.Letter.Size = New System.Drawing.Size(112, 23)
        Me.Letter.TabIndex = 25
        Me.Letter.Text = "Letter 612 x 792"
        '
        'B5
        '
        Me.B5.Location = New System.Drawing.Point(32, 312)
        Me.B5.Name = "B5"
        Me.B5.Size = New System.Drawing.Size(112, 23)
        Me.B5.TabIndex = 24
        Me.B5.Text = "B5 516 x 729"
        '
        'B4
        '
        Me.B4.Location = New System.Drawing.Point(32, 288)
        Me.B4.Name = "B4"
        Me.B4.Size = New System.Drawing.Size(112, 23)
        Me.B4.TabIndex = 23
        Me.B4.Text = "B4 729 x 1032"
        '
        'A5
        '
        Me.A5.Location = New System.Drawing.Point(32, 240)
        Me.A5.Name = "A5"
        Me.A5.Size = New System.Drawing.Size(112, 23)
        Me.A5.TabIndex = 22
        Me.A5.Text = "A5 420 x 595"
        '
        'A4
        '
        Me.A4.Location = New System.Drawing.Point(32, 104)
        Me.A4.Name = "A4"
        Me.A4.Size = New System.Drawing.Size(112, 23)
        Me.A4.TabIndex = 21
        Me.A4.Text = "A4 595 x 842"
        '
        'A3
        '
        Me.A3.Location = New System.Drawing.Point(32, 216)
        Me.A3.Name = "A3"
        Me.A3.Size = New System.Drawing.Size(112, 23)
        Me.A3.TabIndex = 20
        Me.A3.Text = "A3 842 x 1190"
        '
        'A2
        '
        Me.A2.Location = New System.Drawing.Point(32, 192)
        Me.A2.Name = "A2"
        Me.A2.Size = New System.Drawing.Size(112, 23)
        Me.A2.TabIndex = 19
        Me.A2.Text = "A2 1190 x 1684"
        '
        'A1
        '
        Me.A1.Location = New System.Drawing.Point(32, 168)
        Me.A1.Name = "A1"
        Me.A1.Size = New System.Drawing.Size(112, 23)
        Me.A1.TabIndex = 18
        Me.A1.Text = "A1 1684 x 2380"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 16)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Points:"
        '
        'A0
        '
        Me.A0.Location = New System.Drawing.Point(32, 144)
        Me.A0.Name = "A0"
        Me.A0.Size = New System.Drawing.Size(112, 23)
        Me.A0.TabIndex = 16
        Me.A0.Text = "A0 2380 x 3368"
        '
        's1
        '
        Me.s1.Location = New System.Drawing.Point(296, 104)
        Me.s1.Name = "s1"
        Me.s1.Size = New System.Drawing.Size(112, 23)
        Me.s1.TabIndex = 15
        Me.s1.Text = "640 x 480"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(280, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Screen Pixels:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(408, 296)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Inches:"
        '
        'Standard8by11
        '
        Me.Standard8by11.Location = New System.Drawing.Point(424, 312)
        Me.Standard8by11.Name = "Standard8by11"
        Me.Standard8by11.Size = New System.Drawing.Size(112, 23)
        Me.Standard8by11.TabIndex = 12
        Me.Standard8by11.Text = "8.5 x 11 inches"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 16)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Standard Sizes:"
        '
        'Boundaries
        '
        Me.Boundaries.Items.AddRange(New Object() {"Objects Can Reside Inside and Outside", "Objects Need To Be Partially Inside", "Objects Can Only Be Fully Inside"})
        Me.Boundaries.Location = New System.Drawing.Point(80, 32)
        Me.Boundaries.Name = "Boundaries"
        Me.Boundaries.Size = New System.Drawing.Size(248, 21)
        Me.Boundaries.TabIndex = 10
        Me.Boundaries.Text = "Objects Can Reside Inside and Outside"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Boundaries:"
        '
        'MeasureUnit
        '
        Me.MeasureUnit.Items.AddRange(New Object() {"Pixel", "Inch", "Display", "Document", "Millimeter", "Point", "World"})
        Me.MeasureUnit.Location = New System.Drawing.Point(344, 0)
        Me.MeasureUnit.Name = "MeasureUnit"
        Me.MeasureUnit.Size = New System.Drawing.Size(112, 21)
        Me.MeasureUnit.TabIndex = 7
        Me.MeasureUnit.Text = "Pixel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(304, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Units:"
        '
        'userNameLabel
        '
        Me.userNameLabel.AutoSize = True
        Me.userNameLabel.Location = New System.Drawing.Point(16, 0)
        Me.userNameLabel.Name = "userNameLabel"
        Me.userNameLabel.Size = New System.Drawing.Size(36, 16)
        Me.userNameLabel.TabIndex = 0
        Me.userNameLabel.Text = "Width:"
        '
        'DocumentWidth
        '
        Me.DocumentWidth.Location = New System.Drawing.Point(56, 0)
        Me.DocumentWidth.Name = "DocumentWidth"
        Me.DocumentWidth.Size = New System.Drawing.Size(96, 20)
        Me.DocumentWidth.TabIndex = 1
        Me.DocumentWidth.Text = ""
        '
        'organizationLabel
        '
        Me.organizationLabel.AutoSize = True
        Me.organizationLabel.Location = New System.Drawing.Point(160, 0)
        Me.organizationLabel.Name = "organizationLabel"
        Me.organizationLabel.Size = New System.Drawing.Size(40, 16)
        Me.organizationLabel.TabIndex = 2
        Me.organizationLabel.Text = "Height:"
        '
        'DocumentHeight
        '
        Me.DocumentHeight.Location = New System.Drawing.Point(200, 0)
        Me.DocumentHeight.Name = "DocumentHeight"
        Me.DocumentHeight.Size = New System.Drawing.Size(96, 20)
        Me.DocumentHeight.TabIndex = 3
        Me.DocumentHeight.Text = ""
        '
        'DocumentProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(600, 493)
        Me.Controls.Add(Me.PropertyWizard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DocumentProperties"
        Me.Text = "DocumentProperties"
        CType(Me.PropertyWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
