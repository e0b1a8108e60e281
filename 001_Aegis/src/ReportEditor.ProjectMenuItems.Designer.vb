Partial Class ReportEditor
    Inherits Aegis.ChildFormSuperClass

    Friend WithEvents mi_item_image As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_item_arrow As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_item_table As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_item_line As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_item_dimension As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_item_scale As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_cad_image As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_items_project As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_project_table As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_project_legend As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_project_comparison As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_project_reference_line As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_project_explosives As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem22 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem23 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem24 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem25 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem26 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_remote_drilling As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_project_compare_scenario_costs As DevComponents.DotNetBar.ButtonItem

End Class
