<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RingGlyphDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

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
        Dim PanelGenerator3 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingGlyphDisplaySettingsSection))
        Me.tab_ring_glyphs = New DevComponents.DotNetBar.SuperTabItem()
        Me.panel_glyphs = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.cbo_position = New CalteNor.EnumerationComboBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.node_glyph = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_glyphs.SuspendLayout()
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
        Me.tabs.Controls.Add(Me.panel_glyphs)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_ring_glyphs})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = ""
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_glyph})
        '
        'tab_ring_glyphs
        '
        Me.tab_ring_glyphs.AttachedControl = Me.panel_glyphs
        Me.tab_ring_glyphs.GlobalItem = False
        Me.tab_ring_glyphs.Name = "tab_ring_glyphs"
        resources.ApplyResources(Me.tab_ring_glyphs, "tab_ring_glyphs")
        '
        'panel_glyphs
        '
        Me.panel_glyphs.Controls.Add(Me.cbo_position)
        Me.panel_glyphs.Controls.Add(Me.LabelX3)
        Me.panel_glyphs.Controls.Add(Me.LabelX1)
        resources.ApplyResources(Me.panel_glyphs, "panel_glyphs")
        Me.panel_glyphs.Name = "panel_glyphs"
        SuperTabLinearGradientColorTable3.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable3.Background = SuperTabLinearGradientColorTable3
        PanelGenerator3.Default = SuperTabPanelItemColorTable3
        Me.panel_glyphs.PanelColor = PanelGenerator3
        Me.panel_glyphs.TabItem = Me.tab_ring_glyphs
        '
        'cbo_position
        '
        Me.cbo_position.DisplayMember = "Text"
        Me.cbo_position.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_position.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_position.ExcludedEnums = Nothing
        Me.cbo_position.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_position, "cbo_position")
        Me.cbo_position.Name = "cbo_position"
        Me.cbo_position.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'node_glyph
        '
        Me.node_glyph.Expanded = True
        Me.node_glyph.Name = "node_glyph"
        resources.ApplyResources(Me.node_glyph, "node_glyph")
        '
        'RingGlyphDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "RingGlyphDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_glyphs.ResumeLayout(False)
        Me.panel_glyphs.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panel_glyphs As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_glyphs As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_glyph As DevComponents.AdvTree.Node
    Friend WithEvents cbo_position As CalteNor.EnumerationComboBox
    Friend WithEvents tab_ring_glyphs As DevComponents.DotNetBar.SuperTabItem
End Class
