Partial Class Layout
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Layout))
        Dim WindowsClassicWizardRenderer1 As ActiproSoftware.Wizard.WindowsClassicWizardRenderer = New ActiproSoftware.Wizard.WindowsClassicWizardRenderer
        Me.AutomaticLayoutWizard = New ActiproSoftware.Wizard.Wizard
        Me.AutomaticLayout = New ActiproSoftware.Wizard.WizardPage
        Me.HierarchicalTree = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.ForceDirectedGraph = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.GraphConnectorCrossings = New ActiproSoftware.Wizard.WizardPage
        Me.AvoidConnectorCrossings = New System.Windows.Forms.RadioButton
        Me.Label33 = New System.Windows.Forms.Label
        Me.AllowConnectorCrossings = New System.Windows.Forms.RadioButton
        Me.Label34 = New System.Windows.Forms.Label
        Me.GraphElementDistance = New ActiproSoftware.Wizard.WizardPage
        Me.NodeDistanceMinimum = New System.Windows.Forms.RadioButton
        Me.Label36 = New System.Windows.Forms.Label
        Me.NodeDistanceOptimal = New System.Windows.Forms.RadioButton
        Me.Label37 = New System.Windows.Forms.Label
        Me.NodeDistanceMaximum = New System.Windows.Forms.RadioButton
        Me.Label38 = New System.Windows.Forms.Label
        Me.GraphPositioningSteps = New ActiproSoftware.Wizard.WizardPage
        Me.StepsFew = New System.Windows.Forms.RadioButton
        Me.Label27 = New System.Windows.Forms.Label
        Me.StepsSome = New System.Windows.Forms.RadioButton
        Me.Label28 = New System.Windows.Forms.Label
        Me.StepsMany = New System.Windows.Forms.RadioButton
        Me.Label29 = New System.Windows.Forms.Label
        Me.TreeLayoutType = New ActiproSoftware.Wizard.WizardPage
        Me.AligntoBorder = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.CenteredTree = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.RadialTree = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.TreeArrowType = New ActiproSoftware.Wizard.WizardPage
        Me.StraightArrows = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.PerpendicularArrows = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.CurvedArrows = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.TreeElementDirection = New ActiproSoftware.Wizard.WizardPage
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.DirRightToLeft = New System.Windows.Forms.RadioButton
        Me.TopToBottom = New System.Windows.Forms.RadioButton
        Me.BottomToTop = New System.Windows.Forms.RadioButton
        Me.LeftToRight = New System.Windows.Forms.RadioButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.TreeLevelDistance = New ActiproSoftware.Wizard.WizardPage
        Me.MinimumLevelDistance = New System.Windows.Forms.RadioButton
        Me.Label12 = New System.Windows.Forms.Label
        Me.OptimalLevelDistance = New System.Windows.Forms.RadioButton
        Me.Label13 = New System.Windows.Forms.Label
        Me.MaximumLevelDistance = New System.Windows.Forms.RadioButton
        Me.Label14 = New System.Windows.Forms.Label
        Me.TreeNodeDistance = New ActiproSoftware.Wizard.WizardPage
        Me.MinimumSiblingDistance = New System.Windows.Forms.RadioButton
        Me.Label15 = New System.Windows.Forms.Label
        Me.OptimalSiblingDistance = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.MaximumSiblingDistance = New System.Windows.Forms.RadioButton
        Me.Label17 = New System.Windows.Forms.Label
        Me.TreeRootPosition = New ActiproSoftware.Wizard.WizardPage
        Me.DontMovetheRoot = New System.Windows.Forms.RadioButton
        Me.Label18 = New System.Windows.Forms.Label
        Me.MoveRootasNeeded = New System.Windows.Forms.RadioButton
        Me.Label19 = New System.Windows.Forms.Label
        Me.TreeHorizontalGap = New ActiproSoftware.Wizard.WizardPage
        Me.MinimumHorizontalGap = New System.Windows.Forms.RadioButton
        Me.Label21 = New System.Windows.Forms.Label
        Me.OptimalHorizontalGap = New System.Windows.Forms.RadioButton
        Me.Label22 = New System.Windows.Forms.Label
        Me.MaximumHorizontalGap = New System.Windows.Forms.RadioButton
        Me.Label23 = New System.Windows.Forms.Label
        Me.TreeVerticalGap = New ActiproSoftware.Wizard.WizardPage
        Me.MinimumVerticalGap = New System.Windows.Forms.RadioButton
        Me.Label24 = New System.Windows.Forms.Label
        Me.OptimalVerticalGap = New System.Windows.Forms.RadioButton
        Me.Label25 = New System.Windows.Forms.Label
        Me.MaximumVerticalGap = New System.Windows.Forms.RadioButton
        Me.Label26 = New System.Windows.Forms.Label
        CType(Me.AutomaticLayoutWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AutomaticLayout.SuspendLayout()
        Me.GraphConnectorCrossings.SuspendLayout()
        Me.GraphElementDistance.SuspendLayout()
        Me.GraphPositioningSteps.SuspendLayout()
        Me.TreeLayoutType.SuspendLayout()
        Me.TreeArrowType.SuspendLayout()
        Me.TreeElementDirection.SuspendLayout()
        Me.TreeLevelDistance.SuspendLayout()
        Me.TreeNodeDistance.SuspendLayout()
        Me.TreeRootPosition.SuspendLayout()
        Me.TreeHorizontalGap.SuspendLayout()
        Me.TreeVerticalGap.SuspendLayout()
        Me.SuspendLayout()
        '
        'AutomaticLayoutWizard
        '
        Me.AutomaticLayoutWizard.BackButtonBackColor = System.Drawing.SystemColors.Control
        Me.AutomaticLayoutWizard.CancelButtonBackColor = System.Drawing.SystemColors.Control
        Me.AutomaticLayoutWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AutomaticLayoutWizard.FinishButtonBackColor = System.Drawing.SystemColors.Control
        Me.AutomaticLayoutWizard.HelpButtonBackColor = System.Drawing.SystemColors.Control
        Me.AutomaticLayoutWizard.Location = New System.Drawing.Point(0, 0)
        Me.AutomaticLayoutWizard.Name = "AutomaticLayoutWizard"
        Me.AutomaticLayoutWizard.NextButtonBackColor = System.Drawing.SystemColors.Control
        Me.AutomaticLayoutWizard.Pages.AddRange(New ActiproSoftware.Wizard.WizardPage() {Me.AutomaticLayout, Me.GraphConnectorCrossings, Me.GraphElementDistance, Me.GraphPositioningSteps, Me.TreeLayoutType, Me.TreeArrowType, Me.TreeElementDirection, Me.TreeLevelDistance, Me.TreeNodeDistance, Me.TreeRootPosition, Me.TreeHorizontalGap, Me.TreeVerticalGap})
        Me.AutomaticLayoutWizard.Renderer = WindowsClassicWizardRenderer1
        Me.AutomaticLayoutWizard.Size = New System.Drawing.Size(560, 310)
        Me.AutomaticLayoutWizard.TabIndex = 0
        Me.AutomaticLayoutWizard.Text = "Wizard1"
        '
        'AutomaticLayout
        '
        Me.AutomaticLayout.Controls.Add(Me.HierarchicalTree)
        Me.AutomaticLayout.Controls.Add(Me.Label1)
        Me.AutomaticLayout.Controls.Add(Me.ForceDirectedGraph)
        Me.AutomaticLayout.Controls.Add(Me.Label2)
        Me.AutomaticLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AutomaticLayout.HelpButtonVisible = False
        Me.AutomaticLayout.Location = New System.Drawing.Point(16, 76)
        Me.AutomaticLayout.Name = "AutomaticLayout"
        Me.AutomaticLayout.PageCaption = "Automatic Layout"
        Me.AutomaticLayout.PageDescription = "This wizard allows you to choose a layout for hierarchical elements (tree) or di" & _
            "rected elements (graph).  Please select your layout type, line type, direction, a" & _
            "nd distance for your selected elements."
        Me.AutomaticLayout.PageTitleBarText = "Choose Automatic Layout Options"
        Me.AutomaticLayout.Size = New System.Drawing.Size(528, 179)
        Me.AutomaticLayout.TabIndex = 0
        '
        'HierarchicalTree
        '
        Me.HierarchicalTree.Checked = True
        Me.HierarchicalTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.HierarchicalTree.Location = New System.Drawing.Point(0, 0)
        Me.HierarchicalTree.Name = "HierarchicalTree"
        Me.HierarchicalTree.Size = New System.Drawing.Size(300, 24)
        Me.HierarchicalTree.TabIndex = 0
        Me.HierarchicalTree.TabStop = True
        Me.HierarchicalTree.Text = "Hierarchical Tree"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(266, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Arrange elements in a directional or radial tree style."
        '
        'ForceDirectedGraph
        '
        Me.ForceDirectedGraph.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ForceDirectedGraph.Location = New System.Drawing.Point(0, 57)
        Me.ForceDirectedGraph.Name = "ForceDirectedGraph"
        Me.ForceDirectedGraph.Size = New System.Drawing.Size(300, 24)
        Me.ForceDirectedGraph.TabIndex = 2
        Me.ForceDirectedGraph.Text = "Force-Directed Graph"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(402, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Arrange elements in a force-directed style which distributes elements uniformly."
        '
        'GraphConnectorCrossings
        '
        Me.GraphConnectorCrossings.Controls.Add(Me.AvoidConnectorCrossings)
        Me.GraphConnectorCrossings.Controls.Add(Me.Label33)
        Me.GraphConnectorCrossings.Controls.Add(Me.AllowConnectorCrossings)
        Me.GraphConnectorCrossings.Controls.Add(Me.Label34)
        Me.GraphConnectorCrossings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GraphConnectorCrossings.HelpButtonVisible = False
        Me.GraphConnectorCrossings.Location = New System.Drawing.Point(16, 76)
        Me.GraphConnectorCrossings.Name = "GraphConnectorCrossings"
        Me.GraphConnectorCrossings.PageCaption = "Graph Connector Crossings  (1 of 3)"
        Me.GraphConnectorCrossings.PageDescription = "Please choose whether you would like to minimize connector crossings."
        Me.GraphConnectorCrossings.PageTitleBarText = "Graph Connector Crossings"
        Me.GraphConnectorCrossings.Size = New System.Drawing.Size(528, 179)
        Me.GraphConnectorCrossings.TabIndex = 12
        '
        'AvoidConnectorCrossings
        '
        Me.AvoidConnectorCrossings.Checked = True
        Me.AvoidConnectorCrossings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.AvoidConnectorCrossings.Location = New System.Drawing.Point(0, 0)
        Me.AvoidConnectorCrossings.Name = "AvoidConnectorCrossings"
        Me.AvoidConnectorCrossings.Size = New System.Drawing.Size(300, 24)
        Me.AvoidConnectorCrossings.TabIndex = 0
        Me.AvoidConnectorCrossings.TabStop = True
        Me.AvoidConnectorCrossings.Text = "Avoid Connector Crossings"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(16, 25)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(524, 16)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "Find a layout solution which avoids crossings.  There may be a slight delay if yo" & _
            "u have many elements.  "
        '
        'AllowConnectorCrossings
        '
        Me.AllowConnectorCrossings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.AllowConnectorCrossings.Location = New System.Drawing.Point(0, 57)
        Me.AllowConnectorCrossings.Name = "AllowConnectorCrossings"
        Me.AllowConnectorCrossings.Size = New System.Drawing.Size(300, 24)
        Me.AllowConnectorCrossings.TabIndex = 2
        Me.AllowConnectorCrossings.Text = "Allow Connector Crossings"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(16, 82)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(209, 16)
        Me.Label34.TabIndex = 3
        Me.Label34.Text = "Crossings of connectors is not important."
        '
        'GraphElementDistance
        '
        Me.GraphElementDistance.Controls.Add(Me.NodeDistanceMinimum)
        Me.GraphElementDistance.Controls.Add(Me.Label36)
        Me.GraphElementDistance.Controls.Add(Me.NodeDistanceOptimal)
        Me.GraphElementDistance.Controls.Add(Me.Label37)
        Me.GraphElementDistance.Controls.Add(Me.NodeDistanceMaximum)
        Me.GraphElementDistance.Controls.Add(Me.Label38)
        Me.GraphElementDistance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GraphElementDistance.HelpButtonVisible = False
        Me.GraphElementDistance.Location = New System.Drawing.Point(16, 76)
        Me.GraphElementDistance.Name = "GraphElementDistance"
        Me.GraphElementDistance.PageCaption = "Graph Element Distance (2 of 3)"
        Me.GraphElementDistance.PageDescription = "Please choose your desired distance between elements."
        Me.GraphElementDistance.PageTitleBarText = "Graph Element Distance"
        Me.GraphElementDistance.Size = New System.Drawing.Size(528, 179)
        Me.GraphElementDistance.TabIndex = 13
        '
        'NodeDistanceMinimum
        '
        Me.NodeDistanceMinimum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NodeDistanceMinimum.Location = New System.Drawing.Point(0, 0)
        Me.NodeDistanceMinimum.Name = "NodeDistanceMinimum"
        Me.NodeDistanceMinimum.Size = New System.Drawing.Size(300, 24)
        Me.NodeDistanceMinimum.TabIndex = 0
        Me.NodeDistanceMinimum.Text = "Minimum Element Distance"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(16, 25)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(437, 16)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Keep distance between elements small.  This is best for small prints, and large g" & _
            "raphs."
        '
        'NodeDistanceOptimal
        '
        Me.NodeDistanceOptimal.Checked = True
        Me.NodeDistanceOptimal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NodeDistanceOptimal.Location = New System.Drawing.Point(0, 57)
        Me.NodeDistanceOptimal.Name = "NodeDistanceOptimal"
        Me.NodeDistanceOptimal.Size = New System.Drawing.Size(300, 24)
        Me.NodeDistanceOptimal.TabIndex = 2
        Me.NodeDistanceOptimal.TabStop = True
        Me.NodeDistanceOptimal.Text = "Optimal Element Distance"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(16, 82)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(212, 16)
        Me.Label37.TabIndex = 3
        Me.Label37.Text = "Create some distance between elements."
        '
        'NodeDistanceMaximum
        '
        Me.NodeDistanceMaximum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.NodeDistanceMaximum.Location = New System.Drawing.Point(0, 114)
        Me.NodeDistanceMaximum.Name = "NodeDistanceMaximum"
        Me.NodeDistanceMaximum.Size = New System.Drawing.Size(300, 24)
        Me.NodeDistanceMaximum.TabIndex = 4
        Me.NodeDistanceMaximum.Text = "Maximum Element Distance"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(16, 139)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(519, 16)
        Me.Label38.TabIndex = 5
        Me.Label38.Text = "Create a large amount of distance between elements.  This is best for graphs with" & _
            " only a few elements."
        '
        'GraphPositioningSteps
        '
        Me.GraphPositioningSteps.Controls.Add(Me.StepsFew)
        Me.GraphPositioningSteps.Controls.Add(Me.Label27)
        Me.GraphPositioningSteps.Controls.Add(Me.StepsSome)
        Me.GraphPositioningSteps.Controls.Add(Me.Label28)
        Me.GraphPositioningSteps.Controls.Add(Me.StepsMany)
        Me.GraphPositioningSteps.Controls.Add(Me.Label29)
        Me.GraphPositioningSteps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GraphPositioningSteps.FinishButtonEnabled = ActiproSoftware.Wizard.WizardButtonEnabledDefault.[True]
        Me.GraphPositioningSteps.HelpButtonVisible = False
        Me.GraphPositioningSteps.Location = New System.Drawing.Point(16, 76)
        Me.GraphPositioningSteps.Name = "GraphPositioningSteps"
        Me.GraphPositioningSteps.PageCaption = "Graph Positioning Steps (3 of 3)"
        Me.GraphPositioningSteps.PageDescription = "Select the number of iterations to calculate element positions."
        Me.GraphPositioningSteps.PageTitleBarText = "Positioning Steps"
        Me.GraphPositioningSteps.Size = New System.Drawing.Size(528, 179)
        Me.GraphPositioningSteps.TabIndex = 10
        '
        'StepsFew
        '
        Me.StepsFew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StepsFew.Location = New System.Drawing.Point(0, 0)
        Me.StepsFew.Name = "StepsFew"
        Me.StepsFew.Size = New System.Drawing.Size(300, 24)
        Me.StepsFew.TabIndex = 0
        Me.StepsFew.Text = "Few Steps, Quick Response"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(16, 25)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(270, 16)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "Moves nodes several times to distribute them evenly."
        '
        'StepsSome
        '
        Me.StepsSome.Checked = True
        Me.StepsSome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StepsSome.Location = New System.Drawing.Point(0, 57)
        Me.StepsSome.Name = "StepsSome"
        Me.StepsSome.Size = New System.Drawing.Size(300, 24)
        Me.StepsSome.TabIndex = 2
        Me.StepsSome.TabStop = True
        Me.StepsSome.Text = "Some Steps"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(16, 82)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(415, 16)
        Me.Label28.TabIndex = 3
        Me.Label28.Text = "Moves nodes repeatedly.  The distribution of elements may produce better results."
        '
        'StepsMany
        '
        Me.StepsMany.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StepsMany.Location = New System.Drawing.Point(0, 114)
        Me.StepsMany.Name = "StepsMany"
        Me.StepsMany.Size = New System.Drawing.Size(300, 24)
        Me.StepsMany.TabIndex = 4
        Me.StepsMany.Text = "Many Steps, Possible Delay"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(16, 139)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(459, 16)
        Me.Label29.TabIndex = 5
        Me.Label29.Text = "Produces an optimal layout with uniform distribution of nodes.  May take consider" & _
            "able time."
        '
        'TreeLayoutType
        '
        Me.TreeLayoutType.Controls.Add(Me.AligntoBorder)
        Me.TreeLayoutType.Controls.Add(Me.Label3)
        Me.TreeLayoutType.Controls.Add(Me.CenteredTree)
        Me.TreeLayoutType.Controls.Add(Me.Label4)
        Me.TreeLayoutType.Controls.Add(Me.RadialTree)
        Me.TreeLayoutType.Controls.Add(Me.Label5)
        Me.TreeLayoutType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeLayoutType.HelpButtonVisible = False
        Me.TreeLayoutType.Location = New System.Drawing.Point(16, 76)
        Me.TreeLayoutType.Name = "TreeLayoutType"
        Me.TreeLayoutType.PageCaption = "Tree Layout Type (1 of 8)"
        Me.TreeLayoutType.PageDescription = "Select your tree layout type."
        Me.TreeLayoutType.PageTitleBarText = "Tree Layout Type"
        Me.TreeLayoutType.Size = New System.Drawing.Size(528, 179)
        Me.TreeLayoutType.TabIndex = 2
        '
        'AligntoBorder
        '
        Me.AligntoBorder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.AligntoBorder.Location = New System.Drawing.Point(0, 56)
        Me.AligntoBorder.Name = "AligntoBorder"
        Me.AligntoBorder.Size = New System.Drawing.Size(300, 24)
        Me.AligntoBorder.TabIndex = 0
        Me.AligntoBorder.Text = "Align to Border"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(362, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Align to Border.  Best for L shaped trees and trees that span diagonally."
        '
        'CenteredTree
        '
        Me.CenteredTree.Checked = True
        Me.CenteredTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CenteredTree.Location = New System.Drawing.Point(0, 8)
        Me.CenteredTree.Name = "CenteredTree"
        Me.CenteredTree.Size = New System.Drawing.Size(300, 24)
        Me.CenteredTree.TabIndex = 2
        Me.CenteredTree.TabStop = True
        Me.CenteredTree.Text = "Centered Tree"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(242, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Center the tree.  Best for pyramid shaped trees."
        '
        'RadialTree
        '
        Me.RadialTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.RadialTree.Location = New System.Drawing.Point(0, 114)
        Me.RadialTree.Name = "RadialTree"
        Me.RadialTree.Size = New System.Drawing.Size(300, 24)
        Me.RadialTree.TabIndex = 4
        Me.RadialTree.Text = "Radial Tree"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(320, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Arrange child elements in a circle around the selected element."
        '
        'TreeArrowType
        '
        Me.TreeArrowType.Controls.Add(Me.StraightArrows)
        Me.TreeArrowType.Controls.Add(Me.Label6)
        Me.TreeArrowType.Controls.Add(Me.PerpendicularArrows)
        Me.TreeArrowType.Controls.Add(Me.Label7)
        Me.TreeArrowType.Controls.Add(Me.CurvedArrows)
        Me.TreeArrowType.Controls.Add(Me.Label8)
        Me.TreeArrowType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeArrowType.HelpButtonVisible = False
        Me.TreeArrowType.Location = New System.Drawing.Point(16, 76)
        Me.TreeArrowType.Name = "TreeArrowType"
        Me.TreeArrowType.PageCaption = "Tree Arrow Type (2 of 8)"
        Me.TreeArrowType.PageDescription = "Select your tree layout arrow type."
        Me.TreeArrowType.PageTitleBarText = "Tree Arrow Type"
        Me.TreeArrowType.Size = New System.Drawing.Size(528, 179)
        Me.TreeArrowType.TabIndex = 3
        '
        'StraightArrows
        '
        Me.StraightArrows.Checked = True
        Me.StraightArrows.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.StraightArrows.Location = New System.Drawing.Point(0, 0)
        Me.StraightArrows.Name = "StraightArrows"
        Me.StraightArrows.Size = New System.Drawing.Size(300, 24)
        Me.StraightArrows.TabIndex = 0
        Me.StraightArrows.TabStop = True
        Me.StraightArrows.Text = "Straight Arrows"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(225, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Arrows go straight from origin to destination."
        '
        'PerpendicularArrows
        '
        Me.PerpendicularArrows.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PerpendicularArrows.Location = New System.Drawing.Point(0, 57)
        Me.PerpendicularArrows.Name = "PerpendicularArrows"
        Me.PerpendicularArrows.Size = New System.Drawing.Size(300, 24)
        Me.PerpendicularArrows.TabIndex = 2
        Me.PerpendicularArrows.Text = "Perpendicular Arrows"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Arrows have joints."
        '
        'CurvedArrows
        '
        Me.CurvedArrows.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CurvedArrows.Location = New System.Drawing.Point(0, 114)
        Me.CurvedArrows.Name = "CurvedArrows"
        Me.CurvedArrows.Size = New System.Drawing.Size(300, 24)
        Me.CurvedArrows.TabIndex = 4
        Me.CurvedArrows.Text = "Curved Arrows"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 139)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(231, 16)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Arrow lines are rounded using a bezier curve."
        '
        'TreeElementDirection
        '
        Me.TreeElementDirection.Controls.Add(Me.Label30)
        Me.TreeElementDirection.Controls.Add(Me.Label11)
        Me.TreeElementDirection.Controls.Add(Me.Label10)
        Me.TreeElementDirection.Controls.Add(Me.DirRightToLeft)
        Me.TreeElementDirection.Controls.Add(Me.TopToBottom)
        Me.TreeElementDirection.Controls.Add(Me.BottomToTop)
        Me.TreeElementDirection.Controls.Add(Me.LeftToRight)
        Me.TreeElementDirection.Controls.Add(Me.Label9)
        Me.TreeElementDirection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeElementDirection.HelpButtonVisible = False
        Me.TreeElementDirection.Location = New System.Drawing.Point(16, 76)
        Me.TreeElementDirection.Name = "TreeElementDirection"
        Me.TreeElementDirection.PageCaption = "Tree Element Direction (3 of 8)"
        Me.TreeElementDirection.PageDescription = "Choose a direction for the elements that are children of the currently selected " & _
            "element."
        Me.TreeElementDirection.PageTitleBarText = "Tree Element Direction"
        Me.TreeElementDirection.Size = New System.Drawing.Size(528, 179)
        Me.TreeElementDirection.TabIndex = 4
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(16, 144)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(187, 16)
        Me.Label30.TabIndex = 9
        Me.Label30.Text = "Place the root of the tree at the right."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 104)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(180, 16)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Place the root of the tree at the left."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 64)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(200, 16)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Place the root of the tree at the bottom."
        '
        'DirRightToLeft
        '
        Me.DirRightToLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DirRightToLeft.Location = New System.Drawing.Point(0, 120)
        Me.DirRightToLeft.Name = "DirRightToLeft"
        Me.DirRightToLeft.TabIndex = 6
        Me.DirRightToLeft.Text = "Right To Left"
        '
        'TopToBottom
        '
        Me.TopToBottom.Checked = True
        Me.TopToBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopToBottom.Location = New System.Drawing.Point(0, 0)
        Me.TopToBottom.Name = "TopToBottom"
        Me.TopToBottom.Size = New System.Drawing.Size(112, 24)
        Me.TopToBottom.TabIndex = 0
        Me.TopToBottom.TabStop = True
        Me.TopToBottom.Text = "Top To Bottom"
        '
        'BottomToTop
        '
        Me.BottomToTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomToTop.Location = New System.Drawing.Point(0, 40)
        Me.BottomToTop.Name = "BottomToTop"
        Me.BottomToTop.TabIndex = 2
        Me.BottomToTop.Text = "Bottom To Top"
        '
        'LeftToRight
        '
        Me.LeftToRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LeftToRight.Location = New System.Drawing.Point(0, 80)
        Me.LeftToRight.Name = "LeftToRight"
        Me.LeftToRight.Size = New System.Drawing.Size(96, 24)
        Me.LeftToRight.TabIndex = 4
        Me.LeftToRight.Text = "Left To Right"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(181, 16)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Place the root of the tree at the top."
        '
        'TreeLevelDistance
        '
        Me.TreeLevelDistance.Controls.Add(Me.MinimumLevelDistance)
        Me.TreeLevelDistance.Controls.Add(Me.Label12)
        Me.TreeLevelDistance.Controls.Add(Me.OptimalLevelDistance)
        Me.TreeLevelDistance.Controls.Add(Me.Label13)
        Me.TreeLevelDistance.Controls.Add(Me.MaximumLevelDistance)
        Me.TreeLevelDistance.Controls.Add(Me.Label14)
        Me.TreeLevelDistance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeLevelDistance.HelpButtonVisible = False
        Me.TreeLevelDistance.Location = New System.Drawing.Point(16, 76)
        Me.TreeLevelDistance.Name = "TreeLevelDistance"
        Me.TreeLevelDistance.PageCaption = "Tree Level Distance (4 of 8)"
        Me.TreeLevelDistance.PageDescription = "Please choose a distance between children from parent elements."
        Me.TreeLevelDistance.PageTitleBarText = "Tree Level Distance"
        Me.TreeLevelDistance.Size = New System.Drawing.Size(528, 179)
        Me.TreeLevelDistance.TabIndex = 5
        '
        'MinimumLevelDistance
        '
        Me.MinimumLevelDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MinimumLevelDistance.Location = New System.Drawing.Point(0, 0)
        Me.MinimumLevelDistance.Name = "MinimumLevelDistance"
        Me.MinimumLevelDistance.Size = New System.Drawing.Size(300, 24)
        Me.MinimumLevelDistance.TabIndex = 0
        Me.MinimumLevelDistance.Text = "Minimum Level Distance"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(325, 16)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Leave a small amount of space between child and parent levels."
        '
        'OptimalLevelDistance
        '
        Me.OptimalLevelDistance.Checked = True
        Me.OptimalLevelDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OptimalLevelDistance.Location = New System.Drawing.Point(0, 57)
        Me.OptimalLevelDistance.Name = "OptimalLevelDistance"
        Me.OptimalLevelDistance.Size = New System.Drawing.Size(300, 24)
        Me.OptimalLevelDistance.TabIndex = 2
        Me.OptimalLevelDistance.TabStop = True
        Me.OptimalLevelDistance.Text = "Optimal Level Distance"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(16, 82)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(303, 16)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Moderate amount of space between child and parent levels."
        '
        'MaximumLevelDistance
        '
        Me.MaximumLevelDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MaximumLevelDistance.Location = New System.Drawing.Point(0, 114)
        Me.MaximumLevelDistance.Name = "MaximumLevelDistance"
        Me.MaximumLevelDistance.Size = New System.Drawing.Size(300, 24)
        Me.MaximumLevelDistance.TabIndex = 4
        Me.MaximumLevelDistance.Text = "Maximum Level Distance"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 139)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(284, 16)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Large amount of space between child and parent levels."
        '
        'TreeNodeDistance
        '
        Me.TreeNodeDistance.Controls.Add(Me.MinimumSiblingDistance)
        Me.TreeNodeDistance.Controls.Add(Me.Label15)
        Me.TreeNodeDistance.Controls.Add(Me.OptimalSiblingDistance)
        Me.TreeNodeDistance.Controls.Add(Me.Label16)
        Me.TreeNodeDistance.Controls.Add(Me.MaximumSiblingDistance)
        Me.TreeNodeDistance.Controls.Add(Me.Label17)
        Me.TreeNodeDistance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeNodeDistance.HelpButtonVisible = False
        Me.TreeNodeDistance.Location = New System.Drawing.Point(16, 76)
        Me.TreeNodeDistance.Name = "TreeNodeDistance"
        Me.TreeNodeDistance.PageCaption = "Tree Node Distance (5 of 8)"
        Me.TreeNodeDistance.PageDescription = "Please choose a distance between sibling elements."
        Me.TreeNodeDistance.PageTitleBarText = "Tree Node Distance"
        Me.TreeNodeDistance.Size = New System.Drawing.Size(528, 179)
        Me.TreeNodeDistance.TabIndex = 6
        '
        'MinimumSiblingDistance
        '
        Me.MinimumSiblingDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MinimumSiblingDistance.Location = New System.Drawing.Point(0, 0)
        Me.MinimumSiblingDistance.Name = "MinimumSiblingDistance"
        Me.MinimumSiblingDistance.Size = New System.Drawing.Size(300, 24)
        Me.MinimumSiblingDistance.TabIndex = 0
        Me.MinimumSiblingDistance.Text = "Minimum Sibling Distance"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 25)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(194, 16)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Place sibling elements close together."
        '
        'OptimalSiblingDistance
        '
        Me.OptimalSiblingDistance.Checked = True
        Me.OptimalSiblingDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OptimalSiblingDistance.Location = New System.Drawing.Point(0, 57)
        Me.OptimalSiblingDistance.Name = "OptimalSiblingDistance"
        Me.OptimalSiblingDistance.Size = New System.Drawing.Size(300, 24)
        Me.OptimalSiblingDistance.TabIndex = 2
        Me.OptimalSiblingDistance.TabStop = True
        Me.OptimalSiblingDistance.Text = "Optimal Sibling Distance"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(16, 82)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(235, 16)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Create some space between sibling elements."
        '
        'MaximumSiblingDistance
        '
        Me.MaximumSiblingDistance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MaximumSiblingDistance.Location = New System.Drawing.Point(0, 114)
        Me.MaximumSiblingDistance.Name = "MaximumSiblingDistance"
        Me.MaximumSiblingDistance.Size = New System.Drawing.Size(300, 24)
        Me.MaximumSiblingDistance.TabIndex = 4
        Me.MaximumSiblingDistance.Text = "Maximum Sibling Distance"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(16, 139)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(292, 16)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "Leave a large amount of space between sibling elements."
        '
        'TreeRootPosition
        '
        Me.TreeRootPosition.Controls.Add(Me.DontMovetheRoot)
        Me.TreeRootPosition.Controls.Add(Me.Label18)
        Me.TreeRootPosition.Controls.Add(Me.MoveRootasNeeded)
        Me.TreeRootPosition.Controls.Add(Me.Label19)
        Me.TreeRootPosition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeRootPosition.HelpButtonVisible = False
        Me.TreeRootPosition.Location = New System.Drawing.Point(16, 76)
        Me.TreeRootPosition.Name = "TreeRootPosition"
        Me.TreeRootPosition.PageCaption = "Tree Root Position (6 of 8)"
        Me.TreeRootPosition.PageDescription = "Please choose to keep the root position, or allow the root position to be moved." & _
            ""
        Me.TreeRootPosition.PageTitleBarText = "Tree Root Position"
        Me.TreeRootPosition.Size = New System.Drawing.Size(552, 179)
        Me.TreeRootPosition.TabIndex = 7
        '
        'DontMovetheRoot
        '
        Me.DontMovetheRoot.Checked = True
        Me.DontMovetheRoot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DontMovetheRoot.Location = New System.Drawing.Point(0, 0)
        Me.DontMovetheRoot.Name = "DontMovetheRoot"
        Me.DontMovetheRoot.Size = New System.Drawing.Size(300, 24)
        Me.DontMovetheRoot.TabIndex = 0
        Me.DontMovetheRoot.TabStop = True
        Me.DontMovetheRoot.Text = "Don't Move the Root"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(16, 25)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(223, 16)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Leave root of the tree in its original position."
        '
        'MoveRootasNeeded
        '
        Me.MoveRootasNeeded.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MoveRootasNeeded.Location = New System.Drawing.Point(0, 57)
        Me.MoveRootasNeeded.Name = "MoveRootasNeeded"
        Me.MoveRootasNeeded.Size = New System.Drawing.Size(300, 24)
        Me.MoveRootasNeeded.TabIndex = 2
        Me.MoveRootasNeeded.Text = "Move Root as Needed"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(16, 82)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(476, 16)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "Relocate the root of the tree on the document if it is necessary to provide a bet" & _
            "ter layout result."
        '
        'TreeHorizontalGap
        '
        Me.TreeHorizontalGap.Controls.Add(Me.MinimumHorizontalGap)
        Me.TreeHorizontalGap.Controls.Add(Me.Label21)
        Me.TreeHorizontalGap.Controls.Add(Me.OptimalHorizontalGap)
        Me.TreeHorizontalGap.Controls.Add(Me.Label22)
        Me.TreeHorizontalGap.Controls.Add(Me.MaximumHorizontalGap)
        Me.TreeHorizontalGap.Controls.Add(Me.Label23)
        Me.TreeHorizontalGap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeHorizontalGap.HelpButtonVisible = False
        Me.TreeHorizontalGap.Location = New System.Drawing.Point(16, 76)
        Me.TreeHorizontalGap.Name = "TreeHorizontalGap"
        Me.TreeHorizontalGap.PageCaption = "Tree Horizontal Gap Between Elements (7 of 8)"
        Me.TreeHorizontalGap.PageDescription = "Choose the horizontal amount of space you would like between elements."
        Me.TreeHorizontalGap.PageTitleBarText = "Tree Horizontal Gap Between Elements"
        Me.TreeHorizontalGap.Size = New System.Drawing.Size(552, 179)
        Me.TreeHorizontalGap.TabIndex = 8
        '
        'MinimumHorizontalGap
        '
        Me.MinimumHorizontalGap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MinimumHorizontalGap.Location = New System.Drawing.Point(0, 0)
        Me.MinimumHorizontalGap.Name = "MinimumHorizontalGap"
        Me.MinimumHorizontalGap.Size = New System.Drawing.Size(300, 24)
        Me.MinimumHorizontalGap.TabIndex = 0
        Me.MinimumHorizontalGap.Text = "Minimum Horizontal Gap"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(16, 25)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(244, 16)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Place a small horizontal gap between elements."
        '
        'OptimalHorizontalGap
        '
        Me.OptimalHorizontalGap.Checked = True
        Me.OptimalHorizontalGap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OptimalHorizontalGap.Location = New System.Drawing.Point(0, 57)
        Me.OptimalHorizontalGap.Name = "OptimalHorizontalGap"
        Me.OptimalHorizontalGap.Size = New System.Drawing.Size(300, 24)
        Me.OptimalHorizontalGap.TabIndex = 2
        Me.OptimalHorizontalGap.TabStop = True
        Me.OptimalHorizontalGap.Text = "Optimal Horizontal Gap"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(16, 82)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(265, 16)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "Place a moderate horizontal gap between elements."
        '
        'MaximumHorizontalGap
        '
        Me.MaximumHorizontalGap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MaximumHorizontalGap.Location = New System.Drawing.Point(0, 114)
        Me.MaximumHorizontalGap.Name = "MaximumHorizontalGap"
        Me.MaximumHorizontalGap.Size = New System.Drawing.Size(300, 24)
        Me.MaximumHorizontalGap.TabIndex = 4
        Me.MaximumHorizontalGap.Text = "Maximum Horizontal Gap"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(16, 139)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(242, 16)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "Place a large horizontal gap between elements."
        '
        'TreeVerticalGap
        '
        Me.TreeVerticalGap.Controls.Add(Me.MinimumVerticalGap)
        Me.TreeVerticalGap.Controls.Add(Me.Label24)
        Me.TreeVerticalGap.Controls.Add(Me.OptimalVerticalGap)
        Me.TreeVerticalGap.Controls.Add(Me.Label25)
        Me.TreeVerticalGap.Controls.Add(Me.MaximumVerticalGap)
        Me.TreeVerticalGap.Controls.Add(Me.Label26)
        Me.TreeVerticalGap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeVerticalGap.HelpButtonVisible = False
        Me.TreeVerticalGap.Location = New System.Drawing.Point(16, 76)
        Me.TreeVerticalGap.Name = "TreeVerticalGap"
        Me.TreeVerticalGap.PageCaption = "Tree Vertical Gap Between Elements (8 of 8)"
        Me.TreeVerticalGap.PageDescription = "Please choose the amount of vertical distance you would like between elements."
        Me.TreeVerticalGap.PageTitleBarText = "Tree Vertical Gap Between Elements"
        Me.TreeVerticalGap.Size = New System.Drawing.Size(552, 179)
        Me.TreeVerticalGap.TabIndex = 9
        '
        'MinimumVerticalGap
        '
        Me.MinimumVerticalGap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MinimumVerticalGap.Location = New System.Drawing.Point(0, 0)
        Me.MinimumVerticalGap.Name = "MinimumVerticalGap"
        Me.MinimumVerticalGap.Size = New System.Drawing.Size(300, 24)
        Me.MinimumVerticalGap.TabIndex = 0
        Me.MinimumVerticalGap.Text = "Minimum Vertical Gap"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(16, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(230, 16)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Place a small vertical gap between elements."
        '
        'OptimalVerticalGap
        '
        Me.OptimalVerticalGap.Checked = True
        Me.OptimalVerticalGap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OptimalVerticalGap.Location = New System.Drawing.Point(0, 57)
        Me.OptimalVerticalGap.Name = "OptimalVerticalGap"
        Me.OptimalVerticalGap.Size = New System.Drawing.Size(300, 24)
        Me.OptimalVerticalGap.TabIndex = 2
        Me.OptimalVerticalGap.TabStop = True
        Me.OptimalVerticalGap.Text = "Optimal Vertical Gap"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(16, 82)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(252, 16)
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "Place a moderate vertical gap between elements."
        '
        'MaximumVerticalGap
        '
        Me.MaximumVerticalGap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MaximumVerticalGap.Location = New System.Drawing.Point(0, 114)
        Me.MaximumVerticalGap.Name = "MaximumVerticalGap"
        Me.MaximumVerticalGap.Size = New System.Drawing.Size(300, 24)
        Me.MaximumVerticalGap.TabIndex = 4
        Me.MaximumVerticalGap.Text = "Maximum Vertical Gap"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(16, 139)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(229, 16)
        Me.Label26.TabIndex = 5
        Me.Label26.Text = "Place a large vertical gap between elements."
        '
        'Layout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 310)
        Me.Controls.Add(Me.AutomaticLayoutWizard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Layout"
        Me.Text = "Tree and Graph Layout Wizard"
        CType(Me.AutomaticLayoutWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AutomaticLayout.ResumeLayout(False)
        Me.GraphConnectorCrossings.ResumeLayout(False)
        Me.GraphElementDistance.ResumeLayout(False)
        Me.GraphPositioningSteps.ResumeLayout(False)
        Me.TreeLayoutType.ResumeLayout(False)
        Me.TreeArrowType.ResumeLayout(False)
        Me.TreeElementDirection.ResumeLayout(False)
        Me.TreeLevelDistance.ResumeLayout(False)
        Me.TreeNodeDistance.ResumeLayout(False)
        Me.TreeRootPosition.ResumeLayout(False)
        Me.TreeHorizontalGap.ResumeLayout(False)
        Me.TreeVerticalGap.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents HierarchicalTree As System.Windows.Forms.RadioButton
    Friend WithEvents ForceDirectedGraph As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents AutomaticLayoutWizard As ActiproSoftware.Wizard.Wizard
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents AutomaticLayout As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents TreeLayoutType As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents TreeArrowType As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents TreeElementDirection As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents TreeLevelDistance As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents TreeNodeDistance As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents TreeRootPosition As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents TreeHorizontalGap As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents TreeVerticalGap As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents GraphPositioningSteps As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents GraphConnectorCrossings As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents GraphElementDistance As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents AvoidConnectorCrossings As System.Windows.Forms.RadioButton
    Friend WithEvents AllowConnectorCrossings As System.Windows.Forms.RadioButton
    Friend WithEvents NodeDistanceMinimum As System.Windows.Forms.RadioButton
    Friend WithEvents NodeDistanceOptimal As System.Windows.Forms.RadioButton
    Friend WithEvents NodeDistanceMaximum As System.Windows.Forms.RadioButton
    Friend WithEvents StepsFew As System.Windows.Forms.RadioButton
    Friend WithEvents StepsSome As System.Windows.Forms.RadioButton
    Friend WithEvents StepsMany As System.Windows.Forms.RadioButton
    Friend WithEvents AligntoBorder As System.Windows.Forms.RadioButton
    Friend WithEvents CenteredTree As System.Windows.Forms.RadioButton
    Friend WithEvents RadialTree As System.Windows.Forms.RadioButton
    Friend WithEvents StraightArrows As System.Windows.Forms.RadioButton
    Friend WithEvents PerpendicularArrows As System.Windows.Forms.RadioButton
    Friend WithEvents CurvedArrows As System.Windows.Forms.RadioButton
    Friend WithEvents TopToBottom As System.Windows.Forms.RadioButton
    Friend WithEvents BottomToTop As System.Windows.Forms.RadioButton
    Friend WithEvents LeftToRight As System.Windows.Forms.RadioButton
    Friend WithEvents MinimumLevelDistance As System.Windows.Forms.RadioButton
    Friend WithEvents OptimalLevelDistance As System.Windows.Forms.RadioButton
    Friend WithEvents MaximumLevelDistance As System.Windows.Forms.RadioButton
    Friend WithEvents MinimumSiblingDistance As System.Windows.Forms.RadioButton
    Friend WithEvents OptimalSiblingDistance As System.Windows.Forms.RadioButton
    Friend WithEvents MaximumSiblingDistance As System.Windows.Forms.RadioButton
    Friend WithEvents DontMovetheRoot As System.Windows.Forms.RadioButton
    Friend WithEvents MoveRootasNeeded As System.Windows.Forms.RadioButton
    Friend WithEvents MinimumHorizontalGap As System.Windows.Forms.RadioButton
    Friend WithEvents OptimalHorizontalGap As System.Windows.Forms.RadioButton
    Friend WithEvents MaximumHorizontalGap As System.Windows.Forms.RadioButton
    Friend WithEvents MinimumVerticalGap As System.Windows.Forms.RadioButton
    Friend WithEvents OptimalVerticalGap As System.Windows.Forms.RadioButton
    Friend WithEvents MaximumVerticalGap As System.Windows.Forms.RadioButton
    Friend WithEvents DirRightToLeft As System.Windows.Forms.RadioButton
End Class
