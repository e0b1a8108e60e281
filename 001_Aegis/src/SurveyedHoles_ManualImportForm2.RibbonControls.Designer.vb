Partial Class SurveyedHoles_ManualImportForm2
    Inherits Aegis.ChildFormSuperClass
    Implements UUBase.Common.BindingList.INotifyPropertyChangedNotification, IParentForm

    Friend WithEvents RibbonBar6 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonRingViewPlanned As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonRingViewSurveyed As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonPlannedOverlay As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonPlannedOverlaySettings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar5 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents PlannedHoleColorPicker As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents SurveyedHoleColorPicker As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents cbo_copy_charges As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SurveyedHolesManualImportGrid1 As Aegis.SurveyedHolesManualImportGrid
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_survey_entry_mode As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_collar As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_toe As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_length As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_collar_and_toe As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_collar_length_rotation As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_charge_position As CalteNor.EnumerationComboBox

End Class
