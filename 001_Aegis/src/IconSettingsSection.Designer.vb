<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class IconSettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Required designer variable.
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IconSettingsSection))
        Dim SuperTabColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabItemColorBackground1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.tab_mappings = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Overlays = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.lbl_info = New Aegis.NotificationLabel()
        Me.SvgMarkerGrid1 = New Aegis.SVGMarkerGrid()
        Me.lbl_header_overlays = New DevComponents.DotNetBar.LabelX()
        Me.node_parent = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_Overlays.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Overlays)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_mappings})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_parent})
        '
        'tab_mappings
        '
        Me.tab_mappings.AttachedControl = Me.SuperTabControlPanel_Overlays
        Me.tab_mappings.GlobalItem = False
        Me.tab_mappings.Name = "tab_mappings"
        resources.ApplyResources(Me.tab_mappings, "tab_mappings")
        '
        'SuperTabControlPanel_Overlays
        '
        resources.ApplyResources(Me.SuperTabControlPanel_Overlays, "SuperTabControlPanel_Overlays")
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.lbl_info)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.SvgMarkerGrid1)
        Me.SuperTabControlPanel_Overlays.Controls.Add(Me.lbl_header_overlays)
        Me.SuperTabControlPanel_Overlays.Name = "SuperTabControlPanel_Overlays"
        SuperTabItemColorBackground1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabItemColorTable1.Background = SuperTabItemColorBackground1
        SuperTabColorTable1.Default = SuperTabItemColorTable1
        Me.SuperTabControlPanel_Overlays.PanelColor = SuperTabColorTable1
        Me.SuperTabControlPanel_Overlays.TabItem = Me.tab_mappings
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
        'SvgMarkerGrid1
        '
        resources.ApplyResources(Me.SvgMarkerGrid1, "SvgMarkerGrid1")
        Me.SvgMarkerGrid1.Name = "SvgMarkerGrid1"
        '
        'lbl_header_overlays
        '
        Me.lbl_header_overlays.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_header_overlays, "lbl_header_overlays")
        Me.lbl_header_overlays.Name = "lbl_header_overlays"
        '
        'node_parent
        '
        Me.node_parent.Expanded = True
        Me.node_parent.Name = "node_parent"
        resources.ApplyResources(Me.node_parent, "node_parent")
        '
        'IconSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "IconSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_Overlays.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SuperTabControlPanel_Overlays As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SvgMarkerGrid1 As Aegis.SVGMarkerGrid
    Friend WithEvents lbl_header_overlays As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_mappings As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_parent As DevComponents.AdvTree.Node
    Friend WithEvents lbl_info As Aegis.NotificationLabel
End Class
