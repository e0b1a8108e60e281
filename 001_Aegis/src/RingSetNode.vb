' Shows one ring set as a project tree node and supplies its context-menu actions. The constructor
' stores the ring set and project, builds the child nodes, and then subscribes to two events. A
' structure change on the ring set rebuilds every child. A change to the report collection
' replaces only the report children. Visibility, activity, renaming and deletion write straight
' through to the ring set, its scenario or the project, and most of them call Update afterwards.
' Nearly every editing action depends on AllowMenuEnable, which needs the project's global
' settings with read-only mode off. The command strings are read from UI resources once, in the
' shared constructor.
Imports Aegis.Extensions
Imports ProjectTree.NodeClass

Public Class RingSetNode
    Inherits RingSetTreeNode
    Implements ISupportsActions

    ''' <summary>
    ''' Assigned only in the constructor. Every other member reads it through the RingSet property.
    ''' </summary>
    Private _ringSet As RingSet
    ''' <summary>
    ''' May be Nothing. Members guard it with ?. or explicit checks, and OwnsReferenceLine treats a
    ''' missing project as owning the line.
    ''' </summary>
    Private _project As Project

    ''' <summary>
    ''' Each command field holds a resource caption, loaded when the type is first initialised. In
    ''' Actions, many of these are passed as both the caption and the command key, so the same text
    ''' both labels the item and identifies it.
    ''' </summary>
    Public Shared ReadOnly ISOSURFACE_COMMAND As String
    Public Shared ReadOnly PROPERTIES_COMMAND As String

    Public Shared ReadOnly IREDES_COMMAND As String
    Public Shared ReadOnly DATAMINE_COMMAND As String
    Public Shared ReadOnly EXPORT_RING_MARKERS_COMMAND As String
    Public Shared ReadOnly EXPORT_LASER_LINES_COMMAND As String
    Public Shared ReadOnly UPLOAD_STOPE_TO_LANSAREN_COMMAND As String
    Public Shared ReadOnly EXPORT_LASER_LINES_AND_RING_MARKERS_COMMAND As String
    Public Shared ReadOnly EXPORT_RING_POINTS_COMMAND As String
    Public Shared ReadOnly EXPORT_RING_OUTLINE_COMMAND As String
    Public Shared ReadOnly EXPORT_CHARGE_POINTS As String
    Public Shared ReadOnly EXPORT_RING_PIVOT_MARKERS_COMMAND As String
    Public Shared ReadOnly CHANGE_SCENARIO_COMMAND As String
    Public Shared ReadOnly GENERATE_RING_OUTLINES_COMMAND As String
    Public Shared ReadOnly CONNECT_RING_OUTLINES_COMMAND As String
    Public Shared ReadOnly CHANGE_REFERENCE_LINE_COMMAND As String
    Public Shared ReadOnly DRILLING_PARAMETERS_COMMAND As String
    Public Shared ReadOnly LOADING_PARAMETERS_COMMAND As String
    Public Shared ReadOnly PRIMING_PARAMETERS_COMMAND As String
    Public Shared ReadOnly CHANGE_HOLE_DIAMETER_COMMAND As String
    Public Shared ReadOnly CHANGE_EXPLOSIVE_TYPE_COMMAND As String
    Public Shared ReadOnly MOVE_RINGS_COMMAND As String
    Public Shared ReadOnly APPEND_RINGS_COMMAND As String
    Public Shared ReadOnly RENAME_ALL_HOLES_COMMAND As String
    Public Shared ReadOnly BULK_OP_COMMAND As String
    Public Shared ReadOnly IMPORT_SURVEYED_HOLES_MANUAL As String
    Public Shared ReadOnly IMPORT_SURVEYED_HOLES_FILE As String
    Public Shared ReadOnly DELETE_MULTIPLE_RINGS_COMMAND As String
    Public Shared ReadOnly LOCKRINGSET_COMMAND As String
    Public Shared ReadOnly UNLOCKRINGSET_COMMAND As String
    Public Shared ReadOnly SHOW_UNDRILLED_HOLES_COMMAND As String
    Public Shared ReadOnly SHOW_IMPORTED_SURVEY_FILES_COMMAND As String
    Public Shared ReadOnly EXPORT_HOLE_COLLARS_COMMAND As String
    Public Shared ReadOnly EXPORT_HOLE_TOES_COMMAND As String
    Public Shared ReadOnly EXPORT_STOPE_COMMAND As String
    Public Shared ReadOnly EXPORT_RING_SET_BACKSIGHT_POINTS As String

    ''' <summary>
    ''' Runs once, before the type is first used. After that the command fields keep the resource
    ''' values read at that moment.
    ''' </summary>
    Shared Sub New()
        ISOSURFACE_COMMAND = My.Resources.UI_Strings.str_Isosurface_all_Rings
        PROPERTIES_COMMAND = My.Resources.UI_Strings.str_Properties

        IREDES_COMMAND = My.Resources.UI_Strings.str_Export_to_IREDES_Format
        DATAMINE_COMMAND = My.Resources.UI_Strings.str_Export_all_Holes_to_file
        EXPORT_RING_MARKERS_COMMAND = My.Resources.UI_Strings.str_Export_Ring_Plan_Markers_to_file
        EXPORT_LASER_LINES_COMMAND = My.Resources.UI_Strings.str_Export_laser_lines_to_file
        UPLOAD_STOPE_TO_LANSAREN_COMMAND = My.Resources.UI_Strings.str_Upload_Stope_To_Lansaren
        EXPORT_LASER_LINES_AND_RING_MARKERS_COMMAND = My.Resources.UI_Strings.str_Export_Laser_Lines_and_Ring_Markers_to
        EXPORT_RING_POINTS_COMMAND = My.Resources.UI_Strings.str_Export_Ring_Points_to_file
        EXPORT_RING_OUTLINE_COMMAND = My.Resources.UI_Strings.str_Export_Ring_Outlines_for_all_Rings_in
        EXPORT_CHARGE_POINTS = My.Resources.UI_Strings.str_ExportAllChargesToAFile
        EXPORT_RING_PIVOT_MARKERS_COMMAND = My.Resources.UI_Strings.str_Export_all_Hole_Pivot_Markers_in_all

        CHANGE_SCENARIO_COMMAND = My.Resources.UI_Strings.str_Move_to_New_Scenario
        GENERATE_RING_OUTLINES_COMMAND = My.Resources.UI_Strings.str_Generate_Ring_Outlines
        CONNECT_RING_OUTLINES_COMMAND = My.Resources.UI_Strings.str_ConnectRingOutlines
        CHANGE_REFERENCE_LINE_COMMAND = My.Resources.UI_Strings.str_Change_Reference_Line
        DRILLING_PARAMETERS_COMMAND = My.Resources.UI_Strings.str_Re_Drill_Rings
        LOADING_PARAMETERS_COMMAND = My.Resources.UI_Strings.str_Re_Load_Rings
        PRIMING_PARAMETERS_COMMAND = My.Resources.UI_Strings.str_Re_Prime_Rings
        CHANGE_HOLE_DIAMETER_COMMAND = My.Resources.UI_Strings.str_Change_Hole_Diameters
        CHANGE_EXPLOSIVE_TYPE_COMMAND = My.Resources.UI_Strings.str_Change_Explosive_Types
        MOVE_RINGS_COMMAND = My.Resources.UI_Strings.str_Move_Rings_Menu
        APPEND_RINGS_COMMAND = My.Resources.UI_Strings.str_Append_Rings
        RENAME_ALL_HOLES_COMMAND = My.Resources.UI_Strings.str_Rename_All_Holes_in_All_Rings
        BULK_OP_COMMAND = My.Resources.UI_Strings.str_Bulk_Operation
        IMPORT_SURVEYED_HOLES_MANUAL = My.Resources.UI_Strings.str_Manual_Import
        IMPORT_SURVEYED_HOLES_FILE = My.Resources.UI_Strings.str_File_Import
        DELETE_MULTIPLE_RINGS_COMMAND = My.Resources.UI_Strings.str_Delete_Multiple_Rings
        LOCKRINGSET_COMMAND = My.Resources.UI_Strings.str_Lock
        UNLOCKRINGSET_COMMAND = My.Resources.UI_Strings.str_Un_Lock
        SHOW_UNDRILLED_HOLES_COMMAND = My.Resources.UI_Strings.str_Undrilled_Holes
        SHOW_IMPORTED_SURVEY_FILES_COMMAND = My.Resources.UI_Strings.str_Show_Imported_Files
        EXPORT_HOLE_COLLARS_COMMAND = My.Resources.UI_Strings.str_Export_all_Hole_Collars_to_File
        EXPORT_HOLE_TOES_COMMAND = My.Resources.UI_Strings.str_Export_all_Hole_Toes_to_File
        EXPORT_STOPE_COMMAND = My.Resources.UI_Strings.str_Export_Stope_Data_to_File
        EXPORT_RING_SET_BACKSIGHT_POINTS = My.Resources.UI_Strings.str_Export_Backsight_Points_to_File
    End Sub

    ''' <summary>
    ''' The node of a ring set: its reference line, drill, rings and reports as children, rebuilt
    ''' when rings come or go; its report nodes follow the ring set's reports.
    ''' </summary>
    Public Sub New(ringSet As RingSet, project As Project)
        ' The fields must be set before AddChildren, because it reads RingSet and _project. The
        ' handlers are attached only after the first set of children exists.
        _ringSet = ringSet
        _project = project
        ' Builds the initial children. The two handlers attached below keep them in step with
        ' later changes to the rings and reports.
        AddChildren()
        AddHandler _ringSet.PropertyChanged, AddressOf RingSet_PropertyChanged
        AddHandler _ringSet.BinaryReports.CollectionChanged, AddressOf RingSet_ReportsChanged
    End Sub

    ''' <summary>
    ''' Adds children in a fixed order: the reference line if there is one, then the drill rig, then
    ''' the ring collection, then one node per binary report. Both rebuild paths use this method or
    ''' append after it, so report nodes always come after the ring collection.
    ''' </summary>
    Private Sub AddChildren()
        Dim ringsNode As RingCollectionTreeNode

        If RingSet.ReferenceLine IsNot Nothing Then
            Dim lineNode As New RingSetReferenceLineNode(RingSet.ReferenceLine, _project, RingSet)
            ' Only a line that this set owns takes this node's visibility. A line that is also a
            ' project polyline keeps its own visibility setting.
            If OwnsReferenceLine() Then
                lineNode.Visible = Visible
            End If
            add(lineNode)
        End If

        ' With no project, ?. passes Nothing as the global settings to the drill node.
        Dim drillNode As New DrillRigNode(My.Resources.UI_Strings.str_Drill1, RingSet.Drill, _project?.GlobalSettings)
        add(drillNode)

        ' A ring collection node is added even for an empty ring set. It holds one RingNode per
        ' ring entity, in the set's own order.
        ringsNode = New RingCollectionTreeNode
        For Each rng As RingEntity In RingSet.RingEntities
            ringsNode.add(New RingNode(rng))
        Next

        add(ringsNode)

        For Each report As BinaryReport In RingSet.BinaryReports
            add(New ReportNode(report, RingSet))
        Next
    End Sub


    Public Overrides ReadOnly Property ReferenceObject As Object
        Get
            Return RingSet
        End Get
    End Property

    ''' <summary>
    ''' Ignores the event arguments and rebuilds all report children whatever kind of change
    ''' occurred. Other children are left alone.
    ''' </summary>
    Private Sub RingSet_ReportsChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim reports As New List(Of AbstractProjectTreeNode)
        ' Matching nodes are gathered into a separate list before removal. Removing them while
        ' enumerating Children would change the collection in the middle of the loop.
        For Each node In Children
            If TypeOf node Is ReportTreeNode Then reports.Add(node)
        Next
        For Each report In reports
            [remove](report)
        Next
        ' The new report nodes are appended at the end, which keeps them after the ring collection
        ' node.
        For Each report In RingSet.BinaryReports
            add(New ReportNode(report, RingSet))
        Next

    End Sub

    ''' <summary>
    ''' Mirrors the ring set's Visible flag, so a hidden set also shows as disabled.
    ''' </summary>
    Public Overrides ReadOnly Property Enabled As Boolean
        Get
            Return RingSet.Visible
        End Get
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            ' The node caption is the ring set's ID, so a rename through Id appears here after
            ' Update.
            Return RingSet.ID
        End Get
    End Property

    Public ReadOnly Property RingSet As RingSet
        Get
            Return _ringSet
        End Get
    End Property

    Public Overrides Property Visible As Boolean
        Get
            Return RingSet.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Hiding or showing the set also hides or shows a reference line owned by this set,
            ' and Update redraws the node.
            RingSet.Visible = value
            ' The null check must come first, because OwnsReferenceLine passes the reference line
            ' to ContainsPolyline.
            If RingSet.ReferenceLine IsNot Nothing AndAlso OwnsReferenceLine() Then
                RingSet.ReferenceLine.Visible = value
            End If
            Update()

        End Set
    End Property

    ''' <summary>
    ''' True when the set's reference line is not also one of the project's polylines (or there
    ''' is no project), so the line follows this node's visibility.
    ''' </summary>
    Private Function OwnsReferenceLine() As Boolean
        Return _project Is Nothing OrElse Not _project.ContainsPolyline(RingSet.ReferenceLine)
    End Function

    ''' <summary>
    ''' Deletion from this overload always asks the user to confirm.
    ''' </summary>
    Public Overrides Sub Delete()
        Delete(True)
    End Sub

    Public Overrides Sub Delete(ByVal confirm_delete As Boolean)
        ' Button2 (No) is the default button, so pressing Enter cancels. Answering No returns
        ' before anything is changed.
        If confirm_delete AndAlso MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the_ring, RingSet.ID), My.Resources.UI_Strings.str_Aegis_Delete_Active_Ring_Set, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then Return

        ' The first ring tied to a blast switches the method into the blast path, which returns
        ' whatever the user chooses there. Cancel leaves the set, its blasts and its reference
        ' line untouched. OK deletes the blasts and then the set.
        For Each r As RingEntity In RingSet.RingEntities
            If RingEntityAccessors.RingAssociatedWithBlast(r) Then
                If MessageBox.Show(My.Resources.UI_Strings.str_Ring_set_is_associated_with_blast, My.Resources.UI_Strings.str_Ring_Set_Locked, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then

                    ' Walks the blast indices downwards, so that a deletion inside the loop cannot
                    ' shift the lower indices that are still to be visited.
                    For i = RingSet.Scenario.Blasts.Count - 1 To 0 Step -1
                        For Each blastRing In RingSet.Scenario.Blasts(i).RingEntities
                            ' A blast is deleted if any of its rings belongs to this set. For
                            ' example, a blast holding one ring from this set and two from another
                            ' set is deleted as a whole.
                            If blastRing.RingSet.Equals(RingSet) Then
                                RingSet.Scenario.DeleteBlast(RingSet.Scenario.Blasts(i))
                                ' Stops scanning the rings of Blasts(i) once it has been deleted.
                                ' The outer loop then moves on to the next lower index.
                                Exit For
                            End If
                        Next
                    Next
                    ' Each link of the chain is checked before the reference line is removed from
                    ' the project's CAD reference-line paths. With no project or no path list,
                    ' this step is skipped and the set is still removed.
                    If RingSet IsNot Nothing AndAlso RingSet.Scenario IsNot Nothing AndAlso RingSet.Scenario.Project IsNot Nothing AndAlso RingSet.Scenario.Project.CADRingSetReferenceLinePaths IsNot Nothing Then
                        RingSet.Scenario.Project.RemoveLineFromCadRingSetReferenceLinePaths(RingSet.ReferenceLine)
                    End If
                    RingSet.Scenario.RingSets.Remove(RingSet)
                End If
                Return
            End If
        Next

        ' Same cleanup as in the blast path, reached only when no ring of the set is tied to a
        ' blast.
        If RingSet IsNot Nothing AndAlso RingSet.Scenario IsNot Nothing AndAlso RingSet.Scenario.Project IsNot Nothing AndAlso RingSet.Scenario.Project.CADRingSetReferenceLinePaths IsNot Nothing Then
            RingSet.Scenario.Project.RemoveLineFromCadRingSetReferenceLinePaths(RingSet.ReferenceLine)
        End If
        ' The set is removed from its scenario's collection. Nothing in this method removes this
        ' node directly.
        RingSet.Scenario.RingSets.Remove(RingSet)


    End Sub

    Public Overrides Property Id As String
        Get
            Return RingSet.ID
        End Get
        Set(ByVal value As String)
            ' A blank or whitespace name such as "  " is ignored. The old ID stays and no redraw
            ' happens.
            If Not String.IsNullOrWhiteSpace(value) Then
                RingSet.ID = value
                Update()
            End If
        End Set
    End Property

    Private ReadOnly Property AllowMenuEnable As Boolean
        Get
            ' False when there is no project, when it has no global settings, or when read-only
            ' mode is on.
            Return _project?.GlobalSettings IsNot Nothing AndAlso Not _project.GlobalSettings.ReadOnlyMode
        End Get
    End Property

    Public Overrides ReadOnly Property AllowRename As Boolean
        Get
            ' Renaming requires a ring set and AllowMenuEnable.
            Return RingSet IsNot Nothing AndAlso AllowMenuEnable
        End Get
    End Property
    Public Overrides ReadOnly Property AllowDelete As Boolean
        Get

            ' Deletion needs a ring set, a project, and a source other than None. For example, a
            ' set whose Source is None cannot be deleted even outside read-only mode.
            If RingSet Is Nothing Then Return False
            If _project Is Nothing Then Return False

            If RingSet.Source = RingSet.SourceType.None Then Return False

            Return AllowMenuEnable
        End Get
    End Property

    Public Overrides Property Active As Boolean
        Get
            ' True only when the active scenario's ActiveRingSet is this exact ring set instance,
            ' compared by reference.
            If _project Is Nothing Then Return False
            If _project.ActiveScenario Is Nothing Then Return False
            Return _project.ActiveScenario.ActiveRingSet Is RingSet
        End Get
        Set(ByVal value As Boolean)
            ' A set with no scenario can be neither activated nor deactivated.
            If RingSet.Scenario Is Nothing Then Return

            If value Then
                ' Activation needs the project to already have an active scenario, even if that
                ' scenario is a different one from the set's.
                If _project Is Nothing OrElse _project.ActiveScenario Is Nothing Then Return

                ' The scenario is switched first, so that the ActiveRingSet assignment on the next
                ' line lands on this set's own scenario.
                _project.ActiveScenario = RingSet.Scenario
                _project.ActiveScenario.ActiveRingSet = RingSet

            ElseIf _project IsNot Nothing AndAlso _project.ActiveScenario IsNot Nothing AndAlso RingSet.Scenario IsNot Nothing AndAlso _project.ActiveScenario Is RingSet.Scenario AndAlso _project.ActiveScenario.ActiveRingSet Is RingSet Then

                ' Clears the active set only when this set is currently active in the active
                ' scenario. Deactivating a node that is not active leaves another set's active
                ' state alone.
                _project.ActiveScenario.ActiveRingSet = Nothing

            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Status As AbstractProjectTreeNode.StatusTypes
        Get
            If RingSet.AllHolesAreLocked Then
                'Has to be checked first, because a locked ring set is generally considered non active and gray
                Return AbstractProjectTreeNode.StatusTypes.AllHolesLocked
            ElseIf RingSet.ContainsLockedHoles Then
                ' Reached only when some holes, but not all, are locked.
                Return AbstractProjectTreeNode.StatusTypes.ContainsLockedHoles
            Else
                Return AbstractProjectTreeNode.StatusTypes.NoStatus
            End If
        End Get
    End Property

#Region "Actions"
    ''' <summary>
    ''' Returns a new array on each call. Enablement is recomputed from the ring set and project
    ''' state at that moment.
    ''' </summary>
    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            Dim ml As List(Of ISupportsActions.Action) = Nothing
            ' True for a set with no rings or with locked holes in every ring. It disables
            ' re-drill, hole diameter, move rings and delete multiple rings. An empty set, for
            ' example, has all four disabled even in edit mode.
            Dim NonWriteableRingset = Not System.Linq.Enumerable.Any(RingSet.RingEntities) OrElse RingSet.AllRingsContainLockedHoles
            ' Despite its name, this holds ContainsLockedHoles. Any locked hole in the set
            ' disables Change Reference Line.
            Dim HolesCanBeLocked = RingSet.ContainsLockedHoles
            ' The file import and manual import share one caption and the More group. They are
            ' told apart only by their command keys.
            Dim import As New ISupportsActions.Action(My.Resources.UI_Strings.str_Import_Surveyed_Holes, IMPORT_SURVEYED_HOLES_FILE, False, GetMenuImage(My.Resources.document_text_16x16, AllowMenuEnable), AllowMenuEnable, False)
            Dim importmanual As New ISupportsActions.Action(My.Resources.UI_Strings.str_Import_Surveyed_Holes, IMPORT_SURVEYED_HOLES_MANUAL, False, GetMenuImage(My.Resources.window_spreadsheet_16x16, AllowMenuEnable), AllowMenuEnable, False)
            importmanual.GroupName = My.Resources.UI_Strings.str_More
            import.GroupName = My.Resources.UI_Strings.str_More
            ' Enabled whatever the read-only mode, like the other Export/Upload entries, and
            ' placed in the MORE_EXPORT group.
            Dim exportLocationFile = New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, UPLOAD_STOPE_TO_LANSAREN_COMMAND, False, Nothing, True, False)
            exportLocationFile.GroupName = My.Resources.UI_Strings.str_MORE_EXPORT
            ' The item offers Lock unless every hole is already locked, in which case it offers
            ' Unlock.
            Dim lockOrUnlock = Not RingSet.AllHolesAreLocked
            Dim containsUnlockedHoles = RingSet.ContainsHolesThatCanBeUnlocked
            ' Either way, it is enabled only when ContainsHolesThatCanBeUnlocked is true and
            ' AllowMenuEnable holds.
            Dim lockOrUnlockRingsetAction = New ISupportsActions.Action(If(lockOrUnlock, My.Resources.UI_Strings.str_Lock, My.Resources.UI_Strings.str_Unlock), If(lockOrUnlock, LOCKRINGSET_COMMAND, UNLOCKRINGSET_COMMAND), False, GetMenuImage(If(lockOrUnlock, My.Resources.security_lock_gold_16x16, My.Resources.security_unlock_gold_16x16), AllowMenuEnable), containsUnlockedHoles AndAlso AllowMenuEnable, False)


            If RingSet Is Nothing Then
                Return Nothing
            End If


            ' The export entries share the Export/Upload caption and are told apart by their
            ' command keys. They, and Properties, are enabled even in read-only mode. Editing
            ' entries depend on AllowMenuEnable.
            ml = New List(Of ISupportsActions.Action)({
                New ISupportsActions.Action(CHANGE_SCENARIO_COMMAND, CHANGE_SCENARIO_COMMAND, False, GetMenuImage(Nothing, AllowMenuEnable), AllowMenuEnable, False),
                New ISupportsActions.Action(GENERATE_RING_OUTLINES_COMMAND, GENERATE_RING_OUTLINES_COMMAND, False, GetMenuImage(Nothing, AllowMenuEnable), AllowMenuEnable, False),
                New ISupportsActions.Action(CONNECT_RING_OUTLINES_COMMAND, CONNECT_RING_OUTLINES_COMMAND, False, GetMenuImage(Nothing, AllowMenuEnable), AllowMenuEnable, False),
                New ISupportsActions.Action(DRILLING_PARAMETERS_COMMAND, DRILLING_PARAMETERS_COMMAND, False, GetMenuImage(My.Resources.redrill_new_16x16, AllowMenuEnable), Not NonWriteableRingset AndAlso AllowMenuEnable, False),
                New ISupportsActions.Action(LOADING_PARAMETERS_COMMAND, LOADING_PARAMETERS_COMMAND, False, GetMenuImage(My.Resources.recharge_new_16x16, AllowMenuEnable), AllowMenuEnable, False),
                New ISupportsActions.Action(PRIMING_PARAMETERS_COMMAND, PRIMING_PARAMETERS_COMMAND, False, GetMenuImage(My.Resources.reprime_new_16x16, AllowMenuEnable), AllowMenuEnable, False),
                New ISupportsActions.Action(CHANGE_HOLE_DIAMETER_COMMAND, CHANGE_HOLE_DIAMETER_COMMAND, False, GetMenuImage(My.Resources.hole_diameter_16x16, AllowMenuEnable), Not NonWriteableRingset AndAlso AllowMenuEnable, False),
                New ISupportsActions.Action(CHANGE_EXPLOSIVE_TYPE_COMMAND, CHANGE_EXPLOSIVE_TYPE_COMMAND, False, GetMenuImage(My.Resources.explosive_small_16x16, AllowMenuEnable), AllowMenuEnable, False),
                New ISupportsActions.Action(CHANGE_REFERENCE_LINE_COMMAND, CHANGE_REFERENCE_LINE_COMMAND, False, GetMenuImage(Nothing, AllowMenuEnable), Not HolesCanBeLocked AndAlso AllowMenuEnable, False),
                New ISupportsActions.Action(MOVE_RINGS_COMMAND, MOVE_RINGS_COMMAND, False, GetMenuImage(My.Resources.rings_move_16x16, AllowMenuEnable), Not NonWriteableRingset AndAlso AllowMenuEnable, False),
                New ISupportsActions.Action(DELETE_MULTIPLE_RINGS_COMMAND, DELETE_MULTIPLE_RINGS_COMMAND, False, GetMenuImage(My.Resources.rings_delete_16x16, AllowMenuEnable), Not NonWriteableRingset AndAlso AllowMenuEnable, False),
                New ISupportsActions.Action(APPEND_RINGS_COMMAND, APPEND_RINGS_COMMAND, False, GetMenuImage(My.Resources.ring_add_16x16, AllowMenuEnable), AllowMenuEnable, False),
                New ISupportsActions.Action(RENAME_ALL_HOLES_COMMAND, RENAME_ALL_HOLES_COMMAND, False, GetMenuImage(Nothing, AllowMenuEnable), AllowMenuEnable, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, IREDES_COMMAND, False, My.Resources.save_16x16, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, EXPORT_HOLE_COLLARS_COMMAND, False, Nothing, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, EXPORT_HOLE_TOES_COMMAND, False, Nothing, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, DATAMINE_COMMAND, False, My.Resources.save_16x16, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, EXPORT_RING_MARKERS_COMMAND, False, My.Resources.save_16x16, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, EXPORT_LASER_LINES_COMMAND, False, My.Resources.save_16x16, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, EXPORT_LASER_LINES_AND_RING_MARKERS_COMMAND, False, My.Resources.save_16x16, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, EXPORT_RING_PIVOT_MARKERS_COMMAND, False, My.Resources.save_16x16, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, EXPORT_RING_POINTS_COMMAND, False, My.Resources.save_16x16, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, EXPORT_RING_OUTLINE_COMMAND, False, My.Resources.save_16x16, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, EXPORT_RING_SET_BACKSIGHT_POINTS, False, My.Resources.save_16x16, True, False),
                New ISupportsActions.Action(ISOSURFACE_COMMAND, ISOSURFACE_COMMAND, False, GetMenuImage(Nothing, AllowMenuEnable), AllowMenuEnable, False),
                import,
                importmanual,
                lockOrUnlockRingsetAction,
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Import_Surveyed_Holes, SHOW_UNDRILLED_HOLES_COMMAND, False, GetMenuImage(My.Resources.comment_edit_16x16, AllowMenuEnable), RingSet.UndrilledHoleCount > 0 AndAlso AllowMenuEnable, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Import_Surveyed_Holes, SHOW_IMPORTED_SURVEY_FILES_COMMAND, False, GetMenuImage(My.Resources.archive_info_16x16, AllowMenuEnable), RingSet.SurveyedHoleCount > 0 AndAlso AllowMenuEnable, False),
                New ISupportsActions.Action(PROPERTIES_COMMAND, PROPERTIES_COMMAND, False, My.Resources.info_16x16, True, False),
                New ISupportsActions.Action(My.Resources.UI_Strings.str_Export_Upload, EXPORT_STOPE_COMMAND, False, Nothing, True, False),
                exportLocationFile
            })

            ' In debug mode, a second Change Reference Line entry is added. Its enablement skips
            ' the locked-hole check and depends only on AllowMenuEnable.
            If _project?.GlobalSettings IsNot Nothing AndAlso _project.GlobalSettings.Debug Then
                ml.Add(New ISupportsActions.Action(CHANGE_REFERENCE_LINE_COMMAND, CHANGE_REFERENCE_LINE_COMMAND, False, GetMenuImage(Nothing, AllowMenuEnable), AllowMenuEnable, False))
            End If

            ' The list is copied to an array, so callers get a snapshot of the actions rather than
            ' the list itself.
            Return ml.ToArray

        End Get
    End Property
#End Region

    Private Sub RingSet_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' The ring set raises this resource name whenever its rings are added, removed, replaced
        ' or reordered (RingSet.PerformOnCollectionChanged).
        If e.PropertyName = My.Resources.UI_Strings.str_Structure_Changed Then
            ' clearChildren followed by AddChildren rebuilds every child, including the reference
            ' line, drill and report nodes, not only the rings.
            clearChildren()
            AddChildren()
        End If
        ' Update runs for every property change, including ones that do not rebuild the children.
        Update()
    End Sub

    Private Sub BinaryReports_CollectionChanged()
        ' Rebuilds every child from the current ring set, the same way a structure change does.
        clearChildren()
        AddChildren()
    End Sub
End Class
