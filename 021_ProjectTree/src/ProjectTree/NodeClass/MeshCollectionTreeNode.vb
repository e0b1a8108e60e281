' Mesh folder node that adds a fixed category to the plain collection node; the category is set
' once in the constructor and read through Type. It always reports NoStatus, so warnings from
' child nodes do not surface here as they do in the base collection.
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Interfaces

Namespace ProjectTree.NodeClass
    Public Class MeshCollectionTreeNode
        Inherits CollectionTreeNode

        ''' <summary>
        ''' Members start at 1, so the default value 0 of an unassigned variable matches no named
        ''' member.
        ''' </summary>
        Enum MeshCollectionType
            UserCreated = 1
            ImportedFile = 2
            [Void] = 3
            Contact = 4
            StopeBoundary = 5
        End Enum

        Private _type As MeshCollectionType

        Public Sub New(ByVal name As String, ByVal type As MeshCollectionType)
            MyBase.New(name)
            _type = type
        End Sub

#Region "Override Implementation"
        Public Overrides ReadOnly Property AllowSelect() As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property Text() As String
            Get
                Return MyBase.Text
            End Get
        End Property
        Public Overrides ReadOnly Property Status() As StatusTypes
            Get
                Return StatusTypes.NoStatus
            End Get
        End Property
#End Region

        Public ReadOnly Property Type As MeshCollectionType
            Get
                Return _type
            End Get
        End Property
    End Class
End Namespace
