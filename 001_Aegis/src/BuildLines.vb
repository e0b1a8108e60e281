' Draws polylines across drillhole rings: the user selects a ring in the scenario tree, clicks a
' 3D point in the layout view to attach it to that ring, and then turns the picked points into
' paths. Picked rings collect in a set. Adding lines groups them by their parent stope node,
' orders each group by ring index, and makes one AegisPath per group that has two or more points.
' New paths go into both the active project's CADPaths and the local list bound to the grid, and
' removing selected grid rows takes them out of both. The tree shows cloned scenarios and the view
' shows new AegisMesh objects built from the project's meshes, while panel sizes are kept through
' the form's extended settings.
Imports UUBase.Common.Math.Geometry
Imports UU_CAD
Imports PointMarker = UUBase.Common.ObjectStyles.PointMarker
Imports UUBase.Common
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Colors
Imports UUBase.Common.DataStructures
Imports Stroma.Grid
Imports Stroma.Grid.Columns
Imports DevComponents.DotNetBar
Imports Aegis.Extensions

Public Class BuildLines
    Inherits ChildFormSuperClass


#Region "Fields"

    ''' <summary>
    ''' Clones of the project's scenarios, in the same order as the project's list, so an index
    ''' found in the project's list picks the matching clone.
    ''' </summary>
    Private _scenarios As List(Of Scenario)
    ''' <summary>
    ''' Ring node last chosen in the tree; it is Nothing when the selection is not a ring, and then
    ''' 3D clicks and the clear-point buttons do nothing.
    ''' </summary>
    Private _ring_selected As LightProjectTree.RingNode

    ''' <summary>
    ''' New meshes built by ShowProjectMeshes from the project's meshes of each type; joined
    ''' together, they form the collection the layout view shows.
    ''' </summary>
    Private _active_project_ad_mesh_clones_void As List(Of AegisMesh)
    Private _active_project_ad_mesh_clones_contact As List(Of AegisMesh)
    Private _active_project_ad_mesh_clones_stope As List(Of AegisMesh)
    Private _active_project_ad_mesh_clones_unspec As List(Of AegisMesh)

    ''' <summary>
    ''' Ring nodes that currently hold a picked point; being a set, it keeps one entry per ring
    ''' however often that ring is picked.
    ''' </summary>
    Private _selected_ring_nodes As HashSet(Of LightProjectTree.RingNode)
    ''' <summary>
    ''' Paths made by this form; this list is the grid's data source, and each path stays in the
    ''' project's CADPaths until it is removed here.
    ''' </summary>
    Private _constructed_lines As List(Of AegisPath)

    ''' <summary>Lines built through points picked on rings; the rings shown are copies of the active scenario's.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        _selected_ring_nodes = New HashSet(Of LightProjectTree.RingNode)
        _constructed_lines = New List(Of AegisPath)
        ' Scenarios are cloned first because the active scenario's index in the project's list is
        ' used directly on the clone list; an index of -1 leaves the tree unfilled.
        update_scenarios()
        Dim activeIndex = _global.ActiveProject.Scenarios.ToList().IndexOf(_global.ActiveProject.ActiveScenario)
        If activeIndex >= 0 Then ScenariosTree.UpdateTree(_scenarios(activeIndex))
        ShowProjectMeshes()
        create_polyline_grid_columns()
        create_polyline_grid_rows(_constructed_lines)
        UpdateUI()
        AddHandler HelpButtonClicked, AddressOf BuildLines_HelpButtonClicked
    End Sub

    ''' <summary>
    ''' Keys under which the two panel sizes are stored in the extended settings map.
    ''' </summary>
    Private Const LeftPanelWidthSettingsKey As String = "BuildLines - ScenariosAndRingPanel.Width"
    Private Const GridPanelHeightSettingsKey As String = "BuildLines - WireframesPanel.Height"

