<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScenarioCostsForm
  Inherits ChildFormSuperClass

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

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScenarioCostsForm))
    Me.SuperTabItem1 = New DevComponents.DotNetBar.SuperTabItem()
    Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
    Me.ColumnHeader1 = New DevComponents.AdvTree.ColumnHeader()
    Me.ColumnHeader2 = New DevComponents.AdvTree.ColumnHeader()
    Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
    Me.SuperTabControlPanel5 = New DevComponents.DotNetBar.SuperTabControlPanel()
    Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
    Me.CostsSummaryTable = New ScenarioCostsSuperGrid()
    Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
    Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
    Me.lbl_ringset = New DevComponents.DotNetBar.LabelX()
    Me.lbl_rings = New DevComponents.DotNetBar.LabelX()
    Me.lbl_holes = New DevComponents.DotNetBar.LabelX()
    Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
    Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
    Me.labels = New DevComponents.DotNetBar.LabelX()
    Me.lbl_primers = New DevComponents.DotNetBar.LabelX()
    Me.lbl_charges = New DevComponents.DotNetBar.LabelX()
    Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
    Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel()
    Me.lbl_currency = New DevComponents.DotNetBar.LabelX()
    Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
    Me.lbl_explanation = New DevComponents.DotNetBar.LabelX()
    Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
    Me.lbl_costs_used = New DevComponents.DotNetBar.LabelX()
    Me.lbl_items_without_costs = New DevComponents.DotNetBar.LabelX()
    Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
    Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
    Me.lbl_costs_unused = New DevComponents.DotNetBar.LabelX()
    Me.lbl_scenario_name = New DevComponents.DotNetBar.LabelX()
    Me.lbl_cost_model_name = New DevComponents.DotNetBar.LabelX()
    Me.txt_comments = New DevComponents.DotNetBar.Controls.TextBoxX()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
    Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
    Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
    Me.SuperTabItem3 = New DevComponents.DotNetBar.SuperTabItem()
    Me.RibbonClientPanel1 = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
    Me.RibbonPanel2 = New DevComponents.DotNetBar.RibbonPanel()
    Me.rb_close = New DevComponents.DotNetBar.RibbonBar()
    Me.btn_close_window = New DevComponents.DotNetBar.ButtonItem()
    Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
    Me.btn_help = New DevComponents.DotNetBar.ButtonItem()
    Me.RibbonBar3 = New DevComponents.DotNetBar.RibbonBar()
    Me.btn_view_all_costs_tab = New DevComponents.DotNetBar.ButtonItem()
    Me.btn_product_list = New DevComponents.DotNetBar.ButtonItem()
    Me.btn_view_blast_costs = New DevComponents.DotNetBar.ButtonItem()
    Me.btn_ring_costs = New DevComponents.DotNetBar.ButtonItem()
    Me.btn_custom_table = New DevComponents.DotNetBar.ButtonItem()
    Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
    Me.btn_open_cost_model = New DevComponents.DotNetBar.ButtonItem()
    Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
    CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuperTabControl1.SuspendLayout()
    Me.SuperTabControlPanel5.SuspendLayout()
    Me.PanelEx2.SuspendLayout()
    Me.GroupPanel2.SuspendLayout()
    Me.GroupPanel3.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.RibbonClientPanel1.SuspendLayout()
    Me.RibbonPanel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'SuperTabItem1
    '
    Me.SuperTabItem1.AttachedControl = Me.SuperTabControlPanel1
    resources.ApplyResources(Me.SuperTabItem1, "SuperTabItem1")
    Me.SuperTabItem1.GlobalItem = False
    Me.SuperTabItem1.Name = "SuperTabItem1"
    Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabItem1, CType(resources.GetObject("SuperTabItem1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'SuperTabControlPanel1
    '
    resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
    Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
    Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControlPanel1, CType(resources.GetObject("SuperTabControlPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    Me.SuperTabControlPanel1.TabItem = Me.SuperTabItem1
    '
    'ColumnHeader1
    '
    Me.ColumnHeader1.Name = "ColumnHeader1"
    resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
    Me.ColumnHeader1.Width.Absolute = 150
    '
    'ColumnHeader2
    '
    Me.ColumnHeader2.Name = "ColumnHeader2"
    resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
    Me.ColumnHeader2.Width.Absolute = 150
    '
    'SuperTabControl1
    '
    resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
    Me.SuperTabControl1.CloseButtonOnTabsVisible = True
    '
    '
    '
    Me.SuperTabControl1.ControlBox.Category = resources.GetString("SuperTabControl1.ControlBox.Category")
    '
    '
    '
    Me.SuperTabControl1.ControlBox.CloseBox.Category = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Category")
    Me.SuperTabControl1.ControlBox.CloseBox.CommandParameter = resources.GetObject("SuperTabControl1.ControlBox.CloseBox.CommandParameter")
    Me.SuperTabControl1.ControlBox.CloseBox.Description = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Description")
    Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
    Me.SuperTabControl1.ControlBox.CloseBox.Tag = resources.GetObject("SuperTabControl1.ControlBox.CloseBox.Tag")
    Me.SuperTabControl1.ControlBox.CloseBox.Text = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Text")
    Me.SuperTabControl1.ControlBox.CloseBox.Tooltip = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Tooltip")
    Me.SuperTabControl1.ControlBox.CommandParameter = resources.GetObject("SuperTabControl1.ControlBox.CommandParameter")
    Me.SuperTabControl1.ControlBox.Description = resources.GetString("SuperTabControl1.ControlBox.Description")
    '
    '
    '
    Me.SuperTabControl1.ControlBox.MenuBox.Category = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Category")
    Me.SuperTabControl1.ControlBox.MenuBox.CommandParameter = resources.GetObject("SuperTabControl1.ControlBox.MenuBox.CommandParameter")
    Me.SuperTabControl1.ControlBox.MenuBox.Description = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Description")
    Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
    Me.SuperTabControl1.ControlBox.MenuBox.Tag = resources.GetObject("SuperTabControl1.ControlBox.MenuBox.Tag")
    Me.SuperTabControl1.ControlBox.MenuBox.Text = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Text")
    Me.SuperTabControl1.ControlBox.MenuBox.Tooltip = resources.GetString("SuperTabControl1.ControlBox.MenuBox.Tooltip")
    Me.SuperTabControl1.ControlBox.Name = ""
    Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
    Me.SuperTabControl1.ControlBox.Tag = resources.GetObject("SuperTabControl1.ControlBox.Tag")
    Me.SuperTabControl1.ControlBox.Text = resources.GetString("SuperTabControl1.ControlBox.Text")
    Me.SuperTabControl1.ControlBox.Tooltip = resources.GetString("SuperTabControl1.ControlBox.Tooltip")
    Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel5)
    Me.SuperTabControl1.Name = "SuperTabControl1"
    Me.SuperTabControl1.ReorderTabsEnabled = True
    Me.SuperTabControl1.SelectedTabIndex = 0
    Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControl1, CType(resources.GetObject("SuperTabControl1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabItem3})
    '
    'SuperTabControlPanel5
    '
    resources.ApplyResources(Me.SuperTabControlPanel5, "SuperTabControlPanel5")
    Me.SuperTabControlPanel5.Controls.Add(Me.PanelEx2)
    Me.SuperTabControlPanel5.Name = "SuperTabControlPanel5"
    Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControlPanel5, CType(resources.GetObject("SuperTabControlPanel5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    Me.SuperTabControlPanel5.TabItem = Me.SuperTabItem3
    '
    'PanelEx2
    '
    resources.ApplyResources(Me.PanelEx2, "PanelEx2")
    Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
    Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.PanelEx2.Controls.Add(Me.CostsSummaryTable)
    Me.PanelEx2.Controls.Add(Me.GroupPanel2)
    Me.PanelEx2.Controls.Add(Me.GroupPanel3)
    Me.PanelEx2.Controls.Add(Me.lbl_scenario_name)
    Me.PanelEx2.Controls.Add(Me.lbl_cost_model_name)
    Me.PanelEx2.Controls.Add(Me.txt_comments)
    Me.PanelEx2.Controls.Add(Me.PictureBox1)
    Me.PanelEx2.Controls.Add(Me.LabelX4)
    Me.PanelEx2.Controls.Add(Me.LabelX3)
    Me.PanelEx2.Controls.Add(Me.LabelX2)
    Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
    Me.PanelEx2.Name = "PanelEx2"
    Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
    Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
    Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
    Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
    Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
    Me.PanelEx2.Style.GradientAngle = 90
    Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx2, CType(resources.GetObject("PanelEx2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'CostsSummaryTable
    '
    resources.ApplyResources(Me.CostsSummaryTable, "CostsSummaryTable")
    Me.CostsSummaryTable.AggregateColumns = Nothing
    Me.CostsSummaryTable.CostModelAppliedToScenario = Nothing
    Me.CostsSummaryTable.FilterFunction = Nothing
    Me.CostsSummaryTable.Name = "CostsSummaryTable"
    Me.SuperTooltip1.SetSuperTooltip(Me.CostsSummaryTable, CType(resources.GetObject("CostsSummaryTable.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'GroupPanel2
    '
    resources.ApplyResources(Me.GroupPanel2, "GroupPanel2")
    Me.GroupPanel2.BackColor = System.Drawing.Color.Transparent
    Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
    Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
    Me.GroupPanel2.Controls.Add(Me.LabelX19)
    Me.GroupPanel2.Controls.Add(Me.lbl_ringset)
    Me.GroupPanel2.Controls.Add(Me.lbl_rings)
    Me.GroupPanel2.Controls.Add(Me.lbl_holes)
    Me.GroupPanel2.Controls.Add(Me.LabelX18)
    Me.GroupPanel2.Controls.Add(Me.LabelX16)
    Me.GroupPanel2.Controls.Add(Me.labels)
    Me.GroupPanel2.Controls.Add(Me.lbl_primers)
    Me.GroupPanel2.Controls.Add(Me.lbl_charges)
    Me.GroupPanel2.Controls.Add(Me.LabelX14)
    Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
    Me.GroupPanel2.DrawTitleBox = False
    Me.GroupPanel2.Name = "GroupPanel2"
    '
    '
    '
    Me.GroupPanel2.Style.BackColor = System.Drawing.Color.FromArgb(150, 255, 255, 255)
    Me.GroupPanel2.Style.BackColor2 = System.Drawing.Color.FromArgb(150, 255, 255, 255)
    Me.GroupPanel2.Style.BackColorGradientAngle = 90
    Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.GroupPanel2.Style.BorderBottomWidth = 1
    Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
    Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.GroupPanel2.Style.BorderLeftWidth = 1
    Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.GroupPanel2.Style.BorderRightWidth = 1
    Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.GroupPanel2.Style.BorderTopWidth = 1
    Me.GroupPanel2.Style.CornerDiameter = 1
    Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
    Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
    Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
    '
    '
    '
    Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel2, CType(resources.GetObject("GroupPanel2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'LabelX19
    '
    resources.ApplyResources(Me.LabelX19, "LabelX19")
    '
    '
    '
    Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX19.Name = "LabelX19"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX19, CType(resources.GetObject("LabelX19.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_ringset
    '
    resources.ApplyResources(Me.lbl_ringset, "lbl_ringset")
    '
    '
    '
    Me.lbl_ringset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_ringset.Name = "lbl_ringset"
    Me.lbl_ringset.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_ringset, CType(resources.GetObject("lbl_ringset.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_rings
    '
    resources.ApplyResources(Me.lbl_rings, "lbl_rings")
    '
    '
    '
    Me.lbl_rings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_rings.Name = "lbl_rings"
    Me.lbl_rings.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_rings, CType(resources.GetObject("lbl_rings.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_holes
    '
    resources.ApplyResources(Me.lbl_holes, "lbl_holes")
    '
    '
    '
    Me.lbl_holes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_holes.Name = "lbl_holes"
    Me.lbl_holes.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_holes, CType(resources.GetObject("lbl_holes.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'LabelX18
    '
    resources.ApplyResources(Me.LabelX18, "LabelX18")
    '
    '
    '
    Me.LabelX18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX18.Name = "LabelX18"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX18, CType(resources.GetObject("LabelX18.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'LabelX16
    '
    resources.ApplyResources(Me.LabelX16, "LabelX16")
    '
    '
    '
    Me.LabelX16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX16.Name = "LabelX16"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX16, CType(resources.GetObject("LabelX16.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'labels
    '
    resources.ApplyResources(Me.labels, "labels")
    '
    '
    '
    Me.labels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.labels.Name = "labels"
    Me.SuperTooltip1.SetSuperTooltip(Me.labels, CType(resources.GetObject("labels.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_primers
    '
    resources.ApplyResources(Me.lbl_primers, "lbl_primers")
    '
    '
    '
    Me.lbl_primers.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_primers.Name = "lbl_primers"
    Me.lbl_primers.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_primers, CType(resources.GetObject("lbl_primers.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_charges
    '
    resources.ApplyResources(Me.lbl_charges, "lbl_charges")
    '
    '
    '
    Me.lbl_charges.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_charges.Name = "lbl_charges"
    Me.lbl_charges.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_charges, CType(resources.GetObject("lbl_charges.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'LabelX14
    '
    resources.ApplyResources(Me.LabelX14, "LabelX14")
    '
    '
    '
    Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX14.Name = "LabelX14"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX14, CType(resources.GetObject("LabelX14.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'GroupPanel3
    '
    resources.ApplyResources(Me.GroupPanel3, "GroupPanel3")
    Me.GroupPanel3.BackColor = System.Drawing.Color.Transparent
    Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
    Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
    Me.GroupPanel3.Controls.Add(Me.lbl_currency)
    Me.GroupPanel3.Controls.Add(Me.LabelX1)
    Me.GroupPanel3.Controls.Add(Me.lbl_explanation)
    Me.GroupPanel3.Controls.Add(Me.LabelX11)
    Me.GroupPanel3.Controls.Add(Me.lbl_costs_used)
    Me.GroupPanel3.Controls.Add(Me.lbl_items_without_costs)
    Me.GroupPanel3.Controls.Add(Me.LabelX12)
    Me.GroupPanel3.Controls.Add(Me.LabelX9)
    Me.GroupPanel3.Controls.Add(Me.lbl_costs_unused)
    Me.GroupPanel3.DisabledBackColor = System.Drawing.Color.Empty
    Me.GroupPanel3.DrawTitleBox = False
    Me.GroupPanel3.Name = "GroupPanel3"
    '
    '
    '
    Me.GroupPanel3.Style.BackColor = System.Drawing.Color.FromArgb(150, 255, 255, 255)
    Me.GroupPanel3.Style.BackColor2 = System.Drawing.Color.FromArgb(150, 255, 255, 255)
    Me.GroupPanel3.Style.BackColorGradientAngle = 90
    Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.GroupPanel3.Style.BorderBottomWidth = 1
    Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
    Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.GroupPanel3.Style.BorderLeftWidth = 1
    Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.GroupPanel3.Style.BorderRightWidth = 1
    Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
    Me.GroupPanel3.Style.BorderTopWidth = 1
    Me.GroupPanel3.Style.CornerDiameter = 1
    Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
    Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
    Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
    '
    '
    '
    Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel3, CType(resources.GetObject("GroupPanel3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_currency
    '
    resources.ApplyResources(Me.lbl_currency, "lbl_currency")
    '
    '
    '
    Me.lbl_currency.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_currency.Name = "lbl_currency"
    Me.lbl_currency.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_currency, CType(resources.GetObject("lbl_currency.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'LabelX1
    '
    resources.ApplyResources(Me.LabelX1, "LabelX1")
    '
    '
    '
    Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX1.Name = "LabelX1"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX1, CType(resources.GetObject("LabelX1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_explanation
    '
    resources.ApplyResources(Me.lbl_explanation, "lbl_explanation")
    '
    '
    '
    Me.lbl_explanation.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_explanation.Name = "lbl_explanation"
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_explanation, CType(resources.GetObject("lbl_explanation.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'LabelX11
    '
    resources.ApplyResources(Me.LabelX11, "LabelX11")
    '
    '
    '
    Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX11.Name = "LabelX11"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX11, CType(resources.GetObject("LabelX11.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_costs_used
    '
    resources.ApplyResources(Me.lbl_costs_used, "lbl_costs_used")
    '
    '
    '
    Me.lbl_costs_used.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_costs_used.Name = "lbl_costs_used"
    Me.lbl_costs_used.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_costs_used, CType(resources.GetObject("lbl_costs_used.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_items_without_costs
    '
    resources.ApplyResources(Me.lbl_items_without_costs, "lbl_items_without_costs")
    '
    '
    '
    Me.lbl_items_without_costs.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_items_without_costs.Image = My.Resources.warning_16x16
    Me.lbl_items_without_costs.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
    Me.lbl_items_without_costs.Name = "lbl_items_without_costs"
    Me.lbl_items_without_costs.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_items_without_costs, CType(resources.GetObject("lbl_items_without_costs.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'LabelX12
    '
    resources.ApplyResources(Me.LabelX12, "LabelX12")
    '
    '
    '
    Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX12.Name = "LabelX12"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX12, CType(resources.GetObject("LabelX12.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'LabelX9
    '
    resources.ApplyResources(Me.LabelX9, "LabelX9")
    '
    '
    '
    Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX9.Name = "LabelX9"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX9, CType(resources.GetObject("LabelX9.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_costs_unused
    '
    resources.ApplyResources(Me.lbl_costs_unused, "lbl_costs_unused")
    '
    '
    '
    Me.lbl_costs_unused.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_costs_unused.Name = "lbl_costs_unused"
    Me.lbl_costs_unused.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_costs_unused, CType(resources.GetObject("lbl_costs_unused.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'lbl_scenario_name
    '
    resources.ApplyResources(Me.lbl_scenario_name, "lbl_scenario_name")
    '
    '
    '
    Me.lbl_scenario_name.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_scenario_name.Name = "lbl_scenario_name"
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_scenario_name, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("lbl_scenario_name.SuperTooltip"), resources.GetString("lbl_scenario_name.SuperTooltip1"), resources.GetString("lbl_scenario_name.SuperTooltip2"), CType(resources.GetObject("lbl_scenario_name.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("lbl_scenario_name.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("lbl_scenario_name.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
    '
    'lbl_cost_model_name
    '
    resources.ApplyResources(Me.lbl_cost_model_name, "lbl_cost_model_name")
    '
    '
    '
    Me.lbl_cost_model_name.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lbl_cost_model_name.Name = "lbl_cost_model_name"
    Me.SuperTooltip1.SetSuperTooltip(Me.lbl_cost_model_name, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("lbl_cost_model_name.SuperTooltip"), resources.GetString("lbl_cost_model_name.SuperTooltip1"), resources.GetString("lbl_cost_model_name.SuperTooltip2"), CType(resources.GetObject("lbl_cost_model_name.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("lbl_cost_model_name.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("lbl_cost_model_name.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
    '
    'txt_comments
    '
    resources.ApplyResources(Me.txt_comments, "txt_comments")
    '
    '
    '
    Me.txt_comments.Border.Class = "TextBoxBorder"
    Me.txt_comments.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.txt_comments.ButtonCustom.DisplayPosition = CInt(resources.GetObject("txt_comments.ButtonCustom.DisplayPosition"))
    Me.txt_comments.ButtonCustom.Image = CType(resources.GetObject("txt_comments.ButtonCustom.Image"), System.Drawing.Image)
    Me.txt_comments.ButtonCustom.Text = resources.GetString("txt_comments.ButtonCustom.Text")
    Me.txt_comments.ButtonCustom.Tooltip = resources.GetString("txt_comments.ButtonCustom.Tooltip")
    Me.txt_comments.ButtonCustom2.DisplayPosition = CInt(resources.GetObject("txt_comments.ButtonCustom2.DisplayPosition"))
    Me.txt_comments.ButtonCustom2.Image = CType(resources.GetObject("txt_comments.ButtonCustom2.Image"), System.Drawing.Image)
    Me.txt_comments.ButtonCustom2.Text = resources.GetString("txt_comments.ButtonCustom2.Text")
    Me.txt_comments.ButtonCustom2.Tooltip = resources.GetString("txt_comments.ButtonCustom2.Tooltip")
    Me.txt_comments.Name = "txt_comments"
    Me.txt_comments.PreventEnterBeep = True
    Me.SuperTooltip1.SetSuperTooltip(Me.txt_comments, CType(resources.GetObject("txt_comments.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'PictureBox1
    '
    resources.ApplyResources(Me.PictureBox1, "PictureBox1")
    Me.PictureBox1.Image = My.Resources.cost_statement_48x48
    Me.PictureBox1.Name = "PictureBox1"
    Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox1, CType(resources.GetObject("PictureBox1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    Me.PictureBox1.TabStop = False
    '
    'LabelX4
    '
    resources.ApplyResources(Me.LabelX4, "LabelX4")
    '
    '
    '
    Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX4.Name = "LabelX4"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX4, CType(resources.GetObject("LabelX4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'LabelX3
    '
    resources.ApplyResources(Me.LabelX3, "LabelX3")
    '
    '
    '
    Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX3.Name = "LabelX3"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX3, CType(resources.GetObject("LabelX3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'LabelX2
    '
    resources.ApplyResources(Me.LabelX2, "LabelX2")
    '
    '
    '
    Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX2.Name = "LabelX2"
    Me.SuperTooltip1.SetSuperTooltip(Me.LabelX2, CType(resources.GetObject("LabelX2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'SuperTabItem3
    '
    Me.SuperTabItem3.AttachedControl = Me.SuperTabControlPanel5
    resources.ApplyResources(Me.SuperTabItem3, "SuperTabItem3")
    Me.SuperTabItem3.CloseButtonVisible = False
    Me.SuperTabItem3.GlobalItem = False
    Me.SuperTabItem3.Name = "SuperTabItem3"
    Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabItem3, CType(resources.GetObject("SuperTabItem3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'RibbonClientPanel1
    '
    resources.ApplyResources(Me.RibbonClientPanel1, "RibbonClientPanel1")
    Me.RibbonClientPanel1.CanvasColor = System.Drawing.SystemColors.Control
    Me.RibbonClientPanel1.Controls.Add(Me.RibbonPanel2)
    Me.RibbonClientPanel1.Name = "RibbonClientPanel1"
    '
    '
    '
    Me.RibbonClientPanel1.Style.Class = "RibbonClientPanel"
    Me.RibbonClientPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.RibbonClientPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.RibbonClientPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.SuperTooltip1.SetSuperTooltip(Me.RibbonClientPanel1, CType(resources.GetObject("RibbonClientPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'RibbonPanel2
    '
    resources.ApplyResources(Me.RibbonPanel2, "RibbonPanel2")
    Me.RibbonPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.RibbonPanel2.Controls.Add(Me.rb_close)
    Me.RibbonPanel2.Controls.Add(Me.RibbonBar2)
    Me.RibbonPanel2.Controls.Add(Me.RibbonBar3)
    Me.RibbonPanel2.Controls.Add(Me.RibbonBar1)
    Me.RibbonPanel2.Name = "RibbonPanel2"
    '
    '
    '
    Me.RibbonPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.RibbonPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.RibbonPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.SuperTooltip1.SetSuperTooltip(Me.RibbonPanel2, CType(resources.GetObject("RibbonPanel2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    'rb_close
    '
    resources.ApplyResources(Me.rb_close, "rb_close")
    Me.rb_close.AutoOverflowEnabled = True
    '
    '
    '
    Me.rb_close.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.rb_close.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.rb_close.ContainerControlProcessDialogKey = True
    Me.rb_close.DragDropSupport = True
    Me.rb_close.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_close_window})
    Me.rb_close.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
    Me.rb_close.Name = "rb_close"
    Me.rb_close.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.rb_close, CType(resources.GetObject("rb_close.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    '
    '
    Me.rb_close.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.rb_close.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    'btn_close_window
    '
    resources.ApplyResources(Me.btn_close_window, "btn_close_window")
    Me.btn_close_window.Image = My.Resources.close_window_32x32
    Me.btn_close_window.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.btn_close_window.Name = "btn_close_window"
    Me.btn_close_window.SubItemsExpandWidth = 14
    Me.SuperTooltip1.SetSuperTooltip(Me.btn_close_window, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_close_window.SuperTooltip"), resources.GetString("btn_close_window.SuperTooltip1"), resources.GetString("btn_close_window.SuperTooltip2"), My.Resources.close_window_32x32, CType(resources.GetObject("btn_close_window.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_close_window.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
    '
    'RibbonBar2
    '
    resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
    Me.RibbonBar2.AutoOverflowEnabled = True
    '
    '
    '
    Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.RibbonBar2.ContainerControlProcessDialogKey = True
    Me.RibbonBar2.DragDropSupport = True
    Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_help})
    Me.RibbonBar2.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
    Me.RibbonBar2.Name = "RibbonBar2"
    Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar2, CType(resources.GetObject("RibbonBar2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    '
    '
    Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    'btn_help
    '
    resources.ApplyResources(Me.btn_help, "btn_help")
    Me.btn_help.Image = My.Resources.help_32x32
    Me.btn_help.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.btn_help.Name = "btn_help"
    Me.btn_help.SubItemsExpandWidth = 14
    Me.SuperTooltip1.SetSuperTooltip(Me.btn_help, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_help.SuperTooltip"), resources.GetString("btn_help.SuperTooltip1"), resources.GetString("btn_help.SuperTooltip2"), My.Resources.help_32x32, CType(resources.GetObject("btn_help.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_help.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
    '
    'RibbonBar3
    '
    resources.ApplyResources(Me.RibbonBar3, "RibbonBar3")
    Me.RibbonBar3.AutoOverflowEnabled = True
    '
    '
    '
    Me.RibbonBar3.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.RibbonBar3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.RibbonBar3.ContainerControlProcessDialogKey = True
    Me.RibbonBar3.DragDropSupport = True
    Me.RibbonBar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_view_all_costs_tab, Me.btn_product_list, Me.btn_view_blast_costs, Me.btn_ring_costs, Me.btn_custom_table})
    Me.RibbonBar3.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
    Me.RibbonBar3.Name = "RibbonBar3"
    Me.RibbonBar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar3, CType(resources.GetObject("RibbonBar3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    '
    '
    Me.RibbonBar3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.RibbonBar3.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    'btn_view_all_costs_tab
    '
    resources.ApplyResources(Me.btn_view_all_costs_tab, "btn_view_all_costs_tab")
    Me.btn_view_all_costs_tab.Image = My.Resources.cost_table_all_32x32
    Me.btn_view_all_costs_tab.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.btn_view_all_costs_tab.Name = "btn_view_all_costs_tab"
    Me.btn_view_all_costs_tab.SubItemsExpandWidth = 14
    Me.SuperTooltip1.SetSuperTooltip(Me.btn_view_all_costs_tab, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_view_all_costs_tab.SuperTooltip"), resources.GetString("btn_view_all_costs_tab.SuperTooltip1"), resources.GetString("btn_view_all_costs_tab.SuperTooltip2"), My.Resources.cost_table_all_32x32, CType(resources.GetObject("btn_view_all_costs_tab.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_view_all_costs_tab.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
    '
    'btn_product_list
    '
    resources.ApplyResources(Me.btn_product_list, "btn_product_list")
    Me.btn_product_list.Image = My.Resources.cost_table_inventory_32x32
    Me.btn_product_list.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.btn_product_list.Name = "btn_product_list"
    Me.btn_product_list.SubItemsExpandWidth = 14
    Me.SuperTooltip1.SetSuperTooltip(Me.btn_product_list, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_product_list.SuperTooltip"), resources.GetString("btn_product_list.SuperTooltip1"), resources.GetString("btn_product_list.SuperTooltip2"), My.Resources.cost_table_inventory_32x32, CType(resources.GetObject("btn_product_list.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_product_list.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
    '
    'btn_view_blast_costs
    '
    resources.ApplyResources(Me.btn_view_blast_costs, "btn_view_blast_costs")
    Me.btn_view_blast_costs.Image = My.Resources.cost_table_blasts_32x32
    Me.btn_view_blast_costs.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.btn_view_blast_costs.Name = "btn_view_blast_costs"
    Me.btn_view_blast_costs.SubItemsExpandWidth = 14
    Me.SuperTooltip1.SetSuperTooltip(Me.btn_view_blast_costs, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_view_blast_costs.SuperTooltip"), resources.GetString("btn_view_blast_costs.SuperTooltip1"), resources.GetString("btn_view_blast_costs.SuperTooltip2"), My.Resources.cost_table_blasts_32x32, CType(resources.GetObject("btn_view_blast_costs.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_view_blast_costs.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
    '
    'btn_ring_costs
    '
    resources.ApplyResources(Me.btn_ring_costs, "btn_ring_costs")
    Me.btn_ring_costs.Image = My.Resources.cost_table_ringset_32x32
    Me.btn_ring_costs.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.btn_ring_costs.Name = "btn_ring_costs"
    Me.btn_ring_costs.SubItemsExpandWidth = 14
    Me.SuperTooltip1.SetSuperTooltip(Me.btn_ring_costs, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_ring_costs.SuperTooltip"), resources.GetString("btn_ring_costs.SuperTooltip1"), resources.GetString("btn_ring_costs.SuperTooltip2"), My.Resources.cost_table_ringset_32x32, CType(resources.GetObject("btn_ring_costs.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_ring_costs.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
    '
    'btn_custom_table
    '
    resources.ApplyResources(Me.btn_custom_table, "btn_custom_table")
    Me.btn_custom_table.Image = My.Resources.cost_table_custom_32x32
    Me.btn_custom_table.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.btn_custom_table.Name = "btn_custom_table"
    Me.btn_custom_table.SubItemsExpandWidth = 14
    Me.SuperTooltip1.SetSuperTooltip(Me.btn_custom_table, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_custom_table.SuperTooltip"), resources.GetString("btn_custom_table.SuperTooltip1"), resources.GetString("btn_custom_table.SuperTooltip2"), My.Resources.cost_table_custom_32x32, CType(resources.GetObject("btn_custom_table.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_custom_table.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
    '
    'RibbonBar1
    '
    resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
    Me.RibbonBar1.AutoOverflowEnabled = True
    '
    '
    '
    Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.RibbonBar1.ContainerControlProcessDialogKey = True
    Me.RibbonBar1.DragDropSupport = True
    Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_open_cost_model})
    Me.RibbonBar1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
    Me.RibbonBar1.Name = "RibbonBar1"
    Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
    Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar1, CType(resources.GetObject("RibbonBar1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    '
    '
    '
    Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    '
    '
    Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
    '
    'btn_open_cost_model
    '
    resources.ApplyResources(Me.btn_open_cost_model, "btn_open_cost_model")
    Me.btn_open_cost_model.Image = My.Resources.cost_model_32x32
    Me.btn_open_cost_model.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
    Me.btn_open_cost_model.Name = "btn_open_cost_model"
    Me.btn_open_cost_model.SubItemsExpandWidth = 14
    Me.SuperTooltip1.SetSuperTooltip(Me.btn_open_cost_model, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_open_cost_model.SuperTooltip"), resources.GetString("btn_open_cost_model.SuperTooltip1"), resources.GetString("btn_open_cost_model.SuperTooltip2"), My.Resources.cost_model_32x32, CType(resources.GetObject("btn_open_cost_model.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_open_cost_model.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
    '
    'SuperTooltip1
    '
    resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
    Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
    '
    'ScenarioCostsForm
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.SuperTabControl1)
    Me.Controls.Add(Me.RibbonClientPanel1)
    Me.Name = "ScenarioCostsForm"
    Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
    CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SuperTabControl1.ResumeLayout(False)
    Me.SuperTabControlPanel5.ResumeLayout(False)
    Me.PanelEx2.ResumeLayout(False)
    Me.GroupPanel2.ResumeLayout(False)
    Me.GroupPanel3.ResumeLayout(False)
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.RibbonClientPanel1.ResumeLayout(False)
    Me.RibbonPanel2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents RibbonClientPanel1 As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
  Friend WithEvents RibbonPanel2 As DevComponents.DotNetBar.RibbonPanel
  Friend WithEvents rb_close As DevComponents.DotNetBar.RibbonBar
  Friend WithEvents btn_close_window As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
  Friend WithEvents btn_open_cost_model As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents SuperTabItem1 As DevComponents.DotNetBar.SuperTabItem
  Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
  Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
  Friend WithEvents ColumnHeader1 As DevComponents.AdvTree.ColumnHeader
  Friend WithEvents ColumnHeader2 As DevComponents.AdvTree.ColumnHeader
  Friend WithEvents SuperTabControlPanel5 As DevComponents.DotNetBar.SuperTabControlPanel
  Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
  Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
  Friend WithEvents SuperTabItem3 As DevComponents.DotNetBar.SuperTabItem
  Friend WithEvents RibbonBar3 As DevComponents.DotNetBar.RibbonBar
  Friend WithEvents btn_view_all_costs_tab As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents btn_product_list As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents btn_view_blast_costs As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents lbl_explanation As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_items_without_costs As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_costs_unused As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_costs_used As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_scenario_name As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_cost_model_name As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_ringset As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_holes As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_primers As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_charges As DevComponents.DotNetBar.LabelX
  Friend WithEvents labels As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
  Friend WithEvents lbl_rings As DevComponents.DotNetBar.LabelX
  Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
  Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
  Friend WithEvents CostsSummaryTable As ScenarioCostsSuperGrid
  Friend WithEvents btn_ring_costs As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar
  Friend WithEvents btn_help As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents btn_custom_table As DevComponents.DotNetBar.ButtonItem
  Friend WithEvents lbl_currency As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
  Friend WithEvents txt_comments As DevComponents.DotNetBar.Controls.TextBoxX
  Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
  Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
End Class
