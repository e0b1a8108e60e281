<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlastPlanViewItemDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'User Control overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlastPlanViewItemDisplaySettingsSection))
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.node_parent = New DevComponents.AdvTree.Node()
        Me.node_overlays = New DevComponents.AdvTree.Node()
        Me.tab_overlays = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Overlays = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_grid_visible = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_Overlays.SuspendLayout()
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
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Overlays)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_overlays})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_parent})
        '
        'node_parent
        '
        Me.node_parent.Expanded = True
        Me.node_parent.Name = "node_parent"
        resources.ApplyResources(Me.node_parent, "node_parent")
        '
        'node_overlays
        '
        Me.node_overlays.Name = "node_overlays"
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
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.chk_grid_visible)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.LabelX10)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.LabelX11)
        Me.SuperTabControlPanel_Overlays.Name = "SuperTabControlPanel_Overlays"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.[Default] = SuperTabPanelItemColorTable1
        Me.SuperTabControlPanel_Overlays.PanelColor = SuperTabPanelColorTable1
        Me.SuperTabControlPanel_Overlays.TabItem = Me.tab_overlays
        '
        'chk_grid_visible
        '
        '
        '
        '
        Me.chk_grid_visible.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_grid_visible, "chk_grid_visible")
        Me.chk_grid_visible.Name = "chk_grid_visible"
        Me.chk_grid_visible.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX10
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        Me.LabelX10.Name = "LabelX10"
        '
        'LabelX11
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.Name = "LabelX11"
        '
        'BlastPlanViewItemDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "BlastPlanViewItemDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_Overlays.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents node_parent As DevComponents.AdvTree.Node
    Friend WithEvents node_overlays As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_Overlays As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_overlays As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents chk_grid_visible As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
End Class
