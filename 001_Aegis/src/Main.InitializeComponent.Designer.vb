Imports DevComponents.DotNetBar

Partial Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' The main window, created by the start with the program's global settings.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings)
        ' The settings fields come first: handlers joined with Handles run while InitializeComponent sets the
        ' controls' values (the sliders').
        myGlobalSettings = globalSettings
        myu = globalSettings
        _globalSettings = globalSettings
        _settings = globalSettings
        _local_settings = globalSettings
        InitializeComponent()
        ' The analyzer options' changes reach the window through Invoke, which needs its handle.
        CreateHandle()
        Me.GlobalSettings = globalSettings
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Ribbon1 = New DevComponents.DotNetBar.RibbonControl()
        Me.HelpRibbonTab = New DevComponents.DotNetBar.RibbonPanel()
        Me.ApplicationRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ApplicationButton1 = New DevComponents.DotNetBar.Office2007StartButton()
        Me.ApplicationMenu1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.newProjectMainMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.openProjectMainMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.CloseProjectMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.saveProjectMainMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.saveProjectAsMainMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.MainMenuItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.RecentDocumentsContainer = New DevComponents.DotNetBar.GalleryContainer()
        Me.RecentDocumentHeader = New DevComponents.DotNetBar.LabelItem()
        Me.HelpRibbonTabItem = New DevComponents.DotNetBar.RibbonTabItem()
        Me.StyleManager1 = New DevComponents.DotNetBar.StyleManager(Me.components)
        Me.Shourtcut1 = New DevComponents.DotNetBar.ButtonItem()
        Me.Shortcut2 = New DevComponents.DotNetBar.ButtonItem()
        Me.SaveAllSettingsMainMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.AegisSettingsChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.PrintButton = New DevComponents.DotNetBar.ButtonItem()
        Me.WireframesRibbonTab = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonChunk10 = New DevComponents.DotNetBar.RibbonBar()
        Me.WireframesRibbonTabItem = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonChunk11 = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonChunk5 = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonChunk5Container = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_ore_database = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer8 = New DevComponents.DotNetBar.ItemContainer()
        Me.Label3 = New DevComponents.DotNetBar.LabelItem()
        Me.ActiveHostRockComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.btn_host_database = New DevComponents.DotNetBar.ButtonItem()
        Me.Label2 = New DevComponents.DotNetBar.LabelItem()
        Me.RibbonChunk13 = New DevComponents.DotNetBar.RibbonBar()
        Me.PopupHeading3 = New DevComponents.DotNetBar.LabelItem()
        Me.MainMenuItem2_Popup = New DevComponents.DotNetBar.ItemContainer()
        Me.AppMenu_Send_EmailMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.EmailProjectAndTemplatesMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportAllTemplatesMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ViewRibbonTab = New DevComponents.DotNetBar.RibbonPanel()
        Me.ViewRibbonTabItem = New DevComponents.DotNetBar.RibbonTabItem()
        Me.ThreeDOrPlanViewRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer5 = New DevComponents.DotNetBar.ItemContainer()
        Me.Display3DViewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DisplayPlanViewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DisplayRingOrLongSectionRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer6 = New DevComponents.DotNetBar.ItemContainer()
        Me.DisplayRingSectionViewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DisplayLongSectionViewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ViewTablesRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer9 = New DevComponents.DotNetBar.ItemContainer()
        Me.DisplayStopeGridViewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DisplayRingGridViewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DefaultViewsRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer10 = New DevComponents.DotNetBar.ItemContainer()
        Me.DefaultViewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DefaultView1Button = New DevComponents.DotNetBar.ButtonItem()
        Me.DefaultView2Button = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer15 = New DevComponents.DotNetBar.ItemContainer()
        Me.createRingSetButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CreatePillarRingSet = New DevComponents.DotNetBar.ButtonItem()
        Me.CreateRingsetByFileFormatMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.CreateRingsetByPolygonModeMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ActiveOreComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.RibbonChunk12 = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer7 = New DevComponents.DotNetBar.ItemContainer()
        Me.deleteRingSetButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BatchRenameRingsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LockRingSet_Button = New DevComponents.DotNetBar.ButtonItem()
        Me.ringSetToolsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DeleteActiveRingSetMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.DeleteMultipleRingsMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_active_drill = New DevComponents.DotNetBar.ButtonItem()
        Me.exportRingSetToIREDESButton = New DevComponents.DotNetBar.ButtonItem()
        Me.moveRingsMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.changeHoleDiametersMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.changeExplosiveTypeMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.appendRingsMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ringRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_add_drill_to_database = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_rotation_convention = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_dump_convention = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_bit_diameters = New DevComponents.DotNetBar.ButtonItem()
        Me.RockDataManagementButton = New DevComponents.DotNetBar.ButtonItem()
        Me.HostRockDataManagementButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ExplosiveManagementRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ExplosiveDataManagementButton = New DevComponents.DotNetBar.ButtonItem()
        Me.PrimerDatamanagementButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DetonatorDatamanagementButton = New DevComponents.DotNetBar.ButtonItem()
        Me.PrintPreviewMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.CopyToClipboardMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.BackupSettingsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RestoreSettingsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DeleteUserSettingsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ContactRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.emailButton = New DevComponents.DotNetBar.ButtonItem()
        Me.visitUsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AegisHelpRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.aboutButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ReleaseNotesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.helpTopicsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DotNetBarManager1 = New CalteNor.DockMainManager(Me.components)
        Me.DockSite4 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite1 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite2 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite3 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite5 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite6 = New DevComponents.DotNetBar.DockSite()
        Me.SurveyedInfo_UndrilledHolesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SurveyedInfo_ImportedFilesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ShowPlannedHoleOverlayButton = New DevComponents.DotNetBar.ButtonItem()
        Me.PlannedHoleOverlaySettings = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer32 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer33 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_priming_point_grid_view = New DevComponents.DotNetBar.ButtonItem()
        Me.bi_split_ring_plane = New DevComponents.DotNetBar.ButtonItem()
        Me.bi_split_single_plane = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.VerticalPlaneButton = New DevComponents.DotNetBar.ButtonItem()
        Me.HorizontalPlaneButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.ribbon_licensing = New DevComponents.DotNetBar.RibbonTabItem()
        Me.rb_aegis_licensing = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer34 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_borrow_analyzer = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_return_analyzer = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_aegis_license_connection = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_aegis_license_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_connection_diagnostics_form = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_unlock_all = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_licensing_help = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_contact_licensing_support = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.blockModelValueCOmboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.btn_manage_blasts = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_edit_blast_plan_view_timing = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_save_a_copy = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.EmailLogsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.EmailLogsMostRecentButton = New DevComponents.DotNetBar.ButtonItem()
        Me.EmailLogsAllButton = New DevComponents.DotNetBar.ButtonItem()
        Me.OpenLogsDirectoryButton = New DevComponents.DotNetBar.ButtonItem()
        Me.rb_analyzer_license = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_analyzer_license = New DevComponents.DotNetBar.ButtonItem()
        Me.rb_read_only = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_read_only = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_borrow_designer = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer16 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_automatically_on_startup = New DevComponents.DotNetBar.ButtonItem()
        Me.DefaultView4Button = New DevComponents.DotNetBar.ButtonItem()
        Me.RingPlanViewButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CustomViewsRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.CustomViewsComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer11 = New DevComponents.DotNetBar.ItemContainer()
        Me.CustomViewSaveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CustomViewDeleteButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ResourcesRibbonTab = New DevComponents.DotNetBar.RibbonPanel()
        Me.ResourcesRibbonTabItem = New DevComponents.DotNetBar.RibbonTabItem()
        Me.OreFragmentationRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ActiveOreButton = New DevComponents.DotNetBar.ButtonItem()
        Me.OreFragmentationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.OreFragmentationCostButton = New DevComponents.DotNetBar.ButtonItem()
        Me.OreAndHostRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ActiveHostRockButton = New DevComponents.DotNetBar.ButtonItem()
        Me.HostRockFragmentationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.HostRockFragmentationCostButton = New DevComponents.DotNetBar.ButtonItem()
        Me.StopeRibbonTab = New DevComponents.DotNetBar.RibbonPanel()
        Me.StopeRibbonTabItem = New DevComponents.DotNetBar.RibbonTabItem()
        Me.scenarioRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.scenarioComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer14 = New DevComponents.DotNetBar.ItemContainer()
        Me.addScenarioButton = New DevComponents.DotNetBar.ButtonItem()
        Me.cloneScenarioButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ringSetRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ringSetComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.btn_drill_properties = New DevComponents.DotNetBar.ButtonItem()
        Me.addRingSetReportButton = New DevComponents.DotNetBar.ButtonItem()
        Me.Popup4 = New DevComponents.DotNetBar.GalleryContainer()
        Me.ringComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer12 = New DevComponents.DotNetBar.ItemContainer()
        Me.deleteRingButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LightTableButton = New DevComponents.DotNetBar.ButtonItem()
        Me.slotPatternButton = New DevComponents.DotNetBar.ButtonItem()
        Me.batchRenameHolesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_sort_hole_list_cw = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_sort_hole_list_ccw = New DevComponents.DotNetBar.ButtonItem()
        Me.deleteSlotButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LightTableSettingsMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ModifyRings2RibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.editState2Label = New DevComponents.DotNetBar.LabelItem()
        Me.ItemContainer13 = New DevComponents.DotNetBar.ItemContainer()
        Me.slotParameters2Button = New DevComponents.DotNetBar.ButtonItem()
        Me.drillParameters2Button = New DevComponents.DotNetBar.ButtonItem()
        Me.chargeParameters2Button = New DevComponents.DotNetBar.ButtonItem()
        Me.menu_item_auto_redrill = New DevComponents.DotNetBar.ButtonItem()
        Me.menu_item_auto_reload = New DevComponents.DotNetBar.ButtonItem()
        Me.primerParameters2Button = New DevComponents.DotNetBar.ButtonItem()
        Me.SurveyedHolesRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ImportSurveyedHolesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BlockModelRibbonTab = New DevComponents.DotNetBar.RibbonPanel()
        Me.BlockModelRibbonTabItem = New DevComponents.DotNetBar.RibbonTabItem()
        Me.blockModelRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer18 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer19 = New DevComponents.DotNetBar.ItemContainer()
        Me.importBlockModelButton = New DevComponents.DotNetBar.ButtonItem()
        Me.wireframeBlockModelButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer20 = New DevComponents.DotNetBar.ItemContainer()
        Me.bmFieldLabel = New DevComponents.DotNetBar.LabelItem()
        Me.BlockModelEvaluationChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.BlockModelEvaluationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BMEIsosurfaceButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BMEConnectRingsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BMESplitMeshButton = New DevComponents.DotNetBar.ButtonItem()
        Me.BlockModelFieldRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer23 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer24 = New DevComponents.DotNetBar.ItemContainer()
        Me.showGradeFieldButton = New DevComponents.DotNetBar.ButtonItem()
        Me.meshGradeFieldButton = New DevComponents.DotNetBar.ButtonItem()
        Me.showProjectFieldButton = New DevComponents.DotNetBar.ButtonItem()
        Me.projectFieldWhiteSlider = New DevComponents.DotNetBar.SliderItem()
        Me.BlastRibbonTab = New DevComponents.DotNetBar.RibbonPanel()
        Me.BlastRibbonTabItem = New DevComponents.DotNetBar.RibbonTabItem()
        Me.BlastRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ActiveBlastComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer25 = New DevComponents.DotNetBar.ItemContainer()
        Me.Blast_AddNewBlastButton = New DevComponents.DotNetBar.ButtonItem()
        Me.Blast_EditActiveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.Blast_DeleteActiveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.Blast_ChangeColorActiveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.Blast_AddReportActiveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.Popup9 = New DevComponents.DotNetBar.GalleryContainer()
        Me.breakCavityRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.tab_analyzer = New DevComponents.DotNetBar.RibbonPanel()
        Me.AnalyzerTabItem = New DevComponents.DotNetBar.RibbonTabItem()
        Me.CostModelManagerRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_cost_model_manager = New DevComponents.DotNetBar.ButtonItem()
        Me.fieldRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer29 = New DevComponents.DotNetBar.ItemContainer()
        Me.ItemContainer30 = New DevComponents.DotNetBar.ItemContainer()
        Me.cbo_analyzer_active_blast = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer31 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_analyzer_advanced_isosurface = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_create_field = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_delete_field = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_mesh_field = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_view_field = New DevComponents.DotNetBar.ButtonItem()
        Me.AttenuationCalculatorsRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.btn_break_workbook = New DevComponents.DotNetBar.ButtonItem()
        Me.DataManagementRibbonTab = New DevComponents.DotNetBar.RibbonPanel()
        Me.DataManagementRibbonTabItem = New DevComponents.DotNetBar.RibbonTabItem()
        Me.MineManagementRibbonChunk = New DevComponents.DotNetBar.RibbonBar()
        Me.MineDatabaseButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DrillRigDataManagementButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DockSite7 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite8 = New DevComponents.DotNetBar.DockSite()
        Me.SaveToDesktopMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.SaveToMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.SendtoMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.DisplayBackupFolderMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.ProjectTreePanelDock = New DevComponents.DotNetBar.PanelDockContainer()
        Me.ProjectDockableWindow = New DevComponents.DotNetBar.DockContainerItem()
        Me.ProjectTreeControl = New ProjectTree.ProjectTreeControl()
        Me.DockSite9 = New DevComponents.DotNetBar.DockSite()
        Me.CadViewport = New UU_CAD.CADViewportControl()
        Me.DockContainerItem1 = New DevComponents.DotNetBar.DockContainerItem()
        Me.ToggleTransparencyButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ExtrudeButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ExtrudeAlongReferenceLineMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.VerticalPlaneExtrudeMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.DeleteWireframesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.WireframeColorButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ApproximationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.driftApproximationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_voxelize = New DevComponents.DotNetBar.ButtonItem()
        Me.MeshMergeButton = New DevComponents.DotNetBar.ButtonItem()
        Me.MeshCloseButton = New DevComponents.DotNetBar.ButtonItem()
        Me.MeshSplitButton = New DevComponents.DotNetBar.ButtonItem()
        Me.MeshWeldButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ImportWireframesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportWireframesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.WireframePropertiesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.mi_all_mesh_properties = New DevComponents.DotNetBar.ButtonItem()
        Me.PlaceReferenceLineButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ElevationRefLineMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.TopViewRefLineMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.targetLineButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DrillDirection_FromElevationMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.DrillDirection_FromTopVIewMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.newPolylineButton = New DevComponents.DotNetBar.ButtonItem()
        Me.Polyline_FromElevationMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.Polyline_FromTopViewMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.FromRingsMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.SelectVoidsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SelectOreContactButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SelectStopeOutlineButton = New DevComponents.DotNetBar.ButtonItem()
        Me.QatCustomizeItem1 = New DevComponents.DotNetBar.QatCustomizeItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.FileImportMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ManualImport = New DevComponents.DotNetBar.ButtonItem()
        Me.isoValueMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.bestFitMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer()
        Me.btnApplicationPreferences = New DevComponents.DotNetBar.ButtonItem()
        Me.btnApplicationExit = New DevComponents.DotNetBar.ButtonItem()
        Me.menu_item_auto_reprime = New DevComponents.DotNetBar.ButtonItem()
        Me.FromPolylineProjectedToMeshMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer26 = New DevComponents.DotNetBar.ItemContainer()
        Me.mi_integer_hole_rotation = New DevComponents.DotNetBar.ButtonItem()
        Me.buttonItem31 = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_charge_grid_view = New DevComponents.DotNetBar.ButtonItem()
        Me.cbo_analyzer_active_scenario = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ItemContainer28 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_apply_cost_model = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_remove_cost_model = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_scenario_costs = New DevComponents.DotNetBar.ButtonItem()
        Me.ImportScenariosButton = New DevComponents.DotNetBar.ButtonItem()
        Me.deleteScenarioButton = New DevComponents.DotNetBar.ButtonItem()
        Me.addScenarioReportButton = New DevComponents.DotNetBar.ButtonItem()
        Me.Popup5 = New DevComponents.DotNetBar.GalleryContainer()
        Me.DisplayAdjacentRingsButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AdjacentRingDisplaySettingsMenu = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.Blast_IsosurfaceActiveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.assignMeshToBlastButton = New DevComponents.DotNetBar.ButtonItem()
        Me.deleteBreakCavityButton = New DevComponents.DotNetBar.ButtonItem()
        Me.transparentBreakCavityButton = New DevComponents.DotNetBar.ButtonItem()
        Me.dilutionButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer21 = New DevComponents.DotNetBar.ItemContainer()
        Me.Label1 = New DevComponents.DotNetBar.LabelItem()
        Me.ItemContainer22 = New DevComponents.DotNetBar.ItemContainer()
        Me.legendComboBox = New DevComponents.DotNetBar.ComboBoxItem()
        Me.ClearSelectedLegendButton = New DevComponents.DotNetBar.ButtonItem()
        Me.blockModelOpacitySlider = New DevComponents.DotNetBar.SliderItem()
        Me.btn_bulk_priming = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer17 = New DevComponents.DotNetBar.ItemContainer()
        Me.Ribbon1.SuspendLayout()
        Me.WireframesRibbonTab.SuspendLayout()
        Me.StopeRibbonTab.SuspendLayout()
        Me.BlastRibbonTab.SuspendLayout()
        Me.tab_analyzer.SuspendLayout()
        Me.BlockModelRibbonTab.SuspendLayout()
        Me.ResourcesRibbonTab.SuspendLayout()
        Me.ViewRibbonTab.SuspendLayout()
        Me.DataManagementRibbonTab.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        Me.HelpRibbonTab.SuspendLayout()
        Me.DockSite1.SuspendLayout()
        Me.Bar1.SuspendLayout()
        Me.ProjectTreePanelDock.SuspendLayout()
        Me.SuspendLayout()
        '
        'Ribbon1
        '
        Me.Ribbon1.Controls.Add(Me.HelpRibbonTab)
        Me.Ribbon1.Controls.Add(Me.RibbonPanel1)
        Me.Ribbon1.Controls.Add(Me.DataManagementRibbonTab)
        Me.Ribbon1.Controls.Add(Me.ViewRibbonTab)
        Me.Ribbon1.Controls.Add(Me.ResourcesRibbonTab)
        Me.Ribbon1.Controls.Add(Me.BlockModelRibbonTab)
        Me.Ribbon1.Controls.Add(Me.tab_analyzer)
        Me.Ribbon1.Controls.Add(Me.BlastRibbonTab)
        Me.Ribbon1.Controls.Add(Me.StopeRibbonTab)
        Me.Ribbon1.Controls.Add(Me.WireframesRibbonTab)
        Me.Ribbon1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Ribbon1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ApplicationButton1, Me.Shourtcut1, Me.Shortcut2, Me.WireframesRibbonTabItem, Me.StopeRibbonTabItem, Me.BlastRibbonTabItem, Me.AnalyzerTabItem, Me.BlockModelRibbonTabItem, Me.ResourcesRibbonTabItem, Me.ViewRibbonTabItem, Me.DataManagementRibbonTabItem, Me.ribbon_licensing, Me.HelpRibbonTabItem, Me.QatCustomizeItem1})
        Me.Ribbon1.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.Name = "Ribbon1"
        Me.Ribbon1.Size = New System.Drawing.Size(1280, 154)
        Me.Ribbon1.TabIndex = 0
        '
        'WireframesRibbonTab
        '
        Me.WireframesRibbonTab.Controls.Add(Me.RibbonBar1)
        Me.WireframesRibbonTab.Controls.Add(Me.RibbonChunk13)
        Me.WireframesRibbonTab.Controls.Add(Me.RibbonChunk11)
        Me.WireframesRibbonTab.Controls.Add(Me.RibbonChunk10)
        Me.WireframesRibbonTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WireframesRibbonTab.Name = "WireframesRibbonTab"
        '
        'RibbonChunk10
        '
        Me.RibbonChunk10.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonChunk10.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ImportWireframesButton, Me.ExportWireframesButton, Me.DeleteWireframesButton, Me.WireframePropertiesButton, Me.WireframeColorButton, Me.ToggleTransparencyButton})
        Me.RibbonChunk10.Name = "RibbonChunk10"
        Me.RibbonChunk10.Size = New System.Drawing.Size(969, 100)
        Me.RibbonChunk10.TabIndex = 1
        Me.RibbonChunk10.Text = "Wireframes"
        '
        'RibbonChunk11
        '
        Me.RibbonChunk11.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonChunk11.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SelectVoidsButton, Me.SelectStopeOutlineButton, Me.SelectOreContactButton, Me.ExtrudeButton, Me.MeshMergeButton, Me.MeshCloseButton, Me.MeshSplitButton, Me.MeshWeldButton, Me.ApproximationButton})
        Me.RibbonChunk11.Name = "RibbonChunk11"
        Me.RibbonChunk11.Size = New System.Drawing.Size(1100, 100)
        Me.RibbonChunk11.TabIndex = 2
        Me.RibbonChunk11.Text = "Wireframe Tools"
        '
        'RibbonChunk13
        '
        Me.RibbonChunk13.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonChunk13.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PlaceReferenceLineButton, Me.targetLineButton, Me.newPolylineButton})
        Me.RibbonChunk13.Name = "RibbonChunk13"
        Me.RibbonChunk13.Size = New System.Drawing.Size(464, 100)
        Me.RibbonChunk13.TabIndex = 3
        Me.RibbonChunk13.Text = "Lines"
        '
        'RibbonBar1
        '
        Me.RibbonBar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.VerticalPlaneButton, Me.HorizontalPlaneButton})
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Size = New System.Drawing.Size(310, 100)
        Me.RibbonBar1.TabIndex = 4
        Me.RibbonBar1.Text = "Planes"
        '
        'WireframesRibbonTabItem
        '
        Me.WireframesRibbonTabItem.Name = "WireframesRibbonTabItem"
        Me.WireframesRibbonTabItem.Panel = Me.WireframesRibbonTab
        Me.WireframesRibbonTabItem.Text = "Wireframes"
        '
        'StopeRibbonTab
        '
        Me.StopeRibbonTab.Controls.Add(Me.SurveyedHolesRibbonChunk)
        Me.StopeRibbonTab.Controls.Add(Me.ModifyRings2RibbonChunk)
        Me.StopeRibbonTab.Controls.Add(Me.ringRibbonChunk)
        Me.StopeRibbonTab.Controls.Add(Me.RibbonChunk12)
        Me.StopeRibbonTab.Controls.Add(Me.ringSetRibbonChunk)
        Me.StopeRibbonTab.Controls.Add(Me.scenarioRibbonChunk)
        Me.StopeRibbonTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StopeRibbonTab.Name = "StopeRibbonTab"
        '
        'scenarioRibbonChunk
        '
        Me.scenarioRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.scenarioRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.scenarioComboBox, Me.ItemContainer14, Me.addScenarioReportButton})
        Me.scenarioRibbonChunk.Name = "scenarioRibbonChunk"
        Me.scenarioRibbonChunk.Size = New System.Drawing.Size(524, 100)
        Me.scenarioRibbonChunk.TabIndex = 5
        Me.scenarioRibbonChunk.Text = "Scenario"
        '
        'ringSetRibbonChunk
        '
        Me.ringSetRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.ringSetRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ringSetComboBox, Me.ItemContainer15, Me.addRingSetReportButton})
        Me.ringSetRibbonChunk.Name = "ringSetRibbonChunk"
        Me.ringSetRibbonChunk.Size = New System.Drawing.Size(445, 100)
        Me.ringSetRibbonChunk.TabIndex = 6
        Me.ringSetRibbonChunk.Text = "Ring Set"
        '
        'RibbonChunk12
        '
        Me.RibbonChunk12.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonChunk12.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer7})
        Me.RibbonChunk12.Name = "RibbonChunk12"
        Me.RibbonChunk12.Size = New System.Drawing.Size(443, 100)
        Me.RibbonChunk12.TabIndex = 7
        Me.RibbonChunk12.Text = "Ring Set Tools"
        '
        'ringRibbonChunk
        '
        Me.ringRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.ringRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ringComboBox, Me.ItemContainer12, Me.ItemContainer32})
        Me.ringRibbonChunk.Name = "ringRibbonChunk"
        Me.ringRibbonChunk.Size = New System.Drawing.Size(1089, 100)
        Me.ringRibbonChunk.TabIndex = 8
        Me.ringRibbonChunk.Text = "Ring"
        '
        'ModifyRings2RibbonChunk
        '
        Me.ModifyRings2RibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.ModifyRings2RibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.editState2Label, Me.ItemContainer13, Me.btn_bulk_priming})
        Me.ModifyRings2RibbonChunk.Name = "ModifyRings2RibbonChunk"
        Me.ModifyRings2RibbonChunk.Size = New System.Drawing.Size(845, 100)
        Me.ModifyRings2RibbonChunk.TabIndex = 9
        Me.ModifyRings2RibbonChunk.Text = "Automatic Rules"
        '
        'SurveyedHolesRibbonChunk
        '
        Me.SurveyedHolesRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.SurveyedHolesRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ImportSurveyedHolesButton, Me.ItemContainer33})
        Me.SurveyedHolesRibbonChunk.Name = "SurveyedHolesRibbonChunk"
        Me.SurveyedHolesRibbonChunk.Size = New System.Drawing.Size(516, 100)
        Me.SurveyedHolesRibbonChunk.TabIndex = 10
        Me.SurveyedHolesRibbonChunk.Text = "Surveyed Holes"
        '
        'StopeRibbonTabItem
        '
        Me.StopeRibbonTabItem.Name = "StopeRibbonTabItem"
        Me.StopeRibbonTabItem.Panel = Me.StopeRibbonTab
        Me.StopeRibbonTabItem.Text = "Stope"
        '
        'BlastRibbonTab
        '
        Me.BlastRibbonTab.Controls.Add(Me.breakCavityRibbonChunk)
        Me.BlastRibbonTab.Controls.Add(Me.BlastRibbonChunk)
        Me.BlastRibbonTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlastRibbonTab.Name = "BlastRibbonTab"
        '
        'BlastRibbonChunk
        '
        Me.BlastRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.BlastRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ActiveBlastComboBox, Me.ItemContainer25, Me.Blast_AddReportActiveButton, Me.btn_manage_blasts, Me.btn_edit_blast_plan_view_timing})
        Me.BlastRibbonChunk.Name = "BlastRibbonChunk"
        Me.BlastRibbonChunk.Size = New System.Drawing.Size(791, 100)
        Me.BlastRibbonChunk.TabIndex = 11
        Me.BlastRibbonChunk.Text = "Blast"
        '
        'breakCavityRibbonChunk
        '
        Me.breakCavityRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.breakCavityRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1, Me.dilutionButton})
        Me.breakCavityRibbonChunk.Name = "breakCavityRibbonChunk"
        Me.breakCavityRibbonChunk.Size = New System.Drawing.Size(502, 100)
        Me.breakCavityRibbonChunk.TabIndex = 12
        Me.breakCavityRibbonChunk.Text = "Break Cavity"
        '
        'BlastRibbonTabItem
        '
        Me.BlastRibbonTabItem.Name = "BlastRibbonTabItem"
        Me.BlastRibbonTabItem.Panel = Me.BlastRibbonTab
        Me.BlastRibbonTabItem.Text = "Blast"
        '
        'tab_analyzer
        '
        Me.tab_analyzer.Controls.Add(Me.AttenuationCalculatorsRibbonChunk)
        Me.tab_analyzer.Controls.Add(Me.CostModelManagerRibbonChunk)
        Me.tab_analyzer.Controls.Add(Me.fieldRibbonChunk)
        Me.tab_analyzer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_analyzer.Name = "tab_analyzer"
        '
        'fieldRibbonChunk
        '
        Me.fieldRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.fieldRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer29})
        Me.fieldRibbonChunk.Name = "fieldRibbonChunk"
        Me.fieldRibbonChunk.Size = New System.Drawing.Size(875, 100)
        Me.fieldRibbonChunk.TabIndex = 13
        Me.fieldRibbonChunk.Text = "Field"
        '
        'CostModelManagerRibbonChunk
        '
        Me.CostModelManagerRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.CostModelManagerRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_cost_model_manager, Me.cbo_analyzer_active_scenario, Me.ItemContainer28})
        Me.CostModelManagerRibbonChunk.Name = "CostModelManagerRibbonChunk"
        Me.CostModelManagerRibbonChunk.Size = New System.Drawing.Size(813, 100)
        Me.CostModelManagerRibbonChunk.TabIndex = 14
        Me.CostModelManagerRibbonChunk.Text = "Costs"
        '
        'AttenuationCalculatorsRibbonChunk
        '
        Me.AttenuationCalculatorsRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.AttenuationCalculatorsRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_break_workbook})
        Me.AttenuationCalculatorsRibbonChunk.Name = "AttenuationCalculatorsRibbonChunk"
        Me.AttenuationCalculatorsRibbonChunk.Size = New System.Drawing.Size(150, 100)
        Me.AttenuationCalculatorsRibbonChunk.TabIndex = 15
        Me.AttenuationCalculatorsRibbonChunk.Text = "Calculators"
        '
        'AnalyzerTabItem
        '
        Me.AnalyzerTabItem.Name = "AnalyzerTabItem"
        Me.AnalyzerTabItem.Panel = Me.tab_analyzer
        Me.AnalyzerTabItem.Text = "Analyzer"
        '
        'BlockModelRibbonTab
        '
        Me.BlockModelRibbonTab.Controls.Add(Me.BlockModelEvaluationChunk)
        Me.BlockModelRibbonTab.Controls.Add(Me.BlockModelFieldRibbonChunk)
        Me.BlockModelRibbonTab.Controls.Add(Me.blockModelRibbonChunk)
        Me.BlockModelRibbonTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BlockModelRibbonTab.Name = "BlockModelRibbonTab"
        '
        'blockModelRibbonChunk
        '
        Me.blockModelRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.blockModelRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer18, Me.ItemContainer21})
        Me.blockModelRibbonChunk.Name = "blockModelRibbonChunk"
        Me.blockModelRibbonChunk.Size = New System.Drawing.Size(1041, 100)
        Me.blockModelRibbonChunk.TabIndex = 16
        Me.blockModelRibbonChunk.Text = "Block Model"
        '
        'BlockModelFieldRibbonChunk
        '
        Me.BlockModelFieldRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.BlockModelFieldRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer23})
        Me.BlockModelFieldRibbonChunk.Name = "BlockModelFieldRibbonChunk"
        Me.BlockModelFieldRibbonChunk.Size = New System.Drawing.Size(616, 100)
        Me.BlockModelFieldRibbonChunk.TabIndex = 17
        Me.BlockModelFieldRibbonChunk.Text = "Grade Field"
        '
        'BlockModelEvaluationChunk
        '
        Me.BlockModelEvaluationChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.BlockModelEvaluationChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.BlockModelEvaluationButton, Me.BMEIsosurfaceButton, Me.BMEConnectRingsButton, Me.BMESplitMeshButton})
        Me.BlockModelEvaluationChunk.Name = "BlockModelEvaluationChunk"
        Me.BlockModelEvaluationChunk.Size = New System.Drawing.Size(639, 100)
        Me.BlockModelEvaluationChunk.TabIndex = 18
        Me.BlockModelEvaluationChunk.Text = "Block Model Evaluation"
        '
        'BlockModelRibbonTabItem
        '
        Me.BlockModelRibbonTabItem.Name = "BlockModelRibbonTabItem"
        Me.BlockModelRibbonTabItem.Panel = Me.BlockModelRibbonTab
        Me.BlockModelRibbonTabItem.Text = "Block Model"
        '
        'ResourcesRibbonTab
        '
        Me.ResourcesRibbonTab.Controls.Add(Me.OreAndHostRibbonChunk)
        Me.ResourcesRibbonTab.Controls.Add(Me.OreFragmentationRibbonChunk)
        Me.ResourcesRibbonTab.Controls.Add(Me.RibbonChunk5)
        Me.ResourcesRibbonTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResourcesRibbonTab.Name = "ResourcesRibbonTab"
        '
        'RibbonChunk5
        '
        Me.RibbonChunk5.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonChunk5.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.RibbonChunk5Container})
        Me.RibbonChunk5.Name = "RibbonChunk5"
        Me.RibbonChunk5.Size = New System.Drawing.Size(708, 100)
        Me.RibbonChunk5.TabIndex = 19
        Me.RibbonChunk5.Text = "Active Ore and Host Rock"
        '
        'OreFragmentationRibbonChunk
        '
        Me.OreFragmentationRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.OreFragmentationRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ActiveOreButton, Me.OreFragmentationButton, Me.OreFragmentationCostButton})
        Me.OreFragmentationRibbonChunk.Name = "OreFragmentationRibbonChunk"
        Me.OreFragmentationRibbonChunk.Size = New System.Drawing.Size(434, 100)
        Me.OreFragmentationRibbonChunk.TabIndex = 20
        Me.OreFragmentationRibbonChunk.Text = "Ore"
        '
        'OreAndHostRibbonChunk
        '
        Me.OreAndHostRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.OreAndHostRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ActiveHostRockButton, Me.HostRockFragmentationButton, Me.HostRockFragmentationCostButton})
        Me.OreAndHostRibbonChunk.Name = "OreAndHostRibbonChunk"
        Me.OreAndHostRibbonChunk.Size = New System.Drawing.Size(488, 100)
        Me.OreAndHostRibbonChunk.TabIndex = 21
        Me.OreAndHostRibbonChunk.Text = "Host Rock"
        '
        'ResourcesRibbonTabItem
        '
        Me.ResourcesRibbonTabItem.Name = "ResourcesRibbonTabItem"
        Me.ResourcesRibbonTabItem.Panel = Me.ResourcesRibbonTab
        Me.ResourcesRibbonTabItem.Text = "Ore and Host Rock"
        '
        'ViewRibbonTab
        '
        Me.ViewRibbonTab.Controls.Add(Me.CustomViewsRibbonChunk)
        Me.ViewRibbonTab.Controls.Add(Me.DefaultViewsRibbonChunk)
        Me.ViewRibbonTab.Controls.Add(Me.ViewTablesRibbonChunk)
        Me.ViewRibbonTab.Controls.Add(Me.DisplayRingOrLongSectionRibbonChunk)
        Me.ViewRibbonTab.Controls.Add(Me.ThreeDOrPlanViewRibbonChunk)
        Me.ViewRibbonTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ViewRibbonTab.Name = "ViewRibbonTab"
        '
        'ThreeDOrPlanViewRibbonChunk
        '
        Me.ThreeDOrPlanViewRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.ThreeDOrPlanViewRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer5})
        Me.ThreeDOrPlanViewRibbonChunk.Name = "ThreeDOrPlanViewRibbonChunk"
        Me.ThreeDOrPlanViewRibbonChunk.Size = New System.Drawing.Size(184, 100)
        Me.ThreeDOrPlanViewRibbonChunk.TabIndex = 22
        Me.ThreeDOrPlanViewRibbonChunk.Text = "3D and Plan"
        '
        'DisplayRingOrLongSectionRibbonChunk
        '
        Me.DisplayRingOrLongSectionRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.DisplayRingOrLongSectionRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer6})
        Me.DisplayRingOrLongSectionRibbonChunk.Name = "DisplayRingOrLongSectionRibbonChunk"
        Me.DisplayRingOrLongSectionRibbonChunk.Size = New System.Drawing.Size(346, 100)
        Me.DisplayRingOrLongSectionRibbonChunk.TabIndex = 23
        Me.DisplayRingOrLongSectionRibbonChunk.Text = "Sections"
        '
        'ViewTablesRibbonChunk
        '
        Me.ViewTablesRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.ViewTablesRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer9, Me.ItemContainer26})
        Me.ViewTablesRibbonChunk.Name = "ViewTablesRibbonChunk"
        Me.ViewTablesRibbonChunk.Size = New System.Drawing.Size(550, 100)
        Me.ViewTablesRibbonChunk.TabIndex = 24
        Me.ViewTablesRibbonChunk.Text = "Tables"
        '
        'DefaultViewsRibbonChunk
        '
        Me.DefaultViewsRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.DefaultViewsRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer10})
        Me.DefaultViewsRibbonChunk.Name = "DefaultViewsRibbonChunk"
        Me.DefaultViewsRibbonChunk.Size = New System.Drawing.Size(358, 100)
        Me.DefaultViewsRibbonChunk.TabIndex = 25
        Me.DefaultViewsRibbonChunk.Text = "Default Views"
        '
        'CustomViewsRibbonChunk
        '
        Me.CustomViewsRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.CustomViewsRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CustomViewsComboBox, Me.ItemContainer11})
        Me.CustomViewsRibbonChunk.Name = "CustomViewsRibbonChunk"
        Me.CustomViewsRibbonChunk.Size = New System.Drawing.Size(286, 100)
        Me.CustomViewsRibbonChunk.TabIndex = 26
        Me.CustomViewsRibbonChunk.Text = "Custom Viewports"
        '
        'ViewRibbonTabItem
        '
        Me.ViewRibbonTabItem.Name = "ViewRibbonTabItem"
        Me.ViewRibbonTabItem.Panel = Me.ViewRibbonTab
        Me.ViewRibbonTabItem.Text = "View"
        '
        'DataManagementRibbonTab
        '
        Me.DataManagementRibbonTab.Controls.Add(Me.ExplosiveManagementRibbonChunk)
        Me.DataManagementRibbonTab.Controls.Add(Me.MineManagementRibbonChunk)
        Me.DataManagementRibbonTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataManagementRibbonTab.Name = "DataManagementRibbonTab"
        '
        'MineManagementRibbonChunk
        '
        Me.MineManagementRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.MineManagementRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MineDatabaseButton, Me.DrillRigDataManagementButton, Me.RockDataManagementButton, Me.HostRockDataManagementButton})
        Me.MineManagementRibbonChunk.Name = "MineManagementRibbonChunk"
        Me.MineManagementRibbonChunk.Size = New System.Drawing.Size(342, 100)
        Me.MineManagementRibbonChunk.TabIndex = 27
        Me.MineManagementRibbonChunk.Text = "Mine"
        '
        'ExplosiveManagementRibbonChunk
        '
        Me.ExplosiveManagementRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.ExplosiveManagementRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ExplosiveDataManagementButton, Me.PrimerDatamanagementButton, Me.DetonatorDatamanagementButton})
        Me.ExplosiveManagementRibbonChunk.Name = "ExplosiveManagementRibbonChunk"
        Me.ExplosiveManagementRibbonChunk.Size = New System.Drawing.Size(299, 100)
        Me.ExplosiveManagementRibbonChunk.TabIndex = 28
        Me.ExplosiveManagementRibbonChunk.Text = "Explosives"
        '
        'DataManagementRibbonTabItem
        '
        Me.DataManagementRibbonTabItem.Name = "DataManagementRibbonTabItem"
        Me.DataManagementRibbonTabItem.Panel = Me.DataManagementRibbonTab
        Me.DataManagementRibbonTabItem.Text = "Data Management"
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.Controls.Add(Me.rb_read_only)
        Me.RibbonPanel1.Controls.Add(Me.rb_analyzer_license)
        Me.RibbonPanel1.Controls.Add(Me.rb_aegis_licensing)
        Me.RibbonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel1.Name = "RibbonPanel1"
        '
        'rb_aegis_licensing
        '
        Me.rb_aegis_licensing.Dock = System.Windows.Forms.DockStyle.Left
        Me.rb_aegis_licensing.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_aegis_license_connection, Me.ItemContainer34, Me.btn_aegis_license_settings, Me.btn_connection_diagnostics_form, Me.btn_licensing_help, Me.btn_contact_licensing_support})
        Me.rb_aegis_licensing.Name = "rb_aegis_licensing"
        Me.rb_aegis_licensing.Size = New System.Drawing.Size(1000, 100)
        Me.rb_aegis_licensing.TabIndex = 29
        Me.rb_aegis_licensing.Text = "Licensing"
        '
        'rb_analyzer_license
        '
        Me.rb_analyzer_license.Dock = System.Windows.Forms.DockStyle.Left
        Me.rb_analyzer_license.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_analyzer_license})
        Me.rb_analyzer_license.Name = "rb_analyzer_license"
        Me.rb_analyzer_license.Size = New System.Drawing.Size(168, 100)
        Me.rb_analyzer_license.TabIndex = 30
        Me.rb_analyzer_license.Text = "Analyzer"
        '
        'rb_read_only
        '
        Me.rb_read_only.Dock = System.Windows.Forms.DockStyle.Left
        Me.rb_read_only.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_read_only, Me.ItemContainer16})
        Me.rb_read_only.Name = "rb_read_only"
        Me.rb_read_only.Size = New System.Drawing.Size(452, 100)
        Me.rb_read_only.TabIndex = 31
        Me.rb_read_only.Text = "Mode"
        '
        'ribbon_licensing
        '
        Me.ribbon_licensing.Name = "ribbon_licensing"
        Me.ribbon_licensing.Panel = Me.RibbonPanel1
        Me.ribbon_licensing.Text = "Licensing"
        '
        'HelpRibbonTab
        '
        Me.HelpRibbonTab.Controls.Add(Me.AegisHelpRibbonChunk)
        Me.HelpRibbonTab.Controls.Add(Me.ContactRibbonChunk)
        Me.HelpRibbonTab.Controls.Add(Me.AegisSettingsChunk)
        Me.HelpRibbonTab.Controls.Add(Me.ApplicationRibbonChunk)
        Me.HelpRibbonTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpRibbonTab.Name = "HelpRibbonTab"
        '
        'ApplicationRibbonChunk
        '
        Me.ApplicationRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.ApplicationRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintButton})
        Me.ApplicationRibbonChunk.Name = "ApplicationRibbonChunk"
        Me.ApplicationRibbonChunk.Size = New System.Drawing.Size(93, 100)
        Me.ApplicationRibbonChunk.TabIndex = 32
        Me.ApplicationRibbonChunk.Text = "Application"
        '
        'AegisSettingsChunk
        '
        Me.AegisSettingsChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.AegisSettingsChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.BackupSettingsButton, Me.RestoreSettingsButton, Me.DeleteUserSettingsButton})
        Me.AegisSettingsChunk.Name = "AegisSettingsChunk"
        Me.AegisSettingsChunk.Size = New System.Drawing.Size(570, 100)
        Me.AegisSettingsChunk.TabIndex = 33
        Me.AegisSettingsChunk.Text = "Settings"
        '
        'ContactRibbonChunk
        '
        Me.ContactRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.ContactRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.emailButton, Me.visitUsButton, Me.EmailLogsButton})
        Me.ContactRibbonChunk.Name = "ContactRibbonChunk"
        Me.ContactRibbonChunk.Size = New System.Drawing.Size(273, 100)
        Me.ContactRibbonChunk.TabIndex = 34
        Me.ContactRibbonChunk.Text = "Contact"
        '
        'AegisHelpRibbonChunk
        '
        Me.AegisHelpRibbonChunk.Dock = System.Windows.Forms.DockStyle.Left
        Me.AegisHelpRibbonChunk.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.helpTopicsButton, Me.ReleaseNotesButton, Me.aboutButton})
        Me.AegisHelpRibbonChunk.Name = "AegisHelpRibbonChunk"
        Me.AegisHelpRibbonChunk.Size = New System.Drawing.Size(317, 100)
        Me.AegisHelpRibbonChunk.TabIndex = 35
        Me.AegisHelpRibbonChunk.Text = "Help"
        '
        'HelpRibbonTabItem
        '
        Me.HelpRibbonTabItem.Name = "HelpRibbonTabItem"
        Me.HelpRibbonTabItem.Panel = Me.HelpRibbonTab
        Me.HelpRibbonTabItem.Text = "Help"
        '
        'ApplicationButton1
        '
        Me.ApplicationButton1.AutoExpandOnClick = True
        Me.ApplicationButton1.Name = "ApplicationButton1"
        Me.ApplicationButton1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ApplicationMenu1})
        Me.ApplicationButton1.Text = "&File"
        '
        'ApplicationMenu1
        '
        Me.ApplicationMenu1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ApplicationMenu1.Name = "ApplicationMenu1"
        Me.ApplicationMenu1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2, Me.ItemContainer4})
        '
        'ItemContainer2
        '
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer3, Me.RecentDocumentsContainer})
        '
        'ItemContainer3
        '
        Me.ItemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.newProjectMainMenuItem, Me.openProjectMainMenuItem, Me.CloseProjectMenuItem, Me.saveProjectMainMenuItem, Me.saveProjectAsMainMenuItem, Me.btn_save_a_copy, Me.MainMenuItem2, Me.SaveAllSettingsMainMenuItem})
        '
        'newProjectMainMenuItem
        '
        Me.newProjectMainMenuItem.Name = "newProjectMainMenuItem"
        Me.newProjectMainMenuItem.Text = "&New Project"
        '
        'openProjectMainMenuItem
        '
        Me.openProjectMainMenuItem.Name = "openProjectMainMenuItem"
        Me.openProjectMainMenuItem.Text = "&Open Project"
        '
        'CloseProjectMenuItem
        '
        Me.CloseProjectMenuItem.Name = "CloseProjectMenuItem"
        Me.CloseProjectMenuItem.Text = "&Close Project"
        '
        'saveProjectMainMenuItem
        '
        Me.saveProjectMainMenuItem.Name = "saveProjectMainMenuItem"
        Me.saveProjectMainMenuItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlS)
        Me.saveProjectMainMenuItem.Text = "&Save Project"
        '
        'saveProjectAsMainMenuItem
        '
        Me.saveProjectAsMainMenuItem.Name = "saveProjectAsMainMenuItem"
        Me.saveProjectAsMainMenuItem.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlShiftS)
        Me.saveProjectAsMainMenuItem.Text = "Save Project &As"
        '
        'MainMenuItem2
        '
        Me.MainMenuItem2.Name = "MainMenuItem2"
        Me.MainMenuItem2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MainMenuItem2_Popup})
        Me.MainMenuItem2.Text = "S&end"
        '
        'RecentDocumentsContainer
        '
        Me.RecentDocumentsContainer.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.RecentDocumentsContainer.Name = "RecentDocumentsContainer"
        Me.RecentDocumentsContainer.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.RecentDocumentHeader})
        '
        'RecentDocumentHeader
        '
        Me.RecentDocumentHeader.Name = "RecentDocumentHeader"
        Me.RecentDocumentHeader.Text = "Recent Projects"
        '
        'Shourtcut1
        '
        Me.Shourtcut1.Name = "Shourtcut1"
        Me.Shourtcut1.Text = "Open Project"
        '
        'Shortcut2
        '
        Me.Shortcut2.Name = "Shortcut2"
        Me.Shortcut2.Text = "Save Project"
        '
        'SaveAllSettingsMainMenuItem
        '
        Me.SaveAllSettingsMainMenuItem.Name = "SaveAllSettingsMainMenuItem"
        Me.SaveAllSettingsMainMenuItem.Text = "Save Settings as &Default"
        '
        'PrintButton
        '
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.SplitButton = True
        Me.PrintButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintPreviewMenuItem, Me.CopyToClipboardMenuItem})
        Me.PrintButton.Text = "Print"
        '
        'RibbonChunk5Container
        '
        Me.RibbonChunk5Container.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.RibbonChunk5Container.Name = "RibbonChunk5Container"
        Me.RibbonChunk5Container.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer17, Me.ItemContainer8})
        '
        'btn_ore_database
        '
        Me.btn_ore_database.Name = "btn_ore_database"
        Me.btn_ore_database.Text = "Open Ore"
        '
        'ItemContainer8
        '
        Me.ItemContainer8.Name = "ItemContainer8"
        Me.ItemContainer8.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Label3, Me.ActiveHostRockComboBox, Me.btn_host_database})
        '
        'Label3
        '
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Host Rock:"
        '
        'ActiveHostRockComboBox
        '
        Me.ActiveHostRockComboBox.ComboWidth = 150
        Me.ActiveHostRockComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActiveHostRockComboBox.Name = "ActiveHostRockComboBox"
        '
        'btn_host_database
        '
        Me.btn_host_database.Name = "btn_host_database"
        Me.btn_host_database.Text = "Open Host Rock"
        '
        'Label2
        '
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Ore:"
        '
        'PopupHeading3
        '
        Me.PopupHeading3.Name = "PopupHeading3"
        Me.PopupHeading3.Text = "Send a copy of the project"
        '
        'MainMenuItem2_Popup
        '
        Me.MainMenuItem2_Popup.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.MainMenuItem2_Popup.Name = "MainMenuItem2_Popup"
        Me.MainMenuItem2_Popup.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PopupHeading3, Me.AppMenu_Send_EmailMenuItem, Me.EmailProjectAndTemplatesMenuItem, Me.ExportAllTemplatesMenuItem})
        '
        'AppMenu_Send_EmailMenuItem
        '
        Me.AppMenu_Send_EmailMenuItem.Name = "AppMenu_Send_EmailMenuItem"
        Me.AppMenu_Send_EmailMenuItem.Text = "&Email Project"
        '
        'EmailProjectAndTemplatesMenuItem
        '
        Me.EmailProjectAndTemplatesMenuItem.Name = "EmailProjectAndTemplatesMenuItem"
        Me.EmailProjectAndTemplatesMenuItem.Text = "Email Project and &Templates"
        '
        'ExportAllTemplatesMenuItem
        '
        Me.ExportAllTemplatesMenuItem.Name = "ExportAllTemplatesMenuItem"
        Me.ExportAllTemplatesMenuItem.Text = "E&xport All Templates"
        '
        'ItemContainer5
        '
        Me.ItemContainer5.Name = "ItemContainer5"
        Me.ItemContainer5.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Display3DViewButton, Me.DisplayPlanViewButton})
        '
        'Display3DViewButton
        '
        Me.Display3DViewButton.Name = "Display3DViewButton"
        Me.Display3DViewButton.Text = "3D View"
        '
        'DisplayPlanViewButton
        '
        Me.DisplayPlanViewButton.Name = "DisplayPlanViewButton"
        Me.DisplayPlanViewButton.Text = "Plan View"
        '
        'ItemContainer6
        '
        Me.ItemContainer6.Name = "ItemContainer6"
        Me.ItemContainer6.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DisplayRingSectionViewButton, Me.DisplayLongSectionViewButton})
        '
        'DisplayRingSectionViewButton
        '
        Me.DisplayRingSectionViewButton.Name = "DisplayRingSectionViewButton"
        Me.DisplayRingSectionViewButton.Text = "Ring Section View"
        '
        'DisplayLongSectionViewButton
        '
        Me.DisplayLongSectionViewButton.Name = "DisplayLongSectionViewButton"
        Me.DisplayLongSectionViewButton.Text = "Long Section View"
        '
        'ItemContainer9
        '
        Me.ItemContainer9.Name = "ItemContainer9"
        Me.ItemContainer9.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DisplayStopeGridViewButton, Me.DisplayRingGridViewButton})
        '
        'DisplayStopeGridViewButton
        '
        Me.DisplayStopeGridViewButton.Name = "DisplayStopeGridViewButton"
        Me.DisplayStopeGridViewButton.Text = "Stope Table"
        '
        'DisplayRingGridViewButton
        '
        Me.DisplayRingGridViewButton.Name = "DisplayRingGridViewButton"
        Me.DisplayRingGridViewButton.SplitButton = True
        Me.DisplayRingGridViewButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_sort_hole_list_cw, Me.mi_sort_hole_list_ccw})
        Me.DisplayRingGridViewButton.Text = "Hole Table"
        '
        'ItemContainer10
        '
        Me.ItemContainer10.Name = "ItemContainer10"
        Me.ItemContainer10.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DefaultView1Button, Me.DefaultView2Button, Me.DefaultView4Button, Me.DefaultViewButton, Me.RingPlanViewButton})
        '
        'DefaultViewButton
        '
        Me.DefaultViewButton.Name = "DefaultViewButton"
        Me.DefaultViewButton.Text = "View 4"
        '
        'DefaultView1Button
        '
        Me.DefaultView1Button.Name = "DefaultView1Button"
        Me.DefaultView1Button.Text = "View 1"
        '
        'DefaultView2Button
        '
        Me.DefaultView2Button.Name = "DefaultView2Button"
        Me.DefaultView2Button.Text = "View 2"
        '
        'ItemContainer15
        '
        Me.ItemContainer15.Name = "ItemContainer15"
        Me.ItemContainer15.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.createRingSetButton, Me.deleteRingSetButton, Me.LockRingSet_Button})
        '
        'createRingSetButton
        '
        Me.createRingSetButton.Name = "createRingSetButton"
        Me.createRingSetButton.SplitButton = True
        Me.createRingSetButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CreatePillarRingSet, Me.CreateRingsetByFileFormatMenuItem, Me.CreateRingsetByPolygonModeMenuItem})
        Me.createRingSetButton.Text = "New"
        '
        'CreatePillarRingSet
        '
        Me.CreatePillarRingSet.Name = "CreatePillarRingSet"
        Me.CreatePillarRingSet.Text = "Pillar Ring Set"
        '
        'CreateRingsetByFileFormatMenuItem
        '
        Me.CreateRingsetByFileFormatMenuItem.Name = "CreateRingsetByFileFormatMenuItem"
        Me.CreateRingsetByFileFormatMenuItem.Text = "From Drill-Hole File"
        '
        'CreateRingsetByPolygonModeMenuItem
        '
        Me.CreateRingsetByPolygonModeMenuItem.Name = "CreateRingsetByPolygonModeMenuItem"
        Me.CreateRingsetByPolygonModeMenuItem.Text = "From Polygon"
        '
        'ActiveOreComboBox
        '
        Me.ActiveOreComboBox.ComboWidth = 150
        Me.ActiveOreComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActiveOreComboBox.Name = "ActiveOreComboBox"
        '
        'ItemContainer7
        '
        Me.ItemContainer7.Name = "ItemContainer7"
        Me.ItemContainer7.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.BatchRenameRingsButton, Me.ringSetToolsButton, Me.btn_active_drill, Me.exportRingSetToIREDESButton})
        '
        'deleteRingSetButton
        '
        Me.deleteRingSetButton.Name = "deleteRingSetButton"
        Me.deleteRingSetButton.Text = "Delete"
        '
        'BatchRenameRingsButton
        '
        Me.BatchRenameRingsButton.Name = "BatchRenameRingsButton"
        Me.BatchRenameRingsButton.Text = "Rename Rings"
        '
        'LockRingSet_Button
        '
        Me.LockRingSet_Button.Name = "LockRingSet_Button"
        Me.LockRingSet_Button.Text = "Lock"
        '
        'ringSetToolsButton
        '
        Me.ringSetToolsButton.Name = "ringSetToolsButton"
        Me.ringSetToolsButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.appendRingsMenuItem, Me.moveRingsMenuItem, Me.changeHoleDiametersMenuItem, Me.changeExplosiveTypeMenuItem, Me.DeleteMultipleRingsMenuItem, Me.DeleteActiveRingSetMenuItem})
        Me.ringSetToolsButton.Text = "Tools"
        '
        'DeleteActiveRingSetMenuItem
        '
        Me.DeleteActiveRingSetMenuItem.Name = "DeleteActiveRingSetMenuItem"
        Me.DeleteActiveRingSetMenuItem.Text = "Delete Ring Set"
        '
        'DeleteMultipleRingsMenuItem
        '
        Me.DeleteMultipleRingsMenuItem.Name = "DeleteMultipleRingsMenuItem"
        Me.DeleteMultipleRingsMenuItem.Text = "Delete Rings"
        '
        'btn_active_drill
        '
        Me.btn_active_drill.Name = "btn_active_drill"
        Me.btn_active_drill.SplitButton = True
        Me.btn_active_drill.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_drill_properties, Me.btn_add_drill_to_database, Me.btn_rotation_convention, Me.btn_dump_convention, Me.btn_bit_diameters, Me.mi_integer_hole_rotation})
        Me.btn_active_drill.Text = "Drill Rig"
        '
        'exportRingSetToIREDESButton
        '
        Me.exportRingSetToIREDESButton.Name = "exportRingSetToIREDESButton"
        Me.exportRingSetToIREDESButton.Text = "Export IREDES"
        '
        'moveRingsMenuItem
        '
        Me.moveRingsMenuItem.Name = "moveRingsMenuItem"
        Me.moveRingsMenuItem.Text = "Move Rings"
        '
        'changeHoleDiametersMenuItem
        '
        Me.changeHoleDiametersMenuItem.Name = "changeHoleDiametersMenuItem"
        Me.changeHoleDiametersMenuItem.Text = "Change Hole Diameters"
        '
        'changeExplosiveTypeMenuItem
        '
        Me.changeExplosiveTypeMenuItem.Name = "changeExplosiveTypeMenuItem"
        Me.changeExplosiveTypeMenuItem.Text = "Change Explosive Type"
        '
        'appendRingsMenuItem
        '
        Me.appendRingsMenuItem.Name = "appendRingsMenuItem"
        Me.appendRingsMenuItem.Text = "Append Rings"
        '
        'btn_add_drill_to_database
        '
        Me.btn_add_drill_to_database.Name = "btn_add_drill_to_database"
        Me.btn_add_drill_to_database.Text = "Add to Database"
        '
        'btn_rotation_convention
        '
        Me.btn_rotation_convention.Name = "btn_rotation_convention"
        Me.btn_rotation_convention.Text = "Rotation Convention"
        '
        'btn_dump_convention
        '
        Me.btn_dump_convention.Name = "btn_dump_convention"
        Me.btn_dump_convention.Text = "Dump Convention"
        '
        'btn_bit_diameters
        '
        Me.btn_bit_diameters.Name = "btn_bit_diameters"
        Me.btn_bit_diameters.Text = "Bit Diameters"
        '
        'RockDataManagementButton
        '
        Me.RockDataManagementButton.Name = "RockDataManagementButton"
        Me.RockDataManagementButton.Text = "Rocks"
        '
        'HostRockDataManagementButton
        '
        Me.HostRockDataManagementButton.Name = "HostRockDataManagementButton"
        Me.HostRockDataManagementButton.Text = "Host Rocks"
        '
        'ExplosiveDataManagementButton
        '
        Me.ExplosiveDataManagementButton.Name = "ExplosiveDataManagementButton"
        Me.ExplosiveDataManagementButton.Text = "Explosives"
        '
        'PrimerDatamanagementButton
        '
        Me.PrimerDatamanagementButton.Name = "PrimerDatamanagementButton"
        Me.PrimerDatamanagementButton.Text = "Primers"
        '
        'DetonatorDatamanagementButton
        '
        Me.DetonatorDatamanagementButton.Name = "DetonatorDatamanagementButton"
        Me.DetonatorDatamanagementButton.Text = "Detonators"
        '
        'PrintPreviewMenuItem
        '
        Me.PrintPreviewMenuItem.Name = "PrintPreviewMenuItem"
        Me.PrintPreviewMenuItem.Text = "Print Preview"
        '
        'CopyToClipboardMenuItem
        '
        Me.CopyToClipboardMenuItem.Name = "CopyToClipboardMenuItem"
        Me.CopyToClipboardMenuItem.Text = "Copy to Clipboard"
        '
        'BackupSettingsButton
        '
        Me.BackupSettingsButton.Name = "BackupSettingsButton"
        Me.BackupSettingsButton.SplitButton = True
        Me.BackupSettingsButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SaveToDesktopMenuItem, Me.SaveToMenuItem, Me.SendtoMenuItem, Me.DisplayBackupFolderMenuItem})
        Me.BackupSettingsButton.Text = "Backup Settings"
        '
        'RestoreSettingsButton
        '
        Me.RestoreSettingsButton.Name = "RestoreSettingsButton"
        Me.RestoreSettingsButton.Text = "Restore Settings"
        '
        'DeleteUserSettingsButton
        '
        Me.DeleteUserSettingsButton.Name = "DeleteUserSettingsButton"
        Me.DeleteUserSettingsButton.Text = "Reset Settings to Default"
        '
        'emailButton
        '
        Me.emailButton.Name = "emailButton"
        Me.emailButton.Text = "Email"
        '
        'visitUsButton
        '
        Me.visitUsButton.Name = "visitUsButton"
        Me.visitUsButton.Text = "Visit Us"
        '
        'aboutButton
        '
        Me.aboutButton.Name = "aboutButton"
        Me.aboutButton.Text = "About"
        '
        'ReleaseNotesButton
        '
        Me.ReleaseNotesButton.Name = "ReleaseNotesButton"
        Me.ReleaseNotesButton.Text = "Release Notes"
        '
        'helpTopicsButton
        '
        Me.helpTopicsButton.Name = "helpTopicsButton"
        Me.helpTopicsButton.Text = "Help Topics"
        '
        'SurveyedInfo_UndrilledHolesButton
        '
        Me.SurveyedInfo_UndrilledHolesButton.Name = "SurveyedInfo_UndrilledHolesButton"
        Me.SurveyedInfo_UndrilledHolesButton.Text = "Undrilled Holes"
        '
        'SurveyedInfo_ImportedFilesButton
        '
        Me.SurveyedInfo_ImportedFilesButton.Name = "SurveyedInfo_ImportedFilesButton"
        Me.SurveyedInfo_ImportedFilesButton.Text = "Imported Files"
        '
        'ShowPlannedHoleOverlayButton
        '
        Me.ShowPlannedHoleOverlayButton.AutoCheckOnClick = True
        Me.ShowPlannedHoleOverlayButton.Name = "ShowPlannedHoleOverlayButton"
        Me.ShowPlannedHoleOverlayButton.SplitButton = True
        Me.ShowPlannedHoleOverlayButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PlannedHoleOverlaySettings})
        Me.ShowPlannedHoleOverlayButton.Text = "Planned Hole Overlay"
        '
        'PlannedHoleOverlaySettings
        '
        Me.PlannedHoleOverlaySettings.Name = "PlannedHoleOverlaySettings"
        Me.PlannedHoleOverlaySettings.Text = "Planned Hole Overlay Settings"
        '
        'ItemContainer32
        '
        Me.ItemContainer32.Name = "ItemContainer32"
        Me.ItemContainer32.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LightTableButton, Me.ShowPlannedHoleOverlayButton, Me.DisplayAdjacentRingsButton})
        '
        'ItemContainer33
        '
        Me.ItemContainer33.Name = "ItemContainer33"
        Me.ItemContainer33.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SurveyedInfo_ImportedFilesButton, Me.SurveyedInfo_UndrilledHolesButton})
        '
        'btn_priming_point_grid_view
        '
        Me.btn_priming_point_grid_view.Name = "btn_priming_point_grid_view"
        Me.btn_priming_point_grid_view.Text = "Priming Point Table"
        '
        'bi_split_ring_plane
        '
        Me.bi_split_ring_plane.Name = "bi_split_ring_plane"
        Me.bi_split_ring_plane.Text = "Split Along Ring Planes"
        '
        'bi_split_single_plane
        '
        Me.bi_split_single_plane.Name = "bi_split_single_plane"
        Me.bi_split_single_plane.Text = "Split Along a Plane"
        '
        'VerticalPlaneButton
        '
        Me.VerticalPlaneButton.Name = "VerticalPlaneButton"
        Me.VerticalPlaneButton.Text = "Vertical Plane"
        '
        'HorizontalPlaneButton
        '
        Me.HorizontalPlaneButton.Name = "HorizontalPlaneButton"
        Me.HorizontalPlaneButton.Text = "Horizontal Plane"
        '
        'ItemContainer34
        '
        Me.ItemContainer34.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer34.Name = "ItemContainer34"
        Me.ItemContainer34.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_borrow_analyzer, Me.btn_return_analyzer, Me.btn_unlock_all})
        '
        'btn_borrow_analyzer
        '
        Me.btn_borrow_analyzer.Name = "btn_borrow_analyzer"
        Me.btn_borrow_analyzer.Text = "Borrow Analyzer"
        '
        'btn_return_analyzer
        '
        Me.btn_return_analyzer.Name = "btn_return_analyzer"
        Me.btn_return_analyzer.Text = "Return Analyzer"
        '
        'btn_aegis_license_connection
        '
        Me.btn_aegis_license_connection.Name = "btn_aegis_license_connection"
        Me.btn_aegis_license_connection.Text = "Connect"
        '
        'btn_aegis_license_settings
        '
        Me.btn_aegis_license_settings.Name = "btn_aegis_license_settings"
        Me.btn_aegis_license_settings.Text = "Settings"
        '
        'btn_connection_diagnostics_form
        '
        Me.btn_connection_diagnostics_form.Name = "btn_connection_diagnostics_form"
        Me.btn_connection_diagnostics_form.Text = "Connection Diagnostics"
        '
        'btn_unlock_all
        '
        Me.btn_unlock_all.Name = "btn_unlock_all"
        Me.btn_unlock_all.Text = "Unlock All"
        '
        'btn_licensing_help
        '
        Me.btn_licensing_help.Name = "btn_licensing_help"
        Me.btn_licensing_help.Text = "Help"
        '
        'btn_contact_licensing_support
        '
        Me.btn_contact_licensing_support.Name = "btn_contact_licensing_support"
        Me.btn_contact_licensing_support.Text = "Contact Support"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = "ButtonItem1"
        '
        'blockModelValueCOmboBox
        '
        Me.blockModelValueCOmboBox.ComboWidth = 150
        Me.blockModelValueCOmboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.blockModelValueCOmboBox.Name = "blockModelValueCOmboBox"
        '
        'btn_manage_blasts
        '
        Me.btn_manage_blasts.Name = "btn_manage_blasts"
        Me.btn_manage_blasts.Text = "Blast Manager"
        '
        'btn_edit_blast_plan_view_timing
        '
        Me.btn_edit_blast_plan_view_timing.Name = "btn_edit_blast_plan_view_timing"
        Me.btn_edit_blast_plan_view_timing.Text = "Timing Manager"
        '
        'btn_save_a_copy
        '
        Me.btn_save_a_copy.Name = "btn_save_a_copy"
        Me.btn_save_a_copy.Text = "Save a Cop&y"
        '
        'ButtonItem3
        '
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem3.Text = "Create Blast"
        '
        'EmailLogsButton
        '
        Me.EmailLogsButton.Name = "EmailLogsButton"
        Me.EmailLogsButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.EmailLogsMostRecentButton, Me.EmailLogsAllButton, Me.OpenLogsDirectoryButton})
        Me.EmailLogsButton.Text = "Email Logs"
        '
        'EmailLogsMostRecentButton
        '
        Me.EmailLogsMostRecentButton.Name = "EmailLogsMostRecentButton"
        Me.EmailLogsMostRecentButton.Text = "Email Logs Most Recent"
        '
        'EmailLogsAllButton
        '
        Me.EmailLogsAllButton.Name = "EmailLogsAllButton"
        Me.EmailLogsAllButton.Text = "Email Logs All"
        '
        'OpenLogsDirectoryButton
        '
        Me.OpenLogsDirectoryButton.Name = "OpenLogsDirectoryButton"
        Me.OpenLogsDirectoryButton.Text = "Open Logs Directory"
        '
        'btn_analyzer_license
        '
        Me.btn_analyzer_license.Name = "btn_analyzer_license"
        Me.btn_analyzer_license.Text = "Analyzer License"
        '
        'btn_read_only
        '
        Me.btn_read_only.Name = "btn_read_only"
        Me.btn_read_only.Text = "Read Only Mode"
        '
        'btn_borrow_designer
        '
        Me.btn_borrow_designer.Name = "btn_borrow_designer"
        Me.btn_borrow_designer.Text = "Borrow from Designer"
        '
        'ItemContainer16
        '
        Me.ItemContainer16.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer16.Name = "ItemContainer16"
        Me.ItemContainer16.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_borrow_designer, Me.btn_automatically_on_startup})
        '
        'btn_automatically_on_startup
        '
        Me.btn_automatically_on_startup.Name = "btn_automatically_on_startup"
        Me.btn_automatically_on_startup.Text = "On Startup"
        '
        'DefaultView4Button
        '
        Me.DefaultView4Button.Name = "DefaultView4Button"
        Me.DefaultView4Button.Text = "View 3"
        '
        'RingPlanViewButton
        '
        Me.RingPlanViewButton.Name = "RingPlanViewButton"
        Me.RingPlanViewButton.Text = "View 5"
        '
        'CustomViewsComboBox
        '
        Me.CustomViewsComboBox.ComboWidth = 150
        Me.CustomViewsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CustomViewsComboBox.Name = "CustomViewsComboBox"
        '
        'ItemContainer11
        '
        Me.ItemContainer11.Name = "ItemContainer11"
        Me.ItemContainer11.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CustomViewSaveButton, Me.CustomViewDeleteButton})
        '
        'CustomViewSaveButton
        '
        Me.CustomViewSaveButton.Name = "CustomViewSaveButton"
        Me.CustomViewSaveButton.Text = "Save"
        '
        'CustomViewDeleteButton
        '
        Me.CustomViewDeleteButton.Name = "CustomViewDeleteButton"
        Me.CustomViewDeleteButton.Text = "Delete"
        '
        'ActiveOreButton
        '
        Me.ActiveOreButton.Name = "ActiveOreButton"
        Me.ActiveOreButton.Text = "Active Ore"
        '
        'OreFragmentationButton
        '
        Me.OreFragmentationButton.Name = "OreFragmentationButton"
        Me.OreFragmentationButton.Text = "Fragmentation"
        '
        'OreFragmentationCostButton
        '
        Me.OreFragmentationCostButton.Name = "OreFragmentationCostButton"
        Me.OreFragmentationCostButton.Text = "Fragmentation Costs"
        '
        'ActiveHostRockButton
        '
        Me.ActiveHostRockButton.Name = "ActiveHostRockButton"
        Me.ActiveHostRockButton.Text = "Active Host Rock"
        '
        'HostRockFragmentationButton
        '
        Me.HostRockFragmentationButton.Name = "HostRockFragmentationButton"
        Me.HostRockFragmentationButton.Text = "Fragmentation"
        '
        'HostRockFragmentationCostButton
        '
        Me.HostRockFragmentationCostButton.Name = "HostRockFragmentationCostButton"
        Me.HostRockFragmentationCostButton.Text = "Fragmentation Costs"
        '
        'scenarioComboBox
        '
        Me.scenarioComboBox.ComboWidth = 150
        Me.scenarioComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.scenarioComboBox.Name = "scenarioComboBox"
        '
        'ItemContainer14
        '
        Me.ItemContainer14.Name = "ItemContainer14"
        Me.ItemContainer14.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.addScenarioButton, Me.cloneScenarioButton, Me.ImportScenariosButton, Me.deleteScenarioButton})
        '
        'addScenarioButton
        '
        Me.addScenarioButton.Name = "addScenarioButton"
        Me.addScenarioButton.Text = "New"
        '
        'cloneScenarioButton
        '
        Me.cloneScenarioButton.Name = "cloneScenarioButton"
        Me.cloneScenarioButton.Text = "Clone"
        '
        'ringSetComboBox
        '
        Me.ringSetComboBox.ComboWidth = 150
        Me.ringSetComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ringSetComboBox.Name = "ringSetComboBox"
        '
        'btn_drill_properties
        '
        Me.btn_drill_properties.Name = "btn_drill_properties"
        Me.btn_drill_properties.Text = "Properties"
        '
        'addRingSetReportButton
        '
        Me.addRingSetReportButton.Name = "addRingSetReportButton"
        Me.addRingSetReportButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Popup4})
        Me.addRingSetReportButton.Text = "Add Report"
        '
        'Popup4
        '
        Me.Popup4.Name = "Popup4"
        '
        'ringComboBox
        '
        Me.ringComboBox.ComboWidth = 150
        Me.ringComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ringComboBox.Name = "ringComboBox"
        '
        'ItemContainer12
        '
        Me.ItemContainer12.Name = "ItemContainer12"
        Me.ItemContainer12.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.deleteRingButton, Me.slotPatternButton, Me.deleteSlotButton, Me.batchRenameHolesButton})
        '
        'deleteRingButton
        '
        Me.deleteRingButton.Name = "deleteRingButton"
        Me.deleteRingButton.Text = "Delete Ring"
        '
        'LightTableButton
        '
        Me.LightTableButton.AutoCheckOnClick = True
        Me.LightTableButton.Name = "LightTableButton"
        Me.LightTableButton.SplitButton = True
        Me.LightTableButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LightTableSettingsMenuItem})
        Me.LightTableButton.Text = "Light Table"
        '
        'slotPatternButton
        '
        Me.slotPatternButton.Name = "slotPatternButton"
        Me.slotPatternButton.Text = "Add Slot"
        '
        'batchRenameHolesButton
        '
        Me.batchRenameHolesButton.Name = "batchRenameHolesButton"
        Me.batchRenameHolesButton.Text = "Rename Holes"
        '
        'mi_sort_hole_list_cw
        '
        Me.mi_sort_hole_list_cw.Name = "mi_sort_hole_list_cw"
        Me.mi_sort_hole_list_cw.Text = "Sort Holes Clockwise"
        '
        'mi_sort_hole_list_ccw
        '
        Me.mi_sort_hole_list_ccw.Name = "mi_sort_hole_list_ccw"
        Me.mi_sort_hole_list_ccw.Text = "Sort Holes Counterclockwise"
        '
        'deleteSlotButton
        '
        Me.deleteSlotButton.Name = "deleteSlotButton"
        Me.deleteSlotButton.Text = "Remove Slot"
        '
        'LightTableSettingsMenuItem
        '
        Me.LightTableSettingsMenuItem.Name = "LightTableSettingsMenuItem"
        Me.LightTableSettingsMenuItem.Text = "Light Table Settings"
        '
        'editState2Label
        '
        Me.editState2Label.Name = "editState2Label"
        Me.editState2Label.Text = "No Ring Selected"
        '
        'ItemContainer13
        '
        Me.ItemContainer13.Name = "ItemContainer13"
        Me.ItemContainer13.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.slotParameters2Button, Me.drillParameters2Button, Me.chargeParameters2Button, Me.primerParameters2Button})
        '
        'slotParameters2Button
        '
        Me.slotParameters2Button.Name = "slotParameters2Button"
        Me.slotParameters2Button.Text = "Slot Rules"
        '
        'drillParameters2Button
        '
        Me.drillParameters2Button.Name = "drillParameters2Button"
        Me.drillParameters2Button.SplitButton = True
        Me.drillParameters2Button.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.menu_item_auto_redrill})
        Me.drillParameters2Button.Text = "Drilling Rules"
        '
        'chargeParameters2Button
        '
        Me.chargeParameters2Button.Name = "chargeParameters2Button"
        Me.chargeParameters2Button.SplitButton = True
        Me.chargeParameters2Button.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.menu_item_auto_reload})
        Me.chargeParameters2Button.Text = "Explosive Rules"
        '
        'menu_item_auto_redrill
        '
        Me.menu_item_auto_redrill.Name = "menu_item_auto_redrill"
        Me.menu_item_auto_redrill.Text = "Automatic Re-drill"
        '
        'menu_item_auto_reload
        '
        Me.menu_item_auto_reload.Name = "menu_item_auto_reload"
        Me.menu_item_auto_reload.Text = "Automatic Reload"
        '
        'primerParameters2Button
        '
        Me.primerParameters2Button.Name = "primerParameters2Button"
        Me.primerParameters2Button.SplitButton = True
        Me.primerParameters2Button.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.menu_item_auto_reprime})
        Me.primerParameters2Button.Text = "Primer Rules"
        '
        'ImportSurveyedHolesButton
        '
        Me.ImportSurveyedHolesButton.Name = "ImportSurveyedHolesButton"
        Me.ImportSurveyedHolesButton.SplitButton = True
        Me.ImportSurveyedHolesButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.FileImportMenuItem, Me.ManualImport})
        Me.ImportSurveyedHolesButton.Text = "Import Surveyed Holes"
        '
        'ItemContainer18
        '
        Me.ItemContainer18.Name = "ItemContainer18"
        Me.ItemContainer18.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer19, Me.ItemContainer20})
        '
        'ItemContainer19
        '
        Me.ItemContainer19.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer19.Name = "ItemContainer19"
        Me.ItemContainer19.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.importBlockModelButton, Me.wireframeBlockModelButton})
        '
        'importBlockModelButton
        '
        Me.importBlockModelButton.Name = "importBlockModelButton"
        Me.importBlockModelButton.Text = "Import Block Model"
        '
        'wireframeBlockModelButton
        '
        Me.wireframeBlockModelButton.Name = "wireframeBlockModelButton"
        Me.wireframeBlockModelButton.Text = "Mesh Block Model"
        '
        'ItemContainer20
        '
        Me.ItemContainer20.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer20.Name = "ItemContainer20"
        Me.ItemContainer20.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.bmFieldLabel, Me.blockModelValueCOmboBox, Me.blockModelOpacitySlider})
        '
        'bmFieldLabel
        '
        Me.bmFieldLabel.Name = "bmFieldLabel"
        Me.bmFieldLabel.Text = "Field:"
        '
        'BlockModelEvaluationButton
        '
        Me.BlockModelEvaluationButton.Name = "BlockModelEvaluationButton"
        Me.BlockModelEvaluationButton.Text = "Block Model Evaluation"
        '
        'BMEIsosurfaceButton
        '
        Me.BMEIsosurfaceButton.Name = "BMEIsosurfaceButton"
        Me.BMEIsosurfaceButton.Text = "Isosurface"
        '
        'BMEConnectRingsButton
        '
        Me.BMEConnectRingsButton.Name = "BMEConnectRingsButton"
        Me.BMEConnectRingsButton.Text = "Connect Ring Outlines"
        '
        'BMESplitMeshButton
        '
        Me.BMESplitMeshButton.Name = "BMESplitMeshButton"
        Me.BMESplitMeshButton.Text = "Split Mesh"
        '
        'ItemContainer23
        '
        Me.ItemContainer23.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer23.Name = "ItemContainer23"
        Me.ItemContainer23.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer24, Me.projectFieldWhiteSlider})
        '
        'ItemContainer24
        '
        Me.ItemContainer24.Name = "ItemContainer24"
        Me.ItemContainer24.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.showGradeFieldButton, Me.meshGradeFieldButton, Me.showProjectFieldButton})
        '
        'showGradeFieldButton
        '
        Me.showGradeFieldButton.AutoCheckOnClick = True
        Me.showGradeFieldButton.Name = "showGradeFieldButton"
        Me.showGradeFieldButton.Text = "Show Grade Field"
        '
        'meshGradeFieldButton
        '
        Me.meshGradeFieldButton.Enabled = False
        Me.meshGradeFieldButton.Name = "meshGradeFieldButton"
        Me.meshGradeFieldButton.Text = "Mesh Grade Field"
        '
        'showProjectFieldButton
        '
        Me.showProjectFieldButton.Name = "showProjectFieldButton"
        Me.showProjectFieldButton.Text = "Show Project Field"
        '
        'projectFieldWhiteSlider
        '
        Me.projectFieldWhiteSlider.Maximum = 100
        Me.projectFieldWhiteSlider.Name = "projectFieldWhiteSlider"
        Me.projectFieldWhiteSlider.Text = "White Level"
        Me.projectFieldWhiteSlider.Value = 100
        '
        'ActiveBlastComboBox
        '
        Me.ActiveBlastComboBox.ComboWidth = 150
        Me.ActiveBlastComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActiveBlastComboBox.Name = "ActiveBlastComboBox"
        '
        'ItemContainer25
        '
        Me.ItemContainer25.Name = "ItemContainer25"
        Me.ItemContainer25.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Blast_AddNewBlastButton, Me.Blast_EditActiveButton, Me.Blast_DeleteActiveButton, Me.Blast_ChangeColorActiveButton})
        '
        'Blast_AddNewBlastButton
        '
        Me.Blast_AddNewBlastButton.Name = "Blast_AddNewBlastButton"
        Me.Blast_AddNewBlastButton.SplitButton = True
        Me.Blast_AddNewBlastButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem3})
        Me.Blast_AddNewBlastButton.Text = "New"
        '
        'Blast_EditActiveButton
        '
        Me.Blast_EditActiveButton.Name = "Blast_EditActiveButton"
        Me.Blast_EditActiveButton.Text = "Edit"
        '
        'Blast_DeleteActiveButton
        '
        Me.Blast_DeleteActiveButton.Name = "Blast_DeleteActiveButton"
        Me.Blast_DeleteActiveButton.Text = "Delete"
        '
        'Blast_ChangeColorActiveButton
        '
        Me.Blast_ChangeColorActiveButton.Name = "Blast_ChangeColorActiveButton"
        Me.Blast_ChangeColorActiveButton.Text = "Color"
        '
        'Blast_AddReportActiveButton
        '
        Me.Blast_AddReportActiveButton.Name = "Blast_AddReportActiveButton"
        Me.Blast_AddReportActiveButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Popup9})
        Me.Blast_AddReportActiveButton.Text = "Add Report"
        '
        'Popup9
        '
        Me.Popup9.Name = "Popup9"
        '
        'btn_cost_model_manager
        '
        Me.btn_cost_model_manager.Name = "btn_cost_model_manager"
        Me.btn_cost_model_manager.Text = "Cost Model Manager"
        '
        'ItemContainer29
        '
        Me.ItemContainer29.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer29.Name = "ItemContainer29"
        Me.ItemContainer29.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer30, Me.ItemContainer31})
        '
        'ItemContainer30
        '
        Me.ItemContainer30.Name = "ItemContainer30"
        Me.ItemContainer30.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cbo_analyzer_active_blast})
        '
        'cbo_analyzer_active_blast
        '
        Me.cbo_analyzer_active_blast.ComboWidth = 150
        Me.cbo_analyzer_active_blast.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_analyzer_active_blast.Name = "cbo_analyzer_active_blast"
        '
        'ItemContainer31
        '
        Me.ItemContainer31.Name = "ItemContainer31"
        Me.ItemContainer31.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_analyzer_advanced_isosurface, Me.btn_create_field, Me.btn_delete_field, Me.btn_mesh_field, Me.btn_view_field})
        '
        'btn_analyzer_advanced_isosurface
        '
        Me.btn_analyzer_advanced_isosurface.Name = "btn_analyzer_advanced_isosurface"
        Me.btn_analyzer_advanced_isosurface.Text = "Advanced Isosurface"
        '
        'btn_create_field
        '
        Me.btn_create_field.Name = "btn_create_field"
        Me.btn_create_field.Text = "Generate Field"
        '
        'btn_delete_field
        '
        Me.btn_delete_field.Name = "btn_delete_field"
        Me.btn_delete_field.Text = "Delete Field"
        '
        'btn_mesh_field
        '
        Me.btn_mesh_field.Name = "btn_mesh_field"
        Me.btn_mesh_field.SplitButton = True
        Me.btn_mesh_field.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.isoValueMenuItem, Me.bestFitMenuItem})
        Me.btn_mesh_field.Text = "Mesh Field"
        '
        'btn_view_field
        '
        Me.btn_view_field.Name = "btn_view_field"
        Me.btn_view_field.Text = "Display Fields"
        '
        'btn_break_workbook
        '
        Me.btn_break_workbook.Name = "btn_break_workbook"
        Me.btn_break_workbook.Text = "Break Workbook"
        '
        'MineDatabaseButton
        '
        Me.MineDatabaseButton.Name = "MineDatabaseButton"
        Me.MineDatabaseButton.Text = "Mines"
        '
        'DrillRigDataManagementButton
        '
        Me.DrillRigDataManagementButton.Name = "DrillRigDataManagementButton"
        Me.DrillRigDataManagementButton.Text = "Drill Rigs"
        '
        'SaveToDesktopMenuItem
        '
        Me.SaveToDesktopMenuItem.Name = "SaveToDesktopMenuItem"
        Me.SaveToDesktopMenuItem.Text = "Save to Desktop"
        '
        'SaveToMenuItem
        '
        Me.SaveToMenuItem.Name = "SaveToMenuItem"
        Me.SaveToMenuItem.Text = "Save to..."
        '
        'SendtoMenuItem
        '
        Me.SendtoMenuItem.Name = "SendtoMenuItem"
        Me.SendtoMenuItem.Text = "Send to..."
        '
        'DisplayBackupFolderMenuItem
        '
        Me.DisplayBackupFolderMenuItem.Name = "DisplayBackupFolderMenuItem"
        Me.DisplayBackupFolderMenuItem.Text = "Display Default Backup Folder"
        '
        'DockContainerItem1
        '
        Me.DockContainerItem1.Name = "DockContainerItem1"
        Me.DockContainerItem1.Text = "DockContainerItem1"
        '
        'ToggleTransparencyButton
        '
        Me.ToggleTransparencyButton.Name = "ToggleTransparencyButton"
        Me.ToggleTransparencyButton.Text = "Toggle Transparency"
        '
        'ExtrudeButton
        '
        Me.ExtrudeButton.Name = "ExtrudeButton"
        Me.ExtrudeButton.SplitButton = True
        Me.ExtrudeButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.VerticalPlaneExtrudeMenuItem, Me.ExtrudeAlongReferenceLineMenuItem})
        Me.ExtrudeButton.Text = "Extrude Stope Outline"
        '
        'ExtrudeAlongReferenceLineMenuItem
        '
        Me.ExtrudeAlongReferenceLineMenuItem.Name = "ExtrudeAlongReferenceLineMenuItem"
        Me.ExtrudeAlongReferenceLineMenuItem.Text = "Along Reference Line"
        '
        'VerticalPlaneExtrudeMenuItem
        '
        Me.VerticalPlaneExtrudeMenuItem.Name = "VerticalPlaneExtrudeMenuItem"
        Me.VerticalPlaneExtrudeMenuItem.Text = "Vertical Extrusion"
        '
        'DeleteWireframesButton
        '
        Me.DeleteWireframesButton.Name = "DeleteWireframesButton"
        Me.DeleteWireframesButton.Text = "Delete Wireframes"
        '
        'WireframeColorButton
        '
        Me.WireframeColorButton.Name = "WireframeColorButton"
        Me.WireframeColorButton.Text = "Wireframe Color"
        '
        'ApproximationButton
        '
        Me.ApproximationButton.Name = "ApproximationButton"
        Me.ApproximationButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.driftApproximationButton, Me.btn_voxelize})
        Me.ApproximationButton.Text = "Repair"
        '
        'driftApproximationButton
        '
        Me.driftApproximationButton.Name = "driftApproximationButton"
        Me.driftApproximationButton.Text = "Drift Wireframe Approximation"
        '
        'btn_voxelize
        '
        Me.btn_voxelize.Name = "btn_voxelize"
        Me.btn_voxelize.Text = "CMS Repair Tool"
        '
        'MeshMergeButton
        '
        Me.MeshMergeButton.Name = "MeshMergeButton"
        Me.MeshMergeButton.Text = "Merge"
        '
        'MeshCloseButton
        '
        Me.MeshCloseButton.Name = "MeshCloseButton"
        Me.MeshCloseButton.Text = "Close Gaps"
        '
        'MeshSplitButton
        '
        Me.MeshSplitButton.Name = "MeshSplitButton"
        Me.MeshSplitButton.SplitButton = True
        Me.MeshSplitButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.bi_split_ring_plane, Me.bi_split_single_plane})
        Me.MeshSplitButton.Text = "Split Along Ring Planes"
        '
        'MeshWeldButton
        '
        Me.MeshWeldButton.Name = "MeshWeldButton"
        Me.MeshWeldButton.Text = "Clean Up"
        '
        'ImportWireframesButton
        '
        Me.ImportWireframesButton.Name = "ImportWireframesButton"
        Me.ImportWireframesButton.Text = "Import Wireframes"
        '
        'ExportWireframesButton
        '
        Me.ExportWireframesButton.Name = "ExportWireframesButton"
        Me.ExportWireframesButton.Text = "Export Wireframes"
        '
        'WireframePropertiesButton
        '
        Me.WireframePropertiesButton.Name = "WireframePropertiesButton"
        Me.WireframePropertiesButton.SplitButton = True
        Me.WireframePropertiesButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mi_all_mesh_properties})
        Me.WireframePropertiesButton.Text = "Properties"
        '
        'mi_all_mesh_properties
        '
        Me.mi_all_mesh_properties.Name = "mi_all_mesh_properties"
        Me.mi_all_mesh_properties.Text = "All Wireframes"
        '
        'PlaceReferenceLineButton
        '
        Me.PlaceReferenceLineButton.Name = "PlaceReferenceLineButton"
        Me.PlaceReferenceLineButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ElevationRefLineMenuItem, Me.TopViewRefLineMenuItem})
        Me.PlaceReferenceLineButton.Text = "Reference Line"
        '
        'ElevationRefLineMenuItem
        '
        Me.ElevationRefLineMenuItem.Name = "ElevationRefLineMenuItem"
        Me.ElevationRefLineMenuItem.Text = "From Elevation"
        '
        'TopViewRefLineMenuItem
        '
        Me.TopViewRefLineMenuItem.Name = "TopViewRefLineMenuItem"
        Me.TopViewRefLineMenuItem.Text = "From Top View"
        '
        'targetLineButton
        '
        Me.targetLineButton.Name = "targetLineButton"
        Me.targetLineButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DrillDirection_FromElevationMenuItem, Me.DrillDirection_FromTopVIewMenuItem})
        Me.targetLineButton.Text = "Drill Direction Line"
        '
        'DrillDirection_FromElevationMenuItem
        '
        Me.DrillDirection_FromElevationMenuItem.Name = "DrillDirection_FromElevationMenuItem"
        Me.DrillDirection_FromElevationMenuItem.Text = "From Elevation"
        '
        'DrillDirection_FromTopVIewMenuItem
        '
        Me.DrillDirection_FromTopVIewMenuItem.Name = "DrillDirection_FromTopVIewMenuItem"
        Me.DrillDirection_FromTopVIewMenuItem.Text = "From Top View"
        '
        'newPolylineButton
        '
        Me.newPolylineButton.Name = "newPolylineButton"
        Me.newPolylineButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Polyline_FromElevationMenuItem, Me.Polyline_FromTopViewMenuItem, Me.FromRingsMenuItem, Me.FromPolylineProjectedToMeshMenuItem})
        Me.newPolylineButton.Text = "Polyline"
        '
        'Polyline_FromElevationMenuItem
        '
        Me.Polyline_FromElevationMenuItem.Name = "Polyline_FromElevationMenuItem"
        Me.Polyline_FromElevationMenuItem.Text = "From Elevation"
        '
        'Polyline_FromTopViewMenuItem
        '
        Me.Polyline_FromTopViewMenuItem.Name = "Polyline_FromTopViewMenuItem"
        Me.Polyline_FromTopViewMenuItem.Text = "From Top View"
        '
        'FromRingsMenuItem
        '
        Me.FromRingsMenuItem.Name = "FromRingsMenuItem"
        Me.FromRingsMenuItem.Text = "From Rings"
        '
        'SelectVoidsButton
        '
        Me.SelectVoidsButton.Name = "SelectVoidsButton"
        Me.SelectVoidsButton.Text = "Voids"
        '
        'SelectOreContactButton
        '
        Me.SelectOreContactButton.Name = "SelectOreContactButton"
        Me.SelectOreContactButton.Text = "Ore Contacts"
        '
        'SelectStopeOutlineButton
        '
        Me.SelectStopeOutlineButton.Name = "SelectStopeOutlineButton"
        Me.SelectStopeOutlineButton.Text = "Stope Limits"
        '
        'QatCustomizeItem1
        '
        Me.QatCustomizeItem1.Name = "QatCustomizeItem1"
        '
        'FileImportMenuItem
        '
        Me.FileImportMenuItem.Name = "FileImportMenuItem"
        Me.FileImportMenuItem.Text = "File Import"
        '
        'ManualImport
        '
        Me.ManualImport.Name = "ManualImport"
        Me.ManualImport.Text = "Manual Import"
        '
        'isoValueMenuItem
        '
        Me.isoValueMenuItem.Name = "isoValueMenuItem"
        Me.isoValueMenuItem.Text = "At Isovalue"
        '
        'bestFitMenuItem
        '
        Me.bestFitMenuItem.Name = "bestFitMenuItem"
        Me.bestFitMenuItem.Text = "Best Fit"
        '
        'ItemContainer4
        '
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnApplicationPreferences, Me.btnApplicationExit})
        '
        'btnApplicationPreferences
        '
        Me.btnApplicationPreferences.Name = "btnApplicationPreferences"
        Me.btnApplicationPreferences.Text = "Preferences"
        '
        'btnApplicationExit
        '
        Me.btnApplicationExit.Name = "btnApplicationExit"
        Me.btnApplicationExit.Text = "E&xit"
        '
        'menu_item_auto_reprime
        '
        Me.menu_item_auto_reprime.Name = "menu_item_auto_reprime"
        Me.menu_item_auto_reprime.Text = "Automatic Re-prime"
        '
        'FromPolylineProjectedToMeshMenuItem
        '
        Me.FromPolylineProjectedToMeshMenuItem.Name = "FromPolylineProjectedToMeshMenuItem"
        Me.FromPolylineProjectedToMeshMenuItem.Text = "At Fixed Distance from Drift Floor"
        '
        'ItemContainer26
        '
        Me.ItemContainer26.Name = "ItemContainer26"
        Me.ItemContainer26.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_charge_grid_view, Me.btn_priming_point_grid_view})
        '
        'mi_integer_hole_rotation
        '
        Me.mi_integer_hole_rotation.Name = "mi_integer_hole_rotation"
        Me.mi_integer_hole_rotation.Text = "Integer Hole Rotation"
        '
        'buttonItem31
        '
        Me.buttonItem31.Name = "buttonItem31"
        Me.buttonItem31.Text = "buttonItem31"
        '
        'btn_charge_grid_view
        '
        Me.btn_charge_grid_view.Name = "btn_charge_grid_view"
        Me.btn_charge_grid_view.Text = "Charge Table"
        '
        'cbo_analyzer_active_scenario
        '
        Me.cbo_analyzer_active_scenario.ComboWidth = 150
        Me.cbo_analyzer_active_scenario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_analyzer_active_scenario.Name = "cbo_analyzer_active_scenario"
        '
        'ItemContainer28
        '
        Me.ItemContainer28.Name = "ItemContainer28"
        Me.ItemContainer28.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_apply_cost_model, Me.btn_remove_cost_model, Me.btn_scenario_costs})
        '
        'btn_apply_cost_model
        '
        Me.btn_apply_cost_model.Name = "btn_apply_cost_model"
        Me.btn_apply_cost_model.Text = "Apply Cost Model"
        '
        'btn_remove_cost_model
        '
        Me.btn_remove_cost_model.Enabled = False
        Me.btn_remove_cost_model.Name = "btn_remove_cost_model"
        Me.btn_remove_cost_model.Text = "Remove Cost Model"
        '
        'btn_scenario_costs
        '
        Me.btn_scenario_costs.Enabled = False
        Me.btn_scenario_costs.Name = "btn_scenario_costs"
        Me.btn_scenario_costs.Text = "Scenario Costs"
        '
        'ImportScenariosButton
        '
        Me.ImportScenariosButton.Name = "ImportScenariosButton"
        Me.ImportScenariosButton.Text = "Import"
        '
        'deleteScenarioButton
        '
        Me.deleteScenarioButton.Name = "deleteScenarioButton"
        Me.deleteScenarioButton.Text = "Delete"
        '
        'addScenarioReportButton
        '
        Me.addScenarioReportButton.Name = "addScenarioReportButton"
        Me.addScenarioReportButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Popup5})
        Me.addScenarioReportButton.Text = "Add Report"
        '
        'Popup5
        '
        Me.Popup5.Name = "Popup5"
        '
        'DisplayAdjacentRingsButton
        '
        Me.DisplayAdjacentRingsButton.AutoCheckOnClick = True
        Me.DisplayAdjacentRingsButton.Name = "DisplayAdjacentRingsButton"
        Me.DisplayAdjacentRingsButton.SplitButton = True
        Me.DisplayAdjacentRingsButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AdjacentRingDisplaySettingsMenu})
        Me.DisplayAdjacentRingsButton.Text = "Adjacent Rings"
        '
        'AdjacentRingDisplaySettingsMenu
        '
        Me.AdjacentRingDisplaySettingsMenu.Name = "AdjacentRingDisplaySettingsMenu"
        Me.AdjacentRingDisplaySettingsMenu.Text = "Adjacent Ring Settings"
        '
        'ItemContainer1
        '
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Blast_IsosurfaceActiveButton, Me.assignMeshToBlastButton, Me.deleteBreakCavityButton, Me.transparentBreakCavityButton})
        '
        'Blast_IsosurfaceActiveButton
        '
        Me.Blast_IsosurfaceActiveButton.Name = "Blast_IsosurfaceActiveButton"
        Me.Blast_IsosurfaceActiveButton.Text = "Isosurface"
        '
        'assignMeshToBlastButton
        '
        Me.assignMeshToBlastButton.Name = "assignMeshToBlastButton"
        Me.assignMeshToBlastButton.Text = "Assign Mesh"
        '
        'deleteBreakCavityButton
        '
        Me.deleteBreakCavityButton.Name = "deleteBreakCavityButton"
        Me.deleteBreakCavityButton.Text = "Delete"
        '
        'transparentBreakCavityButton
        '
        Me.transparentBreakCavityButton.AutoCheckOnClick = True
        Me.transparentBreakCavityButton.Name = "transparentBreakCavityButton"
        Me.transparentBreakCavityButton.Text = "Transparent"
        '
        'dilutionButton
        '
        Me.dilutionButton.Name = "dilutionButton"
        Me.dilutionButton.Text = "Dilution"
        '
        'ItemContainer21
        '
        Me.ItemContainer21.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer21.Name = "ItemContainer21"
        Me.ItemContainer21.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Label1, Me.ItemContainer22})
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Legend:"
        '
        'ItemContainer22
        '
        Me.ItemContainer22.Name = "ItemContainer22"
        Me.ItemContainer22.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.legendComboBox, Me.ClearSelectedLegendButton})
        '
        'legendComboBox
        '
        Me.legendComboBox.ComboWidth = 150
        Me.legendComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.legendComboBox.Name = "legendComboBox"
        '
        'ClearSelectedLegendButton
        '
        Me.ClearSelectedLegendButton.Name = "ClearSelectedLegendButton"
        Me.ClearSelectedLegendButton.Text = "Clear Legend"
        '
        'blockModelOpacitySlider
        '
        Me.blockModelOpacitySlider.Maximum = 100
        Me.blockModelOpacitySlider.Name = "blockModelOpacitySlider"
        Me.blockModelOpacitySlider.Text = "Opacity"
        Me.blockModelOpacitySlider.Value = 100
        '
        'btn_bulk_priming
        '
        Me.btn_bulk_priming.Name = "btn_bulk_priming"
        Me.btn_bulk_priming.Text = "Bulk Priming"
        '
        'ItemContainer17
        '
        Me.ItemContainer17.Name = "ItemContainer17"
        Me.ItemContainer17.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Label2, Me.ActiveOreComboBox, Me.btn_ore_database})
        '
        'DotNetBarManager1
        '
        Me.DotNetBarManager1.BottomDockSite = Me.DockSite4
        Me.DotNetBarManager1.FillDockSite = Me.DockSite9
        Me.DotNetBarManager1.LeftDockSite = Me.DockSite1
        Me.DotNetBarManager1.ParentForm = Me
        Me.DotNetBarManager1.RightDockSite = Me.DockSite2
        Me.DotNetBarManager1.ToolbarBottomDockSite = Me.DockSite8
        Me.DotNetBarManager1.ToolbarLeftDockSite = Me.DockSite5
        Me.DotNetBarManager1.ToolbarRightDockSite = Me.DockSite6
        Me.DotNetBarManager1.ToolbarTopDockSite = Me.DockSite7
        Me.DotNetBarManager1.TopDockSite = Me.DockSite3
        '
        'DockSite4
        '
        Me.DockSite4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite4.Name = "DockSite4"
        Me.DockSite4.Size = New System.Drawing.Size(0, 0)
        Me.DockSite4.TabIndex = 36
        Me.DockSite4.TabStop = False
        '
        'DockSite1
        '
        Me.DockSite1.Controls.Add(Me.Bar1)
        Me.DockSite1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite1.Name = "DockSite1"
        Me.DockSite1.Size = New System.Drawing.Size(250, 576)
        Me.DockSite1.TabIndex = 37
        Me.DockSite1.TabStop = False
        '
        'DockSite2
        '
        Me.DockSite2.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite2.Name = "DockSite2"
        Me.DockSite2.Size = New System.Drawing.Size(0, 0)
        Me.DockSite2.TabIndex = 38
        Me.DockSite2.TabStop = False
        '
        'DockSite3
        '
        Me.DockSite3.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite3.Name = "DockSite3"
        Me.DockSite3.Size = New System.Drawing.Size(0, 0)
        Me.DockSite3.TabIndex = 39
        Me.DockSite3.TabStop = False
        '
        'DockSite5
        '
        Me.DockSite5.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite5.Name = "DockSite5"
        Me.DockSite5.Size = New System.Drawing.Size(0, 0)
        Me.DockSite5.TabIndex = 40
        Me.DockSite5.TabStop = False
        '
        'DockSite6
        '
        Me.DockSite6.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite6.Name = "DockSite6"
        Me.DockSite6.Size = New System.Drawing.Size(0, 0)
        Me.DockSite6.TabIndex = 41
        Me.DockSite6.TabStop = False
        '
        'DockSite7
        '
        Me.DockSite7.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite7.Name = "DockSite7"
        Me.DockSite7.Size = New System.Drawing.Size(0, 0)
        Me.DockSite7.TabIndex = 42
        Me.DockSite7.TabStop = False
        '
        'DockSite8
        '
        Me.DockSite8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite8.Name = "DockSite8"
        Me.DockSite8.Size = New System.Drawing.Size(0, 0)
        Me.DockSite8.TabIndex = 43
        Me.DockSite8.TabStop = False
        '
        'DockSite9
        '
        Me.DockSite9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockSite9.Name = "DockSite9"
        Me.DockSite9.Size = New System.Drawing.Size(0, 0)
        Me.DockSite9.TabIndex = 44
        Me.DockSite9.TabStop = False
        '
        'Bar1
        '
        Me.Bar1.Controls.Add(Me.ProjectTreePanelDock)
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ProjectDockableWindow})
        Me.Bar1.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.Bar1.Name = "Bar1"
        Me.Bar1.TabIndex = 45
        Me.Bar1.Text = "Project"
        '
        'ProjectTreePanelDock
        '
        Me.ProjectTreePanelDock.Controls.Add(Me.ProjectTreeControl)
        Me.ProjectTreePanelDock.DockContainerItem = Me.ProjectDockableWindow
        Me.ProjectTreePanelDock.Name = "ProjectTreePanelDock"
        Me.ProjectTreePanelDock.TabIndex = 46
        '
        'ProjectDockableWindow
        '
        Me.ProjectDockableWindow.Control = Me.ProjectTreePanelDock
        Me.ProjectDockableWindow.Name = "ProjectDockableWindow"
        Me.ProjectDockableWindow.Text = "Project"
        '
        'ProjectTreeControl
        '
        Me.ProjectTreeControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProjectTreeControl.Name = "ProjectTreeControl"
        Me.ProjectTreeControl.ShowProjectRoot = True
        Me.ProjectTreeControl.TabIndex = 47
        '
        'CadViewport
        '
        Me.CadViewport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CadViewport.Name = "CadViewport"
        Me.CadViewport.TabIndex = 48
        '
        'Main
        '
        Me.ClientSize = New System.Drawing.Size(1280, 800)
        Me.Controls.Add(Me.CadViewport)
        Me.Controls.Add(Me.DockSite9)
        Me.Controls.Add(Me.DockSite2)
        Me.Controls.Add(Me.DockSite1)
        Me.Controls.Add(Me.DockSite3)
        Me.Controls.Add(Me.DockSite4)
        Me.Controls.Add(Me.DockSite5)
        Me.Controls.Add(Me.DockSite6)
        Me.Controls.Add(Me.DockSite7)
        Me.Controls.Add(Me.DockSite8)
        Me.Controls.Add(Me.Ribbon1)
        Me.KeyPreview = True
        Me.Name = "Main"
        Me.Text = "Aegis"
        Me.Ribbon1.ResumeLayout(False)
        Me.WireframesRibbonTab.ResumeLayout(False)
        Me.StopeRibbonTab.ResumeLayout(False)
        Me.BlastRibbonTab.ResumeLayout(False)
        Me.tab_analyzer.ResumeLayout(False)
        Me.BlockModelRibbonTab.ResumeLayout(False)
        Me.ResourcesRibbonTab.ResumeLayout(False)
        Me.ViewRibbonTab.ResumeLayout(False)
        Me.DataManagementRibbonTab.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        Me.HelpRibbonTab.ResumeLayout(False)
        Me.DockSite1.ResumeLayout(False)
        Me.Bar1.ResumeLayout(False)
        Me.ProjectTreePanelDock.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
