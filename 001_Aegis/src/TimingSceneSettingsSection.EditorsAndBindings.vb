' Builds the timing view's options page. The constructor fills the enum combo boxes from the
' current TimingViewSettings and hooks their selection events, then binds the remaining editors
' directly to properties of the settings and their nested objects. The handlers at the end write
' combo changes back. Checkboxes, line and text styles, colour pickers and numeric editors instead
' write through WinForms bindings as soon as their value changes. Whether the explosive and
' multi-blast editors are enabled follows the hole drawing settings' isColorByExplosiveSelected
' and isColorByBlastSelected flags, and the overlay checkboxes follow IsEditable.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.Base.Holes.DrawingSettings
Imports calmeZo.Aegis.Base.Holes.ExplosiveAndNonExplosive
Imports calmeZo.Aegis.Base.Holes.Positioning
Imports UUBase.Common.Databinding
Imports UUBase.Common.Math.Units

Partial Public Class TimingSceneSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    ''' <summary>The timing view's page of the timing manager's options, on the view settings given.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As TimingViewSettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' The order matters here. InitializeComponent must create the controls before anything
        ' touches them. _section_data must be assigned before InitializeSettingsEditors, because
        ' every editor reads through the Settings property, which returns _section_data. Bindings
        ' come last, once the combos and handlers are in place.
        _section_data = settings
        InitializeSettingsEditors()
        UpdateDataBindings()
    End Sub

    ''' <summary>
    ''' Gives the settings passed to the constructor, typed as TimingViewSettings. Every editor,
    ''' binding and handler in this file goes through it, so it must not be read before the
    ''' constructor assigns _section_data.
    ''' </summary>
    Private ReadOnly Property Settings As TimingViewSettings
        Get
            Return _section_data
        End Get
    End Property

    ''' <summary>
    ''' Sets up the parts of the page that are not plain bindings: enum combos, selection and
    ''' PropertyChanged handlers, node-to-tab tags and the two numeric editors. It runs once, from
    ''' the constructor.
    ''' </summary>
    Private Sub InitializeSettingsEditors()
        ' Each combo is initialized from the current setting before its SelectedIndexChanged
        ' handler is attached. Any selection change raised while Initialize runs therefore reaches
        ' no handler and is not written back into the settings.
        cbo_hole_position_mode.Initialize(GetType(HolesPositioningSettings.PositioningType), Settings.HolePositionSettings.HolePositionMode, 0)
        AddHandler cbo_hole_position_mode.SelectedIndexChanged, AddressOf cbo_hole_position_mode_SelectedIndexChanged
        cbo_hole_drawing_mode.Initialize(GetType(RingsetHolesDisplaySettings.HoleDrawingMode), Settings.HoleDrawingSettings.SelectedHoleDrawingMode, 0)
        AddHandler cbo_hole_drawing_mode.SelectedIndexChanged, AddressOf cbo_hole_drawing_mode_SelectedIndexChanged

        cbo_hole_label_position.Initialize(GetType(RingsetHoleTimingLabelDisplayStyle.LabelPosition), Settings.HolesLabelsStyle.HoleLabelPosition, 0)
        AddHandler cbo_hole_label_position.SelectedIndexChanged, AddressOf cbo_hole_label_position_SelectedIndexChanged
        cbo_delay_label_position.Initialize(GetType(RingsetHoleTimingLabelDisplayStyle.LabelPosition), Settings.HolesLabelsStyle.DelayLabelPosition, 0)
        AddHandler cbo_delay_label_position.SelectedIndexChanged, AddressOf cbo_delay_label_position_SelectedIndexChanged
        cbo_hole_explosive_drawing.Initialize(GetType(RingsetHolesColoredByExplosiveDrawingSettings.HoleDrawStyle), Settings.HoleDrawingSettings.ColorHolesByExplosiveSettings.ExplosiveHoleDrawingMode, 0)
        AddHandler cbo_hole_explosive_drawing.SelectedIndexChanged, AddressOf cbo_hole_explosive_drawing_SelectedIndexChanged
        cbo_how_to_calc_ring_markers.Initialize(GetType(RingMarkerScreenElementSettings.RingMarkerLengthType), Settings.RingMarkerPositionSettings.HowToCalculateRingMarker, 0)

        AddHandler cbo_how_to_calc_ring_markers.SelectedIndexChanged, AddressOf cbo_how_to_calc_ring_markers_Changed
        ' Each nested settings object's PropertyChanged is routed to its own handler. Changes to
        ' those objects, whether made by this page's editors or by other code, then reach the
        ' page. Settings.HoleDrawingSettings and its ColorHolesByExplosiveSettings are subscribed
        ' separately, since they are separate objects.
        AddHandler Settings.HolePositionSettings.PropertyChanged, AddressOf OnHolePositionSettingsChanged
        AddHandler Settings.RingMarkerPositionSettings.PropertyChanged, AddressOf OnRingMarkerSettingsChanged
        AddHandler Settings.HoleDrawingSettings.PropertyChanged, AddressOf OnHoleDrawingSettingsChanged
        AddHandler Settings.HoleDrawingSettings.ColorHolesByExplosiveSettings.PropertyChanged, AddressOf OnExplosiveDrawingSettingsChanged
        AddHandler Settings.HolesLabelsStyle.PropertyChanged, AddressOf OnLabelsStyleChanged

        ' Each tree node carries in its Tag the tab it stands for. Both node_general and the root
        ' node_parent point at tab_overlays.
        node_ring_markers.Tag = tab_ring_markers
        node_general.Tag = tab_overlays
        node_parent.Tag = tab_overlays
        node_holes.Tag = tab_holes
        node_labels.Tag = tab_labels
        node_grid.Tag = tab_grid
        node_postion_mode.Tag = tab_position_mode

        ' The fixed-width editor is editable only in Fixed mode. For example, with
        ' HowToCalculateRingMarker = Fixed, IsInputReadOnly is False and the label below is
        ' enabled. With any other length type, the input is read-only and the label is disabled.
        ' This is evaluated once, here, from the value at construction.
        dui_ring_marker_fixed_width.IsInputReadOnly = Settings.RingMarkerPositionSettings.HowToCalculateRingMarker <> RingMarkerScreenElementSettings.RingMarkerLengthType.Fixed
        ' The length editor is set up with the active project's Metric setting, taken from the
        ' global settings passed to the base constructor.
        ControlExtensions.Initialize(dui_ring_marker_fixed_width, New LengthConverter(1), 1, 3, _global.ActiveProject.Metric, 2)
        ControlExtensions.Initialize(dui_enabled_hole_color_opacity, New PercentConverter(Percent.Unit.Percent), 0, 0)
        lbl_fixed_marker_length.Enabled = Not dui_ring_marker_fixed_width.IsInputReadOnly

        ' upd_gui is passed the current hole position mode once all editors exist, so the page
        ' starts out matching the stored mode.
        upd_gui(Settings.HolePositionSettings.HolePositionMode)
    End Sub

    ''' <summary>
    ''' Each control's bindings are cleared before new ones are added. A WinForms control rejects
    ''' two bindings to the same property, so re-running this method would otherwise throw. When
    ''' Settings is Nothing, every control is left cleared and unbound.
    ''' </summary>
    Private Sub UpdateDataBindings()
        panel_grid_information.DataBindings.Clear()
        ' The grid and viewport information panels tie Visible to IsEditable through NegateBinding
        ' rather than a plain Binding, unlike the overlay checkboxes further down.
        If Settings IsNot Nothing Then panel_grid_information.DataBindings.Add(New NegateBinding("Visible", Settings, "IsEditable"))
        panel_viewport_info.DataBindings.Clear()
        If Settings IsNot Nothing Then panel_viewport_info.DataBindings.Add(New NegateBinding("Visible", Settings, "IsEditable"))

        dui_ring_marker_fixed_width.DataBindings.Clear()
        ' The property name comes from the PI_FIXED_RING_MARKER_LENGTH constant rather than a
        ' literal. OnPropertyChanged pushes each edit into the settings immediately instead of
        ' waiting for the control to validate.
        If Settings IsNot Nothing Then dui_ring_marker_fixed_width.DataBindings.Add(New Binding("Value", Settings.RingMarkerPositionSettings, RingMarkerScreenElementSettings.PI_FIXED_RING_MARKER_LENGTH, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_enabled_hole_color_opacity.DataBindings.Clear()
        ' The opacity editor gets two bindings. Its read-only state follows
        ' isColorByExplosiveSelected through NegateBinding. Its value is EnabledColorMixingRatio,
        ' shown through the PercentConverter set in InitializeSettingsEditors.
        If Settings IsNot Nothing Then dui_enabled_hole_color_opacity.DataBindings.Add(New NegateBinding("IsInputReadOnly", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByExplosiveSelected)))
        If Settings IsNot Nothing Then dui_enabled_hole_color_opacity.DataBindings.Add(New Binding("Value", Settings.HoleDrawingSettings.ColorHolesByExplosiveSettings, "EnabledColorMixingRatio", True, DataSourceUpdateMode.OnPropertyChanged))

        dui_hole_scale.DataBindings.Clear()
        If Settings IsNot Nothing Then dui_hole_scale.DataBindings.Add(New Binding("Value", Settings.HolePositionSettings, "SphereScale", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_slot_hole_scale.DataBindings.Clear()
        If Settings IsNot Nothing Then dui_slot_hole_scale.DataBindings.Add(New Binding("Value", Settings.HolePositionSettings, "SlotScale", True, DataSourceUpdateMode.OnPropertyChanged))

        chk_show_hole_ids.DataBindings.Clear()
        If Settings IsNot Nothing Then chk_show_hole_ids.DataBindings.Add(New Binding("Checked", Settings.HolesLabelsStyle, "DrawHoleId", True, DataSourceUpdateMode.OnPropertyChanged))
        chk_show_timings.DataBindings.Clear()
        If Settings IsNot Nothing Then chk_show_timings.DataBindings.Add(New Binding("Checked", Settings.HolesLabelsStyle, "DrawHoleDelay", True, DataSourceUpdateMode.OnPropertyChanged))
        chk_show_ring_labels.DataBindings.Clear()
        If Settings IsNot Nothing Then chk_show_ring_labels.DataBindings.Add(New Binding("Checked", Settings.RingLabelSettings, "DrawLabels", True, DataSourceUpdateMode.OnPropertyChanged))

        chk_grid_show.DataBindings.Clear()
        If Settings IsNot Nothing Then chk_grid_show.DataBindings.Add(New Binding("Checked", Settings, NameOf(TimingViewSettings.ShowGridLayer), True, DataSourceUpdateMode.OnPropertyChanged))
        ' The grid, compass and scale checkboxes bind Enabled straight to IsEditable. Each
        ' checkbox therefore holds two bindings on the same Settings object, both added after the
        ' single Clear.
        If Settings IsNot Nothing Then chk_grid_show.DataBindings.Add(New Binding("Enabled", Settings, "IsEditable", True, DataSourceUpdateMode.OnPropertyChanged))
        chk_grid_visible.DataBindings.Clear()
        ' This checkbox and chk_grid_show both bind to ShowGridLayer, so toggling either one updates
        ' the other through the shared setting.
        If Settings IsNot Nothing Then chk_grid_visible.DataBindings.Add(New Binding("Checked", Settings, NameOf(TimingViewSettings.ShowGridLayer), True, DataSourceUpdateMode.OnPropertyChanged))
        If Settings IsNot Nothing Then chk_grid_visible.DataBindings.Add(New Binding("Enabled", Settings, "IsEditable", True, DataSourceUpdateMode.OnPropertyChanged))
        chk_compass.DataBindings.Clear()
        If Settings IsNot Nothing Then chk_compass.DataBindings.Add(New Binding("Checked", Settings, NameOf(TimingViewSettings.ShowCompassLayer), True, DataSourceUpdateMode.OnPropertyChanged))
        If Settings IsNot Nothing Then chk_compass.DataBindings.Add(New Binding("Enabled", Settings, "IsEditable", True, DataSourceUpdateMode.OnPropertyChanged))
        chk_scale.DataBindings.Clear()
        If Settings IsNot Nothing Then chk_scale.DataBindings.Add(New Binding("Checked", Settings, NameOf(TimingViewSettings.ShowScaleLayer), True, DataSourceUpdateMode.OnPropertyChanged))
        If Settings IsNot Nothing Then chk_scale.DataBindings.Add(New Binding("Enabled", Settings, "IsEditable", True, DataSourceUpdateMode.OnPropertyChanged))

        ls_surveyed_ring.DataBindings.Clear()
        ' The mapping is not name-for-name: ls_planned edits UneditedRingStyle, while the surveyed
        ' and edited pickers edit SurveyedRingStyle and EditedRingStyle.
        If Settings IsNot Nothing Then ls_surveyed_ring.DataBindings.Add(New Binding("SelectedLineStyle", Settings.RingMarkerDisplaySettings, NameOf(RingMarkersDisplaySettings.SurveyedRingStyle), True, DataSourceUpdateMode.OnPropertyChanged))
        ls_edited_ring.DataBindings.Clear()
        If Settings IsNot Nothing Then ls_edited_ring.DataBindings.Add(New Binding("SelectedLineStyle", Settings.RingMarkerDisplaySettings, NameOf(RingMarkersDisplaySettings.EditedRingStyle), True, DataSourceUpdateMode.OnPropertyChanged))
        ls_planned.DataBindings.Clear()
        If Settings IsNot Nothing Then ls_planned.DataBindings.Add(New Binding("SelectedLineStyle", Settings.RingMarkerDisplaySettings, NameOf(RingMarkersDisplaySettings.UneditedRingStyle), True, DataSourceUpdateMode.OnPropertyChanged))

        ls_explosive_holes.DataBindings.Clear()
        ' Formatting is off on these Enabled bindings, so isColorByExplosiveSelected and
        ' isColorByBlastSelected are used directly as Boolean values. They enable the
        ' explosive-colouring and multi-blast editors respectively.
        If Settings IsNot Nothing Then ls_explosive_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByExplosiveSelected)))
        If Settings IsNot Nothing Then ls_explosive_holes.DataBindings.Add(New Binding("SelectedLineStyle", Settings.HoleDrawingSettings.ColorHolesByExplosiveSettings, NameOf(RingsetHolesColoredByExplosiveDrawingSettings.ExplosiveHoleOutline), True, DataSourceUpdateMode.OnPropertyChanged))
        ls_explosive_unavailable_holes.DataBindings.Clear()
        If Settings IsNot Nothing Then ls_explosive_unavailable_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByExplosiveSelected)))
        ' The data source here is the UnavailableHoleStyle object as read at this moment, and the
        ' binding follows its Outline property. If that object is later replaced by a new one, the
        ' control stays bound to the old object until this method runs again. The same holds for
        ' every nested style and Fill object bound below.
        If Settings IsNot Nothing Then ls_explosive_unavailable_holes.DataBindings.Add(New Binding("SelectedLineStyle", Settings.HoleDrawingSettings.ColorHolesByExplosiveSettings.UnavailableHoleStyle, "Outline", True, DataSourceUpdateMode.OnPropertyChanged))
        ls_mb_unavailable_holes.DataBindings.Clear()
        If Settings IsNot Nothing Then ls_mb_unavailable_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByBlastSelected)))
        If Settings IsNot Nothing Then ls_mb_unavailable_holes.DataBindings.Add(New Binding("SelectedLineStyle", Settings.HoleDrawingSettings.MultiBlastHoleDrawingSettings.UnavailableHoleStyle, "Outline", True, DataSourceUpdateMode.OnPropertyChanged))
        ls_mb_unassigned_holes.DataBindings.Clear()
        If Settings IsNot Nothing Then ls_mb_unassigned_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByBlastSelected)))
        If Settings IsNot Nothing Then ls_mb_unassigned_holes.DataBindings.Add(New Binding("SelectedLineStyle", Settings.HoleDrawingSettings.MultiBlastHoleDrawingSettings.AvailableHoleStyle, "Outline", True, DataSourceUpdateMode.OnPropertyChanged))
        ls_mb_in_blast_holes.DataBindings.Clear()
        If Settings IsNot Nothing Then ls_mb_in_blast_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByBlastSelected)))
        ' The in-blast style binds to MultiBlastInBSW on MultiBlastHoleDrawingSettings itself. The
        ' unavailable and unassigned styles above bind to the Outline of nested style objects
        ' instead.
        If Settings IsNot Nothing Then ls_mb_in_blast_holes.DataBindings.Add(New Binding("SelectedLineStyle", Settings.HoleDrawingSettings.MultiBlastHoleDrawingSettings, "MultiBlastInBSW", True, DataSourceUpdateMode.OnPropertyChanged))

        cp_by_explosive_unavailable_holes.DataBindings.Clear()
        If Settings IsNot Nothing Then cp_by_explosive_unavailable_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByExplosiveSelected)))
        ' The colour pickers edit the Color of each style's Fill object, the same style objects
        ' whose Outline the line-style pickers above edit. So a hole state's fill and outline are
        ' set by two different controls.
        If Settings IsNot Nothing Then cp_by_explosive_unavailable_holes.DataBindings.Add(New Binding("SelectedColor", Settings.HoleDrawingSettings.ColorHolesByExplosiveSettings.UnavailableHoleStyle.Fill, "Color", True, DataSourceUpdateMode.OnPropertyChanged))
        cp_mb_unavailable_holes.DataBindings.Clear()
        If Settings IsNot Nothing Then cp_mb_unavailable_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByBlastSelected)))
        If Settings IsNot Nothing Then cp_mb_unavailable_holes.DataBindings.Add(New Binding("SelectedColor", Settings.HoleDrawingSettings.MultiBlastHoleDrawingSettings.UnavailableHoleStyle.Fill, "Color", True, DataSourceUpdateMode.OnPropertyChanged))
        cp_mb_unassigned_holes.DataBindings.Clear()
        If Settings IsNot Nothing Then cp_mb_unassigned_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByBlastSelected)))
        If Settings IsNot Nothing Then cp_mb_unassigned_holes.DataBindings.Add(New Binding("SelectedColor", Settings.HoleDrawingSettings.MultiBlastHoleDrawingSettings.AvailableHoleStyle.Fill, "Color", True, DataSourceUpdateMode.OnPropertyChanged))

        lbl_explosive_bg_opacity.DataBindings.Clear()
        ' These labels have no data of their own. They are bound only so that they grey out
        ' together with the explosive-colouring editors whenever isColorByExplosiveSelected is
        ' False.
        If Settings IsNot Nothing Then lbl_explosive_bg_opacity.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByExplosiveSelected)))
        lbl_explosive_explosive_hole_outline.DataBindings.Clear()
        If Settings IsNot Nothing Then lbl_explosive_explosive_hole_outline.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByExplosiveSelected)))
        lbl_explosive_header.DataBindings.Clear()
        If Settings IsNot Nothing Then lbl_explosive_header.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByExplosiveSelected)))
        lbl_explosive_multiple_mode.DataBindings.Clear()
        If Settings IsNot Nothing Then lbl_explosive_multiple_mode.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByExplosiveSelected)))
        lbl_explosive_unavailable_hole.DataBindings.Clear()
        If Settings IsNot Nothing Then lbl_explosive_unavailable_hole.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByExplosiveSelected)))

        lbl_mb_coloring_header.DataBindings.Clear()
        ' In the same way, the multi-blast labels follow isColorByBlastSelected, matching the
        ' multi-blast line-style pickers and colour pickers bound above.
        If Settings IsNot Nothing Then lbl_mb_coloring_header.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByBlastSelected)))
        lbl_mb_unavailable_holes.DataBindings.Clear()
        If Settings IsNot Nothing Then lbl_mb_unavailable_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByBlastSelected)))
        lbl_mb_unassigned_holes.DataBindings.Clear()
        If Settings IsNot Nothing Then lbl_mb_unassigned_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByBlastSelected)))
        lbl_mb_in_blast_holes.DataBindings.Clear()
        If Settings IsNot Nothing Then lbl_mb_in_blast_holes.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByBlastSelected)))

        cbo_hole_explosive_drawing.DataBindings.Clear()
        ' The explosive drawing combo is not data-bound for its value, which goes through its
        ' SelectedIndexChanged handler. Only its Enabled state is bound here.
        If Settings IsNot Nothing Then cbo_hole_explosive_drawing.DataBindings.Add(New Binding("Enabled", Settings.HoleDrawingSettings, NameOf(RingsetHolesDisplaySettings.isColorByExplosiveSelected)))

        ts_ids.DataBindings.Clear()
        ' Hole ID and delay labels each get their own text style on HolesLabelsStyle. The matching
        ' checkboxes above bind to DrawHoleId and DrawHoleDelay on the same object.
        If Settings IsNot Nothing Then ts_ids.DataBindings.Add(New Binding("SelectedStyle", Settings.HolesLabelsStyle, "HoleIdStyle", True, DataSourceUpdateMode.OnPropertyChanged))
        ts_delays.DataBindings.Clear()
        If Settings IsNot Nothing Then ts_delays.DataBindings.Add(New Binding("SelectedStyle", Settings.HolesLabelsStyle, "DelayStyle", True, DataSourceUpdateMode.OnPropertyChanged))

        chk_uniform.DataBindings.Clear()
        ' These two bindings have the same Settings IsNot Nothing check as every binding above.
        If Settings IsNot Nothing Then chk_uniform.DataBindings.Add(New Binding("Checked", Settings.HolePositionSettings, "UniformDrawingEnabled", True, DataSourceUpdateMode.OnPropertyChanged))
        spacing_ratio.DataBindings.Clear()
        ' The spacing editor's Ratio property maps to DesiredSpacing. chk_uniform, just above,
        ' maps to UniformDrawingEnabled on the same HolePositionSettings object.
        If Settings IsNot Nothing Then spacing_ratio.DataBindings.Add(New Binding("Ratio", Settings.HolePositionSettings, "DesiredSpacing", True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    ''' <summary>
    ''' The root of this section's tree. Its Tag was set to tab_overlays in
    ''' InitializeSettingsEditors.
    ''' </summary>
    Public Overrides Function GetRootNode() As Node
        Return node_parent
    End Function

    Protected Overrides Function GetSuperTabs() As SuperTabItem()
        ' Six tabs, one per tagged tree page. node_general and node_parent share tab_overlays, so
        ' seven nodes map onto these six.
        Return {tab_holes, tab_overlays, tab_ring_markers, tab_labels, tab_grid, tab_position_mode}
    End Function

    Protected Overrides Function GetSuperTabPanels() As SuperTabControlPanel()
        ' The same six pages as GetSuperTabs but in a different order: grid comes second here,
        ' while it is fifth among the tabs.
        Return {SuperTabControlPanel_Holes, SuperTabControlPanel_Grid, SuperTabControlPanel_Overlays, SuperTabControlPanel_RingMarkers, SuperTabControlPanel_Labels, SuperTabControlPanel_position_mode}
    End Function

    Private Sub cbo_hole_position_mode_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Reads the selected enum value and stores it as the hole position mode. Because
        ' HolePositionSettings is subscribed to OnHolePositionSettingsChanged, a PropertyChanged
        ' raised by this write is reported there.
        Dim val As HolesPositioningSettings.PositioningType = cbo_hole_position_mode.SelectedEnumValue
        Settings.HolePositionSettings.HolePositionMode = val
    End Sub

    Private Sub cbo_hole_drawing_mode_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Stores the selected drawing mode on HoleDrawingSettings. Its PropertyChanged is routed
        ' to OnHoleDrawingSettingsChanged in InitializeSettingsEditors.
        Dim val As RingsetHolesDisplaySettings.HoleDrawingMode = cbo_hole_drawing_mode.SelectedEnumValue
        Settings.HoleDrawingSettings.SelectedHoleDrawingMode = val
    End Sub

    Private Sub cbo_hole_label_position_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Hole and delay label positions share the LabelPosition enum but are stored in separate
        ' properties, so each combo writes only its own.
        Dim val As RingsetHoleTimingLabelDisplayStyle.LabelPosition = cbo_hole_label_position.SelectedEnumValue
        Settings.HolesLabelsStyle.HoleLabelPosition = val
    End Sub

    Private Sub cbo_delay_label_position_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim val As RingsetHoleTimingLabelDisplayStyle.LabelPosition = cbo_delay_label_position.SelectedEnumValue
        Settings.HolesLabelsStyle.DelayLabelPosition = val
    End Sub

    Private Sub cbo_hole_explosive_drawing_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Unlike the handlers above, this one converts SelectedEnumValue with an explicit CType
        ' before assigning it to ExplosiveHoleDrawingMode.
        Settings.HoleDrawingSettings.ColorHolesByExplosiveSettings.ExplosiveHoleDrawingMode = CType(cbo_hole_explosive_drawing.SelectedEnumValue, RingsetHolesColoredByExplosiveDrawingSettings.HoleDrawStyle)
    End Sub
End Class
