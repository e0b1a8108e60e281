<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChargesGridSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChargesGridSettingsSection))
        Me.tab_ring_set = New DevComponents.DotNetBar.SuperTabItem()
        Me.node_root = New DevComponents.AdvTree.Node()
        Me.node_charges_grid_general = New DevComponents.AdvTree.Node()
        Me.SuperTabItem1 = New DevComponents.DotNetBar.SuperTabItem()
        Me.tab_general = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.lbl_grid = New DevComponents.DotNetBar.LabelX()
        Me.SuperTabItem2 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.tab_charges_grid_general = New DevComponents.DotNetBar.SuperTabItem()
        Me.supertab_charges_general = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_prompt_to_keep_manual_edits = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_units = New CalteNor.EnumerationComboBox()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_row_mode = New CalteNor.EnumerationComboBox()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.tab_columns = New DevComponents.DotNetBar.SuperTabItem()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_general.SuspendLayout()
        Me.supertab_charges_general.SuspendLayout()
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
        Me.tabs.Controls.Add(Me.supertab_charges_general)
        resources.ApplyResources(Me.tabs, "tabs")
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_charges_grid_general})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_root})
        '
        'tab_ring_set
        '
        Me.tab_ring_set.GlobalItem = False
        Me.tab_ring_set.Name = "tab_ring_set"
        resources.ApplyResources(Me.tab_ring_set, "tab_ring_set")
        '
        'node_root
        '
        Me.node_root.Expanded = True
        Me.node_root.Name = "node_root"
        Me.node_root.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_charges_grid_general})
        resources.ApplyResources(Me.node_root, "node_root")
        '
        'node_charges_grid_general
        '
        Me.node_charges_grid_general.Expanded = True
        Me.node_charges_grid_general.Name = "node_charges_grid_general"
        resources.ApplyResources(Me.node_charges_grid_general, "node_charges_grid_general")
        '
        'SuperTabItem1
        '
        Me.SuperTabItem1.AttachedControl = Me.tab_general
        Me.SuperTabItem1.GlobalItem = False
        Me.SuperTabItem1.Name = "SuperTabItem1"
        resources.ApplyResources(Me.SuperTabItem1, "SuperTabItem1")
        '
        'tab_general
        '
        Me.tab_general.Controls.Add(Me.lbl_grid)
        resources.ApplyResources(Me.tab_general, "tab_general")
        Me.tab_general.Name = "tab_general"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.tab_general.PanelColor = SuperTabPanelColorTable1
        Me.tab_general.TabItem = Me.SuperTabItem1
        '
        'lbl_grid
        '
        Me.lbl_grid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_grid, "lbl_grid")
        Me.lbl_grid.Name = "lbl_grid"
        '
        'SuperTabItem2
        '
        Me.SuperTabItem2.AttachedControl = Me.SuperTabControlPanel1
        Me.SuperTabItem2.GlobalItem = False
        Me.SuperTabItem2.Name = "SuperTabItem2"
        resources.ApplyResources(Me.SuperTabItem2, "SuperTabItem2")
        '
        'SuperTabControlPanel1
        '
        resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        Me.SuperTabControlPanel1.TabItem = Me.SuperTabItem2
        '
        'tab_charges_grid_general
        '
        Me.tab_charges_grid_general.AttachedControl = Me.supertab_charges_general
        Me.tab_charges_grid_general.GlobalItem = False
        Me.tab_charges_grid_general.Name = "tab_charges_grid_general"
        resources.ApplyResources(Me.tab_charges_grid_general, "tab_charges_grid_general")
        '
        'supertab_charges_general
        '
        Me.supertab_charges_general.Controls.Add(Me.chk_prompt_to_keep_manual_edits)
        Me.supertab_charges_general.Controls.Add(Me.LabelX1)
        Me.supertab_charges_general.Controls.Add(Me.cbo_units)
        Me.supertab_charges_general.Controls.Add(Me.LabelX6)
        Me.supertab_charges_general.Controls.Add(Me.LabelX5)
        Me.supertab_charges_general.Controls.Add(Me.cbo_row_mode)
        Me.supertab_charges_general.Controls.Add(Me.LabelX4)
        resources.ApplyResources(Me.supertab_charges_general, "supertab_charges_general")
        Me.supertab_charges_general.Name = "supertab_charges_general"
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable2.Background = SuperTabLinearGradientColorTable2
        SuperTabPanelColorTable2.Default = SuperTabPanelItemColorTable2
        Me.supertab_charges_general.PanelColor = SuperTabPanelColorTable2
        Me.supertab_charges_general.TabItem = Me.tab_charges_grid_general
        '
        'chk_prompt_to_keep_manual_edits
        '
        Me.chk_prompt_to_keep_manual_edits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_prompt_to_keep_manual_edits, "chk_prompt_to_keep_manual_edits")
        Me.chk_prompt_to_keep_manual_edits.Name = "chk_prompt_to_keep_manual_edits"
        Me.chk_prompt_to_keep_manual_edits.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'cbo_units
        '
        Me.cbo_units.DisplayMember = "Text"
        Me.cbo_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_units.ExcludedEnums = Nothing
        Me.cbo_units.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_units, "cbo_units")
        Me.cbo_units.Name = "cbo_units"
        Me.cbo_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'LabelX6
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        '
        'LabelX5
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        '
        'cbo_row_mode
        '
        Me.cbo_row_mode.DisplayMember = "Text"
        Me.cbo_row_mode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_row_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_row_mode.ExcludedEnums = Nothing
        Me.cbo_row_mode.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_row_mode, "cbo_row_mode")
        Me.cbo_row_mode.Name = "cbo_row_mode"
        Me.cbo_row_mode.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'tab_columns
        '
        Me.tab_columns.GlobalItem = False
        Me.tab_columns.Name = "tab_columns"
        resources.ApplyResources(Me.tab_columns, "tab_columns")
        '
        'ChargesGridSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "ChargesGridSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_general.ResumeLayout(False)
        Me.supertab_charges_general.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tab_ring_set As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_root As DevComponents.AdvTree.Node
    Friend WithEvents tab_general As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabItem1 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents lbl_grid As DevComponents.DotNetBar.LabelX
    Friend WithEvents supertab_charges_general As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_charges_grid_general As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabItem2 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents cbo_row_mode As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents node_charges_grid_general As DevComponents.AdvTree.Node
    Friend WithEvents tab_columns As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents cbo_units As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_prompt_to_keep_manual_edits As DevComponents.DotNetBar.Controls.CheckBoxX

End Class
