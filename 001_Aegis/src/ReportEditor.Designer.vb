Partial Public Class ReportEditor
    Inherits ChildFormSuperClass

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportEditor))
        Me.StatusBarStrip1 = New DevComponents.DotNetBar.Bar()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_preivous_page = New DevComponents.DotNetBar.ButtonItem()
        Me.lbl_ring_browser_index = New DevComponents.DotNetBar.LabelItem()
        Me.btn_next_page = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.slider_page_zoom = New DevComponents.DotNetBar.SliderItem()
        Me.RibbonTab = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.rc_close = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_close = New DevComponents.DotNetBar.ButtonItem()
        Me.rc_help = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_help = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_help_editor = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_help_items = New DevComponents.DotNetBar.ButtonItem()
        Me.rc_hole = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_hole_expansion_expression = New DevComponents.DotNetBar.ButtonItem()
        Me.rc_cad_viewing_options = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_cad_view_pan = New DevComponents.DotNetBar.ButtonItem()
        Me.cadViewingOptionsContainer = New DevComponents.DotNetBar.ItemContainer()
        Me.lbl_cad_view_scale = New DevComponents.DotNetBar.LabelItem()
        Me.chb_cad_view_automatic = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer()
        Me.slider_cad_view = New DevComponents.DotNetBar.SliderItem()
        Me.btn_ring_view_grid = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_ring_view_item_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.rc_slot_viewing_options = New DevComponents.DotNetBar.RibbonBar()
        Me.slotViewingOptions = New DevComponents.DotNetBar.ItemContainer()
        Me.lbl_slot_view_scale = New DevComponents.DotNetBar.ButtonItem()
        Me.chb_slot_view_automatic = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ItemContainer9 = New DevComponents.DotNetBar.ItemContainer()
        Me.slider_slot_view = New DevComponents.DotNetBar.SliderItem()
        Me.btn_slot_grid = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_slot_grid_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.rc_report_items = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_items_insert = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_item_rectangle = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_item_text = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_item_image = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_item_arrow = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_item_table = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_item_dimension = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_item_scale = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_cad_image = New DevComponents.DotNetBar.ButtonItem()
        Me.label_lines = New DevComponents.DotNetBar.LabelItem()
        Me.mi_item_line = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_line_arrow = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_line_double_arrow = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_items_project = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_project_table = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_project_legend = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_project_comparison = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_project_reference_line = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_project_explosives = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem22 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem23 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem24 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem25 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem26 = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_remote_drilling = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_project_compare_scenario_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_project_compare_ringset_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_project_compare_explosive_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_project_compare_detonator_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_project_compare_primer_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_items_scenario = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_blast_summary = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_properties = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_ringset_summary = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ExtendedHoleTableButton = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_explosive_table = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem17 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem18 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem19 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem20 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem21 = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_ring_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_ring_costs_summary = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_blast_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_explosive_cost = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_primer_cost = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_scenario_detonator_cost = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_items_ringset = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_summary = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_long_section_view = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_planview = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_delay_timing_view_rs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_view_by_index_rs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_properties = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_hole_table = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_drill_angle = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_length_diameter = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_explosives = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_rs_primer_table = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem4 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem10 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem8 = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_rs_detonator_by_leg_length = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_detonator_by_leg_length_and_delay_rs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_ring_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_explosive_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_primer_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ringset_detonator_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_items_ring = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_table = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_view = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_properties = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_block_model_evaluation_results = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_diameter = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_explosive = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_azimuth = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_r_primer_table = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem6 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem7 = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_r_detonator_by_leg_length = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_detonator_by_leg_length_and_delay_ring = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_context_hole_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_explosive_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_primer_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_detonator_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_items_blast = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_blast_properties = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_blast_sequence_table = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_weight_per_delay_table = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_blast_explosive_summary = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_blastPlanView = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_plan_view_blast_timing = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_ring_view_by_index_blast = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_blast_primer_count = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem5 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem11 = New DevComponents.DotNetBar.ButtonItem()
        Me.MenuItem9 = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_detonator_by_leg_length = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_detonator_by_leg_length_and_delay = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_blast_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_blast_explosive_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_blast_detonator_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_blast_primer_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_items_slot = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_slot_view = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_slot_table = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_slot_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_slot_explosive_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_slot_detonator_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_slot_primer_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_items_arrange = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_arrange_to_front = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_arrange_to_back = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_arrange_forward = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_arrange_backward = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_items_delete = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_items_gallery = New DevComponents.DotNetBar.ButtonItem()
        Me.rc_page = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_page_add = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_page_up = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_page_down = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_page_delete = New DevComponents.DotNetBar.ButtonItem()
        Me.rc_printing = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_print_preview = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_print = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_print_orientation = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_print_orientation_portrait = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_print_orientation_landscape = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer()
        Me.cbo_print_select_printer = New DevComponents.DotNetBar.ComboBoxItem()
        Me.cbo_print_select_paper = New DevComponents.DotNetBar.ComboBoxItem()
        Me.chb_print_interleave_pages = New DevComponents.DotNetBar.CheckBoxItem()
        Me.rc_clipboard = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_clipboard_paste = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_clipboard_paste_multiple = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_clipboard_cut = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_clipboard_copy = New DevComponents.DotNetBar.ButtonItem()
        Me.rc_save = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_save = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_save_as = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_report_info = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.PropertyGrid1 = New StromaPropertyGrid(Me.components)
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.ReportPageBrowser1 = New ReportPageBrowser()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ClientPanel1 = New NoScrollClientPanel()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        CType(Me.StatusBarStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonTab.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        CType(Me.PropertyGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ClientPanel1.SuspendLayout()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusBarStrip1
        '
        resources.ApplyResources(Me.StatusBarStrip1, "StatusBarStrip1")
        Me.StatusBarStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.StatusBar
        Me.StatusBarStrip1.AutoCreateCaptionMenu = False
        Me.StatusBarStrip1.BarType = DevComponents.DotNetBar.eBarType.StatusBar
        Me.StatusBarStrip1.CanAutoHide = False
        Me.StatusBarStrip1.CanCustomize = False
        Me.StatusBarStrip1.CanDockBottom = False
        Me.StatusBarStrip1.CanDockLeft = False
        Me.StatusBarStrip1.CanDockRight = False
        Me.StatusBarStrip1.CanDockTab = False
        Me.StatusBarStrip1.CanDockTop = False
        Me.StatusBarStrip1.CanMaximizeFloating = False
        Me.StatusBarStrip1.CanMove = False
        Me.StatusBarStrip1.CanReorderTabs = False
        Me.StatusBarStrip1.CanUndock = False
        Me.StatusBarStrip1.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.ResizeHandle
        Me.StatusBarStrip1.IsMaximized = False
        Me.StatusBarStrip1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1, Me.LabelItem1, Me.ItemContainer2})
        Me.StatusBarStrip1.Name = "StatusBarStrip1"
        Me.StatusBarStrip1.Stretch = True
        Me.StatusBarStrip1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.StatusBarStrip1.TabStop = False
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.CanCustomize = False
        Me.ItemContainer1.GlobalName = "ItemContainer1"
        Me.ItemContainer1.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.ItemContainer1.MinimumSize = New System.Drawing.Size(80, 0)
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.ReserveLeftSpace = True
        Me.ItemContainer1.ResizeItemsToFit = False
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_preivous_page, Me.lbl_ring_browser_index, Me.btn_next_page})
        Me.ItemContainer1.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.TitleVisible = False
        Me.ItemContainer1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'btn_preivous_page
        '
        Me.btn_preivous_page.Image = Global.Aegis.My.Resources.Resources.arrow_left_16x16
        Me.btn_preivous_page.Name = "btn_preivous_page"
        resources.ApplyResources(Me.btn_preivous_page, "btn_preivous_page")
        '
        'lbl_ring_browser_index
        '
        Me.lbl_ring_browser_index.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lbl_ring_browser_index.ForeColor = System.Drawing.SystemColors.Control
        Me.lbl_ring_browser_index.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.lbl_ring_browser_index.Name = "lbl_ring_browser_index"
        Me.lbl_ring_browser_index.PaddingLeft = 5
        Me.lbl_ring_browser_index.PaddingRight = 5
        Me.lbl_ring_browser_index.PaddingTop = 5
        Me.lbl_ring_browser_index.ShowSubItems = False
        Me.lbl_ring_browser_index.Stretch = True
        resources.ApplyResources(Me.lbl_ring_browser_index, "lbl_ring_browser_index")
        Me.lbl_ring_browser_index.TextAlignment = System.Drawing.StringAlignment.Center
        Me.lbl_ring_browser_index.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'btn_next_page
        '
        Me.btn_next_page.Image = Global.Aegis.My.Resources.Resources.arrow_right_16x16
        Me.btn_next_page.Name = "btn_next_page"
        resources.ApplyResources(Me.btn_next_page, "btn_next_page")
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.ShowSubItems = False
        Me.LabelItem1.Stretch = True
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.slider_page_zoom})
        Me.ItemContainer2.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'slider_page_zoom
        '
        Me.slider_page_zoom.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.slider_page_zoom.Maximum = 200
        Me.slider_page_zoom.Name = "slider_page_zoom"
        resources.ApplyResources(Me.slider_page_zoom, "slider_page_zoom")
        Me.slider_page_zoom.Value = 100
        '
        'RibbonTab
        '
        Me.RibbonTab.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonTab.Controls.Add(Me.RibbonPanel1)
        resources.ApplyResources(Me.RibbonTab, "RibbonTab")
        Me.RibbonTab.Name = "RibbonTab"
        Me.RibbonTab.Style.Class = ""
        Me.RibbonTab.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonTab.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonTab.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonPanel1
        '
        resources.ApplyResources(Me.RibbonPanel1, "RibbonPanel1")
        Me.RibbonPanel1.CausesValidation = False
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanel1.Controls.Add(Me.rc_close)
        Me.RibbonPanel1.Controls.Add(Me.rc_help)
        Me.RibbonPanel1.Controls.Add(Me.rc_hole)
        Me.RibbonPanel1.Controls.Add(Me.rc_cad_viewing_options)
        Me.RibbonPanel1.Controls.Add(Me.rc_slot_viewing_options)
        Me.RibbonPanel1.Controls.Add(Me.rc_report_items)
        Me.RibbonPanel1.Controls.Add(Me.rc_page)
        Me.RibbonPanel1.Controls.Add(Me.rc_printing)
        Me.RibbonPanel1.Controls.Add(Me.rc_clipboard)
        Me.RibbonPanel1.Controls.Add(Me.rc_save)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'rc_close
        '
        Me.rc_close.AutoOverflowEnabled = False
        Me.rc_close.AutoSizeItems = False
        Me.rc_close.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_close.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_close.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_close, "rc_close")
        Me.rc_close.DragDropSupport = True
        Me.rc_close.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.rc_close.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_close})
        Me.rc_close.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_close.Name = "rc_close"
        Me.rc_close.ResizeItemsToFit = False
        Me.rc_close.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.rc_close.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_close.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_close
        '
        Me.btn_close.Image = Global.Aegis.My.Resources.Resources.close_window_32x32
        Me.btn_close.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_close.Name = "btn_close"
        Me.btn_close.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_close, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_close.SuperTooltip"), resources.GetString("btn_close.SuperTooltip1"), resources.GetString("btn_close.SuperTooltip2"), CType(resources.GetObject("btn_close.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_close.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_close.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_close.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_close.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_close.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_close, "btn_close")
        '
        'rc_help
        '
        Me.rc_help.AutoOverflowEnabled = False
        Me.rc_help.AutoSizeItems = False
        Me.rc_help.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_help.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_help.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_help, "rc_help")
        Me.rc_help.DragDropSupport = True
        Me.rc_help.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.rc_help.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_help})
        Me.rc_help.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_help.Name = "rc_help"
        Me.rc_help.ResizeItemsToFit = False
        Me.rc_help.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.rc_help.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_help.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_help
        '
        Me.btn_help.Image = Global.Aegis.My.Resources.Resources.help_32x32
        Me.btn_help.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_help.Name = "btn_help"
        Me.btn_help.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_help_editor, Me.mi_help_items})
        Me.btn_help.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_help, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_help.SuperTooltip"), resources.GetString("btn_help.SuperTooltip1"), resources.GetString("btn_help.SuperTooltip2"), CType(resources.GetObject("btn_help.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_help.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_help.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_help.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_help.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_help.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_help, "btn_help")
        '
        'mi_help_editor
        '
        Me.mi_help_editor.Name = "mi_help_editor"
        resources.ApplyResources(Me.mi_help_editor, "mi_help_editor")
        '
        'mi_help_items
        '
        Me.mi_help_items.Name = "mi_help_items"
        resources.ApplyResources(Me.mi_help_items, "mi_help_items")
        '
        'rc_hole
        '
        Me.rc_hole.AutoOverflowEnabled = False
        Me.rc_hole.AutoSizeItems = False
        Me.rc_hole.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_hole.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_hole.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_hole, "rc_hole")
        Me.rc_hole.DragDropSupport = True
        Me.rc_hole.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.rc_hole.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_hole_expansion_expression})
        Me.rc_hole.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_hole.Name = "rc_hole"
        Me.rc_hole.ResizeItemsToFit = False
        Me.rc_hole.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.rc_hole.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_hole.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_hole_expansion_expression
        '
        Me.btn_hole_expansion_expression.Image = Global.Aegis.My.Resources.Resources.function_32x32
        Me.btn_hole_expansion_expression.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_hole_expansion_expression.Name = "btn_hole_expansion_expression"
        Me.btn_hole_expansion_expression.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_hole_expansion_expression, "btn_hole_expansion_expression")
        '
        'rc_cad_viewing_options
        '
        Me.rc_cad_viewing_options.AutoOverflowEnabled = False
        Me.rc_cad_viewing_options.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_cad_viewing_options.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_cad_viewing_options.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_cad_viewing_options, "rc_cad_viewing_options")
        Me.rc_cad_viewing_options.DragDropSupport = True
        Me.rc_cad_viewing_options.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_cad_view_pan, Me.cadViewingOptionsContainer, Me.btn_ring_view_grid, Me.btn_ring_view_item_settings})
        Me.rc_cad_viewing_options.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_cad_viewing_options.Name = "rc_cad_viewing_options"
        Me.rc_cad_viewing_options.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.rc_cad_viewing_options.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_cad_viewing_options.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_cad_view_pan
        '
        Me.btn_cad_view_pan.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_cad_view_pan.Image = Global.Aegis.My.Resources.Resources.pan_48x48
        Me.btn_cad_view_pan.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_cad_view_pan.Name = "btn_cad_view_pan"
        Me.btn_cad_view_pan.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_cad_view_pan, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_cad_view_pan.SuperTooltip"), resources.GetString("btn_cad_view_pan.SuperTooltip1"), resources.GetString("btn_cad_view_pan.SuperTooltip2"), CType(resources.GetObject("btn_cad_view_pan.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_cad_view_pan.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_cad_view_pan.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_cad_view_pan.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_cad_view_pan.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_cad_view_pan.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_cad_view_pan, "btn_cad_view_pan")
        '
        'cadViewingOptionsContainer
        '
        Me.cadViewingOptionsContainer.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cadViewingOptionsContainer.FixedSize = New System.Drawing.Size(160, 0)
        Me.cadViewingOptionsContainer.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.cadViewingOptionsContainer.ItemSpacing = 5
        Me.cadViewingOptionsContainer.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.cadViewingOptionsContainer.Name = "cadViewingOptionsContainer"
        Me.cadViewingOptionsContainer.ResizeItemsToFit = False
        Me.cadViewingOptionsContainer.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lbl_cad_view_scale, Me.chb_cad_view_automatic, Me.ItemContainer8})
        Me.cadViewingOptionsContainer.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cadViewingOptionsContainer.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cadViewingOptionsContainer.TitleVisible = False
        Me.cadViewingOptionsContainer.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'lbl_cad_view_scale
        '
        Me.lbl_cad_view_scale.Name = "lbl_cad_view_scale"
        '
        'chb_cad_view_automatic
        '
        Me.chb_cad_view_automatic.Name = "chb_cad_view_automatic"
        Me.SuperTooltip1.SetSuperTooltip(Me.chb_cad_view_automatic, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("chb_cad_view_automatic.SuperTooltip"), resources.GetString("chb_cad_view_automatic.SuperTooltip1"), resources.GetString("chb_cad_view_automatic.SuperTooltip2"), CType(resources.GetObject("chb_cad_view_automatic.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("chb_cad_view_automatic.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("chb_cad_view_automatic.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("chb_cad_view_automatic.SuperTooltip6"), Boolean), CType(resources.GetObject("chb_cad_view_automatic.SuperTooltip7"), Boolean), CType(resources.GetObject("chb_cad_view_automatic.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.chb_cad_view_automatic, "chb_cad_view_automatic")
        '
        'ItemContainer8
        '
        Me.ItemContainer8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer8.FixedSize = New System.Drawing.Size(160, 23)
        Me.ItemContainer8.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer8.Name = "ItemContainer8"
        Me.ItemContainer8.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.slider_cad_view})
        Me.ItemContainer8.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer8.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer8.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'slider_cad_view
        '
        Me.slider_cad_view.LabelVisible = False
        Me.slider_cad_view.Maximum = 2000000
        Me.slider_cad_view.Minimum = 1
        Me.slider_cad_view.Name = "slider_cad_view"
        Me.slider_cad_view.Step = 10000
        Me.SuperTooltip1.SetSuperTooltip(Me.slider_cad_view, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("slider_cad_view.SuperTooltip"), resources.GetString("slider_cad_view.SuperTooltip1"), resources.GetString("slider_cad_view.SuperTooltip2"), CType(resources.GetObject("slider_cad_view.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("slider_cad_view.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("slider_cad_view.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("slider_cad_view.SuperTooltip6"), Boolean), CType(resources.GetObject("slider_cad_view.SuperTooltip7"), Boolean), CType(resources.GetObject("slider_cad_view.SuperTooltip8"), System.Drawing.Size)))
        Me.slider_cad_view.Value = 10
        Me.slider_cad_view.Width = 155
        '
        'btn_ring_view_grid
        '
        Me.btn_ring_view_grid.AutoCheckOnClick = True
        Me.btn_ring_view_grid.Image = Global.Aegis.My.Resources.Resources.grid_48x48
        Me.btn_ring_view_grid.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_ring_view_grid.Name = "btn_ring_view_grid"
        Me.btn_ring_view_grid.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_ring_view_grid, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_ring_view_grid.SuperTooltip"), resources.GetString("btn_ring_view_grid.SuperTooltip1"), resources.GetString("btn_ring_view_grid.SuperTooltip2"), CType(resources.GetObject("btn_ring_view_grid.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_ring_view_grid.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_ring_view_grid.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_ring_view_grid.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_ring_view_grid.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_ring_view_grid.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_ring_view_grid, "btn_ring_view_grid")
        Me.btn_ring_view_grid.Visible = False
        '
        'btn_ring_view_item_settings
        '
        Me.btn_ring_view_item_settings.Image = Global.Aegis.My.Resources.Resources.settings_options_40x40
        Me.btn_ring_view_item_settings.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_ring_view_item_settings.Name = "btn_ring_view_item_settings"
        Me.btn_ring_view_item_settings.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_ring_view_item_settings, "btn_ring_view_item_settings")
        '
        'rc_slot_viewing_options
        '
        Me.rc_slot_viewing_options.AutoOverflowEnabled = False
        Me.rc_slot_viewing_options.AutoSizeItems = False
        Me.rc_slot_viewing_options.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_slot_viewing_options.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_slot_viewing_options.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_slot_viewing_options, "rc_slot_viewing_options")
        Me.rc_slot_viewing_options.DragDropSupport = True
        Me.rc_slot_viewing_options.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.slotViewingOptions, Me.btn_slot_grid})
        Me.rc_slot_viewing_options.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_slot_viewing_options.Name = "rc_slot_viewing_options"
        Me.rc_slot_viewing_options.ResizeItemsToFit = False
        Me.rc_slot_viewing_options.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.rc_slot_viewing_options.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_slot_viewing_options.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'slotViewingOptions
        '
        Me.slotViewingOptions.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.slotViewingOptions.FixedSize = New System.Drawing.Size(140, 0)
        Me.slotViewingOptions.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.slotViewingOptions.ItemSpacing = 5
        Me.slotViewingOptions.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.slotViewingOptions.Name = "slotViewingOptions"
        Me.slotViewingOptions.ResizeItemsToFit = False
        Me.slotViewingOptions.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lbl_slot_view_scale, Me.chb_slot_view_automatic, Me.ItemContainer9})
        Me.slotViewingOptions.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.slotViewingOptions.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.slotViewingOptions.TitleVisible = False
        Me.slotViewingOptions.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'lbl_slot_view_scale
        '
        Me.lbl_slot_view_scale.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.lbl_slot_view_scale.Name = "lbl_slot_view_scale"
        '
        'chb_slot_view_automatic
        '
        Me.chb_slot_view_automatic.Name = "chb_slot_view_automatic"
        Me.SuperTooltip1.SetSuperTooltip(Me.chb_slot_view_automatic, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("chb_slot_view_automatic.SuperTooltip"), resources.GetString("chb_slot_view_automatic.SuperTooltip1"), resources.GetString("chb_slot_view_automatic.SuperTooltip2"), CType(resources.GetObject("chb_slot_view_automatic.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("chb_slot_view_automatic.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("chb_slot_view_automatic.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("chb_slot_view_automatic.SuperTooltip6"), Boolean), CType(resources.GetObject("chb_slot_view_automatic.SuperTooltip7"), Boolean), CType(resources.GetObject("chb_slot_view_automatic.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.chb_slot_view_automatic, "chb_slot_view_automatic")
        '
        'ItemContainer9
        '
        Me.ItemContainer9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer9.FixedSize = New System.Drawing.Size(136, 23)
        Me.ItemContainer9.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer9.Name = "ItemContainer9"
        Me.ItemContainer9.ResizeItemsToFit = False
        Me.ItemContainer9.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.slider_slot_view})
        Me.ItemContainer9.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer9.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer9.TitleVisible = False
        Me.ItemContainer9.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'slider_slot_view
        '
        Me.slider_slot_view.LabelVisible = False
        Me.slider_slot_view.Maximum = 50000
        Me.slider_slot_view.Minimum = 1
        Me.slider_slot_view.Name = "slider_slot_view"
        Me.slider_slot_view.Step = 1000
        Me.SuperTooltip1.SetSuperTooltip(Me.slider_slot_view, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("slider_slot_view.SuperTooltip"), resources.GetString("slider_slot_view.SuperTooltip1"), resources.GetString("slider_slot_view.SuperTooltip2"), CType(resources.GetObject("slider_slot_view.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("slider_slot_view.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("slider_slot_view.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("slider_slot_view.SuperTooltip6"), Boolean), CType(resources.GetObject("slider_slot_view.SuperTooltip7"), Boolean), CType(resources.GetObject("slider_slot_view.SuperTooltip8"), System.Drawing.Size)))
        Me.slider_slot_view.Value = 1
        '
        'btn_slot_grid
        '
        Me.btn_slot_grid.AutoCheckOnClick = True
        Me.btn_slot_grid.AutoCollapseOnClick = False
        Me.btn_slot_grid.Image = Global.Aegis.My.Resources.Resources.grid_48x48
        Me.btn_slot_grid.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_slot_grid.Name = "btn_slot_grid"
        Me.btn_slot_grid.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_slot_grid_settings})
        Me.btn_slot_grid.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_slot_grid, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_slot_grid.SuperTooltip"), resources.GetString("btn_slot_grid.SuperTooltip1"), resources.GetString("btn_slot_grid.SuperTooltip2"), CType(resources.GetObject("btn_slot_grid.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_slot_grid.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_slot_grid.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_slot_grid.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_slot_grid.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_slot_grid.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_slot_grid, "btn_slot_grid")
        '
        'mi_slot_grid_settings
        '
        Me.mi_slot_grid_settings.Image = Global.Aegis.My.Resources.Resources.settings_options_16x16
        Me.mi_slot_grid_settings.Name = "mi_slot_grid_settings"
        resources.ApplyResources(Me.mi_slot_grid_settings, "mi_slot_grid_settings")
        '
        'rc_report_items
        '
        Me.rc_report_items.AutoOverflowEnabled = False
        Me.rc_report_items.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_report_items.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_report_items.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_report_items, "rc_report_items")
        Me.rc_report_items.DragDropSupport = True
        Me.rc_report_items.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_items_insert, Me.btn_items_project, Me.btn_items_scenario, Me.btn_items_ringset, Me.btn_items_ring, Me.btn_items_blast, Me.btn_items_slot, Me.ItemContainer6})
        Me.rc_report_items.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_report_items.Name = "rc_report_items"
        Me.rc_report_items.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.rc_report_items.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_report_items.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_items_insert
        '
        Me.btn_items_insert.AutoExpandOnClick = True
        Me.btn_items_insert.Image = Global.Aegis.My.Resources.Resources.report_items_shapes_32x32
        Me.btn_items_insert.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_items_insert.Name = "btn_items_insert"
        Me.btn_items_insert.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_item_rectangle, Me.mi_item_text, Me.mi_item_image, Me.mi_item_arrow, Me.mi_item_table, Me.mi_item_dimension, Me.mi_item_scale, Me.mi_cad_image, Me.label_lines, Me.mi_item_line, Me.mi_line_arrow, Me.mi_line_double_arrow})
        Me.btn_items_insert.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_items_insert, "btn_items_insert")
        '
        'mi_item_rectangle
        '
        Me.mi_item_rectangle.Image = Global.Aegis.My.Resources.Resources.rectangle_16x16
        Me.mi_item_rectangle.Name = "mi_item_rectangle"
        resources.ApplyResources(Me.mi_item_rectangle, "mi_item_rectangle")
        '
        'mi_item_text
        '
        Me.mi_item_text.Image = Global.Aegis.My.Resources.Resources.text_16x16
        Me.mi_item_text.Name = "mi_item_text"
        resources.ApplyResources(Me.mi_item_text, "mi_item_text")
        '
        'mi_item_image
        '
        Me.mi_item_image.Image = Global.Aegis.My.Resources.Resources.picture_16x16
        Me.mi_item_image.Name = "mi_item_image"
        resources.ApplyResources(Me.mi_item_image, "mi_item_image")
        '
        'mi_item_arrow
        '
        Me.mi_item_arrow.Image = Global.Aegis.My.Resources.Resources.arrow_right_16x16
        Me.mi_item_arrow.Name = "mi_item_arrow"
        resources.ApplyResources(Me.mi_item_arrow, "mi_item_arrow")
        '
        'mi_item_table
        '
        Me.mi_item_table.Image = Global.Aegis.My.Resources.Resources.window_spreadsheet_16x16
        Me.mi_item_table.Name = "mi_item_table"
        resources.ApplyResources(Me.mi_item_table, "mi_item_table")
        '
        'mi_item_dimension
        '
        Me.mi_item_dimension.Name = "mi_item_dimension"
        resources.ApplyResources(Me.mi_item_dimension, "mi_item_dimension")
        '
        'mi_item_scale
        '
        Me.mi_item_scale.Name = "mi_item_scale"
        resources.ApplyResources(Me.mi_item_scale, "mi_item_scale")
        '
        'mi_cad_image
        '
        Me.mi_cad_image.Name = "mi_cad_image"
        resources.ApplyResources(Me.mi_cad_image, "mi_cad_image")
        '
        'label_lines
        '
        Me.label_lines.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.label_lines.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.label_lines.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.label_lines.CanCustomize = False
        Me.label_lines.FontBold = True
        Me.label_lines.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.label_lines.Name = "label_lines"
        Me.label_lines.PaddingBottom = 2
        Me.label_lines.PaddingLeft = 10
        Me.label_lines.PaddingTop = 2
        Me.label_lines.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        resources.ApplyResources(Me.label_lines, "label_lines")
        '
        'mi_item_line
        '
        Me.mi_item_line.Image = Global.Aegis.My.Resources.Resources.line_item_16x16
        Me.mi_item_line.Name = "mi_item_line"
        resources.ApplyResources(Me.mi_item_line, "mi_item_line")
        '
        'mi_line_arrow
        '
        Me.mi_line_arrow.Image = Global.Aegis.My.Resources.Resources.line_arrow_item_16x16
        Me.mi_line_arrow.Name = "mi_line_arrow"
        resources.ApplyResources(Me.mi_line_arrow, "mi_line_arrow")
        '
        'mi_line_double_arrow
        '
        Me.mi_line_double_arrow.Image = Global.Aegis.My.Resources.Resources.line_double_arrow_item_16x16
        Me.mi_line_double_arrow.Name = "mi_line_double_arrow"
        resources.ApplyResources(Me.mi_line_double_arrow, "mi_line_double_arrow")
        '
        'btn_items_project
        '
        Me.btn_items_project.AutoExpandOnClick = True
        Me.btn_items_project.Image = Global.Aegis.My.Resources.Resources.report_items_project_32x32
        Me.btn_items_project.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_items_project.Name = "btn_items_project"
        Me.btn_items_project.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_project_table, Me.mi_project_legend, Me.mi_project_comparison, Me.mi_project_reference_line, Me.mi_project_explosives, Me.MenuItem22, Me.mi_remote_drilling, Me.mi_project_compare_scenario_costs, Me.mi_project_compare_ringset_costs, Me.mi_project_compare_explosive_costs, Me.mi_project_compare_detonator_costs, Me.mi_project_compare_primer_costs})
        Me.btn_items_project.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_items_project, "btn_items_project")
        '
        'mi_project_table
        '
        Me.mi_project_table.Image = Global.Aegis.My.Resources.Resources.project_table_16x16
        Me.mi_project_table.Name = "mi_project_table"
        resources.ApplyResources(Me.mi_project_table, "mi_project_table")
        '
        'mi_project_legend
        '
        Me.mi_project_legend.Name = "mi_project_legend"
        resources.ApplyResources(Me.mi_project_legend, "mi_project_legend")
        '
        'mi_project_comparison
        '
        Me.mi_project_comparison.Name = "mi_project_comparison"
        resources.ApplyResources(Me.mi_project_comparison, "mi_project_comparison")
        '
        'mi_project_reference_line
        '
        Me.mi_project_reference_line.Name = "mi_project_reference_line"
        resources.ApplyResources(Me.mi_project_reference_line, "mi_project_reference_line")
        '
        'mi_project_explosives
        '
        Me.mi_project_explosives.Name = "mi_project_explosives"
        resources.ApplyResources(Me.mi_project_explosives, "mi_project_explosives")
        '
        'MenuItem22
        '
        Me.MenuItem22.Name = "MenuItem22"
        Me.MenuItem22.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MenuItem23, Me.MenuItem24, Me.MenuItem25, Me.MenuItem26})
        resources.ApplyResources(Me.MenuItem22, "MenuItem22")
        '
        'MenuItem23
        '
        Me.MenuItem23.Name = "MenuItem23"
        resources.ApplyResources(Me.MenuItem23, "MenuItem23")
        '
        'MenuItem24
        '
        Me.MenuItem24.Name = "MenuItem24"
        resources.ApplyResources(Me.MenuItem24, "MenuItem24")
        '
        'MenuItem25
        '
        Me.MenuItem25.Name = "MenuItem25"
        resources.ApplyResources(Me.MenuItem25, "MenuItem25")
        '
        'MenuItem26
        '
        Me.MenuItem26.Name = "MenuItem26"
        resources.ApplyResources(Me.MenuItem26, "MenuItem26")
        '
        'mi_remote_drilling
        '
        Me.mi_remote_drilling.Name = "mi_remote_drilling"
        resources.ApplyResources(Me.mi_remote_drilling, "mi_remote_drilling")
        '
        'mi_project_compare_scenario_costs
        '
        Me.mi_project_compare_scenario_costs.BeginGroup = True
        Me.mi_project_compare_scenario_costs.Name = "mi_project_compare_scenario_costs"
        resources.ApplyResources(Me.mi_project_compare_scenario_costs, "mi_project_compare_scenario_costs")
        '
        'mi_project_compare_ringset_costs
        '
        Me.mi_project_compare_ringset_costs.Name = "mi_project_compare_ringset_costs"
        resources.ApplyResources(Me.mi_project_compare_ringset_costs, "mi_project_compare_ringset_costs")
        '
        'mi_project_compare_explosive_costs
        '
        Me.mi_project_compare_explosive_costs.Image = Global.Aegis.My.Resources.Resources.explosive_cost_16x16
        Me.mi_project_compare_explosive_costs.Name = "mi_project_compare_explosive_costs"
        resources.ApplyResources(Me.mi_project_compare_explosive_costs, "mi_project_compare_explosive_costs")
        '
        'mi_project_compare_detonator_costs
        '
        Me.mi_project_compare_detonator_costs.Image = Global.Aegis.My.Resources.Resources.detonator_cost_16x16
        Me.mi_project_compare_detonator_costs.Name = "mi_project_compare_detonator_costs"
        resources.ApplyResources(Me.mi_project_compare_detonator_costs, "mi_project_compare_detonator_costs")
        '
        'mi_project_compare_primer_costs
        '
        Me.mi_project_compare_primer_costs.Image = Global.Aegis.My.Resources.Resources.primer_cost_16x16
        Me.mi_project_compare_primer_costs.Name = "mi_project_compare_primer_costs"
        resources.ApplyResources(Me.mi_project_compare_primer_costs, "mi_project_compare_primer_costs")
        '
        'btn_items_scenario
        '
        Me.btn_items_scenario.AutoExpandOnClick = True
        Me.btn_items_scenario.Image = Global.Aegis.My.Resources.Resources.report_items_scenario_32x32
        Me.btn_items_scenario.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_items_scenario.Name = "btn_items_scenario"
        Me.btn_items_scenario.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_scenario_blast_summary, Me.mi_scenario_properties, Me.mi_scenario_ringset_summary, Me.MenuItem1, Me.ExtendedHoleTableButton, Me.mi_scenario_explosive_table, Me.MenuItem17, Me.mi_scenario_costs, Me.mi_scenario_ring_costs, Me.mi_scenario_ring_costs_summary, Me.mi_scenario_blast_costs, Me.mi_scenario_explosive_cost, Me.mi_scenario_primer_cost, Me.mi_scenario_detonator_cost})
        Me.btn_items_scenario.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_items_scenario, "btn_items_scenario")
        '
        'mi_scenario_blast_summary
        '
        Me.mi_scenario_blast_summary.Image = Global.Aegis.My.Resources.Resources.blast_table_16x16
        Me.mi_scenario_blast_summary.Name = "mi_scenario_blast_summary"
        resources.ApplyResources(Me.mi_scenario_blast_summary, "mi_scenario_blast_summary")
        '
        'mi_scenario_properties
        '
        Me.mi_scenario_properties.Image = Global.Aegis.My.Resources.Resources.scenario_properties_table_16x16
        Me.mi_scenario_properties.Name = "mi_scenario_properties"
        resources.ApplyResources(Me.mi_scenario_properties, "mi_scenario_properties")
        '
        'mi_scenario_ringset_summary
        '
        Me.mi_scenario_ringset_summary.Image = Global.Aegis.My.Resources.Resources.ringset_table_16x16
        Me.mi_scenario_ringset_summary.Name = "mi_scenario_ringset_summary"
        resources.ApplyResources(Me.mi_scenario_ringset_summary, "mi_scenario_ringset_summary")
        '
        'MenuItem1
        '
        Me.MenuItem1.Image = Global.Aegis.My.Resources.Resources.ring_table_16x16
        Me.MenuItem1.Name = "MenuItem1"
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        '
        'ExtendedHoleTableButton
        '
        Me.ExtendedHoleTableButton.Name = "ExtendedHoleTableButton"
        resources.ApplyResources(Me.ExtendedHoleTableButton, "ExtendedHoleTableButton")
        '
        'mi_scenario_explosive_table
        '
        Me.mi_scenario_explosive_table.Name = "mi_scenario_explosive_table"
        resources.ApplyResources(Me.mi_scenario_explosive_table, "mi_scenario_explosive_table")
        '
        'MenuItem17
        '
        Me.MenuItem17.Name = "MenuItem17"
        Me.MenuItem17.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MenuItem18, Me.MenuItem19, Me.MenuItem20, Me.MenuItem21})
        resources.ApplyResources(Me.MenuItem17, "MenuItem17")
        '
        'MenuItem18
        '
        Me.MenuItem18.Name = "MenuItem18"
        resources.ApplyResources(Me.MenuItem18, "MenuItem18")
        '
        'MenuItem19
        '
        Me.MenuItem19.Name = "MenuItem19"
        resources.ApplyResources(Me.MenuItem19, "MenuItem19")
        '
        'MenuItem20
        '
        Me.MenuItem20.Name = "MenuItem20"
        resources.ApplyResources(Me.MenuItem20, "MenuItem20")
        '
        'MenuItem21
        '
        Me.MenuItem21.Name = "MenuItem21"
        resources.ApplyResources(Me.MenuItem21, "MenuItem21")
        '
        'mi_scenario_costs
        '
        Me.mi_scenario_costs.BeginGroup = True
        Me.mi_scenario_costs.Image = Global.Aegis.My.Resources.Resources.scenario_costs_16x16
        Me.mi_scenario_costs.Name = "mi_scenario_costs"
        resources.ApplyResources(Me.mi_scenario_costs, "mi_scenario_costs")
        '
        'mi_scenario_ring_costs
        '
        Me.mi_scenario_ring_costs.Image = Global.Aegis.My.Resources.Resources.ringset_costs_16x16
        Me.mi_scenario_ring_costs.Name = "mi_scenario_ring_costs"
        resources.ApplyResources(Me.mi_scenario_ring_costs, "mi_scenario_ring_costs")
        '
        'mi_scenario_ring_costs_summary
        '
        Me.mi_scenario_ring_costs_summary.Image = Global.Aegis.My.Resources.Resources.ring_costs_16x16
        Me.mi_scenario_ring_costs_summary.Name = "mi_scenario_ring_costs_summary"
        resources.ApplyResources(Me.mi_scenario_ring_costs_summary, "mi_scenario_ring_costs_summary")
        '
        'mi_scenario_blast_costs
        '
        Me.mi_scenario_blast_costs.Image = Global.Aegis.My.Resources.Resources.blast_cost_16x16
        Me.mi_scenario_blast_costs.Name = "mi_scenario_blast_costs"
        resources.ApplyResources(Me.mi_scenario_blast_costs, "mi_scenario_blast_costs")
        '
        'mi_scenario_explosive_cost
        '
        Me.mi_scenario_explosive_cost.Image = Global.Aegis.My.Resources.Resources.explosive_cost_16x16
        Me.mi_scenario_explosive_cost.Name = "mi_scenario_explosive_cost"
        resources.ApplyResources(Me.mi_scenario_explosive_cost, "mi_scenario_explosive_cost")
        '
        'mi_scenario_primer_cost
        '
        Me.mi_scenario_primer_cost.Image = Global.Aegis.My.Resources.Resources.primer_cost_16x16
        Me.mi_scenario_primer_cost.Name = "mi_scenario_primer_cost"
        resources.ApplyResources(Me.mi_scenario_primer_cost, "mi_scenario_primer_cost")
        '
        'mi_scenario_detonator_cost
        '
        Me.mi_scenario_detonator_cost.Image = Global.Aegis.My.Resources.Resources.detonator_cost_16x16
        Me.mi_scenario_detonator_cost.Name = "mi_scenario_detonator_cost"
        resources.ApplyResources(Me.mi_scenario_detonator_cost, "mi_scenario_detonator_cost")
        '
        'btn_items_ringset
        '
        Me.btn_items_ringset.AutoExpandOnClick = True
        Me.btn_items_ringset.Image = Global.Aegis.My.Resources.Resources.report_items_ringset_32x32
        Me.btn_items_ringset.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_items_ringset.Name = "btn_items_ringset"
        Me.btn_items_ringset.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_ringset_summary, Me.mi_ringset_long_section_view, Me.mi_ringset_planview, Me.btn_delay_timing_view_rs, Me.mi_ring_view_by_index_rs, Me.mi_ringset_properties, Me.mi_ringset_hole_table, Me.mi_ringset_drill_angle, Me.mi_ringset_length_diameter, Me.mi_ringset_explosives, Me.btn_rs_primer_table, Me.MenuItem4, Me.mi_ringset_costs, Me.mi_ringset_ring_costs, Me.mi_ringset_explosive_costs, Me.mi_ringset_primer_costs, Me.mi_ringset_detonator_costs})
        Me.btn_items_ringset.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_items_ringset, "btn_items_ringset")
        '
        'mi_ringset_summary
        '
        Me.mi_ringset_summary.Image = Global.Aegis.My.Resources.Resources.ring_table_16x16
        Me.mi_ringset_summary.Name = "mi_ringset_summary"
        resources.ApplyResources(Me.mi_ringset_summary, "mi_ringset_summary")
        '
        'mi_ringset_long_section_view
        '
        Me.mi_ringset_long_section_view.Image = Global.Aegis.My.Resources.Resources.long_view_item_16x16
        Me.mi_ringset_long_section_view.Name = "mi_ringset_long_section_view"
        resources.ApplyResources(Me.mi_ringset_long_section_view, "mi_ringset_long_section_view")
        '
        'mi_ringset_planview
        '
        Me.mi_ringset_planview.Image = Global.Aegis.My.Resources.Resources.plan_view_item_16x16
        Me.mi_ringset_planview.Name = "mi_ringset_planview"
        resources.ApplyResources(Me.mi_ringset_planview, "mi_ringset_planview")
        '
        'btn_delay_timing_view_rs
        '
        Me.btn_delay_timing_view_rs.Name = "btn_delay_timing_view_rs"
        resources.ApplyResources(Me.btn_delay_timing_view_rs, "btn_delay_timing_view_rs")
        '
        'mi_ring_view_by_index_rs
        '
        Me.mi_ring_view_by_index_rs.Name = "mi_ring_view_by_index_rs"
        resources.ApplyResources(Me.mi_ring_view_by_index_rs, "mi_ring_view_by_index_rs")
        '
        'mi_ringset_properties
        '
        Me.mi_ringset_properties.Image = Global.Aegis.My.Resources.Resources.ringset_information_16x16
        Me.mi_ringset_properties.Name = "mi_ringset_properties"
        resources.ApplyResources(Me.mi_ringset_properties, "mi_ringset_properties")
        '
        'mi_ringset_hole_table
        '
        Me.mi_ringset_hole_table.Name = "mi_ringset_hole_table"
        resources.ApplyResources(Me.mi_ringset_hole_table, "mi_ringset_hole_table")
        '
        'mi_ringset_drill_angle
        '
        Me.mi_ringset_drill_angle.Name = "mi_ringset_drill_angle"
        resources.ApplyResources(Me.mi_ringset_drill_angle, "mi_ringset_drill_angle")
        '
        'mi_ringset_length_diameter
        '
        Me.mi_ringset_length_diameter.Name = "mi_ringset_length_diameter"
        resources.ApplyResources(Me.mi_ringset_length_diameter, "mi_ringset_length_diameter")
        '
        'mi_ringset_explosives
        '
        Me.mi_ringset_explosives.Name = "mi_ringset_explosives"
        resources.ApplyResources(Me.mi_ringset_explosives, "mi_ringset_explosives")
        '
        'btn_rs_primer_table
        '
        Me.btn_rs_primer_table.Name = "btn_rs_primer_table"
        resources.ApplyResources(Me.btn_rs_primer_table, "btn_rs_primer_table")
        '
        'MenuItem4
        '
        Me.MenuItem4.Name = "MenuItem4"
        Me.MenuItem4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MenuItem10, Me.MenuItem8, Me.btn_rs_detonator_by_leg_length, Me.btn_detonator_by_leg_length_and_delay_rs})
        resources.ApplyResources(Me.MenuItem4, "MenuItem4")
        '
        'MenuItem10
        '
        Me.MenuItem10.Name = "MenuItem10"
        resources.ApplyResources(Me.MenuItem10, "MenuItem10")
        '
        'MenuItem8
        '
        Me.MenuItem8.Name = "MenuItem8"
        resources.ApplyResources(Me.MenuItem8, "MenuItem8")
        '
        'btn_rs_detonator_by_leg_length
        '
        Me.btn_rs_detonator_by_leg_length.Name = "btn_rs_detonator_by_leg_length"
        resources.ApplyResources(Me.btn_rs_detonator_by_leg_length, "btn_rs_detonator_by_leg_length")
        '
        'btn_detonator_by_leg_length_and_delay_rs
        '
        Me.btn_detonator_by_leg_length_and_delay_rs.Name = "btn_detonator_by_leg_length_and_delay_rs"
        resources.ApplyResources(Me.btn_detonator_by_leg_length_and_delay_rs, "btn_detonator_by_leg_length_and_delay_rs")
        '
        'mi_ringset_costs
        '
        Me.mi_ringset_costs.BeginGroup = True
        Me.mi_ringset_costs.Image = Global.Aegis.My.Resources.Resources.ringset_costs_16x16
        Me.mi_ringset_costs.Name = "mi_ringset_costs"
        resources.ApplyResources(Me.mi_ringset_costs, "mi_ringset_costs")
        '
        'mi_ringset_ring_costs
        '
        Me.mi_ringset_ring_costs.Image = Global.Aegis.My.Resources.Resources.ring_costs_16x16
        Me.mi_ringset_ring_costs.Name = "mi_ringset_ring_costs"
        resources.ApplyResources(Me.mi_ringset_ring_costs, "mi_ringset_ring_costs")
        '
        'mi_ringset_explosive_costs
        '
        Me.mi_ringset_explosive_costs.Image = Global.Aegis.My.Resources.Resources.explosive_cost_16x16
        Me.mi_ringset_explosive_costs.Name = "mi_ringset_explosive_costs"
        resources.ApplyResources(Me.mi_ringset_explosive_costs, "mi_ringset_explosive_costs")
        '
        'mi_ringset_primer_costs
        '
        Me.mi_ringset_primer_costs.Image = Global.Aegis.My.Resources.Resources.primer_cost_16x16
        Me.mi_ringset_primer_costs.Name = "mi_ringset_primer_costs"
        resources.ApplyResources(Me.mi_ringset_primer_costs, "mi_ringset_primer_costs")
        '
        'mi_ringset_detonator_costs
        '
        Me.mi_ringset_detonator_costs.Image = Global.Aegis.My.Resources.Resources.detonator_cost_16x16
        Me.mi_ringset_detonator_costs.Name = "mi_ringset_detonator_costs"
        resources.ApplyResources(Me.mi_ringset_detonator_costs, "mi_ringset_detonator_costs")
        '
        'btn_items_ring
        '
        Me.btn_items_ring.AutoExpandOnClick = True
        Me.btn_items_ring.Image = Global.Aegis.My.Resources.Resources.report_items_ring_32x32
        Me.btn_items_ring.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_items_ring.Name = "btn_items_ring"
        Me.btn_items_ring.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_ring_table, Me.mi_ring_view, Me.mi_ring_properties, Me.mi_ring_block_model_evaluation_results, Me.mi_ring_diameter, Me.mi_ring_explosive, Me.mi_ring_azimuth, Me.btn_r_primer_table, Me.MenuItem3, Me.mi_ring_costs, Me.mi_ring_context_hole_costs, Me.mi_ring_explosive_costs, Me.mi_ring_primer_costs, Me.mi_ring_detonator_costs})
        Me.btn_items_ring.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_items_ring, "btn_items_ring")
        '
        'mi_ring_table
        '
        Me.mi_ring_table.Image = Global.Aegis.My.Resources.Resources.ring_table_16x16
        Me.mi_ring_table.Name = "mi_ring_table"
        resources.ApplyResources(Me.mi_ring_table, "mi_ring_table")
        '
        'mi_ring_view
        '
        Me.mi_ring_view.Image = Global.Aegis.My.Resources.Resources.ring_view_item2_16x16
        Me.mi_ring_view.Name = "mi_ring_view"
        resources.ApplyResources(Me.mi_ring_view, "mi_ring_view")
        '
        'mi_ring_properties
        '
        Me.mi_ring_properties.Image = Global.Aegis.My.Resources.Resources.ring_information_16x16
        Me.mi_ring_properties.Name = "mi_ring_properties"
        resources.ApplyResources(Me.mi_ring_properties, "mi_ring_properties")
        '
        'mi_ring_block_model_evaluation_results
        '
        Me.mi_ring_block_model_evaluation_results.Name = "mi_ring_block_model_evaluation_results"
        resources.ApplyResources(Me.mi_ring_block_model_evaluation_results, "mi_ring_block_model_evaluation_results")
        '
        'mi_ring_diameter
        '
        Me.mi_ring_diameter.Image = Global.Aegis.My.Resources.Resources.hole_diameter_table_16x16
        Me.mi_ring_diameter.Name = "mi_ring_diameter"
        resources.ApplyResources(Me.mi_ring_diameter, "mi_ring_diameter")
        '
        'mi_ring_explosive
        '
        Me.mi_ring_explosive.Image = Global.Aegis.My.Resources.Resources.explosive_table_16x16
        Me.mi_ring_explosive.Name = "mi_ring_explosive"
        resources.ApplyResources(Me.mi_ring_explosive, "mi_ring_explosive")
        '
        'mi_ring_azimuth
        '
        Me.mi_ring_azimuth.Name = "mi_ring_azimuth"
        resources.ApplyResources(Me.mi_ring_azimuth, "mi_ring_azimuth")
        '
        'btn_r_primer_table
        '
        Me.btn_r_primer_table.Name = "btn_r_primer_table"
        resources.ApplyResources(Me.btn_r_primer_table, "btn_r_primer_table")
        '
        'MenuItem3
        '
        Me.MenuItem3.Name = "MenuItem3"
        Me.MenuItem3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MenuItem6, Me.MenuItem7, Me.btn_r_detonator_by_leg_length, Me.btn_detonator_by_leg_length_and_delay_ring})
        resources.ApplyResources(Me.MenuItem3, "MenuItem3")
        '
        'MenuItem6
        '
        Me.MenuItem6.Name = "MenuItem6"
        resources.ApplyResources(Me.MenuItem6, "MenuItem6")
        '
        'MenuItem7
        '
        Me.MenuItem7.Name = "MenuItem7"
        resources.ApplyResources(Me.MenuItem7, "MenuItem7")
        '
        'btn_r_detonator_by_leg_length
        '
        Me.btn_r_detonator_by_leg_length.Name = "btn_r_detonator_by_leg_length"
        resources.ApplyResources(Me.btn_r_detonator_by_leg_length, "btn_r_detonator_by_leg_length")
        '
        'btn_detonator_by_leg_length_and_delay_ring
        '
        Me.btn_detonator_by_leg_length_and_delay_ring.Name = "btn_detonator_by_leg_length_and_delay_ring"
        resources.ApplyResources(Me.btn_detonator_by_leg_length_and_delay_ring, "btn_detonator_by_leg_length_and_delay_ring")
        '
        'mi_ring_costs
        '
        Me.mi_ring_costs.BeginGroup = True
        Me.mi_ring_costs.Image = Global.Aegis.My.Resources.Resources.ring_costs_16x16
        Me.mi_ring_costs.Name = "mi_ring_costs"
        resources.ApplyResources(Me.mi_ring_costs, "mi_ring_costs")
        '
        'mi_ring_context_hole_costs
        '
        Me.mi_ring_context_hole_costs.Image = Global.Aegis.My.Resources.Resources.hole_cost_16x16
        Me.mi_ring_context_hole_costs.Name = "mi_ring_context_hole_costs"
        resources.ApplyResources(Me.mi_ring_context_hole_costs, "mi_ring_context_hole_costs")
        '
        'mi_ring_explosive_costs
        '
        Me.mi_ring_explosive_costs.Image = Global.Aegis.My.Resources.Resources.explosive_cost_16x16
        Me.mi_ring_explosive_costs.Name = "mi_ring_explosive_costs"
        resources.ApplyResources(Me.mi_ring_explosive_costs, "mi_ring_explosive_costs")
        '
        'mi_ring_primer_costs
        '
        Me.mi_ring_primer_costs.Image = Global.Aegis.My.Resources.Resources.primer_cost_16x16
        Me.mi_ring_primer_costs.Name = "mi_ring_primer_costs"
        resources.ApplyResources(Me.mi_ring_primer_costs, "mi_ring_primer_costs")
        '
        'mi_ring_detonator_costs
        '
        Me.mi_ring_detonator_costs.Image = Global.Aegis.My.Resources.Resources.detonator_cost_16x16
        Me.mi_ring_detonator_costs.Name = "mi_ring_detonator_costs"
        resources.ApplyResources(Me.mi_ring_detonator_costs, "mi_ring_detonator_costs")
        '
        'btn_items_blast
        '
        Me.btn_items_blast.AutoExpandOnClick = True
        Me.btn_items_blast.Image = Global.Aegis.My.Resources.Resources.report_items_blast_32x32
        Me.btn_items_blast.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_items_blast.Name = "btn_items_blast"
        Me.btn_items_blast.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_blast_properties, Me.mi_blast_sequence_table, Me.mi_weight_per_delay_table, Me.mi_blast_explosive_summary, Me.mi_blastPlanView, Me.mi_plan_view_blast_timing, Me.mi_ring_view_by_index_blast, Me.btn_blast_primer_count, Me.MenuItem5, Me.mi_blast_costs, Me.mi_blast_explosive_costs, Me.mi_blast_detonator_costs, Me.mi_blast_primer_costs})
        Me.btn_items_blast.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_items_blast, "btn_items_blast")
        '
        'mi_blast_properties
        '
        Me.mi_blast_properties.Image = Global.Aegis.My.Resources.Resources.blast_information_16x16
        Me.mi_blast_properties.Name = "mi_blast_properties"
        resources.ApplyResources(Me.mi_blast_properties, "mi_blast_properties")
        '
        'mi_blast_sequence_table
        '
        Me.mi_blast_sequence_table.Name = "mi_blast_sequence_table"
        resources.ApplyResources(Me.mi_blast_sequence_table, "mi_blast_sequence_table")
        '
        'mi_weight_per_delay_table
        '
        Me.mi_weight_per_delay_table.Name = "mi_weight_per_delay_table"
        resources.ApplyResources(Me.mi_weight_per_delay_table, "mi_weight_per_delay_table")
        '
        'mi_blast_explosive_summary
        '
        Me.mi_blast_explosive_summary.Name = "mi_blast_explosive_summary"
        resources.ApplyResources(Me.mi_blast_explosive_summary, "mi_blast_explosive_summary")
        '
        'mi_blastPlanView
        '
        Me.mi_blastPlanView.Name = "mi_blastPlanView"
        resources.ApplyResources(Me.mi_blastPlanView, "mi_blastPlanView")
        '
        'mi_plan_view_blast_timing
        '
        Me.mi_plan_view_blast_timing.Name = "mi_plan_view_blast_timing"
        resources.ApplyResources(Me.mi_plan_view_blast_timing, "mi_plan_view_blast_timing")
        '
        'mi_ring_view_by_index_blast
        '
        Me.mi_ring_view_by_index_blast.Name = "mi_ring_view_by_index_blast"
        resources.ApplyResources(Me.mi_ring_view_by_index_blast, "mi_ring_view_by_index_blast")
        '
        'btn_blast_primer_count
        '
        Me.btn_blast_primer_count.Name = "btn_blast_primer_count"
        resources.ApplyResources(Me.btn_blast_primer_count, "btn_blast_primer_count")
        '
        'MenuItem5
        '
        Me.MenuItem5.Name = "MenuItem5"
        Me.MenuItem5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MenuItem11, Me.MenuItem9, Me.btn_detonator_by_leg_length, Me.btn_detonator_by_leg_length_and_delay})
        resources.ApplyResources(Me.MenuItem5, "MenuItem5")
        '
        'MenuItem11
        '
        Me.MenuItem11.Name = "MenuItem11"
        resources.ApplyResources(Me.MenuItem11, "MenuItem11")
        '
        'MenuItem9
        '
        Me.MenuItem9.Name = "MenuItem9"
        resources.ApplyResources(Me.MenuItem9, "MenuItem9")
        '
        'btn_detonator_by_leg_length
        '
        Me.btn_detonator_by_leg_length.Name = "btn_detonator_by_leg_length"
        resources.ApplyResources(Me.btn_detonator_by_leg_length, "btn_detonator_by_leg_length")
        '
        'btn_detonator_by_leg_length_and_delay
        '
        Me.btn_detonator_by_leg_length_and_delay.Name = "btn_detonator_by_leg_length_and_delay"
        resources.ApplyResources(Me.btn_detonator_by_leg_length_and_delay, "btn_detonator_by_leg_length_and_delay")
        '
        'mi_blast_costs
        '
        Me.mi_blast_costs.BeginGroup = True
        Me.mi_blast_costs.Image = Global.Aegis.My.Resources.Resources.blast_cost_16x16
        Me.mi_blast_costs.Name = "mi_blast_costs"
        resources.ApplyResources(Me.mi_blast_costs, "mi_blast_costs")
        '
        'mi_blast_explosive_costs
        '
        Me.mi_blast_explosive_costs.Image = Global.Aegis.My.Resources.Resources.explosive_cost_16x16
        Me.mi_blast_explosive_costs.Name = "mi_blast_explosive_costs"
        resources.ApplyResources(Me.mi_blast_explosive_costs, "mi_blast_explosive_costs")
        '
        'mi_blast_detonator_costs
        '
        Me.mi_blast_detonator_costs.Image = Global.Aegis.My.Resources.Resources.detonator_cost_16x16
        Me.mi_blast_detonator_costs.Name = "mi_blast_detonator_costs"
        resources.ApplyResources(Me.mi_blast_detonator_costs, "mi_blast_detonator_costs")
        '
        'mi_blast_primer_costs
        '
        Me.mi_blast_primer_costs.Image = Global.Aegis.My.Resources.Resources.primer_cost_16x16
        Me.mi_blast_primer_costs.Name = "mi_blast_primer_costs"
        resources.ApplyResources(Me.mi_blast_primer_costs, "mi_blast_primer_costs")
        '
        'btn_items_slot
        '
        Me.btn_items_slot.AutoExpandOnClick = True
        Me.btn_items_slot.Image = Global.Aegis.My.Resources.Resources.report_items_slot_32x32
        Me.btn_items_slot.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_items_slot.Name = "btn_items_slot"
        Me.btn_items_slot.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_slot_view, Me.mi_slot_table, Me.mi_slot_costs, Me.mi_slot_explosive_costs, Me.mi_slot_detonator_costs, Me.mi_slot_primer_costs})
        Me.btn_items_slot.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_items_slot, "btn_items_slot")
        '
        'mi_slot_view
        '
        Me.mi_slot_view.Image = Global.Aegis.My.Resources.Resources.slot_pattern_16x16
        Me.mi_slot_view.Name = "mi_slot_view"
        resources.ApplyResources(Me.mi_slot_view, "mi_slot_view")
        '
        'mi_slot_table
        '
        Me.mi_slot_table.Image = Global.Aegis.My.Resources.Resources.slot_pattern_table_16x16
        Me.mi_slot_table.Name = "mi_slot_table"
        resources.ApplyResources(Me.mi_slot_table, "mi_slot_table")
        '
        'mi_slot_costs
        '
        Me.mi_slot_costs.BeginGroup = True
        Me.mi_slot_costs.Image = Global.Aegis.My.Resources.Resources.slot_cost_16x16
        Me.mi_slot_costs.Name = "mi_slot_costs"
        resources.ApplyResources(Me.mi_slot_costs, "mi_slot_costs")
        '
        'mi_slot_explosive_costs
        '
        Me.mi_slot_explosive_costs.Image = Global.Aegis.My.Resources.Resources.explosive_cost_16x16
        Me.mi_slot_explosive_costs.Name = "mi_slot_explosive_costs"
        resources.ApplyResources(Me.mi_slot_explosive_costs, "mi_slot_explosive_costs")
        '
        'mi_slot_detonator_costs
        '
        Me.mi_slot_detonator_costs.Image = Global.Aegis.My.Resources.Resources.detonator_cost_16x16
        Me.mi_slot_detonator_costs.Name = "mi_slot_detonator_costs"
        resources.ApplyResources(Me.mi_slot_detonator_costs, "mi_slot_detonator_costs")
        '
        'mi_slot_primer_costs
        '
        Me.mi_slot_primer_costs.Image = Global.Aegis.My.Resources.Resources.primer_cost_16x16
        Me.mi_slot_primer_costs.Name = "mi_slot_primer_costs"
        resources.ApplyResources(Me.mi_slot_primer_costs, "mi_slot_primer_costs")
        '
        'ItemContainer6
        '
        Me.ItemContainer6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_items_arrange, Me.btn_items_delete, Me.btn_items_gallery})
        Me.ItemContainer6.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_items_arrange
        '
        Me.btn_items_arrange.AutoExpandOnClick = True
        Me.btn_items_arrange.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_items_arrange.Enabled = False
        Me.btn_items_arrange.Image = Global.Aegis.My.Resources.Resources.arrange_bring_to_front_16x16
        Me.btn_items_arrange.Name = "btn_items_arrange"
        Me.btn_items_arrange.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_arrange_to_front, Me.mi_arrange_to_back, Me.mi_arrange_forward, Me.mi_arrange_backward})
        resources.ApplyResources(Me.btn_items_arrange, "btn_items_arrange")
        '
        'mi_arrange_to_front
        '
        Me.mi_arrange_to_front.Image = Global.Aegis.My.Resources.Resources.arrange_bring_to_front_16x16
        Me.mi_arrange_to_front.Name = "mi_arrange_to_front"
        resources.ApplyResources(Me.mi_arrange_to_front, "mi_arrange_to_front")
        '
        'mi_arrange_to_back
        '
        Me.mi_arrange_to_back.Image = Global.Aegis.My.Resources.Resources.arrange_send_to_back_16x16
        Me.mi_arrange_to_back.Name = "mi_arrange_to_back"
        resources.ApplyResources(Me.mi_arrange_to_back, "mi_arrange_to_back")
        '
        'mi_arrange_forward
        '
        Me.mi_arrange_forward.Image = Global.Aegis.My.Resources.Resources.arrange_bring_forward_16x16
        Me.mi_arrange_forward.Name = "mi_arrange_forward"
        resources.ApplyResources(Me.mi_arrange_forward, "mi_arrange_forward")
        '
        'mi_arrange_backward
        '
        Me.mi_arrange_backward.Image = Global.Aegis.My.Resources.Resources.arrange_send_backward_16x16
        Me.mi_arrange_backward.Name = "mi_arrange_backward"
        resources.ApplyResources(Me.mi_arrange_backward, "mi_arrange_backward")
        '
        'btn_items_delete
        '
        Me.btn_items_delete.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_items_delete.Enabled = False
        Me.btn_items_delete.Image = Global.Aegis.My.Resources.Resources.delete_16x16
        Me.btn_items_delete.Name = "btn_items_delete"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_items_delete, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_items_delete.SuperTooltip"), resources.GetString("btn_items_delete.SuperTooltip1"), resources.GetString("btn_items_delete.SuperTooltip2"), CType(resources.GetObject("btn_items_delete.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_items_delete.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_items_delete.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_items_delete.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_items_delete.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_items_delete.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_items_delete, "btn_items_delete")
        '
        'btn_items_gallery
        '
        Me.btn_items_gallery.AutoExpandOnClick = True
        Me.btn_items_gallery.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_items_gallery.Image = Global.Aegis.My.Resources.Resources.pictures_16x16
        Me.btn_items_gallery.Name = "btn_items_gallery"
        resources.ApplyResources(Me.btn_items_gallery, "btn_items_gallery")
        '
        'rc_page
        '
        Me.rc_page.AutoOverflowEnabled = False
        Me.rc_page.AutoSizeItems = False
        Me.rc_page.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_page.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_page.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_page, "rc_page")
        Me.rc_page.DragDropSupport = True
        Me.rc_page.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_page_add, Me.ItemContainer5})
        Me.rc_page.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_page.Name = "rc_page"
        Me.rc_page.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.rc_page.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_page.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_page_add
        '
        Me.btn_page_add.Image = Global.Aegis.My.Resources.Resources.document_add_32x321
        Me.btn_page_add.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_page_add.Name = "btn_page_add"
        Me.btn_page_add.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_page_add, "btn_page_add")
        '
        'ItemContainer5
        '
        Me.ItemContainer5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_page_up, Me.btn_page_down, Me.btn_page_delete})
        Me.ItemContainer5.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_page_up
        '
        Me.btn_page_up.Image = Global.Aegis.My.Resources.Resources.document_up_16x16
        Me.btn_page_up.Name = "btn_page_up"
        resources.ApplyResources(Me.btn_page_up, "btn_page_up")
        '
        'btn_page_down
        '
        Me.btn_page_down.Image = Global.Aegis.My.Resources.Resources.document_down_16x16
        Me.btn_page_down.Name = "btn_page_down"
        resources.ApplyResources(Me.btn_page_down, "btn_page_down")
        '
        'btn_page_delete
        '
        Me.btn_page_delete.Image = Global.Aegis.My.Resources.Resources.document_delete_16x16
        Me.btn_page_delete.Name = "btn_page_delete"
        resources.ApplyResources(Me.btn_page_delete, "btn_page_delete")
        '
        'rc_printing
        '
        Me.rc_printing.AutoOverflowEnabled = False
        Me.rc_printing.AutoSizeItems = False
        Me.rc_printing.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_printing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_printing.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_printing, "rc_printing")
        Me.rc_printing.DragDropSupport = True
        Me.rc_printing.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_print_preview, Me.btn_print, Me.btn_print_orientation, Me.ItemContainer4})
        Me.rc_printing.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_printing.Name = "rc_printing"
        Me.rc_printing.ResizeItemsToFit = False
        Me.rc_printing.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.rc_printing.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_printing.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_print_preview
        '
        Me.btn_print_preview.Image = Global.Aegis.My.Resources.Resources.print_preview_32x32
        Me.btn_print_preview.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_print_preview.Name = "btn_print_preview"
        Me.btn_print_preview.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_print_preview, "btn_print_preview")
        '
        'btn_print
        '
        Me.btn_print.Image = Global.Aegis.My.Resources.Resources.print_32x32
        Me.btn_print.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_print.Name = "btn_print"
        Me.btn_print.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_print, "btn_print")
        '
        'btn_print_orientation
        '
        Me.btn_print_orientation.AutoExpandOnClick = True
        Me.btn_print_orientation.Image = Global.Aegis.My.Resources.Resources.document_orientation_32x32
        Me.btn_print_orientation.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_print_orientation.Name = "btn_print_orientation"
        Me.btn_print_orientation.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_print_orientation_portrait, Me.btn_print_orientation_landscape})
        Me.btn_print_orientation.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_print_orientation, "btn_print_orientation")
        '
        'btn_print_orientation_portrait
        '
        Me.btn_print_orientation_portrait.Image = Global.Aegis.My.Resources.Resources.document_portrait_16x16
        Me.btn_print_orientation_portrait.Name = "btn_print_orientation_portrait"
        resources.ApplyResources(Me.btn_print_orientation_portrait, "btn_print_orientation_portrait")
        '
        'btn_print_orientation_landscape
        '
        Me.btn_print_orientation_landscape.Image = Global.Aegis.My.Resources.Resources.Document_Landscape_16x16
        Me.btn_print_orientation_landscape.Name = "btn_print_orientation_landscape"
        resources.ApplyResources(Me.btn_print_orientation_landscape, "btn_print_orientation_landscape")
        '
        'ItemContainer4
        '
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.FixedSize = New System.Drawing.Size(140, 0)
        Me.ItemContainer4.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer4.MinimumSize = New System.Drawing.Size(140, 0)
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbo_print_select_printer, Me.cbo_print_select_paper, Me.chb_print_interleave_pages})
        Me.ItemContainer4.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'cbo_print_select_printer
        '
        Me.cbo_print_select_printer.DropDownHeight = 200
        Me.cbo_print_select_printer.DropDownWidth = 40
        Me.cbo_print_select_printer.Name = "cbo_print_select_printer"
        resources.ApplyResources(Me.cbo_print_select_printer, "cbo_print_select_printer")
        '
        'cbo_print_select_paper
        '
        Me.cbo_print_select_paper.DropDownHeight = 200
        Me.cbo_print_select_paper.DropDownWidth = 40
        Me.cbo_print_select_paper.Name = "cbo_print_select_paper"
        resources.ApplyResources(Me.cbo_print_select_paper, "cbo_print_select_paper")
        '
        'chb_print_interleave_pages
        '
        Me.chb_print_interleave_pages.Name = "chb_print_interleave_pages"
        Me.SuperTooltip1.SetSuperTooltip(Me.chb_print_interleave_pages, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("chb_print_interleave_pages.SuperTooltip"), resources.GetString("chb_print_interleave_pages.SuperTooltip1"), resources.GetString("chb_print_interleave_pages.SuperTooltip2"), CType(resources.GetObject("chb_print_interleave_pages.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("chb_print_interleave_pages.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("chb_print_interleave_pages.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("chb_print_interleave_pages.SuperTooltip6"), Boolean), CType(resources.GetObject("chb_print_interleave_pages.SuperTooltip7"), Boolean), CType(resources.GetObject("chb_print_interleave_pages.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.chb_print_interleave_pages, "chb_print_interleave_pages")
        '
        'rc_clipboard
        '
        Me.rc_clipboard.AutoOverflowEnabled = False
        Me.rc_clipboard.AutoSizeItems = False
        Me.rc_clipboard.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_clipboard.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_clipboard.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_clipboard, "rc_clipboard")
        Me.rc_clipboard.DragDropSupport = True
        Me.rc_clipboard.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_clipboard_paste, Me.ItemContainer7})
        Me.rc_clipboard.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_clipboard.Name = "rc_clipboard"
        Me.rc_clipboard.ResizeItemsToFit = False
        Me.rc_clipboard.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.rc_clipboard.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_clipboard.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_clipboard_paste
        '
        Me.btn_clipboard_paste.Image = Global.Aegis.My.Resources.Resources.clipboard_paste_32x23
        Me.btn_clipboard_paste.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_clipboard_paste.Name = "btn_clipboard_paste"
        Me.btn_clipboard_paste.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_clipboard_paste_multiple})
        Me.btn_clipboard_paste.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_clipboard_paste, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_clipboard_paste.SuperTooltip"), resources.GetString("btn_clipboard_paste.SuperTooltip1"), resources.GetString("btn_clipboard_paste.SuperTooltip2"), CType(resources.GetObject("btn_clipboard_paste.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_clipboard_paste.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_clipboard_paste.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_clipboard_paste.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_clipboard_paste.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_clipboard_paste.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_clipboard_paste, "btn_clipboard_paste")
        '
        'btn_clipboard_paste_multiple
        '
        Me.btn_clipboard_paste_multiple.Image = Global.Aegis.My.Resources.Resources.clipboard_paste_multipage_16x16
        Me.btn_clipboard_paste_multiple.Name = "btn_clipboard_paste_multiple"
        resources.ApplyResources(Me.btn_clipboard_paste_multiple, "btn_clipboard_paste_multiple")
        '
        'ItemContainer7
        '
        Me.ItemContainer7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer7.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer7.Name = "ItemContainer7"
        Me.ItemContainer7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_clipboard_cut, Me.btn_clipboard_copy})
        Me.ItemContainer7.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer7.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_clipboard_cut
        '
        Me.btn_clipboard_cut.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_clipboard_cut.Enabled = False
        Me.btn_clipboard_cut.Image = Global.Aegis.My.Resources.Resources.clipboard_cut
        Me.btn_clipboard_cut.Name = "btn_clipboard_cut"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_clipboard_cut, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_clipboard_cut.SuperTooltip"), resources.GetString("btn_clipboard_cut.SuperTooltip1"), resources.GetString("btn_clipboard_cut.SuperTooltip2"), CType(resources.GetObject("btn_clipboard_cut.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_clipboard_cut.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_clipboard_cut.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_clipboard_cut.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_clipboard_cut.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_clipboard_cut.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_clipboard_cut, "btn_clipboard_cut")
        '
        'btn_clipboard_copy
        '
        Me.btn_clipboard_copy.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_clipboard_copy.Enabled = False
        Me.btn_clipboard_copy.Image = Global.Aegis.My.Resources.Resources.clipboard_copy
        Me.btn_clipboard_copy.Name = "btn_clipboard_copy"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_clipboard_copy, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_clipboard_copy.SuperTooltip"), resources.GetString("btn_clipboard_copy.SuperTooltip1"), resources.GetString("btn_clipboard_copy.SuperTooltip2"), CType(resources.GetObject("btn_clipboard_copy.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_clipboard_copy.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_clipboard_copy.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_clipboard_copy.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_clipboard_copy.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_clipboard_copy.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_clipboard_copy, "btn_clipboard_copy")
        '
        'rc_save
        '
        Me.rc_save.AutoOverflowEnabled = False
        Me.rc_save.AutoSizeItems = False
        Me.rc_save.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_save.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_save.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_save, "rc_save")
        Me.rc_save.DragDropSupport = True
        Me.rc_save.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_save, Me.btn_save_as, Me.btn_report_info, Me.btn_settings})
        Me.rc_save.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_save.Name = "rc_save"
        Me.rc_save.ResizeItemsToFit = False
        Me.rc_save.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.rc_save.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_save.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_save
        '
        Me.btn_save.Enabled = False
        Me.btn_save.Image = Global.Aegis.My.Resources.Resources.save_32x32
        Me.btn_save.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_save.Name = "btn_save"
        Me.btn_save.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_save, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_save.SuperTooltip"), resources.GetString("btn_save.SuperTooltip1"), resources.GetString("btn_save.SuperTooltip2"), CType(resources.GetObject("btn_save.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_save.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_save.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_save.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_save.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_save.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_save, "btn_save")
        '
        'btn_save_as
        '
        Me.btn_save_as.Image = Global.Aegis.My.Resources.Resources.save_as_32x32
        Me.btn_save_as.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_save_as.Name = "btn_save_as"
        Me.btn_save_as.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_save_as, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_save_as.SuperTooltip"), resources.GetString("btn_save_as.SuperTooltip1"), resources.GetString("btn_save_as.SuperTooltip2"), CType(resources.GetObject("btn_save_as.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_save_as.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_save_as.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btn_save_as.SuperTooltip6"), Boolean), CType(resources.GetObject("btn_save_as.SuperTooltip7"), Boolean), CType(resources.GetObject("btn_save_as.SuperTooltip8"), System.Drawing.Size)))
        resources.ApplyResources(Me.btn_save_as, "btn_save_as")
        '
        'btn_report_info
        '
        Me.btn_report_info.Image = Global.Aegis.My.Resources.Resources.document_info_32x32
        Me.btn_report_info.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_report_info.Name = "btn_report_info"
        Me.btn_report_info.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_report_info, "btn_report_info")
        '
        'btn_settings
        '
        Me.btn_settings.Image = Global.Aegis.My.Resources.Resources.settings_options_32x32
        Me.btn_settings.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_settings.Name = "btn_settings"
        Me.btn_settings.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.btn_settings, "btn_settings")
        '
        'PropertyGrid1
        '
        resources.ApplyResources(Me.PropertyGrid1, "PropertyGrid1")
        Me.PropertyGrid1.GridLinesColor = System.Drawing.Color.WhiteSmoke
        Me.PropertyGrid1.Name = "PropertyGrid1"
        '
        'Splitter2
        '
        Me.Splitter2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Splitter2, "Splitter2")
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.TabStop = False
        '
        'ReportPageBrowser1
        '
        resources.ApplyResources(Me.ReportPageBrowser1, "ReportPageBrowser1")
        Me.ReportPageBrowser1.Document = Nothing
        Me.ReportPageBrowser1.Name = "ReportPageBrowser1"
        Me.ReportPageBrowser1.SelectedPage = Nothing
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ClientPanel1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'ClientPanel1
        '
        Me.ClientPanel1.Controls.Add(Me.ContextMenuBar1)
        resources.ApplyResources(Me.ClientPanel1, "ClientPanel1")
        Me.ClientPanel1.Name = "ClientPanel1"
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        resources.ApplyResources(Me.ContextMenuBar1, "ContextMenuBar1")
        Me.ContextMenuBar1.IsMaximized = False
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1})
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.ContextMenuBar1.TabStop = False
        '
        'ButtonItem1
        '
        Me.ButtonItem1.AutoExpandOnClick = True
        Me.ButtonItem1.Name = "ButtonItem1"
        resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
        '
        'ReportEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.PropertyGrid1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.ReportPageBrowser1)
        Me.Controls.Add(Me.RibbonTab)
        Me.Controls.Add(Me.StatusBarStrip1)
        Me.KeyPreview = True
        Me.Name = "ReportEditor"
        CType(Me.StatusBarStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonTab.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        CType(Me.PropertyGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ClientPanel1.ResumeLayout(False)
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
