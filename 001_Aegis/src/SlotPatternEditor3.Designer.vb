<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SlotPatternEditor3
    Inherits Aegis.ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SlotPatternEditor3))
        Me.btn_view_hole_labels = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_show_grid = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_cut = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_copy = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonPlannedOverlaySettings = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_show_sequence = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_show_scale = New DevComponents.DotNetBar.ButtonItem()
        Me.txtb_newDiameter = New DevComponents.DotNetBar.TextBoxItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.txtBSlotName = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btn_insert_hole = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_snap = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_boundary = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_measure = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_sequence = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_paste = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_save = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_open = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_show_axis_labels = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.SlotEditor1 = New Aegis.SlotEditor()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.PropertyViewerPanel = New DevComponents.DotNetBar.PanelEx()
        Me.AdvPropertyGridHoles = New Aegis.StromaPropertyGrid(Me.components)
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.descriptionStromaTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.RibbonClientPanel1 = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar4 = New DevComponents.DotNetBar.RibbonBar()
        Me.container_namegrid = New DevComponents.DotNetBar.ItemContainer()
        Me.container_sequenceScale = New DevComponents.DotNetBar.ItemContainer()
        Me.SlotToolsRibbonBar = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.container_cutCopy = New DevComponents.DotNetBar.ItemContainer()
        Me.RibbonBar3 = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_abort = New DevComponents.DotNetBar.ButtonX()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.CustomValidator1 = New DevComponents.DotNetBar.Validator.CustomValidator()
        Me.CustomValidator2 = New DevComponents.DotNetBar.Validator.CustomValidator()
        Me.Highlighter1 = New DevComponents.DotNetBar.Validator.Highlighter()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.SuperValidator1 = New DevComponents.DotNetBar.Validator.SuperValidator()
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.SlotContextMenu = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx4.SuspendLayout()
        Me.PropertyViewerPanel.SuspendLayout()
        CType(Me.AdvPropertyGridHoles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonClientPanel1.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_view_hole_labels
        '
        Me.btn_view_hole_labels.Image = My.Resources.Resources.hole_names_16x16
        Me.btn_view_hole_labels.Name = "btn_view_hole_labels"
        Me.btn_view_hole_labels.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_view_hole_labels, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_view_hole_labels.SuperTooltip"), resources.GetString("btn_view_hole_labels.SuperTooltip1"), resources.GetString("btn_view_hole_labels.SuperTooltip2"), My.Resources.Resources.Hole_Labels_Show_32x32, CType(resources.GetObject("btn_view_hole_labels.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_view_hole_labels.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_view_hole_labels, "btn_view_hole_labels")
        '
        'btn_show_grid
        '
        Me.btn_show_grid.Checked = True
        Me.btn_show_grid.Image = My.Resources.Resources.grid_view_16x16
        Me.btn_show_grid.Name = "btn_show_grid"
        Me.btn_show_grid.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_show_grid, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_show_grid.SuperTooltip"), resources.GetString("btn_show_grid.SuperTooltip1"), resources.GetString("btn_show_grid.SuperTooltip2"), My.Resources.Resources.grid_view_32x32, CType(resources.GetObject("btn_show_grid.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_show_grid.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_show_grid, "btn_show_grid")
        '
        'btn_cut
        '
        Me.btn_cut.Image = My.Resources.Resources.clipboard_cut
        Me.btn_cut.Name = "btn_cut"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_cut, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_cut.SuperTooltip"), resources.GetString("btn_cut.SuperTooltip1"), resources.GetString("btn_cut.SuperTooltip2"), My.Resources.Resources.clipboard_cut_32x32, CType(resources.GetObject("btn_cut.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_cut.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_cut, "btn_cut")
        '
        'btn_copy
        '
        Me.btn_copy.Image = My.Resources.Resources.clipboard_copy
        Me.btn_copy.Name = "btn_copy"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_copy, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_copy.SuperTooltip"), resources.GetString("btn_copy.SuperTooltip1"), resources.GetString("btn_copy.SuperTooltip2"), My.Resources.Resources.clipboard_copy_32x32, CType(resources.GetObject("btn_copy.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_copy.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_copy, "btn_copy")
        '
        'ButtonPlannedOverlaySettings
        '
        Me.ButtonPlannedOverlaySettings.Image = My.Resources.Resources.settings_options_16x16
        Me.ButtonPlannedOverlaySettings.Name = "ButtonPlannedOverlaySettings"
        resources.ApplyResources(Me.ButtonPlannedOverlaySettings, "ButtonPlannedOverlaySettings")
        '
        'btn_show_sequence
        '
        Me.btn_show_sequence.Image = My.Resources.Resources.sequence_show_16x16
        Me.btn_show_sequence.Name = "btn_show_sequence"
        Me.btn_show_sequence.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_show_sequence, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_show_sequence.SuperTooltip"), resources.GetString("btn_show_sequence.SuperTooltip1"), resources.GetString("btn_show_sequence.SuperTooltip2"), My.Resources.Resources.Sequence_show_32x32, CType(resources.GetObject("btn_show_sequence.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_show_sequence.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_show_sequence, "btn_show_sequence")
        '
        'btn_show_scale
        '
        Me.btn_show_scale.Image = My.Resources.Resources.ratio_view_16x16
        Me.btn_show_scale.Name = "btn_show_scale"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_show_scale, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_show_scale.SuperTooltip"), resources.GetString("btn_show_scale.SuperTooltip1"), resources.GetString("btn_show_scale.SuperTooltip2"), My.Resources.Resources.ratio_view_32x32, CType(resources.GetObject("btn_show_scale.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_show_scale.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_show_scale, "btn_show_scale")
        '
        'txtb_newDiameter
        '
        Me.txtb_newDiameter.Name = "txtb_newDiameter"
        resources.ApplyResources(Me.txtb_newDiameter, "txtb_newDiameter")
        Me.txtb_newDiameter.WatermarkColor = System.Drawing.SystemColors.GrayText
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'txtBSlotName
        '
        resources.ApplyResources(Me.txtBSlotName, "txtBSlotName")
        Me.txtBSlotName.Border.Class = "TextBoxBorder"
        Me.txtBSlotName.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ErrorProvider1.SetIconAlignment(Me.txtBSlotName, CType(resources.GetObject("txtBSlotName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.txtBSlotName.Name = "txtBSlotName"
        Me.txtBSlotName.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.txtBSlotName, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("txtBSlotName.SuperTooltip"), resources.GetString("txtBSlotName.SuperTooltip1"), resources.GetString("txtBSlotName.SuperTooltip2"), My.Resources.Resources.text_24x24, CType(resources.GetObject("txtBSlotName.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("txtBSlotName.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        Me.SuperValidator1.SetValidator1(Me.txtBSlotName, Me.CustomValidator1)
        Me.SuperValidator1.SetValidator2(Me.txtBSlotName, Me.CustomValidator2)
        '
        'btn_insert_hole
        '
        Me.btn_insert_hole.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_insert_hole.FixedSize = New System.Drawing.Size(94, 36)
        Me.btn_insert_hole.Image = My.Resources.Resources.add_hole_32x32
        Me.btn_insert_hole.ImagePaddingHorizontal = 6
        Me.btn_insert_hole.Name = "btn_insert_hole"
        Me.btn_insert_hole.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.txtb_newDiameter})
        Me.btn_insert_hole.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_insert_hole, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_insert_hole.SuperTooltip"), resources.GetString("btn_insert_hole.SuperTooltip1"), resources.GetString("btn_insert_hole.SuperTooltip2"), My.Resources.Resources.add_hole_32x32, CType(resources.GetObject("btn_insert_hole.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_insert_hole.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_insert_hole, "btn_insert_hole")
        '
        'btn_snap
        '
        Me.btn_snap.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_snap.FixedSize = New System.Drawing.Size(85, 36)
        Me.btn_snap.Image = My.Resources.Resources.snap_to_grid_32x32
        Me.btn_snap.Name = "btn_snap"
        Me.btn_snap.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_snap, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_snap.SuperTooltip"), resources.GetString("btn_snap.SuperTooltip1"), resources.GetString("btn_snap.SuperTooltip2"), My.Resources.Resources.Snap_to_grid_alternative, CType(resources.GetObject("btn_snap.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_snap.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_snap, "btn_snap")
        '
        'btn_boundary
        '
        Me.btn_boundary.Image = CType(resources.GetObject("btn_boundary.Image"), System.Drawing.Image)
        Me.btn_boundary.Name = "btn_boundary"
        Me.btn_boundary.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_boundary, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_boundary.SuperTooltip"), resources.GetString("btn_boundary.SuperTooltip1"), resources.GetString("btn_boundary.SuperTooltip2"), My.Resources.Resources.boundary_define_32x32, CType(resources.GetObject("btn_boundary.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_boundary.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_boundary, "btn_boundary")
        '
        'btn_measure
        '
        Me.btn_measure.Image = My.Resources.Resources.tool_ruler_32x32
        Me.btn_measure.Name = "btn_measure"
        Me.btn_measure.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_measure, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_measure.SuperTooltip"), resources.GetString("btn_measure.SuperTooltip1"), resources.GetString("btn_measure.SuperTooltip2"), My.Resources.Resources.tool_ruler_48x48, CType(resources.GetObject("btn_measure.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_measure.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_measure, "btn_measure")
        '
        'btn_sequence
        '
        Me.btn_sequence.Image = My.Resources.Resources.Sequence_32x32
        Me.btn_sequence.Name = "btn_sequence"
        Me.btn_sequence.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_sequence, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_sequence.SuperTooltip"), resources.GetString("btn_sequence.SuperTooltip1"), resources.GetString("btn_sequence.SuperTooltip2"), My.Resources.Resources.Sequence_holes_48x48, CType(resources.GetObject("btn_sequence.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_sequence.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_sequence, "btn_sequence")
        '
        'btn_paste
        '
        Me.btn_paste.Image = My.Resources.Resources.clipboard_paste_32x23
        Me.btn_paste.Name = "btn_paste"
        Me.btn_paste.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_paste, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_paste.SuperTooltip"), resources.GetString("btn_paste.SuperTooltip1"), resources.GetString("btn_paste.SuperTooltip2"), My.Resources.Resources.clipboard_paste_32x23, CType(resources.GetObject("btn_paste.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_paste.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_paste, "btn_paste")
        '
        'btn_save
        '
        Me.btn_save.Enabled = False
        Me.btn_save.Image = My.Resources.Resources.save_32x32
        Me.btn_save.Name = "btn_save"
        Me.btn_save.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_save, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_save.SuperTooltip"), resources.GetString("btn_save.SuperTooltip1"), resources.GetString("btn_save.SuperTooltip2"), My.Resources.Resources.save_32x32, CType(resources.GetObject("btn_save.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_save.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_save, "btn_save")
        '
        'btn_open
        '
        Me.btn_open.Image = My.Resources.Resources.folder_open_32x32
        Me.btn_open.Name = "btn_open"
        Me.btn_open.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_open, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_open.SuperTooltip"), resources.GetString("btn_open.SuperTooltip1"), resources.GetString("btn_open.SuperTooltip2"), My.Resources.Resources.save_32x32, CType(resources.GetObject("btn_open.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_open.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_open, "btn_open")
        '
        'btn_show_axis_labels
        '
        Me.btn_show_axis_labels.AutoCheckOnClick = True
        Me.btn_show_axis_labels.Image = My.Resources.Resources.axis_labels_16x16
        Me.btn_show_axis_labels.Name = "btn_show_axis_labels"
        Me.btn_show_axis_labels.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_show_axis_labels, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_show_axis_labels.SuperTooltip"), resources.GetString("btn_show_axis_labels.SuperTooltip1"), resources.GetString("btn_show_axis_labels.SuperTooltip2"), CType(resources.GetObject("btn_show_axis_labels.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_show_axis_labels.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_show_axis_labels.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_show_axis_labels, "btn_show_axis_labels")
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx1.Controls.Add(Me.PanelEx3)
        Me.PanelEx1.Controls.Add(Me.RibbonClientPanel1)
        Me.PanelEx1.Controls.Add(Me.btn_abort)
        Me.PanelEx1.Controls.Add(Me.btn_ok)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.ErrorProvider1.SetIconAlignment(Me.PanelEx1, CType(resources.GetObject("PanelEx1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx3.Controls.Add(Me.ContextMenuBar1)
        Me.PanelEx3.Controls.Add(Me.SlotEditor1)
        Me.PanelEx3.Controls.Add(Me.ExpandableSplitter1)
        Me.PanelEx3.Controls.Add(Me.PanelEx4)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.ErrorProvider1.SetIconAlignment(Me.PanelEx3, CType(resources.GetObject("PanelEx3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'SlotEditor1
        '
        Me.SlotEditor1.BottomColor = System.Drawing.Color.White
        Me.SlotEditor1.CommonRadii = Nothing
        Me.SlotEditor1.DisplayBaseUnits = False
        resources.ApplyResources(Me.SlotEditor1, "SlotEditor1")
        Me.SlotEditor1.GridSnap = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.SlotEditor1, CType(resources.GetObject("SlotEditor1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.SlotEditor1.Loaded = False
        Me.SlotEditor1.Mode = Aegis.SlotEditor.ModeType.Selection
        Me.SlotEditor1.Name = "SlotEditor1"
        Me.SlotEditor1.Radii = New Double(-1) {}
        Me.SlotEditor1.ShowAxisLabels = False
        Me.SlotEditor1.ShowGrid = False
        Me.SlotEditor1.ShowHoleLabels = False
        Me.SlotEditor1.ShowRatio = False
        Me.SlotEditor1.ShowSequenceLabels = False
        Me.SlotEditor1.Slot = Nothing
        Me.SlotEditor1.TabStop = False
        Me.SlotEditor1.TopColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.SlotEditor1.ViewportTextColor = System.Drawing.Color.Black
        '
        'ExpandableSplitter1
        '
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        resources.ApplyResources(Me.ExpandableSplitter1, "ExpandableSplitter1")
        Me.ExpandableSplitter1.ExpandableControl = Me.PanelEx4
        Me.ExpandableSplitter1.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitter1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter1.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ErrorProvider1.SetIconAlignment(Me.ExpandableSplitter1, CType(resources.GetObject("ExpandableSplitter1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2010
        Me.ExpandableSplitter1.TabStop = False
        '
        'PanelEx4
        '
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx4.Controls.Add(Me.PropertyViewerPanel)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.ErrorProvider1.SetIconAlignment(Me.PanelEx4, CType(resources.GetObject("PanelEx4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx4.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx4.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx4.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        Me.PanelEx4.TextDockConstrained = False
        '
        'PropertyViewerPanel
        '
        Me.PropertyViewerPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.PropertyViewerPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PropertyViewerPanel.Controls.Add(Me.AdvPropertyGridHoles)
        Me.PropertyViewerPanel.Controls.Add(Me.LabelX3)
        Me.PropertyViewerPanel.Controls.Add(Me.LabelX2)
        Me.PropertyViewerPanel.Controls.Add(Me.descriptionStromaTextbox)
        Me.PropertyViewerPanel.Controls.Add(Me.LabelX1)
        Me.PropertyViewerPanel.Controls.Add(Me.txtBSlotName)
        Me.PropertyViewerPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PropertyViewerPanel, "PropertyViewerPanel")
        Me.ErrorProvider1.SetIconAlignment(Me.PropertyViewerPanel, CType(resources.GetObject("PropertyViewerPanel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.PropertyViewerPanel.Name = "PropertyViewerPanel"
        Me.PropertyViewerPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PropertyViewerPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PropertyViewerPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PropertyViewerPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PropertyViewerPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PropertyViewerPanel.Style.GradientAngle = 90
        '
        'AdvPropertyGridHoles
        '
        resources.ApplyResources(Me.AdvPropertyGridHoles, "AdvPropertyGridHoles")
        Me.AdvPropertyGridHoles.Appearance.PropertyValueErrorImage = My.Resources.Resources.error_red_16x16
        Me.AdvPropertyGridHoles.GridLinesColor = System.Drawing.Color.WhiteSmoke
        Me.ErrorProvider1.SetIconAlignment(Me.AdvPropertyGridHoles, CType(resources.GetObject("AdvPropertyGridHoles.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.AdvPropertyGridHoles.Name = "AdvPropertyGridHoles"
        Me.AdvPropertyGridHoles.PropertySort = DevComponents.DotNetBar.ePropertySort.Categorized
        Me.AdvPropertyGridHoles.SearchBoxVisible = False
        Me.AdvPropertyGridHoles.ToolbarVisible = False
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ErrorProvider1.SetIconAlignment(Me.LabelX3, CType(resources.GetObject("LabelX3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.LabelX3.Name = "LabelX3"
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ErrorProvider1.SetIconAlignment(Me.LabelX2, CType(resources.GetObject("LabelX2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'descriptionStromaTextbox
        '
        resources.ApplyResources(Me.descriptionStromaTextbox, "descriptionStromaTextbox")
        Me.descriptionStromaTextbox.Border.Class = "TextBoxBorder"
        Me.descriptionStromaTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ErrorProvider1.SetIconAlignment(Me.descriptionStromaTextbox, CType(resources.GetObject("descriptionStromaTextbox.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.descriptionStromaTextbox.Name = "descriptionStromaTextbox"
        Me.descriptionStromaTextbox.PreventEnterBeep = True
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ErrorProvider1.SetIconAlignment(Me.LabelX1, CType(resources.GetObject("LabelX1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'RibbonClientPanel1
        '
        Me.RibbonClientPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.RibbonClientPanel1.Controls.Add(Me.RibbonPanel1)
        resources.ApplyResources(Me.RibbonClientPanel1, "RibbonClientPanel1")
        Me.ErrorProvider1.SetIconAlignment(Me.RibbonClientPanel1, CType(resources.GetObject("RibbonClientPanel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.RibbonClientPanel1.Name = "RibbonClientPanel1"
        Me.RibbonClientPanel1.Style.Class = ""
        Me.RibbonClientPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar4)
        Me.RibbonPanel1.Controls.Add(Me.SlotToolsRibbonBar)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar1)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar3)
        resources.ApplyResources(Me.RibbonPanel1, "RibbonPanel1")
        Me.ErrorProvider1.SetIconAlignment(Me.RibbonPanel1, CType(resources.GetObject("RibbonPanel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonBar4
        '
        Me.RibbonBar4.AutoOverflowEnabled = True
        Me.RibbonBar4.AutoSizeIncludesTitle = True
        Me.RibbonBar4.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar4, "RibbonBar4")
        Me.RibbonBar4.DragDropSupport = True
        Me.ErrorProvider1.SetIconAlignment(Me.RibbonBar4, CType(resources.GetObject("RibbonBar4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.RibbonBar4.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.container_namegrid, Me.container_sequenceScale, Me.btn_show_axis_labels})
        Me.RibbonBar4.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar4.Name = "RibbonBar4"
        Me.RibbonBar4.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar4.TabStop = False
        Me.RibbonBar4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'container_namegrid
        '
        Me.container_namegrid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.container_namegrid.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.container_namegrid.Name = "container_namegrid"
        Me.container_namegrid.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_view_hole_labels, Me.btn_show_grid})
        Me.container_namegrid.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.container_namegrid.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'container_sequenceScale
        '
        Me.container_sequenceScale.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.container_sequenceScale.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.container_sequenceScale.Name = "container_sequenceScale"
        Me.container_sequenceScale.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_show_sequence, Me.btn_show_scale})
        Me.container_sequenceScale.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.container_sequenceScale.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'SlotToolsRibbonBar
        '
        Me.SlotToolsRibbonBar.AutoOverflowEnabled = True
        Me.SlotToolsRibbonBar.AutoSizeIncludesTitle = True
        Me.SlotToolsRibbonBar.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlotToolsRibbonBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlotToolsRibbonBar.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.SlotToolsRibbonBar, "SlotToolsRibbonBar")
        Me.SlotToolsRibbonBar.DragDropSupport = True
        Me.ErrorProvider1.SetIconAlignment(Me.SlotToolsRibbonBar, CType(resources.GetObject("SlotToolsRibbonBar.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.SlotToolsRibbonBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_insert_hole, Me.btn_snap, Me.btn_boundary, Me.btn_measure, Me.btn_sequence})
        Me.SlotToolsRibbonBar.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SlotToolsRibbonBar.Name = "SlotToolsRibbonBar"
        Me.SlotToolsRibbonBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SlotToolsRibbonBar.TabStop = False
        Me.SlotToolsRibbonBar.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlotToolsRibbonBar.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SlotToolsRibbonBar.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.AutoSizeIncludesTitle = True
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.DragDropSupport = True
        Me.ErrorProvider1.SetIconAlignment(Me.RibbonBar1, CType(resources.GetObject("RibbonBar1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_paste, Me.container_cutCopy})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar1.TabStop = False
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'container_cutCopy
        '
        Me.container_cutCopy.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.container_cutCopy.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.container_cutCopy.Name = "container_cutCopy"
        Me.container_cutCopy.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_cut, Me.btn_copy})
        Me.container_cutCopy.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.container_cutCopy.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonBar3
        '
        Me.RibbonBar3.AutoOverflowEnabled = True
        Me.RibbonBar3.AutoSizeIncludesTitle = True
        Me.RibbonBar3.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar3, "RibbonBar3")
        Me.RibbonBar3.DragDropSupport = True
        Me.ErrorProvider1.SetIconAlignment(Me.RibbonBar3, CType(resources.GetObject("RibbonBar3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.RibbonBar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_save, Me.btn_open})
        Me.RibbonBar3.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar3.Name = "RibbonBar3"
        Me.RibbonBar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonBar3.TabStop = False
        Me.RibbonBar3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'btn_abort
        '
        Me.btn_abort.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_abort, "btn_abort")
        Me.btn_abort.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ErrorProvider1.SetIconAlignment(Me.btn_abort, CType(resources.GetObject("btn_abort.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btn_abort.Name = "btn_abort"
        Me.btn_abort.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'btn_ok
        '
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ErrorProvider1.SetIconAlignment(Me.btn_ok, CType(resources.GetObject("btn_ok.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'CustomValidator1
        '
        resources.ApplyResources(Me.CustomValidator1, "CustomValidator1")
        Me.CustomValidator1.HighlightColor = DevComponents.DotNetBar.Validator.eHighlightColor.Red
        '
        'CustomValidator2
        '
        resources.ApplyResources(Me.CustomValidator2, "CustomValidator2")
        Me.CustomValidator2.HighlightColor = DevComponents.DotNetBar.Validator.eHighlightColor.Red
        '
        'Highlighter1
        '
        Me.Highlighter1.ContainerControl = Me
        Me.Highlighter1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'SuperValidator1
        '
        Me.SuperValidator1.CancelValidatingOnControl = False
        Me.SuperValidator1.ContainerControl = Me
        Me.SuperValidator1.Highlighter = Me.Highlighter1
        Me.SuperValidator1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SuperValidator1.ValidationType = DevComponents.DotNetBar.Validator.eValidationType.OnFormClosing
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        resources.ApplyResources(Me.ContextMenuBar1, "ContextMenuBar1")
        Me.ContextMenuBar1.IsMaximized = False
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SlotContextMenu})
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.ContextMenuBar1.TabStop = False
        '
        'SlotContextMenu
        '
        Me.SlotContextMenu.AutoExpandOnClick = True
        Me.SlotContextMenu.Name = "SlotContextMenu"
        resources.ApplyResources(Me.SlotContextMenu, "SlotContextMenu")
        '
        'SlotPatternEditor3
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SlotPatternEditor3"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx4.ResumeLayout(False)
        Me.PropertyViewerPanel.ResumeLayout(False)
        CType(Me.AdvPropertyGridHoles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonClientPanel1.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SlotEditor1 As Aegis.SlotEditor
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_abort As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Private WithEvents ButtonPlannedOverlaySettings As DevComponents.DotNetBar.ButtonItem
    Private WithEvents RibbonClientPanel1 As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
    Private WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBar3 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_save As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SlotToolsRibbonBar As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_insert_hole As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_boundary As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_snap As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_measure As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_paste As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents container_cutCopy As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_cut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_copy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RibbonBar4 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents container_namegrid As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_view_hole_labels As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_show_grid As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_sequence As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents container_sequenceScale As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_show_sequence As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_show_scale As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents txtb_newDiameter As DevComponents.DotNetBar.TextBoxItem
    Friend WithEvents PropertyViewerPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents descriptionStromaTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents txtBSlotName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SuperValidator1 As DevComponents.DotNetBar.Validator.SuperValidator
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents Highlighter1 As DevComponents.DotNetBar.Validator.Highlighter
    Friend WithEvents CustomValidator1 As DevComponents.DotNetBar.Validator.CustomValidator
    Friend WithEvents CustomValidator2 As DevComponents.DotNetBar.Validator.CustomValidator
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents btn_open As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_show_axis_labels As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AdvPropertyGridHoles As Aegis.StromaPropertyGrid
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents SlotContextMenu As DevComponents.DotNetBar.ButtonItem
End Class
