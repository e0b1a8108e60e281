''' <summary>
''' Edits priming point display settings on one tab. The default color button and primer scale input
''' are data-bound to the settings object, while the color-setting combo is kept in step by hand in
''' both directions. Picking a combo entry writes the matching enum value to the settings, and a
''' ColorSetting change event moves the combo back. The change handler is attached on construction
''' and detached in OnDisposeControl. The overrides supply the tree node, help topic, tab and panel.
''' </summary>
Public Class PrimingPointDisplaySettingsSection

    Dim aliasSettings As RingViewPrimingPointDisplaySettings

    Public Sub New(global_settings As GlobalSettings, settings As RingViewPrimingPointDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        aliasSettings = settings
        Bind()
        AddHandler aliasSettings.PropertyChanged, AddressOf ProjectSetttingChanged
    End Sub

    Private Sub Bind()
        Me.btn_color_default.DataBindings.Clear()
        ' OnPropertyChanged writes each control edit to the settings at once, not only when focus
        ' leaves the control.
        Me.btn_color_default.DataBindings.Add(New Binding("SelectedColor", aliasSettings, "DefaultColor", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.dui_primer_scale.DataBindings.Clear()
        Me.dui_primer_scale.DataBindings.Add(New Binding("Value", aliasSettings, "PrimerScale", True, DataSourceUpdateMode.OnPropertyChanged))

        ' make sure UI item matches setting at form load
        cbo_priming_color.Initialize(GetType(RingViewPrimingPointDisplaySettings.ColorSettingEnum), aliasSettings.ColorSetting, 0)

        ' The Tag links the tree node to the tab it should show.
        node_priming_points.Tag = tab_priming_points

    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_priming_points
    End Function

    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_PRIMING_POINTS_1
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {
            Me.tab_priming_points
        }
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {
            Me.panel_priming_points
        }
    End Function

    ''' <summary>
    ''' Detaching the handler stops the settings object from calling back into a disposed section.
    ''' </summary>
    Public Overrides Sub OnDisposeControl()
        MyBase.OnDisposeControl()
        'cleanup
        RemoveHandler Me.aliasSettings.PropertyChanged, AddressOf ProjectSetttingChanged
    End Sub

    Private Sub combo_ColorSetting_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_priming_color.SelectedIndexChanged
        ' The index is cast straight to the enum, so the combo's item order must match the enum
        ' values, with index 0 giving enum value 0.
        aliasSettings.ColorSetting = CType(cbo_priming_color.SelectedIndex, RingViewPrimingPointDisplaySettings.ColorSettingEnum)
    End Sub

    Private Sub ProjectSetttingChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' Only ColorSetting is handled here, because the other two values follow through their
        ' data bindings.
        Select Case e.PropertyName
            Case "ColorSetting"
                cbo_priming_color.SelectedEnumValue = aliasSettings.ColorSetting
        End Select
    End Sub
End Class
