Partial Class OriginGridSettingsForm
    Inherits ChildFormSuperClass

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OriginGridSettingsForm))
        Dim TextStyle3 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim LengthConverter16 As UUBase.Common.Math.Units.LengthConverter = New UUBase.Common.Math.Units.LengthConverter()
        Dim LengthConverter17 As UUBase.Common.Math.Units.LengthConverter = New UUBase.Common.Math.Units.LengthConverter()
        Dim LineStyle34 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle35 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle36 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim SuperTabColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabColorTable = New DevComponents.DotNetBar.Rendering.SuperTabColorTable()
        Dim SuperTabLinearGradientColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim TextStyle4 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim LineStyle37 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle38 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle39 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LengthConverter18 As UUBase.Common.Math.Units.LengthConverter = New UUBase.Common.Math.Units.LengthConverter()
        Dim LengthConverter19 As UUBase.Common.Math.Units.LengthConverter = New UUBase.Common.Math.Units.LengthConverter()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.ud_LabelRounding_Y = New DevComponents.Editors.DoubleInput()
        Me.chb_labelAuto_y = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX30 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_Labels_copyFromX = New DevComponents.DotNetBar.LabelX()
        Me.sw_yAxisShowLabels = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.txt_yAxisSuffix = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txt_yAxisPrefix = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.ts_yAxisLabels = New CalteNor.CustomTextStylePickerButton()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.GroupPanel6 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.undt_yAxisMajorStep = New CalteNor.LengthControlWithUnit()
        Me.undt_yAxisStepSize = New CalteNor.LengthControlWithUnit()
        Me.lbl_copyStepsFromX = New DevComponents.DotNetBar.LabelX()
        Me.pb_warning_yAxis = New System.Windows.Forms.PictureBox()
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX()
        Me.sw_yAxis_automatic = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.GroupPanel5 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.lbl_GridLines_copyFromX = New DevComponents.DotNetBar.LabelX()
        Me.LabelX24 = New DevComponents.DotNetBar.LabelX()
        Me.ls_yAxis = New CalteNor.CustomLineStylePickerButton()
        Me.sw_yAxis = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.ls_yAxisMinorLines = New CalteNor.CustomLineStylePickerButton()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.ls_yAxisMajorLines = New CalteNor.CustomLineStylePickerButton()
        Me.sw_yAxisMinor = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.sw_yAxisMajor = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.tab_y = New DevComponents.DotNetBar.SuperTabItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_OK = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX29 = New DevComponents.DotNetBar.LabelX()
        Me.chb_labelAuto_x = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ud_LabelRounding_X = New DevComponents.Editors.DoubleInput()
        Me.lbl_Labels_copyFromY = New DevComponents.DotNetBar.LabelX()
        Me.sw_xAxisShowLabels = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.txt_xAxisSuffix = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txt_xAxisPrefix = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.ts_xAxisLabels = New CalteNor.CustomTextStylePickerButton()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_GridLines_copyFromY = New DevComponents.DotNetBar.LabelX()
        Me.ls_xAxis = New CalteNor.CustomLineStylePickerButton()
        Me.sw_xAxis = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.ls_xAxisMinorLines = New CalteNor.CustomLineStylePickerButton()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.ls_xAxisMajorLines = New CalteNor.CustomLineStylePickerButton()
        Me.sw_xAxisMinor = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.sw_xAxisMajor = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.undt_xAxisMajorStep = New CalteNor.LengthControlWithUnit()
        Me.undt_xAxisStepSize = New CalteNor.LengthControlWithUnit()
        Me.lbl_copyStepsFromY = New DevComponents.DotNetBar.LabelX()
        Me.pb_warning_xAxis = New System.Windows.Forms.PictureBox()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.sw_xAxis_automatic = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.xAxisTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.SuperTabControlPanel1.SuspendLayout()
        Me.GroupPanel3.SuspendLayout()
        CType(Me.ud_LabelRounding_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel6.SuspendLayout()
        CType(Me.undt_yAxisMajorStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.undt_yAxisStepSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_warning_yAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel5.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.SuperTabControlPanel2.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        CType(Me.ud_LabelRounding_X, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel1.SuspendLayout()
        Me.GroupPanel4.SuspendLayout()
        CType(Me.undt_xAxisMajorStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.undt_xAxisStepSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_warning_xAxis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SuperTabControlPanel1
        '
        resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
        Me.SuperTabControlPanel1.Controls.Add(Me.GroupPanel3)
        Me.SuperTabControlPanel1.Controls.Add(Me.GroupPanel6)
        Me.SuperTabControlPanel1.Controls.Add(Me.GroupPanel5)
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControlPanel1, CType(resources.GetObject("SuperTabControlPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.SuperTabControlPanel1.TabItem = Me.tab_y
        '
        'GroupPanel3
        '
        resources.ApplyResources(Me.GroupPanel3, "GroupPanel3")
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel3.Controls.Add(Me.ud_LabelRounding_Y)
        Me.GroupPanel3.Controls.Add(Me.chb_labelAuto_y)
        Me.GroupPanel3.Controls.Add(Me.LabelX30)
        Me.GroupPanel3.Controls.Add(Me.lbl_Labels_copyFromX)
        Me.GroupPanel3.Controls.Add(Me.sw_yAxisShowLabels)
        Me.GroupPanel3.Controls.Add(Me.txt_yAxisSuffix)
        Me.GroupPanel3.Controls.Add(Me.txt_yAxisPrefix)
        Me.GroupPanel3.Controls.Add(Me.LabelX20)
        Me.GroupPanel3.Controls.Add(Me.LabelX4)
        Me.GroupPanel3.Controls.Add(Me.LabelX9)
        Me.GroupPanel3.Controls.Add(Me.ts_yAxisLabels)
        Me.GroupPanel3.Controls.Add(Me.LabelX10)
        Me.GroupPanel3.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel3.DrawTitleBox = False
        Me.GroupPanel3.Name = "GroupPanel3"
        '
        '
        '
        Me.GroupPanel3.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel3.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel3.Style.BackColorGradientAngle = 90
        Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderBottomWidth = 1
        Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderLeftWidth = 1
        Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderRightWidth = 1
        Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderTopWidth = 1
        Me.GroupPanel3.Style.CornerDiameter = 1
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel3, CType(resources.GetObject("GroupPanel3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ud_LabelRounding_Y
        '
        resources.ApplyResources(Me.ud_LabelRounding_Y, "ud_LabelRounding_Y")
        '
        '
        '
        Me.ud_LabelRounding_Y.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ud_LabelRounding_Y.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ud_LabelRounding_Y.ButtonCalculator.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_Y.ButtonCalculator.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.ud_LabelRounding_Y.ButtonCalculator.Image = CType(resources.GetObject("ud_LabelRounding_Y.ButtonCalculator.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_Y.ButtonCalculator.Text = resources.GetString("ud_LabelRounding_Y.ButtonCalculator.Text")
        Me.ud_LabelRounding_Y.ButtonCalculator.Tooltip = resources.GetString("ud_LabelRounding_Y.ButtonCalculator.Tooltip")
        Me.ud_LabelRounding_Y.ButtonClear.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_Y.ButtonClear.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.ud_LabelRounding_Y.ButtonClear.Image = CType(resources.GetObject("ud_LabelRounding_Y.ButtonClear.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_Y.ButtonClear.Text = resources.GetString("ud_LabelRounding_Y.ButtonClear.Text")
        Me.ud_LabelRounding_Y.ButtonClear.Tooltip = resources.GetString("ud_LabelRounding_Y.ButtonClear.Tooltip")
        Me.ud_LabelRounding_Y.ButtonCustom.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_Y.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.ud_LabelRounding_Y.ButtonCustom.Image = CType(resources.GetObject("ud_LabelRounding_Y.ButtonCustom.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_Y.ButtonCustom.Text = resources.GetString("ud_LabelRounding_Y.ButtonCustom.Text")
        Me.ud_LabelRounding_Y.ButtonCustom.Tooltip = resources.GetString("ud_LabelRounding_Y.ButtonCustom.Tooltip")
        Me.ud_LabelRounding_Y.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_Y.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.ud_LabelRounding_Y.ButtonCustom2.Image = CType(resources.GetObject("ud_LabelRounding_Y.ButtonCustom2.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_Y.ButtonCustom2.Text = resources.GetString("ud_LabelRounding_Y.ButtonCustom2.Text")
        Me.ud_LabelRounding_Y.ButtonCustom2.Tooltip = resources.GetString("ud_LabelRounding_Y.ButtonCustom2.Tooltip")
        Me.ud_LabelRounding_Y.ButtonDropDown.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_Y.ButtonDropDown.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.ud_LabelRounding_Y.ButtonDropDown.Image = CType(resources.GetObject("ud_LabelRounding_Y.ButtonDropDown.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_Y.ButtonDropDown.Text = resources.GetString("ud_LabelRounding_Y.ButtonDropDown.Text")
        Me.ud_LabelRounding_Y.ButtonDropDown.Tooltip = resources.GetString("ud_LabelRounding_Y.ButtonDropDown.Tooltip")
        Me.ud_LabelRounding_Y.ButtonFreeText.Checked = True
        Me.ud_LabelRounding_Y.ButtonFreeText.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_Y.ButtonFreeText.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.ud_LabelRounding_Y.ButtonFreeText.Image = CType(resources.GetObject("ud_LabelRounding_Y.ButtonFreeText.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_Y.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ud_LabelRounding_Y.ButtonFreeText.Text = resources.GetString("ud_LabelRounding_Y.ButtonFreeText.Text")
        Me.ud_LabelRounding_Y.ButtonFreeText.Tooltip = resources.GetString("ud_LabelRounding_Y.ButtonFreeText.Tooltip")
        Me.ud_LabelRounding_Y.DisplayFormat = "G15"
        Me.ud_LabelRounding_Y.FreeTextEntryMode = True
        Me.ud_LabelRounding_Y.Increment = 1.0R
        Me.ud_LabelRounding_Y.Name = "ud_LabelRounding_Y"
        Me.SuperTooltip1.SetSuperTooltip(Me.ud_LabelRounding_Y, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ud_LabelRounding_Y.SuperTooltip"), resources.GetString("ud_LabelRounding_Y.SuperTooltip1"), resources.GetString("ud_LabelRounding_Y.SuperTooltip2"), My.Resources.decimal_increase_64x64, CType(resources.GetObject("ud_LabelRounding_Y.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ud_LabelRounding_Y.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'chb_labelAuto_y
        '
        resources.ApplyResources(Me.chb_labelAuto_y, "chb_labelAuto_y")
        '
        '
        '
        Me.chb_labelAuto_y.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chb_labelAuto_y.FocusCuesEnabled = False
        Me.chb_labelAuto_y.Name = "chb_labelAuto_y"
        Me.chb_labelAuto_y.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.chb_labelAuto_y, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("chb_labelAuto_y.SuperTooltip"), resources.GetString("chb_labelAuto_y.SuperTooltip1"), resources.GetString("chb_labelAuto_y.SuperTooltip2"), My.Resources.no_rounding_64x64, CType(resources.GetObject("chb_labelAuto_y.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("chb_labelAuto_y.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX30
        '
        resources.ApplyResources(Me.LabelX30, "LabelX30")
        '
        '
        '
        Me.LabelX30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX30.Name = "LabelX30"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX30, CType(resources.GetObject("LabelX30.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lbl_Labels_copyFromX
        '
        resources.ApplyResources(Me.lbl_Labels_copyFromX, "lbl_Labels_copyFromX")
        '
        '
        '
        Me.lbl_Labels_copyFromX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_Labels_copyFromX.Name = "lbl_Labels_copyFromX"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_Labels_copyFromX, CType(resources.GetObject("lbl_Labels_copyFromX.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'sw_yAxisShowLabels
        '
        resources.ApplyResources(Me.sw_yAxisShowLabels, "sw_yAxisShowLabels")
        '
        '
        '
        Me.sw_yAxisShowLabels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_yAxisShowLabels.Name = "sw_yAxisShowLabels"
        Me.sw_yAxisShowLabels.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_yAxisShowLabels, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_yAxisShowLabels.SuperTooltip"), resources.GetString("sw_yAxisShowLabels.SuperTooltip1"), resources.GetString("sw_yAxisShowLabels.SuperTooltip2"), My.Resources.grid_labels_show_64x64, CType(resources.GetObject("sw_yAxisShowLabels.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_yAxisShowLabels.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.sw_yAxisShowLabels.Value = True
        Me.sw_yAxisShowLabels.ValueObject = "Y"
        '
        'txt_yAxisSuffix
        '
        resources.ApplyResources(Me.txt_yAxisSuffix, "txt_yAxisSuffix")
        '
        '
        '
        Me.txt_yAxisSuffix.Border.Class = "TextBoxBorder"
        Me.txt_yAxisSuffix.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txt_yAxisSuffix.ButtonCustom.DisplayPosition = CType(resources.GetObject("txt_yAxisSuffix.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.txt_yAxisSuffix.ButtonCustom.Image = CType(resources.GetObject("txt_yAxisSuffix.ButtonCustom.Image"), System.Drawing.Image)
        Me.txt_yAxisSuffix.ButtonCustom.Text = resources.GetString("txt_yAxisSuffix.ButtonCustom.Text")
        Me.txt_yAxisSuffix.ButtonCustom.Tooltip = resources.GetString("txt_yAxisSuffix.ButtonCustom.Tooltip")
        Me.txt_yAxisSuffix.ButtonCustom2.DisplayPosition = CType(resources.GetObject("txt_yAxisSuffix.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.txt_yAxisSuffix.ButtonCustom2.Image = CType(resources.GetObject("txt_yAxisSuffix.ButtonCustom2.Image"), System.Drawing.Image)
        Me.txt_yAxisSuffix.ButtonCustom2.Text = resources.GetString("txt_yAxisSuffix.ButtonCustom2.Text")
        Me.txt_yAxisSuffix.ButtonCustom2.Tooltip = resources.GetString("txt_yAxisSuffix.ButtonCustom2.Tooltip")
        Me.txt_yAxisSuffix.Name = "txt_yAxisSuffix"
        Me.txt_yAxisSuffix.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.txt_yAxisSuffix, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("txt_yAxisSuffix.SuperTooltip"), resources.GetString("txt_yAxisSuffix.SuperTooltip1"), resources.GetString("txt_yAxisSuffix.SuperTooltip2"), My.Resources.suffix_64x64, CType(resources.GetObject("txt_yAxisSuffix.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("txt_yAxisSuffix.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'txt_yAxisPrefix
        '
        resources.ApplyResources(Me.txt_yAxisPrefix, "txt_yAxisPrefix")
        '
        '
        '
        Me.txt_yAxisPrefix.Border.Class = "TextBoxBorder"
        Me.txt_yAxisPrefix.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txt_yAxisPrefix.ButtonCustom.DisplayPosition = CType(resources.GetObject("txt_yAxisPrefix.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.txt_yAxisPrefix.ButtonCustom.Image = CType(resources.GetObject("txt_yAxisPrefix.ButtonCustom.Image"), System.Drawing.Image)
        Me.txt_yAxisPrefix.ButtonCustom.Text = resources.GetString("txt_yAxisPrefix.ButtonCustom.Text")
        Me.txt_yAxisPrefix.ButtonCustom.Tooltip = resources.GetString("txt_yAxisPrefix.ButtonCustom.Tooltip")
        Me.txt_yAxisPrefix.ButtonCustom2.DisplayPosition = CType(resources.GetObject("txt_yAxisPrefix.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.txt_yAxisPrefix.ButtonCustom2.Image = CType(resources.GetObject("txt_yAxisPrefix.ButtonCustom2.Image"), System.Drawing.Image)
        Me.txt_yAxisPrefix.ButtonCustom2.Text = resources.GetString("txt_yAxisPrefix.ButtonCustom2.Text")
        Me.txt_yAxisPrefix.ButtonCustom2.Tooltip = resources.GetString("txt_yAxisPrefix.ButtonCustom2.Tooltip")
        Me.txt_yAxisPrefix.Name = "txt_yAxisPrefix"
        Me.txt_yAxisPrefix.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.txt_yAxisPrefix, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("txt_yAxisPrefix.SuperTooltip"), resources.GetString("txt_yAxisPrefix.SuperTooltip1"), resources.GetString("txt_yAxisPrefix.SuperTooltip2"), My.Resources.prefix_64x64, CType(resources.GetObject("txt_yAxisPrefix.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("txt_yAxisPrefix.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX20
        '
        resources.ApplyResources(Me.LabelX20, "LabelX20")
        '
        '
        '
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX20.Name = "LabelX20"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX20, CType(resources.GetObject("LabelX20.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX4, CType(resources.GetObject("LabelX4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Name = "LabelX9"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX9, CType(resources.GetObject("LabelX9.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ts_yAxisLabels
        '
        resources.ApplyResources(Me.ts_yAxisLabels, "ts_yAxisLabels")
        Me.ts_yAxisLabels.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ts_yAxisLabels.ColorIndicatorPadding = 4
        Me.ts_yAxisLabels.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ts_yAxisLabels.FocusCuesEnabled = False
        Me.ts_yAxisLabels.Image = CType(resources.GetObject("ts_yAxisLabels.Image"), System.Drawing.Image)
        Me.ts_yAxisLabels.Name = "ts_yAxisLabels"
        TextStyle3.FontSize = 12.0!
        TextStyle3.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle3.TextColor = System.Drawing.Color.Black
        TextStyle3.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ts_yAxisLabels.SelectedTextStyle = TextStyle3
        Me.ts_yAxisLabels.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ts_yAxisLabels, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ts_yAxisLabels.SuperTooltip"), resources.GetString("ts_yAxisLabels.SuperTooltip1"), resources.GetString("ts_yAxisLabels.SuperTooltip2"), CType(resources.GetObject("ts_yAxisLabels.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ts_yAxisLabels.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ts_yAxisLabels.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX10
        '
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Name = "LabelX10"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX10, CType(resources.GetObject("LabelX10.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GroupPanel6
        '
        resources.ApplyResources(Me.GroupPanel6, "GroupPanel6")
        Me.GroupPanel6.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel6.Controls.Add(Me.undt_yAxisMajorStep)
        Me.GroupPanel6.Controls.Add(Me.undt_yAxisStepSize)
        Me.GroupPanel6.Controls.Add(Me.lbl_copyStepsFromX)
        Me.GroupPanel6.Controls.Add(Me.pb_warning_yAxis)
        Me.GroupPanel6.Controls.Add(Me.LabelX22)
        Me.GroupPanel6.Controls.Add(Me.sw_yAxis_automatic)
        Me.GroupPanel6.Controls.Add(Me.LabelX18)
        Me.GroupPanel6.Controls.Add(Me.LabelX19)
        Me.GroupPanel6.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel6.DrawTitleBox = False
        Me.GroupPanel6.Name = "GroupPanel6"
        '
        '
        '
        Me.GroupPanel6.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel6.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel6.Style.BackColorGradientAngle = 90
        Me.GroupPanel6.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderBottomWidth = 1
        Me.GroupPanel6.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel6.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderLeftWidth = 1
        Me.GroupPanel6.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderRightWidth = 1
        Me.GroupPanel6.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderTopWidth = 1
        Me.GroupPanel6.Style.CornerDiameter = 1
        Me.GroupPanel6.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel6.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel6.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel6.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel6.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel6, CType(resources.GetObject("GroupPanel6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'undt_yAxisMajorStep
        '
        resources.ApplyResources(Me.undt_yAxisMajorStep, "undt_yAxisMajorStep")
        '
        '
        '
        Me.undt_yAxisMajorStep.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.undt_yAxisMajorStep.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.undt_yAxisMajorStep.BaseValue = 0.0R
        Me.undt_yAxisMajorStep.ButtonCalculator.DisplayPosition = CType(resources.GetObject("undt_yAxisMajorStep.ButtonCalculator.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_yAxisMajorStep.ButtonCalculator.Image = CType(resources.GetObject("undt_yAxisMajorStep.ButtonCalculator.Image"), System.Drawing.Image)
        Me.undt_yAxisMajorStep.ButtonCalculator.Text = resources.GetString("undt_yAxisMajorStep.ButtonCalculator.Text")
        Me.undt_yAxisMajorStep.ButtonCalculator.Tooltip = resources.GetString("undt_yAxisMajorStep.ButtonCalculator.Tooltip")
        Me.undt_yAxisMajorStep.ButtonClear.DisplayPosition = CType(resources.GetObject("undt_yAxisMajorStep.ButtonClear.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_yAxisMajorStep.ButtonClear.Image = CType(resources.GetObject("undt_yAxisMajorStep.ButtonClear.Image"), System.Drawing.Image)
        Me.undt_yAxisMajorStep.ButtonClear.Text = resources.GetString("undt_yAxisMajorStep.ButtonClear.Text")
        Me.undt_yAxisMajorStep.ButtonClear.Tooltip = resources.GetString("undt_yAxisMajorStep.ButtonClear.Tooltip")
        Me.undt_yAxisMajorStep.ButtonCustom.DisplayPosition = CType(resources.GetObject("undt_yAxisMajorStep.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.undt_yAxisMajorStep.ButtonCustom.Image = CType(resources.GetObject("undt_yAxisMajorStep.ButtonCustom.Image"), System.Drawing.Image)
        Me.undt_yAxisMajorStep.ButtonCustom.Text = resources.GetString("undt_yAxisMajorStep.ButtonCustom.Text")
        Me.undt_yAxisMajorStep.ButtonCustom.Tooltip = resources.GetString("undt_yAxisMajorStep.ButtonCustom.Tooltip")
        Me.undt_yAxisMajorStep.ButtonCustom2.DisplayPosition = CType(resources.GetObject("undt_yAxisMajorStep.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.undt_yAxisMajorStep.ButtonCustom2.Image = CType(resources.GetObject("undt_yAxisMajorStep.ButtonCustom2.Image"), System.Drawing.Image)
        Me.undt_yAxisMajorStep.ButtonCustom2.Text = resources.GetString("undt_yAxisMajorStep.ButtonCustom2.Text")
        Me.undt_yAxisMajorStep.ButtonCustom2.Tooltip = resources.GetString("undt_yAxisMajorStep.ButtonCustom2.Tooltip")
        Me.undt_yAxisMajorStep.ButtonDropDown.DisplayPosition = CType(resources.GetObject("undt_yAxisMajorStep.ButtonDropDown.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_yAxisMajorStep.ButtonDropDown.Image = CType(resources.GetObject("undt_yAxisMajorStep.ButtonDropDown.Image"), System.Drawing.Image)
        Me.undt_yAxisMajorStep.ButtonDropDown.Text = resources.GetString("undt_yAxisMajorStep.ButtonDropDown.Text")
        Me.undt_yAxisMajorStep.ButtonDropDown.Tooltip = resources.GetString("undt_yAxisMajorStep.ButtonDropDown.Tooltip")
        Me.undt_yAxisMajorStep.ButtonFreeText.DisplayPosition = CType(resources.GetObject("undt_yAxisMajorStep.ButtonFreeText.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_yAxisMajorStep.ButtonFreeText.Image = CType(resources.GetObject("undt_yAxisMajorStep.ButtonFreeText.Image"), System.Drawing.Image)
        Me.undt_yAxisMajorStep.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.undt_yAxisMajorStep.ButtonFreeText.Text = resources.GetString("undt_yAxisMajorStep.ButtonFreeText.Text")
        Me.undt_yAxisMajorStep.ButtonFreeText.Tooltip = resources.GetString("undt_yAxisMajorStep.ButtonFreeText.Tooltip")
        Me.undt_yAxisMajorStep.DisplayBaseUnits = True
        Me.undt_yAxisMajorStep.DisplayedDigits = 2
        Me.undt_yAxisMajorStep.DisplayFormat = "G15"
        Me.undt_yAxisMajorStep.DisplayTrailingZeros = True
        Me.undt_yAxisMajorStep.Increment = 0.1R
        Me.undt_yAxisMajorStep.MaxValue = 100.0R
        Me.undt_yAxisMajorStep.MinValue = 0.0R
        Me.undt_yAxisMajorStep.Name = "undt_yAxisMajorStep"
        Me.undt_yAxisMajorStep.ShowUpDown = True
        Me.SuperTooltip1.SetSuperTooltip(Me.undt_yAxisMajorStep, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("undt_yAxisMajorStep.SuperTooltip"), resources.GetString("undt_yAxisMajorStep.SuperTooltip1"), resources.GetString("undt_yAxisMajorStep.SuperTooltip2"), My.Resources.grid_major_lines_64x64, CType(resources.GetObject("undt_yAxisMajorStep.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("undt_yAxisMajorStep.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        LengthConverter16.TargetIndex = 3
        Me.undt_yAxisMajorStep.UnitConverter = LengthConverter16
        '
        'undt_yAxisStepSize
        '
        resources.ApplyResources(Me.undt_yAxisStepSize, "undt_yAxisStepSize")
        '
        '
        '
        Me.undt_yAxisStepSize.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.undt_yAxisStepSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.undt_yAxisStepSize.BaseValue = 0.0R
        Me.undt_yAxisStepSize.ButtonCalculator.DisplayPosition = CType(resources.GetObject("undt_yAxisStepSize.ButtonCalculator.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_yAxisStepSize.ButtonCalculator.Image = CType(resources.GetObject("undt_yAxisStepSize.ButtonCalculator.Image"), System.Drawing.Image)
        Me.undt_yAxisStepSize.ButtonCalculator.Text = resources.GetString("undt_yAxisStepSize.ButtonCalculator.Text")
        Me.undt_yAxisStepSize.ButtonCalculator.Tooltip = resources.GetString("undt_yAxisStepSize.ButtonCalculator.Tooltip")
        Me.undt_yAxisStepSize.ButtonClear.DisplayPosition = CType(resources.GetObject("undt_yAxisStepSize.ButtonClear.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_yAxisStepSize.ButtonClear.Image = CType(resources.GetObject("undt_yAxisStepSize.ButtonClear.Image"), System.Drawing.Image)
        Me.undt_yAxisStepSize.ButtonClear.Text = resources.GetString("undt_yAxisStepSize.ButtonClear.Text")
        Me.undt_yAxisStepSize.ButtonClear.Tooltip = resources.GetString("undt_yAxisStepSize.ButtonClear.Tooltip")
        Me.undt_yAxisStepSize.ButtonCustom.DisplayPosition = CType(resources.GetObject("undt_yAxisStepSize.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.undt_yAxisStepSize.ButtonCustom.Image = CType(resources.GetObject("undt_yAxisStepSize.ButtonCustom.Image"), System.Drawing.Image)
        Me.undt_yAxisStepSize.ButtonCustom.Text = resources.GetString("undt_yAxisStepSize.ButtonCustom.Text")
        Me.undt_yAxisStepSize.ButtonCustom.Tooltip = resources.GetString("undt_yAxisStepSize.ButtonCustom.Tooltip")
        Me.undt_yAxisStepSize.ButtonCustom2.DisplayPosition = CType(resources.GetObject("undt_yAxisStepSize.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.undt_yAxisStepSize.ButtonCustom2.Image = CType(resources.GetObject("undt_yAxisStepSize.ButtonCustom2.Image"), System.Drawing.Image)
        Me.undt_yAxisStepSize.ButtonCustom2.Text = resources.GetString("undt_yAxisStepSize.ButtonCustom2.Text")
        Me.undt_yAxisStepSize.ButtonCustom2.Tooltip = resources.GetString("undt_yAxisStepSize.ButtonCustom2.Tooltip")
        Me.undt_yAxisStepSize.ButtonDropDown.DisplayPosition = CType(resources.GetObject("undt_yAxisStepSize.ButtonDropDown.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_yAxisStepSize.ButtonDropDown.Image = CType(resources.GetObject("undt_yAxisStepSize.ButtonDropDown.Image"), System.Drawing.Image)
        Me.undt_yAxisStepSize.ButtonDropDown.Text = resources.GetString("undt_yAxisStepSize.ButtonDropDown.Text")
        Me.undt_yAxisStepSize.ButtonDropDown.Tooltip = resources.GetString("undt_yAxisStepSize.ButtonDropDown.Tooltip")
        Me.undt_yAxisStepSize.ButtonFreeText.DisplayPosition = CType(resources.GetObject("undt_yAxisStepSize.ButtonFreeText.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_yAxisStepSize.ButtonFreeText.Image = CType(resources.GetObject("undt_yAxisStepSize.ButtonFreeText.Image"), System.Drawing.Image)
        Me.undt_yAxisStepSize.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.undt_yAxisStepSize.ButtonFreeText.Text = resources.GetString("undt_yAxisStepSize.ButtonFreeText.Text")
        Me.undt_yAxisStepSize.ButtonFreeText.Tooltip = resources.GetString("undt_yAxisStepSize.ButtonFreeText.Tooltip")
        Me.undt_yAxisStepSize.DisplayBaseUnits = True
        Me.undt_yAxisStepSize.DisplayedDigits = 2
        Me.undt_yAxisStepSize.DisplayFormat = "G15"
        Me.undt_yAxisStepSize.DisplayTrailingZeros = True
        Me.undt_yAxisStepSize.Increment = 0.1R
        Me.undt_yAxisStepSize.MaxValue = 100.0R
        Me.undt_yAxisStepSize.MinValue = 0.0R
        Me.undt_yAxisStepSize.Name = "undt_yAxisStepSize"
        Me.undt_yAxisStepSize.ShowUpDown = True
        Me.SuperTooltip1.SetSuperTooltip(Me.undt_yAxisStepSize, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("undt_yAxisStepSize.SuperTooltip"), resources.GetString("undt_yAxisStepSize.SuperTooltip1"), resources.GetString("undt_yAxisStepSize.SuperTooltip2"), My.Resources.grid_minor_lines_64x64, CType(resources.GetObject("undt_yAxisStepSize.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("undt_yAxisStepSize.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        LengthConverter17.TargetIndex = 3
        Me.undt_yAxisStepSize.UnitConverter = LengthConverter17
        '
        'lbl_copyStepsFromX
        '
        resources.ApplyResources(Me.lbl_copyStepsFromX, "lbl_copyStepsFromX")
        '
        '
        '
        Me.lbl_copyStepsFromX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_copyStepsFromX.Name = "lbl_copyStepsFromX"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_copyStepsFromX, CType(resources.GetObject("lbl_copyStepsFromX.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'pb_warning_yAxis
        '
        resources.ApplyResources(Me.pb_warning_yAxis, "pb_warning_yAxis")
        Me.pb_warning_yAxis.Image = My.Resources.info_16x16
        Me.pb_warning_yAxis.Name = "pb_warning_yAxis"
        Me.SuperTooltip1.SetSuperTooltip(Me.pb_warning_yAxis, CType(resources.GetObject("pb_warning_yAxis.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.pb_warning_yAxis.TabStop = False
        '
        'LabelX22
        '
        resources.ApplyResources(Me.LabelX22, "LabelX22")
        '
        '
        '
        Me.LabelX22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX22.Name = "LabelX22"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX22, CType(resources.GetObject("LabelX22.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'sw_yAxis_automatic
        '
        resources.ApplyResources(Me.sw_yAxis_automatic, "sw_yAxis_automatic")
        '
        '
        '
        Me.sw_yAxis_automatic.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_yAxis_automatic.Name = "sw_yAxis_automatic"
        Me.sw_yAxis_automatic.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_yAxis_automatic, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_yAxis_automatic.SuperTooltip"), resources.GetString("sw_yAxis_automatic.SuperTooltip1"), resources.GetString("sw_yAxis_automatic.SuperTooltip2"), My.Resources.grid_automatic_steps_64x64, CType(resources.GetObject("sw_yAxis_automatic.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_yAxis_automatic.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.sw_yAxis_automatic.Value = True
        Me.sw_yAxis_automatic.ValueObject = "Y"
        '
        'LabelX18
        '
        resources.ApplyResources(Me.LabelX18, "LabelX18")
        '
        '
        '
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.Name = "LabelX18"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX18, CType(resources.GetObject("LabelX18.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX19
        '
        resources.ApplyResources(Me.LabelX19, "LabelX19")
        '
        '
        '
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.Name = "LabelX19"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX19, CType(resources.GetObject("LabelX19.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GroupPanel5
        '
        resources.ApplyResources(Me.GroupPanel5, "GroupPanel5")
        Me.GroupPanel5.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel5.Controls.Add(Me.lbl_GridLines_copyFromX)
        Me.GroupPanel5.Controls.Add(Me.LabelX24)
        Me.GroupPanel5.Controls.Add(Me.ls_yAxis)
        Me.GroupPanel5.Controls.Add(Me.sw_yAxis)
        Me.GroupPanel5.Controls.Add(Me.LabelX12)
        Me.GroupPanel5.Controls.Add(Me.ls_yAxisMinorLines)
        Me.GroupPanel5.Controls.Add(Me.LabelX15)
        Me.GroupPanel5.Controls.Add(Me.LabelX16)
        Me.GroupPanel5.Controls.Add(Me.ls_yAxisMajorLines)
        Me.GroupPanel5.Controls.Add(Me.sw_yAxisMinor)
        Me.GroupPanel5.Controls.Add(Me.LabelX17)
        Me.GroupPanel5.Controls.Add(Me.sw_yAxisMajor)
        Me.GroupPanel5.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel5.DrawTitleBox = False
        Me.GroupPanel5.Name = "GroupPanel5"
        '
        '
        '
        Me.GroupPanel5.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel5.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel5.Style.BackColorGradientAngle = 90
        Me.GroupPanel5.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderBottomWidth = 1
        Me.GroupPanel5.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel5.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderLeftWidth = 1
        Me.GroupPanel5.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderRightWidth = 1
        Me.GroupPanel5.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderTopWidth = 1
        Me.GroupPanel5.Style.CornerDiameter = 1
        Me.GroupPanel5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel5.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel5.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel5.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel5.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel5, CType(resources.GetObject("GroupPanel5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lbl_GridLines_copyFromX
        '
        resources.ApplyResources(Me.lbl_GridLines_copyFromX, "lbl_GridLines_copyFromX")
        '
        '
        '
        Me.lbl_GridLines_copyFromX.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_GridLines_copyFromX.Name = "lbl_GridLines_copyFromX"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_GridLines_copyFromX, CType(resources.GetObject("lbl_GridLines_copyFromX.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX24
        '
        resources.ApplyResources(Me.LabelX24, "LabelX24")
        '
        '
        '
        Me.LabelX24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX24.Name = "LabelX24"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX24, CType(resources.GetObject("LabelX24.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelX24.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'ls_yAxis
        '
        resources.ApplyResources(Me.ls_yAxis, "ls_yAxis")
        Me.ls_yAxis.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_yAxis.AllowNoColor = False
        Me.ls_yAxis.AutoExpandOnClick = True
        Me.ls_yAxis.ColorIndicatorPadding = 4
        Me.ls_yAxis.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_yAxis.FocusCuesEnabled = False
        Me.ls_yAxis.Image = CType(resources.GetObject("ls_yAxis.Image"), System.Drawing.Image)
        Me.ls_yAxis.Name = "ls_yAxis"
        Me.ls_yAxis.NoColorText = "None"
        Me.ls_yAxis.SelectedColor = System.Drawing.Color.Empty
        Me.ls_yAxis.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle34.Color = System.Drawing.Color.Empty
        LineStyle34.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle34.Thickness = 0.0!
        Me.ls_yAxis.SelectedLineStyle = LineStyle34
        Me.ls_yAxis.SelectedLineThickness = 0.0!
        Me.ls_yAxis.ShowColorOptions = True
        Me.ls_yAxis.ShowLineStyleOptions = True
        Me.ls_yAxis.ShowLineWidthOptions = True
        Me.ls_yAxis.ShowTransparencyOptions = True
        Me.ls_yAxis.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ls_yAxis, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ls_yAxis.SuperTooltip"), resources.GetString("ls_yAxis.SuperTooltip1"), resources.GetString("ls_yAxis.SuperTooltip2"), My.Resources.grid_axis_lines_style_64x64, CType(resources.GetObject("ls_yAxis.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ls_yAxis.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'sw_yAxis
        '
        resources.ApplyResources(Me.sw_yAxis, "sw_yAxis")
        '
        '
        '
        Me.sw_yAxis.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_yAxis.Name = "sw_yAxis"
        Me.sw_yAxis.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_yAxis, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_yAxis.SuperTooltip"), resources.GetString("sw_yAxis.SuperTooltip1"), resources.GetString("sw_yAxis.SuperTooltip2"), My.Resources.grid_axis_lines_show_64x64, CType(resources.GetObject("sw_yAxis.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_yAxis.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.sw_yAxis.Value = True
        Me.sw_yAxis.ValueObject = "Y"
        '
        'LabelX12
        '
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Name = "LabelX12"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX12, CType(resources.GetObject("LabelX12.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'ls_yAxisMinorLines
        '
        resources.ApplyResources(Me.ls_yAxisMinorLines, "ls_yAxisMinorLines")
        Me.ls_yAxisMinorLines.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_yAxisMinorLines.AllowNoColor = False
        Me.ls_yAxisMinorLines.AutoExpandOnClick = True
        Me.ls_yAxisMinorLines.ColorIndicatorPadding = 4
        Me.ls_yAxisMinorLines.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_yAxisMinorLines.FocusCuesEnabled = False
        Me.ls_yAxisMinorLines.Image = CType(resources.GetObject("ls_yAxisMinorLines.Image"), System.Drawing.Image)
        Me.ls_yAxisMinorLines.Name = "ls_yAxisMinorLines"
        Me.ls_yAxisMinorLines.NoColorText = "None"
        Me.ls_yAxisMinorLines.SelectedColor = System.Drawing.Color.Empty
        Me.ls_yAxisMinorLines.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle35.Color = System.Drawing.Color.Empty
        LineStyle35.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle35.Thickness = 0.0!
        Me.ls_yAxisMinorLines.SelectedLineStyle = LineStyle35
        Me.ls_yAxisMinorLines.SelectedLineThickness = 0.0!
        Me.ls_yAxisMinorLines.ShowColorOptions = True
        Me.ls_yAxisMinorLines.ShowLineStyleOptions = True
        Me.ls_yAxisMinorLines.ShowLineWidthOptions = True
        Me.ls_yAxisMinorLines.ShowTransparencyOptions = True
        Me.ls_yAxisMinorLines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ls_yAxisMinorLines, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ls_yAxisMinorLines.SuperTooltip"), resources.GetString("ls_yAxisMinorLines.SuperTooltip1"), resources.GetString("ls_yAxisMinorLines.SuperTooltip2"), My.Resources.grid_minor_lines_style_64x64, CType(resources.GetObject("ls_yAxisMinorLines.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ls_yAxisMinorLines.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX15
        '
        resources.ApplyResources(Me.LabelX15, "LabelX15")
        '
        '
        '
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.Name = "LabelX15"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX15, CType(resources.GetObject("LabelX15.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelX15.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX16
        '
        resources.ApplyResources(Me.LabelX16, "LabelX16")
        '
        '
        '
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.Name = "LabelX16"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX16, CType(resources.GetObject("LabelX16.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ls_yAxisMajorLines
        '
        resources.ApplyResources(Me.ls_yAxisMajorLines, "ls_yAxisMajorLines")
        Me.ls_yAxisMajorLines.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_yAxisMajorLines.AllowNoColor = False
        Me.ls_yAxisMajorLines.AutoExpandOnClick = True
        Me.ls_yAxisMajorLines.ColorIndicatorPadding = 4
        Me.ls_yAxisMajorLines.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_yAxisMajorLines.FocusCuesEnabled = False
        Me.ls_yAxisMajorLines.Image = CType(resources.GetObject("ls_yAxisMajorLines.Image"), System.Drawing.Image)
        Me.ls_yAxisMajorLines.Name = "ls_yAxisMajorLines"
        Me.ls_yAxisMajorLines.NoColorText = "None"
        Me.ls_yAxisMajorLines.SelectedColor = System.Drawing.Color.Empty
        Me.ls_yAxisMajorLines.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle36.Color = System.Drawing.Color.Empty
        LineStyle36.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle36.Thickness = 0.0!
        Me.ls_yAxisMajorLines.SelectedLineStyle = LineStyle36
        Me.ls_yAxisMajorLines.SelectedLineThickness = 0.0!
        Me.ls_yAxisMajorLines.ShowColorOptions = True
        Me.ls_yAxisMajorLines.ShowLineStyleOptions = True
        Me.ls_yAxisMajorLines.ShowLineWidthOptions = True
        Me.ls_yAxisMajorLines.ShowTransparencyOptions = True
        Me.ls_yAxisMajorLines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ls_yAxisMajorLines, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ls_yAxisMajorLines.SuperTooltip"), resources.GetString("ls_yAxisMajorLines.SuperTooltip1"), resources.GetString("ls_yAxisMajorLines.SuperTooltip2"), My.Resources.grid_major_lines_style_64x64, CType(resources.GetObject("ls_yAxisMajorLines.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ls_yAxisMajorLines.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'sw_yAxisMinor
        '
        resources.ApplyResources(Me.sw_yAxisMinor, "sw_yAxisMinor")
        '
        '
        '
        Me.sw_yAxisMinor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_yAxisMinor.Name = "sw_yAxisMinor"
        Me.sw_yAxisMinor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_yAxisMinor, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_yAxisMinor.SuperTooltip"), resources.GetString("sw_yAxisMinor.SuperTooltip1"), resources.GetString("sw_yAxisMinor.SuperTooltip2"), My.Resources.grid_minor_lines_show_64x64, CType(resources.GetObject("sw_yAxisMinor.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_yAxisMinor.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.sw_yAxisMinor.Value = True
        Me.sw_yAxisMinor.ValueObject = "Y"
        '
        'LabelX17
        '
        resources.ApplyResources(Me.LabelX17, "LabelX17")
        '
        '
        '
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.Name = "LabelX17"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX17, CType(resources.GetObject("LabelX17.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'sw_yAxisMajor
        '
        resources.ApplyResources(Me.sw_yAxisMajor, "sw_yAxisMajor")
        '
        '
        '
        Me.sw_yAxisMajor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_yAxisMajor.Name = "sw_yAxisMajor"
        Me.sw_yAxisMajor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_yAxisMajor, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_yAxisMajor.SuperTooltip"), resources.GetString("sw_yAxisMajor.SuperTooltip1"), resources.GetString("sw_yAxisMajor.SuperTooltip2"), My.Resources.grid_major_lines_show_64x64, CType(resources.GetObject("sw_yAxisMajor.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_yAxisMajor.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.sw_yAxisMajor.Value = True
        Me.sw_yAxisMajor.ValueObject = "Y"
        '
        'tab_y
        '
        Me.tab_y.AttachedControl = Me.SuperTabControlPanel1
        resources.ApplyResources(Me.tab_y, "tab_y")
        Me.tab_y.GlobalItem = False
        Me.tab_y.Name = "tab_y"
        Me.SuperTooltip1.SetSuperTooltip(Me.tab_y, CType(resources.GetObject("tab_y.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.btn_OK)
        Me.PanelEx1.Controls.Add(Me.SuperTabControl1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_cancel
        '
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_cancel, CType(resources.GetObject("btn_cancel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_OK
        '
        resources.ApplyResources(Me.btn_OK, "btn_OK")
        Me.btn_OK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_OK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_OK, CType(resources.GetObject("btn_OK.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTabControl1
        '
        resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
        '
        '
        '
        Me.SuperTabControl1.ControlBox.Category = resources.GetString("SuperTabControl1.ControlBox.Category")
        '
        '
        '
        Me.SuperTabControl1.ControlBox.CloseBox.Category = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Category")
        Me.SuperTabControl1.ControlBox.CloseBox.CommandParameter = resources.GetObject("SuperTabControl1.ControlBox.CloseBox.CommandParameter")
        Me.SuperTabControl1.ControlBox.CloseBox.Description = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Description")
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        Me.SuperTabControl1.ControlBox.CloseBox.Tag = resources.GetObject("SuperTabControl1.ControlBox.CloseBox.Tag")
        Me.SuperTabControl1.ControlBox.CloseBox.Text = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Text")
        Me.SuperTabControl1.ControlBox.CloseBox.Tooltip = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Tooltip")
        Me.SuperTabControl1.ControlBox.CommandParameter = resources.GetObject("SuperTabControl1.ControlBox.CommandParameter")
        Me.SuperTabControl1.ControlBox.Description = resources.GetString("SuperTabControl1.ControlBox.Description")
        '
        '
        '
        Me.SuperTabControl1.ControlBox.MenuBox.Category = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Category")
        Me.SuperTabControl1.ControlBox.MenuBox.CommandParameter = resources.GetObject("SuperTabControl1.ControlBox.MenuBox.CommandParameter")
        Me.SuperTabControl1.ControlBox.MenuBox.Description = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Description")
        Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl1.ControlBox.MenuBox.Tag = resources.GetObject("SuperTabControl1.ControlBox.MenuBox.Tag")
        Me.SuperTabControl1.ControlBox.MenuBox.Text = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Text")
        Me.SuperTabControl1.ControlBox.MenuBox.Tooltip = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Tooltip")
        Me.SuperTabControl1.ControlBox.Name = ""
        Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
        Me.SuperTabControl1.ControlBox.Tag = resources.GetObject("SuperTabControl1.ControlBox.Tag")
        Me.SuperTabControl1.ControlBox.Text = resources.GetString("SuperTabControl1.ControlBox.Text")
        Me.SuperTabControl1.ControlBox.Tooltip = resources.GetString("SuperTabControl1.ControlBox.Tooltip")
        Me.SuperTabControl1.ControlBox.Visible = False
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel2)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel1)
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = True
        Me.SuperTabControl1.SelectedTabIndex = 1
        Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControl1, CType(resources.GetObject("SuperTabControl1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.xAxisTab, Me.tab_y})
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabColorTable2.Background = SuperTabLinearGradientColorTable2
        Me.SuperTabControl1.TabStripColor = SuperTabColorTable2
        '
        'SuperTabControlPanel2
        '
        resources.ApplyResources(Me.SuperTabControlPanel2, "SuperTabControlPanel2")
        Me.SuperTabControlPanel2.Controls.Add(Me.GroupPanel2)
        Me.SuperTabControlPanel2.Controls.Add(Me.GroupPanel1)
        Me.SuperTabControlPanel2.Controls.Add(Me.GroupPanel4)
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControlPanel2, CType(resources.GetObject("SuperTabControlPanel2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.SuperTabControlPanel2.TabItem = Me.xAxisTab
        '
        'GroupPanel2
        '
        resources.ApplyResources(Me.GroupPanel2, "GroupPanel2")
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.LabelX29)
        Me.GroupPanel2.Controls.Add(Me.chb_labelAuto_x)
        Me.GroupPanel2.Controls.Add(Me.ud_LabelRounding_X)
        Me.GroupPanel2.Controls.Add(Me.lbl_Labels_copyFromY)
        Me.GroupPanel2.Controls.Add(Me.sw_xAxisShowLabels)
        Me.GroupPanel2.Controls.Add(Me.txt_xAxisSuffix)
        Me.GroupPanel2.Controls.Add(Me.txt_xAxisPrefix)
        Me.GroupPanel2.Controls.Add(Me.LabelX11)
        Me.GroupPanel2.Controls.Add(Me.LabelX14)
        Me.GroupPanel2.Controls.Add(Me.LabelX13)
        Me.GroupPanel2.Controls.Add(Me.ts_xAxisLabels)
        Me.GroupPanel2.Controls.Add(Me.LabelX3)
        Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Name = "GroupPanel2"
        '
        '
        '
        Me.GroupPanel2.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel2.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 1
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel2, CType(resources.GetObject("GroupPanel2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX29
        '
        resources.ApplyResources(Me.LabelX29, "LabelX29")
        '
        '
        '
        Me.LabelX29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX29.Name = "LabelX29"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX29, CType(resources.GetObject("LabelX29.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'chb_labelAuto_x
        '
        resources.ApplyResources(Me.chb_labelAuto_x, "chb_labelAuto_x")
        '
        '
        '
        Me.chb_labelAuto_x.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chb_labelAuto_x.FocusCuesEnabled = False
        Me.chb_labelAuto_x.Name = "chb_labelAuto_x"
        Me.chb_labelAuto_x.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.chb_labelAuto_x, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("chb_labelAuto_x.SuperTooltip"), resources.GetString("chb_labelAuto_x.SuperTooltip1"), resources.GetString("chb_labelAuto_x.SuperTooltip2"), My.Resources.no_rounding_64x64, CType(resources.GetObject("chb_labelAuto_x.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("chb_labelAuto_x.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ud_LabelRounding_X
        '
        resources.ApplyResources(Me.ud_LabelRounding_X, "ud_LabelRounding_X")
        '
        '
        '
        Me.ud_LabelRounding_X.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ud_LabelRounding_X.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ud_LabelRounding_X.ButtonCalculator.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_X.ButtonCalculator.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.ud_LabelRounding_X.ButtonCalculator.Image = CType(resources.GetObject("ud_LabelRounding_X.ButtonCalculator.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_X.ButtonCalculator.Text = resources.GetString("ud_LabelRounding_X.ButtonCalculator.Text")
        Me.ud_LabelRounding_X.ButtonCalculator.Tooltip = resources.GetString("ud_LabelRounding_X.ButtonCalculator.Tooltip")
        Me.ud_LabelRounding_X.ButtonClear.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_X.ButtonClear.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.ud_LabelRounding_X.ButtonClear.Image = CType(resources.GetObject("ud_LabelRounding_X.ButtonClear.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_X.ButtonClear.Text = resources.GetString("ud_LabelRounding_X.ButtonClear.Text")
        Me.ud_LabelRounding_X.ButtonClear.Tooltip = resources.GetString("ud_LabelRounding_X.ButtonClear.Tooltip")
        Me.ud_LabelRounding_X.ButtonCustom.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_X.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.ud_LabelRounding_X.ButtonCustom.Image = CType(resources.GetObject("ud_LabelRounding_X.ButtonCustom.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_X.ButtonCustom.Text = resources.GetString("ud_LabelRounding_X.ButtonCustom.Text")
        Me.ud_LabelRounding_X.ButtonCustom.Tooltip = resources.GetString("ud_LabelRounding_X.ButtonCustom.Tooltip")
        Me.ud_LabelRounding_X.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_X.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.ud_LabelRounding_X.ButtonCustom2.Image = CType(resources.GetObject("ud_LabelRounding_X.ButtonCustom2.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_X.ButtonCustom2.Text = resources.GetString("ud_LabelRounding_X.ButtonCustom2.Text")
        Me.ud_LabelRounding_X.ButtonCustom2.Tooltip = resources.GetString("ud_LabelRounding_X.ButtonCustom2.Tooltip")
        Me.ud_LabelRounding_X.ButtonDropDown.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_X.ButtonDropDown.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.ud_LabelRounding_X.ButtonDropDown.Image = CType(resources.GetObject("ud_LabelRounding_X.ButtonDropDown.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_X.ButtonDropDown.Text = resources.GetString("ud_LabelRounding_X.ButtonDropDown.Text")
        Me.ud_LabelRounding_X.ButtonDropDown.Tooltip = resources.GetString("ud_LabelRounding_X.ButtonDropDown.Tooltip")
        Me.ud_LabelRounding_X.ButtonFreeText.Checked = True
        Me.ud_LabelRounding_X.ButtonFreeText.DisplayPosition = CType(resources.GetObject("ud_LabelRounding_X.ButtonFreeText.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.ud_LabelRounding_X.ButtonFreeText.Image = CType(resources.GetObject("ud_LabelRounding_X.ButtonFreeText.Image"), System.Drawing.Image)
        Me.ud_LabelRounding_X.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ud_LabelRounding_X.ButtonFreeText.Text = resources.GetString("ud_LabelRounding_X.ButtonFreeText.Text")
        Me.ud_LabelRounding_X.ButtonFreeText.Tooltip = resources.GetString("ud_LabelRounding_X.ButtonFreeText.Tooltip")
        Me.ud_LabelRounding_X.DisplayFormat = "G15"
        Me.ud_LabelRounding_X.FreeTextEntryMode = True
        Me.ud_LabelRounding_X.Increment = 1.0R
        Me.ud_LabelRounding_X.MaxValue = 1000.0R
        Me.ud_LabelRounding_X.MinValue = 1.0E-06R
        Me.ud_LabelRounding_X.Name = "ud_LabelRounding_X"
        Me.SuperTooltip1.SetSuperTooltip(Me.ud_LabelRounding_X, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ud_LabelRounding_X.SuperTooltip"), resources.GetString("ud_LabelRounding_X.SuperTooltip1"), resources.GetString("ud_LabelRounding_X.SuperTooltip2"), My.Resources.decimal_increase_64x64, CType(resources.GetObject("ud_LabelRounding_X.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ud_LabelRounding_X.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.ud_LabelRounding_X.Value = 1.0E-06R
        '
        'lbl_Labels_copyFromY
        '
        resources.ApplyResources(Me.lbl_Labels_copyFromY, "lbl_Labels_copyFromY")
        '
        '
        '
        Me.lbl_Labels_copyFromY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_Labels_copyFromY.Name = "lbl_Labels_copyFromY"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_Labels_copyFromY, CType(resources.GetObject("lbl_Labels_copyFromY.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'sw_xAxisShowLabels
        '
        resources.ApplyResources(Me.sw_xAxisShowLabels, "sw_xAxisShowLabels")
        '
        '
        '
        Me.sw_xAxisShowLabels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_xAxisShowLabels.Name = "sw_xAxisShowLabels"
        Me.sw_xAxisShowLabels.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_xAxisShowLabels, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_xAxisShowLabels.SuperTooltip"), resources.GetString("sw_xAxisShowLabels.SuperTooltip1"), resources.GetString("sw_xAxisShowLabels.SuperTooltip2"), My.Resources.grid_labels_show_64x64, CType(resources.GetObject("sw_xAxisShowLabels.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_xAxisShowLabels.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.sw_xAxisShowLabels.Value = True
        Me.sw_xAxisShowLabels.ValueObject = "Y"
        '
        'txt_xAxisSuffix
        '
        resources.ApplyResources(Me.txt_xAxisSuffix, "txt_xAxisSuffix")
        '
        '
        '
        Me.txt_xAxisSuffix.Border.Class = "TextBoxBorder"
        Me.txt_xAxisSuffix.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txt_xAxisSuffix.ButtonCustom.DisplayPosition = CType(resources.GetObject("txt_xAxisSuffix.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.txt_xAxisSuffix.ButtonCustom.Image = CType(resources.GetObject("txt_xAxisSuffix.ButtonCustom.Image"), System.Drawing.Image)
        Me.txt_xAxisSuffix.ButtonCustom.Text = resources.GetString("txt_xAxisSuffix.ButtonCustom.Text")
        Me.txt_xAxisSuffix.ButtonCustom.Tooltip = resources.GetString("txt_xAxisSuffix.ButtonCustom.Tooltip")
        Me.txt_xAxisSuffix.ButtonCustom2.DisplayPosition = CType(resources.GetObject("txt_xAxisSuffix.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.txt_xAxisSuffix.ButtonCustom2.Image = CType(resources.GetObject("txt_xAxisSuffix.ButtonCustom2.Image"), System.Drawing.Image)
        Me.txt_xAxisSuffix.ButtonCustom2.Text = resources.GetString("txt_xAxisSuffix.ButtonCustom2.Text")
        Me.txt_xAxisSuffix.ButtonCustom2.Tooltip = resources.GetString("txt_xAxisSuffix.ButtonCustom2.Tooltip")
        Me.txt_xAxisSuffix.Name = "txt_xAxisSuffix"
        Me.txt_xAxisSuffix.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.txt_xAxisSuffix, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("txt_xAxisSuffix.SuperTooltip"), resources.GetString("txt_xAxisSuffix.SuperTooltip1"), resources.GetString("txt_xAxisSuffix.SuperTooltip2"), My.Resources.suffix_64x64, CType(resources.GetObject("txt_xAxisSuffix.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("txt_xAxisSuffix.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'txt_xAxisPrefix
        '
        resources.ApplyResources(Me.txt_xAxisPrefix, "txt_xAxisPrefix")
        '
        '
        '
        Me.txt_xAxisPrefix.Border.Class = "TextBoxBorder"
        Me.txt_xAxisPrefix.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txt_xAxisPrefix.ButtonCustom.DisplayPosition = CType(resources.GetObject("txt_xAxisPrefix.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.txt_xAxisPrefix.ButtonCustom.Image = CType(resources.GetObject("txt_xAxisPrefix.ButtonCustom.Image"), System.Drawing.Image)
        Me.txt_xAxisPrefix.ButtonCustom.Text = resources.GetString("txt_xAxisPrefix.ButtonCustom.Text")
        Me.txt_xAxisPrefix.ButtonCustom.Tooltip = resources.GetString("txt_xAxisPrefix.ButtonCustom.Tooltip")
        Me.txt_xAxisPrefix.ButtonCustom2.DisplayPosition = CType(resources.GetObject("txt_xAxisPrefix.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.txt_xAxisPrefix.ButtonCustom2.Image = CType(resources.GetObject("txt_xAxisPrefix.ButtonCustom2.Image"), System.Drawing.Image)
        Me.txt_xAxisPrefix.ButtonCustom2.Text = resources.GetString("txt_xAxisPrefix.ButtonCustom2.Text")
        Me.txt_xAxisPrefix.ButtonCustom2.Tooltip = resources.GetString("txt_xAxisPrefix.ButtonCustom2.Tooltip")
        Me.txt_xAxisPrefix.Name = "txt_xAxisPrefix"
        Me.txt_xAxisPrefix.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.txt_xAxisPrefix, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("txt_xAxisPrefix.SuperTooltip"), resources.GetString("txt_xAxisPrefix.SuperTooltip1"), resources.GetString("txt_xAxisPrefix.SuperTooltip2"), My.Resources.prefix_64x64, CType(resources.GetObject("txt_xAxisPrefix.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("txt_xAxisPrefix.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Name = "LabelX11"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX11, CType(resources.GetObject("LabelX11.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX14
        '
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        '
        '
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Name = "LabelX14"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX14, CType(resources.GetObject("LabelX14.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX13
        '
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        '
        '
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Name = "LabelX13"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX13, CType(resources.GetObject("LabelX13.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ts_xAxisLabels
        '
        resources.ApplyResources(Me.ts_xAxisLabels, "ts_xAxisLabels")
        Me.ts_xAxisLabels.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ts_xAxisLabels.AutoExpandOnClick = True
        Me.ts_xAxisLabels.ColorIndicatorPadding = 4
        Me.ts_xAxisLabels.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ts_xAxisLabels.FocusCuesEnabled = False
        Me.ts_xAxisLabels.Image = CType(resources.GetObject("ts_xAxisLabels.Image"), System.Drawing.Image)
        Me.ts_xAxisLabels.Name = "ts_xAxisLabels"
        TextStyle4.FontSize = 12.0!
        TextStyle4.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle4.TextColor = System.Drawing.Color.Black
        TextStyle4.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ts_xAxisLabels.SelectedTextStyle = TextStyle4
        Me.ts_xAxisLabels.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ts_xAxisLabels, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ts_xAxisLabels.SuperTooltip"), resources.GetString("ts_xAxisLabels.SuperTooltip1"), resources.GetString("ts_xAxisLabels.SuperTooltip2"), My.Resources.font_style_64x64, CType(resources.GetObject("ts_xAxisLabels.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ts_xAxisLabels.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX3, CType(resources.GetObject("LabelX3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.LabelX23)
        Me.GroupPanel1.Controls.Add(Me.lbl_GridLines_copyFromY)
        Me.GroupPanel1.Controls.Add(Me.ls_xAxis)
        Me.GroupPanel1.Controls.Add(Me.sw_xAxis)
        Me.GroupPanel1.Controls.Add(Me.LabelX7)
        Me.GroupPanel1.Controls.Add(Me.ls_xAxisMinorLines)
        Me.GroupPanel1.Controls.Add(Me.LabelX8)
        Me.GroupPanel1.Controls.Add(Me.LabelX6)
        Me.GroupPanel1.Controls.Add(Me.ls_xAxisMajorLines)
        Me.GroupPanel1.Controls.Add(Me.sw_xAxisMinor)
        Me.GroupPanel1.Controls.Add(Me.LabelX5)
        Me.GroupPanel1.Controls.Add(Me.sw_xAxisMajor)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
        '
        '
        '
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 1
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel1, CType(resources.GetObject("GroupPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX23
        '
        resources.ApplyResources(Me.LabelX23, "LabelX23")
        '
        '
        '
        Me.LabelX23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX23.Name = "LabelX23"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX23, CType(resources.GetObject("LabelX23.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelX23.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl_GridLines_copyFromY
        '
        resources.ApplyResources(Me.lbl_GridLines_copyFromY, "lbl_GridLines_copyFromY")
        '
        '
        '
        Me.lbl_GridLines_copyFromY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_GridLines_copyFromY.Name = "lbl_GridLines_copyFromY"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_GridLines_copyFromY, CType(resources.GetObject("lbl_GridLines_copyFromY.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ls_xAxis
        '
        resources.ApplyResources(Me.ls_xAxis, "ls_xAxis")
        Me.ls_xAxis.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_xAxis.AllowNoColor = False
        Me.ls_xAxis.AutoExpandOnClick = True
        Me.ls_xAxis.ColorIndicatorPadding = 4
        Me.ls_xAxis.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_xAxis.FocusCuesEnabled = False
        Me.ls_xAxis.Image = CType(resources.GetObject("ls_xAxis.Image"), System.Drawing.Image)
        Me.ls_xAxis.Name = "ls_xAxis"
        Me.ls_xAxis.NoColorText = "None"
        Me.ls_xAxis.SelectedColor = System.Drawing.Color.Empty
        Me.ls_xAxis.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle37.Color = System.Drawing.Color.Empty
        LineStyle37.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle37.Thickness = 0.0!
        Me.ls_xAxis.SelectedLineStyle = LineStyle37
        Me.ls_xAxis.SelectedLineThickness = 0.0!
        Me.ls_xAxis.ShowColorOptions = True
        Me.ls_xAxis.ShowLineStyleOptions = True
        Me.ls_xAxis.ShowLineWidthOptions = True
        Me.ls_xAxis.ShowTransparencyOptions = True
        Me.ls_xAxis.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ls_xAxis, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ls_xAxis.SuperTooltip"), resources.GetString("ls_xAxis.SuperTooltip1"), resources.GetString("ls_xAxis.SuperTooltip2"), My.Resources.grid_axis_lines_style_64x64, CType(resources.GetObject("ls_xAxis.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ls_xAxis.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'sw_xAxis
        '
        resources.ApplyResources(Me.sw_xAxis, "sw_xAxis")
        '
        '
        '
        Me.sw_xAxis.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_xAxis.Name = "sw_xAxis"
        Me.sw_xAxis.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_xAxis, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_xAxis.SuperTooltip"), resources.GetString("sw_xAxis.SuperTooltip1"), resources.GetString("sw_xAxis.SuperTooltip2"), My.Resources.grid_axis_lines_show_64x64, CType(resources.GetObject("sw_xAxis.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_xAxis.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.sw_xAxis.Value = True
        Me.sw_xAxis.ValueObject = "Y"
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX7, CType(resources.GetObject("LabelX7.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'ls_xAxisMinorLines
        '
        resources.ApplyResources(Me.ls_xAxisMinorLines, "ls_xAxisMinorLines")
        Me.ls_xAxisMinorLines.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_xAxisMinorLines.AllowNoColor = False
        Me.ls_xAxisMinorLines.AutoExpandOnClick = True
        Me.ls_xAxisMinorLines.ColorIndicatorPadding = 4
        Me.ls_xAxisMinorLines.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_xAxisMinorLines.FocusCuesEnabled = False
        Me.ls_xAxisMinorLines.Image = CType(resources.GetObject("ls_xAxisMinorLines.Image"), System.Drawing.Image)
        Me.ls_xAxisMinorLines.Name = "ls_xAxisMinorLines"
        Me.ls_xAxisMinorLines.NoColorText = "None"
        Me.ls_xAxisMinorLines.SelectedColor = System.Drawing.Color.Empty
        Me.ls_xAxisMinorLines.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle38.Color = System.Drawing.Color.Empty
        LineStyle38.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle38.Thickness = 0.0!
        Me.ls_xAxisMinorLines.SelectedLineStyle = LineStyle38
        Me.ls_xAxisMinorLines.SelectedLineThickness = 0.0!
        Me.ls_xAxisMinorLines.ShowColorOptions = True
        Me.ls_xAxisMinorLines.ShowLineStyleOptions = True
        Me.ls_xAxisMinorLines.ShowLineWidthOptions = True
        Me.ls_xAxisMinorLines.ShowTransparencyOptions = True
        Me.ls_xAxisMinorLines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ls_xAxisMinorLines, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ls_xAxisMinorLines.SuperTooltip"), resources.GetString("ls_xAxisMinorLines.SuperTooltip1"), resources.GetString("ls_xAxisMinorLines.SuperTooltip2"), My.Resources.grid_minor_lines_style_64x64, CType(resources.GetObject("ls_xAxisMinorLines.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ls_xAxisMinorLines.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX8
        '
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Name = "LabelX8"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX8, CType(resources.GetObject("LabelX8.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX6, CType(resources.GetObject("LabelX6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ls_xAxisMajorLines
        '
        resources.ApplyResources(Me.ls_xAxisMajorLines, "ls_xAxisMajorLines")
        Me.ls_xAxisMajorLines.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_xAxisMajorLines.AllowNoColor = False
        Me.ls_xAxisMajorLines.AutoExpandOnClick = True
        Me.ls_xAxisMajorLines.ColorIndicatorPadding = 4
        Me.ls_xAxisMajorLines.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_xAxisMajorLines.FocusCuesEnabled = False
        Me.ls_xAxisMajorLines.Image = CType(resources.GetObject("ls_xAxisMajorLines.Image"), System.Drawing.Image)
        Me.ls_xAxisMajorLines.Name = "ls_xAxisMajorLines"
        Me.ls_xAxisMajorLines.NoColorText = "None"
        Me.ls_xAxisMajorLines.SelectedColor = System.Drawing.Color.Empty
        Me.ls_xAxisMajorLines.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle39.Color = System.Drawing.Color.Empty
        LineStyle39.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle39.Thickness = 0.0!
        Me.ls_xAxisMajorLines.SelectedLineStyle = LineStyle39
        Me.ls_xAxisMajorLines.SelectedLineThickness = 0.0!
        Me.ls_xAxisMajorLines.ShowColorOptions = True
        Me.ls_xAxisMajorLines.ShowLineStyleOptions = True
        Me.ls_xAxisMajorLines.ShowLineWidthOptions = True
        Me.ls_xAxisMajorLines.ShowTransparencyOptions = True
        Me.ls_xAxisMajorLines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ls_xAxisMajorLines, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ls_xAxisMajorLines.SuperTooltip"), resources.GetString("ls_xAxisMajorLines.SuperTooltip1"), resources.GetString("ls_xAxisMajorLines.SuperTooltip2"), My.Resources.grid_major_lines_style_64x64, CType(resources.GetObject("ls_xAxisMajorLines.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ls_xAxisMajorLines.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'sw_xAxisMinor
        '
        resources.ApplyResources(Me.sw_xAxisMinor, "sw_xAxisMinor")
        '
        '
        '
        Me.sw_xAxisMinor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_xAxisMinor.Name = "sw_xAxisMinor"
        Me.sw_xAxisMinor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_xAxisMinor, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_xAxisMinor.SuperTooltip"), resources.GetString("sw_xAxisMinor.SuperTooltip1"), resources.GetString("sw_xAxisMinor.SuperTooltip2"), My.Resources.grid_minor_lines_show_64x64, CType(resources.GetObject("sw_xAxisMinor.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_xAxisMinor.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.sw_xAxisMinor.Value = True
        Me.sw_xAxisMinor.ValueObject = "Y"
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX5, CType(resources.GetObject("LabelX5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'sw_xAxisMajor
        '
        resources.ApplyResources(Me.sw_xAxisMajor, "sw_xAxisMajor")
        '
        '
        '
        Me.sw_xAxisMajor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_xAxisMajor.Name = "sw_xAxisMajor"
        Me.sw_xAxisMajor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_xAxisMajor, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_xAxisMajor.SuperTooltip"), resources.GetString("sw_xAxisMajor.SuperTooltip1"), resources.GetString("sw_xAxisMajor.SuperTooltip2"), My.Resources.grid_major_lines_show_64x64, CType(resources.GetObject("sw_xAxisMajor.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_xAxisMajor.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.sw_xAxisMajor.Value = True
        Me.sw_xAxisMajor.ValueObject = "Y"
        '
        'GroupPanel4
        '
        resources.ApplyResources(Me.GroupPanel4, "GroupPanel4")
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel4.Controls.Add(Me.undt_xAxisMajorStep)
        Me.GroupPanel4.Controls.Add(Me.undt_xAxisStepSize)
        Me.GroupPanel4.Controls.Add(Me.lbl_copyStepsFromY)
        Me.GroupPanel4.Controls.Add(Me.pb_warning_xAxis)
        Me.GroupPanel4.Controls.Add(Me.LabelX21)
        Me.GroupPanel4.Controls.Add(Me.sw_xAxis_automatic)
        Me.GroupPanel4.Controls.Add(Me.LabelX2)
        Me.GroupPanel4.Controls.Add(Me.LabelX1)
        Me.GroupPanel4.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel4.DrawTitleBox = False
        Me.GroupPanel4.Name = "GroupPanel4"
        '
        '
        '
        Me.GroupPanel4.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel4.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 1
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel4, CType(resources.GetObject("GroupPanel4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'undt_xAxisMajorStep
        '
        resources.ApplyResources(Me.undt_xAxisMajorStep, "undt_xAxisMajorStep")
        '
        '
        '
        Me.undt_xAxisMajorStep.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.undt_xAxisMajorStep.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.undt_xAxisMajorStep.BaseValue = 0.0R
        Me.undt_xAxisMajorStep.ButtonCalculator.DisplayPosition = CType(resources.GetObject("undt_xAxisMajorStep.ButtonCalculator.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_xAxisMajorStep.ButtonCalculator.Image = CType(resources.GetObject("undt_xAxisMajorStep.ButtonCalculator.Image"), System.Drawing.Image)
        Me.undt_xAxisMajorStep.ButtonCalculator.Text = resources.GetString("undt_xAxisMajorStep.ButtonCalculator.Text")
        Me.undt_xAxisMajorStep.ButtonCalculator.Tooltip = resources.GetString("undt_xAxisMajorStep.ButtonCalculator.Tooltip")
        Me.undt_xAxisMajorStep.ButtonClear.DisplayPosition = CType(resources.GetObject("undt_xAxisMajorStep.ButtonClear.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_xAxisMajorStep.ButtonClear.Image = CType(resources.GetObject("undt_xAxisMajorStep.ButtonClear.Image"), System.Drawing.Image)
        Me.undt_xAxisMajorStep.ButtonClear.Text = resources.GetString("undt_xAxisMajorStep.ButtonClear.Text")
        Me.undt_xAxisMajorStep.ButtonClear.Tooltip = resources.GetString("undt_xAxisMajorStep.ButtonClear.Tooltip")
        Me.undt_xAxisMajorStep.ButtonCustom.DisplayPosition = CType(resources.GetObject("undt_xAxisMajorStep.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.undt_xAxisMajorStep.ButtonCustom.Image = CType(resources.GetObject("undt_xAxisMajorStep.ButtonCustom.Image"), System.Drawing.Image)
        Me.undt_xAxisMajorStep.ButtonCustom.Text = resources.GetString("undt_xAxisMajorStep.ButtonCustom.Text")
        Me.undt_xAxisMajorStep.ButtonCustom.Tooltip = resources.GetString("undt_xAxisMajorStep.ButtonCustom.Tooltip")
        Me.undt_xAxisMajorStep.ButtonCustom2.DisplayPosition = CType(resources.GetObject("undt_xAxisMajorStep.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.undt_xAxisMajorStep.ButtonCustom2.Image = CType(resources.GetObject("undt_xAxisMajorStep.ButtonCustom2.Image"), System.Drawing.Image)
        Me.undt_xAxisMajorStep.ButtonCustom2.Text = resources.GetString("undt_xAxisMajorStep.ButtonCustom2.Text")
        Me.undt_xAxisMajorStep.ButtonCustom2.Tooltip = resources.GetString("undt_xAxisMajorStep.ButtonCustom2.Tooltip")
        Me.undt_xAxisMajorStep.ButtonDropDown.DisplayPosition = CType(resources.GetObject("undt_xAxisMajorStep.ButtonDropDown.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_xAxisMajorStep.ButtonDropDown.Image = CType(resources.GetObject("undt_xAxisMajorStep.ButtonDropDown.Image"), System.Drawing.Image)
        Me.undt_xAxisMajorStep.ButtonDropDown.Text = resources.GetString("undt_xAxisMajorStep.ButtonDropDown.Text")
        Me.undt_xAxisMajorStep.ButtonDropDown.Tooltip = resources.GetString("undt_xAxisMajorStep.ButtonDropDown.Tooltip")
        Me.undt_xAxisMajorStep.ButtonFreeText.DisplayPosition = CType(resources.GetObject("undt_xAxisMajorStep.ButtonFreeText.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_xAxisMajorStep.ButtonFreeText.Image = CType(resources.GetObject("undt_xAxisMajorStep.ButtonFreeText.Image"), System.Drawing.Image)
        Me.undt_xAxisMajorStep.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.undt_xAxisMajorStep.ButtonFreeText.Text = resources.GetString("undt_xAxisMajorStep.ButtonFreeText.Text")
        Me.undt_xAxisMajorStep.ButtonFreeText.Tooltip = resources.GetString("undt_xAxisMajorStep.ButtonFreeText.Tooltip")
        Me.undt_xAxisMajorStep.DisplayBaseUnits = True
        Me.undt_xAxisMajorStep.DisplayedDigits = 2
        Me.undt_xAxisMajorStep.DisplayFormat = "G15"
        Me.undt_xAxisMajorStep.DisplayTrailingZeros = True
        Me.undt_xAxisMajorStep.Increment = 0.1R
        Me.undt_xAxisMajorStep.MaxValue = 100.0R
        Me.undt_xAxisMajorStep.MinValue = 0.0R
        Me.undt_xAxisMajorStep.Name = "undt_xAxisMajorStep"
        Me.undt_xAxisMajorStep.ShowUpDown = True
        Me.SuperTooltip1.SetSuperTooltip(Me.undt_xAxisMajorStep, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("undt_xAxisMajorStep.SuperTooltip"), resources.GetString("undt_xAxisMajorStep.SuperTooltip1"), resources.GetString("undt_xAxisMajorStep.SuperTooltip2"), My.Resources.grid_major_lines_64x64, CType(resources.GetObject("undt_xAxisMajorStep.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("undt_xAxisMajorStep.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        LengthConverter18.TargetIndex = 3
        Me.undt_xAxisMajorStep.UnitConverter = LengthConverter18
        '
        'undt_xAxisStepSize
        '
        resources.ApplyResources(Me.undt_xAxisStepSize, "undt_xAxisStepSize")
        '
        '
        '
        Me.undt_xAxisStepSize.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.undt_xAxisStepSize.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.undt_xAxisStepSize.BaseValue = 0.0R
        Me.undt_xAxisStepSize.ButtonCalculator.DisplayPosition = CType(resources.GetObject("undt_xAxisStepSize.ButtonCalculator.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_xAxisStepSize.ButtonCalculator.Image = CType(resources.GetObject("undt_xAxisStepSize.ButtonCalculator.Image"), System.Drawing.Image)
        Me.undt_xAxisStepSize.ButtonCalculator.Text = resources.GetString("undt_xAxisStepSize.ButtonCalculator.Text")
        Me.undt_xAxisStepSize.ButtonCalculator.Tooltip = resources.GetString("undt_xAxisStepSize.ButtonCalculator.Tooltip")
        Me.undt_xAxisStepSize.ButtonClear.DisplayPosition = CType(resources.GetObject("undt_xAxisStepSize.ButtonClear.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_xAxisStepSize.ButtonClear.Image = CType(resources.GetObject("undt_xAxisStepSize.ButtonClear.Image"), System.Drawing.Image)
        Me.undt_xAxisStepSize.ButtonClear.Text = resources.GetString("undt_xAxisStepSize.ButtonClear.Text")
        Me.undt_xAxisStepSize.ButtonClear.Tooltip = resources.GetString("undt_xAxisStepSize.ButtonClear.Tooltip")
        Me.undt_xAxisStepSize.ButtonCustom.DisplayPosition = CType(resources.GetObject("undt_xAxisStepSize.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.undt_xAxisStepSize.ButtonCustom.Image = CType(resources.GetObject("undt_xAxisStepSize.ButtonCustom.Image"), System.Drawing.Image)
        Me.undt_xAxisStepSize.ButtonCustom.Text = resources.GetString("undt_xAxisStepSize.ButtonCustom.Text")
        Me.undt_xAxisStepSize.ButtonCustom.Tooltip = resources.GetString("undt_xAxisStepSize.ButtonCustom.Tooltip")
        Me.undt_xAxisStepSize.ButtonCustom2.DisplayPosition = CType(resources.GetObject("undt_xAxisStepSize.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonDisplay)
        Me.undt_xAxisStepSize.ButtonCustom2.Image = CType(resources.GetObject("undt_xAxisStepSize.ButtonCustom2.Image"), System.Drawing.Image)
        Me.undt_xAxisStepSize.ButtonCustom2.Text = resources.GetString("undt_xAxisStepSize.ButtonCustom2.Text")
        Me.undt_xAxisStepSize.ButtonCustom2.Tooltip = resources.GetString("undt_xAxisStepSize.ButtonCustom2.Tooltip")
        Me.undt_xAxisStepSize.ButtonDropDown.DisplayPosition = CType(resources.GetObject("undt_xAxisStepSize.ButtonDropDown.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_xAxisStepSize.ButtonDropDown.Image = CType(resources.GetObject("undt_xAxisStepSize.ButtonDropDown.Image"), System.Drawing.Image)
        Me.undt_xAxisStepSize.ButtonDropDown.Text = resources.GetString("undt_xAxisStepSize.ButtonDropDown.Text")
        Me.undt_xAxisStepSize.ButtonDropDown.Tooltip = resources.GetString("undt_xAxisStepSize.ButtonDropDown.Tooltip")
        Me.undt_xAxisStepSize.ButtonFreeText.DisplayPosition = CType(resources.GetObject("undt_xAxisStepSize.ButtonFreeText.DisplayPosition"), DevComponents.Editors.eButtonDisplay)
        Me.undt_xAxisStepSize.ButtonFreeText.Image = CType(resources.GetObject("undt_xAxisStepSize.ButtonFreeText.Image"), System.Drawing.Image)
        Me.undt_xAxisStepSize.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.undt_xAxisStepSize.ButtonFreeText.Text = resources.GetString("undt_xAxisStepSize.ButtonFreeText.Text")
        Me.undt_xAxisStepSize.ButtonFreeText.Tooltip = resources.GetString("undt_xAxisStepSize.ButtonFreeText.Tooltip")
        Me.undt_xAxisStepSize.DisplayBaseUnits = True
        Me.undt_xAxisStepSize.DisplayedDigits = 2
        Me.undt_xAxisStepSize.DisplayFormat = "G15"
        Me.undt_xAxisStepSize.DisplayTrailingZeros = True
        Me.undt_xAxisStepSize.Increment = 0.1R
        Me.undt_xAxisStepSize.MaxValue = 100.0R
        Me.undt_xAxisStepSize.MinValue = 0.0R
        Me.undt_xAxisStepSize.Name = "undt_xAxisStepSize"
        Me.undt_xAxisStepSize.ShowUpDown = True
        Me.SuperTooltip1.SetSuperTooltip(Me.undt_xAxisStepSize, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("undt_xAxisStepSize.SuperTooltip"), resources.GetString("undt_xAxisStepSize.SuperTooltip1"), resources.GetString("undt_xAxisStepSize.SuperTooltip2"), My.Resources.grid_minor_lines_64x64, CType(resources.GetObject("undt_xAxisStepSize.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("undt_xAxisStepSize.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        LengthConverter19.TargetIndex = 3
        Me.undt_xAxisStepSize.UnitConverter = LengthConverter19
        '
        'lbl_copyStepsFromY
        '
        resources.ApplyResources(Me.lbl_copyStepsFromY, "lbl_copyStepsFromY")
        '
        '
        '
        Me.lbl_copyStepsFromY.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_copyStepsFromY.Name = "lbl_copyStepsFromY"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_copyStepsFromY, CType(resources.GetObject("lbl_copyStepsFromY.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'pb_warning_xAxis
        '
        resources.ApplyResources(Me.pb_warning_xAxis, "pb_warning_xAxis")
        Me.pb_warning_xAxis.Image = My.Resources.info_16x16
        Me.pb_warning_xAxis.Name = "pb_warning_xAxis"
        Me.SuperTooltip1.SetSuperTooltip(Me.pb_warning_xAxis, CType(resources.GetObject("pb_warning_xAxis.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.pb_warning_xAxis.TabStop = False
        '
        'LabelX21
        '
        resources.ApplyResources(Me.LabelX21, "LabelX21")
        '
        '
        '
        Me.LabelX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX21.Name = "LabelX21"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX21, CType(resources.GetObject("LabelX21.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'sw_xAxis_automatic
        '
        resources.ApplyResources(Me.sw_xAxis_automatic, "sw_xAxis_automatic")
        '
        '
        '
        Me.sw_xAxis_automatic.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_xAxis_automatic.Name = "sw_xAxis_automatic"
        Me.sw_xAxis_automatic.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_xAxis_automatic, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sw_xAxis_automatic.SuperTooltip"), resources.GetString("sw_xAxis_automatic.SuperTooltip1"), resources.GetString("sw_xAxis_automatic.SuperTooltip2"), My.Resources.grid_automatic_steps_64x64, CType(resources.GetObject("sw_xAxis_automatic.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sw_xAxis_automatic.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.sw_xAxis_automatic.Value = True
        Me.sw_xAxis_automatic.ValueObject = "Y"
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX2, CType(resources.GetObject("LabelX2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX1, CType(resources.GetObject("LabelX1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'xAxisTab
        '
        Me.xAxisTab.AttachedControl = Me.SuperTabControlPanel2
        resources.ApplyResources(Me.xAxisTab, "xAxisTab")
        Me.xAxisTab.GlobalItem = False
        Me.xAxisTab.Name = "xAxisTab"
        Me.SuperTooltip1.SetSuperTooltip(Me.xAxisTab, CType(resources.GetObject("xAxisTab.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'OriginGridSettingsForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OriginGridSettingsForm"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.GroupPanel3.ResumeLayout(False)
        CType(Me.ud_LabelRounding_Y, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel6.ResumeLayout(False)
        CType(Me.undt_yAxisMajorStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.undt_yAxisStepSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_warning_yAxis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel5.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.SuperTabControlPanel2.ResumeLayout(False)
        Me.GroupPanel2.ResumeLayout(False)
        CType(Me.ud_LabelRounding_X, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel4.ResumeLayout(False)
        CType(Me.undt_xAxisMajorStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.undt_xAxisStepSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_warning_xAxis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents ud_LabelRounding_Y As DevComponents.Editors.DoubleInput
    Friend WithEvents chb_labelAuto_y As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX30 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_Labels_copyFromX As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_yAxisShowLabels As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents txt_yAxisSuffix As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txt_yAxisPrefix As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ts_yAxisLabels As CalteNor.CustomTextStylePickerButton
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupPanel6 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents undt_yAxisMajorStep As CalteNor.LengthControlWithUnit
    Friend WithEvents undt_yAxisStepSize As CalteNor.LengthControlWithUnit
    Friend WithEvents lbl_copyStepsFromX As DevComponents.DotNetBar.LabelX
    Friend WithEvents pb_warning_yAxis As System.Windows.Forms.PictureBox
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_yAxis_automatic As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupPanel5 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents lbl_GridLines_copyFromX As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX24 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_yAxis As CalteNor.CustomLineStylePickerButton
    Friend WithEvents sw_yAxis As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_yAxisMinorLines As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_yAxisMajorLines As CalteNor.CustomLineStylePickerButton
    Friend WithEvents sw_yAxisMinor As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_yAxisMajor As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents tab_y As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_OK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX29 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chb_labelAuto_x As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ud_LabelRounding_X As DevComponents.Editors.DoubleInput
    Friend WithEvents lbl_Labels_copyFromY As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_xAxisShowLabels As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents txt_xAxisSuffix As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txt_xAxisPrefix As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ts_xAxisLabels As CalteNor.CustomTextStylePickerButton
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX23 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_GridLines_copyFromY As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_xAxis As CalteNor.CustomLineStylePickerButton
    Friend WithEvents sw_xAxis As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_xAxisMinorLines As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_xAxisMajorLines As CalteNor.CustomLineStylePickerButton
    Friend WithEvents sw_xAxisMinor As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_xAxisMajor As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents undt_xAxisMajorStep As CalteNor.LengthControlWithUnit
    Friend WithEvents undt_xAxisStepSize As CalteNor.LengthControlWithUnit
    Friend WithEvents lbl_copyStepsFromY As DevComponents.DotNetBar.LabelX
    Friend WithEvents pb_warning_xAxis As System.Windows.Forms.PictureBox
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_xAxis_automatic As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents xAxisTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

End Class
