' Tree node that wraps a DrillRig through the generic node and lets its parent decide whether it
' is enabled and selectable.
Imports UUBase.Common.Core

Namespace ProjectTree.NodeClass
    Public Class DrillRigTreeNode
        Inherits GenericProjectTreeNode(Of DrillRig)
#Region "Override Implementation"
        Public Overrides ReadOnly Property Enabled() As Boolean
            Get
                ' Enabled is read up the parent chain instead of from the base flag, so setEnabled
                ' does not change it; a node with no parent counts as enabled.
                If Me.Parent IsNot Nothing Then
                    Return Me.Parent.Enabled
                Else
                    Return True
                End If
            End Get
        End Property
        Public Overrides ReadOnly Property AllowSelect() As Boolean
            Get
                Return Me.Enabled
            End Get
        End Property
#End Region
        Public Sub New(ByVal prefix As String, ByVal drill_rig As DrillRig)
            MyBase.New(prefix, drill_rig, True)
        End Sub
        Public ReadOnly Property DrillRig() As DrillRig
            Get
                Return MyBase.NodeObject
            End Get
        End Property
    End Class
End Namespace
