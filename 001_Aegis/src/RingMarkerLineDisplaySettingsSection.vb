' An options page that shows one RingMarkerLineDisplaySettings object for editing and keeps it in
' sync with the controls. The constructor stores the settings, then InitializeSettings builds the
' controller, fills the two enum combo boxes and wires their events, and SetupDataBindings binds
' the rest. The line-style pickers and the visibility check box bind straight to the settings,
' while the fixed length binds to the controller. The combo boxes are synced by hand in both
' directions: selection handlers write to the settings, and a PropertyChanged handler writes
' settings changes back to SelectedIndex.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Rendering
Imports CalteNor
Imports UUBase.Common.Math.Units
Imports UUBase.Common.ObjectStyles

Partial Public Class RingMarkerLineDisplaySettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

    Private _ring_marker_settings As RingMarkerLineDisplaySettings
    Private m_options As RingMarkerLineDisplaySettingsSectionController

    ''' <summary>The page of the ring marker lines' display settings.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As RingMarkerLineDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' Must be set before InitializeSettings, which builds the controller from this field and
        ' subscribes to its events.
        _ring_marker_settings = settings
        InitializeSettings()
        ' Runs after InitializeSettings because the length binding uses m_options, which would
        ' still be Nothing before it.
        SetupDataBindings()
    End Sub

    Private Sub InitializeSettings()
        Me.m_options = New RingMarkerLineDisplaySettingsSectionController(Me._ring_marker_settings)


        ' Pushes later changes to MarkerLineType or StyleRingMarker, from whatever source, back
        ' into the matching combo box.
        AddHandler Me._ring_marker_settings.PropertyChanged, AddressOf SetFixedMarkerSizeDuiLength

        Me.cbo_use_fixed_ring_marker_lines.Initialize(GetType(RingMarkerLineDisplaySettings.FixedRingMarkerWidthType),
                                    Me._ring_marker_settings.MarkerLineType, 0)

        Me.cbo_style_ring_markers.Initialize(GetType(RingMarkerLineDisplaySettings.StyleRingMarkers),
                                    Me._ring_marker_settings.StyleRingMarker, 0)

        ' The metric flag is True only when a global settings object, an active project and a
        ' metric project all exist; otherwise it is False.
        ControlExtensions.Initialize(Me.dui_ring_marker_fixed_length, New LengthConverter(),
                                      1, 3, _global IsNot Nothing AndAlso _global.ActiveProject IsNot Nothing AndAlso _global.ActiveProject.Metric, 3)

        If Me._ring_marker_settings IsNot Nothing Then

            ' Attached only after both combo boxes are filled, so filling them does not route
            ' through these handlers.
            AddHandler cbo_use_fixed_ring_marker_lines.SelectedIndexChanged, AddressOf Combobox_Marker_lines_SelectedIndexChanged
            AddHandler cbo_style_ring_markers.SelectedIndexChanged, AddressOf Combobox_Ring_markers_SelectedIndexChanged

        End If

        ' Links the root node returned by GetRootNode to the tab it stands for through Tag.
        Me.node_ring_marker_lines.Tag = Me.tab_marker_lines

    End Sub

    Private Sub SetupDataBindings()

        ' Each Clear comes before its Add so that running this again does not bind the same
        ' property twice, which WinForms rejects.
        Me.ls_default_style.DataBindings.Clear()

        'BoundDefault
        If Me._ring_marker_settings IsNot Nothing Then
            ' OnPropertyChanged writes each edit to the settings at once instead of waiting for
            ' validation.
            Me.ls_default_style.DataBindings.Add(New Binding(NameOf(LineStyle2), _ring_marker_settings, NameOf(RingMarkerLineDisplaySettings.DefaultRingStyle), True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        'BOUNDLength
        Me.dui_ring_marker_fixed_length.DataBindings.Clear()
        ' The length binds to the controller (base value, metres) rather than to the settings.
        Me.dui_ring_marker_fixed_length.DataBindings.Add(New Binding(NameOf(DoubleUnitInput3.BaseValue), Me.m_options, NameOf(RingMarkerLineDisplaySettingsSectionController.FixedRingMarkerLength), True, DataSourceUpdateMode.OnPropertyChanged))

        Me.chk_show_ring_marker_lines.DataBindings.Clear()
        'BoundVisible
        If Me._ring_marker_settings IsNot Nothing Then
            Me.chk_show_ring_marker_lines.DataBindings.Add(New Binding(NameOf(CheckBox.Checked), _ring_marker_settings, NameOf(RingMarkerLineDisplaySettings.ShowRingMarkerLines), True, DataSourceUpdateMode.OnPropertyChanged))
        End If
        Me.ls_surveyed.DataBindings.Clear()
        'BoundSurveyed
        If Me._ring_marker_settings IsNot Nothing Then
            Me.ls_surveyed.DataBindings.Add(New Binding(NameOf(LineStyle2), _ring_marker_settings, NameOf(RingMarkerLineDisplaySettings.SurveyedRingStyle), True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        Me.ls_edited.DataBindings.Clear()
        'BoundEdited
        If Me._ring_marker_settings IsNot Nothing Then
            Me.ls_edited.DataBindings.Add(New Binding(NameOf(LineStyle2), _ring_marker_settings, NameOf(RingMarkerLineDisplaySettings.EditedRingStyle), True, DataSourceUpdateMode.OnPropertyChanged))
        End If
        Me.ls_automatic.DataBindings.Clear()
        'BoundAutomatic
        If Me._ring_marker_settings IsNot Nothing Then
            Me.ls_automatic.DataBindings.Add(New Binding(NameOf(LineStyle2), _ring_marker_settings, NameOf(_ring_marker_settings.AutomaticRingStyle), True, DataSourceUpdateMode.OnPropertyChanged))
        End If

    End Sub

#Region "Utiles Abstract"
    ''' <summary>
    ''' The tree node under which this page appears.
    ''' </summary>
    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node

        Return Me.node_ring_marker_lines

    End Function


    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds

        Return TopicIds.HelpTopicIds.IDH_TOPIC_RING_MARKER_LINES_1

    End Function


    ''' <summary>
    ''' Must stay in step with GetSuperTabPanels: one tab here pairs with one panel there.
    ''' </summary>
    Protected Overrides Function GetSuperTabs() As SuperTabItem()

        Return New SuperTabItem() {Me.tab_marker_lines}

    End Function


    Protected Overrides Function GetSuperTabPanels() As SuperTabControlPanel()

        Return New SuperTabControlPanel() {Me.SuperTabControlPanel_Marker_lines}
    End Function
#End Region

#Region "Event Handlers"
#Region "No Changed"
    ''' <summary>
    ''' Ignores every other property. The enum value is used directly as an index, so enum values
    ''' must match item positions; a value of 1 selects the second item.
    ''' </summary>
    Private Sub SetFixedMarkerSizeDuiLength(s As Object, e As System.ComponentModel.PropertyChangedEventArgs)

        If e.PropertyName = NameOf(RingMarkerLineDisplaySettings.MarkerLineType) Then
            Me.cbo_use_fixed_ring_marker_lines.SelectedIndex = Me._ring_marker_settings.MarkerLineType
        End If

        If e.PropertyName = NameOf(RingMarkerLineDisplaySettings.StyleRingMarker) Then
            Me.cbo_style_ring_markers.SelectedIndex = Me._ring_marker_settings.StyleRingMarker
        End If

    End Sub

    Private Sub Combobox_Marker_lines_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' The reverse direction of SetFixedMarkerSizeDuiLength: a user's pick becomes the settings
        ' value, which raises PropertyChanged and returns to that handler.
        Me._ring_marker_settings.MarkerLineType = Me.cbo_use_fixed_ring_marker_lines.SelectedEnumValue
    End Sub

    Private Sub Combobox_Ring_markers_SelectedIndexChanged(sender As Object, e As EventArgs)
        Me._ring_marker_settings.StyleRingMarker = Me.cbo_style_ring_markers.SelectedEnumValue
    End Sub

#End Region

#End Region

End Class
