Partial Class SurveyedHoles_FileImportForm2
    Inherits Aegis.ChildFormSuperClass
    Implements IParentForm, UUBase.Common.BindingList.INotifyPropertyChangedNotification

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SurveyedHoles_FileImportForm2))
        Dim AdjacentRingsDisplaySettings1 As Aegis.AdjacentRingsDisplaySettings = New Aegis.AdjacentRingsDisplaySettings()
        Dim LineStyle2_1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle2_2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle2_3 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle2_4 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle2_5 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle2_6 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer3 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer4 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.OutterPanel = New DevComponents.DotNetBar.PanelEx()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.HoleLayoutControl1 = New Aegis.HoleLayoutControl()
        Me.HoleLayout = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.CadViewport = New UU_CAD.CADViewportControl()
        Me.CadView = New DevComponents.DotNetBar.SuperTabItem()
        Me.ExpandableSplitter2 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.ProjectTreeControl = New ProjectTree.ProjectTreeControl()
        Me.ExpandableSplitterMain = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.LeftPanel = New DevComponents.DotNetBar.PanelEx()
        Me.RingsHolesGrids = New DevComponents.DotNetBar.PanelEx()
        Me.StromaSuperGrid_Rings = New CalteNor.StromaGrid()
        Me.ExpandableSplitter3 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.StromaSuperGrid_Holes = New CalteNor.StromaGrid()
        Me.IredesControls = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.TxtBx_DrillHeight = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.BtnResetDrillPivotHeight = New DevComponents.DotNetBar.ButtonX()
        Me.Rdo_ReferenceLine = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Rdo_DrillPivotHeight = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Btn_LockCoordinateType = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBox_CoordType = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.SelectSourceGroupBox = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_copy_charges = New CalteNor.EnumerationComboBox()
        Me.TextBoxXFilename = New DevComponents.DotNetBar.PanelEx()
        Me.BrowseButton = New DevComponents.DotNetBar.ButtonX()
        Me.ComboBoxExStope = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxExScenario = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.FilenameLabel = New DevComponents.DotNetBar.LabelX()
        Me.RibbonClientPanel1 = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar6 = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonRingViewPlanned = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonRingViewSurveyed = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonPlannedOverlay = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonPlannedOverlaySettings = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar5 = New DevComponents.DotNetBar.RibbonBar()
        Me.PlannedHoleColorPicker = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.SurveyedHoleColorPicker = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.UnitsContainer = New DevComponents.DotNetBar.ItemContainer()
        Me.UnitsComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.LabelItem4 = New DevComponents.DotNetBar.LabelItem()
        Me.RibbonBarSurveyType = New DevComponents.DotNetBar.RibbonBar()
        Me.TxtB_CollarError = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.TxtB_ToeError = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.TxtB_LengthError = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem5 = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItem7 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerLengthError = New DevComponents.DotNetBar.ControlContainerItem()
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonPrint = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonSendToPrinter = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonCopyClipboard = New DevComponents.DotNetBar.ButtonItem()
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem21 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem22 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem23 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem24 = New DevComponents.DotNetBar.ButtonItem()
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.ControlContainerCollarError = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.LabelItem6 = New DevComponents.DotNetBar.LabelItem()
        Me.ControlContainerToeError = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1.SuspendLayout()
        Me.OutterPanel.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.SuperTabControlPanel2.SuspendLayout()
        Me.SuperTabControlPanel1.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.RingsHolesGrids.SuspendLayout()
        Me.IredesControls.SuspendLayout()
        Me.SelectSourceGroupBox.SuspendLayout()
        Me.RibbonClientPanel1.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        Me.RibbonBarSurveyType.SuspendLayout()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.OutterPanel)
        Me.PanelEx1.Controls.Add(Me.RibbonClientPanel1)
        Me.PanelEx1.Controls.Add(Me.abortButton)
        Me.PanelEx1.Controls.Add(Me.okButton)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'OutterPanel
        '
        resources.ApplyResources(Me.OutterPanel, "OutterPanel")
        Me.OutterPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.OutterPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.OutterPanel.Controls.Add(Me.SuperTabControl1)
        Me.OutterPanel.Controls.Add(Me.ExpandableSplitter2)
        Me.OutterPanel.Controls.Add(Me.ProjectTreeControl)
        Me.OutterPanel.Controls.Add(Me.ExpandableSplitterMain)
        Me.OutterPanel.Controls.Add(Me.LeftPanel)
        Me.OutterPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.OutterPanel.Name = "OutterPanel"
        Me.OutterPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.OutterPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.OutterPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.OutterPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.OutterPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.OutterPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.OutterPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.OutterPanel.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.OutterPanel, CType(resources.GetObject("OutterPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTabControl1
        '
        resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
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
        Me.SuperTabControl1.ControlBox.Visible = False
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel2)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel1)
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = True
        Me.SuperTabControl1.SelectedTabIndex = 0
        Me.SuperTabControl1.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Bottom
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.HoleLayout, Me.CadView})
        Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControl1, CType(resources.GetObject("SuperTabControl1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTabControlPanel2
        '
        resources.ApplyResources(Me.SuperTabControlPanel2, "SuperTabControlPanel2")
        Me.SuperTabControlPanel2.Controls.Add(Me.HoleLayoutControl1)
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        Me.SuperTabControlPanel2.TabItem = Me.HoleLayout
        Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControlPanel2, CType(resources.GetObject("SuperTabControlPanel2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'HoleLayoutControl1
        '
        resources.ApplyResources(Me.HoleLayoutControl1, "HoleLayoutControl1")
        LineStyle2_1.Color = System.Drawing.Color.LightGray
        LineStyle2_1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle2_1.Thickness = 1.0!
        LineStyle2_2.Color = System.Drawing.Color.LightGray
        LineStyle2_2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle2_2.Thickness = 1.0!
        AdjacentRingsDisplaySettings1.AdjacentRingsHoleStyle = LineStyle2_2
        AdjacentRingsDisplaySettings1.AdjacentRingTolerance = 0.1R
        AdjacentRingsDisplaySettings1.ShowAdjacentRings = False
        Me.HoleLayoutControl1.AdjacentRingsSettings = AdjacentRingsDisplaySettings1
        Me.HoleLayoutControl1.AllowEdit = False
        Me.HoleLayoutControl1.BlockModel = Nothing
        Me.HoleLayoutControl1.BlockModelDisplayParameters = Nothing
        Me.HoleLayoutControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HoleLayoutControl1.BottomColor = System.Drawing.Color.White
        Me.HoleLayoutControl1.CacheViewport = True
        Me.HoleLayoutControl1.CadEntities = Nothing
        Me.HoleLayoutControl1.CADMeshes = Nothing
        Me.HoleLayoutControl1.ControlGlobalSettings = Nothing
        Me.HoleLayoutControl1.ControlParentForm = Nothing
        Me.HoleLayoutControl1.ControlSelfContained = False
        Me.HoleLayoutControl1.ControlStateManager = Nothing
        Me.HoleLayoutControl1.DisplayBaseUnits = False
        Me.HoleLayoutControl1.DisplayFieldSlices = True
        Me.HoleLayoutControl1.DisplayHiddenMeshes = False
        Me.HoleLayoutControl1.DrillDirectionIndicatorColor = System.Drawing.Color.Black
        Me.HoleLayoutControl1.DrillMastColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.DrillingRangeSelected = False
        Me.HoleLayoutControl1.EnableContextMenus = True
        Me.HoleLayoutControl1.Flipped = False
        Me.HoleLayoutControl1.HoleCollarPivotLineColor = System.Drawing.Color.DarkGray
        Me.HoleLayoutControl1.HoleCollarPivotLineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.HoleLayoutControl1.HoleColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.HoleLineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.HoleLayoutControl1.HoleScale = 1.0!
        Me.HoleLayoutControl1.IgnoreMeshTransparency = False
        Me.HoleLayoutControl1.LightTableRingsAhead = 0
        Me.HoleLayoutControl1.LightTableRingsAheadCharges = 0
        LineStyle2_3.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        LineStyle2_3.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2_3.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsAheadChargesLineStyle = LineStyle2_3
        LineStyle2_4.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        LineStyle2_4.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2_4.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsAheadLineStyle = LineStyle2_4
        Me.HoleLayoutControl1.LightTableRingsBehind = 0
        Me.HoleLayoutControl1.LightTableRingsBehindCharges = 0
        LineStyle2_5.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer))
        LineStyle2_5.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2_5.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsBehindChargesLineStyle = LineStyle2_5
        LineStyle2_6.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer))
        LineStyle2_6.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2_6.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsBehindLineStyle = LineStyle2_6
        Me.HoleLayoutControl1.Legend = Nothing
        Me.HoleLayoutControl1.Measuring = False
        Me.HoleLayoutControl1.Name = "HoleLayoutControl1"
        Me.HoleLayoutControl1.PivotingRegionColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.PivotPointColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.PlannedHoleColor = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.HoleLayoutControl1.PlannedHoleDash = System.Drawing.Drawing2D.DashStyle.Dot
        Me.HoleLayoutControl1.PlannedHoleThickness = 0.01!
        Me.HoleLayoutControl1.PointMarker = Nothing
        Me.HoleLayoutControl1.ReferenceLineColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.RingSet = Nothing
        Me.HoleLayoutControl1.SelectedCharge = Nothing
        Me.HoleLayoutControl1.SelectedHole = Nothing
        Me.HoleLayoutControl1.SelectedPrimer = Nothing
        Me.HoleLayoutControl1.SelectedRing = Nothing
        Me.HoleLayoutControl1.SelectedSlotDeck = Nothing
        Me.HoleLayoutControl1.SelectionMode = Aegis.HoleLayoutControl.SelectionType.Holes
        Me.HoleLayoutControl1.ShowCharges = True
        Me.HoleLayoutControl1.ShowDisplayPlaneButton = True
        Me.HoleLayoutControl1.ShowHoleCollarPivotLines = False
        Me.HoleLayoutControl1.ShowHoleLabels = False
        Me.HoleLayoutControl1.ShowLightTableHoles = False
        Me.HoleLayoutControl1.ShowMeasureButton = True
        Me.HoleLayoutControl1.ShowPivotRegionButton = True
        Me.HoleLayoutControl1.ShowPlannedHoles = False
        Me.HoleLayoutControl1.ShowScaleButton = True
        Me.HoleLayoutControl1.ShowSectionSlider = True
        Me.HoleLayoutControl1.ShowSelectionButtons = True
        Me.HoleLayoutControl1.ShowSlotBackground = False
        Me.HoleLayoutControl1.ShowViewIn3DButton = True
        Me.HoleLayoutControl1.SlotHoleOutOfPlaneStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.HoleLayoutControl1.SlotSelected = False
        Me.SuperTooltip1.SetSuperTooltip(Me.HoleLayoutControl1, CType(resources.GetObject("HoleLayoutControl1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.HoleLayoutControl1.Surveyedholecolor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.Surveyedholelinestyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.HoleLayoutControl1.Surveyedholescale = 0.0!
        Me.HoleLayoutControl1.ToolbarColor = System.Drawing.Color.Transparent
        Me.HoleLayoutControl1.TopColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.HoleLayoutControl1.ViewportTextColor = System.Drawing.Color.Empty
        '
        'HoleLayout
        '
        Me.HoleLayout.AttachedControl = Me.SuperTabControlPanel2
        resources.ApplyResources(Me.HoleLayout, "HoleLayout")
        Me.HoleLayout.GlobalItem = False
        Me.HoleLayout.Name = "HoleLayout"
        Me.SuperTooltip1.SetSuperTooltip(Me.HoleLayout, CType(resources.GetObject("HoleLayout.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTabControlPanel1
        '
        resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
        Me.SuperTabControlPanel1.Controls.Add(Me.CadViewport)
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        Me.SuperTabControlPanel1.TabItem = Me.CadView
        Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControlPanel1, CType(resources.GetObject("SuperTabControlPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'CadViewport
        '
        resources.ApplyResources(Me.CadViewport, "CadViewport")
        Me.CadViewport.BackColor = System.Drawing.SystemColors.Control
        Me.CadViewport.BottomColor = System.Drawing.Color.White
        Me.CadViewport.CancelContextMenuItemVisible = False
        Me.CadViewport.CursorAnnotation = Nothing
        Me.CadViewport.DisplayBaseUnits = True
        Me.CadViewport.DisplayHints = UU_CAD.CADViewportControl.CADHintWindowDisplayStatus.Full_CAD_Integration
        Me.CadViewport.DrawArrowHead = False
        Me.CadViewport.DrawSurface = True
        Me.CadViewport.ErrorMessage = Nothing
        Me.CadViewport.HintWindowBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CadViewport.HintWindowTextColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.CadViewport.Name = "CadViewport"
        Me.CadViewport.RenderingQuality = UU_CAD.CADViewportControl.CADRenderingQuality.HighQuality
        Me.CadViewport.SelectionMode = False
        Me.CadViewport.ShowBackfaceAsGray = False
        Me.CadViewport.ShowEdges = True
        Me.CadViewport.ShowSilhouettes = True
        Me.SuperTooltip1.SetSuperTooltip(Me.CadViewport, CType(resources.GetObject("CadViewport.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.CadViewport.TopColor = System.Drawing.Color.LightBlue
        Me.CadViewport.ViewportTextFont = New System.Drawing.Font(resources.GetString("CadViewport.ViewportTextFont"), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CadViewport.ViewportTextInsideColor = System.Drawing.Color.Empty
        Me.CadViewport.ViewportTextOutlineColor = System.Drawing.Color.Empty
        Me.CadViewport.ViewportTextOutlineThickness = 0.0!
        Me.CadViewport.Wireframe = False
        '
        'CadView
        '
        Me.CadView.AttachedControl = Me.SuperTabControlPanel1
        resources.ApplyResources(Me.CadView, "CadView")
        Me.CadView.GlobalItem = False
        Me.CadView.Name = "CadView"
        Me.SuperTooltip1.SetSuperTooltip(Me.CadView, CType(resources.GetObject("CadView.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ExpandableSplitter2
        '
        resources.ApplyResources(Me.ExpandableSplitter2, "ExpandableSplitter2")
        Me.ExpandableSplitter2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter2.ExpandableControl = Me.ProjectTreeControl
        Me.ExpandableSplitter2.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter2.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter2.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter2.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter2.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter2.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter2.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitter2.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitter2.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitter2.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter2.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter2.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter2.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter2.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter2.Name = "ExpandableSplitter2"
        Me.ExpandableSplitter2.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.ExpandableSplitter2, CType(resources.GetObject("ExpandableSplitter2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ExpandableSplitter2.TabStop = False
        '
        'ProjectTreeControl
        '
        resources.ApplyResources(Me.ProjectTreeControl, "ProjectTreeControl")
        Me.ProjectTreeControl.AllowActions = True
        Me.ProjectTreeControl.AllowMeshAssignment = True
        Me.ProjectTreeControl.AllowRename = True
        Me.ProjectTreeControl.BlastNode.Font = Nothing
        Me.ProjectTreeControl.BlastNode.Height = 20
        Me.ProjectTreeControl.BlastNode.Icon = My.Resources.Resources.blast_16x16
        Me.ProjectTreeControl.BlastResultNode.Font = Nothing
        Me.ProjectTreeControl.BlastResultNode.Height = 20
        Me.ProjectTreeControl.BlastResultNode.Icon = My.Resources.Resources.distribution_16x16
        Me.ProjectTreeControl.BlockModelEvaluationNode.Font = Nothing
        Me.ProjectTreeControl.BlockModelEvaluationNode.Height = 20
        Me.ProjectTreeControl.BlockModelEvaluationNode.Icon = Nothing
        Me.ProjectTreeControl.BlockModelNode.Font = Nothing
        Me.ProjectTreeControl.BlockModelNode.Height = 20
        Me.ProjectTreeControl.BlockModelNode.Icon = My.Resources.Resources.block_model_16x16
        Me.ProjectTreeControl.ComparisonNode.Font = Nothing
        Me.ProjectTreeControl.ComparisonNode.Height = 20
        Me.ProjectTreeControl.ComparisonNode.Icon = Nothing
        Me.ProjectTreeControl.CostsAppliedNode.Font = Nothing
        Me.ProjectTreeControl.CostsAppliedNode.Height = 20
        Me.ProjectTreeControl.CostsAppliedNode.Icon = Nothing
        Me.ProjectTreeControl.DrillNode.Font = Nothing
        Me.ProjectTreeControl.DrillNode.Height = 20
        Me.ProjectTreeControl.DrillNode.Icon = My.Resources.Resources.drill_16x161
        Me.ProjectTreeControl.ExplosiveNode.Font = Nothing
        Me.ProjectTreeControl.ExplosiveNode.Height = 20
        Me.ProjectTreeControl.ExplosiveNode.Icon = My.Resources.Resources.primer_16x16
        Me.ProjectTreeControl.FieldlNode.Font = Nothing
        Me.ProjectTreeControl.FieldlNode.Height = 20
        Me.ProjectTreeControl.FieldlNode.Icon = Nothing
        Me.ProjectTreeControl.GeneralContainerNode.Font = Nothing
        Me.ProjectTreeControl.GeneralContainerNode.Height = 20
        Me.ProjectTreeControl.GeneralContainerNode.Icon = My.Resources.Resources.folder_closed_16x16
        Me.ProjectTreeControl.GeneralContainerNode.OpenIcon = My.Resources.Resources.folder_open_16x16
        Me.ProjectTreeControl.MeshContainerNode.Font = Nothing
        Me.ProjectTreeControl.MeshContainerNode.Height = 20
        Me.ProjectTreeControl.MeshContainerNode.Icon = My.Resources.Resources.wireframe_collection_folder_closed_16x16
        Me.ProjectTreeControl.MeshContainerNode.OpenIcon = My.Resources.Resources.wireframe_collection_folder_open_16x16
        Me.ProjectTreeControl.MeshGroupContainerNode.Font = Nothing
        Me.ProjectTreeControl.MeshGroupContainerNode.Height = 20
        Me.ProjectTreeControl.MeshGroupContainerNode.Icon = My.Resources.Resources.meshes_16x16
        Me.ProjectTreeControl.MeshGroupContainerNode.OpenIcon = My.Resources.Resources.meshes_16x16
        Me.ProjectTreeControl.MeshNode.Font = Nothing
        Me.ProjectTreeControl.MeshNode.Height = 20
        Me.ProjectTreeControl.MeshNode.Icon = My.Resources.Resources.mesh_16x16
        Me.ProjectTreeControl.MineNode.Font = Nothing
        Me.ProjectTreeControl.MineNode.Height = 20
        Me.ProjectTreeControl.MineNode.Icon = My.Resources.Resources.mine_database_16x16
        Me.ProjectTreeControl.Name = "ProjectTreeControl"
        Me.ProjectTreeControl.OreNode.Font = Nothing
        Me.ProjectTreeControl.OreNode.Height = 20
        Me.ProjectTreeControl.OreNode.Icon = My.Resources.Resources.rock_database_16x16
        Me.ProjectTreeControl.PathGroupContainerNode.Font = Nothing
        Me.ProjectTreeControl.PathGroupContainerNode.Height = 20
        Me.ProjectTreeControl.PathGroupContainerNode.Icon = Nothing
        Me.ProjectTreeControl.PathGroupContainerNode.OpenIcon = Nothing
        Me.ProjectTreeControl.PathNode.Font = Nothing
        Me.ProjectTreeControl.PathNode.Height = 20
        Me.ProjectTreeControl.PathNode.Icon = My.Resources.Resources.polyline_16x16
        Me.ProjectTreeControl.ProjectNode.Font = Nothing
        Me.ProjectTreeControl.ProjectNode.Height = 20
        Me.ProjectTreeControl.ProjectNode.Icon = Nothing
        Me.ProjectTreeControl.ReferenceLineNode.Font = Nothing
        Me.ProjectTreeControl.ReferenceLineNode.Height = 20
        Me.ProjectTreeControl.ReferenceLineNode.Icon = My.Resources.Resources.reference_line_16x16
        Me.ProjectTreeControl.ReportNode.Font = Nothing
        Me.ProjectTreeControl.ReportNode.Height = 20
        Me.ProjectTreeControl.ReportNode.Icon = Nothing
        Me.ProjectTreeControl.RingCollectionNode.Font = Nothing
        Me.ProjectTreeControl.RingCollectionNode.Height = 20
        Me.ProjectTreeControl.RingCollectionNode.Icon = Nothing
        Me.ProjectTreeControl.RingCollectionNode.OpenIcon = Nothing
        Me.ProjectTreeControl.RingMeshResultsNode.Font = Nothing
        Me.ProjectTreeControl.RingMeshResultsNode.Height = 20
        Me.ProjectTreeControl.RingMeshResultsNode.Icon = Nothing
        Me.ProjectTreeControl.RingNode.Font = Nothing
        Me.ProjectTreeControl.RingNode.Height = 20
        Me.ProjectTreeControl.RingNode.Icon = My.Resources.Resources.ring_16x16
        Me.ProjectTreeControl.RingSetContainerNode.Font = Nothing
        Me.ProjectTreeControl.RingSetContainerNode.Height = 20
        Me.ProjectTreeControl.RingSetContainerNode.Icon = My.Resources.Resources.ring_collection_closed_16x16
        Me.ProjectTreeControl.RingSetContainerNode.OpenIcon = My.Resources.Resources.ring_collection_open_16x16
        Me.ProjectTreeControl.RingSetReferenceLineNode.Font = Nothing
        Me.ProjectTreeControl.RingSetReferenceLineNode.Height = 20
        Me.ProjectTreeControl.RingSetReferenceLineNode.Icon = My.Resources.Resources.polyline_16x16
        Me.ProjectTreeControl.ScenarioNode.Font = Nothing
        Me.ProjectTreeControl.ScenarioNode.Height = 20
        Me.ProjectTreeControl.ScenarioNode.Icon = Nothing
        Me.ProjectTreeControl.ShowContextMenus = True
        Me.ProjectTreeControl.ShowProjectRoot = True
        Me.SuperTooltip1.SetSuperTooltip(Me.ProjectTreeControl, CType(resources.GetObject("ProjectTreeControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ProjectTreeControl.TextNode.Font = Nothing
        Me.ProjectTreeControl.TextNode.Height = 20
        Me.ProjectTreeControl.TextNode.Icon = Nothing
        '
        'ExpandableSplitterMain
        '
        resources.ApplyResources(Me.ExpandableSplitterMain, "ExpandableSplitterMain")
        Me.ExpandableSplitterMain.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterMain.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterMain.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitterMain.ExpandableControl = Me.LeftPanel
        Me.ExpandableSplitterMain.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterMain.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterMain.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterMain.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterMain.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterMain.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterMain.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterMain.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterMain.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitterMain.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitterMain.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitterMain.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitterMain.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterMain.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterMain.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitterMain.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitterMain.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitterMain.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitterMain.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitterMain.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitterMain.Name = "ExpandableSplitterMain"
        Me.ExpandableSplitterMain.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.ExpandableSplitterMain, CType(resources.GetObject("ExpandableSplitterMain.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ExpandableSplitterMain.TabStop = False
        '
        'LeftPanel
        '
        resources.ApplyResources(Me.LeftPanel, "LeftPanel")
        Me.LeftPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.LeftPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LeftPanel.Controls.Add(Me.RingsHolesGrids)
        Me.LeftPanel.Controls.Add(Me.IredesControls)
        Me.LeftPanel.Controls.Add(Me.SelectSourceGroupBox)
        Me.LeftPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.LeftPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.LeftPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.LeftPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.LeftPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.LeftPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.LeftPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.LeftPanel.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.LeftPanel, CType(resources.GetObject("LeftPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RingsHolesGrids
        '
        resources.ApplyResources(Me.RingsHolesGrids, "RingsHolesGrids")
        Me.RingsHolesGrids.CanvasColor = System.Drawing.SystemColors.Control
        Me.RingsHolesGrids.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RingsHolesGrids.Controls.Add(Me.StromaSuperGrid_Rings)
        Me.RingsHolesGrids.Controls.Add(Me.ExpandableSplitter3)
        Me.RingsHolesGrids.Controls.Add(Me.StromaSuperGrid_Holes)
        Me.RingsHolesGrids.DisabledBackColor = System.Drawing.Color.Empty
        Me.RingsHolesGrids.Name = "RingsHolesGrids"
        Me.RingsHolesGrids.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.RingsHolesGrids.Style.BackColor1.Alpha = CType(0, Byte)
        Me.RingsHolesGrids.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.RingsHolesGrids.Style.BackColor2.Alpha = CType(0, Byte)
        Me.RingsHolesGrids.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.RingsHolesGrids.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.RingsHolesGrids.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.RingsHolesGrids.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.RingsHolesGrids, CType(resources.GetObject("RingsHolesGrids.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'StromaSuperGrid_Rings
        '
        resources.ApplyResources(Me.StromaSuperGrid_Rings, "StromaSuperGrid_Rings")
        Me.StromaSuperGrid_Rings.DisplayBaseUnits = False
        Me.StromaSuperGrid_Rings.MainTitle = ""
        Me.StromaSuperGrid_Rings.MaxNumberOfGroups = 4
        Me.StromaSuperGrid_Rings.Name = "StromaSuperGrid_Rings"
        Me.StromaSuperGrid_Rings.PreventNonNumericPaste = False
        Me.StromaSuperGrid_Rings.RetainEmptyEntries = False
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaSuperGrid_Rings, CType(resources.GetObject("StromaSuperGrid_Rings.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ExpandableSplitter3
        '
        resources.ApplyResources(Me.ExpandableSplitter3, "ExpandableSplitter3")
        Me.ExpandableSplitter3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter3.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter3.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter3.ExpandableControl = Me.StromaSuperGrid_Holes
        Me.ExpandableSplitter3.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter3.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter3.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter3.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter3.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter3.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter3.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter3.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter3.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitter3.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitter3.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitter3.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter3.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter3.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter3.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter3.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter3.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter3.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter3.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter3.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter3.Name = "ExpandableSplitter3"
        Me.ExpandableSplitter3.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.ExpandableSplitter3, CType(resources.GetObject("ExpandableSplitter3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ExpandableSplitter3.TabStop = False
        '
        'StromaSuperGrid_Holes
        '
        resources.ApplyResources(Me.StromaSuperGrid_Holes, "StromaSuperGrid_Holes")
        Me.StromaSuperGrid_Holes.DisplayBaseUnits = False
        Me.StromaSuperGrid_Holes.MainTitle = ""
        Me.StromaSuperGrid_Holes.MaxNumberOfGroups = 4
        Me.StromaSuperGrid_Holes.Name = "StromaSuperGrid_Holes"
        Me.StromaSuperGrid_Holes.PreventNonNumericPaste = False
        Me.StromaSuperGrid_Holes.RetainEmptyEntries = False
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaSuperGrid_Holes, CType(resources.GetObject("StromaSuperGrid_Holes.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'IredesControls
        '
        resources.ApplyResources(Me.IredesControls, "IredesControls")
        Me.IredesControls.CanvasColor = System.Drawing.SystemColors.Control
        Me.IredesControls.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.IredesControls.Controls.Add(Me.TxtBx_DrillHeight)
        Me.IredesControls.Controls.Add(Me.BtnResetDrillPivotHeight)
        Me.IredesControls.Controls.Add(Me.Rdo_ReferenceLine)
        Me.IredesControls.Controls.Add(Me.Rdo_DrillPivotHeight)
        Me.IredesControls.Controls.Add(Me.Btn_LockCoordinateType)
        Me.IredesControls.Controls.Add(Me.LabelX3)
        Me.IredesControls.Controls.Add(Me.ComboBox_CoordType)
        Me.IredesControls.Controls.Add(Me.LabelX5)
        Me.IredesControls.DisabledBackColor = System.Drawing.Color.Empty
        Me.IredesControls.DrawTitleBox = False
        Me.IredesControls.Name = "IredesControls"
        Me.IredesControls.Style.BackColor = System.Drawing.Color.Transparent
        Me.IredesControls.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.IredesControls.Style.BackColorGradientAngle = 90
        Me.IredesControls.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.IredesControls.Style.BorderBottomWidth = 1
        Me.IredesControls.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.IredesControls.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.IredesControls.Style.BorderLeftWidth = 1
        Me.IredesControls.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.IredesControls.Style.BorderRightWidth = 1
        Me.IredesControls.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.IredesControls.Style.BorderTopWidth = 1
        Me.IredesControls.Style.CornerDiameter = 4
        Me.IredesControls.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.IredesControls.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.IredesControls.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.IredesControls.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.IredesControls.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.IredesControls, CType(resources.GetObject("IredesControls.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'TxtBx_DrillHeight
        '
        resources.ApplyResources(Me.TxtBx_DrillHeight, "TxtBx_DrillHeight")
        Me.TxtBx_DrillHeight.DefaultUnit = "m"
        Me.TxtBx_DrillHeight.DisplayBaseUnits = True
        Me.TxtBx_DrillHeight.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer1.MinimumValue = -1.7976931348623157E+308R
        Me.TxtBx_DrillHeight.MinMaxCompare = DoubleMinMaxComparer1
        Me.TxtBx_DrillHeight.Name = "TxtBx_DrillHeight"
        Me.TxtBx_DrillHeight.NumericTextBoxWidth = 55
        Me.TxtBx_DrillHeight.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.TxtBx_DrillHeight, CType(resources.GetObject("TxtBx_DrillHeight.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TxtBx_DrillHeight.TabStop = False
        Me.TxtBx_DrillHeight.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.TxtBx_DrillHeight.TextboxEnabled = True
        Me.TxtBx_DrillHeight.Units = Nothing
        Me.TxtBx_DrillHeight.Value = 0.0R
        '
        'BtnResetDrillPivotHeight
        '
        resources.ApplyResources(Me.BtnResetDrillPivotHeight, "BtnResetDrillPivotHeight")
        Me.BtnResetDrillPivotHeight.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BtnResetDrillPivotHeight.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BtnResetDrillPivotHeight.FocusCuesEnabled = False
        Me.BtnResetDrillPivotHeight.Image = My.Resources.Resources.refresh_update
        Me.BtnResetDrillPivotHeight.ImageFixedSize = New System.Drawing.Size(12, 12)
        Me.BtnResetDrillPivotHeight.Name = "BtnResetDrillPivotHeight"
        Me.BtnResetDrillPivotHeight.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.BtnResetDrillPivotHeight, CType(resources.GetObject("BtnResetDrillPivotHeight.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.BtnResetDrillPivotHeight.TabStop = False
        '
        'Rdo_ReferenceLine
        '
        resources.ApplyResources(Me.Rdo_ReferenceLine, "Rdo_ReferenceLine")
        Me.Rdo_ReferenceLine.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Rdo_ReferenceLine.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.Rdo_ReferenceLine.FocusCuesEnabled = False
        Me.Rdo_ReferenceLine.Name = "Rdo_ReferenceLine"
        Me.Rdo_ReferenceLine.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.Rdo_ReferenceLine, CType(resources.GetObject("Rdo_ReferenceLine.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.Rdo_ReferenceLine.TabStop = False
        '
        'Rdo_DrillPivotHeight
        '
        resources.ApplyResources(Me.Rdo_DrillPivotHeight, "Rdo_DrillPivotHeight")
        Me.Rdo_DrillPivotHeight.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Rdo_DrillPivotHeight.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.Rdo_DrillPivotHeight.Checked = True
        Me.Rdo_DrillPivotHeight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Rdo_DrillPivotHeight.CheckValue = "Y"
        Me.Rdo_DrillPivotHeight.FocusCuesEnabled = False
        Me.Rdo_DrillPivotHeight.Name = "Rdo_DrillPivotHeight"
        Me.Rdo_DrillPivotHeight.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.Rdo_DrillPivotHeight, CType(resources.GetObject("Rdo_DrillPivotHeight.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.Rdo_DrillPivotHeight.TabStop = False
        '
        'Btn_LockCoordinateType
        '
        resources.ApplyResources(Me.Btn_LockCoordinateType, "Btn_LockCoordinateType")
        Me.Btn_LockCoordinateType.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Btn_LockCoordinateType.Checked = True
        Me.Btn_LockCoordinateType.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Btn_LockCoordinateType.FocusCuesEnabled = False
        Me.Btn_LockCoordinateType.Image = My.Resources.Resources.security_lock_dark_16x16
        Me.Btn_LockCoordinateType.Name = "Btn_LockCoordinateType"
        Me.Btn_LockCoordinateType.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.Btn_LockCoordinateType, CType(resources.GetObject("Btn_LockCoordinateType.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.Btn_LockCoordinateType.TabStop = False
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX3, CType(resources.GetObject("LabelX3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ComboBox_CoordType
        '
        resources.ApplyResources(Me.ComboBox_CoordType, "ComboBox_CoordType")
        Me.ComboBox_CoordType.DisplayMember = "Text"
        Me.ComboBox_CoordType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox_CoordType.FormattingEnabled = True
        Me.ComboBox_CoordType.Name = "ComboBox_CoordType"
        Me.ComboBox_CoordType.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBox_CoordType, CType(resources.GetObject("ComboBox_CoordType.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ComboBox_CoordType.TabStop = False
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX5, CType(resources.GetObject("LabelX5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SelectSourceGroupBox
        '
        resources.ApplyResources(Me.SelectSourceGroupBox, "SelectSourceGroupBox")
        Me.SelectSourceGroupBox.CanvasColor = System.Drawing.SystemColors.Control
        Me.SelectSourceGroupBox.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SelectSourceGroupBox.Controls.Add(Me.LabelX4)
        Me.SelectSourceGroupBox.Controls.Add(Me.cbo_copy_charges)
        Me.SelectSourceGroupBox.Controls.Add(Me.TextBoxXFilename)
        Me.SelectSourceGroupBox.Controls.Add(Me.BrowseButton)
        Me.SelectSourceGroupBox.Controls.Add(Me.ComboBoxExStope)
        Me.SelectSourceGroupBox.Controls.Add(Me.LabelX2)
        Me.SelectSourceGroupBox.Controls.Add(Me.ComboBoxExScenario)
        Me.SelectSourceGroupBox.Controls.Add(Me.LabelX1)
        Me.SelectSourceGroupBox.Controls.Add(Me.FilenameLabel)
        Me.SelectSourceGroupBox.DisabledBackColor = System.Drawing.Color.Empty
        Me.SelectSourceGroupBox.DrawTitleBox = False
        Me.SelectSourceGroupBox.Name = "SelectSourceGroupBox"
        Me.SelectSourceGroupBox.Style.BackColor = System.Drawing.Color.Transparent
        Me.SelectSourceGroupBox.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.SelectSourceGroupBox.Style.BackColorGradientAngle = 90
        Me.SelectSourceGroupBox.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SelectSourceGroupBox.Style.BorderBottomWidth = 1
        Me.SelectSourceGroupBox.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.SelectSourceGroupBox.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SelectSourceGroupBox.Style.BorderLeftWidth = 1
        Me.SelectSourceGroupBox.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SelectSourceGroupBox.Style.BorderRightWidth = 1
        Me.SelectSourceGroupBox.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SelectSourceGroupBox.Style.BorderTopWidth = 1
        Me.SelectSourceGroupBox.Style.CornerDiameter = 4
        Me.SelectSourceGroupBox.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.SelectSourceGroupBox.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.SelectSourceGroupBox.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.SelectSourceGroupBox.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectSourceGroupBox.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.SelectSourceGroupBox, CType(resources.GetObject("SelectSourceGroupBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX4, CType(resources.GetObject("LabelX4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'cbo_copy_charges
        '
        resources.ApplyResources(Me.cbo_copy_charges, "cbo_copy_charges")
        Me.cbo_copy_charges.DisplayMember = "Text"
        Me.cbo_copy_charges.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_copy_charges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_copy_charges.ExcludedEnums = Nothing
        Me.cbo_copy_charges.FormattingEnabled = True
        Me.cbo_copy_charges.Name = "cbo_copy_charges"
        Me.cbo_copy_charges.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.cbo_copy_charges, CType(resources.GetObject("cbo_copy_charges.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'TextBoxXFilename
        '
        resources.ApplyResources(Me.TextBoxXFilename, "TextBoxXFilename")
        Me.TextBoxXFilename.CanvasColor = System.Drawing.SystemColors.Control
        Me.TextBoxXFilename.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.TextBoxXFilename.DisabledBackColor = System.Drawing.Color.Empty
        Me.TextBoxXFilename.Name = "TextBoxXFilename"
        Me.TextBoxXFilename.Style.BackColor1.Color = System.Drawing.Color.White
        Me.TextBoxXFilename.Style.BackColor2.Color = System.Drawing.Color.White
        Me.TextBoxXFilename.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TextBoxXFilename.Style.BorderColor.Alpha = CType(125, Byte)
        Me.TextBoxXFilename.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.TextBoxXFilename.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.TextBoxXFilename.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.TextBoxXFilename, CType(resources.GetObject("TextBoxXFilename.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'BrowseButton
        '
        resources.ApplyResources(Me.BrowseButton, "BrowseButton")
        Me.BrowseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BrowseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.BrowseButton, CType(resources.GetObject("BrowseButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ComboBoxExStope
        '
        resources.ApplyResources(Me.ComboBoxExStope, "ComboBoxExStope")
        Me.ComboBoxExStope.DisplayMember = "Text"
        Me.ComboBoxExStope.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExStope.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExStope.FormattingEnabled = True
        Me.ComboBoxExStope.Name = "ComboBoxExStope"
        Me.ComboBoxExStope.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExStope, CType(resources.GetObject("ComboBoxExStope.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX2, CType(resources.GetObject("LabelX2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ComboBoxExScenario
        '
        resources.ApplyResources(Me.ComboBoxExScenario, "ComboBoxExScenario")
        Me.ComboBoxExScenario.DisplayMember = "Text"
        Me.ComboBoxExScenario.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExScenario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExScenario.FormattingEnabled = True
        Me.ComboBoxExScenario.Name = "ComboBoxExScenario"
        Me.ComboBoxExScenario.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExScenario, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ComboBoxExScenario.SuperTooltip"), resources.GetString("ComboBoxExScenario.SuperTooltip1"), resources.GetString("ComboBoxExScenario.SuperTooltip2"), My.Resources.Resources.scenario_32x32, CType(resources.GetObject("ComboBoxExScenario.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExScenario.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX1, CType(resources.GetObject("LabelX1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'FilenameLabel
        '
        resources.ApplyResources(Me.FilenameLabel, "FilenameLabel")
        Me.FilenameLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FilenameLabel.Name = "FilenameLabel"
        Me.SuperTooltip1.SetSuperTooltip(Me.FilenameLabel, CType(resources.GetObject("FilenameLabel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonClientPanel1
        '
        resources.ApplyResources(Me.RibbonClientPanel1, "RibbonClientPanel1")
        Me.RibbonClientPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.RibbonClientPanel1.Controls.Add(Me.RibbonPanel1)
        Me.RibbonClientPanel1.Name = "RibbonClientPanel1"
        Me.RibbonClientPanel1.Style.Class = "RibbonPanel"
        Me.RibbonClientPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonClientPanel1, CType(resources.GetObject("RibbonClientPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonPanel1
        '
        resources.ApplyResources(Me.RibbonPanel1, "RibbonPanel1")
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar6)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar5)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar1)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBarSurveyType)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar2)
        Me.RibbonPanel1.Controls.Add(Me.ContextMenuBar1)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonPanel1, CType(resources.GetObject("RibbonPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar6
        '
        resources.ApplyResources(Me.RibbonBar6, "RibbonBar6")
        Me.RibbonBar6.AutoOverflowEnabled = True
        Me.RibbonBar6.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar6.ContainerControlProcessDialogKey = True
        Me.RibbonBar6.DragDropSupport = True
        Me.RibbonBar6.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonRingViewPlanned, Me.ButtonRingViewSurveyed, Me.ButtonPlannedOverlay})
        Me.RibbonBar6.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar6.Name = "RibbonBar6"
        Me.RibbonBar6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar6, CType(resources.GetObject("RibbonBar6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar6.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonRingViewPlanned
        '
        resources.ApplyResources(Me.ButtonRingViewPlanned, "ButtonRingViewPlanned")
        Me.ButtonRingViewPlanned.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonRingViewPlanned.Image = My.Resources.Resources.planned_hole_color_32x32
        Me.ButtonRingViewPlanned.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonRingViewPlanned.Name = "ButtonRingViewPlanned"
        Me.ButtonRingViewPlanned.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonRingViewPlanned, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ButtonRingViewPlanned.SuperTooltip"), resources.GetString("ButtonRingViewPlanned.SuperTooltip1"), resources.GetString("ButtonRingViewPlanned.SuperTooltip2"), My.Resources.Resources.planned_hole_color_32x32, CType(resources.GetObject("ButtonRingViewPlanned.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ButtonRingViewPlanned.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ButtonRingViewSurveyed
        '
        resources.ApplyResources(Me.ButtonRingViewSurveyed, "ButtonRingViewSurveyed")
        Me.ButtonRingViewSurveyed.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonRingViewSurveyed.Image = My.Resources.Resources.survey_hole_color_32x32
        Me.ButtonRingViewSurveyed.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonRingViewSurveyed.Name = "ButtonRingViewSurveyed"
        Me.ButtonRingViewSurveyed.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonRingViewSurveyed, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ButtonRingViewSurveyed.SuperTooltip"), resources.GetString("ButtonRingViewSurveyed.SuperTooltip1"), resources.GetString("ButtonRingViewSurveyed.SuperTooltip2"), My.Resources.Resources.survey_hole_color_32x32, CType(resources.GetObject("ButtonRingViewSurveyed.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ButtonRingViewSurveyed.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ButtonPlannedOverlay
        '
        resources.ApplyResources(Me.ButtonPlannedOverlay, "ButtonPlannedOverlay")
        Me.ButtonPlannedOverlay.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonPlannedOverlay.Checked = True
        Me.ButtonPlannedOverlay.Image = My.Resources.Resources.overlay_holes_32x32
        Me.ButtonPlannedOverlay.ImageFixedSize = New System.Drawing.Size(32, 32)
        Me.ButtonPlannedOverlay.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonPlannedOverlay.Name = "ButtonPlannedOverlay"
        Me.ButtonPlannedOverlay.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonPlannedOverlaySettings})
        Me.ButtonPlannedOverlay.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonPlannedOverlay, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ButtonPlannedOverlay.SuperTooltip"), resources.GetString("ButtonPlannedOverlay.SuperTooltip1"), resources.GetString("ButtonPlannedOverlay.SuperTooltip2"), My.Resources.Resources.overlay_holes_32x32, CType(resources.GetObject("ButtonPlannedOverlay.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ButtonPlannedOverlay.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ButtonPlannedOverlaySettings
        '
        resources.ApplyResources(Me.ButtonPlannedOverlaySettings, "ButtonPlannedOverlaySettings")
        Me.ButtonPlannedOverlaySettings.Image = My.Resources.Resources.settings_options_16x16
        Me.ButtonPlannedOverlaySettings.Name = "ButtonPlannedOverlaySettings"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonPlannedOverlaySettings, CType(resources.GetObject("ButtonPlannedOverlaySettings.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar5
        '
        resources.ApplyResources(Me.RibbonBar5, "RibbonBar5")
        Me.RibbonBar5.AutoOverflowEnabled = True
        Me.RibbonBar5.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar5.ContainerControlProcessDialogKey = True
        Me.RibbonBar5.DragDropSupport = True
        Me.RibbonBar5.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PlannedHoleColorPicker, Me.SurveyedHoleColorPicker})
        Me.RibbonBar5.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar5.Name = "RibbonBar5"
        Me.RibbonBar5.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar5, CType(resources.GetObject("RibbonBar5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar5.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'PlannedHoleColorPicker
        '
        resources.ApplyResources(Me.PlannedHoleColorPicker, "PlannedHoleColorPicker")
        Me.PlannedHoleColorPicker.AutoExpandOnClick = True
        Me.PlannedHoleColorPicker.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.PlannedHoleColorPicker.Image = My.Resources.Resources.planned_hole_color_3D_32x32
        Me.PlannedHoleColorPicker.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.PlannedHoleColorPicker.Name = "PlannedHoleColorPicker"
        Me.PlannedHoleColorPicker.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.PlannedHoleColorPicker, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("PlannedHoleColorPicker.SuperTooltip"), resources.GetString("PlannedHoleColorPicker.SuperTooltip1"), resources.GetString("PlannedHoleColorPicker.SuperTooltip2"), My.Resources.Resources.planned_hole_color_3D_32x32, CType(resources.GetObject("PlannedHoleColorPicker.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("PlannedHoleColorPicker.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'SurveyedHoleColorPicker
        '
        resources.ApplyResources(Me.SurveyedHoleColorPicker, "SurveyedHoleColorPicker")
        Me.SurveyedHoleColorPicker.AutoExpandOnClick = True
        Me.SurveyedHoleColorPicker.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.SurveyedHoleColorPicker.Image = My.Resources.Resources.survey_hole_color_3D_32x32
        Me.SurveyedHoleColorPicker.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.SurveyedHoleColorPicker.Name = "SurveyedHoleColorPicker"
        Me.SurveyedHoleColorPicker.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.SurveyedHoleColorPicker, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("SurveyedHoleColorPicker.SuperTooltip"), resources.GetString("SurveyedHoleColorPicker.SuperTooltip1"), resources.GetString("SurveyedHoleColorPicker.SuperTooltip2"), My.Resources.Resources.survey_hole_color_3D_32x32, CType(resources.GetObject("SurveyedHoleColorPicker.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("SurveyedHoleColorPicker.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'RibbonBar1
        '
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.UnitsContainer})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar1, CType(resources.GetObject("RibbonBar1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'UnitsContainer
        '
        '
        '
        '
        Me.UnitsContainer.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.UnitsContainer, "UnitsContainer")
        Me.UnitsContainer.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.UnitsContainer.ItemSpacing = 7
        Me.UnitsContainer.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.UnitsContainer.Name = "UnitsContainer"
        Me.UnitsContainer.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.UnitsComboBox, Me.LabelItem4})
        Me.SuperTooltip1.SetSuperTooltip(Me.UnitsContainer, CType(resources.GetObject("UnitsContainer.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.UnitsContainer.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnitsContainer.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnitsContainer.TitleVisible = False
        Me.UnitsContainer.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'UnitsComboBox
        '
        resources.ApplyResources(Me.UnitsComboBox, "UnitsComboBox")
        Me.UnitsComboBox.DropDownHeight = 106
        Me.UnitsComboBox.DropDownWidth = 50
        Me.UnitsComboBox.Name = "UnitsComboBox"
        Me.SuperTooltip1.SetSuperTooltip(Me.UnitsComboBox, CType(resources.GetObject("UnitsComboBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelItem4
        '
        resources.ApplyResources(Me.LabelItem4, "LabelItem4")
        Me.LabelItem4.Name = "LabelItem4"
        Me.LabelItem4.PaddingBottom = 21
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelItem4, CType(resources.GetObject("LabelItem4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelItem4.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'RibbonBarSurveyType
        '
        resources.ApplyResources(Me.RibbonBarSurveyType, "RibbonBarSurveyType")
        Me.RibbonBarSurveyType.AutoOverflowEnabled = True
        Me.RibbonBarSurveyType.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSurveyType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSurveyType.ContainerControlProcessDialogKey = True
        Me.RibbonBarSurveyType.Controls.Add(Me.TxtB_CollarError)
        Me.RibbonBarSurveyType.Controls.Add(Me.TxtB_ToeError)
        Me.RibbonBarSurveyType.Controls.Add(Me.TxtB_LengthError)
        Me.RibbonBarSurveyType.DragDropSupport = True
        Me.RibbonBarSurveyType.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1})
        Me.RibbonBarSurveyType.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBarSurveyType.Name = "RibbonBarSurveyType"
        Me.RibbonBarSurveyType.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBarSurveyType, CType(resources.GetObject("RibbonBarSurveyType.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBarSurveyType.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBarSurveyType.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'TxtB_CollarError
        '
        resources.ApplyResources(Me.TxtB_CollarError, "TxtB_CollarError")
        Me.TxtB_CollarError.BackColor = System.Drawing.Color.Transparent
        Me.TxtB_CollarError.DefaultUnit = "mm"
        Me.TxtB_CollarError.DisplayBaseUnits = True
        Me.TxtB_CollarError.IsEditable = True
        DoubleMinMaxComparer2.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer2.MinimumValue = -1.7976931348623157E+308R
        Me.TxtB_CollarError.MinMaxCompare = DoubleMinMaxComparer2
        Me.TxtB_CollarError.Name = "TxtB_CollarError"
        Me.TxtB_CollarError.NumericTextBoxWidth = 55
        Me.TxtB_CollarError.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.TxtB_CollarError, CType(resources.GetObject("TxtB_CollarError.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TxtB_CollarError.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.TxtB_CollarError.TextboxEnabled = True
        Me.TxtB_CollarError.Units = Nothing
        Me.TxtB_CollarError.Value = 0.0R
        '
        'TxtB_ToeError
        '
        resources.ApplyResources(Me.TxtB_ToeError, "TxtB_ToeError")
        Me.TxtB_ToeError.BackColor = System.Drawing.Color.Transparent
        Me.TxtB_ToeError.DefaultUnit = "mm"
        Me.TxtB_ToeError.DisplayBaseUnits = True
        Me.TxtB_ToeError.IsEditable = True
        DoubleMinMaxComparer3.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer3.MinimumValue = -1.7976931348623157E+308R
        Me.TxtB_ToeError.MinMaxCompare = DoubleMinMaxComparer3
        Me.TxtB_ToeError.Name = "TxtB_ToeError"
        Me.TxtB_ToeError.NumericTextBoxWidth = 55
        Me.TxtB_ToeError.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.TxtB_ToeError, CType(resources.GetObject("TxtB_ToeError.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TxtB_ToeError.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.TxtB_ToeError.TextboxEnabled = True
        Me.TxtB_ToeError.Units = Nothing
        Me.TxtB_ToeError.Value = 0.0R
        '
        'TxtB_LengthError
        '
        resources.ApplyResources(Me.TxtB_LengthError, "TxtB_LengthError")
        Me.TxtB_LengthError.BackColor = System.Drawing.Color.Transparent
        Me.TxtB_LengthError.DefaultUnit = "mm"
        Me.TxtB_LengthError.DisplayBaseUnits = True
        Me.TxtB_LengthError.IsEditable = True
        DoubleMinMaxComparer4.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer4.MinimumValue = -1.7976931348623157E+308R
        Me.TxtB_LengthError.MinMaxCompare = DoubleMinMaxComparer4
        Me.TxtB_LengthError.Name = "TxtB_LengthError"
        Me.TxtB_LengthError.NumericTextBoxWidth = 55
        Me.TxtB_LengthError.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.TxtB_LengthError, CType(resources.GetObject("TxtB_LengthError.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.TxtB_LengthError.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.TxtB_LengthError.TextboxEnabled = True
        Me.TxtB_LengthError.Units = Nothing
        Me.TxtB_LengthError.Value = 0.0R
        '
        'ItemContainer1
        '
        '
        '
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.ItemContainer1, "ItemContainer1")
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2, Me.ItemContainer3, Me.ItemContainer4})
        Me.SuperTooltip1.SetSuperTooltip(Me.ItemContainer1, CType(resources.GetObject("ItemContainer1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ItemContainer1.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer2
        '
        '
        '
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.ItemContainer2, "ItemContainer2")
        Me.ItemContainer2.FixedSize = New System.Drawing.Size(0, 28)
        Me.ItemContainer2.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem5, Me.ControlContainerCollarError})
        Me.SuperTooltip1.SetSuperTooltip(Me.ItemContainer2, CType(resources.GetObject("ItemContainer2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ItemContainer2.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer2.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Bottom
        '
        'LabelItem5
        '
        resources.ApplyResources(Me.LabelItem5, "LabelItem5")
        Me.LabelItem5.Name = "LabelItem5"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelItem5, CType(resources.GetObject("LabelItem5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelItem5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelItem7
        '
        resources.ApplyResources(Me.LabelItem7, "LabelItem7")
        Me.LabelItem7.Name = "LabelItem7"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelItem7, CType(resources.GetObject("LabelItem7.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelItem7.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ControlContainerLengthError
        '
        Me.ControlContainerLengthError.AllowItemResize = True
        resources.ApplyResources(Me.ControlContainerLengthError, "ControlContainerLengthError")
        Me.ControlContainerLengthError.Control = Me.TxtB_LengthError
        Me.ControlContainerLengthError.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerLengthError.Name = "ControlContainerLengthError"
        Me.SuperTooltip1.SetSuperTooltip(Me.ControlContainerLengthError, CType(resources.GetObject("ControlContainerLengthError.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar2
        '
        resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
        Me.RibbonBar2.AutoOverflowEnabled = True
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        Me.RibbonBar2.DragDropSupport = True
        Me.RibbonBar2.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonPrint})
        Me.RibbonBar2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar2, CType(resources.GetObject("RibbonBar2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ButtonPrint
        '
        resources.ApplyResources(Me.ButtonPrint, "ButtonPrint")
        Me.ButtonPrint.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonPrint.Image = My.Resources.Resources.print_32x32
        Me.ButtonPrint.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonSendToPrinter, Me.ButtonCopyClipboard})
        Me.ButtonPrint.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonPrint, CType(resources.GetObject("ButtonPrint.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ButtonSendToPrinter
        '
        resources.ApplyResources(Me.ButtonSendToPrinter, "ButtonSendToPrinter")
        Me.ButtonSendToPrinter.Name = "ButtonSendToPrinter"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonSendToPrinter, CType(resources.GetObject("ButtonSendToPrinter.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ButtonCopyClipboard
        '
        resources.ApplyResources(Me.ButtonCopyClipboard, "ButtonCopyClipboard")
        Me.ButtonCopyClipboard.Name = "ButtonCopyClipboard"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonCopyClipboard, CType(resources.GetObject("ButtonCopyClipboard.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ContextMenuBar1
        '
        resources.ApplyResources(Me.ContextMenuBar1, "ContextMenuBar1")
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.ContextMenuBar1.IsMaximized = False
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem3})
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ContextMenuBar1, CType(resources.GetObject("ContextMenuBar1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ContextMenuBar1.TabStop = False
        '
        'ButtonItem3
        '
        resources.ApplyResources(Me.ButtonItem3, "ButtonItem3")
        Me.ButtonItem3.AutoExpandOnClick = True
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem21, Me.ButtonItem22, Me.ButtonItem23, Me.ButtonItem24})
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem3, CType(resources.GetObject("ButtonItem3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ButtonItem21
        '
        resources.ApplyResources(Me.ButtonItem21, "ButtonItem21")
        Me.ButtonItem21.BeginGroup = True
        Me.ButtonItem21.Image = My.Resources.Resources.document_flat_delete2
        Me.ButtonItem21.Name = "ButtonItem21"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem21, CType(resources.GetObject("ButtonItem21.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ButtonItem22
        '
        resources.ApplyResources(Me.ButtonItem22, "ButtonItem22")
        Me.ButtonItem22.BeginGroup = True
        Me.ButtonItem22.Image = My.Resources.Resources.clipboard_cut
        Me.ButtonItem22.Name = "ButtonItem22"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem22, CType(resources.GetObject("ButtonItem22.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ButtonItem23
        '
        resources.ApplyResources(Me.ButtonItem23, "ButtonItem23")
        Me.ButtonItem23.Image = My.Resources.Resources.clipboard_copy
        Me.ButtonItem23.Name = "ButtonItem23"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem23, CType(resources.GetObject("ButtonItem23.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ButtonItem24
        '
        resources.ApplyResources(Me.ButtonItem24, "ButtonItem24")
        Me.ButtonItem24.Image = My.Resources.Resources.clipboard_paste_16x16
        Me.ButtonItem24.Name = "ButtonItem24"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem24, CType(resources.GetObject("ButtonItem24.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.abortButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.abortButton.Name = "abortButton"
        Me.abortButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.abortButton, CType(resources.GetObject("abortButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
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
        'ControlContainerCollarError
        '
        Me.ControlContainerCollarError.AllowItemResize = True
        resources.ApplyResources(Me.ControlContainerCollarError, "ControlContainerCollarError")
        Me.ControlContainerCollarError.Control = Me.TxtB_CollarError
        Me.ControlContainerCollarError.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerCollarError.Name = "ControlContainerCollarError"
        Me.SuperTooltip1.SetSuperTooltip(Me.ControlContainerCollarError, CType(resources.GetObject("ControlContainerCollarError.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ItemContainer3
        '
        '
        '
        '
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.ItemContainer3, "ItemContainer3")
        Me.ItemContainer3.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem6, Me.ControlContainerToeError})
        Me.SuperTooltip1.SetSuperTooltip(Me.ItemContainer3, CType(resources.GetObject("ItemContainer3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ItemContainer3.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelItem6
        '
        resources.ApplyResources(Me.LabelItem6, "LabelItem6")
        Me.LabelItem6.Name = "LabelItem6"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelItem6, CType(resources.GetObject("LabelItem6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelItem6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'ControlContainerToeError
        '
        Me.ControlContainerToeError.AllowItemResize = True
        resources.ApplyResources(Me.ControlContainerToeError, "ControlContainerToeError")
        Me.ControlContainerToeError.Control = Me.TxtB_ToeError
        Me.ControlContainerToeError.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerToeError.Name = "ControlContainerToeError"
        Me.SuperTooltip1.SetSuperTooltip(Me.ControlContainerToeError, CType(resources.GetObject("ControlContainerToeError.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ItemContainer4
        '
        '
        '
        '
        Me.ItemContainer4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.ItemContainer4, "ItemContainer4")
        Me.ItemContainer4.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem7, Me.ControlContainerLengthError})
        Me.SuperTooltip1.SetSuperTooltip(Me.ItemContainer4, CType(resources.GetObject("ItemContainer4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ItemContainer4.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'SurveyedHoles_FileImportForm2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SurveyedHoles_FileImportForm2"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PanelEx1.ResumeLayout(False)
        Me.OutterPanel.ResumeLayout(False)
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.SuperTabControlPanel2.ResumeLayout(False)
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        Me.RingsHolesGrids.ResumeLayout(False)
        Me.IredesControls.ResumeLayout(False)
        Me.SelectSourceGroupBox.ResumeLayout(False)
        Me.RibbonClientPanel1.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        Me.RibbonBarSurveyType.ResumeLayout(False)
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
