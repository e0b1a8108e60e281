Imports DevComponents.AdvTree, DevComponents.DotNetBar
Imports System.Windows.Forms
Imports calmeZo.Aegis.UI
Imports System.Drawing, System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RemoteDrillingSettingsSection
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RemoteDrillingSettingsSection))
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.node_parent = New DevComponents.AdvTree.Node()
        Me.tab_overlays = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Overlays = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.lbl_info = New Aegis.NotificationLabel()
        Me.RemoteDrillingGrid1 = New Aegis.RemoteDrillingGrid()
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
        Me.tabs.ControlBox.Category = resources.GetString("tabs.ControlBox.Category")
        Me.tabs.ControlBox.CloseBox.Category = resources.GetString("tabs.ControlBox.CloseBox.Category")
        '
        'tabs.ControlBox.CloseBox
        '
        Me.tabs.ControlBox.CloseBox.Description = resources.GetString("tabs.ControlBox.CloseBox.Description")
        Me.tabs.ControlBox.CloseBox.Name = ""
        '
        'tabs.ControlBox
        '
        Me.tabs.ControlBox.Description = resources.GetString("tabs.ControlBox.Description")
        '
        'tabs.ControlBox.MenuBox
        '
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("tabs.ControlBox.MenuBox.Category")
        Me.tabs.ControlBox.MenuBox.Description = resources.GetString("tabs.ControlBox.MenuBox.Description")
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        '
        'tabs.Panel
        '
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
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.lbl_info)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.RemoteDrillingGrid1)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.lbl_grid)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.lbl_header_overlays)
        Me.SuperTabControlPanel_Overlays.Name = "SuperTabControlPanel_Overlays"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.SuperTabControlPanel_Overlays.PanelColor = SuperTabPanelColorTable1
        Me.SuperTabControlPanel_Overlays.TabItem = Me.tab_overlays
        '
        'lbl_info
        '
        Me.lbl_info.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl_info, "lbl_info")
        Me.lbl_info.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.lbl_info.Image = Aegis.NotificationLabel.ImageType.Information
        Me.lbl_info.ImageSizing = Aegis.NotificationLabel.ImageSize.Small
        Me.lbl_info.ImageTextSpacing = 15
        Me.lbl_info.Name = "lbl_info"
        '
        'RemoteDrillingGrid1
        '
        Me.RemoteDrillingGrid1.GlobalSettings = Nothing
        resources.ApplyResources(Me.RemoteDrillingGrid1, "RemoteDrillingGrid1")
        Me.RemoteDrillingGrid1.Name = "RemoteDrillingGrid1"
        '
        'lbl_grid
        '
        Me.lbl_grid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_grid, "lbl_grid")
        Me.lbl_grid.Name = "lbl_grid"
        '
        'lbl_header_overlays
        '
        Me.lbl_header_overlays.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_header_overlays, "lbl_header_overlays")
        Me.lbl_header_overlays.Name = "lbl_header_overlays"
        '
        'RemoteDrillingSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "RemoteDrillingSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_Overlays.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents node_parent As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_Overlays As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents lbl_header_overlays As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_overlays As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents lbl_grid As DevComponents.DotNetBar.LabelX
    Friend WithEvents RemoteDrillingGrid1 As RemoteDrillingGrid
    Friend WithEvents lbl_info As Aegis.NotificationLabel
End Class
