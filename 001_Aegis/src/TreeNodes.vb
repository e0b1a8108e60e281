' Tree nodes for a project's point assets, point groups and a blast's scalar field, each giving
' the tree its own text, id, enabled state, rename and delete rules, and context-menu actions. A
' group node gathers the points under it recursively through GetPoints, and uses that list for
' renaming, deleting and deciding whether it shows as enabled. A point node reads and writes its
' PointAsset directly. The scalar field node refreshes itself when the field's ID changes, and
' clears the blast's field on delete. Every editing command is gated by the project's ReadOnlyMode
' setting.
Imports ProjectTree.NodeClass
Imports UUBase
Imports calmeZo.Aegis.UI.Assets
Imports [Aegis].LansarenDataExtensions
Imports ProjectTree
Imports calmeZo.Aegis.UI
Imports calmeZo.Utilities.Info
Imports Aegis.Utility
Imports calmeZo.Aegis.UI.Packaging.Formatting
Imports calmeZo.Aegis.UI.Packaging
Imports Lansaren.Data.Formats
Imports [Aegis].UI
Imports [Aegis].CAD_Tasks
Imports calmeZo.Aegis.UI.CollisionAnalysis

''' <summary>
''' Node for a named group of point assets; the group name is held in the base node's _name and
''' doubles as the node's Id and Text.
''' </summary>
Public Class PointAssetGroupNode
    Inherits PointAssetGroupCollectionTreeNode
    Implements ISupportsActions

    Private ReadOnly _project As Project

    ''' <summary>The node of the project's point assets of the group named.</summary>
    Public Sub New(groupName As String, project As Project)
        MyBase.New(groupName)
        _project = project
    End Sub

    ''' <summary>
    ''' Localized command texts, loaded once by the shared constructor; each is passed as both the
    ''' first and second argument of its action.
    ''' </summary>
    Public Shared ReadOnly GroupCommand As String
    Public Shared ReadOnly UngroupCommand As String

    Shared Sub New()
        GroupCommand = My.Resources.UI_Strings.str_Edit_Group
        UngroupCommand = My.Resources.UI_Strings.str_Ungroup
    End Sub

    ''' <summary>
    ''' Editing is allowed only when a project with global settings is attached and read-only mode
    ''' is off; a missing project or missing settings yields False.
    ''' </summary>
    Private ReadOnly Property AllowCommands As Boolean
        Get
            Return _project IsNot Nothing AndAlso _project.GlobalSettings IsNot Nothing AndAlso Not _project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' The menu image and the action's enabled flag both follow AllowCommands, so in
            ' read-only mode both actions still appear but are disabled.
            Dim ra_group = New ISupportsActions.Action(GroupCommand, GroupCommand, False, BitmapExtensions.GetMenuImage(Nothing, AllowCommands), AllowCommands, False) With {.GroupName = My.Resources.UI_Strings.str_Edit1}
            Dim ra_ungroup = New ISupportsActions.Action(UngroupCommand, UngroupCommand, False, BitmapExtensions.GetMenuImage(Nothing, AllowCommands), AllowCommands, False) With {.GroupName = My.Resources.UI_Strings.str_Edit1}

            Return New ISupportsActions.Action() {ra_group, ra_ungroup}
        End Get
    End Property

    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            Return AllowCommands
        End Get
    End Property

    Public Overrides Property Id As String
        Get
            Return [_name]
        End Get
        Set(value As String)
            ' Renaming to the same name exits early, so the points below are not rewritten.
            If String.Equals([_name], value) = True Then Exit Property

            If Not Equals(Me._name, value) Then
                Me._name = value
            End If

            ' GetPoints is recursive, so points in nested subgroups also get this group's name,
            ' not their subgroup's name. For example, renaming "A" to "B" sets GroupName = "B" on
            ' every point anywhere below this node.
            For Each pa_child In GetPoints
                pa_child.GroupName = Me._name
            Next
        End Set
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return [_name]
        End Get
    End Property

    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            Return AllowCommands
        End Get
    End Property

    Public Overrides Sub Delete()
        Delete(True)
    End Sub
    ''' <summary>
    ''' The confirmation defaults to Cancel (Button2), so pressing Enter does not delete; passing
    ''' False skips the dialog.
    ''' </summary>
    Public Overrides Sub Delete(confirmDelete As Boolean)
        If confirmDelete Then
            If MessageBox.Show(My.Resources.UI_Strings.str_AreYouSureYouWantToDeleteAllThePointsInTheGroup, My.Resources.UI_Strings.str_DeletePoints, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then Return
        End If

        ' Removes every point found under this node, nested subgroups included, from the project's
        ' point collection.
        For Each pa_child In GetPoints
            _project.PointAssets.Remove(pa_child)
        Next
    End Sub

    ''' <summary>
    ''' A group is disabled only when it has points and all of them are hidden. With 3 points all
    ''' hidden the count 3 equals 3, so the result is False; with 2 of 3 hidden it is True. An empty
    ''' group counts as enabled.
    ''' </summary>
    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            Dim children = GetPoints()
            If children.Count = 0 Then
                Return True
            End If
            If children.Where(Function(p) Not p.Visible).Count = children.Count Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Depth-first walk of the children in their order. Point nodes contribute their point, and
    ''' group nodes contribute their own GetPoints result. Other child types are ignored.
    ''' </summary>
    Public Function GetPoints() As List(Of PointAsset)
        Dim l As New List(Of PointAsset)
        For Each child In MyBase.Children
            If TypeOf child Is PointAssetNode Then l.Add(DirectCast(child, PointAssetNode).Point)

            If TypeOf child Is PointAssetGroupNode Then
                l.AddRange(DirectCast(child, PointAssetGroupNode).GetPoints)
            End If
        Next

        Return l
    End Function

    Protected Overrides Sub OnSelectionChanged()
        MyBase.OnSelectionChanged()

        For Each child In MyBase.Children
            Dim pa_child = TryCast(child, PointAssetNode)
            If pa_child IsNot Nothing Then
                Dim isSelected = pa_child.Selected
            End If
        Next
    End Sub
