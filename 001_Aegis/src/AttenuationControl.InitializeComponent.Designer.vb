Partial Class AttenuationControl
    Inherits ControlledControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AttenuationControl))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.DoubleUnitInput31 = New CalteNor.DoubleUnitInput3()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.panel_right = New DevComponents.DotNetBar.PanelEx()
        Me.DoubleLogChartControl1 = New DoubleLogChartControl()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.AttenuationGrid1 = New Aegis.Attenuation.AttenuationGrid(Me.components)
        Me.Bar2 = New DevComponents.DotNetBar.Bar()
        Me.btn_grid_copy = New Aegis.SmallCopyCellsTableButtonItem()
        Me.btn_grid_paste = New Aegis.SmallPasteCellsTableButtonItem()
        Me.btn_clear_selection = New Aegis.SmallClearCellTableButtonItem()
        Me.btn_delete_row = New Aegis.SmallDeleteRowTableButtonItem()
        Me.btn_import_csv_data = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_export_csv_data = New DevComponents.DotNetBar.ButtonItem()
        Me.panel_data = New DevComponents.DotNetBar.PanelEx()
        Me.panel_comments = New DevComponents.DotNetBar.PanelEx()
        Me.textbox_comments = New CalteNor.EnhancedRichTextbox()
        Me.lbl_comments_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_slope_warning = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.dui_b_value_slope = New CalteNor.DoubleUnitInput3()
        Me.PanelEx7 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.dui_k_value_pressure = New CalteNor.DoubleUnitInput3()
        Me.panel_calculated_values = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_intercept_warning = New DevComponents.DotNetBar.LabelX()
        Me.dui_k_value_intercept = New CalteNor.DoubleUnitInput3()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_calculated_values_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_overlay_slope_error = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.dui_overlay_b_value = New CalteNor.DoubleUnitInput3()
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.dui_overlay_k_value_pressure = New CalteNor.DoubleUnitInput3()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_overlay_intercept_error = New DevComponents.DotNetBar.LabelX()
        Me.dui_overlay_k_value = New CalteNor.DoubleUnitInput3()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_enterable_values_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_rock_type = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.RockStrengthValueSlider1 = New RockStrengthValueSlider()
        Me.cbo_rock_type = New CalteNor.EnumerationComboBox()
        Me.ComboItem9 = New DevComponents.Editors.ComboItem()
        Me.ComboItem5 = New DevComponents.Editors.ComboItem()
        Me.ComboItem10 = New DevComponents.Editors.ComboItem()
        Me.ComboItem4 = New DevComponents.Editors.ComboItem()
        Me.ComboItem11 = New DevComponents.Editors.ComboItem()
        Me.ComboItem12 = New DevComponents.Editors.ComboItem()
        Me.PanelEx8 = New DevComponents.DotNetBar.PanelEx()
        Me.cbo_data_entry_method = New CalteNor.AegisComboBox()
        Me.ComboItem7 = New DevComponents.Editors.ComboItem()
        Me.ComboItem8 = New DevComponents.Editors.ComboItem()
        Me.lbl_data_entry_method = New DevComponents.DotNetBar.LabelX()
        Me.panel_hole_diameter = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_data_entry = New CalteNor.AegisComboBox()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.ComboItem3 = New DevComponents.Editors.ComboItem()
        Me.lbl_current_pattern_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_explosive_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.Label12 = New DevComponents.DotNetBar.LabelX()
        Me.dui_explosive_density = New CalteNor.DoubleUnitInput3()
        Me.PanelEx9 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_error_explosive = New DevComponents.DotNetBar.LabelX()
        Me.Label5 = New DevComponents.DotNetBar.LabelX()
        Me.btn_open_explosive = New Aegis.OpenExplosiveDatabaseButton()
        Me.cbo_explosive = New Aegis.ExplosiveComboBox()
        Me.btn_open_explosive_calculator = New Aegis.OpenLoadedExplosiveCalculatorButton()
        Me.lbl_explosive_parameters_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.panel_rock_properties = New DevComponents.DotNetBar.PanelEx()
        Me.Label4 = New DevComponents.DotNetBar.LabelX()
        Me.Label2 = New DevComponents.DotNetBar.LabelX()
        Me.Label1 = New DevComponents.DotNetBar.LabelX()
        Me.dui_dynamic_compressive_strength = New CalteNor.DoubleUnitInput3()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.dui_swave = New CalteNor.DoubleUnitInput3()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.dui_crack_velocity = New CalteNor.DoubleUnitInput3()
        Me.Label3 = New DevComponents.DotNetBar.LabelX()
        Me.dui_dynamic_tensile_strength = New CalteNor.DoubleUnitInput3()
        Me.dui_static_compressive_strength = New CalteNor.DoubleUnitInput3()
        Me.dui_static_tensile_strength = New CalteNor.DoubleUnitInput3()
        Me.panel_sts = New DevComponents.DotNetBar.PanelEx()
        Me.PWaveLabel = New DevComponents.DotNetBar.LabelX()
        Me.lbl_density = New DevComponents.DotNetBar.LabelX()
        Me.dui_pwave = New CalteNor.DoubleUnitInput3()
        Me.dui_rock_density = New CalteNor.DoubleUnitInput3()
        Me.panel_selected_rock = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_error_rock = New DevComponents.DotNetBar.LabelX()
        Me.btn_open_rock = New Aegis.OpenRockDatabaseButton()
        Me.cbo_rock = New Aegis.RockComboBox()
        Me.Label18 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_heading_rock_parameters = New DevComponents.DotNetBar.LabelX()
        Me.panel_info = New DevComponents.DotNetBar.PanelEx()
        Me.panel_title = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_show_details = New DevComponents.DotNetBar.LabelX()
        Me.lbl_title = New DevComponents.DotNetBar.LabelX()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_options = New Aegis.SmallSettingsMenuButtonItemWithBasicControlUnitSelection()
        Me.btn_copy = New Aegis.SmallCopyMenuButtonItem()
        Me.btn_clear_all = New Aegis.SmallClearButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.btn_show_additional_values = New Aegis.SmallShowDetailsButtonItem()
        Me.btn_help = New Aegis.SmallHelpButtonItem()
        Me.PanelEx1.SuspendLayout()
        Me.panel_right.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_data.SuspendLayout()
        Me.panel_comments.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx7.SuspendLayout()
        Me.panel_calculated_values.SuspendLayout()
        Me.PanelEx4.SuspendLayout()
        Me.PanelEx6.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        Me.panel_rock_type.SuspendLayout()
        Me.PanelEx8.SuspendLayout()
        Me.panel_hole_diameter.SuspendLayout()
        Me.panel_explosive_parameters.SuspendLayout()
        Me.PanelEx9.SuspendLayout()
        Me.panel_rock_properties.SuspendLayout()
        Me.panel_sts.SuspendLayout()
        Me.panel_selected_rock.SuspendLayout()
        Me.panel_info.SuspendLayout()
        Me.panel_title.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'DoubleUnitInput31
        '
        Me.DoubleUnitInput31.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput31.isInfinityDisplayed = False
        Me.DoubleUnitInput31.IsInputReadOnly = True
        Me.DoubleUnitInput31.isNaNDisplayed = False
        Me.DoubleUnitInput31.isZeroDisplayed = False
        resources.ApplyResources(Me.DoubleUnitInput31, "DoubleUnitInput31")
        Me.DoubleUnitInput31.MinBaseValue = 0R
        Me.DoubleUnitInput31.Name = "DoubleUnitInput31"
        Me.DoubleUnitInput31.DisplayedDigits = 3
        Me.DoubleUnitInput31.PushButtonEnabled = True
        Me.DoubleUnitInput31.PushButtonImage = Nothing
        Me.DoubleUnitInput31.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NAN
        Me.DoubleUnitInput31.WidthOfUnitSelector = 56
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        Me.panel_right.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_right.Controls.Add(Me.DoubleLogChartControl1)
        Me.panel_right.Controls.Add(Me.PanelEx2)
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
        'DoubleLogChartControl1
        '
        Me.DoubleLogChartControl1.AbsMin = 0.001R
        Me.DoubleLogChartControl1.BackColor = System.Drawing.Color.White
        Me.DoubleLogChartControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.DoubleLogChartControl1, "DoubleLogChartControl1")
        Me.DoubleLogChartControl1.IsAttenuationOnly = False
        Me.DoubleLogChartControl1.IsPointBlastType = False
        Me.DoubleLogChartControl1.IsToolTipOn = False
        Me.DoubleLogChartControl1.Name = "DoubleLogChartControl1"
        Me.DoubleLogChartControl1.DisplayedDigits = 2
        Me.DoubleLogChartControl1.PreventUpdate = False
        Me.DoubleLogChartControl1.Title = "Attenuation Equation"
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.AttenuationGrid1)
        Me.PanelEx2.Controls.Add(Me.Bar2)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'AttenuationGrid1
        '
        Me.AttenuationGrid1.DisplayedDigits = 2
        resources.ApplyResources(Me.AttenuationGrid1, "AttenuationGrid1")
        Me.AttenuationGrid1.IsCustomDataEntry = False
        Me.AttenuationGrid1.IsPPVDataEntry = False
        Me.AttenuationGrid1.IsSimpleDataEntry = False
        Me.AttenuationGrid1.MainTitle = ""
        Me.AttenuationGrid1.MaxNumberOfGroups = 4
        Me.AttenuationGrid1.Name = "AttenuationGrid1"
        Me.AttenuationGrid1.PreventNonNumericPaste = False
        Me.AttenuationGrid1.RetainEmptyEntries = False
        '
        'Bar2
        '
        resources.ApplyResources(Me.Bar2, "Bar2")
        Me.Bar2.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar2.AntiAlias = True
        Me.Bar2.BackColor = System.Drawing.Color.Transparent
        Me.Bar2.DockSide = DevComponents.DotNetBar.eDockSide.Bottom
        Me.Bar2.DoubleClickBehavior = DevComponents.DotNetBar.eDoubleClickBarBehavior.None
        Me.Bar2.IsMaximized = False
        Me.Bar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_grid_copy, Me.btn_grid_paste, Me.btn_clear_selection, Me.btn_delete_row, Me.btn_import_csv_data, Me.btn_export_csv_data})
        Me.Bar2.Name = "Bar2"
        Me.Bar2.RoundCorners = False
        Me.Bar2.Stretch = True
        Me.Bar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar2.TabStop = False
        '
        'btn_grid_copy
        '
        Me.btn_grid_copy.Name = "btn_grid_copy"
        '
        'btn_grid_paste
        '
        Me.btn_grid_paste.Name = "btn_grid_paste"
        '
        'btn_clear_selection
        '
        Me.btn_clear_selection.BeginGroup = True
        Me.btn_clear_selection.Name = "btn_clear_selection"
        '
        'btn_delete_row
        '
        Me.btn_delete_row.Name = "btn_delete_row"
        '
        'btn_import_csv_data
        '
        Me.btn_import_csv_data.BeginGroup = True
        Me.btn_import_csv_data.Image = CType(resources.GetObject("btn_import_csv_data.Image"), System.Drawing.Image)
        Me.btn_import_csv_data.Name = "btn_import_csv_data"
        resources.ApplyResources(Me.btn_import_csv_data, "btn_import_csv_data")
        '
        'btn_export_csv_data
        '
        Me.btn_export_csv_data.Image = CType(resources.GetObject("btn_export_csv_data.Image"), System.Drawing.Image)
        Me.btn_export_csv_data.Name = "btn_export_csv_data"
        resources.ApplyResources(Me.btn_export_csv_data, "btn_export_csv_data")
        '
        'panel_data
        '
        resources.ApplyResources(Me.panel_data, "panel_data")
        Me.panel_data.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_data.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_data.Controls.Add(Me.panel_comments)
        Me.panel_data.Controls.Add(Me.lbl_comments_sub_heading)
        Me.panel_data.Controls.Add(Me.PanelEx3)
        Me.panel_data.Controls.Add(Me.PanelEx7)
        Me.panel_data.Controls.Add(Me.panel_calculated_values)
        Me.panel_data.Controls.Add(Me.lbl_calculated_values_sub_heading)
        Me.panel_data.Controls.Add(Me.PanelEx4)
        Me.panel_data.Controls.Add(Me.PanelEx6)
        Me.panel_data.Controls.Add(Me.PanelEx5)
        Me.panel_data.Controls.Add(Me.lbl_enterable_values_sub_heading)
        Me.panel_data.Controls.Add(Me.panel_rock_type)
        Me.panel_data.Controls.Add(Me.PanelEx8)
        Me.panel_data.Controls.Add(Me.panel_hole_diameter)
        Me.panel_data.Controls.Add(Me.lbl_current_pattern_sub_heading)
        Me.panel_data.Controls.Add(Me.panel_explosive_parameters)
        Me.panel_data.Controls.Add(Me.PanelEx9)
        Me.panel_data.Controls.Add(Me.lbl_explosive_parameters_sub_heading)
        Me.panel_data.Controls.Add(Me.panel_rock_properties)
        Me.panel_data.Controls.Add(Me.panel_sts)
        Me.panel_data.Controls.Add(Me.panel_selected_rock)
        Me.panel_data.Controls.Add(Me.lbl_heading_rock_parameters)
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
        Me.textbox_comments.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.textbox_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.textbox_comments, "textbox_comments")
        Me.textbox_comments.Name = "textbox_comments"
        Me.textbox_comments.RichText = "{\rtf1\prtdpx0\prtdpy758\deff0{\fonttbl{\f0\fnil Tahoma;}}{\colortbl ;\red0\green0\" & _
            "blue0;}"
        Me.textbox_comments.Rtf = "{\rtf1\prtdpx0\prtdpy758\deff0{\fonttbl{\f0\fnil Tahoma;}}{\colortbl ;\red0\green0\" & _
            "blue0;}"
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
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.lbl_slope_warning)
        Me.PanelEx3.Controls.Add(Me.LabelX4)
        Me.PanelEx3.Controls.Add(Me.dui_b_value_slope)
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
        'lbl_slope_warning
        '
        resources.ApplyResources(Me.lbl_slope_warning, "lbl_slope_warning")
        Me.lbl_slope_warning.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_slope_warning.ForeColor = System.Drawing.Color.Red
        Me.lbl_slope_warning.Name = "lbl_slope_warning"
        Me.lbl_slope_warning.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_slope_warning.WordWrap = True
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX4.Name = "LabelX4"
        '
        'dui_b_value_slope
        '
        Me.dui_b_value_slope.BackColor = System.Drawing.Color.Transparent
        Me.dui_b_value_slope.isInfinityDisplayed = False
        Me.dui_b_value_slope.IsInputReadOnly = True
        Me.dui_b_value_slope.isNaNDisplayed = False
        Me.dui_b_value_slope.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_b_value_slope, "dui_b_value_slope")
        Me.dui_b_value_slope.MinBaseValue = 0R
        Me.dui_b_value_slope.Name = "dui_b_value_slope"
        Me.dui_b_value_slope.DisplayedDigits = 3
        Me.dui_b_value_slope.PushButtonEnabled = True
        Me.dui_b_value_slope.PushButtonImage = Nothing
        Me.dui_b_value_slope.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NAN
        Me.dui_b_value_slope.WidthOfUnitSelector = 56
        '
        'PanelEx7
        '
        resources.ApplyResources(Me.PanelEx7, "PanelEx7")
        Me.PanelEx7.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx7.Controls.Add(Me.LabelX7)
        Me.PanelEx7.Controls.Add(Me.LabelX8)
        Me.PanelEx7.Controls.Add(Me.dui_k_value_pressure)
        Me.PanelEx7.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx7.Name = "PanelEx7"
        Me.PanelEx7.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx7.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx7.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx7.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx7.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx7.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx7.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx7.Style.GradientAngle = 90
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.ForeColor = System.Drawing.Color.Red
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX7.WordWrap = True
        '
        'LabelX8
        '
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX8.Name = "LabelX8"
        '
        'dui_k_value_pressure
        '
        Me.dui_k_value_pressure.BackColor = System.Drawing.Color.Transparent
        Me.dui_k_value_pressure.isInfinityDisplayed = False
        Me.dui_k_value_pressure.IsInputReadOnly = True
        Me.dui_k_value_pressure.isNaNDisplayed = False
        Me.dui_k_value_pressure.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_k_value_pressure, "dui_k_value_pressure")
        Me.dui_k_value_pressure.MinBaseValue = 0R
        Me.dui_k_value_pressure.Name = "dui_k_value_pressure"
        Me.dui_k_value_pressure.DisplayedDigits = 3
        Me.dui_k_value_pressure.PushButtonEnabled = True
        Me.dui_k_value_pressure.PushButtonImage = CType(resources.GetObject("dui_k_value_pressure.PushButtonImage"), System.Drawing.Image)
        Me.dui_k_value_pressure.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NAN
        Me.dui_k_value_pressure.WidthOfUnitSelector = 56
        '
        'panel_calculated_values
        '
        resources.ApplyResources(Me.panel_calculated_values, "panel_calculated_values")
        Me.panel_calculated_values.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_calculated_values.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_calculated_values.Controls.Add(Me.lbl_intercept_warning)
        Me.panel_calculated_values.Controls.Add(Me.dui_k_value_intercept)
        Me.panel_calculated_values.Controls.Add(Me.LabelX3)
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
        'lbl_intercept_warning
        '
        resources.ApplyResources(Me.lbl_intercept_warning, "lbl_intercept_warning")
        Me.lbl_intercept_warning.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_intercept_warning.ForeColor = System.Drawing.Color.Red
        Me.lbl_intercept_warning.Name = "lbl_intercept_warning"
        Me.lbl_intercept_warning.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_intercept_warning.WordWrap = True
        '
        'dui_k_value_intercept
        '
        Me.dui_k_value_intercept.BackColor = System.Drawing.Color.Transparent
        Me.dui_k_value_intercept.isInfinityDisplayed = False
        Me.dui_k_value_intercept.IsInputReadOnly = True
        Me.dui_k_value_intercept.isNaNDisplayed = False
        Me.dui_k_value_intercept.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_k_value_intercept, "dui_k_value_intercept")
        Me.dui_k_value_intercept.MinBaseValue = 0R
        Me.dui_k_value_intercept.Name = "dui_k_value_intercept"
        Me.dui_k_value_intercept.DisplayedDigits = 3
        Me.dui_k_value_intercept.PushButtonEnabled = True
        Me.dui_k_value_intercept.PushButtonImage = CType(resources.GetObject("dui_k_value_intercept.PushButtonImage"), System.Drawing.Image)
        Me.dui_k_value_intercept.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NAN
        Me.dui_k_value_intercept.WidthOfUnitSelector = 56
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX3.Name = "LabelX3"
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
        'PanelEx4
        '
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx4.Controls.Add(Me.lbl_overlay_slope_error)
        Me.PanelEx4.Controls.Add(Me.LabelX2)
        Me.PanelEx4.Controls.Add(Me.dui_overlay_b_value)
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
        'lbl_overlay_slope_error
        '
        resources.ApplyResources(Me.lbl_overlay_slope_error, "lbl_overlay_slope_error")
        Me.lbl_overlay_slope_error.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_overlay_slope_error.ForeColor = System.Drawing.Color.Red
        Me.lbl_overlay_slope_error.Name = "lbl_overlay_slope_error"
        Me.lbl_overlay_slope_error.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_overlay_slope_error.WordWrap = True
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX2.Name = "LabelX2"
        '
        'dui_overlay_b_value
        '
        Me.dui_overlay_b_value.BackColor = System.Drawing.Color.Transparent
        Me.dui_overlay_b_value.isInfinityDisplayed = False
        Me.dui_overlay_b_value.IsInputReadOnly = False
        Me.dui_overlay_b_value.isNaNDisplayed = False
        Me.dui_overlay_b_value.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_overlay_b_value, "dui_overlay_b_value")
        Me.dui_overlay_b_value.MinBaseValue = 0R
        Me.dui_overlay_b_value.Name = "dui_overlay_b_value"
        Me.dui_overlay_b_value.DisplayedDigits = 3
        Me.dui_overlay_b_value.PushButtonEnabled = True
        Me.dui_overlay_b_value.PushButtonImage = Nothing
        Me.dui_overlay_b_value.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NAN
        Me.dui_overlay_b_value.WidthOfUnitSelector = 56
        '
        'PanelEx6
        '
        resources.ApplyResources(Me.PanelEx6, "PanelEx6")
        Me.PanelEx6.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx6.Controls.Add(Me.LabelX1)
        Me.PanelEx6.Controls.Add(Me.LabelX5)
        Me.PanelEx6.Controls.Add(Me.dui_overlay_k_value_pressure)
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
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Red
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX1.WordWrap = True
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX5.Name = "LabelX5"
        '
        'dui_overlay_k_value_pressure
        '
        Me.dui_overlay_k_value_pressure.BackColor = System.Drawing.Color.Transparent
        Me.dui_overlay_k_value_pressure.isInfinityDisplayed = False
        Me.dui_overlay_k_value_pressure.IsInputReadOnly = True
        Me.dui_overlay_k_value_pressure.isNaNDisplayed = False
        Me.dui_overlay_k_value_pressure.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_overlay_k_value_pressure, "dui_overlay_k_value_pressure")
        Me.dui_overlay_k_value_pressure.MinBaseValue = 0R
        Me.dui_overlay_k_value_pressure.Name = "dui_overlay_k_value_pressure"
        Me.dui_overlay_k_value_pressure.DisplayedDigits = 3
        Me.dui_overlay_k_value_pressure.PushButtonEnabled = True
        Me.dui_overlay_k_value_pressure.PushButtonImage = CType(resources.GetObject("dui_overlay_k_value_pressure.PushButtonImage"), System.Drawing.Image)
        Me.dui_overlay_k_value_pressure.TabStop = False
        Me.dui_overlay_k_value_pressure.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NAN
        Me.dui_overlay_k_value_pressure.WidthOfUnitSelector = 56
        '
        'PanelEx5
        '
        resources.ApplyResources(Me.PanelEx5, "PanelEx5")
        Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx5.Controls.Add(Me.lbl_overlay_intercept_error)
        Me.PanelEx5.Controls.Add(Me.dui_overlay_k_value)
        Me.PanelEx5.Controls.Add(Me.LabelX6)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx5.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx5.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx5.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        '
        'lbl_overlay_intercept_error
        '
        resources.ApplyResources(Me.lbl_overlay_intercept_error, "lbl_overlay_intercept_error")
        Me.lbl_overlay_intercept_error.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_overlay_intercept_error.ForeColor = System.Drawing.Color.Red
        Me.lbl_overlay_intercept_error.Name = "lbl_overlay_intercept_error"
        Me.lbl_overlay_intercept_error.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_overlay_intercept_error.WordWrap = True
        '
        'dui_overlay_k_value
        '
        Me.dui_overlay_k_value.BackColor = System.Drawing.Color.Transparent
        Me.dui_overlay_k_value.isInfinityDisplayed = False
        Me.dui_overlay_k_value.IsInputReadOnly = False
        Me.dui_overlay_k_value.isNaNDisplayed = False
        Me.dui_overlay_k_value.isZeroDisplayed = False
        resources.ApplyResources(Me.dui_overlay_k_value, "dui_overlay_k_value")
        Me.dui_overlay_k_value.MinBaseValue = 0R
        Me.dui_overlay_k_value.Name = "dui_overlay_k_value"
        Me.dui_overlay_k_value.DisplayedDigits = 3
        Me.dui_overlay_k_value.PushButtonChecked = True
        Me.dui_overlay_k_value.PushButtonEnabled = True
        Me.dui_overlay_k_value.PushButtonImage = CType(resources.GetObject("dui_overlay_k_value.PushButtonImage"), System.Drawing.Image)
        Me.dui_overlay_k_value.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NAN
        Me.dui_overlay_k_value.WidthOfUnitSelector = 56
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX6.Name = "LabelX6"
        '
        'lbl_enterable_values_sub_heading
        '
        resources.ApplyResources(Me.lbl_enterable_values_sub_heading, "lbl_enterable_values_sub_heading")
        Me.lbl_enterable_values_sub_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_enterable_values_sub_heading.Name = "lbl_enterable_values_sub_heading"
        Me.lbl_enterable_values_sub_heading.PaddingBottom = 5
        Me.lbl_enterable_values_sub_heading.PaddingLeft = 18
        Me.lbl_enterable_values_sub_heading.PaddingRight = 20
        Me.lbl_enterable_values_sub_heading.PaddingTop = 15
        Me.lbl_enterable_values_sub_heading.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_rock_type
        '
        resources.ApplyResources(Me.panel_rock_type, "panel_rock_type")
        Me.panel_rock_type.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_rock_type.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_rock_type.Controls.Add(Me.LabelX11)
        Me.panel_rock_type.Controls.Add(Me.RockStrengthValueSlider1)
        Me.panel_rock_type.Controls.Add(Me.cbo_rock_type)
        Me.panel_rock_type.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_rock_type.Name = "panel_rock_type"
        Me.panel_rock_type.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_rock_type.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_rock_type.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_rock_type.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_rock_type.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_rock_type.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_rock_type.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_rock_type.Style.GradientAngle = 90
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX11.Name = "LabelX11"
        '
        'RockStrengthValueSlider1
        '
        resources.ApplyResources(Me.RockStrengthValueSlider1, "RockStrengthValueSlider1")
        Me.RockStrengthValueSlider1.Name = "RockStrengthValueSlider1"
        Me.RockStrengthValueSlider1.SelectedValue = 0.5R
        '
        'cbo_rock_type
        '
        Me.cbo_rock_type.DisplayMember = "Text"
        Me.cbo_rock_type.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_rock_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_rock_type.ExcludedEnums = Nothing
        Me.cbo_rock_type.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_rock_type, "cbo_rock_type")
        Me.cbo_rock_type.Items.AddRange(New Object() {Me.ComboItem9, Me.ComboItem5, Me.ComboItem10, Me.ComboItem4, Me.ComboItem11, Me.ComboItem12})
        Me.cbo_rock_type.Name = "cbo_rock_type"
        Me.cbo_rock_type.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ComboItem9
        '
        resources.ApplyResources(Me.ComboItem9, "ComboItem9")
        '
        'ComboItem5
        '
        resources.ApplyResources(Me.ComboItem5, "ComboItem5")
        '
        'ComboItem10
        '
        resources.ApplyResources(Me.ComboItem10, "ComboItem10")
        '
        'ComboItem4
        '
        resources.ApplyResources(Me.ComboItem4, "ComboItem4")
        '
        'ComboItem11
        '
        resources.ApplyResources(Me.ComboItem11, "ComboItem11")
        '
        'ComboItem12
        '
        resources.ApplyResources(Me.ComboItem12, "ComboItem12")
        '
        'PanelEx8
        '
        resources.ApplyResources(Me.PanelEx8, "PanelEx8")
        Me.PanelEx8.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx8.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx8.Controls.Add(Me.cbo_data_entry_method)
        Me.PanelEx8.Controls.Add(Me.lbl_data_entry_method)
        Me.PanelEx8.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx8.Name = "PanelEx8"
        Me.PanelEx8.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx8.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx8.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx8.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx8.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx8.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx8.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx8.Style.GradientAngle = 90
        '
        'cbo_data_entry_method
        '
        Me.cbo_data_entry_method.DisplayMember = "Text"
        Me.cbo_data_entry_method.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_data_entry_method.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_data_entry_method.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_data_entry_method, "cbo_data_entry_method")
        Me.cbo_data_entry_method.Items.AddRange(New Object() {Me.ComboItem7, Me.ComboItem8})
        Me.cbo_data_entry_method.Name = "cbo_data_entry_method"
        Me.cbo_data_entry_method.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ComboItem7
        '
        resources.ApplyResources(Me.ComboItem7, "ComboItem7")
        '
        'ComboItem8
        '
        resources.ApplyResources(Me.ComboItem8, "ComboItem8")
        '
        'lbl_data_entry_method
        '
        resources.ApplyResources(Me.lbl_data_entry_method, "lbl_data_entry_method")
        Me.lbl_data_entry_method.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_data_entry_method.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_data_entry_method.Name = "lbl_data_entry_method"
        '
        'panel_hole_diameter
        '
        resources.ApplyResources(Me.panel_hole_diameter, "panel_hole_diameter")
        Me.panel_hole_diameter.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_hole_diameter.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_hole_diameter.Controls.Add(Me.LabelX14)
        Me.panel_hole_diameter.Controls.Add(Me.cbo_data_entry)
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
        'LabelX14
        '
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelX14.Name = "LabelX14"
        '
        'cbo_data_entry
        '
        Me.cbo_data_entry.DisplayMember = "Text"
        Me.cbo_data_entry.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_data_entry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_data_entry.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_data_entry, "cbo_data_entry")
        Me.cbo_data_entry.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2, Me.ComboItem3})
        Me.cbo_data_entry.Name = "cbo_data_entry"
        Me.cbo_data_entry.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'ComboItem3
        '
        resources.ApplyResources(Me.ComboItem3, "ComboItem3")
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
        'panel_explosive_parameters
        '
        resources.ApplyResources(Me.panel_explosive_parameters, "panel_explosive_parameters")
        Me.panel_explosive_parameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_explosive_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_explosive_parameters.Controls.Add(Me.Label12)
        Me.panel_explosive_parameters.Controls.Add(Me.dui_explosive_density)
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
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        Me.dui_explosive_density.DisplayedDigits = 3
        Me.dui_explosive_density.PushButtonEnabled = True
        Me.dui_explosive_density.PushButtonImage = Nothing
        Me.dui_explosive_density.TabStop = False
        Me.dui_explosive_density.WidthOfUnitSelector = 56
        '
        'PanelEx9
        '
        resources.ApplyResources(Me.PanelEx9, "PanelEx9")
        Me.PanelEx9.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx9.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx9.Controls.Add(Me.lbl_error_explosive)
        Me.PanelEx9.Controls.Add(Me.Label5)
        Me.PanelEx9.Controls.Add(Me.btn_open_explosive)
        Me.PanelEx9.Controls.Add(Me.cbo_explosive)
        Me.PanelEx9.Controls.Add(Me.btn_open_explosive_calculator)
        Me.PanelEx9.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx9.Name = "PanelEx9"
        Me.PanelEx9.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx9.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx9.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx9.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx9.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx9.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx9.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx9.Style.GradientAngle = 90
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
        'btn_open_explosive_calculator
        '
        resources.ApplyResources(Me.btn_open_explosive_calculator, "btn_open_explosive_calculator")
        Me.btn_open_explosive_calculator.Name = "btn_open_explosive_calculator"
        Me.btn_open_explosive_calculator.TabStop = False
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
        'panel_rock_properties
        '
        resources.ApplyResources(Me.panel_rock_properties, "panel_rock_properties")
        Me.panel_rock_properties.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_rock_properties.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_rock_properties.Controls.Add(Me.Label4)
        Me.panel_rock_properties.Controls.Add(Me.Label2)
        Me.panel_rock_properties.Controls.Add(Me.Label1)
        Me.panel_rock_properties.Controls.Add(Me.dui_dynamic_compressive_strength)
        Me.panel_rock_properties.Controls.Add(Me.LabelX9)
        Me.panel_rock_properties.Controls.Add(Me.dui_swave)
        Me.panel_rock_properties.Controls.Add(Me.LabelX10)
        Me.panel_rock_properties.Controls.Add(Me.dui_crack_velocity)
        Me.panel_rock_properties.Controls.Add(Me.Label3)
        Me.panel_rock_properties.Controls.Add(Me.dui_dynamic_tensile_strength)
        Me.panel_rock_properties.Controls.Add(Me.dui_static_compressive_strength)
        Me.panel_rock_properties.Controls.Add(Me.dui_static_tensile_strength)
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
        Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label2
        '
        Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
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
        Me.dui_dynamic_compressive_strength.DisplayedDigits = 0
        Me.dui_dynamic_compressive_strength.PushButtonEnabled = True
        Me.dui_dynamic_compressive_strength.PushButtonImage = Nothing
        Me.dui_dynamic_compressive_strength.TabStop = False
        Me.dui_dynamic_compressive_strength.WidthOfUnitSelector = 56
        '
        'LabelX9
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX9, "LabelX9")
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
        Me.dui_swave.DisplayedDigits = 0
        Me.dui_swave.PushButtonEnabled = True
        Me.dui_swave.PushButtonImage = Nothing
        Me.dui_swave.TabStop = False
        Me.dui_swave.WidthOfUnitSelector = 56
        '
        'LabelX10
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.Name = "LabelX10"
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
        Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label3, "Label3")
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
        Me.dui_dynamic_tensile_strength.DisplayedDigits = 0
        Me.dui_dynamic_tensile_strength.PushButtonEnabled = True
        Me.dui_dynamic_tensile_strength.PushButtonImage = Nothing
        Me.dui_dynamic_tensile_strength.TabStop = False
        Me.dui_dynamic_tensile_strength.WidthOfUnitSelector = 56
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
        Me.dui_static_compressive_strength.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NAN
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
        Me.dui_static_tensile_strength.DisplayedDigits = 0
        Me.dui_static_tensile_strength.PushButtonEnabled = True
        Me.dui_static_tensile_strength.PushButtonImage = CType(resources.GetObject("dui_static_tensile_strength.PushButtonImage"), System.Drawing.Image)
        Me.dui_static_tensile_strength.ShowRequiredInputHighlight = True
        Me.dui_static_tensile_strength.TabStop = False
        Me.dui_static_tensile_strength.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NAN
        Me.dui_static_tensile_strength.WidthOfUnitSelector = 56
        '
        'panel_sts
        '
        resources.ApplyResources(Me.panel_sts, "panel_sts")
        Me.panel_sts.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_sts.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_sts.Controls.Add(Me.PWaveLabel)
        Me.panel_sts.Controls.Add(Me.lbl_density)
        Me.panel_sts.Controls.Add(Me.dui_pwave)
        Me.panel_sts.Controls.Add(Me.dui_rock_density)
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
        'PWaveLabel
        '
        Me.PWaveLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.PWaveLabel, "PWaveLabel")
        Me.PWaveLabel.Name = "PWaveLabel"
        '
        'lbl_density
        '
        Me.lbl_density.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_density, "lbl_density")
        Me.lbl_density.Name = "lbl_density"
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
        'panel_selected_rock
        '
        resources.ApplyResources(Me.panel_selected_rock, "panel_selected_rock")
        Me.panel_selected_rock.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_selected_rock.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_selected_rock.Controls.Add(Me.lbl_error_rock)
        Me.panel_selected_rock.Controls.Add(Me.btn_open_rock)
        Me.panel_selected_rock.Controls.Add(Me.cbo_rock)
        Me.panel_selected_rock.Controls.Add(Me.Label18)
        Me.panel_selected_rock.DisabledBackColor = System.Drawing.Color.Empty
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
        Me.cbo_rock.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbo_rock.UseCustomBackColor = True
        '
        'Label18
        '
        Me.Label18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'lbl_heading_rock_parameters
        '
        resources.ApplyResources(Me.lbl_heading_rock_parameters, "lbl_heading_rock_parameters")
        Me.lbl_heading_rock_parameters.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_rock_parameters.Name = "lbl_heading_rock_parameters"
        Me.lbl_heading_rock_parameters.PaddingBottom = 2
        Me.lbl_heading_rock_parameters.PaddingLeft = 18
        Me.lbl_heading_rock_parameters.PaddingRight = 20
        Me.lbl_heading_rock_parameters.PaddingTop = 15
        Me.lbl_heading_rock_parameters.TextLineAlignment = System.Drawing.StringAlignment.Near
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
        resources.ApplyResources(Me.panel_title, "panel_title")
        Me.panel_title.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_title.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        Me.lbl_title.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.lbl_title.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_copy, Me.btn_clear_all, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_show_additional_values, Me.btn_help})
        Me.Bar1.ItemSpacing = 5
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 0
        Me.Bar1.PaddingRight = 0
        Me.Bar1.PaddingTop = 0
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'btn_options
        '
        Me.btn_options.AutoExpandOnClick = True
        Me.btn_options.ChartLabel = "Chart"
        Me.btn_options.Name = "btn_options"
        Me.btn_options.ShowChartOptions = True
        Me.btn_options.ShowPressureScale = True
        Me.btn_options.ShowUnitSelectors = False
        Me.btn_options.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Project
        '
        'btn_copy
        '
        Me.btn_copy.BeginGroup = True
        Me.btn_copy.Name = "btn_copy"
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
        'AttenuationControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "AttenuationControl"
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_right.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_data.ResumeLayout(False)
        Me.panel_data.PerformLayout()
        Me.panel_comments.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx3.PerformLayout()
        Me.PanelEx7.ResumeLayout(False)
        Me.PanelEx7.PerformLayout()
        Me.panel_calculated_values.ResumeLayout(False)
        Me.panel_calculated_values.PerformLayout()
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx4.PerformLayout()
        Me.PanelEx6.ResumeLayout(False)
        Me.PanelEx6.PerformLayout()
        Me.PanelEx5.ResumeLayout(False)
        Me.PanelEx5.PerformLayout()
        Me.panel_rock_type.ResumeLayout(False)
        Me.panel_rock_type.PerformLayout()
        Me.PanelEx8.ResumeLayout(False)
        Me.PanelEx8.PerformLayout()
        Me.panel_hole_diameter.ResumeLayout(False)
        Me.panel_hole_diameter.PerformLayout()
        Me.panel_explosive_parameters.ResumeLayout(False)
        Me.panel_explosive_parameters.PerformLayout()
        Me.PanelEx9.ResumeLayout(False)
        Me.PanelEx9.PerformLayout()
        Me.panel_rock_properties.ResumeLayout(False)
        Me.panel_sts.ResumeLayout(False)
        Me.panel_selected_rock.ResumeLayout(False)
        Me.panel_selected_rock.PerformLayout()
        Me.panel_info.ResumeLayout(False)
        Me.panel_info.PerformLayout()
        Me.panel_title.ResumeLayout(False)
        Me.panel_title.PerformLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
