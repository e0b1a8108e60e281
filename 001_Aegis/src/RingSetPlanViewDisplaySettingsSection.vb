' Settings section that reports node_ring_set as its tree root and supplies no tabs or tab panels,
' returning an empty array for each.
Partial Public Class RingSetPlanViewDisplaySettingsSection

    Private m_PlanViewDisplaySettings As PlanViewDisplaySettings

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return Me.node_ring_set
    End Function

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return {}
    End Function

End Class