End Class

''' <summary>
''' Node for a single point asset; its Id, Text and Enabled state are read live from the point
''' rather than cached.
''' </summary>
Public Class PointAssetNode
    Inherits PointAssetTreeNode
    Implements ISupportsActions

#Region "Constructors"
    Public Sub New(point As PointAsset, project As Project)
        MyBase.New()
        _point = point
        _project = project
        ' The handler is attached only when a point is supplied; nothing here detaches it.
        If _point IsNot Nothing Then AddHandler _point.PropertyChanged, AddressOf _point_PropertyChanged
    End Sub

#End Region

    ''' <summary>
    ''' Used only for the read-only check and for removing the point on delete.
    ''' </summary>
    Private _project As Project

    Private _point As PointAsset

    Public Shared ReadOnly GroupCommand As String
    Public Shared ReadOnly RemoveGroupCommand As String
    Public Shared ReadOnly ViewPropertiesCommand As String

    Shared Sub New()
        GroupCommand = My.Resources.UI_Strings.str_Group

        RemoveGroupCommand = My.Resources.UI_Strings.str_Remove_from_Group1
        ViewPropertiesCommand = My.Resources.UI_Strings.str_Properties
    End Sub

    Private ReadOnly Property AllowCommands As Boolean
        Get
            Return _project IsNot Nothing AndAlso _project.GlobalSettings IsNot Nothing AndAlso Not _project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public ReadOnly Property Point As PointAsset
        Get
            Return _point
        End Get
    End Property

    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' A point counts as grouped when its GroupName is neither Nothing nor empty.
            Dim inGroup As Boolean = Not String.IsNullOrEmpty(Point.GroupName)

            Dim ra_group = New ISupportsActions.Action(GroupCommand, GroupCommand, False, BitmapExtensions.GetMenuImage(Nothing, AllowCommands), AllowCommands, True) With {.GroupName = My.Resources.UI_Strings.str_Edit1}
            ' "Remove from group" is enabled only for a grouped point while editing is allowed.
            ' "Group" depends on AllowCommands alone.
            Dim ra_removeGroup = New ISupportsActions.Action(RemoveGroupCommand, RemoveGroupCommand, False, BitmapExtensions.GetMenuImage(Nothing, AllowCommands), inGroup AndAlso AllowCommands, True) With {.GroupName = My.Resources.UI_Strings.str_Edit1}

            ' Viewing properties is always enabled, even in read-only mode, and it is placed in
            ' the View menu group instead of Edit.
            Dim ra_viewProperties = New ISupportsActions.Action(ViewPropertiesCommand, ViewPropertiesCommand, False, My.Resources.info_16x16, True, False) With {.GroupName = My.Resources.UI_Strings.str_View4}

            Return New ISupportsActions.Action() {ra_group, ra_removeGroup, ra_viewProperties}
        End Get
    End Property

    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            Return Point.Visible
        End Get
    End Property

    ''' <summary>
    ''' Renaming the node writes straight to the point's Name, which Text also reads, so the
    ''' displayed text follows without extra state.
    ''' </summary>
    Public Overrides Property Id As String
        Get
            Return Point.Name
        End Get
        Set(value As String)
            Point.Name = value
        End Set
    End Property

    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            Return AllowCommands
        End Get
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return Point.Name
        End Get
    End Property

    Public Overrides ReadOnly Property Status As StatusTypes
        Get
            ' A single point always reports no status.
            Return StatusTypes.NoStatus
        End Get
    End Property

#Region "Event handlers"
    Protected Overrides Sub OnSelectionChanged()
        MyBase.OnSelectionChanged()

        Dim pagn_parent = TryCast(Me.Parent, PointAssetGroupNode)
    End Sub

    Private Sub _point_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

    End Sub
#End Region


#Region "Delete"

    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            Return AllowCommands
        End Get
    End Property

    Public Overrides Sub Delete()
        Delete(True)
    End Sub

    ''' <summary>
    ''' As with the group, Cancel is the default button. Deletion removes the point from the
    ''' project's collection.
    ''' </summary>
    Public Overrides Sub Delete(confirmDelete As Boolean)
        If confirmDelete Then
            If MessageBox.Show(My.Resources.UI_Strings.str_AreYouSureYouWantToDeleteTheSelectedPoint, My.Resources.UI_Strings.str_DeletePoint, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then Return
        End If

        _project.PointAssets.Remove(Me._point)
    End Sub
#End Region

    ''' <summary>
    ''' Exposes the underlying point as the object this node represents.
    ''' </summary>
    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _point
        End Get
    End Property
