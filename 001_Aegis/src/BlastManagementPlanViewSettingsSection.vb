' Builds a settings page for the blast-management plan view, tying designer-created combos,
' checkboxes and style controls to a BlastManagementPlanViewSettings object and its sub-settings.
' InitializeControls fills the enum combos, and each selection writes straight into the settings.
' Going the other way, PropertyChanged handlers on the hole-position, ring-marker and label
' sub-settings push changes back into the combos, detaching the combo handler for a moment so the
' value does not echo back. Tree nodes carry their tabs in Tag, the section exposes its root node,
' tabs and panels through overrides, and ClearHandlers drops the settings subscriptions when the
' section is disposed.
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports UUBase.Common
Imports UUBase.Common.ObjectStyles
Imports UUBase.Rendering.Mode.RingsetPlanMode
Imports UUBase.Common.Databinding

Public Class BlastManagementPlanViewSettingsSection

    ''' <summary>
    ''' The settings object being edited; every handler and binding in this section reads from or
    ''' writes to it or its sub-settings.
    ''' </summary>
    Private _settings As BlastManagementPlanViewSettings

    ''' <summary>
    ''' The order matters: InitializeComponent creates the designer controls that InitializeControls
    ''' touches, and _settings must be assigned first because InitializeControls reads it
    ''' throughout.
    ''' </summary>
    Public Sub New(gs As GlobalSettings, settings As BlastManagementPlanViewSettings)
        MyBase.New(gs, settings)
        InitializeComponent()
        _settings = settings
        InitializeControls()
    End Sub

    ''' <summary>
    ''' Lets outside code reach the grid node directly, without walking the tree from GetRootNode.
    ''' </summary>
    Public ReadOnly Property GridSettingsNode As DevComponents.AdvTree.Node
        Get
            Return node_grid
        End Get
    End Property

    ''' <summary>
    ''' Each enum combo is first loaded with its enum type and current value, and only then gets its
    ''' SelectedIndexChanged handler, so loading the initial value does not write back into the
    ''' settings.
    ''' </summary>
    Private Sub InitializeControls()
        cbo_hole_position_mode.Initialize(GetType(HolesPositioningSettings.PositioningType),
                                          _settings.HolePositionSettings.HolePositionMode, 0)
        AddHandler cbo_hole_position_mode.SelectedIndexChanged, AddressOf OnHolePositionModeChanged
        cbo_hole_label_position.Initialize(GetType(RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition),
                                           _settings.HolesLabelsStyle.HoleLabelPosition, 0)
        AddHandler cbo_hole_label_position.SelectedIndexChanged, AddressOf OnHoleLabelPositionChanged
        cbo_hole_blast_label_position.Initialize(GetType(RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition),
                                        _settings.HolesLabelsStyle.BlastsLabelPosition, 0)
        AddHandler cbo_hole_blast_label_position.SelectedIndexChanged, AddressOf OnBlastLabelPositionChanged
        cbo_how_to_calc_ring_markers.Initialize(GetType(RingMarkerScreenElementSettings.RingMarkerLengthType),
                                            _settings.RingMarkerPositionSettings.HowToCalculateRingMarker, 0)
        AddHandler cbo_how_to_calc_ring_markers.SelectedIndexChanged, AddressOf OnRingMarkerCalculationChanged
        ' These three subscriptions keep the combos in step when the settings change from
        ' elsewhere; they hold a reference to this section until ClearHandlers removes them.
        AddHandler _settings.HolePositionSettings.PropertyChanged, AddressOf OnHolePositionSettingsPropertyChanged
        AddHandler _settings.RingMarkerPositionSettings.PropertyChanged, AddressOf OnRingMarkerPositionSettingsPropertyChanged
        AddHandler _settings.HolesLabelsStyle.PropertyChanged, AddressOf OnHolesLabelsStylePropertyChanged
        ' Each tree node carries its tab in Tag; the root node and the general node both point at
        ' the overlays tab, so either one leads to the same page.
        node_ring_markers.Tag = tab_ring_markers
        node_general.Tag = tab_overlays
        node_parent.Tag = tab_overlays
        node_holes.Tag = tab_holes

        node_labels.Tag = tab_labels
        node_grid.Tag = tab_grid
        node_postion_mode.Tag = tab_position_mode

        ' Only when the stored calculation value is 0 can the fixed width be typed; for example, 0
        ' gives IsInputReadOnly False and an enabled label, while any other value locks the input
        ' and greys the label. The same two lines are repeated in both ring-marker handlers so the
        ' three places agree.
        dui_ring_marker_fixed_width.IsInputReadOnly = _settings.RingMarkerPositionSettings.HowToCalculateRingMarker <> 0
        ControlExtensions.Initialize(dui_ring_marker_fixed_width, New UUBase.Common.Math.Units.LengthConverter(1), 1, 3, _global.ActiveProject.Metric, 2)
        lbl_fixed_marker_length.Enabled = Not (dui_ring_marker_fixed_width.IsInputReadOnly)

        ' Sets the starting visibility of the relative-holes controls; after this, only
        ' OnHolePositionSettingsPropertyChanged updates it.
        UpdateRelativeHolesControls(_settings.HolePositionSettings.HolePositionMode)
    End Sub

    ''' <summary>
    ''' Every control clears its bindings before adding new ones, because WinForms raises an error
    ''' when a second binding targets a property that is already bound; this lets the method run
    ''' more than once. OnPropertyChanged writes each edit to the source at once, not on validation.
    ''' </summary>
    Private Sub InitializeBindings()
        panel_grid_information.DataBindings.Clear()
        ' The grid-information and viewport-information panels tie their Visible property to the
        ' realistic-mode flag through NegateBinding rather than a plain binding.
        If _settings IsNot Nothing Then panel_grid_information.DataBindings.Add(New UUBase.Common.Databinding.NegateBinding(NameOf(panel_grid_information.Visible), _settings, BlastManagementPlanViewSettings.PI_IS_REALISTIC))

        panel_viewport_info.DataBindings.Clear()
        If _settings IsNot Nothing Then panel_viewport_info.DataBindings.Add(New UUBase.Common.Databinding.NegateBinding(NameOf(panel_viewport_info.Visible), _settings, BlastManagementPlanViewSettings.PI_IS_REALISTIC))

        dui_ring_marker_fixed_width.DataBindings.Clear()
        If _settings IsNot Nothing Then dui_ring_marker_fixed_width.DataBindings.Add(NameOf(dui_ring_marker_fixed_width.BaseValue), _settings.RingMarkerPositionSettings, "", True, DataSourceUpdateMode.OnPropertyChanged)

        dui_hole_scale.DataBindings.Clear()
        If _settings IsNot Nothing Then dui_hole_scale.DataBindings.Add(NameOf(dui_hole_scale.BaseValue), _settings.HolePositionSettings, "", True, DataSourceUpdateMode.OnPropertyChanged)

        dui_slot_hole_scale.DataBindings.Clear()
        If _settings IsNot Nothing Then dui_slot_hole_scale.DataBindings.Add(NameOf(dui_slot_hole_scale.BaseValue), _settings.HolePositionSettings, "", True, DataSourceUpdateMode.OnPropertyChanged)

        chk_show_hole_ids.DataBindings.Clear()
        If _settings IsNot Nothing Then chk_show_hole_ids.DataBindings.Add(NameOf(chk_show_hole_ids.Checked), _settings.HolesLabelsStyle, NameOf(_settings.HolesLabelsStyle.ShowHoleIDLabel), True, DataSourceUpdateMode.OnPropertyChanged)

        chk_show_blast_ids.DataBindings.Clear()
        If _settings IsNot Nothing Then chk_show_blast_ids.DataBindings.Add(NameOf(chk_show_blast_ids.Checked), _settings.HolesLabelsStyle, "", True, DataSourceUpdateMode.OnPropertyChanged)

        chk_show_ring_labels.DataBindings.Clear()
        If _settings IsNot Nothing Then chk_show_ring_labels.DataBindings.Add(NameOf(chk_show_ring_labels.Checked), _settings.RingLabelSettings, NameOf(_settings.RingLabelSettings.Show), True, DataSourceUpdateMode.OnPropertyChanged)

        chk_grid_show.DataBindings.Clear()
        ' chk_grid_show and chk_grid_visible are both bound to the grid settings' ShowGridLines, so the overlays tab and
        ' the grid tab show the same state. Enabled follows isRealisticMode (holes in their true
        ' positions, the only mode that draws the grid, compass and scale), which means these
        ' checkboxes are greyed out in the relative modes.
        If _settings IsNot Nothing Then chk_grid_show.DataBindings.Add(NameOf(chk_grid_show.Checked), _settings.GridDisplaySettings, NameOf(_settings.GridDisplaySettings.ShowGridLines), True, DataSourceUpdateMode.OnPropertyChanged)
        ' A second binding on the same control targets Enabled, not Checked, so it does not clash
        ' with the Checked binding just added.
        If _settings IsNot Nothing Then chk_grid_show.DataBindings.Add(NameOf(chk_grid_show.Enabled), _settings, BlastManagementPlanViewSettings.PI_IS_REALISTIC, True, DataSourceUpdateMode.OnPropertyChanged)

        chk_grid_visible.DataBindings.Clear()
        If _settings IsNot Nothing Then
            chk_grid_visible.DataBindings.Add(NameOf(chk_grid_visible.Checked), _settings.GridDisplaySettings, NameOf(_settings.GridDisplaySettings.ShowGridLines), True, DataSourceUpdateMode.OnPropertyChanged)
        End If
        If _settings IsNot Nothing Then
            chk_grid_visible.DataBindings.Add(NameOf(chk_grid_visible.Enabled), _settings, BlastManagementPlanViewSettings.PI_IS_REALISTIC, True, DataSourceUpdateMode.OnPropertyChanged)
        End If

        ' The compass and scale checkboxes follow the same pattern as the grid: Checked comes from
        ' their own setting and Enabled from the realistic-mode flag.
        chk_compass.DataBindings.Clear()
        If _settings IsNot Nothing Then chk_compass.DataBindings.Add(NameOf(chk_compass.Checked), _settings.CompassSettings, NameOf(_settings.CompassSettings.Show), True, DataSourceUpdateMode.OnPropertyChanged)
        If _settings IsNot Nothing Then chk_compass.DataBindings.Add(NameOf(chk_compass.Enabled), _settings, BlastManagementPlanViewSettings.PI_IS_REALISTIC, True, DataSourceUpdateMode.OnPropertyChanged)

        chk_scale.DataBindings.Clear()
        If _settings IsNot Nothing Then chk_scale.DataBindings.Add(NameOf(chk_scale.Checked), _settings, "", True, DataSourceUpdateMode.OnPropertyChanged)
        If _settings IsNot Nothing Then chk_scale.DataBindings.Add(NameOf(chk_scale.Enabled), _settings, BlastManagementPlanViewSettings.PI_IS_REALISTIC, True, DataSourceUpdateMode.OnPropertyChanged)

        ' The ring-marker line-style controls all take the same RingMarkerDisplaySettings object
        ' as their source.
        ls_selected_ring.DataBindings.Clear()
        If _settings IsNot Nothing Then ls_selected_ring.DataBindings.Add("", _settings.RingMarkerDisplaySettings, "", True, DataSourceUpdateMode.OnPropertyChanged)

        ls_surveyed_ring.DataBindings.Clear()
        If _settings IsNot Nothing Then ls_surveyed_ring.DataBindings.Add("", _settings.RingMarkerDisplaySettings, "", True, DataSourceUpdateMode.OnPropertyChanged)

        ls_edited_ring.DataBindings.Clear()
        If _settings IsNot Nothing Then ls_edited_ring.DataBindings.Add("", _settings.RingMarkerDisplaySettings, "", True, DataSourceUpdateMode.OnPropertyChanged)

        ls_planned.DataBindings.Clear()
        If _settings IsNot Nothing Then ls_planned.DataBindings.Add("", _settings.RingMarkerDisplaySettings, "", True, DataSourceUpdateMode.OnPropertyChanged)

        ls_blast_unavailable_holes.DataBindings.Clear()
        ' The unavailable and available hole styles are nested objects under
        ' MultiBlastHoleDrawingSettings, so the line-style and fill-colour controls bind to those
        ' objects or their Fill.
        If _settings IsNot Nothing Then ls_blast_unavailable_holes.DataBindings.Add("", _settings.MultiBlastHoleDrawingSettings.UnavailableHoleStyle, "", True, DataSourceUpdateMode.OnPropertyChanged)

        ls_blast_available_holes.DataBindings.Clear()
        If _settings IsNot Nothing Then ls_blast_available_holes.DataBindings.Add("", _settings.MultiBlastHoleDrawingSettings.AvailableHoleStyle, "", True, DataSourceUpdateMode.OnPropertyChanged)

        ls_in_blast_holes.DataBindings.Clear()
        If _settings IsNot Nothing Then ls_in_blast_holes.DataBindings.Add("", _settings.MultiBlastHoleDrawingSettings, "", True, DataSourceUpdateMode.OnPropertyChanged)

        cp_blast_mode_unavailable_holes.DataBindings.Clear()
        If _settings IsNot Nothing Then cp_blast_mode_unavailable_holes.DataBindings.Add("", _settings.MultiBlastHoleDrawingSettings.UnavailableHoleStyle.Fill, "", True, DataSourceUpdateMode.OnPropertyChanged)

        cp_blast_mode_available_holes.DataBindings.Clear()
        If _settings IsNot Nothing Then cp_blast_mode_available_holes.DataBindings.Add("", _settings.MultiBlastHoleDrawingSettings.AvailableHoleStyle.Fill, "", True, DataSourceUpdateMode.OnPropertyChanged)

        ts_ids.DataBindings.Clear()
        If _settings IsNot Nothing Then ts_ids.DataBindings.Add("", _settings.HolesLabelsStyle, "", True, DataSourceUpdateMode.OnPropertyChanged)

        ts_blast_ids.DataBindings.Clear()
        If _settings IsNot Nothing Then ts_blast_ids.DataBindings.Add("", _settings.HolesLabelsStyle, "", True, DataSourceUpdateMode.OnPropertyChanged)

        ' These two controls sit in the relative-holes group, whose visibility
        ' UpdateRelativeHolesControls controls.
        chk_uniform.DataBindings.Clear()
        chk_uniform.DataBindings.Add(NameOf(chk_uniform.Checked), _settings.HolePositionSettings, "", True, DataSourceUpdateMode.OnPropertyChanged)

        spacing_ratio.DataBindings.Clear()
        spacing_ratio.DataBindings.Add("", _settings.HolePositionSettings, "", True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    ''' <summary>
    ''' The root node of this section's tree; the other nodes tagged in InitializeControls sit under
    ''' it.
    ''' </summary>
    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_parent
    End Function

    ''' <summary>
    ''' Returns the six tabs that the node tags in InitializeControls point to.
    ''' </summary>
    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return {tab_holes, tab_overlays, tab_ring_markers, tab_labels, tab_grid, tab_position_mode}
    End Function

    ''' <summary>
    ''' Returns the six panel controls that hold the contents of this section's tabs.
    ''' </summary>
    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return {SuperTabControlPanel_Holes, SuperTabControlPanel_Grid, SuperTabControlPanel_Overlays, SuperTabControlPanel_RingMarkers, SuperTabControlPanel_Labels, SuperTabControlPanel_position_mode}
    End Function

    ''' <summary>
    ''' Only writes the new mode into the settings; the relative-holes controls are updated in
    ''' OnHolePositionSettingsPropertyChanged, which reacts to the HolePositionMode notification.
    ''' </summary>
    Private Sub OnHolePositionModeChanged(sender As Object, e As EventArgs)
        Dim Value As HolesPositioningSettings.PositioningType = CType(cbo_hole_position_mode.SelectedEnumValue, HolesPositioningSettings.PositioningType)
        _settings.HolePositionSettings.HolePositionMode = Value
    End Sub
    Private Sub OnHoleLabelPositionChanged(sender As Object, e As EventArgs)
        Dim Value As RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition = CType(cbo_hole_label_position.SelectedEnumValue, RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition)
        _settings.HolesLabelsStyle.HoleLabelPosition = Value
    End Sub
    Private Sub OnBlastLabelPositionChanged(sender As Object, e As EventArgs)
        Dim Value As RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition = CType(cbo_hole_blast_label_position.SelectedEnumValue, RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition)
        _settings.HolesLabelsStyle.BlastsLabelPosition = Value
    End Sub

    ''' <summary>
    ''' The chosen enum value is stored as an Int32, which is why the read-only test compares it
    ''' with 0.
    ''' </summary>
    Private Sub OnRingMarkerCalculationChanged(sender As Object, e As EventArgs)
        _settings.RingMarkerPositionSettings.HowToCalculateRingMarker = Convert.ToInt32(cbo_how_to_calc_ring_markers.SelectedEnumValue)

        dui_ring_marker_fixed_width.IsInputReadOnly = _settings.RingMarkerPositionSettings.HowToCalculateRingMarker <> 0
        lbl_fixed_marker_length.Enabled = Not (dui_ring_marker_fixed_width.IsInputReadOnly)
    End Sub

    ''' <summary>
    ''' Only the RelativeHoles mode shows the six relative-holes controls; for example, any other
    ''' PositioningType leaves showRelative False and hides all six at once.
    ''' </summary>
    Private Sub UpdateRelativeHolesControls(positionMode As HolesPositioningSettings.PositioningType)
        Dim showRelative As Boolean

        showRelative = False

        Select Case positionMode
            Case HolesPositioningSettings.PositioningType.RelativeHoles
                showRelative = True
        End Select
        grpLbl_RelativeHoles.Visible = showRelative
        lblUniform.Visible = showRelative
        lblSpacingRatio.Visible = showRelative
        chk_uniform.Visible = showRelative
        spacing_ratio.Visible = showRelative
        lblPercentage.Visible = showRelative
    End Sub

    ''' <summary>
    ''' Select Case True runs the first Case whose condition is True; property names that match no
    ''' Case are ignored.
    ''' </summary>
    Private Sub OnHolePositionSettingsPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case True
            Case e.PropertyName = NameOf(_settings.HolePositionSettings.HolePositionMode)
                ' The combo handler is detached while the combo is set from the model; otherwise
                ' the change would fire OnHolePositionModeChanged and write the same value back
                ' into the settings, causing a second notification.
                RemoveHandler cbo_hole_position_mode.SelectedIndexChanged, AddressOf OnHolePositionModeChanged
                cbo_hole_position_mode.SelectedEnumValue = _settings.HolePositionSettings.HolePositionMode
                ' Visibility is refreshed here, while the handler is detached, because this is the
                ' one path that runs both when the user picks a mode and when code changes it.
                UpdateRelativeHolesControls(_settings.HolePositionSettings.HolePositionMode)
                AddHandler cbo_hole_position_mode.SelectedIndexChanged, AddressOf OnHolePositionModeChanged
        End Select
    End Sub

    Private Sub OnRingMarkerPositionSettingsPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case True
            Case e.PropertyName = NameOf(_settings.RingMarkerPositionSettings.HowToCalculateRingMarker)
                ' Same detach-and-reattach guard as for the hole position mode. Because
                ' OnRingMarkerCalculationChanged is detached, this handler also applies the
                ' read-only and label state itself.
                RemoveHandler cbo_how_to_calc_ring_markers.SelectedIndexChanged, AddressOf OnRingMarkerCalculationChanged
                cbo_how_to_calc_ring_markers.SelectedEnumValue = _settings.RingMarkerPositionSettings.HowToCalculateRingMarker
                dui_ring_marker_fixed_width.IsInputReadOnly = _settings.RingMarkerPositionSettings.HowToCalculateRingMarker <> 0
                lbl_fixed_marker_length.Enabled = Not (dui_ring_marker_fixed_width.IsInputReadOnly)
                AddHandler cbo_how_to_calc_ring_markers.SelectedIndexChanged, AddressOf OnRingMarkerCalculationChanged
        End Select
    End Sub

    ''' <summary>
    ''' Hole and blast labels share one settings object, so a single handler tells them apart by
    ''' property name and syncs only the matching combo.
    ''' </summary>
    Private Sub OnHolesLabelsStylePropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case True
            Case e.PropertyName = NameOf(_settings.HolesLabelsStyle.HoleLabelPosition)
                RemoveHandler cbo_hole_label_position.SelectedIndexChanged, AddressOf OnHoleLabelPositionChanged
                cbo_hole_label_position.SelectedEnumValue = _settings.HolesLabelsStyle.HoleLabelPosition
                AddHandler cbo_hole_label_position.SelectedIndexChanged, AddressOf OnHoleLabelPositionChanged
            Case e.PropertyName = NameOf(_settings.HolesLabelsStyle.BlastsLabelPosition)
                RemoveHandler cbo_hole_blast_label_position.SelectedIndexChanged, AddressOf OnBlastLabelPositionChanged
                cbo_hole_blast_label_position.SelectedEnumValue = _settings.HolesLabelsStyle.BlastsLabelPosition
                AddHandler cbo_hole_blast_label_position.SelectedIndexChanged, AddressOf OnBlastLabelPositionChanged
        End Select
    End Sub

    ''' <summary>
    ''' Removes the three PropertyChanged subscriptions made in InitializeControls, so the settings
    ''' objects no longer reference this section or call into its controls.
    ''' </summary>
    Public Sub ClearHandlers()
        RemoveHandler _settings.HolePositionSettings.PropertyChanged, AddressOf OnHolePositionSettingsPropertyChanged
        RemoveHandler _settings.RingMarkerPositionSettings.PropertyChanged, AddressOf OnRingMarkerPositionSettingsPropertyChanged
        RemoveHandler _settings.HolesLabelsStyle.PropertyChanged, AddressOf OnHolesLabelsStylePropertyChanged
    End Sub

    ''' <summary>
    ''' Runs when the section is disposed, so the settings subscriptions end together with the
    ''' controls they update.
    ''' </summary>
    Private Sub OnSectionDisposed() Handles MyBase.Disposed
        ClearHandlers()
    End Sub

End Class
