Partial Class ReflectionCalculatorView
    Inherits ControlledControl

    Friend WithEvents btn_options As SmallSettingsMenuButtonItemWithBasicControlUnitSelection
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents bar_top As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_clear As SmallClearButtonItem
    Friend WithEvents btn_increase_digits As SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_decrease_digits As SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_show_additional_values As SmallShowDetailsButtonItem
    Friend WithEvents btn_help As SmallHelpButtonItem
    Friend WithEvents panel_data As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_comments As DevComponents.DotNetBar.PanelEx
    Friend WithEvents textbox_comments As CalteNor.EnhancedRichTextbox
    Friend WithEvents lbl_heading_comments As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_scaled_distance_parameters As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_attenuation_slope As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_heading_scaled_distance As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_rock_properties As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_dynamic_compressive_strength As CalteNor.DoubleUnitInput3
    Protected Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_pwave As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_swave As CalteNor.DoubleUnitInput3
    Protected Friend WithEvents lbl_density As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_crack_velocity As CalteNor.DoubleUnitInput3
    Friend WithEvents Label3 As DevComponents.DotNetBar.LabelX
    Protected Friend WithEvents PWaveLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_dynamic_tensile_strength As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_rock_density As CalteNor.DoubleUnitInput3
    Friend WithEvents panel_scs As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_error_scs As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_static_compressive_strength As CalteNor.DoubleUnitInput3
    Friend WithEvents panel_sts As DevComponents.DotNetBar.PanelEx
End Class
