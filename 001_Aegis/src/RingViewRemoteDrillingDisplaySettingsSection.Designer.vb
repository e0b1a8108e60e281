<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class RingViewRemoteDrillingDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'AbstractTreeBasedOptionsSection overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingViewRemoteDrillingDisplaySettingsSection))
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim LineStyle21 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Me.tab_priming_points = New DevComponents.DotNetBar.SuperTabItem()
        Me.panel_priming_points = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.lbl_info = New NotificationLabel()
        Me.ls_marker_style = New CalteNor.CustomLineStylePickerButton()
        Me.ii_marker_size = New DevComponents.Editors.IntegerInput()
        Me.lbl_hole_charge = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.chk_show_markers = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.chk_show_boundaries = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.grid_boundaries = New CalteNor.AwesomeSupergrid()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.node_priming_points = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_priming_points.SuspendLayout()
        CType(Me.ii_marker_size, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabs
        '
        Me.tabs.ControlBox.Category = resources.GetString("tabs.ControlBox.Category")
        Me.tabs.ControlBox.CloseBox.Category = resources.GetString("tabs.ControlBox.CloseBox.Category")
        Me.tabs.ControlBox.CloseBox.Description = resources.GetString("tabs.ControlBox.CloseBox.Description")
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.Description = resources.GetString("tabs.ControlBox.Description")
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("tabs.ControlBox.MenuBox.Category")
        Me.tabs.ControlBox.MenuBox.Description = resources.GetString("tabs.ControlBox.MenuBox.Description")
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.Add(Me.panel_priming_points)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_priming_points})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_priming_points})
        '
        'tab_priming_points
        '
        Me.tab_priming_points.AttachedControl = Me.panel_priming_points
        Me.tab_priming_points.GlobalItem = False
        Me.tab_priming_points.Name = "tab_priming_points"
        resources.ApplyResources(Me.tab_priming_points, "tab_priming_points")
        '
        'panel_priming_points
        '
        Me.panel_priming_points.Controls.Add(Me.lbl_info)
        Me.panel_priming_points.Controls.Add(Me.ls_marker_style)
        Me.panel_priming_points.Controls.Add(Me.ii_marker_size)
        Me.panel_priming_points.Controls.Add(Me.lbl_hole_charge)
        Me.panel_priming_points.Controls.Add(Me.LabelX5)
        Me.panel_priming_points.Controls.Add(Me.LabelX4)
        Me.panel_priming_points.Controls.Add(Me.chk_show_markers)
        Me.panel_priming_points.Controls.Add(Me.LabelX2)
        Me.panel_priming_points.Controls.Add(Me.LabelX3)
        Me.panel_priming_points.Controls.Add(Me.chk_show_boundaries)
        Me.panel_priming_points.Controls.Add(Me.grid_boundaries)
        Me.panel_priming_points.Controls.Add(Me.LabelX1)
        resources.ApplyResources(Me.panel_priming_points, "panel_priming_points")
        Me.panel_priming_points.Name = "panel_priming_points"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.panel_priming_points.PanelColor = SuperTabPanelColorTable1
        Me.panel_priming_points.TabItem = Me.tab_priming_points
        '
        'lbl_info
        '
        Me.lbl_info.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl_info, "lbl_info")
        Me.lbl_info.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.lbl_info.Image = NotificationLabel.ImageType.Information
        Me.lbl_info.ImageSizing = NotificationLabel.ImageSize.Small
        Me.lbl_info.ImageTextSpacing = 15
        Me.lbl_info.Name = "lbl_info"
        '
        'ls_marker_style
        '
        Me.ls_marker_style.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_marker_style.AllowNoColor = False
        Me.ls_marker_style.AutoExpandOnClick = True
        Me.ls_marker_style.ColorIndicatorPadding = 4
        Me.ls_marker_style.ColorTable = CType(2, DevComponents.DotNetBar.eButtonColor)
        Me.ls_marker_style.Image = CType(resources.GetObject("ls_marker_style.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_marker_style, "ls_marker_style")
        Me.ls_marker_style.Name = "ls_marker_style"
        Me.ls_marker_style.NoColorText = My.Resources.UI_Strings.str_None
        Me.ls_marker_style.SelectedColor = System.Drawing.Color.Blue
        Me.ls_marker_style.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle21.Color = System.Drawing.Color.Blue
        LineStyle21.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle21.Thickness = 2.0!
        Me.ls_marker_style.SelectedLineStyle = LineStyle21
        Me.ls_marker_style.SelectedLineThickness = 2.0!
        Me.ls_marker_style.ShowColorOptions = True
        Me.ls_marker_style.ShowLineStyleOptions = True
        Me.ls_marker_style.ShowLineWidthOptions = True
        Me.ls_marker_style.ShowTransparencyOptions = True
        Me.ls_marker_style.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'ii_marker_size
        '
        Me.ii_marker_size.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_marker_size.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ii_marker_size.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.ii_marker_size, "ii_marker_size")
        Me.ii_marker_size.MaxValue = 20
        Me.ii_marker_size.MinValue = 0
        Me.ii_marker_size.Name = "ii_marker_size"
        Me.ii_marker_size.ShowUpDown = True
        '
        'lbl_hole_charge
        '
        resources.ApplyResources(Me.lbl_hole_charge, "lbl_hole_charge")
        Me.lbl_hole_charge.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_hole_charge.Name = "lbl_hole_charge"
        '
        'LabelX5
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'chk_show_markers
        '
        Me.chk_show_markers.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_show_markers, "chk_show_markers")
        Me.chk_show_markers.Name = "chk_show_markers"
        Me.chk_show_markers.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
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
        'chk_show_boundaries
        '
        Me.chk_show_boundaries.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_show_boundaries, "chk_show_boundaries")
        Me.chk_show_boundaries.Name = "chk_show_boundaries"
        Me.chk_show_boundaries.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'grid_boundaries
        '
        Me.grid_boundaries.DisplayedDigits = 2
        Me.grid_boundaries.DisplayTrailingZeros = True
        Me.grid_boundaries.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.grid_boundaries.isProjectMetric = True
        Me.grid_boundaries.LicenseKey = ""
        resources.ApplyResources(Me.grid_boundaries, "grid_boundaries")
        Me.grid_boundaries.Name = "grid_boundaries"
        Me.grid_boundaries.TabSelection = CType(2, DevComponents.DotNetBar.SuperGrid.TabSelection)
        Me.grid_boundaries.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'node_priming_points
        '
        Me.node_priming_points.Expanded = True
        Me.node_priming_points.Name = "node_priming_points"
        resources.ApplyResources(Me.node_priming_points, "node_priming_points")
        '
        'RingViewRemoteDrillingDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "RingViewRemoteDrillingDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_priming_points.ResumeLayout(False)
        Me.panel_priming_points.PerformLayout()
        CType(Me.ii_marker_size, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panel_priming_points As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_priming_points As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_priming_points As DevComponents.AdvTree.Node
    Friend WithEvents grid_boundaries As CalteNor.AwesomeSupergrid
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_markers As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_boundaries As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_hole_charge As DevComponents.DotNetBar.LabelX
    Friend WithEvents ii_marker_size As DevComponents.Editors.IntegerInput
    Friend WithEvents ls_marker_style As CalteNor.CustomLineStylePickerButton
    Friend WithEvents lbl_info As NotificationLabel
End Class
