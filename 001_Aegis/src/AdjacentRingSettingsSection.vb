' Binds a settings object to a checkbox and a line-style picker, and hands its tree node and
' single tab and panel to the base class through the overrides. The picker is enabled only while
' adjacent rings are shown, because its Enabled property follows the same setting as the checkbox.
Imports Aegis.Settings.About_Gen_Sec_Settings
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar.Controls
Imports UUBase
Imports UUBase.Common

Partial Public Class AdjacentRingSettingsSection

  Private Sub BindSettings()

    ' Clearing first lets BindSettings run again without adding a second binding for the same
    ' property, which WinForms rejects.
    chkShowAdjacentRings.DataBindings.Clear()
    chkShowAdjacentRings.DataBindings.Add(New Binding("Checked", _settings, "showRingAdjacents", True, DataSourceUpdateMode.OnPropertyChanged))
    lspHoleStyle.DataBindings.Clear()
    lspHoleStyle.DataBindings.Add(New Binding("SelectedLineStyle", _settings, "HolesLineStyle", True, DataSourceUpdateMode.OnPropertyChanged))
    ' Formatting is off here, so the setting's Boolean goes straight to Enabled; both picker
    ' bindings come after the single Clear.
    lspHoleStyle.DataBindings.Add(New Binding("Enabled", _settings, "showRingAdjacents", False, DataSourceUpdateMode.OnPropertyChanged))

  End Sub

  Public Overrides Function GetRootNode() As Node
    Return node_adjacent_ring
  End Function

  Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
    Return New DevComponents.DotNetBar.SuperTabItem() {SuperTabItem1}
  End Function

  Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
    Return New DevComponents.DotNetBar.SuperTabControlPanel() {SuperTabControlPanel1}
  End Function

End Class
