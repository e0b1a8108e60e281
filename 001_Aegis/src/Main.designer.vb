Imports DevComponents.DotNetBar

Partial Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Friend WithEvents Ribbon1 As DevComponents.DotNetBar.RibbonControl
    Friend WithEvents HelpRibbonTab As RibbonPanel
    Friend WithEvents ApplicationRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ApplicationButton1 As Office2007StartButton
    Friend WithEvents ApplicationMenu1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents newProjectMainMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents openProjectMainMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CloseProjectMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents saveProjectMainMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents saveProjectAsMainMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MainMenuItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RecentDocumentsContainer As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents RecentDocumentHeader As DevComponents.DotNetBar.LabelItem
    Friend WithEvents HelpRibbonTabItem As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents StyleManager1 As DevComponents.DotNetBar.StyleManager
    Friend WithEvents Shourtcut1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Shortcut2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SaveAllSettingsMainMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AegisSettingsChunk As RibbonBar
    Friend WithEvents PrintButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents WireframesRibbonTab As RibbonPanel
    Friend WithEvents RibbonChunk10 As RibbonBar
    Friend WithEvents WireframesRibbonTabItem As RibbonTabItem
    Friend WithEvents RibbonChunk11 As RibbonBar
    Friend WithEvents RibbonChunk5 As RibbonBar
    Friend WithEvents RibbonChunk5Container As ItemContainer
    Friend WithEvents btn_ore_database As ButtonItem
    Friend WithEvents ItemContainer8 As ItemContainer
    Friend WithEvents Label3 As LabelItem
    Friend WithEvents ActiveHostRockComboBox As ComboBoxItem
End Class
