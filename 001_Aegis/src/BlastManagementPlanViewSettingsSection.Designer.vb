<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlastManagementPlanViewSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'Designer overrides "Dispose" method to clean up the component list.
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
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim SuperTabPanelColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim LineStyle21 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle22 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle23 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle24 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim SuperTabPanelColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlastManagementPlanViewSettingsSection))
        Dim LineStyle25 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle26 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle27 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim SuperTabPanelColorTable4 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable4 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable4 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim TextStyle1 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim TextStyle2 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim SuperTabPanelColorTable5 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable5 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable5 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim SuperTabPanelColorTable6 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable6 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable6 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.node_parent = New DevComponents.AdvTree.Node()
        Me.node_general = New DevComponents.AdvTree.Node()
        Me.node_postion_mode = New DevComponents.AdvTree.Node()
        Me.node_grid = New DevComponents.AdvTree.Node()
        Me.node_ring_markers = New DevComponents.AdvTree.Node()
        Me.node_holes = New DevComponents.AdvTree.Node()
        Me.node_labels = New DevComponents.AdvTree.Node()
        Me.tab_overlays = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Overlays = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.panel_viewport_info = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.chk_grid_show = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.chk_scale = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_compass = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.lbl_minor_grid_lines = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.tab_ring_markers = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_RingMarkers = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.ls_selected_ring = New CalteNor.CustomLineStylePickerButton()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.chk_show_ring_labels = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ls_planned = New CalteNor.CustomLineStylePickerButton()
        Me.dui_ring_marker_fixed_width = New CalteNor.DoubleUnitInput3()
        Me.cbo_how_to_calc_ring_markers = New CalteNor.EnumerationComboBox()
        Me.ls_surveyed_ring = New CalteNor.CustomLineStylePickerButton()
        Me.lbl_selected_point1 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_fit_series = New DevComponents.DotNetBar.LabelX()
        Me.lbl_fixed_marker_length = New DevComponents.DotNetBar.LabelX()
        Me.lbl_data_point = New DevComponents.DotNetBar.LabelX()
        Me.lbl_data_points = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.ls_edited_ring = New CalteNor.CustomLineStylePickerButton()
        Me.tab_holes = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Holes = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.ls_in_blast_holes = New CalteNor.CustomLineStylePickerButton()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_blast_available_holes = New DevComponents.DotNetBar.LabelX()
        Me.lbl_blast_unavailable_holes = New DevComponents.DotNetBar.LabelX()
        Me.ls_blast_available_holes = New CalteNor.CustomLineStylePickerButton()
        Me.cp_blast_mode_available_holes = New CalteNor.CustomColorPickerButton()
        Me.ls_blast_unavailable_holes = New CalteNor.CustomLineStylePickerButton()
        Me.cp_blast_mode_unavailable_holes = New CalteNor.CustomColorPickerButton()
        Me.tab_labels = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Labels = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX25 = New DevComponents.DotNetBar.LabelX()
        Me.chk_show_blast_ids = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbo_hole_blast_label_position = New CalteNor.EnumerationComboBox()
        Me.ts_blast_ids = New CalteNor.CustomTextStylePickerButton()
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX24 = New DevComponents.DotNetBar.LabelX()
        Me.chk_show_hole_ids = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbo_hole_label_position = New CalteNor.EnumerationComboBox()
        Me.ts_ids = New CalteNor.CustomTextStylePickerButton()
        Me.LabelX26 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.tab_grid = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Grid = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.panel_grid_information = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.chk_grid_visible = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.tab_position_mode = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_position_mode = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_uniform = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.spacing_ratio = New DevComponents.Editors.IntegerInput()
        Me.lblPercentage = New DevComponents.DotNetBar.LabelX()
        Me.grpLbl_RelativeHoles = New DevComponents.DotNetBar.LabelX()
        Me.dui_slot_hole_scale = New CalteNor.DoubleUnitInput3()
        Me.dui_hole_scale = New CalteNor.DoubleUnitInput3()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_hole_position_mode = New CalteNor.EnumerationComboBox()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.lblSpacingRatio = New DevComponents.DotNetBar.LabelX()
        Me.lblUniform = New DevComponents.DotNetBar.LabelX()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_Overlays.SuspendLayout()
        Me.panel_viewport_info.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_RingMarkers.SuspendLayout()
        Me.SuperTabControlPanel_Holes.SuspendLayout()
        Me.SuperTabControlPanel_Labels.SuspendLayout()
        Me.SuperTabControlPanel_Grid.SuspendLayout()
        Me.panel_grid_information.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_position_mode.SuspendLayout()
        CType(Me.spacing_ratio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabs
        '
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Holes)
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_RingMarkers)
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Overlays)
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_position_mode)
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Grid)
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Labels)
        resources.ApplyResources(Me.tabs, "tabs")
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_overlays, Me.tab_ring_markers, Me.tab_position_mode, Me.tab_holes, Me.tab_labels, Me.tab_grid})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_parent})
        resources.ApplyResources(Me.tree, "tree")
        '
        'node_parent
        '
        Me.node_parent.Expanded = True
        Me.node_parent.Name = "node_parent"
        Me.node_parent.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_general, Me.node_postion_mode, Me.node_grid, Me.node_ring_markers, Me.node_holes})
        resources.ApplyResources(Me.node_parent, "node_parent")
        '
        'node_general
        '
        Me.node_general.Expanded = True
        Me.node_general.Name = "node_general"
        resources.ApplyResources(Me.node_general, "node_general")
        '
        'node_postion_mode
        '
        Me.node_postion_mode.Expanded = True
        Me.node_postion_mode.Name = "node_postion_mode"
        resources.ApplyResources(Me.node_postion_mode, "node_postion_mode")
        '
        'node_grid
        '
        Me.node_grid.Expanded = True
        Me.node_grid.Name = "node_grid"
        resources.ApplyResources(Me.node_grid, "node_grid")
        '
        'node_ring_markers
        '
        Me.node_ring_markers.Expanded = True
        Me.node_ring_markers.Name = "node_ring_markers"
        resources.ApplyResources(Me.node_ring_markers, "node_ring_markers")
        '
        'node_holes
        '
        Me.node_holes.Expanded = True
        Me.node_holes.Name = "node_holes"
        Me.node_holes.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_labels})
        resources.ApplyResources(Me.node_holes, "node_holes")
        '
        'node_labels
        '
        Me.node_labels.Expanded = True
        Me.node_labels.Name = "node_labels"
        resources.ApplyResources(Me.node_labels, "node_labels")
        '
        'tab_overlays
        '
        Me.tab_overlays.AttachedControl = Me.SuperTabControlPanel_Overlays
        Me.tab_overlays.GlobalItem = False
        Me.tab_overlays.Name = "tab_overlays"
        resources.ApplyResources(Me.tab_overlays, "tab_overlays")
        '
        'SuperTabControlPanel_Overlays
        '
        resources.ApplyResources(Me.SuperTabControlPanel_Overlays, "SuperTabControlPanel_Overlays")
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.panel_viewport_info)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.chk_grid_show)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.chk_scale)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.chk_compass)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.lbl_minor_grid_lines)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.LabelX11)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel_Overlays.Name = "SuperTabControlPanel_Overlays"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.SuperTabControlPanel_Overlays.PanelColor = SuperTabPanelColorTable1
        Me.SuperTabControlPanel_Overlays.TabItem = Me.tab_overlays
        '
        'panel_viewport_info
        '
        Me.panel_viewport_info.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_viewport_info.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_viewport_info.Controls.Add(Me.PictureBox2)
        Me.panel_viewport_info.Controls.Add(Me.LabelX17)
        Me.panel_viewport_info.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_viewport_info, "panel_viewport_info")
        Me.panel_viewport_info.Name = "panel_viewport_info"
        Me.panel_viewport_info.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_viewport_info.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_viewport_info.Style.BackColor1.Color = System.Drawing.Color.White
        Me.panel_viewport_info.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_viewport_info.Style.BackColor2.Color = System.Drawing.Color.White
        Me.panel_viewport_info.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_viewport_info.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_viewport_info.Style.GradientAngle = 90
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.Aegis.My.Resources.Resources.info_20x0
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'LabelX17
        '
        Me.LabelX17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX17.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.LabelX17, "LabelX17")
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.WordWrap = True
        '
        'chk_grid_show
        '
        Me.chk_grid_show.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_grid_show, "chk_grid_show")
        Me.chk_grid_show.Name = "chk_grid_show"
        Me.chk_grid_show.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'chk_scale
        '
        Me.chk_scale.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_scale, "chk_scale")
        Me.chk_scale.Name = "chk_scale"
        Me.chk_scale.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_compass
        '
        Me.chk_compass.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_compass, "chk_compass")
        Me.chk_compass.Name = "chk_compass"
        Me.chk_compass.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_minor_grid_lines
        '
        Me.lbl_minor_grid_lines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_minor_grid_lines, "lbl_minor_grid_lines")
        Me.lbl_minor_grid_lines.Name = "lbl_minor_grid_lines"
        '
        'LabelX11
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.Name = "LabelX11"
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'tab_ring_markers
        '
        Me.tab_ring_markers.AttachedControl = Me.SuperTabControlPanel_RingMarkers
        Me.tab_ring_markers.GlobalItem = False
        Me.tab_ring_markers.Name = "tab_ring_markers"
        resources.ApplyResources(Me.tab_ring_markers, "tab_ring_markers")
        '
        'SuperTabControlPanel_RingMarkers
        '
        resources.ApplyResources(Me.SuperTabControlPanel_RingMarkers, "SuperTabControlPanel_RingMarkers")
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.ls_selected_ring)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.LabelX14)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.chk_show_ring_labels)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.LabelX10)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.LabelX6)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.LabelX3)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.ls_planned)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.dui_ring_marker_fixed_width)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.cbo_how_to_calc_ring_markers)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.ls_surveyed_ring)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.lbl_selected_point1)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.lbl_fit_series)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.lbl_fixed_marker_length)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.lbl_data_point)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.lbl_data_points)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.LabelX8)
        Me.SuperTabControlPanel_RingMarkers.Controls.Add(Me.ls_edited_ring)
        Me.SuperTabControlPanel_RingMarkers.Name = "SuperTabControlPanel_RingMarkers"
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable2.Background = SuperTabLinearGradientColorTable2
        SuperTabPanelColorTable2.Default = SuperTabPanelItemColorTable2
        Me.SuperTabControlPanel_RingMarkers.PanelColor = SuperTabPanelColorTable2
        Me.SuperTabControlPanel_RingMarkers.TabItem = Me.tab_ring_markers
        '
        'ls_selected_ring
        '
        Me.ls_selected_ring.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_selected_ring.AllowNoColor = False
        Me.ls_selected_ring.AutoExpandOnClick = True
        Me.ls_selected_ring.ColorIndicatorPadding = 4
        Me.ls_selected_ring.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ls_selected_ring.Image = CType(resources.GetObject("ls_selected_ring.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_selected_ring, "ls_selected_ring")
        Me.ls_selected_ring.Name = "ls_selected_ring"
        Me.ls_selected_ring.NoColorText = ""
        Me.ls_selected_ring.SelectedColor = System.Drawing.Color.Blue
        Me.ls_selected_ring.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle21.Color = System.Drawing.Color.Blue
        LineStyle21.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle21.Thickness = 2.0!
        Me.ls_selected_ring.SelectedLineStyle = LineStyle21
        Me.ls_selected_ring.SelectedLineThickness = 2.0!
        Me.ls_selected_ring.ShowColorOptions = True
        Me.ls_selected_ring.ShowLineStyleOptions = True
        Me.ls_selected_ring.ShowLineWidthOptions = True
        Me.ls_selected_ring.ShowTransparencyOptions = True
        Me.ls_selected_ring.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX14
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        Me.LabelX14.Name = "LabelX14"
        '
        'chk_show_ring_labels
        '
        Me.chk_show_ring_labels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_show_ring_labels, "chk_show_ring_labels")
        Me.chk_show_ring_labels.Name = "chk_show_ring_labels"
        Me.chk_show_ring_labels.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX10
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.Name = "LabelX10"
        '
        'LabelX6
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'ls_planned
        '
        Me.ls_planned.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_planned.AllowNoColor = False
        Me.ls_planned.AutoExpandOnClick = True
        Me.ls_planned.ColorIndicatorPadding = 4
        Me.ls_planned.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ls_planned.Image = CType(resources.GetObject("ls_planned.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_planned, "ls_planned")
        Me.ls_planned.Name = "ls_planned"
        Me.ls_planned.NoColorText = ""
        Me.ls_planned.SelectedColor = System.Drawing.Color.Blue
        Me.ls_planned.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle22.Color = System.Drawing.Color.Blue
        LineStyle22.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle22.Thickness = 2.0!
        Me.ls_planned.SelectedLineStyle = LineStyle22
        Me.ls_planned.SelectedLineThickness = 2.0!
        Me.ls_planned.ShowColorOptions = True
        Me.ls_planned.ShowLineStyleOptions = True
        Me.ls_planned.ShowLineWidthOptions = True
        Me.ls_planned.ShowTransparencyOptions = True
        Me.ls_planned.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'dui_ring_marker_fixed_width
        '
        Me.dui_ring_marker_fixed_width.BackColor = System.Drawing.Color.Transparent
        Me.dui_ring_marker_fixed_width.IsInputReadOnly = False
        Me.dui_ring_marker_fixed_width.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_ring_marker_fixed_width, "dui_ring_marker_fixed_width")
        Me.dui_ring_marker_fixed_width.Name = "dui_ring_marker_fixed_width"
        Me.dui_ring_marker_fixed_width.PushButtonImage = CType(resources.GetObject("dui_ring_marker_fixed_width.PushButtonImage"), System.Drawing.Image)
        '
        'cbo_how_to_calc_ring_markers
        '
        Me.cbo_how_to_calc_ring_markers.DisplayMember = "Text"
        Me.cbo_how_to_calc_ring_markers.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_how_to_calc_ring_markers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_how_to_calc_ring_markers.ExcludedEnums = Nothing
        Me.cbo_how_to_calc_ring_markers.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_how_to_calc_ring_markers, "cbo_how_to_calc_ring_markers")
        Me.cbo_how_to_calc_ring_markers.Name = "cbo_how_to_calc_ring_markers"
        Me.cbo_how_to_calc_ring_markers.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ls_surveyed_ring
        '
        Me.ls_surveyed_ring.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_surveyed_ring.AllowNoColor = False
        Me.ls_surveyed_ring.AutoExpandOnClick = True
        Me.ls_surveyed_ring.ColorIndicatorPadding = 4
        Me.ls_surveyed_ring.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ls_surveyed_ring.Image = CType(resources.GetObject("ls_surveyed_ring.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_surveyed_ring, "ls_surveyed_ring")
        Me.ls_surveyed_ring.Name = "ls_surveyed_ring"
        Me.ls_surveyed_ring.NoColorText = ""
        Me.ls_surveyed_ring.SelectedColor = System.Drawing.Color.Blue
        Me.ls_surveyed_ring.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle23.Color = System.Drawing.Color.Blue
        LineStyle23.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle23.Thickness = 2.0!
        Me.ls_surveyed_ring.SelectedLineStyle = LineStyle23
        Me.ls_surveyed_ring.SelectedLineThickness = 2.0!
        Me.ls_surveyed_ring.ShowColorOptions = True
        Me.ls_surveyed_ring.ShowLineStyleOptions = True
        Me.ls_surveyed_ring.ShowLineWidthOptions = True
        Me.ls_surveyed_ring.ShowTransparencyOptions = True
        Me.ls_surveyed_ring.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_selected_point1
        '
        Me.lbl_selected_point1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_selected_point1, "lbl_selected_point1")
        Me.lbl_selected_point1.Name = "lbl_selected_point1"
        '
        'lbl_fit_series
        '
        Me.lbl_fit_series.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_fit_series, "lbl_fit_series")
        Me.lbl_fit_series.Name = "lbl_fit_series"
        '
        'lbl_fixed_marker_length
        '
        Me.lbl_fixed_marker_length.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_fixed_marker_length, "lbl_fixed_marker_length")
        Me.lbl_fixed_marker_length.Name = "lbl_fixed_marker_length"
        '
        'lbl_data_point
        '
        Me.lbl_data_point.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_data_point, "lbl_data_point")
        Me.lbl_data_point.Name = "lbl_data_point"
        '
        'lbl_data_points
        '
        Me.lbl_data_points.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_data_points, "lbl_data_points")
        Me.lbl_data_points.Name = "lbl_data_points"
        '
        'LabelX8
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.Name = "LabelX8"
        '
        'ls_edited_ring
        '
        Me.ls_edited_ring.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_edited_ring.AllowNoColor = False
        Me.ls_edited_ring.AutoExpandOnClick = True
        Me.ls_edited_ring.ColorIndicatorPadding = 4
        Me.ls_edited_ring.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ls_edited_ring.Image = CType(resources.GetObject("ls_edited_ring.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_edited_ring, "ls_edited_ring")
        Me.ls_edited_ring.Name = "ls_edited_ring"
        Me.ls_edited_ring.NoColorText = ""
        Me.ls_edited_ring.SelectedColor = System.Drawing.Color.Blue
        Me.ls_edited_ring.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle24.Color = System.Drawing.Color.Blue
        LineStyle24.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle24.Thickness = 2.0!
        Me.ls_edited_ring.SelectedLineStyle = LineStyle24
        Me.ls_edited_ring.SelectedLineThickness = 2.0!
        Me.ls_edited_ring.ShowColorOptions = True
        Me.ls_edited_ring.ShowLineStyleOptions = True
        Me.ls_edited_ring.ShowLineWidthOptions = True
        Me.ls_edited_ring.ShowTransparencyOptions = True
        Me.ls_edited_ring.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'tab_holes
        '
        Me.tab_holes.AttachedControl = Me.SuperTabControlPanel_Holes
        Me.tab_holes.GlobalItem = False
        Me.tab_holes.Name = "tab_holes"
        resources.ApplyResources(Me.tab_holes, "tab_holes")
        '
        'SuperTabControlPanel_Holes
        '
        Me.SuperTabControlPanel_Holes.Controls.Add(Me.ls_in_blast_holes)
        Me.SuperTabControlPanel_Holes.Controls.Add(Me.LabelX13)
        Me.SuperTabControlPanel_Holes.Controls.Add(Me.LabelX19)
        Me.SuperTabControlPanel_Holes.Controls.Add(Me.lbl_blast_available_holes)
        Me.SuperTabControlPanel_Holes.Controls.Add(Me.lbl_blast_unavailable_holes)
        Me.SuperTabControlPanel_Holes.Controls.Add(Me.ls_blast_available_holes)
        Me.SuperTabControlPanel_Holes.Controls.Add(Me.cp_blast_mode_available_holes)
        Me.SuperTabControlPanel_Holes.Controls.Add(Me.ls_blast_unavailable_holes)
        Me.SuperTabControlPanel_Holes.Controls.Add(Me.cp_blast_mode_unavailable_holes)
        resources.ApplyResources(Me.SuperTabControlPanel_Holes, "SuperTabControlPanel_Holes")
        Me.SuperTabControlPanel_Holes.Name = "SuperTabControlPanel_Holes"
        SuperTabLinearGradientColorTable3.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable3.Background = SuperTabLinearGradientColorTable3
        SuperTabPanelColorTable3.Default = SuperTabPanelItemColorTable3
        Me.SuperTabControlPanel_Holes.PanelColor = SuperTabPanelColorTable3
        Me.SuperTabControlPanel_Holes.TabItem = Me.tab_holes
        '
        'ls_in_blast_holes
        '
        Me.ls_in_blast_holes.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_in_blast_holes.AllowNoColor = False
        Me.ls_in_blast_holes.AutoExpandOnClick = True
        Me.ls_in_blast_holes.ColorIndicatorPadding = 4
        Me.ls_in_blast_holes.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ls_in_blast_holes.Image = CType(resources.GetObject("ls_in_blast_holes.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_in_blast_holes, "ls_in_blast_holes")
        Me.ls_in_blast_holes.Name = "ls_in_blast_holes"
        Me.ls_in_blast_holes.NoColorText = ""
        Me.ls_in_blast_holes.SelectedColor = System.Drawing.Color.Blue
        Me.ls_in_blast_holes.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle25.Color = System.Drawing.Color.Blue
        LineStyle25.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle25.Thickness = 2.0!
        Me.ls_in_blast_holes.SelectedLineStyle = LineStyle25
        Me.ls_in_blast_holes.SelectedLineThickness = 2.0!
        Me.ls_in_blast_holes.ShowColorOptions = True
        Me.ls_in_blast_holes.ShowLineStyleOptions = True
        Me.ls_in_blast_holes.ShowLineWidthOptions = True
        Me.ls_in_blast_holes.ShowTransparencyOptions = True
        Me.ls_in_blast_holes.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX13
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        Me.LabelX13.Name = "LabelX13"
        '
        'LabelX19
        '
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX19, "LabelX19")
        Me.LabelX19.Name = "LabelX19"
        '
        'lbl_blast_available_holes
        '
        Me.lbl_blast_available_holes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_blast_available_holes, "lbl_blast_available_holes")
        Me.lbl_blast_available_holes.Name = "lbl_blast_available_holes"
        '
        'lbl_blast_unavailable_holes
        '
        Me.lbl_blast_unavailable_holes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_blast_unavailable_holes, "lbl_blast_unavailable_holes")
        Me.lbl_blast_unavailable_holes.Name = "lbl_blast_unavailable_holes"
        '
        'ls_blast_available_holes
        '
        Me.ls_blast_available_holes.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_blast_available_holes.AllowNoColor = False
        Me.ls_blast_available_holes.AutoExpandOnClick = True
        Me.ls_blast_available_holes.ColorIndicatorPadding = 4
        Me.ls_blast_available_holes.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ls_blast_available_holes.Image = CType(resources.GetObject("ls_blast_available_holes.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_blast_available_holes, "ls_blast_available_holes")
        Me.ls_blast_available_holes.Name = "ls_blast_available_holes"
        Me.ls_blast_available_holes.NoColorText = ""
        Me.ls_blast_available_holes.SelectedColor = System.Drawing.Color.Blue
        Me.ls_blast_available_holes.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle26.Color = System.Drawing.Color.Blue
        LineStyle26.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle26.Thickness = 2.0!
        Me.ls_blast_available_holes.SelectedLineStyle = LineStyle26
        Me.ls_blast_available_holes.SelectedLineThickness = 2.0!
        Me.ls_blast_available_holes.ShowColorOptions = True
        Me.ls_blast_available_holes.ShowLineStyleOptions = True
        Me.ls_blast_available_holes.ShowLineWidthOptions = True
        Me.ls_blast_available_holes.ShowTransparencyOptions = True
        Me.ls_blast_available_holes.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cp_blast_mode_available_holes
        '
        Me.cp_blast_mode_available_holes.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cp_blast_mode_available_holes.AllowNoColor = True
        Me.cp_blast_mode_available_holes.AutoExpandOnClick = True
        Me.cp_blast_mode_available_holes.ColorIndicatorPadding = 2
        Me.cp_blast_mode_available_holes.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.cp_blast_mode_available_holes.Image = CType(resources.GetObject("cp_blast_mode_available_holes.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cp_blast_mode_available_holes, "cp_blast_mode_available_holes")
        Me.cp_blast_mode_available_holes.Name = "cp_blast_mode_available_holes"
        Me.cp_blast_mode_available_holes.SelectedColor = System.Drawing.Color.Transparent
        Me.cp_blast_mode_available_holes.ShowTransparencyOptions = True
        Me.cp_blast_mode_available_holes.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ls_blast_unavailable_holes
        '
        Me.ls_blast_unavailable_holes.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_blast_unavailable_holes.AllowNoColor = True
        Me.ls_blast_unavailable_holes.AutoExpandOnClick = True
        Me.ls_blast_unavailable_holes.ColorIndicatorPadding = 4
        Me.ls_blast_unavailable_holes.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ls_blast_unavailable_holes.Image = CType(resources.GetObject("ls_blast_unavailable_holes.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_blast_unavailable_holes, "ls_blast_unavailable_holes")
        Me.ls_blast_unavailable_holes.Name = "ls_blast_unavailable_holes"
        Me.ls_blast_unavailable_holes.NoColorText = ""
        Me.ls_blast_unavailable_holes.SelectedColor = System.Drawing.Color.Blue
        Me.ls_blast_unavailable_holes.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle27.Color = System.Drawing.Color.Blue
        LineStyle27.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle27.Thickness = 2.0!
        Me.ls_blast_unavailable_holes.SelectedLineStyle = LineStyle27
        Me.ls_blast_unavailable_holes.SelectedLineThickness = 2.0!
        Me.ls_blast_unavailable_holes.ShowColorOptions = True
        Me.ls_blast_unavailable_holes.ShowLineStyleOptions = True
        Me.ls_blast_unavailable_holes.ShowLineWidthOptions = True
        Me.ls_blast_unavailable_holes.ShowTransparencyOptions = True
        Me.ls_blast_unavailable_holes.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cp_blast_mode_unavailable_holes
        '
        Me.cp_blast_mode_unavailable_holes.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cp_blast_mode_unavailable_holes.AllowNoColor = True
        Me.cp_blast_mode_unavailable_holes.AutoExpandOnClick = True
        Me.cp_blast_mode_unavailable_holes.ColorIndicatorPadding = 2
        Me.cp_blast_mode_unavailable_holes.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.cp_blast_mode_unavailable_holes.Image = CType(resources.GetObject("cp_blast_mode_unavailable_holes.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cp_blast_mode_unavailable_holes, "cp_blast_mode_unavailable_holes")
        Me.cp_blast_mode_unavailable_holes.Name = "cp_blast_mode_unavailable_holes"
        Me.cp_blast_mode_unavailable_holes.SelectedColor = System.Drawing.Color.Transparent
        Me.cp_blast_mode_unavailable_holes.ShowTransparencyOptions = True
        Me.cp_blast_mode_unavailable_holes.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'tab_labels
        '
        Me.tab_labels.AttachedControl = Me.SuperTabControlPanel_Labels
        Me.tab_labels.GlobalItem = False
        Me.tab_labels.Name = "tab_labels"
        resources.ApplyResources(Me.tab_labels, "tab_labels")
        '
        'SuperTabControlPanel_Labels
        '
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.LabelX25)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.chk_show_blast_ids)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.cbo_hole_blast_label_position)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.ts_blast_ids)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.LabelX22)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.LabelX23)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.LabelX24)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.chk_show_hole_ids)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.cbo_hole_label_position)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.ts_ids)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.LabelX26)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.LabelX12)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.LabelX9)
        Me.SuperTabControlPanel_Labels.Controls.Add(Me.LabelX7)
        resources.ApplyResources(Me.SuperTabControlPanel_Labels, "SuperTabControlPanel_Labels")
        Me.SuperTabControlPanel_Labels.Name = "SuperTabControlPanel_Labels"
        SuperTabLinearGradientColorTable4.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable4.Background = SuperTabLinearGradientColorTable4
        SuperTabPanelColorTable4.Default = SuperTabPanelItemColorTable4
        Me.SuperTabControlPanel_Labels.PanelColor = SuperTabPanelColorTable4
        Me.SuperTabControlPanel_Labels.TabItem = Me.tab_labels
        '
        'LabelX25
        '
        Me.LabelX25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX25, "LabelX25")
        Me.LabelX25.Name = "LabelX25"
        '
        'chk_show_blast_ids
        '
        Me.chk_show_blast_ids.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_show_blast_ids, "chk_show_blast_ids")
        Me.chk_show_blast_ids.Name = "chk_show_blast_ids"
        Me.chk_show_blast_ids.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cbo_hole_blast_label_position
        '
        Me.cbo_hole_blast_label_position.DisplayMember = "Text"
        Me.cbo_hole_blast_label_position.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_hole_blast_label_position.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_hole_blast_label_position.ExcludedEnums = Nothing
        Me.cbo_hole_blast_label_position.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_hole_blast_label_position, "cbo_hole_blast_label_position")
        Me.cbo_hole_blast_label_position.Name = "cbo_hole_blast_label_position"
        Me.cbo_hole_blast_label_position.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ts_blast_ids
        '
        Me.ts_blast_ids.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ts_blast_ids.ColorIndicatorPadding = 4
        Me.ts_blast_ids.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ts_blast_ids.Image = CType(resources.GetObject("ts_blast_ids.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ts_blast_ids, "ts_blast_ids")
        Me.ts_blast_ids.Name = "ts_blast_ids"
        TextStyle1.FontSize = 12.0!
        TextStyle1.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle1.TextColor = System.Drawing.Color.Black
        TextStyle1.TextFont = New System.Drawing.Font("Verdana", 12.0!)
        Me.ts_blast_ids.SelectedTextStyle = TextStyle1
        Me.ts_blast_ids.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX22
        '
        Me.LabelX22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX22, "LabelX22")
        Me.LabelX22.Name = "LabelX22"
        '
        'LabelX23
        '
        Me.LabelX23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX23, "LabelX23")
        Me.LabelX23.Name = "LabelX23"
        '
        'LabelX24
        '
        Me.LabelX24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX24, "LabelX24")
        Me.LabelX24.Name = "LabelX24"
        '
        'chk_show_hole_ids
        '
        Me.chk_show_hole_ids.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_show_hole_ids, "chk_show_hole_ids")
        Me.chk_show_hole_ids.Name = "chk_show_hole_ids"
        Me.chk_show_hole_ids.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cbo_hole_label_position
        '
        Me.cbo_hole_label_position.DisplayMember = "Text"
        Me.cbo_hole_label_position.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_hole_label_position.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_hole_label_position.ExcludedEnums = Nothing
        Me.cbo_hole_label_position.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_hole_label_position, "cbo_hole_label_position")
        Me.cbo_hole_label_position.Name = "cbo_hole_label_position"
        Me.cbo_hole_label_position.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ts_ids
        '
        Me.ts_ids.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ts_ids.ColorIndicatorPadding = 4
        Me.ts_ids.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ts_ids.Image = CType(resources.GetObject("ts_ids.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ts_ids, "ts_ids")
        Me.ts_ids.Name = "ts_ids"
        TextStyle2.FontSize = 12.0!
        TextStyle2.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle2.TextColor = System.Drawing.Color.Black
        TextStyle2.TextFont = New System.Drawing.Font("Verdana", 12.0!)
        Me.ts_ids.SelectedTextStyle = TextStyle2
        Me.ts_ids.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX26
        '
        Me.LabelX26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX26, "LabelX26")
        Me.LabelX26.Name = "LabelX26"
        '
        'LabelX12
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        Me.LabelX12.Name = "LabelX12"
        '
        'LabelX9
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.Name = "LabelX9"
        '
        'LabelX7
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.Name = "LabelX7"
        '
        'tab_grid
        '
        Me.tab_grid.AttachedControl = Me.SuperTabControlPanel_Grid
        Me.tab_grid.GlobalItem = False
        Me.tab_grid.Name = "tab_grid"
        resources.ApplyResources(Me.tab_grid, "tab_grid")
        '
        'SuperTabControlPanel_Grid
        '
        Me.SuperTabControlPanel_Grid.Controls.Add(Me.panel_grid_information)
        Me.SuperTabControlPanel_Grid.Controls.Add(Me.chk_grid_visible)
        Me.SuperTabControlPanel_Grid.Controls.Add(Me.LabelX15)
        Me.SuperTabControlPanel_Grid.Controls.Add(Me.LabelX16)
        resources.ApplyResources(Me.SuperTabControlPanel_Grid, "SuperTabControlPanel_Grid")
        Me.SuperTabControlPanel_Grid.Name = "SuperTabControlPanel_Grid"
        SuperTabLinearGradientColorTable5.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable5.Background = SuperTabLinearGradientColorTable5
        SuperTabPanelColorTable5.Default = SuperTabPanelItemColorTable5
        Me.SuperTabControlPanel_Grid.PanelColor = SuperTabPanelColorTable5
        Me.SuperTabControlPanel_Grid.TabItem = Me.tab_grid
        '
        'panel_grid_information
        '
        Me.panel_grid_information.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_grid_information.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_grid_information.Controls.Add(Me.PictureBox3)
        Me.panel_grid_information.Controls.Add(Me.LabelX18)
        Me.panel_grid_information.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_grid_information, "panel_grid_information")
        Me.panel_grid_information.Name = "panel_grid_information"
        Me.panel_grid_information.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_grid_information.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_grid_information.Style.BackColor1.Color = System.Drawing.Color.White
        Me.panel_grid_information.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_grid_information.Style.BackColor2.Color = System.Drawing.Color.White
        Me.panel_grid_information.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_grid_information.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_grid_information.Style.GradientAngle = 90
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = Global.Aegis.My.Resources.Resources.info_20x0
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'LabelX18
        '
        Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX18.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.LabelX18, "LabelX18")
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.WordWrap = True
        '
        'chk_grid_visible
        '
        Me.chk_grid_visible.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_grid_visible, "chk_grid_visible")
        Me.chk_grid_visible.Name = "chk_grid_visible"
        Me.chk_grid_visible.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX15
        '
        Me.LabelX15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX15, "LabelX15")
        Me.LabelX15.Name = "LabelX15"
        '
        'LabelX16
        '
        Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX16, "LabelX16")
        Me.LabelX16.Name = "LabelX16"
        '
        'tab_position_mode
        '
        Me.tab_position_mode.AttachedControl = Me.SuperTabControlPanel_position_mode
        Me.tab_position_mode.GlobalItem = False
        Me.tab_position_mode.Name = "tab_position_mode"
        resources.ApplyResources(Me.tab_position_mode, "tab_position_mode")
        '
        'SuperTabControlPanel_position_mode
        '
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.chk_uniform)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.spacing_ratio)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.lblPercentage)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.grpLbl_RelativeHoles)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.dui_slot_hole_scale)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.dui_hole_scale)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.LabelX21)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.LabelX20)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.cbo_hole_position_mode)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.lblSpacingRatio)
        Me.SuperTabControlPanel_position_mode.Controls.Add(Me.lblUniform)
        resources.ApplyResources(Me.SuperTabControlPanel_position_mode, "SuperTabControlPanel_position_mode")
        Me.SuperTabControlPanel_position_mode.Name = "SuperTabControlPanel_position_mode"
        SuperTabLinearGradientColorTable6.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable6.Background = SuperTabLinearGradientColorTable6
        SuperTabPanelColorTable6.Default = SuperTabPanelItemColorTable6
        Me.SuperTabControlPanel_position_mode.PanelColor = SuperTabPanelColorTable6
        Me.SuperTabControlPanel_position_mode.TabItem = Me.tab_position_mode
        '
        'chk_uniform
        '
        Me.chk_uniform.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_uniform.FocusCuesEnabled = False
        resources.ApplyResources(Me.chk_uniform, "chk_uniform")
        Me.chk_uniform.Name = "chk_uniform"
        Me.chk_uniform.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'spacing_ratio
        '
        Me.spacing_ratio.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.spacing_ratio.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.spacing_ratio.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.spacing_ratio, "spacing_ratio")
        Me.spacing_ratio.MaxValue = 300
        Me.spacing_ratio.MinValue = 25
        Me.spacing_ratio.Name = "spacing_ratio"
        Me.spacing_ratio.ShowUpDown = True
        Me.spacing_ratio.Value = 100
        '
        'lblPercentage
        '
        Me.lblPercentage.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblPercentage, "lblPercentage")
        Me.lblPercentage.Name = "lblPercentage"
        '
        'grpLbl_RelativeHoles
        '
        Me.grpLbl_RelativeHoles.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.grpLbl_RelativeHoles, "grpLbl_RelativeHoles")
        Me.grpLbl_RelativeHoles.Name = "grpLbl_RelativeHoles"
        '
        'dui_slot_hole_scale
        '
        Me.dui_slot_hole_scale.BackColor = System.Drawing.Color.Transparent
        Me.dui_slot_hole_scale.BaseValue = 0.1R
        Me.dui_slot_hole_scale.DisplayValue = 0.1R
        Me.dui_slot_hole_scale.IsInputReadOnly = False
        Me.dui_slot_hole_scale.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_slot_hole_scale, "dui_slot_hole_scale")
        Me.dui_slot_hole_scale.MaxBaseValue = 10.0R
        Me.dui_slot_hole_scale.MinBaseValue = 0.1R
        Me.dui_slot_hole_scale.Name = "dui_slot_hole_scale"
        Me.dui_slot_hole_scale.PushButtonImage = CType(resources.GetObject("dui_slot_hole_scale.PushButtonImage"), System.Drawing.Image)
        Me.dui_slot_hole_scale.WidthOfUnitSelector = 0
        '
        'dui_hole_scale
        '
        Me.dui_hole_scale.BackColor = System.Drawing.Color.Transparent
        Me.dui_hole_scale.BaseValue = 0.1R
        Me.dui_hole_scale.DisplayValue = 0.1R
        Me.dui_hole_scale.IsInputReadOnly = False
        Me.dui_hole_scale.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_hole_scale, "dui_hole_scale")
        Me.dui_hole_scale.MaxBaseValue = 30.0R
        Me.dui_hole_scale.MinBaseValue = 0.1R
        Me.dui_hole_scale.Name = "dui_hole_scale"
        Me.dui_hole_scale.PushButtonImage = CType(resources.GetObject("dui_hole_scale.PushButtonImage"), System.Drawing.Image)
        Me.dui_hole_scale.WidthOfUnitSelector = 0
        '
        'LabelX21
        '
        Me.LabelX21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX21, "LabelX21")
        Me.LabelX21.Name = "LabelX21"
        '
        'LabelX20
        '
        Me.LabelX20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX20, "LabelX20")
        Me.LabelX20.Name = "LabelX20"
        '
        'cbo_hole_position_mode
        '
        Me.cbo_hole_position_mode.DisplayMember = "Text"
        Me.cbo_hole_position_mode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_hole_position_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_hole_position_mode.DropDownWidth = 153
        Me.cbo_hole_position_mode.ExcludedEnums = Nothing
        Me.cbo_hole_position_mode.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_hole_position_mode, "cbo_hole_position_mode")
        Me.cbo_hole_position_mode.Name = "cbo_hole_position_mode"
        Me.cbo_hole_position_mode.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX5
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'lblSpacingRatio
        '
        Me.lblSpacingRatio.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblSpacingRatio, "lblSpacingRatio")
        Me.lblSpacingRatio.Name = "lblSpacingRatio"
        '
        'lblUniform
        '
        Me.lblUniform.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lblUniform, "lblUniform")
        Me.lblUniform.Name = "lblUniform"
        '
        'BlastManagementPlanViewSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "BlastManagementPlanViewSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_Overlays.ResumeLayout(False)
        Me.panel_viewport_info.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_RingMarkers.ResumeLayout(False)
        Me.SuperTabControlPanel_Holes.ResumeLayout(False)
        Me.SuperTabControlPanel_Labels.ResumeLayout(False)
        Me.SuperTabControlPanel_Grid.ResumeLayout(False)
        Me.panel_grid_information.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_position_mode.ResumeLayout(False)
        CType(Me.spacing_ratio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents node_parent As DevComponents.AdvTree.Node
    Friend WithEvents node_general As DevComponents.AdvTree.Node
    Friend WithEvents node_ring_markers As DevComponents.AdvTree.Node
    Friend WithEvents node_holes As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_Overlays As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents chk_scale As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_compass As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lbl_minor_grid_lines As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_overlays As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel_RingMarkers As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents ls_planned As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_ring_marker_fixed_width As CalteNor.DoubleUnitInput3
    Friend WithEvents ls_surveyed_ring As CalteNor.CustomLineStylePickerButton
    Friend WithEvents lbl_selected_point1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_edited_ring As CalteNor.CustomLineStylePickerButton
    Friend WithEvents lbl_fit_series As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_fixed_marker_length As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_data_point As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_data_points As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_ring_markers As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel_Holes As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents ls_blast_available_holes As CalteNor.CustomLineStylePickerButton
    Friend WithEvents cp_blast_mode_available_holes As CalteNor.CustomColorPickerButton
    Friend WithEvents ls_blast_unavailable_holes As CalteNor.CustomLineStylePickerButton
    Friend WithEvents cp_blast_mode_unavailable_holes As CalteNor.CustomColorPickerButton
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_blast_available_holes As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_blast_unavailable_holes As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_holes As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents chk_grid_show As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_ring_labels As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_how_to_calc_ring_markers As CalteNor.EnumerationComboBox
    Friend WithEvents node_labels As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_Labels As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents ts_ids As CalteNor.CustomTextStylePickerButton
    Friend WithEvents LabelX26 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_labels As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents cbo_hole_label_position As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_hole_ids As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents node_grid As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_Grid As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents chk_grid_visible As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_grid As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents panel_viewport_info As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_grid_information As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTabControlPanel_position_mode As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_hole_position_mode As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_position_mode As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_postion_mode As DevComponents.AdvTree.Node
    Friend WithEvents dui_slot_hole_scale As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_hole_scale As CalteNor.DoubleUnitInput3
    Friend WithEvents lblPercentage As DevComponents.DotNetBar.LabelX
    Friend WithEvents spacing_ratio As DevComponents.Editors.IntegerInput
    Friend WithEvents lblSpacingRatio As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_uniform As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lblUniform As DevComponents.DotNetBar.LabelX
    Friend WithEvents grpLbl_RelativeHoles As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_in_blast_holes As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_selected_ring As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX25 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_blast_ids As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cbo_hole_blast_label_position As CalteNor.EnumerationComboBox
    Friend WithEvents ts_blast_ids As CalteNor.CustomTextStylePickerButton
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX23 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX24 As DevComponents.DotNetBar.LabelX

End Class
