Partial Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    Friend WithEvents ImportSurveyedHolesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BlockModelRibbonTab As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents BlockModelRibbonTabItem As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents blockModelRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer18 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer19 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents importBlockModelButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents wireframeBlockModelButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer20 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents bmFieldLabel As DevComponents.DotNetBar.LabelItem
    Friend WithEvents BlockModelEvaluationChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents BlockModelEvaluationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BMEIsosurfaceButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BMEConnectRingsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BMESplitMeshButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BlockModelFieldRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer23 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer24 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents showGradeFieldButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents meshGradeFieldButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents showProjectFieldButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents projectFieldWhiteSlider As DevComponents.DotNetBar.SliderItem
    Friend WithEvents BlastRibbonTab As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents BlastRibbonTabItem As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents BlastRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ActiveBlastComboBox As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ItemContainer25 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents Blast_AddNewBlastButton As DevComponents.DotNetBar.ButtonItem
End Class
