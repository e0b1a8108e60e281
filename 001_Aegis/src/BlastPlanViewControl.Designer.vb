Imports System.ComponentModel
Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BlastPlanViewControl
	Inherits AbstractViewportControl

	Private components As System.ComponentModel.IContainer
	Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
	Friend WithEvents paddingLabel As DevComponents.DotNetBar.LabelItem
	Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
	Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
	Friend WithEvents ButtonItem7 As ButtonItem
	Friend WithEvents Slider1 As SliderItem
	Friend WithEvents lbl_slice_plane_offset As DevComponents.DotNetBar.LabelItem
	Friend WithEvents btn_zoom_fit As ButtonItem
	Friend WithEvents LabelItem1 As LabelItem
	Friend WithEvents btn_measuring_tool As ButtonItem
	Friend WithEvents ButtonItem1 As ButtonItem
	Friend WithEvents btn_azimuth_custom As ButtonItem
	Friend WithEvents btn_azimuth_horizontal As ButtonItem
	Friend WithEvents btn_azimuth_vertical As ButtonItem
	Friend WithEvents btn_elevation As ButtonItem
	Friend WithEvents btn_elevation_referenceline As ButtonItem
	Friend WithEvents btn_elevation_middle As ButtonItem
	Friend WithEvents btn_elevation_custom As ButtonItem
	Friend WithEvents btn_center_viewport As ButtonItem
	Friend WithEvents cm_right_click As DevComponents.DotNetBar.ContextMenuBar
	Friend WithEvents viewport_context_menu As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents lbl_viewport As DevComponents.DotNetBar.LabelItem
	Friend WithEvents btn_cm_zoom_fit As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_center_viewport As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_measure As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_azimuth As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_horizontal_azimuth As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_vertical_azimuth As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_custom_azimuth As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_elevation As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_elevation_reference As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_elevation_middle As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_elevation_custom As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents lbl_selection As DevComponents.DotNetBar.LabelItem
	Friend WithEvents btn_hole_toggle As ButtonItem
	Friend WithEvents btn_hole_selection_mode As ButtonItem
	Friend WithEvents lbl_assign As DevComponents.DotNetBar.LabelItem
	Friend WithEvents btn_cm_selected_assign As ButtonItem
	Friend WithEvents btn_cm_selected_unassign As ButtonItem
	Friend WithEvents btn_cm_select_all As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_cm_select_all_with_explosive As DevComponents.DotNetBar.ButtonItem
	Friend WithEvents btn_ringset As RingSetSelectionButtonItem

	''' <summary>
	''' Clean up any resources being used.
	''' </summary>
	''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Windows Form Designer generated code
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlastPlanViewControl))
		Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
		Me.paddingLabel = New DevComponents.DotNetBar.LabelItem()
		Me.Bar1 = New DevComponents.DotNetBar.Bar()
		Me.btn_ringset = New RingSetSelectionButtonItem()
		Me.ButtonItem7 = New DevComponents.DotNetBar.ButtonItem()
		Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
		Me.btn_zoom_fit = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_center_viewport = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_measuring_tool = New DevComponents.DotNetBar.ButtonItem()
		Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_azimuth_horizontal = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_azimuth_vertical = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_azimuth_custom = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_elevation = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_elevation_referenceline = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_elevation_middle = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_elevation_custom = New DevComponents.DotNetBar.ButtonItem()
		Me.lbl_slice_plane_offset = New DevComponents.DotNetBar.LabelItem()
		Me.Slider1 = New DevComponents.DotNetBar.SliderItem()
		Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
		Me.cm_right_click = New DevComponents.DotNetBar.ContextMenuBar()
		Me.viewport_context_menu = New DevComponents.DotNetBar.ButtonItem()
		Me.lbl_assign = New DevComponents.DotNetBar.LabelItem()
		Me.btn_cm_selected_assign = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_selected_unassign = New DevComponents.DotNetBar.ButtonItem()
		Me.lbl_selection = New DevComponents.DotNetBar.LabelItem()
		Me.btn_hole_toggle = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_hole_selection_mode = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_select_all = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_select_all_with_explosive = New DevComponents.DotNetBar.ButtonItem()
		Me.lbl_viewport = New DevComponents.DotNetBar.LabelItem()
		Me.btn_cm_zoom_fit = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_center_viewport = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_measure = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_azimuth = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_horizontal_azimuth = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_vertical_azimuth = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_custom_azimuth = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_elevation = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_elevation_reference = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_elevation_middle = New DevComponents.DotNetBar.ButtonItem()
		Me.btn_cm_elevation_custom = New DevComponents.DotNetBar.ButtonItem()
		CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cm_right_click, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'SuperTooltip1
		'
		resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
		Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
		'
		'paddingLabel
		'
		Me.paddingLabel.Name = "paddingLabel"
		Me.paddingLabel.Width = 10
		'
		'Bar1
		'
		Me.Bar1.AntiAlias = True
		Me.Bar1.AutoCreateCaptionMenu = False
		Me.Bar1.BackColor = System.Drawing.Color.Transparent
		Me.Bar1.BarType = DevComponents.DotNetBar.eBarType.StatusBar
		Me.Bar1.CanCustomize = False
		resources.ApplyResources(Me.Bar1, "Bar1")
		Me.Bar1.DoubleClickBehavior = DevComponents.DotNetBar.eDoubleClickBarBehavior.Default
		Me.Bar1.FadeEffect = True
		Me.Bar1.IsMaximized = False
		Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_ringset, Me.ButtonItem7, Me.lbl_slice_plane_offset, Me.Slider1})
		Me.Bar1.Name = "Bar1"
		Me.Bar1.SaveLayoutChanges = False
		Me.Bar1.SingleLineColor = System.Drawing.Color.Black
		Me.Bar1.Stretch = True
		Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2013
		Me.Bar1.TabStop = False
		'
		'btn_ringset
		'
		Me.btn_ringset.AutoExpandOnClick = True
		Me.btn_ringset.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
		Me.btn_ringset.Image = My.Resources.Resources.ringset_16x16
		Me.btn_ringset.Items = Nothing
		Me.btn_ringset.Name = "btn_ringset"
		Me.btn_ringset.SelectedItem = Nothing
		resources.ApplyResources(Me.btn_ringset, "btn_ringset")
		'
		'ButtonItem7
		'
		Me.ButtonItem7.AutoExpandOnClick = True
		Me.ButtonItem7.Image = My.Resources.Resources.plane_16x16
		Me.ButtonItem7.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
		Me.ButtonItem7.Name = "ButtonItem7"
		Me.ButtonItem7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.btn_zoom_fit, Me.btn_center_viewport, Me.btn_measuring_tool, Me.ButtonItem1, Me.btn_elevation})
		resources.ApplyResources(Me.ButtonItem7, "ButtonItem7")
		'
		'LabelItem1
		'
		Me.LabelItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.LabelItem1.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
		Me.LabelItem1.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
		Me.LabelItem1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
		Me.LabelItem1.Name = "LabelItem1"
		Me.LabelItem1.PaddingBottom = 1
		Me.LabelItem1.PaddingLeft = 10
		Me.LabelItem1.PaddingTop = 1
		Me.LabelItem1.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		resources.ApplyResources(Me.LabelItem1, "LabelItem1")
		'
		'btn_zoom_fit
		'
		Me.btn_zoom_fit.Image = My.Resources.Resources.zoom_fit_16x16
		Me.btn_zoom_fit.Name = "btn_zoom_fit"
		resources.ApplyResources(Me.btn_zoom_fit, "btn_zoom_fit")
		'
		'btn_center_viewport
		'
		Me.btn_center_viewport.Name = "btn_center_viewport"
		resources.ApplyResources(Me.btn_center_viewport, "btn_center_viewport")
		'
		'btn_measuring_tool
		'
		Me.btn_measuring_tool.AutoCheckOnClick = True
		Me.btn_measuring_tool.Image = My.Resources.Resources.tool_ruler_16x16
		Me.btn_measuring_tool.Name = "btn_measuring_tool"
		resources.ApplyResources(Me.btn_measuring_tool, "btn_measuring_tool")
		'
		'ButtonItem1
		'
		Me.ButtonItem1.Name = "ButtonItem1"
		Me.ButtonItem1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_azimuth_horizontal, Me.btn_azimuth_vertical, Me.btn_azimuth_custom})
		resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
		'
		'btn_azimuth_horizontal
		'
		Me.btn_azimuth_horizontal.BeginGroup = True
		Me.btn_azimuth_horizontal.Checked = True
		Me.btn_azimuth_horizontal.Name = "btn_azimuth_horizontal"
		resources.ApplyResources(Me.btn_azimuth_horizontal, "btn_azimuth_horizontal")
		'
		'btn_azimuth_vertical
		'
		Me.btn_azimuth_vertical.Name = "btn_azimuth_vertical"
		resources.ApplyResources(Me.btn_azimuth_vertical, "btn_azimuth_vertical")
		'
		'btn_azimuth_custom
		'
		Me.btn_azimuth_custom.BeginGroup = True
		Me.btn_azimuth_custom.Name = "btn_azimuth_custom"
		resources.ApplyResources(Me.btn_azimuth_custom, "btn_azimuth_custom")
		'
		'btn_elevation
		'
		Me.btn_elevation.Name = "btn_elevation"
		Me.btn_elevation.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_elevation_referenceline, Me.btn_elevation_middle, Me.btn_elevation_custom})
		resources.ApplyResources(Me.btn_elevation, "btn_elevation")
		'
		'btn_elevation_referenceline
		'
		Me.btn_elevation_referenceline.Checked = True
		Me.btn_elevation_referenceline.Name = "btn_elevation_referenceline"
		resources.ApplyResources(Me.btn_elevation_referenceline, "btn_elevation_referenceline")
		'
		'btn_elevation_middle
		'
		Me.btn_elevation_middle.Name = "btn_elevation_middle"
		resources.ApplyResources(Me.btn_elevation_middle, "btn_elevation_middle")
		'
		'btn_elevation_custom
		'
		Me.btn_elevation_custom.BeginGroup = True
		Me.btn_elevation_custom.Name = "btn_elevation_custom"
		resources.ApplyResources(Me.btn_elevation_custom, "btn_elevation_custom")
		'
		'lbl_slice_plane_offset
		'
		Me.lbl_slice_plane_offset.BackColor = System.Drawing.Color.Transparent
		Me.lbl_slice_plane_offset.BeginGroup = True
		Me.lbl_slice_plane_offset.BorderSide = DevComponents.DotNetBar.eBorderSide.None
		Me.lbl_slice_plane_offset.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
		Me.lbl_slice_plane_offset.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
		Me.lbl_slice_plane_offset.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
		Me.lbl_slice_plane_offset.Name = "lbl_slice_plane_offset"
		Me.lbl_slice_plane_offset.PaddingBottom = 1
		Me.lbl_slice_plane_offset.PaddingLeft = 1
		Me.lbl_slice_plane_offset.PaddingTop = 1
		Me.lbl_slice_plane_offset.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		resources.ApplyResources(Me.lbl_slice_plane_offset, "lbl_slice_plane_offset")
		Me.lbl_slice_plane_offset.TextAlignment = System.Drawing.StringAlignment.Center
		'
		'Slider1
		'
		Me.Slider1.AutoCollapseOnClick = False
		Me.Slider1.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
		Me.Slider1.LabelVisible = False
		Me.Slider1.Maximum = 1000
		Me.Slider1.Name = "Slider1"
		Me.Slider1.Step = 5
		Me.Slider1.TrackMarker = False
		Me.Slider1.Value = 0
		Me.Slider1.Width = 100
		'
		'ControlContainerItem1
		'
		Me.ControlContainerItem1.AllowItemResize = False
		Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
		Me.ControlContainerItem1.Name = "ControlContainerItem1"
		'
		'cm_right_click
		'
		Me.cm_right_click.AntiAlias = True
		resources.ApplyResources(Me.cm_right_click, "cm_right_click")
		Me.cm_right_click.IsMaximized = False
		Me.cm_right_click.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.viewport_context_menu})
		Me.cm_right_click.Name = "cm_right_click"
		Me.cm_right_click.Stretch = True
		Me.cm_right_click.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2013
		Me.cm_right_click.TabStop = False
		'
		'viewport_context_menu
		'
		Me.viewport_context_menu.AutoExpandOnClick = True
		Me.viewport_context_menu.Name = "viewport_context_menu"
		Me.viewport_context_menu.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lbl_assign, Me.btn_cm_selected_assign, Me.btn_cm_selected_unassign, Me.lbl_selection, Me.btn_hole_toggle, Me.btn_hole_selection_mode, Me.btn_cm_select_all, Me.btn_cm_select_all_with_explosive, Me.lbl_viewport, Me.btn_cm_zoom_fit, Me.btn_cm_center_viewport, Me.btn_cm_measure, Me.btn_cm_azimuth, Me.btn_cm_elevation})
		resources.ApplyResources(Me.viewport_context_menu, "viewport_context_menu")
		'
		'lbl_assign
		'
		Me.lbl_assign.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.lbl_assign.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
		Me.lbl_assign.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
		Me.lbl_assign.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
		Me.lbl_assign.Name = "lbl_assign"
		Me.lbl_assign.PaddingBottom = 1
		Me.lbl_assign.PaddingLeft = 10
		Me.lbl_assign.PaddingTop = 1
		Me.lbl_assign.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		resources.ApplyResources(Me.lbl_assign, "lbl_assign")
		'
		'btn_cm_selected_assign
		'
		Me.btn_cm_selected_assign.Name = "btn_cm_selected_assign"
		resources.ApplyResources(Me.btn_cm_selected_assign, "btn_cm_selected_assign")
		'
		'btn_cm_selected_unassign
		'
		Me.btn_cm_selected_unassign.Name = "btn_cm_selected_unassign"
		resources.ApplyResources(Me.btn_cm_selected_unassign, "btn_cm_selected_unassign")
		'
		'lbl_selection
		'
		Me.lbl_selection.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.lbl_selection.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
		Me.lbl_selection.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
		Me.lbl_selection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
		Me.lbl_selection.Name = "lbl_selection"
		Me.lbl_selection.PaddingBottom = 1
		Me.lbl_selection.PaddingLeft = 10
		Me.lbl_selection.PaddingTop = 1
		Me.lbl_selection.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		resources.ApplyResources(Me.lbl_selection, "lbl_selection")
		'
		'btn_hole_toggle
		'
		Me.btn_hole_toggle.Name = "btn_hole_toggle"
		resources.ApplyResources(Me.btn_hole_toggle, "btn_hole_toggle")
		Me.btn_hole_toggle.Visible = False
		'
		'btn_hole_selection_mode
		'
		Me.btn_hole_selection_mode.Name = "btn_hole_selection_mode"
		resources.ApplyResources(Me.btn_hole_selection_mode, "btn_hole_selection_mode")
		Me.btn_hole_selection_mode.Visible = False
		'
		'btn_cm_select_all
		'
		Me.btn_cm_select_all.Name = "btn_cm_select_all"
		resources.ApplyResources(Me.btn_cm_select_all, "btn_cm_select_all")
		'
		'btn_cm_select_all_with_explosive
		'
		Me.btn_cm_select_all_with_explosive.Name = "btn_cm_select_all_with_explosive"
		resources.ApplyResources(Me.btn_cm_select_all_with_explosive, "btn_cm_select_all_with_explosive")
		'
		'lbl_viewport
		'
		Me.lbl_viewport.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
		Me.lbl_viewport.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
		Me.lbl_viewport.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
		Me.lbl_viewport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
		Me.lbl_viewport.Name = "lbl_viewport"
		Me.lbl_viewport.PaddingBottom = 1
		Me.lbl_viewport.PaddingLeft = 10
		Me.lbl_viewport.PaddingTop = 1
		Me.lbl_viewport.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
		resources.ApplyResources(Me.lbl_viewport, "lbl_viewport")
		'
		'btn_cm_zoom_fit
		'
		Me.btn_cm_zoom_fit.Image = My.Resources.Resources.zoom_fit_16x16
		Me.btn_cm_zoom_fit.Name = "btn_cm_zoom_fit"
		resources.ApplyResources(Me.btn_cm_zoom_fit, "btn_cm_zoom_fit")
		'
		'btn_cm_center_viewport
		'
		Me.btn_cm_center_viewport.Name = "btn_cm_center_viewport"
		resources.ApplyResources(Me.btn_cm_center_viewport, "btn_cm_center_viewport")
		'
		'btn_cm_measure
		'
		Me.btn_cm_measure.AutoCheckOnClick = True
		Me.btn_cm_measure.Image = My.Resources.Resources.tool_ruler_16x16
		Me.btn_cm_measure.Name = "btn_cm_measure"
		resources.ApplyResources(Me.btn_cm_measure, "btn_cm_measure")
		'
		'btn_cm_azimuth
		'
		Me.btn_cm_azimuth.Name = "btn_cm_azimuth"
		Me.btn_cm_azimuth.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_cm_horizontal_azimuth, Me.btn_cm_vertical_azimuth, Me.btn_cm_custom_azimuth})
		resources.ApplyResources(Me.btn_cm_azimuth, "btn_cm_azimuth")
		'
		'btn_cm_horizontal_azimuth
		'
		Me.btn_cm_horizontal_azimuth.BeginGroup = True
		Me.btn_cm_horizontal_azimuth.Checked = True
		Me.btn_cm_horizontal_azimuth.Name = "btn_cm_horizontal_azimuth"
		resources.ApplyResources(Me.btn_cm_horizontal_azimuth, "btn_cm_horizontal_azimuth")
		'
		'btn_cm_vertical_azimuth
		'
		Me.btn_cm_vertical_azimuth.Name = "btn_cm_vertical_azimuth"
		resources.ApplyResources(Me.btn_cm_vertical_azimuth, "btn_cm_vertical_azimuth")
		'
		'btn_cm_custom_azimuth
		'
		Me.btn_cm_custom_azimuth.BeginGroup = True
		Me.btn_cm_custom_azimuth.Name = "btn_cm_custom_azimuth"
		resources.ApplyResources(Me.btn_cm_custom_azimuth, "btn_cm_custom_azimuth")
		'
		'btn_cm_elevation
		'
		Me.btn_cm_elevation.Name = "btn_cm_elevation"
		Me.btn_cm_elevation.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_cm_elevation_reference, Me.btn_cm_elevation_middle, Me.btn_cm_elevation_custom})
		resources.ApplyResources(Me.btn_cm_elevation, "btn_cm_elevation")
		'
		'btn_cm_elevation_reference
		'
		Me.btn_cm_elevation_reference.Checked = True
		Me.btn_cm_elevation_reference.Name = "btn_cm_elevation_reference"
		resources.ApplyResources(Me.btn_cm_elevation_reference, "btn_cm_elevation_reference")
		'
		'btn_cm_elevation_middle
		'
		Me.btn_cm_elevation_middle.Name = "btn_cm_elevation_middle"
		resources.ApplyResources(Me.btn_cm_elevation_middle, "btn_cm_elevation_middle")
		'
		'btn_cm_elevation_custom
		'
		Me.btn_cm_elevation_custom.BeginGroup = True
		Me.btn_cm_elevation_custom.Name = "btn_cm_elevation_custom"
		resources.ApplyResources(Me.btn_cm_elevation_custom, "btn_cm_elevation_custom")
		'
		'BlastPlanViewControl
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.cm_right_click.SetContextMenuEx(Me, Me.viewport_context_menu)
		Me.Controls.Add(Me.cm_right_click)
		Me.Controls.Add(Me.Bar1)
		Me.Name = "BlastPlanViewControl"
		CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cm_right_click, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
