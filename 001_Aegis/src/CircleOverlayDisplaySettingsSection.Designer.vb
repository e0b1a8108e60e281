<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CircleOverlayDisplaySettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

    'Form overrides dispose to clean up the component list.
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CircleOverlayDisplaySettingsSection))
        Me.tab_circles = New DevComponents.DotNetBar.SuperTabItem()
        Me.stcp_circles = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.cp_highlight = New CalteNor.CustomColorPickerButton()
        Me.cb_show_highlight = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.grid_circles = New Aegis.CircleSettingsGrid()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_circle_panel_title = New DevComponents.DotNetBar.LabelX()
        Me.cb_enabled = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.node_circles = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stcp_circles.SuspendLayout()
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
        Me.tabs.Controls.Add(Me.stcp_circles)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_circles})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_circles})
        '
        'tab_circles
        '
        Me.tab_circles.AttachedControl = Me.stcp_circles
        Me.tab_circles.GlobalItem = False
        Me.tab_circles.Name = "tab_circles"
        resources.ApplyResources(Me.tab_circles, "tab_circles")
        '
        'stcp_circles
        '
        Me.stcp_circles.Controls.Add(Me.cp_highlight)
        Me.stcp_circles.Controls.Add(Me.cb_show_highlight)
        Me.stcp_circles.Controls.Add(Me.LabelX2)
        Me.stcp_circles.Controls.Add(Me.grid_circles)
        Me.stcp_circles.Controls.Add(Me.LabelX3)
        Me.stcp_circles.Controls.Add(Me.lbl_circle_panel_title)
        Me.stcp_circles.Controls.Add(Me.cb_enabled)
        Me.stcp_circles.Controls.Add(Me.LabelX1)
        resources.ApplyResources(Me.stcp_circles, "stcp_circles")
        Me.stcp_circles.Name = "stcp_circles"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.stcp_circles.PanelColor = SuperTabPanelColorTable1
        Me.stcp_circles.TabItem = Me.tab_circles
        '
        'cp_highlight
        '
        Me.cp_highlight.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cp_highlight.AllowNoColor = False
        Me.cp_highlight.AutoExpandOnClick = True
        Me.cp_highlight.ColorIndicatorPadding = 4
        Me.cp_highlight.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.cp_highlight.Image = CType(resources.GetObject("cp_highlight.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cp_highlight, "cp_highlight")
        Me.cp_highlight.Name = "cp_highlight"
        Me.cp_highlight.SelectedColor = System.Drawing.Color.Transparent
        Me.cp_highlight.ShowTransparencyOptions = False
        Me.cp_highlight.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cb_show_highlight
        '
        Me.cb_show_highlight.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_show_highlight, "cb_show_highlight")
        Me.cb_show_highlight.Name = "cb_show_highlight"
        Me.cb_show_highlight.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'grid_circles
        '
        Me.grid_circles.DisplayBaseUnits = False
        resources.ApplyResources(Me.grid_circles, "grid_circles")
        Me.grid_circles.Name = "grid_circles"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'lbl_circle_panel_title
        '
        Me.lbl_circle_panel_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_circle_panel_title, "lbl_circle_panel_title")
        Me.lbl_circle_panel_title.Name = "lbl_circle_panel_title"
        '
        'cb_enabled
        '
        Me.cb_enabled.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_enabled, "cb_enabled")
        Me.cb_enabled.Name = "cb_enabled"
        Me.cb_enabled.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'node_circles
        '
        Me.node_circles.Expanded = True
        Me.node_circles.Name = "node_circles"
        resources.ApplyResources(Me.node_circles, "node_circles")
        '
        'CircleOverlayDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "CircleOverlayDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stcp_circles.ResumeLayout(False)
        Me.stcp_circles.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents stcp_circles As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_circles As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_circle_panel_title As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_enabled As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents grid_circles As CircleSettingsGrid
    Friend WithEvents node_circles As DevComponents.AdvTree.Node
    Friend WithEvents cp_highlight As CalteNor.CustomColorPickerButton
    Friend WithEvents cb_show_highlight As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
