<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlastManagementRingViewSettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlastManagementRingViewSettingsSection))
        Dim SuperTabPanelColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim TextStyle5 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Me.node_parent = New DevComponents.AdvTree.Node()
        Me.node_general = New DevComponents.AdvTree.Node()
        Me.node_charge_markers = New DevComponents.AdvTree.Node()
        Me.node_hole_labels = New DevComponents.AdvTree.Node()
        Me.tab_general = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_general = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_grid_show = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.chk_scale = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.lbl_minor_grid_lines = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.tab_charge_markers = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_charge_markers = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.cp_unavailable_charges = New CalteNor.CustomColorPickerButton()
        Me.lbl_blast_unassigned_charges = New DevComponents.DotNetBar.LabelX()
        Me.cp_unassigned_charges = New CalteNor.CustomColorPickerButton()
        Me.lbl_blast_unavailable_charges = New DevComponents.DotNetBar.LabelX()
        Me.cbo_charge_color_mode = New CalteNor.EnumerationComboBox()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.tab_hole_labels = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_hole_labels = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_show_hole_ids = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ts_ids = New CalteNor.CustomTextStylePickerButton()
        Me.LabelX26 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_general.SuspendLayout()
        Me.SuperTabControlPanel_charge_markers.SuspendLayout()
        Me.SuperTabControlPanel_hole_labels.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        '
        '
        '
        Me.tabs.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_charge_markers)
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_hole_labels)
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_general)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_general, Me.tab_charge_markers, Me.tab_hole_labels})
        '
        'tree
        '
        '
        '
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_parent})
        '
        'node_parent
        '
        Me.node_parent.Expanded = True
        Me.node_parent.Name = "node_parent"
        Me.node_parent.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_general, Me.node_charge_markers, Me.node_hole_labels})
        resources.ApplyResources(Me.node_parent, "node_parent")
        '
        'node_general
        '
        Me.node_general.Expanded = True
        Me.node_general.Name = "node_general"
        resources.ApplyResources(Me.node_general, "node_general")
        '
        'node_charge_markers
        '
        Me.node_charge_markers.Expanded = True
        Me.node_charge_markers.Name = "node_charge_markers"
        resources.ApplyResources(Me.node_charge_markers, "node_charge_markers")
        '
        'node_hole_labels
        '
        Me.node_hole_labels.Expanded = True
        Me.node_hole_labels.Name = "node_hole_labels"
        resources.ApplyResources(Me.node_hole_labels, "node_hole_labels")
        '
        'tab_general
        '
        Me.tab_general.AttachedControl = Me.SuperTabControlPanel_general
        Me.tab_general.GlobalItem = False
        Me.tab_general.Name = "tab_general"
        resources.ApplyResources(Me.tab_general, "tab_general")
        '
        'SuperTabControlPanel_general
        '
        resources.ApplyResources(Me.SuperTabControlPanel_general, "SuperTabControlPanel_general")
        Me.SuperTabControlPanel_general.Controls.Add(Me.chk_grid_show)
        Me.SuperTabControlPanel_general.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel_general.Controls.Add(Me.chk_scale)
        Me.SuperTabControlPanel_general.Controls.Add(Me.lbl_minor_grid_lines)
        Me.SuperTabControlPanel_general.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel_general.Name = "SuperTabControlPanel_general"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.SuperTabControlPanel_general.PanelColor = SuperTabPanelColorTable1
        Me.SuperTabControlPanel_general.TabItem = Me.tab_general
        '
        'chk_grid_show
        '
        '
        '
        '
        Me.chk_grid_show.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_grid_show, "chk_grid_show")
        Me.chk_grid_show.Name = "chk_grid_show"
        Me.chk_grid_show.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'chk_scale
        '
        '
        '
        '
        Me.chk_scale.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_scale, "chk_scale")
        Me.chk_scale.Name = "chk_scale"
        Me.chk_scale.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_minor_grid_lines
        '
        '
        '
        '
        Me.lbl_minor_grid_lines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_minor_grid_lines, "lbl_minor_grid_lines")
        Me.lbl_minor_grid_lines.Name = "lbl_minor_grid_lines"
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'tab_charge_markers
        '
        Me.tab_charge_markers.AttachedControl = Me.SuperTabControlPanel_charge_markers
        Me.tab_charge_markers.GlobalItem = False
        Me.tab_charge_markers.Name = "tab_charge_markers"
        resources.ApplyResources(Me.tab_charge_markers, "tab_charge_markers")
        '
        'SuperTabControlPanel_charge_markers
        '
        Me.SuperTabControlPanel_charge_markers.Controls.Add(Me.cp_unavailable_charges)
        Me.SuperTabControlPanel_charge_markers.Controls.Add(Me.lbl_blast_unassigned_charges)
        Me.SuperTabControlPanel_charge_markers.Controls.Add(Me.cp_unassigned_charges)
        Me.SuperTabControlPanel_charge_markers.Controls.Add(Me.lbl_blast_unavailable_charges)
        Me.SuperTabControlPanel_charge_markers.Controls.Add(Me.cbo_charge_color_mode)
        Me.SuperTabControlPanel_charge_markers.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel_charge_markers.Controls.Add(Me.LabelX2)
        resources.ApplyResources(Me.SuperTabControlPanel_charge_markers, "SuperTabControlPanel_charge_markers")
        Me.SuperTabControlPanel_charge_markers.Name = "SuperTabControlPanel_charge_markers"
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable2.Background = SuperTabLinearGradientColorTable2
        SuperTabPanelColorTable2.Default = SuperTabPanelItemColorTable2
        Me.SuperTabControlPanel_charge_markers.PanelColor = SuperTabPanelColorTable2
        Me.SuperTabControlPanel_charge_markers.TabItem = Me.tab_charge_markers
        '
        'cp_unavailable_charges
        '
        Me.cp_unavailable_charges.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cp_unavailable_charges.AllowNoColor = True
        Me.cp_unavailable_charges.AutoExpandOnClick = True
        Me.cp_unavailable_charges.ColorIndicatorPadding = 2
        Me.cp_unavailable_charges.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.cp_unavailable_charges.Image = CType(resources.GetObject("cp_unavailable_charges.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cp_unavailable_charges, "cp_unavailable_charges")
        Me.cp_unavailable_charges.Name = "cp_unavailable_charges"
        Me.cp_unavailable_charges.SelectedColor = System.Drawing.Color.Transparent
        Me.cp_unavailable_charges.ShowTransparencyOptions = True
        Me.cp_unavailable_charges.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_blast_unassigned_charges
        '
        '
        '
        '
        Me.lbl_blast_unassigned_charges.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_blast_unassigned_charges, "lbl_blast_unassigned_charges")
        Me.lbl_blast_unassigned_charges.Name = "lbl_blast_unassigned_charges"
        '
        'cp_unassigned_charges
        '
        Me.cp_unassigned_charges.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cp_unassigned_charges.AllowNoColor = True
        Me.cp_unassigned_charges.AutoExpandOnClick = True
        Me.cp_unassigned_charges.ColorIndicatorPadding = 2
        Me.cp_unassigned_charges.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.cp_unassigned_charges.Image = CType(resources.GetObject("cp_unassigned_charges.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cp_unassigned_charges, "cp_unassigned_charges")
        Me.cp_unassigned_charges.Name = "cp_unassigned_charges"
        Me.cp_unassigned_charges.SelectedColor = System.Drawing.Color.Transparent
        Me.cp_unassigned_charges.ShowTransparencyOptions = True
        Me.cp_unassigned_charges.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_blast_unavailable_charges
        '
        '
        '
        '
        Me.lbl_blast_unavailable_charges.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_blast_unavailable_charges, "lbl_blast_unavailable_charges")
        Me.lbl_blast_unavailable_charges.Name = "lbl_blast_unavailable_charges"
        '
        'cbo_charge_color_mode
        '
        Me.cbo_charge_color_mode.DisplayMember = "Text"
        Me.cbo_charge_color_mode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_charge_color_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_charge_color_mode.DropDownWidth = 153
        Me.cbo_charge_color_mode.ExcludedEnums = Nothing
        Me.cbo_charge_color_mode.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_charge_color_mode, "cbo_charge_color_mode")
        Me.cbo_charge_color_mode.Name = "cbo_charge_color_mode"
        Me.cbo_charge_color_mode.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'tab_hole_labels
        '
        Me.tab_hole_labels.AttachedControl = Me.SuperTabControlPanel_hole_labels
        Me.tab_hole_labels.GlobalItem = False
        Me.tab_hole_labels.Name = "tab_hole_labels"
        resources.ApplyResources(Me.tab_hole_labels, "tab_hole_labels")
        '
        'SuperTabControlPanel_hole_labels
        '
        Me.SuperTabControlPanel_hole_labels.Controls.Add(Me.chk_show_hole_ids)
        Me.SuperTabControlPanel_hole_labels.Controls.Add(Me.ts_ids)
        Me.SuperTabControlPanel_hole_labels.Controls.Add(Me.LabelX26)
        Me.SuperTabControlPanel_hole_labels.Controls.Add(Me.LabelX12)
        Me.SuperTabControlPanel_hole_labels.Controls.Add(Me.LabelX9)
        resources.ApplyResources(Me.SuperTabControlPanel_hole_labels, "SuperTabControlPanel_hole_labels")
        Me.SuperTabControlPanel_hole_labels.Name = "SuperTabControlPanel_hole_labels"
        SuperTabLinearGradientColorTable3.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable3.Background = SuperTabLinearGradientColorTable3
        SuperTabPanelColorTable3.Default = SuperTabPanelItemColorTable3
        Me.SuperTabControlPanel_hole_labels.PanelColor = SuperTabPanelColorTable3
        Me.SuperTabControlPanel_hole_labels.TabItem = Me.tab_hole_labels
        '
        'chk_show_hole_ids
        '
        '
        '
        '
        Me.chk_show_hole_ids.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_show_hole_ids, "chk_show_hole_ids")
        Me.chk_show_hole_ids.Name = "chk_show_hole_ids"
        Me.chk_show_hole_ids.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ts_ids
        '
        Me.ts_ids.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ts_ids.ColorIndicatorPadding = 4
        Me.ts_ids.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ts_ids.Image = CType(resources.GetObject("ts_ids.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ts_ids, "ts_ids")
        Me.ts_ids.Name = "ts_ids"
        TextStyle5.FontSize = 12.0!
        TextStyle5.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle5.TextColor = System.Drawing.Color.Black
        TextStyle5.TextFont = New System.Drawing.Font("Consolas", 12.0!)
        Me.ts_ids.SelectedTextStyle = TextStyle5
        Me.ts_ids.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX26
        '
        '
        '
        '
        Me.LabelX26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX26, "LabelX26")
        Me.LabelX26.Name = "LabelX26"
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
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.Name = "LabelX9"
        '
        'BlastManagementRingViewSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "BlastManagementRingViewSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_general.ResumeLayout(False)
        Me.SuperTabControlPanel_charge_markers.ResumeLayout(False)
        Me.SuperTabControlPanel_hole_labels.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents node_parent As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_general As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_general As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_general As DevComponents.AdvTree.Node
    Friend WithEvents node_charge_markers As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_hole_labels As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_hole_labels As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel_charge_markers As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_charge_markers As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_hole_labels As DevComponents.AdvTree.Node
    Friend WithEvents chk_grid_show As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_scale As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lbl_minor_grid_lines As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_charge_color_mode As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cp_unassigned_charges As CalteNor.CustomColorPickerButton
    Friend WithEvents lbl_blast_unavailable_charges As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_hole_ids As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ts_ids As CalteNor.CustomTextStylePickerButton
    Friend WithEvents LabelX26 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cp_unavailable_charges As CalteNor.CustomColorPickerButton
    Friend WithEvents lbl_blast_unassigned_charges As DevComponents.DotNetBar.LabelX

End Class
