' Tree node that shows its name field as text, always reports no status and refuses selection.
Imports UUBase.Common

Namespace ProjectTree.NodeClass
    Public Class ComparisonProjectTreeNode
        Inherits AbstractProjectTreeNode
        Private _name As String
        Public Overrides ReadOnly Property AllowSelect() As Boolean
            Get
                ' False keeps the node out of selection even though it still shows text.
                Return False
            End Get
        End Property
        Public Overrides ReadOnly Property Status() As StatusTypes
            Get
                Return StatusTypes.NoStatus
            End Get
        End Property
        Public Overrides ReadOnly Property Text() As String
            Get
                Return _name
            End Get
        End Property
    End Class
End Namespace
