Partial Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass
    Implements IParentForm, UUBase.Common.BindingList.INotifyPropertyChangedNotification

    Friend WithEvents TxtB_CollarError As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents TxtB_ToeError As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents TxtB_LengthError As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents ProjectTreeControl As ProjectTree.ProjectTreeControl
    Friend WithEvents HoleLayoutControl1 As HoleLayoutControl
    Friend WithEvents CadViewport As UU_CAD.CADViewportControl
    Friend WithEvents TxtBx_DrillHeight As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents StromaSuperGrid_Holes As CalteNor.StromaGrid
    Friend WithEvents StromaSuperGrid_Rings As CalteNor.StromaGrid
    Private WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Private WithEvents RibbonClientPanel1 As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
    Private WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Private WithEvents RibbonBar6 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents ButtonRingViewPlanned As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonRingViewSurveyed As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonPlannedOverlay As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonPlannedOverlaySettings As DevComponents.DotNetBar.ButtonItem
    Private WithEvents RibbonBar5 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents PlannedHoleColorPicker As DevComponents.DotNetBar.ColorPickerDropDown
    Private WithEvents SurveyedHoleColorPicker As DevComponents.DotNetBar.ColorPickerDropDown
    Private WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents UnitsContainer As DevComponents.DotNetBar.ItemContainer
    Private WithEvents UnitsComboBox As DevComponents.DotNetBar.ComboBoxItem
    Private WithEvents LabelItem4 As DevComponents.DotNetBar.LabelItem
    Private WithEvents RibbonBarSurveyType As DevComponents.DotNetBar.RibbonBar
    Private WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Private WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Private WithEvents LabelItem5 As DevComponents.DotNetBar.LabelItem
    Private WithEvents ControlContainerCollarError As DevComponents.DotNetBar.ControlContainerItem
    Private WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
End Class
