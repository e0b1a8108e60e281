' Declares the state of the application's main ribbon window: designer-created ribbon, menu and
' dock items, the view and grid controls shown in docked windows, gallery and combo-box helpers,
' and backing fields for the form's observable project state. Ribbon items are declared WithEvents
' so that event handlers on this class can bind to them with Handles clauses. Most pieces of
' observable state pair a public string constant with a private backing field of the same name.
' The form implements INotifyPropertyChanged, so other code can watch it for changes. A Win32
' import into dwmapi.dll lets the class switch desktop composition on or off.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports DevComponents.DotNetBar
Imports Serilog
Imports UU_CAD
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements Aegis.IParentForm
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' A System.ComponentModel container: components added to it are disposed when the container is
    ''' disposed, so anything registered here lives only as long as the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Ribbon, menu and label items are WithEvents fields: assigning a new instance moves every
    ''' Handles-bound handler to it and detaches it from the old one, so these fields should not be
    ''' reassigned casually.
    ''' </summary>
    Friend WithEvents btn_host_database As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Label2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents RibbonChunk13 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents PopupHeading3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents MainMenuItem2_Popup As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents AppMenu_Send_EmailMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents EmailProjectAndTemplatesMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportAllTemplatesMenuItem As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' The RibbonPanel holds the View tab's content, and the RibbonTabItem below is the tab header
    ''' the user clicks to show it.
    ''' </summary>
    Friend WithEvents ViewRibbonTab As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents ViewRibbonTabItem As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents ThreeDOrPlanViewRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents Display3DViewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DisplayPlanViewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DisplayRingOrLongSectionRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents DisplayRingSectionViewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DisplayLongSectionViewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ViewTablesRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer9 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents DisplayStopeGridViewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DisplayRingGridViewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DefaultViewsRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer10 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents DefaultViewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DefaultView1Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DefaultView2Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer15 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents createRingSetButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CreatePillarRingSet As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CreateRingsetByFileFormatMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CreateRingsetByPolygonModeMenuItem As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' This is the ribbon-hosted combo box itself. The ComboBoxProviderManager2 field ActiveOreCbx
    ''' further down is a separate object typed to Rock.
    ''' </summary>
    Friend WithEvents ActiveOreComboBox As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents RibbonChunk12 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents deleteRingSetButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BatchRenameRingsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LockRingSet_Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ringSetToolsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DeleteActiveRingSetMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DeleteMultipleRingsMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_active_drill As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents exportRingSetToIREDESButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents moveRingsMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents changeHoleDiametersMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents changeExplosiveTypeMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents appendRingsMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ringRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_add_drill_to_database As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_rotation_convention As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_dump_convention As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_bit_diameters As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RockDataManagementButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents HostRockDataManagementButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExplosiveManagementRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ExplosiveDataManagementButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PrimerDatamanagementButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DetonatorDatamanagementButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PrintPreviewMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CopyToClipboardMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BackupSettingsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RestoreSettingsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DeleteUserSettingsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ContactRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents emailButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents visitUsButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents AegisHelpRibbonChunk As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents aboutButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ReleaseNotesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents helpTopicsButton As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' The dock manager uses a DockMainManager type rather than a stock DotNetBar type, and it is
    ''' still WithEvents, so its events can be handled with Handles clauses.
    ''' </summary>
    Friend WithEvents DotNetBarManager1 As DockMainManager
    ''' <summary>
    ''' Six DotNetBar dock sites are declared; docked windows can only attach to a site that exists
    ''' on the form.
    ''' </summary>
    Friend WithEvents DockSite4 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite1 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite2 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite3 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite5 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite6 As DevComponents.DotNetBar.DockSite
    ''' <summary>
    ''' From here the views, grids, helpers and dock windows are plain Private fields, not
    ''' WithEvents, so no Handles clause can bind to them; any event wiring to them has to use
    ''' AddHandler and RemoveHandler.
    ''' </summary>
    Private RecursiveDataBindingController As CalteNor.Common.Databinding.RecursiveDataBindingController
    Private StateManager As StateManager
    Private StopeLayoutControl As StopeLayoutControl
    ''' <summary>
    ''' A second instance of the same StopeLayoutControl type, held separately from
    ''' StopeLayoutControl so that both can exist at once.
    ''' </summary>
    Private StopeLayoutControl_other As StopeLayoutControl
    Private StopeLayoutGridControl As StopeLayoutGrid
    Private HoleLayoutControl As HoleLayoutControl
    Private HoleGridControl As HoleGridControl
    Private ChargeGrid As ChargeGrid
    Private PrimingPointGrid As PrimingPointGrid
    ''' <summary>
    ''' Each view or grid above has its own DockContainerItem; the docking framework moves, hides
    ''' and shows the container, not the control directly.
    ''' </summary>
    Private StopeLayoutDockableWindow As DevComponents.DotNetBar.DockContainerItem
    Private HoleLayoutDockableWindow As DevComponents.DotNetBar.DockContainerItem
    Private StopeLayoutGridDockableWindow As DevComponents.DotNetBar.DockContainerItem
    Private HoleGridDockableWindow As DevComponents.DotNetBar.DockContainerItem
    Private ChargeGridableWindow As DevComponents.DotNetBar.DockContainerItem
    Private PrimingGridableWindow As DevComponents.DotNetBar.DockContainerItem
    Private RingsSectionDockableWindow As DevComponents.DotNetBar.DockContainerItem
    Private LongSectionDockableWindow As DevComponents.DotNetBar.DockContainerItem
    ''' <summary>
    ''' Four builders share the ReportGalleryBuilder2 type, one each for rings, stopes, holes and
    ''' charges, so a change to that type affects all four galleries.
    ''' </summary>
    Private RingGalleryBuilder As ReportGalleryBuilder2
    Private StopeGalleryBuilder As ReportGalleryBuilder2
    Private HoleGalleryBuilder As ReportGalleryBuilder2
    Private ChargeGalleryBuilder As ReportGalleryBuilder2
    Private SlotNameBuilder As SlotGalleryBuilder2
    ''' <summary>
    ''' A generic gallery builder closed over Legend, unlike the report builders above, which are
    ''' not generic.
    ''' </summary>
    Private ActiveLegendGalleryBuilder As GalleryBuilder2(Of UUBase.Common.Core.Legend)
    ''' <summary>
    ''' Ore and host rock both use Rock, so the two providers have the same type and differ only in
    ''' which field they are stored in.
    ''' </summary>
    Private ActiveOreCbx As ComboBoxProviderManager2(Of UUBase.Common.Core.Rock)
    Private ActiveHostRockCbx As ComboBoxProviderManager2(Of UUBase.Common.Core.Rock)
    Private CustomViewProvider As CustomViewProvider2
    ''' <summary>
    ''' Ribbon items are again declared WithEvents from here, mixed with plain ones; whether Handles
    ''' can bind depends on each declaration, not on where it appears.
    ''' </summary>
    Friend WithEvents SurveyedInfo_UndrilledHolesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SurveyedInfo_ImportedFilesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ShowPlannedHoleOverlayButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PlannedHoleOverlaySettings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer32 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer33 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_priming_point_grid_view As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents bi_split_ring_plane As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents bi_split_single_plane As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents VerticalPlaneButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents HorizontalPlaneButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents ribbon_licensing As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents rb_aegis_licensing As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer34 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_borrow_analyzer As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_return_analyzer As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_aegis_license_connection As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_aegis_license_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_connection_diagnostics_form As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_unlock_all As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_licensing_help As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_contact_licensing_support As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents blockModelValueCOmboBox As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents btn_manage_blasts As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_edit_blast_plan_view_timing As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' Unqualified ButtonItem and RibbonBar resolve through Imports DevComponents.DotNetBar to the
    ''' same types as the fully qualified declarations above.
    ''' </summary>
    Friend WithEvents btn_save_a_copy As ButtonItem
    Friend WithEvents ButtonItem3 As ButtonItem
    Friend WithEvents EmailLogsButton As ButtonItem
    Friend WithEvents EmailLogsMostRecentButton As ButtonItem
    Friend WithEvents EmailLogsAllButton As ButtonItem
    Friend WithEvents OpenLogsDirectoryButton As ButtonItem
    Friend WithEvents rb_analyzer_license As RibbonBar
    Friend WithEvents btn_analyzer_license As ButtonItem
    Friend WithEvents rb_read_only As RibbonBar
    Friend WithEvents btn_read_only As ButtonItem
    Friend WithEvents btn_borrow_designer As ButtonItem
    Friend WithEvents ItemContainer16 As ItemContainer
    Friend WithEvents btn_automatically_on_startup As ButtonItem

    ''' <summary>
    ''' Private runtime state starts here. Until assigned, Booleans are False, Integers are 0,
    ''' Colors are Color.Empty and object references are Nothing.
    ''' </summary>
    Private _heatMapScale As CalteNor.HeatMapScale
    ''' <summary>
    ''' The numbered Boolean fields, _counter and the numbered string and colour fields have no
    ''' meaning in their names; a maintainer has to trace every assignment before relying on any of
    ''' them.
    ''' </summary>
    Private _flag1 As Boolean
    Private _flag2 As Boolean
    Private _flag3 As Boolean
    Private _flag4 As Boolean
    Private _flag5 As Boolean
    Private _licensingWizard As AegisLicensingWizard
    Private _connectionDiagnosisForm As AegisLicensingConnectionDiagnosisForm
    Private _flag6 As Boolean
    Private _flag7 As Boolean
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread. Because the field is not WithEvents, its
    ''' handler has to be attached with AddHandler.
    ''' </summary>
    Private _timer As System.Windows.Forms.Timer
    Private _landingForm As LandingForm3
    ''' <summary>
    ''' A BindingList raises ListChanged when items are added or removed, so bound controls refresh
    ''' without manual calls.
    ''' </summary>
    Private _projectHeaders As System.ComponentModel.BindingList(Of ProjectHeader)
    ''' <summary>
    ''' Shared, so every Main instance writes through one Serilog logger.
    ''' </summary>
    Private Shared _logger As Serilog.ILogger
    Private _buttonItem As DevComponents.DotNetBar.ButtonItem
    Private _globalSettings As GlobalSettings
    ''' <summary>
    ''' A single repository service instance kept by the form; its type comes from
    ''' UUBase.Data.Core.Files.
    ''' </summary>
    Private _repositoryService As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService
    ''' <summary>
    ''' This constant has no backing field in the declarations here, unlike the other property-name
    ''' constants.
    ''' </summary>
    Public Const PI_APPLICATION_STYLE As String = "ApplicationStyle"
    Public Const ISDIRTY_PROPERTY_IDENTIFIER As String = "IsDirty"
    ''' <summary>
    ''' False by default, so a freshly created form reports no unsaved changes until something sets
    ''' it.
    ''' </summary>
    Private _isDirty As Boolean
    Public Const EDIT_STATE_PROPERTY_IDENTIFIER As String = "EditState"
    ''' <summary>
    ''' Before the first assignment, this enum field holds whichever RingEntity.EditStates member
    ''' has the value 0.
    ''' </summary>
    Private _editState As RingEntity.EditStates
    Public Const SELECTED_RING_PROPERTY_IDENTIFIER As String = "SelectedRing"
    Private _selectedRing As RingEntity
    Public Const SELECTED_RING_SET_PROPERTY_IDENTIFIER As String = "SelectedRingSet"
    Private _selectedRingSet As RingSet
    Public Const SLOT_PATTERN_PROPERTY_IDENTIFIER As String = "SlotPattern"
    Private _slotPattern As UUBase.Common.Core.SlotPattern
    Public Const RING_SETS_PROPERTY_IDENTIFIER As String = "RingSets"
    ''' <summary>
    ''' The ring set, blast and scenario collections stay Nothing until assigned, so any code that
    ''' reads them before then must handle Nothing.
    ''' </summary>
    Private _ringSets As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of RingSet)
    Public Const ACTIVE_SCENARIO_PROPERTY_IDENTIFIER As String = "ActiveScenario"
    Private _activeScenario As Scenario
    Public Const ACTIVE_BLAST_PROPERTY_IDENTIFIER As String = "ActiveBlast"
    Private _activeBlast As Blast
    Public Const BLASTS_PROPERTY_IDENTIFIER As String = "Blasts"
    Private _blasts As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Blast)
    Public Const SCENARIOS_PROPERTY_IDENTIFIER As String = "Scenarios"
    Private _scenarios As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Scenario)
    Public Const BLOCK_MODEL_FILL_OPACITY_PROPERTY_IDENTIFIER As String = "BlockModelFillOpacity"
    ''' <summary>
    ''' Both opacity fields start at 0.0 until set.
    ''' </summary>
    Private _blockModelFillOpacity As Double
    Public Const BLOCK_MODEL_LINE_OPACITY_PROPERTY_IDENTIFIER As String = "BlockModelLineOpacity"
    Private _blockModelLineOpacity As Double
    ''' <summary>
    ''' A private key string, so only this class uses it to look up the saved form size.
    ''' </summary>
    Private Const MAIN_FORM_SIZE_KEY As String = "AEGIS_MAIN_FORM_SIZE"
    Private _flag8 As Boolean
    Private _counter As Integer
    ''' <summary>
    ''' All three colours start as Color.Empty until assigned.
    ''' </summary>
    Private _color1 As System.Drawing.Color
    Private _color2 As System.Drawing.Color
    Private _color3 As System.Drawing.Color
    Private _flag9 As Boolean
    ''' <summary>
    ''' Keyed by item reference, with one Boolean per ribbon item. Dictionary.Add throws if the same
    ''' item is added twice, while the indexer overwrites the existing entry.
    ''' </summary>
    Private _itemStates As System.Collections.Generic.Dictionary(Of DevComponents.DotNetBar.BaseItem, Boolean)
    Private _stringValue1 As String
    Private _activeOre As UUBase.Common.Core.Rock
    ''' <summary>
    ''' The PI_ prefix and the _PROPERTY_IDENTIFIER suffix are two naming styles for the same kind
    ''' of constant: each value is the name of the property its field backs.
    ''' </summary>
    Public Const PI_ACTIVEORE As String = "ActiveOre"
    Private _activeHostRock As UUBase.Common.Core.Rock
    Public Const PI_ACTIVEHOSTROCK As String = "ActiveHostRock"
    Private _activeExplosive As UUBase.Common.Core.Explosive
    Public Const PI_ACTIVEEXPLOSIVE As String = "ActiveExplosive"
    ''' <summary>
    ''' Fixed caption text for charge-point export.
    ''' </summary>
    Private Const EXPORT_CHARGE_POINTS_TITLE As String = "Export Data - Charge Points"
    ''' <summary>
    ''' A private key string for a stored default laser offset value.
    ''' </summary>
    Private Const DEFAULT_LASER_OFFSET_KEY As String = "DEFAULT_LASER_OFFSET"
    Public Const BLAST_SCALAR_FIELD_PROPERTY_IDENTIFIER As String = "BlastScalarField"
    Private _blastScalarField As ScalarFieldEntity
    Public Const BLAST_SCALAR_WHITE_PROPERTY_IDENTIFIER As String = "BlastScalarWhite"
    ''' <summary>
    ''' Stored as Single, unlike the Double opacity fields, so it has about seven significant
    ''' digits.
    ''' </summary>
    Private _blastScalarWhite As Single
    Private _stringList As System.Collections.Generic.List(Of String)
    Public Const BREAK_MESH_PROPERTY_IDENTIFIER As String = "BreakMesh"
    Private _breakMesh As UU_CAD.CADMesh
    Public Const SHOW_BLOCK_MODEL_AS_GRADE_FIELD_PROPERTY_IDENTIFIER As String = "ShowBlockModelAsGradeField"
    Private _showBlockModelAsGradeField As Boolean
    Public Const PROJECT_SCALAR_WHITE_PROPERTY_IDENTIFIER As String = "ProjectScalarWhite"
    Private _projectScalarWhite As Single
    Private _flag10 As Boolean
    Private _activeChildForm As ChildFormSuperClass
    Private _analyzerOptionsManager As AnalyzerOptionsManager
    Private _stringValue2 As String
    Private _stringValue3 As String
    Private _contextMenuBar As DevComponents.DotNetBar.ContextMenuBar
    Public Const ACTIVE_LEGEND_PROPERTY_IDENTIFIER As String = "ActiveLegend"
    Private _activeLegend As UUBase.Common.Core.Legend
    Public Const BLOCK_MODEL_VALUE_INDEX_PROPERTY_IDENTIFIER As String = "BlockModelValueIndex"
    ''' <summary>
    ''' Starts at 0, which is also the first valid index of any zero-based list of block model
    ''' values.
    ''' </summary>
    Private _blockModelValueIndex As Integer
    Public Const BLOCK_MODEL_PROPERTY_IDENTIFIER As String = "BlockModel"
    Private _blockModel As UUBase.Common.Core.BlockModel

    ''' <summary>
    ''' PreserveSig:=False makes the interop layer turn a failing HRESULT into a .NET exception
    ''' instead of returning it as a code. The Boolean argument is marshalled as a 4-byte Win32
    ''' BOOL. The empty body is normal for a Declare-style import, because the implementation lives
    ''' in dwmapi.dll.
    ''' </summary>
    <DllImport("dwmapi.dll", EntryPoint:="DwmEnableComposition", PreserveSig:=False)>
    Public Shared Function DwmEnableComposition(fEnable As Boolean) As Integer
    End Function
End Class
