''' <summary>
''' Collects automatic-layout settings for a diagram through a multi-page wizard dialog and exposes
''' the choices as fixed codes, sizes and flags. A caller shows the form. When it closes with
''' DialogResult OK, the caller reads the Get functions, each of which maps one group of radio
''' buttons to a value. Only the finish handlers of the GraphPositioningSteps and TreeVerticalGap
''' pages set OK. The Next handler on the first page picks a hierarchical tree path or a
''' force-directed graph path by setting the page index directly, and the Cancel handlers only close
''' the form.
''' </summary>
Public Class Layout

    ''' <summary>
    ''' InitializeComponent must run first so the wizard pages and radio buttons exist before any
    ''' handler or Get function touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HierarchicalTree.CheckedChanged

    End Sub

#Region " Wizard Button Events "


    ''' <summary>
    ''' One of two finish points: setting OK before Close is what tells the caller to read the Get
    ''' functions.
    ''' </summary>
    Private Sub GraphPositioningSteps_FinishButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphPositioningSteps.FinishButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without setting OK, so a caller that checks for OK ignores whatever was selected.
    ''' </summary>
    Private Sub GraphPositioningSteps_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphPositioningSteps.CancelButtonClick
        Me.Close()
    End Sub
    Private Sub GraphConnectorCrossings_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphConnectorCrossings.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub TreeArrowType_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeArrowType.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub TreeElementDirection_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeElementDirection.CancelButtonClick
        Me.Close()
    End Sub
    Private Sub TreeHorizontalGap_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeHorizontalGap.CancelButtonClick
        Me.Close()
    End Sub
    Private Sub TreeLayoutType_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeLayoutType.CancelButtonClick
        Me.Close()
    End Sub
    Private Sub TreeLevelDistance_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeLevelDistance.CancelButtonClick
        Me.Close()
    End Sub
    Private Sub TreeNodeDistance_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeNodeDistance.CancelButtonClick
        Me.Close()
    End Sub
    Private Sub TreeRootPosition_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeRootPosition.CancelButtonClick
        Me.Close()
    End Sub
    Private Sub TreeVerticalGap_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeVerticalGap.CancelButtonClick
        Me.Close()
    End Sub
    Private Sub AutomaticLayoutWizard_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomaticLayoutWizard.CancelButtonClick
        Me.Close()
    End Sub
#End Region

#Region " Return Specific Page Information "

    'Returns hierarchical=1, graph=2
    Public Function GetLayout() As Integer
        ' The checks run in order with no Else, so a later checked button overrides an earlier
        ' one. With neither checked, the Integer default 0 is returned, which is neither listed
        ' code.
        If HierarchicalTree.Checked = True Then
            GetLayout = 1
        End If
        If ForceDirectedGraph.Checked = True Then
            GetLayout = 2
        End If
    End Function
    'Returns alignto=0, centered =1, radial = 2
    Public Function GetTreeLayoutType() As Integer
        ' With nothing checked the result is the default 0, which cannot be told apart from
        ' alignto.
        If AligntoBorder.Checked = True Then
            GetTreeLayoutType = 0
        End If
        If CenteredTree.Checked = True Then
            GetTreeLayoutType = 1
        End If
        If RadialTree.Checked = True Then
            GetTreeLayoutType = 2
        End If
    End Function
    'Returns straight=0, perpendicular=1, curved =2
    Public Function GetTreeArrowType() As Integer
        If StraightArrows.Checked = True Then
            GetTreeArrowType = 0
        End If
        If PerpendicularArrows.Checked = True Then
            GetTreeArrowType = 1
        End If
        If CurvedArrows.Checked = True Then
            GetTreeArrowType = 2
        End If
    End Function
    'Returns top to bottom=0, bottom to top=1, left to right=2, right to left=3
    Public Function GetTreeDirection() As Integer
        ' Each of the four buttons sets its own code. If none is checked, 0 comes back, the same
        ' value as top to bottom.
        If TopToBottom.Checked = True Then
            GetTreeDirection = 0
        End If
        If BottomToTop.Checked = True Then
            GetTreeDirection = 1
        End If
        If LeftToRight.Checked = True Then
            GetTreeDirection = 2
        End If
        If DirRightToLeft.Checked = True Then
            GetTreeDirection = 3
        End If
    End Function
    'Returns one of the three possiblities for tree level distance.
    Public Function GetLevelDistance() As Single
        ' Maps minimum, optimal and maximum to 64, 128 and 256, doubling at each step. With none
        ' checked, the Single default 0 is returned.
        If MinimumLevelDistance.Checked = True Then
            GetLevelDistance = 64
        End If
        If OptimalLevelDistance.Checked = True Then
            GetLevelDistance = 128
        End If
        If MaximumLevelDistance.Checked = True Then
            GetLevelDistance = 256
        End If

    End Function
    'Returns one of three possible iteration counts for positioning steps.
    Public Function GetIterationCount() As Integer
        ' Example: with StepsSome checked, only the middle test assigns a value, giving 1000
        ' iterations. Each level is ten times the one before.
        If StepsFew.Checked = True Then
            GetIterationCount = 100

        End If
        If StepsSome.Checked = True Then
            GetIterationCount = 1000

        End If
        If StepsMany.Checked = True Then
            GetIterationCount = 10000

        End If
    End Function

    'Returns true for minimize and avoid crossings, or false for allow crossings
    Public Function GetMinimizeCrossings() As Boolean
        ' With neither option checked, the Boolean default False is returned, the same answer as
        ' allowing crossings.
        If AvoidConnectorCrossings.Checked = True Then
            GetMinimizeCrossings = True
        End If
        If AllowConnectorCrossings.Checked = True Then
            GetMinimizeCrossings = False
        End If
    End Function
    'Returns one of three possible node distances.
    Public Function GetNodeDistance() As Integer
        ' Node distances are 64, 256 and 512, so optimal is four times minimum, unlike the level
        ' distance, which only doubles.
        If NodeDistanceMinimum.Checked = True Then
            GetNodeDistance = 64

        End If
        If NodeDistanceOptimal.Checked = True Then
            GetNodeDistance = 256

        End If
        If NodeDistanceMaximum.Checked = True Then
            GetNodeDistance = 512

        End If
    End Function
    Public Function GetSiblingDistance() As Single
        ' The minimum sibling distance is 0, so a 0 result means either that option or no
        ' selection at all.
        If MinimumSiblingDistance.Checked = True Then
            GetSiblingDistance = 0
        End If
        If OptimalSiblingDistance.Checked = True Then
            GetSiblingDistance = 32
        End If
        If MaximumSiblingDistance.Checked = True Then
            GetSiblingDistance = 64
        End If

    End Function
    Public Function GetRootPosition() As Boolean
        ' True means the root stays fixed. False covers both moving the root as needed and having
        ' neither button checked.
        If DontMovetheRoot.Checked = True Then
            GetRootPosition = True
        End If
        If MoveRootasNeeded.Checked = True Then
            GetRootPosition = False
        End If
    End Function
    'Returns the float value equivalent to min, optimal, or max gap amount
    Public Function GetHorizontalGap() As Single
        ' Gives 40, 96 or 256 for minimum, optimal and maximum.
        If MinimumHorizontalGap.Checked = True Then
            GetHorizontalGap = 40
        End If
        If OptimalHorizontalGap.Checked = True Then
            GetHorizontalGap = 96
        End If
        If MaximumHorizontalGap.Checked = True Then
            GetHorizontalGap = 256
        End If
    End Function
    Public Function GetVerticalGap() As Single
        ' Uses the same three values as GetHorizontalGap, so the two gaps differ only when the
        ' user picks different levels.
        If MinimumVerticalGap.Checked = True Then
            GetVerticalGap = 40
        End If
        If OptimalVerticalGap.Checked = True Then
            GetVerticalGap = 96
        End If
        If MaximumVerticalGap.Checked = True Then
            GetVerticalGap = 256
        End If
    End Function

#End Region

    Private Sub AutomaticLayoutWizard_NextButtonClick(ByVal sender As System.Object, ByVal e As ActiproSoftware.Wizard.WizardPageCancelEventArgs) Handles AutomaticLayoutWizard.NextButtonClick

        ' Every Next click runs this, but only page 0 is handled. Other indices fall to Case Else
        ' and keep the wizard's normal forward step.
        Select Case AutomaticLayoutWizard.SelectedIndex
            Case 0
                If HierarchicalTree.Checked = True Then

                    ' Cancelling the event stops the wizard's own advance, so only the explicit
                    ' jump takes effect. The hierarchical tree path goes straight to index 4,
                    ' passing over indices 1 to 3.
                    e.Cancel = True
                    AutomaticLayoutWizard.SelectedIndex = 4


                Else

                    ' The graph path lands on index 1, the page a normal Next would reach, but it
                    ' is still set explicitly after cancelling.
                    e.Cancel = True
                    AutomaticLayoutWizard.SelectedIndex = 1

                End If
            Case Else
        End Select
    End Sub


    ''' <summary>
    ''' Finish point for the tree path. It returns OK the same way as the graph path's finish.
    ''' </summary>
    Private Sub TreeVerticalGap_FinishButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeVerticalGap.FinishButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub TreeLayoutType_BackButtonClick(ByVal sender As System.Object, ByVal e As ActiproSoftware.Wizard.WizardPageCancelEventArgs) Handles TreeLayoutType.BackButtonClick
        ' Cancels the default step back and returns directly to page 0, where the tree or graph
        ' choice is made.
        e.Cancel = True
        AutomaticLayoutWizard.SelectedIndex = 0
    End Sub
End Class
