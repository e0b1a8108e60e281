Imports DevComponents.DotNetBar

' The reflection calculator's controls and their layout, which the first commit does not hold: written in a plain
' form, as the other localizable views' layouts were (texts from the control names, one row per label and input).
Partial Class ReflectionCalculatorView
    Inherits ControlledControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.btn_options = New SmallSettingsMenuButtonItemWithBasicControlUnitSelection() With {.Name = "btn_options"}
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx() With {.Name = "PanelEx1"}
        Me.bar_top = New DevComponents.DotNetBar.Bar() With {.Name = "bar_top"}
        Me.btn_clear = New SmallClearButtonItem() With {.Name = "btn_clear"}
        Me.btn_increase_digits = New SmallIncreaseDecimalButtonItem() With {.Name = "btn_increase_digits"}
        Me.btn_decrease_digits = New SmallDecreaseDecimalButtonItem() With {.Name = "btn_decrease_digits"}
        Me.btn_show_additional_values = New SmallShowDetailsButtonItem() With {.Name = "btn_show_additional_values"}
        Me.btn_help = New SmallHelpButtonItem() With {.Name = "btn_help"}
        Me.panel_data = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_data"}
        Me.panel_comments = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_comments"}
        Me.textbox_comments = New CalteNor.EnhancedRichTextbox() With {.Name = "textbox_comments"}
        Me.lbl_heading_comments = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_heading_comments"}
        Me.panel_scaled_distance_parameters = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_scaled_distance_parameters"}
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX3"}
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX6"}
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX4"}
        Me.dui_attenuation_slope = New CalteNor.DoubleUnitInput3() With {.Name = "dui_attenuation_slope"}
        Me.lbl_heading_scaled_distance = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_heading_scaled_distance"}
        Me.panel_rock_properties = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_rock_properties"}
        Me.Label1 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label1"}
        Me.dui_dynamic_compressive_strength = New CalteNor.DoubleUnitInput3() With {.Name = "dui_dynamic_compressive_strength"}
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX9"}
        Me.dui_pwave = New CalteNor.DoubleUnitInput3() With {.Name = "dui_pwave"}
        Me.dui_swave = New CalteNor.DoubleUnitInput3() With {.Name = "dui_swave"}
        Me.lbl_density = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_density"}
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX5"}
        Me.dui_crack_velocity = New CalteNor.DoubleUnitInput3() With {.Name = "dui_crack_velocity"}
        Me.Label3 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label3"}
        Me.PWaveLabel = New DevComponents.DotNetBar.LabelX() With {.Name = "PWaveLabel"}
        Me.dui_dynamic_tensile_strength = New CalteNor.DoubleUnitInput3() With {.Name = "dui_dynamic_tensile_strength"}
        Me.dui_rock_density = New CalteNor.DoubleUnitInput3() With {.Name = "dui_rock_density"}
        Me.panel_scs = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_scs"}
        Me.lbl_error_scs = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_error_scs"}
        Me.Label4 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label4"}
        Me.dui_static_compressive_strength = New CalteNor.DoubleUnitInput3() With {.Name = "dui_static_compressive_strength"}
        Me.panel_sts = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_sts"}
        Me.btn_open_rock = New Aegis.OpenRockDatabaseButton() With {.Name = "btn_open_rock"}
        Me.lbl_error_sts = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_error_sts"}
        Me.Label2 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label2"}
        Me.Label18 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label18"}
        Me.dui_static_tensile_strength = New CalteNor.DoubleUnitInput3() With {.Name = "dui_static_tensile_strength"}
        Me.lbl_heading_rock_parameters = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_heading_rock_parameters"}
        Me.panel_other_explosive_parameters = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_other_explosive_parameters"}
        Me.Label10 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label10"}
        Me.dui_thermo_chemical_energy = New CalteNor.DoubleUnitInput3() With {.Name = "dui_thermo_chemical_energy"}
        Me.Label6 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label6"}
        Me.Label8 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label8"}
        Me.dui_detonation_velocity = New CalteNor.DoubleUnitInput3() With {.Name = "dui_detonation_velocity"}
        Me.LabelX37 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX37"}
        Me.dui_explosive_density = New CalteNor.DoubleUnitInput3() With {.Name = "dui_explosive_density"}
        Me.dui_ideal_vod = New CalteNor.DoubleUnitInput3() With {.Name = "dui_ideal_vod"}
        Me.panel_explosive_parameters = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_explosive_parameters"}
        Me.btn_open_explosive = New Aegis.OpenExplosiveDatabaseButton() With {.Name = "btn_open_explosive"}
        Me.dui_charge_diameter = New CalteNor.DoubleUnitInput3() With {.Name = "dui_charge_diameter"}
        Me.Label12 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label12"}
        Me.Label5 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label5"}
        Me.lbl_heading_explosive_parameters = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_heading_explosive_parameters"}
        Me.panel_hole_diameter = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_hole_diameter"}
        Me.lbl_error_hole_diameter = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_error_hole_diameter"}
        Me.dui_hole_diameter = New CalteNor.DoubleUnitInput3() With {.Name = "dui_hole_diameter"}
        Me.lbl_hole_diameter = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_hole_diameter"}
        Me.lbl_heading_current_pattern = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_heading_current_pattern"}
        Me.panel_info = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_info"}
        Me.panel_title = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_title"}
        Me.lbl_show_details = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_show_details"}
        Me.lbl_title = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_title"}
        Me.DoubleLogChartControl1 = New Aegis.DoubleLogChartControl() With {.Name = "DoubleLogChartControl1"}
        Me.panel_unit_charge = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_unit_charge"}
        Me.dui_unit_charge_energy = New CalteNor.DoubleUnitInput3() With {.Name = "dui_unit_charge_energy"}
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX1"}
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX2"}
        Me.dui_time_to_free_face = New CalteNor.DoubleUnitInput3() With {.Name = "dui_time_to_free_face"}
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX13"}
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX15"}
        Me.dui_unit_charge_weight = New CalteNor.DoubleUnitInput3() With {.Name = "dui_unit_charge_weight"}
        Me.dui_unit_charge_length = New CalteNor.DoubleUnitInput3() With {.Name = "dui_unit_charge_length"}
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX16"}
        Me.dui_unit_charge_volume = New CalteNor.DoubleUnitInput3() With {.Name = "dui_unit_charge_volume"}
        Me.lbl_heading_unit_charge = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_heading_unit_charge"}
        Me.panel_calculated_presure_values = New DevComponents.DotNetBar.PanelEx() With {.Name = "panel_calculated_presure_values"}
        Me.Label17 = New DevComponents.DotNetBar.LabelX() With {.Name = "Label17"}
        Me.dui_thermochemical_pressure = New CalteNor.DoubleUnitInput3() With {.Name = "dui_thermochemical_pressure"}
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX17"}
        Me.dui_explosive_detonation_pressure = New CalteNor.DoubleUnitInput3() With {.Name = "dui_explosive_detonation_pressure"}
        Me.lbl_heading_pressure = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_heading_pressure"}
        Me.ScalingCombo = New CalteNor.AegisComboBox() With {.Name = "ScalingCombo"}
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx() With {.Name = "PanelEx2"}
        Me.lbl_sb_error = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_sb_error"}
        Me.dui_pattern_sb_ratio = New CalteNor.DoubleUnitInput3() With {.Name = "dui_pattern_sb_ratio"}
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX12"}
        Me.dui_pattern_spacing = New CalteNor.DoubleUnitInput3() With {.Name = "dui_pattern_spacing"}
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX14"}
        Me.dui_pattern_burden = New CalteNor.DoubleUnitInput3() With {.Name = "dui_pattern_burden"}
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX18"}
        Me.dui_stress_at_borehole_wall = New CalteNor.DoubleUnitInput3() With {.Name = "dui_stress_at_borehole_wall"}
        Me.cbo_explosive = New ExplosiveComboBox() With {.Name = "cbo_explosive"}
        Me.cbo_rock = New RockComboBox() With {.Name = "cbo_rock"}
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX7"}
        Me.dui_internal_surface_area = New CalteNor.DoubleUnitInput3() With {.Name = "dui_internal_surface_area"}
        Me.dui_impulse_force = New CalteNor.DoubleUnitInput3() With {.Name = "dui_impulse_force"}
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX8"}
        Me.lbl_error_explosive = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_error_explosive"}
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx() With {.Name = "PanelEx3"}
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx() With {.Name = "PanelEx4"}
        Me.lbl_error_rock = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_error_rock"}
        Me.btn_copy = New SmallCopyMenuButtonItem() With {.Name = "btn_copy"}
        Me.dui_csbtsb = New CalteNor.DoubleUnitInput3() With {.Name = "dui_csbtsb"}
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX21"}
        Me.btn_request_attenuation_values = New DevComponents.DotNetBar.ButtonX() With {.Name = "btn_request_attenuation_values"}
        Me.lbl_csb_to_tsb_error = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_csb_to_tsb_error"}
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx() With {.Name = "PanelEx6"}
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX23"}
        Me.dui_ff_to_dts = New CalteNor.DoubleUnitInput3() With {.Name = "dui_ff_to_dts"}
        Me.lbl_distance_dts_intercept = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_distance_dts_intercept"}
        Me.dui_ppv_borehole_wall = New CalteNor.DoubleUnitInput3() With {.Name = "dui_ppv_borehole_wall"}
        Me.LabelX27 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX27"}
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl() With {.Name = "SuperTabControl1"}
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel() With {.Name = "SuperTabControlPanel2"}
        Me.tab_chart_by_variance = New DevComponents.DotNetBar.SuperTabItem() With {.Name = "tab_chart_by_variance"}
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel() With {.Name = "SuperTabControlPanel1"}
        Me.tab_results = New DevComponents.DotNetBar.SuperTabItem() With {.Name = "tab_results"}
        Me.ExpandablePanel1 = New DevComponents.DotNetBar.ExpandablePanel() With {.Name = "ExpandablePanel1"}
        Me.PanelEx7 = New DevComponents.DotNetBar.PanelEx() With {.Name = "PanelEx7"}
        Me.ExpandablePanel2 = New DevComponents.DotNetBar.ExpandablePanel() With {.Name = "ExpandablePanel2"}
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx() With {.Name = "PanelEx5"}
        Me.LabelX26 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX26"}
        Me.LabelX25 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX25"}
        Me.dui_ppv_dts = New CalteNor.DoubleUnitInput3() With {.Name = "dui_ppv_dts"}
        Me.dui_ppv_scs = New CalteNor.DoubleUnitInput3() With {.Name = "dui_ppv_scs"}
        Me.dui_ppv_dcs = New CalteNor.DoubleUnitInput3() With {.Name = "dui_ppv_dcs"}
        Me.dui_ppv_sts = New CalteNor.DoubleUnitInput3() With {.Name = "dui_ppv_sts"}
        Me.dui_expected_ppv_free_face = New CalteNor.DoubleUnitInput3() With {.Name = "dui_expected_ppv_free_face"}
        Me.LabelX24 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX24"}
        Me.lbl_no_intersect_free_face_dcs = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_no_intersect_free_face_dcs"}
        Me.lbl_no_intersect_free_face_scs = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_no_intersect_free_face_scs"}
        Me.lbl_no_intersect_free_face_dts = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_no_intersect_free_face_dts"}
        Me.lbl_no_intersect_free_face_sts = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_no_intersect_free_face_sts"}
        Me.LabelX32 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX32"}
        Me.dui_intersect_free_face_dcs = New CalteNor.DoubleUnitInput3() With {.Name = "dui_intersect_free_face_dcs"}
        Me.dui_intersect_free_face_scs = New CalteNor.DoubleUnitInput3() With {.Name = "dui_intersect_free_face_scs"}
        Me.dui_intersect_free_face_dts = New CalteNor.DoubleUnitInput3() With {.Name = "dui_intersect_free_face_dts"}
        Me.dui_intersect_free_face_sts = New CalteNor.DoubleUnitInput3() With {.Name = "dui_intersect_free_face_sts"}
        Me.lbl_no_intersection_dcs = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_no_intersection_dcs"}
        Me.lbl_no_intersection_scs = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_no_intersection_scs"}
        Me.lbl_no_intersection_dts = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_no_intersection_dts"}
        Me.lbl_no_intersection_sts = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_no_intersection_sts"}
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX10"}
        Me.lbl_at_sts = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_at_sts"}
        Me.lbl_at_dts = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_at_dts"}
        Me.dui_dynamic_tensile_strength2 = New CalteNor.DoubleUnitInput3() With {.Name = "dui_dynamic_tensile_strength2"}
        Me.dui_static_compressive_strength2 = New CalteNor.DoubleUnitInput3() With {.Name = "dui_static_compressive_strength2"}
        Me.dui_dynamic_compressive_strength2 = New CalteNor.DoubleUnitInput3() With {.Name = "dui_dynamic_compressive_strength2"}
        Me.lbl_at_dcs = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_at_dcs"}
        Me.lbl_at_scs = New DevComponents.DotNetBar.LabelX() With {.Name = "lbl_at_scs"}
        Me.dui_static_tensile_strength2 = New CalteNor.DoubleUnitInput3() With {.Name = "dui_static_tensile_strength2"}
        Me.dui_expected_stress_at_free_face = New CalteNor.DoubleUnitInput3() With {.Name = "dui_expected_stress_at_free_face"}
        Me.dui_boreholewall_sd = New CalteNor.DoubleUnitInput3() With {.Name = "dui_boreholewall_sd"}
        Me.dui_burden_scaled_distance = New CalteNor.DoubleUnitInput3() With {.Name = "dui_burden_scaled_distance"}
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX20"}
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX11"}
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX19"}
        Me.dui_intercept_dcs = New CalteNor.DoubleUnitInput3() With {.Name = "dui_intercept_dcs"}
        Me.LabelX28 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX28"}
        Me.dui_intercept_scs = New CalteNor.DoubleUnitInput3() With {.Name = "dui_intercept_scs"}
        Me.LabelX29 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX29"}
        Me.dui_intercept_dts = New CalteNor.DoubleUnitInput3() With {.Name = "dui_intercept_dts"}
        Me.LabelX30 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX30"}
        Me.dui_intercept_sts = New CalteNor.DoubleUnitInput3() With {.Name = "dui_intercept_sts"}
        Me.LabelX31 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX31"}
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX22"}
        Me.ScaledDistanceLabel = New DevComponents.DotNetBar.LabelX() With {.Name = "ScaledDistanceLabel"}
        Me.dui_reflection_distance = New CalteNor.DoubleUnitInput3() With {.Name = "dui_reflection_distance"}
        Me.dui_distance_to_borehole = New CalteNor.DoubleUnitInput3() With {.Name = "dui_distance_to_borehole"}
        Me.LabelX34 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX34"}
        Me.LabelX35 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX35"}
        Me.LabelX43 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX43"}
        Me.LabelX41 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX41"}
        Me.LabelX38 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX38"}
        Me.dui_hyperbolic_area = New CalteNor.DoubleUnitInput3() With {.Name = "dui_hyperbolic_area"}
        Me.PanelEx8 = New DevComponents.DotNetBar.PanelEx() With {.Name = "PanelEx8"}
        Me.HyperbolaChart1 = New HyperbolaChart() With {.Name = "HyperbolaChart1"}
        Me.dui_hyperbolic_powder_factor_mass = New CalteNor.DoubleUnitInput3() With {.Name = "dui_hyperbolic_powder_factor_mass"}
        Me.LabelX39 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX39"}
        Me.dui_hyperbolic_powder_factor_volume = New CalteNor.DoubleUnitInput3() With {.Name = "dui_hyperbolic_powder_factor_volume"}
        Me.LabelX40 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX40"}
        Me.LabelX42 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX42"}
        Me.dui_hyperbolic_tonnage = New CalteNor.DoubleUnitInput3() With {.Name = "dui_hyperbolic_tonnage"}
        Me.LabelX36 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX36"}
        Me.dui_hyperbolic_volume = New CalteNor.DoubleUnitInput3() With {.Name = "dui_hyperbolic_volume"}
        Me.LabelX33 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX33"}
        Me.btn_open_explosive_calculator = New OpenLoadedExplosiveCalculatorButton() With {.Name = "btn_open_explosive_calculator"}
        Me.dui_breakout_angle = New CalteNor.DoubleUnitInput3() With {.Name = "dui_breakout_angle"}
        Me.LabelX47 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX47"}
        Me.dui_energy_factor = New CalteNor.DoubleUnitInput3() With {.Name = "dui_energy_factor"}
        Me.LabelX44 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX44"}
        Me.LabelX45 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX45"}
        Me.dui_energy_factor_mass = New CalteNor.DoubleUnitInput3() With {.Name = "dui_energy_factor_mass"}
        Me.LabelX46 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX46"}
        Me.cbo_rock_type = New CalteNor.EnumerationComboBox() With {.Name = "cbo_rock_type"}
        Me.ComboItem9 = New DevComponents.Editors.ComboItem()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem10 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem11 = New DevComponents.Editors.ComboItem()
        Me.ComboItem12 = New DevComponents.Editors.ComboItem()
        Me.LabelX48 = New DevComponents.DotNetBar.LabelX() With {.Name = "LabelX48"}
        Me.RockStrengthValueSlider1 = New RockStrengthValueSlider() With {.Name = "RockStrengthValueSlider1"}
        Me.PanelEx9 = New DevComponents.DotNetBar.PanelEx() With {.Name = "PanelEx9"}
        Me.Name = "ReflectionCalculatorView"
        Me.Size = New System.Drawing.Size(1000, 700)
    End Sub

    ''' <summary>Puts each control in its panel: the inputs down the left, the two charts on tabs beside them.</summary>
    Private Sub InitializeLayout()
        SuspendLayout()
        bar_top.Dock = DockStyle.Top
        bar_top.Items.AddRange(New BaseItem() {btn_options, btn_copy, btn_clear, btn_increase_digits, btn_decrease_digits, btn_show_additional_values, btn_help})
        btn_request_attenuation_values.Text = Words(btn_request_attenuation_values.Name)
        For Each item In {ComboItem9, ComboItem1, ComboItem10, ComboItem2, ComboItem11, ComboItem12}
            item.Text = [Enum].GetName(GetType(RockStrengthPresets.RockStrengthType), cbo_rock_type.Items.Count)
            cbo_rock_type.Items.Add(item)
        Next
        textbox_comments.Dock = DockStyle.Fill
        panel_comments.Controls.Add(textbox_comments)
        panel_comments.Height = 80
        Rows(panel_title, lbl_title, lbl_show_details)
        Rows(panel_info, panel_title)
        Rows(panel_hole_diameter, LabelX11, dui_hole_diameter, lbl_error_hole_diameter)
        Rows(PanelEx2, LabelX14, dui_pattern_spacing, LabelX18, dui_pattern_burden, LabelX12, dui_pattern_sb_ratio, lbl_sb_error)
        Rows(panel_explosive_parameters, cbo_explosive, btn_open_explosive, btn_open_explosive_calculator, Label8, dui_charge_diameter, Label12,
             dui_explosive_density, LabelX10, dui_detonation_velocity, lbl_error_explosive)
        Rows(panel_other_explosive_parameters, Label5, dui_ideal_vod, Label10, dui_thermo_chemical_energy)
        Rows(PanelEx4, cbo_rock, btn_open_rock, lbl_error_rock)
        Rows(PanelEx9, cbo_rock_type, RockStrengthValueSlider1)
        Rows(panel_scs, Label2, dui_static_compressive_strength, lbl_error_scs)
        Rows(panel_sts, Label18, dui_static_tensile_strength, lbl_error_sts)
        Rows(panel_rock_properties, Label1, dui_dynamic_compressive_strength, Label4, dui_dynamic_tensile_strength, LabelX9, dui_pwave, Label3,
             dui_swave, LabelX5, dui_crack_velocity, Label6, dui_rock_density)
        Rows(panel_scaled_distance_parameters, ScalingCombo, LabelX4, dui_attenuation_slope, btn_request_attenuation_values, LabelX3, dui_csbtsb,
             lbl_csb_to_tsb_error, LabelX6, dui_ppv_borehole_wall, LabelX19, dui_stress_at_borehole_wall)
        Rows(PanelEx6, LabelX22, dui_ff_to_dts, lbl_distance_dts_intercept)
        Rows(panel_calculated_presure_values, LabelX17, dui_explosive_detonation_pressure, Label17, dui_thermochemical_pressure)
        Rows(panel_unit_charge, LabelX13, dui_unit_charge_length, LabelX16, dui_unit_charge_volume, LabelX15, dui_unit_charge_weight, LabelX1,
             dui_unit_charge_energy, LabelX2, dui_time_to_free_face, LabelX7, dui_internal_surface_area, LabelX8, dui_impulse_force)
        Rows(PanelEx5, LabelX20, dui_boreholewall_sd, LabelX37, dui_burden_scaled_distance, LabelX35, dui_expected_stress_at_free_face, LabelX45,
             dui_expected_ppv_free_face, LabelX30, dui_intercept_sts, lbl_at_sts, lbl_no_intersection_sts, ScaledDistanceLabel, dui_intercept_dts,
             lbl_at_dts, lbl_no_intersection_dts, PWaveLabel, dui_intercept_scs, lbl_at_scs, lbl_no_intersection_scs, LabelX38, dui_intercept_dcs,
             lbl_at_dcs, lbl_no_intersection_dcs, LabelX23, dui_static_tensile_strength2, LabelX41, dui_dynamic_tensile_strength2, LabelX25,
             dui_static_compressive_strength2, LabelX21, dui_dynamic_compressive_strength2, LabelX28, dui_ppv_sts, LabelX24, dui_ppv_dts, LabelX26,
             dui_ppv_scs, LabelX27, dui_ppv_dcs, LabelX34, dui_intersect_free_face_sts, lbl_no_intersect_free_face_sts, LabelX32,
             dui_intersect_free_face_dts, lbl_no_intersect_free_face_dts, LabelX31, dui_intersect_free_face_scs, lbl_no_intersect_free_face_scs,
             LabelX29, dui_intersect_free_face_dcs, lbl_no_intersect_free_face_dcs)
        Rows(PanelEx7, LabelX33, dui_hyperbolic_area, LabelX36, dui_hyperbolic_volume, LabelX42, dui_hyperbolic_tonnage, LabelX46,
             dui_hyperbolic_powder_factor_mass, LabelX39, dui_hyperbolic_powder_factor_volume, LabelX47, dui_energy_factor, LabelX44,
             dui_energy_factor_mass, LabelX48, dui_breakout_angle, LabelX40, dui_reflection_distance, LabelX43, dui_distance_to_borehole)
        ' The inputs stack down the left; a panel hidden by the details button gives its room to the next.
        Dim stack As Control() = {panel_info, lbl_heading_current_pattern, panel_hole_diameter, PanelEx2, lbl_heading_explosive_parameters,
                                  panel_explosive_parameters, panel_other_explosive_parameters, lbl_heading_rock_parameters, PanelEx4, PanelEx9, panel_scs,
                                  panel_sts, panel_rock_properties, lbl_heading_scaled_distance, panel_scaled_distance_parameters, PanelEx6, lbl_heading_pressure,
                                  panel_calculated_presure_values, lbl_heading_unit_charge, panel_unit_charge, lbl_heading_comments, panel_comments}
        For Each control In stack.Reverse()
            If TypeOf control Is LabelX Then control.Text = Words(control.Name)
            control.Dock = DockStyle.Top
            panel_data.Controls.Add(control)
        Next
        panel_data.AutoScroll = True
        panel_data.Dock = DockStyle.Left
        panel_data.Width = RowWidth + 20

        ' The stress chart and its results on the first tab, the hyperbolic break chart and its values on the second.
        DoubleLogChartControl1.Dock = DockStyle.Fill
        PanelEx3.Controls.Add(DoubleLogChartControl1)
        HyperbolaChart1.Dock = DockStyle.Fill
        PanelEx8.Controls.Add(HyperbolaChart1)
        For Each page In {Tuple.Create(tab_results, SuperTabControlPanel1, PanelEx3, ExpandablePanel2, PanelEx5),
                          Tuple.Create(tab_chart_by_variance, SuperTabControlPanel2, PanelEx8, ExpandablePanel1, PanelEx7)}
            page.Item1.Text = Words(page.Item1.Name)
            page.Item1.AttachedControl = page.Item2
            page.Item2.TabItem = page.Item1
            page.Item3.Dock = DockStyle.Fill
            page.Item5.Dock = DockStyle.Fill
            page.Item5.AutoScroll = True
            page.Item4.Controls.Add(page.Item5)
            page.Item4.TitleText = page.Item1.Text
            page.Item4.Dock = DockStyle.Right
            page.Item4.Width = RowWidth + 20
            page.Item2.Dock = DockStyle.Fill
            page.Item2.Controls.AddRange({page.Item3, page.Item4})
            SuperTabControl1.Controls.Add(page.Item2)
        Next
        SuperTabControl1.Tabs.AddRange(New BaseItem() {tab_results, tab_chart_by_variance})
        SuperTabControl1.Dock = DockStyle.Fill

        PanelEx1.Dock = DockStyle.Fill
        PanelEx1.Controls.AddRange({SuperTabControl1, panel_data, bar_top})
        Controls.Add(PanelEx1)
        ResumeLayout(True)
    End Sub

    Private Const RowWidth As Integer = 380

    ''' <summary>
    ''' Lays the controls out in rows down the panel: a label followed by its input shares a row (the label named
    ''' after the input), any other control has a row of its own. The panel takes the rows' height.
    ''' </summary>
    Private Shared Sub Rows(panel As Control, ParamArray controls As Control())
        Const labelWidth As Integer = 180
        Dim y = 2
        Dim i = 0
        While i < controls.Length
            Dim control = controls(i)
            Dim input = If(TypeOf control Is LabelX AndAlso i + 1 < controls.Length AndAlso Not TypeOf controls(i + 1) Is LabelX, controls(i + 1), Nothing)
            If input IsNot Nothing Then
                control.Text = Words(input.Name)
                control.SetBounds(4, y, labelWidth - 8, 22)
                input.SetBounds(labelWidth, y, RowWidth - labelWidth - 4, Math.Max(22, input.Height))
                panel.Controls.AddRange({control, input})
                i += 2
            Else
                If TypeOf control Is LabelX Then control.Text = Words(control.Name)
                input = control
                control.SetBounds(4, y, RowWidth - 8, If(TypeOf control Is LabelX, 22, control.Height))
                panel.Controls.Add(control)
                i += 1
            End If
            input.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            y += input.Height + 2
        End While
        panel.Size = New Size(RowWidth, y + 2)
    End Sub

    ''' <summary>The words of a control's name after its prefix: "dui_pattern_burden" gives "Pattern burden".</summary>
    Private Shared Function Words(name As String) As String
        Dim text = String.Join(" ", name.Split("_"c).Skip(1))
        Return Char.ToUpper(text(0)) & text.Substring(1)
    End Function

End Class
