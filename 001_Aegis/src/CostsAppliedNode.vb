''' <summary>
''' Presents a scenario's applied costs as a project tree node: it holds the owning Scenario, reads
''' and clears that scenario's CostsApplied, and reports the scenario as its reference object.
''' Deletion is allowed only when the project's global settings exist and read-only mode is off.
''' Calling Delete without arguments always asks the user to confirm first.
''' </summary>
Public Class CostsAppliedNode
    Inherits ProjectTree.NodeClass.CostsAppliedProjectTreeNode
    Implements ProjectTree.NodeClass.IContainsAnalyzerOptions

    Private m_Scenario As Scenario

    Public Sub New(scenario As Scenario)
        m_Scenario = scenario
    End Sub

    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            ' The null-conditional chain turns a missing scenario, project or settings object into
            ' False instead of an exception, and ReadOnlyMode is read only after that check
            ' passes.
            Return m_Scenario?.Project?.GlobalSettings IsNot Nothing AndAlso Not m_Scenario.Project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public Overrides Sub Delete()
        Delete(True)
    End Sub

    Public Overrides Sub Delete(confirm_delete As Boolean)
        If confirm_delete Then
            ' The dialog defaults to No (Button2), so pressing Enter cancels, and only a Yes
            ' answer reaches the clearing step.
            If System.Windows.Forms.MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the_cost, m_Scenario.ID), My.Resources.UI_Strings.str_Aegis_Delete_Active_Scenario, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        End If

        ' Deleting means setting the scenario's CostsApplied to Nothing, so the CostsApplied
        ' property below returns Nothing from then on.
        m_Scenario.CostsApplied = Nothing
    End Sub

    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            ' This compares references, so only the node whose scenario object is the project's
            ' active scenario is enabled.
            Return m_Scenario.Project.ActiveScenario Is m_Scenario
        End Get
    End Property

    Public ReadOnly Property CostsApplied As ScenarioCosts
        Get
            Return m_Scenario.CostsApplied
        End Get
    End Property

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return m_Scenario
        End Get
    End Property

    ''' <summary>
    ''' This auto-property starts False, so Status reports AnalyzerLocked until something sets it to
    ''' True.
    ''' </summary>
    Public Property EnableAnalyzer As Boolean Implements ProjectTree.NodeClass.IContainsAnalyzerOptions.EnableAnalyzer

    Public Overrides ReadOnly Property Status As ProjectTree.NodeClass.AbstractProjectTreeNode.StatusTypes
        Get
            ' Only two states are reported: AnalyzerLocked while the analyzer is off, otherwise NoStatus.
            If Not EnableAnalyzer Then Return ProjectTree.NodeClass.AbstractProjectTreeNode.StatusTypes.AnalyzerLocked
            Return ProjectTree.NodeClass.AbstractProjectTreeNode.StatusTypes.NoStatus
        End Get
    End Property
End Class
