' Builds the project-tree nodes for a scenario and for the wireframes folder. ScenarioNode wraps
' one Scenario and subscribes to its property and collection change events in the constructor.
' Whenever those change, it rebuilds its children through LoadChildNodes: reports, ring sets,
' blasts, block model evaluation, comments and applied costs. Its context-menu actions are
' assembled on every read of Actions from the shared command strings. Their availability depends
' on whether the scenario is the project's active one, on the settings' ReadOnlyMode flag and on
' the license's advanced costing option. WireframeCollectionNode is a folder node whose two
' commands exist only if wireframes were present when it was built.
Imports DevExpress.Utils

Imports calmeZo.Utilities
Imports calmeZo.GlobalResources
Imports calmeZo.Aegis.UI
Imports System.ComponentModel
Imports ProjectTree
Imports UUBase.Common.DataStructures
Imports Action = ProjectTree.NodeClass.ISupportsActions.Action

Public Class ScenarioNode
    Inherits NodeClass.ScenarioTreeNode
    Implements NodeClass.ISupportsActions
    ''' <summary>
    ''' The wrapped scenario that every property reads and every child rebuild walks; when its
    ''' Project is Nothing, the node is disabled, unselectable, has no actions and cannot be
    ''' deleted.
    ''' </summary>
    Private _scenario As Scenario
    ''' <summary>
    ''' May be Nothing; IsReadOnly is then False, and Actions then includes the cost commands
    ''' without any license check.
    ''' </summary>
    Private _global_settings As GlobalSettings

    ''' <summary>
    ''' For the main commands, the same field is passed as both the caption and the command of its
    ''' Action, so each localized string acts as a menu caption and as the command value.
    ''' </summary>
    Public Shared ReadOnly CREATE_RING_SET_COMMAND As String = My.Resources.UI_Strings.str_Create_New_Ring_Set
    Public Shared ReadOnly CREATE_BLAST_COMMAND As String = My.Resources.UI_Strings.str_Create_New_Blast1
    Public Shared ReadOnly CLONE_SCENARIO_COMMAND As String = My.Resources.UI_Strings.str_Clone
    Public Shared ReadOnly PROPERTIES_COMMAND As String = My.Resources.UI_Strings.str_Properties
    Public Shared ReadOnly MAKE_ACTIVE_COMMAND As String = My.Resources.UI_Strings.str_Make_Active
    Public Shared ReadOnly DATAMINE_COMMAND As String = My.Resources.UI_Strings.str_Export_all_Holes_to_file
    Public Shared ReadOnly IREDES_COMMAND As String = My.Resources.UI_Strings.str_Export_to_IREDES_Format
    Public Shared ReadOnly EXPORT_HOLE_COLLARS_COMMAND As String = My.Resources.UI_Strings.str_Export_all_Hole_Collars_to_File
    Public Shared ReadOnly EXPORT_HOLE_TOES_COMMAND As String = My.Resources.UI_Strings.str_Export_all_Hole_Toes_to_File
    Public Shared ReadOnly EXPORT_RING_MARKERS_COMMAND As String = My.Resources.UI_Strings.str_Export_Ring_Plan_Markers_to_file
    Public Shared ReadOnly EXPORT_LASER_LINES_COMMAND As String = My.Resources.UI_Strings.str_Export_laser_lines_to_file
    Public Shared ReadOnly EXPORT_LASER_LINES_AND_RING_MARKERS_COMMAND As String = My.Resources.UI_Strings.str_Export_Laser_Lines_and_Ring_Markers_to
    Public Shared ReadOnly EXPORT_RING_POINTS_COMMAND As String = My.Resources.UI_Strings.str_Export_Ring_Points_to_file
    Public Shared ReadOnly EXPORT_CHARGE_POINTS As String = My.Resources.UI_Strings.str_ExportAllChargesToAFile
    Public Shared ReadOnly EXPORT_RING_PIVOT_MARKERS_COMMAND As String = My.Resources.UI_Strings.str_Export_all_Hole_Pivot_Markers_in_all
    Public Shared ReadOnly IMPORT_RINGS_FROM_FILE As String = My.Resources.UI_Strings.str_Import_Rings_from_File
    Public Shared ReadOnly APPLY_COST_MODEL As String = My.Resources.UI_Strings.str_Apply_Cost_Model1
    Public Shared ReadOnly REMOVE_COST_MODEL As String = My.Resources.UI_Strings.str_Remove_Cost_Model
    Public Shared ReadOnly COMMENTS As String = My.Resources.UI_Strings.str_Comments1
    Public Shared ReadOnly BULK_OP_COMMAND As String = My.Resources.UI_Strings.str_Bulk_Operation

    ''' <summary>
    ''' The node of a scenario: it follows the scenario's changes and its ring sets, blasts and
    ''' reports, which it shows as its children.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, scenario As Scenario)
        _global_settings = globalSettings
        _scenario = scenario
        ' A change to the ring sets, blasts or reports collections each leads to a full
        ' LoadChildNodes rebuild rather than adding or removing a single node.
        AddHandler _scenario.PropertyChanged, AddressOf Scenario_PropertyChanged
        AddHandler _scenario.RingSets.CollectionChanged, AddressOf Scenario_RingSets_CollectionChanged
        AddHandler _scenario.Blasts.CollectionChanged, AddressOf Scenario_Blasts_CollectionChanged
        AddHandler _scenario.BinaryReports.CollectionChanged, AddressOf Scenario_BinaryReports_CollectionChanged
        LoadChildNodes()
    End Sub

    ''' <summary>
    ''' True only when the scenario belongs to a project and is that project's active scenario; a
    ''' detached scenario counts as disabled.
    ''' </summary>
    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            If _scenario.Project Is Nothing Then
                Return False
            Else
                Return _scenario.Project.ActiveScenario Is _scenario
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return _scenario
        End Get
    End Property

    ''' <summary>
    ''' Selection depends only on the scenario being attached to a project, not on whether it is the
    ''' active one.
    ''' </summary>
    Public Overrides ReadOnly Property AllowSelect As Boolean
        Get
            If _scenario.Project Is Nothing Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' True only when settings exist and ReadOnlyMode is False; with no settings it is False. This
    ''' value is passed wherever an action's availability follows the edit mode.
    ''' </summary>
    Private ReadOnly Property IsReadOnly As Boolean
        Get
            Return _global_settings IsNot Nothing AndAlso _global_settings.ReadOnlyMode = False
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds every child from scratch: clearChildren first, then adds nodes in a fixed order
    ''' (reports, ring sets, blasts, block model evaluation, comments, applied costs), so sibling
    ''' order follows this sequence rather than the order of changes.
    ''' </summary>
    Private Sub LoadChildNodes()
        clearChildren()
        For Each binaryreport In _scenario.BinaryReports
            add(New ReportNode(binaryreport, _scenario))
        Next
        For Each rockset In _scenario.RingSets
            ' Ring sets with no owning scenario are skipped, because the RingSetNode takes its
            ' project from the ring set's own Scenario.
            If rockset.Scenario IsNot Nothing Then
                add(New RingSetNode(rockset, rockset.Scenario.Project))
            End If
        Next
        For Each blast In _scenario.Blasts
            add(New BlastNode(blast, _scenario))
        Next
        If _scenario IsNot Nothing AndAlso _scenario.BlockModelEvaluation IsNot Nothing Then 'for compatibility with older files
            add(New BlockModelEvaluationNode(_scenario.BlockModelEvaluation, _scenario))
        End If

#If Not DEBUG Then
        ' Release builds add the comments node only when the scenario has non-empty comments; in
        ' DEBUG builds this If is compiled out and the comments node is always added.
        If _scenario IsNot Nothing AndAlso Not String.IsNullOrEmpty(_scenario.Comments) Then
#End If
        add(New CommentsNode(_scenario, _global_settings))

#If Not DEBUG Then
        End If
#End If

        ' The applied-costs node appears only while CostsApplied is set; a CostsApplied property
        ' change reloads the children, so applying or removing a cost model adds or drops it.
        If _scenario IsNot Nothing AndAlso _scenario.CostsApplied IsNot Nothing Then
            add(New CostsAppliedNode(_scenario))
        End If

    End Sub

    ''' <summary>
    ''' Setting Id writes straight through to the scenario's ID; a PropertyChanged named "ID" then
    ''' redraws the node via Update, and Text reads the same ID.
    ''' </summary>
    Public Overrides Property Id As String
        Get
            Return _scenario.ID
        End Get
        Set(value As String)
            _scenario.ID = value
        End Set
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return _scenario.ID
        End Get
    End Property

    Public ReadOnly Property Scenario As Scenario
        Get
            Return _scenario
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on every read, so availability reflects the active scenario, settings and
    ''' license at the moment it is requested; a scenario outside a project gets an empty list.
    ''' </summary>
    Public ReadOnly Property Actions As System.Collections.Generic.IEnumerable(Of NodeClass.ISupportsActions.Action) Implements NodeClass.ISupportsActions.Actions
        Get
            If _scenario.Project Is Nothing Then
                Return New List(Of Action)
            End If

            ' Remove is further limited to scenarios that currently have costs applied; both cost
            ' actions pass IsReadOnly to GetMenuImage and as their fifth argument.
            Dim cost_list As Action() = {New Action(My.Resources.UI_Strings.str_Cost_Model, APPLY_COST_MODEL, False,
                                                 BitmapExtensions.GetMenuImage(My.Resources.cost_model_new_16x16, IsReadOnly),
                                                 IsReadOnly, False), New Action(My.Resources.UI_Strings.str_Cost_Model, REMOVE_COST_MODEL, False,
                                                 BitmapExtensions.GetMenuImage(My.Resources.cost_model_delete_16x16, IsReadOnly),
                                                 Me.Scenario.CostsApplied IsNot Nothing AndAlso IsReadOnly, False)}


            ' Every export action passes True as its fifth argument regardless of mode, unlike the
            ' import action at the end, which follows IsReadOnly.
            Dim export_list As Action() = {New Action(My.Resources.UI_Strings.str_Export, IREDES_COMMAND, False,
                                                  My.Resources.save_16x16,
                                                  True, False),
                                        New Action(My.Resources.UI_Strings.str_Export, EXPORT_HOLE_COLLARS_COMMAND, False, Nothing, True, False),
                                        New Action(My.Resources.UI_Strings.str_Export, EXPORT_HOLE_TOES_COMMAND, False, Nothing, True, False),
                                        New Action(My.Resources.UI_Strings.str_Export, DATAMINE_COMMAND, False, My.Resources.save_16x16,
                                                  True, False),
                                        New Action(My.Resources.UI_Strings.str_Export, EXPORT_RING_MARKERS_COMMAND, False, My.Resources.save_16x16,
                                                  True, False),
                                        New Action(My.Resources.UI_Strings.str_Export, EXPORT_LASER_LINES_COMMAND, False, My.Resources.save_16x16,
                                                  True, False),
                                        New Action(My.Resources.UI_Strings.str_Export, EXPORT_LASER_LINES_AND_RING_MARKERS_COMMAND, False,
                                                  My.Resources.save_16x16, True, False),
                                        New Action(My.Resources.UI_Strings.str_Export, EXPORT_RING_PIVOT_MARKERS_COMMAND, False,
                                                   My.Resources.save_16x16, True, False),
                                        New Action(My.Resources.UI_Strings.str_Export, EXPORT_RING_POINTS_COMMAND, False,
                                                   My.Resources.save_16x16, True, False),
                                                   New Action(My.Resources.UI_Strings.str_Import1, IMPORT_RINGS_FROM_FILE, False,
                                             BitmapExtensions.GetMenuImage(Nothing, IsReadOnly), IsReadOnly, False)}

            ' Creating ring sets or blasts gets True only when the scenario is active and
            ' IsReadOnly is True; Make Active gets True only while the scenario is not yet active.
            Dim final_list As Action() = {New Action(CREATE_RING_SET_COMMAND, CREATE_RING_SET_COMMAND, False,
                                                  BitmapExtensions.GetMenuImage(My.Resources.ringset_new_16x16, IsReadOnly),
                                                  _scenario.Project.ActiveScenario Is _scenario AndAlso IsReadOnly,
                                                  False),
                                          New Action(CREATE_BLAST_COMMAND, CREATE_BLAST_COMMAND, False,
                                                  BitmapExtensions.GetMenuImage(My.Resources.blast_new_16x16, IsReadOnly),
                                                  _scenario.Project.ActiveScenario Is _scenario AndAlso IsReadOnly,
                                                  False),
                                        New Action(CLONE_SCENARIO_COMMAND, CLONE_SCENARIO_COMMAND, False,
                                                  BitmapExtensions.GetMenuImage(My.Resources.scenario_clone_16x16, IsReadOnly),
                                                   IsReadOnly, False),
                                        New Action(MAKE_ACTIVE_COMMAND, MAKE_ACTIVE_COMMAND, False, Nothing,
                                                    _scenario.Project.ActiveScenario IsNot _scenario, False),
                                        New Action(PROPERTIES_COMMAND, PROPERTIES_COMMAND, False,
                                                   My.Resources.info_16x16, True, False),
                                        New Action(COMMENTS, COMMENTS, False, BitmapExtensions.GetMenuImage(My.Resources.comment_16x16,
                                                                                           IsReadOnly), IsReadOnly, False)}

            ' Resulting order: main commands, then exports and import, then the optional cost
            ' commands.
            Dim list As New List(Of Action)

            list.AddRange(final_list)

            list.AddRange(export_list)

            ' The null-conditional chain yields Nothing when License, CurrentAnalyzerLicense or
            ' AdvancedCosting is missing. Comparing Nothing with True gives Nothing, which If
            ' treats as False, so the cost commands are skipped in that case. With no settings
            ' object at all, they are always included.
            If _global_settings Is Nothing OrElse _global_settings?.License?.CurrentAnalyzerLicense?.AdvancedCosting = True Then
                list.AddRange(cost_list)
            End If

            Return list

        End Get
    End Property

    ''' <summary>
    ''' Deletion needs a project holding at least two scenarios. For example, a Count of 1 gives
    ''' False, while a Count of 2 gives IsReadOnly, so the last scenario is not offered for
    ''' deletion.
    ''' </summary>
    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
            Dim project As Project
            Dim enclosing_project_col As ObservableCollectionWithElementPropertyChanged(Of Scenario)
            project = _scenario?.Project
            enclosing_project_col = project?.Scenarios
            If enclosing_project_col IsNot Nothing AndAlso _scenario.Project.Scenarios.Count > 1 Then
                Return IsReadOnly
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MyClass binds the call to this class's Delete(Boolean) even if a derived class overrides it,
    ''' so the parameterless form always asks for confirmation.
    ''' </summary>
    Public Overrides Sub Delete()
        MyClass.Delete(True)
    End Sub

    ''' <summary>
    ''' A detached scenario is ignored. The prompt defaults to No (Button2), and answering No leaves
    ''' the project untouched; only Yes, or confirm_delete False, removes the scenario from its
    ''' project's Scenarios collection.
    ''' </summary>
    Public Overrides Sub Delete(confirm_delete As Boolean)
        If _scenario.Project Is Nothing Then
            Return
        End If
        If confirm_delete AndAlso MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the5, _scenario.ID),
                                                  My.Resources.UI_Strings.str_Aegis_Delete_Active_Scenario, MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        _scenario.Project.Scenarios.Remove(_scenario)
    End Sub

    Private Sub Scenario_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' These changes only need the node redrawn. The applied costs, block model evaluation and
        ' comments below add or remove child nodes, so they trigger a full reload.
        If e.PropertyName = "ID" OrElse e.PropertyName = "Rings" OrElse e.PropertyName = "Visible" Then
            Update()
        ElseIf e.PropertyName = "CostsApplied" OrElse e.PropertyName = "BlockModelEvaluation" OrElse e.PropertyName = "Comments" Then
            LoadChildNodes()
        End If
    End Sub

    ''' <summary>
    ''' Declared without parameters, which VB's relaxed delegate conversion allows for AddHandler;
    ''' the event arguments are not needed because the whole child list is rebuilt.
    ''' </summary>
    Private Sub Scenario_RingSets_CollectionChanged()
        LoadChildNodes()
    End Sub

    Private Sub Scenario_Blasts_CollectionChanged()
        LoadChildNodes()
    End Sub

    Private Sub Scenario_BinaryReports_CollectionChanged()
        LoadChildNodes()
    End Sub
End Class

''' <summary>
''' Folder node for wireframes; unlike ScenarioNode, it holds no model object and does not listen
''' for changes.
''' </summary>
Public Class WireframeCollectionNode
    Inherits NodeClass.CollectionTreeNode
    Implements ProjectTree.NodeClass.ISupportsActions
    Private _global_settings As GlobalSettings
    ''' <summary>
    ''' Fixed at construction, so Actions does not reflect wireframes added or removed later.
    ''' </summary>
    Private _wireframes_exist As Boolean

    Public Shared ReadOnly IMPORT_COMMAND As String = My.Resources.UI_Strings.str_Import1
    Public Shared ReadOnly CLEAR_ALL_COMMAND As String = My.Resources.UI_Strings.str_Clear_All

    ''' <summary>The wireframes folder; it offers its commands only when wireframesExist.</summary>
    Public Sub New(globalSettings As GlobalSettings, wireframesExist As Boolean)
        MyBase.New(My.Resources.UI_Strings.str_Wireframes)
        _global_settings = globalSettings
        _wireframes_exist = wireframesExist
    End Sub

    Public ReadOnly Property Actions As System.Collections.Generic.IEnumerable(Of NodeClass.ISupportsActions.Action) Implements NodeClass.ISupportsActions.Actions
        Get
            ' Without wireframes, the folder offers no commands at all, not even Import.
            If Not _wireframes_exist Then
                Return New Action() {}
            End If

            ' Both commands take IsReadOnly as their fifth argument, so they get False when there
            ' are no settings or when ReadOnlyMode is on.
            Return New Action() {New Action(IMPORT_COMMAND, IMPORT_COMMAND, False,
                                                  BitmapExtensions.GetMenuImage(My.Resources.import_into_folder_16x16, IsReadOnly),
                                                  IsReadOnly, False),
                                        New Action(CLEAR_ALL_COMMAND, CLEAR_ALL_COMMAND, False,
                                                  BitmapExtensions.GetMenuImage(My.Resources.delete_16x16, IsReadOnly),
                                                  IsReadOnly, False)}
        End Get
    End Property

    ''' <summary>
    ''' Same rule as ScenarioNode.IsReadOnly: True only when settings exist and ReadOnlyMode is
    ''' False.
    ''' </summary>
    Private ReadOnly Property IsReadOnly As Boolean
        Get
            Return _global_settings IsNot Nothing AndAlso _global_settings.ReadOnlyMode = False
        End Get
    End Property
End Class
