Partial Class CostModelManager
    Inherits ChildFormSuperClass

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CostModelManager))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.AdvTree1 = New DevComponents.AdvTree.AdvTree()
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.cm_cost_models = New DevComponents.DotNetBar.ButtonItem()
        Me.cmi_new = New DevComponents.DotNetBar.ButtonItem()
        Me.cmi_import = New DevComponents.DotNetBar.ButtonItem()
        Me.cmi_add_folder = New DevComponents.DotNetBar.ButtonItem()
        Me.cmi_save = New DevComponents.DotNetBar.ButtonItem()
        Me.cmi_open = New DevComponents.DotNetBar.ButtonItem()
        Me.cmi_rename = New DevComponents.DotNetBar.ButtonItem()
        Me.cmi_delete = New DevComponents.DotNetBar.ButtonItem()
        Me.cmi_compare = New DevComponents.DotNetBar.ButtonItem()
        Me.costModelsNode = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.RibbonClientPanel1 = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
        Me.RibbonPanel2 = New DevComponents.DotNetBar.RibbonPanel()
        Me.rb_close = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_close_all = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_close_window = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar4 = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_help = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_project_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_scenario_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_add_explosive = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_add_primer = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_add_detonators = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_remove_cost = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_add_cost = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar3 = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_new_cost_model = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_import_cost_model = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_save = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_save_as = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_save_all = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_new_folder = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem4 = New DevComponents.DotNetBar.ButtonItem()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.UnsavedNodeStyle = New DevComponents.DotNetBar.ElementStyle()
        Me.ButtonItem5 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem9 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem10 = New DevComponents.DotNetBar.ButtonItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonClientPanel1.SuspendLayout()
        Me.RibbonPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.SuperTabControl1)
        Me.PanelEx1.Controls.Add(Me.ExpandableSplitter1)
        Me.PanelEx1.Controls.Add(Me.AdvTree1)
        Me.PanelEx1.Controls.Add(Me.RibbonClientPanel1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'SuperTabControl1
        '
        Me.SuperTabControl1.CloseButtonOnTabsVisible = True
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl1.ControlBox.Name = ""
        Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
        resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = True
        Me.SuperTabControl1.SelectedTabIndex = -1
        '
        'ExpandableSplitter1
        '
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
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
        resources.ApplyResources(Me.ExpandableSplitter1, "ExpandableSplitter1")
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitter1.TabStop = False
        '
        'AdvTree1
        '
        Me.AdvTree1.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.AdvTree1.BackColor = System.Drawing.SystemColors.Window
        Me.AdvTree1.BackgroundStyle.Class = ""
        Me.AdvTree1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AdvTree1.ContextMenuBar = Me.ContextMenuBar1
        Me.ContextMenuBar1.SetContextMenuEx(Me.AdvTree1, Me.cm_cost_models)
        resources.ApplyResources(Me.AdvTree1, "AdvTree1")
        Me.AdvTree1.HotTracking = True
        Me.AdvTree1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.AdvTree1.MultiSelect = True
        Me.AdvTree1.Name = "AdvTree1"
        Me.AdvTree1.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.costModelsNode})
        Me.AdvTree1.NodesConnector = Me.NodeConnector1
        Me.AdvTree1.NodeStyle = Me.ElementStyle1
        Me.AdvTree1.PathSeparator = ";"
        Me.AdvTree1.SelectionBoxStyle = DevComponents.AdvTree.eSelectionStyle.FullRowSelect
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        resources.ApplyResources(Me.ContextMenuBar1, "ContextMenuBar1")
        Me.ContextMenuBar1.IsMaximized = False
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cm_cost_models})
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ContextMenuBar1.TabStop = False
        '
        'cm_cost_models
        '
        Me.cm_cost_models.AutoExpandOnClick = True
        Me.cm_cost_models.Name = "cm_cost_models"
        Me.cm_cost_models.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cmi_new, Me.cmi_import, Me.cmi_add_folder, Me.cmi_save, Me.cmi_open, Me.cmi_rename, Me.cmi_delete, Me.cmi_compare})
        resources.ApplyResources(Me.cm_cost_models, "cm_cost_models")
        '
        'cmi_new
        '
        Me.cmi_new.Image = Global.Aegis.My.Resources.Resources.sheet_new_16x16
        Me.cmi_new.Name = "cmi_new"
        resources.ApplyResources(Me.cmi_new, "cmi_new")
        '
        'cmi_import
        '
        Me.cmi_import.Image = Global.Aegis.My.Resources.Resources.import_into_folder_16x16
        Me.cmi_import.Name = "cmi_import"
        resources.ApplyResources(Me.cmi_import, "cmi_import")
        '
        'cmi_add_folder
        '
        Me.cmi_add_folder.Image = Global.Aegis.My.Resources.Resources.folder_add_16x16
        Me.cmi_add_folder.Name = "cmi_add_folder"
        resources.ApplyResources(Me.cmi_add_folder, "cmi_add_folder")
        '
        'cmi_save
        '
        Me.cmi_save.BeginGroup = True
        Me.cmi_save.Image = Global.Aegis.My.Resources.Resources.save_16x16
        Me.cmi_save.Name = "cmi_save"
        resources.ApplyResources(Me.cmi_save, "cmi_save")
        '
        'cmi_open
        '
        Me.cmi_open.Image = Global.Aegis.My.Resources.Resources.database_open_16x16
        Me.cmi_open.Name = "cmi_open"
        resources.ApplyResources(Me.cmi_open, "cmi_open")
        '
        'cmi_rename
        '
        Me.cmi_rename.Image = Global.Aegis.My.Resources.Resources.rename_16x16
        Me.cmi_rename.Name = "cmi_rename"
        resources.ApplyResources(Me.cmi_rename, "cmi_rename")
        '
        'cmi_delete
        '
        Me.cmi_delete.Image = Global.Aegis.My.Resources.Resources.delete_16x16
        Me.cmi_delete.Name = "cmi_delete"
        resources.ApplyResources(Me.cmi_delete, "cmi_delete")
        '
        'cmi_compare
        '
        Me.cmi_compare.BeginGroup = True
        Me.cmi_compare.Image = Global.Aegis.My.Resources.Resources.sheet_cross_reference_16x16
        Me.cmi_compare.Name = "cmi_compare"
        resources.ApplyResources(Me.cmi_compare, "cmi_compare")
        '
        'costModelsNode
        '
        Me.costModelsNode.Expanded = True
        Me.costModelsNode.ExpandVisibility = DevComponents.AdvTree.eNodeExpandVisibility.Visible
        Me.costModelsNode.Image = Global.Aegis.My.Resources.Resources.cost_models_16x16
        Me.costModelsNode.Name = "costModelsNode"
        Me.costModelsNode.TagString = "cost_models"
        resources.ApplyResources(Me.costModelsNode, "costModelsNode")
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'RibbonClientPanel1
        '
        Me.RibbonClientPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.RibbonClientPanel1.Controls.Add(Me.RibbonPanel2)
        resources.ApplyResources(Me.RibbonClientPanel1, "RibbonClientPanel1")
        Me.RibbonClientPanel1.Name = "RibbonClientPanel1"
        Me.RibbonClientPanel1.Style.Class = ""
        Me.RibbonClientPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonPanel2
        '
        Me.RibbonPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonPanel2.Controls.Add(Me.rb_close)
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar4)
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar2)
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar1)
        Me.RibbonPanel2.Controls.Add(Me.ContextMenuBar1)
        Me.RibbonPanel2.Controls.Add(Me.RibbonBar3)
        resources.ApplyResources(Me.RibbonPanel2, "RibbonPanel2")
        Me.RibbonPanel2.Name = "RibbonPanel2"
        Me.RibbonPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'rb_close
        '
        Me.rb_close.AutoOverflowEnabled = True
        Me.rb_close.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rb_close.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rb_close.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rb_close, "rb_close")
        Me.rb_close.DragDropSupport = True
        Me.rb_close.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_close_all, Me.btn_close_window})
        Me.rb_close.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rb_close.Name = "rb_close"
        Me.rb_close.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rb_close.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rb_close.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_close_all
        '
        Me.btn_close_all.Enabled = False
        Me.btn_close_all.Image = Global.Aegis.My.Resources.Resources.sheets_close_all_32x32
        Me.btn_close_all.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_close_all.Name = "btn_close_all"
        Me.btn_close_all.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_close_all, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_close_all.SuperTooltip-SuperT" &
                "ooltip(Title)"), resources.GetString("btn_close_all.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_close_all.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.sheets_close_all_32x32, CType(resources.GetObject("btn_close_all.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_close_all.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_close_all, "btn_close_all")
        '
        'btn_close_window
        '
        Me.btn_close_window.Image = Global.Aegis.My.Resources.Resources.close_window_32x32
        Me.btn_close_window.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_close_window.Name = "btn_close_window"
        Me.btn_close_window.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_close_window, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_close_window.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_close_window.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_close_window.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.close_window_32x32, CType(resources.GetObject("btn_close_window.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_close_window.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_close_window, "btn_close_window")
        '
        'RibbonBar4
        '
        Me.RibbonBar4.AutoOverflowEnabled = True
        Me.RibbonBar4.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar4, "RibbonBar4")
        Me.RibbonBar4.DragDropSupport = True
        Me.RibbonBar4.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_help})
        Me.RibbonBar4.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar4.Name = "RibbonBar4"
        Me.RibbonBar4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_help
        '
        Me.btn_help.Image = Global.Aegis.My.Resources.Resources.help_32x32
        Me.btn_help.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_help.Name = "btn_help"
        Me.btn_help.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_help, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_help.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_help.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_help.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.help_32x32, CType(resources.GetObject("btn_help.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_help.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_help, "btn_help")
        '
        'RibbonBar2
        '
        Me.RibbonBar2.AutoOverflowEnabled = True
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
        Me.RibbonBar2.DragDropSupport = True
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_project_costs, Me.btn_scenario_costs, Me.ItemContainer2})
        Me.RibbonBar2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_project_costs
        '
        Me.btn_project_costs.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_project_costs.Enabled = False
        Me.btn_project_costs.Image = Global.Aegis.My.Resources.Resources.cost_add_project_32x32
        Me.btn_project_costs.ImagePaddingHorizontal = 10
        Me.btn_project_costs.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_project_costs.Name = "btn_project_costs"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_project_costs, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_project_costs.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_project_costs.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_project_costs.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.cost_add_project_32x32, CType(resources.GetObject("btn_project_costs.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_project_costs.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_project_costs, "btn_project_costs")
        '
        'btn_scenario_costs
        '
        Me.btn_scenario_costs.Enabled = False
        Me.btn_scenario_costs.Image = Global.Aegis.My.Resources.Resources.cost_add_scenario_32x32
        Me.btn_scenario_costs.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_scenario_costs.Name = "btn_scenario_costs"
        Me.btn_scenario_costs.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_scenario_costs, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_scenario_costs.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_scenario_costs.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_scenario_costs.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.cost_add_scenario_32x32, CType(resources.GetObject("btn_scenario_costs.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_scenario_costs.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_scenario_costs, "btn_scenario_costs")
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_add_explosive, Me.btn_add_primer, Me.btn_add_detonators})
        Me.ItemContainer2.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_add_explosive
        '
        Me.btn_add_explosive.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_add_explosive.Enabled = False
        Me.btn_add_explosive.Image = Global.Aegis.My.Resources.Resources.explosive_add_16x16
        Me.btn_add_explosive.Name = "btn_add_explosive"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_add_explosive, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_add_explosive.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_add_explosive.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_add_explosive.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.explosive_add_32x32, CType(resources.GetObject("btn_add_explosive.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_add_explosive.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_add_explosive, "btn_add_explosive")
        '
        'btn_add_primer
        '
        Me.btn_add_primer.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_add_primer.Enabled = False
        Me.btn_add_primer.Image = Global.Aegis.My.Resources.Resources.primer_add_16x16
        Me.btn_add_primer.Name = "btn_add_primer"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_add_primer, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_add_primer.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_add_primer.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_add_primer.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.primers_add_32x32, CType(resources.GetObject("btn_add_primer.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_add_primer.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_add_primer, "btn_add_primer")
        '
        'btn_add_detonators
        '
        Me.btn_add_detonators.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_add_detonators.Enabled = False
        Me.btn_add_detonators.Image = Global.Aegis.My.Resources.Resources.detonator_add_16x16
        Me.btn_add_detonators.Name = "btn_add_detonators"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_add_detonators, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_add_detonators.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_add_detonators.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_add_detonators.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.detonator_add_32x32, CType(resources.GetObject("btn_add_detonators.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_add_detonators.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_add_detonators, "btn_add_detonators")
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_remove_cost, Me.btn_add_cost})
        Me.RibbonBar1.ItemSpacing = 3
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_remove_cost
        '
        Me.btn_remove_cost.BeginGroup = True
        Me.btn_remove_cost.Enabled = False
        Me.btn_remove_cost.Image = Global.Aegis.My.Resources.Resources.cost_remove_32x32
        Me.btn_remove_cost.ImagePaddingHorizontal = 12
        Me.btn_remove_cost.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_remove_cost.Name = "btn_remove_cost"
        Me.btn_remove_cost.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_remove_cost, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_remove_cost.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_remove_cost.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_remove_cost.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.cost_remove_32x32, CType(resources.GetObject("btn_remove_cost.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_remove_cost.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_remove_cost, "btn_remove_cost")
        '
        'btn_add_cost
        '
        Me.btn_add_cost.Enabled = False
        Me.btn_add_cost.Image = Global.Aegis.My.Resources.Resources.cost_add_32x32
        Me.btn_add_cost.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_add_cost.Name = "btn_add_cost"
        Me.btn_add_cost.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_add_cost, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_add_cost.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_add_cost.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_add_cost.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.cost_add_32x32, CType(resources.GetObject("btn_add_cost.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_add_cost.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_add_cost, "btn_add_cost")
        '
        'RibbonBar3
        '
        Me.RibbonBar3.AutoOverflowEnabled = True
        Me.RibbonBar3.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar3, "RibbonBar3")
        Me.RibbonBar3.DragDropSupport = True
        Me.RibbonBar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_new_cost_model, Me.btn_import_cost_model, Me.btn_save, Me.ItemContainer3})
        Me.RibbonBar3.ItemSpacing = 3
        Me.RibbonBar3.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar3.Name = "RibbonBar3"
        Me.RibbonBar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_new_cost_model
        '
        Me.btn_new_cost_model.Image = Global.Aegis.My.Resources.Resources.cost_model_new_32x32
        Me.btn_new_cost_model.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_new_cost_model.Name = "btn_new_cost_model"
        Me.btn_new_cost_model.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_new_cost_model, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_new_cost_model.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_new_cost_model.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_new_cost_model.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.cost_model_new_32x32, CType(resources.GetObject("btn_new_cost_model.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_new_cost_model.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_new_cost_model, "btn_new_cost_model")
        '
        'btn_import_cost_model
        '
        Me.btn_import_cost_model.Image = CType(resources.GetObject("btn_import_cost_model.Image"), System.Drawing.Image)
        Me.btn_import_cost_model.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_import_cost_model.Name = "btn_import_cost_model"
        Me.btn_import_cost_model.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_import_cost_model, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_import_cost_model.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_import_cost_model.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_import_cost_model.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.cost_model_import_32x32, CType(resources.GetObject("btn_import_cost_model.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_import_cost_model.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_import_cost_model, "btn_import_cost_model")
        '
        'btn_save
        '
        Me.btn_save.BeginGroup = True
        Me.btn_save.Enabled = False
        Me.btn_save.Image = Global.Aegis.My.Resources.Resources.save_32x32
        Me.btn_save.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_save.Name = "btn_save"
        Me.btn_save.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_save, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_save.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_save.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_save.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.save_32x32, CType(resources.GetObject("btn_save.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_save.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_save, "btn_save")
        '
        'ItemContainer3
        '
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_save_as, Me.btn_save_all})
        Me.ItemContainer3.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_save_as
        '
        Me.btn_save_as.Enabled = False
        Me.btn_save_as.Image = Global.Aegis.My.Resources.Resources.save_as_16x16
        Me.btn_save_as.Name = "btn_save_as"
        Me.btn_save_as.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_save_as, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_save_as.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_save_as.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_save_as.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.save_as_32x32, CType(resources.GetObject("btn_save_as.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_save_as.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_save_all
        '
        Me.btn_save_all.Enabled = False
        Me.btn_save_all.Image = Global.Aegis.My.Resources.Resources.save_all_16x16
        Me.btn_save_all.Name = "btn_save_all"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_save_all, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_save_all.SuperTooltip-SuperTooltip(Title)"), resources.GetString("btn_save_all.SuperTooltip-SuperTooltip(FooterText)"), resources.GetString("btn_save_all.SuperTooltip-SuperTooltip(Text)"), Global.Aegis.My.Resources.Resources.save_48x48, CType(resources.GetObject("btn_save_all.SuperTooltip-SuperTooltip(Image)"), System.Drawing.Image), CType(resources.GetObject("btn_save_all.SuperTooltip-SuperTooltip(Color)"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_new_folder
        '
        Me.btn_new_folder.Name = "btn_new_folder"
        resources.ApplyResources(Me.btn_new_folder, "btn_new_folder")
        '
        'ButtonItem4
        '
        Me.ButtonItem4.Name = "ButtonItem4"
        resources.ApplyResources(Me.ButtonItem4, "ButtonItem4")
        '
        'ElementStyle2
        '
        Me.ElementStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.ElementStyle2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(138, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.ElementStyle2.BackColorGradientAngle = 90
        Me.ElementStyle2.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderBottomWidth = 1
        Me.ElementStyle2.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle2.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderLeftWidth = 1
        Me.ElementStyle2.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderRightWidth = 1
        Me.ElementStyle2.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderTopWidth = 1
        Me.ElementStyle2.CornerDiameter = 4
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Description = "CostModelManagerTab"
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.PaddingBottom = 1
        Me.ElementStyle2.PaddingLeft = 1
        Me.ElementStyle2.PaddingRight = 1
        Me.ElementStyle2.PaddingTop = 1
        Me.ElementStyle2.TextColor = System.Drawing.Color.Black
        '
        'UnsavedNodeStyle
        '
        Me.UnsavedNodeStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnsavedNodeStyle.Name = "UnsavedNodeStyle"
        Me.UnsavedNodeStyle.TextColor = System.Drawing.Color.Red
        '
        'ButtonItem5
        '
        Me.ButtonItem5.AutoExpandOnClick = True
        Me.ButtonItem5.Image = Global.Aegis.My.Resources.Resources.cells_item_hide_32x32
        Me.ButtonItem5.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem5.Name = "ButtonItem5"
        Me.ButtonItem5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem9, Me.ButtonItem10})
        Me.ButtonItem5.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonItem5, "ButtonItem5")
        '
        'ButtonItem9
        '
        Me.ButtonItem9.Checked = True
        Me.ButtonItem9.Name = "ButtonItem9"
        resources.ApplyResources(Me.ButtonItem9, "ButtonItem9")
        '
        'ButtonItem10
        '
        Me.ButtonItem10.Name = "ButtonItem10"
        resources.ApplyResources(Me.ButtonItem10, "ButtonItem10")
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'CostModelManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "CostModelManager"
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AdvTree1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonClientPanel1.ResumeLayout(False)
        Me.RibbonPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
