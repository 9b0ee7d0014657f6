Partial Class SizeShapeForm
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
    Friend WithEvents SizeWizard As ActiproSoftware.Wizard.Wizard
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SizeShapeForm))
        Dim WindowsClassicWizardRenderer1 As ActiproSoftware.Wizard.WindowsClassicWizardRenderer = New ActiproSoftware.Wizard.WindowsClassicWizardRenderer

        Me.SizeWizard = New ActiproSoftware.Wizard.Wizard
        Me.WizardPage1 = New ActiproSoftware.Wizard.WizardPage
        Me.Label11 = New System.Windows.Forms.Label
        Me.ShadowHeight = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.DepthInches = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.HeightInches = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Inches = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ShadowWidth = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.DepthFeet = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.HeightFeet = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.PixelFeet = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Feet = New System.Windows.Forms.TextBox
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.WidthBar = New System.Windows.Forms.TrackBar
        Me.HeightBar = New System.Windows.Forms.TrackBar
        Me.userNameLabel = New System.Windows.Forms.Label
        Me.ShapeWidth = New System.Windows.Forms.TextBox
        Me.organizationLabel = New System.Windows.Forms.Label
        Me.ShapeHeight = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        CType(Me.SizeWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage1.SuspendLayout()
        CType(Me.WidthBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeightBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SizeWizard
        '
        Me.SizeWizard.BackButtonBackColor = System.Drawing.SystemColors.Control
        Me.SizeWizard.BackButtonWidth = 76
        Me.SizeWizard.CancelButtonBackColor = System.Drawing.SystemColors.Control
        Me.SizeWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SizeWizard.FinishButtonBackColor = System.Drawing.SystemColors.Control
        Me.SizeWizard.HelpButtonBackColor = System.Drawing.SystemColors.Control
        Me.SizeWizard.Location = New System.Drawing.Point(0, 0)
        Me.SizeWizard.Name = "SizeWizard"
        Me.SizeWizard.NextButtonBackColor = System.Drawing.SystemColors.Control
        Me.SizeWizard.Pages.AddRange(New ActiproSoftware.Wizard.WizardPage() {Me.WizardPage1})
        Me.SizeWizard.Renderer = WindowsClassicWizardRenderer1
        Me.SizeWizard.Size = New System.Drawing.Size(640, 534)
        Me.SizeWizard.TabIndex = 0
        Me.SizeWizard.Text = "Wizard1"
        '
        'WizardPage1
        '
        Me.WizardPage1.Controls.Add(Me.Label11)
        Me.WizardPage1.Controls.Add(Me.ShadowHeight)
        Me.WizardPage1.Controls.Add(Me.Label6)
        Me.WizardPage1.Controls.Add(Me.DepthInches)
        Me.WizardPage1.Controls.Add(Me.Label9)
        Me.WizardPage1.Controls.Add(Me.HeightInches)
        Me.WizardPage1.Controls.Add(Me.Label10)
        Me.WizardPage1.Controls.Add(Me.Inches)
        Me.WizardPage1.Controls.Add(Me.Label4)
        Me.WizardPage1.Controls.Add(Me.ShadowWidth)
        Me.WizardPage1.Controls.Add(Me.Label7)
        Me.WizardPage1.Controls.Add(Me.DepthFeet)
        Me.WizardPage1.Controls.Add(Me.Label8)
        Me.WizardPage1.Controls.Add(Me.HeightFeet)
        Me.WizardPage1.Controls.Add(Me.Label5)
        Me.WizardPage1.Controls.Add(Me.PixelFeet)
        Me.WizardPage1.Controls.Add(Me.Label3)
        Me.WizardPage1.Controls.Add(Me.Feet)
        Me.WizardPage1.Controls.Add(Me.Button13)
        Me.WizardPage1.Controls.Add(Me.Button12)
        Me.WizardPage1.Controls.Add(Me.Button3)
        Me.WizardPage1.Controls.Add(Me.Button11)
        Me.WizardPage1.Controls.Add(Me.Button10)
        Me.WizardPage1.Controls.Add(Me.Button9)
        Me.WizardPage1.Controls.Add(Me.Button8)
        Me.WizardPage1.Controls.Add(Me.Button7)
        Me.WizardPage1.Controls.Add(Me.Button6)
        Me.WizardPage1.Controls.Add(Me.Button5)
        Me.WizardPage1.Controls.Add(Me.Button4)
        Me.WizardPage1.Controls.Add(Me.Button2)
        Me.WizardPage1.Controls.Add(Me.Button1)
        Me.WizardPage1.Controls.Add(Me.Label1)
        Me.WizardPage1.Controls.Add(Me.WidthBar)
        Me.WizardPage1.Controls.Add(Me.HeightBar)
        Me.WizardPage1.Controls.Add(Me.userNameLabel)
        Me.WizardPage1.Controls.Add(Me.ShapeWidth)
        Me.WizardPage1.Controls.Add(Me.organizationLabel)
        Me.WizardPage1.Controls.Add(Me.ShapeHeight)
        Me.WizardPage1.Controls.Add(Me.Label2)
        Me.WizardPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardPage1.HelpButtonVisible = False
        Me.WizardPage1.Location = New System.Drawing.Point(16, 76)
        Me.WizardPage1.Name = "WizardPage1"
        Me.WizardPage1.PageCaption = "Shape Dimensions"
        Me.WizardPage1.PageDescription = "Enter shape width and height in pixels."
        Me.WizardPage1.PageTitleBarText = "Shape Dimensions"
        Me.WizardPage1.Size = New System.Drawing.Size(608, 403)
        Me.WizardPage1.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(360, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 16)
        Me.Label11.TabIndex = 41
        Me.Label11.Text = "Shadow Height:"
        '
        'ShadowHeight
        '
        Me.ShadowHeight.BackColor = System.Drawing.SystemColors.Window
        Me.ShadowHeight.Location = New System.Drawing.Point(448, 80)
        Me.ShadowHeight.Name = "ShadowHeight"
        Me.ShadowHeight.Size = New System.Drawing.Size(88, 20)
        Me.ShadowHeight.TabIndex = 42
        Me.ShadowHeight.Text = "3"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(200, 336)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 16)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "Depth In Inches:"
        '
        'DepthInches
        '
        Me.DepthInches.BackColor = System.Drawing.SystemColors.Window
        Me.DepthInches.Location = New System.Drawing.Point(296, 336)
        Me.DepthInches.Name = "DepthInches"
        Me.DepthInches.Size = New System.Drawing.Size(48, 20)
        Me.DepthInches.TabIndex = 40
        Me.DepthInches.Text = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(200, 312)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 16)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "Height In Inches:"
        '
        'HeightInches
        '
        Me.HeightInches.BackColor = System.Drawing.SystemColors.Window
        Me.HeightInches.Location = New System.Drawing.Point(296, 312)
        Me.HeightInches.Name = "HeightInches"
        Me.HeightInches.Size = New System.Drawing.Size(48, 20)
        Me.HeightInches.TabIndex = 38
        Me.HeightInches.Text = ""
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(200, 288)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 16)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Width In Inches:"
        '
        'Inches
        '
        Me.Inches.BackColor = System.Drawing.SystemColors.Window
        Me.Inches.Location = New System.Drawing.Point(296, 288)
        Me.Inches.Name = "Inches"
        Me.Inches.Size = New System.Drawing.Size(48, 20)
        Me.Inches.TabIndex = 36
        Me.Inches.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(160, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Shadow Width:"
        '
        'ShadowWidth
        '
        Me.ShadowWidth.BackColor = System.Drawing.SystemColors.Window
        Me.ShadowWidth.Location = New System.Drawing.Point(240, 80)
        Me.ShadowWidth.Name = "ShadowWidth"
        Me.ShadowWidth.Size = New System.Drawing.Size(88, 20)
        Me.ShadowWidth.TabIndex = 34
        Me.ShadowWidth.Text = "3"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(56, 336)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 16)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Depth In Feet:"
        '
        'DepthFeet
        '
        Me.DepthFeet.BackColor = System.Drawing.SystemColors.Window
        Me.DepthFeet.Location = New System.Drawing.Point(136, 336)
        Me.DepthFeet.Name = "DepthFeet"
        Me.DepthFeet.Size = New System.Drawing.Size(48, 20)
        Me.DepthFeet.TabIndex = 32
        Me.DepthFeet.Text = ""
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(56, 312)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 16)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Height In Feet:"
        '
        'HeightFeet
        '
        Me.HeightFeet.BackColor = System.Drawing.SystemColors.Window
        Me.HeightFeet.Location = New System.Drawing.Point(136, 312)
        Me.HeightFeet.Name = "HeightFeet"
        Me.HeightFeet.Size = New System.Drawing.Size(48, 20)
        Me.HeightFeet.TabIndex = 30
        Me.HeightFeet.Text = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(48, 368)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 16)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Pixels Per Foot:"
        '
        'PixelFeet
        '
        Me.PixelFeet.BackColor = System.Drawing.SystemColors.Window
        Me.PixelFeet.Location = New System.Drawing.Point(136, 368)
        Me.PixelFeet.Name = "PixelFeet"
        Me.PixelFeet.Size = New System.Drawing.Size(48, 20)
        Me.PixelFeet.TabIndex = 26
        Me.PixelFeet.Text = "24"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(56, 288)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 16)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Width In Feet:"
        '
        'Feet
        '
        Me.Feet.BackColor = System.Drawing.SystemColors.Window
        Me.Feet.Location = New System.Drawing.Point(136, 288)
        Me.Feet.Name = "Feet"
        Me.Feet.Size = New System.Drawing.Size(48, 20)
        Me.Feet.TabIndex = 22
        Me.Feet.Text = ""
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(336, 128)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(176, 96)
        Me.Button13.TabIndex = 20
        Me.Button13.Text = "176 x 96"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(256, 232)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(256, 32)
        Me.Button12.TabIndex = 19
        Me.Button12.Text = "256 x 32"
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(168, 128)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(72, 72)
        Me.Button3.TabIndex = 18
        Me.Button3.Text = "72 x 72"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(128, 232)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(128, 32)
        Me.Button11.TabIndex = 17
        Me.Button11.Text = "128 x 32"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(32, 208)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(96, 24)
        Me.Button10.TabIndex = 16
        Me.Button10.Text = "96 x 24"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(32, 232)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(96, 32)
        Me.Button9.TabIndex = 15
        Me.Button9.Text = "96 x 32"
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 4.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.Location = New System.Drawing.Point(48, 128)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(16, 21)
        Me.Button8.TabIndex = 14
        Me.Button8.Tag = "16 x 21"
        Me.Button8.Text = "16"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(240, 128)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(96, 96)
        Me.Button7.TabIndex = 13
        Me.Button7.Text = "96 x 96"
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(64, 128)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(24, 24)
        Me.Button6.TabIndex = 12
        Me.Button6.Text = "24"
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(120, 128)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(48, 48)
        Me.Button5.TabIndex = 11
        Me.Button5.Text = "48 x 48"
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(88, 128)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(32, 32)
        Me.Button4.TabIndex = 10
        Me.Button4.Text = "32"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 4.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(32, 128)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(16, 16)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "16"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(32, 184)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "75 x 23"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Common Dimensions:"
        '
        'WidthBar
        '
        Me.WidthBar.Location = New System.Drawing.Point(152, 0)
        Me.WidthBar.Maximum = 2048
        Me.WidthBar.Minimum = 1
        Me.WidthBar.Name = "WidthBar"
        Me.WidthBar.Size = New System.Drawing.Size(392, 42)
        Me.WidthBar.TabIndex = 5
        Me.WidthBar.Value = 128
        '
        'HeightBar
        '
        Me.HeightBar.Location = New System.Drawing.Point(152, 40)
        Me.HeightBar.Maximum = 2048
        Me.HeightBar.Minimum = 1
        Me.HeightBar.Name = "HeightBar"
        Me.HeightBar.Size = New System.Drawing.Size(392, 42)
        Me.HeightBar.TabIndex = 4
        Me.HeightBar.Value = 128
        '
        'userNameLabel
        '
        Me.userNameLabel.AutoSize = True
        Me.userNameLabel.Location = New System.Drawing.Point(0, 8)
        Me.userNameLabel.Name = "userNameLabel"
        Me.userNameLabel.Size = New System.Drawing.Size(36, 16)
        Me.userNameLabel.TabIndex = 0
        Me.userNameLabel.Text = "Width:"
        '
        'ShapeWidth
        '
        Me.ShapeWidth.BackColor = System.Drawing.SystemColors.Window
        Me.ShapeWidth.Location = New System.Drawing.Point(40, 8)
        Me.ShapeWidth.Name = "ShapeWidth"
        Me.ShapeWidth.Size = New System.Drawing.Size(88, 20)
        Me.ShapeWidth.TabIndex = 1
        Me.ShapeWidth.Text = "128"
        '
        'organizationLabel
        '
        Me.organizationLabel.AutoSize = True
        Me.organizationLabel.Location = New System.Drawing.Point(0, 48)
        Me.organizationLabel.Name = "organizationLabel"
        Me.organizationLabel.Size = New System.Drawing.Size(40, 16)
        Me.organizationLabel.TabIndex = 2
        Me.organizationLabel.Text = "Height:"
        '
        'ShapeHeight
        '
        Me.ShapeHeight.BackColor = System.Drawing.SystemColors.Window
        Me.ShapeHeight.Location = New System.Drawing.Point(40, 48)
        Me.ShapeHeight.Name = "ShapeHeight"
        Me.ShapeHeight.Size = New System.Drawing.Size(88, 20)
        Me.ShapeHeight.TabIndex = 3
        Me.ShapeHeight.Text = "128"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 272)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Scaled Dimensions:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(256, 32)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(56, 20)
        Me.TextBox1.TabIndex = 6
        Me.TextBox1.Text = "TextBox1"
        '
        'SizeShapeForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(640, 534)
        Me.Controls.Add(Me.SizeWizard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SizeShapeForm"
        Me.Text = "Shape Dimensions"
        CType(Me.SizeWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage1.ResumeLayout(False)
        CType(Me.WidthBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeightBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardPage1 As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents userNameLabel As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents DepthFeet As System.Windows.Forms.TextBox
    Friend WithEvents organizationLabel As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Feet As System.Windows.Forms.TextBox
    Friend WithEvents HeightFeet As System.Windows.Forms.TextBox
    Friend WithEvents PixelFeet As System.Windows.Forms.TextBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents WidthBar As System.Windows.Forms.TrackBar
    Friend WithEvents HeightBar As System.Windows.Forms.TrackBar
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents HeightInches As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DepthInches As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ShapeWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Inches As System.Windows.Forms.TextBox
    Friend WithEvents ShadowWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ShadowHeight As System.Windows.Forms.TextBox
    Friend WithEvents ShapeHeight As System.Windows.Forms.TextBox
End Class
