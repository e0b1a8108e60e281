Partial Class CostModelManager
    Inherits ChildFormSuperClass

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RibbonClientPanel1 As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
    Friend WithEvents RibbonPanel2 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBar3 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_save As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_save_as As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_save_all As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents btn_new_folder As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem4 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents cm_cost_models As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cmi_save As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AdvTree1 As DevComponents.AdvTree.AdvTree
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents UnsavedNodeStyle As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents costModelsNode As DevComponents.AdvTree.Node
    Friend WithEvents cmi_rename As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cmi_delete As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem5 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem9 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem10 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cmi_compare As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cmi_new As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cmi_add_folder As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cmi_open As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rb_close As DevComponents.DotNetBar.RibbonBar
End Class
