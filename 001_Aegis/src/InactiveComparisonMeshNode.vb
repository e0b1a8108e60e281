' Wraps a mesh as a project-tree node whose ID, text, color, visibility and type read through to
' the mesh and write straight back to it. The node listens to the mesh's PropertyChanged event and
' redraws itself for a few property names. Selection flows the other way: when the node's
' selection changes, it pushes a selected flag onto the mesh, taking enclosing mesh group nodes
' into account. Rename and delete are refused, the status is always OK, and the action list is
' empty.
Imports ProjectTree.NodeClass

Public Class InactiveComparisonMeshNode
    Inherits MeshProjectTreeNode
    Implements ISupportsActions


    Private _mesh As AegisMesh
    Private _project As Project


    ''' <summary>
    ''' Only changes to ID, Color and Visible redraw the node. Changes to any other mesh
    ''' property leave the node text and icon as they were.
    ''' </summary>
    ''' <summary>The read-only node of a mesh kept out of a comparison.</summary>
    Public Sub New(mesh As AegisMesh, project As Project)
        MyBase.New()
        _mesh = mesh
        _project = project
        ' With a null mesh no handler is attached, so the node never redraws in response to mesh
        ' changes.
        If _mesh IsNot Nothing Then AddHandler _mesh.PropertyChanged, AddressOf MeshChanged
    End Sub

    Private Sub MeshChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = NameOf(AegisMesh.ID) Or e.PropertyName = NameOf(AegisMesh.Color) Or e.PropertyName = NameOf(AegisMesh.Visible) Then
            ' Update on the base node rebuilds its display from the overriding properties below;
            ' for example, Text returns the mesh ID, so a renamed mesh shows its new name.
            MyBase.Update()
        End If
    End Sub

    ''' <summary>
    ''' Exposes the wrapped mesh itself, the same instance that Mesh returns.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _mesh
        End Get
    End Property

    Public ReadOnly Property Mesh As AegisMesh
        Get
            Return _mesh
        End Get
    End Property

    Public Overrides Property Id As String
        Get
            Return _mesh.Id
        End Get
        Set(ByVal value As String)
            _mesh.Id = value
        End Set
    End Property

    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return _mesh.ID
        End Get
    End Property

    Public Overrides Property Color As Color
        Get
            Return _mesh.Color
        End Get
        Set(ByVal value As Color)
            _mesh.Color = value
        End Set
    End Property

    ''' <summary>
    ''' The base handler runs first, so Me.Selected already holds the new state. Inside a mesh
    ''' group, the mesh counts as selected if the node or any enclosing MeshGroupNode is selected;
    ''' for example, an unselected node under a selected group still sets the mesh's Selected to
    ''' True. Outside a group, the mesh takes the node's own flag, and a null mesh is left alone.
    ''' </summary>
    Protected Overrides Sub OnSelectionChanged()
        Dim group As MeshGroupNode
        MyBase.OnSelectionChanged()
        group = TryCast(Me.Parent, MeshGroupNode)

        If group IsNot Nothing Then
            _mesh.Selected = HasSelectedAncestor(group) OrElse Me.Selected
        ElseIf _mesh IsNot Nothing Then
            _mesh.Selected = Me.Selected
        End If
    End Sub


    ''' <summary>
    ''' Recurses up through consecutive MeshGroupNode parents and stops at the first parent that is
    ''' not a MeshGroupNode, ORing each group's Selected flag. For example, unselected group A
    ''' inside selected group B, whose parent is a plain node, gives B.Selected OrElse A.Selected =
    ''' True.
    ''' </summary>
    Private Function HasSelectedAncestor(ByVal group As MeshGroupNode) As Boolean
        If Not TypeOf group.Parent Is MeshGroupNode Then
            Return group.Selected
        Else
            Dim parent As MeshGroupNode = TryCast(group.Parent, MeshGroupNode)
            Return HasSelectedAncestor(parent) OrElse group.Selected
        End If
    End Function
    Public Overrides Property Visible As Boolean
        Get
            Return _mesh.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Hiding the mesh also clears the node's selection, so a hidden mesh does not stay
            ' selected in the tree.
            _mesh.Visible = value
            If Not _mesh.Visible Then
                Me.Selected = False
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Sub Delete()
    End Sub

    Public Overrides Sub Delete(confirmDelete As Boolean)
    End Sub

    ''' <summary>
    ''' The node reports itself enabled only while its mesh is visible.
    ''' </summary>
    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            Return _mesh.Visible
        End Get
    End Property


    ''' <summary>
    ''' Maps the mesh's own type enum onto the tree's MeshTypeValues. Any unmapped mesh type, or a
    ''' null mesh, yields Unspecified.
    ''' </summary>
    Public Overrides Property MeshType As MeshTypeValues
        Get
            If _mesh IsNot Nothing Then
                Select Case _mesh.Type
                    Case AegisMesh.MeshType.Contact
                        Return MeshTypeValues.OreContacts
                    Case AegisMesh.MeshType.StopeOutline
                        Return MeshTypeValues.StopeOutlines
                    Case AegisMesh.MeshType.Void
                        Return MeshTypeValues.Voids
                    Case Else
                        Return MeshTypeValues.Unspecified
                End Select
            End If
            Return MeshTypeValues.Unspecified
        End Get
        Set(ByVal value As MeshTypeValues)
            ' Starts at Unspecified, so a value not listed below writes Unspecified to the mesh.
            Dim newType As AegisMesh.MeshType = AegisMesh.MeshType.Unspecified
            Select Case value
                Case MeshTypeValues.OreContacts
                    newType = AegisMesh.MeshType.Contact
                Case MeshTypeValues.StopeOutlines
                    newType = AegisMesh.MeshType.StopeOutline
                Case MeshTypeValues.Voids
                    newType = AegisMesh.MeshType.Void
                Case MeshTypeValues.Unspecified
                    newType = AegisMesh.MeshType.Unspecified
            End Select

            If _mesh IsNot Nothing Then
                _mesh.Type = newType
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Status As ProjectTree.NodeClass.AbstractProjectTreeNode.StatusTypes
        Get
            Return StatusTypes.OkStatus
        End Get
    End Property


#Region "ISupportsActions Members"

    Public ReadOnly Property Actions As IEnumerable(Of ProjectTree.NodeClass.ISupportsActions.Action) Implements ProjectTree.NodeClass.ISupportsActions.Actions
        Get
            Dim groupName As String = Me.Mesh.GroupName
            Return New ISupportsActions.Action() {}
        End Get
    End Property

#End Region
End Class
