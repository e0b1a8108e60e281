Imports System.ComponentModel
Imports System.Threading
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.Common.Core
Imports UU_CAD
Imports UUBase.RingGeneration
Imports UUBase
Imports CalteNor
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevComponents.DotNetBar
Imports System.Drawing
Imports DevComponents.DotNetBar.Controls

' Allows to generate the parameters required to create a full RingSet
''' - RingSet general parameters (IsToe, Layout, etc.)
''' - Holes parameters (Deviation)
''' - Charges parameters (Control, Explosive type, etc.)
''' - Primer and detonators parameters (Primerlocation, Hole primer designs, etc)
''' It adds values to the RingSet and updates it with the specified parameters.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CreateRingSet5
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents RestoreParametersButton As Forms.Create_New_RingSet.RestoreRingSetParametersButton2
    Friend WithEvents outputGrid As DevComponents.DotNetBar.SuperGrid.SuperGridControl
    Friend WithEvents GridColumn1 As DevComponents.DotNetBar.SuperGrid.GridColumn
    Friend WithEvents GridColumn2 As DevComponents.DotNetBar.SuperGrid.GridColumn
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

#Region "Members"

#Region "Create Form"

    ''' <summary>
    ''' RingSet being built (modified)
    ''' </summary>
    Private _RingSet As RingSet

    Private _RingSetAtOpen As RingSet

    Private _RingSetAtClose As RingSet

    ''' <summary>
    ''' The ID of the StopeLayout that new Ring Sets should be added to
    ''' </summary>
    ''' <remarks></remarks>
    Private _StopeLayoutId As Integer

    ''' <summary>
    ''' True if we are editing the alpha shape rotation convention via Create RingSet form
    ''' </summary>
    ''' <remarks></remarks>
    Private _editingAlphaShapeRotationFromCreateRingSet As Boolean

    ''' <summary>
    ''' The list of Ring Entities that get added with the Ring Set when Create Ring Set is activated.  Note that in general, the Ring Entities in the list will become invalid (they won't be able to apply themselves to a RingSet), because the Create Form will create new copies of the RingSetParameters.  So Ring Entities that are added to the Ring Set must always retreive fresh copies of the parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Private _AdditionalRings As List(Of RingEntity)

    Private _BuildLinesEnable As Boolean

    Private _DrillRig As DrillRig

    Private _strikeMesh As AegisMesh

    ''' <summary>
    ''' Renders 2D bore holes
    ''' </summary>
    ''' <remarks></remarks>
    Private _holeView As AegisPath

    ''' <summary>
    ''' Renders left burden(s)
    ''' </summary>
    ''' <remarks></remarks>
    Private _leftBurdenPath As AegisPath

    ''' <summary>
    ''' Renders right burden(s)
    ''' </summary>
    ''' <remarks></remarks>
    Private _rightBurdenPath As AegisPath

    ''' <summary>
    ''' Store the current run in a cancellation token to enable cancelling of the drawing operation
    ''' </summary>
    ''' <remarks></remarks>
    Private _cancellationTokenSource As Threading.CancellationTokenSource

    ''' <summary>
    ''' The thread that will create the output to ensure the UI is not blocked
    ''' </summary>
    ''' <remarks></remarks>
    Private _createThread As Threading.Thread

    ''' <summary>
    ''' True when changes have been made to all parameters, such as when drawings should be updated.
    ''' </summary>
    ''' <remarks></remarks>
    Private _refreshDueToParameterChange As Boolean

    Private _openScenario As Scenario

    Private _closeScenario As Scenario

    Private _tempScenario As Scenario

    Private _AdditionalRings2 As List(Of RingEntity)

    Private _currentCADView As CADViewportControl

    Private _originalLoadBeforeChargingAndOwnerAerialUnits As Boolean

    Private _currentRingIndex As Integer

    ''' <summary>
    ''' Holds references to all the parameters required to create the final ring set.  This is updated as the parameters are changed by the user.  Using cached values rather than relying on the form controls allows for logic when applying the parameters to check what parameters have changed, and avoid wiping out values.
    ''' </summary>
    ''' <remarks></remarks>
    Private _stopeLayoutParameters As StopeLayoutParameters

    Private _drillingParameters As DrillingParameters

    Private _loadingParameters As LoadingParameters

    Private _primingParameters As PrimingParameters

#End Region

#End Region

#Region "Methods"

#Region "Activate"

    ''' <summary>
    ''' Windows Forms controls may only be touched from the thread that created them. Work done on a
    ''' separate thread, such as _createThread, has to post its UI updates through this context
    ''' instead of calling the controls directly.
    ''' </summary>
    Private _triggerUIThreadContext As WindowsFormsSynchronizationContext

#End Region

#Region "Create Form"

#End Region

#End Region

#Region "DisplayUnits"

#Region "Members"

    ''' <summary>
    ''' PropertyChanged reports the changed property by name as a plain string. Keeping that name in
    ''' one constant means the code that raises the notification and the code that listens for it
    ''' always compare the same text.
    ''' </summary>
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"

    ''' <summary>
    ''' True when the data from the views is in display units
    ''' </summary>
    ''' <remarks></remarks>
    Private _currentlyInDisplayUnits As Boolean

    ''' <summary>
    ''' Stores original values for lines.  These are re-displayed when going back to base units
    ''' </summary>
    ''' <remarks></remarks>
    Private _originalPatternLength As Double

    ''' <summary>
    ''' This is read together with _originalPatternLength when switching back to base units. Both
    ''' have to be captured before the view values are converted to display units.
    ''' </summary>
    Private _originalFloorElevation As Double

#End Region

#End Region

#Region "Preview Rendering"

#Region "Members"

    Private _previewChartSeriesLabels As List(Of Tuple(Of String, Drawing.Color))

    '********************************************************************************************
    'Constants

    Private Const N_SERIES_PER_RING As Integer = 4

#End Region

#End Region

#Region "New Create Ringset (from Mass Eidtor R5..)"

    Private oldHolesTbDisplay As Object

    Private _previewOpen As Boolean

    Private _SaveToRingSet As RingSet

    Private _additonalRings As List(Of RingEntity)

    'global values

    ''' <summary>
    ''' The cached user applied [and unapplied] parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Private _userParameters As CachedRingsetParameters2

    Private _BuildLinesState As Boolean

    ''' <summary>
    ''' This holds a value of the PlacementType declared by AddRingParametersControl. It can only
    ''' take values that enum defines.
    ''' </summary>
    Private _placementType As Views.Controls.AddRingParametersControl.PlacementType

    ''' <summary>
    ''' The description and the pattern are separated by "|". A file dialog using this filter lists
    ''' only files ending in .aegisnrs.
    ''' </summary>
    Private Const _ringSetFileFilter As String = "aegisnrs (Create New Ring Set Parameter Settings) (*.aegisnrs)|*.aegisnrs"

#End Region

    ''' <summary>
    ''' The ring set creation window for a new ring set of the active scenario, its rings placed at
    ''' burden distances (copyFromExistingRings False) or copied from existing ring planes.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, viewport As CADViewportControl, copyFromExistingRings As Boolean)
        Me.New(globalSettings, viewport, CType(Nothing, RingSet))
        _copyFromExistingRings = copyFromExistingRings
    End Sub

    ''' <summary>
    ''' The ring set creation window; with a ring set given (append rings) the generated rings
    ''' continue that set, numbered after its last ring. The rings are previewed in the viewport.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, viewport As CADViewportControl, ringSet As RingSet)
        MyBase.New(globalSettings)
        InitializeComponent()
        _originalCADViewport = viewport
        _currentCADView = viewport
        syncThis = New Object()
        _vRuleRingNamingConvention_ThreadLock = New Object()
        _ringSetCollectionServiceLock = New Object()
        dicedBunchOfNewRings = New List(Of RingEntity)()
        notificationsCollection = New List(Of Tuple(Of String, Color))()
        _rings = New List(Of RingEntity)()
        _SaveToRingSet = ringSet
        ' Cancel puts back the scenario and ring set active at opening.
        _originalActiveScenario = globalSettings.ActiveProject.ActiveScenario
        _goodringset = _originalActiveScenario.ActiveRingSet
        If ringSet IsNot Nothing Then
            _ringSet2 = ringSet
            _firstRingNumber = ringSet.RingEntities.Count + 1
            ' Cancel gives the appended set back its own rings and parameters.
            genRings = New List(Of RingEntity)(ringSet.RingEntities)
            backupStopeLayoutParameters = ringSet.StopeLayoutParameters
            backupDrillingParameters = ringSet.DrillingParameters
            backupLoadingParameters = ringSet.LoadingParameters
            backupPrimingParameters = ringSet.PrimingParameters
        End If

        InitializeSuperToolTip()
        InitializeUIElements()
        IntializeForm()
        LoadCacheRingsetParameters2()
        ' Appended rings continue along the set's own reference line.
        If ringSet IsNot Nothing Then _referenceLine = ringSet.ReferenceLine
        AddHandler Me.FormClosing, AddressOf CreateRingSet5_FormClosing
        AddHandler okButton.Click, AddressOf OKButton_Click
        AddHandler cancelCreateRingSetButton.Click, AddressOf CancelButton_Click
        AddHandler AddRingParametersControl.placementTypeCombobox.SelectedIndexChanged, AddressOf PlacementTypeChanged
        AddHandler RingSetParametersControl.drillDirectionCombobox.SelectedIndexChanged, AddressOf frmCreateRingSet4_BeginRingSetDefinitionRequested
        ' The info buttons beside the chosen explosive, primer, detonator and rig show its properties.
        AddHandler ChargesParametersControl.explosiveDatabaseProductButton.Click, AddressOf ShowExplosivePropertiesViewButton_Click
        AddHandler PrimersAndDetonatorsControl.openPrimerDatabaseItemButton.Click, AddressOf ShowPrimerPropertiesViewButton_Click
        AddHandler PrimersAndDetonatorsControl.openDetonatorDatabaseButton.Click, AddressOf ShowDetonatorPropertiesViewButton_Click
        AddHandler RingSetParametersControl.openDrillRigDatabaseButton.Click, AddressOf DrillRigInfoButton_Click
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base class Dispose still runs even if disposing the
        ' components throws. Without it, the form's own resources would not be released on that
        ' path.
        Try
            ' disposing is False when this runs from the finalizer. Other managed objects may
            ' already have been finalized by then, so components are only disposed on an explicit
            ' Dispose. The Nothing check covers the case where the designer never created the
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This has to run last so the base form is torn down after the components it may still
            ' reference.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
