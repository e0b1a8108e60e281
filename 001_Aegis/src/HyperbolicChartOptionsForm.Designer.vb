Partial Class HyperbolicChartOptionsForm
    Inherits Aegis.ChildFormSuperClass

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HyperbolicChartOptionsForm))
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim SuperTabPanelColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim LineStyle21 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle22 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle23 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim TextStyle1 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim LineStyle24 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle25 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim SuperTabPanelColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim SuperTabPanelColorTable4 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable4 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable4 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim LineStyle26 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle27 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle28 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle29 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle210 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle211 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle212 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle213 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim SuperTabPanelColorTable5 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable5 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable5 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.AdvTree1 = New DevComponents.AdvTree.AdvTree()
        Me.node_reflection_parent = New DevComponents.AdvTree.Node()
        Me.node_reflection_general = New DevComponents.AdvTree.Node()
        Me.node_reflection_display_styles = New DevComponents.AdvTree.Node()
        Me.node_hyperbolic_parent = New DevComponents.AdvTree.Node()
        Me.node_hyperbolic_general = New DevComponents.AdvTree.Node()
        Me.node_hyperbolic_display_style = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_bx_tooltip_reflection = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX27 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_reflection_chart_units = New CalteNor.EnumerationComboBox()
        Me.chk_show_minor_grid_lines = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_transparent_marker_legend = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_marker_legend = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_data_legend = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_y_axis_number_format = New CalteNor.AegisComboBox()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX()
        Me.tab_general_reflection = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel4 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_show_break_area = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_fill_break_area = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_focus_point = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_b_vertices = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.HyperbolicLengthLineStylePickerButton1 = New CalteNor.CustomLineStylePickerButton()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.PatternBurdenLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_selected_point1 = New DevComponents.DotNetBar.LabelX()
        Me.BlastRadiusLineStylePickerButton1 = New CalteNor.CustomLineStylePickerButton()
        Me.BreakAreaFontTextStylePickerButton2 = New CalteNor.CustomTextStylePickerButton()
        Me.LabelX43 = New DevComponents.DotNetBar.LabelX()
        Me.BoreholeColorPickerButton = New CalteNor.CustomColorPickerButton()
        Me.AsymptoteLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.lbl_reflected_fit_series = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.HyperbolicCurveLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.BreakAreaFillColorPickerButton3 = New CalteNor.CustomColorPickerButton()
        Me.lbl_fit_series = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.AVertexColorPickerButton = New CalteNor.CustomColorPickerButton()
        Me.FocusPointColorPickerButton1 = New CalteNor.CustomColorPickerButton()
        Me.BVertexColorPickerButton = New CalteNor.CustomColorPickerButton()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_data_point = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_data_points = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.tab_series_points_hyperbola = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel5 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_bx_tooltip_hyperbola = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_units = New CalteNor.EnumerationComboBox()
        Me.chk_MinorGridlines = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_legend = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_minor_grid_lines = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.di_x_min = New DevComponents.Editors.DoubleInput()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX30 = New DevComponents.DotNetBar.LabelX()
        Me.di_y_min = New DevComponents.Editors.IntegerInput()
        Me.LabelX28 = New DevComponents.DotNetBar.LabelX()
        Me.tab_general_hyperbola = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel3 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.AttenuationCurveLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.ReflectionLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.LabelX33 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX32 = New DevComponents.DotNetBar.LabelX()
        Me.OriginalReflectionPointSelectedColorPickerButton = New CalteNor.CustomColorPickerButton()
        Me.LabelX26 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_data_points1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX34 = New DevComponents.DotNetBar.LabelX()
        Me.chk_show_dcs = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_dts = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_scs = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_sts = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.DCSLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.lbl_dcs = New DevComponents.DotNetBar.LabelX()
        Me.DTSLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.lbl_dts = New DevComponents.DotNetBar.LabelX()
        Me.SCSLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.LabelX24 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_scs = New DevComponents.DotNetBar.LabelX()
        Me.lbl_sts = New DevComponents.DotNetBar.LabelX()
        Me.STSLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.LabelX25 = New DevComponents.DotNetBar.LabelX()
        Me.FreeFaceLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.lbl_borehole_wall = New DevComponents.DotNetBar.LabelX()
        Me.lbl_free_face = New DevComponents.DotNetBar.LabelX()
        Me.BoreholeLineStylePickerButton = New CalteNor.CustomLineStylePickerButton()
        Me.tab_reflection_display_styles = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PanelEx7 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx6.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.SuperTabControlPanel1.SuspendLayout()
        Me.SuperTabControlPanel4.SuspendLayout()
        Me.SuperTabControlPanel5.SuspendLayout()
        CType(Me.di_x_min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.di_y_min, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'btn_ok
        '
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.Orange
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btn_cancel
        '
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Orange
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'PanelEx6
        '
        resources.ApplyResources(Me.PanelEx6, "PanelEx6")
        Me.PanelEx6.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx6.Controls.Add(Me.btn_cancel)
        Me.PanelEx6.Controls.Add(Me.btn_ok)
        Me.PanelEx6.Controls.Add(Me.PanelEx3)
        Me.PanelEx6.Controls.Add(Me.SuperTabControl1)
        Me.PanelEx6.Controls.Add(Me.PanelEx7)
        Me.PanelEx6.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx6.Name = "PanelEx6"
        Me.PanelEx6.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx6.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx6.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx6.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx6.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx6.Style.GradientAngle = 90
        '
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.AdvTree1)
        Me.PanelEx3.Controls.Add(Me.LabelX22)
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
        'AdvTree1
        '
        resources.ApplyResources(Me.AdvTree1, "AdvTree1")
        Me.AdvTree1.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.AdvTree1.BackColor = System.Drawing.SystemColors.Window
        Me.AdvTree1.BackgroundStyle.Class = DevComponents.AdvTree.ElementStyleClassKeys.TreeBackgroundKey
        Me.AdvTree1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AdvTree1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.AdvTree1.Name = "AdvTree1"
        Me.AdvTree1.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_reflection_parent, Me.node_hyperbolic_parent})
        Me.AdvTree1.NodesConnector = Me.NodeConnector1
        Me.AdvTree1.NodeStyle = Me.ElementStyle1
        Me.AdvTree1.PathSeparator = ";"
        Me.AdvTree1.SelectionBoxStyle = DevComponents.AdvTree.eSelectionStyle.FullRowSelect
        Me.AdvTree1.Styles.Add(Me.ElementStyle1)
        '
        'node_reflection_parent
        '
        Me.node_reflection_parent.Expanded = True
        Me.node_reflection_parent.Name = "node_reflection_parent"
        Me.node_reflection_parent.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_reflection_general, Me.node_reflection_display_styles})
        resources.ApplyResources(Me.node_reflection_parent, "node_reflection_parent")
        '
        'node_reflection_general
        '
        Me.node_reflection_general.Name = "node_reflection_general"
        resources.ApplyResources(Me.node_reflection_general, "node_reflection_general")
        '
        'node_reflection_display_styles
        '
        Me.node_reflection_display_styles.Name = "node_reflection_display_styles"
        resources.ApplyResources(Me.node_reflection_display_styles, "node_reflection_display_styles")
        '
        'node_hyperbolic_parent
        '
        Me.node_hyperbolic_parent.Expanded = True
        Me.node_hyperbolic_parent.Name = "node_hyperbolic_parent"
        Me.node_hyperbolic_parent.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_hyperbolic_general, Me.node_hyperbolic_display_style})
        resources.ApplyResources(Me.node_hyperbolic_parent, "node_hyperbolic_parent")
        '
        'node_hyperbolic_general
        '
        Me.node_hyperbolic_general.Name = "node_hyperbolic_general"
        resources.ApplyResources(Me.node_hyperbolic_general, "node_hyperbolic_general")
        '
        'node_hyperbolic_display_style
        '
        Me.node_hyperbolic_display_style.Name = "node_hyperbolic_display_style"
        resources.ApplyResources(Me.node_hyperbolic_display_style, "node_hyperbolic_display_style")
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'LabelX22
        '
        resources.ApplyResources(Me.LabelX22, "LabelX22")
        Me.LabelX22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX22.Name = "LabelX22"
        Me.LabelX22.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'SuperTabControl1
        '
        resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
        Me.SuperTabControl1.ControlBox.Category = resources.GetString("SuperTabControl1.ControlBox.Category")
        Me.SuperTabControl1.ControlBox.CloseBox.Category = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Category")
        Me.SuperTabControl1.ControlBox.CloseBox.CommandParameter = resources.GetObject("SuperTabControl1.ControlBox.CloseBox.CommandParameter")
        Me.SuperTabControl1.ControlBox.CloseBox.Description = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Description")
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        Me.SuperTabControl1.ControlBox.CloseBox.Tag = resources.GetObject("SuperTabControl1.ControlBox.CloseBox.Tag")
        Me.SuperTabControl1.ControlBox.CloseBox.Text = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Text")
        Me.SuperTabControl1.ControlBox.CloseBox.Tooltip = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Tooltip")
        Me.SuperTabControl1.ControlBox.CommandParameter = resources.GetObject("SuperTabControl1.ControlBox.CommandParameter")
        Me.SuperTabControl1.ControlBox.Description = resources.GetString("SuperTabControl1.ControlBox.Description")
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
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel5)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel1)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel4)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel3)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel2)
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = True
        Me.SuperTabControl1.SelectedTabIndex = 0
        Me.SuperTabControl1.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Bottom
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_general_hyperbola, Me.tab_series_points_hyperbola, Me.tab_general_reflection, Me.tab_reflection_display_styles})
        Me.SuperTabControl1.TabsVisible = False
        '
        'SuperTabControlPanel1
        '
        resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
        Me.SuperTabControlPanel1.Controls.Add(Me.chk_bx_tooltip_reflection)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX27)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX12)
        Me.SuperTabControlPanel1.Controls.Add(Me.cbo_reflection_chart_units)
        Me.SuperTabControlPanel1.Controls.Add(Me.chk_show_minor_grid_lines)
        Me.SuperTabControlPanel1.Controls.Add(Me.chk_transparent_marker_legend)
        Me.SuperTabControlPanel1.Controls.Add(Me.chk_show_marker_legend)
        Me.SuperTabControlPanel1.Controls.Add(Me.chk_show_data_legend)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX16)
        Me.SuperTabControlPanel1.Controls.Add(Me.cbo_y_axis_number_format)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX17)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX20)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX18)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX19)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX21)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX23)
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.SuperTabControlPanel1.PanelColor = SuperTabPanelColorTable1
        Me.SuperTabControlPanel1.TabItem = Me.tab_general_reflection
        '
        'chk_bx_tooltip_reflection
        '
        resources.ApplyResources(Me.chk_bx_tooltip_reflection, "chk_bx_tooltip_reflection")
        Me.chk_bx_tooltip_reflection.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_bx_tooltip_reflection.FocusCuesEnabled = False
        Me.chk_bx_tooltip_reflection.Name = "chk_bx_tooltip_reflection"
        Me.chk_bx_tooltip_reflection.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX27
        '
        resources.ApplyResources(Me.LabelX27, "LabelX27")
        Me.LabelX27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX27.Name = "LabelX27"
        '
        'LabelX12
        '
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Name = "LabelX12"
        '
        'cbo_reflection_chart_units
        '
        resources.ApplyResources(Me.cbo_reflection_chart_units, "cbo_reflection_chart_units")
        Me.cbo_reflection_chart_units.DisplayMember = "Text"
        Me.cbo_reflection_chart_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_reflection_chart_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_reflection_chart_units.ExcludedEnums = Nothing
        Me.cbo_reflection_chart_units.FormattingEnabled = True
        Me.cbo_reflection_chart_units.Name = "cbo_reflection_chart_units"
        Me.cbo_reflection_chart_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_minor_grid_lines
        '
        resources.ApplyResources(Me.chk_show_minor_grid_lines, "chk_show_minor_grid_lines")
        Me.chk_show_minor_grid_lines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_minor_grid_lines.Name = "chk_show_minor_grid_lines"
        Me.chk_show_minor_grid_lines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_transparent_marker_legend
        '
        resources.ApplyResources(Me.chk_transparent_marker_legend, "chk_transparent_marker_legend")
        Me.chk_transparent_marker_legend.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_transparent_marker_legend.Name = "chk_transparent_marker_legend"
        Me.chk_transparent_marker_legend.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_marker_legend
        '
        resources.ApplyResources(Me.chk_show_marker_legend, "chk_show_marker_legend")
        Me.chk_show_marker_legend.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_marker_legend.Name = "chk_show_marker_legend"
        Me.chk_show_marker_legend.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_data_legend
        '
        resources.ApplyResources(Me.chk_show_data_legend, "chk_show_data_legend")
        Me.chk_show_data_legend.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_data_legend.Name = "chk_show_data_legend"
        Me.chk_show_data_legend.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX16
        '
        resources.ApplyResources(Me.LabelX16, "LabelX16")
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX16.Name = "LabelX16"
        '
        'cbo_y_axis_number_format
        '
        resources.ApplyResources(Me.cbo_y_axis_number_format, "cbo_y_axis_number_format")
        Me.cbo_y_axis_number_format.DisplayMember = "Text"
        Me.cbo_y_axis_number_format.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_y_axis_number_format.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_y_axis_number_format.FormattingEnabled = True
        Me.cbo_y_axis_number_format.Items.AddRange(New Object() {Me.ComboItem1, Me.ComboItem2})
        Me.cbo_y_axis_number_format.Name = "cbo_y_axis_number_format"
        Me.cbo_y_axis_number_format.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX17
        '
        resources.ApplyResources(Me.LabelX17, "LabelX17")
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.Name = "LabelX17"
        '
        'LabelX20
        '
        resources.ApplyResources(Me.LabelX20, "LabelX20")
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX20.Name = "LabelX20"
        '
        'LabelX18
        '
        resources.ApplyResources(Me.LabelX18, "LabelX18")
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.Name = "LabelX18"
        '
        'LabelX19
        '
        resources.ApplyResources(Me.LabelX19, "LabelX19")
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.Name = "LabelX19"
        '
        'LabelX21
        '
        resources.ApplyResources(Me.LabelX21, "LabelX21")
        Me.LabelX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX21.Name = "LabelX21"
        '
        'LabelX23
        '
        resources.ApplyResources(Me.LabelX23, "LabelX23")
        Me.LabelX23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX23.Name = "LabelX23"
        '
        'tab_general_reflection
        '
        Me.tab_general_reflection.AttachedControl = Me.SuperTabControlPanel1
        resources.ApplyResources(Me.tab_general_reflection, "tab_general_reflection")
        Me.tab_general_reflection.GlobalItem = False
        Me.tab_general_reflection.Name = "tab_general_reflection"
        '
        'SuperTabControlPanel4
        '
        resources.ApplyResources(Me.SuperTabControlPanel4, "SuperTabControlPanel4")
        Me.SuperTabControlPanel4.Controls.Add(Me.chk_show_break_area)
        Me.SuperTabControlPanel4.Controls.Add(Me.chk_fill_break_area)
        Me.SuperTabControlPanel4.Controls.Add(Me.chk_show_focus_point)
        Me.SuperTabControlPanel4.Controls.Add(Me.chk_show_b_vertices)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX13)
        Me.SuperTabControlPanel4.Controls.Add(Me.HyperbolicLengthLineStylePickerButton1)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX10)
        Me.SuperTabControlPanel4.Controls.Add(Me.PatternBurdenLineStylePickerButton)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX6)
        Me.SuperTabControlPanel4.Controls.Add(Me.lbl_selected_point1)
        Me.SuperTabControlPanel4.Controls.Add(Me.BlastRadiusLineStylePickerButton1)
        Me.SuperTabControlPanel4.Controls.Add(Me.BreakAreaFontTextStylePickerButton2)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX43)
        Me.SuperTabControlPanel4.Controls.Add(Me.BoreholeColorPickerButton)
        Me.SuperTabControlPanel4.Controls.Add(Me.AsymptoteLineStylePickerButton)
        Me.SuperTabControlPanel4.Controls.Add(Me.lbl_reflected_fit_series)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX3)
        Me.SuperTabControlPanel4.Controls.Add(Me.HyperbolicCurveLineStylePickerButton)
        Me.SuperTabControlPanel4.Controls.Add(Me.BreakAreaFillColorPickerButton3)
        Me.SuperTabControlPanel4.Controls.Add(Me.lbl_fit_series)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel4.Controls.Add(Me.AVertexColorPickerButton)
        Me.SuperTabControlPanel4.Controls.Add(Me.FocusPointColorPickerButton1)
        Me.SuperTabControlPanel4.Controls.Add(Me.BVertexColorPickerButton)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX7)
        Me.SuperTabControlPanel4.Controls.Add(Me.lbl_data_point)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX9)
        Me.SuperTabControlPanel4.Controls.Add(Me.lbl_data_points)
        Me.SuperTabControlPanel4.Controls.Add(Me.LabelX8)
        Me.SuperTabControlPanel4.Name = "SuperTabControlPanel4"
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable2.Background = SuperTabLinearGradientColorTable2
        SuperTabPanelColorTable2.Default = SuperTabPanelItemColorTable2
        Me.SuperTabControlPanel4.PanelColor = SuperTabPanelColorTable2
        Me.SuperTabControlPanel4.TabItem = Me.tab_series_points_hyperbola
        '
        'chk_show_break_area
        '
        resources.ApplyResources(Me.chk_show_break_area, "chk_show_break_area")
        Me.chk_show_break_area.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_break_area.FocusCuesEnabled = False
        Me.chk_show_break_area.Name = "chk_show_break_area"
        Me.chk_show_break_area.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_fill_break_area
        '
        resources.ApplyResources(Me.chk_fill_break_area, "chk_fill_break_area")
        Me.chk_fill_break_area.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_fill_break_area.FocusCuesEnabled = False
        Me.chk_fill_break_area.Name = "chk_fill_break_area"
        Me.chk_fill_break_area.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_focus_point
        '
        resources.ApplyResources(Me.chk_show_focus_point, "chk_show_focus_point")
        Me.chk_show_focus_point.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_focus_point.FocusCuesEnabled = False
        Me.chk_show_focus_point.Name = "chk_show_focus_point"
        Me.chk_show_focus_point.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_b_vertices
        '
        resources.ApplyResources(Me.chk_show_b_vertices, "chk_show_b_vertices")
        Me.chk_show_b_vertices.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_b_vertices.FocusCuesEnabled = False
        Me.chk_show_b_vertices.Name = "chk_show_b_vertices"
        Me.chk_show_b_vertices.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX13
        '
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Name = "LabelX13"
        '
        'HyperbolicLengthLineStylePickerButton1
        '
        resources.ApplyResources(Me.HyperbolicLengthLineStylePickerButton1, "HyperbolicLengthLineStylePickerButton1")
        Me.HyperbolicLengthLineStylePickerButton1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.HyperbolicLengthLineStylePickerButton1.AllowNoColor = False
        Me.HyperbolicLengthLineStylePickerButton1.AutoExpandOnClick = True
        Me.HyperbolicLengthLineStylePickerButton1.ColorIndicatorPadding = 4
        Me.HyperbolicLengthLineStylePickerButton1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.HyperbolicLengthLineStylePickerButton1.FocusCuesEnabled = False
        Me.HyperbolicLengthLineStylePickerButton1.Image = CType(resources.GetObject("HyperbolicLengthLineStylePickerButton1.Image"), System.Drawing.Image)
        Me.HyperbolicLengthLineStylePickerButton1.Name = "HyperbolicLengthLineStylePickerButton1"
        Me.HyperbolicLengthLineStylePickerButton1.NoColorText = resources.GetString("HyperbolicLengthLineStylePickerButton1.NoColorText")
        Me.HyperbolicLengthLineStylePickerButton1.SelectedColor = System.Drawing.Color.Blue
        Me.HyperbolicLengthLineStylePickerButton1.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle21.Color = System.Drawing.Color.Blue
        LineStyle21.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle21.Thickness = 2.0!
        Me.HyperbolicLengthLineStylePickerButton1.SelectedLineStyle = LineStyle21
        Me.HyperbolicLengthLineStylePickerButton1.SelectedLineThickness = 2.0!
        Me.HyperbolicLengthLineStylePickerButton1.ShowColorOptions = True
        Me.HyperbolicLengthLineStylePickerButton1.ShowLineStyleOptions = True
        Me.HyperbolicLengthLineStylePickerButton1.ShowLineWidthOptions = True
        Me.HyperbolicLengthLineStylePickerButton1.ShowTransparencyOptions = True
        Me.HyperbolicLengthLineStylePickerButton1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'LabelX10
        '
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Name = "LabelX10"
        '
        'PatternBurdenLineStylePickerButton
        '
        resources.ApplyResources(Me.PatternBurdenLineStylePickerButton, "PatternBurdenLineStylePickerButton")
        Me.PatternBurdenLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.PatternBurdenLineStylePickerButton.AllowNoColor = False
        Me.PatternBurdenLineStylePickerButton.AutoExpandOnClick = True
        Me.PatternBurdenLineStylePickerButton.ColorIndicatorPadding = 4
        Me.PatternBurdenLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.PatternBurdenLineStylePickerButton.FocusCuesEnabled = False
        Me.PatternBurdenLineStylePickerButton.Image = CType(resources.GetObject("PatternBurdenLineStylePickerButton.Image"), System.Drawing.Image)
        Me.PatternBurdenLineStylePickerButton.Name = "PatternBurdenLineStylePickerButton"
        Me.PatternBurdenLineStylePickerButton.NoColorText = resources.GetString("PatternBurdenLineStylePickerButton.NoColorText")
        Me.PatternBurdenLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.PatternBurdenLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle22.Color = System.Drawing.Color.Blue
        LineStyle22.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle22.Thickness = 2.0!
        Me.PatternBurdenLineStylePickerButton.SelectedLineStyle = LineStyle22
        Me.PatternBurdenLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.PatternBurdenLineStylePickerButton.ShowColorOptions = True
        Me.PatternBurdenLineStylePickerButton.ShowLineStyleOptions = True
        Me.PatternBurdenLineStylePickerButton.ShowLineWidthOptions = True
        Me.PatternBurdenLineStylePickerButton.ShowTransparencyOptions = True
        Me.PatternBurdenLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        '
        'lbl_selected_point1
        '
        resources.ApplyResources(Me.lbl_selected_point1, "lbl_selected_point1")
        Me.lbl_selected_point1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_selected_point1.Name = "lbl_selected_point1"
        '
        'BlastRadiusLineStylePickerButton1
        '
        resources.ApplyResources(Me.BlastRadiusLineStylePickerButton1, "BlastRadiusLineStylePickerButton1")
        Me.BlastRadiusLineStylePickerButton1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BlastRadiusLineStylePickerButton1.AllowNoColor = False
        Me.BlastRadiusLineStylePickerButton1.AutoExpandOnClick = True
        Me.BlastRadiusLineStylePickerButton1.ColorIndicatorPadding = 4
        Me.BlastRadiusLineStylePickerButton1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BlastRadiusLineStylePickerButton1.FocusCuesEnabled = False
        Me.BlastRadiusLineStylePickerButton1.Image = CType(resources.GetObject("BlastRadiusLineStylePickerButton1.Image"), System.Drawing.Image)
        Me.BlastRadiusLineStylePickerButton1.Name = "BlastRadiusLineStylePickerButton1"
        Me.BlastRadiusLineStylePickerButton1.NoColorText = resources.GetString("BlastRadiusLineStylePickerButton1.NoColorText")
        Me.BlastRadiusLineStylePickerButton1.SelectedColor = System.Drawing.Color.Blue
        Me.BlastRadiusLineStylePickerButton1.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle23.Color = System.Drawing.Color.Blue
        LineStyle23.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle23.Thickness = 2.0!
        Me.BlastRadiusLineStylePickerButton1.SelectedLineStyle = LineStyle23
        Me.BlastRadiusLineStylePickerButton1.SelectedLineThickness = 2.0!
        Me.BlastRadiusLineStylePickerButton1.ShowColorOptions = True
        Me.BlastRadiusLineStylePickerButton1.ShowLineStyleOptions = True
        Me.BlastRadiusLineStylePickerButton1.ShowLineWidthOptions = True
        Me.BlastRadiusLineStylePickerButton1.ShowTransparencyOptions = True
        Me.BlastRadiusLineStylePickerButton1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'BreakAreaFontTextStylePickerButton2
        '
        resources.ApplyResources(Me.BreakAreaFontTextStylePickerButton2, "BreakAreaFontTextStylePickerButton2")
        Me.BreakAreaFontTextStylePickerButton2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BreakAreaFontTextStylePickerButton2.ColorIndicatorPadding = 4
        Me.BreakAreaFontTextStylePickerButton2.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BreakAreaFontTextStylePickerButton2.FocusCuesEnabled = False
        Me.BreakAreaFontTextStylePickerButton2.Image = CType(resources.GetObject("BreakAreaFontTextStylePickerButton2.Image"), System.Drawing.Image)
        Me.BreakAreaFontTextStylePickerButton2.Name = "BreakAreaFontTextStylePickerButton2"
        TextStyle1.FontSize = 12.0!
        TextStyle1.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle1.TextColor = System.Drawing.Color.Black
        TextStyle1.TextFont = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.BreakAreaFontTextStylePickerButton2.SelectedTextStyle = TextStyle1
        Me.BreakAreaFontTextStylePickerButton2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX43
        '
        resources.ApplyResources(Me.LabelX43, "LabelX43")
        Me.LabelX43.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX43.Name = "LabelX43"
        '
        'BoreholeColorPickerButton
        '
        resources.ApplyResources(Me.BoreholeColorPickerButton, "BoreholeColorPickerButton")
        Me.BoreholeColorPickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BoreholeColorPickerButton.AllowNoColor = False
        Me.BoreholeColorPickerButton.AutoExpandOnClick = True
        Me.BoreholeColorPickerButton.ColorIndicatorPadding = 2
        Me.BoreholeColorPickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BoreholeColorPickerButton.FocusCuesEnabled = False
        Me.BoreholeColorPickerButton.Image = CType(resources.GetObject("BoreholeColorPickerButton.Image"), System.Drawing.Image)
        Me.BoreholeColorPickerButton.Name = "BoreholeColorPickerButton"
        Me.BoreholeColorPickerButton.SelectedColor = System.Drawing.Color.Transparent
        Me.BoreholeColorPickerButton.ShowTransparencyOptions = False
        Me.BoreholeColorPickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'AsymptoteLineStylePickerButton
        '
        resources.ApplyResources(Me.AsymptoteLineStylePickerButton, "AsymptoteLineStylePickerButton")
        Me.AsymptoteLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AsymptoteLineStylePickerButton.AllowNoColor = False
        Me.AsymptoteLineStylePickerButton.AutoExpandOnClick = True
        Me.AsymptoteLineStylePickerButton.ColorIndicatorPadding = 4
        Me.AsymptoteLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.AsymptoteLineStylePickerButton.FocusCuesEnabled = False
        Me.AsymptoteLineStylePickerButton.Image = CType(resources.GetObject("AsymptoteLineStylePickerButton.Image"), System.Drawing.Image)
        Me.AsymptoteLineStylePickerButton.Name = "AsymptoteLineStylePickerButton"
        Me.AsymptoteLineStylePickerButton.NoColorText = resources.GetString("AsymptoteLineStylePickerButton.NoColorText")
        Me.AsymptoteLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.AsymptoteLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle24.Color = System.Drawing.Color.Blue
        LineStyle24.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle24.Thickness = 2.0!
        Me.AsymptoteLineStylePickerButton.SelectedLineStyle = LineStyle24
        Me.AsymptoteLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.AsymptoteLineStylePickerButton.ShowColorOptions = True
        Me.AsymptoteLineStylePickerButton.ShowLineStyleOptions = True
        Me.AsymptoteLineStylePickerButton.ShowLineWidthOptions = True
        Me.AsymptoteLineStylePickerButton.ShowTransparencyOptions = True
        Me.AsymptoteLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_reflected_fit_series
        '
        resources.ApplyResources(Me.lbl_reflected_fit_series, "lbl_reflected_fit_series")
        Me.lbl_reflected_fit_series.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_reflected_fit_series.Name = "lbl_reflected_fit_series"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'HyperbolicCurveLineStylePickerButton
        '
        resources.ApplyResources(Me.HyperbolicCurveLineStylePickerButton, "HyperbolicCurveLineStylePickerButton")
        Me.HyperbolicCurveLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.HyperbolicCurveLineStylePickerButton.AllowNoColor = False
        Me.HyperbolicCurveLineStylePickerButton.AutoExpandOnClick = True
        Me.HyperbolicCurveLineStylePickerButton.ColorIndicatorPadding = 4
        Me.HyperbolicCurveLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.HyperbolicCurveLineStylePickerButton.FocusCuesEnabled = False
        Me.HyperbolicCurveLineStylePickerButton.Image = CType(resources.GetObject("HyperbolicCurveLineStylePickerButton.Image"), System.Drawing.Image)
        Me.HyperbolicCurveLineStylePickerButton.Name = "HyperbolicCurveLineStylePickerButton"
        Me.HyperbolicCurveLineStylePickerButton.NoColorText = resources.GetString("HyperbolicCurveLineStylePickerButton.NoColorText")
        Me.HyperbolicCurveLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.HyperbolicCurveLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle25.Color = System.Drawing.Color.Blue
        LineStyle25.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle25.Thickness = 2.0!
        Me.HyperbolicCurveLineStylePickerButton.SelectedLineStyle = LineStyle25
        Me.HyperbolicCurveLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.HyperbolicCurveLineStylePickerButton.ShowColorOptions = True
        Me.HyperbolicCurveLineStylePickerButton.ShowLineStyleOptions = True
        Me.HyperbolicCurveLineStylePickerButton.ShowLineWidthOptions = True
        Me.HyperbolicCurveLineStylePickerButton.ShowTransparencyOptions = True
        Me.HyperbolicCurveLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'BreakAreaFillColorPickerButton3
        '
        resources.ApplyResources(Me.BreakAreaFillColorPickerButton3, "BreakAreaFillColorPickerButton3")
        Me.BreakAreaFillColorPickerButton3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BreakAreaFillColorPickerButton3.AllowNoColor = False
        Me.BreakAreaFillColorPickerButton3.AutoExpandOnClick = True
        Me.BreakAreaFillColorPickerButton3.ColorIndicatorPadding = 2
        Me.BreakAreaFillColorPickerButton3.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BreakAreaFillColorPickerButton3.FocusCuesEnabled = False
        Me.BreakAreaFillColorPickerButton3.Image = CType(resources.GetObject("BreakAreaFillColorPickerButton3.Image"), System.Drawing.Image)
        Me.BreakAreaFillColorPickerButton3.Name = "BreakAreaFillColorPickerButton3"
        Me.BreakAreaFillColorPickerButton3.SelectedColor = System.Drawing.Color.Transparent
        Me.BreakAreaFillColorPickerButton3.ShowTransparencyOptions = False
        Me.BreakAreaFillColorPickerButton3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_fit_series
        '
        resources.ApplyResources(Me.lbl_fit_series, "lbl_fit_series")
        Me.lbl_fit_series.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_fit_series.Name = "lbl_fit_series"
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'AVertexColorPickerButton
        '
        resources.ApplyResources(Me.AVertexColorPickerButton, "AVertexColorPickerButton")
        Me.AVertexColorPickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AVertexColorPickerButton.AllowNoColor = False
        Me.AVertexColorPickerButton.AutoExpandOnClick = True
        Me.AVertexColorPickerButton.ColorIndicatorPadding = 2
        Me.AVertexColorPickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.AVertexColorPickerButton.FocusCuesEnabled = False
        Me.AVertexColorPickerButton.Image = CType(resources.GetObject("AVertexColorPickerButton.Image"), System.Drawing.Image)
        Me.AVertexColorPickerButton.Name = "AVertexColorPickerButton"
        Me.AVertexColorPickerButton.SelectedColor = System.Drawing.Color.Transparent
        Me.AVertexColorPickerButton.ShowTransparencyOptions = False
        Me.AVertexColorPickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'FocusPointColorPickerButton1
        '
        resources.ApplyResources(Me.FocusPointColorPickerButton1, "FocusPointColorPickerButton1")
        Me.FocusPointColorPickerButton1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.FocusPointColorPickerButton1.AllowNoColor = False
        Me.FocusPointColorPickerButton1.AutoExpandOnClick = True
        Me.FocusPointColorPickerButton1.ColorIndicatorPadding = 2
        Me.FocusPointColorPickerButton1.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.FocusPointColorPickerButton1.FocusCuesEnabled = False
        Me.FocusPointColorPickerButton1.Image = CType(resources.GetObject("FocusPointColorPickerButton1.Image"), System.Drawing.Image)
        Me.FocusPointColorPickerButton1.Name = "FocusPointColorPickerButton1"
        Me.FocusPointColorPickerButton1.SelectedColor = System.Drawing.Color.Transparent
        Me.FocusPointColorPickerButton1.ShowTransparencyOptions = False
        Me.FocusPointColorPickerButton1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'BVertexColorPickerButton
        '
        resources.ApplyResources(Me.BVertexColorPickerButton, "BVertexColorPickerButton")
        Me.BVertexColorPickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BVertexColorPickerButton.AllowNoColor = False
        Me.BVertexColorPickerButton.AutoExpandOnClick = True
        Me.BVertexColorPickerButton.ColorIndicatorPadding = 2
        Me.BVertexColorPickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BVertexColorPickerButton.FocusCuesEnabled = False
        Me.BVertexColorPickerButton.Image = CType(resources.GetObject("BVertexColorPickerButton.Image"), System.Drawing.Image)
        Me.BVertexColorPickerButton.Name = "BVertexColorPickerButton"
        Me.BVertexColorPickerButton.SelectedColor = System.Drawing.Color.Transparent
        Me.BVertexColorPickerButton.ShowTransparencyOptions = False
        Me.BVertexColorPickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        '
        'lbl_data_point
        '
        resources.ApplyResources(Me.lbl_data_point, "lbl_data_point")
        Me.lbl_data_point.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_data_point.Name = "lbl_data_point"
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Name = "LabelX9"
        '
        'lbl_data_points
        '
        resources.ApplyResources(Me.lbl_data_points, "lbl_data_points")
        Me.lbl_data_points.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_data_points.Name = "lbl_data_points"
        '
        'LabelX8
        '
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Name = "LabelX8"
        '
        'tab_series_points_hyperbola
        '
        Me.tab_series_points_hyperbola.AttachedControl = Me.SuperTabControlPanel4
        resources.ApplyResources(Me.tab_series_points_hyperbola, "tab_series_points_hyperbola")
        Me.tab_series_points_hyperbola.GlobalItem = False
        Me.tab_series_points_hyperbola.Name = "tab_series_points_hyperbola"
        '
        'SuperTabControlPanel5
        '
        resources.ApplyResources(Me.SuperTabControlPanel5, "SuperTabControlPanel5")
        Me.SuperTabControlPanel5.Controls.Add(Me.chk_bx_tooltip_hyperbola)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel5.Controls.Add(Me.cbo_units)
        Me.SuperTabControlPanel5.Controls.Add(Me.chk_MinorGridlines)
        Me.SuperTabControlPanel5.Controls.Add(Me.chk_show_legend)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX14)
        Me.SuperTabControlPanel5.Controls.Add(Me.lbl_minor_grid_lines)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX11)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel5.Controls.Add(Me.di_x_min)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX15)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX30)
        Me.SuperTabControlPanel5.Controls.Add(Me.di_y_min)
        Me.SuperTabControlPanel5.Controls.Add(Me.LabelX28)
        Me.SuperTabControlPanel5.Name = "SuperTabControlPanel5"
        SuperTabLinearGradientColorTable3.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable3.Background = SuperTabLinearGradientColorTable3
        SuperTabPanelColorTable3.Default = SuperTabPanelItemColorTable3
        Me.SuperTabControlPanel5.PanelColor = SuperTabPanelColorTable3
        Me.SuperTabControlPanel5.TabItem = Me.tab_general_hyperbola
        '
        'chk_bx_tooltip_hyperbola
        '
        resources.ApplyResources(Me.chk_bx_tooltip_hyperbola, "chk_bx_tooltip_hyperbola")
        Me.chk_bx_tooltip_hyperbola.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_bx_tooltip_hyperbola.FocusCuesEnabled = False
        Me.chk_bx_tooltip_hyperbola.Name = "chk_bx_tooltip_hyperbola"
        Me.chk_bx_tooltip_hyperbola.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        '
        'cbo_units
        '
        resources.ApplyResources(Me.cbo_units, "cbo_units")
        Me.cbo_units.DisplayMember = "Text"
        Me.cbo_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_units.ExcludedEnums = Nothing
        Me.cbo_units.FormattingEnabled = True
        Me.cbo_units.Name = "cbo_units"
        Me.cbo_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_MinorGridlines
        '
        resources.ApplyResources(Me.chk_MinorGridlines, "chk_MinorGridlines")
        Me.chk_MinorGridlines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_MinorGridlines.FocusCuesEnabled = False
        Me.chk_MinorGridlines.Name = "chk_MinorGridlines"
        Me.chk_MinorGridlines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_legend
        '
        resources.ApplyResources(Me.chk_show_legend, "chk_show_legend")
        Me.chk_show_legend.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_legend.FocusCuesEnabled = False
        Me.chk_show_legend.Name = "chk_show_legend"
        Me.chk_show_legend.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX14
        '
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Name = "LabelX14"
        '
        'lbl_minor_grid_lines
        '
        resources.ApplyResources(Me.lbl_minor_grid_lines, "lbl_minor_grid_lines")
        Me.lbl_minor_grid_lines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_minor_grid_lines.Name = "lbl_minor_grid_lines"
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Name = "LabelX11"
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        '
        'di_x_min
        '
        resources.ApplyResources(Me.di_x_min, "di_x_min")
        Me.di_x_min.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.di_x_min.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.di_x_min.ButtonCalculator.DisplayPosition = CInt(resources.GetObject("di_x_min.ButtonCalculator.DisplayPosition"))
        Me.di_x_min.ButtonCalculator.Image = CType(resources.GetObject("di_x_min.ButtonCalculator.Image"), System.Drawing.Image)
        Me.di_x_min.ButtonCalculator.Text = resources.GetString("di_x_min.ButtonCalculator.Text")
        Me.di_x_min.ButtonCalculator.Tooltip = resources.GetString("di_x_min.ButtonCalculator.Tooltip")
        Me.di_x_min.ButtonClear.DisplayPosition = CInt(resources.GetObject("di_x_min.ButtonClear.DisplayPosition"))
        Me.di_x_min.ButtonClear.Image = CType(resources.GetObject("di_x_min.ButtonClear.Image"), System.Drawing.Image)
        Me.di_x_min.ButtonClear.Text = resources.GetString("di_x_min.ButtonClear.Text")
        Me.di_x_min.ButtonClear.Tooltip = resources.GetString("di_x_min.ButtonClear.Tooltip")
        Me.di_x_min.ButtonCustom.DisplayPosition = CInt(resources.GetObject("di_x_min.ButtonCustom.DisplayPosition"))
        Me.di_x_min.ButtonCustom.Image = CType(resources.GetObject("di_x_min.ButtonCustom.Image"), System.Drawing.Image)
        Me.di_x_min.ButtonCustom.Text = resources.GetString("di_x_min.ButtonCustom.Text")
        Me.di_x_min.ButtonCustom.Tooltip = resources.GetString("di_x_min.ButtonCustom.Tooltip")
        Me.di_x_min.ButtonCustom2.DisplayPosition = CInt(resources.GetObject("di_x_min.ButtonCustom2.DisplayPosition"))
        Me.di_x_min.ButtonCustom2.Image = CType(resources.GetObject("di_x_min.ButtonCustom2.Image"), System.Drawing.Image)
        Me.di_x_min.ButtonCustom2.Text = resources.GetString("di_x_min.ButtonCustom2.Text")
        Me.di_x_min.ButtonCustom2.Tooltip = resources.GetString("di_x_min.ButtonCustom2.Tooltip")
        Me.di_x_min.ButtonDropDown.DisplayPosition = CInt(resources.GetObject("di_x_min.ButtonDropDown.DisplayPosition"))
        Me.di_x_min.ButtonDropDown.Image = CType(resources.GetObject("di_x_min.ButtonDropDown.Image"), System.Drawing.Image)
        Me.di_x_min.ButtonDropDown.Text = resources.GetString("di_x_min.ButtonDropDown.Text")
        Me.di_x_min.ButtonDropDown.Tooltip = resources.GetString("di_x_min.ButtonDropDown.Tooltip")
        Me.di_x_min.ButtonFreeText.DisplayPosition = CInt(resources.GetObject("di_x_min.ButtonFreeText.DisplayPosition"))
        Me.di_x_min.ButtonFreeText.Image = CType(resources.GetObject("di_x_min.ButtonFreeText.Image"), System.Drawing.Image)
        Me.di_x_min.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.di_x_min.ButtonFreeText.Text = resources.GetString("di_x_min.ButtonFreeText.Text")
        Me.di_x_min.ButtonFreeText.Tooltip = resources.GetString("di_x_min.ButtonFreeText.Tooltip")
        Me.di_x_min.Increment = 1.0R
        Me.di_x_min.Name = "di_x_min"
        Me.di_x_min.ShowUpDown = True
        '
        'LabelX15
        '
        resources.ApplyResources(Me.LabelX15, "LabelX15")
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX15.Name = "LabelX15"
        '
        'LabelX30
        '
        resources.ApplyResources(Me.LabelX30, "LabelX30")
        Me.LabelX30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX30.Name = "LabelX30"
        '
        'di_y_min
        '
        resources.ApplyResources(Me.di_y_min, "di_y_min")
        Me.di_y_min.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.di_y_min.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.di_y_min.ButtonCalculator.DisplayPosition = CInt(resources.GetObject("di_y_min.ButtonCalculator.DisplayPosition"))
        Me.di_y_min.ButtonCalculator.Image = CType(resources.GetObject("di_y_min.ButtonCalculator.Image"), System.Drawing.Image)
        Me.di_y_min.ButtonCalculator.Text = resources.GetString("di_y_min.ButtonCalculator.Text")
        Me.di_y_min.ButtonCalculator.Tooltip = resources.GetString("di_y_min.ButtonCalculator.Tooltip")
        Me.di_y_min.ButtonClear.DisplayPosition = CInt(resources.GetObject("di_y_min.ButtonClear.DisplayPosition"))
        Me.di_y_min.ButtonClear.Image = CType(resources.GetObject("di_y_min.ButtonClear.Image"), System.Drawing.Image)
        Me.di_y_min.ButtonClear.Text = resources.GetString("di_y_min.ButtonClear.Text")
        Me.di_y_min.ButtonClear.Tooltip = resources.GetString("di_y_min.ButtonClear.Tooltip")
        Me.di_y_min.ButtonCustom.DisplayPosition = CInt(resources.GetObject("di_y_min.ButtonCustom.DisplayPosition"))
        Me.di_y_min.ButtonCustom.Image = CType(resources.GetObject("di_y_min.ButtonCustom.Image"), System.Drawing.Image)
        Me.di_y_min.ButtonCustom.Text = resources.GetString("di_y_min.ButtonCustom.Text")
        Me.di_y_min.ButtonCustom.Tooltip = resources.GetString("di_y_min.ButtonCustom.Tooltip")
        Me.di_y_min.ButtonCustom2.DisplayPosition = CInt(resources.GetObject("di_y_min.ButtonCustom2.DisplayPosition"))
        Me.di_y_min.ButtonCustom2.Image = CType(resources.GetObject("di_y_min.ButtonCustom2.Image"), System.Drawing.Image)
        Me.di_y_min.ButtonCustom2.Text = resources.GetString("di_y_min.ButtonCustom2.Text")
        Me.di_y_min.ButtonCustom2.Tooltip = resources.GetString("di_y_min.ButtonCustom2.Tooltip")
        Me.di_y_min.ButtonDropDown.DisplayPosition = CInt(resources.GetObject("di_y_min.ButtonDropDown.DisplayPosition"))
        Me.di_y_min.ButtonDropDown.Image = CType(resources.GetObject("di_y_min.ButtonDropDown.Image"), System.Drawing.Image)
        Me.di_y_min.ButtonDropDown.Text = resources.GetString("di_y_min.ButtonDropDown.Text")
        Me.di_y_min.ButtonDropDown.Tooltip = resources.GetString("di_y_min.ButtonDropDown.Tooltip")
        Me.di_y_min.ButtonFreeText.DisplayPosition = CInt(resources.GetObject("di_y_min.ButtonFreeText.DisplayPosition"))
        Me.di_y_min.ButtonFreeText.Image = CType(resources.GetObject("di_y_min.ButtonFreeText.Image"), System.Drawing.Image)
        Me.di_y_min.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.di_y_min.ButtonFreeText.Text = resources.GetString("di_y_min.ButtonFreeText.Text")
        Me.di_y_min.ButtonFreeText.Tooltip = resources.GetString("di_y_min.ButtonFreeText.Tooltip")
        Me.di_y_min.Name = "di_y_min"
        Me.di_y_min.ShowUpDown = True
        '
        'LabelX28
        '
        resources.ApplyResources(Me.LabelX28, "LabelX28")
        Me.LabelX28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX28.Name = "LabelX28"
        '
        'tab_general_hyperbola
        '
        Me.tab_general_hyperbola.AttachedControl = Me.SuperTabControlPanel5
        resources.ApplyResources(Me.tab_general_hyperbola, "tab_general_hyperbola")
        Me.tab_general_hyperbola.GlobalItem = False
        Me.tab_general_hyperbola.Name = "tab_general_hyperbola"
        '
        'SuperTabControlPanel3
        '
        resources.ApplyResources(Me.SuperTabControlPanel3, "SuperTabControlPanel3")
        Me.SuperTabControlPanel3.Controls.Add(Me.AttenuationCurveLineStylePickerButton)
        Me.SuperTabControlPanel3.Controls.Add(Me.ReflectionLineStylePickerButton)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX33)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX32)
        Me.SuperTabControlPanel3.Controls.Add(Me.OriginalReflectionPointSelectedColorPickerButton)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX26)
        Me.SuperTabControlPanel3.Controls.Add(Me.lbl_data_points1)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX34)
        Me.SuperTabControlPanel3.Controls.Add(Me.chk_show_dcs)
        Me.SuperTabControlPanel3.Controls.Add(Me.chk_show_dts)
        Me.SuperTabControlPanel3.Controls.Add(Me.chk_show_scs)
        Me.SuperTabControlPanel3.Controls.Add(Me.chk_show_sts)
        Me.SuperTabControlPanel3.Controls.Add(Me.DCSLineStylePickerButton)
        Me.SuperTabControlPanel3.Controls.Add(Me.lbl_dcs)
        Me.SuperTabControlPanel3.Controls.Add(Me.DTSLineStylePickerButton)
        Me.SuperTabControlPanel3.Controls.Add(Me.lbl_dts)
        Me.SuperTabControlPanel3.Controls.Add(Me.SCSLineStylePickerButton)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX24)
        Me.SuperTabControlPanel3.Controls.Add(Me.lbl_scs)
        Me.SuperTabControlPanel3.Controls.Add(Me.lbl_sts)
        Me.SuperTabControlPanel3.Controls.Add(Me.STSLineStylePickerButton)
        Me.SuperTabControlPanel3.Controls.Add(Me.LabelX25)
        Me.SuperTabControlPanel3.Controls.Add(Me.FreeFaceLineStylePickerButton)
        Me.SuperTabControlPanel3.Controls.Add(Me.lbl_borehole_wall)
        Me.SuperTabControlPanel3.Controls.Add(Me.lbl_free_face)
        Me.SuperTabControlPanel3.Controls.Add(Me.BoreholeLineStylePickerButton)
        Me.SuperTabControlPanel3.Name = "SuperTabControlPanel3"
        SuperTabLinearGradientColorTable4.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable4.Background = SuperTabLinearGradientColorTable4
        SuperTabPanelColorTable4.Default = SuperTabPanelItemColorTable4
        Me.SuperTabControlPanel3.PanelColor = SuperTabPanelColorTable4
        Me.SuperTabControlPanel3.TabItem = Me.tab_reflection_display_styles
        '
        'AttenuationCurveLineStylePickerButton
        '
        resources.ApplyResources(Me.AttenuationCurveLineStylePickerButton, "AttenuationCurveLineStylePickerButton")
        Me.AttenuationCurveLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AttenuationCurveLineStylePickerButton.AllowNoColor = False
        Me.AttenuationCurveLineStylePickerButton.AutoExpandOnClick = True
        Me.AttenuationCurveLineStylePickerButton.ColorIndicatorPadding = 4
        Me.AttenuationCurveLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.AttenuationCurveLineStylePickerButton.FocusCuesEnabled = False
        Me.AttenuationCurveLineStylePickerButton.Image = CType(resources.GetObject("AttenuationCurveLineStylePickerButton.Image"), System.Drawing.Image)
        Me.AttenuationCurveLineStylePickerButton.Name = "AttenuationCurveLineStylePickerButton"
        Me.AttenuationCurveLineStylePickerButton.NoColorText = resources.GetString("AttenuationCurveLineStylePickerButton.NoColorText")
        Me.AttenuationCurveLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.AttenuationCurveLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle26.Color = System.Drawing.Color.Blue
        LineStyle26.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle26.Thickness = 2.0!
        Me.AttenuationCurveLineStylePickerButton.SelectedLineStyle = LineStyle26
        Me.AttenuationCurveLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.AttenuationCurveLineStylePickerButton.ShowColorOptions = True
        Me.AttenuationCurveLineStylePickerButton.ShowLineStyleOptions = True
        Me.AttenuationCurveLineStylePickerButton.ShowLineWidthOptions = True
        Me.AttenuationCurveLineStylePickerButton.ShowTransparencyOptions = True
        Me.AttenuationCurveLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ReflectionLineStylePickerButton
        '
        resources.ApplyResources(Me.ReflectionLineStylePickerButton, "ReflectionLineStylePickerButton")
        Me.ReflectionLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ReflectionLineStylePickerButton.AllowNoColor = False
        Me.ReflectionLineStylePickerButton.AutoExpandOnClick = True
        Me.ReflectionLineStylePickerButton.ColorIndicatorPadding = 4
        Me.ReflectionLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ReflectionLineStylePickerButton.FocusCuesEnabled = False
        Me.ReflectionLineStylePickerButton.Image = CType(resources.GetObject("ReflectionLineStylePickerButton.Image"), System.Drawing.Image)
        Me.ReflectionLineStylePickerButton.Name = "ReflectionLineStylePickerButton"
        Me.ReflectionLineStylePickerButton.NoColorText = resources.GetString("ReflectionLineStylePickerButton.NoColorText")
        Me.ReflectionLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.ReflectionLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle27.Color = System.Drawing.Color.Blue
        LineStyle27.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle27.Thickness = 2.0!
        Me.ReflectionLineStylePickerButton.SelectedLineStyle = LineStyle27
        Me.ReflectionLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.ReflectionLineStylePickerButton.ShowColorOptions = True
        Me.ReflectionLineStylePickerButton.ShowLineStyleOptions = True
        Me.ReflectionLineStylePickerButton.ShowLineWidthOptions = True
        Me.ReflectionLineStylePickerButton.ShowTransparencyOptions = True
        Me.ReflectionLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX33
        '
        resources.ApplyResources(Me.LabelX33, "LabelX33")
        Me.LabelX33.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX33.Name = "LabelX33"
        '
        'LabelX32
        '
        resources.ApplyResources(Me.LabelX32, "LabelX32")
        Me.LabelX32.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX32.Name = "LabelX32"
        '
        'OriginalReflectionPointSelectedColorPickerButton
        '
        resources.ApplyResources(Me.OriginalReflectionPointSelectedColorPickerButton, "OriginalReflectionPointSelectedColorPickerButton")
        Me.OriginalReflectionPointSelectedColorPickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OriginalReflectionPointSelectedColorPickerButton.AllowNoColor = False
        Me.OriginalReflectionPointSelectedColorPickerButton.AutoExpandOnClick = True
        Me.OriginalReflectionPointSelectedColorPickerButton.ColorIndicatorPadding = 2
        Me.OriginalReflectionPointSelectedColorPickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.OriginalReflectionPointSelectedColorPickerButton.FocusCuesEnabled = False
        Me.OriginalReflectionPointSelectedColorPickerButton.Image = CType(resources.GetObject("OriginalReflectionPointSelectedColorPickerButton.Image"), System.Drawing.Image)
        Me.OriginalReflectionPointSelectedColorPickerButton.Name = "OriginalReflectionPointSelectedColorPickerButton"
        Me.OriginalReflectionPointSelectedColorPickerButton.SelectedColor = System.Drawing.Color.Transparent
        Me.OriginalReflectionPointSelectedColorPickerButton.ShowTransparencyOptions = False
        Me.OriginalReflectionPointSelectedColorPickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX26
        '
        resources.ApplyResources(Me.LabelX26, "LabelX26")
        Me.LabelX26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX26.Name = "LabelX26"
        '
        'lbl_data_points1
        '
        resources.ApplyResources(Me.lbl_data_points1, "lbl_data_points1")
        Me.lbl_data_points1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_data_points1.Name = "lbl_data_points1"
        '
        'LabelX34
        '
        resources.ApplyResources(Me.LabelX34, "LabelX34")
        Me.LabelX34.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX34.Name = "LabelX34"
        '
        'chk_show_dcs
        '
        resources.ApplyResources(Me.chk_show_dcs, "chk_show_dcs")
        Me.chk_show_dcs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_dcs.FocusCuesEnabled = False
        Me.chk_show_dcs.Name = "chk_show_dcs"
        Me.chk_show_dcs.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_dts
        '
        resources.ApplyResources(Me.chk_show_dts, "chk_show_dts")
        Me.chk_show_dts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_dts.FocusCuesEnabled = False
        Me.chk_show_dts.Name = "chk_show_dts"
        Me.chk_show_dts.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_scs
        '
        resources.ApplyResources(Me.chk_show_scs, "chk_show_scs")
        Me.chk_show_scs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_scs.FocusCuesEnabled = False
        Me.chk_show_scs.Name = "chk_show_scs"
        Me.chk_show_scs.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_sts
        '
        resources.ApplyResources(Me.chk_show_sts, "chk_show_sts")
        Me.chk_show_sts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_sts.FocusCuesEnabled = False
        Me.chk_show_sts.Name = "chk_show_sts"
        Me.chk_show_sts.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'DCSLineStylePickerButton
        '
        resources.ApplyResources(Me.DCSLineStylePickerButton, "DCSLineStylePickerButton")
        Me.DCSLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.DCSLineStylePickerButton.AllowNoColor = False
        Me.DCSLineStylePickerButton.AutoExpandOnClick = True
        Me.DCSLineStylePickerButton.ColorIndicatorPadding = 4
        Me.DCSLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.DCSLineStylePickerButton.FocusCuesEnabled = False
        Me.DCSLineStylePickerButton.Image = CType(resources.GetObject("DCSLineStylePickerButton.Image"), System.Drawing.Image)
        Me.DCSLineStylePickerButton.Name = "DCSLineStylePickerButton"
        Me.DCSLineStylePickerButton.NoColorText = resources.GetString("DCSLineStylePickerButton.NoColorText")
        Me.DCSLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.DCSLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle28.Color = System.Drawing.Color.Blue
        LineStyle28.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle28.Thickness = 2.0!
        Me.DCSLineStylePickerButton.SelectedLineStyle = LineStyle28
        Me.DCSLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.DCSLineStylePickerButton.ShowColorOptions = True
        Me.DCSLineStylePickerButton.ShowLineStyleOptions = True
        Me.DCSLineStylePickerButton.ShowLineWidthOptions = True
        Me.DCSLineStylePickerButton.ShowTransparencyOptions = True
        Me.DCSLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_dcs
        '
        resources.ApplyResources(Me.lbl_dcs, "lbl_dcs")
        Me.lbl_dcs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_dcs.Name = "lbl_dcs"
        Me.lbl_dcs.WordWrap = True
        '
        'DTSLineStylePickerButton
        '
        resources.ApplyResources(Me.DTSLineStylePickerButton, "DTSLineStylePickerButton")
        Me.DTSLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.DTSLineStylePickerButton.AllowNoColor = False
        Me.DTSLineStylePickerButton.AutoExpandOnClick = True
        Me.DTSLineStylePickerButton.ColorIndicatorPadding = 4
        Me.DTSLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.DTSLineStylePickerButton.FocusCuesEnabled = False
        Me.DTSLineStylePickerButton.Image = CType(resources.GetObject("DTSLineStylePickerButton.Image"), System.Drawing.Image)
        Me.DTSLineStylePickerButton.Name = "DTSLineStylePickerButton"
        Me.DTSLineStylePickerButton.NoColorText = resources.GetString("DTSLineStylePickerButton.NoColorText")
        Me.DTSLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.DTSLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle29.Color = System.Drawing.Color.Blue
        LineStyle29.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle29.Thickness = 2.0!
        Me.DTSLineStylePickerButton.SelectedLineStyle = LineStyle29
        Me.DTSLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.DTSLineStylePickerButton.ShowColorOptions = True
        Me.DTSLineStylePickerButton.ShowLineStyleOptions = True
        Me.DTSLineStylePickerButton.ShowLineWidthOptions = True
        Me.DTSLineStylePickerButton.ShowTransparencyOptions = True
        Me.DTSLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_dts
        '
        resources.ApplyResources(Me.lbl_dts, "lbl_dts")
        Me.lbl_dts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_dts.Name = "lbl_dts"
        '
        'SCSLineStylePickerButton
        '
        resources.ApplyResources(Me.SCSLineStylePickerButton, "SCSLineStylePickerButton")
        Me.SCSLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SCSLineStylePickerButton.AllowNoColor = False
        Me.SCSLineStylePickerButton.AutoExpandOnClick = True
        Me.SCSLineStylePickerButton.ColorIndicatorPadding = 4
        Me.SCSLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.SCSLineStylePickerButton.FocusCuesEnabled = False
        Me.SCSLineStylePickerButton.Image = CType(resources.GetObject("SCSLineStylePickerButton.Image"), System.Drawing.Image)
        Me.SCSLineStylePickerButton.Name = "SCSLineStylePickerButton"
        Me.SCSLineStylePickerButton.NoColorText = resources.GetString("SCSLineStylePickerButton.NoColorText")
        Me.SCSLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.SCSLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle210.Color = System.Drawing.Color.Blue
        LineStyle210.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle210.Thickness = 2.0!
        Me.SCSLineStylePickerButton.SelectedLineStyle = LineStyle210
        Me.SCSLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.SCSLineStylePickerButton.ShowColorOptions = True
        Me.SCSLineStylePickerButton.ShowLineStyleOptions = True
        Me.SCSLineStylePickerButton.ShowLineWidthOptions = True
        Me.SCSLineStylePickerButton.ShowTransparencyOptions = True
        Me.SCSLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX24
        '
        resources.ApplyResources(Me.LabelX24, "LabelX24")
        Me.LabelX24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX24.Name = "LabelX24"
        '
        'lbl_scs
        '
        resources.ApplyResources(Me.lbl_scs, "lbl_scs")
        Me.lbl_scs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_scs.Name = "lbl_scs"
        '
        'lbl_sts
        '
        resources.ApplyResources(Me.lbl_sts, "lbl_sts")
        Me.lbl_sts.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_sts.Name = "lbl_sts"
        '
        'STSLineStylePickerButton
        '
        resources.ApplyResources(Me.STSLineStylePickerButton, "STSLineStylePickerButton")
        Me.STSLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.STSLineStylePickerButton.AllowNoColor = False
        Me.STSLineStylePickerButton.AutoExpandOnClick = True
        Me.STSLineStylePickerButton.ColorIndicatorPadding = 4
        Me.STSLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.STSLineStylePickerButton.FocusCuesEnabled = False
        Me.STSLineStylePickerButton.Image = CType(resources.GetObject("STSLineStylePickerButton.Image"), System.Drawing.Image)
        Me.STSLineStylePickerButton.Name = "STSLineStylePickerButton"
        Me.STSLineStylePickerButton.NoColorText = resources.GetString("STSLineStylePickerButton.NoColorText")
        Me.STSLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.STSLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle211.Color = System.Drawing.Color.Blue
        LineStyle211.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle211.Thickness = 2.0!
        Me.STSLineStylePickerButton.SelectedLineStyle = LineStyle211
        Me.STSLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.STSLineStylePickerButton.ShowColorOptions = True
        Me.STSLineStylePickerButton.ShowLineStyleOptions = True
        Me.STSLineStylePickerButton.ShowLineWidthOptions = True
        Me.STSLineStylePickerButton.ShowTransparencyOptions = True
        Me.STSLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX25
        '
        resources.ApplyResources(Me.LabelX25, "LabelX25")
        Me.LabelX25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX25.Name = "LabelX25"
        '
        'FreeFaceLineStylePickerButton
        '
        resources.ApplyResources(Me.FreeFaceLineStylePickerButton, "FreeFaceLineStylePickerButton")
        Me.FreeFaceLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.FreeFaceLineStylePickerButton.AllowNoColor = False
        Me.FreeFaceLineStylePickerButton.AutoExpandOnClick = True
        Me.FreeFaceLineStylePickerButton.ColorIndicatorPadding = 4
        Me.FreeFaceLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.FreeFaceLineStylePickerButton.FocusCuesEnabled = False
        Me.FreeFaceLineStylePickerButton.Image = CType(resources.GetObject("FreeFaceLineStylePickerButton.Image"), System.Drawing.Image)
        Me.FreeFaceLineStylePickerButton.Name = "FreeFaceLineStylePickerButton"
        Me.FreeFaceLineStylePickerButton.NoColorText = resources.GetString("FreeFaceLineStylePickerButton.NoColorText")
        Me.FreeFaceLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.FreeFaceLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle212.Color = System.Drawing.Color.Blue
        LineStyle212.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle212.Thickness = 2.0!
        Me.FreeFaceLineStylePickerButton.SelectedLineStyle = LineStyle212
        Me.FreeFaceLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.FreeFaceLineStylePickerButton.ShowColorOptions = True
        Me.FreeFaceLineStylePickerButton.ShowLineStyleOptions = True
        Me.FreeFaceLineStylePickerButton.ShowLineWidthOptions = True
        Me.FreeFaceLineStylePickerButton.ShowTransparencyOptions = True
        Me.FreeFaceLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_borehole_wall
        '
        resources.ApplyResources(Me.lbl_borehole_wall, "lbl_borehole_wall")
        Me.lbl_borehole_wall.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_borehole_wall.Name = "lbl_borehole_wall"
        '
        'lbl_free_face
        '
        resources.ApplyResources(Me.lbl_free_face, "lbl_free_face")
        Me.lbl_free_face.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_free_face.Name = "lbl_free_face"
        '
        'BoreholeLineStylePickerButton
        '
        resources.ApplyResources(Me.BoreholeLineStylePickerButton, "BoreholeLineStylePickerButton")
        Me.BoreholeLineStylePickerButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BoreholeLineStylePickerButton.AllowNoColor = False
        Me.BoreholeLineStylePickerButton.AutoExpandOnClick = True
        Me.BoreholeLineStylePickerButton.ColorIndicatorPadding = 4
        Me.BoreholeLineStylePickerButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BoreholeLineStylePickerButton.FocusCuesEnabled = False
        Me.BoreholeLineStylePickerButton.Image = CType(resources.GetObject("BoreholeLineStylePickerButton.Image"), System.Drawing.Image)
        Me.BoreholeLineStylePickerButton.Name = "BoreholeLineStylePickerButton"
        Me.BoreholeLineStylePickerButton.NoColorText = resources.GetString("BoreholeLineStylePickerButton.NoColorText")
        Me.BoreholeLineStylePickerButton.SelectedColor = System.Drawing.Color.Blue
        Me.BoreholeLineStylePickerButton.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle213.Color = System.Drawing.Color.Blue
        LineStyle213.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle213.Thickness = 2.0!
        Me.BoreholeLineStylePickerButton.SelectedLineStyle = LineStyle213
        Me.BoreholeLineStylePickerButton.SelectedLineThickness = 2.0!
        Me.BoreholeLineStylePickerButton.ShowColorOptions = True
        Me.BoreholeLineStylePickerButton.ShowLineStyleOptions = True
        Me.BoreholeLineStylePickerButton.ShowLineWidthOptions = True
        Me.BoreholeLineStylePickerButton.ShowTransparencyOptions = True
        Me.BoreholeLineStylePickerButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'tab_reflection_display_styles
        '
        Me.tab_reflection_display_styles.AttachedControl = Me.SuperTabControlPanel3
        resources.ApplyResources(Me.tab_reflection_display_styles, "tab_reflection_display_styles")
        Me.tab_reflection_display_styles.GlobalItem = False
        Me.tab_reflection_display_styles.Name = "tab_reflection_display_styles"
        '
        'SuperTabControlPanel2
        '
        resources.ApplyResources(Me.SuperTabControlPanel2, "SuperTabControlPanel2")
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        SuperTabLinearGradientColorTable5.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable5.Background = SuperTabLinearGradientColorTable5
        SuperTabPanelColorTable5.Default = SuperTabPanelItemColorTable5
        Me.SuperTabControlPanel2.PanelColor = SuperTabPanelColorTable5
        '
        'PanelEx7
        '
        resources.ApplyResources(Me.PanelEx7, "PanelEx7")
        Me.PanelEx7.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx7.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx7.Name = "PanelEx7"
        Me.PanelEx7.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx7.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx7.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx7.Style.Border = DevComponents.DotNetBar.eBorderType.Etched
        Me.PanelEx7.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx7.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.PanelEx7.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx7.Style.GradientAngle = 90
        '
        'HyperbolicChartOptionsForm
        '
        Me.AcceptButton = Me.btn_ok
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.Controls.Add(Me.PanelEx6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HyperbolicChartOptionsForm"
        Me.PanelEx6.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.SuperTabControlPanel4.ResumeLayout(False)
        Me.SuperTabControlPanel5.ResumeLayout(False)
        CType(Me.di_x_min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.di_y_min, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
