' Abstract mesh folder that is also classifiable, renameable, colourable and deletable. It keeps
' the base collection's status roll-up and show and hide helpers. Subclasses must supply the mesh
' type, Id, colour, both Delete overloads and a way to set transparency on all contained meshes.
' Rename and delete default to allowed and can be overridden, while transparency and selection are
' fixed to allowed.
Imports UUBase.MeshUtilities

Namespace ProjectTree.NodeClass
    Public MustInherit Class MeshGroupCollectionTreeNode
        Inherits CollectionTreeNode
        Implements IClassifyMesh
        Implements IRenameable
        Implements IColorizable
        Implements IDeleteable

        Public MustOverride Property MeshType As MeshProjectTreeNode.MeshTypeValues Implements IClassifyMesh.MeshType
        Public MustOverride Sub SetTransparencyOfAllMeshes(value As Boolean)

#Region "IRenameable Implementaiton"
        ''' <summary>
        ''' Id is separate from the name given to the constructor; Text still returns that name
        ''' unless a subclass changes the protected name field.
        ''' </summary>
        Public MustOverride Property Id As String Implements IRenameable.Id
        Public Overridable ReadOnly Property AllowRename As Boolean Implements IRenameable.AllowRename
            Get
                Return True
            End Get
        End Property
#End Region

#Region "IColorizable Implementation"
        Public MustOverride Property Color() As System.Drawing.Color Implements IColorizable.Color
        Public ReadOnly Property AllowTransparent As Boolean Implements IColorizable.AllowTransparent
            Get
                Return True
            End Get
        End Property
#End Region

#Region "IDeleteable Implementaiton"
        Public Overridable ReadOnly Property AllowDelete As Boolean Implements IDeleteable.AllowDelete
            Get
                Return True
            End Get
        End Property
        Public MustOverride Sub Delete() Implements IDeleteable.Delete
        Public MustOverride Sub Delete(confirm_delete As Boolean) Implements IDeleteable.Delete
#End Region
#Region "AbstractProjectTreeNode Implementation"
        Public Overrides ReadOnly Property AllowSelect As Boolean
            Get
                Return True
            End Get
        End Property
#End Region

        Public Sub New(name As String)
            MyBase.New(name)
        End Sub
    End Class
End Namespace
