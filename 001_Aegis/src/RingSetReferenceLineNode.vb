' Presents a ring set's reference line, held as an AegisPath, as a project-tree node that reads
' and writes the path's ID, color and visibility. The node subscribes to the current path's
' PropertyChanged event and redraws on ID changes. It pushes its selection onto the path, taking
' enclosing polyline group nodes into account. It also offers a fixed list of context actions,
' three of which depend on the project's read-only mode. Flip builds a reversed copy of the path
' and hands it to the ring set instead of altering the path in place.
Imports ProjectTree.NodeClass

Public Class RingSetReferenceLineNode
    Inherits RingSetReferenceLineTreeNode
    Implements ISupportsActions


    Private _project As Project
    Private _ringSet As RingSet

    Private _path As AegisPath

    ''' <summary>
    ''' Replacing the path moves the PropertyChanged subscription from the old path to the new one,
    ''' so only the current path can trigger redraws. The node's selection is then copied from the
    ''' new path. A Nothing value throws ArgumentException before any state changes.
    ''' </summary>
    Public Property Path As AegisPath
        Get
            Return _path
        End Get
        Set(ByVal value As AegisPath)
            If value Is Nothing Then
                Throw New ArgumentException()
            End If

            If _path IsNot Nothing Then
                RemoveHandler _path.PropertyChanged, AddressOf OnPathChanged
            End If
            _path = value

            If _path IsNot Nothing Then
                AddHandler _path.PropertyChanged, AddressOf OnPathChanged
            End If
            Me.Selected = _path.Selected
        End Set
    End Property


    ''' <summary>The node of a ring set's reference line.</summary>
    Public Sub New(path As AegisPath, project As Project, ringSet As RingSet)
        _project = project
        _ringSet = ringSet
        ' Assigning through the Path property rather than the field attaches the change handler
        ' and copies the path's selection onto the node.
        Me.Path = path
    End Sub

    Private Sub OnPathChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Only an ID change redraws the node; color or visibility changes raised by the path leave
        ' it drawn as it was.
        If e.PropertyName = NameOf(AegisMesh.ID) Then
            MyBase.Update()
        End If
    End Sub

    Public ReadOnly Property RingSet As RingSet
        Get
            Return _ringSet
        End Get
    End Property

    ''' <summary>
    ''' Returns the ring set rather than the path, so consumers of the reference object act on the
    ''' whole ring set.
    ''' </summary>
    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _ringSet
        End Get
    End Property

    ''' <summary>
    ''' Each of these resource strings is passed twice to an Action constructor in Actions, once in
    ''' each of the first two arguments.
    ''' </summary>
    Public Shared ReadOnly VIEW_PROPERTIES_COMMAND As String = My.Resources.UI_Strings.str_Properties
    Public Shared ReadOnly EXPORT_COMMAND As String = My.Resources.UI_Strings.str_Export

    Public Shared ReadOnly EDIT_COMMAND As String = My.Resources.UI_Strings.str_Edit1
    Public Shared ReadOnly SWITCH_DIRECTION_COMMAND As String = My.Resources.UI_Strings.str_Switch_Direction
    Public Shared ReadOnly CLONE_COMMAND As String = My.Resources.UI_Strings.str_Clone


    ''' <summary>
    ''' Copies the points in reverse order into a new AegisPath with the same color, ID, source file
    ''' and group name, so points P1, P2, P3 become P3, P2, P1. It then assigns the copy as the ring
    ''' set's reference line. This node's Path field is not replaced here, so the node keeps
    ''' referring to the old path until Path is set again.
    ''' </summary>
    Public Sub Flip()
        Dim reversedPath As New AegisPath(New List(Of UUBase.Common.Math.Geometry.Point3)(Enumerable.Reverse(_path.points)), _path.color, _path.Id, _path.SourceFile)
        reversedPath.GroupName = _path.GroupName
        Me.RingSet.ReferenceLine = reversedPath
    End Sub

    ''' <summary>
    ''' Export and Properties pass True in the fifth argument, while Switch Direction, Edit and
    ''' Clone pass _isEditable and get their images from GetMenuImage with that same flag. Only the
    ''' Properties action carries the path's group name.
    ''' </summary>
    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            Dim groupName As String = Me.Path.GroupName

            Return {
                New ISupportsActions.Action(EXPORT_COMMAND, EXPORT_COMMAND, False, My.Resources.Resources.save_16x16, True, True),
                New ISupportsActions.Action(SWITCH_DIRECTION_COMMAND, SWITCH_DIRECTION_COMMAND, False, BitmapExtensions.GetMenuImage(My.Resources.Resources.flip_16x16, _isEditable), _isEditable, True),
                New ISupportsActions.Action(EDIT_COMMAND, EDIT_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, _isEditable), _isEditable, False),
                New ISupportsActions.Action(CLONE_COMMAND, CLONE_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, _isEditable), _isEditable, False),
                New ISupportsActions.Action(VIEW_PROPERTIES_COMMAND, VIEW_PROPERTIES_COMMAND, False, My.Resources.Resources.info_16x16, True, False) With {.GroupName = groupName}
            }
        End Get

    End Property

    ''' <summary>
    ''' The node reports itself enabled only while its reference line is visible.
    ''' </summary>
    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            Return _path.Visible
        End Get
    End Property

    ''' <summary>
    ''' Editable only when the project and its global settings exist and read-only mode is off. A
    ''' null project gives False through the null-conditional check.
    ''' </summary>
    Private ReadOnly Property _isEditable As Boolean
        Get
            Return _project?.GlobalSettings IsNot Nothing AndAlso Not _project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public Overrides Property Color As Color
        Get
            Return _path.color
        End Get
        Set(ByVal value As Color)
            _path.color = value
        End Set
    End Property

    Public Overrides Property Id As String
        Get
            Return _path.Id
        End Get
        Set(ByVal value As String)
            _path.Id = value
        End Set
    End Property

    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return _path.Id
        End Get
    End Property

    Public Overrides ReadOnly Property Status As ProjectTree.NodeClass.AbstractProjectTreeNode.StatusTypes
        Get
            Return StatusTypes.OkStatus
        End Get
    End Property

    Public Overrides Property Visible As Boolean
        Get
            Return _path.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Hiding the path also deselects the node, so an invisible reference line does not
            ' stay selected.
            _path.Visible = value
            If Not _path.Visible Then
                Me.Selected = False
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property AllowSelect As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The base handler runs first, so Me.Selected is current. Under a PolylineGroupNode, the path
    ''' is selected if the node or any enclosing polyline group is selected. Otherwise the path
    ''' takes the node's own flag, and a null path is left untouched.
    ''' </summary>
    Protected Overrides Sub OnSelectionChanged()
        Dim groupNode As PolylineGroupNode
        MyBase.OnSelectionChanged()
        groupNode = TryCast(Me.Parent, PolylineGroupNode)
        If groupNode IsNot Nothing Then
            _path.Selected = HasSelectedAncestor(groupNode) OrElse Me.Selected
        ElseIf _path Is Nothing Then
        Else
            _path.Selected = Me.Selected
        End If
    End Sub

    ''' <summary>
    ''' Recurses through consecutive PolylineGroupNode parents, ORing their Selected flags, and
    ''' stops at the first parent that is not a PolylineGroupNode. For example, an unselected group
    ''' inside a selected group returns True.
    ''' </summary>
    Private Function HasSelectedAncestor(ByVal group As PolylineGroupNode) As Boolean
        Dim parentGroup As PolylineGroupNode
        Dim result As Boolean
        If Not TypeOf group.Parent Is PolylineGroupNode Then
            result = group.Selected
        Else
            parentGroup = TryCast(group.Parent, PolylineGroupNode)
            result = HasSelectedAncestor(parentGroup) OrElse group.Selected
        End If
        Return result
    End Function
End Class
