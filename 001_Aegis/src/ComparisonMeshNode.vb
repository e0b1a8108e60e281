Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports ProjectTree
Imports ProjectTree.NodeClass

''' <summary>
''' A node pointing at a <see cref="AegisMesh"/> object that is read out of a file or database for comparison purposes.
''' </summary>
Public Class ComparisonMeshNode
	Inherits MeshProjectTreeNode
	Implements ISupportsActions

	Private _mesh As AegisMesh
	Private _project As Project

	''' <summary>A node of a mesh the comparison produced, in the project's tree.</summary>
	Public Sub New(mesh As AegisMesh, project As Project)
		MyBase.New()
		_mesh = mesh
		_project = project
		If _mesh IsNot Nothing Then AddHandler _mesh.PropertyChanged, AddressOf _Mesh_PropertyChanged
	End Sub

	''' <summary>
	''' Update the node when a property of the mesh that it displays changes.
	''' </summary>
	Private Sub _Mesh_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
		If e.PropertyName = "" Or e.PropertyName = "" Or e.PropertyName = "" Then
			MyBase.Update()
		End If
	End Sub

	''' <summary>
	''' Gets the mesh for this node to point at.
	''' </summary>
	Public ReadOnly Property Mesh As AegisMesh
		Get
			Return _mesh
		End Get
	End Property

	Public Overrides ReadOnly Property ReferenceObject As Object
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
			Return False
		End Get
	End Property

	Public Overrides ReadOnly Property Text As String
		Get
			Return _mesh.Id
		End Get
	End Property

	Public Overrides Property Color As Color
		Get
			Return _mesh.Color
		End Get
		Set(value As Color)
			_mesh.Color = value
		End Set
	End Property

	Protected Overrides Sub OnSelectionChanged()
		MyBase.OnSelectionChanged()
		' Under a group, the mesh counts as selected when this node or any group above it is
		' selected, so selecting a group selects every mesh inside it.
		Dim parentNode As MeshGroupNode = TryCast(MyBase.Parent, MeshGroupNode)
		If parentNode IsNot Nothing Then
			_mesh.Selected = IsChecked(parentNode) OrElse MyBase.Selected
			Return
		End If
		If _mesh IsNot Nothing Then
			_mesh.Selected = MyBase.Selected
		End If
	End Sub

	''' <summary>
	''' Returns true if this node or one of its parent nodes is selected.
	''' It also returns true if this node isn't selected but is the only node selected that is a descendant of this node's parent.
	''' In this way then, only selected children of a parent node can be checked.
	''' </summary>
	Private Function IsChecked(parentNode As MeshGroupNode) As Boolean
		' Walks up only through consecutive MeshGroupNode parents and stops at the first parent of
		' another type. For group A holding group B holding this node, selecting A alone makes
		' this return true.
		If TypeOf parentNode.Parent Is MeshGroupNode Then
			Dim grandParentNode As MeshGroupNode = TryCast(parentNode.Parent, MeshGroupNode)
			Return IsChecked(grandParentNode) OrElse parentNode.Selected
		End If
		Return parentNode.Selected
	End Function

	Public Overrides Property Visible As Boolean
		Get
			Return _mesh.Visible
		End Get
		Set(value As Boolean)
			_mesh.Visible = value
			' A hidden mesh is also deselected, so it cannot stay selected while not shown.
			If Not _mesh.Visible Then
				MyBase.Selected = False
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


	Public Overrides Sub [Delete](confirmDelete As Boolean)

	End Sub

	Public Overrides ReadOnly Property Enabled As Boolean
		Get
			' Hidden meshes show as disabled.
			Return _mesh.Visible
		End Get
	End Property

	Public Overrides Property MeshType As MeshTypeValues
		Get
			' With no mesh, or a mesh type not listed below, the node reports Unspecified.
			Dim result As MeshTypeValues = MeshTypeValues.Unspecified
			If _mesh IsNot Nothing Then
				Select Case _mesh.Type
					Case AegisMesh.MeshType.Contact
						result = MeshTypeValues.OreContacts
					Case AegisMesh.MeshType.StopeOutline
						result = MeshTypeValues.StopeOutlines
					Case AegisMesh.MeshType.Void
						result = MeshTypeValues.Voids
					Case AegisMesh.MeshType.Unspecified
						result = MeshTypeValues.Unspecified
				End Select
			End If
			Return result
		End Get
		Set(value As MeshTypeValues)
			Dim type As AegisMesh.MeshType = AegisMesh.MeshType.Unspecified
			Select Case value
				Case MeshTypeValues.OreContacts
					type = AegisMesh.MeshType.Contact
				Case MeshTypeValues.StopeOutlines
					type = AegisMesh.MeshType.StopeOutline
				Case MeshTypeValues.Voids
					type = AegisMesh.MeshType.Void
				Case MeshTypeValues.Unspecified
					type = AegisMesh.MeshType.Unspecified
			End Select
			' Without a mesh the mapped type is dropped.
			If _mesh IsNot Nothing Then
				_mesh.Type = type
			End If
		End Set
	End Property


	Public Overrides ReadOnly Property Status As StatusTypes
		Get
			Return StatusTypes.NoStatus
		End Get
	End Property

	Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
		Get
			String.IsNullOrEmpty(Mesh.GroupName)
			' The action is still listed but disabled when there is no project, no global
			' settings, or read-only mode is on.
			Dim isEnabled As Boolean = _project?.GlobalSettings IsNot Nothing AndAlso Not _project.GlobalSettings.ReadOnlyMode
			Return New ISupportsActions.Action() {New ISupportsActions.Action(ADD_TO_DRAWING_COMMAND, ADD_TO_DRAWING_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, isEnabled), isEnabled, True) With {.GroupName = ""}}
		End Get
	End Property

	Public Shared ReadOnly ADD_TO_DRAWING_COMMAND As String

	''' <summary>
	''' The localized text serves as both the command name and its label.
	''' </summary>
	Shared Sub New()
		ADD_TO_DRAWING_COMMAND = My.Resources.UI_Strings.str_Add_Break_Mesh_to_Wireframes
	End Sub

End Class
