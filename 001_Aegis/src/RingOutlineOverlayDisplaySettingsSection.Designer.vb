<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RingOutlineOverlayDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingOutlineOverlayDisplaySettingsSection))
        Dim ColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim LineStyle1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Me.tab_ring_outline = New DevComponents.DotNetBar.SuperTabItem()
        Me.tp_ring_outline = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_intersection = New CalteNor.EnumerationComboBox()
        Me.lbl_intersection = New DevComponents.DotNetBar.LabelX()
        Me.lbl_stope_limit = New DevComponents.DotNetBar.LabelX()
        Me.cb_stope_limit = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbo_mesh_type = New CalteNor.EnumerationComboBox()
        Me.lbl_mesh_type = New DevComponents.DotNetBar.LabelX()
        Me.lbl_wireframe_enable = New DevComponents.DotNetBar.LabelX()
        Me.cb_wireframe_enable = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbo_offset_mode = New CalteNor.EnumerationComboBox()
        Me.lbl_offset_mode = New DevComponents.DotNetBar.LabelX()
        Me.lbl_include_slot = New DevComponents.DotNetBar.LabelX()
        Me.cb_include_slot = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbo_hole_charge = New CalteNor.EnumerationComboBox()
        Me.lsp_outline_style = New CalteNor.CustomLineStylePickerButton()
        Me.lbl_line_style = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_hole_charge = New DevComponents.DotNetBar.LabelX()
        Me.dui_right_offset = New CalteNor.DoubleUnitInput3()
        Me.lbl_right_offset = New DevComponents.DotNetBar.LabelX()
        Me.dui_left_offset = New CalteNor.DoubleUnitInput3()
        Me.lbl_left_offset = New DevComponents.DotNetBar.LabelX()
        Me.dui_collar_offset = New CalteNor.DoubleUnitInput3()
        Me.dui_toe_offset = New CalteNor.DoubleUnitInput3()
        Me.lbl_toe_offset = New DevComponents.DotNetBar.LabelX()
        Me.lbl_collar_offset = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cb_show_ring_outline = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.node_ring_outline = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tp_ring_outline.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        Me.tabs.ControlBox.Category = resources.GetString("tabs.ControlBox.Category")
        Me.tabs.ControlBox.CloseBox.Category = resources.GetString("tabs.ControlBox.CloseBox.Category")
        Me.tabs.ControlBox.CloseBox.Description = resources.GetString("tabs.ControlBox.CloseBox.Description")
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.Description = resources.GetString("tabs.ControlBox.Description")
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("tabs.ControlBox.MenuBox.Category")
        Me.tabs.ControlBox.MenuBox.Description = resources.GetString("tabs.ControlBox.MenuBox.Description")
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.Add(Me.tp_ring_outline)
        Me.tabs.SelectedTabIndex = 0
        resources.ApplyResources(Me.tabs, "tabs")
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_ring_outline})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "AdvTreeBorderBorder"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_ring_outline})
        resources.ApplyResources(Me.tree, "tree")
        '
        'tab_ring_outline
        '
        Me.tab_ring_outline.AttachedControl = Me.tp_ring_outline
        Me.tab_ring_outline.GlobalItem = False
        Me.tab_ring_outline.Name = "tab_ring_outline"
        resources.ApplyResources(Me.tab_ring_outline, "tab_ring_outline")
        '
        'tp_ring_outline
        '
        resources.ApplyResources(Me.tp_ring_outline, "tp_ring_outline")
        Me.tp_ring_outline.Controls.Add(Me.LabelX4)
        Me.tp_ring_outline.Controls.Add(Me.LabelX2)
        Me.tp_ring_outline.Controls.Add(Me.cbo_intersection)
        Me.tp_ring_outline.Controls.Add(Me.lbl_intersection)
        Me.tp_ring_outline.Controls.Add(Me.lbl_stope_limit)
        Me.tp_ring_outline.Controls.Add(Me.cb_stope_limit)
        Me.tp_ring_outline.Controls.Add(Me.cbo_mesh_type)
        Me.tp_ring_outline.Controls.Add(Me.lbl_mesh_type)
        Me.tp_ring_outline.Controls.Add(Me.lbl_wireframe_enable)
        Me.tp_ring_outline.Controls.Add(Me.cb_wireframe_enable)
        Me.tp_ring_outline.Controls.Add(Me.cbo_offset_mode)
        Me.tp_ring_outline.Controls.Add(Me.lbl_offset_mode)
        Me.tp_ring_outline.Controls.Add(Me.lbl_include_slot)
        Me.tp_ring_outline.Controls.Add(Me.cb_include_slot)
        Me.tp_ring_outline.Controls.Add(Me.cbo_hole_charge)
        Me.tp_ring_outline.Controls.Add(Me.lsp_outline_style)
        Me.tp_ring_outline.Controls.Add(Me.lbl_line_style)
        Me.tp_ring_outline.Controls.Add(Me.LabelX3)
        Me.tp_ring_outline.Controls.Add(Me.lbl_hole_charge)
        Me.tp_ring_outline.Controls.Add(Me.dui_right_offset)
        Me.tp_ring_outline.Controls.Add(Me.lbl_right_offset)
        Me.tp_ring_outline.Controls.Add(Me.dui_left_offset)
        Me.tp_ring_outline.Controls.Add(Me.lbl_left_offset)
        Me.tp_ring_outline.Controls.Add(Me.dui_collar_offset)
        Me.tp_ring_outline.Controls.Add(Me.dui_toe_offset)
        Me.tp_ring_outline.Controls.Add(Me.lbl_toe_offset)
        Me.tp_ring_outline.Controls.Add(Me.lbl_collar_offset)
        Me.tp_ring_outline.Controls.Add(Me.LabelX1)
        Me.tp_ring_outline.Controls.Add(Me.cb_show_ring_outline)
        Me.tp_ring_outline.Name = "tp_ring_outline"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        ColorTable1.Default = SuperTabPanelItemColorTable1
        Me.tp_ring_outline.PanelColor = ColorTable1
        Me.tp_ring_outline.TabItem = Me.tab_ring_outline
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'cbo_intersection
        '
        Me.cbo_intersection.DisplayMember = "Text"
        Me.cbo_intersection.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_intersection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_intersection.ExcludedEnums = Nothing
        Me.cbo_intersection.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_intersection, "cbo_intersection")
        Me.cbo_intersection.Name = "cbo_intersection"
        Me.cbo_intersection.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'lbl_intersection
        '
        resources.ApplyResources(Me.lbl_intersection, "lbl_intersection")
        Me.lbl_intersection.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_intersection.Name = "lbl_intersection"
        '
        'lbl_stope_limit
        '
        resources.ApplyResources(Me.lbl_stope_limit, "lbl_stope_limit")
        Me.lbl_stope_limit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_stope_limit.Name = "lbl_stope_limit"
        '
        'cb_stope_limit
        '
        Me.cb_stope_limit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_stope_limit, "cb_stope_limit")
        Me.cb_stope_limit.Name = "cb_stope_limit"
        Me.cb_stope_limit.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'cbo_mesh_type
        '
        Me.cbo_mesh_type.DisplayMember = "Text"
        Me.cbo_mesh_type.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_mesh_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_mesh_type.DropDownWidth = 200
        Me.cbo_mesh_type.ExcludedEnums = Nothing
        Me.cbo_mesh_type.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_mesh_type, "cbo_mesh_type")
        Me.cbo_mesh_type.Name = "cbo_mesh_type"
        Me.cbo_mesh_type.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'lbl_mesh_type
        '
        resources.ApplyResources(Me.lbl_mesh_type, "lbl_mesh_type")
        Me.lbl_mesh_type.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_mesh_type.Name = "lbl_mesh_type"
        '
        'lbl_wireframe_enable
        '
        resources.ApplyResources(Me.lbl_wireframe_enable, "lbl_wireframe_enable")
        Me.lbl_wireframe_enable.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_wireframe_enable.Name = "lbl_wireframe_enable"
        '
        'cb_wireframe_enable
        '
        Me.cb_wireframe_enable.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_wireframe_enable, "cb_wireframe_enable")
        Me.cb_wireframe_enable.Name = "cb_wireframe_enable"
        Me.cb_wireframe_enable.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'cbo_offset_mode
        '
        Me.cbo_offset_mode.DisplayMember = "Text"
        Me.cbo_offset_mode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_offset_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_offset_mode.ExcludedEnums = Nothing
        Me.cbo_offset_mode.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_offset_mode, "cbo_offset_mode")
        Me.cbo_offset_mode.Name = "cbo_offset_mode"
        Me.cbo_offset_mode.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'lbl_offset_mode
        '
        resources.ApplyResources(Me.lbl_offset_mode, "lbl_offset_mode")
        Me.lbl_offset_mode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_offset_mode.Name = "lbl_offset_mode"
        '
        'lbl_include_slot
        '
        resources.ApplyResources(Me.lbl_include_slot, "lbl_include_slot")
        Me.lbl_include_slot.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_include_slot.Name = "lbl_include_slot"
        '
        'cb_include_slot
        '
        Me.cb_include_slot.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_include_slot, "cb_include_slot")
        Me.cb_include_slot.Name = "cb_include_slot"
        Me.cb_include_slot.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'cbo_hole_charge
        '
        Me.cbo_hole_charge.DisplayMember = "Text"
        Me.cbo_hole_charge.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_hole_charge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_hole_charge.ExcludedEnums = Nothing
        Me.cbo_hole_charge.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_hole_charge, "cbo_hole_charge")
        Me.cbo_hole_charge.Name = "cbo_hole_charge"
        Me.cbo_hole_charge.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'lsp_outline_style
        '
        Me.lsp_outline_style.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.lsp_outline_style.AllowNoColor = False
        Me.lsp_outline_style.AutoExpandOnClick = True
        Me.lsp_outline_style.ColorIndicatorPadding = 4
        Me.lsp_outline_style.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.lsp_outline_style.Image = CType(resources.GetObject("lsp_outline_style.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.lsp_outline_style, "lsp_outline_style")
        Me.lsp_outline_style.Name = "lsp_outline_style"
        Me.lsp_outline_style.NoColorText = Global.Aegis.My.Resources.Resources.NONE
        Me.lsp_outline_style.SelectedColor = System.Drawing.Color.Blue
        Me.lsp_outline_style.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle1.Color = System.Drawing.Color.Blue
        LineStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle1.Thickness = 2.0!
        Me.lsp_outline_style.SelectedLineStyle = LineStyle1
        Me.lsp_outline_style.SelectedLineThickness = 2.0!
        Me.lsp_outline_style.ShowColorOptions = True
        Me.lsp_outline_style.ShowLineStyleOptions = True
        Me.lsp_outline_style.ShowLineWidthOptions = True
        Me.lsp_outline_style.ShowTransparencyOptions = True
        Me.lsp_outline_style.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'lbl_line_style
        '
        resources.ApplyResources(Me.lbl_line_style, "lbl_line_style")
        Me.lbl_line_style.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_line_style.Name = "lbl_line_style"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'lbl_hole_charge
        '
        resources.ApplyResources(Me.lbl_hole_charge, "lbl_hole_charge")
        Me.lbl_hole_charge.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_hole_charge.Name = "lbl_hole_charge"
        '
        'dui_right_offset
        '
        Me.dui_right_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_right_offset.isInfinityDisplayed = False
        Me.dui_right_offset.IsInputReadOnly = False
        Me.dui_right_offset.isNaNDisplayed = False
        Me.dui_right_offset.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_right_offset, "dui_right_offset")
        Me.dui_right_offset.Name = "dui_right_offset"
        Me.dui_right_offset.NumberOfSignificantDigits = 0
        Me.dui_right_offset.PushButtonImage = CType(resources.GetObject("dui_right_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_right_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Zero
        '
        'lbl_right_offset
        '
        resources.ApplyResources(Me.lbl_right_offset, "lbl_right_offset")
        Me.lbl_right_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_right_offset.Name = "lbl_right_offset"
        '
        'dui_left_offset
        '
        Me.dui_left_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_left_offset.isInfinityDisplayed = False
        Me.dui_left_offset.IsInputReadOnly = False
        Me.dui_left_offset.isNaNDisplayed = False
        Me.dui_left_offset.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_left_offset, "dui_left_offset")
        Me.dui_left_offset.Name = "dui_left_offset"
        Me.dui_left_offset.NumberOfSignificantDigits = 0
        Me.dui_left_offset.PushButtonImage = CType(resources.GetObject("dui_left_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_left_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Zero
        '
        'lbl_left_offset
        '
        resources.ApplyResources(Me.lbl_left_offset, "lbl_left_offset")
        Me.lbl_left_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_left_offset.Name = "lbl_left_offset"
        '
        'dui_collar_offset
        '
        Me.dui_collar_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_collar_offset.isInfinityDisplayed = False
        Me.dui_collar_offset.IsInputReadOnly = False
        Me.dui_collar_offset.isNaNDisplayed = False
        Me.dui_collar_offset.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_collar_offset, "dui_collar_offset")
        Me.dui_collar_offset.MaxBaseValue = 0.0R
        Me.dui_collar_offset.Name = "dui_collar_offset"
        Me.dui_collar_offset.NumberOfSignificantDigits = 0
        Me.dui_collar_offset.PushButtonImage = CType(resources.GetObject("dui_collar_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_collar_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Zero
        '
        'dui_toe_offset
        '
        Me.dui_toe_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_toe_offset.isInfinityDisplayed = False
        Me.dui_toe_offset.IsInputReadOnly = False
        Me.dui_toe_offset.isNaNDisplayed = False
        Me.dui_toe_offset.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_toe_offset, "dui_toe_offset")
        Me.dui_toe_offset.Name = "dui_toe_offset"
        Me.dui_toe_offset.NumberOfSignificantDigits = 0
        Me.dui_toe_offset.PushButtonImage = CType(resources.GetObject("dui_toe_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_toe_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.Zero
        '
        'lbl_toe_offset
        '
        resources.ApplyResources(Me.lbl_toe_offset, "lbl_toe_offset")
        Me.lbl_toe_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_toe_offset.Name = "lbl_toe_offset"
        '
        'lbl_collar_offset
        '
        resources.ApplyResources(Me.lbl_collar_offset, "lbl_collar_offset")
        Me.lbl_collar_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_collar_offset.Name = "lbl_collar_offset"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'cb_show_ring_outline
        '
        Me.cb_show_ring_outline.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_show_ring_outline, "cb_show_ring_outline")
        Me.cb_show_ring_outline.Name = "cb_show_ring_outline"
        Me.cb_show_ring_outline.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'node_ring_outline
        '
        Me.node_ring_outline.Expanded = True
        Me.node_ring_outline.Name = "node_ring_outline"
        resources.ApplyResources(Me.node_ring_outline, "node_ring_outline")
        '
        'RingOutlineOverlayDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "RingOutlineOverlayDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tp_ring_outline.ResumeLayout(False)
        Me.tp_ring_outline.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tp_ring_outline As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_ring_outline As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_hole_charge As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_right_offset As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_right_offset As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_left_offset As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_left_offset As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_collar_offset As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_toe_offset As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_toe_offset As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_collar_offset As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_show_ring_outline As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents node_ring_outline As DevComponents.AdvTree.Node
    Friend WithEvents lbl_line_style As DevComponents.DotNetBar.LabelX
    Friend WithEvents lsp_outline_style As CalteNor.CustomLineStylePickerButton
    Friend WithEvents cbo_hole_charge As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_include_slot As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_include_slot As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lbl_mesh_type As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_wireframe_enable As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_wireframe_enable As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cbo_offset_mode As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_offset_mode As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_mesh_type As CalteNor.EnumerationComboBox
    Friend WithEvents cbo_intersection As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_intersection As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_stope_limit As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_stope_limit As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX

End Class