End Class

''' <summary>
''' Node for the scalar field attached to a blast, offering isovalue and best-fit meshing actions
''' when the analyzer option is on.
''' </summary>
Public Class ScalarFieldEntityNode
    Inherits ScalarFieldEntityTreeNode
    Implements ISupportsActions
    Implements IContainsAnalyzerOptions

    Private _blast As Blast
    Private _field As ScalarFieldEntity
    ''' <summary>
    ''' Localized command texts, set once by the shared constructor and passed as the second
    ''' argument of each meshing action.
    ''' </summary>
    Public Shared ReadOnly SPECIFIC_ISOVALUE_COMMAND As String
    Public Shared ReadOnly BEST_FIT_COMMAND As String

    Shared Sub New()
        SPECIFIC_ISOVALUE_COMMAND = My.Resources.UI_Strings.str_SpecificIsovalue
        BEST_FIT_COMMAND = My.Resources.UI_Strings.str_BestFitToWireframe
    End Sub

    ''' <summary>The tree node of a blast's scalar field.</summary>
    Public Sub New(field As ScalarFieldEntity, blast As Blast)
        MyBase.New()
        _field = field
        _blast = blast
        If _field IsNot Nothing Then AddHandler _field.PropertyChanged, AddressOf _field_PropertyChanged
    End Sub

    ''' <summary>
    ''' Only a change to "ID" (exact, case-sensitive match) triggers a refresh, because Text is
    ''' derived from the field's ID.
    ''' </summary>
    Private Sub _field_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = "ID" Then MyBase.Update()
    End Sub

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _field
        End Get
    End Property


    ''' <summary>
    ''' Walks blast → scenario → project. If any link is missing, Return Nothing in a Boolean
    ''' property yields False, so editing is disallowed. Otherwise editing requires global settings
    ''' with read-only mode off.
    ''' </summary>
    Private ReadOnly Property AllowCommands As Boolean
        Get
            Dim scenario = _blast?.Scenario
            If scenario Is Nothing Then Return Nothing
            Dim project = scenario.Project
            If project Is Nothing Then Return Nothing

            Return project.GlobalSettings IsNot Nothing AndAlso Not _blast.Scenario.Project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            Return AllowCommands
        End Get
    End Property

    Public Overrides ReadOnly Property AllowSelect As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            Return AllowCommands
        End Get
    End Property

    Public Overrides ReadOnly Property [Status] As StatusTypes
        Get
            Return StatusTypes.OkStatus
        End Get
    End Property

    ''' <summary>
    ''' The field shows as enabled only when its blast belongs to the project's active scenario and
    ''' the blast is visible. Any other scenario, or a hidden blast, gives False.
    ''' </summary>
    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            If _blast.Scenario.Project.ActiveScenario Is _blast.Scenario Then
                If _blast.Visible Then
                    Return True
                End If
                Return False
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property Blast As Blast
        Get
            Return _blast
        End Get
    End Property

    Public ReadOnly Property Field As ScalarFieldEntity
        Get
            Return _field
        End Get
    End Property

    ''' <summary>
    ''' Setting Id writes the field's ID. If the field then raises PropertyChanged for "ID", the
    ''' handler above refreshes the node.
    ''' </summary>
    Public Overrides Property Id As String
        Get
            Return _field.ID
        End Get
        Set(value As String)
            _field.ID = value
        End Set
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return Id
        End Get
    End Property

    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' Both actions share the same display text and differ only in their command string.
            ' Each is enabled only when EnableAnalyzer is set and editing is allowed, so both
            ' start disabled because EnableAnalyzer defaults to False.
            Return New List(Of ISupportsActions.Action)() From
                {
                    New ISupportsActions.Action(My.Resources.UI_Strings.str_Mesh1, SPECIFIC_ISOVALUE_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, AllowCommands), EnableAnalyzer AndAlso AllowCommands, False),
                    New ISupportsActions.Action(My.Resources.UI_Strings.str_Mesh1, BEST_FIT_COMMAND, False, BitmapExtensions.GetMenuImage(Nothing, AllowCommands), EnableAnalyzer AndAlso AllowCommands, False)
                }
        End Get
    End Property

    Public Overrides Sub Delete()
        Delete(True)
    End Sub

    Public Overrides Sub Delete(confirm_delete As Boolean)
        If confirm_delete Then
            ' The prompt is formatted with the owning blast's Id, not the field's.
            If MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the6, Me.Blast.Id), My.Resources.UI_Strings.str_Delete_Field, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then Return
        End If

        ' Deleting detaches the field from its blast by setting Blast.Field to Nothing; nothing is
        ' removed from any collection.
        Me.Blast.Field = Nothing
    End Sub

    ''' <summary>
    ''' Set through IContainsAnalyzerOptions; it gates both meshing actions.
    ''' </summary>
    Public Property EnableAnalyzer As Boolean Implements IContainsAnalyzerOptions.EnableAnalyzer
End Class
