' A project-tree node that stands for a named group of meshes. It gathers meshes from its child
' nodes, recursing into nested groups, and applies renames, color, type, transparency and deletion
' to each mesh it gathers. Whether it can be edited depends on two things: the read-only flag
' given at construction and the project's global read-only mode. Color, type and enabled state are
' worked out from the current children on every read rather than stored.
Imports ProjectTree.NodeClass

Public Class MeshGroupNode
    Inherits MeshGroupCollectionTreeNode
    Implements ISupportsActions

    Private _project As Project

    Private _readonly As Boolean

    Public Sub New(ByVal name As String, ByVal project As Project, ByVal isReadOnly As Boolean)
        MyBase.New(name)
        _project = project
        _readonly = isReadOnly
    End Sub

    Public Shared ReadOnly EXPORT_COMMAND As String
    Public Shared ReadOnly OFFSET_COMMAND As String
    Public Shared ReadOnly MESH_PROPERTIES_COMMAND As String
    Public Shared ReadOnly UNGROUP_COMMAND As String

    ''' <summary>
    ''' Loads the localized command labels once per type. Each label serves as both the action's
    ''' name and its text.
    ''' </summary>
    Shared Sub New()

        EXPORT_COMMAND = My.Resources.UI_Strings.str_Export
        OFFSET_COMMAND = My.Resources.UI_Strings.str_Offset

        MESH_PROPERTIES_COMMAND = My.Resources.UI_Strings.str_Properties

        UNGROUP_COMMAND = My.Resources.UI_Strings.str_Ungroup
    End Sub

    ''' <summary>
    ''' Is False when there is no project or no global settings, so a node without a project cannot
    ''' be edited.
    ''' </summary>
    Private ReadOnly Property CanEdit As Boolean
        Get
            Return _project?.GlobalSettings IsNot Nothing AndAlso Not _project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions

        Get
            ' A read-only group offers an empty action list.
            If _readonly Then
                Return {}
            Else
                Return {
                    New ISupportsActions.Action(EXPORT_COMMAND, EXPORT_COMMAND, False, Nothing, Not _readonly, False),
                    New ISupportsActions.Action(OFFSET_COMMAND, OFFSET_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, CanEdit), CanEdit AndAlso Not _readonly, False),
                    New ISupportsActions.Action(UNGROUP_COMMAND, UNGROUP_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, CanEdit), CanEdit AndAlso Not _readonly, False) With {.GroupName = ""},
                    New ISupportsActions.Action(MESH_PROPERTIES_COMMAND, MESH_PROPERTIES_COMMAND, False, My.Resources.info_16x16, Not _readonly, False) With {.GroupName = ""}
                    }
            End If

        End Get
    End Property

    Public Overrides ReadOnly Property AllowSelect() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property AllowDelete() As Boolean
        Get
            Return CanEdit AndAlso Not _readonly
        End Get
    End Property

    Public Overrides ReadOnly Property AllowRename() As Boolean
        Get
            ' Rename checks only the global mode, so a group flagged read-only can still be
            ' renamed while the project is editable.
            Return CanEdit
        End Get
    End Property

    Public Overrides Property Id() As String
        Get
            Return _name
        End Get

        Set(ByVal val As String)
            ' Setting an equal name does nothing. Otherwise the new name is copied to the
            ' GroupName of every gathered mesh, including meshes in nested groups.
            If String.Equals(_name, val) Then Return

            MyBase._name = val

            For Each mesh In GetMeshes()
                mesh.GroupName = _name
            Next
        End Set

    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            Return _name
        End Get
    End Property

    Public Overrides Property Color As Color
        Get
            Dim meshes = GetMeshes()
            If meshes.Count = 0 Then
                Return Nothing
            End If

            ' Compares only the RGB values against the first mesh and ignores alpha. An opaque
            ' mesh is one with alpha 255, and the result is opaque only if every mesh is opaque.
            ' For example, red at 255 plus red at 72 gives red at alpha 72.
            Dim all_same_color = meshes.Where(Function(m) m.Color.R = meshes.First.Color.R AndAlso m.Color.G = meshes.First.Color.G AndAlso m.Color.B = meshes.First.Color.B).Count = meshes.Count
            Dim any_visible = meshes.Where(Function(m) m.Color.A = 255).Count = meshes.Count
            Dim alpha = If(any_visible, 255, 72)

            ' If the colors differ, the RGB comes from an empty Color, so the result is black with
            ' the computed alpha. An empty group returns an empty Color.
            Return Color.FromArgb(alpha, If(all_same_color, meshes.First.Color, Nothing))
        End Get
        Set(ByVal value As Color)
            For Each mesh In GetMeshes()
                ' Replaces only RGB and keeps each mesh's own alpha, so per-mesh visibility
                ' survives a group recolor.
                mesh.Color = Color.FromArgb(mesh.Color.A, value)
            Next
        End Set
    End Property

    Protected Overrides Sub OnSelectionChanged()
        MyBase.OnSelectionChanged()

        ' Passes the group's selection state to the meshes of direct MeshNode children that are
        ' not selected themselves. Nested groups are not visited here.
        For Each node In Children
            If TypeOf node Is MeshNode Then
                If node.Selected = False Then
                    DirectCast(node, MeshNode).Mesh.Selected = Selected
                End If
            End If
        Next
    End Sub

    Public Overrides Sub Delete()
        Delete(True)
    End Sub

    Public Overrides Sub Delete(ByVal confirm_delete As Boolean)
        ' Cancel is the default button, and choosing Cancel leaves everything in place. Otherwise
        ' each gathered mesh is removed from the project's mesh collection.
        If confirm_delete AndAlso MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_all, My.Resources.UI_Strings.str_Delete_Meshes, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Sub

        For Each mesh In GetMeshes()
            _project.CADMeshes.Remove(mesh)
        Next
    End Sub

    Public Overrides Property MeshType() As MeshProjectTreeNode.MeshTypeValues
        Get
            Dim meshes = GetMeshes()
            If meshes.Count = 0 Then
                Return MeshProjectTreeNode.MeshTypeValues.Unspecified
            End If

            ' The type is taken from the first gathered mesh only. A Nothing entry returns the
            ' enum's default value.
            If meshes(0) Is Nothing Then
                Return Nothing
            End If

            Select Case meshes(0).Type
                Case AegisMesh.MeshType.Contact
                    Return MeshProjectTreeNode.MeshTypeValues.OreContacts
                Case AegisMesh.MeshType.StopeOutline
                    Return MeshProjectTreeNode.MeshTypeValues.StopeOutlines
                Case AegisMesh.MeshType.Void
                    Return MeshProjectTreeNode.MeshTypeValues.Voids
                Case Else
                    Return MeshProjectTreeNode.MeshTypeValues.Unspecified
            End Select

        End Get
        Set(ByVal value As MeshProjectTreeNode.MeshTypeValues)
            Dim meshType_ As AegisMesh.MeshType
            Dim meshTypeValue As MeshProjectTreeNode.MeshTypeValues = value

            Select Case meshTypeValue
                Case MeshProjectTreeNode.MeshTypeValues.OreContacts
                    meshType_ = AegisMesh.MeshType.Contact
                Case MeshProjectTreeNode.MeshTypeValues.StopeOutlines
                    meshType_ = AegisMesh.MeshType.StopeOutline
                Case MeshProjectTreeNode.MeshTypeValues.Voids
                    meshType_ = AegisMesh.MeshType.Void
                Case Else
                    meshType_ = AegisMesh.MeshType.Unspecified
            End Select

            ' Gives every gathered mesh the same type, including meshes in nested groups.
            For Each mesh In GetMeshes()
                mesh.Type = meshType_
            Next
        End Set
    End Property

    Public Overrides Sub SetTransparencyOfAllMeshes(ByVal value As Boolean)
        For Each mesh In GetMeshes()
            ' The flag is inverted before it is passed on, so True calls
            ' SetMeshTransparency(False) on each mesh.
            mesh.SetMeshTransparency(Not value)
        Next
    End Sub

    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            Dim all_meshes = GetMeshes()

            ' An empty group counts as enabled. A group is disabled only when every gathered mesh
            ' is hidden.
            If all_meshes.Count = 0 Then Return True

            If all_meshes.Where(Function(m) Not m.Visible).Count <> all_meshes.Count Then Return True

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each call, walking children in order and descending into nested groups
    ''' depth-first. Child types other than the three checked here add nothing.
    ''' </summary>
    Public Function GetMeshes() As List(Of AegisMesh)
        Dim meshes As New List(Of AegisMesh)

        For Each node As AbstractProjectTreeNode In Children
            If TypeOf node Is MeshNode Then meshes.Add(DirectCast(node, MeshNode).Mesh)
            If TypeOf node Is MeshGroupNode Then meshes.AddRange(DirectCast(node, MeshGroupNode).GetMeshes)
            If TypeOf node Is InactiveComparisonMeshNode Then meshes.Add(DirectCast(node, InactiveComparisonMeshNode).Mesh)

        Next

        Return meshes
    End Function
End Class
