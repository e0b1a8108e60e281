Partial Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Friend WithEvents Blast_EditActiveButton As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents Blast_DeleteActiveButton As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents Blast_ChangeColorActiveButton As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents Blast_AddReportActiveButton As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents Popup9 As DevComponents.DotNetBar.GalleryContainer

    Friend WithEvents breakCavityRibbonChunk As DevComponents.DotNetBar.RibbonBar

    Friend WithEvents tab_analyzer As DevComponents.DotNetBar.RibbonPanel

    Friend WithEvents AnalyzerTabItem As DevComponents.DotNetBar.RibbonTabItem

    Friend WithEvents CostModelManagerRibbonChunk As DevComponents.DotNetBar.RibbonBar

    Friend WithEvents btn_cost_model_manager As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents fieldRibbonChunk As DevComponents.DotNetBar.RibbonBar

    Friend WithEvents ItemContainer29 As DevComponents.DotNetBar.ItemContainer

    Friend WithEvents ItemContainer30 As DevComponents.DotNetBar.ItemContainer

    Friend WithEvents cbo_analyzer_active_blast As DevComponents.DotNetBar.ComboBoxItem

    Friend WithEvents ItemContainer31 As DevComponents.DotNetBar.ItemContainer

    Friend WithEvents btn_analyzer_advanced_isosurface As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_create_field As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_delete_field As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_mesh_field As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_view_field As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents AttenuationCalculatorsRibbonChunk As DevComponents.DotNetBar.RibbonBar

    Friend WithEvents btn_break_workbook As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents DataManagementRibbonTab As DevComponents.DotNetBar.RibbonPanel

    Friend WithEvents DataManagementRibbonTabItem As DevComponents.DotNetBar.RibbonTabItem

    Friend WithEvents MineManagementRibbonChunk As DevComponents.DotNetBar.RibbonBar

    Friend WithEvents MineDatabaseButton As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents DrillRigDataManagementButton As DevComponents.DotNetBar.ButtonItem

End Class
