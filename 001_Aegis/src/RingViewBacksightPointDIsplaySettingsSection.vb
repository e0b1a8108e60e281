' Ties two checkboxes on a settings page to the two display flags of the backsight point settings
' in _settings. It also hands the page's root tree node, its single tab and its single tab panel
' to the overrides that ask for them.
Option Strict On

Public Class RingViewBacksightPointDIsplaySettingsSection

    Private Sub BindControls()
        ' Clearing first lets BindControls run more than once without adding a second Checked
        ' binding, which Windows Forms rejects.
        checkbox_backsight_points.DataBindings.Clear()
        checkbox_backsight_points.DataBindings.Add("Checked", _settings, RingViewBacksightPointSettings.PI_DISPLAY_BACKSIGHT_POINTS, True, DataSourceUpdateMode.OnPropertyChanged)

        checkbox_hole_prediction_lines.DataBindings.Clear()
        checkbox_hole_prediction_lines.DataBindings.Add("Checked", _settings, RingViewBacksightPointSettings.PI_DISPLAY_BACKSIGHT_PREDICTION_LINES, True, DataSourceUpdateMode.OnPropertyChanged)

    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_backsight_points
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {tab_backsight_points}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {panel_backsight_points}
    End Function

End Class
