' Ties a project plane to the project tree and provides a helper that adds entities to a
' repository. PlaneNode forwards colour, ID and visibility to its AegisPlane and copies tree
' selection onto the plane, counting selected enclosing PolylineGroupNode ancestors as well. It
' calls Update when the plane reports a Selected change. Its context actions and edit rights
' depend on the project's read-only mode, and deleting it removes the plane from the project's
' CADPlanes. DatabaseDialogHelpers checks an item, asks the user, then adds a clone under a unique
' name and saves the active repository.
#Region " Imports "

Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.GlobalResources
Imports calmeZo.UI.Controls
Imports calmeZo.UI.Controls.Modules
Imports calmeZo.UI.Controls.Dialogs
Imports ProjectTree
Imports ProjectTree.NodeClass
Imports CalteNor
Imports UU_CAD
Imports UUBase
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Data.Core
Imports calmeZo.Utilities.Extensions
Imports calmeZo.Aegis.Base
Imports Aegis.PrintSystem.ObjectBrowserColumns
Imports calmeZo.Utilities.UUExtensions
Imports calmeZo.Aegis.UI
Imports calmeZo.GlobalResources.Nonlocalizable.GUI
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Xml.Schema
Imports System.Runtime.CompilerServices
Imports Aegis.My.Resources


#End Region

