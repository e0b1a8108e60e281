Partial Class ReportEditor
    Inherits Aegis.ChildFormSuperClass

    Friend WithEvents StatusBarStrip1 As DevComponents.DotNetBar.Bar
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_preivous_page As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonTab As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
    Friend WithEvents PropertyGrid1 As StromaPropertyGrid
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents ReportPageBrowser1 As ReportPageBrowser
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ClientPanel1 As NoScrollClientPanel
    Friend WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents rc_close As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents rc_help As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents rc_hole As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_hole_expansion_expression As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rc_cad_viewing_options As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_cad_view_pan As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cadViewingOptionsContainer As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_ring_view_grid As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_ring_view_item_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rc_slot_viewing_options As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents slotViewingOptions As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents lbl_slot_view_scale As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents chb_slot_view_automatic As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents btn_slot_grid As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_slot_grid_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rc_report_items As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_items_insert As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_item_rectangle As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_item_text As DevComponents.DotNetBar.ButtonItem
End Class
