Imports System.ComponentModel
Imports DevComponents.DotNetBar
Partial Class BreakControl
    Inherits Global.Aegis.ControlledControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BreakControl))
        Dim SuperTabItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabItemColorTable()
        Dim SuperTabColorStates1 As DevComponents.DotNetBar.Rendering.SuperTabColorStates = New DevComponents.DotNetBar.Rendering.SuperTabColorStates()
        Dim SuperTabItemStateColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable = New DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim StrengthVariationGridController1 As Aegis.StrengthVariationGridController = New Aegis.StrengthVariationGridController()
        Dim SuperTabItemColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabItemColorTable()
        Dim SuperTabColorStates2 As DevComponents.DotNetBar.Rendering.SuperTabColorStates = New DevComponents.DotNetBar.Rendering.SuperTabColorStates()
        Dim SuperTabItemStateColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable = New DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable()
        Dim SuperTabLinearGradientColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim SuperTabItemColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabItemColorTable()
        Dim SuperTabColorStates3 As DevComponents.DotNetBar.Rendering.SuperTabColorStates = New DevComponents.DotNetBar.Rendering.SuperTabColorStates()
        Dim SuperTabItemStateColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable = New DevComponents.DotNetBar.Rendering.SuperTabItemStateColorTable()
        Dim SuperTabLinearGradientColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chart_variance = New Aegis.BreakTonnagesBarChart()
        Me.tab_chart_by_variance = New DevComponents.DotNetBar.SuperTabItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.panel_right = New DevComponents.DotNetBar.PanelEx()
        Me.ExpandablePanel2 = New DevComponents.DotNetBar.ExpandablePanel()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.CircleOverlapFigure1 = New Aegis.CircleOverlapFigure()
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX()
        Me.dui_break_radius = New CalteNor.DoubleUnitInput3()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.VariationValuesGrid = New Aegis.StrengthVariationGrid()
        Me.tab_results = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel3 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chart_break_extent = New Aegis.BreakTonnagesBarChart()
        Me.tab_chart_by_extent = New DevComponents.DotNetBar.SuperTabItem()
        Me.panel_data = New DevComponents.DotNetBar.PanelEx()
        Me.panel_comments = New DevComponents.DotNetBar.PanelEx()
        Me.textbox_comments = New CalteNor.EnhancedRichTextbox()
        Me.lbl_comments_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_calculated_unit_charge_values = New DevComponents.DotNetBar.PanelEx()
        Me.dui_impulse_force = New CalteNor.DoubleUnitInput3()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.dui_internal_surface_area = New CalteNor.DoubleUnitInput3()
        Me.dui_unit_charge_energy = New CalteNor.DoubleUnitInput3()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.dui_time_to_free_face = New CalteNor.DoubleUnitInput3()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.dui_unit_charge_weight = New CalteNor.DoubleUnitInput3()
        Me.dui_unit_charge_length = New CalteNor.DoubleUnitInput3()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.dui_unit_charge_volume = New CalteNor.DoubleUnitInput3()
        Me.lbl_unit_charge_calculated_values_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_calculated_values = New DevComponents.DotNetBar.PanelEx()
        Me.Label17 = New DevComponents.DotNetBar.LabelX()
        Me.dui_thermochemical_pressure = New CalteNor.DoubleUnitInput3()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.dui_explosive_detonation_pressure = New CalteNor.DoubleUnitInput3()
        Me.lbl_calculated_values_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_rock_properties = New DevComponents.DotNetBar.PanelEx()
        Me.Label1 = New DevComponents.DotNetBar.LabelX()
        Me.dui_dynamic_compressive_strength = New CalteNor.DoubleUnitInput3()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.dui_pwave = New CalteNor.DoubleUnitInput3()
        Me.dui_swave = New CalteNor.DoubleUnitInput3()
        Me.ODenLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.dui_crack_velocity = New CalteNor.DoubleUnitInput3()
        Me.Label3 = New DevComponents.DotNetBar.LabelX()
        Me.PWaveLabel = New DevComponents.DotNetBar.LabelX()
        Me.dui_dynamic_tensile_strength = New CalteNor.DoubleUnitInput3()
        Me.dui_rock_density = New CalteNor.DoubleUnitInput3()
        Me.panel_scs = New DevComponents.DotNetBar.PanelEx()
        Me.Label4 = New DevComponents.DotNetBar.LabelX()
        Me.dui_static_compressive_strength = New CalteNor.DoubleUnitInput3()
        Me.panel_sts = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_error_sts = New DevComponents.DotNetBar.LabelX()
        Me.Label2 = New DevComponents.DotNetBar.LabelX()
        Me.dui_static_tensile_strength = New CalteNor.DoubleUnitInput3()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_error_rock = New DevComponents.DotNetBar.LabelX()
        Me.btn_open_rock = New Aegis.OpenRockDatabaseButton()
        Me.Label18 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_rock = New Aegis.RockComboBox()
        Me.lbl_rock_parameters_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_other_explosive_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.Label10 = New DevComponents.DotNetBar.LabelX()
        Me.dui_bulk_internal_energy = New CalteNor.DoubleUnitInput3()
        Me.Label6 = New DevComponents.DotNetBar.LabelX()
        Me.Label8 = New DevComponents.DotNetBar.LabelX()
        Me.dui_detonation_velocity = New CalteNor.DoubleUnitInput3()
        Me.LabelX37 = New DevComponents.DotNetBar.LabelX()
        Me.dui_explosive_density = New CalteNor.DoubleUnitInput3()
        Me.dui_vod_at_mid_range_diameter = New CalteNor.DoubleUnitInput3()
        Me.dui_ideal_vod = New CalteNor.DoubleUnitInput3()
        Me.panel_explosive_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.dui_charge_diameter = New CalteNor.DoubleUnitInput3()
        Me.Label12 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_open_explosive_calculator = New Aegis.OpenLoadedExplosiveCalculatorButton()
        Me.lbl_error_explosive = New DevComponents.DotNetBar.LabelX()
        Me.Label5 = New DevComponents.DotNetBar.LabelX()
        Me.btn_open_explosive = New Aegis.OpenExplosiveDatabaseButton()
        Me.cbo_explosive = New Aegis.ExplosiveComboBox()
        Me.lbl_explosive_parameters_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.dui_hole_spacing_overlap = New CalteNor.DoubleUnitInput3()
        Me.cbo_strength_values = New Aegis.FitVariationComboBox()
        Me.dui_burden_overlap = New CalteNor.DoubleUnitInput3()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.panel_current_pattern = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_sb_error = New DevComponents.DotNetBar.LabelX()
        Me.dui_current_pattern_sb_ratio = New CalteNor.DoubleUnitInput3()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.dui_spacing = New CalteNor.DoubleUnitInput3()
        Me.dui_burden = New CalteNor.DoubleUnitInput3()
        Me.panel_hole_diameter = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_error_hole_diameter = New DevComponents.DotNetBar.LabelX()
        Me.dui_hole_diameter = New CalteNor.DoubleUnitInput3()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_current_pattern_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_info = New DevComponents.DotNetBar.PanelEx()
        Me.panel_title = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_show_details = New DevComponents.DotNetBar.LabelX()
        Me.lbl_title = New DevComponents.DotNetBar.LabelX()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_options = New Aegis.SmallSettingsMenuButtonItemWithBasicControlUnitSelection()
        Me.btn_copy = New Aegis.SmallCopyMenuButtonItem()
        Me.btn_export_to_file = New Aegis.SmallExportToFileButtonItem()
        Me.btn_clear_all = New Aegis.SmallClearButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.btn_show_additional_values = New Aegis.SmallShowDetailsButtonItem()
        Me.btn_help = New Aegis.SmallHelpButtonItem()
        Me.SuperTabControlPanel2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.panel_right.SuspendLayout()
        Me.ExpandablePanel2.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.SuperTabControlPanel1.SuspendLayout()
        Me.SuperTabControlPanel3.SuspendLayout()
        Me.panel_data.SuspendLayout()
        Me.panel_comments.SuspendLayout()
        Me.panel_calculated_unit_charge_values.SuspendLayout()
        Me.panel_calculated_values.SuspendLayout()
        Me.panel_rock_properties.SuspendLayout()
        Me.panel_scs.SuspendLayout()
        Me.panel_sts.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.panel_other_explosive_parameters.SuspendLayout()
        Me.panel_explosive_parameters.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx4.SuspendLayout()
        Me.panel_current_pattern.SuspendLayout()
        Me.panel_hole_diameter.SuspendLayout()
        Me.panel_info.SuspendLayout()
        Me.panel_title.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'SuperTabControlPanel2
        '
        Me.SuperTabControlPanel2.Controls.Add(Me.chart_variance)
        resources.ApplyResources(Me.SuperTabControlPanel2, "SuperTabControlPanel2")
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        Me.SuperTabControlPanel2.TabItem = Me.tab_chart_by_variance
        '
        'chart_variance
        '
        resources.ApplyResources(Me.chart_variance, "chart_variance")
        Me.chart_variance.BackColor = System.Drawing.Color.Transparent
        Me.chart_variance.DisplayBaseUnits = True
        Me.chart_variance.Name = "chart_variance"
        '
        'tab_chart_by_variance
        '
        Me.tab_chart_by_variance.AttachedControl = Me.SuperTabControlPanel2
        Me.tab_chart_by_variance.GlobalItem = False
        Me.tab_chart_by_variance.Image = Global.Aegis.My.Resources.Resources.charts_16x16
        Me.tab_chart_by_variance.Name = "tab_chart_by_variance"
        SuperTabLinearGradientColorTable1.AdaptiveGradient = New System.Nullable(Of Boolean)(True)
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Transparent}
        SuperTabItemStateColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabItemStateColorTable1.InnerBorder = System.Drawing.Color.DimGray
        SuperTabItemStateColorTable1.OuterBorder = System.Drawing.Color.Gainsboro
        SuperTabColorStates1.Normal = SuperTabItemStateColorTable1
        SuperTabItemColorTable1.Default = SuperTabColorStates1
        Me.tab_chart_by_variance.TabColor = SuperTabItemColorTable1
        resources.ApplyResources(Me.tab_chart_by_variance, "tab_chart_by_variance")
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.PanelEx1.Controls.Add(Me.panel_right)
        Me.PanelEx1.Controls.Add(Me.panel_data)
        Me.PanelEx1.Controls.Add(Me.Bar1)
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
        'panel_right
        '
        resources.ApplyResources(Me.panel_right, "panel_right")
        Me.panel_right.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_right.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_right.Controls.Add(Me.ExpandablePanel2)
        Me.panel_right.Controls.Add(Me.SuperTabControl1)
        Me.panel_right.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_right.Name = "panel_right"
        Me.panel_right.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_right.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_right.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_right.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panel_right.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_right.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Left
        Me.panel_right.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_right.Style.GradientAngle = 90
        '
        'ExpandablePanel2
        '
        resources.ApplyResources(Me.ExpandablePanel2, "ExpandablePanel2")
        Me.ExpandablePanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.ExpandablePanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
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
        Me.ExpandablePanel2.TabStop = True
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
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.PanelEx5.Controls.Add(Me.CircleOverlapFigure1)
        Me.PanelEx5.Controls.Add(Me.LabelX22)
        Me.PanelEx5.Controls.Add(Me.dui_break_radius)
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
        'CircleOverlapFigure1
        '
        Me.CircleOverlapFigure1.BurdenOverlap = 0.0R
        Me.CircleOverlapFigure1.DisplayedDigits = 2
        Me.CircleOverlapFigure1.DisplayTrailingZeros = True
        resources.ApplyResources(Me.CircleOverlapFigure1, "CircleOverlapFigure1")
        Me.CircleOverlapFigure1.Name = "CircleOverlapFigure1"
        Me.CircleOverlapFigure1.SpacingOverlap = 0.0R
        Me.CircleOverlapFigure1.TabStop = False
        Me.CircleOverlapFigure1.TrueBurden = 1.0R
        Me.CircleOverlapFigure1.TrueRadius = 1.0R
        Me.CircleOverlapFigure1.TrueSpacing = 0.0R
        '
        'LabelX22
        '
        Me.LabelX22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX22.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX22, "LabelX22")
        Me.LabelX22.Name = "LabelX22"
        Me.LabelX22.PaddingTop = 5
        Me.LabelX22.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'dui_break_radius
        '
        Me.dui_break_radius.BackColor = System.Drawing.Color.Transparent
        Me.dui_break_radius.isInfinityDisplayed = False
        Me.dui_break_radius.IsInputReadOnly = True
        Me.dui_break_radius.isNaNDisplayed = False
        Me.dui_break_radius.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_break_radius, "dui_break_radius")
        Me.dui_break_radius.MinBaseValue = 0.0R
        Me.dui_break_radius.Name = "dui_break_radius"
        Me.dui_break_radius.DisplayedDigits = 0
        Me.dui_break_radius.PushButtonEnabled = True
        Me.dui_break_radius.PushButtonImage = Nothing
        Me.dui_break_radius.TabStop = False
        '
        'SuperTabControl1
        '
        Me.SuperTabControl1.ControlBox.Category = resources.GetString("SuperTabControl1.ControlBox.Category")
        Me.SuperTabControl1.ControlBox.CloseBox.Category = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Category")
        Me.SuperTabControl1.ControlBox.CloseBox.Description = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Description")
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        Me.SuperTabControl1.ControlBox.Description = resources.GetString("SuperTabControl1.ControlBox.Description")
        Me.SuperTabControl1.ControlBox.MenuBox.Category = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Category")
        Me.SuperTabControl1.ControlBox.MenuBox.Description = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Description")
        Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl1.ControlBox.Name = ""
        Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel1)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel2)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel3)
        resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = False
        Me.SuperTabControl1.SelectedTabIndex = 0
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_results, Me.tab_chart_by_variance, Me.tab_chart_by_extent})
        Me.SuperTabControl1.TabStop = False
        Me.SuperTabControl1.TextAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        '
        'SuperTabControlPanel1
        '
        Me.SuperTabControlPanel1.Controls.Add(Me.VariationValuesGrid)
        resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        Me.SuperTabControlPanel1.TabItem = Me.tab_results
        '
        'VariationValuesGrid
        '
        StrengthVariationGridController1.DisplayBaseUnits = False
        StrengthVariationGridController1.DisplayedDigits = 2
        StrengthVariationGridController1.DisplayTrailingZeros = True
        StrengthVariationGridController1.DisplayUnitSelector = False
        Me.VariationValuesGrid.Controller = StrengthVariationGridController1
        Me.VariationValuesGrid.DisplayBaseUnits = False
        Me.VariationValuesGrid.DisplayedDigits = 2
        Me.VariationValuesGrid.DisplayTrailingZeros = True
        Me.VariationValuesGrid.DisplayUnitSelector = False
        resources.ApplyResources(Me.VariationValuesGrid, "VariationValuesGrid")
        Me.VariationValuesGrid.MainTitle = ""
        Me.VariationValuesGrid.MaxNumberOfGroups = 4
        Me.VariationValuesGrid.Name = "VariationValuesGrid"
        Me.VariationValuesGrid.PreventNonNumericPaste = False
        Me.VariationValuesGrid.RetainEmptyEntries = False
        Me.VariationValuesGrid.TabStop = False
        Me.VariationValuesGrid.Title = Nothing
        '
        'tab_results
        '
        Me.tab_results.AttachedControl = Me.SuperTabControlPanel1
        Me.tab_results.GlobalItem = False
        Me.tab_results.Image = Global.Aegis.My.Resources.Resources.table_16x16
        Me.tab_results.Name = "tab_results"
        SuperTabLinearGradientColorTable2.AdaptiveGradient = New System.Nullable(Of Boolean)(True)
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Transparent}
        SuperTabItemStateColorTable2.Background = SuperTabLinearGradientColorTable2
        SuperTabItemStateColorTable2.InnerBorder = System.Drawing.Color.DimGray
        SuperTabItemStateColorTable2.OuterBorder = System.Drawing.Color.Gainsboro
        SuperTabColorStates2.Normal = SuperTabItemStateColorTable2
        SuperTabItemColorTable2.Default = SuperTabColorStates2
        Me.tab_results.TabColor = SuperTabItemColorTable2
        resources.ApplyResources(Me.tab_results, "tab_results")
        '
        'SuperTabControlPanel3
        '
        Me.SuperTabControlPanel3.Controls.Add(Me.chart_break_extent)
        resources.ApplyResources(Me.SuperTabControlPanel3, "SuperTabControlPanel3")
        Me.SuperTabControlPanel3.Name = "SuperTabControlPanel3"
        Me.SuperTabControlPanel3.TabItem = Me.tab_chart_by_extent
        '
        'chart_break_extent
        '
        resources.ApplyResources(Me.chart_break_extent, "chart_break_extent")
        Me.chart_break_extent.BackColor = System.Drawing.Color.Transparent
        Me.chart_break_extent.DisplayBaseUnits = True
        Me.chart_break_extent.Name = "chart_break_extent"
        '
        'tab_chart_by_extent
        '
        Me.tab_chart_by_extent.AttachedControl = Me.SuperTabControlPanel3
        Me.tab_chart_by_extent.GlobalItem = False
        Me.tab_chart_by_extent.Image = Global.Aegis.My.Resources.Resources.charts_16x16
        Me.tab_chart_by_extent.Name = "tab_chart_by_extent"
        SuperTabLinearGradientColorTable3.AdaptiveGradient = New System.Nullable(Of Boolean)(True)
        SuperTabLinearGradientColorTable3.Colors = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.Transparent}
        SuperTabItemStateColorTable3.Background = SuperTabLinearGradientColorTable3
        SuperTabItemStateColorTable3.InnerBorder = System.Drawing.Color.DimGray
        SuperTabItemStateColorTable3.OuterBorder = System.Drawing.Color.Gainsboro
        SuperTabColorStates3.Normal = SuperTabItemStateColorTable3
        SuperTabItemColorTable3.Default = SuperTabColorStates3
        Me.tab_chart_by_extent.TabColor = SuperTabItemColorTable3
        resources.ApplyResources(Me.tab_chart_by_extent, "tab_chart_by_extent")
        '
        'panel_data
        '
        resources.ApplyResources(Me.panel_data, "panel_data")
        Me.panel_data.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_data.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_data.Controls.Add(Me.panel_comments)
        Me.panel_data.Controls.Add(Me.lbl_comments_sub_heading)
        Me.panel_data.Controls.Add(Me.panel_calculated_unit_charge_values)
        Me.panel_data.Controls.Add(Me.lbl_unit_charge_calculated_values_sub_heading)
        Me.panel_data.Controls.Add(Me.panel_calculated_values)
        Me.panel_data.Controls.Add(Me.lbl_calculated_values_sub_heading)
        Me.panel_data.Controls.Add(Me.panel_rock_properties)
        Me.panel_data.Controls.Add(Me.panel_scs)
        Me.panel_data.Controls.Add(Me.panel_sts)
        Me.panel_data.Controls.Add(Me.PanelEx2)
        Me.panel_data.Controls.Add(Me.lbl_rock_parameters_sub_heading)
        Me.panel_data.Controls.Add(Me.panel_other_explosive_parameters)
        Me.panel_data.Controls.Add(Me.panel_explosive_parameters)
        Me.panel_data.Controls.Add(Me.PanelEx3)
        Me.panel_data.Controls.Add(Me.lbl_explosive_parameters_sub_heading)
        Me.panel_data.Controls.Add(Me.PanelEx4)
        Me.panel_data.Controls.Add(Me.panel_current_pattern)
        Me.panel_data.Controls.Add(Me.panel_hole_diameter)
        Me.panel_data.Controls.Add(Me.lbl_current_pattern_sub_heading)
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
        Me.panel_comments.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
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
        Me.textbox_comments.BackgroundStyle.Class = "RichTextBoxControlBorder"
        Me.textbox_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.textbox_comments, "textbox_comments")
        Me.textbox_comments.Name = "textbox_comments"
        Me.textbox_comments.RichText = resources.GetString("textbox_comments.RichText")
        Me.textbox_comments.Rtf = resources.GetString("textbox_comments.Rtf")
        '
        'lbl_comments_sub_heading
        '
        resources.ApplyResources(Me.lbl_comments_sub_heading, "lbl_comments_sub_heading")
        Me.lbl_comments_sub_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_comments_sub_heading.Name = "lbl_comments_sub_heading"
        Me.lbl_comments_sub_heading.PaddingBottom = 5
        Me.lbl_comments_sub_heading.PaddingLeft = 18
        Me.lbl_comments_sub_heading.PaddingRight = 20
        Me.lbl_comments_sub_heading.PaddingTop = 15
        Me.lbl_comments_sub_heading.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_calculated_unit_charge_values
        '
        resources.ApplyResources(Me.panel_calculated_unit_charge_values, "panel_calculated_unit_charge_values")
        Me.panel_calculated_unit_charge_values.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_calculated_unit_charge_values.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.dui_impulse_force)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.LabelX21)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.LabelX13)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.dui_internal_surface_area)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.dui_unit_charge_energy)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.LabelX3)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.LabelX11)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.dui_time_to_free_face)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.LabelX6)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.LabelX4)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.dui_unit_charge_weight)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.dui_unit_charge_length)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.LabelX10)
        Me.panel_calculated_unit_charge_values.Controls.Add(Me.dui_unit_charge_volume)
        Me.panel_calculated_unit_charge_values.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_calculated_unit_charge_values.Name = "panel_calculated_unit_charge_values"
        Me.panel_calculated_unit_charge_values.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_calculated_unit_charge_values.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_calculated_unit_charge_values.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_calculated_unit_charge_values.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_calculated_unit_charge_values.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_calculated_unit_charge_values.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_calculated_unit_charge_values.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_calculated_unit_charge_values.Style.GradientAngle = 90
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
        Me.dui_impulse_force.DisplayedDigits = 0
        Me.dui_impulse_force.PushButtonEnabled = True
        Me.dui_impulse_force.PushButtonImage = Nothing
        Me.dui_impulse_force.TabStop = False
        Me.dui_impulse_force.WidthOfUnitSelector = 56
        '
        'LabelX21
        '
        resources.ApplyResources(Me.LabelX21, "LabelX21")
        Me.LabelX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX21.Name = "LabelX21"
        '
        'LabelX13
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.WordWrap = True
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
        Me.dui_internal_surface_area.DisplayedDigits = 0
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
        Me.dui_unit_charge_energy.DisplayedDigits = 0
        Me.dui_unit_charge_energy.PushButtonEnabled = True
        Me.dui_unit_charge_energy.PushButtonImage = Nothing
        Me.dui_unit_charge_energy.TabStop = False
        Me.dui_unit_charge_energy.WidthOfUnitSelector = 56
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX3.Name = "LabelX3"
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX11.Name = "LabelX11"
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
        Me.dui_time_to_free_face.DisplayedDigits = 0
        Me.dui_time_to_free_face.PushButtonEnabled = True
        Me.dui_time_to_free_face.PushButtonImage = Nothing
        Me.dui_time_to_free_face.TabStop = False
        Me.dui_time_to_free_face.WidthOfUnitSelector = 56
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX6.Name = "LabelX6"
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX4.Name = "LabelX4"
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
        Me.dui_unit_charge_weight.DisplayedDigits = 0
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
        Me.dui_unit_charge_length.DisplayedDigits = 0
        Me.dui_unit_charge_length.PushButtonEnabled = True
        Me.dui_unit_charge_length.PushButtonImage = Nothing
        Me.dui_unit_charge_length.TabStop = False
        Me.dui_unit_charge_length.WidthOfUnitSelector = 56
        '
        'LabelX10
        '
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX10.Name = "LabelX10"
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
        Me.dui_unit_charge_volume.DisplayedDigits = 0
        Me.dui_unit_charge_volume.PushButtonEnabled = True
        Me.dui_unit_charge_volume.PushButtonImage = Nothing
        Me.dui_unit_charge_volume.TabStop = False
        Me.dui_unit_charge_volume.WidthOfUnitSelector = 56
        '
        'lbl_unit_charge_calculated_values_sub_heading
        '
        resources.ApplyResources(Me.lbl_unit_charge_calculated_values_sub_heading, "lbl_unit_charge_calculated_values_sub_heading")
        Me.lbl_unit_charge_calculated_values_sub_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_unit_charge_calculated_values_sub_heading.Name = "lbl_unit_charge_calculated_values_sub_heading"
        Me.lbl_unit_charge_calculated_values_sub_heading.PaddingBottom = 5
        Me.lbl_unit_charge_calculated_values_sub_heading.PaddingLeft = 18
        Me.lbl_unit_charge_calculated_values_sub_heading.PaddingRight = 20
        Me.lbl_unit_charge_calculated_values_sub_heading.PaddingTop = 15
        Me.lbl_unit_charge_calculated_values_sub_heading.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_calculated_values
        '
        resources.ApplyResources(Me.panel_calculated_values, "panel_calculated_values")
        Me.panel_calculated_values.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_calculated_values.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_calculated_values.Controls.Add(Me.Label17)
        Me.panel_calculated_values.Controls.Add(Me.dui_thermochemical_pressure)
        Me.panel_calculated_values.Controls.Add(Me.LabelX15)
        Me.panel_calculated_values.Controls.Add(Me.dui_explosive_detonation_pressure)
        Me.panel_calculated_values.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_calculated_values.Name = "panel_calculated_values"
        Me.panel_calculated_values.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_calculated_values.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_calculated_values.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_calculated_values.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_calculated_values.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_calculated_values.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_calculated_values.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_calculated_values.Style.GradientAngle = 90
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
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
        Me.dui_thermochemical_pressure.DisplayedDigits = 0
        Me.dui_thermochemical_pressure.PushButtonEnabled = True
        Me.dui_thermochemical_pressure.PushButtonImage = Nothing
        Me.dui_thermochemical_pressure.TabStop = False
        Me.dui_thermochemical_pressure.WidthOfUnitSelector = 56
        '
        'LabelX15
        '
        resources.ApplyResources(Me.LabelX15, "LabelX15")
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX15.Name = "LabelX15"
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
        Me.dui_explosive_detonation_pressure.DisplayedDigits = 0
        Me.dui_explosive_detonation_pressure.PushButtonEnabled = True
        Me.dui_explosive_detonation_pressure.PushButtonImage = Nothing
        Me.dui_explosive_detonation_pressure.TabStop = False
        Me.dui_explosive_detonation_pressure.WidthOfUnitSelector = 56
        '
        'lbl_calculated_values_sub_heading
        '
        resources.ApplyResources(Me.lbl_calculated_values_sub_heading, "lbl_calculated_values_sub_heading")
        Me.lbl_calculated_values_sub_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_calculated_values_sub_heading.Name = "lbl_calculated_values_sub_heading"
        Me.lbl_calculated_values_sub_heading.PaddingBottom = 5
        Me.lbl_calculated_values_sub_heading.PaddingLeft = 18
        Me.lbl_calculated_values_sub_heading.PaddingRight = 20
        Me.lbl_calculated_values_sub_heading.PaddingTop = 15
        Me.lbl_calculated_values_sub_heading.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_rock_properties
        '
        resources.ApplyResources(Me.panel_rock_properties, "panel_rock_properties")
        Me.panel_rock_properties.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_rock_properties.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_rock_properties.Controls.Add(Me.Label1)
        Me.panel_rock_properties.Controls.Add(Me.dui_dynamic_compressive_strength)
        Me.panel_rock_properties.Controls.Add(Me.LabelX9)
        Me.panel_rock_properties.Controls.Add(Me.dui_pwave)
        Me.panel_rock_properties.Controls.Add(Me.dui_swave)
        Me.panel_rock_properties.Controls.Add(Me.ODenLabel)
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
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        Me.dui_dynamic_compressive_strength.DisplayedDigits = 0
        Me.dui_dynamic_compressive_strength.PushButtonEnabled = True
        Me.dui_dynamic_compressive_strength.PushButtonImage = Nothing
        Me.dui_dynamic_compressive_strength.TabStop = False
        Me.dui_dynamic_compressive_strength.WidthOfUnitSelector = 56
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        Me.dui_pwave.DisplayedDigits = 0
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
        Me.dui_swave.DisplayedDigits = 0
        Me.dui_swave.PushButtonEnabled = True
        Me.dui_swave.PushButtonImage = Nothing
        Me.dui_swave.TabStop = False
        Me.dui_swave.WidthOfUnitSelector = 56
        '
        'ODenLabel
        '
        resources.ApplyResources(Me.ODenLabel, "ODenLabel")
        Me.ODenLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ODenLabel.Name = "ODenLabel"
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        Me.dui_crack_velocity.DisplayedDigits = 3
        Me.dui_crack_velocity.PushButtonEnabled = True
        Me.dui_crack_velocity.PushButtonImage = Nothing
        Me.dui_crack_velocity.TabStop = False
        Me.dui_crack_velocity.WidthOfUnitSelector = 56
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label3.Name = "Label3"
        '
        'PWaveLabel
        '
        resources.ApplyResources(Me.PWaveLabel, "PWaveLabel")
        Me.PWaveLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        Me.dui_dynamic_tensile_strength.DisplayedDigits = 0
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
        Me.dui_rock_density.DisplayedDigits = 3
        Me.dui_rock_density.PushButtonEnabled = True
        Me.dui_rock_density.PushButtonImage = Nothing
        Me.dui_rock_density.TabStop = False
        Me.dui_rock_density.WidthOfUnitSelector = 56
        '
        'panel_scs
        '
        resources.ApplyResources(Me.panel_scs, "panel_scs")
        Me.panel_scs.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_scs.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_scs.Controls.Add(Me.Label4)
        Me.panel_scs.Controls.Add(Me.dui_static_compressive_strength)
        Me.panel_scs.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_scs.Name = "panel_scs"
        Me.panel_scs.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_scs.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_scs.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_scs.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_scs.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_scs.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_scs.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_scs.Style.GradientAngle = 90
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label4.Name = "Label4"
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
        Me.dui_static_compressive_strength.DisplayedDigits = 0
        Me.dui_static_compressive_strength.PushButtonEnabled = True
        Me.dui_static_compressive_strength.PushButtonImage = CType(resources.GetObject("dui_static_compressive_strength.PushButtonImage"), System.Drawing.Image)
        Me.dui_static_compressive_strength.ShowRequiredInputHighlight = True
        Me.dui_static_compressive_strength.TabStop = False
        Me.dui_static_compressive_strength.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Zero
        Me.dui_static_compressive_strength.WidthOfUnitSelector = 56
        '
        'panel_sts
        '
        resources.ApplyResources(Me.panel_sts, "panel_sts")
        Me.panel_sts.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_sts.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_sts.Controls.Add(Me.lbl_error_sts)
        Me.panel_sts.Controls.Add(Me.Label2)
        Me.panel_sts.Controls.Add(Me.dui_static_tensile_strength)
        Me.panel_sts.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_sts.Name = "panel_sts"
        Me.panel_sts.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_sts.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_sts.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_sts.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_sts.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_sts.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_sts.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_sts.Style.GradientAngle = 90
        '
        'lbl_error_sts
        '
        resources.ApplyResources(Me.lbl_error_sts, "lbl_error_sts")
        Me.lbl_error_sts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_error_sts.ForeColor = System.Drawing.Color.Red
        Me.lbl_error_sts.Name = "lbl_error_sts"
        Me.lbl_error_sts.PaddingTop = 2
        Me.lbl_error_sts.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_error_sts.WordWrap = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label2.Name = "Label2"
        '
        'dui_static_tensile_strength
        '
        Me.dui_static_tensile_strength.BackColor = System.Drawing.Color.Transparent
        Me.dui_static_tensile_strength.isInfinityDisplayed = False
        resources.ApplyResources(Me.dui_static_tensile_strength, "dui_static_tensile_strength")
        Me.dui_static_tensile_strength.MinBaseValue = 0.0R
        Me.dui_static_tensile_strength.Name = "dui_static_tensile_strength"
        Me.dui_static_tensile_strength.NumberOfSignificantDigits = 0
        Me.dui_static_tensile_strength.PushButtonEnabled = True
        Me.dui_static_tensile_strength.ShowPushButton = True
        Me.dui_static_tensile_strength.ShowRequiredInputHighlight = True
        Me.dui_static_tensile_strength.TabStop = False
        Me.dui_static_tensile_strength.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Zero
        Me.dui_static_tensile_strength.WidthOfUnitSelector = 56
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.PanelEx2.Controls.Add(Me.lbl_error_rock)
        Me.PanelEx2.Controls.Add(Me.btn_open_rock)
        Me.PanelEx2.Controls.Add(Me.Label18)
        Me.PanelEx2.Controls.Add(Me.cbo_rock)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'lbl_error_rock
        '
        resources.ApplyResources(Me.lbl_error_rock, "lbl_error_rock")
        Me.lbl_error_rock.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_error_rock.ForeColor = System.Drawing.Color.Red
        Me.lbl_error_rock.Name = "lbl_error_rock"
        Me.lbl_error_rock.PaddingTop = 2
        Me.lbl_error_rock.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_error_rock.WordWrap = True
        '
        'btn_open_rock
        '
        resources.ApplyResources(Me.btn_open_rock, "btn_open_rock")
        Me.btn_open_rock.Name = "btn_open_rock"
        Me.btn_open_rock.TabStop = False
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label18.Name = "Label18"
        '
        'cbo_rock
        '
        Me.cbo_rock.DisplayBaseUnits = True
        Me.cbo_rock.DisplayMember = "Text"
        Me.cbo_rock.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_rock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_rock.FocusHighlightColor = System.Drawing.Color.Transparent
        Me.cbo_rock.ForeColor = System.Drawing.Color.Black
        Me.cbo_rock.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_rock, "cbo_rock")
        Me.cbo_rock.Name = "cbo_rock"
        Me.cbo_rock.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.cbo_rock.UseCustomBackColor = True
        '
        'lbl_rock_parameters_sub_heading
        '
        resources.ApplyResources(Me.lbl_rock_parameters_sub_heading, "lbl_rock_parameters_sub_heading")
        Me.lbl_rock_parameters_sub_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_rock_parameters_sub_heading.Name = "lbl_rock_parameters_sub_heading"
        Me.lbl_rock_parameters_sub_heading.PaddingBottom = 2
        Me.lbl_rock_parameters_sub_heading.PaddingLeft = 18
        Me.lbl_rock_parameters_sub_heading.PaddingRight = 20
        Me.lbl_rock_parameters_sub_heading.PaddingTop = 15
        Me.lbl_rock_parameters_sub_heading.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_other_explosive_parameters
        '
        resources.ApplyResources(Me.panel_other_explosive_parameters, "panel_other_explosive_parameters")
        Me.panel_other_explosive_parameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_other_explosive_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_other_explosive_parameters.Controls.Add(Me.LabelX8)
        Me.panel_other_explosive_parameters.Controls.Add(Me.Label10)
        Me.panel_other_explosive_parameters.Controls.Add(Me.dui_bulk_internal_energy)
        Me.panel_other_explosive_parameters.Controls.Add(Me.Label6)
        Me.panel_other_explosive_parameters.Controls.Add(Me.Label8)
        Me.panel_other_explosive_parameters.Controls.Add(Me.dui_detonation_velocity)
        Me.panel_other_explosive_parameters.Controls.Add(Me.LabelX37)
        Me.panel_other_explosive_parameters.Controls.Add(Me.dui_explosive_density)
        Me.panel_other_explosive_parameters.Controls.Add(Me.dui_vod_at_mid_range_diameter)
        Me.panel_other_explosive_parameters.Controls.Add(Me.dui_ideal_vod)
        Me.panel_other_explosive_parameters.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_other_explosive_parameters.Name = "panel_other_explosive_parameters"
        Me.panel_other_explosive_parameters.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_other_explosive_parameters.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_other_explosive_parameters.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_other_explosive_parameters.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_other_explosive_parameters.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_other_explosive_parameters.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_other_explosive_parameters.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_other_explosive_parameters.Style.GradientAngle = 90
        '
        'LabelX8
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.WordWrap = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label10.Name = "Label10"
        '
        'dui_bulk_internal_energy
        '
        Me.dui_bulk_internal_energy.BackColor = System.Drawing.Color.Transparent
        Me.dui_bulk_internal_energy.isInfinityDisplayed = False
        Me.dui_bulk_internal_energy.IsInputReadOnly = True
        Me.dui_bulk_internal_energy.isNaNDisplayed = False
        Me.dui_bulk_internal_energy.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_bulk_internal_energy, "dui_bulk_internal_energy")
        Me.dui_bulk_internal_energy.Name = "dui_bulk_internal_energy"
        Me.dui_bulk_internal_energy.DisplayedDigits = 0
        Me.dui_bulk_internal_energy.PushButtonEnabled = True
        Me.dui_bulk_internal_energy.PushButtonImage = Nothing
        Me.dui_bulk_internal_energy.TabStop = False
        Me.dui_bulk_internal_energy.WidthOfUnitSelector = 56
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label6.Name = "Label6"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label8.Name = "Label8"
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
        Me.dui_detonation_velocity.DisplayedDigits = 0
        Me.dui_detonation_velocity.PushButtonEnabled = True
        Me.dui_detonation_velocity.PushButtonImage = Nothing
        Me.dui_detonation_velocity.TabStop = False
        Me.dui_detonation_velocity.WidthOfUnitSelector = 56
        '
        'LabelX37
        '
        resources.ApplyResources(Me.LabelX37, "LabelX37")
        Me.LabelX37.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX37.Name = "LabelX37"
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
        Me.dui_explosive_density.DisplayedDigits = 3
        Me.dui_explosive_density.PushButtonEnabled = True
        Me.dui_explosive_density.PushButtonImage = Nothing
        Me.dui_explosive_density.TabStop = False
        Me.dui_explosive_density.WidthOfUnitSelector = 56
        '
        'dui_vod_at_mid_range_diameter
        '
        Me.dui_vod_at_mid_range_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_vod_at_mid_range_diameter.isInfinityDisplayed = False
        Me.dui_vod_at_mid_range_diameter.IsInputReadOnly = True
        Me.dui_vod_at_mid_range_diameter.isNaNDisplayed = False
        Me.dui_vod_at_mid_range_diameter.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_vod_at_mid_range_diameter, "dui_vod_at_mid_range_diameter")
        Me.dui_vod_at_mid_range_diameter.Name = "dui_vod_at_mid_range_diameter"
        Me.dui_vod_at_mid_range_diameter.DisplayedDigits = 0
        Me.dui_vod_at_mid_range_diameter.PushButtonEnabled = True
        Me.dui_vod_at_mid_range_diameter.PushButtonImage = Nothing
        Me.dui_vod_at_mid_range_diameter.TabStop = False
        Me.dui_vod_at_mid_range_diameter.WidthOfUnitSelector = 56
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
        Me.dui_ideal_vod.DisplayedDigits = 0
        Me.dui_ideal_vod.PushButtonEnabled = True
        Me.dui_ideal_vod.PushButtonImage = Nothing
        Me.dui_ideal_vod.TabStop = False
        Me.dui_ideal_vod.WidthOfUnitSelector = 56
        '
        'panel_explosive_parameters
        '
        resources.ApplyResources(Me.panel_explosive_parameters, "panel_explosive_parameters")
        Me.panel_explosive_parameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_explosive_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_explosive_parameters.Controls.Add(Me.dui_charge_diameter)
        Me.panel_explosive_parameters.Controls.Add(Me.Label12)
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
        'dui_charge_diameter
        '
        Me.dui_charge_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_charge_diameter.isInfinityDisplayed = False
        Me.dui_charge_diameter.IsInputReadOnly = True
        Me.dui_charge_diameter.isNaNDisplayed = False
        Me.dui_charge_diameter.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_charge_diameter, "dui_charge_diameter")
        Me.dui_charge_diameter.Name = "dui_charge_diameter"
        Me.dui_charge_diameter.DisplayedDigits = 3
        Me.dui_charge_diameter.PushButtonEnabled = True
        Me.dui_charge_diameter.PushButtonImage = Nothing
        Me.dui_charge_diameter.TabStop = False
        Me.dui_charge_diameter.WidthOfUnitSelector = 56
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label12.Name = "Label12"
        '
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.PanelEx3.Controls.Add(Me.btn_open_explosive_calculator)
        Me.PanelEx3.Controls.Add(Me.lbl_error_explosive)
        Me.PanelEx3.Controls.Add(Me.Label5)
        Me.PanelEx3.Controls.Add(Me.btn_open_explosive)
        Me.PanelEx3.Controls.Add(Me.cbo_explosive)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'btn_open_explosive_calculator
        '
        resources.ApplyResources(Me.btn_open_explosive_calculator, "btn_open_explosive_calculator")
        Me.btn_open_explosive_calculator.Name = "btn_open_explosive_calculator"
        Me.btn_open_explosive_calculator.TabStop = False
        '
        'lbl_error_explosive
        '
        resources.ApplyResources(Me.lbl_error_explosive, "lbl_error_explosive")
        Me.lbl_error_explosive.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_error_explosive.ForeColor = System.Drawing.Color.Red
        Me.lbl_error_explosive.Name = "lbl_error_explosive"
        Me.lbl_error_explosive.PaddingTop = 2
        Me.lbl_error_explosive.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_error_explosive.WordWrap = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label5.Name = "Label5"
        '
        'btn_open_explosive
        '
        resources.ApplyResources(Me.btn_open_explosive, "btn_open_explosive")
        Me.btn_open_explosive.Name = "btn_open_explosive"
        Me.btn_open_explosive.TabStop = False
        '
        'cbo_explosive
        '
        Me.cbo_explosive.DisabledBackColor = System.Drawing.Color.White
        Me.cbo_explosive.DisplayBaseUnits = True
        Me.cbo_explosive.DisplayMember = "Text"
        Me.cbo_explosive.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_explosive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_explosive.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.cbo_explosive.FocusHighlightColor = System.Drawing.Color.Transparent
        Me.cbo_explosive.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_explosive, "cbo_explosive")
        Me.cbo_explosive.Name = "cbo_explosive"
        Me.cbo_explosive.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.cbo_explosive.UseCustomBackColor = True
        '
        'lbl_explosive_parameters_sub_heading
        '
        resources.ApplyResources(Me.lbl_explosive_parameters_sub_heading, "lbl_explosive_parameters_sub_heading")
        Me.lbl_explosive_parameters_sub_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_explosive_parameters_sub_heading.Name = "lbl_explosive_parameters_sub_heading"
        Me.lbl_explosive_parameters_sub_heading.PaddingBottom = 2
        Me.lbl_explosive_parameters_sub_heading.PaddingLeft = 18
        Me.lbl_explosive_parameters_sub_heading.PaddingRight = 20
        Me.lbl_explosive_parameters_sub_heading.PaddingTop = 15
        Me.lbl_explosive_parameters_sub_heading.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'PanelEx4
        '
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.PanelEx4.Controls.Add(Me.LabelX1)
        Me.PanelEx4.Controls.Add(Me.LabelX20)
        Me.PanelEx4.Controls.Add(Me.dui_hole_spacing_overlap)
        Me.PanelEx4.Controls.Add(Me.cbo_strength_values)
        Me.PanelEx4.Controls.Add(Me.dui_burden_overlap)
        Me.PanelEx4.Controls.Add(Me.LabelX18)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx4.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx4.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx4.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'LabelX20
        '
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX20, "LabelX20")
        Me.LabelX20.Name = "LabelX20"
        '
        'dui_hole_spacing_overlap
        '
        Me.dui_hole_spacing_overlap.BackColor = System.Drawing.Color.Transparent
        Me.dui_hole_spacing_overlap.isInfinityDisplayed = False
        Me.dui_hole_spacing_overlap.IsInputReadOnly = True
        Me.dui_hole_spacing_overlap.isNaNDisplayed = False
        resources.ApplyResources(Me.dui_hole_spacing_overlap, "dui_hole_spacing_overlap")
        Me.dui_hole_spacing_overlap.MaxBaseValue = 1.0R
        Me.dui_hole_spacing_overlap.MinBaseValue = 0.0R
        Me.dui_hole_spacing_overlap.Name = "dui_hole_spacing_overlap"
        Me.dui_hole_spacing_overlap.DisplayedDigits = 3
        Me.dui_hole_spacing_overlap.PushButtonEnabled = True
        Me.dui_hole_spacing_overlap.PushButtonImage = Global.Aegis.My.Resources.Resources.edit_input_box_16x16
        Me.dui_hole_spacing_overlap.PushButtonTooltip = "Click to edit Spacing Overlap value"
        Me.dui_hole_spacing_overlap.ShowRequiredInputHighlight = True
        Me.dui_hole_spacing_overlap.WidthOfUnitSelector = 56
        '
        'cbo_strength_values
        '
        Me.cbo_strength_values.DisplayedDigits = 2
        Me.cbo_strength_values.DisplayMember = "Text"
        Me.cbo_strength_values.DisplayTrailingZeros = True
        Me.cbo_strength_values.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_strength_values.DropDownColumns = "3"
        Me.cbo_strength_values.DropDownColumnsHeaders = "Burden|Spacing"
        Me.cbo_strength_values.DropDownHeight = 150
        Me.cbo_strength_values.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_strength_values.DropDownWidth = 300
        resources.ApplyResources(Me.cbo_strength_values, "cbo_strength_values")
        Me.cbo_strength_values.FormattingEnabled = True
        Me.cbo_strength_values.Name = "cbo_strength_values"
        Me.cbo_strength_values.ShowRequriedInput = False
        Me.cbo_strength_values.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.cbo_strength_values.UseCustomBackColor = True
        '
        'dui_burden_overlap
        '
        Me.dui_burden_overlap.BackColor = System.Drawing.Color.Transparent
        Me.dui_burden_overlap.isInfinityDisplayed = False
        Me.dui_burden_overlap.IsInputReadOnly = True
        Me.dui_burden_overlap.isNaNDisplayed = False
        resources.ApplyResources(Me.dui_burden_overlap, "dui_burden_overlap")
        Me.dui_burden_overlap.MaxBaseValue = 1.0R
        Me.dui_burden_overlap.MinBaseValue = 0.0R
        Me.dui_burden_overlap.Name = "dui_burden_overlap"
        Me.dui_burden_overlap.DisplayedDigits = 3
        Me.dui_burden_overlap.PushButtonEnabled = True
        Me.dui_burden_overlap.PushButtonImage = Global.Aegis.My.Resources.Resources.edit_input_box_16x16
        Me.dui_burden_overlap.PushButtonTooltip = "Click to edit Burden Overlap value"
        Me.dui_burden_overlap.ShowRequiredInputHighlight = True
        Me.dui_burden_overlap.WidthOfUnitSelector = 56
        '
        'LabelX18
        '
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX18, "LabelX18")
        Me.LabelX18.Name = "LabelX18"
        '
        'panel_current_pattern
        '
        resources.ApplyResources(Me.panel_current_pattern, "panel_current_pattern")
        Me.panel_current_pattern.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_current_pattern.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_current_pattern.Controls.Add(Me.LabelX16)
        Me.panel_current_pattern.Controls.Add(Me.lbl_sb_error)
        Me.panel_current_pattern.Controls.Add(Me.dui_current_pattern_sb_ratio)
        Me.panel_current_pattern.Controls.Add(Me.LabelX14)
        Me.panel_current_pattern.Controls.Add(Me.LabelX2)
        Me.panel_current_pattern.Controls.Add(Me.dui_spacing)
        Me.panel_current_pattern.Controls.Add(Me.dui_burden)
        Me.panel_current_pattern.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_current_pattern.Name = "panel_current_pattern"
        Me.panel_current_pattern.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_current_pattern.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_current_pattern.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_current_pattern.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_current_pattern.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_current_pattern.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_current_pattern.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_current_pattern.Style.GradientAngle = 90
        '
        'LabelX16
        '
        resources.ApplyResources(Me.LabelX16, "LabelX16")
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX16.Name = "LabelX16"
        '
        'lbl_sb_error
        '
        resources.ApplyResources(Me.lbl_sb_error, "lbl_sb_error")
        Me.lbl_sb_error.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_sb_error.ForeColor = System.Drawing.Color.Red
        Me.lbl_sb_error.Name = "lbl_sb_error"
        Me.lbl_sb_error.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_sb_error.WordWrap = True
        '
        'dui_current_pattern_sb_ratio
        '
        Me.dui_current_pattern_sb_ratio.BackColor = System.Drawing.Color.Transparent
        Me.dui_current_pattern_sb_ratio.isInfinityDisplayed = False
        Me.dui_current_pattern_sb_ratio.IsInputReadOnly = True
        Me.dui_current_pattern_sb_ratio.isNaNDisplayed = False
        Me.dui_current_pattern_sb_ratio.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_current_pattern_sb_ratio, "dui_current_pattern_sb_ratio")
        Me.dui_current_pattern_sb_ratio.Name = "dui_current_pattern_sb_ratio"
        Me.dui_current_pattern_sb_ratio.DisplayedDigits = 3
        Me.dui_current_pattern_sb_ratio.PushButtonEnabled = True
        Me.dui_current_pattern_sb_ratio.PushButtonImage = Nothing
        Me.dui_current_pattern_sb_ratio.TabStop = False
        Me.dui_current_pattern_sb_ratio.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Zero
        Me.dui_current_pattern_sb_ratio.WidthOfUnitSelector = 56
        '
        'LabelX14
        '
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX14.Name = "LabelX14"
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.WordWrap = True
        '
        'dui_spacing
        '
        Me.dui_spacing.BackColor = System.Drawing.Color.Transparent
        Me.dui_spacing.isInfinityDisplayed = False
        Me.dui_spacing.IsInputReadOnly = False
        Me.dui_spacing.isNaNDisplayed = False
        Me.dui_spacing.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_spacing, "dui_spacing")
        Me.dui_spacing.MinBaseValue = 0.0R
        Me.dui_spacing.Name = "dui_spacing"
        Me.dui_spacing.DisplayedDigits = 0
        Me.dui_spacing.PushButtonChecked = True
        Me.dui_spacing.PushButtonEnabled = True
        Me.dui_spacing.PushButtonImage = Global.Aegis.My.Resources.Resources.edit_input_box_16x16
        Me.dui_spacing.PushButtonTooltip = "Allow changing of line spacing from original pattern design"
        Me.dui_spacing.ShowPushButton = True
        Me.dui_spacing.ShowRequiredInputHighlight = True
        Me.dui_spacing.WidthOfUnitSelector = 56
        '
        'dui_burden
        '
        Me.dui_burden.BackColor = System.Drawing.Color.Transparent
        Me.dui_burden.isInfinityDisplayed = False
        Me.dui_burden.IsInputReadOnly = False
        Me.dui_burden.isNaNDisplayed = False
        Me.dui_burden.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_burden, "dui_burden")
        Me.dui_burden.MinBaseValue = 0.0R
        Me.dui_burden.Name = "dui_burden"
        Me.dui_burden.DisplayedDigits = 0
        Me.dui_burden.PushButtonChecked = True
        Me.dui_burden.PushButtonEnabled = True
        Me.dui_burden.PushButtonImage = Global.Aegis.My.Resources.Resources.edit_input_box_16x16
        Me.dui_burden.PushButtonTooltip = "Allow changing of line spacing from original pattern design"
        Me.dui_burden.ShowPushButton = True
        Me.dui_burden.ShowRequiredInputHighlight = True
        Me.dui_burden.WidthOfUnitSelector = 56
        '
        'panel_hole_diameter
        '
        resources.ApplyResources(Me.panel_hole_diameter, "panel_hole_diameter")
        Me.panel_hole_diameter.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_hole_diameter.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_hole_diameter.Controls.Add(Me.lbl_error_hole_diameter)
        Me.panel_hole_diameter.Controls.Add(Me.dui_hole_diameter)
        Me.panel_hole_diameter.Controls.Add(Me.LabelX12)
        Me.panel_hole_diameter.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_hole_diameter.Name = "panel_hole_diameter"
        Me.panel_hole_diameter.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_hole_diameter.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_hole_diameter.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_hole_diameter.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_hole_diameter.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_hole_diameter.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_hole_diameter.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_hole_diameter.Style.GradientAngle = 90
        '
        'lbl_error_hole_diameter
        '
        resources.ApplyResources(Me.lbl_error_hole_diameter, "lbl_error_hole_diameter")
        Me.lbl_error_hole_diameter.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_error_hole_diameter.ForeColor = System.Drawing.Color.Red
        Me.lbl_error_hole_diameter.Name = "lbl_error_hole_diameter"
        Me.lbl_error_hole_diameter.PaddingTop = 2
        Me.lbl_error_hole_diameter.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_error_hole_diameter.WordWrap = True
        '
        'dui_hole_diameter
        '
        Me.dui_hole_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_hole_diameter.isInfinityDisplayed = False
        Me.dui_hole_diameter.IsInputReadOnly = False
        Me.dui_hole_diameter.isNaNDisplayed = False
        Me.dui_hole_diameter.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_hole_diameter, "dui_hole_diameter")
        Me.dui_hole_diameter.Name = "dui_hole_diameter"
        Me.dui_hole_diameter.DisplayedDigits = 3
        Me.dui_hole_diameter.PushButtonEnabled = True
        Me.dui_hole_diameter.PushButtonImage = Nothing
        Me.dui_hole_diameter.ShowRequiredInputHighlight = True
        Me.dui_hole_diameter.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Zero
        Me.dui_hole_diameter.WidthOfUnitSelector = 56
        '
        'LabelX12
        '
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX12.Name = "LabelX12"
        '
        'lbl_current_pattern_sub_heading
        '
        resources.ApplyResources(Me.lbl_current_pattern_sub_heading, "lbl_current_pattern_sub_heading")
        Me.lbl_current_pattern_sub_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_current_pattern_sub_heading.Name = "lbl_current_pattern_sub_heading"
        Me.lbl_current_pattern_sub_heading.PaddingBottom = 5
        Me.lbl_current_pattern_sub_heading.PaddingLeft = 18
        Me.lbl_current_pattern_sub_heading.PaddingRight = 20
        Me.lbl_current_pattern_sub_heading.PaddingTop = 15
        Me.lbl_current_pattern_sub_heading.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_info
        '
        resources.ApplyResources(Me.panel_info, "panel_info")
        Me.panel_info.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_info.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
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
        resources.ApplyResources(Me.panel_title, "panel_title")
        Me.panel_title.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_title.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.panel_title.Controls.Add(Me.lbl_show_details)
        Me.panel_title.Controls.Add(Me.lbl_title)
        Me.panel_title.DisabledBackColor = System.Drawing.Color.Empty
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
        Me.lbl_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.lbl_title.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_copy, Me.btn_export_to_file, Me.btn_clear_all, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_show_additional_values, Me.btn_help})
        Me.Bar1.ItemSpacing = 5
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 0
        Me.Bar1.PaddingRight = 0
        Me.Bar1.PaddingTop = 0
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.Bar1.TabStop = False
        '
        'btn_options
        '
        Me.btn_options.AutoExpandOnClick = True
        Me.btn_options.ChartLabel = "s"
        Me.btn_options.Name = "btn_options"
        Me.btn_options.ShowUnitSelectors = False
        Me.btn_options.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Both
        '
        'btn_copy
        '
        Me.btn_copy.BeginGroup = True
        Me.btn_copy.Name = "btn_copy"
        '
        'btn_export_to_file
        '
        Me.btn_export_to_file.Name = "btn_export_to_file"
        resources.ApplyResources(Me.btn_export_to_file, "btn_export_to_file")
        '
        'btn_clear_all
        '
        Me.btn_clear_all.Name = "btn_clear_all"
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.IconSize = Aegis.SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        '
        'btn_decrease_digits
        '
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
        'BreakControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "BreakControl"
        Me.SuperTabControlPanel2.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_right.ResumeLayout(False)
        Me.panel_right.PerformLayout()
        Me.ExpandablePanel2.ResumeLayout(False)
        Me.ExpandablePanel2.PerformLayout()
        Me.PanelEx5.ResumeLayout(False)
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.SuperTabControlPanel3.ResumeLayout(False)
        Me.panel_data.ResumeLayout(False)
        Me.panel_data.PerformLayout()
        Me.panel_comments.ResumeLayout(False)
        Me.panel_calculated_unit_charge_values.ResumeLayout(False)
        Me.panel_calculated_unit_charge_values.PerformLayout()
        Me.panel_calculated_values.ResumeLayout(False)
        Me.panel_calculated_values.PerformLayout()
        Me.panel_rock_properties.ResumeLayout(False)
        Me.panel_rock_properties.PerformLayout()
        Me.panel_scs.ResumeLayout(False)
        Me.panel_scs.PerformLayout()
        Me.panel_sts.ResumeLayout(False)
        Me.panel_sts.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.panel_other_explosive_parameters.ResumeLayout(False)
        Me.panel_other_explosive_parameters.PerformLayout()
        Me.panel_explosive_parameters.ResumeLayout(False)
        Me.panel_explosive_parameters.PerformLayout()
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx3.PerformLayout()
        Me.PanelEx4.ResumeLayout(False)
        Me.panel_current_pattern.ResumeLayout(False)
        Me.panel_current_pattern.PerformLayout()
        Me.panel_hole_diameter.ResumeLayout(False)
        Me.panel_hole_diameter.PerformLayout()
        Me.panel_info.ResumeLayout(False)
        Me.panel_info.PerformLayout()
        Me.panel_title.ResumeLayout(False)
        Me.panel_title.PerformLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
