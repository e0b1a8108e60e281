' Supplies the tree node, tab and tab panel for the overlays page of the long section view display
' settings. The tab and the panel are each returned as a one-element array.
Partial Public Class LongSectionViewItemDisplaySettingsSection

    Private _ViewItemDisplaySettings As LongSectionViewItemDisplaySettings

    Public Sub New(global_settings As GlobalSettings, settings As LongSectionViewItemDisplaySettings)
        MyBase.New(global_settings, settings)
        InitializeComponent()
        _ViewItemDisplaySettings = settings
        LinkNodes()
    End Sub

    Private Sub LinkNodes()
        ' The node's Tag holds the overlays tab that the node stands for.
        node_parent.Tag = tab_overlays
    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_parent
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {tab_overlays}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {SuperTabControlPanel_Overlays}
    End Function

End Class
