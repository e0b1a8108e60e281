Partial Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Friend WithEvents cbo_analyzer_active_scenario As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer28 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_apply_cost_model As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_remove_cost_model As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_scenario_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ImportScenariosButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents deleteScenarioButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents addScenarioReportButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Popup5 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents DisplayAdjacentRingsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AdjacentRingDisplaySettingsMenu As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents Blast_IsosurfaceActiveButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents assignMeshToBlastButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents deleteBreakCavityButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents transparentBreakCavityButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents dilutionButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer21 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer22 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents legendComboBox As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ClearSelectedLegendButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents blockModelOpacitySlider As DevComponents.DotNetBar.SliderItem
    Friend WithEvents btn_bulk_priming As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer17 As DevComponents.DotNetBar.ItemContainer

End Class
