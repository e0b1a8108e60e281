Partial Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Friend WithEvents btn_drill_properties As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents addRingSetReportButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Popup4 As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ringComboBox As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer12 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents deleteRingButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LightTableButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents slotPatternButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents batchRenameHolesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_sort_hole_list_cw As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_sort_hole_list_ccw As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents deleteSlotButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LightTableSettingsMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ModifyRings2RibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents editState2Label As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer13 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents slotParameters2Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents drillParameters2Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents chargeParameters2Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents menu_item_auto_redrill As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents menu_item_auto_reload As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents primerParameters2Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SurveyedHolesRibbonChunk As DevComponents.DotNetBar.RibbonBar
End Class
