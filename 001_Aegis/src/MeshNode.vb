''' <summary>
''' Represents one mesh as a node in the project tree, exposing its identifier, colour, visibility
''' and type to the tree and writing edits back to the mesh. Changes to the mesh's group name, type
''' or identifier raise a property-changed event that triggers Update, so the node redraws when the
''' mesh is edited elsewhere. Editing actions are enabled only when a project with non-read-only
''' global settings was supplied. Tree selection is pushed onto the mesh, including selection
''' inherited from enclosing mesh groups. The Actions list builds the context menu entries, with
''' enablement derived from the same edit permission.
''' </summary>
Public Class MeshNode
  Inherits ProjectTree.NodeClass.MeshProjectTreeNode
  Implements ProjectTree.NodeClass.ISupportsActions

  ''' <summary>
  ''' The mesh can be Nothing; the constructor, OnSelectionChanged and MeshType check for this, but
  ''' most other members dereference it directly.
  ''' </summary>
  Private _mesh As AegisMesh
  ''' <summary>
  ''' When this is Nothing the node becomes read-only, because AllowEdit is False, and Delete cannot
  ''' remove the mesh.
  ''' </summary>
  Private _project As Project

  ''' <summary>
  ''' The command labels double as action identifiers in Actions, so a handler matching on these
  ''' strings sees the localized text.
  ''' </summary>
  Public Shared ReadOnly REMOVE_GROUP_COMMAND As String
  Public Shared ReadOnly EXPORT_COMMAND As String
  Public Shared ReadOnly OFFSET_COMMAND As String
  Public Shared ReadOnly MESH_PROPERTIES_COMMAND As String

  ''' <summary>
  ''' Loads each label once per application from the UI resources, before any instance or shared
  ''' member is used.
  ''' </summary>
  Shared Sub New()
    OFFSET_COMMAND = My.Resources.UI_Strings.str_Offset
    MESH_PROPERTIES_COMMAND = My.Resources.UI_Strings.str_Properties
    REMOVE_GROUP_COMMAND = My.Resources.UI_Strings.str_Remove_from_group
    EXPORT_COMMAND = My.Resources.UI_Strings.str_Export
  End Sub

  ''' <summary>The tree node of a mesh of the project (project may be Nothing: the node is then read-only).</summary>
  Public Sub New(mesh As AegisMesh, project As Project)
    MyBase.New()
    _mesh = mesh
    _project = project
    ' The handler is attached only when a mesh is supplied, so a node without a mesh never
    ' refreshes from mesh events.
    If _mesh IsNot Nothing Then AddHandler _mesh.PropertyChanged, AddressOf project_PropertyChanged
  End Sub

  Private ReadOnly Property AllowEdit As Boolean
    Get
      ' Short-circuit evaluation avoids touching GlobalSettings when there is no project; any
      ' missing link yields False.
      Return _project IsNot Nothing AndAlso _project.GlobalSettings IsNot Nothing AndAlso Not _project.GlobalSettings.ReadOnlyMode
    End Get
  End Property

  Private Sub project_PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
    ' Only these three properties refresh the node, so changes to colour or visibility do not
    ' trigger Update.
    If e.PropertyName = NameOf(AegisMesh.GroupName) Or e.PropertyName = NameOf(AegisMesh.Type) Or e.PropertyName = NameOf(AegisMesh.Id) Then
      Update()
    End If
  End Sub

  Public Overrides ReadOnly Property ReferenceObject() As Object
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
    Set(value As String)
      _mesh.Id = value
    End Set
  End Property

  Public Overrides ReadOnly Property AllowRename As Boolean
    Get
      Return AllowEdit
    End Get
  End Property

  Public Overrides ReadOnly Property Text() As String
    Get
      Return _mesh.Id
    End Get
  End Property

  Public Overrides Property Color() As System.Drawing.Color
    Get
      Return _mesh.Color
    End Get
    Set(value As System.Drawing.Color)
      _mesh.Color = value
    End Set
  End Property

  Protected Overrides Sub OnSelectionChanged()
    MyBase.OnSelectionChanged()
    ' A mesh inside a group counts as selected when the node itself or any enclosing selected
    ' group is selected.
    Dim groupNode As MeshGroupNode = TryCast(Parent, MeshGroupNode)
    If groupNode IsNot Nothing Then
      _mesh.Selected = CanSelect(groupNode) OrElse MyBase.Selected
    ElseIf _mesh IsNot Nothing Then
      _mesh.Selected = MyBase.Selected
    End If
  End Sub

  ''' <summary>
  ''' Walks up the chain of MeshGroupNode parents recursively. For example, with group A holding
  ''' group B holding this mesh, and A selected but B not, CanSelect(B) calls CanSelect(A), which
  ''' returns True. The walk stops at the first parent that is not a MeshGroupNode.
  ''' </summary>
  Private Function CanSelect(groupNode As MeshGroupNode) As Boolean
    If groupNode.Parent IsNot Nothing AndAlso TypeOf groupNode.Parent Is MeshGroupNode Then
      Dim parentNode As MeshGroupNode = TryCast(groupNode.Parent, MeshGroupNode)
      If CanSelect(parentNode) Then
        Return True
      Else
        Return groupNode.Selected
      End If
    Else
      Return groupNode.Selected
    End If
  End Function

  Public Overrides Property Visible As Boolean
    Get
      Return _mesh.Visible
    End Get
    Set(value As Boolean)
      _mesh.Visible = value
      ' Hiding a mesh clears its selection, so a hidden mesh is never left selected.
      If Not _mesh.Visible Then Selected = False
    End Set
  End Property

  Public Overrides ReadOnly Property AllowDelete As Boolean
    Get
      Return AllowEdit
    End Get
  End Property

  Public Overrides Sub Delete()
    Delete(True)
  End Sub

  Public Overrides Sub Delete(confirm_delete As Boolean)
    If confirm_delete Then
      ' The default button is Cancel, so pressing Enter does not delete. Cancelling returns before
      ' anything is removed.
      If MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the & My.Resources.UI_Strings.str_Delete_Wireframe, My.Resources.UI_Strings.str_Delete_Wireframe, System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then Return
    End If

    ' Needs _project to be set; AllowDelete is False whenever _project is Nothing.
    _project.CADMeshes.Remove(_mesh)
  End Sub

  Public Overrides ReadOnly Property Enabled() As Boolean
    Get
      Return _mesh.Visible
    End Get
  End Property

  Public Overrides Property MeshType() As ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues
    Get
      If _mesh IsNot Nothing Then
        ' Maps the mesh's own type enum onto the tree's enum. A type not listed here falls through
        ' to Unspecified.
        Select Case _mesh.Type
          Case AegisMesh.MeshType.Contact
            Return ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues.OreContacts
          Case AegisMesh.MeshType.StopeOutline
            Return ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues.StopeOutlines
          Case AegisMesh.MeshType.Void
            Return ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues.Voids
          Case AegisMesh.MeshType.Unspecified
            Return ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues.Unspecified
        End Select
      End If
      Return ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues.Unspecified
    End Get
    Set(value As ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues)
      ' Unspecified is the fallback for any tree value not matched below. The mapped type is
      ' discarded when there is no mesh.
      Dim t_mesh As AegisMesh.MeshType = AegisMesh.MeshType.Unspecified
      Select Case value
        Case ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues.StopeOutlines
          t_mesh = AegisMesh.MeshType.StopeOutline
        Case ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues.Voids
          t_mesh = AegisMesh.MeshType.Void
        Case ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues.Unspecified
          t_mesh = AegisMesh.MeshType.Unspecified
        Case ProjectTree.NodeClass.MeshProjectTreeNode.MeshTypeValues.OreContacts
          t_mesh = AegisMesh.MeshType.Contact
      End Select

      If _mesh IsNot Nothing Then
        _mesh.Type = t_mesh
      End If
    End Set
  End Property

  Public Overrides ReadOnly Property Status As ProjectTree.NodeClass.AbstractProjectTreeNode.StatusTypes
    Get
      ' The status is OK for every mesh regardless of its state.
      Return StatusTypes.OkStatus
    End Get
  End Property

  Public ReadOnly Property Actions As IEnumerable(Of ProjectTree.NodeClass.ISupportsActions.Action) Implements ProjectTree.NodeClass.ISupportsActions.Actions
    Get
      ' A mesh counts as grouped when it has a non-empty group name.
      Dim isGrouped As Boolean = (Not String.IsNullOrEmpty(Mesh.GroupName))

      Dim actionList As New List(Of ProjectTree.NodeClass.ISupportsActions.Action)

      ' Export stays enabled even in read-only mode.
      actionList.Add(New ProjectTree.NodeClass.ISupportsActions.Action(EXPORT_COMMAND, EXPORT_COMMAND, False, Nothing, True, True))

      actionList.Add(New ProjectTree.NodeClass.ISupportsActions.Action(OFFSET_COMMAND, OFFSET_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, AllowEdit), AllowEdit, True))

      actionList.Add(New ProjectTree.NodeClass.ISupportsActions.Action(GROUP_MESHES_COMMAND, GROUP_MESHES_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, AllowEdit), AllowEdit, True) With {.GroupName = "Actions"})
      ' Remove from group is enabled only when the mesh is grouped and editing is allowed.
      actionList.Add(New ProjectTree.NodeClass.ISupportsActions.Action(REMOVE_GROUP_COMMAND, REMOVE_GROUP_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, AllowEdit), (isGrouped AndAlso AllowEdit), True) With {.GroupName = "Actions"})

      ' Properties is always enabled so that a read-only node can still be inspected.
      actionList.Add(New ProjectTree.NodeClass.ISupportsActions.Action(MESH_PROPERTIES_COMMAND, MESH_PROPERTIES_COMMAND, False, My.Resources.info_16x16, True, True) With {.GroupName = "Properties"})
      Return actionList
    End Get
  End Property
End Class
