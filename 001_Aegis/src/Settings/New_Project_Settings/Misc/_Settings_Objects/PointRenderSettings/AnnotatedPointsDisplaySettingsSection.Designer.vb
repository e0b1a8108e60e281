Imports System.ComponentModel

Namespace Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AnnotatedPointsDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()>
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
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(AnnotatedPointsDisplaySettingsSection))
        Dim SuperTabPanelColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.node_parent = New DevComponents.AdvTree.Node()
        Me.tab_grid = New DevComponents.DotNetBar.SuperTabItem()
        Me.tab_grid_panel = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.dui_distance = New CalteNor.DoubleUnitInput3()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PointConditionalStyleGrid1 = New Aegis.Controls.XtraGrid.PointConditionalStyleGrid()
        Me.label_axis_panel_title = New DevComponents.DotNetBar.LabelX()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_grid_panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        resources.ApplyResources(Me.tabs, "tabs")
        '
        '
        '
        Me.tabs.ControlBox.Category = resources.GetString("tabs.ControlBox.Category")
        '
        'tabs.ControlBox.CloseBox
        '
        Me.tabs.ControlBox.CloseBox.Category = resources.GetString("tabs.ControlBox.CloseBox.Category")
        Me.tabs.ControlBox.CloseBox.CommandParameter = resources.GetObject("tabs.ControlBox.CloseBox.CommandParameter")
        Me.tabs.ControlBox.CloseBox.Description = resources.GetString("tabs.ControlBox.CloseBox.Description")
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.CloseBox.Tag = resources.GetObject("tabs.ControlBox.CloseBox.Tag")
        Me.tabs.ControlBox.CloseBox.Text = resources.GetString("tabs.ControlBox.CloseBox.Text")
        Me.tabs.ControlBox.CloseBox.Tooltip = resources.GetString("tabs.ControlBox.CloseBox.Tooltip")
        Me.tabs.ControlBox.CommandParameter = resources.GetObject("tabs.ControlBox.CommandParameter")
        Me.tabs.ControlBox.Description = resources.GetString("tabs.ControlBox.Description")
        '
        'tabs.ControlBox.MenuBox
        '
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("tabs.ControlBox.MenuBox.Category")
        Me.tabs.ControlBox.MenuBox.CommandParameter = resources.GetObject("tabs.ControlBox.MenuBox.CommandParameter")
        Me.tabs.ControlBox.MenuBox.Description = resources.GetString("tabs.ControlBox.MenuBox.Description")
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Tag = resources.GetObject("tabs.ControlBox.MenuBox.Tag")
        Me.tabs.ControlBox.MenuBox.Text = resources.GetString("tabs.ControlBox.MenuBox.Text")
        Me.tabs.ControlBox.MenuBox.Tooltip = resources.GetString("tabs.ControlBox.MenuBox.Tooltip")
        '
        'tabs.ControlBox
        '
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.ControlBox.Tag = resources.GetObject("tabs.ControlBox.Tag")
        Me.tabs.ControlBox.Text = resources.GetString("tabs.ControlBox.Text")
        Me.tabs.ControlBox.Tooltip = resources.GetString("tabs.ControlBox.Tooltip")
        Me.tabs.Controls.Add(Me.tab_grid_panel)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_grid})
        '
        'tree
        '
        resources.ApplyResources(Me.tree, "tree")
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'tree.Nodes
        '
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_parent})
        '
        'node_parent
        '
        Me.node_parent.Name = "node_parent"
        resources.ApplyResources(Me.node_parent, "node_parent")
        '
        'tab_grid
        '
        Me.tab_grid.AttachedControl = Me.tab_grid_panel
        resources.ApplyResources(Me.tab_grid, "tab_grid")
        Me.tab_grid.GlobalItem = False
        Me.tab_grid.Name = "tab_grid"
        '
        'tab_grid_panel
        '
        resources.ApplyResources(Me.tab_grid_panel, "tab_grid_panel")
        Me.tab_grid_panel.Controls.Add(Me.LabelX2)
        Me.tab_grid_panel.Controls.Add(Me.dui_distance)
        Me.tab_grid_panel.Controls.Add(Me.LabelX1)
        Me.tab_grid_panel.Controls.Add(Me.PointConditionalStyleGrid1)
        Me.tab_grid_panel.Controls.Add(Me.label_axis_panel_title)
        Me.tab_grid_panel.Name = "tab_grid_panel"
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable2.Background = SuperTabLinearGradientColorTable2
        SuperTabPanelColorTable2.Default = SuperTabPanelItemColorTable2
        Me.tab_grid_panel.PanelColor = SuperTabPanelColorTable2
        Me.tab_grid_panel.TabItem = Me.tab_grid
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.WordWrap = True
        '
        'dui_distance
        '
        resources.ApplyResources(Me.dui_distance, "dui_distance")
        Me.dui_distance.BackColor = System.Drawing.Color.Transparent
        Me.dui_distance.BaseValue = 0.1R
        Me.dui_distance.DisplayValue = 0.1R
        Me.dui_distance.IsInputReadOnly = False
        Me.dui_distance.MinBaseValue = 0.1R
        Me.dui_distance.Name = "dui_distance"
        Me.dui_distance.PushButtonImage = CType(resources.GetObject("dui_distance.PushButtonImage"), System.Drawing.Image)
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'PointConditionalStyleGrid1
        '
        resources.ApplyResources(Me.PointConditionalStyleGrid1, "PointConditionalStyleGrid1")
        Me.PointConditionalStyleGrid1.Name = "PointConditionalStyleGrid1"
        '
        'label_axis_panel_title
        '
        resources.ApplyResources(Me.label_axis_panel_title, "label_axis_panel_title")
        Me.label_axis_panel_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.label_axis_panel_title.FontBold = True
        Me.label_axis_panel_title.Name = "label_axis_panel_title"
        '
        'AnnotatedPointsDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "AnnotatedPointsDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_grid_panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents node_parent As DevComponents.AdvTree.Node
    Friend WithEvents tab_grid_panel As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_grid As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents label_axis_panel_title As DevComponents.DotNetBar.LabelX
    Friend WithEvents PointConditionalStyleGrid1 As Aegis.Controls.XtraGrid.PointConditionalStyleGrid
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_distance As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX

End Class
End Namespace
