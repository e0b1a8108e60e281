' Abstract base for mesh nodes in a comparison view that bundles the classification, renaming,
' deletion, visibility and colour contracts into one node type. Subclasses must supply the colour,
' Id, rename permission, visibility, both Delete overloads and the mesh type. This class fixes
' selection and transparency to allowed and defaults deletion to allowed.
Imports UUBase.MeshUtilities
Imports System.Drawing

Namespace ProjectTree.NodeClass
    Public MustInherit Class ComparisonMeshTreeNode
        Inherits AbstractProjectTreeNode
        Implements IClassifyMesh
        Implements IRenameable
        Implements IDeleteable
        Implements IVisibleChangeable
        Implements IColorizable


        Public Enum MeshTypeValues
            Unspecified
            Voids
            StopeOutlines
            OreContacts
        End Enum

        Private _name As String
        ''' <summary>
        ''' Shared and ReadOnly, so one command string serves every instance.
        ''' </summary>
        Public Shared ReadOnly GROUP_MESHES_COMMAND As String = "GroupMeshes"

        Public MustOverride Property Color() As Color Implements IColorizable.Color
#Region "IRenameable Implementation"
        Public MustOverride Property Id() As String Implements IRenameable.Id
        Public MustOverride ReadOnly Property AllowRename() As Boolean Implements IRenameable.AllowRename
#End Region
#Region "IVisibleChangeable Implementation"
        Public MustOverride Property Visible() As Boolean Implements IVisibleChangeable.Visible
#End Region
#Region "IDeleteable Implementation"
        Public MustOverride Sub Delete() Implements IDeleteable.Delete
        Public MustOverride Sub Delete(ByVal confirm_delete As Boolean) Implements IDeleteable.Delete
#End Region
        ''' <summary>
        ''' Typed on MeshProjectTreeNode.MeshTypeValues as the interface requires, not on the
        ''' MeshTypeValues enum declared above, so the two enums are separate types.
        ''' </summary>
        Public MustOverride Property MeshType() As MeshProjectTreeNode.MeshTypeValues Implements IClassifyMesh.MeshType


#Region "AbstractProjectTreeNode Implementation"
        Public Overrides ReadOnly Property AllowSelect() As Boolean
            Get
                Return True
            End Get
        End Property
#End Region
        Public Overridable ReadOnly Property AllowDelete() As Boolean Implements IDeleteable.AllowDelete
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property AllowTransparent() As Boolean Implements IColorizable.AllowTransparent
            Get
                Return True
            End Get
        End Property
    End Class
End Namespace
