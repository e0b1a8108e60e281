Partial Class ReportEditor
    Inherits ChildFormSuperClass

    Friend WithEvents mi_blast_explosive_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_blast_detonator_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_blast_primer_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_items_slot As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_slot_view As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_slot_table As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_slot_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_slot_explosive_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_slot_detonator_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_slot_primer_costs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_items_arrange As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_arrange_to_front As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_arrange_to_back As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_arrange_forward As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_arrange_backward As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_items_delete As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_items_gallery As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rc_page As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_page_add As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_page_up As DevComponents.DotNetBar.ButtonItem
End Class
