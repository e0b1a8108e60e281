' Builds the ring outline page of a settings dialog, showing the fields of a
' RingOutlineOverlayDisplaySettings object and keeping them in sync. Checkboxes, length inputs and
' the line style picker are tied to the settings through WinForms data bindings. The four enum
' combo boxes are synced by hand: their SelectedIndexChanged handlers write to the settings, and
' OnPropertyChanged copies settings changes back to the combos. The show outline checkbox enables
' or disables the whole page, and the wireframe checkbox shows or hides the mesh tracing controls.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.Rendering
Imports CalteNor
Imports UUBase.Common.Math.Units

Public Class RingOutlineOverlayDisplaySettingsSection

    'strings
    Private _caption As String
    Private _description As String
    'container
    Private _container As RingOutlineOverlayDisplaySettings

    ''' <summary>
    ''' The constructor wires the section to one settings object, which it also passes to the base
    ''' class as a settings source.
    ''' </summary>
    Public Sub New(global_settings As GlobalSettings, settings As RingOutlineOverlayDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        _container = settings
        InitializeControls()
        ' This is subscribed only after the controls are set up, so changes made during setup do
        ' not reach OnPropertyChanged. OnDisposeControl removes it again.
        AddHandler _container.PropertyChanged, AddressOf OnPropertyChanged
    End Sub

    ''' <summary>
    ''' Fills the controls from the settings and attaches handlers, once per instance from the
    ''' constructor.
    ''' </summary>
    Private Sub InitializeControls()
        AddHandler cb_show_ring_outline.CheckedChangedEx, AddressOf OnShowOutlineChanged
        AddHandler cb_wireframe_enable.CheckedChangedEx, AddressOf OnWireframeChecked
        ' The four offset inputs are set up together as length inputs whose units follow the
        ' active project's metric setting.
        ControlExtensions.Initialize(New CalteNor.DoubleUnitInput3() {dui_collar_offset, dui_toe_offset, dui_left_offset, dui_right_offset}, New LengthConverter(1), 1, 3, _global.ActiveProject.Metric, 3)
        cbo_hole_charge.Initialize(GetType(RingOutlineGenerator.MeasureFrom), _container.MeasureFrom, 0)
        cbo_offset_mode.Initialize(GetType(RingOutlineGenerator.OffsetMode), _container.LeftRightOffsetMode, 0)
        ' The excluded enum list is set before Initialize fills the list, so
        ' NotDirectlyReferenceable is not offered as a mesh type.
        cbo_mesh_type.ExcludedEnums = (New System.Enum() {AegisMesh.MeshType.NotDirectlyReferenceable}).ToList()
        cbo_mesh_type.Initialize(GetType(AegisMesh.MeshType), _container.MeshTypeToTrace, 0)
        cbo_intersection.Initialize(GetType(RingOutlineGenerator.IntersectionPoint), _container.IntersectionLocation, 0)
        ' Sets the enabled and visible state once for the starting values. Later checkbox changes
        ' run the same methods through the CheckedChangedEx handlers attached above.
        ToggleActiveControls()
        AddBindings()
        ' Links the tree node that GetRootNode returns to the tab that holds this page.
        node_ring_outline.Tag = tab_ring_outline
    End Sub
    ''' <summary>
    ''' Binds each non-enum control to a settings property by name. OnPropertyChanged mode writes a
    ''' value back as soon as the control changes, not when focus leaves it.
    ''' </summary>
    Private Sub AddBindings()
        If Me._container IsNot Nothing Then
            ' Each control's bindings are cleared before adding. WinForms throws if two bindings
            ' in a collection target the same control property, so a repeat call would fail
            ' without this.
            Me.cb_show_ring_outline.DataBindings.Clear()
            Me.cb_show_ring_outline.DataBindings.Add(New Binding("Checked", Me._container, "Enabled", True, DataSourceUpdateMode.OnPropertyChanged))
            Me.cb_include_slot.DataBindings.Clear()
            Me.cb_include_slot.DataBindings.Add(New Binding("Checked", Me._container, "IncludeSlot", True, DataSourceUpdateMode.OnPropertyChanged))
            Me.dui_collar_offset.DataBindings.Clear()
            Me.dui_collar_offset.DataBindings.Add(New Binding("Value", Me._container, "CollarOffset", True, DataSourceUpdateMode.OnPropertyChanged))
            Me.dui_toe_offset.DataBindings.Clear()
            Me.dui_toe_offset.DataBindings.Add(New Binding("Value", Me._container, "ToeOffset", True, DataSourceUpdateMode.OnPropertyChanged))
            Me.dui_left_offset.DataBindings.Clear()
            Me.dui_left_offset.DataBindings.Add(New Binding("Value", Me._container, "LeftOffset", True, DataSourceUpdateMode.OnPropertyChanged))
            Me.dui_right_offset.DataBindings.Clear()
            Me.dui_right_offset.DataBindings.Add(New Binding("Value", Me._container, "RightOffset", True, DataSourceUpdateMode.OnPropertyChanged))
            Me.lsp_outline_style.DataBindings.Clear()
            Me.lsp_outline_style.DataBindings.Add(New Binding("SelectedLineStyle", Me._container, "OutlineStyle", True, DataSourceUpdateMode.OnPropertyChanged))
            Me.cb_wireframe_enable.DataBindings.Clear()
            Me.cb_wireframe_enable.DataBindings.Add(New Binding("Checked", Me._container, "ExtendToMesh", True, DataSourceUpdateMode.OnPropertyChanged))
            Me.cb_stope_limit.DataBindings.Clear()
            Me.cb_stope_limit.DataBindings.Add(New Binding("Checked", Me._container, "LimitToStopeLimit", True, DataSourceUpdateMode.OnPropertyChanged))
        End If
    End Sub
    Private Sub OnShowOutlineChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ToggleActiveControls()
    End Sub
    Private Sub OnWireframeChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TogglePerimeterControls()
    End Sub

    'ON CHANGES
    Private Sub OnHoleChargeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_hole_charge.SelectedIndexChanged
        'hole charge
        _container.MeasureFrom = CType(Me.cbo_hole_charge.SelectedEnumValue, RingOutlineGenerator.MeasureFrom)

    End Sub
    Private Sub OnOffsetModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_offset_mode.SelectedIndexChanged
        'offset mode
        _container.LeftRightOffsetMode = CType(Me.cbo_offset_mode.SelectedEnumValue, RingOutlineGenerator.OffsetMode)
    End Sub
    Private Sub OnMeshTypeOverrideChanged() Handles cbo_mesh_type.SelectedIndexChanged
        'mesh type override
        _container.MeshTypeToTrace = CType(Me.cbo_mesh_type.SelectedEnumValue, AegisMesh.MeshType)
    End Sub
    Private Sub OnIntersectionChanged() Handles cbo_intersection.SelectedIndexChanged
        'intersection point
        _container.IntersectionLocation = CType(Me.cbo_intersection.SelectedEnumValue, RingOutlineGenerator.IntersectionPoint)
    End Sub
    ''' <summary>
    ''' Only the four enum-backed properties are handled here; the bound properties are refreshed by
    ''' their bindings. Case strings must match the settings property names exactly, or the combo
    ''' will stop following its setting.
    ''' </summary>
    Private Sub OnPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "MeasureFrom"
                Me.cbo_hole_charge.SelectedEnumValue = _container.MeasureFrom
            Case "LeftRightOffsetMode"
                Me.cbo_offset_mode.SelectedEnumValue = _container.LeftRightOffsetMode
            Case "MeshTypeToTrace"
                Me.cbo_mesh_type.SelectedEnumValue = _container.MeshTypeToTrace
            Case "IntersectionLocation"
                Me.cbo_intersection.SelectedEnumValue = _container.IntersectionLocation
        End Select
    End Sub

    'OTHER METHODS
    Private Sub ToggleActiveControls()
        'enable/disable sub config controls
        Dim enable = Me.cb_show_ring_outline.Checked

        'enable/disable color dropdowns
        Me.lsp_outline_style.Enabled = enable

        'enable/disable ring controls
        Me.cbo_hole_charge.Enabled = enable
        Me.cbo_offset_mode.Enabled = enable
        Me.cb_include_slot.Enabled = enable

        'enable/disable dimension inputs
        Me.dui_collar_offset.IsInputReadOnly = Not enable
        Me.dui_toe_offset.IsInputReadOnly = Not enable
        Me.dui_left_offset.IsInputReadOnly = Not enable
        Me.dui_right_offset.IsInputReadOnly = Not enable

        'enable/disable display option checkboxes
        Me.cb_wireframe_enable.Enabled = enable
        Me.cbo_mesh_type.Enabled = enable
        Me.cb_stope_limit.Enabled = enable
        Me.cbo_intersection.Enabled = enable

        'enable/disable labels
        Me.lbl_mesh_type.Enabled = enable
        Me.lbl_stope_limit.Enabled = enable
        Me.lbl_intersection.Enabled = enable
        Me.lbl_line_style.Enabled = enable
        Me.lbl_hole_charge.Enabled = enable
        Me.lbl_offset_mode.Enabled = enable
        Me.lbl_include_slot.Enabled = enable
        Me.lbl_collar_offset.Enabled = enable
        Me.lbl_toe_offset.Enabled = enable
        Me.lbl_left_offset.Enabled = enable
        Me.lbl_right_offset.Enabled = enable
        Me.lbl_wireframe_enable.Enabled = enable

        Me.lbl_mesh_type.Enabled = enable
        Me.lbl_stope_limit.Enabled = enable
        Me.lbl_intersection.Enabled = enable

        ' Visibility is applied after the enabled state and follows only the wireframe checkbox.
        ' With the outline on and wireframe off, the mesh type, stope limit and intersection
        ' controls are enabled but hidden.
        TogglePerimeterControls()
    End Sub
    ''' <summary>
    ''' Shows the mesh type, stope limit and intersection controls, with their labels, only while
    ''' the wireframe checkbox is checked.
    ''' </summary>
    Private Sub TogglePerimeterControls()
        'toggle visibility of perimeter controls
        Dim show As Boolean = Me.cb_wireframe_enable.Checked

        Me.cbo_mesh_type.Visible = show
        Me.cb_stope_limit.Visible = show
        Me.cbo_intersection.Visible = show
        Me.lbl_mesh_type.Visible = show
        Me.lbl_stope_limit.Visible = show
        Me.lbl_intersection.Visible = show

    End Sub


    'OVERRIDES

    Public Overrides Function GetRootNode() As Node
        Return Me.node_ring_outline
    End Function
    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_RING_OUTLINE_1
    End Function
    ''' <summary>
    ''' This page has exactly one tab and one panel. The two arrays must stay paired with each
    ''' other.
    ''' </summary>
    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return (New DevComponents.DotNetBar.SuperTabItem() {Me.tab_ring_outline})
    End Function
    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return (New DevComponents.DotNetBar.SuperTabControlPanel() {Me.tp_ring_outline})
    End Function
    ''' <summary>
    ''' Detaches from the settings object so that its later PropertyChanged events no longer call
    ''' into this disposed section.
    ''' </summary>
    Public Overrides Sub OnDisposeControl()
        MyBase.OnDisposeControl()
        RemoveHandler _container.PropertyChanged, AddressOf OnPropertyChanged
    End Sub

End Class
