<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SimpleDelimitedInputTestForm
    Inherits ChildFormSuperClass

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SimpleDelimitedInputTestForm))
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.ButtonItem4 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.btn_project_units = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_metric_units = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_imperial_units = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_custom_units = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.btn_show_trailing_zeros = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.btn_enabled = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem5 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.DelimitedDoubleUnitInput1 = New CalteNor.DelimitedDoubleUnitInput()
        Me.DelimitedDoubleUnitInput2 = New CalteNor.DelimitedDoubleUnitInput()
        Me.DelimitedDoubleUnitInput4 = New CalteNor.DelimitedDoubleUnitInput()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.DelimitedDoubleUnitInput3 = New CalteNor.DelimitedDoubleUnitInput()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.DoubleUnitInput32 = New CalteNor.DoubleUnitInput3()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.DelimitedDoubleUnitInput5 = New CalteNor.DelimitedDoubleUnitInput()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.DelimitedDoubleUnitInput6 = New CalteNor.DelimitedDoubleUnitInput()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.DelimitedDoubleUnitInput7 = New CalteNor.DelimitedDoubleUnitInput()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Bar1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem4, Me.ButtonItem1, Me.ButtonItem2})
        Me.Bar1.Location = New System.Drawing.Point(0, 0)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(686, 25)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabIndex = 27
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Bar1"
        '
        'ButtonItem4
        '
        Me.ButtonItem4.AutoExpandOnClick = True
        Me.ButtonItem4.Image = Global.Aegis.My.Resources.Resources.settings_options_16x16
        Me.ButtonItem4.Name = "ButtonItem4"
        Me.ButtonItem4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.btn_project_units, Me.btn_metric_units, Me.btn_imperial_units, Me.btn_custom_units, Me.LabelItem2, Me.btn_show_trailing_zeros, Me.LabelItem3, Me.btn_enabled, Me.ButtonItem3, Me.ButtonItem5})
        Me.ButtonItem4.Text = "Options"
        '
        'LabelItem1
        '
        Me.LabelItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.LabelItem1.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.LabelItem1.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.LabelItem1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.PaddingBottom = 1
        Me.LabelItem1.PaddingLeft = 10
        Me.LabelItem1.PaddingTop = 1
        Me.LabelItem1.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.LabelItem1.Text = "Units"
        '
        'btn_project_units
        '
        Me.btn_project_units.Checked = True
        Me.btn_project_units.Name = "btn_project_units"
        Me.btn_project_units.Text = "Project Units"
        '
        'btn_metric_units
        '
        Me.btn_metric_units.BeginGroup = True
        Me.btn_metric_units.Name = "btn_metric_units"
        Me.btn_metric_units.Text = "Metric"
        '
        'btn_imperial_units
        '
        Me.btn_imperial_units.Name = "btn_imperial_units"
        Me.btn_imperial_units.Text = "Imperial"
        '
        'btn_custom_units
        '
        Me.btn_custom_units.BeginGroup = True
        Me.btn_custom_units.Name = "btn_custom_units"
        Me.btn_custom_units.Text = "Custom"
        '
        'LabelItem2
        '
        Me.LabelItem2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.LabelItem2.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.LabelItem2.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.LabelItem2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.LabelItem2.Name = "LabelItem2"
        Me.LabelItem2.PaddingBottom = 1
        Me.LabelItem2.PaddingLeft = 10
        Me.LabelItem2.PaddingTop = 1
        Me.LabelItem2.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.LabelItem2.Text = "Trailing Zeros"
        '
        'btn_show_trailing_zeros
        '
        Me.btn_show_trailing_zeros.AutoCheckOnClick = True
        Me.btn_show_trailing_zeros.Name = "btn_show_trailing_zeros"
        Me.btn_show_trailing_zeros.Text = "Show"
        '
        'LabelItem3
        '
        Me.LabelItem3.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.LabelItem3.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.LabelItem3.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.LabelItem3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.LabelItem3.Name = "LabelItem3"
        Me.LabelItem3.PaddingBottom = 1
        Me.LabelItem3.PaddingLeft = 10
        Me.LabelItem3.PaddingTop = 1
        Me.LabelItem3.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.LabelItem3.Text = "Enabled State"
        '
        'btn_enabled
        '
        Me.btn_enabled.AutoCheckOnClick = True
        Me.btn_enabled.Checked = True
        Me.btn_enabled.Name = "btn_enabled"
        Me.btn_enabled.Text = "Enabled"
        '
        'ButtonItem3
        '
        Me.ButtonItem3.AutoCheckOnClick = True
        Me.ButtonItem3.Checked = True
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem3.Text = "Push Buttons"
        '
        'ButtonItem5
        '
        Me.ButtonItem5.AutoCheckOnClick = True
        Me.ButtonItem5.Checked = True
        Me.ButtonItem5.Name = "ButtonItem5"
        Me.ButtonItem5.Text = "Leave Space for Push Buttons"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Image = Global.Aegis.My.Resources.Resources.decimal_increase_16x16
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = "Increase Decimal Places"
        '
        'ButtonItem2
        '
        Me.ButtonItem2.Image = Global.Aegis.My.Resources.Resources.decimal_decrease_16x16
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.Text = "Decrease Decimal Places"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(254, 3)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(141, 23)
        Me.LabelX1.TabIndex = 4
        Me.LabelX1.Text = "Without Push Button"
        '
        'DelimitedDoubleUnitInput1
        '
        Me.DelimitedDoubleUnitInput1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DelimitedDoubleUnitInput1.BackColor = System.Drawing.Color.Transparent
        Me.DelimitedDoubleUnitInput1.DisplayDigits = 0
        Me.DelimitedDoubleUnitInput1.DisplayUnit = 0
        Me.DelimitedDoubleUnitInput1.Location = New System.Drawing.Point(223, 32)
        Me.DelimitedDoubleUnitInput1.MaxBaseValue = Double.PositiveInfinity
        Me.DelimitedDoubleUnitInput1.MaximumSize = New System.Drawing.Size(10000, 20)
        Me.DelimitedDoubleUnitInput1.MinBaseValue = Double.NegativeInfinity
        Me.DelimitedDoubleUnitInput1.MinimumSize = New System.Drawing.Size(100, 20)
        Me.DelimitedDoubleUnitInput1.Name = "DelimitedDoubleUnitInput1"
        Me.DelimitedDoubleUnitInput1.PushButtonEnabled = True
        Me.DelimitedDoubleUnitInput1.PushButtonImage = CType(resources.GetObject("DelimitedDoubleUnitInput1.PushButtonImage"), System.Drawing.Image)
        Me.DelimitedDoubleUnitInput1.ShowPushButton = True
        Me.DelimitedDoubleUnitInput1.ShowTrailingZeros = False
        Me.DelimitedDoubleUnitInput1.Size = New System.Drawing.Size(203, 20)
        Me.DelimitedDoubleUnitInput1.TabIndex = 0
        Me.DelimitedDoubleUnitInput1.WidthOfUnitSelector = 55
        '
        'DelimitedDoubleUnitInput2
        '
        Me.DelimitedDoubleUnitInput2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DelimitedDoubleUnitInput2.BackColor = System.Drawing.Color.Transparent
        Me.DelimitedDoubleUnitInput2.DisplayDigits = 0
        Me.DelimitedDoubleUnitInput2.DisplayUnit = 0
        Me.DelimitedDoubleUnitInput2.Location = New System.Drawing.Point(223, 58)
        Me.DelimitedDoubleUnitInput2.MaxBaseValue = Double.PositiveInfinity
        Me.DelimitedDoubleUnitInput2.MaximumSize = New System.Drawing.Size(10000, 20)
        Me.DelimitedDoubleUnitInput2.MinBaseValue = Double.NegativeInfinity
        Me.DelimitedDoubleUnitInput2.MinimumSize = New System.Drawing.Size(100, 20)
        Me.DelimitedDoubleUnitInput2.Name = "DelimitedDoubleUnitInput2"
        Me.DelimitedDoubleUnitInput2.PushButtonEnabled = True
        Me.DelimitedDoubleUnitInput2.PushButtonImage = CType(resources.GetObject("DelimitedDoubleUnitInput2.PushButtonImage"), System.Drawing.Image)
        Me.DelimitedDoubleUnitInput2.ShowPushButton = True
        Me.DelimitedDoubleUnitInput2.ShowTrailingZeros = False
        Me.DelimitedDoubleUnitInput2.Size = New System.Drawing.Size(203, 20)
        Me.DelimitedDoubleUnitInput2.TabIndex = 1
        Me.DelimitedDoubleUnitInput2.WidthOfUnitSelector = 55
        '
        'DelimitedDoubleUnitInput4
        '
        Me.DelimitedDoubleUnitInput4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DelimitedDoubleUnitInput4.BackColor = System.Drawing.Color.Transparent
        Me.DelimitedDoubleUnitInput4.DisplayDigits = 0
        Me.DelimitedDoubleUnitInput4.DisplayUnit = 0
        Me.DelimitedDoubleUnitInput4.Location = New System.Drawing.Point(223, 110)
        Me.DelimitedDoubleUnitInput4.MaxBaseValue = Double.PositiveInfinity
        Me.DelimitedDoubleUnitInput4.MaximumSize = New System.Drawing.Size(10000, 20)
        Me.DelimitedDoubleUnitInput4.MinBaseValue = Double.NegativeInfinity
        Me.DelimitedDoubleUnitInput4.MinimumSize = New System.Drawing.Size(100, 20)
        Me.DelimitedDoubleUnitInput4.Name = "DelimitedDoubleUnitInput4"
        Me.DelimitedDoubleUnitInput4.PushButtonEnabled = True
        Me.DelimitedDoubleUnitInput4.PushButtonImage = CType(resources.GetObject("DelimitedDoubleUnitInput4.PushButtonImage"), System.Drawing.Image)
        Me.DelimitedDoubleUnitInput4.ShowPushButton = True
        Me.DelimitedDoubleUnitInput4.ShowTrailingZeros = False
        Me.DelimitedDoubleUnitInput4.Size = New System.Drawing.Size(203, 20)
        Me.DelimitedDoubleUnitInput4.TabIndex = 12
        Me.DelimitedDoubleUnitInput4.WidthOfUnitSelector = 55
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(254, 214)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(218, 23)
        Me.LabelX2.TabIndex = 5
        Me.LabelX2.Text = " With push Button"
        '
        'LabelX6
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(3, 110)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(171, 23)
        Me.LabelX6.TabIndex = 11
        Me.LabelX6.Text = "Without ShowTrailingZeros"
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(3, 29)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(141, 23)
        Me.LabelX3.TabIndex = 7
        Me.LabelX3.Text = "With Push Button"
        '
        'DelimitedDoubleUnitInput3
        '
        Me.DelimitedDoubleUnitInput3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DelimitedDoubleUnitInput3.BackColor = System.Drawing.Color.Transparent
        Me.DelimitedDoubleUnitInput3.DisplayDigits = 0
        Me.DelimitedDoubleUnitInput3.DisplayUnit = 0
        Me.DelimitedDoubleUnitInput3.Location = New System.Drawing.Point(223, 84)
        Me.DelimitedDoubleUnitInput3.MaxBaseValue = Double.PositiveInfinity
        Me.DelimitedDoubleUnitInput3.MaximumSize = New System.Drawing.Size(10000, 20)
        Me.DelimitedDoubleUnitInput3.MinBaseValue = Double.NegativeInfinity
        Me.DelimitedDoubleUnitInput3.MinimumSize = New System.Drawing.Size(100, 20)
        Me.DelimitedDoubleUnitInput3.Name = "DelimitedDoubleUnitInput3"
        Me.DelimitedDoubleUnitInput3.PushButtonEnabled = True
        Me.DelimitedDoubleUnitInput3.PushButtonImage = CType(resources.GetObject("DelimitedDoubleUnitInput3.PushButtonImage"), System.Drawing.Image)
        Me.DelimitedDoubleUnitInput3.ShowPushButton = True
        Me.DelimitedDoubleUnitInput3.ShowTrailingZeros = False
        Me.DelimitedDoubleUnitInput3.Size = New System.Drawing.Size(203, 20)
        Me.DelimitedDoubleUnitInput3.TabIndex = 10
        Me.DelimitedDoubleUnitInput3.WidthOfUnitSelector = 55
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(3, 55)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(141, 23)
        Me.LabelX4.TabIndex = 8
        Me.LabelX4.Text = "Without Push Button"
        '
        'LabelX5
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(3, 84)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(171, 23)
        Me.LabelX5.TabIndex = 9
        Me.LabelX5.Text = "With Trailing Zeros"
        '
        'DoubleUnitInput32
        '
        Me.DoubleUnitInput32.BackColor = System.Drawing.Color.Transparent
        Me.DoubleUnitInput32.IsInputReadOnly = False
        Me.DoubleUnitInput32.Location = New System.Drawing.Point(223, 243)
        Me.DoubleUnitInput32.MaximumSize = New System.Drawing.Size(100000, 20)
        Me.DoubleUnitInput32.MinimumSize = New System.Drawing.Size(0, 20)
        Me.DoubleUnitInput32.Name = "DoubleUnitInput32"
        Me.DoubleUnitInput32.PushButtonImage = CType(resources.GetObject("DoubleUnitInput32.PushButtonImage"), System.Drawing.Image)
        Me.DoubleUnitInput32.Size = New System.Drawing.Size(195, 20)
        Me.DoubleUnitInput32.TabIndex = 14
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.LabelX9)
        Me.PanelEx1.Controls.Add(Me.DelimitedDoubleUnitInput7)
        Me.PanelEx1.Controls.Add(Me.LabelX8)
        Me.PanelEx1.Controls.Add(Me.DelimitedDoubleUnitInput6)
        Me.PanelEx1.Controls.Add(Me.LabelX7)
        Me.PanelEx1.Controls.Add(Me.DelimitedDoubleUnitInput5)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.DoubleUnitInput32)
        Me.PanelEx1.Controls.Add(Me.DelimitedDoubleUnitInput1)
        Me.PanelEx1.Controls.Add(Me.DelimitedDoubleUnitInput2)
        Me.PanelEx1.Controls.Add(Me.DelimitedDoubleUnitInput4)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.LabelX6)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.DelimitedDoubleUnitInput3)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Controls.Add(Me.LabelX5)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(686, 313)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 28
        '
        'LabelX7
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(3, 133)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(214, 23)
        Me.LabelX7.TabIndex = 16
        Me.LabelX7.Text = "Constant NumberOfDecimals"
        '
        'DelimitedDoubleUnitInput5
        '
        Me.DelimitedDoubleUnitInput5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DelimitedDoubleUnitInput5.BackColor = System.Drawing.Color.Transparent
        Me.DelimitedDoubleUnitInput5.DisplayDigits = 0
        Me.DelimitedDoubleUnitInput5.DisplayUnit = 0
        Me.DelimitedDoubleUnitInput5.Location = New System.Drawing.Point(223, 136)
        Me.DelimitedDoubleUnitInput5.MaxBaseValue = Double.PositiveInfinity
        Me.DelimitedDoubleUnitInput5.MaximumSize = New System.Drawing.Size(10000, 20)
        Me.DelimitedDoubleUnitInput5.MinBaseValue = Double.NegativeInfinity
        Me.DelimitedDoubleUnitInput5.MinimumSize = New System.Drawing.Size(100, 20)
        Me.DelimitedDoubleUnitInput5.Name = "DelimitedDoubleUnitInput5"
        Me.DelimitedDoubleUnitInput5.PushButtonEnabled = True
        Me.DelimitedDoubleUnitInput5.PushButtonImage = CType(resources.GetObject("DelimitedDoubleUnitInput5.PushButtonImage"), System.Drawing.Image)
        Me.DelimitedDoubleUnitInput5.ShowPushButton = True
        Me.DelimitedDoubleUnitInput5.ShowTrailingZeros = False
        Me.DelimitedDoubleUnitInput5.Size = New System.Drawing.Size(203, 20)
        Me.DelimitedDoubleUnitInput5.TabIndex = 15
        Me.DelimitedDoubleUnitInput5.WhenUserEntersEmptyValue = CalteNor.DelimitedDoubleUnitInput.EmptyStateValue.NoLongerNull
        Me.DelimitedDoubleUnitInput5.WidthOfUnitSelector = 55
        '
        'LabelX8
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Location = New System.Drawing.Point(3, 159)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(214, 23)
        Me.LabelX8.TabIndex = 18
        Me.LabelX8.Text = "Min Zero Max 100"
        '
        'DelimitedDoubleUnitInput6
        '
        Me.DelimitedDoubleUnitInput6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DelimitedDoubleUnitInput6.BackColor = System.Drawing.Color.Transparent
        Me.DelimitedDoubleUnitInput6.DisplayDigits = 0
        Me.DelimitedDoubleUnitInput6.DisplayUnit = 0
        Me.DelimitedDoubleUnitInput6.Location = New System.Drawing.Point(223, 162)
        Me.DelimitedDoubleUnitInput6.MaxBaseValue = 100.0R
        Me.DelimitedDoubleUnitInput6.MaximumSize = New System.Drawing.Size(10000, 20)
        Me.DelimitedDoubleUnitInput6.MinBaseValue = 0.0R
        Me.DelimitedDoubleUnitInput6.MinimumSize = New System.Drawing.Size(100, 20)
        Me.DelimitedDoubleUnitInput6.Name = "DelimitedDoubleUnitInput6"
        Me.DelimitedDoubleUnitInput6.PushButtonEnabled = True
        Me.DelimitedDoubleUnitInput6.PushButtonImage = CType(resources.GetObject("DelimitedDoubleUnitInput6.PushButtonImage"), System.Drawing.Image)
        Me.DelimitedDoubleUnitInput6.ShowPushButton = True
        Me.DelimitedDoubleUnitInput6.ShowTrailingZeros = False
        Me.DelimitedDoubleUnitInput6.Size = New System.Drawing.Size(203, 20)
        Me.DelimitedDoubleUnitInput6.TabIndex = 17
        Me.DelimitedDoubleUnitInput6.WhenUserEntersEmptyValue = CalteNor.DelimitedDoubleUnitInput.EmptyStateValue.NoLongerNull
        Me.DelimitedDoubleUnitInput6.WidthOfUnitSelector = 55
        '
        'LabelX9
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Location = New System.Drawing.Point(3, 185)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(214, 23)
        Me.LabelX9.TabIndex = 20
        Me.LabelX9.Text = "With Push Button"
        '
        'DelimitedDoubleUnitInput7
        '
        Me.DelimitedDoubleUnitInput7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DelimitedDoubleUnitInput7.BackColor = System.Drawing.Color.Transparent
        Me.DelimitedDoubleUnitInput7.DisplayDigits = 0
        Me.DelimitedDoubleUnitInput7.DisplayUnit = 0
        Me.DelimitedDoubleUnitInput7.Location = New System.Drawing.Point(223, 188)
        Me.DelimitedDoubleUnitInput7.MaxBaseValue = 100.0R
        Me.DelimitedDoubleUnitInput7.MaximumSize = New System.Drawing.Size(10000, 20)
        Me.DelimitedDoubleUnitInput7.MinBaseValue = 0.0R
        Me.DelimitedDoubleUnitInput7.MinimumSize = New System.Drawing.Size(100, 20)
        Me.DelimitedDoubleUnitInput7.Name = "DelimitedDoubleUnitInput7"
        Me.DelimitedDoubleUnitInput7.PushButtonEnabled = True
        Me.DelimitedDoubleUnitInput7.PushButtonImage = CType(resources.GetObject("DelimitedDoubleUnitInput7.PushButtonImage"), System.Drawing.Image)
        Me.DelimitedDoubleUnitInput7.ShowPushButton = True
        Me.DelimitedDoubleUnitInput7.ShowTrailingZeros = False
        Me.DelimitedDoubleUnitInput7.Size = New System.Drawing.Size(203, 20)
        Me.DelimitedDoubleUnitInput7.TabIndex = 19
        Me.DelimitedDoubleUnitInput7.WidthOfUnitSelector = 55
        '
        'SimpleDelimitedInputTestForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 313)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "SimpleDelimitedInputTestForm"
        Me.Text = "SimpleDelimitedInputTestForm"
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents ButtonItem4 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_project_units As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_metric_units As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_imperial_units As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_custom_units As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_show_trailing_zeros As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_enabled As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem5 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DelimitedDoubleUnitInput1 As CalteNor.DelimitedDoubleUnitInput
    Friend WithEvents DelimitedDoubleUnitInput2 As CalteNor.DelimitedDoubleUnitInput
    Friend WithEvents DelimitedDoubleUnitInput4 As CalteNor.DelimitedDoubleUnitInput
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DelimitedDoubleUnitInput3 As CalteNor.DelimitedDoubleUnitInput
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DoubleUnitInput32 As CalteNor.DoubleUnitInput3
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DelimitedDoubleUnitInput5 As CalteNor.DelimitedDoubleUnitInput
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DelimitedDoubleUnitInput7 As CalteNor.DelimitedDoubleUnitInput
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents DelimitedDoubleUnitInput6 As CalteNor.DelimitedDoubleUnitInput
End Class
