<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BlastRingViewControl
    Inherits AbstractViewportControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlastRingViewControl))

        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.paddingLabel = New DevComponents.DotNetBar.LabelItem()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_ring = New RingSelectionButtonItem()
        Me.ButtonItem7 = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.btn_zoom_fit = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_center_viewport = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_measuring_tool = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_offset = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_offset_ring = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_offset_custom = New DevComponents.DotNetBar.ButtonItem()
        Me.lbl_slice_plane_offset = New DevComponents.DotNetBar.LabelItem()
        Me.Slider1 = New DevComponents.DotNetBar.SliderItem()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.cm_right_click = New DevComponents.DotNetBar.ContextMenuBar()
        Me.viewport_context_menu = New DevComponents.DotNetBar.ButtonItem()
        Me.lbl_assign = New DevComponents.DotNetBar.LabelItem()
        Me.btn_cm_selected_assign = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_cm_selected_unassign = New DevComponents.DotNetBar.ButtonItem()
        Me.lbl_selection = New DevComponents.DotNetBar.LabelItem()
        Me.btn_cm_select_all = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_cm_select_all_with_explosive = New DevComponents.DotNetBar.ButtonItem()
        Me.lbl_viewport = New DevComponents.DotNetBar.LabelItem()
        Me.btn_cm_zoom_fit = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_cm_center_viewport = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_cm_measure = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_cm_offset = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_cm_offset_ring = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_cm_offset_custom = New DevComponents.DotNetBar.ButtonItem()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cm_right_click, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'padding_label
        '
        Me.paddingLabel.Name = "padding_label"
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
        Me.Bar1.DoubleClickBehavior = DevComponents.DotNetBar.eDoubleClickBarBehavior.Dock
        Me.Bar1.FadeEffect = True
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_ring, Me.ButtonItem7, Me.lbl_slice_plane_offset, Me.Slider1})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.SaveLayoutChanges = False
        Me.Bar1.SingleLineColor = System.Drawing.Color.Black
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.Bar1.TabStop = False
        '
        'btn_ring
        '
        Me.btn_ring.AutoExpandOnClick = True
        Me.btn_ring.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_ring.Image = My.Resources.ring_16x16
        Me.btn_ring.Items = Nothing
        Me.btn_ring.Name = "btn_ring"
        Me.btn_ring.SelectedItem = Nothing
        Me.btn_ring.SplitButton = True
        resources.ApplyResources(Me.btn_ring, "btn_ring")
        '
        'ButtonItem7
        '
        Me.ButtonItem7.AutoExpandOnClick = True
        Me.ButtonItem7.Image = My.Resources.plane_16x16
        Me.ButtonItem7.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.ButtonItem7.Name = "ButtonItem7"
        Me.ButtonItem7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.btn_zoom_fit, Me.btn_center_viewport, Me.btn_measuring_tool, Me.btn_offset})
        resources.ApplyResources(Me.ButtonItem7, "ButtonItem7")
        '
        'LabelItem1
        '
        Me.LabelItem1.BackColor = System.Drawing.Color.FromArgb(221, 231, 238)
        Me.LabelItem1.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.LabelItem1.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.LabelItem1.ForeColor = System.Drawing.Color.FromArgb(0, 21, 110)
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.PaddingBottom = 1
        Me.LabelItem1.PaddingLeft = 10
        Me.LabelItem1.PaddingTop = 1
        Me.LabelItem1.SingleLineColor = System.Drawing.Color.FromArgb(197, 197, 197)
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'btn_zoom_fit
        '
        Me.btn_zoom_fit.Image = My.Resources.zoom_fit_16x16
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
        Me.btn_measuring_tool.Image = My.Resources.tool_ruler_16x16
        Me.btn_measuring_tool.Name = "btn_measuring_tool"
        resources.ApplyResources(Me.btn_measuring_tool, "btn_measuring_tool")
        '
        'btn_offset
        '
        Me.btn_offset.Name = "btn_offset"
        Me.btn_offset.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_offset_ring, Me.btn_offset_custom})
        resources.ApplyResources(Me.btn_offset, "btn_offset")
        '
        'btn_offset_ring
        '
        Me.btn_offset_ring.Checked = True
        Me.btn_offset_ring.Name = "btn_offset_ring"
        resources.ApplyResources(Me.btn_offset_ring, "btn_offset_ring")
        '
        'btn_offset_custom
        '
        Me.btn_offset_custom.BeginGroup = True
        Me.btn_offset_custom.Name = "btn_offset_custom"
        resources.ApplyResources(Me.btn_offset_custom, "btn_offset_custom")
        '
        'lbl_slice_plane_offset
        '
        Me.lbl_slice_plane_offset.BackColor = System.Drawing.Color.Transparent
        Me.lbl_slice_plane_offset.BeginGroup = True
        Me.lbl_slice_plane_offset.BorderSide = DevComponents.DotNetBar.eBorderSide.None
        Me.lbl_slice_plane_offset.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.lbl_slice_plane_offset.ForeColor = System.Drawing.Color.FromArgb(0, 21, 110)
        Me.lbl_slice_plane_offset.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.lbl_slice_plane_offset.Name = "lbl_slice_plane_offset"
        Me.lbl_slice_plane_offset.PaddingBottom = 1
        Me.lbl_slice_plane_offset.PaddingLeft = 1
        Me.lbl_slice_plane_offset.PaddingTop = 1
        Me.lbl_slice_plane_offset.SingleLineColor = System.Drawing.Color.FromArgb(197, 197, 197)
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
        Me.cm_right_click.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.cm_right_click.TabStop = False
        '
        'viewport_context_menu
        '
        Me.viewport_context_menu.AutoExpandOnClick = True
        Me.viewport_context_menu.Name = "viewport_context_menu"
        Me.viewport_context_menu.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lbl_assign, Me.btn_cm_selected_assign, Me.btn_cm_selected_unassign, Me.lbl_selection, Me.btn_cm_select_all, Me.btn_cm_select_all_with_explosive, Me.lbl_viewport, Me.btn_cm_zoom_fit, Me.btn_cm_center_viewport, Me.btn_cm_measure, Me.btn_cm_offset})
        resources.ApplyResources(Me.viewport_context_menu, "viewport_context_menu")
        '
        'lbl_assign
        '
        Me.lbl_assign.BackColor = System.Drawing.Color.FromArgb(221, 231, 238)
        Me.lbl_assign.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.lbl_assign.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.lbl_assign.ForeColor = System.Drawing.Color.FromArgb(0, 21, 110)
        Me.lbl_assign.Name = "lbl_assign"
        Me.lbl_assign.PaddingBottom = 1
        Me.lbl_assign.PaddingLeft = 10
        Me.lbl_assign.PaddingTop = 1
        Me.lbl_assign.SingleLineColor = System.Drawing.Color.FromArgb(197, 197, 197)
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
        Me.lbl_selection.BackColor = System.Drawing.Color.FromArgb(221, 231, 238)
        Me.lbl_selection.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.lbl_selection.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.lbl_selection.ForeColor = System.Drawing.Color.FromArgb(0, 21, 110)
        Me.lbl_selection.Name = "lbl_selection"
        Me.lbl_selection.PaddingBottom = 1
        Me.lbl_selection.PaddingLeft = 10
        Me.lbl_selection.PaddingTop = 1
        Me.lbl_selection.SingleLineColor = System.Drawing.Color.FromArgb(197, 197, 197)
        resources.ApplyResources(Me.lbl_selection, "lbl_selection")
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
        Me.lbl_viewport.BackColor = System.Drawing.Color.FromArgb(221, 231, 238)
        Me.lbl_viewport.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.lbl_viewport.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.lbl_viewport.ForeColor = System.Drawing.Color.FromArgb(0, 21, 110)
        Me.lbl_viewport.Name = "lbl_viewport"
        Me.lbl_viewport.PaddingBottom = 1
        Me.lbl_viewport.PaddingLeft = 10
        Me.lbl_viewport.PaddingTop = 1
        Me.lbl_viewport.SingleLineColor = System.Drawing.Color.FromArgb(197, 197, 197)
        resources.ApplyResources(Me.lbl_viewport, "lbl_viewport")
        '
        'btn_cm_zoom_fit
        '
        Me.btn_cm_zoom_fit.Image = My.Resources.zoom_fit_16x16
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
        Me.btn_cm_measure.Image = My.Resources.tool_ruler_16x16
        Me.btn_cm_measure.Name = "btn_cm_measure"
        resources.ApplyResources(Me.btn_cm_measure, "btn_cm_measure")
        '
        'btn_cm_offset
        '
        Me.btn_cm_offset.Name = "btn_cm_offset"
        Me.btn_cm_offset.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_cm_offset_ring, Me.btn_cm_offset_custom})
        resources.ApplyResources(Me.btn_cm_offset, "btn_cm_offset")
        '
        'btn_cm_offset_ring
        '
        Me.btn_cm_offset_ring.Checked = True
        Me.btn_cm_offset_ring.Name = "btn_cm_offset_ring"
        resources.ApplyResources(Me.btn_cm_offset_ring, "btn_cm_offset_ring")
        '
        'btn_cm_offset_custom
        '
        Me.btn_cm_offset_custom.BeginGroup = True
        Me.btn_cm_offset_custom.Name = "btn_cm_offset_custom"
        resources.ApplyResources(Me.btn_cm_offset_custom, "btn_cm_offset_custom")
        '
        'BlastRingViewControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cm_right_click.SetContextMenuEx(Me, Me.viewport_context_menu)
        Me.Controls.Add(Me.cm_right_click)
        Me.Controls.Add(Me.Bar1)
        Me.Name = "BlastRingViewControl"
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cm_right_click, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents paddingLabel As DevComponents.DotNetBar.LabelItem
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ButtonItem7 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Slider1 As DevComponents.DotNetBar.SliderItem
    Friend WithEvents lbl_slice_plane_offset As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_zoom_fit As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_measuring_tool As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_offset As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_offset_ring As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_offset_custom As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_center_viewport As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cm_right_click As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents viewport_context_menu As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lbl_viewport As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_cm_zoom_fit As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_cm_center_viewport As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_cm_measure As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_cm_offset As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_cm_offset_ring As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_cm_offset_custom As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lbl_assign As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_cm_selected_assign As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_cm_selected_unassign As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lbl_selection As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_cm_select_all As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_cm_select_all_with_explosive As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_ring As RingSelectionButtonItem

End Class
