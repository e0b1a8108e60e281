''' <summary>
''' Builds the ring view's options section and nests six child sections under its own tree node,
''' each bound to a different part of the same RingViewDisplaySettings. A grid-type combo box and
''' the grid display settings' ShowGridLines flag are kept in step in both directions. Choosing Grid
''' in the combo turns grid lines on and any other choice turns them off. Turning grid lines on
''' elsewhere moves the combo to Grid, and turning them off restores the last non-Grid type.
''' Handlers are attached in the constructor and in Load, and are detached on Disposed.
''' </summary>
Public Class RingViewDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection


    Private _axesDisplaySettingsSection As AxisDisplaySettingsSection
    Private _primingPointDisplaySettingsSection As PrimingPointDisplaySettingsSection
    Private _ringOutlineOverlayDisplaySettingsSection As RingOutlineOverlayDisplaySettingsSection
    ''' <summary>
    ''' Built on the toe circle settings, with the show-toe-circles label.
    ''' </summary>
    Private circleOverlayDisplaySettingsSection_roof_angle As CircleOverlayDisplaySettingsSection
    ''' <summary>
    ''' Built on the collar circle settings, with no label passed.
    ''' </summary>
    Private circleOverlayDisplaySettingsSection_rim_angle As CircleOverlayDisplaySettingsSection
    ''' <summary>
    ''' Holds the most recent overlay type that was not Grid, so the combo can return to it when
    ''' grid lines are switched off from another page.
    ''' </summary>
    Private _lastGridOverlaySetting As SettingsEnumerations.GridType
    ''' <summary>
    ''' Holds the ring glyph section, which is exposed through ToeGlyphSettingsNode.
    ''' </summary>
    Private _gridSettingsSection As RingGlyphDisplaySettingsSection
    Private displaySettings As RingViewDisplaySettings

    ''' <summary>
    ''' The ring view's settings: the overlays page (grid type) with the pages of the grid axes,
    ''' priming points, ring outline, toe and collar circles and toe glyphs under it.
    ''' </summary>
    Public Sub New(global_settings As GlobalSettings, settings As RingViewDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        displaySettings = settings
        _axesDisplaySettingsSection = New AxisDisplaySettingsSection(global_settings, settings.GridDisplaySettings)
        _primingPointDisplaySettingsSection = New PrimingPointDisplaySettingsSection(global_settings, settings.PrimingPointDisplaySettings)
        _ringOutlineOverlayDisplaySettingsSection = New RingOutlineOverlayDisplaySettingsSection(global_settings, settings.RingOutlineOverlayDisplaySettings)
        circleOverlayDisplaySettingsSection_roof_angle = New CircleOverlayDisplaySettingsSection(global_settings, settings.ToeCircleOverlayDisplaySettings, My.Resources.UI_Strings.str_Show_Toe_Circles)
        circleOverlayDisplaySettingsSection_rim_angle = New CircleOverlayDisplaySettingsSection(global_settings, settings.CollarCircleOverlayDisplaySettings, Nothing)
        _gridSettingsSection = New RingGlyphDisplaySettingsSection(global_settings, settings.RingGlyphDisplaySettings)
        ' The CType on the first element makes the array's inferred element type the shared base
        ' class, so the mixed subclasses fit in it. The sections are added under node_parent in
        ' this order.
        For Each section As AbstractTreeBasedOptionsSection In {CType(_axesDisplaySettingsSection, AbstractTreeBasedOptionsSection), _primingPointDisplaySettingsSection,
                                                                 _ringOutlineOverlayDisplaySettingsSection, circleOverlayDisplaySettingsSection_roof_angle,
                                                                 circleOverlayDisplaySettingsSection_rim_angle, _gridSettingsSection}
            AddSubSection(node_parent, section)
        Next
        AddHandler displaySettings.PropertyChanged, AddressOf systemSettings_PropertyChanged
    End Sub

    ''' <summary>
    ''' Reacts only to the "GridSettings" property name and maps None, Elevation and Grid to combo
    ''' indexes 0, 1 and 2. Any other value leaves the combo unchanged. Once Load has wired the
    ''' combo, a changed index also runs cbo_grid_type_SelectedIndexChanged.
    ''' </summary>
    Private Sub systemSettings_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

        Select Case e.PropertyName

            Case "GridSettings"
                Select Case displaySettings.GridOverlayToDisplay
                    Case SettingsEnumerations.GridType.None
                        cbo_grid_type.SelectedIndex = 0
                    Case SettingsEnumerations.GridType.Elevation
                        cbo_grid_type.SelectedIndex = 1
                    Case SettingsEnumerations.GridType.Grid
                        cbo_grid_type.SelectedIndex = 2
                    Case Else

                End Select

            Case Else

        End Select

    End Sub

    Public ReadOnly Property GridSettingsNode() As DevComponents.AdvTree.Node
        Get
            Return _axesDisplaySettingsSection.GetRootNode()
        End Get
    End Property

    Public ReadOnly Property PrimingPointSettingsNode() As DevComponents.AdvTree.Node
        Get
            Return _primingPointDisplaySettingsSection.GetRootNode()
        End Get
    End Property

    Public ReadOnly Property RingOutlineSettingsNode() As DevComponents.AdvTree.Node
        Get
            Return _ringOutlineOverlayDisplaySettingsSection.GetRootNode()
        End Get
    End Property

    ''' <summary>
    ''' Returns only the toe circle section's root node. The collar circle section has no property
    ''' of its own.
    ''' </summary>
    Public ReadOnly Property CircleOverlaySettingsNode() As DevComponents.AdvTree.Node
        Get
            Return circleOverlayDisplaySettingsSection_roof_angle.GetRootNode()
        End Get
    End Property

    Public ReadOnly Property ToeGlyphSettingsNode() As DevComponents.AdvTree.Node
        Get
            Return _gridSettingsSection.GetRootNode()
        End Get
    End Property

    Private Sub IM_RingView_DisplaySettings_Load() Handles MyBase.Load

        cbo_grid_type.Initialize(GetType(SettingsEnumerations.GridType), displaySettings.GridOverlayToDisplay, 0)
        _lastGridOverlaySetting = displaySettings.GridOverlayToDisplay
        ' Syncs ShowGridLines to the current type before the handlers below are attached, so this
        ' first write cannot move the combo.
        displaySettings.GridDisplaySettings.ShowGridLines = Me.displaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Grid

        ' Attached only after Initialize, so filling and preselecting the combo does not write
        ' back into the settings.
        AddHandler cbo_grid_type.SelectedIndexChanged, AddressOf cbo_grid_type_SelectedIndexChanged
        AddHandler displaySettings.GridDisplaySettings.PropertyChanged, AddressOf GridSettings_PropertyChanged

        node_overlays.Tag = tab_overlays
        node_parent.Tag = tab_overlays

    End Sub

    Private Sub sysSettings_OverlaySet()
    End Sub

    Private Sub RingViewDisplaySettingsSection_Disposed() Handles Me.Disposed

        RemoveHandler displaySettings.PropertyChanged, AddressOf systemSettings_PropertyChanged

        RemoveHandler cbo_grid_type.SelectedIndexChanged, AddressOf cbo_grid_type_SelectedIndexChanged

        RemoveHandler displaySettings.GridDisplaySettings.PropertyChanged, AddressOf GridSettings_PropertyChanged

    End Sub

    Private Sub cbo_grid_type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Remembers the outgoing type before overwriting it, but only if it is not Grid.
        If displaySettings.GridOverlayToDisplay <> SettingsEnumerations.GridType.Grid Then
            _lastGridOverlaySetting = displaySettings.GridOverlayToDisplay
        End If

        ' The cast assumes the combo's index order matches the enum's underlying values.
        Me.displaySettings.GridOverlayToDisplay = CType(cbo_grid_type.SelectedIndex, SettingsEnumerations.GridType)

        ' Detaching around the write stops GridSettings_PropertyChanged from reacting to this
        ' section's own change and setting the combo again.
        If displaySettings IsNot Nothing Then RemoveHandler displaySettings.GridDisplaySettings.PropertyChanged, AddressOf GridSettings_PropertyChanged

        Me.displaySettings.GridDisplaySettings.ShowGridLines = Me.displaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Grid

        If displaySettings IsNot Nothing Then AddHandler displaySettings.GridDisplaySettings.PropertyChanged, AddressOf GridSettings_PropertyChanged

    End Sub

    ''' <summary>
    ''' Example: the type is Elevation and grid lines are turned on in the axes page. The flag and
    ''' type disagree, so the combo is set to Grid. The index handler then stores Elevation in
    ''' _lastGridOverlaySetting and sets the type to Grid. Turning grid lines off later sets the
    ''' combo back to Elevation.
    ''' </summary>
    Private Sub GridSettings_PropertyChanged(sender As Object, e As EventArgs)
        ' Returns when the flag already matches the type, which ends the loop between the two
        ' handlers.
        If displaySettings.GridDisplaySettings.ShowGridLines = (displaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Grid) Then Return
        cbo_grid_type.SelectedIndex = CInt(If(displaySettings.GridDisplaySettings.ShowGridLines, SettingsEnumerations.GridType.Grid, _lastGridOverlaySetting))
    End Sub

    ''' <summary>
    ''' Returns node_parent, the same node the constructor hangs the child sections under.
    ''' </summary>
    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node

        Return Me.node_parent

    End Function

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds

        Return TopicIds.HelpTopicIds.IDH_TOPIC_DESIGNER___RING_VIEW____SETTINGS_WINDOW

    End Function

    ''' <summary>
    ''' Returns one tab, the overlays tab, which the Load handler also set as the Tag of both nodes.
    ''' </summary>
    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()

        Return New DevComponents.DotNetBar.SuperTabItem() {tab_overlays}

    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()

        Return New DevComponents.DotNetBar.SuperTabControlPanel() {SuperTabControlPanel_Overlays}

    End Function

End Class
