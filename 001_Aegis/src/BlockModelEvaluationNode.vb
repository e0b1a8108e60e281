' Tree node that wraps a scenario's block model evaluation rings and builds one
' RingMeshResultsNode child per evaluation when it is constructed. Renames and visibility changes
' are written straight into the rings object, and the node is then refreshed through Update.
' Selecting this node pushes its selection state down to the ring results of children that are not
' themselves selected. Deleting clears the evaluation from its parent scenario, after an optional
' confirmation.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports ProjectTree.NodeClass
Public Class BlockModelEvaluationNode
    Inherits BlockModelEvaluationTreeNode
    Implements ISupportsActions

    Public Shared ReadOnly PROPERTIES_COMMAND As String = My.Resources.UI_Strings.str_Properties
    Public Shared ReadOnly EXPORT_COMMAND As String = My.Resources.UI_Strings.str_Export1

    Private m_scenario As Scenario
    Private m_bme_rings As BlockModelEvaluation.BlockModelEvaluationRings

    ''' <summary>The tree node of a scenario's block model evaluation, with a child per ring result.</summary>
    Public Sub New(bmeRings As BlockModelEvaluation.BlockModelEvaluationRings, scenario As Scenario)
        MyBase.New()
        m_bme_rings = bmeRings
        m_scenario = scenario
        ' populateChildren is private and called only here, so the child list reflects the
        ' evaluations present when the node is created.
        populateChildren()
    End Sub

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return m_bme_rings
        End Get
    End Property

    Public ReadOnly Property BlockModelEvaluation As BlockModelEvaluation.BlockModelEvaluationRings
        Get
            Return m_bme_rings
        End Get
    End Property

    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            ' Starts as False. A node whose scenario is not the project's active one stays
            ' disabled, and so does an active one whose rings are hidden; only active and visible
            ' gives True.
            Enabled = False
            With Me
                If .m_scenario.Project.ActiveScenario IsNot .m_scenario Then Return Enabled
                If m_bme_rings.Visible Then Return True
            End With
        End Get
    End Property

    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            ' The null-conditional chain means a missing scenario, project or settings object
            ' disallows delete, and read-only mode also blocks it.
            Return m_bme_rings IsNot Nothing AndAlso m_scenario?.Project?.GlobalSettings IsNot Nothing AndAlso Not m_scenario.Project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            ' Uses the same rule as AllowDelete: the rings and the settings must both exist, and
            ' read-only mode must be off.
            Return (m_bme_rings IsNot Nothing AndAlso m_scenario.Project?.GlobalSettings IsNot Nothing AndAlso Not m_scenario.Project.GlobalSettings.ReadOnlyMode)
        End Get
    End Property

    Public Overrides Property Id As String
        Get
            Return Me.m_bme_rings.Name
        End Get
        Set(ByVal Value As String)
            ' A blank or whitespace-only name is ignored, which keeps the old name and skips the
            ' refresh.
            If Not String.IsNullOrWhiteSpace(Value) Then
                m_bme_rings.Name = Value
                MyBase.Update()
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return m_bme_rings.Name
        End Get
    End Property

    Public Overrides ReadOnly Property Status As StatusTypes
        Get
            Return StatusTypes.NoStatus
        End Get
    End Property

    Public Overrides Property Visible As Boolean
        Get
            Return m_bme_rings.Visible
        End Get
        Set(ByVal Value As Boolean)
            m_bme_rings.Visible = Value
            MyBase.Update()
        End Set
    End Property

    Private Sub populateChildren()
        clearChildren()
        For Each rmr In m_bme_rings.Evaluations
            add(New RingMeshResultsNode(rmr, m_scenario))
        Next
    End Sub

    Protected Overrides Sub OnSelectionChanged()
        MyBase.OnSelectionChanged()
        If m_bme_rings IsNot Nothing Then
            For Each child In Children
                ' Children that are already selected keep their own state. The others follow this
                ' node, so selecting the parent marks every unselected ring result as selected,
                ' and deselecting the parent clears them.
                If TypeOf (child) Is RingMeshResultsNode AndAlso Not (CType(child, RingMeshResultsNode).Selected) Then
                    CType(child, RingMeshResultsNode).RingMeshResults.SetSelected(MyBase.Selected)
                End If
            Next
        End If
    End Sub

    Public Overrides Sub Delete()
        Delete(True)
    End Sub

    Public Overrides Sub Delete(confirm_delete As Boolean)
        If confirm_delete Then
            ' Button2 makes No the default answer, and answering No leaves the scenario unchanged.
            If MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the17, m_bme_rings.Name), My.Resources.UI_Strings.str_Aegis_Delete_Block_Model_Evaluation, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then Exit Sub
        End If
        With m_bme_rings
            ' Without a parent scenario there is nothing to detach, so the call ends here with no
            ' effect.
            If .ParentScenario Is Nothing Then Exit Sub
        End With
        ' Deletion works by clearing the scenario's reference to the evaluation; this method does
        ' not remove the node from the tree itself.
        m_bme_rings.ParentScenario.BlockModelEvaluation = Nothing
    End Sub
    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' The list holds a single action, whose id and text are both the Properties string.
            Return New List(Of ISupportsActions.Action) From {
                New ISupportsActions.Action(PROPERTIES_COMMAND, PROPERTIES_COMMAND, False, My.Resources.info_16x16, True, False)}
        End Get
    End Property
End Class
