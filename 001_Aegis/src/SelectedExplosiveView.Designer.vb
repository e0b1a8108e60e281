<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectedExplosiveView
    Inherits Aegis.BaseGlobalDisplayUnitsControl

    'Form overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectedExplosiveView))
        Me.panel_backmost = New DevComponents.DotNetBar.PanelEx()
        Me.panel_vod = New DevComponents.DotNetBar.PanelEx()
        Me.txt_vod_paramerters1 = New CalteNor.ThemeEnabledTextBoxWithErrors()
        Me.txt_vod_parameters = New CalteNor.ThemeEnabledTextBox()
        Me.chartcontrol_breaker_statistics = New Aegis.ExplosiveCharts()
        Me.grid_parameters = New Aegis.VODParametersGrid()
        Me.grid_diameters = New Aegis.ChargeDiametersGrid()
        Me.Label41 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.sw_water_resistant = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.sw_bulk = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.dui_temperature_hi = New CalteNor.DoubleUnitInput3()
        Me.dui_temperature_low = New CalteNor.DoubleUnitInput3()
        Me.textbox_fume_class = New CalteNor.ThemeEnabledTextBox()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx11 = New DevComponents.DotNetBar.PanelEx()
        Me.textbox_primer_notes = New CalteNor.EnhancedRichTextbox()
        Me.sw_primer_required = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.Label15 = New DevComponents.DotNetBar.LabelX()
        Me.dui_cord_sensitivity = New CalteNor.DoubleUnitInput3()
        Me.dui_detonator_sensitivity = New CalteNor.DoubleUnitInput3()
        Me.dui_primer_weight = New CalteNor.DoubleUnitInput3()
        Me.PrimerWeightLabel = New DevComponents.DotNetBar.LabelX()
        Me.Label5 = New DevComponents.DotNetBar.LabelX()
        Me.DetonatorSensitivityLabel = New DevComponents.DotNetBar.LabelX()
        Me.textbox_comments = New CalteNor.EnhancedRichTextbox()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.Label3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.textbox_name = New CalteNor.ThemeEnabledTextBox()
        Me.dui_thermochemical_energy = New CalteNor.DoubleUnitInput3()
        Me.dui_rbs = New CalteNor.DoubleUnitInput3()
        Me.Label4 = New DevComponents.DotNetBar.LabelX()
        Me.dui_rws = New CalteNor.DoubleUnitInput3()
        Me.dui_density = New CalteNor.DoubleUnitInput3()
        Me.dui_sd = New CalteNor.DoubleUnitInput3()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.Label31 = New DevComponents.DotNetBar.LabelX()
        Me.Label33 = New DevComponents.DotNetBar.LabelX()
        Me.textbox_manufacturer = New CalteNor.ThemeEnabledTextBox()
        Me.Label27 = New DevComponents.DotNetBar.LabelX()
        Me.Label30 = New DevComponents.DotNetBar.LabelX()
        Me.Label29 = New DevComponents.DotNetBar.LabelX()
        Me.textbox_datasource = New CalteNor.ThemeEnabledTextBox()
        Me.textbox_mining_method = New CalteNor.ThemeEnabledTextBox()
        Me.lbl_explosive_parameters_sub_heading = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.panel_backmost.SuspendLayout()
        Me.panel_vod.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        Me.PanelEx11.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel_backmost
        '
        resources.ApplyResources(Me.panel_backmost, "panel_backmost")
        Me.panel_backmost.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_backmost.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VisualStudio2012Light
        Me.panel_backmost.Controls.Add(Me.panel_vod)
        Me.panel_backmost.Controls.Add(Me.PanelEx5)
        Me.panel_backmost.Controls.Add(Me.PanelEx11)
        Me.panel_backmost.Controls.Add(Me.textbox_comments)
        Me.panel_backmost.Controls.Add(Me.LabelX4)
        Me.panel_backmost.Controls.Add(Me.LabelX3)
        Me.panel_backmost.Controls.Add(Me.PanelEx1)
        Me.panel_backmost.Controls.Add(Me.PanelEx2)
        Me.panel_backmost.Controls.Add(Me.lbl_explosive_parameters_sub_heading)
        Me.panel_backmost.Controls.Add(Me.LabelX5)
        Me.panel_backmost.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_backmost.Name = "panel_backmost"
        Me.panel_backmost.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_backmost.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_backmost.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_backmost.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_backmost.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_backmost.Style.GradientAngle = 90
        '
        'panel_vod
        '
        Me.panel_vod.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_vod.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VisualStudio2012Light
        Me.panel_vod.Controls.Add(Me.txt_vod_paramerters1)
        Me.panel_vod.Controls.Add(Me.txt_vod_parameters)
        Me.panel_vod.Controls.Add(Me.chartcontrol_breaker_statistics)
        Me.panel_vod.Controls.Add(Me.grid_parameters)
        Me.panel_vod.Controls.Add(Me.grid_diameters)
        Me.panel_vod.Controls.Add(Me.Label41)
        Me.panel_vod.Controls.Add(Me.LabelX13)
        Me.panel_vod.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_vod, "panel_vod")
        Me.panel_vod.Name = "panel_vod"
        Me.panel_vod.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_vod.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_vod.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_vod.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panel_vod.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_vod.Style.BorderWidth = 0
        Me.panel_vod.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_vod.Style.GradientAngle = 90
        '
        'txt_vod_paramerters1
        '
        Me.txt_vod_paramerters1.BackColor = System.Drawing.Color.Transparent
        Me.txt_vod_paramerters1.BaseText = ""
        Me.txt_vod_paramerters1.IsInputReadOnly = True
        resources.ApplyResources(Me.txt_vod_paramerters1, "txt_vod_paramerters1")
        Me.txt_vod_paramerters1.Name = "txt_vod_paramerters1"
        Me.txt_vod_paramerters1.TabStop = False
        '
        'txt_vod_parameters
        '
        Me.txt_vod_parameters.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.txt_vod_parameters.Border.Class = "TextBoxBorder"
        Me.txt_vod_parameters.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.txt_vod_parameters, "txt_vod_parameters")
        Me.txt_vod_parameters.Name = "txt_vod_parameters"
        Me.txt_vod_parameters.PreventEnterBeep = True
        Me.txt_vod_parameters.ReadOnly = True
        '
        'chartcontrol_breaker_statistics
        '
        Me.chartcontrol_breaker_statistics.CurrentState = Aegis.ExplosiveCharts.ChartState.read_only
        Me.chartcontrol_breaker_statistics.DisplayBaseUnits = False
        resources.ApplyResources(Me.chartcontrol_breaker_statistics, "chartcontrol_breaker_statistics")
        Me.chartcontrol_breaker_statistics.Name = "chartcontrol_breaker_statistics"
        Me.chartcontrol_breaker_statistics.TabStop = False
        '
        'grid_parameters
        '
        Me.grid_parameters.BackColor = System.Drawing.Color.Transparent
        Me.grid_parameters.DisplayBaseUnits = False
        Me.grid_parameters.IsReadOnly = True
        resources.ApplyResources(Me.grid_parameters, "grid_parameters")
        Me.grid_parameters.MainTitle = ""
        Me.grid_parameters.MaxNumberOfGroups = 4
        Me.grid_parameters.Name = "grid_parameters"
        Me.grid_parameters.PreventNonNumericPaste = False
        Me.grid_parameters.RetainEmptyEntries = False
        Me.grid_parameters.TabStop = False
        '
        'grid_diameters
        '
        resources.ApplyResources(Me.grid_diameters, "grid_diameters")
        Me.grid_diameters.DisplayBaseUnits = False
        Me.grid_diameters.DisplayedDigits = 0
        Me.grid_diameters.MainTitle = ""
        Me.grid_diameters.MaxNumberOfGroups = 4
        Me.grid_diameters.Name = "grid_diameters"
        Me.grid_diameters.PreventNonNumericPaste = False
        Me.grid_diameters.RetainEmptyEntries = False
        Me.grid_diameters.TabStop = False
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        '
        '
        '
        Me.Label41.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label41.Name = "Label41"
        '
        'LabelX13
        '
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        '
        '
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.PaddingBottom = 10
        Me.LabelX13.PaddingLeft = 18
        Me.LabelX13.PaddingRight = 20
        Me.LabelX13.PaddingTop = 15
        Me.LabelX13.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'PanelEx5
        '
        resources.ApplyResources(Me.PanelEx5, "PanelEx5")
        Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VisualStudio2012Light
        Me.PanelEx5.Controls.Add(Me.LabelX9)
        Me.PanelEx5.Controls.Add(Me.LabelX10)
        Me.PanelEx5.Controls.Add(Me.LabelX2)
        Me.PanelEx5.Controls.Add(Me.sw_water_resistant)
        Me.PanelEx5.Controls.Add(Me.LabelX8)
        Me.PanelEx5.Controls.Add(Me.sw_bulk)
        Me.PanelEx5.Controls.Add(Me.dui_temperature_hi)
        Me.PanelEx5.Controls.Add(Me.dui_temperature_low)
        Me.PanelEx5.Controls.Add(Me.textbox_fume_class)
        Me.PanelEx5.Controls.Add(Me.LabelX11)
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
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.Name = "LabelX9"
        '
        'LabelX10
        '
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.Name = "LabelX10"
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'sw_water_resistant
        '
        '
        '
        '
        Me.sw_water_resistant.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_water_resistant.IsReadOnly = True
        resources.ApplyResources(Me.sw_water_resistant, "sw_water_resistant")
        Me.sw_water_resistant.Name = "sw_water_resistant"
        Me.sw_water_resistant.Style = DevComponents.DotNetBar.eDotNetBarStyle.VisualStudio2012Light
        Me.sw_water_resistant.TabStop = False
        '
        'LabelX8
        '
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.Name = "LabelX8"
        '
        'sw_bulk
        '
        '
        '
        '
        Me.sw_bulk.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_bulk.IsReadOnly = True
        resources.ApplyResources(Me.sw_bulk, "sw_bulk")
        Me.sw_bulk.Name = "sw_bulk"
        Me.sw_bulk.Style = DevComponents.DotNetBar.eDotNetBarStyle.VisualStudio2012Light
        Me.sw_bulk.TabStop = False
        '
        'dui_temperature_hi
        '
        Me.dui_temperature_hi.BackColor = System.Drawing.Color.Transparent
        Me.dui_temperature_hi.isInfinityDisplayed = False
        Me.dui_temperature_hi.IsInputReadOnly = True
        Me.dui_temperature_hi.isNaNDisplayed = False
        Me.dui_temperature_hi.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_temperature_hi, "dui_temperature_hi")
        Me.dui_temperature_hi.Name = "dui_temperature_hi"
        Me.dui_temperature_hi.NumberOfSignificantDigits = 3
        Me.dui_temperature_hi.PushButtonEnabled = True
        Me.dui_temperature_hi.PushButtonImage = Nothing
        Me.dui_temperature_hi.TabStop = False
        Me.dui_temperature_hi.WidthOfUnitSelector = 35
        '
        'dui_temperature_low
        '
        Me.dui_temperature_low.BackColor = System.Drawing.Color.Transparent
        Me.dui_temperature_low.isInfinityDisplayed = False
        Me.dui_temperature_low.IsInputReadOnly = True
        Me.dui_temperature_low.isNaNDisplayed = False
        Me.dui_temperature_low.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_temperature_low, "dui_temperature_low")
        Me.dui_temperature_low.Name = "dui_temperature_low"
        Me.dui_temperature_low.NumberOfSignificantDigits = 3
        Me.dui_temperature_low.PushButtonEnabled = True
        Me.dui_temperature_low.PushButtonImage = Nothing
        Me.dui_temperature_low.TabStop = False
        Me.dui_temperature_low.WidthOfUnitSelector = 35
        '
        'textbox_fume_class
        '
        Me.textbox_fume_class.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_fume_class.Border.Class = "TextBoxBorder"
        Me.textbox_fume_class.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_fume_class.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.textbox_fume_class, "textbox_fume_class")
        Me.textbox_fume_class.Name = "textbox_fume_class"
        Me.textbox_fume_class.PreventEnterBeep = True
        Me.textbox_fume_class.ReadOnly = True
        Me.textbox_fume_class.TabStop = False
        '
        'LabelX11
        '
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.Name = "LabelX11"
        '
        'PanelEx11
        '
        resources.ApplyResources(Me.PanelEx11, "PanelEx11")
        Me.PanelEx11.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx11.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VisualStudio2012Light
        Me.PanelEx11.Controls.Add(Me.textbox_primer_notes)
        Me.PanelEx11.Controls.Add(Me.sw_primer_required)
        Me.PanelEx11.Controls.Add(Me.LabelX12)
        Me.PanelEx11.Controls.Add(Me.Label15)
        Me.PanelEx11.Controls.Add(Me.dui_cord_sensitivity)
        Me.PanelEx11.Controls.Add(Me.dui_detonator_sensitivity)
        Me.PanelEx11.Controls.Add(Me.dui_primer_weight)
        Me.PanelEx11.Controls.Add(Me.PrimerWeightLabel)
        Me.PanelEx11.Controls.Add(Me.Label5)
        Me.PanelEx11.Controls.Add(Me.DetonatorSensitivityLabel)
        Me.PanelEx11.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx11.Name = "PanelEx11"
        Me.PanelEx11.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx11.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx11.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx11.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx11.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx11.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx11.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx11.Style.GradientAngle = 90
        '
        'textbox_primer_notes
        '
        Me.textbox_primer_notes.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.textbox_primer_notes.BackColorRichTextBox = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_primer_notes.BackgroundStyle.Class = "TextBoxBorder"
        Me.textbox_primer_notes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.textbox_primer_notes, "textbox_primer_notes")
        Me.textbox_primer_notes.Name = "textbox_primer_notes"
        Me.textbox_primer_notes.ReadOnly = True
        Me.textbox_primer_notes.RichText = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}"& _ 
    "{\f1\fnil Microsoft Sans Serif;}}" & Global.Microsoft.VisualBasic.vbCrLf & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.vbCrLf & "}" & Global.Microsoft.VisualBasic.vbCrLf
        Me.textbox_primer_notes.Rtf = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}"& _ 
    "{\f1\fnil Microsoft Sans Serif;}}" & Global.Microsoft.VisualBasic.vbCrLf & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.vbCrLf & "}" & Global.Microsoft.VisualBasic.vbCrLf
        Me.textbox_primer_notes.TabStop = False
        '
        'sw_primer_required
        '
        '
        '
        '
        Me.sw_primer_required.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_primer_required.IsReadOnly = True
        resources.ApplyResources(Me.sw_primer_required, "sw_primer_required")
        Me.sw_primer_required.Name = "sw_primer_required"
        Me.sw_primer_required.Style = DevComponents.DotNetBar.eDotNetBarStyle.VisualStudio2012Light
        Me.sw_primer_required.TabStop = False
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
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        '
        '
        '
        Me.Label15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label15.Name = "Label15"
        '
        'dui_cord_sensitivity
        '
        Me.dui_cord_sensitivity.BackColor = System.Drawing.Color.Transparent
        Me.dui_cord_sensitivity.isInfinityDisplayed = False
        Me.dui_cord_sensitivity.IsInputReadOnly = True
        Me.dui_cord_sensitivity.isNaNDisplayed = False
        Me.dui_cord_sensitivity.isZeroDisplayed = False
        Me.dui_cord_sensitivity.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_cord_sensitivity, "dui_cord_sensitivity")
        Me.dui_cord_sensitivity.Name = "dui_cord_sensitivity"
        Me.dui_cord_sensitivity.NumberOfSignificantDigits = 3
        Me.dui_cord_sensitivity.PushButtonEnabled = True
        Me.dui_cord_sensitivity.PushButtonImage = Nothing
        Me.dui_cord_sensitivity.TabStop = False
        '
        'dui_detonator_sensitivity
        '
        Me.dui_detonator_sensitivity.BackColor = System.Drawing.Color.Transparent
        Me.dui_detonator_sensitivity.isInfinityDisplayed = False
        Me.dui_detonator_sensitivity.IsInputReadOnly = True
        Me.dui_detonator_sensitivity.isNaNDisplayed = False
        Me.dui_detonator_sensitivity.isZeroDisplayed = False
        Me.dui_detonator_sensitivity.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_detonator_sensitivity, "dui_detonator_sensitivity")
        Me.dui_detonator_sensitivity.Name = "dui_detonator_sensitivity"
        Me.dui_detonator_sensitivity.NumberOfSignificantDigits = 3
        Me.dui_detonator_sensitivity.PushButtonEnabled = True
        Me.dui_detonator_sensitivity.PushButtonImage = Nothing
        Me.dui_detonator_sensitivity.TabStop = False
        '
        'dui_primer_weight
        '
        Me.dui_primer_weight.BackColor = System.Drawing.Color.Transparent
        Me.dui_primer_weight.isInfinityDisplayed = False
        Me.dui_primer_weight.IsInputReadOnly = True
        Me.dui_primer_weight.isNaNDisplayed = False
        Me.dui_primer_weight.isZeroDisplayed = False
        Me.dui_primer_weight.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_primer_weight, "dui_primer_weight")
        Me.dui_primer_weight.Name = "dui_primer_weight"
        Me.dui_primer_weight.NumberOfSignificantDigits = 3
        Me.dui_primer_weight.PushButtonEnabled = True
        Me.dui_primer_weight.PushButtonImage = Nothing
        Me.dui_primer_weight.TabStop = False
        '
        'PrimerWeightLabel
        '
        '
        '
        '
        Me.PrimerWeightLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.PrimerWeightLabel, "PrimerWeightLabel")
        Me.PrimerWeightLabel.Name = "PrimerWeightLabel"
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
        'DetonatorSensitivityLabel
        '
        '
        '
        '
        Me.DetonatorSensitivityLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.DetonatorSensitivityLabel, "DetonatorSensitivityLabel")
        Me.DetonatorSensitivityLabel.Name = "DetonatorSensitivityLabel"
        '
        'textbox_comments
        '
        Me.textbox_comments.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.textbox_comments.BackColorRichTextBox = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_comments.BackgroundStyle.Class = "TextBoxBorder"
        Me.textbox_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.textbox_comments, "textbox_comments")
        Me.textbox_comments.Name = "textbox_comments"
        Me.textbox_comments.ReadOnly = True
        Me.textbox_comments.RichText = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}"& _
    "{\f1\fnil Microsoft Sans Serif;}}" & Global.Microsoft.VisualBasic.vbCrLf & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.vbCrLf & "}" & Global.Microsoft.VisualBasic.vbCrLf
        Me.textbox_comments.Rtf = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}"& _
    "{\f1\fnil Microsoft Sans Serif;}}" & Global.Microsoft.VisualBasic.vbCrLf & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.vbCrLf & "}" & Global.Microsoft.VisualBasic.vbCrLf
        Me.textbox_comments.TabStop = False
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.PaddingBottom = 10
        Me.LabelX4.PaddingLeft = 18
        Me.LabelX4.PaddingRight = 20
        Me.LabelX4.PaddingTop = 10
        Me.LabelX4.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.PaddingBottom = 10
        Me.LabelX3.PaddingLeft = 18
        Me.LabelX3.PaddingRight = 20
        Me.LabelX3.PaddingTop = 15
        Me.LabelX3.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VisualStudio2012Light
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.BorderWidth = 0
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VisualStudio2012Light
        Me.PanelEx2.Controls.Add(Me.Label3)
        Me.PanelEx2.Controls.Add(Me.LabelX7)
        Me.PanelEx2.Controls.Add(Me.textbox_name)
        Me.PanelEx2.Controls.Add(Me.dui_thermochemical_energy)
        Me.PanelEx2.Controls.Add(Me.dui_rbs)
        Me.PanelEx2.Controls.Add(Me.Label4)
        Me.PanelEx2.Controls.Add(Me.dui_rws)
        Me.PanelEx2.Controls.Add(Me.dui_density)
        Me.PanelEx2.Controls.Add(Me.dui_sd)
        Me.PanelEx2.Controls.Add(Me.LabelX1)
        Me.PanelEx2.Controls.Add(Me.Label31)
        Me.PanelEx2.Controls.Add(Me.Label33)
        Me.PanelEx2.Controls.Add(Me.textbox_manufacturer)
        Me.PanelEx2.Controls.Add(Me.Label27)
        Me.PanelEx2.Controls.Add(Me.Label30)
        Me.PanelEx2.Controls.Add(Me.Label29)
        Me.PanelEx2.Controls.Add(Me.textbox_datasource)
        Me.PanelEx2.Controls.Add(Me.textbox_mining_method)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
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
        'Label3
        '
        '
        '
        '
        Me.Label3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.Name = "LabelX7"
        '
        'textbox_name
        '
        Me.textbox_name.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_name.Border.Class = "TextBoxBorder"
        Me.textbox_name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.textbox_name, "textbox_name")
        Me.textbox_name.Name = "textbox_name"
        Me.textbox_name.PreventEnterBeep = True
        Me.textbox_name.ReadOnly = True
        Me.textbox_name.TabStop = False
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
        Me.dui_thermochemical_energy.Name = "dui_thermochemical_energy"
        Me.dui_thermochemical_energy.NumberOfSignificantDigits = 3
        Me.dui_thermochemical_energy.PushButtonEnabled = True
        Me.dui_thermochemical_energy.PushButtonImage = Nothing
        Me.dui_thermochemical_energy.ShowRequiredInputHighlight = True
        Me.dui_thermochemical_energy.TabStop = False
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
        Me.dui_rbs.Name = "dui_rbs"
        Me.dui_rbs.NumberOfSignificantDigits = 3
        Me.dui_rbs.PushButtonEnabled = True
        Me.dui_rbs.PushButtonImage = Nothing
        Me.dui_rbs.ShowRequiredInputHighlight = True
        Me.dui_rbs.TabStop = False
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
        'dui_rws
        '
        Me.dui_rws.BackColor = System.Drawing.Color.Transparent
        Me.dui_rws.isInfinityDisplayed = False
        Me.dui_rws.IsInputReadOnly = True
        Me.dui_rws.isNaNDisplayed = False
        Me.dui_rws.isZeroDisplayed = False
        Me.dui_rws.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_rws, "dui_rws")
        Me.dui_rws.Name = "dui_rws"
        Me.dui_rws.NumberOfSignificantDigits = 3
        Me.dui_rws.PushButtonEnabled = True
        Me.dui_rws.PushButtonImage = Nothing
        Me.dui_rws.ShowRequiredInputHighlight = True
        Me.dui_rws.TabStop = False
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
        Me.dui_density.Name = "dui_density"
        Me.dui_density.NumberOfSignificantDigits = 3
        Me.dui_density.PushButtonEnabled = True
        Me.dui_density.PushButtonImage = Nothing
        Me.dui_density.ShowRequiredInputHighlight = True
        Me.dui_density.TabStop = False
        '
        'dui_sd
        '
        Me.dui_sd.BackColor = System.Drawing.Color.Transparent
        Me.dui_sd.isInfinityDisplayed = False
        Me.dui_sd.IsInputReadOnly = True
        Me.dui_sd.isNaNDisplayed = False
        Me.dui_sd.isZeroDisplayed = False
        Me.dui_sd.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_sd, "dui_sd")
        Me.dui_sd.Name = "dui_sd"
        Me.dui_sd.NumberOfSignificantDigits = 3
        Me.dui_sd.PushButtonEnabled = True
        Me.dui_sd.PushButtonImage = Nothing
        Me.dui_sd.TabStop = False
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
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
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        '
        '
        '
        Me.Label33.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label33.Name = "Label33"
        '
        'textbox_manufacturer
        '
        Me.textbox_manufacturer.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_manufacturer.Border.Class = "TextBoxBorder"
        Me.textbox_manufacturer.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_manufacturer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.textbox_manufacturer, "textbox_manufacturer")
        Me.textbox_manufacturer.Name = "textbox_manufacturer"
        Me.textbox_manufacturer.PreventEnterBeep = True
        Me.textbox_manufacturer.ReadOnly = True
        Me.textbox_manufacturer.TabStop = False
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        '
        '
        '
        Me.Label27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label27.Name = "Label27"
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        '
        '
        '
        Me.Label30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label30.Name = "Label30"
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        '
        '
        '
        Me.Label29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label29.Name = "Label29"
        '
        'textbox_datasource
        '
        Me.textbox_datasource.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_datasource.Border.Class = "TextBoxBorder"
        Me.textbox_datasource.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_datasource.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.textbox_datasource, "textbox_datasource")
        Me.textbox_datasource.Name = "textbox_datasource"
        Me.textbox_datasource.PreventEnterBeep = True
        Me.textbox_datasource.ReadOnly = True
        Me.textbox_datasource.TabStop = False
        '
        'textbox_mining_method
        '
        Me.textbox_mining_method.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        '
        '
        Me.textbox_mining_method.Border.Class = "TextBoxBorder"
        Me.textbox_mining_method.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_mining_method.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.textbox_mining_method, "textbox_mining_method")
        Me.textbox_mining_method.Name = "textbox_mining_method"
        Me.textbox_mining_method.PreventEnterBeep = True
        Me.textbox_mining_method.ReadOnly = True
        Me.textbox_mining_method.TabStop = False
        '
        'lbl_explosive_parameters_sub_heading
        '
        resources.ApplyResources(Me.lbl_explosive_parameters_sub_heading, "lbl_explosive_parameters_sub_heading")
        '
        '
        '
        Me.lbl_explosive_parameters_sub_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_explosive_parameters_sub_heading.Name = "lbl_explosive_parameters_sub_heading"
        Me.lbl_explosive_parameters_sub_heading.PaddingBottom = 10
        Me.lbl_explosive_parameters_sub_heading.PaddingLeft = 18
        Me.lbl_explosive_parameters_sub_heading.PaddingRight = 20
        Me.lbl_explosive_parameters_sub_heading.PaddingTop = 15
        Me.lbl_explosive_parameters_sub_heading.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.PaddingBottom = 2
        Me.LabelX5.PaddingRight = 20
        Me.LabelX5.PaddingTop = 15
        Me.LabelX5.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'SelectedExplosiveView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panel_backmost)
        Me.Name = "SelectedExplosiveView"
        Me.panel_backmost.ResumeLayout(False)
        Me.panel_backmost.PerformLayout()
        Me.panel_vod.ResumeLayout(False)
        Me.panel_vod.PerformLayout()
        Me.PanelEx5.ResumeLayout(False)
        Me.PanelEx11.ResumeLayout(False)
        Me.PanelEx11.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents textbox_comments As CalteNor.EnhancedRichTextbox
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx11 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label33 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_manufacturer As CalteNor.ThemeEnabledTextBox
    Friend WithEvents Label27 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label30 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label29 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_datasource As CalteNor.ThemeEnabledTextBox
    Friend WithEvents textbox_mining_method As CalteNor.ThemeEnabledTextBox
    Friend WithEvents lbl_explosive_parameters_sub_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_rbs As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_rws As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_thermochemical_energy As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_sd As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_density As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label31 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_water_resistant As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_bulk As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_temperature_hi As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_temperature_low As CalteNor.DoubleUnitInput3
    Friend WithEvents textbox_fume_class As CalteNor.ThemeEnabledTextBox
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_primer_notes As CalteNor.EnhancedRichTextbox
    Friend WithEvents sw_primer_required As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_cord_sensitivity As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_detonator_sensitivity As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_primer_weight As CalteNor.DoubleUnitInput3
    Friend WithEvents PrimerWeightLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DetonatorSensitivityLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_backmost As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_vod As DevComponents.DotNetBar.PanelEx
    Friend WithEvents grid_parameters As VODParametersGrid
    Friend WithEvents grid_diameters As ChargeDiametersGrid
    Friend WithEvents Label41 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents textbox_name As CalteNor.ThemeEnabledTextBox
    ''' <summary>
    ''' VOD Charts
    ''' </summary>
    Friend WithEvents chartcontrol_breaker_statistics As ExplosiveCharts
    Friend WithEvents txt_vod_parameters As CalteNor.ThemeEnabledTextBox
    Friend WithEvents txt_vod_paramerters1 As CalteNor.ThemeEnabledTextBoxWithErrors
End Class