Public Class PlaneNode
	Inherits CADPlaneTreeNode
	Implements ISupportsActions
	Private _project As Project
	Private _plane As AegisPlane

	''' <summary>A plane of the project in the tree; its node refreshes when the plane's selection changes.</summary>
	Public Sub New(plane As AegisPlane, project As Project)
		_plane = plane
		_project = project
		' Plane_PropertyChanged runs only because of this subscription, which lets the plane reach
		' this node.
		AddHandler _plane.PropertyChanged, AddressOf Plane_PropertyChanged
	End Sub
	''' <summary>
	''' Each command string is a localized text passed in Actions as both the action key and its
	''' caption.
	''' </summary>
	Public Shared ReadOnly VISUALIZATION_COMMAND As String
	Public Shared ReadOnly EXPORT_COMMAND As String
	Public Shared ReadOnly EDIT_COMMAND As String
	Public Shared ReadOnly GROUP_PLANE_COMMAND As String
	Public Shared ReadOnly REMOVE_GROUP_COMMAND As String
	Public Shared ReadOnly VIEW_PROPERTIES_COMMAND As String
	Public Shared ReadOnly CLONE_COMMAND As String
	Public Shared ReadOnly CREATE_RING_COMMAND As String
	<MethodImpl(MethodImplOptions.NoInlining)>
	Shared Sub New()
		VISUALIZATION_COMMAND = My.Resources.UI_Strings.str_Visualization
		EXPORT_COMMAND = My.Resources.UI_Strings.str_Export
		EDIT_COMMAND = My.Resources.UI_Strings.str_Edit1
		GROUP_PLANE_COMMAND = My.Resources.UI_Strings.str_Group
		REMOVE_GROUP_COMMAND = My.Resources.UI_Strings.str_Remove_from_Group1
		VIEW_PROPERTIES_COMMAND = My.Resources.UI_Strings.str_Properties
		CLONE_COMMAND = My.Resources.UI_Strings.str_Clone
		CREATE_RING_COMMAND = My.Resources.UI_Strings.str_Create_Ring
	End Sub
	''' <summary>
	''' False when there is no project, no global settings, or read-only mode is on; this gates
	''' renaming, deleting and most actions.
	''' </summary>
	Private ReadOnly Property CanEdit As Boolean
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return (_project IsNot Nothing AndAlso _project.GlobalSettings IsNot Nothing AndAlso Not _project.GlobalSettings.ReadOnlyMode)
		End Get
	End Property
	Public ReadOnly Property Plane As AegisPlane
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return _plane
		End Get
	End Property
	Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			' A null or empty GroupName means the plane is not grouped, so the remove-from-group
			' action is disabled then.
			Dim hasPlaneGroup As Boolean = Not String.IsNullOrEmpty(Me.Plane.GroupName)
			' A new array is built on every read, so CanEdit and group state are current each
			' time. Every action except View Properties is enabled only when editing is allowed,
			' and View Properties always uses the info icon and is always enabled.
			Return {
				New ISupportsActions.Action(EDIT_COMMAND, EDIT_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, CanEdit), CanEdit, False),
				New ISupportsActions.Action(VISUALIZATION_COMMAND, VISUALIZATION_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, CanEdit), CanEdit, False),
				New ISupportsActions.Action(CLONE_COMMAND, CLONE_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, CanEdit), CanEdit, False),
				New ISupportsActions.Action(GROUP_PLANE_COMMAND, GROUP_PLANE_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, CanEdit), CanEdit, True) With {.GroupName = My.Resources.UI_Strings.str_Group1},
				New ISupportsActions.Action(REMOVE_GROUP_COMMAND, REMOVE_GROUP_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, CanEdit), hasPlaneGroup AndAlso CanEdit, True) With {.GroupName = My.Resources.UI_Strings.str_Group1},
				New ISupportsActions.Action(CREATE_RING_COMMAND, CREATE_RING_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, CanEdit), CanEdit, True) With {.GroupName = My.Resources.UI_Strings.str_Other},
				New ISupportsActions.Action(VIEW_PROPERTIES_COMMAND, VIEW_PROPERTIES_COMMAND, False, info_16x16, True, False) With {.GroupName = My.Resources.UI_Strings.str_Selection}
			}
		End Get
	End Property
	Public Overrides ReadOnly Property Enabled As Boolean
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			' The node is enabled exactly when its plane is visible.
			Return _plane.Visible
		End Get
	End Property
	Public Overrides Property Color As Color
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return _plane.Color
		End Get
		<MethodImpl(MethodImplOptions.NoInlining)>
		Set(value As Color)
			_plane.Color = value
		End Set
	End Property
	Public Overrides Property Id As String
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return _plane.ID
		End Get
		<MethodImpl(MethodImplOptions.NoInlining)>
		Set(value As String)
			_plane.ID = value
		End Set
	End Property
	Public Overrides ReadOnly Property AllowRename As Boolean
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return CanEdit
		End Get
	End Property
	Public Overrides ReadOnly Property Text As String
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return _plane.ID
		End Get
	End Property
	Public Overrides ReadOnly Property Status As StatusTypes
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return StatusTypes.OkStatus
		End Get
	End Property
	Public Overrides Property Visible As Boolean
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return _plane.Visible
		End Get
		<MethodImpl(MethodImplOptions.NoInlining)>
		Set(value As Boolean)
			_plane.Visible = value
			If Not _plane.Visible Then
				MyBase.Selected = False
			End If
		End Set
	End Property
	<MethodImpl(MethodImplOptions.NoInlining)>
	Protected Overrides Sub OnSelectionChanged()
		MyBase.OnSelectionChanged()
		Dim parentGroup As PolylineGroupNode = TryCast(MyBase.Parent, PolylineGroupNode)
		If parentGroup IsNot Nothing Then
			_plane.Selected = IsGroupSelected(parentGroup) OrElse MyBase.Selected
		ElseIf _plane IsNot Nothing Then
			_plane.Selected = MyBase.Selected
		End If
	End Sub
	<MethodImpl(MethodImplOptions.NoInlining)>
	Private Function IsGroupSelected(parent As PolylineGroupNode) As Boolean
		Dim result As Boolean
		If TypeOf parent.Parent Is PolylineGroupNode Then
			Dim parentNode As PolylineGroupNode = TryCast(parent.Parent, PolylineGroupNode)
			result = IsGroupSelected(parentNode) OrElse parent.Selected
		Else
			result = parent.Selected
		End If
		Return result
	End Function
	<MethodImpl(MethodImplOptions.NoInlining)>
	Private Sub Plane_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
		' Only Selected changes refresh the node, so a selection set in OnSelectionChanged comes
		' back here if the plane raises the event for it.
		If e.PropertyName = NameOf(AegisPlane.Selected) Then
			MyBase.Update()
		End If
	End Sub
	Public Overrides ReadOnly Property AllowDelete As Boolean
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return CanEdit
		End Get
	End Property
	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Overrides Sub Delete()
		' The parameterless overload always asks for confirmation.
		Delete(True)
	End Sub
	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Overrides Sub Delete(confirm_delete As Boolean)
		If confirm_delete Then
			' Button2, Cancel, is the default, so pressing Enter keeps the plane.
			Dim answer As DialogResult = MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the19,
													  My.Resources.UI_Strings.str_Delete_Plane,
													  MessageBoxButtons.OKCancel,
													  MessageBoxIcon.Exclamation,
													  MessageBoxDefaultButton.Button2)
			If answer = DialogResult.Cancel Then
				Exit Sub
			End If
		End If
		' Removing the plane from the project's CADPlanes is the whole deletion.
		_project.CADPlanes.Remove(_plane)
	End Sub
	Public Overrides ReadOnly Property ReferenceObject As Object
		<MethodImpl(MethodImplOptions.NoInlining)>
		Get
			Return _plane
		End Get
	End Property
End Class

''' <summary>
''' T has to be a cloneable, unique, streamable entity with a parameterless constructor to fit
''' PersistableRepository.
''' </summary>
Public Class DatabaseDialogHelpers(Of T As {ICoreEntity, IUnique, IModifyUnique, IStreamable, ICloneable, IDirty, New})
	<MethodImpl(MethodImplOptions.NoInlining)>
	Public Shared Sub AddItemToDatabase(databaseFile As PersistableRepository(Of T), globalSettings As GlobalSettings, parent As Control, item As T)
		If databaseFile Is Nothing Then
			CustomMessageBox.ShowOk(parent, My.Resources.UI_Strings.str_Error, My.Resources.UI_Strings.str_Could_not_find_the_database, MessageType.Error)
			Exit Sub
		End If
		If item Is Nothing Then
			CustomMessageBox.ShowOk(parent, My.Resources.UI_Strings.str_Error, My.Resources.UI_Strings.str_Cannot_add_an_empty_item_to_the_database, MessageType.Error)
			Exit Sub
		End If
		If databaseFile.Items.Contains(item) Then
			CustomMessageBox.ShowOk(parent, My.Resources.UI_Strings.str_Add_to_Database1, My.Resources.UI_Strings.str_AnItemWithTheSamePropertiesAlreadyExistsInTheDatabase, MessageType.Warning)
			Exit Sub
		End If
		Dim result As CustomActionResult = Nothing
		' If the unique name differs from the item's ID, ignoring case, the prompt shows both
		' names; otherwise it only asks to add.
		Dim itemUniqueName As String = databaseFile.GetUniqueName(item)
		If String.Equals(itemUniqueName, item.ID, StringComparison.CurrentCultureIgnoreCase) Then
			result = CustomMessageBox.ShowYesNoCancel(parent, My.Resources.UI_Strings.str_Add_to_Database1, String.Format(My.Resources.UI_Strings.str_Add_the_item_to_the_database, item.ID), MessageType.Question)
		Else
			result = CustomMessageBox.ShowYesNoCancel(parent, My.Resources.UI_Strings.str_Add_to_Database1, String.Format(My.Resources.UI_Strings.str_The_database_already_contains_the, item.ID, itemUniqueName), MessageType.Question)
		End If
		' Only Yes adds; No, Cancel or a null result leave the repository unchanged.
		If result IsNot Nothing AndAlso result.Result = ButtonPressed.Yes Then
			' A clone is stored rather than the caller's item, and ActiveRepository of
			' globalSettings is then saved, so globalSettings must be non-null on this path.
			databaseFile.AddItemWithUniqueName(DirectCast(item.Clone(), T))
			globalSettings.ActiveRepository.Save()
		End If
	End Sub
End Class
