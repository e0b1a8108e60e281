' Lets the user edit the icon mapping settings through an SVG marker grid and reports each edit
' back to the settings object. The constructor stores the settings and then calls InitMappingGUI,
' which loads the default, empty and per-item mappings into the grid's controller and subscribes
' to the controller's change events and to the settings' ValuesLoaded event. When the settings are
' reloaded, the mappings are pushed into the controller again with the change handlers detached,
' so the reload itself does not call Refresh. OnDisposeControl removes the ValuesLoaded
' subscription, and the other overrides hand the tree node, tab, panel and help topic to the base
' class.
Partial Public Class IconSettingsSection

    Private _mapping_settings As IconMappingSettings

    ''' <summary>The explosive icons of a report: which icon each explosive is drawn with.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As IconMappingSettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        ' This must be set before InitMappingGUI runs, because that method reads it.
        _mapping_settings = settings
        InitMappingGUI()
    End Sub

    Private Sub InitMappingGUI()

        ' Detaching first means the changes made by SetupMappings do not trigger
        ' onMappingValueChanged. It also keeps a repeated call from attaching the handlers twice.
        RemoveHandler SvgMarkerGrid1.Controller.MappingListChanged, AddressOf onMappingValueChanged
        RemoveHandler SvgMarkerGrid1.Controller.MappingPropertyChanged, AddressOf onMappingValueChanged

        SvgMarkerGrid1.Controller.SetupMappings(_mapping_settings.DefaultIconMapping, _mapping_settings.EmptyIconMapping, _mapping_settings.IconMappings)

        SvgMarkerGrid1.Controller.SetupIcons()
        SvgMarkerGrid1.Controller.GlobalSettings = _global

        AddHandler SvgMarkerGrid1.Controller.MappingListChanged, AddressOf onMappingValueChanged
        AddHandler SvgMarkerGrid1.Controller.MappingPropertyChanged, AddressOf onMappingValueChanged

        node_parent.Tag = tab_mappings

        AddHandler _mapping_settings.ValuesLoaded, AddressOf _mapping_settings_ValuesLoaded

    End Sub

    Private Sub _mapping_settings_ValuesLoaded(sender As Object, e As EventArgs)
        RemoveHandler SvgMarkerGrid1.Controller.MappingListChanged, AddressOf onMappingValueChanged
        RemoveHandler SvgMarkerGrid1.Controller.MappingPropertyChanged, AddressOf onMappingValueChanged
        SvgMarkerGrid1.Controller.SetupMappings(_mapping_settings.DefaultIconMapping, _mapping_settings.EmptyIconMapping, _mapping_settings.IconMappings)
        AddHandler SvgMarkerGrid1.Controller.MappingListChanged, AddressOf onMappingValueChanged
        AddHandler SvgMarkerGrid1.Controller.MappingPropertyChanged, AddressOf onMappingValueChanged
    End Sub

    Public Overrides Sub OnDisposeControl()
        MyBase.OnDisposeControl()
        ' Without this, the settings object would keep a reference to the disposed control through
        ' the ValuesLoaded handler.
        RemoveHandler _mapping_settings.ValuesLoaded, AddressOf _mapping_settings_ValuesLoaded
    End Sub

    Private Sub onMappingValueChanged(sender As Object, e As EventArgs)
        ' Any list or property change in the grid makes the settings refresh.
        _mapping_settings.Refresh()
    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_parent
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {tab_mappings}
    End Function

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_EXPLOSIVE_ICON_MAPPINGS
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {SuperTabControlPanel_Overlays}
    End Function

End Class
