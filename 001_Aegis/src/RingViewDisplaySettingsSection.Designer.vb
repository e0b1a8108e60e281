Imports System.ComponentModel
Imports Aegis.Extensions
Imports calmeZo.Utilities
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RingViewDisplaySettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

    <DebuggerNonUserCode()> _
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
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingViewDisplaySettingsSection))
        Dim rootColorTable15 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim itemColorTable15 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim linearGradientColorTable15 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.node_parent = New DevComponents.AdvTree.Node()
        Me.node_overlays = New DevComponents.AdvTree.Node()
        Me.tab_overlays = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Overlays = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.cbo_grid_type = New CalteNor.EnumerationComboBox()
        Me.lbl_grid = New DevComponents.DotNetBar.LabelX()
        Me.lbl_header_overlays = New DevComponents.DotNetBar.LabelX()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_Overlays.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        resources.ApplyResources(Me.tabs, "tabs")
        '
        '
        '
        me.tabs.ControlBox.Category = resources.GetString("me.tabs.ControlBox.Category")
        '
        '
        '
        me.tabs.ControlBox.CloseBox.Category = resources.GetString("me.tabs.ControlBox.CloseBox.Category")
        Me.tabs.ControlBox.CloseBox.CommandParameter = resources.GetObject("me.tabs.ControlBox.CloseBox.CommandParameter")
        me.tabs.ControlBox.CloseBox.Description = resources.GetString("me.tabs.ControlBox.CloseBox.Description")
        Me.tabs.ControlBox.CloseBox.Name = ""
        me.tabs.ControlBox.CloseBox.Tag = resources.GetObject("me.tabs.ControlBox.CloseBox.Tag")
        me.tabs.ControlBox.CloseBox.Text = resources.GetString("me.tabs.ControlBox.CloseBox.Text")
        me.tabs.ControlBox.CloseBox.Tooltip = resources.GetString("me.tabs.ControlBox.CloseBox.Tooltip")
        Me.tabs.ControlBox.CommandParameter = resources.GetObject("me.tabs.ControlBox.CommandParameter")
        me.tabs.ControlBox.Description = resources.GetString("me.tabs.ControlBox.Description")
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("me.tabs.ControlBox.MenuBox.Category")
        Me.tabs.ControlBox.MenuBox.CommandParameter = resources.GetObject("me.tabs.ControlBox.MenuBox.CommandParameter")
        me.tabs.ControlBox.MenuBox.Description = resources.GetString("me.tabs.ControlBox.MenuBox.Description")
        Me.tabs.ControlBox.MenuBox.Name = ""
        me.tabs.ControlBox.MenuBox.Tag = resources.GetObject("me.tabs.ControlBox.MenuBox.Tag")
        me.tabs.ControlBox.MenuBox.Text = resources.GetString("me.tabs.ControlBox.MenuBox.Text")
        me.tabs.ControlBox.MenuBox.Tooltip = resources.GetString("me.tabs.ControlBox.MenuBox.Tooltip")
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        me.tabs.ControlBox.Tag = resources.GetObject("me.tabs.ControlBox.Tag")
        me.tabs.ControlBox.Text = resources.GetString("me.tabs.ControlBox.Text")
        me.tabs.ControlBox.Tooltip = resources.GetString("me.tabs.ControlBox.Tooltip")
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Overlays)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_overlays})
        '
        'tree
        '
        resources.ApplyResources(Me.tree, "tree")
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
        Me.node_parent.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_overlays})
        resources.ApplyResources(Me.node_parent, "node_parent")
        '
        'node_overlays
        '
        Me.node_overlays.Expanded = True
        Me.node_overlays.Name = "node_overlays"
        resources.ApplyResources(Me.node_overlays, "node_overlays")
        '
        'tab_overlays
        '
        Me.tab_overlays.AttachedControl = Me.SuperTabControlPanel_Overlays
        resources.ApplyResources(Me.tab_overlays, "tab_overlays")
        Me.tab_overlays.GlobalItem = False
        Me.tab_overlays.Name = "tab_overlays"
        '
        'SuperTabControlPanel_Overlays
        '
        resources.ApplyResources(Me.SuperTabControlPanel_Overlays, "SuperTabControlPanel_Overlays")
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.cbo_grid_type)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.lbl_grid)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.lbl_header_overlays)
        Me.SuperTabControlPanel_Overlays.Name = "SuperTabControlPanel_Overlays"
        linearGradientColorTable15.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        itemColorTable15.Background = linearGradientColorTable15
        rootColorTable15.Default = itemColorTable15
        Me.SuperTabControlPanel_Overlays.PanelColor = rootColorTable15
        Me.SuperTabControlPanel_Overlays.TabItem = Me.tab_overlays
        '
        'cbo_grid_type
        '
        resources.ApplyResources(Me.cbo_grid_type, "cbo_grid_type")
        Me.cbo_grid_type.DisplayMember = "Display"
        Me.cbo_grid_type.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_grid_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_grid_type.ExcludedEnums = Nothing
        Me.cbo_grid_type.FormattingEnabled = True
        Me.cbo_grid_type.Name = "cbo_grid_type"
        Me.cbo_grid_type.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'lbl_grid
        '
        resources.ApplyResources(Me.lbl_grid, "lbl_grid")
        '
        '
        '
        Me.lbl_grid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_grid.Name = "lbl_grid"
        '
        'lbl_header_overlays
        '
        resources.ApplyResources(Me.lbl_header_overlays, "lbl_header_overlays")
        '
        '
        '
        Me.lbl_header_overlays.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_header_overlays.Name = "lbl_header_overlays"
        '
        'RingViewDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "RingViewDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_Overlays.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents node_parent As DevComponents.AdvTree.Node
    Friend WithEvents node_overlays As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_Overlays As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents lbl_header_overlays As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_overlays As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents lbl_grid As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_grid_type As CalteNor.EnumerationComboBox
End Class
