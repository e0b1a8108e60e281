Imports Aegis.Visual
Imports DevComponents.DotNetBar
Imports Stroma.Foundation
Imports CalteNor

Namespace DBAdmin.Explosive
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ExplosiveForm3
    Inherits ChildFormSuperClass


    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExplosiveForm3))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_options = New SmallSettingsMenuButtonItem()
        Me.btn_copy = New SmallCopyMenuButtonItem()
        Me.btn_increase_digits = New SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New SmallDecreaseDecimalButtonItem()
        Me.btn_pattern_calculator = New SmallPatternCalculatorButtonItem()
        Me.btn_help = New SmallHelpButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.txt_comments = New CalteNor.EnhancedRichTextbox()
        Me.textbox_comments = New CalteNor.EnhancedRichTextbox()
        Me.ProductGridGroupPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.grid_parameters = New VODParametersGrid()
        Me.chartcontrol_breaker_statistics = New ExplosiveCharts()
        Me.combobox_vodparameters = New VODComboBox()
        Me.grid_diameters = New ChargeDiametersGrid()
        Me.ButtonVODParameters = New DevComponents.DotNetBar.ButtonX()
        Me.Label41 = New DevComponents.DotNetBar.LabelX()
        Me.CommentsLabel = New DevComponents.DotNetBar.LabelX()
        Me.panel_priming = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.Label5 = New DevComponents.DotNetBar.LabelX()
        Me.DetonatorSensitivityLabel = New DevComponents.DotNetBar.LabelX()
        Me.textbox_primer_notes = New CalteNor.EnhancedRichTextbox()
        Me.sw_primer_required = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.Label15 = New DevComponents.DotNetBar.LabelX()
        Me.dui_cord_sensitivity = New CalteNor.DoubleUnitInput3()
        Me.dui_detonator_sensitivity = New CalteNor.DoubleUnitInput3()
        Me.dui_primer_weight = New CalteNor.DoubleUnitInput3()
        Me.PrimerWeightLabel = New DevComponents.DotNetBar.LabelX()
        Me.panel_explosive_properties = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.Label3 = New DevComponents.DotNetBar.LabelX()
        Me.Label4 = New DevComponents.DotNetBar.LabelX()
        Me.textbox_manufacturer = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.dui_rbs = New CalteNor.DoubleUnitInput3()
        Me.dui_rws = New CalteNor.DoubleUnitInput3()
        Me.dui_thermochemical_energy = New CalteNor.DoubleUnitInput3()
        Me.dui_sd = New CalteNor.DoubleUnitInput3()
        Me.dui_density = New CalteNor.DoubleUnitInput3()
        Me.grid_name_and_id = New NameAndIDGrid()
        Me.Label11 = New DevComponents.DotNetBar.LabelX()
        Me.textbox_datasource = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.textbox_mining_method = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label10 = New DevComponents.DotNetBar.LabelX()
        Me.colorpicker_explosive = New CalteNor.CustomColorPickerButton()
        Me.Label6 = New DevComponents.DotNetBar.LabelX()
        Me.Label31 = New DevComponents.DotNetBar.LabelX()
        Me.Label36 = New DevComponents.DotNetBar.LabelX()
        Me.Label9 = New DevComponents.DotNetBar.LabelX()
        Me.Label27 = New DevComponents.DotNetBar.LabelX()
        Me.Label8 = New DevComponents.DotNetBar.LabelX()
        Me.panel_environment = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.Label1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.sw_water_resistant = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.sw_bulk = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.dui_temperature_hi = New CalteNor.DoubleUnitInput3()
        Me.textbox_fume_class = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.Label12 = New DevComponents.DotNetBar.LabelX()
        Me.dui_temperature_low = New CalteNor.DoubleUnitInput3()
        Me.DialogPanel = New DevComponents.DotNetBar.PanelEx()
        Me.ButtonCancel = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonOK = New DevComponents.DotNetBar.ButtonX()
        Me.btn_close = New DevComponents.DotNetBar.ButtonX()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.ProductGridGroupPanel.SuspendLayout()
        Me.panel_priming.SuspendLayout()
        Me.panel_explosive_properties.SuspendLayout()
        Me.panel_environment.SuspendLayout()
        Me.DialogPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-LICENSE-KEY"
        '
        'Bar1
        '
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.AntiAlias = True
        Me.Bar1.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.Sunken
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_pattern_calculator, Me.btn_help})
        Me.Bar1.ItemSpacing = 5
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 0
        Me.Bar1.PaddingRight = 0
        Me.Bar1.PaddingTop = 0
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.Bar1, CType(resources.GetObject("Bar1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.Bar1.TabStop = False
        '
        'btn_options
        '
        resources.ApplyResources(Me.btn_options, "btn_options")
        Me.btn_options.AutoExpandOnClick = True
        Me.btn_options.Name = "btn_options"
        Me.btn_options.ShowUnitSelectorsChecked = False
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_options, CType(resources.GetObject("btn_options.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.btn_options.UseSuperTooltip = False
        '
        'btn_copy
        '
        resources.ApplyResources(Me.btn_copy, "btn_copy")
        Me.btn_copy.BeginGroup = True
        Me.btn_copy.Name = "btn_copy"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_copy, CType(resources.GetObject("btn_copy.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.btn_copy.UseSuperTooltip = False
        '
        'btn_increase_digits
        '
        resources.ApplyResources(Me.btn_increase_digits, "btn_increase_digits")
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.IconSize = SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_increase_digits, CType(resources.GetObject("btn_increase_digits.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.btn_increase_digits.UseSuperTooltip = False
        '
        'btn_decrease_digits
        '
        resources.ApplyResources(Me.btn_decrease_digits, "btn_decrease_digits")
        Me.btn_decrease_digits.IconSize = SmallDecreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_decrease_digits, CType(resources.GetObject("btn_decrease_digits.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.btn_decrease_digits.UseSuperTooltip = False
        '
        'btn_pattern_calculator
        '
        resources.ApplyResources(Me.btn_pattern_calculator, "btn_pattern_calculator")
        Me.btn_pattern_calculator.BeginGroup = True
        Me.btn_pattern_calculator.Name = "btn_pattern_calculator"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_pattern_calculator, CType(resources.GetObject("btn_pattern_calculator.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_help
        '
        resources.ApplyResources(Me.btn_help, "btn_help")
        Me.btn_help.BeginGroup = True
        Me.btn_help.Name = "btn_help"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_help, CType(resources.GetObject("btn_help.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.btn_help.UseSuperTooltip = False
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.txt_comments)
        Me.PanelEx1.Controls.Add(Me.textbox_comments)
        Me.PanelEx1.Controls.Add(Me.ProductGridGroupPanel)
        Me.PanelEx1.Controls.Add(Me.CommentsLabel)
        Me.PanelEx1.Controls.Add(Me.panel_priming)
        Me.PanelEx1.Controls.Add(Me.panel_explosive_properties)
        Me.PanelEx1.Controls.Add(Me.panel_environment)
        Me.PanelEx1.Controls.Add(Me.DialogPanel)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'txt_comments
        '
        resources.ApplyResources(Me.txt_comments, "txt_comments")
        Me.txt_comments.BackgroundStyle.Class = "RichTextBoxBorder"
        Me.txt_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txt_comments.Name = "txt_comments"
        Me.txt_comments.RichText = "{\rtf1\ansi\deff0\pard\par}"
        Me.txt_comments.Rtf = "{\rtf1\ansi\deff0\pard\par}"
        '
        'textbox_comments
        '
        resources.ApplyResources(Me.textbox_comments, "textbox_comments")
        Me.textbox_comments.BackgroundStyle.Class = "RichTextBoxBorder"
        Me.textbox_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_comments.Name = "textbox_comments"
        Me.textbox_comments.RichText = "{\rtf1\ansi\deff0\pard\par}"
        Me.textbox_comments.Rtf = "{\rtf1\ansi\deff0\pard\par}"
        '
        'ProductGridGroupPanel
        '
        resources.ApplyResources(Me.ProductGridGroupPanel, "ProductGridGroupPanel")
        Me.ProductGridGroupPanel.BackColor = System.Drawing.Color.Transparent
        Me.ProductGridGroupPanel.CanvasColor = System.Drawing.Color.Transparent
        Me.ProductGridGroupPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ProductGridGroupPanel.Controls.Add(Me.grid_parameters)
        Me.ProductGridGroupPanel.Controls.Add(Me.chartcontrol_breaker_statistics)
        Me.ProductGridGroupPanel.Controls.Add(Me.combobox_vodparameters)
        Me.ProductGridGroupPanel.Controls.Add(Me.grid_diameters)
        Me.ProductGridGroupPanel.Controls.Add(Me.ButtonVODParameters)
        Me.ProductGridGroupPanel.Controls.Add(Me.Label41)
        Me.ProductGridGroupPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.ProductGridGroupPanel.DrawTitleBox = False
        Me.ProductGridGroupPanel.Name = "ProductGridGroupPanel"
        Me.ProductGridGroupPanel.Style.BackColor = System.Drawing.Color.FromArgb(150, 255, 255, 255)
        Me.ProductGridGroupPanel.Style.BackColor2 = System.Drawing.Color.FromArgb(150, 255, 255, 255)
        Me.ProductGridGroupPanel.Style.BackColorGradientAngle = 90
        Me.ProductGridGroupPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ProductGridGroupPanel.Style.BorderBottomWidth = 1
        Me.ProductGridGroupPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ProductGridGroupPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ProductGridGroupPanel.Style.BorderLeftWidth = 1
        Me.ProductGridGroupPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ProductGridGroupPanel.Style.BorderRightWidth = 1
        Me.ProductGridGroupPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ProductGridGroupPanel.Style.BorderTopWidth = 1
        Me.ProductGridGroupPanel.Style.CornerDiameter = 1
        Me.ProductGridGroupPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.ProductGridGroupPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ProductGridGroupPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.ProductGridGroupPanel.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProductGridGroupPanel.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.ProductGridGroupPanel, CType(resources.GetObject("ProductGridGroupPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.grid_parameters.DisplayBaseUnits = False
        Me.grid_parameters.IsReadOnly = True
        resources.ApplyResources(Me.grid_parameters, "grid_parameters")
        Me.grid_parameters.MainTitle = ""
        Me.grid_parameters.MaxNumberOfGroups = 4
        Me.grid_parameters.Name = "grid_parameters"
        Me.grid_parameters.PreventNonNumericPaste = True
        Me.grid_parameters.RetainEmptyEntries = False
        '
        'chartcontrol_breaker_statistics
        '
        resources.ApplyResources(Me.chartcontrol_breaker_statistics, "chartcontrol_breaker_statistics")
        Me.chartcontrol_breaker_statistics.CurrentState = ExplosiveCharts.ChartState.read_only
        Me.chartcontrol_breaker_statistics.DisplayBaseUnits = False
        Me.chartcontrol_breaker_statistics.Name = "chartcontrol_breaker_statistics"
        Me.SuperTooltip1.SetSuperTooltip(Me.chartcontrol_breaker_statistics, CType(resources.GetObject("chartcontrol_breaker_statistics.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.chartcontrol_breaker_statistics.ShowWarningWhenNoVODCurve = True
        '
        'combobox_vodparameters
        '
        resources.ApplyResources(Me.combobox_vodparameters, "combobox_vodparameters")
        Me.combobox_vodparameters.DisplayMember = "Text"
        Me.combobox_vodparameters.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.combobox_vodparameters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combobox_vodparameters.FormattingEnabled = True
        Me.combobox_vodparameters.Name = "combobox_vodparameters"
        Me.combobox_vodparameters.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.combobox_vodparameters, CType(resources.GetObject("combobox_vodparameters.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.combobox_vodparameters.UseCustomBackColor = True
        '
        'grid_parameters
        '
        resources.ApplyResources(Me.grid_parameters, "grid_parameters")
        Me.grid_parameters.BackColor = System.Drawing.Color.Transparent
        Me.grid_parameters.DisplayBaseUnits = False
        Me.grid_parameters.MainTitle = ""
        Me.grid_parameters.MaxNumberOfGroups = 4
        Me.grid_parameters.Name = "grid_parameters"
        Me.grid_parameters.PreventNonNumericPaste = False
        Me.grid_parameters.RetainEmptyEntries = False
        Me.SuperTooltip1.SetSuperTooltip(Me.grid_parameters, CType(resources.GetObject("grid_parameters.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.grid_parameters.TabStop = False
        Me.grid_parameters.VODParameters = Nothing
        '
        'grid_diameters
        '
        resources.ApplyResources(Me.grid_diameters, "grid_diameters")
        Me.grid_diameters.DisplayBaseUnits = False
        Me.grid_diameters.DisplayedDigits = 2
        Me.grid_diameters.MainTitle = ""
        Me.grid_diameters.MaxNumberOfGroups = 4
        Me.grid_diameters.Name = "grid_diameters"
        Me.grid_diameters.PreventNonNumericPaste = False
        Me.grid_diameters.RetainEmptyEntries = False
        Me.SuperTooltip1.SetSuperTooltip(Me.grid_diameters, CType(resources.GetObject("grid_diameters.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.grid_diameters.TabStop = False
        '
        'ButtonVODParameters
        '
        resources.ApplyResources(Me.ButtonVODParameters, "ButtonVODParameters")
        Me.ButtonVODParameters.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonVODParameters.Name = "ButtonVODParameters"
        Me.ButtonVODParameters.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonVODParameters, CType(resources.GetObject("ButtonVODParameters.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label41.Name = "Label41"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label41, CType(resources.GetObject("Label41.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'CommentsLabel
        '
        resources.ApplyResources(Me.CommentsLabel, "CommentsLabel")
        Me.CommentsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CommentsLabel.Name = "CommentsLabel"
        Me.SuperTooltip1.SetSuperTooltip(Me.CommentsLabel, CType(resources.GetObject("CommentsLabel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'panel_priming
        '
        resources.ApplyResources(Me.panel_priming, "panel_priming")
        Me.panel_priming.BackColor = System.Drawing.Color.Transparent
        Me.panel_priming.CanvasColor = System.Drawing.Color.Transparent
        Me.panel_priming.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_priming.Controls.Add(Me.Label5)
        Me.panel_priming.Controls.Add(Me.DetonatorSensitivityLabel)
        Me.panel_priming.Controls.Add(Me.textbox_primer_notes)
        Me.panel_priming.Controls.Add(Me.sw_primer_required)
        Me.panel_priming.Controls.Add(Me.LabelX1)
        Me.panel_priming.Controls.Add(Me.Label15)
        Me.panel_priming.Controls.Add(Me.dui_cord_sensitivity)
        Me.panel_priming.Controls.Add(Me.dui_detonator_sensitivity)
        Me.panel_priming.Controls.Add(Me.dui_primer_weight)
        Me.panel_priming.Controls.Add(Me.PrimerWeightLabel)
        Me.panel_priming.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_priming.DrawTitleBox = False
        Me.panel_priming.Name = "panel_priming"
        Me.panel_priming.Style.BackColor = System.Drawing.Color.FromArgb(150, 255, 255, 255)
        Me.panel_priming.Style.BackColor2 = System.Drawing.Color.FromArgb(150, 255, 255, 255)
        Me.panel_priming.Style.BackColorGradientAngle = 90
        Me.panel_priming.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_priming.Style.BorderBottomWidth = 1
        Me.panel_priming.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_priming.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_priming.Style.BorderLeftWidth = 1
        Me.panel_priming.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_priming.Style.BorderRightWidth = 1
        Me.panel_priming.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_priming.Style.BorderTopWidth = 1
        Me.panel_priming.Style.CornerDiameter = 1
        Me.panel_priming.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.panel_priming.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_priming.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.panel_priming.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panel_priming.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.panel_priming, CType(resources.GetObject("panel_priming.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label5.Name = "Label5"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label5, CType(resources.GetObject("Label5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'DetonatorSensitivityLabel
        '
        resources.ApplyResources(Me.DetonatorSensitivityLabel, "DetonatorSensitivityLabel")
        Me.DetonatorSensitivityLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DetonatorSensitivityLabel.Name = "DetonatorSensitivityLabel"
        Me.SuperTooltip1.SetSuperTooltip(Me.DetonatorSensitivityLabel, CType(resources.GetObject("DetonatorSensitivityLabel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'textbox_primer_notes
        '
        resources.ApplyResources(Me.textbox_primer_notes, "textbox_primer_notes")
        Me.textbox_primer_notes.BackgroundStyle.Class = "RichTextBoxBorder"
        Me.textbox_primer_notes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_primer_notes.Name = "textbox_primer_notes"
        Me.textbox_primer_notes.RichText = "{\rtf1\ansi\deff0\pard\par}"
        Me.textbox_primer_notes.Rtf = "{\rtf1\ansi\deff0\pard\par}"
        '
        'sw_primer_required
        '
        resources.ApplyResources(Me.sw_primer_required, "sw_primer_required")
        Me.sw_primer_required.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_primer_required.Name = "sw_primer_required"
        Me.sw_primer_required.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_primer_required, CType(resources.GetObject("sw_primer_required.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX1, CType(resources.GetObject("LabelX1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label15.Name = "Label15"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label15, CType(resources.GetObject("Label15.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'dui_cord_sensitivity
        '
        resources.ApplyResources(Me.dui_cord_sensitivity, "dui_cord_sensitivity")
        Me.dui_cord_sensitivity.BackColor = System.Drawing.Color.Transparent
        Me.dui_cord_sensitivity.isInfinityDisplayed = False
        Me.dui_cord_sensitivity.IsInputReadOnly = False
        Me.dui_cord_sensitivity.isNaNDisplayed = False
        Me.dui_cord_sensitivity.isZeroDisplayed = False
        Me.dui_cord_sensitivity.LeaveSpaceForPushButton = False
        Me.dui_cord_sensitivity.MinBaseValue = 0R
        Me.dui_cord_sensitivity.Name = "dui_cord_sensitivity"
        Me.dui_cord_sensitivity.DisplayedDigits = 3
        Me.dui_cord_sensitivity.PushButtonEnabled = True
        Me.dui_cord_sensitivity.PushButtonImage = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.dui_cord_sensitivity, CType(resources.GetObject("dui_cord_sensitivity.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'dui_detonator_sensitivity
        '
        resources.ApplyResources(Me.dui_detonator_sensitivity, "dui_detonator_sensitivity")
        Me.dui_detonator_sensitivity.BackColor = System.Drawing.Color.Transparent
        Me.dui_detonator_sensitivity.HideTextWhenDisabled = True
        Me.dui_detonator_sensitivity.isInfinityDisplayed = False
        Me.dui_detonator_sensitivity.IsInputReadOnly = False
        Me.dui_detonator_sensitivity.isNaNDisplayed = False
        Me.dui_detonator_sensitivity.isZeroDisplayed = False
        Me.dui_detonator_sensitivity.LeaveSpaceForPushButton = False
        Me.dui_detonator_sensitivity.MinBaseValue = 0R
        Me.dui_detonator_sensitivity.Name = "dui_detonator_sensitivity"
        Me.dui_detonator_sensitivity.DisplayedDigits = 3
        Me.dui_detonator_sensitivity.PushButtonEnabled = True
        Me.dui_detonator_sensitivity.PushButtonImage = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.dui_detonator_sensitivity, CType(resources.GetObject("dui_detonator_sensitivity.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'dui_primer_weight
        '
        resources.ApplyResources(Me.dui_primer_weight, "dui_primer_weight")
        Me.dui_primer_weight.BackColor = System.Drawing.Color.Transparent
        Me.dui_primer_weight.HideTextWhenDisabled = True
        Me.dui_primer_weight.isInfinityDisplayed = False
        Me.dui_primer_weight.IsInputReadOnly = False
        Me.dui_primer_weight.isNaNDisplayed = False
        Me.dui_primer_weight.isZeroDisplayed = False
        Me.dui_primer_weight.LeaveSpaceForPushButton = False
        Me.dui_primer_weight.MinBaseValue = 0R
        Me.dui_primer_weight.Name = "dui_primer_weight"
        Me.dui_primer_weight.DisplayedDigits = 3
        Me.dui_primer_weight.PushButtonEnabled = True
        Me.dui_primer_weight.PushButtonImage = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.dui_primer_weight, CType(resources.GetObject("dui_primer_weight.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'PrimerWeightLabel
        '
        resources.ApplyResources(Me.PrimerWeightLabel, "PrimerWeightLabel")
        Me.PrimerWeightLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PrimerWeightLabel.Name = "PrimerWeightLabel"
        Me.SuperTooltip1.SetSuperTooltip(Me.PrimerWeightLabel, CType(resources.GetObject("PrimerWeightLabel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'panel_explosive_properties
        '
        resources.ApplyResources(Me.panel_explosive_properties, "panel_explosive_properties")
        Me.panel_explosive_properties.BackColor = System.Drawing.Color.Transparent
        Me.panel_explosive_properties.CanvasColor = System.Drawing.Color.Transparent
        Me.panel_explosive_properties.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_explosive_properties.Controls.Add(Me.Label3)
        Me.panel_explosive_properties.Controls.Add(Me.Label4)
        Me.panel_explosive_properties.Controls.Add(Me.textbox_manufacturer)
        Me.panel_explosive_properties.Controls.Add(Me.dui_rbs)
        Me.panel_explosive_properties.Controls.Add(Me.dui_rws)
        Me.panel_explosive_properties.Controls.Add(Me.dui_thermochemical_energy)
        Me.panel_explosive_properties.Controls.Add(Me.dui_sd)
        Me.panel_explosive_properties.Controls.Add(Me.dui_density)
        Me.panel_explosive_properties.Controls.Add(Me.grid_name_and_id)
        Me.panel_explosive_properties.Controls.Add(Me.Label11)
        Me.panel_explosive_properties.Controls.Add(Me.textbox_datasource)
        Me.panel_explosive_properties.Controls.Add(Me.textbox_mining_method)
        Me.panel_explosive_properties.Controls.Add(Me.Label10)
        Me.panel_explosive_properties.Controls.Add(Me.colorpicker_explosive)
        Me.panel_explosive_properties.Controls.Add(Me.Label6)
        Me.panel_explosive_properties.Controls.Add(Me.Label31)
        Me.panel_explosive_properties.Controls.Add(Me.Label36)
        Me.panel_explosive_properties.Controls.Add(Me.Label9)
        Me.panel_explosive_properties.Controls.Add(Me.Label27)
        Me.panel_explosive_properties.Controls.Add(Me.Label8)
        Me.panel_explosive_properties.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_explosive_properties.DrawTitleBox = False
        Me.panel_explosive_properties.Name = "panel_explosive_properties"
        Me.panel_explosive_properties.Style.BackColor = System.Drawing.Color.FromArgb(150, 255, 255, 255)
        Me.panel_explosive_properties.Style.BackColor2 = System.Drawing.Color.FromArgb(150, 255, 255, 255)
        Me.panel_explosive_properties.Style.BackColorGradientAngle = 90
        Me.panel_explosive_properties.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_explosive_properties.Style.BorderBottomWidth = 1
        Me.panel_explosive_properties.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_explosive_properties.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_explosive_properties.Style.BorderLeftWidth = 1
        Me.panel_explosive_properties.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_explosive_properties.Style.BorderRightWidth = 1
        Me.panel_explosive_properties.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_explosive_properties.Style.BorderTopWidth = 1
        Me.panel_explosive_properties.Style.CornerDiameter = 1
        Me.panel_explosive_properties.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.panel_explosive_properties.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_explosive_properties.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.panel_explosive_properties.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panel_explosive_properties.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.panel_explosive_properties, CType(resources.GetObject("panel_explosive_properties.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label3.Name = "Label3"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label3, CType(resources.GetObject("Label3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label4.Name = "Label4"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label4, CType(resources.GetObject("Label4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'textbox_manufacturer
        '
        resources.ApplyResources(Me.textbox_manufacturer, "textbox_manufacturer")
        Me.textbox_manufacturer.Border.Class = "TextBoxBorder"
        Me.textbox_manufacturer.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_manufacturer.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_manufacturer.ButtonCustom.DisplayPosition"), Integer)
        Me.textbox_manufacturer.ButtonCustom.Image = CType(resources.GetObject("textbox_manufacturer.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_manufacturer.ButtonCustom.Text = resources.GetString("textbox_manufacturer.ButtonCustom.Text")
        Me.textbox_manufacturer.ButtonCustom.Tooltip = resources.GetString("textbox_manufacturer.ButtonCustom.Tooltip")
        Me.textbox_manufacturer.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_manufacturer.ButtonCustom2.DisplayPosition"), Integer)
        Me.textbox_manufacturer.ButtonCustom2.Image = CType(resources.GetObject("textbox_manufacturer.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_manufacturer.ButtonCustom2.Text = resources.GetString("textbox_manufacturer.ButtonCustom2.Text")
        Me.textbox_manufacturer.ButtonCustom2.Tooltip = resources.GetString("textbox_manufacturer.ButtonCustom2.Tooltip")
        Me.textbox_manufacturer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox_manufacturer.Name = "textbox_manufacturer"
        Me.textbox_manufacturer.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.textbox_manufacturer, CType(resources.GetObject("textbox_manufacturer.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'dui_rbs
        '
        resources.ApplyResources(Me.dui_rbs, "dui_rbs")
        Me.dui_rbs.BackColor = System.Drawing.Color.Transparent
        Me.dui_rbs.isInfinityDisplayed = False
        Me.dui_rbs.IsInputReadOnly = False
        Me.dui_rbs.isNaNDisplayed = False
        Me.dui_rbs.isZeroDisplayed = False
        Me.dui_rbs.LeaveSpaceForPushButton = False
        Me.dui_rbs.MinBaseValue = 0R
        Me.dui_rbs.Name = "dui_rbs"
        Me.dui_rbs.DisplayedDigits = 3
        Me.dui_rbs.PushButtonEnabled = True
        Me.dui_rbs.PushButtonImage = Nothing
        Me.dui_rbs.ShowRequiredInputHighlight = True
        Me.SuperTooltip1.SetSuperTooltip(Me.dui_rbs, CType(resources.GetObject("dui_rbs.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.dui_rbs.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'dui_rws
        '
        resources.ApplyResources(Me.dui_rws, "dui_rws")
        Me.dui_rws.BackColor = System.Drawing.Color.Transparent
        Me.dui_rws.isInfinityDisplayed = False
        Me.dui_rws.IsInputReadOnly = False
        Me.dui_rws.isNaNDisplayed = False
        Me.dui_rws.isZeroDisplayed = False
        Me.dui_rws.LeaveSpaceForPushButton = False
        Me.dui_rws.MinBaseValue = 0R
        Me.dui_rws.Name = "dui_rws"
        Me.dui_rws.DisplayedDigits = 3
        Me.dui_rws.PushButtonEnabled = True
        Me.dui_rws.PushButtonImage = Nothing
        Me.dui_rws.ShowRequiredInputHighlight = True
        Me.SuperTooltip1.SetSuperTooltip(Me.dui_rws, CType(resources.GetObject("dui_rws.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.dui_rws.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'dui_thermochemical_energy
        '
        resources.ApplyResources(Me.dui_thermochemical_energy, "dui_thermochemical_energy")
        Me.dui_thermochemical_energy.BackColor = System.Drawing.Color.Transparent
        Me.dui_thermochemical_energy.isInfinityDisplayed = False
        Me.dui_thermochemical_energy.IsInputReadOnly = False
        Me.dui_thermochemical_energy.isNaNDisplayed = False
        Me.dui_thermochemical_energy.isZeroDisplayed = False
        Me.dui_thermochemical_energy.LeaveSpaceForPushButton = False
        Me.dui_thermochemical_energy.MinBaseValue = 0R
        Me.dui_thermochemical_energy.Name = "dui_thermochemical_energy"
        Me.dui_thermochemical_energy.DisplayedDigits = 3
        Me.dui_thermochemical_energy.PushButtonEnabled = True
        Me.dui_thermochemical_energy.PushButtonImage = Nothing
        Me.dui_thermochemical_energy.ShowRequiredInputHighlight = True
        Me.SuperTooltip1.SetSuperTooltip(Me.dui_thermochemical_energy, CType(resources.GetObject("dui_thermochemical_energy.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.dui_thermochemical_energy.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'dui_sd
        '
        resources.ApplyResources(Me.dui_sd, "dui_sd")
        Me.dui_sd.BackColor = System.Drawing.Color.Transparent
        Me.dui_sd.isInfinityDisplayed = False
        Me.dui_sd.IsInputReadOnly = False
        Me.dui_sd.isNaNDisplayed = False
        Me.dui_sd.isZeroDisplayed = False
        Me.dui_sd.LeaveSpaceForPushButton = False
        Me.dui_sd.MinBaseValue = 0R
        Me.dui_sd.Name = "dui_sd"
        Me.dui_sd.DisplayedDigits = 3
        Me.dui_sd.PushButtonEnabled = True
        Me.dui_sd.PushButtonImage = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.dui_sd, CType(resources.GetObject("dui_sd.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.dui_sd.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'dui_density
        '
        resources.ApplyResources(Me.dui_density, "dui_density")
        Me.dui_density.BackColor = System.Drawing.Color.Transparent
        Me.dui_density.isInfinityDisplayed = False
        Me.dui_density.IsInputReadOnly = False
        Me.dui_density.isNaNDisplayed = False
        Me.dui_density.isZeroDisplayed = False
        Me.dui_density.LeaveSpaceForPushButton = False
        Me.dui_density.MinBaseValue = 0R
        Me.dui_density.Name = "dui_density"
        Me.dui_density.DisplayedDigits = 3
        Me.dui_density.PushButtonEnabled = True
        Me.dui_density.PushButtonImage = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.dui_density, CType(resources.GetObject("dui_density.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.dui_density.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'grid_name_and_id
        '
        resources.ApplyResources(Me.grid_name_and_id, "grid_name_and_id")
        Me.grid_name_and_id.Name = "grid_name_and_id"
        Me.SuperTooltip1.SetSuperTooltip(Me.grid_name_and_id, CType(resources.GetObject("grid_name_and_id.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label11.Name = "Label11"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label11, CType(resources.GetObject("Label11.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'textbox_datasource
        '
        resources.ApplyResources(Me.textbox_datasource, "textbox_datasource")
        Me.textbox_datasource.Border.Class = "TextBoxBorder"
        Me.textbox_datasource.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_datasource.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_datasource.ButtonCustom.DisplayPosition"), Integer)
        Me.textbox_datasource.ButtonCustom.Image = CType(resources.GetObject("textbox_datasource.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_datasource.ButtonCustom.Text = resources.GetString("textbox_datasource.ButtonCustom.Text")
        Me.textbox_datasource.ButtonCustom.Tooltip = resources.GetString("textbox_datasource.ButtonCustom.Tooltip")
        Me.textbox_datasource.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_datasource.ButtonCustom2.DisplayPosition"), Integer)
        Me.textbox_datasource.ButtonCustom2.Image = CType(resources.GetObject("textbox_datasource.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_datasource.ButtonCustom2.Text = resources.GetString("textbox_datasource.ButtonCustom2.Text")
        Me.textbox_datasource.ButtonCustom2.Tooltip = resources.GetString("textbox_datasource.ButtonCustom2.Tooltip")
        Me.textbox_datasource.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox_datasource.Name = "textbox_datasource"
        Me.textbox_datasource.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.textbox_datasource, CType(resources.GetObject("textbox_datasource.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'textbox_mining_method
        '
        resources.ApplyResources(Me.textbox_mining_method, "textbox_mining_method")
        Me.textbox_mining_method.Border.Class = "TextBoxBorder"
        Me.textbox_mining_method.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_mining_method.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_mining_method.ButtonCustom.DisplayPosition"), Integer)
        Me.textbox_mining_method.ButtonCustom.Image = CType(resources.GetObject("textbox_mining_method.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_mining_method.ButtonCustom.Text = resources.GetString("textbox_mining_method.ButtonCustom.Text")
        Me.textbox_mining_method.ButtonCustom.Tooltip = resources.GetString("textbox_mining_method.ButtonCustom.Tooltip")
        Me.textbox_mining_method.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_mining_method.ButtonCustom2.DisplayPosition"), Integer)
        Me.textbox_mining_method.ButtonCustom2.Image = CType(resources.GetObject("textbox_mining_method.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_mining_method.ButtonCustom2.Text = resources.GetString("textbox_mining_method.ButtonCustom2.Text")
        Me.textbox_mining_method.ButtonCustom2.Tooltip = resources.GetString("textbox_mining_method.ButtonCustom2.Tooltip")
        Me.textbox_mining_method.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox_mining_method.Name = "textbox_mining_method"
        Me.textbox_mining_method.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.textbox_mining_method, CType(resources.GetObject("textbox_mining_method.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label10.Name = "Label10"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label10, CType(resources.GetObject("Label10.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'colorpicker_explosive
        '
        resources.ApplyResources(Me.colorpicker_explosive, "colorpicker_explosive")
        Me.colorpicker_explosive.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.colorpicker_explosive.AllowNoColor = False
        Me.colorpicker_explosive.ColorIndicatorPadding = 0
        Me.colorpicker_explosive.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.colorpicker_explosive.FocusCuesEnabled = False
        Me.colorpicker_explosive.Image = CType(resources.GetObject("colorpicker_explosive.Image"), System.Drawing.Image)
        Me.colorpicker_explosive.Name = "colorpicker_explosive"
        Me.colorpicker_explosive.SelectedColor = System.Drawing.Color.Transparent
        Me.colorpicker_explosive.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.colorpicker_explosive.ShowTransparencyOptions = False
        Me.colorpicker_explosive.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.colorpicker_explosive, CType(resources.GetObject("colorpicker_explosive.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.colorpicker_explosive.TextColor = System.Drawing.Color.Black
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label6.Name = "Label6"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label6, CType(resources.GetObject("Label6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label31.Name = "Label31"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label31, CType(resources.GetObject("Label31.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label36.Name = "Label36"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label36, CType(resources.GetObject("Label36.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label9.Name = "Label9"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label9, CType(resources.GetObject("Label9.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label27.Name = "Label27"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label27, CType(resources.GetObject("Label27.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label8.Name = "Label8"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label8, CType(resources.GetObject("Label8.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'panel_environment
        '
        resources.ApplyResources(Me.panel_environment, "panel_environment")
        Me.panel_environment.BackColor = System.Drawing.Color.Transparent
        Me.panel_environment.CanvasColor = System.Drawing.Color.Transparent
        Me.panel_environment.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_environment.Controls.Add(Me.Label1)
        Me.panel_environment.Controls.Add(Me.LabelX4)
        Me.panel_environment.Controls.Add(Me.sw_water_resistant)
        Me.panel_environment.Controls.Add(Me.LabelX3)
        Me.panel_environment.Controls.Add(Me.sw_bulk)
        Me.panel_environment.Controls.Add(Me.LabelX2)
        Me.panel_environment.Controls.Add(Me.dui_temperature_hi)
        Me.panel_environment.Controls.Add(Me.textbox_fume_class)
        Me.panel_environment.Controls.Add(Me.Label12)
        Me.panel_environment.Controls.Add(Me.dui_temperature_low)
        Me.panel_environment.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_environment.DrawTitleBox = False
        Me.panel_environment.Name = "panel_environment"
        Me.panel_environment.Style.BackColor = System.Drawing.Color.FromArgb(150, 255, 255, 255)
        Me.panel_environment.Style.BackColor2 = System.Drawing.Color.FromArgb(150, 255, 255, 255)
        Me.panel_environment.Style.BackColorGradientAngle = 90
        Me.panel_environment.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_environment.Style.BorderBottomWidth = 1
        Me.panel_environment.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_environment.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_environment.Style.BorderLeftWidth = 1
        Me.panel_environment.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_environment.Style.BorderRightWidth = 1
        Me.panel_environment.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.panel_environment.Style.BorderTopWidth = 1
        Me.panel_environment.Style.CornerDiameter = 1
        Me.panel_environment.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.panel_environment.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_environment.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.panel_environment.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.panel_environment.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.panel_environment, CType(resources.GetObject("panel_environment.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label1.Name = "Label1"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label1, CType(resources.GetObject("Label1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX4, CType(resources.GetObject("LabelX4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'sw_water_resistant
        '
        resources.ApplyResources(Me.sw_water_resistant, "sw_water_resistant")
        Me.sw_water_resistant.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_water_resistant.Name = "sw_water_resistant"
        Me.sw_water_resistant.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_water_resistant, CType(resources.GetObject("sw_water_resistant.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX3, CType(resources.GetObject("LabelX3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'sw_bulk
        '
        resources.ApplyResources(Me.sw_bulk, "sw_bulk")
        Me.sw_bulk.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_bulk.Name = "sw_bulk"
        Me.sw_bulk.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_bulk, CType(resources.GetObject("sw_bulk.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX2, CType(resources.GetObject("LabelX2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'dui_temperature_hi
        '
        resources.ApplyResources(Me.dui_temperature_hi, "dui_temperature_hi")
        Me.dui_temperature_hi.BackColor = System.Drawing.Color.Transparent
        Me.dui_temperature_hi.isInfinityDisplayed = False
        Me.dui_temperature_hi.IsInputReadOnly = False
        Me.dui_temperature_hi.isNaNDisplayed = False
        Me.dui_temperature_hi.LeaveSpaceForPushButton = False
        Me.dui_temperature_hi.Name = "dui_temperature_hi"
        Me.dui_temperature_hi.DisplayedDigits = 3
        Me.dui_temperature_hi.PushButtonEnabled = True
        Me.dui_temperature_hi.PushButtonImage = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.dui_temperature_hi, CType(resources.GetObject("dui_temperature_hi.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.dui_temperature_hi.WidthOfUnitSelector = 37
        '
        'textbox_fume_class
        '
        resources.ApplyResources(Me.textbox_fume_class, "textbox_fume_class")
        Me.textbox_fume_class.Border.Class = "TextBoxBorder"
        Me.textbox_fume_class.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_fume_class.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_fume_class.ButtonCustom.DisplayPosition"), Integer)
        Me.textbox_fume_class.ButtonCustom.Image = CType(resources.GetObject("textbox_fume_class.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_fume_class.ButtonCustom.Text = resources.GetString("textbox_fume_class.ButtonCustom.Text")
        Me.textbox_fume_class.ButtonCustom.Tooltip = resources.GetString("textbox_fume_class.ButtonCustom.Tooltip")
        Me.textbox_fume_class.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_fume_class.ButtonCustom2.DisplayPosition"), Integer)
        Me.textbox_fume_class.ButtonCustom2.Image = CType(resources.GetObject("textbox_fume_class.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_fume_class.ButtonCustom2.Text = resources.GetString("textbox_fume_class.ButtonCustom2.Text")
        Me.textbox_fume_class.ButtonCustom2.Tooltip = resources.GetString("textbox_fume_class.ButtonCustom2.Tooltip")
        Me.textbox_fume_class.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textbox_fume_class.Name = "textbox_fume_class"
        Me.textbox_fume_class.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.textbox_fume_class, CType(resources.GetObject("textbox_fume_class.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label12.Name = "Label12"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label12, CType(resources.GetObject("Label12.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'dui_temperature_low
        '
        resources.ApplyResources(Me.dui_temperature_low, "dui_temperature_low")
        Me.dui_temperature_low.BackColor = System.Drawing.Color.Transparent
        Me.dui_temperature_low.isInfinityDisplayed = False
        Me.dui_temperature_low.IsInputReadOnly = False
        Me.dui_temperature_low.isNaNDisplayed = False
        Me.dui_temperature_low.LeaveSpaceForPushButton = False
        Me.dui_temperature_low.Name = "dui_temperature_low"
        Me.dui_temperature_low.DisplayedDigits = 3
        Me.dui_temperature_low.PushButtonEnabled = True
        Me.dui_temperature_low.PushButtonImage = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.dui_temperature_low, CType(resources.GetObject("dui_temperature_low.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.dui_temperature_low.WidthOfUnitSelector = 37
        '
        'DialogPanel
        '
        resources.ApplyResources(Me.DialogPanel, "DialogPanel")
        Me.DialogPanel.Controls.Add(Me.ButtonCancel)
        Me.DialogPanel.Controls.Add(Me.ButtonOK)
        Me.DialogPanel.Controls.Add(Me.btn_close)
        Me.DialogPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.DialogPanel.Name = "DialogPanel"
        Me.SuperTooltip1.SetSuperTooltip(Me.DialogPanel, CType(resources.GetObject("DialogPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonCancel, CType(resources.GetObject("ButtonCancel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ButtonOK
        '
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonOK.Name = "ButtonOK"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonOK, CType(resources.GetObject("ButtonOK.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_close
        '
        resources.ApplyResources(Me.btn_close, "btn_close")
        Me.btn_close.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_close.Name = "btn_close"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_close, CType(resources.GetObject("btn_close.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ExplosiveForm3
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "ExplosiveForm3"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.ProductGridGroupPanel.ResumeLayout(False)
        Me.ProductGridGroupPanel.PerformLayout()
        Me.panel_priming.ResumeLayout(False)
        Me.panel_priming.PerformLayout()
        Me.panel_explosive_properties.ResumeLayout(False)
        Me.panel_environment.ResumeLayout(False)
        Me.DialogPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx1 As PanelEx
    Friend WithEvents CommentsLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_priming As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents PrimerWeightLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DetonatorSensitivityLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_explosive_properties As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents Label11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_datasource As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents textbox_mining_method As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents colorpicker_explosive As CalteNor.CustomColorPickerButton
    Friend WithEvents Label6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label31 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label27 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label36 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label41 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ButtonVODParameters As DevComponents.DotNetBar.ButtonX
    Friend WithEvents panel_environment As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents textbox_fume_class As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents grid_name_and_id As NameAndIDGrid
    Friend WithEvents dui_rbs As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_rws As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_thermochemical_energy As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_sd As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_density As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_cord_sensitivity As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_detonator_sensitivity As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_primer_weight As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_temperature_hi As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_temperature_low As CalteNor.DoubleUnitInput3
    Friend WithEvents ProductGridGroupPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents grid_diameters As ChargeDiametersGrid
    Friend WithEvents ButtonCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents DialogPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_manufacturer As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Label15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_primer_required As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_water_resistant As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_bulk As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents combobox_vodparameters As VODComboBox
    Friend WithEvents Bar1 As Bar
    Friend WithEvents btn_options As SmallSettingsMenuButtonItem
    Friend WithEvents btn_increase_digits As SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_decrease_digits As SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_copy As SmallCopyMenuButtonItem
    Friend WithEvents btn_help As SmallHelpButtonItem
    Friend WithEvents btn_close As DevComponents.DotNetBar.ButtonX
    Friend WithEvents textbox_comments As EnhancedRichTextbox
    Friend WithEvents textbox_primer_notes As EnhancedRichTextbox
    Friend WithEvents SuperTooltip1 As SuperTooltip
    Friend WithEvents chartcontrol_breaker_statistics As ExplosiveCharts
    Friend WithEvents txt_comments As EnhancedRichTextbox
    Friend WithEvents btn_pattern_calculator As SmallPatternCalculatorButtonItem
    Friend WithEvents grid_parameters As VODParametersGrid
End Class
End Namespace
