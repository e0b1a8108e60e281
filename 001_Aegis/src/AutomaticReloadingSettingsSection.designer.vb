<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutomaticReloadingSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AutomaticReloadingSettingsSection))
        Dim SuperTabColorSchemePart1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabColorSchemePart2 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.tab_auto_reload = New DevComponents.DotNetBar.SuperTabItem()
        Me.tab_auto_reload_panel = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.lbl_header_overlays = New DevComponents.DotNetBar.LabelX()
        Me.check_auto_reload_ring = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.node_auto_reload = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_auto_reload_panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        resources.ApplyResources(Me.tabs, "tabs")
        Me.tabs.ControlBox.Category = resources.GetString("resource")
        Me.tabs.ControlBox.CloseBox.Category = resources.GetString("resource1")
        Me.tabs.ControlBox.CloseBox.CommandParameter = resources.GetObject("resource2")
        Me.tabs.ControlBox.CloseBox.Description = resources.GetString("resource3")
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.CloseBox.Tag = resources.GetObject("resource4")
        Me.tabs.ControlBox.CloseBox.Text = resources.GetString("resource5")
        Me.tabs.ControlBox.CloseBox.Tooltip = resources.GetString("resource6")
        Me.tabs.ControlBox.CommandParameter = resources.GetObject("resource7")
        Me.tabs.ControlBox.Description = resources.GetString("resource8")
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("resource9")
        Me.tabs.ControlBox.MenuBox.CommandParameter = resources.GetObject("resource10")
        Me.tabs.ControlBox.MenuBox.Description = resources.GetString("resource11")
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Tag = resources.GetObject("resource12")
        Me.tabs.ControlBox.MenuBox.Text = resources.GetString("resource13")
        Me.tabs.ControlBox.MenuBox.Tooltip = resources.GetString("resource14")
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.ControlBox.Tag = resources.GetObject("resource15")
        Me.tabs.ControlBox.Text = resources.GetString("resource16")
        Me.tabs.ControlBox.Tooltip = resources.GetString("resource17")
        Me.tabs.Controls.Add(Me.tab_auto_reload_panel)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_auto_reload})
        '
        'tree
        '
        resources.ApplyResources(Me.tree, "tree")
        '
        '
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangle
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_auto_reload})
        '
        'tab_auto_reload
        '
        Me.tab_auto_reload.AttachedControl = Me.tab_auto_reload_panel
        resources.ApplyResources(Me.tab_auto_reload, "tab_auto_reload")
        Me.tab_auto_reload.GlobalItem = False
        Me.tab_auto_reload.Name = "tab_auto_reload"
        '
        'tab_auto_reload_panel
        '
        resources.ApplyResources(Me.tab_auto_reload_panel, "tab_auto_reload_panel")
        Me.tab_auto_reload_panel.Controls.Add(Me.lbl_header_overlays)
        Me.tab_auto_reload_panel.Controls.Add(Me.check_auto_reload_ring)
        Me.tab_auto_reload_panel.Controls.Add(Me.LabelX2)
        Me.tab_auto_reload_panel.Name = "tab_auto_reload_panel"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabColorSchemePart2.Background = SuperTabLinearGradientColorTable1
        SuperTabColorSchemePart1.Default = SuperTabColorSchemePart2
        Me.tab_auto_reload_panel.PanelColor = SuperTabColorSchemePart1
        Me.tab_auto_reload_panel.TabItem = Me.tab_auto_reload
        '
        'lbl_header_overlays
        '
        resources.ApplyResources(Me.lbl_header_overlays, "lbl_header_overlays")
        Me.lbl_header_overlays.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangle
        Me.lbl_header_overlays.Name = "lbl_header_overlays"
        '
        'check_auto_reload_ring
        '
        resources.ApplyResources(Me.check_auto_reload_ring, "check_auto_reload_ring")
        Me.check_auto_reload_ring.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangle
        Me.check_auto_reload_ring.Name = "check_auto_reload_ring"
        Me.check_auto_reload_ring.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangle
        Me.LabelX2.Name = "LabelX2"
        '
        'node_auto_reload
        '
        Me.node_auto_reload.Expanded = True
        Me.node_auto_reload.Name = "node_auto_reload"
        resources.ApplyResources(Me.node_auto_reload, "node_auto_reload")
        '
        'AutomaticReloadingSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "AutomaticReloadingSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_auto_reload_panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tab_auto_reload_panel As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_auto_reload As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents check_auto_reload_ring As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lbl_header_overlays As DevComponents.DotNetBar.LabelX
    Friend WithEvents node_auto_reload As DevComponents.AdvTree.Node
End Class
