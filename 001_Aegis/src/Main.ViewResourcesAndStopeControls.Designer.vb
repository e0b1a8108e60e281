Partial Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Friend WithEvents DefaultView4Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RingPlanViewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CustomViewsRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents CustomViewsComboBox As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer11 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents CustomViewSaveButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CustomViewDeleteButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ResourcesRibbonTab As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents ResourcesRibbonTabItem As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents OreFragmentationRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ActiveOreButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents OreFragmentationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents OreFragmentationCostButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents OreAndHostRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ActiveHostRockButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents HostRockFragmentationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents HostRockFragmentationCostButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents StopeRibbonTab As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents StopeRibbonTabItem As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents scenarioRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents scenarioComboBox As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer14 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents addScenarioButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cloneScenarioButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ringSetRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ringSetComboBox As DevComponents.DotNetBar.ComboBoxItem
End Class
