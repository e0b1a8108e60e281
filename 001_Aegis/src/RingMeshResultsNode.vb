' Tree node for one ring's mesh results that reads its text, colour, visibility and status from
' the wrapped RingMeshResults. Colour and visibility changes are written back to that object. Its
' selection state is pushed into the results, so the results are selected while either this node
' or its parent BlockModelEvaluationNode is selected.
Imports System.Drawing
Imports DevComponents.AdvTree

Public Class RingMeshResultsNode
    Inherits ProjectTree.NodeClass.RingMeshResultsTreeNode
    Private m_scenario As Scenario
    Private m_rmr As RingMeshResults

    Public Sub New(rmr As RingMeshResults, scenario As Scenario)
        MyBase.New()
        m_rmr = rmr
        m_scenario = scenario
    End Sub

    Public Property RingMeshResults As RingMeshResults
        Get
            Return Me.m_rmr
        End Get
        Set(ByVal Value As RingMeshResults)
            ' Assigning the same instance changes nothing, and no refresh is triggered in either
            ' case.
            If Not (Value Is Me.m_rmr) Then
                Me.m_rmr = Value
            End If
        End Set
    End Property

    Protected Overrides Sub OnSelectionChanged()
        MyBase.OnSelectionChanged()
        If m_rmr IsNot Nothing Then
            Dim bmeNode As BlockModelEvaluationNode = TryCast(Me.Parent, BlockModelEvaluationNode)
            ' Outside a BlockModelEvaluationNode only this node's selection counts. Under one,
            ' deselecting this node still leaves the results selected while the parent stays
            ' selected.
            m_rmr.SetSelected(If(bmeNode IsNot Nothing, bmeNode.Selected OrElse MyBase.Selected, MyBase.Selected))
        End If
    End Sub

    Public Overrides ReadOnly Property Status As ProjectTree.NodeClass.AbstractProjectTreeNode.StatusTypes
        Get
            Status = StatusTypes.WarningStatus
            ' Results with no associated ring show a warning status; results with an associated
            ' ring show no status.
            If m_rmr.AssociatedItem IsNot Nothing Then
                Status = StatusTypes.NoStatus
                Exit Property
            End If

            Status = StatusTypes.WarningStatus
        End Get
    End Property

    Public Overrides Property Color As Color
        Get
            Return Me.m_rmr.Color
        End Get
        Set(ByVal value As Color)
            Me.m_rmr.Color = value
        End Set
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Text = My.Resources.UI_Strings.str_Unknown_Ring
            ' Returns the associated ring's Id, falling back to the unknown-ring text when no ring
            ' is associated.
            If m_rmr.AssociatedItem IsNot Nothing Then
                Return CType(m_rmr, RingMeshResults).AssociatedItem.Id
            End If
        End Get
    End Property

    Public Overrides Property Visible As Boolean
        Get
            Return Me.m_rmr.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.m_rmr.Visible = Value
            MyBase.Update()
        End Set
    End Property

    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            Enabled = True
            ' The node is enabled only when its scenario is the active one and the results are
            ' visible.
            If m_scenario.Project.ActiveScenario IsNot m_scenario Then Return False
            If Not Me.m_rmr.Visible Then Return False
        End Get
    End Property

    Public Overrides ReadOnly Property ReferenceObject() As Object
        Get
            Return m_rmr
        End Get
    End Property

End Class
