Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports CalteNor.AwesomeGridEnumerations

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HoleGridSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim PanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim PanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim PanelLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HoleGridSettingsSection))
        Me.tab_hole_grid_general = New SuperTabItem()
        Me.supertab_hole_general = New SuperTabControlPanel()
        Me.chk_prompt_to_keep_manual_edits = New CheckBoxX()
        Me.LabelX1 = New LabelX()
        Me.cbo_units = New CalteNor.EnumerationComboBox()
        Me.LabelX6 = New LabelX()
        Me.LabelX5 = New LabelX()
        Me.node_root = New Node()
        Me.node_hole_grid_general = New Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.supertab_hole_general.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.Add(Me.supertab_hole_general)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_hole_grid_general})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TextBoxBorder"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_root})
        '
        'tab_hole_grid_general
        '
        Me.tab_hole_grid_general.AttachedControl = Me.supertab_hole_general
        Me.tab_hole_grid_general.GlobalItem = False
        Me.tab_hole_grid_general.Name = "tab_hole_grid_general"
        resources.ApplyResources(Me.tab_hole_grid_general, "tab_hole_grid_general")
        '
        'supertab_hole_general
        '
        Me.supertab_hole_general.Controls.Add(Me.chk_prompt_to_keep_manual_edits)
        Me.supertab_hole_general.Controls.Add(Me.LabelX1)
        Me.supertab_hole_general.Controls.Add(Me.cbo_units)
        Me.supertab_hole_general.Controls.Add(Me.LabelX6)
        Me.supertab_hole_general.Controls.Add(Me.LabelX5)
        resources.ApplyResources(Me.supertab_hole_general, "supertab_hole_general")
        Me.supertab_hole_general.Name = "supertab_hole_general"
        PanelLinearGradientColorTable1.Colors = New System.Drawing.Color() {Global.System.Drawing.Color.Transparent}
        PanelItemColorTable1.Background = PanelLinearGradientColorTable1
        PanelColorTable1.Default = PanelItemColorTable1
        Me.supertab_hole_general.PanelColor = PanelColorTable1
        Me.supertab_hole_general.TabItem = Me.tab_hole_grid_general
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
        Me.cbo_units.DisplayMember = "Text"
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
        'node_root
        '
        Me.node_root.Expanded = True
        Me.node_root.Name = "node_root"
        Me.node_root.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_hole_grid_general})
        resources.ApplyResources(node_root, "node_root")
        '
        'node_hole_grid_general
        '
        Me.node_hole_grid_general.Expanded = True
        Me.node_hole_grid_general.Name = "node_hole_grid_general"
        resources.ApplyResources(node_hole_grid_general, "node_hole_grid_general")
        '
        'Me
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "HoleGridSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.supertab_hole_general.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents supertab_hole_general As SuperTabControlPanel
    Friend WithEvents chk_prompt_to_keep_manual_edits As CheckBoxX
    Friend WithEvents LabelX1 As LabelX
    Friend WithEvents cbo_units As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX6 As LabelX
    Friend WithEvents LabelX5 As LabelX
    Friend WithEvents tab_hole_grid_general As SuperTabItem
    Friend WithEvents node_root As DevComponents.AdvTree.Node
    Friend WithEvents node_hole_grid_general As DevComponents.AdvTree.Node

End Class
