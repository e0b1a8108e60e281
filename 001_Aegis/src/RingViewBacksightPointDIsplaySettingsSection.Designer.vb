<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RingViewBacksightPointDIsplaySettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingViewBacksightPointDIsplaySettingsSection))
        Me.tab_backsight_points = New DevComponents.DotNetBar.SuperTabItem()
        Me.panel_backsight_points = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.checkbox_hole_prediction_lines = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.checkbox_backsight_points = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.node_backsight_points = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_backsight_points.SuspendLayout()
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
        Me.tabs.Controls.Add(Me.panel_backsight_points)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_backsight_points})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_backsight_points})
        '
        'tab_backsight_points
        '
        Me.tab_backsight_points.AttachedControl = Me.panel_backsight_points
        Me.tab_backsight_points.GlobalItem = False
        Me.tab_backsight_points.Name = "tab_backsight_points"
        resources.ApplyResources(Me.tab_backsight_points, "tab_backsight_points")
        '
        'panel_backsight_points
        '
        Me.panel_backsight_points.Controls.Add(Me.checkbox_hole_prediction_lines)
        Me.panel_backsight_points.Controls.Add(Me.LabelX2)
        Me.panel_backsight_points.Controls.Add(Me.LabelX3)
        Me.panel_backsight_points.Controls.Add(Me.checkbox_backsight_points)
        Me.panel_backsight_points.Controls.Add(Me.LabelX1)
        resources.ApplyResources(Me.panel_backsight_points, "panel_backsight_points")
        Me.panel_backsight_points.Name = "panel_backsight_points"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.panel_backsight_points.PanelColor = SuperTabPanelColorTable1
        Me.panel_backsight_points.TabItem = Me.tab_backsight_points
        '
        'checkbox_hole_prediction_lines
        '
        Me.checkbox_hole_prediction_lines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.checkbox_hole_prediction_lines, "checkbox_hole_prediction_lines")
        Me.checkbox_hole_prediction_lines.Name = "checkbox_hole_prediction_lines"
        Me.checkbox_hole_prediction_lines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'checkbox_backsight_points
        '
        Me.checkbox_backsight_points.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.checkbox_backsight_points, "checkbox_backsight_points")
        Me.checkbox_backsight_points.Name = "checkbox_backsight_points"
        Me.checkbox_backsight_points.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'node_backsight_points
        '
        Me.node_backsight_points.Expanded = True
        Me.node_backsight_points.Name = "node_backsight_points"
        resources.ApplyResources(Me.node_backsight_points, "node_backsight_points")
        '
        'RingViewBacksightPointDIsplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "RingViewBacksightPointDIsplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_backsight_points.ResumeLayout(False)
        Me.panel_backsight_points.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panel_backsight_points As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents checkbox_hole_prediction_lines As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents checkbox_backsight_points As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_backsight_points As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_backsight_points As DevComponents.AdvTree.Node

End Class
