Partial Class CreateRingSet5
    Inherits ChildFormSuperClass
    Implements System.ComponentModel.INotifyPropertyChanged


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Aegis.CreateRingSet5))
        Dim SuperTabColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabColorTable = New DevComponents.DotNetBar.Rendering.SuperTabColorTable
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable
        Dim SuperTabControlBoxStateColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabControlBoxStateColorTable = New DevComponents.DotNetBar.Rendering.SuperTabControlBoxStateColorTable
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable
        Dim SuperTabLinearGradientColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.CurrentRotationConventionButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CurrentDumpConventionButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ViewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DefaultView1Button = New DevComponents.DotNetBar.ButtonItem()
        Me.DefaultView2Button = New DevComponents.DotNetBar.ButtonItem()
        Me.DefaultView3Button = New DevComponents.DotNetBar.ButtonItem()
        Me.DefaultView4Button = New DevComponents.DotNetBar.ButtonItem()
        Me.DefaultView5Button = New DevComponents.DotNetBar.ButtonItem()
        Me.LaunchBuildLinesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.OffsetModeButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BurdenTypeButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RestoreParametersButton = New Aegis.Forms.Create_New_RingSet.RestoreRingSetParametersButton2()
        Me.mainTabControl = New DevComponents.DotNetBar.SuperTabControl()
        Me.ringSetTabPanel = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.RingSetParametersControl = New Aegis.Views.Controls.RingSetParametersControl()
        Me.ringSetTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.addRingTabPanel = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.AddRingParametersControl = New Aegis.Views.Controls.AddRingParametersControl()
        Me.addRingTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.primersAndDetonatorsTabPanel = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PrimersAndDetonatorsControl = New Aegis.Views.Controls.PrimersAndDetonatorsControl()
        Me.primersAndDetonatorsTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.chargesTabPanel = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.ChargesParametersControl = New Aegis.Views.Controls.ChargesParametersControl()
        Me.chargesTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.holesTabPanel = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.HolesParametersControl = New Aegis.Views.Controls.HolesParametersControl()
        Me.holesTab = New DevComponents.DotNetBar.SuperTabItem()
        Me.backgroundPanel = New DevComponents.DotNetBar.PanelEx()
        Me.outputGrid = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
        Me.GridColumn1 = New DevComponents.DotNetBar.SuperGrid.GridColumn()
        Me.GridColumn2 = New DevComponents.DotNetBar.SuperGrid.GridColumn()
        Me.cancelCreateRingSetButton = New DevComponents.DotNetBar.ButtonX()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        CType(Me.mainTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mainTabControl.SuspendLayout()
        Me.ringSetTabPanel.SuspendLayout()
        Me.addRingTabPanel.SuspendLayout()
        Me.primersAndDetonatorsTabPanel.SuspendLayout()
        Me.chargesTabPanel.SuspendLayout()
        Me.holesTabPanel.SuspendLayout()
        Me.backgroundPanel.SuspendLayout()
        Me.SuspendLayout()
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
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CurrentRotationConventionButton, Me.CurrentDumpConventionButton, Me.ViewButton, Me.LaunchBuildLinesButton, Me.OffsetModeButton, Me.BurdenTypeButton, Me.RestoreParametersButton})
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
        Me.RibbonBar1.TitleVisible = False
        '
        'CurrentRotationConventionButton
        '
        resources.ApplyResources(Me.CurrentRotationConventionButton, "CurrentRotationConventionButton")
        Me.CurrentRotationConventionButton.BeginGroup = True
        Me.CurrentRotationConventionButton.Image = Global.Aegis.My.Resources.current_rotation_convention
        Me.CurrentRotationConventionButton.Name = "CurrentRotationConventionButton"
        Me.CurrentRotationConventionButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.CurrentRotationConventionButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("CurrentRotationConventionButton.SuperTooltip"), resources.GetString("CurrentRotationConventionButton.SuperTooltip1"), resources.GetString("CurrentRotationConventionButton.SuperTooltip2"), CType(resources.GetObject("CurrentRotationConventionButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("CurrentRotationConventionButton.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("CurrentRotationConventionButton.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'CurrentDumpConventionButton
        '
        resources.ApplyResources(Me.CurrentDumpConventionButton, "CurrentDumpConventionButton")
        Me.CurrentDumpConventionButton.BeginGroup = True
        Me.CurrentDumpConventionButton.Image = Global.Aegis.My.Resources.current_dump_convention
        Me.CurrentDumpConventionButton.Name = "CurrentDumpConventionButton"
        Me.CurrentDumpConventionButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.CurrentDumpConventionButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("CurrentDumpConventionButton.SuperTooltip"), resources.GetString("CurrentDumpConventionButton.SuperTooltip1"), resources.GetString("CurrentDumpConventionButton.SuperTooltip2"), CType(resources.GetObject("CurrentDumpConventionButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("CurrentDumpConventionButton.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("CurrentDumpConventionButton.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ViewButton
        '
        resources.ApplyResources(Me.ViewButton, "ViewButton")
        Me.ViewButton.AutoExpandOnClick = True
        Me.ViewButton.BeginGroup = True
        Me.ViewButton.Image = Global.Aegis.My.Resources.views_32x32
        Me.ViewButton.Name = "ViewButton"
        Me.ViewButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DefaultView1Button, Me.DefaultView2Button, Me.DefaultView3Button, Me.DefaultView4Button, Me.DefaultView5Button})
        Me.ViewButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ViewButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ViewButton.SuperTooltip"), resources.GetString("ViewButton.SuperTooltip1"), resources.GetString("ViewButton.SuperTooltip2"), CType(resources.GetObject("ViewButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ViewButton.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ViewButton.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'DefaultView1Button
        '
        resources.ApplyResources(Me.DefaultView1Button, "DefaultView1Button")
        Me.DefaultView1Button.Image = Global.Aegis.My.Resources.view_1_16x16
        Me.DefaultView1Button.Name = "DefaultView1Button"
        Me.SuperTooltip1.SetSuperTooltip(Me.DefaultView1Button, CType(resources.GetObject("DefaultView1Button.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'DefaultView2Button
        '
        resources.ApplyResources(Me.DefaultView2Button, "DefaultView2Button")
        Me.DefaultView2Button.Image = Global.Aegis.My.Resources.view_2_16x16
        Me.DefaultView2Button.Name = "DefaultView2Button"
        Me.SuperTooltip1.SetSuperTooltip(Me.DefaultView2Button, CType(resources.GetObject("DefaultView2Button.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'DefaultView3Button
        '
        resources.ApplyResources(Me.DefaultView3Button, "DefaultView3Button")
        Me.DefaultView3Button.Image = Global.Aegis.My.Resources.view_3_16x16
        Me.DefaultView3Button.Name = "DefaultView3Button"
        Me.SuperTooltip1.SetSuperTooltip(Me.DefaultView3Button, CType(resources.GetObject("DefaultView3Button.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'DefaultView4Button
        '
        resources.ApplyResources(Me.DefaultView4Button, "DefaultView4Button")
        Me.DefaultView4Button.Image = Global.Aegis.My.Resources.view_4_16x16
        Me.DefaultView4Button.Name = "DefaultView4Button"
        Me.SuperTooltip1.SetSuperTooltip(Me.DefaultView4Button, CType(resources.GetObject("DefaultView4Button.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'DefaultView5Button
        '
        resources.ApplyResources(Me.DefaultView5Button, "DefaultView5Button")
        Me.DefaultView5Button.Image = Global.Aegis.My.Resources.view_5_16x16
        Me.DefaultView5Button.Name = "DefaultView5Button"
        Me.SuperTooltip1.SetSuperTooltip(Me.DefaultView5Button, CType(resources.GetObject("DefaultView5Button.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LaunchBuildLinesButton
        '
        resources.ApplyResources(Me.LaunchBuildLinesButton, "LaunchBuildLinesButton")
        Me.LaunchBuildLinesButton.BeginGroup = True
        Me.LaunchBuildLinesButton.Image = Global.Aegis.My.Resources.polyline_ring_planes_32x32
        Me.LaunchBuildLinesButton.Name = "LaunchBuildLinesButton"
        Me.LaunchBuildLinesButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.LaunchBuildLinesButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("LaunchBuildLinesButton.SuperTooltip"), resources.GetString("LaunchBuildLinesButton.SuperTooltip1"), resources.GetString("LaunchBuildLinesButton.SuperTooltip2"), CType(resources.GetObject("LaunchBuildLinesButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("LaunchBuildLinesButton.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("LaunchBuildLinesButton.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'OffsetModeButton
        '
        resources.ApplyResources(Me.OffsetModeButton, "OffsetModeButton")
        Me.OffsetModeButton.BeginGroup = True
        Me.OffsetModeButton.Image = CType(resources.GetObject("OffsetModeButton.Image"), System.Drawing.Image)
        Me.OffsetModeButton.Name = "OffsetModeButton"
        Me.OffsetModeButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.OffsetModeButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("OffsetModeButton.SuperTooltip"), resources.GetString("OffsetModeButton.SuperTooltip1"), resources.GetString("OffsetModeButton.SuperTooltip2"), CType(resources.GetObject("OffsetModeButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("OffsetModeButton.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("OffsetModeButton.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'BurdenTypeButton
        '
        resources.ApplyResources(Me.BurdenTypeButton, "BurdenTypeButton")
        Me.BurdenTypeButton.BeginGroup = True
        Me.BurdenTypeButton.Image = Global.Aegis.My.Resources.burden_distance_32x32
        Me.BurdenTypeButton.Name = "BurdenTypeButton"
        Me.BurdenTypeButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.BurdenTypeButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("BurdenTypeButton.SuperTooltip"), resources.GetString("BurdenTypeButton.SuperTooltip1"), resources.GetString("BurdenTypeButton.SuperTooltip2"), CType(resources.GetObject("BurdenTypeButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("BurdenTypeButton.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("BurdenTypeButton.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'RestoreParametersButton
        '
        resources.ApplyResources(Me.RestoreParametersButton, "RestoreParametersButton")
        Me.RestoreParametersButton.AutoExpandOnClick = True
        Me.RestoreParametersButton.Image = Global.Aegis.My.Resources.ringset_settings_32x32
        Me.RestoreParametersButton.Name = "RestoreParametersButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.RestoreParametersButton, CType(resources.GetObject("RestoreParametersButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'mainTabControl
        '
        resources.ApplyResources(Me.mainTabControl, "mainTabControl")
        Me.mainTabControl.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.mainTabControl.ControlBox.Category = resources.GetString("resource.Category2")
        '
        '
        '
        Me.mainTabControl.ControlBox.CloseBox.Category = resources.GetString("resource.Category")
        Me.mainTabControl.ControlBox.CloseBox.CommandParameter = resources.GetObject("resource.CommandParameter")
        Me.mainTabControl.ControlBox.CloseBox.Description = resources.GetString("resource.Description")
        Me.mainTabControl.ControlBox.CloseBox.Name = ""
        Me.mainTabControl.ControlBox.CloseBox.Tag = resources.GetObject("resource.Tag")
        Me.mainTabControl.ControlBox.CloseBox.Text = resources.GetString("resource.Text1")
        Me.mainTabControl.ControlBox.CloseBox.Tooltip = resources.GetString("resource.Tooltip")
        Me.mainTabControl.ControlBox.CommandParameter = resources.GetObject("resource.CommandParameter1")
        Me.mainTabControl.ControlBox.Description = resources.GetString("resource.Description1")
        '
        '
        '
        Me.mainTabControl.ControlBox.MenuBox.Category = resources.GetString("resource.Category1")
        Me.mainTabControl.ControlBox.MenuBox.CommandParameter = resources.GetObject("resource.CommandParameter2")
        Me.mainTabControl.ControlBox.MenuBox.Description = resources.GetString("resource.Description2")
        Me.mainTabControl.ControlBox.MenuBox.Name = ""
        Me.mainTabControl.ControlBox.MenuBox.Tag = resources.GetObject("resource.Tag1")
        Me.mainTabControl.ControlBox.MenuBox.Text = resources.GetString("resource.Text2")
        Me.mainTabControl.ControlBox.MenuBox.Tooltip = resources.GetString("resource.Tooltip1")
        Me.mainTabControl.ControlBox.Name = ""
        Me.mainTabControl.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mainTabControl.ControlBox.MenuBox, Me.mainTabControl.ControlBox.CloseBox})
        Me.mainTabControl.ControlBox.Tag = resources.GetObject("resource.Tag2")
        Me.mainTabControl.ControlBox.Text = resources.GetString("resource.Text3")
        Me.mainTabControl.ControlBox.Tooltip = resources.GetString("resource.Tooltip2")
        Me.mainTabControl.ControlBox.Visible = False
        Me.mainTabControl.Controls.Add(Me.ringSetTabPanel)
        Me.mainTabControl.Controls.Add(Me.addRingTabPanel)
        Me.mainTabControl.Controls.Add(Me.primersAndDetonatorsTabPanel)
        Me.mainTabControl.Controls.Add(Me.chargesTabPanel)
        Me.mainTabControl.Controls.Add(Me.holesTabPanel)
        Me.mainTabControl.Name = "mainTabControl"
        Me.mainTabControl.ReorderTabsEnabled = False
        Me.mainTabControl.SelectedTabIndex = 0
        Me.SuperTooltip1.SetSuperTooltip(Me.mainTabControl, CType(resources.GetObject("mainTabControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.mainTabControl.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ringSetTab, Me.addRingTab, Me.holesTab, Me.chargesTab, Me.primersAndDetonatorsTab})
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabControlBoxStateColorTable1.Background = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        SuperTabColorTable1.ControlBoxDefault = SuperTabControlBoxStateColorTable1
        SuperTabColorTable1.InnerBorder = System.Drawing.Color.Transparent
        SuperTabColorTable1.InsertMarker = System.Drawing.Color.Transparent
        SuperTabColorTable1.OuterBorder = System.Drawing.Color.Transparent
        SuperTabColorTable1.SelectionMarker = System.Drawing.Color.Transparent
        Me.mainTabControl.TabStripColor = SuperTabColorTable1
        '
        'ringSetTabPanel
        '
        resources.ApplyResources(Me.ringSetTabPanel, "ringSetTabPanel")
        Me.ringSetTabPanel.Controls.Add(Me.RingSetParametersControl)
        Me.ringSetTabPanel.Name = "ringSetTabPanel"
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable2
        SuperTabPanelItemColorTable1.InnerBorder = System.Drawing.Color.Transparent
        SuperTabPanelItemColorTable1.OuterBorder = System.Drawing.Color.Transparent
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.ringSetTabPanel.PanelColor = SuperTabPanelColorTable1
        Me.SuperTooltip1.SetSuperTooltip(Me.ringSetTabPanel, CType(resources.GetObject("ringSetTabPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ringSetTabPanel.TabItem = Me.ringSetTab
        '
        'RingSetParametersControl
        '
        resources.ApplyResources(Me.RingSetParametersControl, "RingSetParametersControl")
        Me.RingSetParametersControl.Name = "RingSetParametersControl"
        Me.SuperTooltip1.SetSuperTooltip(Me.RingSetParametersControl, CType(resources.GetObject("RingSetParametersControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ringSetTab
        '
        Me.ringSetTab.AttachedControl = Me.ringSetTabPanel
        resources.ApplyResources(Me.ringSetTab, "ringSetTab")
        Me.ringSetTab.GlobalItem = False
        Me.ringSetTab.Name = "ringSetTab"
        Me.SuperTooltip1.SetSuperTooltip(Me.ringSetTab, CType(resources.GetObject("ringSetTab.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'addRingTabPanel
        '
        resources.ApplyResources(Me.addRingTabPanel, "addRingTabPanel")
        Me.addRingTabPanel.Controls.Add(Me.AddRingParametersControl)
        Me.addRingTabPanel.Name = "addRingTabPanel"
        Me.addRingTabPanel.PanelColor = SuperTabPanelColorTable1
        Me.SuperTooltip1.SetSuperTooltip(Me.addRingTabPanel, CType(resources.GetObject("addRingTabPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.addRingTabPanel.TabItem = Me.addRingTab
        '
        'AddRingParametersControl
        '
        resources.ApplyResources(Me.AddRingParametersControl, "AddRingParametersControl")
        Me.AddRingParametersControl.Burdens = CType(resources.GetObject("AddRingParametersControl.Burdens"), System.Collections.Generic.List(Of Double))
        Me.AddRingParametersControl.DisplayBaseUnits = True
        Me.AddRingParametersControl.Name = "AddRingParametersControl"
        Me.SuperTooltip1.SetSuperTooltip(Me.AddRingParametersControl, CType(resources.GetObject("AddRingParametersControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'addRingTab
        '
        Me.addRingTab.AttachedControl = Me.addRingTabPanel
        resources.ApplyResources(Me.addRingTab, "addRingTab")
        Me.addRingTab.GlobalItem = False
        Me.addRingTab.Name = "addRingTab"
        Me.SuperTooltip1.SetSuperTooltip(Me.addRingTab, CType(resources.GetObject("addRingTab.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'primersAndDetonatorsTabPanel
        '
        resources.ApplyResources(Me.primersAndDetonatorsTabPanel, "primersAndDetonatorsTabPanel")
        Me.primersAndDetonatorsTabPanel.Controls.Add(Me.PrimersAndDetonatorsControl)
        Me.primersAndDetonatorsTabPanel.Name = "primersAndDetonatorsTabPanel"
        Me.primersAndDetonatorsTabPanel.PanelColor = SuperTabPanelColorTable1
        Me.SuperTooltip1.SetSuperTooltip(Me.primersAndDetonatorsTabPanel, CType(resources.GetObject("primersAndDetonatorsTabPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.primersAndDetonatorsTabPanel.TabItem = Me.primersAndDetonatorsTab
        '
        'PrimersAndDetonatorsControl
        '
        resources.ApplyResources(Me.PrimersAndDetonatorsControl, "PrimersAndDetonatorsControl")
        Me.PrimersAndDetonatorsControl.DisplayBaseUnits = True
        Me.PrimersAndDetonatorsControl.FractionalDistances = CType(resources.GetObject("PrimersAndDetonatorsControl.FractionalDistances"), System.Collections.Generic.List(Of Double))
        Me.PrimersAndDetonatorsControl.Name = "PrimersAndDetonatorsControl"
        Me.SuperTooltip1.SetSuperTooltip(Me.PrimersAndDetonatorsControl, CType(resources.GetObject("PrimersAndDetonatorsControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'primersAndDetonatorsTab
        '
        Me.primersAndDetonatorsTab.AttachedControl = Me.primersAndDetonatorsTabPanel
        resources.ApplyResources(Me.primersAndDetonatorsTab, "primersAndDetonatorsTab")
        Me.primersAndDetonatorsTab.GlobalItem = False
        Me.primersAndDetonatorsTab.Name = "primersAndDetonatorsTab"
        Me.SuperTooltip1.SetSuperTooltip(Me.primersAndDetonatorsTab, CType(resources.GetObject("primersAndDetonatorsTab.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'chargesTabPanel
        '
        resources.ApplyResources(Me.chargesTabPanel, "chargesTabPanel")
        Me.chargesTabPanel.Controls.Add(Me.ChargesParametersControl)
        Me.chargesTabPanel.Name = "chargesTabPanel"
        Me.chargesTabPanel.PanelColor = SuperTabPanelColorTable1
        Me.SuperTooltip1.SetSuperTooltip(Me.chargesTabPanel, CType(resources.GetObject("chargesTabPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.chargesTabPanel.TabItem = Me.chargesTab
        '
        'ChargesParametersControl
        '
        resources.ApplyResources(Me.ChargesParametersControl, "ChargesParametersControl")
        Me.ChargesParametersControl.ChargeRadius = Double.PositiveInfinity
        Me.ChargesParametersControl.DisplayBaseUnits = True
        Me.ChargesParametersControl.HoleRadius = Double.NaN
        Me.ChargesParametersControl.Name = "ChargesParametersControl"
        Me.SuperTooltip1.SetSuperTooltip(Me.ChargesParametersControl, CType(resources.GetObject("ChargesParametersControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'chargesTab
        '
        Me.chargesTab.AttachedControl = Me.chargesTabPanel
        resources.ApplyResources(Me.chargesTab, "chargesTab")
        Me.chargesTab.GlobalItem = False
        Me.chargesTab.Name = "chargesTab"
        Me.SuperTooltip1.SetSuperTooltip(Me.chargesTab, CType(resources.GetObject("chargesTab.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'holesTabPanel
        '
        resources.ApplyResources(Me.holesTabPanel, "holesTabPanel")
        Me.holesTabPanel.Controls.Add(Me.HolesParametersControl)
        Me.holesTabPanel.Name = "holesTabPanel"
        Me.holesTabPanel.PanelColor = SuperTabPanelColorTable1
        Me.SuperTooltip1.SetSuperTooltip(Me.holesTabPanel, CType(resources.GetObject("holesTabPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.holesTabPanel.TabItem = Me.holesTab
        '
        'HolesParametersControl
        '
        resources.ApplyResources(Me.HolesParametersControl, "HolesParametersControl")
        Me.HolesParametersControl.DicePattern = CType(0, Short)
        Me.HolesParametersControl.DisplayBaseUnits = True
        Me.HolesParametersControl.Name = "HolesParametersControl"
        Me.HolesParametersControl.OffsetLineSpecified = False
        Me.SuperTooltip1.SetSuperTooltip(Me.HolesParametersControl, CType(resources.GetObject("HolesParametersControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.HolesParametersControl.UseOffsetLine = False
        '
        'holesTab
        '
        Me.holesTab.AttachedControl = Me.holesTabPanel
        resources.ApplyResources(Me.holesTab, "holesTab")
        Me.holesTab.GlobalItem = False
        Me.holesTab.Name = "holesTab"
        Me.SuperTooltip1.SetSuperTooltip(Me.holesTab, CType(resources.GetObject("holesTab.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'backgroundPanel
        '
        resources.ApplyResources(Me.backgroundPanel, "backgroundPanel")
        Me.backgroundPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.backgroundPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.backgroundPanel.Controls.Add(Me.mainTabControl)
        Me.backgroundPanel.Controls.Add(Me.outputGrid)
        Me.backgroundPanel.Controls.Add(Me.cancelCreateRingSetButton)
        Me.backgroundPanel.Controls.Add(Me.okButton)
        Me.backgroundPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.backgroundPanel.Name = "backgroundPanel"
        Me.backgroundPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.backgroundPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.backgroundPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.backgroundPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.backgroundPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.backgroundPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.backgroundPanel.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.backgroundPanel, CType(resources.GetObject("backgroundPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'outputGrid
        '
        resources.ApplyResources(Me.outputGrid, "outputGrid")
        Me.outputGrid.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.outputGrid.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.outputGrid.Name = "outputGrid"
        Me.outputGrid.PrimaryGrid.AllowEdit = False
        Me.outputGrid.PrimaryGrid.Caption.Text = resources.GetString("outputGrid.PrimaryGrid.Caption.Text")
        Me.outputGrid.PrimaryGrid.ColumnHeader.Visible = False
        Me.outputGrid.PrimaryGrid.Columns.Add(Me.GridColumn1)
        Me.outputGrid.PrimaryGrid.Columns.Add(Me.GridColumn2)
        Me.outputGrid.PrimaryGrid.Footer.Text = resources.GetString("outputGrid.PrimaryGrid.Footer.Text")
        Me.outputGrid.PrimaryGrid.GroupByRow.Text = resources.GetString("outputGrid.PrimaryGrid.GroupByRow.Text")
        Me.outputGrid.PrimaryGrid.Header.Text = resources.GetString("outputGrid.PrimaryGrid.Header.Text")
        Me.outputGrid.PrimaryGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.None
        Me.outputGrid.PrimaryGrid.InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.None
        Me.outputGrid.PrimaryGrid.NoRowsText = resources.GetString("outputGrid.PrimaryGrid.NoRowsText")
        Me.outputGrid.PrimaryGrid.NullString = resources.GetString("outputGrid.PrimaryGrid.NullString")
        Me.outputGrid.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.outputGrid.PrimaryGrid.ShowColumnHeader = False
        Me.outputGrid.PrimaryGrid.ShowRowHeaders = False
        Me.outputGrid.PrimaryGrid.Title.Text = resources.GetString("outputGrid.PrimaryGrid.Title.Text")
        Me.SuperTooltip1.SetSuperTooltip(Me.outputGrid, CType(resources.GetObject("outputGrid.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GridColumn1
        '
        Me.GridColumn1.EditorType = GetType(String)
        resources.ApplyResources(Me.GridColumn1, "GridColumn1")
        Me.GridColumn1.Name = "GridColumn1"
        '
        'GridColumn2
        '
        Me.GridColumn2.AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        resources.ApplyResources(Me.GridColumn2, "GridColumn2")
        Me.GridColumn2.Name = "GridColumn2"
        '
        'cancelCreateRingSetButton
        '
        resources.ApplyResources(Me.cancelCreateRingSetButton, "cancelCreateRingSetButton")
        Me.cancelCreateRingSetButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cancelCreateRingSetButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.cancelCreateRingSetButton.Name = "cancelCreateRingSetButton"
        Me.cancelCreateRingSetButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.cancelCreateRingSetButton, CType(resources.GetObject("cancelCreateRingSetButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.okButton, CType(resources.GetObject("okButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'CreateRingSet5
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.backgroundPanel)
        Me.Controls.Add(Me.RibbonBar1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CreateRingSet5"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        CType(Me.mainTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mainTabControl.ResumeLayout(False)
        Me.ringSetTabPanel.ResumeLayout(False)
        Me.addRingTabPanel.ResumeLayout(False)
        Me.primersAndDetonatorsTabPanel.ResumeLayout(False)
        Me.chargesTabPanel.ResumeLayout(False)
        Me.holesTabPanel.ResumeLayout(False)
        Me.backgroundPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#Disable Warning IDE1006 ' Naming Styles

End Class
#Enable Warning IDE1006 ' Naming Styles
