Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AttenuationChartOptionsSection2
    Inherits AbstractTreeBasedOptionsSection

    'NOTE: The following procedure is required by the interface designer
    'It can be modified using the interface designer.  
    'Do not modify it using the source code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AttenuationChartOptionsSection2))
        Dim SuperTabColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabItemColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim SuperTabColorTable4 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabItemColorTable4 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable4 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim LineStyle3 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle4 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Me.node_attenuation_parent = New DevComponents.AdvTree.Node()
        Me.node_attenuation_general = New DevComponents.AdvTree.Node()
        Me.node_attenuation_display_style = New DevComponents.AdvTree.Node()
        Me.tab_general = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_General = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_y_axis_number_format = New CalteNor.AegisComboBox()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.cbo_yaxis_units = New CalteNor.EnumerationComboBox()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_units = New CalteNor.EnumerationComboBox()
        Me.chk_show_minor_gridlines = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_legend = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_minor_grid_lines = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX28 = New DevComponents.DotNetBar.LabelX()
        Me.tab_display_style = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_DisplayStyle = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.ls_attenuation = New CalteNor.CustomLineStylePickerButton()
        Me.lbl_selected_point1 = New DevComponents.DotNetBar.LabelX()
        Me.ls_overlay = New CalteNor.CustomLineStylePickerButton()
        Me.lbl_fit_series = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.cp_data = New CalteNor.CustomColorPickerButton()
        Me.cp_excludedData = New CalteNor.CustomColorPickerButton()
        Me.lbl_data_point = New DevComponents.DotNetBar.LabelX()
        Me.lbl_data_points = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_General.SuspendLayout()
        Me.SuperTabControlPanel_DisplayStyle.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        resources.ApplyResources(Me.tabs, "tabs")
        '
        'tabs.ControlBox
        '
        Me.tabs.ControlBox.Category = resources.GetString("tabs.ControlBox.Category")
        '
        'tabs.ControlBox.CloseBox
        '
        Me.tabs.ControlBox.CloseBox.Category = resources.GetString("tabs.ControlBox.CloseBox.Category")
        Me.tabs.ControlBox.CloseBox.CommandParameter = resources.GetObject("tabs.ControlBox.CloseBox.CommandParameter")
        Me.tabs.ControlBox.CloseBox.Description = resources.GetString("tabs.ControlBox.CloseBox.Description")
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.CloseBox.Tag = resources.GetObject("tabs.ControlBox.CloseBox.Tag")
        Me.tabs.ControlBox.CloseBox.Text = resources.GetString("tabs.ControlBox.CloseBox.Text")
        Me.tabs.ControlBox.CloseBox.Tooltip = resources.GetString("tabs.ControlBox.CloseBox.Tooltip")
        Me.tabs.ControlBox.CommandParameter = resources.GetObject("tabs.ControlBox.CommandParameter")
        Me.tabs.ControlBox.Description = resources.GetString("tabs.ControlBox.Description")
        '
        'tabs.ControlBox.MenuBox
        '
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("tabs.ControlBox.MenuBox.Category")
        Me.tabs.ControlBox.MenuBox.CommandParameter = resources.GetObject("tabs.ControlBox.MenuBox.CommandParameter")
        Me.tabs.ControlBox.MenuBox.Description = resources.GetString("tabs.ControlBox.MenuBox.Description")
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Tag = resources.GetObject("tabs.ControlBox.MenuBox.Tag")
        Me.tabs.ControlBox.MenuBox.Text = resources.GetString("tabs.ControlBox.MenuBox.Text")
        Me.tabs.ControlBox.MenuBox.Tooltip = resources.GetString("tabs.ControlBox.MenuBox.Tooltip")
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.ControlBox.Tag = resources.GetObject("tabs.ControlBox.Tag")
        Me.tabs.ControlBox.Text = resources.GetString("tabs.ControlBox.Text")
        Me.tabs.ControlBox.Tooltip = resources.GetString("tabs.ControlBox.Tooltip")
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_General)
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_DisplayStyle)
        Me.tabs.SelectedTabIndex = 1
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_general, Me.tab_display_style})
        '
        'tree
        '
        resources.ApplyResources(Me.tree, "tree")
        '
        '
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_attenuation_parent})
        '
        'node_attenuation_parent
        '
        Me.node_attenuation_parent.Expanded = True
        Me.node_attenuation_parent.Name = "node_attenuation_parent"
        Me.node_attenuation_parent.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_attenuation_general, Me.node_attenuation_display_style})
        resources.ApplyResources(Me.node_attenuation_parent, "node_attenuation_parent")
        '
        'node_attenuation_general
        '
        Me.node_attenuation_general.Expanded = True
        Me.node_attenuation_general.Name = "node_attenuation_general"
        resources.ApplyResources(Me.node_attenuation_general, "node_attenuation_general")
        '
        'node_attenuation_display_style
        '
        Me.node_attenuation_display_style.Expanded = True
        Me.node_attenuation_display_style.Name = "node_attenuation_display_style"
        resources.ApplyResources(Me.node_attenuation_display_style, "node_attenuation_display_style")
        '
        'tab_general
        '
        Me.tab_general.AttachedControl = Me.SuperTabControlPanel_General
        resources.ApplyResources(Me.tab_general, "tab_general")
        Me.tab_general.GlobalItem = False
        Me.tab_general.Name = "tab_general"
        '
        'SuperTabControlPanel_General
        '
        resources.ApplyResources(Me.SuperTabControlPanel_General, "SuperTabControlPanel_General")
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX16)
        Me.SuperTabControlPanel_General.Controls.Add(Me.cbo_y_axis_number_format)
        Me.SuperTabControlPanel_General.Controls.Add(Me.cbo_yaxis_units)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX12)
        Me.SuperTabControlPanel_General.Controls.Add(Me.cbo_units)
        Me.SuperTabControlPanel_General.Controls.Add(Me.chk_show_minor_gridlines)
        Me.SuperTabControlPanel_General.Controls.Add(Me.chk_show_legend)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX14)
        Me.SuperTabControlPanel_General.Controls.Add(Me.lbl_minor_grid_lines)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX11)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX28)
        Me.SuperTabControlPanel_General.Name = "SuperTabControlPanel_General"
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabItemColorTable2.Background = SuperTabLinearGradientColorTable2
        SuperTabColorTable2.Default = SuperTabItemColorTable2
        Me.SuperTabControlPanel_General.PanelColor = SuperTabColorTable2
        Me.SuperTabControlPanel_General.TabItem = Me.tab_general
        '
        'LabelX16
        '
        resources.ApplyResources(Me.LabelX16, "LabelX16")
        '
        '
        '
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
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'ComboItem2
        '
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'cbo_yaxis_units
        '
        resources.ApplyResources(Me.cbo_yaxis_units, "cbo_yaxis_units")
        Me.cbo_yaxis_units.DisplayMember = "Text"
        Me.cbo_yaxis_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_yaxis_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_yaxis_units.ExcludedEnums = Nothing
        Me.cbo_yaxis_units.FormattingEnabled = True
        Me.cbo_yaxis_units.Name = "cbo_yaxis_units"
        Me.cbo_yaxis_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX12
        '
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Name = "LabelX12"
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
        'chk_show_minor_gridlines
        '
        resources.ApplyResources(Me.chk_show_minor_gridlines, "chk_show_minor_gridlines")
        '
        '
        '
        Me.chk_show_minor_gridlines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_minor_gridlines.Name = "chk_show_minor_gridlines"
        Me.chk_show_minor_gridlines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_legend
        '
        resources.ApplyResources(Me.chk_show_legend, "chk_show_legend")
        '
        '
        '
        Me.chk_show_legend.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_legend.Name = "chk_show_legend"
        Me.chk_show_legend.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX14
        '
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        '
        '
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Name = "LabelX14"
        '
        'lbl_minor_grid_lines
        '
        resources.ApplyResources(Me.lbl_minor_grid_lines, "lbl_minor_grid_lines")
        '
        '
        '
        Me.lbl_minor_grid_lines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_minor_grid_lines.Name = "lbl_minor_grid_lines"
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Name = "LabelX11"
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        '
        'LabelX28
        '
        resources.ApplyResources(Me.LabelX28, "LabelX28")
        '
        '
        '
        Me.LabelX28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX28.Name = "LabelX28"
        '
        'tab_display_style
        '
        Me.tab_display_style.AttachedControl = Me.SuperTabControlPanel_DisplayStyle
        resources.ApplyResources(Me.tab_display_style, "tab_display_style")
        Me.tab_display_style.GlobalItem = False
        Me.tab_display_style.Name = "tab_display_style"
        '
        'SuperTabControlPanel_DisplayStyle
        '
        resources.ApplyResources(Me.SuperTabControlPanel_DisplayStyle, "SuperTabControlPanel_DisplayStyle")
        Me.SuperTabControlPanel_DisplayStyle.Controls.Add(Me.ls_attenuation)
        Me.SuperTabControlPanel_DisplayStyle.Controls.Add(Me.lbl_selected_point1)
        Me.SuperTabControlPanel_DisplayStyle.Controls.Add(Me.ls_overlay)
        Me.SuperTabControlPanel_DisplayStyle.Controls.Add(Me.lbl_fit_series)
        Me.SuperTabControlPanel_DisplayStyle.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel_DisplayStyle.Controls.Add(Me.cp_data)
        Me.SuperTabControlPanel_DisplayStyle.Controls.Add(Me.cp_excludedData)
        Me.SuperTabControlPanel_DisplayStyle.Controls.Add(Me.lbl_data_point)
        Me.SuperTabControlPanel_DisplayStyle.Controls.Add(Me.lbl_data_points)
        Me.SuperTabControlPanel_DisplayStyle.Controls.Add(Me.LabelX8)
        Me.SuperTabControlPanel_DisplayStyle.Name = "SuperTabControlPanel_DisplayStyle"
        SuperTabLinearGradientColorTable4.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabItemColorTable4.Background = SuperTabLinearGradientColorTable4
        SuperTabColorTable4.Default = SuperTabItemColorTable4
        Me.SuperTabControlPanel_DisplayStyle.PanelColor = SuperTabColorTable4
        Me.SuperTabControlPanel_DisplayStyle.TabItem = Me.tab_display_style
        '
        'ls_attenuation
        '
        resources.ApplyResources(Me.ls_attenuation, "ls_attenuation")
        Me.ls_attenuation.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_attenuation.AllowNoColor = False
        Me.ls_attenuation.AutoExpandOnClick = True
        Me.ls_attenuation.ColorIndicatorPadding = 4
        Me.ls_attenuation.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ls_attenuation.Image = CType(resources.GetObject("ls_attenuation.Image"), System.Drawing.Image)
        Me.ls_attenuation.Name = "ls_attenuation"
        Me.ls_attenuation.NoColorText = "None"
        Me.ls_attenuation.SelectedColor = System.Drawing.Color.Blue
        Me.ls_attenuation.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle3.Color = System.Drawing.Color.Blue
        LineStyle3.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle3.Thickness = 2.0!
        Me.ls_attenuation.SelectedLineStyle = LineStyle3
        Me.ls_attenuation.SelectedLineThickness = 2.0!
        Me.ls_attenuation.ShowColorOptions = True
        Me.ls_attenuation.ShowLineStyleOptions = True
        Me.ls_attenuation.ShowLineWidthOptions = True
        Me.ls_attenuation.ShowTransparencyOptions = True
        Me.ls_attenuation.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_selected_point1
        '
        resources.ApplyResources(Me.lbl_selected_point1, "lbl_selected_point1")
        '
        '
        '
        Me.lbl_selected_point1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_selected_point1.Name = "lbl_selected_point1"
        '
        'ls_overlay
        '
        resources.ApplyResources(Me.ls_overlay, "ls_overlay")
        Me.ls_overlay.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_overlay.AllowNoColor = False
        Me.ls_overlay.AutoExpandOnClick = True
        Me.ls_overlay.ColorIndicatorPadding = 4
        Me.ls_overlay.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ls_overlay.Image = CType(resources.GetObject("ls_overlay.Image"), System.Drawing.Image)
        Me.ls_overlay.Name = "ls_overlay"
        Me.ls_overlay.NoColorText = "None"
        Me.ls_overlay.SelectedColor = System.Drawing.Color.Blue
        Me.ls_overlay.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle4.Color = System.Drawing.Color.Blue
        LineStyle4.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle4.Thickness = 2.0!
        Me.ls_overlay.SelectedLineStyle = LineStyle4
        Me.ls_overlay.SelectedLineThickness = 2.0!
        Me.ls_overlay.ShowColorOptions = True
        Me.ls_overlay.ShowLineStyleOptions = True
        Me.ls_overlay.ShowLineWidthOptions = True
        Me.ls_overlay.ShowTransparencyOptions = True
        Me.ls_overlay.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_fit_series
        '
        resources.ApplyResources(Me.lbl_fit_series, "lbl_fit_series")
        '
        '
        '
        Me.lbl_fit_series.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_fit_series.Name = "lbl_fit_series"
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        '
        'cp_data
        '
        resources.ApplyResources(Me.cp_data, "cp_data")
        Me.cp_data.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cp_data.AllowNoColor = False
        Me.cp_data.AutoExpandOnClick = True
        Me.cp_data.ColorIndicatorPadding = 2
        Me.cp_data.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.cp_data.Image = CType(resources.GetObject("cp_data.Image"), System.Drawing.Image)
        Me.cp_data.Name = "cp_data"
        Me.cp_data.SelectedColor = System.Drawing.Color.Transparent
        Me.cp_data.ShowTransparencyOptions = False
        Me.cp_data.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cp_excludedData
        '
        resources.ApplyResources(Me.cp_excludedData, "cp_excludedData")
        Me.cp_excludedData.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cp_excludedData.AllowNoColor = False
        Me.cp_excludedData.AutoExpandOnClick = True
        Me.cp_excludedData.ColorIndicatorPadding = 2
        Me.cp_excludedData.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.cp_excludedData.Image = CType(resources.GetObject("cp_excludedData.Image"), System.Drawing.Image)
        Me.cp_excludedData.Name = "cp_excludedData"
        Me.cp_excludedData.SelectedColor = System.Drawing.Color.Transparent
        Me.cp_excludedData.ShowTransparencyOptions = False
        Me.cp_excludedData.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_data_point
        '
        resources.ApplyResources(Me.lbl_data_point, "lbl_data_point")
        '
        '
        '
        Me.lbl_data_point.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_data_point.Name = "lbl_data_point"
        '
        'lbl_data_points
        '
        resources.ApplyResources(Me.lbl_data_points, "lbl_data_points")
        '
        '
        '
        Me.lbl_data_points.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_data_points.Name = "lbl_data_points"
        '
        'LabelX8
        '
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Name = "LabelX8"
        '
        'AttenuationChartOptionsSection2
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "AttenuationChartOptionsSection2"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_General.ResumeLayout(False)
        Me.SuperTabControlPanel_DisplayStyle.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents node_attenuation_parent As DevComponents.AdvTree.Node
    Friend WithEvents node_attenuation_general As DevComponents.AdvTree.Node
    Friend WithEvents node_attenuation_display_style As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_DisplayStyle As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents ls_attenuation As CalteNor.CustomLineStylePickerButton
    Friend WithEvents lbl_selected_point1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_overlay As CalteNor.CustomLineStylePickerButton
    Friend WithEvents lbl_fit_series As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cp_data As CalteNor.CustomColorPickerButton
    Friend WithEvents cp_excludedData As CalteNor.CustomColorPickerButton
    Friend WithEvents lbl_data_point As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_data_points As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_display_style As SuperTabItem
    Friend WithEvents SuperTabControlPanel_General As SuperTabControlPanel
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_y_axis_number_format As CalteNor.AegisComboBox
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Friend WithEvents cbo_yaxis_units As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_units As CalteNor.EnumerationComboBox
    Friend WithEvents chk_show_minor_gridlines As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_legend As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_minor_grid_lines As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX28 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_general As SuperTabItem
End Class
