<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VODPatternCalculatorForm
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VODPatternCalculatorForm))
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.panel_right = New DevComponents.DotNetBar.PanelEx()
        Me.chartcontrol_breaker_statistics = New Aegis.ExplosiveCharts()
        Me.panel_data = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.dui_max_manufactured_bie = New CalteNor.DoubleUnitInput3()
        Me.dui_max_manufactured_dp = New CalteNor.DoubleUnitInput3()
        Me.dui_max_manufactured_vod = New CalteNor.DoubleUnitInput3()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.dui_max_manufactured_diameter = New CalteNor.DoubleUnitInput3()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.dui_min_manufactured_vod = New CalteNor.DoubleUnitInput3()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.dui_min_manufactured_diameter = New CalteNor.DoubleUnitInput3()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.panel_burden_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.dui_design_re = New CalteNor.DoubleUnitInput3()
        Me.dui_design_vod = New CalteNor.DoubleUnitInput3()
        Me.dui_design_dp = New CalteNor.DoubleUnitInput3()
        Me.dui_design_bie = New CalteNor.DoubleUnitInput3()
        Me.lbl_heading_burden = New DevComponents.DotNetBar.LabelX()
        Me.panel_inputs = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.Label4 = New DevComponents.DotNetBar.LabelX()
        Me.dui_rbs = New CalteNor.DoubleUnitInput3()
        Me.dui_rws = New CalteNor.DoubleUnitInput3()
        Me.dui_thermochemical_energy = New CalteNor.DoubleUnitInput3()
        Me.dui_density = New CalteNor.DoubleUnitInput3()
        Me.Label31 = New DevComponents.DotNetBar.LabelX()
        Me.Label3 = New DevComponents.DotNetBar.LabelX()
        Me.Label27 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_heading_spacing = New DevComponents.DotNetBar.LabelX()
        Me.panel_break_radius = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.dui_design_charge_diameter = New CalteNor.DoubleUnitInput3()
        Me.lbl_heading_break_radius = New DevComponents.DotNetBar.LabelX()
        Me.panel_info = New DevComponents.DotNetBar.PanelEx()
        Me.panel_title = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_title = New DevComponents.DotNetBar.LabelX()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_options = New Aegis.SmallSettingsMenuButtonItemWithBasicControlUnitSelection()
        Me.btn_copy = New Aegis.SmallCopyMenuButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.btn_help = New Aegis.SmallHelpButtonItem()
        Me.PanelEx4.SuspendLayout()
        Me.panel_right.SuspendLayout()
        Me.panel_data.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.panel_burden_parameters.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.panel_break_radius.SuspendLayout()
        Me.panel_info.SuspendLayout()
        Me.panel_title.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx4
        '
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx4.Controls.Add(Me.panel_right)
        Me.PanelEx4.Controls.Add(Me.panel_data)
        Me.PanelEx4.Controls.Add(Me.Bar1)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx4.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        '
        'panel_right
        '
        resources.ApplyResources(Me.panel_right, "panel_right")
        Me.panel_right.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_right.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_right.Controls.Add(Me.chartcontrol_breaker_statistics)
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
        'chartcontrol_breaker_statistics
        '
        resources.ApplyResources(Me.chartcontrol_breaker_statistics, "chartcontrol_breaker_statistics")
        Me.chartcontrol_breaker_statistics.CurrentState = Aegis.ExplosiveCharts.ChartState.read_only
        Me.chartcontrol_breaker_statistics.DisplayBaseUnits = False
        Me.chartcontrol_breaker_statistics.Name = "chartcontrol_breaker_statistics"
        Me.chartcontrol_breaker_statistics.ShowDesignDiameter = True
        '
        'panel_data
        '
        resources.ApplyResources(Me.panel_data, "panel_data")
        Me.panel_data.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_data.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_data.Controls.Add(Me.PanelEx2)
        Me.panel_data.Controls.Add(Me.LabelX11)
        Me.panel_data.Controls.Add(Me.PanelEx1)
        Me.panel_data.Controls.Add(Me.LabelX6)
        Me.panel_data.Controls.Add(Me.panel_burden_parameters)
        Me.panel_data.Controls.Add(Me.lbl_heading_burden)
        Me.panel_data.Controls.Add(Me.panel_inputs)
        Me.panel_data.Controls.Add(Me.PanelEx3)
        Me.panel_data.Controls.Add(Me.lbl_heading_spacing)
        Me.panel_data.Controls.Add(Me.panel_break_radius)
        Me.panel_data.Controls.Add(Me.lbl_heading_break_radius)
        Me.panel_data.Controls.Add(Me.panel_info)
        Me.panel_data.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_data.Name = "panel_data"
        Me.panel_data.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_data.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_data.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_data.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_data.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Right
        Me.panel_data.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_data.Style.GradientAngle = 90
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.LabelX16)
        Me.PanelEx2.Controls.Add(Me.dui_max_manufactured_bie)
        Me.PanelEx2.Controls.Add(Me.dui_max_manufactured_dp)
        Me.PanelEx2.Controls.Add(Me.dui_max_manufactured_vod)
        Me.PanelEx2.Controls.Add(Me.LabelX17)
        Me.PanelEx2.Controls.Add(Me.LabelX18)
        Me.PanelEx2.Controls.Add(Me.dui_max_manufactured_diameter)
        Me.PanelEx2.Controls.Add(Me.LabelX8)
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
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
        'LabelX16
        '
        '
        '
        '
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX16, "LabelX16")
        Me.LabelX16.Name = "LabelX16"
        '
        'dui_max_manufactured_bie
        '
        Me.dui_max_manufactured_bie.BackColor = System.Drawing.Color.Transparent
        Me.dui_max_manufactured_bie.isInfinityDisplayed = False
        Me.dui_max_manufactured_bie.IsInputReadOnly = True
        Me.dui_max_manufactured_bie.isNaNDisplayed = False
        Me.dui_max_manufactured_bie.isZeroDisplayed = False
        Me.dui_max_manufactured_bie.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_max_manufactured_bie, "dui_max_manufactured_bie")
        Me.dui_max_manufactured_bie.Name = "dui_max_manufactured_bie"
        Me.dui_max_manufactured_bie.DisplayedDigits = 3
        Me.dui_max_manufactured_bie.PushButtonEnabled = True
        Me.dui_max_manufactured_bie.PushButtonImage = Nothing
        Me.dui_max_manufactured_bie.TabStop = False
        Me.dui_max_manufactured_bie.WidthOfUnitSelector = 60
        '
        'dui_max_manufactured_dp
        '
        Me.dui_max_manufactured_dp.BackColor = System.Drawing.Color.Transparent
        Me.dui_max_manufactured_dp.isInfinityDisplayed = False
        Me.dui_max_manufactured_dp.IsInputReadOnly = True
        Me.dui_max_manufactured_dp.isNaNDisplayed = False
        Me.dui_max_manufactured_dp.isZeroDisplayed = False
        Me.dui_max_manufactured_dp.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_max_manufactured_dp, "dui_max_manufactured_dp")
        Me.dui_max_manufactured_dp.Name = "dui_max_manufactured_dp"
        Me.dui_max_manufactured_dp.DisplayedDigits = 3
        Me.dui_max_manufactured_dp.PushButtonEnabled = True
        Me.dui_max_manufactured_dp.PushButtonImage = Nothing
        Me.dui_max_manufactured_dp.TabStop = False
        Me.dui_max_manufactured_dp.WidthOfUnitSelector = 60
        '
        'dui_max_manufactured_vod
        '
        Me.dui_max_manufactured_vod.BackColor = System.Drawing.Color.Transparent
        Me.dui_max_manufactured_vod.isInfinityDisplayed = False
        Me.dui_max_manufactured_vod.IsInputReadOnly = True
        Me.dui_max_manufactured_vod.isNaNDisplayed = False
        Me.dui_max_manufactured_vod.isZeroDisplayed = False
        Me.dui_max_manufactured_vod.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_max_manufactured_vod, "dui_max_manufactured_vod")
        Me.dui_max_manufactured_vod.Name = "dui_max_manufactured_vod"
        Me.dui_max_manufactured_vod.DisplayedDigits = 3
        Me.dui_max_manufactured_vod.PushButtonEnabled = True
        Me.dui_max_manufactured_vod.PushButtonImage = Nothing
        Me.dui_max_manufactured_vod.TabStop = False
        Me.dui_max_manufactured_vod.WidthOfUnitSelector = 60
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
        'LabelX18
        '
        '
        '
        '
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX18, "LabelX18")
        Me.LabelX18.Name = "LabelX18"
        '
        'dui_max_manufactured_diameter
        '
        Me.dui_max_manufactured_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_max_manufactured_diameter.isInfinityDisplayed = False
        Me.dui_max_manufactured_diameter.IsInputReadOnly = True
        Me.dui_max_manufactured_diameter.isNaNDisplayed = False
        Me.dui_max_manufactured_diameter.isZeroDisplayed = False
        Me.dui_max_manufactured_diameter.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_max_manufactured_diameter, "dui_max_manufactured_diameter")
        Me.dui_max_manufactured_diameter.Name = "dui_max_manufactured_diameter"
        Me.dui_max_manufactured_diameter.DisplayedDigits = 3
        Me.dui_max_manufactured_diameter.PushButtonEnabled = True
        Me.dui_max_manufactured_diameter.PushButtonImage = Nothing
        Me.dui_max_manufactured_diameter.TabStop = False
        Me.dui_max_manufactured_diameter.WidthOfUnitSelector = 60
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
        'LabelX11
        '
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.PaddingBottom = 5
        Me.LabelX11.PaddingLeft = 18
        Me.LabelX11.PaddingRight = 20
        Me.LabelX11.PaddingTop = 15
        Me.LabelX11.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.dui_min_manufactured_vod)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Controls.Add(Me.dui_min_manufactured_diameter)
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'dui_min_manufactured_vod
        '
        Me.dui_min_manufactured_vod.BackColor = System.Drawing.Color.Transparent
        Me.dui_min_manufactured_vod.isInfinityDisplayed = False
        Me.dui_min_manufactured_vod.IsInputReadOnly = True
        Me.dui_min_manufactured_vod.isNaNDisplayed = False
        Me.dui_min_manufactured_vod.isZeroDisplayed = False
        Me.dui_min_manufactured_vod.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_min_manufactured_vod, "dui_min_manufactured_vod")
        Me.dui_min_manufactured_vod.Name = "dui_min_manufactured_vod"
        Me.dui_min_manufactured_vod.DisplayedDigits = 3
        Me.dui_min_manufactured_vod.PushButtonEnabled = True
        Me.dui_min_manufactured_vod.PushButtonImage = Nothing
        Me.dui_min_manufactured_vod.TabStop = False
        Me.dui_min_manufactured_vod.WidthOfUnitSelector = 60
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
        'dui_min_manufactured_diameter
        '
        Me.dui_min_manufactured_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_min_manufactured_diameter.isInfinityDisplayed = False
        Me.dui_min_manufactured_diameter.IsInputReadOnly = True
        Me.dui_min_manufactured_diameter.isNaNDisplayed = False
        Me.dui_min_manufactured_diameter.isZeroDisplayed = False
        Me.dui_min_manufactured_diameter.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_min_manufactured_diameter, "dui_min_manufactured_diameter")
        Me.dui_min_manufactured_diameter.Name = "dui_min_manufactured_diameter"
        Me.dui_min_manufactured_diameter.DisplayedDigits = 3
        Me.dui_min_manufactured_diameter.PushButtonEnabled = True
        Me.dui_min_manufactured_diameter.PushButtonImage = Nothing
        Me.dui_min_manufactured_diameter.TabStop = False
        Me.dui_min_manufactured_diameter.WidthOfUnitSelector = 60
        '
        'LabelX6
        '
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.PaddingBottom = 5
        Me.LabelX6.PaddingLeft = 18
        Me.LabelX6.PaddingRight = 20
        Me.LabelX6.PaddingTop = 15
        Me.LabelX6.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_burden_parameters
        '
        Me.panel_burden_parameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_burden_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_burden_parameters.Controls.Add(Me.LabelX13)
        Me.panel_burden_parameters.Controls.Add(Me.LabelX12)
        Me.panel_burden_parameters.Controls.Add(Me.LabelX2)
        Me.panel_burden_parameters.Controls.Add(Me.LabelX5)
        Me.panel_burden_parameters.Controls.Add(Me.dui_design_re)
        Me.panel_burden_parameters.Controls.Add(Me.dui_design_vod)
        Me.panel_burden_parameters.Controls.Add(Me.dui_design_dp)
        Me.panel_burden_parameters.Controls.Add(Me.dui_design_bie)
        resources.ApplyResources(Me.panel_burden_parameters, "panel_burden_parameters")
        Me.panel_burden_parameters.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_burden_parameters.Name = "panel_burden_parameters"
        Me.panel_burden_parameters.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_burden_parameters.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_burden_parameters.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_burden_parameters.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_burden_parameters.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_burden_parameters.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_burden_parameters.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_burden_parameters.Style.GradientAngle = 90
        '
        'LabelX13
        '
        '
        '
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        Me.LabelX13.Name = "LabelX13"
        '
        'LabelX12
        '
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        Me.LabelX12.Name = "LabelX12"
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
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        '
        'dui_design_re
        '
        Me.dui_design_re.BackColor = System.Drawing.Color.Transparent
        Me.dui_design_re.isInfinityDisplayed = False
        Me.dui_design_re.IsInputReadOnly = True
        Me.dui_design_re.isNaNDisplayed = False
        Me.dui_design_re.isZeroDisplayed = False
        Me.dui_design_re.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_design_re, "dui_design_re")
        Me.dui_design_re.Name = "dui_design_re"
        Me.dui_design_re.DisplayedDigits = 3
        Me.dui_design_re.PushButtonEnabled = True
        Me.dui_design_re.PushButtonImage = Nothing
        Me.dui_design_re.TabStop = False
        Me.dui_design_re.WidthOfUnitSelector = 60
        '
        'dui_design_vod
        '
        Me.dui_design_vod.BackColor = System.Drawing.Color.Transparent
        Me.dui_design_vod.isInfinityDisplayed = False
        Me.dui_design_vod.IsInputReadOnly = True
        Me.dui_design_vod.isNaNDisplayed = False
        Me.dui_design_vod.isZeroDisplayed = False
        Me.dui_design_vod.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_design_vod, "dui_design_vod")
        Me.dui_design_vod.Name = "dui_design_vod"
        Me.dui_design_vod.DisplayedDigits = 3
        Me.dui_design_vod.PushButtonEnabled = True
        Me.dui_design_vod.PushButtonImage = Nothing
        Me.dui_design_vod.TabStop = False
        Me.dui_design_vod.WidthOfUnitSelector = 60
        '
        'dui_design_dp
        '
        Me.dui_design_dp.BackColor = System.Drawing.Color.Transparent
        Me.dui_design_dp.isInfinityDisplayed = False
        Me.dui_design_dp.IsInputReadOnly = True
        Me.dui_design_dp.isNaNDisplayed = False
        Me.dui_design_dp.isZeroDisplayed = False
        Me.dui_design_dp.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_design_dp, "dui_design_dp")
        Me.dui_design_dp.Name = "dui_design_dp"
        Me.dui_design_dp.DisplayedDigits = 3
        Me.dui_design_dp.PushButtonEnabled = True
        Me.dui_design_dp.PushButtonImage = Nothing
        Me.dui_design_dp.TabStop = False
        Me.dui_design_dp.WidthOfUnitSelector = 60
        '
        'dui_design_bie
        '
        Me.dui_design_bie.BackColor = System.Drawing.Color.Transparent
        Me.dui_design_bie.isInfinityDisplayed = False
        Me.dui_design_bie.IsInputReadOnly = True
        Me.dui_design_bie.isNaNDisplayed = False
        Me.dui_design_bie.isZeroDisplayed = False
        Me.dui_design_bie.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_design_bie, "dui_design_bie")
        Me.dui_design_bie.Name = "dui_design_bie"
        Me.dui_design_bie.DisplayedDigits = 3
        Me.dui_design_bie.PushButtonEnabled = True
        Me.dui_design_bie.PushButtonImage = Nothing
        Me.dui_design_bie.TabStop = False
        Me.dui_design_bie.WidthOfUnitSelector = 60
        '
        'lbl_heading_burden
        '
        resources.ApplyResources(Me.lbl_heading_burden, "lbl_heading_burden")
        '
        '
        '
        Me.lbl_heading_burden.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_burden.Name = "lbl_heading_burden"
        Me.lbl_heading_burden.PaddingBottom = 5
        Me.lbl_heading_burden.PaddingLeft = 18
        Me.lbl_heading_burden.PaddingRight = 20
        Me.lbl_heading_burden.PaddingTop = 15
        Me.lbl_heading_burden.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_inputs
        '
        resources.ApplyResources(Me.panel_inputs, "panel_inputs")
        Me.panel_inputs.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_inputs.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_inputs.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_inputs.Name = "panel_inputs"
        Me.panel_inputs.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_inputs.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_inputs.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_inputs.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_inputs.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_inputs.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_inputs.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_inputs.Style.GradientAngle = 90
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx3.Controls.Add(Me.Label4)
        Me.PanelEx3.Controls.Add(Me.dui_rbs)
        Me.PanelEx3.Controls.Add(Me.dui_rws)
        Me.PanelEx3.Controls.Add(Me.dui_thermochemical_energy)
        Me.PanelEx3.Controls.Add(Me.dui_density)
        Me.PanelEx3.Controls.Add(Me.Label31)
        Me.PanelEx3.Controls.Add(Me.Label3)
        Me.PanelEx3.Controls.Add(Me.Label27)
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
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
        'Label4
        '
        '
        '
        '
        Me.Label4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'dui_rbs
        '
        Me.dui_rbs.BackColor = System.Drawing.Color.Transparent
        Me.dui_rbs.isInfinityDisplayed = False
        Me.dui_rbs.IsInputReadOnly = True
        Me.dui_rbs.isNaNDisplayed = False
        Me.dui_rbs.isZeroDisplayed = False
        Me.dui_rbs.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_rbs, "dui_rbs")
        Me.dui_rbs.MinBaseValue = 0R
        Me.dui_rbs.Name = "dui_rbs"
        Me.dui_rbs.DisplayedDigits = 3
        Me.dui_rbs.PushButtonEnabled = True
        Me.dui_rbs.PushButtonImage = Nothing
        Me.dui_rbs.ShowRequiredInputHighlight = True
        Me.dui_rbs.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        Me.dui_rbs.WidthOfUnitSelector = 60
        '
        'dui_rws
        '
        Me.dui_rws.BackColor = System.Drawing.Color.Transparent
        Me.dui_rws.isInfinityDisplayed = False
        Me.dui_rws.IsInputReadOnly = True
        Me.dui_rws.isNaNDisplayed = False
        Me.dui_rws.isZeroDisplayed = False
        Me.dui_rws.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_rws, "dui_rws")
        Me.dui_rws.MinBaseValue = 0R
        Me.dui_rws.Name = "dui_rws"
        Me.dui_rws.DisplayedDigits = 3
        Me.dui_rws.PushButtonEnabled = True
        Me.dui_rws.PushButtonImage = Nothing
        Me.dui_rws.ShowRequiredInputHighlight = True
        Me.dui_rws.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        Me.dui_rws.WidthOfUnitSelector = 60
        '
        'dui_thermochemical_energy
        '
        Me.dui_thermochemical_energy.BackColor = System.Drawing.Color.Transparent
        Me.dui_thermochemical_energy.isInfinityDisplayed = False
        Me.dui_thermochemical_energy.IsInputReadOnly = True
        Me.dui_thermochemical_energy.isNaNDisplayed = False
        Me.dui_thermochemical_energy.isZeroDisplayed = False
        Me.dui_thermochemical_energy.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_thermochemical_energy, "dui_thermochemical_energy")
        Me.dui_thermochemical_energy.MinBaseValue = 0R
        Me.dui_thermochemical_energy.Name = "dui_thermochemical_energy"
        Me.dui_thermochemical_energy.DisplayedDigits = 3
        Me.dui_thermochemical_energy.PushButtonEnabled = True
        Me.dui_thermochemical_energy.PushButtonImage = Nothing
        Me.dui_thermochemical_energy.ShowRequiredInputHighlight = True
        Me.dui_thermochemical_energy.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        Me.dui_thermochemical_energy.WidthOfUnitSelector = 60
        '
        'dui_density
        '
        Me.dui_density.BackColor = System.Drawing.Color.Transparent
        Me.dui_density.isInfinityDisplayed = False
        Me.dui_density.IsInputReadOnly = True
        Me.dui_density.isNaNDisplayed = False
        Me.dui_density.isZeroDisplayed = False
        Me.dui_density.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_density, "dui_density")
        Me.dui_density.MinBaseValue = 0R
        Me.dui_density.Name = "dui_density"
        Me.dui_density.DisplayedDigits = 3
        Me.dui_density.PushButtonEnabled = True
        Me.dui_density.PushButtonImage = Nothing
        Me.dui_density.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        Me.dui_density.WidthOfUnitSelector = 60
        '
        'Label31
        '
        '
        '
        '
        Me.Label31.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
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
        'Label27
        '
        '
        '
        '
        Me.Label27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'lbl_heading_spacing
        '
        resources.ApplyResources(Me.lbl_heading_spacing, "lbl_heading_spacing")
        '
        '
        '
        Me.lbl_heading_spacing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_spacing.Name = "lbl_heading_spacing"
        Me.lbl_heading_spacing.PaddingBottom = 5
        Me.lbl_heading_spacing.PaddingLeft = 18
        Me.lbl_heading_spacing.PaddingRight = 20
        Me.lbl_heading_spacing.PaddingTop = 15
        Me.lbl_heading_spacing.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_break_radius
        '
        Me.panel_break_radius.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_break_radius.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_break_radius.Controls.Add(Me.LabelX9)
        Me.panel_break_radius.Controls.Add(Me.dui_design_charge_diameter)
        resources.ApplyResources(Me.panel_break_radius, "panel_break_radius")
        Me.panel_break_radius.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_break_radius.Name = "panel_break_radius"
        Me.panel_break_radius.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_break_radius.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_break_radius.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_break_radius.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_break_radius.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_break_radius.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_break_radius.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_break_radius.Style.GradientAngle = 90
        '
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.Name = "LabelX9"
        '
        'dui_design_charge_diameter
        '
        Me.dui_design_charge_diameter.BaseValue = Double.NaN
        Me.dui_design_charge_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_design_charge_diameter.DisplayValue = Double.NaN
        Me.dui_design_charge_diameter.isInfinityDisplayed = False
        Me.dui_design_charge_diameter.IsInputReadOnly = False
        Me.dui_design_charge_diameter.isNaNDisplayed = False
        Me.dui_design_charge_diameter.isZeroDisplayed = False
        Me.dui_design_charge_diameter.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_design_charge_diameter, "dui_design_charge_diameter")
        Me.dui_design_charge_diameter.MinBaseValue = 0R
        Me.dui_design_charge_diameter.Name = "dui_design_charge_diameter"
        Me.dui_design_charge_diameter.DisplayedDigits = 3
        Me.dui_design_charge_diameter.PushButtonEnabled = True
        Me.dui_design_charge_diameter.PushButtonImage = Nothing
        Me.dui_design_charge_diameter.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        Me.dui_design_charge_diameter.WidthOfUnitSelector = 60
        '
        'lbl_heading_break_radius
        '
        resources.ApplyResources(Me.lbl_heading_break_radius, "lbl_heading_break_radius")
        '
        '
        '
        Me.lbl_heading_break_radius.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_heading_break_radius.Name = "lbl_heading_break_radius"
        Me.lbl_heading_break_radius.PaddingBottom = 5
        Me.lbl_heading_break_radius.PaddingLeft = 18
        Me.lbl_heading_break_radius.PaddingRight = 20
        Me.lbl_heading_break_radius.PaddingTop = 13
        Me.lbl_heading_break_radius.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'panel_info
        '
        resources.ApplyResources(Me.panel_info, "panel_info")
        Me.panel_info.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_info.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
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
        Me.panel_title.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_title.Controls.Add(Me.lbl_title)
        resources.ApplyResources(Me.panel_title, "panel_title")
        Me.panel_title.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_title.Name = "panel_title"
        Me.panel_title.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_title.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_title.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_title.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_title.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_title.Style.GradientAngle = 90
        '
        'lbl_title
        '
        resources.ApplyResources(Me.lbl_title, "lbl_title")
        '
        '
        '
        Me.lbl_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.lbl_title.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_help})
        Me.Bar1.ItemSpacing = 5
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 0
        Me.Bar1.PaddingRight = 0
        Me.Bar1.PaddingTop = 0
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabStop = False
        '
        'btn_options
        '
        Me.btn_options.AutoExpandOnClick = True
        Me.btn_options.Name = "btn_options"
        Me.btn_options.ShowUnitSelectors = False
        Me.btn_options.Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.v_imperial
        '
        'btn_copy
        '
        Me.btn_copy.BeginGroup = True
        Me.btn_copy.Name = "btn_copy"
        Me.btn_copy.UseSuperTooltip = False
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.IconSize = Aegis.SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        Me.btn_increase_digits.UseSuperTooltip = False
        '
        'btn_decrease_digits
        '
        Me.btn_decrease_digits.IconSize = Aegis.SmallDecreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        Me.btn_decrease_digits.UseSuperTooltip = False
        '
        'btn_help
        '
        Me.btn_help.BeginGroup = True
        Me.btn_help.Name = "btn_help"
        Me.btn_help.UseSuperTooltip = False
        '
        'VODPatternCalculatorForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx4)
        Me.Name = "VODPatternCalculatorForm"
        Me.PanelEx4.ResumeLayout(False)
        Me.panel_right.ResumeLayout(False)
        Me.panel_data.ResumeLayout(False)
        Me.panel_data.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_burden_parameters.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.panel_break_radius.ResumeLayout(False)
        Me.panel_info.ResumeLayout(False)
        Me.panel_title.ResumeLayout(False)
        Me.panel_title.PerformLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chartcontrol_breaker_statistics As ExplosiveCharts
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_data As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_max_manufactured_bie As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_max_manufactured_dp As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_max_manufactured_vod As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_max_manufactured_diameter As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_min_manufactured_vod As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_min_manufactured_diameter As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_burden_parameters As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_design_re As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_design_vod As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_design_dp As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_design_bie As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_heading_burden As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_inputs As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_rbs As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_rws As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_thermochemical_energy As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_density As CalteNor.DoubleUnitInput3
    Friend WithEvents Label31 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label27 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_heading_spacing As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_break_radius As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_design_charge_diameter As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_heading_break_radius As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_info As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_title As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_title As DevComponents.DotNetBar.LabelX
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_copy As SmallCopyMenuButtonItem
    Friend WithEvents btn_increase_digits As SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_decrease_digits As SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_help As SmallHelpButtonItem
    Friend WithEvents panel_right As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_options As SmallSettingsMenuButtonItemWithBasicControlUnitSelection
End Class
