Partial Class SurveyedHoles_ManualImportForm2
    Inherits ChildFormSuperClass

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SurveyedHoles_ManualImportForm2))
        Dim AdjacentRingsDisplaySettings1 As AdjacentRingsDisplaySettings = New AdjacentRingsDisplaySettings()
        Dim LineStyle1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle3 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle4 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle5 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle6 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.CadViewport = New UU_CAD.CADViewportControl()
        Me.CadView = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.NewRingSetTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.NewScenarioTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ComboBoxExStope = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ComboBoxExScenario = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.ButtonRingViewPlanned = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonRingViewSurveyed = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonPlannedOverlay = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonPlannedOverlaySettings = New DevComponents.DotNetBar.ButtonItem()
        Me.PlannedHoleColorPicker = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.SurveyedHoleColorPicker = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_survey_entry_mode = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_collar = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_toe = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_length = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_collar_and_toe = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_collar_length_rotation = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.RibbonClientPanel1 = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar6 = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBar5 = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
        Me.ButtonPrint = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonSendToPrinter = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonCopyClipboard = New DevComponents.DotNetBar.ButtonItem()
        Me.OutsidePanel = New DevComponents.DotNetBar.PanelEx()
        Me.ExpandableSplitter3 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_charge_position = New CalteNor.EnumerationComboBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_copy_charges = New CalteNor.EnumerationComboBox()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.SurveyedHolesManualImportGrid1 = New SurveyedHolesManualImportGrid()
        Me.RightPanel = New DevComponents.DotNetBar.PanelEx()
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.HoleLayoutControl1 = New HoleLayoutControl()
        Me.HoleLayout = New DevComponents.DotNetBar.SuperTabItem()
        Me.ProjectTreeControl = New ProjectTree.ProjectTreeControl()
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTabControlPanel1.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.RibbonClientPanel1.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        Me.OutsidePanel.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.GroupPanel3.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.RightPanel.SuspendLayout()
        Me.GroupPanel4.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.SuperTabControlPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SuperTabControlPanel1
        '
        resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
        Me.SuperTabControlPanel1.Controls.Add(Me.CadViewport)
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControlPanel1, CType(resources.GetObject("SuperTabControlPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.SuperTabControlPanel1.TabItem = Me.CadView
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
        Me.CadViewport.RenderingQuality = UU_CAD.CADViewportControl.CADRenderingQuality.MediumQuality
        Me.CadViewport.SelectionMode = False
        Me.CadViewport.ShowBackfaceAsGray = False
        Me.CadViewport.ShowEdges = True
        Me.CadViewport.ShowSilhouettes = True
        Me.SuperTooltip1.SetSuperTooltip(Me.CadViewport, CType(resources.GetObject("CadViewport.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.CadViewport.TopColor = System.Drawing.Color.LightBlue
        Me.CadViewport.ViewportTextFont = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'NewRingSetTextbox
        '
        resources.ApplyResources(Me.NewRingSetTextbox, "NewRingSetTextbox")
        Me.NewRingSetTextbox.Border.Class = "TextBoxBorder"
        Me.NewRingSetTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NewRingSetTextbox.ButtonCustom.DisplayPosition = CType(resources.GetObject("NewRingSetTextbox.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.NewRingSetTextbox.ButtonCustom.Image = CType(resources.GetObject("NewRingSetTextbox.ButtonCustom.Image"), System.Drawing.Image)
        Me.NewRingSetTextbox.ButtonCustom.Text = resources.GetString("NewRingSetTextbox.ButtonCustom.Text")
        Me.NewRingSetTextbox.ButtonCustom.Tooltip = resources.GetString("NewRingSetTextbox.ButtonCustom.Tooltip")
        Me.NewRingSetTextbox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("NewRingSetTextbox.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.NewRingSetTextbox.ButtonCustom2.Image = CType(resources.GetObject("NewRingSetTextbox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.NewRingSetTextbox.ButtonCustom2.Text = resources.GetString("NewRingSetTextbox.ButtonCustom2.Text")
        Me.NewRingSetTextbox.ButtonCustom2.Tooltip = resources.GetString("NewRingSetTextbox.ButtonCustom2.Tooltip")
        Me.NewRingSetTextbox.Name = "NewRingSetTextbox"
        Me.NewRingSetTextbox.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.NewRingSetTextbox, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("NewRingSetTextbox.SuperTooltip"), resources.GetString("NewRingSetTextbox.SuperTooltip1"), resources.GetString("NewRingSetTextbox.SuperTooltip2"), CType(resources.GetObject("NewRingSetTextbox.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("NewRingSetTextbox.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("NewRingSetTextbox.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'NewScenarioTextbox
        '
        resources.ApplyResources(Me.NewScenarioTextbox, "NewScenarioTextbox")
        Me.NewScenarioTextbox.Border.Class = "TextBoxBorder"
        Me.NewScenarioTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NewScenarioTextbox.ButtonCustom.DisplayPosition = CType(resources.GetObject("NewScenarioTextbox.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.NewScenarioTextbox.ButtonCustom.Image = CType(resources.GetObject("NewScenarioTextbox.ButtonCustom.Image"), System.Drawing.Image)
        Me.NewScenarioTextbox.ButtonCustom.Text = resources.GetString("NewScenarioTextbox.ButtonCustom.Text")
        Me.NewScenarioTextbox.ButtonCustom.Tooltip = resources.GetString("NewScenarioTextbox.ButtonCustom.Tooltip")
        Me.NewScenarioTextbox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("NewScenarioTextbox.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.NewScenarioTextbox.ButtonCustom2.Image = CType(resources.GetObject("NewScenarioTextbox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.NewScenarioTextbox.ButtonCustom2.Text = resources.GetString("NewScenarioTextbox.ButtonCustom2.Text")
        Me.NewScenarioTextbox.ButtonCustom2.Tooltip = resources.GetString("NewScenarioTextbox.ButtonCustom2.Tooltip")
        Me.NewScenarioTextbox.Name = "NewScenarioTextbox"
        Me.NewScenarioTextbox.PreventEnterBeep = True
        Me.SuperTooltip1.SetSuperTooltip(Me.NewScenarioTextbox, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("NewScenarioTextbox.SuperTooltip"), resources.GetString("NewScenarioTextbox.SuperTooltip1"), resources.GetString("NewScenarioTextbox.SuperTooltip2"), CType(resources.GetObject("NewScenarioTextbox.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("NewScenarioTextbox.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("NewScenarioTextbox.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ComboBoxExStope
        '
        resources.ApplyResources(Me.ComboBoxExStope, "ComboBoxExStope")
        Me.ComboBoxExStope.DisplayMember = "Text"
        Me.ComboBoxExStope.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExStope.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExStope.FormattingEnabled = True
        Me.ComboBoxExStope.Name = "ComboBoxExStope"
        Me.ComboBoxExStope.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExStope, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ComboBoxExStope.SuperTooltip"), resources.GetString("ComboBoxExStope.SuperTooltip1"), resources.GetString("ComboBoxExStope.SuperTooltip2"), My.Resources.Resources.ringset_32x32, CType(resources.GetObject("ComboBoxExStope.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExStope.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ComboBoxExScenario
        '
        resources.ApplyResources(Me.ComboBoxExScenario, "ComboBoxExScenario")
        Me.ComboBoxExScenario.DisplayMember = "Text"
        Me.ComboBoxExScenario.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxExScenario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxExScenario.FormattingEnabled = True
        Me.ComboBoxExScenario.Name = "ComboBoxExScenario"
        Me.ComboBoxExScenario.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExScenario, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ComboBoxExScenario.SuperTooltip"), resources.GetString("ComboBoxExScenario.SuperTooltip1"), resources.GetString("ComboBoxExScenario.SuperTooltip2"), My.Resources.Resources.scenario_32x32, CType(resources.GetObject("ComboBoxExScenario.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ComboBoxExScenario.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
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
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_survey_entry_mode})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar1, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("RibbonBar1.SuperTooltip"), resources.GetString("RibbonBar1.SuperTooltip1"), resources.GetString("RibbonBar1.SuperTooltip2"), CType(resources.GetObject("RibbonBar1.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("RibbonBar1.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("RibbonBar1.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'btn_survey_entry_mode
        '
        resources.ApplyResources(Me.btn_survey_entry_mode, "btn_survey_entry_mode")
        Me.btn_survey_entry_mode.AutoExpandOnClick = True
        Me.btn_survey_entry_mode.Image = My.Resources.Resources.survey_data_entry_32x32
        Me.btn_survey_entry_mode.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_survey_entry_mode.Name = "btn_survey_entry_mode"
        Me.btn_survey_entry_mode.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_collar, Me.btn_toe, Me.btn_length, Me.btn_collar_and_toe, Me.btn_collar_length_rotation})
        Me.btn_survey_entry_mode.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_survey_entry_mode, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_survey_entry_mode.SuperTooltip"), resources.GetString("btn_survey_entry_mode.SuperTooltip1"), resources.GetString("btn_survey_entry_mode.SuperTooltip2"), CType(resources.GetObject("btn_survey_entry_mode.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_survey_entry_mode.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_survey_entry_mode.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_collar
        '
        resources.ApplyResources(Me.btn_collar, "btn_collar")
        Me.btn_collar.Name = "btn_collar"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_collar, CType(resources.GetObject("btn_collar.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_toe
        '
        resources.ApplyResources(Me.btn_toe, "btn_toe")
        Me.btn_toe.Name = "btn_toe"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_toe, CType(resources.GetObject("btn_toe.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_length
        '
        resources.ApplyResources(Me.btn_length, "btn_length")
        Me.btn_length.Name = "btn_length"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_length, CType(resources.GetObject("btn_length.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_collar_and_toe
        '
        resources.ApplyResources(Me.btn_collar_and_toe, "btn_collar_and_toe")
        Me.btn_collar_and_toe.Name = "btn_collar_and_toe"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_collar_and_toe, CType(resources.GetObject("btn_collar_and_toe.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_collar_length_rotation
        '
        resources.ApplyResources(Me.btn_collar_length_rotation, "btn_collar_length_rotation")
        Me.btn_collar_length_rotation.Name = "btn_collar_length_rotation"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_collar_length_rotation, CType(resources.GetObject("btn_collar_length_rotation.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx1.Controls.Add(Me.RibbonClientPanel1)
        Me.PanelEx1.Controls.Add(Me.OutsidePanel)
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
        'RibbonClientPanel1
        '
        resources.ApplyResources(Me.RibbonClientPanel1, "RibbonClientPanel1")
        Me.RibbonClientPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.RibbonClientPanel1.Controls.Add(Me.RibbonPanel1)
        Me.RibbonClientPanel1.Name = "RibbonClientPanel1"
        Me.RibbonClientPanel1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.RibbonClientPanel1.Style.BackColorGradientAngle = 90
        Me.RibbonClientPanel1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.RibbonClientPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.RibbonClientPanel1.Style.BorderBottomWidth = 1
        Me.RibbonClientPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.RibbonClientPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.RibbonClientPanel1.Style.BorderLeftWidth = 1
        Me.RibbonClientPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.RibbonClientPanel1.Style.BorderRightWidth = 1
        Me.RibbonClientPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.RibbonClientPanel1.Style.BorderTopWidth = 1
        Me.RibbonClientPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.RibbonClientPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.RibbonClientPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonClientPanel1, CType(resources.GetObject("RibbonClientPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonPanel1
        '
        resources.ApplyResources(Me.RibbonPanel1, "RibbonPanel1")
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar6)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar5)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar1)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar2)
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
        Me.RibbonBar6.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar6, CType(resources.GetObject("RibbonBar6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar6.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar6.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        Me.RibbonBar5.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar5, CType(resources.GetObject("RibbonBar5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.RibbonBar5.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar5.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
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
        'OutsidePanel
        '
        resources.ApplyResources(Me.OutsidePanel, "OutsidePanel")
        Me.OutsidePanel.CanvasColor = System.Drawing.Color.Transparent
        Me.OutsidePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.OutsidePanel.Controls.Add(Me.ExpandableSplitter3)
        Me.OutsidePanel.Controls.Add(Me.PanelEx2)
        Me.OutsidePanel.Controls.Add(Me.RightPanel)
        Me.OutsidePanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.OutsidePanel.Name = "OutsidePanel"
        Me.OutsidePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.OutsidePanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.OutsidePanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.OutsidePanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.OutsidePanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.OutsidePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.OutsidePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.OutsidePanel.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.OutsidePanel, CType(resources.GetObject("OutsidePanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ExpandableSplitter3
        '
        resources.ApplyResources(Me.ExpandableSplitter3, "ExpandableSplitter3")
        Me.ExpandableSplitter3.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter3.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter3.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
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
        Me.ExpandableSplitter3.Style = DevComponents.DotNetBar.eSplitterStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.ExpandableSplitter3, CType(resources.GetObject("ExpandableSplitter3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ExpandableSplitter3.TabStop = False
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx2.Controls.Add(Me.GroupPanel3)
        Me.PanelEx2.Controls.Add(Me.GroupPanel2)
        Me.PanelEx2.Controls.Add(Me.GroupPanel1)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx2, CType(resources.GetObject("PanelEx2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GroupPanel3
        '
        resources.ApplyResources(Me.GroupPanel3, "GroupPanel3")
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel3.Controls.Add(Me.LabelX6)
        Me.GroupPanel3.Controls.Add(Me.cbo_charge_position)
        Me.GroupPanel3.Controls.Add(Me.LabelX3)
        Me.GroupPanel3.Controls.Add(Me.cbo_copy_charges)
        Me.GroupPanel3.Controls.Add(Me.NewRingSetTextbox)
        Me.GroupPanel3.Controls.Add(Me.LabelX5)
        Me.GroupPanel3.Controls.Add(Me.NewScenarioTextbox)
        Me.GroupPanel3.Controls.Add(Me.LabelX4)
        Me.GroupPanel3.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel3.DrawTitleBox = False
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel3.Style.BackColor2 = System.Drawing.Color.Transparent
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
        Me.GroupPanel3.Style.CornerDiameter = 4
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel3, CType(resources.GetObject("GroupPanel3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX6, CType(resources.GetObject("LabelX6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'cbo_charge_position
        '
        resources.ApplyResources(Me.cbo_charge_position, "cbo_charge_position")
        Me.cbo_charge_position.DisplayMember = "Text"
        Me.cbo_charge_position.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_charge_position.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_charge_position.DropDownWidth = 180
        Me.cbo_charge_position.ExcludedEnums = Nothing
        Me.cbo_charge_position.FormattingEnabled = True
        Me.cbo_charge_position.Name = "cbo_charge_position"
        Me.cbo_charge_position.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.cbo_charge_position, CType(resources.GetObject("cbo_charge_position.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX3, CType(resources.GetObject("LabelX3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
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
        Me.cbo_copy_charges.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.cbo_copy_charges, CType(resources.GetObject("cbo_copy_charges.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX5, CType(resources.GetObject("LabelX5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX4, CType(resources.GetObject("LabelX4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GroupPanel2
        '
        resources.ApplyResources(Me.GroupPanel2, "GroupPanel2")
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.ComboBoxExStope)
        Me.GroupPanel2.Controls.Add(Me.LabelX2)
        Me.GroupPanel2.Controls.Add(Me.ComboBoxExScenario)
        Me.GroupPanel2.Controls.Add(Me.LabelX1)
        Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.Style.BackColor2 = System.Drawing.Color.Transparent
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
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel2, CType(resources.GetObject("GroupPanel2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX2, CType(resources.GetObject("LabelX2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.BackColor = System.Drawing.Color.Transparent
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX1, CType(resources.GetObject("LabelX1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.SurveyedHolesManualImportGrid1)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel1, CType(resources.GetObject("GroupPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SurveyedHolesManualImportGrid1
        '
        resources.ApplyResources(Me.SurveyedHolesManualImportGrid1, "SurveyedHolesManualImportGrid1")
        Me.SurveyedHolesManualImportGrid1.AngluarConverter = Nothing
        Me.SurveyedHolesManualImportGrid1.IsProjectMetric = True
        Me.SurveyedHolesManualImportGrid1.Name = "SurveyedHolesManualImportGrid1"
        Me.SuperTooltip1.SetSuperTooltip(Me.SurveyedHolesManualImportGrid1, CType(resources.GetObject("SurveyedHolesManualImportGrid1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RightPanel
        '
        resources.ApplyResources(Me.RightPanel, "RightPanel")
        Me.RightPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.RightPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.RightPanel.Controls.Add(Me.GroupPanel4)
        Me.RightPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.RightPanel.Name = "RightPanel"
        Me.RightPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.RightPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.RightPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.RightPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.RightPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.RightPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.RightPanel.Style.BorderWidth = 0
        Me.RightPanel.Style.CornerDiameter = 0
        Me.RightPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.RightPanel.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.RightPanel, CType(resources.GetObject("RightPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GroupPanel4
        '
        resources.ApplyResources(Me.GroupPanel4, "GroupPanel4")
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel4.Controls.Add(Me.ExpandableSplitter1)
        Me.GroupPanel4.Controls.Add(Me.SuperTabControl1)
        Me.GroupPanel4.Controls.Add(Me.ProjectTreeControl)
        Me.GroupPanel4.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel4.DrawTitleBox = False
        Me.GroupPanel4.Name = "GroupPanel4"
        Me.GroupPanel4.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel4.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 4
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel4, CType(resources.GetObject("GroupPanel4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ExpandableSplitter1
        '
        resources.ApplyResources(Me.ExpandableSplitter1, "ExpandableSplitter1")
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
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.ExpandableSplitter1, CType(resources.GetObject("ExpandableSplitter1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ExpandableSplitter1.TabStop = False
        '
        'SuperTabControl1
        '
        resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
        Me.SuperTabControl1.ControlBox.Category = resources.GetString("SuperTabControl1.ControlBox.Category")
        Me.SuperTabControl1.ControlBox.CloseBox.Category = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Category")
        Me.SuperTabControl1.ControlBox.CloseBox.CommandParameter = resources.GetObject("SuperTabControl1.ControlBox.CloseBox.CommandParameter")
        Me.SuperTabControl1.ControlBox.CloseBox.Description = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Description")
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        Me.SuperTabControl1.ControlBox.CloseBox.Tag = resources.GetObject("SuperTabControl1.ControlBox.CloseBox.Tag")
        Me.SuperTabControl1.ControlBox.CloseBox.Text = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Text")
        Me.SuperTabControl1.ControlBox.CloseBox.Tooltip = resources.GetString("SuperTabControl1.ControlBox.CloseBox.Tooltip")
        Me.SuperTabControl1.ControlBox.CommandParameter = resources.GetObject("SuperTabControl1.ControlBox.CommandParameter")
        Me.SuperTabControl1.ControlBox.Description = resources.GetString("SuperTabControl1.ControlBox.Description")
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
        Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControl1, CType(resources.GetObject("SuperTabControl1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.SuperTabControl1.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Bottom
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.HoleLayout, Me.CadView})
        '
        'SuperTabControlPanel2
        '
        resources.ApplyResources(Me.SuperTabControlPanel2, "SuperTabControlPanel2")
        Me.SuperTabControlPanel2.Controls.Add(Me.HoleLayoutControl1)
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        Me.SuperTooltip1.SetSuperTooltip(Me.SuperTabControlPanel2, CType(resources.GetObject("SuperTabControlPanel2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.SuperTabControlPanel2.TabItem = Me.HoleLayout
        '
        'HoleLayoutControl1
        '
        resources.ApplyResources(Me.HoleLayoutControl1, "HoleLayoutControl1")
        LineStyle1.Color = System.Drawing.Color.LightGray
        LineStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle1.Thickness = 1.0!
        LineStyle2.Color = System.Drawing.Color.LightGray
        LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle2.Thickness = 1.0!
        AdjacentRingsDisplaySettings1.AdjacentRingsHoleStyle = LineStyle2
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
        Me.HoleLayoutControl1.DrillingRangeSelected = False
        Me.HoleLayoutControl1.DrillMastColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.EnableContextMenus = True
        Me.HoleLayoutControl1.HoleCollarPivotLineColor = System.Drawing.Color.DarkGray
        Me.HoleLayoutControl1.HoleCollarPivotLineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.HoleLayoutControl1.HoleColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.HoleLineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.HoleLayoutControl1.HoleScale = 1.0!
        Me.HoleLayoutControl1.IgnoreMeshTransparency = False
        Me.HoleLayoutControl1.Legend = Nothing
        Me.HoleLayoutControl1.LightTableRingsAhead = 0
        Me.HoleLayoutControl1.LightTableRingsAheadCharges = 0
        LineStyle3.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        LineStyle3.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle3.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsAheadChargesLineStyle = LineStyle3
        LineStyle4.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        LineStyle4.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle4.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsAheadLineStyle = LineStyle4
        Me.HoleLayoutControl1.LightTableRingsBehind = 0
        Me.HoleLayoutControl1.LightTableRingsBehindCharges = 0
        LineStyle5.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer))
        LineStyle5.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle5.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsBehindChargesLineStyle = LineStyle5
        LineStyle6.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer))
        LineStyle6.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle6.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsBehindLineStyle = LineStyle6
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
        Me.HoleLayoutControl1.SelectionMode = HoleLayoutControl.SelectionType.Holes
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
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.abortButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.abortButton.Name = "abortButton"
        Me.abortButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.abortButton, CType(resources.GetObject("abortButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.SuperTooltip1.SetSuperTooltip(Me.okButton, CType(resources.GetObject("okButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SurveyedHoles_ManualImportForm2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.DoubleBuffered = True
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SurveyedHoles_ManualImportForm2"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.RibbonClientPanel1.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        Me.OutsidePanel.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.GroupPanel3.ResumeLayout(False)
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.RightPanel.ResumeLayout(False)
        Me.GroupPanel4.ResumeLayout(False)
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.SuperTabControlPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
