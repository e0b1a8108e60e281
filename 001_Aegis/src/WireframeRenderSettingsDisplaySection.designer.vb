<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WireframeRenderSettingsDisplaySection
    Inherits AbstractTreeBasedOptionsSection

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WireframeRenderSettingsDisplaySection))
        Dim PanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim PanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.tab_wireframes = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Wireframes = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX0 = New DevComponents.DotNetBar.LabelX()
        Me.WireframeConditionalStyleGrid1 = New Aegis.Controls.XtraGrid.WireframeConditionalStyleGrid()
        Me.node_wireframes = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_Wireframes.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        resources.ApplyResources(Me.tabs, "tabs")
        '
        '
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
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Wireframes)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_wireframes})
        '
        'tree
        '
        resources.ApplyResources(Me.tree, "tree")
        '
        '
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_wireframes})
        '
        'tab_wireframes
        '
        Me.tab_wireframes.AttachedControl = Me.SuperTabControlPanel_Wireframes
        resources.ApplyResources(Me.tab_wireframes, "tab_wireframes")
        Me.tab_wireframes.GlobalItem = False
        Me.tab_wireframes.Name = "tab_wireframes"
        '
        'SuperTabControlPanel_Wireframes
        '
        resources.ApplyResources(Me.SuperTabControlPanel_Wireframes, "SuperTabControlPanel_Wireframes")
        Me.SuperTabControlPanel_Wireframes.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel_Wireframes.Controls.Add(Me.LabelX0)
        Me.SuperTabControlPanel_Wireframes.Controls.Add(Me.WireframeConditionalStyleGrid1)
        Me.SuperTabControlPanel_Wireframes.Name = "SuperTabControlPanel_Wireframes"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        PanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        PanelColorTable1.Default = PanelItemColorTable1
        Me.SuperTabControlPanel_Wireframes.PanelColor = PanelColorTable1
        Me.SuperTabControlPanel_Wireframes.TabItem = Me.tab_wireframes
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
        'WireframeConditionalStyleGrid1
        '
        resources.ApplyResources(Me.WireframeConditionalStyleGrid1, "WireframeConditionalStyleGrid1")
        Me.WireframeConditionalStyleGrid1.Name = "WireframeConditionalStyleGrid1"
        '
        'node_wireframes
        '
        Me.node_wireframes.Expanded = True
        Me.node_wireframes.Name = "node_wireframes"
        resources.ApplyResources(Me.node_wireframes, "node_wireframes")
        '
        'WireframeRenderSettingsDisplaySection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "WireframeRenderSettingsDisplaySection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_Wireframes.ResumeLayout(False)
        Me.SuperTabControlPanel_Wireframes.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SuperTabControlPanel_Wireframes As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_wireframes As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents WireframeConditionalStyleGrid1 As Aegis.Controls.XtraGrid.WireframeConditionalStyleGrid
    Friend WithEvents node_wireframes As DevComponents.AdvTree.Node
    Friend WithEvents LabelX0 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
