<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BreakStepControl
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_data As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_show_additional_values As SmallShowDetailsButtonItem
    Friend WithEvents btn_help As SmallHelpButtonItem
    Friend WithEvents panel_current_pattern As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_decrease_digits As SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_increase_digits As SmallIncreaseDecimalButtonItem
    Friend WithEvents panel_comments As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_copy As SmallCopyMenuButtonItem
    Friend WithEvents btn_clear As SmallClearButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents panel_sts As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_static_tensile_strength As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_static_compressive_strength As CalteNor.DoubleUnitInput3
    Friend WithEvents panel_explosive_parameters As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_charge_diameter As CalteNor.DoubleUnitInput3
    Friend WithEvents Label12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_calculated_values As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_thermochemical_pressure As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_explosive_detonation_pressure As CalteNor.DoubleUnitInput3
    Friend WithEvents panel_right As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ExpandablePanel2 As DevComponents.DotNetBar.ExpandablePanel
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CircleOverlapFigure1 As CircleOverlapFigure
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_break_radius As CalteNor.DoubleUnitInput3
    Friend WithEvents cbo_strength_values As FitVariationComboBox
    Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_results As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents chart_break_extent As BreakTonnagesBarChart
    Friend WithEvents tab_chart_by_variance As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents panel_info As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_title As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_show_details As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_title As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTabControlPanel3 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents chart_variance As BreakTonnagesBarChart
    Friend WithEvents tab_chart_by_extent As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents lbl_explosive_parameters_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_current_pattern_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_comments_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_calculated_values_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_rock_parameters_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_unit_charge_energy As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_unit_charge_weight As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_unit_charge_volume As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_unit_charge_length As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_time_to_free_face As CalteNor.DoubleUnitInput3
    Friend WithEvents panel_calculated_unit_charge_values As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_unit_charge_calculated_values_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_scs As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_open_explosive As OpenExplosiveDatabaseButton
    Friend WithEvents btn_open_rock As OpenRockDatabaseButton
    Friend WithEvents panel_hole_diameter As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_export_to_file As SmallExportToFileButtonItem
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_internal_surface_area As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_impulse_force As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_comments As CalteNor.EnhancedRichTextbox
    Friend WithEvents VariationValuesGrid As StrengthVariationGrid
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_hole_spacing_overlap As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txt_explosive_name As CalteNor.ThemeEnabledTextBox
    Friend WithEvents txt_rock_name As CalteNor.ThemeEnabledTextBox
    Friend WithEvents btn_open_explosive_calculator As OpenLoadedExplosiveCalculatorButton
    Friend WithEvents btn_options As SmallSettingsMenuButtonItemWithBasicControlUnitSelection
End Class
