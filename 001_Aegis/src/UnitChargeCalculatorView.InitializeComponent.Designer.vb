Partial Class UnitChargeCalculatorView
    Inherits ControlledControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UnitChargeCalculatorView))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.btn_clear = New Aegis.SmallClearButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.btn_show_additional_values = New Aegis.SmallShowDetailsButtonItem()
        Me.btn_help = New Aegis.SmallHelpButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.panel_right = New DevComponents.DotNetBar.PanelEx()
        Me.panel_outside_graph = New DevComponents.DotNetBar.PanelEx()
        Me.picturebox_impulse = New System.Windows.Forms.PictureBox()
        Me.btn_play = New DevComponents.DotNetBar.ButtonX()
        Me.UnitChargeFigure1 = New Aegis.UnitChargeFigure()
        Me.LabelX28 = New DevComponents.DotNetBar.LabelX()
        Me.panel_advanced = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.dui_internal_surface_area = New CalteNor.DoubleUnitInput3()
        Me.dui_impulse_force = New CalteNor.DoubleUnitInput3()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.dui_unit_charge_energy2 = New CalteNor.DoubleUnitInput3()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.dui_unit_charge_weight2 = New CalteNor.DoubleUnitInput3()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.dui_unit_charge_volume2 = New CalteNor.DoubleUnitInput3()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.dui_unit_charge_length2 = New CalteNor.DoubleUnitInput3()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.dui_time_to_free_face2 = New CalteNor.DoubleUnitInput3()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.panel_data = New DevComponents.DotNetBar.PanelEx()
        Me.panel_comments = New DevComponents.DotNetBar.PanelEx()
        Me.rtb_comments = New CalteNor.EnhancedRichTextbox()
        Me.lbl_comments_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_calculated_values = New DevComponents.DotNetBar.PanelEx()
        Me.Label17 = New DevComponents.DotNetBar.LabelX()
        Me.dui_thermochemical_pressure = New CalteNor.DoubleUnitInput3()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.dui_explosive_detonation_pressure = New CalteNor.DoubleUnitInput3()
        Me.lbl_calculated_values_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_rock_properties = New DevComponents.DotNetBar.PanelEx()
        Me.Label4 = New DevComponents.DotNetBar.LabelX()
        Me.dui_static_compressive_strength = New CalteNor.DoubleUnitInput3()
        Me.Label2 = New DevComponents.DotNetBar.LabelX()
        Me.dui_static_tensile_strength = New CalteNor.DoubleUnitInput3()
        Me.Label1 = New DevComponents.DotNetBar.LabelX()
        Me.dui_dynamic_compressive_strength = New CalteNor.DoubleUnitInput3()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.dui_swave = New CalteNor.DoubleUnitInput3()
        Me.ODenLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.dui_crack_velocity = New CalteNor.DoubleUnitInput3()
        Me.Label3 = New DevComponents.DotNetBar.LabelX()
        Me.dui_dynamic_tensile_strength = New CalteNor.DoubleUnitInput3()
        Me.dui_rock_density = New CalteNor.DoubleUnitInput3()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.PWaveLabel = New DevComponents.DotNetBar.LabelX()
        Me.dui_pwave = New CalteNor.DoubleUnitInput3()
        Me.panel_sts = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_error_rock = New DevComponents.DotNetBar.LabelX()
        Me.btn_open_rock = New Aegis.OpenRockDatabaseButton()
        Me.Label18 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_rock = New Aegis.RockComboBox()
        Me.lbl_rock_parameters_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_other_explosive_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.Label10 = New DevComponents.DotNetBar.LabelX()
        Me.dui_bulk_internal_energy = New CalteNor.DoubleUnitInput3()
        Me.Label8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX37 = New DevComponents.DotNetBar.LabelX()
        Me.dui_charge_density = New CalteNor.DoubleUnitInput3()
        Me.dui_ideal_detonation_velocity = New CalteNor.DoubleUnitInput3()
        Me.panel_charge_diameter = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_charge_diamter_error = New DevComponents.DotNetBar.LabelX()
        Me.Label12 = New DevComponents.DotNetBar.LabelX()
        Me.dui_charge_diameter = New CalteNor.DoubleUnitInput3()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_error_VOD_at_charge_diameter = New DevComponents.DotNetBar.LabelX()
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX()
        Me.dui_vod_at_charge_diameter = New CalteNor.DoubleUnitInput3()
        Me.panel_explosive_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_error_explosive = New DevComponents.DotNetBar.LabelX()
        Me.btn_open_explosive = New Aegis.OpenExplosiveDatabaseButton()
        Me.Label5 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_explosive = New Aegis.ExplosiveComboBox()
        Me.lbl_explosive_parameters_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_current_pattern = New DevComponents.DotNetBar.PanelEx()
        Me.dui_current_pattern_burden = New CalteNor.DoubleUnitInput3()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.panel_hole_diameter = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_error_hole_diameter = New DevComponents.DotNetBar.LabelX()
        Me.dui_hole_diameter = New CalteNor.DoubleUnitInput3()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_current_pattern_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_info = New DevComponents.DotNetBar.PanelEx()
        Me.panel_title = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_show_details = New DevComponents.DotNetBar.LabelX()
        Me.lbl_title = New DevComponents.DotNetBar.LabelX()
        Me.bar_top = New DevComponents.DotNetBar.Bar()
        Me.btn_options = New Aegis.SmallSettingsMenuButtonItemWithBasicControlUnitSelection()
        Me.btn_copy = New Aegis.SmallCopyMenuButtonItem()
        Me.PanelEx1.SuspendLayout()
        Me.panel_right.SuspendLayout()
        Me.panel_outside_graph.SuspendLayout()
        CType(Me.picturebox_impulse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_advanced.SuspendLayout()
        Me.panel_data.SuspendLayout()
        Me.panel_comments.SuspendLayout()
        Me.panel_calculated_values.SuspendLayout()
        Me.panel_rock_properties.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.panel_sts.SuspendLayout()
        Me.panel_other_explosive_parameters.SuspendLayout()
        Me.panel_charge_diameter.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.panel_explosive_parameters.SuspendLayout()
        Me.panel_current_pattern.SuspendLayout()
        Me.panel_hole_diameter.SuspendLayout()
        Me.panel_info.SuspendLayout()
        Me.panel_title.SuspendLayout()
        CType(Me.bar_top, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-LICENSE-KEY"
        '
        'btn_clear
        '
        Me.btn_clear.Name = "btn_clear"
        resources.ApplyResources(Me.btn_clear, "btn_clear")
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.AutoCollapseOnClick = False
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
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.panel_right)
        Me.PanelEx1.Controls.Add(Me.panel_data)
        Me.PanelEx1.Controls.Add(Me.bar_top)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'panel_right
        '
        resources.ApplyResources(Me.panel_right, "panel_right")
        Me.panel_right.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_right.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_right.Controls.Add(Me.panel_outside_graph)
        Me.panel_right.Controls.Add(Me.panel_advanced)
        Me.panel_right.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_right.Name = "panel_right"
        Me.panel_right.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_right.Style.BackColor1.Color = System.Drawing.Color.White
        Me.panel_right.Style.BackColor2.Color = System.Drawing.Color.White
        Me.panel_right.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panel_right.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_right.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Left
        Me.panel_right.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_right.Style.GradientAngle = 90
        '
        'panel_outside_graph
        '
        Me.panel_outside_graph.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_outside_graph.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_outside_graph.Controls.Add(Me.picturebox_impulse)
        Me.panel_outside_graph.Controls.Add(Me.btn_play)
        Me.panel_outside_graph.Controls.Add(Me.UnitChargeFigure1)
        Me.panel_outside_graph.Controls.Add(Me.LabelX28)
        Me.panel_outside_graph.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_outside_graph, "panel_outside_graph")
        Me.panel_outside_graph.Name = "panel_outside_graph"
        Me.panel_outside_graph.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_outside_graph.Style.BackColor1.Color = System.Drawing.Color.White
        Me.panel_outside_graph.Style.BackColor2.Color = System.Drawing.Color.White
        Me.panel_outside_graph.Style.BackgroundImagePosition = DevComponents.DotNetBar.eBackgroundImagePosition.Center
        Me.panel_outside_graph.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_outside_graph.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_outside_graph.Style.GradientAngle = 90
        '
        'picturebox_impulse
        '
        Me.picturebox_impulse.BackColor = System.Drawing.Color.White
        Me.picturebox_impulse.Image = Global.Aegis.My.Resources.Resources.unit_charge_impulse_subsonic
        resources.ApplyResources(Me.picturebox_impulse, "picturebox_impulse")
        Me.picturebox_impulse.Name = "picturebox_impulse"
        Me.picturebox_impulse.TabStop = False
        '
        'btn_play
        '
        Me.btn_play.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_play.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btn_play.Image = Global.Aegis.My.Resources.Resources.action_play_20x20
        resources.ApplyResources(Me.btn_play, "btn_play")
        Me.btn_play.Name = "btn_play"
        Me.btn_play.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.btn_play.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'UnitChargeFigure1
        '
        Me.UnitChargeFigure1.AnimationTime = 100.0R
        Me.UnitChargeFigure1.Burden = 0R
        Me.UnitChargeFigure1.DisplayedDigits = 2
        Me.UnitChargeFigure1.DisplayTrailingZeros = True
        resources.ApplyResources(Me.UnitChargeFigure1, "UnitChargeFigure1")
        Me.UnitChargeFigure1.Name = "UnitChargeFigure1"
        Me.UnitChargeFigure1.TruePwave = 0R
        Me.UnitChargeFigure1.TrueVOD = 0R
        Me.UnitChargeFigure1.UnitChargeLength = 0R
        '
        'LabelX28
        '
        Me.LabelX28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX28, "LabelX28")
        Me.LabelX28.Name = "LabelX28"
        '
        'panel_advanced
        '
        Me.panel_advanced.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_advanced.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_advanced.Controls.Add(Me.LabelX21)
        Me.panel_advanced.Controls.Add(Me.dui_internal_surface_area)
        Me.panel_advanced.Controls.Add(Me.dui_impulse_force)
        Me.panel_advanced.Controls.Add(Me.LabelX13)
        Me.panel_advanced.Controls.Add(Me.dui_unit_charge_energy2)
        Me.panel_advanced.Controls.Add(Me.LabelX14)
        Me.panel_advanced.Controls.Add(Me.LabelX16)
        Me.panel_advanced.Controls.Add(Me.dui_unit_charge_weight2)
        Me.panel_advanced.Controls.Add(Me.LabelX18)
        Me.panel_advanced.Controls.Add(Me.dui_unit_charge_volume2)
        Me.panel_advanced.Controls.Add(Me.LabelX3)
        Me.panel_advanced.Controls.Add(Me.dui_unit_charge_length2)
        Me.panel_advanced.Controls.Add(Me.LabelX11)
        Me.panel_advanced.Controls.Add(Me.LabelX10)
        Me.panel_advanced.Controls.Add(Me.dui_time_to_free_face2)
        Me.panel_advanced.Controls.Add(Me.LabelX17)
        Me.panel_advanced.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_advanced, "panel_advanced")
        Me.panel_advanced.Name = "panel_advanced"
        Me.panel_advanced.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_advanced.Style.BackColor1.Color = System.Drawing.Color.White
        Me.panel_advanced.Style.BackColor2.Color = System.Drawing.Color.White
        Me.panel_advanced.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panel_advanced.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_advanced.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.panel_advanced.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_advanced.Style.GradientAngle = 90
        '
        'LabelX21
        '
        Me.LabelX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX21, "LabelX21")
        Me.LabelX21.Name = "LabelX21"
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
        'LabelX13
        '
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX13.Name = "LabelX13"
        '
        'dui_unit_charge_energy2
        '
        Me.dui_unit_charge_energy2.BackColor = System.Drawing.Color.Transparent
        Me.dui_unit_charge_energy2.isInfinityDisplayed = False
        Me.dui_unit_charge_energy2.IsInputReadOnly = True
        Me.dui_unit_charge_energy2.isNaNDisplayed = False
        Me.dui_unit_charge_energy2.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_unit_charge_energy2, "dui_unit_charge_energy2")
        Me.dui_unit_charge_energy2.Name = "dui_unit_charge_energy2"
        Me.dui_unit_charge_energy2.NumberOfSignificantDigits = 0
        Me.dui_unit_charge_energy2.PushButtonEnabled = True
        Me.dui_unit_charge_energy2.PushButtonImage = Nothing
        Me.dui_unit_charge_energy2.TabStop = False
        Me.dui_unit_charge_energy2.WidthOfUnitSelector = 56
        '
        'LabelX14
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        Me.LabelX14.Name = "LabelX14"
        '
        'LabelX16
        '
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX16, "LabelX16")
        Me.LabelX16.Name = "LabelX16"
        '
        'dui_unit_charge_weight2
        '
        Me.dui_unit_charge_weight2.BackColor = System.Drawing.Color.Transparent
        Me.dui_unit_charge_weight2.isInfinityDisplayed = False
        Me.dui_unit_charge_weight2.IsInputReadOnly = True
        Me.dui_unit_charge_weight2.isNaNDisplayed = False
        Me.dui_unit_charge_weight2.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_unit_charge_weight2, "dui_unit_charge_weight2")
        Me.dui_unit_charge_weight2.Name = "dui_unit_charge_weight2"
        Me.dui_unit_charge_weight2.NumberOfSignificantDigits = 0
        Me.dui_unit_charge_weight2.PushButtonEnabled = True
        Me.dui_unit_charge_weight2.PushButtonImage = Nothing
        Me.dui_unit_charge_weight2.TabStop = False
        Me.dui_unit_charge_weight2.WidthOfUnitSelector = 56
        '
        'LabelX18
        '
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX18, "LabelX18")
        Me.LabelX18.Name = "LabelX18"
        '
        'dui_unit_charge_volume2
        '
        Me.dui_unit_charge_volume2.BackColor = System.Drawing.Color.Transparent
        Me.dui_unit_charge_volume2.isInfinityDisplayed = False
        Me.dui_unit_charge_volume2.IsInputReadOnly = True
        Me.dui_unit_charge_volume2.isNaNDisplayed = False
        Me.dui_unit_charge_volume2.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_unit_charge_volume2, "dui_unit_charge_volume2")
        Me.dui_unit_charge_volume2.Name = "dui_unit_charge_volume2"
        Me.dui_unit_charge_volume2.NumberOfSignificantDigits = 0
        Me.dui_unit_charge_volume2.PushButtonEnabled = True
        Me.dui_unit_charge_volume2.PushButtonImage = Nothing
        Me.dui_unit_charge_volume2.TabStop = False
        Me.dui_unit_charge_volume2.WidthOfUnitSelector = 56
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'dui_unit_charge_length2
        '
        Me.dui_unit_charge_length2.BackColor = System.Drawing.Color.Transparent
        Me.dui_unit_charge_length2.isInfinityDisplayed = False
        Me.dui_unit_charge_length2.IsInputReadOnly = True
        Me.dui_unit_charge_length2.isNaNDisplayed = False
        Me.dui_unit_charge_length2.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_unit_charge_length2, "dui_unit_charge_length2")
        Me.dui_unit_charge_length2.Name = "dui_unit_charge_length2"
        Me.dui_unit_charge_length2.NumberOfSignificantDigits = 3
        Me.dui_unit_charge_length2.PushButtonEnabled = True
        Me.dui_unit_charge_length2.PushButtonImage = Nothing
        Me.dui_unit_charge_length2.WidthOfUnitSelector = 56
        '
        'LabelX11
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.Name = "LabelX11"
        '
        'LabelX10
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.Name = "LabelX10"
        '
        'dui_time_to_free_face2
        '
        Me.dui_time_to_free_face2.BackColor = System.Drawing.Color.Transparent
        Me.dui_time_to_free_face2.isInfinityDisplayed = False
        Me.dui_time_to_free_face2.IsInputReadOnly = True
        Me.dui_time_to_free_face2.isNaNDisplayed = False
        Me.dui_time_to_free_face2.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_time_to_free_face2, "dui_time_to_free_face2")
        Me.dui_time_to_free_face2.Name = "dui_time_to_free_face2"
        Me.dui_time_to_free_face2.NumberOfSignificantDigits = 3
        Me.dui_time_to_free_face2.PushButtonEnabled = True
        Me.dui_time_to_free_face2.PushButtonImage = Nothing
        Me.dui_time_to_free_face2.WidthOfUnitSelector = 56
        '
        'LabelX17
        '
        resources.ApplyResources(Me.LabelX17, "LabelX17")
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX17.Name = "LabelX17"
        '
        'panel_data
        '
        resources.ApplyResources(Me.panel_data, "panel_data")
        Me.panel_data.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_data.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_data.Controls.Add(Me.panel_comments)
        Me.panel_data.Controls.Add(Me.lbl_comments_sub_heading)
        Me.panel_data.Controls.Add(Me.panel_calculated_values)
        Me.panel_data.Controls.Add(Me.lbl_calculated_values_sub_heading)
        Me.panel_data.Controls.Add(Me.panel_rock_properties)
        Me.panel_data.Controls.Add(Me.PanelEx2)
        Me.panel_data.Controls.Add(Me.panel_sts)
        Me.panel_data.Controls.Add(Me.lbl_rock_parameters_sub_heading)
        Me.panel_data.Controls.Add(Me.panel_other_explosive_parameters)
        Me.panel_data.Controls.Add(Me.panel_charge_diameter)
        Me.panel_data.Controls.Add(Me.PanelEx3)
        Me.panel_data.Controls.Add(Me.panel_explosive_parameters)
        Me.panel_data.Controls.Add(Me.lbl_explosive_parameters_sub_heading)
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
        Me.panel_comments.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_comments.Controls.Add(Me.rtb_comments)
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
        'rtb_comments
        '
        Me.rtb_comments.BackgroundStyle.Class = ""
        Me.rtb_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.rtb_comments, "rtb_comments")
        Me.rtb_comments.Name = "rtb_comments"
        Me.rtb_comments.RichText = ""
        Me.rtb_comments.Rtf = ""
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
        'panel_calculated_values
        '
        resources.ApplyResources(Me.panel_calculated_values, "panel_calculated_values")
        Me.panel_calculated_values.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_calculated_values.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        Me.dui_thermochemical_pressure.NumberOfSignificantDigits = 0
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
        Me.dui_explosive_detonation_pressure.NumberOfSignificantDigits = 0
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
        Me.panel_rock_properties.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_rock_properties.Controls.Add(Me.Label4)
        Me.panel_rock_properties.Controls.Add(Me.dui_static_compressive_strength)
        Me.panel_rock_properties.Controls.Add(Me.Label2)
        Me.panel_rock_properties.Controls.Add(Me.dui_static_tensile_strength)
        Me.panel_rock_properties.Controls.Add(Me.Label1)
        Me.panel_rock_properties.Controls.Add(Me.dui_dynamic_compressive_strength)
        Me.panel_rock_properties.Controls.Add(Me.LabelX9)
        Me.panel_rock_properties.Controls.Add(Me.dui_swave)
        Me.panel_rock_properties.Controls.Add(Me.ODenLabel)
        Me.panel_rock_properties.Controls.Add(Me.LabelX7)
        Me.panel_rock_properties.Controls.Add(Me.dui_crack_velocity)
        Me.panel_rock_properties.Controls.Add(Me.Label3)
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
        Me.dui_static_compressive_strength.NumberOfSignificantDigits = 0
        Me.dui_static_compressive_strength.PushButtonEnabled = True
        Me.dui_static_compressive_strength.PushButtonImage = CType(resources.GetObject("dui_static_compressive_strength.PushButtonImage"), System.Drawing.Image)
        Me.dui_static_compressive_strength.TabStop = False
        Me.dui_static_compressive_strength.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.StoredValueThenCalculatedValue
        Me.dui_static_compressive_strength.WidthOfUnitSelector = 56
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
        Me.dui_static_tensile_strength.IsInputReadOnly = True
        Me.dui_static_tensile_strength.isNaNDisplayed = False
        Me.dui_static_tensile_strength.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_static_tensile_strength, "dui_static_tensile_strength")
        Me.dui_static_tensile_strength.Name = "dui_static_tensile_strength"
        Me.dui_static_tensile_strength.NumberOfSignificantDigits = 0
        Me.dui_static_tensile_strength.PushButtonEnabled = True
        Me.dui_static_tensile_strength.PushButtonImage = CType(resources.GetObject("dui_static_tensile_strength.PushButtonImage"), System.Drawing.Image)
        Me.dui_static_tensile_strength.TabStop = False
        Me.dui_static_tensile_strength.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.StoredValueThenCalculatedValue
        Me.dui_static_tensile_strength.WidthOfUnitSelector = 56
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
        Me.dui_dynamic_compressive_strength.NumberOfSignificantDigits = 0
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
        'ODenLabel
        '
        resources.ApplyResources(Me.ODenLabel, "ODenLabel")
        Me.ODenLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ODenLabel.Name = "ODenLabel"
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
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
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label3.Name = "Label3"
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
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.PWaveLabel)
        Me.PanelEx2.Controls.Add(Me.dui_pwave)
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
        'PWaveLabel
        '
        resources.ApplyResources(Me.PWaveLabel, "PWaveLabel")
        Me.PWaveLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PWaveLabel.Name = "PWaveLabel"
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
        'panel_sts
        '
        resources.ApplyResources(Me.panel_sts, "panel_sts")
        Me.panel_sts.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_sts.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_sts.Controls.Add(Me.lbl_error_rock)
        Me.panel_sts.Controls.Add(Me.btn_open_rock)
        Me.panel_sts.Controls.Add(Me.Label18)
        Me.panel_sts.Controls.Add(Me.cbo_rock)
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
        'lbl_error_rock
        '
        resources.ApplyResources(Me.lbl_error_rock, "lbl_error_rock")
        Me.lbl_error_rock.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_error_rock.ForeColor = System.Drawing.Color.Red
        Me.lbl_error_rock.Name = "lbl_error_rock"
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
        Me.cbo_rock.DisplayMember = "DisplayName"
        Me.cbo_rock.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_rock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_rock.FocusHighlightColor = System.Drawing.Color.Transparent
        Me.cbo_rock.ForeColor = System.Drawing.Color.Black
        Me.cbo_rock.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_rock, "cbo_rock")
        Me.cbo_rock.Name = "cbo_rock"
        Me.cbo_rock.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        Me.panel_other_explosive_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_other_explosive_parameters.Controls.Add(Me.Label10)
        Me.panel_other_explosive_parameters.Controls.Add(Me.dui_bulk_internal_energy)
        Me.panel_other_explosive_parameters.Controls.Add(Me.Label8)
        Me.panel_other_explosive_parameters.Controls.Add(Me.LabelX37)
        Me.panel_other_explosive_parameters.Controls.Add(Me.dui_charge_density)
        Me.panel_other_explosive_parameters.Controls.Add(Me.dui_ideal_detonation_velocity)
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
        Me.dui_bulk_internal_energy.NumberOfSignificantDigits = 0
        Me.dui_bulk_internal_energy.PushButtonEnabled = True
        Me.dui_bulk_internal_energy.PushButtonImage = Nothing
        Me.dui_bulk_internal_energy.TabStop = False
        Me.dui_bulk_internal_energy.WidthOfUnitSelector = 56
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label8.Name = "Label8"
        '
        'LabelX37
        '
        resources.ApplyResources(Me.LabelX37, "LabelX37")
        Me.LabelX37.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX37.Name = "LabelX37"
        '
        'dui_charge_density
        '
        Me.dui_charge_density.BackColor = System.Drawing.Color.Transparent
        Me.dui_charge_density.isInfinityDisplayed = False
        Me.dui_charge_density.IsInputReadOnly = True
        Me.dui_charge_density.isNaNDisplayed = False
        Me.dui_charge_density.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_charge_density, "dui_charge_density")
        Me.dui_charge_density.Name = "dui_charge_density"
        Me.dui_charge_density.NumberOfSignificantDigits = 3
        Me.dui_charge_density.PushButtonEnabled = True
        Me.dui_charge_density.PushButtonImage = Nothing
        Me.dui_charge_density.TabStop = False
        Me.dui_charge_density.WidthOfUnitSelector = 56
        '
        'dui_ideal_detonation_velocity
        '
        Me.dui_ideal_detonation_velocity.BackColor = System.Drawing.Color.Transparent
        Me.dui_ideal_detonation_velocity.isInfinityDisplayed = False
        Me.dui_ideal_detonation_velocity.IsInputReadOnly = True
        Me.dui_ideal_detonation_velocity.isNaNDisplayed = False
        Me.dui_ideal_detonation_velocity.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_ideal_detonation_velocity, "dui_ideal_detonation_velocity")
        Me.dui_ideal_detonation_velocity.Name = "dui_ideal_detonation_velocity"
        Me.dui_ideal_detonation_velocity.NumberOfSignificantDigits = 0
        Me.dui_ideal_detonation_velocity.PushButtonEnabled = True
        Me.dui_ideal_detonation_velocity.PushButtonImage = Nothing
        Me.dui_ideal_detonation_velocity.TabStop = False
        Me.dui_ideal_detonation_velocity.WidthOfUnitSelector = 56
        '
        'panel_charge_diameter
        '
        resources.ApplyResources(Me.panel_charge_diameter, "panel_charge_diameter")
        Me.panel_charge_diameter.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_charge_diameter.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_charge_diameter.Controls.Add(Me.lbl_charge_diamter_error)
        Me.panel_charge_diameter.Controls.Add(Me.Label12)
        Me.panel_charge_diameter.Controls.Add(Me.dui_charge_diameter)
        Me.panel_charge_diameter.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_charge_diameter.Name = "panel_charge_diameter"
        Me.panel_charge_diameter.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_charge_diameter.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_charge_diameter.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_charge_diameter.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_charge_diameter.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_charge_diameter.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_charge_diameter.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_charge_diameter.Style.GradientAngle = 90
        '
        'lbl_charge_diamter_error
        '
        resources.ApplyResources(Me.lbl_charge_diamter_error, "lbl_charge_diamter_error")
        Me.lbl_charge_diamter_error.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_charge_diamter_error.ForeColor = System.Drawing.Color.Red
        Me.lbl_charge_diamter_error.Name = "lbl_charge_diamter_error"
        Me.lbl_charge_diamter_error.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_charge_diamter_error.WordWrap = True
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label12.Name = "Label12"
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
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.lbl_error_VOD_at_charge_diameter)
        Me.PanelEx3.Controls.Add(Me.LabelX23)
        Me.PanelEx3.Controls.Add(Me.dui_vod_at_charge_diameter)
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
        'lbl_error_VOD_at_charge_diameter
        '
        resources.ApplyResources(Me.lbl_error_VOD_at_charge_diameter, "lbl_error_VOD_at_charge_diameter")
        Me.lbl_error_VOD_at_charge_diameter.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_error_VOD_at_charge_diameter.ForeColor = System.Drawing.Color.Red
        Me.lbl_error_VOD_at_charge_diameter.Name = "lbl_error_VOD_at_charge_diameter"
        Me.lbl_error_VOD_at_charge_diameter.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_error_VOD_at_charge_diameter.WordWrap = True
        '
        'LabelX23
        '
        resources.ApplyResources(Me.LabelX23, "LabelX23")
        Me.LabelX23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX23.Name = "LabelX23"
        '
        'dui_vod_at_charge_diameter
        '
        Me.dui_vod_at_charge_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_vod_at_charge_diameter.isInfinityDisplayed = False
        Me.dui_vod_at_charge_diameter.IsInputReadOnly = True
        Me.dui_vod_at_charge_diameter.isNaNDisplayed = False
        Me.dui_vod_at_charge_diameter.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_vod_at_charge_diameter, "dui_vod_at_charge_diameter")
        Me.dui_vod_at_charge_diameter.Name = "dui_vod_at_charge_diameter"
        Me.dui_vod_at_charge_diameter.NumberOfSignificantDigits = 3
        Me.dui_vod_at_charge_diameter.PushButtonEnabled = True
        Me.dui_vod_at_charge_diameter.PushButtonImage = Nothing
        Me.dui_vod_at_charge_diameter.TabStop = False
        Me.dui_vod_at_charge_diameter.WidthOfUnitSelector = 56
        '
        'panel_explosive_parameters
        '
        resources.ApplyResources(Me.panel_explosive_parameters, "panel_explosive_parameters")
        Me.panel_explosive_parameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_explosive_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_explosive_parameters.Controls.Add(Me.lbl_error_explosive)
        Me.panel_explosive_parameters.Controls.Add(Me.btn_open_explosive)
        Me.panel_explosive_parameters.Controls.Add(Me.Label5)
        Me.panel_explosive_parameters.Controls.Add(Me.cbo_explosive)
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
        'lbl_error_explosive
        '
        resources.ApplyResources(Me.lbl_error_explosive, "lbl_error_explosive")
        Me.lbl_error_explosive.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_error_explosive.ForeColor = System.Drawing.Color.Red
        Me.lbl_error_explosive.Name = "lbl_error_explosive"
        Me.lbl_error_explosive.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_error_explosive.WordWrap = True
        '
        'btn_open_explosive
        '
        resources.ApplyResources(Me.btn_open_explosive, "btn_open_explosive")
        Me.btn_open_explosive.Name = "btn_open_explosive"
        Me.btn_open_explosive.TabStop = False
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label5.Name = "Label5"
        '
        'cbo_explosive
        '
        Me.cbo_explosive.DisabledBackColor = System.Drawing.Color.White
        Me.cbo_explosive.DisplayBaseUnits = True
        Me.cbo_explosive.DisplayMember = "DisplayName"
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
        'panel_current_pattern
        '
        resources.ApplyResources(Me.panel_current_pattern, "panel_current_pattern")
        Me.panel_current_pattern.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_current_pattern.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_current_pattern.Controls.Add(Me.dui_current_pattern_burden)
        Me.panel_current_pattern.Controls.Add(Me.LabelX19)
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
        'dui_current_pattern_burden
        '
        Me.dui_current_pattern_burden.BackColor = System.Drawing.Color.Transparent
        Me.dui_current_pattern_burden.isInfinityDisplayed = False
        Me.dui_current_pattern_burden.IsInputReadOnly = False
        Me.dui_current_pattern_burden.isNaNDisplayed = False
        Me.dui_current_pattern_burden.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_current_pattern_burden, "dui_current_pattern_burden")
        Me.dui_current_pattern_burden.MinBaseValue = 0R
        Me.dui_current_pattern_burden.Name = "dui_current_pattern_burden"
        Me.dui_current_pattern_burden.NumberOfSignificantDigits = 3
        Me.dui_current_pattern_burden.PushButtonEnabled = True
        Me.dui_current_pattern_burden.PushButtonImage = Nothing
        Me.dui_current_pattern_burden.ShowRequiredInputHighlight = True
        Me.dui_current_pattern_burden.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.StoredValueThenCalculatedValue
        Me.dui_current_pattern_burden.WidthOfUnitSelector = 56
        '
        'LabelX19
        '
        resources.ApplyResources(Me.LabelX19, "LabelX19")
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX19.Name = "LabelX19"
        '
        'panel_hole_diameter
        '
        resources.ApplyResources(Me.panel_hole_diameter, "panel_hole_diameter")
        Me.panel_hole_diameter.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_hole_diameter.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_hole_diameter.Controls.Add(Me.lbl_error_hole_diameter)
        Me.panel_hole_diameter.Controls.Add(Me.dui_hole_diameter)
        Me.panel_hole_diameter.Controls.Add(Me.LabelX20)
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
        Me.dui_hole_diameter.MinBaseValue = 0R
        Me.dui_hole_diameter.Name = "dui_hole_diameter"
        Me.dui_hole_diameter.NumberOfSignificantDigits = 3
        Me.dui_hole_diameter.PushButtonEnabled = True
        Me.dui_hole_diameter.PushButtonImage = Nothing
        Me.dui_hole_diameter.ShowRequiredInputHighlight = True
        Me.dui_hole_diameter.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.StoredValueThenCalculatedValue
        Me.dui_hole_diameter.WidthOfUnitSelector = 56
        '
        'LabelX20
        '
        resources.ApplyResources(Me.LabelX20, "LabelX20")
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX20.Name = "LabelX20"
        '
        'lbl_current_pattern_sub_heading
        '
        resources.ApplyResources(Me.lbl_current_pattern_sub_heading, "lbl_current_pattern_sub_heading")
        Me.lbl_current_pattern_sub_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_current_pattern_sub_heading.Name = "lbl_current_pattern_sub_heading"
        Me.lbl_current_pattern_sub_heading.PaddingBottom = 5
        Me.lbl_current_pattern_sub_heading.PaddingLeft = 18
        Me.lbl_current_pattern_sub_heading.PaddingRight = 20
        Me.lbl_current_pattern_sub_heading.PaddingTop = 13
        Me.lbl_current_pattern_sub_heading.TextLineAlignment = System.Drawing.StringAlignment.Near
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
        Me.lbl_show_details.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_show_details, "lbl_show_details")
        Me.lbl_show_details.Name = "lbl_show_details"
        Me.lbl_show_details.PaddingBottom = 2
        Me.lbl_show_details.PaddingLeft = 15
        Me.lbl_show_details.PaddingTop = 6
        '
        'lbl_title
        '
        resources.ApplyResources(Me.lbl_title, "lbl_title")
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
        Me.bar_top.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_copy, Me.btn_clear, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_show_additional_values, Me.btn_help})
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
        Me.btn_options.ChartLabel = "Options"
        Me.btn_options.Name = "btn_options"
        Me.btn_options.ShowUnitSelectors = False
        Me.btn_options.Units = CType(0, UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType)
        '
        'btn_copy
        '
        Me.btn_copy.BeginGroup = True
        Me.btn_copy.Name = "btn_copy"
        '
        'UnitChargeCalculatorView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "UnitChargeCalculatorView"
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_right.ResumeLayout(False)
        Me.panel_outside_graph.ResumeLayout(False)
        CType(Me.picturebox_impulse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_advanced.ResumeLayout(False)
        Me.panel_advanced.PerformLayout()
        Me.panel_data.ResumeLayout(False)
        Me.panel_data.PerformLayout()
        Me.panel_comments.ResumeLayout(False)
        Me.panel_calculated_values.ResumeLayout(False)
        Me.panel_calculated_values.PerformLayout()
        Me.panel_rock_properties.ResumeLayout(False)
        Me.panel_rock_properties.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.panel_sts.ResumeLayout(False)
        Me.panel_sts.PerformLayout()
        Me.panel_other_explosive_parameters.ResumeLayout(False)
        Me.panel_other_explosive_parameters.PerformLayout()
        Me.panel_charge_diameter.ResumeLayout(False)
        Me.panel_charge_diameter.PerformLayout()
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx3.PerformLayout()
        Me.panel_explosive_parameters.ResumeLayout(False)
        Me.panel_explosive_parameters.PerformLayout()
        Me.panel_current_pattern.ResumeLayout(False)
        Me.panel_current_pattern.PerformLayout()
        Me.panel_hole_diameter.ResumeLayout(False)
        Me.panel_hole_diameter.PerformLayout()
        Me.panel_info.ResumeLayout(False)
        Me.panel_title.ResumeLayout(False)
        Me.panel_title.PerformLayout()
        CType(Me.bar_top, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
