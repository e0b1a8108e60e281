<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrimingPointsGridSettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrimingPointsGridSettingsSection))
        Me.node_root = New DevComponents.AdvTree.Node()
        Me.node_general = New DevComponents.AdvTree.Node()
        Me.lbl_grid = New DevComponents.DotNetBar.LabelX()
        Me.tab_general = New DevComponents.DotNetBar.SuperTabItem()
        Me.supertabcontrolpanel_general = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_prompt_to_keep_manual_edits = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_units = New CalteNor.EnumerationComboBox()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_row_mode = New CalteNor.EnumerationComboBox()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.supertabcontrolpanel_general.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        '
        '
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
        Me.tabs.Controls.Add(Me.supertabcontrolpanel_general)
        resources.ApplyResources(Me.tabs, "tabs")
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_general})
        '
        'tree
        '
        '
        '
        '
        Me.tree.BackgroundStyle.Class = ""
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_root})
        '
        'node_root
        '
        Me.node_root.Expanded = True
        Me.node_root.Name = "node_root"
        Me.node_root.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_general})
        resources.ApplyResources(Me.node_root, "node_root")
        '
        'node_general
        '
        Me.node_general.Expanded = True
        Me.node_general.Name = "node_general"
        resources.ApplyResources(Me.node_general, "node_general")
        '
        'lbl_grid
        '
        '
        '
        '
        Me.lbl_grid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_grid, "lbl_grid")
        Me.lbl_grid.Name = "lbl_grid"
        '
        'tab_general
        '
        Me.tab_general.AttachedControl = Me.supertabcontrolpanel_general
        Me.tab_general.GlobalItem = False
        Me.tab_general.Name = "tab_general"
        resources.ApplyResources(Me.tab_general, "tab_general")
        '
        'supertabcontrolpanel_general
        '
        Me.supertabcontrolpanel_general.Controls.Add(Me.chk_prompt_to_keep_manual_edits)
        Me.supertabcontrolpanel_general.Controls.Add(Me.LabelX1)
        Me.supertabcontrolpanel_general.Controls.Add(Me.cbo_units)
        Me.supertabcontrolpanel_general.Controls.Add(Me.LabelX6)
        Me.supertabcontrolpanel_general.Controls.Add(Me.LabelX5)
        Me.supertabcontrolpanel_general.Controls.Add(Me.cbo_row_mode)
        Me.supertabcontrolpanel_general.Controls.Add(Me.LabelX4)
        resources.ApplyResources(Me.supertabcontrolpanel_general, "supertabcontrolpanel_general")
        Me.supertabcontrolpanel_general.Name = "supertabcontrolpanel_general"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.supertabcontrolpanel_general.PanelColor = SuperTabPanelColorTable1
        Me.supertabcontrolpanel_general.TabItem = Me.tab_general
        '
        'chk_prompt_to_keep_manual_edits
        '
        '
        '
        '
        Me.chk_prompt_to_keep_manual_edits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_prompt_to_keep_manual_edits, "chk_prompt_to_keep_manual_edits")
        Me.chk_prompt_to_keep_manual_edits.Name = "chk_prompt_to_keep_manual_edits"
        Me.chk_prompt_to_keep_manual_edits.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'cbo_units
        '
        Me.cbo_units.DisplayMember = ""
        Me.cbo_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_units.ExcludedEnums = Nothing
        Me.cbo_units.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_units, "cbo_units")
        Me.cbo_units.Name = "cbo_units"
        Me.cbo_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX6
        '
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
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
        'cbo_row_mode
        '
        Me.cbo_row_mode.DisplayMember = ""
        Me.cbo_row_mode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_row_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_row_mode.ExcludedEnums = Nothing
        Me.cbo_row_mode.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_row_mode, "cbo_row_mode")
        Me.cbo_row_mode.Name = "cbo_row_mode"
        Me.cbo_row_mode.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'PrimingPointsGridSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "PrimingPointsGridSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.supertabcontrolpanel_general.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents node_root As DevComponents.AdvTree.Node
    Friend WithEvents lbl_grid As DevComponents.DotNetBar.LabelX
    Friend WithEvents supertabcontrolpanel_general As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_general As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents cbo_row_mode As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents node_general As DevComponents.AdvTree.Node
    Friend WithEvents cbo_units As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_prompt_to_keep_manual_edits As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
