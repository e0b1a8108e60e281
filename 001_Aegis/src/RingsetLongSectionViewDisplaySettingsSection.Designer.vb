Imports System.ComponentModel
Imports DevComponents.Editors
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports calmeZo.GlobalResources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RingsetLongSectionViewDisplaySettingsSection
  Inherits Aegis.AbstractTreeBasedOptionsSection

  'UserControl 重写 Dispose，以清理组件列表。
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

  'Windows 窗体设计器所必需的
  Private components As System.ComponentModel.IContainer

  '注意: 以下过程是 Windows 窗体设计器所必需的
  '可以使用 Windows 窗体设计器修改它。  
  '不要使用代码编辑器修改它。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingsetLongSectionViewDisplaySettingsSection))
    Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
    Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
    Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
    Me.node_long_section = New DevComponents.AdvTree.Node()
    Me.node_overlays = New DevComponents.AdvTree.Node()
    Me.tab_overlays = New DevComponents.DotNetBar.SuperTabItem()
    Me.tab_panel_overlays = New DevComponents.DotNetBar.SuperTabControlPanel()
    Me.lbl_circle_panel_title = New DevComponents.DotNetBar.LabelX()
    Me.chk_show_overlay = New DevComponents.DotNetBar.Controls.CheckBoxX()
    Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
    CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabs.SuspendLayout()
    CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tab_panel_overlays.SuspendLayout()
    Me.SuspendLayout()
    '
    'tabs
    '
    Me.tabs.ControlBox.CloseBox.Name = ""
    Me.tabs.ControlBox.MenuBox.Name = ""
    Me.tabs.ControlBox.Name = ""
    Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
    Me.tabs.Controls.Add(Me.tab_panel_overlays)
    Me.tabs.SelectedTabIndex = 0
    Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_overlays})
    '
    'tree
    '
    Me.tree.BackgroundStyle.Class = "AdvTree"
    Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_long_section})
    '
    'node_long_section
    '
    Me.node_long_section.Expanded = True
    Me.node_long_section.Name = "node_long_section"
    Me.node_long_section.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_overlays})
    resources.ApplyResources(Me.node_long_section, "node_long_section")
    '
    'node_overlays
    '
    Me.node_overlays.Name = "node_overlays"
    resources.ApplyResources(Me.node_overlays, "node_overlays")
    '
    'tab_overlays
    '
    Me.tab_overlays.AttachedControl = Me.tab_panel_overlays
    Me.tab_overlays.GlobalItem = False
    Me.tab_overlays.Name = "tab_overlays"
    resources.ApplyResources(Me.tab_overlays, "tab_overlays")
    '
    'tab_panel_overlays
    '
    Me.tab_panel_overlays.Controls.Add(Me.lbl_circle_panel_title)
    Me.tab_panel_overlays.Controls.Add(Me.chk_show_overlay)
    Me.tab_panel_overlays.Controls.Add(Me.LabelX11)
    resources.ApplyResources(Me.tab_panel_overlays, "tab_panel_overlays")
    Me.tab_panel_overlays.Name = "tab_panel_overlays"
    SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
    SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
    SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
    Me.tab_panel_overlays.PanelColor = SuperTabPanelColorTable1
    Me.tab_panel_overlays.TabItem = Me.tab_overlays
    '
    'lbl_circle_panel_title
    '
    Me.lbl_circle_panel_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    resources.ApplyResources(Me.lbl_circle_panel_title, "lbl_circle_panel_title")
    Me.lbl_circle_panel_title.Name = "lbl_circle_panel_title"
    '
    'chk_show_overlay
    '
    Me.chk_show_overlay.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    resources.ApplyResources(Me.chk_show_overlay, "chk_show_overlay")
    Me.chk_show_overlay.Name = "chk_show_overlay"
    Me.chk_show_overlay.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    '
    'LabelX11
    '
    Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    resources.ApplyResources(Me.LabelX11, "LabelX11")
    Me.LabelX11.Name = "LabelX11"
    '
    'RingsetLongSectionViewDisplaySettingsSection
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Name = "RingsetLongSectionViewDisplaySettingsSection"
    CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabs.ResumeLayout(False)
    CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tab_panel_overlays.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents node_long_section As DevComponents.AdvTree.Node
  Friend WithEvents tab_panel_overlays As DevComponents.DotNetBar.SuperTabControlPanel
  Friend WithEvents tab_overlays As DevComponents.DotNetBar.SuperTabItem
  Friend WithEvents node_overlays As DevComponents.AdvTree.Node
  Friend WithEvents chk_show_overlay As DevComponents.DotNetBar.Controls.CheckBoxX
  Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_circle_panel_title As DevComponents.DotNetBar.LabelX
End Class
