Namespace Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PolylineRenderSettingsDisplaySection
    Inherits AbstractTreeBasedOptionsSection

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PolylineRenderSettingsDisplaySection))
        Dim SuperTabColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.tab_polylines = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Polylines = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX0 = New DevComponents.DotNetBar.LabelX()
        Me.PolylineConditionalStyleGrid1 = New Aegis.Controls.XtraGrid.PolylineConditionalStyleGrid()
        Me.node_polylines = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_Polylines.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        resources.ApplyResources(Me.tabs, "tabs")
        '
        'tabs.ControlBox
        '
        Me.tabs.ControlBox.Category = resources.GetString("tabs.ControlBox.Category")
        Me.tabs.ControlBox.CloseBox.Category = resources.GetString("tabs.ControlBox.CloseBox.Category")
        Me.tabs.ControlBox.CloseBox.CommandParameter = resources.GetObject("tabs.ControlBox.CloseBox.CommandParameter")
        Me.tabs.ControlBox.CloseBox.Description = resources.GetString("tabs.ControlBox.CloseBox.Description")
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.CloseBox.Tag = resources.GetObject("tabs.ControlBox.CloseBox.Tag")
        Me.tabs.ControlBox.CloseBox.Text = resources.GetString("tabs.ControlBox.CloseBox.Text")
        Me.tabs.ControlBox.CloseBox.Tooltip = resources.GetString("tabs.ControlBox.CloseBox.Tooltip")
        Me.tabs.ControlBox.CommandParameter = resources.GetObject("tabs.ControlBox.CommandParameter")
        Me.tabs.ControlBox.Description = resources.GetString("tabs.ControlBox.Description")
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("tabs.ControlBox.MenuBox.Category")
        Me.tabs.ControlBox.MenuBox.CommandParameter = resources.GetObject("tabs.ControlBox.MenuBox.CommandParameter")
        Me.tabs.ControlBox.MenuBox.Description = resources.GetString("tabs.ControlBox.MenuBox.Description")
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Tag = resources.GetObject("tabs.ControlBox.MenuBox.Tag")
        Me.tabs.ControlBox.MenuBox.Text = resources.GetString("tabs.ControlBox.MenuBox.Text")
        Me.tabs.ControlBox.MenuBox.Tooltip = resources.GetString("tabs.ControlBox.MenuBox.Tooltip")
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.ControlBox.Tag = resources.GetObject("tabs.ControlBox.Tag")
        Me.tabs.ControlBox.Text = resources.GetString("tabs.ControlBox.Text")
        Me.tabs.ControlBox.Tooltip = resources.GetString("tabs.ControlBox.Tooltip")
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Polylines)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_polylines})
        '
        'tree
        '
        resources.ApplyResources(Me.tree, "tree")
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_polylines})
        '
        'tab_polylines
        '
        Me.tab_polylines.AttachedControl = Me.SuperTabControlPanel_Polylines
        resources.ApplyResources(Me.tab_polylines, "tab_polylines")
        Me.tab_polylines.GlobalItem = False
        Me.tab_polylines.Name = "tab_polylines"
        '
        'SuperTabControlPanel_Polylines
        '
        resources.ApplyResources(Me.SuperTabControlPanel_Polylines, "SuperTabControlPanel_Polylines")
        Me.SuperTabControlPanel_Polylines.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel_Polylines.Controls.Add(Me.LabelX0)
        Me.SuperTabControlPanel_Polylines.Controls.Add(Me.PolylineConditionalStyleGrid1)
        Me.SuperTabControlPanel_Polylines.Name = "SuperTabControlPanel_Polylines"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabColorTable1.Default = SuperTabItemColorTable1
        Me.SuperTabControlPanel_Polylines.PanelColor = SuperTabColorTable1
        Me.SuperTabControlPanel_Polylines.TabItem = Me.tab_polylines
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'LabelX0
        '
        resources.ApplyResources(Me.LabelX0, "LabelX0")
        '
        '
        '
        Me.LabelX0.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX0.Name = "LabelX0"
        '
        'PolylineConditionalStyleGrid1
        '
        resources.ApplyResources(Me.PolylineConditionalStyleGrid1, "PolylineConditionalStyleGrid1")
        Me.PolylineConditionalStyleGrid1.Name = "PolylineConditionalStyleGrid1"
        '
        'node_polylines
        '
        Me.node_polylines.Name = "node_polylines"
        resources.ApplyResources(Me.node_polylines, "node_polylines")
        '
        'PolylineRenderSettingsDisplaySection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "PolylineRenderSettingsDisplaySection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_Polylines.ResumeLayout(False)
        Me.SuperTabControlPanel_Polylines.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SuperTabControlPanel_Polylines As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_polylines As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents PolylineConditionalStyleGrid1 As Aegis.Controls.XtraGrid.PolylineConditionalStyleGrid
    Friend WithEvents node_polylines As DevComponents.AdvTree.Node
    Friend WithEvents LabelX0 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
End Namespace
