<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AttenuationControl
    Inherits ControlledControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_data As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_show_additional_values As SmallShowDetailsButtonItem
    Friend WithEvents btn_help As SmallHelpButtonItem
    Friend WithEvents btn_decrease_digits As SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_increase_digits As SmallIncreaseDecimalButtonItem
    Friend WithEvents panel_comments As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_clear As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents panel_calculated_values As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_right As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_clear_all As SmallClearButtonItem
    Friend WithEvents panel_info As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_title As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_title As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_current_pattern_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_comments_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_calculated_values_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_hole_diameter As DevComponents.DotNetBar.PanelEx
    Friend WithEvents textbox_comments As CalteNor.EnhancedRichTextbox
    Friend WithEvents lbl_slope_warning As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_k_value_intercept As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_b_value_slope As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_data_entry As CalteNor.AegisComboBox
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem3 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DoubleLogChartControl1 As DoubleLogChartControl
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Bar2 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_clear_selection As SmallClearCellTableButtonItem
    Friend WithEvents btn_delete_row As SmallDeleteRowTableButtonItem
    Friend WithEvents btn_grid_copy As SmallCopyCellsTableButtonItem
    Friend WithEvents btn_grid_paste As SmallPasteCellsTableButtonItem
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_intercept_warning As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_import_csv_data As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_export_csv_data As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_overlay_slope_error As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_overlay_b_value As CalteNor.DoubleUnitInput3
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_overlay_intercept_error As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_overlay_k_value As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_enterable_values_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents AttenuationGrid1 As Attenuation.AttenuationGrid
    Friend WithEvents cbo_data_entry_method As CalteNor.AegisComboBox
    Friend WithEvents ComboItem7 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem8 As DevComponents.Editors.ComboItem
    Friend WithEvents lbl_data_entry_method As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx7 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_k_value_pressure As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx6 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_overlay_k_value_pressure As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DoubleUnitInput31 As CalteNor.DoubleUnitInput3
    Friend WithEvents panel_rock_properties As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_static_compressive_strength As CalteNor.DoubleUnitInput3
    Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_static_tensile_strength As CalteNor.DoubleUnitInput3
    Friend WithEvents Label2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_dynamic_compressive_strength As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_swave As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_crack_velocity As CalteNor.DoubleUnitInput3
    Friend WithEvents Label3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_dynamic_tensile_strength As CalteNor.DoubleUnitInput3
    Friend WithEvents panel_sts As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_pwave As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_rock_density As CalteNor.DoubleUnitInput3
    Friend WithEvents panel_selected_rock As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_heading_rock_parameters As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx8 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_rock_type As DevComponents.DotNetBar.PanelEx
    Friend WithEvents cbo_rock_type As CalteNor.EnumerationComboBox
    Friend WithEvents ComboItem9 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem10 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem11 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem12 As DevComponents.Editors.ComboItem
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_rock As RockComboBox
    Friend WithEvents btn_copy As SmallCopyMenuButtonItem
    Friend WithEvents btn_open_rock As OpenRockDatabaseButton
    Friend WithEvents lbl_show_details As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_error_rock As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_explosive_parameters As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_explosive_density As CalteNor.DoubleUnitInput3
    Friend WithEvents Label12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx9 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_error_explosive As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_open_explosive As OpenExplosiveDatabaseButton
    Friend WithEvents cbo_explosive As ExplosiveComboBox
    Friend WithEvents lbl_explosive_parameters_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboItem5 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem4 As DevComponents.Editors.ComboItem
    Friend WithEvents btn_open_explosive_calculator As OpenLoadedExplosiveCalculatorButton
    Friend WithEvents RockStrengthValueSlider1 As RockStrengthValueSlider
    Friend WithEvents btn_options As SmallSettingsMenuButtonItemWithBasicControlUnitSelection

    Private _allow_edit_overlay_ppv As Boolean
    Public Const PI_ALLOW_EDIT_OVERLAY_PPV As String = "AllowEditOverlayPPV"
    Private _allow_edit_ppv As Boolean
    Public Const PI_ALLOW_EDIT_PPV As String = "AllowEditPPV"
End Class
