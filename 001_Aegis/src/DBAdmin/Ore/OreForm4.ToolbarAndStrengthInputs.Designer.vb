Imports CalteNor
Imports DevComponents.DotNetBar
Imports UU_IO


Namespace DBAdmin.Ore
Partial Class OreForm4
    Inherits ChildFormSuperClass
    Implements System.ComponentModel.INotifyPropertyChanged

    Friend WithEvents dui_swave As DoubleUnitInputDataSet
    Friend WithEvents dui_density As DoubleUnitInputDataSet
    Friend WithEvents grid_name_and_id As NameAndIDGrid
    Friend WithEvents dui_ics As CalteNor.DoubleUnitInput3
    Friend WithEvents Label21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_scs As CalteNor.DoubleUnitInput3
    Friend WithEvents Label10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_sts As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_dts As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_dcs As CalteNor.DoubleUnitInput3
    Friend WithEvents Label17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_its As CalteNor.DoubleUnitInput3
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_options As Aegis.SmallSettingsMenuButtonItem
    Friend WithEvents btn_increase_digits As Aegis.SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_decrease_digits As Aegis.SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_modulus_calc As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_help As Aegis.SmallHelpButtonItem
    Friend WithEvents btn_close As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents CommentsTextbox As EnhancedRichTextbox
    Friend WithEvents btn_copy As Aegis.SmallCopyMenuButtonItem
    Friend WithEvents txt_comments As CalteNor.EnhancedRichTextbox
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_crack_velocity As CalteNor.DoubleUnitInput3
End Class
End Namespace
