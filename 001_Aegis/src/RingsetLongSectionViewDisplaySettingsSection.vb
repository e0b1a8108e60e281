' Hands the inherited tree-based options section its root tree node and a single overlays tab with
' its matching panel, each supplied through an overriding function.
Imports calmeZo.GlobalResources

Partial Public Class RingsetLongSectionViewDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

  Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
    Return Me.node_long_section
  End Function

  ''' <summary>
  ''' Builds a new one-element array on every call; its panel counterpart follows below.
  ''' </summary>
  Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
    Return New DevComponents.DotNetBar.SuperTabItem() {tab_overlays}
  End Function
  Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
    Return New DevComponents.DotNetBar.SuperTabControlPanel() {tab_panel_overlays}
  End Function

End Class
