Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Friend WithEvents WireframePropertiesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_all_mesh_properties As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PlaceReferenceLineButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ElevationRefLineMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents TopViewRefLineMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents targetLineButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrillDirection_FromElevationMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DrillDirection_FromTopVIewMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents newPolylineButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Polyline_FromElevationMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Polyline_FromTopViewMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents FromRingsMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SelectVoidsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SelectOreContactButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SelectStopeOutlineButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents QatCustomizeItem1 As DevComponents.DotNetBar.QatCustomizeItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents FileImportMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ManualImport As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents isoValueMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents bestFitMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btnApplicationPreferences As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnApplicationExit As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents menu_item_auto_reprime As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents FromPolylineProjectedToMeshMenuItem As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents ItemContainer26 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents mi_integer_hole_rotation As DevComponents.DotNetBar.ButtonItem

    Private WithEvents buttonItem31 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_charge_grid_view As DevComponents.DotNetBar.ButtonItem

End Class
