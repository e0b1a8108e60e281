<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrimingPointDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrimingPointDisplaySettingsSection))
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.tab_priming_points = New DevComponents.DotNetBar.SuperTabItem()
        Me.panel_priming_points = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.dui_primer_scale = New CalteNor.DoubleUnitInput3()
        Me.lbl_fixed_marker_length = New DevComponents.DotNetBar.LabelX()
        Me.btn_color_default = New CalteNor.CustomColorPickerButton()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_priming_color = New CalteNor.EnumerationComboBox()
        Me.lbl_grid = New DevComponents.DotNetBar.LabelX()
        Me.lbl_header_overlays = New DevComponents.DotNetBar.LabelX()
        Me.node_priming_points = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_priming_points.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        resources.ApplyResources(Me.tabs, "tabs")
        Me.tabs.ControlBox.Category = resources.GetString("resource.Category")
        Me.tabs.ControlBox.CloseBox.Category = resources.GetString("resource.Category1")
        Me.tabs.ControlBox.CloseBox.CommandParameter = CType(resources.GetObject("resource.CommandParameter"), Object)
        Me.tabs.ControlBox.CloseBox.Description = resources.GetString("resource.Description")
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.CloseBox.Tag = CType(resources.GetObject("resource.Tag"), Object)
        Me.tabs.ControlBox.CloseBox.Text = resources.GetString("resource.Text")
        Me.tabs.ControlBox.CloseBox.Tooltip = resources.GetString("resource.Tooltip")
        Me.tabs.ControlBox.CommandParameter = CType(resources.GetObject("resource.CommandParameter1"), Object)
        Me.tabs.ControlBox.Description = resources.GetString("resource.Description2")
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("resource.Category2")
        Me.tabs.ControlBox.MenuBox.CommandParameter = CType(resources.GetObject("resource.CommandParameter2"), Object)
        Me.tabs.ControlBox.MenuBox.Description = resources.GetString("resource.Description1")
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Tag = CType(resources.GetObject("resource.Tag2"), Object)
        Me.tabs.ControlBox.MenuBox.Text = resources.GetString("resource.Text2")
        Me.tabs.ControlBox.MenuBox.Tooltip = resources.GetString("resource.Tooltip2")
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.ControlBox.Tag = CType(resources.GetObject("resource.Tag1"), Object)
        Me.tabs.ControlBox.Text = resources.GetString("resource.Text1")
        Me.tabs.ControlBox.Tooltip = resources.GetString("resource.Tooltip1")
        Me.tabs.Controls.Add(Me.panel_priming_points)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_priming_points})
        '
        'tree
        '
        resources.ApplyResources(Me.tree, "tree")
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_priming_points})
        '
        'tab_priming_points
        '
        Me.tab_priming_points.AttachedControl = Me.panel_priming_points
        resources.ApplyResources(Me.tab_priming_points, "tab_priming_points")
        Me.tab_priming_points.GlobalItem = False
        Me.tab_priming_points.Name = "tab_priming_points"
        '
        'panel_priming_points
        '
        resources.ApplyResources(Me.panel_priming_points, "panel_priming_points")
        Me.panel_priming_points.Controls.Add(Me.dui_primer_scale)
        Me.panel_priming_points.Controls.Add(Me.lbl_fixed_marker_length)
        Me.panel_priming_points.Controls.Add(Me.btn_color_default)
        Me.panel_priming_points.Controls.Add(Me.LabelX1)
        Me.panel_priming_points.Controls.Add(Me.cbo_priming_color)
        Me.panel_priming_points.Controls.Add(Me.lbl_grid)
        Me.panel_priming_points.Controls.Add(Me.lbl_header_overlays)
        Me.panel_priming_points.Name = "panel_priming_points"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.panel_priming_points.PanelColor = SuperTabPanelColorTable1
        Me.panel_priming_points.TabItem = Me.tab_priming_points
        '
        'dui_primer_scale
        '
        resources.ApplyResources(Me.dui_primer_scale, "dui_primer_scale")
        Me.dui_primer_scale.BackColor = System.Drawing.Color.Transparent
        Me.dui_primer_scale.IsInputReadOnly = False
        Me.dui_primer_scale.LeaveSpaceForPushButton = False
        Me.dui_primer_scale.Name = "dui_primer_scale"
        Me.dui_primer_scale.PushButtonImage = CType(resources.GetObject("dui_primer_scale.PushButtonImage"), System.Drawing.Image)
        '
        'lbl_fixed_marker_length
        '
        resources.ApplyResources(Me.lbl_fixed_marker_length, "lbl_fixed_marker_length")
        '
        '
        '
        Me.lbl_fixed_marker_length.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_fixed_marker_length.Name = "lbl_fixed_marker_length"
        '
        'btn_color_default
        '
        resources.ApplyResources(Me.btn_color_default, "btn_color_default")
        Me.btn_color_default.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_color_default.AllowNoColor = True
        Me.btn_color_default.AutoExpandOnClick = True
        Me.btn_color_default.ColorIndicatorPadding = 2
        Me.btn_color_default.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_color_default.Image = CType(resources.GetObject("btn_color_default.Image"), System.Drawing.Image)
        Me.btn_color_default.Name = "btn_color_default"
        Me.btn_color_default.SelectedColor = System.Drawing.Color.Transparent
        Me.btn_color_default.ShowTransparencyOptions = True
        Me.btn_color_default.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'cbo_priming_color
        '
        resources.ApplyResources(Me.cbo_priming_color, "cbo_priming_color")
        Me.cbo_priming_color.DisplayMember = "Text"
        Me.cbo_priming_color.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_priming_color.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_priming_color.ExcludedEnums = Nothing
        Me.cbo_priming_color.FormattingEnabled = True
        Me.cbo_priming_color.Name = "cbo_priming_color"
        Me.cbo_priming_color.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'node_priming_points
        '
        Me.node_priming_points.Expanded = True
        Me.node_priming_points.Name = "node_priming_points"
        resources.ApplyResources(Me.node_priming_points, "node_priming_points")
        '
        'PrimingPointDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "PrimingPointDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_priming_points.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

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
    Friend WithEvents panel_priming_points As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_priming_points As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_priming_points As DevComponents.AdvTree.Node
    Friend WithEvents cbo_priming_color As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_grid As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_header_overlays As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btn_color_default As CalteNor.CustomColorPickerButton
    Friend WithEvents dui_primer_scale As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_fixed_marker_length As DevComponents.DotNetBar.LabelX
End Class