#End Region


    ' Before removing member variables, update the relevant code !!!
    Protected Overrides Sub SaveExtendedSettings(string_map As Dictionary(Of String, String))
        MyBase.SaveExtendedSettings(string_map)

        WriteInteger(LeftPanelWidthSettingsKey, ScenariosAndRingPanel.Width, string_map)
        WriteInteger(GridPanelHeightSettingsKey, WireframesPanel.Height, string_map)
    End Sub

    Protected Overrides Sub LoadExtendedSettings(string_map As Dictionary(Of String, String))
        MyBase.LoadExtendedSettings(string_map)

        Dim width_ = ReadInteger(LeftPanelWidthSettingsKey, string_map)
        ' A missing key gives no value and leaves the designer size in place.
        If width_.HasValue Then ScenariosAndRingPanel.Width = width_.Value
        Dim height_ = ReadInteger(GridPanelHeightSettingsKey, string_map)
        If height_.HasValue Then WireframesPanel.Height = height_.Value
    End Sub


    ''' <summary>
    ''' This binds the view's section, origin, bounds and ring-set properties to the shared General
    ''' bindings, so the view follows the same settings as the rest of the program. Nothing calls
    ''' it: no class of the program holds those General settings, and the view has none of the
    ''' properties named.
    ''' </summary>
    Private Sub SetBindings()

        _globalBindings.BindingProperty("General").BindingProperty("Bounds").Add(HoleLayoutControl1,
            "BoundsMinX", "BoundsMinX")
        _globalBindings.BindingProperty("General").BindingProperty("Bounds").Add(HoleLayoutControl1,
            "BoundsMaxX", "BoundsMaxX")
        _globalBindings.BindingProperty("General").BindingProperty("SliceOrientation").Add(HoleLayoutControl1,
            "SliceOrientation", "SliceOrientation")


        _globalBindings.BindingProperty("General").BindingProperty("SectionWidth").Add(HoleLayoutControl1,
            "SectionWidth", "SectionWidth")
        _globalBindings.BindingProperty("General").BindingProperty("SectionHeight").Add(HoleLayoutControl1,
            "SectionHeight", "SectionHeight")
        _globalBindings.BindingProperty("General").BindingProperty("SectionLeft").Add(HoleLayoutControl1,
            "SectionLeft", "SectionLeft")
        _globalBindings.BindingProperty("General").BindingProperty("SectionTop").Add(HoleLayoutControl1,
            "SectionTop", "SectionTop")
        _globalBindings.BindingProperty("General").BindingProperty("SectionDepthDistance").Add(
            HoleLayoutControl1, "SectionDepthDistance", "SectionDepthDistance")
        _globalBindings.BindingProperty("General").BindingProperty("SectionThickness").Add(HoleLayoutControl1,
            "SectionThickness", "SectionThickness")

        _globalBindings.BindingProperty("General").BindingProperty("WidthMetric").Add(HoleLayoutControl1,
            "WidthMetric", "WidthMetric")
        _globalBindings.BindingProperty("General").BindingProperty("HeightMetric").Add(HoleLayoutControl1,
            "HeightMetric", "HeightMetric")
        _globalBindings.BindingProperty("General").BindingProperty("DepthMetric").Add(HoleLayoutControl1,
            "DepthMetric", "DepthMetric")

        _globalBindings.BindingProperty("General").BindingProperty("XOrigin").Add(HoleLayoutControl1, "XOrigin",
            "XOrigin")
        _globalBindings.BindingProperty("General").BindingProperty("YOrigin").Add(HoleLayoutControl1, "YOrigin",
            "YOrigin")
        _globalBindings.BindingProperty("General").BindingProperty("ZOrigin").Add(HoleLayoutControl1, "ZOrigin",
            "ZOrigin")

        _globalBindings.BindingProperty("General").BindingProperty("Bounds").Add(HoleLayoutControl1, "Bounds",
            "Bounds")

        _globalBindings.BindingProperty("General").BindingProperty("PlaneList").Add(HoleLayoutControl1,
            "PlaneList", "PlaneList")
        _globalBindings.BindingProperty("General").BindingProperty("SelectedCADMesh").Add(HoleLayoutControl1,
            "SelectedCADMesh", "SelectedCADMesh")
        _globalBindings.BindingProperty("General").BindingProperty("ShowInfrastructureDrillholes").Add(
            HoleLayoutControl1, "ShowInfrastructureDrillholes", "ShowInfrastructureDrillholes")
        _globalBindings.BindingProperty("General").BindingProperty("InfrastructureDrillholes").Add(
            HoleLayoutControl1, "InfrastructureDrillholes", "InfrastructureDrillholes")

        _globalBindings.BindingProperty("General").BindingProperty("CADMeshes").Add(HoleLayoutControl1,
            "CADMeshes", "CADMeshes")

        _globalBindings.BindingProperty("General").BindingProperty("DrillHoleAngleList").Add(HoleLayoutControl1,
            "DrillHoleAngleList", "DrillHoleAngleList")

        _globalBindings.BindingProperty("General").BindingProperty("DrillRingSet").BindingProperty("Rings").Add(
            HoleLayoutControl1, "StructureIntervalBegin", "StructureIntervalBegin")
        _globalBindings.BindingProperty("General").BindingProperty("DrillRingSet").BindingProperty(
            "StructureIntervalEnd").Add(HoleLayoutControl1, "StructureIntervalEnd", "StructureIntervalEnd")

        _globalBindings.BindingProperty("General").BindingProperty("DrillRingSet").Add(HoleLayoutControl1,
            "RingSet", "RingSet")
    End Sub

    ''' <summary>Loads copies of the project meshes of the four types into the view.</summary>
    Private Sub ShowProjectMeshes()
        ' The view gets new AegisMesh objects built from the project's meshes, not the project's
        ' own mesh objects.
        _active_project_ad_mesh_clones_void =
            _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void) _
                .Select(Function(am) New AegisMesh(am)) _
                .ToList()
        _active_project_ad_mesh_clones_contact =
            _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact) _
                .Select(Function(am) New AegisMesh(am)) _
                .ToList()
        _active_project_ad_mesh_clones_stope =
            _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.StopeOutline) _
                .Select(Function(am) New AegisMesh(am)) _
                .ToList()
        _active_project_ad_mesh_clones_unspec =
            _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Unspecified) _
                .Select(Function(am) New AegisMesh(am)) _
                .ToList()

        Dim Collection__CADMesh As List(Of CADMesh)

        Collection__CADMesh = New List(Of CADMesh)

        Collection__CADMesh.AddRange(_active_project_ad_mesh_clones_void)
        Collection__CADMesh.AddRange(_active_project_ad_mesh_clones_contact)
        Collection__CADMesh.AddRange(_active_project_ad_mesh_clones_stope)
        Collection__CADMesh.AddRange(_active_project_ad_mesh_clones_unspec)

        ' The four lists are joined in the order void, contact, stope outline, unspecified, then
        ' wrapped in the observable collection type that CADMeshes takes.
        Dim Collection__CADMesh__for_HoleLayoutControl As New ObservableCollectionWithElementPropertyChanged(Of CADMesh)(Collection__CADMesh)

        With HoleLayoutControl1
            .DisplayHiddenMeshes = False
            .DisplayFieldSlices = False
            .IgnoreMeshTransparency = True
            .CADMeshes = Collection__CADMesh__for_HoleLayoutControl
            .ShowSelectionButtons = False
            .ShowViewIn3DButton = False
            .ShowDisplayPlaneButton = False
            .ShowAddPlaneButton = False
            .ShowPivotRegionButton = False
            .ShowScaleButton = False
            .ShowSectionSlider = False
            .ControlSelfContained = True
            .ShowPlannedHoles = True
            ' View selection is off; in this form, ring points are set only by the MouseClicked3D
            ' handler.
            .SelectionMode = HoleLayoutControl.SelectionType.None
            .ShowOptionsButton = False
        End With

        HoleLayoutControl1.Update()

    End Sub


    ' 28-11-2012
    Private Sub update_scenarios()
        _scenarios = New List(Of Scenario)

        For Each _Scenario As Scenario In _global.ActiveProject.Scenarios
            _scenarios.Add(_Scenario.Clone())
        Next _Scenario
    End Sub

    ''' <summary>
    ''' Triggered when the selected node changes.
    ''' </summary>
    Private Sub ScenariosTree_AfterProjectNodeSelected(sender As Object, e As LightProjectTree.AfterScenarioNodeEventArgs) _
        Handles ScenariosTree.AfterProjectNodeSelected

        ' Select the appropriate ring in the ring tree after
        ' loading a new set of rings for a new stope

        Dim RingNode As LightProjectTree.RingNode
        ' The selected node arrives as the sender; any other node type clears the current ring,
        ' which blocks 3D picking until a ring is chosen again.
        If TypeOf sender Is LightProjectTree.RingNode Then
            RingNode = DirectCast(sender, LightProjectTree.RingNode)
            Me._ring_selected = RingNode

            ' The ring is marked selected on its own ring set before that set is handed to the
            ' view, and is then also selected on the view.
            RingNode.Ring.RingSet.SelectedRing = RingNode.Ring
            HoleLayoutControl1.RingSet = RingNode.Ring.RingSet
            ' HACK Select the ring
            HoleLayoutControl1.SelectedRing = RingNode.Ring
            ' The marker moves to the point this ring already holds, or is cleared when the ring
            ' has none.
            SetReferenceLine(_ring_selected.Point)
        Else
            Me._ring_selected = Nothing
        End If

        UpdateUI()
    End Sub

    Private Sub ClearAllVerticesButton_Click(ByVal SendingObject As Object, ByVal EventArgs As EventArgs) _
        Handles ClearAllVerticesButton.Click

        ClearAllLines()
    End Sub

    Private Sub HoleLayoutControl1_MouseClicked3D(ByVal sender As Object, ByVal e As HoleLayoutControl.MouseClicked3DEventArgs) _
        Handles HoleLayoutControl1.MouseClicked3D

        ' Clicks are ignored until a ring node is selected.
        If IsNothing(_ring_selected) Then Exit Sub

        ' A later click on the same ring overwrites its point, and the set still holds the ring
        ' once.
        _ring_selected.Point = e.point
        _selected_ring_nodes.Add(_ring_selected)


        UpdateUI()
        SetReferenceLine(_ring_selected.Point)
    End Sub

    ''' <summary>
    ''' Both clear buttons share this handler; it drops only the current ring's point and that
    ''' ring's entry in the picked set.
    ''' </summary>
    Private Sub ClearRingPoint1Button_Click(sender As Object, e As EventArgs) Handles _
        ClearRingPoint1Button.Click, ClearRingPointButton.Click

        If _ring_selected Is Nothing Then Exit Sub

        If _selected_ring_nodes.Contains(_ring_selected) Then _selected_ring_nodes.Remove(_ring_selected)
        _ring_selected.Point = Nothing

        UpdateUI()
        SetReferenceLine(_ring_selected.Point)
    End Sub

    Private Sub SetReferenceLine(ByVal point3 As Point3)
        ' Passing Nothing clears the marker; the reference line is forced on, and the view is
        ' updated and repainted so the change shows at once.
        HoleLayoutControl1.PointMarker = point3
        HoleLayoutControl1.ForceShowReferenceLine = True

        HoleLayoutControl1.UpdateView()
        HoleLayoutControl1.Refresh()
    End Sub

    ''' <summary>
    ''' PageDown and PageUp step through ring nodes wherever focus is; returning True keeps the key
    ''' from the focused control, and other keys go to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.PageDown Then
            ScenariosTree.SelectNextRingNode()
            Return True
        ElseIf keyData = Keys.PageUp Then
            ScenariosTree.SelectPreviousRingNode()
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

    Private Sub create_polyline_grid_columns()
        Dim sg = PolylineGrid

        sg.ClearColumns()

        With sg
            ' The grid has a single column, bound to each path's Name.
            .AddBindingColumn(My.Resources.UI_Strings.str_Added_Lines, "Name", True, True, StringAlignment.Near,
                              StringAlignment.Near, True)
        End With

    End Sub

    Private Sub create_polyline_grid_rows(ByVal polylines_ As List(Of AegisPath))
        Dim sg = PolylineGrid

        ' The data source is cleared before being set again to the same list, so the grid binds
        ' afresh and shows the list's current contents.
        sg.DataSource = Nothing

        sg.DataSource = _constructed_lines
    End Sub

    Private Sub RemoveSelectedLinesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        RemoveSelectedLinesButton.Click

        delete_selected_lines()
        UpdateUI()
    End Sub

    Private Sub delete_selected_lines()
        Dim selectedPath As AegisPath

        ' With no rows selected, nothing is removed and the grid is not rebound.
        If PolylineGrid.SelectedElementsCount() = 0 Then Exit Sub

        For Each selectedpolyline In PolylineGrid.SelectedElements

            selectedPath = selectedpolyline
            ' Each selected path leaves both the local list and the project's CADPaths; the grid
            ' is rebound once, after the loop.
            _constructed_lines.Remove(selectedPath)

            _global.ActiveProject.CADPaths.Remove(selectedPath)
        Next

        create_polyline_grid_rows(_constructed_lines)

    End Sub

    Private Sub AddNewLinesButton_Click(ByVal SendingObject As System.Object, ByVal EventArgs As System.EventArgs) _
        Handles AddNewLinesButton.Click

        add_lines()
        UpdateUI()
    End Sub

    Private Sub CloseButton_Click(ByVal SendingObject As System.Object, ByVal EventArgs As System.EventArgs) _
        Handles CloseButton.Click

        ' Cancel is reported even after lines were added, but the project's CADPaths were already
        ' changed at each add or remove, and closing does not undo that.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub UpdateUI()
        ' Add needs two picked points in total, yet add_lines can still make nothing when no
        ' single stope holds two of them, e.g. one point on each of two stopes.
        AddNewLinesButton.Enabled = _selected_ring_nodes.Count > 1

        ClearAllVerticesButton.Enabled = _selected_ring_nodes.Count > 0
        RemoveSelectedLinesButton.Enabled = _constructed_lines.Count > 0

        ClearRingPointButton.Enabled = (Not _ring_selected Is Nothing AndAlso Not _ring_selected.Point Is Nothing)
        ClearRingPoint1Button.Enabled = ClearRingPointButton.Enabled
    End Sub

    Private Sub add_lines()
        If _selected_ring_nodes.Count < 2 Then Exit Sub

        ' Picked rings are grouped by their parent stope node, and each group becomes at most one
        ' path.
        Dim splitBy_id = New Dictionary(Of LightProjectTree.StopeNode, List(Of LightProjectTree.RingNode))

        For Each ring_node In _selected_ring_nodes
            ' Each ring node's parent is expected to be a stope node; DirectCast throws if it is
            ' not.
            Dim stopenode As LightProjectTree.StopeNode = DirectCast(ring_node.Parent, LightProjectTree.StopeNode)

            If splitBy_id.ContainsKey(stopenode) Then
                splitBy_id(stopenode).Add(ring_node)
            Else
                splitBy_id.Add(stopenode, New List(Of LightProjectTree.RingNode)({ring_node}))
            End If
        Next

        Dim lineIndex = 0
        For Each kvp In splitBy_id
            ' Sort by ring index (temporarily so it is displayed in ring order)
            Dim scenernode = kvp.Value
            ' Pick order does not matter because points follow ring index: picks on rings with
            ' index 5, 2 and 7 give a path through 2, 5 and 7.
            scenernode.Sort(Function(left, right) left.Index.CompareTo(right.Index))
            Dim ringPoints As List(Of Point3) = scenernode.Select(Function(x) x.Point).ToList()

            ' Temporarily only add lines with at least two points
            If ringPoints.Count >= 2 Then

                ' Each path takes the next wheel color; lineIndex counts every group, skipped ones
                ' included, so the first group gets the plain polyline name and a later one gets
                ' that name plus its position, e.g. index 2 after a skipped second group.
                Dim polyline_new = New AegisPath(ringPoints, ColorWheel.GetNextColor,
                                                 If(lineIndex = 0, My.Resources.UI_Strings.str_Polyline, String.Format("{0} {1}", My.Resources.UI_Strings.str_Polyline, lineIndex)),
                                                 My.Resources.UI_Strings.str_Construct_Polyline)


                ' The path joins the project at once, not when the form closes.
                _global.ActiveProject.CADPaths.Add(polyline_new)

                _constructed_lines.Add(polyline_new)
                create_polyline_grid_rows(_constructed_lines)
            End If

            lineIndex += 1

        Next

        ' Afterwards all picked points are cleared, including those in groups too small to make a
        ' line.
        ClearAllLines()

    End Sub

    Private Sub ClearAllLines()
        ' Each node's Point is reset before the set is emptied, so no tree node keeps a point that
        ' is no longer counted as picked.
        If Not _selected_ring_nodes Is Nothing Then

            For Each ring_node In _selected_ring_nodes
                ring_node.Point = Nothing
            Next

            _selected_ring_nodes.Clear()
        End If

        ' Clearing the picks also removes the marker from the view.
        SetReferenceLine(Nothing)
        UpdateUI()

    End Sub

    Private Sub BuildLines_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' The help button opens the topic for this window.
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_CONSTRUCT_POLYLINES_WINDOW)
    End Sub


End Class
