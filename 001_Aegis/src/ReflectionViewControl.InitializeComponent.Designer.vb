Partial Class ReflectionViewControl
    Inherits Aegis.ControlledControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources = New System.ComponentModel.ComponentResourceManager(GetType(ReflectionViewControl))
        Dim SuperTabItemColorTable9 = New DevComponents.DotNetBar.Rendering.SuperTabItemColorTable()
        Dim SuperTabColorStates9 = New DevComponents.DotNetBar.Rendering.SuperTabColorStates()
        Dim SuperTabItemStateColorTable9 = New DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable()
        Dim SuperTabLinearGradientColorTable9 = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim SuperTabItemColorTable10 = New DevComponents.DotNetBar.Rendering.SuperTabItemColorTable()
        Dim SuperTabColorStates10 = New DevComponents.DotNetBar.Rendering.SuperTabColorStates()
        Dim SuperTabItemStateColorTable10 = New DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable()
        Dim SuperTabLinearGradientColorTable10 = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.DoubleLogChartControl1 = New Aegis.DoubleLogChartControl()
        Me.ExpandablePanel2 = New DevComponents.DotNetBar.ExpandablePanel()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.dui_boreholewall_sd = New CalteNor.DoubleUnitInput3()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX45 = New DevComponents.DotNetBar.LabelX()
        Me.dui_ppv_dts = New CalteNor.DoubleUnitInput3()
        Me.dui_ppv_scs = New CalteNor.DoubleUnitInput3()
        Me.dui_ppv_dcs = New CalteNor.DoubleUnitInput3()
        Me.dui_ppv_sts = New CalteNor.DoubleUnitInput3()
        Me.dui_expected_ppv_free_face = New CalteNor.DoubleUnitInput3()
        Me.LabelX41 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_no_intersect_free_face_dcs = New DevComponents.DotNetBar.LabelX()
        Me.lbl_no_intersect_free_face_scs = New DevComponents.DotNetBar.LabelX()
        Me.lbl_no_intersect_free_face_dts = New DevComponents.DotNetBar.LabelX()
        Me.lbl_no_intersect_free_face_sts = New DevComponents.DotNetBar.LabelX()
        Me.LabelX25 = New DevComponents.DotNetBar.LabelX()
        Me.dui_intersect_free_face_dcs = New CalteNor.DoubleUnitInput3()
        Me.dui_intersect_free_face_scs = New CalteNor.DoubleUnitInput3()
        Me.dui_intersect_free_face_dts = New CalteNor.DoubleUnitInput3()
        Me.dui_intersect_free_face_sts = New CalteNor.DoubleUnitInput3()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_no_intersection_dcs = New DevComponents.DotNetBar.LabelX()
        Me.lbl_no_intersection_scs = New DevComponents.DotNetBar.LabelX()
        Me.lbl_no_intersection_dts = New DevComponents.DotNetBar.LabelX()
        Me.lbl_no_intersection_sts = New DevComponents.DotNetBar.LabelX()
        Me.lbl_at_sts = New DevComponents.DotNetBar.LabelX()
        Me.lbl_at_dts = New DevComponents.DotNetBar.LabelX()
        Me.dui_dynamic_tensile_strength2 = New CalteNor.DoubleUnitInput3()
        Me.dui_static_compressive_strength2 = New CalteNor.DoubleUnitInput3()
        Me.dui_dynamic_compressive_strength2 = New CalteNor.DoubleUnitInput3()
        Me.lbl_at_dcs = New DevComponents.DotNetBar.LabelX()
        Me.lbl_at_scs = New DevComponents.DotNetBar.LabelX()
        Me.dui_static_tensile_strength2 = New CalteNor.DoubleUnitInput3()
        Me.dui_expected_stress_at_free_face = New CalteNor.DoubleUnitInput3()
        Me.dui_burden_scaled_distance = New CalteNor.DoubleUnitInput3()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.dui_intercept_dcs = New CalteNor.DoubleUnitInput3()
        Me.LabelX28 = New DevComponents.DotNetBar.LabelX()
        Me.dui_intercept_scs = New CalteNor.DoubleUnitInput3()
        Me.LabelX29 = New DevComponents.DotNetBar.LabelX()
        Me.dui_intercept_dts = New CalteNor.DoubleUnitInput3()
        Me.LabelX30 = New DevComponents.DotNetBar.LabelX()
        Me.dui_intercept_sts = New CalteNor.DoubleUnitInput3()
        Me.LabelX31 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX()
        Me.ScaledDistanceLabel = New DevComponents.DotNetBar.LabelX()
        Me.tab_results = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PanelEx8 = New DevComponents.DotNetBar.PanelEx()
        Me.HyperbolaChart1 = New Aegis.HyperbolaChart()
        Me.ExpandablePanel1 = New DevComponents.DotNetBar.ExpandablePanel()
        Me.PanelEx7 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX49 = New DevComponents.DotNetBar.LabelX()
        Me.dui_radial_break = New CalteNor.DoubleUnitInput3()
        Me.dui_energy_factor_mass = New CalteNor.DoubleUnitInput3()
        Me.LabelX48 = New DevComponents.DotNetBar.LabelX()
        Me.dui_breakout_angle = New CalteNor.DoubleUnitInput3()
        Me.LabelX47 = New DevComponents.DotNetBar.LabelX()
        Me.dui_energy_factor = New CalteNor.DoubleUnitInput3()
        Me.LabelX44 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX46 = New DevComponents.DotNetBar.LabelX()
        Me.dui_hyperbolic_powder_factor_mass = New CalteNor.DoubleUnitInput3()
        Me.LabelX39 = New DevComponents.DotNetBar.LabelX()
        Me.dui_hyperbolic_powder_factor_volume = New CalteNor.DoubleUnitInput3()
        Me.LabelX40 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX42 = New DevComponents.DotNetBar.LabelX()
        Me.dui_hyperbolic_tonnage = New CalteNor.DoubleUnitInput3()
        Me.LabelX36 = New DevComponents.DotNetBar.LabelX()
        Me.dui_hyperbolic_volume = New CalteNor.DoubleUnitInput3()
        Me.LabelX33 = New DevComponents.DotNetBar.LabelX()
        Me.dui_hyperbolic_area = New CalteNor.DoubleUnitInput3()
        Me.dui_reflection_distance = New CalteNor.DoubleUnitInput3()
        Me.dui_distance_to_borehole = New CalteNor.DoubleUnitInput3()
        Me.LabelX43 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX27 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX32 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX34 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX35 = New DevComponents.DotNetBar.LabelX()
        Me.tab_chart_by_variance = New DevComponents.DotNetBar.SuperTabItem()
        Me.ExpandablePanel3 = New DevComponents.DotNetBar.ExpandablePanel()
        Me.panel_data = New DevComponents.DotNetBar.PanelEx()
        Me.panel_comments = New DevComponents.DotNetBar.PanelEx()
        Me.textbox_comments = New CalteNor.EnhancedRichTextbox()
        Me.lbl_heading_comments = New DevComponents.DotNetBar.LabelX()
        Me.panel_unit_charge = New DevComponents.DotNetBar.PanelEx()
        Me.dui_impulse_force = New CalteNor.DoubleUnitInput3()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.dui_internal_surface_area = New CalteNor.DoubleUnitInput3()
        Me.dui_unit_charge_energy = New CalteNor.DoubleUnitInput3()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.dui_time_to_free_face = New CalteNor.DoubleUnitInput3()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.dui_unit_charge_weight = New CalteNor.DoubleUnitInput3()
        Me.dui_unit_charge_length = New CalteNor.DoubleUnitInput3()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.dui_unit_charge_volume = New CalteNor.DoubleUnitInput3()
        Me.lbl_heading_unit_charge = New DevComponents.DotNetBar.LabelX()
        Me.panel_calculated_presure_values = New DevComponents.DotNetBar.PanelEx()
        Me.Label17 = New DevComponents.DotNetBar.LabelX()
        Me.dui_thermochemical_pressure = New CalteNor.DoubleUnitInput3()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.dui_explosive_detonation_pressure = New CalteNor.DoubleUnitInput3()
        Me.lbl_heading_pressure = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_distance_dts_intercept = New DevComponents.DotNetBar.LabelX()
        Me.LabelX26 = New DevComponents.DotNetBar.LabelX()
        Me.dui_ff_to_dts = New CalteNor.DoubleUnitInput3()
        Me.panel_scaled_distance_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX38 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.dui_ppv_borehole_wall = New CalteNor.DoubleUnitInput3()
        Me.lbl_csb_to_tsb_error = New DevComponents.DotNetBar.LabelX()
        Me.dui_stress_at_borehole_wall = New CalteNor.DoubleUnitInput3()
        Me.ScalingCombo = New CalteNor.AegisComboBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.dui_attenuation_slope = New CalteNor.DoubleUnitInput3()
        Me.dui_csbtsb = New CalteNor.DoubleUnitInput3()
        Me.LabelX24 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_heading_scaled_distance = New DevComponents.DotNetBar.LabelX()
        Me.panel_rock_properties = New DevComponents.DotNetBar.PanelEx()
        Me.Label1 = New DevComponents.DotNetBar.LabelX()
        Me.dui_dynamic_compressive_strength = New CalteNor.DoubleUnitInput3()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.dui_pwave = New CalteNor.DoubleUnitInput3()
        Me.dui_swave = New CalteNor.DoubleUnitInput3()
        Me.lbl_density = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.dui_crack_velocity = New CalteNor.DoubleUnitInput3()
        Me.Label3 = New DevComponents.DotNetBar.LabelX()
        Me.PWaveLabel = New DevComponents.DotNetBar.LabelX()
        Me.dui_dynamic_tensile_strength = New CalteNor.DoubleUnitInput3()
        Me.dui_rock_density = New CalteNor.DoubleUnitInput3()
        Me.panel_selected_rock = New DevComponents.DotNetBar.PanelEx()
        Me.btn_open_rock = New Aegis.OpenRockDatabaseButton()
        Me.Label2 = New DevComponents.DotNetBar.LabelX()
        Me.dui_static_compressive_strength = New CalteNor.DoubleUnitInput3()
        Me.dui_static_tensile_strength = New CalteNor.DoubleUnitInput3()
        Me.Label4 = New DevComponents.DotNetBar.LabelX()
        Me.txt_rock_name = New CalteNor.ThemeEnabledTextBox()
        Me.Label18 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_heading_rock_parameters = New DevComponents.DotNetBar.LabelX()
        Me.panel_explosive_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.btn_open_explosive_calculator = New Aegis.OpenLoadedExplosiveCalculatorButton()
        Me.Label10 = New DevComponents.DotNetBar.LabelX()
        Me.dui_thermo_chemical_energy = New CalteNor.DoubleUnitInput3()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.Label6 = New DevComponents.DotNetBar.LabelX()
        Me.dui_mid_range_diameter = New CalteNor.DoubleUnitInput3()
        Me.Label8 = New DevComponents.DotNetBar.LabelX()
        Me.dui_charge_diameter = New CalteNor.DoubleUnitInput3()
        Me.dui_detonation_velocity = New CalteNor.DoubleUnitInput3()
        Me.txt_explosive_name = New CalteNor.ThemeEnabledTextBox()
        Me.LabelX37 = New DevComponents.DotNetBar.LabelX()
        Me.Label12 = New DevComponents.DotNetBar.LabelX()
        Me.dui_explosive_density = New CalteNor.DoubleUnitInput3()
        Me.btn_open_current_explosive = New Aegis.OpenExplosiveDatabaseButton()
        Me.dui_ideal_vod = New CalteNor.DoubleUnitInput3()
        Me.Label5 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_heading_explosive_parameters = New DevComponents.DotNetBar.LabelX()
        Me.panel_pattern = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.dui_pattern_sb_ratio = New CalteNor.DoubleUnitInput3()
        Me.dui_hole_diameter = New CalteNor.DoubleUnitInput3()
        Me.lbl_hole_diameter = New DevComponents.DotNetBar.LabelX()
        Me.dui_pattern_spacing = New CalteNor.DoubleUnitInput3()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.dui_pattern_burden = New CalteNor.DoubleUnitInput3()
        Me.lbl_heading_current_pattern = New DevComponents.DotNetBar.LabelX()
        Me.panel_info = New DevComponents.DotNetBar.PanelEx()
        Me.panel_title = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_show_details = New DevComponents.DotNetBar.LabelX()
        Me.lbl_title = New DevComponents.DotNetBar.LabelX()
        Me.bar_top = New DevComponents.DotNetBar.Bar()
        Me.btn_options = New Aegis.SmallSettingsMenuButtonItemWithBasicControlUnitSelection()
        Me.btn_copy = New Aegis.SmallCopyMenuButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.btn_show_additional_values = New Aegis.SmallShowDetailsButtonItem()
        Me.btn_help = New Aegis.SmallHelpButtonItem()
        Me.PanelEx1.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.SuperTabControlPanel1.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.ExpandablePanel2.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        Me.SuperTabControlPanel2.SuspendLayout()
        Me.PanelEx8.SuspendLayout()
        Me.ExpandablePanel1.SuspendLayout()
        Me.PanelEx7.SuspendLayout()
        Me.panel_data.SuspendLayout()
        Me.panel_comments.SuspendLayout()
        Me.panel_unit_charge.SuspendLayout()
        Me.panel_calculated_presure_values.SuspendLayout()
        Me.PanelEx6.SuspendLayout()
        Me.panel_scaled_distance_parameters.SuspendLayout()
        Me.panel_rock_properties.SuspendLayout()
        Me.panel_selected_rock.SuspendLayout()
        Me.panel_explosive_parameters.SuspendLayout()
        Me.panel_pattern.SuspendLayout()
        Me.panel_info.SuspendLayout()
        Me.panel_title.SuspendLayout()
        CType(Me.bar_top, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "00000000-0000-0000-0000-000000000000"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.SuperTabControl1)
        Me.PanelEx1.Controls.Add(Me.ExpandablePanel3)
        Me.PanelEx1.Controls.Add(Me.panel_data)
        Me.PanelEx1.Controls.Add(Me.bar_top)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'SuperTabControl1
        '
        '
        '
        '
        Me.SuperTabControl1.ControlBox.Category = resources.GetString("SuperTabControl1.ControlBox.Category")
        '
        '
        '
        Me.SuperTabControl1.ControlBox.CloseBox.Category = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Category")
        Me.SuperTabControl1.ControlBox.CloseBox.Description = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Description")
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        Me.SuperTabControl1.ControlBox.Description = resources.GetString("SuperTabControl1.ControlBox.Description")
        '
        '
        '
        Me.SuperTabControl1.ControlBox.MenuBox.Category = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Category")
        Me.SuperTabControl1.ControlBox.MenuBox.Description = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Description")
        Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl1.ControlBox.Name = ""
        Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel1)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel2)
        resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = False
        Me.SuperTabControl1.SelectedTabIndex = 0
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_results, Me.tab_chart_by_variance})
        Me.SuperTabControl1.TabStop = False
        Me.SuperTabControl1.TextAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        '
        'SuperTabControlPanel1
        '
        Me.SuperTabControlPanel1.Controls.Add(Me.PanelEx3)
        Me.SuperTabControlPanel1.Controls.Add(Me.ExpandablePanel2)
        resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        Me.SuperTabControlPanel1.TabItem = Me.tab_results
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.DoubleLogChartControl1)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'DoubleLogChartControl1
        '
        Me.DoubleLogChartControl1.AbsMax = 5.0R
        Me.DoubleLogChartControl1.AbsMin = 0.001R
        resources.ApplyResources(Me.DoubleLogChartControl1, "DoubleLogChartControl1")
        Me.DoubleLogChartControl1.BackColor = System.Drawing.Color.White
        Me.DoubleLogChartControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleLogChartControl1.CanBeReflected = False
        Me.DoubleLogChartControl1.IsAttenuationOnly = False
        Me.DoubleLogChartControl1.IsToolTipOn = False
        Me.DoubleLogChartControl1.Name = "DoubleLogChartControl1"
        Me.DoubleLogChartControl1.PreventUpdate = False
        Me.DoubleLogChartControl1.TabStop = False
        Me.DoubleLogChartControl1.Title = "Stress along radial break from blastwave"
        Me.DoubleLogChartControl1.XMin = 1.0R
        '
        'ExpandablePanel2
        '
        resources.ApplyResources(Me.ExpandablePanel2, "ExpandablePanel2")
        Me.ExpandablePanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.ExpandablePanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ExpandablePanel2.Controls.Add(Me.PanelEx5)
        Me.ExpandablePanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.ExpandablePanel2.ExpandButtonVisible = False
        Me.ExpandablePanel2.HideControlsWhenCollapsed = True
        Me.ExpandablePanel2.Name = "ExpandablePanel2"
        Me.ExpandablePanel2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ExpandablePanel2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandablePanel2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ExpandablePanel2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.ExpandablePanel2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.ExpandablePanel2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandablePanel2.Style.GradientAngle = 90
        Me.ExpandablePanel2.TitleStyle.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandablePanel2.TitleStyle.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ExpandablePanel2.TitleStyle.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.ExpandablePanel2.TitleStyle.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandablePanel2.TitleStyle.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ExpandablePanel2.TitleStyle.GradientAngle = 90
        Me.ExpandablePanel2.TitleStyle.MarginLeft = 21
        '
        'PanelEx5
        '
        resources.ApplyResources(Me.PanelEx5, "PanelEx5")
        Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx5.Controls.Add(Me.dui_boreholewall_sd)
        Me.PanelEx5.Controls.Add(Me.LabelX20)
        Me.PanelEx5.Controls.Add(Me.LabelX45)
        Me.PanelEx5.Controls.Add(Me.dui_ppv_dts)
        Me.PanelEx5.Controls.Add(Me.dui_ppv_scs)
        Me.PanelEx5.Controls.Add(Me.dui_ppv_dcs)
        Me.PanelEx5.Controls.Add(Me.dui_ppv_sts)
        Me.PanelEx5.Controls.Add(Me.dui_expected_ppv_free_face)
        Me.PanelEx5.Controls.Add(Me.LabelX41)
        Me.PanelEx5.Controls.Add(Me.lbl_no_intersect_free_face_dcs)
        Me.PanelEx5.Controls.Add(Me.lbl_no_intersect_free_face_scs)
        Me.PanelEx5.Controls.Add(Me.lbl_no_intersect_free_face_dts)
        Me.PanelEx5.Controls.Add(Me.lbl_no_intersect_free_face_sts)
        Me.PanelEx5.Controls.Add(Me.LabelX25)
        Me.PanelEx5.Controls.Add(Me.dui_intersect_free_face_dcs)
        Me.PanelEx5.Controls.Add(Me.dui_intersect_free_face_scs)
        Me.PanelEx5.Controls.Add(Me.dui_intersect_free_face_dts)
        Me.PanelEx5.Controls.Add(Me.dui_intersect_free_face_sts)
        Me.PanelEx5.Controls.Add(Me.LabelX21)
        Me.PanelEx5.Controls.Add(Me.LabelX23)
        Me.PanelEx5.Controls.Add(Me.lbl_no_intersection_dcs)
        Me.PanelEx5.Controls.Add(Me.lbl_no_intersection_scs)
        Me.PanelEx5.Controls.Add(Me.lbl_no_intersection_dts)
        Me.PanelEx5.Controls.Add(Me.lbl_no_intersection_sts)
        Me.PanelEx5.Controls.Add(Me.lbl_at_sts)
        Me.PanelEx5.Controls.Add(Me.lbl_at_dts)
        Me.PanelEx5.Controls.Add(Me.dui_dynamic_tensile_strength2)
        Me.PanelEx5.Controls.Add(Me.dui_static_compressive_strength2)
        Me.PanelEx5.Controls.Add(Me.dui_dynamic_compressive_strength2)
        Me.PanelEx5.Controls.Add(Me.lbl_at_dcs)
        Me.PanelEx5.Controls.Add(Me.lbl_at_scs)
        Me.PanelEx5.Controls.Add(Me.dui_static_tensile_strength2)
        Me.PanelEx5.Controls.Add(Me.dui_expected_stress_at_free_face)
        Me.PanelEx5.Controls.Add(Me.dui_burden_scaled_distance)
        Me.PanelEx5.Controls.Add(Me.LabelX11)
        Me.PanelEx5.Controls.Add(Me.LabelX19)
        Me.PanelEx5.Controls.Add(Me.dui_intercept_dcs)
        Me.PanelEx5.Controls.Add(Me.LabelX28)
        Me.PanelEx5.Controls.Add(Me.dui_intercept_scs)
        Me.PanelEx5.Controls.Add(Me.LabelX29)
        Me.PanelEx5.Controls.Add(Me.dui_intercept_dts)
        Me.PanelEx5.Controls.Add(Me.LabelX30)
        Me.PanelEx5.Controls.Add(Me.dui_intercept_sts)
        Me.PanelEx5.Controls.Add(Me.LabelX31)
        Me.PanelEx5.Controls.Add(Me.LabelX22)
        Me.PanelEx5.Controls.Add(Me.ScaledDistanceLabel)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx5.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx5.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        '
        'dui_boreholewall_sd
        '
        Me.dui_boreholewall_sd.BackColor = System.Drawing.Color.Transparent
        Me.dui_boreholewall_sd.isInfinityDisplayed = False
        Me.dui_boreholewall_sd.IsInputReadOnly = True
        Me.dui_boreholewall_sd.isNaNDisplayed = False
        Me.dui_boreholewall_sd.isZeroDisplayed = False
        Me.dui_boreholewall_sd.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_boreholewall_sd, "dui_boreholewall_sd")
        Me.dui_boreholewall_sd.Name = "dui_boreholewall_sd"
        Me.dui_boreholewall_sd.NumberOfSignificantDigits = 5
        Me.dui_boreholewall_sd.PushButtonEnabled = True
        Me.dui_boreholewall_sd.PushButtonImage = Nothing
        Me.dui_boreholewall_sd.TabStop = False
        Me.dui_boreholewall_sd.WidthOfUnitSelector = 75
        '
        'LabelX20
        '
        '
        '
        '
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX20.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX20, "LabelX20")
        Me.LabelX20.Name = "LabelX20"
        Me.LabelX20.WordWrap = True
        '
        'LabelX45
        '
        '
        '
        '
        Me.LabelX45.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX45, "LabelX45")
        Me.LabelX45.Name = "LabelX45"
        Me.LabelX45.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX45.WordWrap = True
        '
        'dui_ppv_dts
        '
        Me.dui_ppv_dts.BackColor = System.Drawing.Color.Transparent
        Me.dui_ppv_dts.isInfinityDisplayed = False
        Me.dui_ppv_dts.IsInputReadOnly = True
        Me.dui_ppv_dts.isNaNDisplayed = False
        Me.dui_ppv_dts.isZeroDisplayed = False
        Me.dui_ppv_dts.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_ppv_dts, "dui_ppv_dts")
        Me.dui_ppv_dts.Name = "dui_ppv_dts"
        Me.dui_ppv_dts.NumberOfSignificantDigits = 5
        Me.dui_ppv_dts.PushButtonEnabled = True
        Me.dui_ppv_dts.PushButtonImage = Nothing
        Me.dui_ppv_dts.TabStop = False
        Me.dui_ppv_dts.WidthOfUnitSelector = 75
        '
        'dui_ppv_scs
        '
        Me.dui_ppv_scs.BackColor = System.Drawing.Color.Transparent
        Me.dui_ppv_scs.isInfinityDisplayed = False
        Me.dui_ppv_scs.IsInputReadOnly = True
        Me.dui_ppv_scs.isNaNDisplayed = False
        Me.dui_ppv_scs.isZeroDisplayed = False
        Me.dui_ppv_scs.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_ppv_scs, "dui_ppv_scs")
        Me.dui_ppv_scs.Name = "dui_ppv_scs"
        Me.dui_ppv_scs.NumberOfSignificantDigits = 5
        Me.dui_ppv_scs.PushButtonEnabled = True
        Me.dui_ppv_scs.PushButtonImage = Nothing
        Me.dui_ppv_scs.TabStop = False
        Me.dui_ppv_scs.WidthOfUnitSelector = 75
        '
        'dui_ppv_dcs
        '
        Me.dui_ppv_dcs.BackColor = System.Drawing.Color.Transparent
        Me.dui_ppv_dcs.isInfinityDisplayed = False
        Me.dui_ppv_dcs.IsInputReadOnly = True
        Me.dui_ppv_dcs.isNaNDisplayed = False
        Me.dui_ppv_dcs.isZeroDisplayed = False
        Me.dui_ppv_dcs.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_ppv_dcs, "dui_ppv_dcs")
        Me.dui_ppv_dcs.Name = "dui_ppv_dcs"
        Me.dui_ppv_dcs.NumberOfSignificantDigits = 5
        Me.dui_ppv_dcs.PushButtonEnabled = True
        Me.dui_ppv_dcs.PushButtonImage = Nothing
        Me.dui_ppv_dcs.TabStop = False
        Me.dui_ppv_dcs.WidthOfUnitSelector = 75
        '
        'dui_ppv_sts
        '
        Me.dui_ppv_sts.BackColor = System.Drawing.Color.Transparent
        Me.dui_ppv_sts.isInfinityDisplayed = False
        Me.dui_ppv_sts.IsInputReadOnly = True
        Me.dui_ppv_sts.isNaNDisplayed = False
        Me.dui_ppv_sts.isZeroDisplayed = False
        Me.dui_ppv_sts.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_ppv_sts, "dui_ppv_sts")
        Me.dui_ppv_sts.Name = "dui_ppv_sts"
        Me.dui_ppv_sts.NumberOfSignificantDigits = 5
        Me.dui_ppv_sts.PushButtonEnabled = True
        Me.dui_ppv_sts.PushButtonImage = Nothing
        Me.dui_ppv_sts.TabStop = False
        Me.dui_ppv_sts.WidthOfUnitSelector = 75
        '
        'dui_expected_ppv_free_face
        '
        Me.dui_expected_ppv_free_face.BackColor = System.Drawing.Color.Transparent
        Me.dui_expected_ppv_free_face.isInfinityDisplayed = False
        Me.dui_expected_ppv_free_face.IsInputReadOnly = True
        Me.dui_expected_ppv_free_face.isNaNDisplayed = False
        Me.dui_expected_ppv_free_face.isZeroDisplayed = False
        Me.dui_expected_ppv_free_face.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_expected_ppv_free_face, "dui_expected_ppv_free_face")
        Me.dui_expected_ppv_free_face.Name = "dui_expected_ppv_free_face"
        Me.dui_expected_ppv_free_face.NumberOfSignificantDigits = 5
        Me.dui_expected_ppv_free_face.PushButtonEnabled = True
        Me.dui_expected_ppv_free_face.PushButtonImage = Nothing
        Me.dui_expected_ppv_free_face.TabStop = False
        Me.dui_expected_ppv_free_face.WidthOfUnitSelector = 75
        '
        'LabelX41
        '
        '
        '
        '
        Me.LabelX41.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX41.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX41, "LabelX41")
        Me.LabelX41.Name = "LabelX41"
        Me.LabelX41.WordWrap = True
        '
        'lbl_no_intersect_free_face_dcs
        '
        '
        '
        '
        Me.lbl_no_intersect_free_face_dcs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_no_intersect_free_face_dcs, "lbl_no_intersect_free_face_dcs")
        Me.lbl_no_intersect_free_face_dcs.Name = "lbl_no_intersect_free_face_dcs"
        Me.lbl_no_intersect_free_face_dcs.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl_no_intersect_free_face_scs
        '
        '
        '
        '
        Me.lbl_no_intersect_free_face_scs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_no_intersect_free_face_scs, "lbl_no_intersect_free_face_scs")
        Me.lbl_no_intersect_free_face_scs.Name = "lbl_no_intersect_free_face_scs"
        Me.lbl_no_intersect_free_face_scs.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl_no_intersect_free_face_dts
        '
        '
        '
        '
        Me.lbl_no_intersect_free_face_dts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_no_intersect_free_face_dts, "lbl_no_intersect_free_face_dts")
        Me.lbl_no_intersect_free_face_dts.Name = "lbl_no_intersect_free_face_dts"
        Me.lbl_no_intersect_free_face_dts.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl_no_intersect_free_face_sts
        '
        '
        '
        '
        Me.lbl_no_intersect_free_face_sts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_no_intersect_free_face_sts, "lbl_no_intersect_free_face_sts")
        Me.lbl_no_intersect_free_face_sts.Name = "lbl_no_intersect_free_face_sts"
        Me.lbl_no_intersect_free_face_sts.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX25
        '
        '
        '
        '
        Me.LabelX25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX25, "LabelX25")
        Me.LabelX25.Name = "LabelX25"
        Me.LabelX25.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX25.WordWrap = True
        '
        'dui_intersect_free_face_dcs
        '
        Me.dui_intersect_free_face_dcs.BackColor = System.Drawing.Color.Transparent
        Me.dui_intersect_free_face_dcs.isInfinityDisplayed = False
        Me.dui_intersect_free_face_dcs.IsInputReadOnly = True
        Me.dui_intersect_free_face_dcs.isNaNDisplayed = False
        Me.dui_intersect_free_face_dcs.isZeroDisplayed = False
        Me.dui_intersect_free_face_dcs.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_intersect_free_face_dcs, "dui_intersect_free_face_dcs")
        Me.dui_intersect_free_face_dcs.Name = "dui_intersect_free_face_dcs"
        Me.dui_intersect_free_face_dcs.NumberOfSignificantDigits = 5
        Me.dui_intersect_free_face_dcs.PushButtonEnabled = True
        Me.dui_intersect_free_face_dcs.PushButtonImage = Nothing
        Me.dui_intersect_free_face_dcs.TabStop = False
        Me.dui_intersect_free_face_dcs.WidthOfUnitSelector = 75
        '
        'dui_intersect_free_face_scs
        '
        Me.dui_intersect_free_face_scs.BackColor = System.Drawing.Color.Transparent
        Me.dui_intersect_free_face_scs.isInfinityDisplayed = False
        Me.dui_intersect_free_face_scs.IsInputReadOnly = True
        Me.dui_intersect_free_face_scs.isNaNDisplayed = False
        Me.dui_intersect_free_face_scs.isZeroDisplayed = False
        Me.dui_intersect_free_face_scs.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_intersect_free_face_scs, "dui_intersect_free_face_scs")
        Me.dui_intersect_free_face_scs.Name = "dui_intersect_free_face_scs"
        Me.dui_intersect_free_face_scs.NumberOfSignificantDigits = 5
        Me.dui_intersect_free_face_scs.PushButtonEnabled = True
        Me.dui_intersect_free_face_scs.PushButtonImage = Nothing
        Me.dui_intersect_free_face_scs.TabStop = False
        Me.dui_intersect_free_face_scs.WidthOfUnitSelector = 75
        '
        'dui_intersect_free_face_dts
        '
        Me.dui_intersect_free_face_dts.BackColor = System.Drawing.Color.Transparent
        Me.dui_intersect_free_face_dts.isInfinityDisplayed = False
        Me.dui_intersect_free_face_dts.IsInputReadOnly = True
        Me.dui_intersect_free_face_dts.isNaNDisplayed = False
        Me.dui_intersect_free_face_dts.isZeroDisplayed = False
        Me.dui_intersect_free_face_dts.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_intersect_free_face_dts, "dui_intersect_free_face_dts")
        Me.dui_intersect_free_face_dts.Name = "dui_intersect_free_face_dts"
        Me.dui_intersect_free_face_dts.NumberOfSignificantDigits = 5
        Me.dui_intersect_free_face_dts.PushButtonEnabled = True
        Me.dui_intersect_free_face_dts.PushButtonImage = Nothing
        Me.dui_intersect_free_face_dts.TabStop = False
        Me.dui_intersect_free_face_dts.WidthOfUnitSelector = 75
        '
        'dui_intersect_free_face_sts
        '
        Me.dui_intersect_free_face_sts.BackColor = System.Drawing.Color.Transparent
        Me.dui_intersect_free_face_sts.isInfinityDisplayed = False
        Me.dui_intersect_free_face_sts.IsInputReadOnly = True
        Me.dui_intersect_free_face_sts.isNaNDisplayed = False
        Me.dui_intersect_free_face_sts.isZeroDisplayed = False
        Me.dui_intersect_free_face_sts.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_intersect_free_face_sts, "dui_intersect_free_face_sts")
        Me.dui_intersect_free_face_sts.Name = "dui_intersect_free_face_sts"
        Me.dui_intersect_free_face_sts.NumberOfSignificantDigits = 5
        Me.dui_intersect_free_face_sts.PushButtonEnabled = True
        Me.dui_intersect_free_face_sts.PushButtonImage = Nothing
        Me.dui_intersect_free_face_sts.TabStop = False
        Me.dui_intersect_free_face_sts.WidthOfUnitSelector = 75
        '
        'LabelX21
        '
        '
        '
        '
        Me.LabelX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX21, "LabelX21")
        Me.LabelX21.Name = "LabelX21"
        Me.LabelX21.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX21.WordWrap = True
        '
        'LabelX23
        '
        '
        '
        '
        Me.LabelX23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX23, "LabelX23")
        Me.LabelX23.Name = "LabelX23"
        Me.LabelX23.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'lbl_no_intersection_dcs
        '
        '
        '
        '
        Me.lbl_no_intersection_dcs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_no_intersection_dcs, "lbl_no_intersection_dcs")
        Me.lbl_no_intersection_dcs.Name = "lbl_no_intersection_dcs"
        Me.lbl_no_intersection_dcs.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl_no_intersection_scs
        '
        '
        '
        '
        Me.lbl_no_intersection_scs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_no_intersection_scs, "lbl_no_intersection_scs")
        Me.lbl_no_intersection_scs.Name = "lbl_no_intersection_scs"
        Me.lbl_no_intersection_scs.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl_no_intersection_dts
        '
        '
        '
        '
        Me.lbl_no_intersection_dts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_no_intersection_dts, "lbl_no_intersection_dts")
        Me.lbl_no_intersection_dts.Name = "lbl_no_intersection_dts"
        Me.lbl_no_intersection_dts.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl_no_intersection_sts
        '
        '
        '
        '
        Me.lbl_no_intersection_sts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_no_intersection_sts, "lbl_no_intersection_sts")
        Me.lbl_no_intersection_sts.Name = "lbl_no_intersection_sts"
        Me.lbl_no_intersection_sts.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl_at_sts
        '
        '
        '
        '
        Me.lbl_at_sts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_at_sts, "lbl_at_sts")
        Me.lbl_at_sts.Name = "lbl_at_sts"
        '
        'lbl_at_dts
        '
        '
        '
        '
        Me.lbl_at_dts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_at_dts, "lbl_at_dts")
        Me.lbl_at_dts.Name = "lbl_at_dts"
        '
        'dui_dynamic_tensile_strength2
        '
        Me.dui_dynamic_tensile_strength2.BackColor = System.Drawing.Color.Transparent
        Me.dui_dynamic_tensile_strength2.isInfinityDisplayed = False
        Me.dui_dynamic_tensile_strength2.IsInputReadOnly = True
        Me.dui_dynamic_tensile_strength2.isNaNDisplayed = False
        Me.dui_dynamic_tensile_strength2.isZeroDisplayed = False
        Me.dui_dynamic_tensile_strength2.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_dynamic_tensile_strength2, "dui_dynamic_tensile_strength2")
        Me.dui_dynamic_tensile_strength2.Name = "dui_dynamic_tensile_strength2"
        Me.dui_dynamic_tensile_strength2.NumberOfSignificantDigits = 5
        Me.dui_dynamic_tensile_strength2.PushButtonEnabled = True
        Me.dui_dynamic_tensile_strength2.PushButtonImage = Nothing
        Me.dui_dynamic_tensile_strength2.TabStop = False
        Me.dui_dynamic_tensile_strength2.WidthOfUnitSelector = 75
        '
        'dui_static_compressive_strength2
        '
        Me.dui_static_compressive_strength2.BackColor = System.Drawing.Color.Transparent
        Me.dui_static_compressive_strength2.isInfinityDisplayed = False
        Me.dui_static_compressive_strength2.IsInputReadOnly = True
        Me.dui_static_compressive_strength2.isNaNDisplayed = False
        Me.dui_static_compressive_strength2.isZeroDisplayed = False
        Me.dui_static_compressive_strength2.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_static_compressive_strength2, "dui_static_compressive_strength2")
        Me.dui_static_compressive_strength2.Name = "dui_static_compressive_strength2"
        Me.dui_static_compressive_strength2.NumberOfSignificantDigits = 5
        Me.dui_static_compressive_strength2.PushButtonEnabled = True
        Me.dui_static_compressive_strength2.PushButtonImage = Nothing
        Me.dui_static_compressive_strength2.TabStop = False
        Me.dui_static_compressive_strength2.WidthOfUnitSelector = 75
        '
        'dui_dynamic_compressive_strength2
        '
        Me.dui_dynamic_compressive_strength2.BackColor = System.Drawing.Color.Transparent
        Me.dui_dynamic_compressive_strength2.isInfinityDisplayed = False
        Me.dui_dynamic_compressive_strength2.IsInputReadOnly = True
        Me.dui_dynamic_compressive_strength2.isNaNDisplayed = False
        Me.dui_dynamic_compressive_strength2.isZeroDisplayed = False
        Me.dui_dynamic_compressive_strength2.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_dynamic_compressive_strength2, "dui_dynamic_compressive_strength2")
        Me.dui_dynamic_compressive_strength2.Name = "dui_dynamic_compressive_strength2"
        Me.dui_dynamic_compressive_strength2.NumberOfSignificantDigits = 5
        Me.dui_dynamic_compressive_strength2.PushButtonEnabled = True
        Me.dui_dynamic_compressive_strength2.PushButtonImage = Nothing
        Me.dui_dynamic_compressive_strength2.TabStop = False
        Me.dui_dynamic_compressive_strength2.WidthOfUnitSelector = 75
        '
        'lbl_at_dcs
        '
        '
        '
        '
        Me.lbl_at_dcs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_at_dcs, "lbl_at_dcs")
        Me.lbl_at_dcs.Name = "lbl_at_dcs"
        '
        'lbl_at_scs
        '
        '
        '
        '
        Me.lbl_at_scs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_at_scs, "lbl_at_scs")
        Me.lbl_at_scs.Name = "lbl_at_scs"
        '
        'dui_static_tensile_strength2
        '
        Me.dui_static_tensile_strength2.BackColor = System.Drawing.Color.Transparent
        Me.dui_static_tensile_strength2.isInfinityDisplayed = False
        Me.dui_static_tensile_strength2.IsInputReadOnly = True
        Me.dui_static_tensile_strength2.isNaNDisplayed = False
        Me.dui_static_tensile_strength2.isZeroDisplayed = False
        Me.dui_static_tensile_strength2.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_static_tensile_strength2, "dui_static_tensile_strength2")
        Me.dui_static_tensile_strength2.Name = "dui_static_tensile_strength2"
        Me.dui_static_tensile_strength2.NumberOfSignificantDigits = 5
        Me.dui_static_tensile_strength2.PushButtonEnabled = True
        Me.dui_static_tensile_strength2.PushButtonImage = Nothing
        Me.dui_static_tensile_strength2.TabStop = False
        Me.dui_static_tensile_strength2.WidthOfUnitSelector = 75
        '
        'dui_expected_stress_at_free_face
        '
        Me.dui_expected_stress_at_free_face.BackColor = System.Drawing.Color.Transparent
        Me.dui_expected_stress_at_free_face.isInfinityDisplayed = False
        Me.dui_expected_stress_at_free_face.IsInputReadOnly = True
        Me.dui_expected_stress_at_free_face.isNaNDisplayed = False
        Me.dui_expected_stress_at_free_face.isZeroDisplayed = False
        Me.dui_expected_stress_at_free_face.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_expected_stress_at_free_face, "dui_expected_stress_at_free_face")
        Me.dui_expected_stress_at_free_face.Name = "dui_expected_stress_at_free_face"
        Me.dui_expected_stress_at_free_face.NumberOfSignificantDigits = 5
        Me.dui_expected_stress_at_free_face.PushButtonEnabled = True
        Me.dui_expected_stress_at_free_face.PushButtonImage = Nothing
        Me.dui_expected_stress_at_free_face.TabStop = False
        Me.dui_expected_stress_at_free_face.WidthOfUnitSelector = 75
        '
        'dui_burden_scaled_distance
        '
        Me.dui_burden_scaled_distance.BackColor = System.Drawing.Color.Transparent
        Me.dui_burden_scaled_distance.isInfinityDisplayed = False
        Me.dui_burden_scaled_distance.IsInputReadOnly = True
        Me.dui_burden_scaled_distance.isNaNDisplayed = False
        Me.dui_burden_scaled_distance.isZeroDisplayed = False
        Me.dui_burden_scaled_distance.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_burden_scaled_distance, "dui_burden_scaled_distance")
        Me.dui_burden_scaled_distance.Name = "dui_burden_scaled_distance"
        Me.dui_burden_scaled_distance.NumberOfSignificantDigits = 5
        Me.dui_burden_scaled_distance.PushButtonEnabled = True
        Me.dui_burden_scaled_distance.PushButtonImage = Nothing
        Me.dui_burden_scaled_distance.TabStop = False
        Me.dui_burden_scaled_distance.WidthOfUnitSelector = 75
        '
        'LabelX11
        '
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX19
        '
        '
        '
        '
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX19, "LabelX19")
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'dui_intercept_dcs
        '
        Me.dui_intercept_dcs.BackColor = System.Drawing.Color.Transparent
        Me.dui_intercept_dcs.isInfinityDisplayed = False
        Me.dui_intercept_dcs.IsInputReadOnly = True
        Me.dui_intercept_dcs.isNaNDisplayed = False
        Me.dui_intercept_dcs.isZeroDisplayed = False
        Me.dui_intercept_dcs.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_intercept_dcs, "dui_intercept_dcs")
        Me.dui_intercept_dcs.Name = "dui_intercept_dcs"
        Me.dui_intercept_dcs.NumberOfSignificantDigits = 5
        Me.dui_intercept_dcs.PushButtonEnabled = True
        Me.dui_intercept_dcs.PushButtonImage = Nothing
        Me.dui_intercept_dcs.TabStop = False
        Me.dui_intercept_dcs.WidthOfUnitSelector = 75
        '
        'LabelX28
        '
        '
        '
        '
        Me.LabelX28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX28, "LabelX28")
        Me.LabelX28.Name = "LabelX28"
        '
        'dui_intercept_scs
        '
        Me.dui_intercept_scs.BackColor = System.Drawing.Color.Transparent
        Me.dui_intercept_scs.isInfinityDisplayed = False
        Me.dui_intercept_scs.IsInputReadOnly = True
        Me.dui_intercept_scs.isNaNDisplayed = False
        Me.dui_intercept_scs.isZeroDisplayed = False
        Me.dui_intercept_scs.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_intercept_scs, "dui_intercept_scs")
        Me.dui_intercept_scs.Name = "dui_intercept_scs"
        Me.dui_intercept_scs.NumberOfSignificantDigits = 5
        Me.dui_intercept_scs.PushButtonEnabled = True
        Me.dui_intercept_scs.PushButtonImage = Nothing
        Me.dui_intercept_scs.TabStop = False
        Me.dui_intercept_scs.WidthOfUnitSelector = 75
        '
        'LabelX29
        '
        '
        '
        '
        Me.LabelX29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX29, "LabelX29")
        Me.LabelX29.Name = "LabelX29"
        '
        'dui_intercept_dts
        '
        Me.dui_intercept_dts.BackColor = System.Drawing.Color.Transparent
        Me.dui_intercept_dts.isInfinityDisplayed = False
        Me.dui_intercept_dts.IsInputReadOnly = True
        Me.dui_intercept_dts.isNaNDisplayed = False
        Me.dui_intercept_dts.isZeroDisplayed = False
        Me.dui_intercept_dts.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_intercept_dts, "dui_intercept_dts")
        Me.dui_intercept_dts.Name = "dui_intercept_dts"
        Me.dui_intercept_dts.NumberOfSignificantDigits = 5
        Me.dui_intercept_dts.PushButtonEnabled = True
        Me.dui_intercept_dts.PushButtonImage = Nothing
        Me.dui_intercept_dts.TabStop = False
        Me.dui_intercept_dts.WidthOfUnitSelector = 75
        '
        'LabelX30
        '
        '
        '
        '
        Me.LabelX30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX30, "LabelX30")
        Me.LabelX30.Name = "LabelX30"
        '
        'dui_intercept_sts
        '
        Me.dui_intercept_sts.BackColor = System.Drawing.Color.Transparent
        Me.dui_intercept_sts.isInfinityDisplayed = False
        Me.dui_intercept_sts.IsInputReadOnly = True
        Me.dui_intercept_sts.isNaNDisplayed = False
        Me.dui_intercept_sts.isZeroDisplayed = False
        Me.dui_intercept_sts.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_intercept_sts, "dui_intercept_sts")
        Me.dui_intercept_sts.Name = "dui_intercept_sts"
        Me.dui_intercept_sts.NumberOfSignificantDigits = 5
        Me.dui_intercept_sts.PushButtonEnabled = True
        Me.dui_intercept_sts.PushButtonImage = Nothing
        Me.dui_intercept_sts.TabStop = False
        Me.dui_intercept_sts.WidthOfUnitSelector = 75
        '
        'LabelX31
        '
        '
        '
        '
        Me.LabelX31.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX31, "LabelX31")
        Me.LabelX31.Name = "LabelX31"
        '
        'LabelX22
        '
        '
        '
        '
        Me.LabelX22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX22.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX22, "LabelX22")
        Me.LabelX22.Name = "LabelX22"
        Me.LabelX22.WordWrap = True
        '
        'ScaledDistanceLabel
        '
        '
        '
        '
        Me.ScaledDistanceLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ScaledDistanceLabel.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.ScaledDistanceLabel, "ScaledDistanceLabel")
        Me.ScaledDistanceLabel.Name = "ScaledDistanceLabel"
        '
        'tab_results
        '
        Me.tab_results.AttachedControl = Me.SuperTabControlPanel1
        Me.tab_results.GlobalItem = False
        Me.tab_results.Image = My.Resources.Resources.Reflection_20x20
        Me.tab_results.Name = "tab_results"
        SuperTabLinearGradientColorTable9.AdaptiveGradient = True
        SuperTabLinearGradientColorTable9.Colors = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Transparent}
        SuperTabItemStateColorTable9.Background = SuperTabLinearGradientColorTable9
        SuperTabItemStateColorTable9.InnerBorder = System.Drawing.Color.DimGray
        SuperTabItemStateColorTable9.OuterBorder = System.Drawing.Color.Gainsboro
        SuperTabColorStates9.Normal = SuperTabItemStateColorTable9
        SuperTabItemColorTable9.Default = SuperTabColorStates9
        Me.tab_results.TabColor = SuperTabItemColorTable9
        resources.ApplyResources(Me.tab_results, "tab_results")
        '
        'SuperTabControlPanel2
        '
        Me.SuperTabControlPanel2.Controls.Add(Me.PanelEx8)
        Me.SuperTabControlPanel2.Controls.Add(Me.ExpandablePanel1)
        resources.ApplyResources(Me.SuperTabControlPanel2, "SuperTabControlPanel2")
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        Me.SuperTabControlPanel2.TabItem = Me.tab_chart_by_variance
        '
        'PanelEx8
        '
        resources.ApplyResources(Me.PanelEx8, "PanelEx8")
        Me.PanelEx8.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx8.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx8.Controls.Add(Me.HyperbolaChart1)
        Me.PanelEx8.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx8.Name = "PanelEx8"
        Me.PanelEx8.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx8.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx8.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx8.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx8.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx8.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx8.Style.GradientAngle = 90
        '
        'HyperbolaChart1
        '
        Me.HyperbolaChart1.AVal = 0R
        Me.HyperbolaChart1.AValPointColor = System.Drawing.Color.Green
        Me.HyperbolaChart1.BlastRadius = 0R
        Me.HyperbolaChart1.BoreholeWallPointColor = System.Drawing.Color.Navy
        Me.HyperbolaChart1.BurdenDistance = 0R
        Me.HyperbolaChart1.BVal = 0R
        Me.HyperbolaChart1.BValPointColor = System.Drawing.Color.Teal
        Me.HyperbolaChart1.Cursor = System.Windows.Forms.Cursors.Cross
        resources.ApplyResources(Me.HyperbolaChart1, "HyperbolaChart1")
        Me.HyperbolaChart1.FocusPointColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.HyperbolaChart1.HyperbolicBreakModel = Nothing
        Me.HyperbolaChart1.IsToolTipOn = False
        Me.HyperbolaChart1.Name = "HyperbolaChart1"
        '
        'ExpandablePanel1
        '
        resources.ApplyResources(Me.ExpandablePanel1, "ExpandablePanel1")
        Me.ExpandablePanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.ExpandablePanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ExpandablePanel1.Controls.Add(Me.PanelEx7)
        Me.ExpandablePanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.ExpandablePanel1.ExpandButtonVisible = False
        Me.ExpandablePanel1.HideControlsWhenCollapsed = True
        Me.ExpandablePanel1.Name = "ExpandablePanel1"
        Me.ExpandablePanel1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ExpandablePanel1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandablePanel1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ExpandablePanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.ExpandablePanel1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.ExpandablePanel1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandablePanel1.Style.GradientAngle = 90
        Me.ExpandablePanel1.TitleStyle.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandablePanel1.TitleStyle.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ExpandablePanel1.TitleStyle.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.ExpandablePanel1.TitleStyle.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandablePanel1.TitleStyle.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ExpandablePanel1.TitleStyle.GradientAngle = 90
        Me.ExpandablePanel1.TitleStyle.MarginLeft = 21
        '
        'PanelEx7
        '
        resources.ApplyResources(Me.PanelEx7, "PanelEx7")
        Me.PanelEx7.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx7.Controls.Add(Me.LabelX49)
        Me.PanelEx7.Controls.Add(Me.dui_radial_break)
        Me.PanelEx7.Controls.Add(Me.dui_energy_factor_mass)
        Me.PanelEx7.Controls.Add(Me.LabelX48)
        Me.PanelEx7.Controls.Add(Me.dui_breakout_angle)
        Me.PanelEx7.Controls.Add(Me.LabelX47)
        Me.PanelEx7.Controls.Add(Me.dui_energy_factor)
        Me.PanelEx7.Controls.Add(Me.LabelX44)
        Me.PanelEx7.Controls.Add(Me.LabelX46)
        Me.PanelEx7.Controls.Add(Me.dui_hyperbolic_powder_factor_mass)
        Me.PanelEx7.Controls.Add(Me.LabelX39)
        Me.PanelEx7.Controls.Add(Me.dui_hyperbolic_powder_factor_volume)
        Me.PanelEx7.Controls.Add(Me.LabelX40)
        Me.PanelEx7.Controls.Add(Me.LabelX42)
        Me.PanelEx7.Controls.Add(Me.dui_hyperbolic_tonnage)
        Me.PanelEx7.Controls.Add(Me.LabelX36)
        Me.PanelEx7.Controls.Add(Me.dui_hyperbolic_volume)
        Me.PanelEx7.Controls.Add(Me.LabelX33)
        Me.PanelEx7.Controls.Add(Me.dui_hyperbolic_area)
        Me.PanelEx7.Controls.Add(Me.dui_reflection_distance)
        Me.PanelEx7.Controls.Add(Me.dui_distance_to_borehole)
        Me.PanelEx7.Controls.Add(Me.LabelX43)
        Me.PanelEx7.Controls.Add(Me.LabelX27)
        Me.PanelEx7.Controls.Add(Me.LabelX32)
        Me.PanelEx7.Controls.Add(Me.LabelX34)
        Me.PanelEx7.Controls.Add(Me.LabelX35)
        Me.PanelEx7.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx7.Name = "PanelEx7"
        Me.PanelEx7.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx7.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx7.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx7.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx7.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx7.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx7.Style.GradientAngle = 90
        '
        'LabelX49
        '
        '
        '
        '
        Me.LabelX49.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX49.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX49, "LabelX49")
        Me.LabelX49.Name = "LabelX49"
        '
        'dui_radial_break
        '
        Me.dui_radial_break.BackColor = System.Drawing.Color.Transparent
        Me.dui_radial_break.isInfinityDisplayed = False
        Me.dui_radial_break.IsInputReadOnly = True
        Me.dui_radial_break.isNaNDisplayed = False
        Me.dui_radial_break.isZeroDisplayed = False
        Me.dui_radial_break.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_radial_break, "dui_radial_break")
        Me.dui_radial_break.Name = "dui_radial_break"
        Me.dui_radial_break.NumberOfSignificantDigits = 5
        Me.dui_radial_break.PushButtonEnabled = True
        Me.dui_radial_break.PushButtonImage = Nothing
        Me.dui_radial_break.TabStop = False
        Me.dui_radial_break.WidthOfUnitSelector = 75
        '
        'dui_energy_factor_mass
        '
        Me.dui_energy_factor_mass.BackColor = System.Drawing.Color.Transparent
        Me.dui_energy_factor_mass.isInfinityDisplayed = False
        Me.dui_energy_factor_mass.IsInputReadOnly = True
        Me.dui_energy_factor_mass.isNaNDisplayed = False
        Me.dui_energy_factor_mass.isZeroDisplayed = False
        Me.dui_energy_factor_mass.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_energy_factor_mass, "dui_energy_factor_mass")
        Me.dui_energy_factor_mass.Name = "dui_energy_factor_mass"
        Me.dui_energy_factor_mass.NumberOfSignificantDigits = 5
        Me.dui_energy_factor_mass.PushButtonEnabled = True
        Me.dui_energy_factor_mass.PushButtonImage = Nothing
        Me.dui_energy_factor_mass.TabStop = False
        Me.dui_energy_factor_mass.WidthOfUnitSelector = 75
        '
        'LabelX48
        '
        '
        '
        '
        Me.LabelX48.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX48.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX48, "LabelX48")
        Me.LabelX48.Name = "LabelX48"
        '
        'dui_breakout_angle
        '
        Me.dui_breakout_angle.BackColor = System.Drawing.Color.Transparent
        Me.dui_breakout_angle.isInfinityDisplayed = False
        Me.dui_breakout_angle.IsInputReadOnly = True
        Me.dui_breakout_angle.isNaNDisplayed = False
        Me.dui_breakout_angle.isZeroDisplayed = False
        Me.dui_breakout_angle.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_breakout_angle, "dui_breakout_angle")
        Me.dui_breakout_angle.Name = "dui_breakout_angle"
        Me.dui_breakout_angle.NumberOfSignificantDigits = 5
        Me.dui_breakout_angle.PushButtonEnabled = True
        Me.dui_breakout_angle.PushButtonImage = Nothing
        Me.dui_breakout_angle.TabStop = False
        Me.dui_breakout_angle.WidthOfUnitSelector = 75
        '
        'LabelX47
        '
        '
        '
        '
        Me.LabelX47.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX47.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX47, "LabelX47")
        Me.LabelX47.Name = "LabelX47"
        '
        'dui_energy_factor
        '
        Me.dui_energy_factor.BackColor = System.Drawing.Color.Transparent
        Me.dui_energy_factor.isInfinityDisplayed = False
        Me.dui_energy_factor.IsInputReadOnly = True
        Me.dui_energy_factor.isNaNDisplayed = False
        Me.dui_energy_factor.isZeroDisplayed = False
        Me.dui_energy_factor.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_energy_factor, "dui_energy_factor")
        Me.dui_energy_factor.Name = "dui_energy_factor"
        Me.dui_energy_factor.NumberOfSignificantDigits = 5
        Me.dui_energy_factor.PushButtonEnabled = True
        Me.dui_energy_factor.PushButtonImage = Nothing
        Me.dui_energy_factor.TabStop = False
        Me.dui_energy_factor.WidthOfUnitSelector = 75
        '
        'LabelX44
        '
        '
        '
        '
        Me.LabelX44.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX44, "LabelX44")
        Me.LabelX44.Name = "LabelX44"
        Me.LabelX44.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX46
        '
        '
        '
        '
        Me.LabelX46.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX46.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX46, "LabelX46")
        Me.LabelX46.Name = "LabelX46"
        '
        'dui_hyperbolic_powder_factor_mass
        '
        Me.dui_hyperbolic_powder_factor_mass.BackColor = System.Drawing.Color.Transparent
        Me.dui_hyperbolic_powder_factor_mass.isInfinityDisplayed = False
        Me.dui_hyperbolic_powder_factor_mass.IsInputReadOnly = True
        Me.dui_hyperbolic_powder_factor_mass.isNaNDisplayed = False
        Me.dui_hyperbolic_powder_factor_mass.isZeroDisplayed = False
        Me.dui_hyperbolic_powder_factor_mass.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_hyperbolic_powder_factor_mass, "dui_hyperbolic_powder_factor_mass")
        Me.dui_hyperbolic_powder_factor_mass.Name = "dui_hyperbolic_powder_factor_mass"
        Me.dui_hyperbolic_powder_factor_mass.NumberOfSignificantDigits = 5
        Me.dui_hyperbolic_powder_factor_mass.PushButtonEnabled = True
        Me.dui_hyperbolic_powder_factor_mass.PushButtonImage = Nothing
        Me.dui_hyperbolic_powder_factor_mass.TabStop = False
        Me.dui_hyperbolic_powder_factor_mass.WidthOfUnitSelector = 75
        '
        'LabelX39
        '
        '
        '
        '
        Me.LabelX39.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX39.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX39, "LabelX39")
        Me.LabelX39.Name = "LabelX39"
        '
        'dui_hyperbolic_powder_factor_volume
        '
        Me.dui_hyperbolic_powder_factor_volume.BackColor = System.Drawing.Color.Transparent
        Me.dui_hyperbolic_powder_factor_volume.isInfinityDisplayed = False
        Me.dui_hyperbolic_powder_factor_volume.IsInputReadOnly = True
        Me.dui_hyperbolic_powder_factor_volume.isNaNDisplayed = False
        Me.dui_hyperbolic_powder_factor_volume.isZeroDisplayed = False
        Me.dui_hyperbolic_powder_factor_volume.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_hyperbolic_powder_factor_volume, "dui_hyperbolic_powder_factor_volume")
        Me.dui_hyperbolic_powder_factor_volume.Name = "dui_hyperbolic_powder_factor_volume"
        Me.dui_hyperbolic_powder_factor_volume.NumberOfSignificantDigits = 5
        Me.dui_hyperbolic_powder_factor_volume.PushButtonEnabled = True
        Me.dui_hyperbolic_powder_factor_volume.PushButtonImage = Nothing
        Me.dui_hyperbolic_powder_factor_volume.TabStop = False
        Me.dui_hyperbolic_powder_factor_volume.WidthOfUnitSelector = 75
        '
        'LabelX40
        '
        '
        '
        '
        Me.LabelX40.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX40, "LabelX40")
        Me.LabelX40.Name = "LabelX40"
        Me.LabelX40.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX40.WordWrap = True
        '
        'LabelX42
        '
        '
        '
        '
        Me.LabelX42.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX42.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX42, "LabelX42")
        Me.LabelX42.Name = "LabelX42"
        '
        'dui_hyperbolic_tonnage
        '
        Me.dui_hyperbolic_tonnage.BackColor = System.Drawing.Color.Transparent
        Me.dui_hyperbolic_tonnage.isInfinityDisplayed = False
        Me.dui_hyperbolic_tonnage.IsInputReadOnly = True
        Me.dui_hyperbolic_tonnage.isNaNDisplayed = False
        Me.dui_hyperbolic_tonnage.isZeroDisplayed = False
        Me.dui_hyperbolic_tonnage.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_hyperbolic_tonnage, "dui_hyperbolic_tonnage")
        Me.dui_hyperbolic_tonnage.Name = "dui_hyperbolic_tonnage"
        Me.dui_hyperbolic_tonnage.NumberOfSignificantDigits = 5
        Me.dui_hyperbolic_tonnage.PushButtonEnabled = True
        Me.dui_hyperbolic_tonnage.PushButtonImage = Nothing
        Me.dui_hyperbolic_tonnage.TabStop = False
        Me.dui_hyperbolic_tonnage.WidthOfUnitSelector = 75
        '
        'LabelX36
        '
        '
        '
        '
        Me.LabelX36.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX36.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX36, "LabelX36")
        Me.LabelX36.Name = "LabelX36"
        '
        'dui_hyperbolic_volume
        '
        Me.dui_hyperbolic_volume.BackColor = System.Drawing.Color.Transparent
        Me.dui_hyperbolic_volume.isInfinityDisplayed = False
        Me.dui_hyperbolic_volume.IsInputReadOnly = True
        Me.dui_hyperbolic_volume.isNaNDisplayed = False
        Me.dui_hyperbolic_volume.isZeroDisplayed = False
        Me.dui_hyperbolic_volume.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_hyperbolic_volume, "dui_hyperbolic_volume")
        Me.dui_hyperbolic_volume.Name = "dui_hyperbolic_volume"
        Me.dui_hyperbolic_volume.NumberOfSignificantDigits = 5
        Me.dui_hyperbolic_volume.PushButtonEnabled = True
        Me.dui_hyperbolic_volume.PushButtonImage = Nothing
        Me.dui_hyperbolic_volume.TabStop = False
        Me.dui_hyperbolic_volume.WidthOfUnitSelector = 75
        '
        'LabelX33
        '
        '
        '
        '
        Me.LabelX33.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX33.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX33, "LabelX33")
        Me.LabelX33.Name = "LabelX33"
        '
        'dui_hyperbolic_area
        '
        Me.dui_hyperbolic_area.BackColor = System.Drawing.Color.Transparent
        Me.dui_hyperbolic_area.isInfinityDisplayed = False
        Me.dui_hyperbolic_area.IsInputReadOnly = True
        Me.dui_hyperbolic_area.isNaNDisplayed = False
        Me.dui_hyperbolic_area.isZeroDisplayed = False
        Me.dui_hyperbolic_area.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_hyperbolic_area, "dui_hyperbolic_area")
        Me.dui_hyperbolic_area.Name = "dui_hyperbolic_area"
        Me.dui_hyperbolic_area.NumberOfSignificantDigits = 5
        Me.dui_hyperbolic_area.PushButtonEnabled = True
        Me.dui_hyperbolic_area.PushButtonImage = Nothing
        Me.dui_hyperbolic_area.TabStop = False
        Me.dui_hyperbolic_area.WidthOfUnitSelector = 75
        '
        'dui_reflection_distance
        '
        Me.dui_reflection_distance.BackColor = System.Drawing.Color.Transparent
        Me.dui_reflection_distance.isInfinityDisplayed = False
        Me.dui_reflection_distance.IsInputReadOnly = True
        Me.dui_reflection_distance.isNaNDisplayed = False
        Me.dui_reflection_distance.isZeroDisplayed = False
        Me.dui_reflection_distance.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_reflection_distance, "dui_reflection_distance")
        Me.dui_reflection_distance.Name = "dui_reflection_distance"
        Me.dui_reflection_distance.NumberOfSignificantDigits = 5
        Me.dui_reflection_distance.PushButtonEnabled = True
        Me.dui_reflection_distance.PushButtonImage = Nothing
        Me.dui_reflection_distance.TabStop = False
        Me.dui_reflection_distance.WidthOfUnitSelector = 75
        '
        'dui_distance_to_borehole
        '
        Me.dui_distance_to_borehole.BackColor = System.Drawing.Color.Transparent
        Me.dui_distance_to_borehole.isInfinityDisplayed = False
        Me.dui_distance_to_borehole.IsInputReadOnly = True
        Me.dui_distance_to_borehole.isNaNDisplayed = False
        Me.dui_distance_to_borehole.isZeroDisplayed = False
        Me.dui_distance_to_borehole.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_distance_to_borehole, "dui_distance_to_borehole")
        Me.dui_distance_to_borehole.Name = "dui_distance_to_borehole"
        Me.dui_distance_to_borehole.NumberOfSignificantDigits = 5
        Me.dui_distance_to_borehole.PushButtonEnabled = True
        Me.dui_distance_to_borehole.PushButtonImage = Nothing
        Me.dui_distance_to_borehole.TabStop = False
        Me.dui_distance_to_borehole.WidthOfUnitSelector = 75
        '
        'LabelX43
        '
        '
        '
        '
        Me.LabelX43.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX43, "LabelX43")
        Me.LabelX43.Name = "LabelX43"
        Me.LabelX43.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX27
        '
        '
        '
        '
        Me.LabelX27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX27.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX27, "LabelX27")
        Me.LabelX27.Name = "LabelX27"
        '
        'LabelX32
        '
        '
        '
        '
        Me.LabelX32.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX32.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX32, "LabelX32")
        Me.LabelX32.Name = "LabelX32"
        '
        'LabelX34
        '
        '
        '
        '
        Me.LabelX34.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX34, "LabelX34")
        Me.LabelX34.Name = "LabelX34"
        Me.LabelX34.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX35
        '
        '
        '
        '
        Me.LabelX35.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX35.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX35, "LabelX35")
        Me.LabelX35.Name = "LabelX35"
        '
        'tab_chart_by_variance
        '
        Me.tab_chart_by_variance.AttachedControl = Me.SuperTabControlPanel2
        Me.tab_chart_by_variance.GlobalItem = False
        Me.tab_chart_by_variance.Image = My.Resources.Resources.Hyperbolic_20x20
        Me.tab_chart_by_variance.Name = "tab_chart_by_variance"
        SuperTabLinearGradientColorTable10.AdaptiveGradient = True
        SuperTabLinearGradientColorTable10.Colors = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Transparent}
        SuperTabItemStateColorTable10.Background = SuperTabLinearGradientColorTable10
        SuperTabItemStateColorTable10.InnerBorder = System.Drawing.Color.DimGray
        SuperTabItemStateColorTable10.OuterBorder = System.Drawing.Color.Gainsboro
        SuperTabColorStates10.Normal = SuperTabItemStateColorTable10
        SuperTabItemColorTable10.Default = SuperTabColorStates10
        Me.tab_chart_by_variance.TabColor = SuperTabItemColorTable10
        resources.ApplyResources(Me.tab_chart_by_variance, "tab_chart_by_variance")
        '
        'ExpandablePanel3
        '
        Me.ExpandablePanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.ExpandablePanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ExpandablePanel3.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.ExpandablePanel3, "ExpandablePanel3")
        Me.ExpandablePanel3.HideControlsWhenCollapsed = True
        Me.ExpandablePanel3.Name = "ExpandablePanel3"
        Me.ExpandablePanel3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ExpandablePanel3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandablePanel3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ExpandablePanel3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.ExpandablePanel3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandablePanel3.Style.GradientAngle = 90
        Me.ExpandablePanel3.TitleHeight = 0
        Me.ExpandablePanel3.TitleStyle.Alignment = System.Drawing.StringAlignment.Center
        Me.ExpandablePanel3.TitleStyle.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandablePanel3.TitleStyle.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ExpandablePanel3.TitleStyle.Border = DevComponents.DotNetBar.eBorderType.RaisedInner
        Me.ExpandablePanel3.TitleStyle.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandablePanel3.TitleStyle.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ExpandablePanel3.TitleStyle.GradientAngle = 90
        '
        'panel_data
        '
        resources.ApplyResources(Me.panel_data, "panel_data")
        Me.panel_data.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_data.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_data.Controls.Add(Me.panel_comments)
        Me.panel_data.Controls.Add(Me.lbl_heading_comments)
        Me.panel_data.Controls.Add(Me.panel_unit_charge)
        Me.panel_data.Controls.Add(Me.lbl_heading_unit_charge)
        Me.panel_data.Controls.Add(Me.panel_calculated_presure_values)
        Me.panel_data.Controls.Add(Me.lbl_heading_pressure)
        Me.panel_data.Controls.Add(Me.PanelEx6)
        Me.panel_data.Controls.Add(Me.panel_scaled_distance_parameters)
        Me.panel_data.Controls.Add(Me.lbl_heading_scaled_distance)
        Me.panel_data.Controls.Add(Me.panel_rock_properties)
        Me.panel_data.Controls.Add(Me.panel_selected_rock)
        Me.panel_data.Controls.Add(Me.lbl_heading_rock_parameters)
        Me.panel_data.Controls.Add(Me.panel_explosive_parameters)
        Me.panel_data.Controls.Add(Me.lbl_heading_explosive_parameters)
        Me.panel_data.Controls.Add(Me.panel_pattern)
        Me.panel_data.Controls.Add(Me.lbl_heading_current_pattern)
        Me.panel_data.Controls.Add(Me.panel_info)
        Me.panel_data.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_data.Name = "panel_data"
        Me.panel_data.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_data.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_data.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_data.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_data.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_data.Style.GradientAngle = 90
        '
        'panel_comments
        '
        Me.panel_comments.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_comments.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_comments.Controls.Add(Me.textbox_comments)
        Me.panel_comments.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_comments, "panel_comments")
        Me.panel_comments.Name = "panel_comments"
        Me.panel_comments.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_comments.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_comments.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_comments.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_comments.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_comments.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_comments.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_comments.Style.GradientAngle = 90
        '
        'textbox_comments
        '
        '
        '
        '
        Me.textbox_comments.BackgroundStyle.Class = "RichTextBoxBorder"
        Me.textbox_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.textbox_comments, "textbox_comments")
        Me.textbox_comments.Name = "textbox_comments"
        Me.textbox_comments.RichText = resources.GetString("textbox_comments.RichText")
        Me.textbox_comments.Rtf = resources.GetString("textbox_comments.Rtf")
        '
        'lbl_heading_comments
        '
        resources.ApplyResources(Me.lbl_heading_comments, "lbl_heading_comments")
        '
        '
        '
        Me.lbl_heading_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_comments.Name = "lbl_heading_comments"
        Me.lbl_heading_comments.PaddingBottom = 5
        Me.lbl_heading_comments.PaddingLeft = 18
        Me.lbl_heading_comments.PaddingRight = 20
        Me.lbl_heading_comments.PaddingTop = 15
        Me.lbl_heading_comments.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_unit_charge
        '
        resources.ApplyResources(Me.panel_unit_charge, "panel_unit_charge")
        Me.panel_unit_charge.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_unit_charge.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_unit_charge.Controls.Add(Me.dui_impulse_force)
        Me.panel_unit_charge.Controls.Add(Me.LabelX8)
        Me.panel_unit_charge.Controls.Add(Me.LabelX7)
        Me.panel_unit_charge.Controls.Add(Me.dui_internal_surface_area)
        Me.panel_unit_charge.Controls.Add(Me.dui_unit_charge_energy)
        Me.panel_unit_charge.Controls.Add(Me.LabelX1)
        Me.panel_unit_charge.Controls.Add(Me.LabelX2)
        Me.panel_unit_charge.Controls.Add(Me.dui_time_to_free_face)
        Me.panel_unit_charge.Controls.Add(Me.LabelX13)
        Me.panel_unit_charge.Controls.Add(Me.LabelX15)
        Me.panel_unit_charge.Controls.Add(Me.dui_unit_charge_weight)
        Me.panel_unit_charge.Controls.Add(Me.dui_unit_charge_length)
        Me.panel_unit_charge.Controls.Add(Me.LabelX16)
        Me.panel_unit_charge.Controls.Add(Me.dui_unit_charge_volume)
        Me.panel_unit_charge.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_unit_charge.Name = "panel_unit_charge"
        Me.panel_unit_charge.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_unit_charge.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_unit_charge.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_unit_charge.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_unit_charge.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_unit_charge.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_unit_charge.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_unit_charge.Style.GradientAngle = 90
        '
        'dui_impulse_force
        '
        Me.dui_impulse_force.BackColor = System.Drawing.Color.Transparent
        Me.dui_impulse_force.isInfinityDisplayed = False
        Me.dui_impulse_force.IsInputReadOnly = True
        Me.dui_impulse_force.isNaNDisplayed = False
        Me.dui_impulse_force.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_impulse_force, "dui_impulse_force")
        Me.dui_impulse_force.Name = "dui_impulse_force"
        Me.dui_impulse_force.NumberOfSignificantDigits = 0
        Me.dui_impulse_force.PushButtonEnabled = True
        Me.dui_impulse_force.PushButtonImage = Nothing
        Me.dui_impulse_force.TabStop = False
        Me.dui_impulse_force.WidthOfUnitSelector = 56
        '
        'LabelX8
        '
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.Name = "LabelX8"
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.WordWrap = True
        '
        'dui_internal_surface_area
        '
        Me.dui_internal_surface_area.BackColor = System.Drawing.Color.Transparent
        Me.dui_internal_surface_area.isInfinityDisplayed = False
        Me.dui_internal_surface_area.IsInputReadOnly = True
        Me.dui_internal_surface_area.isNaNDisplayed = False
        Me.dui_internal_surface_area.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_internal_surface_area, "dui_internal_surface_area")
        Me.dui_internal_surface_area.Name = "dui_internal_surface_area"
        Me.dui_internal_surface_area.NumberOfSignificantDigits = 0
        Me.dui_internal_surface_area.PushButtonEnabled = True
        Me.dui_internal_surface_area.PushButtonImage = Nothing
        Me.dui_internal_surface_area.TabStop = False
        Me.dui_internal_surface_area.WidthOfUnitSelector = 56
        '
        'dui_unit_charge_energy
        '
        Me.dui_unit_charge_energy.BackColor = System.Drawing.Color.Transparent
        Me.dui_unit_charge_energy.isInfinityDisplayed = False
        Me.dui_unit_charge_energy.IsInputReadOnly = True
        Me.dui_unit_charge_energy.isNaNDisplayed = False
        Me.dui_unit_charge_energy.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_unit_charge_energy, "dui_unit_charge_energy")
        Me.dui_unit_charge_energy.Name = "dui_unit_charge_energy"
        Me.dui_unit_charge_energy.NumberOfSignificantDigits = 0
        Me.dui_unit_charge_energy.PushButtonEnabled = True
        Me.dui_unit_charge_energy.PushButtonImage = Nothing
        Me.dui_unit_charge_energy.TabStop = False
        Me.dui_unit_charge_energy.WidthOfUnitSelector = 56
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'dui_time_to_free_face
        '
        Me.dui_time_to_free_face.BackColor = System.Drawing.Color.Transparent
        Me.dui_time_to_free_face.isInfinityDisplayed = False
        Me.dui_time_to_free_face.IsInputReadOnly = True
        Me.dui_time_to_free_face.isNaNDisplayed = False
        Me.dui_time_to_free_face.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_time_to_free_face, "dui_time_to_free_face")
        Me.dui_time_to_free_face.Name = "dui_time_to_free_face"
        Me.dui_time_to_free_face.NumberOfSignificantDigits = 0
        Me.dui_time_to_free_face.PushButtonEnabled = True
        Me.dui_time_to_free_face.PushButtonImage = Nothing
        Me.dui_time_to_free_face.TabStop = False
        Me.dui_time_to_free_face.WidthOfUnitSelector = 56
        '
        'LabelX13
        '
        '
        '
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        Me.LabelX13.Name = "LabelX13"
        '
        'LabelX15
        '
        '
        '
        '
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX15, "LabelX15")
        Me.LabelX15.Name = "LabelX15"
        '
        'dui_unit_charge_weight
        '
        Me.dui_unit_charge_weight.BackColor = System.Drawing.Color.Transparent
        Me.dui_unit_charge_weight.isInfinityDisplayed = False
        Me.dui_unit_charge_weight.IsInputReadOnly = True
        Me.dui_unit_charge_weight.isNaNDisplayed = False
        Me.dui_unit_charge_weight.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_unit_charge_weight, "dui_unit_charge_weight")
        Me.dui_unit_charge_weight.Name = "dui_unit_charge_weight"
        Me.dui_unit_charge_weight.NumberOfSignificantDigits = 0
        Me.dui_unit_charge_weight.PushButtonEnabled = True
        Me.dui_unit_charge_weight.PushButtonImage = Nothing
        Me.dui_unit_charge_weight.TabStop = False
        Me.dui_unit_charge_weight.WidthOfUnitSelector = 56
        '
        'dui_unit_charge_length
        '
        Me.dui_unit_charge_length.BackColor = System.Drawing.Color.Transparent
        Me.dui_unit_charge_length.isInfinityDisplayed = False
        Me.dui_unit_charge_length.IsInputReadOnly = True
        Me.dui_unit_charge_length.isNaNDisplayed = False
        Me.dui_unit_charge_length.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_unit_charge_length, "dui_unit_charge_length")
        Me.dui_unit_charge_length.Name = "dui_unit_charge_length"
        Me.dui_unit_charge_length.NumberOfSignificantDigits = 0
        Me.dui_unit_charge_length.PushButtonEnabled = True
        Me.dui_unit_charge_length.PushButtonImage = Nothing
        Me.dui_unit_charge_length.TabStop = False
        Me.dui_unit_charge_length.WidthOfUnitSelector = 56
        '
        'LabelX16
        '
        '
        '
        '
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX16, "LabelX16")
        Me.LabelX16.Name = "LabelX16"
        '
        'dui_unit_charge_volume
        '
        Me.dui_unit_charge_volume.BackColor = System.Drawing.Color.Transparent
        Me.dui_unit_charge_volume.isInfinityDisplayed = False
        Me.dui_unit_charge_volume.IsInputReadOnly = True
        Me.dui_unit_charge_volume.isNaNDisplayed = False
        Me.dui_unit_charge_volume.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_unit_charge_volume, "dui_unit_charge_volume")
        Me.dui_unit_charge_volume.Name = "dui_unit_charge_volume"
        Me.dui_unit_charge_volume.NumberOfSignificantDigits = 0
        Me.dui_unit_charge_volume.PushButtonEnabled = True
        Me.dui_unit_charge_volume.PushButtonImage = Nothing
        Me.dui_unit_charge_volume.TabStop = False
        Me.dui_unit_charge_volume.WidthOfUnitSelector = 56
        '
        'lbl_heading_unit_charge
        '
        resources.ApplyResources(Me.lbl_heading_unit_charge, "lbl_heading_unit_charge")
        '
        '
        '
        Me.lbl_heading_unit_charge.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_unit_charge.Name = "lbl_heading_unit_charge"
        Me.lbl_heading_unit_charge.PaddingBottom = 5
        Me.lbl_heading_unit_charge.PaddingLeft = 18
        Me.lbl_heading_unit_charge.PaddingRight = 20
        Me.lbl_heading_unit_charge.PaddingTop = 15
        Me.lbl_heading_unit_charge.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_calculated_presure_values
        '
        resources.ApplyResources(Me.panel_calculated_presure_values, "panel_calculated_presure_values")
        Me.panel_calculated_presure_values.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_calculated_presure_values.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_calculated_presure_values.Controls.Add(Me.Label17)
        Me.panel_calculated_presure_values.Controls.Add(Me.dui_thermochemical_pressure)
        Me.panel_calculated_presure_values.Controls.Add(Me.LabelX17)
        Me.panel_calculated_presure_values.Controls.Add(Me.dui_explosive_detonation_pressure)
        Me.panel_calculated_presure_values.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_calculated_presure_values.Name = "panel_calculated_presure_values"
        Me.panel_calculated_presure_values.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_calculated_presure_values.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_calculated_presure_values.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_calculated_presure_values.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_calculated_presure_values.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_calculated_presure_values.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_calculated_presure_values.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_calculated_presure_values.Style.GradientAngle = 90
        '
        'Label17
        '
        '
        '
        '
        Me.Label17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'dui_thermochemical_pressure
        '
        Me.dui_thermochemical_pressure.BackColor = System.Drawing.Color.Transparent
        Me.dui_thermochemical_pressure.isInfinityDisplayed = False
        Me.dui_thermochemical_pressure.IsInputReadOnly = True
        Me.dui_thermochemical_pressure.isNaNDisplayed = False
        Me.dui_thermochemical_pressure.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_thermochemical_pressure, "dui_thermochemical_pressure")
        Me.dui_thermochemical_pressure.Name = "dui_thermochemical_pressure"
        Me.dui_thermochemical_pressure.NumberOfSignificantDigits = 0
        Me.dui_thermochemical_pressure.PushButtonEnabled = True
        Me.dui_thermochemical_pressure.PushButtonImage = Nothing
        Me.dui_thermochemical_pressure.TabStop = False
        Me.dui_thermochemical_pressure.WidthOfUnitSelector = 56
        '
        'LabelX17
        '
        '
        '
        '
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX17, "LabelX17")
        Me.LabelX17.Name = "LabelX17"
        '
        'dui_explosive_detonation_pressure
        '
        Me.dui_explosive_detonation_pressure.BackColor = System.Drawing.Color.Transparent
        Me.dui_explosive_detonation_pressure.isInfinityDisplayed = False
        Me.dui_explosive_detonation_pressure.IsInputReadOnly = True
        Me.dui_explosive_detonation_pressure.isNaNDisplayed = False
        Me.dui_explosive_detonation_pressure.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_explosive_detonation_pressure, "dui_explosive_detonation_pressure")
        Me.dui_explosive_detonation_pressure.Name = "dui_explosive_detonation_pressure"
        Me.dui_explosive_detonation_pressure.NumberOfSignificantDigits = 0
        Me.dui_explosive_detonation_pressure.PushButtonEnabled = True
        Me.dui_explosive_detonation_pressure.PushButtonImage = Nothing
        Me.dui_explosive_detonation_pressure.TabStop = False
        Me.dui_explosive_detonation_pressure.WidthOfUnitSelector = 56
        '
        'lbl_heading_pressure
        '
        resources.ApplyResources(Me.lbl_heading_pressure, "lbl_heading_pressure")
        '
        '
        '
        Me.lbl_heading_pressure.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_pressure.Name = "lbl_heading_pressure"
        Me.lbl_heading_pressure.PaddingBottom = 5
        Me.lbl_heading_pressure.PaddingLeft = 18
        Me.lbl_heading_pressure.PaddingRight = 20
        Me.lbl_heading_pressure.PaddingTop = 15
        Me.lbl_heading_pressure.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'PanelEx6
        '
        resources.ApplyResources(Me.PanelEx6, "PanelEx6")
        Me.PanelEx6.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx6.Controls.Add(Me.lbl_distance_dts_intercept)
        Me.PanelEx6.Controls.Add(Me.LabelX26)
        Me.PanelEx6.Controls.Add(Me.dui_ff_to_dts)
        Me.PanelEx6.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx6.Name = "PanelEx6"
        Me.PanelEx6.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx6.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx6.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx6.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx6.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx6.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx6.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx6.Style.GradientAngle = 90
        '
        'lbl_distance_dts_intercept
        '
        '
        '
        '
        Me.lbl_distance_dts_intercept.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_distance_dts_intercept, "lbl_distance_dts_intercept")
        Me.lbl_distance_dts_intercept.Name = "lbl_distance_dts_intercept"
        Me.lbl_distance_dts_intercept.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX26
        '
        '
        '
        '
        Me.LabelX26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX26.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX26, "LabelX26")
        Me.LabelX26.Name = "LabelX26"
        '
        'dui_ff_to_dts
        '
        Me.dui_ff_to_dts.BackColor = System.Drawing.Color.Transparent
        Me.dui_ff_to_dts.isInfinityDisplayed = False
        Me.dui_ff_to_dts.IsInputReadOnly = True
        Me.dui_ff_to_dts.isNaNDisplayed = False
        Me.dui_ff_to_dts.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_ff_to_dts, "dui_ff_to_dts")
        Me.dui_ff_to_dts.Name = "dui_ff_to_dts"
        Me.dui_ff_to_dts.NumberOfSignificantDigits = 0
        Me.dui_ff_to_dts.PushButtonEnabled = True
        Me.dui_ff_to_dts.PushButtonImage = Nothing
        Me.dui_ff_to_dts.TabStop = False
        Me.dui_ff_to_dts.WidthOfUnitSelector = 56
        '
        'panel_scaled_distance_parameters
        '
        resources.ApplyResources(Me.panel_scaled_distance_parameters, "panel_scaled_distance_parameters")
        Me.panel_scaled_distance_parameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_scaled_distance_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_scaled_distance_parameters.Controls.Add(Me.LabelX38)
        Me.panel_scaled_distance_parameters.Controls.Add(Me.LabelX6)
        Me.panel_scaled_distance_parameters.Controls.Add(Me.dui_ppv_borehole_wall)
        Me.panel_scaled_distance_parameters.Controls.Add(Me.lbl_csb_to_tsb_error)
        Me.panel_scaled_distance_parameters.Controls.Add(Me.dui_stress_at_borehole_wall)
        Me.panel_scaled_distance_parameters.Controls.Add(Me.ScalingCombo)
        Me.panel_scaled_distance_parameters.Controls.Add(Me.LabelX3)
        Me.panel_scaled_distance_parameters.Controls.Add(Me.LabelX4)
        Me.panel_scaled_distance_parameters.Controls.Add(Me.dui_attenuation_slope)
        Me.panel_scaled_distance_parameters.Controls.Add(Me.dui_csbtsb)
        Me.panel_scaled_distance_parameters.Controls.Add(Me.LabelX24)
        Me.panel_scaled_distance_parameters.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_scaled_distance_parameters.Name = "panel_scaled_distance_parameters"
        Me.panel_scaled_distance_parameters.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_scaled_distance_parameters.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_scaled_distance_parameters.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_scaled_distance_parameters.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_scaled_distance_parameters.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_scaled_distance_parameters.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_scaled_distance_parameters.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_scaled_distance_parameters.Style.GradientAngle = 90
        '
        'LabelX38
        '
        '
        '
        '
        Me.LabelX38.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX38.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX38, "LabelX38")
        Me.LabelX38.Name = "LabelX38"
        '
        'LabelX6
        '
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        '
        'dui_ppv_borehole_wall
        '
        Me.dui_ppv_borehole_wall.BackColor = System.Drawing.Color.Transparent
        Me.dui_ppv_borehole_wall.isInfinityDisplayed = False
        Me.dui_ppv_borehole_wall.IsInputReadOnly = True
        Me.dui_ppv_borehole_wall.isNaNDisplayed = False
        Me.dui_ppv_borehole_wall.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_ppv_borehole_wall, "dui_ppv_borehole_wall")
        Me.dui_ppv_borehole_wall.Name = "dui_ppv_borehole_wall"
        Me.dui_ppv_borehole_wall.NumberOfSignificantDigits = 0
        Me.dui_ppv_borehole_wall.PushButtonEnabled = True
        Me.dui_ppv_borehole_wall.PushButtonImage = My.Resources.Resources.edit_input_box_16x16
        Me.dui_ppv_borehole_wall.ShowRequiredInputHighlight = True
        Me.dui_ppv_borehole_wall.ShowTrailingZeros = False
        Me.dui_ppv_borehole_wall.TabStop = False
        Me.dui_ppv_borehole_wall.WidthOfUnitSelector = 56
        '
        'lbl_csb_to_tsb_error
        '
        resources.ApplyResources(Me.lbl_csb_to_tsb_error, "lbl_csb_to_tsb_error")
        '
        '
        '
        Me.lbl_csb_to_tsb_error.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_csb_to_tsb_error.ForeColor = System.Drawing.Color.Red
        Me.lbl_csb_to_tsb_error.Name = "lbl_csb_to_tsb_error"
        Me.lbl_csb_to_tsb_error.PaddingTop = 2
        Me.lbl_csb_to_tsb_error.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_csb_to_tsb_error.WordWrap = True
        '
        'dui_stress_at_borehole_wall
        '
        Me.dui_stress_at_borehole_wall.BackColor = System.Drawing.Color.Transparent
        Me.dui_stress_at_borehole_wall.isInfinityDisplayed = False
        Me.dui_stress_at_borehole_wall.IsInputReadOnly = True
        Me.dui_stress_at_borehole_wall.isNaNDisplayed = False
        Me.dui_stress_at_borehole_wall.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_stress_at_borehole_wall, "dui_stress_at_borehole_wall")
        Me.dui_stress_at_borehole_wall.Name = "dui_stress_at_borehole_wall"
        Me.dui_stress_at_borehole_wall.NumberOfSignificantDigits = 0
        Me.dui_stress_at_borehole_wall.PushButtonEnabled = True
        Me.dui_stress_at_borehole_wall.PushButtonImage = My.Resources.Resources.edit_input_box_16x16
        Me.dui_stress_at_borehole_wall.ShowRequiredInputHighlight = True
        Me.dui_stress_at_borehole_wall.ShowTrailingZeros = False
        Me.dui_stress_at_borehole_wall.TabStop = False
        Me.dui_stress_at_borehole_wall.WidthOfUnitSelector = 56
        '
        'ScalingCombo
        '
        Me.ScalingCombo.DisplayMember = "DisplayName"
        Me.ScalingCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ScalingCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScalingCombo.ForeColor = System.Drawing.Color.Black
        Me.ScalingCombo.FormattingEnabled = True
        resources.ApplyResources(Me.ScalingCombo, "ScalingCombo")
        Me.ScalingCombo.Name = "ScalingCombo"
        Me.ScalingCombo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'dui_attenuation_slope
        '
        Me.dui_attenuation_slope.BackColor = System.Drawing.Color.Transparent
        Me.dui_attenuation_slope.isInfinityDisplayed = False
        Me.dui_attenuation_slope.IsInputReadOnly = True
        Me.dui_attenuation_slope.isNaNDisplayed = False
        Me.dui_attenuation_slope.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_attenuation_slope, "dui_attenuation_slope")
        Me.dui_attenuation_slope.Name = "dui_attenuation_slope"
        Me.dui_attenuation_slope.NumberOfSignificantDigits = 3
        Me.dui_attenuation_slope.PushButtonImage = My.Resources.Resources.edit_input_box_16x16
        Me.dui_attenuation_slope.ShowRequiredInputHighlight = True
        Me.dui_attenuation_slope.TabStop = False
        Me.dui_attenuation_slope.WidthOfUnitSelector = 56
        '
        'dui_csbtsb
        '
        Me.dui_csbtsb.BackColor = System.Drawing.Color.Transparent
        Me.dui_csbtsb.isInfinityDisplayed = False
        Me.dui_csbtsb.IsInputReadOnly = True
        Me.dui_csbtsb.isNaNDisplayed = False
        Me.dui_csbtsb.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_csbtsb, "dui_csbtsb")
        Me.dui_csbtsb.Name = "dui_csbtsb"
        Me.dui_csbtsb.NumberOfSignificantDigits = 5
        Me.dui_csbtsb.PushButtonEnabled = True
        Me.dui_csbtsb.PushButtonImage = Nothing
        Me.dui_csbtsb.TabStop = False
        Me.dui_csbtsb.WidthOfUnitSelector = 56
        '
        'LabelX24
        '
        '
        '
        '
        Me.LabelX24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX24.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX24, "LabelX24")
        Me.LabelX24.Name = "LabelX24"
        '
        'lbl_heading_scaled_distance
        '
        resources.ApplyResources(Me.lbl_heading_scaled_distance, "lbl_heading_scaled_distance")
        '
        '
        '
        Me.lbl_heading_scaled_distance.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_scaled_distance.Name = "lbl_heading_scaled_distance"
        Me.lbl_heading_scaled_distance.PaddingBottom = 4
        Me.lbl_heading_scaled_distance.PaddingLeft = 18
        Me.lbl_heading_scaled_distance.PaddingRight = 20
        Me.lbl_heading_scaled_distance.PaddingTop = 15
        Me.lbl_heading_scaled_distance.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_rock_properties
        '
        resources.ApplyResources(Me.panel_rock_properties, "panel_rock_properties")
        Me.panel_rock_properties.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_rock_properties.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_rock_properties.Controls.Add(Me.Label1)
        Me.panel_rock_properties.Controls.Add(Me.dui_dynamic_compressive_strength)
        Me.panel_rock_properties.Controls.Add(Me.LabelX9)
        Me.panel_rock_properties.Controls.Add(Me.dui_pwave)
        Me.panel_rock_properties.Controls.Add(Me.dui_swave)
        Me.panel_rock_properties.Controls.Add(Me.lbl_density)
        Me.panel_rock_properties.Controls.Add(Me.LabelX5)
        Me.panel_rock_properties.Controls.Add(Me.dui_crack_velocity)
        Me.panel_rock_properties.Controls.Add(Me.Label3)
        Me.panel_rock_properties.Controls.Add(Me.PWaveLabel)
        Me.panel_rock_properties.Controls.Add(Me.dui_dynamic_tensile_strength)
        Me.panel_rock_properties.Controls.Add(Me.dui_rock_density)
        Me.panel_rock_properties.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_rock_properties.Name = "panel_rock_properties"
        Me.panel_rock_properties.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_rock_properties.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_rock_properties.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_rock_properties.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_rock_properties.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_rock_properties.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_rock_properties.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_rock_properties.Style.GradientAngle = 90
        '
        'Label1
        '
        '
        '
        '
        Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'dui_dynamic_compressive_strength
        '
        Me.dui_dynamic_compressive_strength.BackColor = System.Drawing.Color.Transparent
        Me.dui_dynamic_compressive_strength.isInfinityDisplayed = False
        Me.dui_dynamic_compressive_strength.IsInputReadOnly = True
        Me.dui_dynamic_compressive_strength.isNaNDisplayed = False
        Me.dui_dynamic_compressive_strength.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_dynamic_compressive_strength, "dui_dynamic_compressive_strength")
        Me.dui_dynamic_compressive_strength.Name = "dui_dynamic_compressive_strength"
        Me.dui_dynamic_compressive_strength.NumberOfSignificantDigits = 0
        Me.dui_dynamic_compressive_strength.PushButtonEnabled = True
        Me.dui_dynamic_compressive_strength.PushButtonImage = Nothing
        Me.dui_dynamic_compressive_strength.TabStop = False
        Me.dui_dynamic_compressive_strength.WidthOfUnitSelector = 56
        '
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.Name = "LabelX9"
        '
        'dui_pwave
        '
        Me.dui_pwave.BackColor = System.Drawing.Color.Transparent
        Me.dui_pwave.isInfinityDisplayed = False
        Me.dui_pwave.IsInputReadOnly = True
        Me.dui_pwave.isNaNDisplayed = False
        Me.dui_pwave.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_pwave, "dui_pwave")
        Me.dui_pwave.Name = "dui_pwave"
        Me.dui_pwave.NumberOfSignificantDigits = 0
        Me.dui_pwave.PushButtonEnabled = True
        Me.dui_pwave.PushButtonImage = Nothing
        Me.dui_pwave.TabStop = False
        Me.dui_pwave.WidthOfUnitSelector = 56
        '
        'dui_swave
        '
        Me.dui_swave.BackColor = System.Drawing.Color.Transparent
        Me.dui_swave.isInfinityDisplayed = False
        Me.dui_swave.IsInputReadOnly = True
        Me.dui_swave.isNaNDisplayed = False
        Me.dui_swave.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_swave, "dui_swave")
        Me.dui_swave.Name = "dui_swave"
        Me.dui_swave.NumberOfSignificantDigits = 0
        Me.dui_swave.PushButtonEnabled = True
        Me.dui_swave.PushButtonImage = Nothing
        Me.dui_swave.TabStop = False
        Me.dui_swave.WidthOfUnitSelector = 56
        '
        'lbl_density
        '
        '
        '
        '
        Me.lbl_density.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_density, "lbl_density")
        Me.lbl_density.Name = "lbl_density"
        '
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        '
        'dui_crack_velocity
        '
        Me.dui_crack_velocity.BackColor = System.Drawing.Color.Transparent
        Me.dui_crack_velocity.isInfinityDisplayed = False
        Me.dui_crack_velocity.IsInputReadOnly = True
        Me.dui_crack_velocity.isNaNDisplayed = False
        Me.dui_crack_velocity.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_crack_velocity, "dui_crack_velocity")
        Me.dui_crack_velocity.Name = "dui_crack_velocity"
        Me.dui_crack_velocity.NumberOfSignificantDigits = 3
        Me.dui_crack_velocity.PushButtonEnabled = True
        Me.dui_crack_velocity.PushButtonImage = Nothing
        Me.dui_crack_velocity.TabStop = False
        Me.dui_crack_velocity.WidthOfUnitSelector = 56
        '
        'Label3
        '
        '
        '
        '
        Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'PWaveLabel
        '
        '
        '
        '
        Me.PWaveLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.PWaveLabel, "PWaveLabel")
        Me.PWaveLabel.Name = "PWaveLabel"
        '
        'dui_dynamic_tensile_strength
        '
        Me.dui_dynamic_tensile_strength.BackColor = System.Drawing.Color.Transparent
        Me.dui_dynamic_tensile_strength.isInfinityDisplayed = False
        Me.dui_dynamic_tensile_strength.IsInputReadOnly = True
        Me.dui_dynamic_tensile_strength.isNaNDisplayed = False
        Me.dui_dynamic_tensile_strength.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_dynamic_tensile_strength, "dui_dynamic_tensile_strength")
        Me.dui_dynamic_tensile_strength.Name = "dui_dynamic_tensile_strength"
        Me.dui_dynamic_tensile_strength.NumberOfSignificantDigits = 0
        Me.dui_dynamic_tensile_strength.PushButtonEnabled = True
        Me.dui_dynamic_tensile_strength.PushButtonImage = Nothing
        Me.dui_dynamic_tensile_strength.TabStop = False
        Me.dui_dynamic_tensile_strength.WidthOfUnitSelector = 56
        '
        'dui_rock_density
        '
        Me.dui_rock_density.BackColor = System.Drawing.Color.Transparent
        Me.dui_rock_density.isInfinityDisplayed = False
        Me.dui_rock_density.IsInputReadOnly = True
        Me.dui_rock_density.isNaNDisplayed = False
        Me.dui_rock_density.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_rock_density, "dui_rock_density")
        Me.dui_rock_density.Name = "dui_rock_density"
        Me.dui_rock_density.NumberOfSignificantDigits = 3
        Me.dui_rock_density.PushButtonEnabled = True
        Me.dui_rock_density.PushButtonImage = Nothing
        Me.dui_rock_density.TabStop = False
        Me.dui_rock_density.WidthOfUnitSelector = 56
        '
        'panel_selected_rock
        '
        Me.panel_selected_rock.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_selected_rock.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_selected_rock.Controls.Add(Me.btn_open_rock)
        Me.panel_selected_rock.Controls.Add(Me.Label2)
        Me.panel_selected_rock.Controls.Add(Me.dui_static_compressive_strength)
        Me.panel_selected_rock.Controls.Add(Me.dui_static_tensile_strength)
        Me.panel_selected_rock.Controls.Add(Me.Label4)
        Me.panel_selected_rock.Controls.Add(Me.txt_rock_name)
        Me.panel_selected_rock.Controls.Add(Me.Label18)
        Me.panel_selected_rock.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_selected_rock, "panel_selected_rock")
        Me.panel_selected_rock.Name = "panel_selected_rock"
        Me.panel_selected_rock.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_selected_rock.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_selected_rock.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_selected_rock.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_selected_rock.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_selected_rock.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_selected_rock.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_selected_rock.Style.GradientAngle = 90
        '
        'btn_open_rock
        '
        resources.ApplyResources(Me.btn_open_rock, "btn_open_rock")
        Me.btn_open_rock.Name = "btn_open_rock"
        Me.btn_open_rock.TabStop = False
        '
        'Label2
        '
        '
        '
        '
        Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'dui_static_compressive_strength
        '
        Me.dui_static_compressive_strength.BackColor = System.Drawing.Color.Transparent
        Me.dui_static_compressive_strength.isInfinityDisplayed = False
        Me.dui_static_compressive_strength.IsInputReadOnly = True
        Me.dui_static_compressive_strength.isNaNDisplayed = False
        Me.dui_static_compressive_strength.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_static_compressive_strength, "dui_static_compressive_strength")
        Me.dui_static_compressive_strength.Name = "dui_static_compressive_strength"
        Me.dui_static_compressive_strength.NumberOfSignificantDigits = 0
        Me.dui_static_compressive_strength.PushButtonEnabled = True
        Me.dui_static_compressive_strength.PushButtonImage = CType(resources.GetObject("dui_static_compressive_strength.PushButtonImage"), System.Drawing.Image)
        Me.dui_static_compressive_strength.ShowRequiredInputHighlight = True
        Me.dui_static_compressive_strength.TabStop = False
        Me.dui_static_compressive_strength.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Transparent
        Me.dui_static_compressive_strength.WidthOfUnitSelector = 56
        '
        'dui_static_tensile_strength
        '
        Me.dui_static_tensile_strength.BackColor = System.Drawing.Color.Transparent
        Me.dui_static_tensile_strength.isInfinityDisplayed = False
        Me.dui_static_tensile_strength.IsInputReadOnly = True
        Me.dui_static_tensile_strength.isNaNDisplayed = False
        Me.dui_static_tensile_strength.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_static_tensile_strength, "dui_static_tensile_strength")
        Me.dui_static_tensile_strength.Name = "dui_static_tensile_strength"
        Me.dui_static_tensile_strength.NumberOfSignificantDigits = 0
        Me.dui_static_tensile_strength.PushButtonEnabled = True
        Me.dui_static_tensile_strength.PushButtonImage = CType(resources.GetObject("dui_static_tensile_strength.PushButtonImage"), System.Drawing.Image)
        Me.dui_static_tensile_strength.ShowRequiredInputHighlight = True
        Me.dui_static_tensile_strength.TabStop = False
        Me.dui_static_tensile_strength.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Transparent
        Me.dui_static_tensile_strength.WidthOfUnitSelector = 56
        '
        'Label4
        '
        '
        '
        '
        Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txt_rock_name
        '
        Me.txt_rock_name.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.txt_rock_name.Border.Class = "TextBoxBorder"
        Me.txt_rock_name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.txt_rock_name, "txt_rock_name")
        Me.txt_rock_name.Name = "txt_rock_name"
        Me.txt_rock_name.PreventEnterBeep = True
        Me.txt_rock_name.ReadOnly = True
        Me.txt_rock_name.TabStop = False
        '
        'Label18
        '
        '
        '
        '
        Me.Label18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'lbl_heading_rock_parameters
        '
        resources.ApplyResources(Me.lbl_heading_rock_parameters, "lbl_heading_rock_parameters")
        '
        '
        '
        Me.lbl_heading_rock_parameters.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_rock_parameters.Name = "lbl_heading_rock_parameters"
        Me.lbl_heading_rock_parameters.PaddingBottom = 2
        Me.lbl_heading_rock_parameters.PaddingLeft = 18
        Me.lbl_heading_rock_parameters.PaddingRight = 20
        Me.lbl_heading_rock_parameters.PaddingTop = 15
        Me.lbl_heading_rock_parameters.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_explosive_parameters
        '
        resources.ApplyResources(Me.panel_explosive_parameters, "panel_explosive_parameters")
        Me.panel_explosive_parameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_explosive_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_explosive_parameters.Controls.Add(Me.btn_open_explosive_calculator)
        Me.panel_explosive_parameters.Controls.Add(Me.Label10)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_thermo_chemical_energy)
        Me.panel_explosive_parameters.Controls.Add(Me.LabelX10)
        Me.panel_explosive_parameters.Controls.Add(Me.Label6)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_mid_range_diameter)
        Me.panel_explosive_parameters.Controls.Add(Me.Label8)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_charge_diameter)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_detonation_velocity)
        Me.panel_explosive_parameters.Controls.Add(Me.txt_explosive_name)
        Me.panel_explosive_parameters.Controls.Add(Me.LabelX37)
        Me.panel_explosive_parameters.Controls.Add(Me.Label12)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_explosive_density)
        Me.panel_explosive_parameters.Controls.Add(Me.btn_open_current_explosive)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_ideal_vod)
        Me.panel_explosive_parameters.Controls.Add(Me.Label5)
        Me.panel_explosive_parameters.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_explosive_parameters.Name = "panel_explosive_parameters"
        Me.panel_explosive_parameters.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_explosive_parameters.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_explosive_parameters.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_explosive_parameters.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_explosive_parameters.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_explosive_parameters.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_explosive_parameters.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_explosive_parameters.Style.GradientAngle = 90
        '
        'btn_open_explosive_calculator
        '
        resources.ApplyResources(Me.btn_open_explosive_calculator, "btn_open_explosive_calculator")
        Me.btn_open_explosive_calculator.Name = "btn_open_explosive_calculator"
        Me.btn_open_explosive_calculator.TabStop = False
        '
        'Label10
        '
        '
        '
        '
        Me.Label10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'dui_thermo_chemical_energy
        '
        Me.dui_thermo_chemical_energy.BackColor = System.Drawing.Color.Transparent
        Me.dui_thermo_chemical_energy.isInfinityDisplayed = False
        Me.dui_thermo_chemical_energy.IsInputReadOnly = True
        Me.dui_thermo_chemical_energy.isNaNDisplayed = False
        Me.dui_thermo_chemical_energy.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_thermo_chemical_energy, "dui_thermo_chemical_energy")
        Me.dui_thermo_chemical_energy.Name = "dui_thermo_chemical_energy"
        Me.dui_thermo_chemical_energy.NumberOfSignificantDigits = 0
        Me.dui_thermo_chemical_energy.PushButtonEnabled = True
        Me.dui_thermo_chemical_energy.PushButtonImage = Nothing
        Me.dui_thermo_chemical_energy.TabStop = False
        Me.dui_thermo_chemical_energy.WidthOfUnitSelector = 56
        '
        'LabelX10
        '
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Name = "LabelX10"
        '
        'Label6
        '
        '
        '
        '
        Me.Label6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'dui_mid_range_diameter
        '
        Me.dui_mid_range_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_mid_range_diameter.isInfinityDisplayed = False
        Me.dui_mid_range_diameter.IsInputReadOnly = True
        Me.dui_mid_range_diameter.isNaNDisplayed = False
        Me.dui_mid_range_diameter.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_mid_range_diameter, "dui_mid_range_diameter")
        Me.dui_mid_range_diameter.Name = "dui_mid_range_diameter"
        Me.dui_mid_range_diameter.NumberOfSignificantDigits = 0
        Me.dui_mid_range_diameter.PushButtonEnabled = True
        Me.dui_mid_range_diameter.PushButtonImage = My.Resources.Resources.edit_input_box_16x16
        Me.dui_mid_range_diameter.ShowRequiredInputHighlight = True
        Me.dui_mid_range_diameter.TabStop = False
        Me.dui_mid_range_diameter.WidthOfUnitSelector = 56
        '
        'Label8
        '
        '
        '
        '
        Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'dui_charge_diameter
        '
        Me.dui_charge_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_charge_diameter.isInfinityDisplayed = False
        Me.dui_charge_diameter.IsInputReadOnly = True
        Me.dui_charge_diameter.isNaNDisplayed = False
        Me.dui_charge_diameter.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_charge_diameter, "dui_charge_diameter")
        Me.dui_charge_diameter.Name = "dui_charge_diameter"
        Me.dui_charge_diameter.NumberOfSignificantDigits = 3
        Me.dui_charge_diameter.PushButtonEnabled = True
        Me.dui_charge_diameter.PushButtonImage = Nothing
        Me.dui_charge_diameter.TabStop = False
        Me.dui_charge_diameter.WidthOfUnitSelector = 56
        '
        'dui_detonation_velocity
        '
        Me.dui_detonation_velocity.BackColor = System.Drawing.Color.Transparent
        Me.dui_detonation_velocity.isInfinityDisplayed = False
        Me.dui_detonation_velocity.IsInputReadOnly = True
        Me.dui_detonation_velocity.isNaNDisplayed = False
        Me.dui_detonation_velocity.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_detonation_velocity, "dui_detonation_velocity")
        Me.dui_detonation_velocity.Name = "dui_detonation_velocity"
        Me.dui_detonation_velocity.NumberOfSignificantDigits = 0
        Me.dui_detonation_velocity.PushButtonEnabled = True
        Me.dui_detonation_velocity.PushButtonImage = Nothing
        Me.dui_detonation_velocity.TabStop = False
        Me.dui_detonation_velocity.WidthOfUnitSelector = 56
        '
        'txt_explosive_name
        '
        Me.txt_explosive_name.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.txt_explosive_name.Border.Class = "TextBoxBorder"
        Me.txt_explosive_name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.txt_explosive_name, "txt_explosive_name")
        Me.txt_explosive_name.Name = "txt_explosive_name"
        Me.txt_explosive_name.PreventEnterBeep = True
        Me.txt_explosive_name.ReadOnly = True
        Me.txt_explosive_name.TabStop = False
        '
        'LabelX37
        '
        '
        '
        '
        Me.LabelX37.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX37, "LabelX37")
        Me.LabelX37.Name = "LabelX37"
        '
        'Label12
        '
        '
        '
        '
        Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'dui_explosive_density
        '
        Me.dui_explosive_density.BackColor = System.Drawing.Color.Transparent
        Me.dui_explosive_density.isInfinityDisplayed = False
        Me.dui_explosive_density.IsInputReadOnly = True
        Me.dui_explosive_density.isNaNDisplayed = False
        Me.dui_explosive_density.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_explosive_density, "dui_explosive_density")
        Me.dui_explosive_density.Name = "dui_explosive_density"
        Me.dui_explosive_density.NumberOfSignificantDigits = 3
        Me.dui_explosive_density.PushButtonEnabled = True
        Me.dui_explosive_density.PushButtonImage = Nothing
        Me.dui_explosive_density.TabStop = False
        Me.dui_explosive_density.WidthOfUnitSelector = 56
        '
        'btn_open_current_explosive
        '
        resources.ApplyResources(Me.btn_open_current_explosive, "btn_open_current_explosive")
        Me.btn_open_current_explosive.Name = "btn_open_current_explosive"
        Me.btn_open_current_explosive.TabStop = False
        '
        'dui_ideal_vod
        '
        Me.dui_ideal_vod.BackColor = System.Drawing.Color.Transparent
        Me.dui_ideal_vod.isInfinityDisplayed = False
        Me.dui_ideal_vod.IsInputReadOnly = True
        Me.dui_ideal_vod.isNaNDisplayed = False
        Me.dui_ideal_vod.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_ideal_vod, "dui_ideal_vod")
        Me.dui_ideal_vod.Name = "dui_ideal_vod"
        Me.dui_ideal_vod.NumberOfSignificantDigits = 0
        Me.dui_ideal_vod.PushButtonEnabled = True
        Me.dui_ideal_vod.PushButtonImage = Nothing
        Me.dui_ideal_vod.TabStop = False
        Me.dui_ideal_vod.WidthOfUnitSelector = 56
        '
        'Label5
        '
        '
        '
        '
        Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'lbl_heading_explosive_parameters
        '
        resources.ApplyResources(Me.lbl_heading_explosive_parameters, "lbl_heading_explosive_parameters")
        '
        '
        '
        Me.lbl_heading_explosive_parameters.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_explosive_parameters.Name = "lbl_heading_explosive_parameters"
        Me.lbl_heading_explosive_parameters.PaddingBottom = 2
        Me.lbl_heading_explosive_parameters.PaddingLeft = 18
        Me.lbl_heading_explosive_parameters.PaddingRight = 20
        Me.lbl_heading_explosive_parameters.PaddingTop = 15
        Me.lbl_heading_explosive_parameters.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_pattern
        '
        Me.panel_pattern.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_pattern.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_pattern.Controls.Add(Me.LabelX12)
        Me.panel_pattern.Controls.Add(Me.dui_pattern_sb_ratio)
        Me.panel_pattern.Controls.Add(Me.dui_hole_diameter)
        Me.panel_pattern.Controls.Add(Me.lbl_hole_diameter)
        Me.panel_pattern.Controls.Add(Me.dui_pattern_spacing)
        Me.panel_pattern.Controls.Add(Me.LabelX14)
        Me.panel_pattern.Controls.Add(Me.LabelX18)
        Me.panel_pattern.Controls.Add(Me.dui_pattern_burden)
        Me.panel_pattern.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_pattern, "panel_pattern")
        Me.panel_pattern.Name = "panel_pattern"
        Me.panel_pattern.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_pattern.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_pattern.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_pattern.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_pattern.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_pattern.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_pattern.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_pattern.Style.GradientAngle = 90
        '
        'LabelX12
        '
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        Me.LabelX12.Name = "LabelX12"
        '
        'dui_pattern_sb_ratio
        '
        Me.dui_pattern_sb_ratio.BackColor = System.Drawing.Color.Transparent
        Me.dui_pattern_sb_ratio.isInfinityDisplayed = False
        Me.dui_pattern_sb_ratio.IsInputReadOnly = True
        Me.dui_pattern_sb_ratio.isNaNDisplayed = False
        Me.dui_pattern_sb_ratio.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_pattern_sb_ratio, "dui_pattern_sb_ratio")
        Me.dui_pattern_sb_ratio.Name = "dui_pattern_sb_ratio"
        Me.dui_pattern_sb_ratio.NumberOfSignificantDigits = 3
        Me.dui_pattern_sb_ratio.PushButtonEnabled = True
        Me.dui_pattern_sb_ratio.PushButtonImage = Nothing
        Me.dui_pattern_sb_ratio.TabStop = False
        Me.dui_pattern_sb_ratio.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Transparent
        Me.dui_pattern_sb_ratio.WidthOfUnitSelector = 56
        '
        'dui_hole_diameter
        '
        Me.dui_hole_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_hole_diameter.isInfinityDisplayed = False
        Me.dui_hole_diameter.IsInputReadOnly = True
        Me.dui_hole_diameter.isNaNDisplayed = False
        Me.dui_hole_diameter.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_hole_diameter, "dui_hole_diameter")
        Me.dui_hole_diameter.Name = "dui_hole_diameter"
        Me.dui_hole_diameter.NumberOfSignificantDigits = 3
        Me.dui_hole_diameter.PushButtonEnabled = True
        Me.dui_hole_diameter.PushButtonImage = Nothing
        Me.dui_hole_diameter.ShowRequiredInputHighlight = True
        Me.dui_hole_diameter.TabStop = False
        Me.dui_hole_diameter.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Transparent
        Me.dui_hole_diameter.WidthOfUnitSelector = 56
        '
        'lbl_hole_diameter
        '
        '
        '
        '
        Me.lbl_hole_diameter.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_hole_diameter.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lbl_hole_diameter, "lbl_hole_diameter")
        Me.lbl_hole_diameter.Name = "lbl_hole_diameter"
        '
        'dui_pattern_spacing
        '
        Me.dui_pattern_spacing.BackColor = System.Drawing.Color.Transparent
        Me.dui_pattern_spacing.isInfinityDisplayed = False
        Me.dui_pattern_spacing.IsInputReadOnly = True
        Me.dui_pattern_spacing.isNaNDisplayed = False
        Me.dui_pattern_spacing.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_pattern_spacing, "dui_pattern_spacing")
        Me.dui_pattern_spacing.Name = "dui_pattern_spacing"
        Me.dui_pattern_spacing.NumberOfSignificantDigits = 3
        Me.dui_pattern_spacing.PushButtonEnabled = True
        Me.dui_pattern_spacing.PushButtonImage = Nothing
        Me.dui_pattern_spacing.ShowRequiredInputHighlight = True
        Me.dui_pattern_spacing.TabStop = False
        Me.dui_pattern_spacing.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Transparent
        Me.dui_pattern_spacing.WidthOfUnitSelector = 56
        '
        'LabelX14
        '
        '
        '
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        Me.LabelX14.Name = "LabelX14"
        '
        'LabelX18
        '
        '
        '
        '
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX18, "LabelX18")
        Me.LabelX18.Name = "LabelX18"
        '
        'dui_pattern_burden
        '
        Me.dui_pattern_burden.BackColor = System.Drawing.Color.Transparent
        Me.dui_pattern_burden.isInfinityDisplayed = False
        Me.dui_pattern_burden.IsInputReadOnly = True
        Me.dui_pattern_burden.isNaNDisplayed = False
        Me.dui_pattern_burden.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_pattern_burden, "dui_pattern_burden")
        Me.dui_pattern_burden.Name = "dui_pattern_burden"
        Me.dui_pattern_burden.NumberOfSignificantDigits = 3
        Me.dui_pattern_burden.PushButtonEnabled = True
        Me.dui_pattern_burden.PushButtonImage = Nothing
        Me.dui_pattern_burden.ShowRequiredInputHighlight = True
        Me.dui_pattern_burden.TabStop = False
        Me.dui_pattern_burden.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Transparent
        Me.dui_pattern_burden.WidthOfUnitSelector = 56
        '
        'lbl_heading_current_pattern
        '
        resources.ApplyResources(Me.lbl_heading_current_pattern, "lbl_heading_current_pattern")
        '
        '
        '
        Me.lbl_heading_current_pattern.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_current_pattern.Name = "lbl_heading_current_pattern"
        Me.lbl_heading_current_pattern.PaddingBottom = 5
        Me.lbl_heading_current_pattern.PaddingLeft = 18
        Me.lbl_heading_current_pattern.PaddingRight = 20
        Me.lbl_heading_current_pattern.PaddingTop = 15
        Me.lbl_heading_current_pattern.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_info
        '
        resources.ApplyResources(Me.panel_info, "panel_info")
        Me.panel_info.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_info.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_info.Controls.Add(Me.panel_title)
        Me.panel_info.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_info.Name = "panel_info"
        Me.panel_info.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_info.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_info.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_info.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_info.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_info.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_info.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_info.Style.GradientAngle = 90
        '
        'panel_title
        '
        Me.panel_title.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_title.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_title.Controls.Add(Me.lbl_show_details)
        Me.panel_title.Controls.Add(Me.lbl_title)
        Me.panel_title.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_title, "panel_title")
        Me.panel_title.Name = "panel_title"
        Me.panel_title.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_title.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_title.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_title.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_title.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_title.Style.GradientAngle = 90
        '
        'lbl_show_details
        '
        '
        '
        '
        Me.lbl_show_details.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_show_details, "lbl_show_details")
        Me.lbl_show_details.Name = "lbl_show_details"
        Me.lbl_show_details.PaddingBottom = 3
        Me.lbl_show_details.PaddingLeft = 15
        Me.lbl_show_details.PaddingTop = 10
        '
        'lbl_title
        '
        resources.ApplyResources(Me.lbl_title, "lbl_title")
        '
        '
        '
        Me.lbl_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.lbl_title.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'bar_top
        '
        Me.bar_top.AntiAlias = True
        resources.ApplyResources(Me.bar_top, "bar_top")
        Me.bar_top.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.bar_top.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.bar_top.IsMaximized = False
        Me.bar_top.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_show_additional_values, Me.btn_help})
        Me.bar_top.ItemSpacing = 5
        Me.bar_top.Name = "bar_top"
        Me.bar_top.PaddingBottom = 0
        Me.bar_top.PaddingLeft = 0
        Me.bar_top.PaddingRight = 0
        Me.bar_top.PaddingTop = 0
        Me.bar_top.RoundCorners = False
        Me.bar_top.Stretch = True
        Me.bar_top.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bar_top.TabStop = False
        '
        'btn_options
        '
        Me.btn_options.AutoExpandOnClick = True
        Me.btn_options.ChartLabel = Nothing
        Me.btn_options.Name = "btn_options"
        Me.btn_options.ShowChartOptions = True
        Me.btn_options.ShowUnitSelectors = False
        Me.btn_options.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Undefined
        '
        'btn_copy
        '
        Me.btn_copy.BeginGroup = True
        Me.btn_copy.Name = "btn_copy"
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.IconSize = Aegis.SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        '
        'btn_decrease_digits
        '
        Me.btn_decrease_digits.AutoCollapseOnClick = False
        Me.btn_decrease_digits.IconSize = Aegis.SmallDecreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        '
        'btn_show_additional_values
        '
        Me.btn_show_additional_values.AutoCheckOnClick = True
        Me.btn_show_additional_values.BeginGroup = True
        Me.btn_show_additional_values.Name = "btn_show_additional_values"
        resources.ApplyResources(Me.btn_show_additional_values, "btn_show_additional_values")
        '
        'btn_help
        '
        Me.btn_help.BeginGroup = True
        Me.btn_help.Name = "btn_help"
        '
        'ReflectionViewControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "ReflectionViewControl"
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.ExpandablePanel2.ResumeLayout(False)
        Me.ExpandablePanel2.PerformLayout()
        Me.PanelEx5.ResumeLayout(False)
        Me.SuperTabControlPanel2.ResumeLayout(False)
        Me.PanelEx8.ResumeLayout(False)
        Me.ExpandablePanel1.ResumeLayout(False)
        Me.ExpandablePanel1.PerformLayout()
        Me.PanelEx7.ResumeLayout(False)
        Me.panel_data.ResumeLayout(False)
        Me.panel_data.PerformLayout()
        Me.panel_comments.ResumeLayout(False)
        Me.panel_unit_charge.ResumeLayout(False)
        Me.panel_calculated_presure_values.ResumeLayout(False)
        Me.PanelEx6.ResumeLayout(False)
        Me.panel_scaled_distance_parameters.ResumeLayout(False)
        Me.panel_scaled_distance_parameters.PerformLayout()
        Me.panel_rock_properties.ResumeLayout(False)
        Me.panel_selected_rock.ResumeLayout(False)
        Me.panel_explosive_parameters.ResumeLayout(False)
        Me.panel_explosive_parameters.PerformLayout()
        Me.panel_pattern.ResumeLayout(False)
        Me.panel_info.ResumeLayout(False)
        Me.panel_title.ResumeLayout(False)
        Me.panel_title.PerformLayout()
        CType(Me.bar_top, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
