' Supplies the auto-reload page to its tree-based options base class: one root node, one tab with
' its panel, and a binding of the ring checkbox to the settings object.
Imports DevComponents.AdvTree

Public Class AutomaticReloadingSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    Private Sub BindCheckboxes()
        ' Clearing first keeps a rebind from adding a second Checked binding, which WinForms
        ' rejects.
        Me.check_auto_reload_ring.DataBindings.Clear()
        If _settings IsNot Nothing Then
            Me.check_auto_reload_ring.DataBindings.Add(New System.Windows.Forms.Binding("Checked", _settings, "UseAutoReloadRing", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        End If
        ' Set even when _settings is Nothing, so the node always keeps its tab link.
        node_auto_reload.Tag = Me.tab_auto_reload
    End Sub

    Public Overrides Function GetRootNode() As Node
        Return node_auto_reload
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {tab_auto_reload_panel}
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {tab_auto_reload}
    End Function

End Class
