' Tree nodes for the project's polylines. PathNode wraps a single AegisPath and forwards colour,
' Id and visibility to it. PolylineCollectionNode is the folder that offers import and clear-all
' actions. Both gate editing actions on the global settings' read-only mode. A PathNode pushes
' tree selection down into its path, including selection inherited from enclosing group nodes, and
' redraws when the path reports a Selected change. Flipping and deleting work on the project's
' CADPaths list rather than on the node.
Imports UU_CAD
Imports UUBase.Common.Math.Geometry
Imports Aegis.Extensions
Imports Aegis.UI
Imports ProjectTree.NodeClass

Public Class PathNode
    Inherits CADPathTreeNode
    Implements ISupportsActions

    ''' <summary>
    ''' Project that owns the path; it supplies the CADPaths list used by Flip and Delete and the
    ''' global settings read by IsEditable.
    ''' </summary>
    Private _project As Project
    Private _path As AegisPath

    ''' <summary>A polyline of the project in the tree; its node refreshes when the path's selection changes.</summary>
    Public Sub New(path As AegisPath, project As Project)
        _path = path
        _project = project
        ' Subscribed once at construction; the handler reacts only to Selected changes.
        AddHandler _path.PropertyChanged, AddressOf handlePathUpdated
    End Sub

    Public ReadOnly Property Path As AegisPath
        Get
            Return _path
        End Get
    End Property

    Private ReadOnly Property IsEditable As Boolean
        Get
            ' Missing global settings count as read-only, so rename, delete and every edit-gated
            ' action are off until settings exist.
            Return _project.GlobalSettings IsNot Nothing AndAlso Not _project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public ReadOnly Property Actions() As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' A path counts as grouped only when its group name is non-empty; only then can the
            ' remove-from-group entry get a True fifth argument.
            Dim grouped = Not String.IsNullOrEmpty(Path.GroupName)

            ' Export and Properties ignore read-only mode. Offset, switch direction, edit, clone
            ' and group pass IsEditable both to GetMenuImage and as the fifth argument.
            ' Remove-from-group passes grouped AndAlso IsEditable in that position instead.
            Return {
                New ISupportsActions.Action(EXPORT_COMMAND, EXPORT_COMMAND, False, My.Resources.save_16x16, True, True),
                New ISupportsActions.Action(OFFSET_COMMAND, OFFSET_COMMAND, False, My.Resources.offset_16x16.GetMenuImage(IsEditable), IsEditable, True),
                New ISupportsActions.Action(SWITCH_DIRECTION_COMMAND, SWITCH_DIRECTION_COMMAND, False, My.Resources.flip_16x16.GetMenuImage(IsEditable), IsEditable, True),
                New ISupportsActions.Action(EDIT_COMMAND, EDIT_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsEditable), IsEditable, False),
                New ISupportsActions.Action(CLONE_COMMAND, CLONE_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsEditable), IsEditable, False),
                New ISupportsActions.Action(GROUP_POLYLINE_COMMAND, GROUP_POLYLINE_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsEditable), IsEditable, True) With {.GroupName = My.Resources.UI_Strings.str_Group1},
                New ISupportsActions.Action(REMOVE_GROUP_COMMAND, REMOVE_GROUP_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, IsEditable), grouped AndAlso IsEditable, True) With {.GroupName = My.Resources.UI_Strings.str_Group1},
                New ISupportsActions.Action(VIEW_PROPERTIES_COMMAND, VIEW_PROPERTIES_COMMAND, False, My.Resources.info_16x16, True, False) With {.GroupName = My.Resources.UI_Strings.str_Selection}
            }
        End Get
    End Property

    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            ' The node is enabled exactly when its path is visible.
            Return _path.Visible
        End Get
    End Property

    Public Overrides Property Color As Color
        Get
            Return _path.color
        End Get
        Set(value As Color)
            _path.color = value
        End Set
    End Property

    Public Overrides Property Id As String
        Get
            Return _path.Id
        End Get
        Set(value As String)
            _path.Id = value
        End Set
    End Property

    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            Return IsEditable
        End Get
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return _path.Id
        End Get
    End Property

    Public Overrides ReadOnly Property Status As AbstractProjectTreeNode.StatusTypes
        Get
            Return AbstractProjectTreeNode.StatusTypes.NoStatus
        End Get
    End Property

    Public Overrides Property Visible() As Boolean
        Get
            Return _path.Visible
        End Get
        Set(value As Boolean)
            _path.Visible = value
            ' Hiding a path also clears this node's selection, so a hidden path is not left
            ' selected in the tree.
            If Not _path.Visible Then Selected = False
        End Set
    End Property

    Protected Overrides Sub OnSelectionChanged()
        MyBase.OnSelectionChanged()

        ' Outside a group the path's selection simply mirrors this node; inside one it also
        ' follows any selected ancestor group.
        Dim parentNode As PolylineGroupNode = TryCast(Parent, PolylineGroupNode)
        If parentNode Is Nothing Then
            If _path IsNot Nothing Then _path.Selected = Selected
            Exit Sub
        End If

        ' Example: the path sits in group G2, which sits in group G1. G1 is selected, while this
        ' node and G2 are not. IsSelected(G2) sees that G2's parent is a group and recurses to G1,
        ' whose parent is not a group. That returns True, so the path is selected.
        _path.Selected = IsSelected(parentNode) OrElse Selected
    End Sub

    ''' <summary>
    ''' Walks up through consecutive PolylineGroupNode ancestors and returns True if any of them is
    ''' selected; the walk stops at the first parent that is not a group node.
    ''' </summary>
    Private Function IsSelected(parentNode As PolylineGroupNode) As Boolean
        If TypeOf parentNode.Parent Is PolylineGroupNode Then
            Return IsSelected(TryCast(parentNode.Parent, PolylineGroupNode)) OrElse parentNode.Selected
        Else
            Return parentNode.Selected
        End If
    End Function

    Private Sub handlePathUpdated(sender As Object, evnt As System.ComponentModel.PropertyChangedEventArgs)
        ' Only Selected changes refresh the node; changes to other path properties are ignored
        ' here.
        If evnt.PropertyName = NameOf(AegisPath.Selected) Then
            Update()
        End If
    End Sub

    Public Sub Flip()
        Dim pathIndex = _project.CADPaths.IndexOf(_path)

        ' A path that is no longer in the project's list gives -1, and the flip does nothing.
        If pathIndex < 0 Then Exit Sub

        ' Builds a new AegisPath with the points reversed, so A, B, C becomes C, B, A. Colour, Id,
        ' source file and group name carry over. Enumerable.Reverse yields a new sequence, so the
        ' original point list is not reordered.
        Dim flippedPath = New AegisPath(New List(Of Point3)(Enumerable.Reverse(_path.points)), _path.color, _path.Id, _path.SourceFile) With {
            .GroupName = _path.GroupName
        }

        ' Removing and then inserting at the saved index keeps the flipped path in the same
        ' position relative to the other paths.
        _project.CADPaths.Remove(_path)
        _project.CADPaths.Insert(pathIndex, flippedPath)

    End Sub

    Public Overrides ReadOnly Property AllowDelete() As Boolean
        Get
            Return IsEditable()
        End Get
    End Property

    Public Overrides Sub Delete()
        ' The parameterless overload always asks for confirmation.
        Delete(True)
    End Sub

    Public Overrides Sub Delete(confirm_delete As Boolean)
        If confirm_delete Then
            ' Button2 makes Cancel the default, so pressing Enter keeps the polyline; any result
            ' other than Cancel goes on to remove it.
            If MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the2, My.Resources.UI_Strings.str_Delete_Polyline, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        End If
        _project.RemoveLineFromCadPaths(_path)
    End Sub

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _path
        End Get
    End Property

    ''' <summary>
    ''' Command names come from localized resources and are read once, when the class is first used.
    ''' Each is passed as both of the first two Action arguments.
    ''' </summary>
    Public Shared ReadOnly OFFSET_COMMAND As String = My.Resources.UI_Strings.str_Offset
    Public Shared ReadOnly EXTRUDE_COMMAND As String = My.Resources.UI_Strings.str_Extrude
    Public Shared ReadOnly EXPORT_COMMAND As String = My.Resources.UI_Strings.str_Export
    Public Shared ReadOnly SWITCH_DIRECTION_COMMAND As String = My.Resources.UI_Strings.str_Switch_Direction
    Public Shared ReadOnly EDIT_COMMAND As String = My.Resources.UI_Strings.str_Edit1
    Public Shared ReadOnly GROUP_POLYLINE_COMMAND As String = My.Resources.UI_Strings.str_Group
    Public Shared ReadOnly REMOVE_GROUP_COMMAND As String = My.Resources.UI_Strings.str_Remove_from_Group1
    Public Shared ReadOnly VIEW_PROPERTIES_COMMAND As String = My.Resources.UI_Strings.str_Properties
    Public Shared ReadOnly CLONE_COMMAND As String = My.Resources.UI_Strings.str_Clone
End Class

Public Class PolylineCollectionNode
    Inherits CollectionTreeNode
    Implements ISupportsActions

    ''' <summary>
    ''' Used only for the read-only check; Nothing is treated as read-only.
    ''' </summary>
    Private _globalSettings As GlobalSettings

    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(My.Resources.UI_Strings.str_Polylines)
        _globalSettings = globalSettings
    End Sub

    Public ReadOnly Property Actions() As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' Recomputed on every read, so the actions follow changes to read-only mode without
            ' rebuilding the node.
            Dim editable = _globalSettings IsNot Nothing AndAlso Not _globalSettings.ReadOnlyMode
            Return {
                    New ISupportsActions.Action(IMPORT_COMMAND, IMPORT_COMMAND, False, My.Resources.import_into_folder_16x16.GetMenuImage(editable), editable, False),
                    New ISupportsActions.Action(CLEAR_ALL_COMMAND, CLEAR_ALL_COMMAND, False, My.Resources.delete_16x16.GetMenuImage(editable), editable, False)
                }
        End Get
    End Property

    Public Shared ReadOnly IMPORT_COMMAND As String = My.Resources.UI_Strings.str_Import1
    Public Shared ReadOnly CLEAR_ALL_COMMAND As String = My.Resources.UI_Strings.str_Clear_All
End Class
