' Holds a project's document state: header, scenarios, CAD meshes, planes, paths, point assets,
' comparisons and the blasting parameters, each paired with a property-name constant. Handlers on
' the observable collections mark the project dirty and raise refresh flags, and applicationIdle
' later turns those flags into one display reset per kind, so many edits between idle calls cost
' one rebuild. Comparison additions and removals are mirrored into the project tree when a tree
' exists. Both constructors build the collections and their handlers first, then fill the project
' from defaults or from a stream, and finally clear the dirty state.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Windows.Forms
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.UI.Assets
Imports calmeZo.Utilities
Imports Lansaren.Api.Models
Imports Newtonsoft.Json
Imports ProjectTree.NodeClass
Imports Serilog
Imports UU_CAD
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Names
Imports UUBase.RingGeneration
Imports UUBase.Common.Utils.Calculations
Imports Aegis.UIInterfaces
Imports Stroma.Grid
Imports CalteNor
Imports calmeZo.Globals

Partial Public Class Project
    Implements INotifyPropertyChanged, ICloneable, IDisposable, IBinaryReportsCollection

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with the given name as is, without checking that a property of that
    ''' name exists.
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' A PI_NOT_POLY_LINE_NODES notification returns before SetIsDirty, so that name on its own
    ''' never marks the project changed here; any other name not in the list does.
    ''' </summary>
    Private Sub ProjectPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = "" OrElse e.PropertyName = PI_NOT_POLY_LINE_NODES OrElse e.PropertyName = "" Then Return
        SetIsDirty()
    End Sub


#Region " Actions when idle "


    ''' <summary>
    ''' The _Requires... flags are set by the change handlers below and cleared by applicationIdle
    ''' only after the matching reset has run.
    ''' </summary>
    Private _RequiresCadMeshRefresh As Boolean

    Private _RequiresCadPlaneRefresh As Boolean

    Private _RequiresCadPathRefresh As Boolean

    Private _RequiresCADEntitiesRefresh As Boolean

    Private _RequiresUIRefresh As Boolean
    Private _RequiresValidation As Boolean
    Private _RequiresUndoRedoStackUpdate As Boolean

    Private _RequiresTreeRefresh As Boolean
    Private _RequiresPointRefresh As Boolean
    Private _RequiresBlockModelRefresh As Boolean
    Private _RequiresComparisonRefresh As Boolean


    Dim IsDirtyNodeVisibility As Dictionary(Of String, Boolean)

#End Region

#Region " Project Tree "
    Public Const PI_NOT_POLY_LINE_NODES = "Str_Not_PolyLine_Nodes"

    Private mMineNode As GenericProjectTreeNode(Of Mine)
    Private mOreNode As GenericProjectTreeNode(Of Rock)
    Private mHostRockNode As GenericProjectTreeNode(Of Rock)
    Private mWireframeCollectionNode As WireframeCollectionNode
    Private mPlaneCollectionNode As PlaneCollectionNode
    Private mPointAssetCollectionNode As PointAssetCollectionNode
    Private mPolylineCollectionNode As PolylineCollectionNode
    Private mCADServicesNode As MeshCollectionTreeNode
    Private mCADLineWorkNode As MeshCollectionTreeNode
    Private mCADPlanesNode As MeshCollectionTreeNode
    Private mRingSetNode As RingSetTreeNode
    Private mBlockModelNode As BlockModelNode

    'To keep project dirtyness when the mesh is hidden by user.
    Private hiddenMeshesType As Dictionary(Of Tuple(Of AegisMesh.MeshType, String), Boolean)
    ''' <summary>
    ''' Visibility states keyed by name, one dictionary per kind of CAD tree node.
    ''' </summary>
    Private IsDirtyLWNodeVisibility, IsDirtyCADPlaneNodeVisibility, IsDirtyCADServicesNodeVisibility As Dictionary(Of String, Boolean)

    Private firstNonDirtyMeshNodeType As Tuple(Of AegisMesh.MeshType, String)

#End Region


    ''' <summary>
    ''' Each constant holds the property name paired with the field that follows it, for use as
    ''' PropertyName in change notifications and in comparisons against it.
    ''' </summary>
    Public Const ISDIRTY_PROPERTY_IDENTIFIER = "IsDirty"
    Private _IsDirty As Boolean

    Public Const PI_PROJECT_DISPLAY_SETTINGS = "DisplaySettings"
    Private _PI_PROJECT_DISPLAY_SETTINGS As ProjectDisplaySettings
    Public Const HEADER_PROPERTY_IDENTIFIER = "Header"
    Private _Header As ProjectHeader

    Public Const REFERENCE_LINE_PROPERTY_IDENTIFIER = "ReferenceLine"
    Private _ReferenceLine As AegisPath

    Public Const TARGET_LINE_PROPERTY_IDENTIFIER = "TargetLine"
    Private _TargetLine As AegisPath

    Public Const OFFSET_LINE_PROPERTY_IDENTIFIER = "OffsetLine"
    Private _OffsetLine As AegisPath

    Public Const GLOBAL_SETTINGS_PROPERTY_IDENTIFIER = "GlobalSettings"
    Private _GlobalSettings As GlobalSettings

    Public Const DRILL_DIRECTION_PROPERTY_IDENTIFIER = "DrillDirection"
    Private _DrillDirection As DrillDirectionType

    Public Const CUSTOM_DRILL_DIRECTION_ANGLE_PROPERTY_IDENTIFIER = "CustomDrillDirectionAngle"
    Private _CustomDrillDirectionAngle As CustomDrillDirectionAngleValues

    Public Const METRIC_PROPERTY_IDENTIFIER = "Metric"
    Private _Metric As Boolean

    Public Const PI_LANSAREN_USERNAME = "LansarenUsername"
    Private _LansarenUsername As String = String.Empty

    Public Const PI_LANSAREN_SITE = "LansarenSite"
    Private _LansarenSite As Integer

    Public Const CAD_MESHES_PROPERTY_IDENTIFIER = "CADMeshes"
    Private _CADMeshes As ObservableCollectionWithElementPropertyChanged(Of CADMesh)

    Public Const PI_CAD_PLANES = "CADPlanes"
    Private _CADPlanes As ObservableCollectionWithElementPropertyChanged(Of CADPlane)


    Public Const CAD_PATHS_PROPERTY_IDENTIFIER = "CADPaths"
    Private _CADPaths As ObservableCollectionWithElementPropertyChanged(Of CADLinearPath)

    Public Const CAD_RING_SET_REFERENCE_LINE_PATHS_PROPERTY_IDENTIFIER = "CADRingSetReferenceLinePaths"
    Private WithEvents _CADRingSetReferenceLinePaths As ObservableCollectionWithElementPropertyChanged(Of CADLinearPath)

    Private _PointAssets As ObservableCollectionWithElementPropertyChanged(Of PointAsset)

    Public Const CAD_ENTITIES_PROPERTY_IDENTIFIER = "CADEntities"
    Private _CADEntities As ObservableCollectionWithElementPropertyChanged(Of CADEntity)

    ''' <summary>
    ''' Mirrors a ring removed from a RingEntity list into _CADEntities; the CType needs the item to
    ''' be a CADEntity at run time, or it throws.
    ''' </summary>
    Private Sub RemoveRingFromCADEntities(ByVal sender As System.Object, e As ExtendedBindingList(Of RingEntity).ItemEventArgs)
        _CADEntities.Remove(CType(e.Item, CADEntity))
    End Sub

    ''' <summary>
    ''' Mirrors a ring added to a RingEntity list into _CADEntities, keeping both collections in
    ''' step.
    ''' </summary>
    Private Sub AddRingToCadEntities(ByVal sender As System.Object, e As ExtendedBindingList(Of RingEntity).ItemEventArgs)
        _CADEntities.Add(CType(e.Item, CADEntity))
    End Sub

    ''' <summary>
    ''' A HostRock change raises PI_NOT_POLY_LINE_NODES only once a project tree exists; every
    ''' property change reaching this handler marks the project dirty.
    ''' </summary>
    Private Sub MineHostHostNodePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = HOST_ROCK_PROPERTY_IDENTIFIER AndAlso _ProjectTree IsNot Nothing Then OnPropertyChanged(PI_NOT_POLY_LINE_NODES)
        SetIsDirty()
    End Sub

    Public Const PROJECT_TREE_PROPERTY_IDENTIFIER = "ProjectTree"

    Public Const MINE_PROPERTY_IDENTIFIER = "Mine"
    Private _Mine As Mine

    Public Const ORE_PROPERTY_IDENTIFIER = "Ore"
    Private _Ore As Rock

    Public Const HOST_ROCK_PROPERTY_IDENTIFIER = "HostRock"
    Private _HostRock As Rock

    Public Const CHARGE_DIAMETER_PROPERTY_IDENTIFIER = "ChargeDiameter"
    Private _ChargeDiameter As Double

    Public Const BOREHOLE_DIAMETER_PROPERTY_IDENTIFIER = "BoreholeDiameter"
    Private _BoreholeDiameter As Double

    Public Const STOPE_LAYOUT_PARAMETERS_PROPERTY_IDENTIFIER = "StopeLayoutParameters"
    Private _StopeLayoutParameters As StopeLayoutParameters

    Public Const DRILLING_PARAMETERS_PROPERTY_IDENTIFIER = "DrillingParameters"
    Private _DrillingParameters As DrillingParameters

    Public Const LOADING_PARAMETERS_PROPERTY_IDENTIFIER = "LoadingParameters"
    Private _LoadingParameters As LoadingParameters

    Public Const PRIMING_PARAMETERS_PROPERTY_IDENTIFIER = "PrimingParameters"
    Private _PrimingParameters As PrimingParameters

    Public Const TIMING_PARAMETERS_PROPERTY_IDENTIFIER = "TimingParameters"
    ''' <summary>
    ''' Created with the project, unlike StopeLayoutParameters, DrillingParameters and the other
    ''' parameter fields, which stay Nothing until assigned.
    ''' </summary>
    Private _TimingParameters As New TimingParameters

    Public Const SEQUENCING_PARAMETERS_PROPERTY_IDENTIFIER = "SequencingParameters"
    Private _SequencingParameters As New SequencingParameters

    Public Const DEFAULT_STOPE_OUTLINE_PROPERTY_IDENTIFIER = "DefaultStopeOutline"
    Private _DefaultStopeOutline As AegisMesh

    Public Const ACTIVE_SCENARIO_PROPERTY_IDENTIFIER = "ActiveScenario"
    Private _ActiveScenario As Scenario

    Public Const SCENARIOS_PROPERTY_IDENTIFIER = "Scenarios"
    Private _Scenarios As ObservableCollectionWithElementPropertyChanged(Of Scenario)

    Public Const HOLE_NAMING_CONVENTION_PROPERTY_IDENTIFIER = "HoleNamingConvention"
    Private _HoleNamingConvention As SequentialNamingConvention

    Public Const RING_NAMING_CONVENTION_PROPERTY_IDENTIFIER = "RingNamingConvention"
    Private _RingNamingConvention As RingNamingConvention

    Private _BinaryReports As ObservableCollection(Of BinaryReport)

    Public Const DEFAULT_DRILL_ID_PROPERTY_IDENTIFIER = "DefaultDrillId"
    Private _DefaultDrillId As String

    Public Const DEFAULT_EXPLOSIVE_ID_PROPERTY_IDENTIFIER = "DefaultExplosiveId"
    Private _DefaultExplosiveId As String

    Public Const DEFAULT_PRIMER_ID_PROPERTY_IDENTIFIER = "DefaultPrimerId"
    Private _DefaultPrimerId As String

    Public Const DEFAULT_DETONATOR_ID_PROPERTY_IDENTIFIER = "DefaultDetonatorId"
    Private _DefaultDetonatorId As String

#Region "Comparison"


    Public Const BLOCK_MODEL_PROPERTY_IDENTIFIER = "BlockModel"
    Private _BlockModel As BlockModel

    Public Const LEGEND_PROPERTY_IDENTIFIER = "Legend"
    Private _Legend As Legend

    Public Const BLOCK_MODEL_DISPLAY_PARAMETERS_PROPERTY_IDENTIFIER = "BlockModelDisplayParameters"

    Public Const BLOCK_MODEL_ENTITY_PROPERTY_IDENTIFIER = "BlockModelEntity"


    Public Const FIELD_PROPERTY_IDENTIFIER = "Field"


    Public Const SHOW_BLOCK_MODEL_AS_GRADE_FIELD_PROPERTY_IDENTIFIER = "ShowBlockModelAsGradeField"

    Public Const COMPARISONS_PROPERTY_IDENTIFIER = "Comparisons"
    Private _Comparisons As ObservableCollectionWithElementPropertyChanged(Of Comparison)


    ''' <summary>
    ''' Clears the block model entity, the grade-field flag and the field together, so no display
    ''' setting is left referring to a block model view that no longer applies.
    ''' </summary>
    Private Sub ClearBlockModelDisplayOnChange(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = "" Then
            Me.BlockModelEntity = Nothing
            ShowBlockModelAsGradeField = False
            Field = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Handles both sides of a change to the comparison collection: new items get this project as
    ''' owner and, when a tree exists, a tree node each, and removed items lose their owner and
    ''' their node.
    ''' </summary>
    Private Sub ComparisonsRemoveHandler(ByVal sender As System.Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If e.NewItems IsNot Nothing Then
            For Each comp As Comparison In e.NewItems
                comp.Project = Me
            Next
            ' CreateTreeNodes runs once after all new comparison nodes are added, not once per
            ' comparison.
            If _ProjectTree IsNot Nothing Then
                For Each comp As Comparison In e.NewItems
                    _ProjectTree.add(New ComparisonNode(comp, _GlobalSettings))
                Next
                CreateTreeNodes()
            End If
        End If
        If e.OldItems IsNot Nothing Then
            For Each comp As Comparison In e.OldItems
                comp.Project = Nothing
                'Try to find project node for comp and remove it from the tree
                Dim RemcomparisonNode As ComparisonNode = Nothing
                ' Searches only the tree's direct children, matching by reference; if several
                ' nodes held the same comparison, the last one found is the one removed, so one
                ' node goes per removed comparison.
                If _ProjectTree IsNot Nothing Then
                    For Each child As AbstractProjectTreeNode In _ProjectTree.Children
                        If TypeOf child Is ComparisonNode Then
                            Dim CompNode As ComparisonNode = child
                            If CompNode.Comparison Is comp Then
                                RemcomparisonNode = CompNode
                            End If
                        End If
                    Next
                    If RemcomparisonNode IsNot Nothing Then _ProjectTree.Remove(RemcomparisonNode)
                End If
            Next
        End If
    End Sub

#End Region

    Public Const DRILL_PROPERTY_IDENTIFIER = "Drill"
    Private _Drill As DrillRig

    Public Const EXPLOSIVE_PROPERTY_IDENTIFIER = "Explosive"
    Private _Explosive As Explosive

    Public Const PRIMER_PROPERTY_IDENTIFIER = "Primer"
    Private _Primer As Primer

    Public Const DETONATOR_PROPERTY_IDENTIFIER = "Detonator"
    Private _Detonator As Detonator

    ''' <summary>
    ''' Shared by every Project in the process and starting at -1, unlike the per-instance string
    ''' beside it.
    ''' </summary>
    Private Shared _StaticUniqueFileIdWithinSession As Integer = -1
    Private _UniqueFileIdWithinSession As String


    ''' <summary>
    ''' The file format written for a release: 27 for release 71 (no release name, Lansaren
    ''' account or point assets), 31 from release 76 on.
    ''' </summary>
    Private ReadOnly _MemberVersions As New Dictionary(Of Integer, Integer) From {{71, 27}, {76, 31}}

    Private Const _VersionFromAegis2024 As Integer = 7

    Private _AegisDocumentHasLowHashClash As Boolean

#Region "Changes tracking "

    ''' <summary>
    ''' Any add, remove or reset in the mesh collection requests a mesh refresh and marks the
    ''' project dirty.
    ''' </summary>
    Private Sub CollectionOfMeshesChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        _RequiresCadMeshRefresh = True
        SetIsDirty()
    End Sub

    ''' <summary>
    ''' Only a change to GroupName, Id, the selected state or Type requests a refresh; e.g. a
    ''' renamed group sets the flag, while a change to any other mesh property just marks the
    ''' project dirty.
    ''' </summary>
    Private Sub CollectionOfMeshesItemChanged(ByVal sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of CADMesh).ElementPropertyChangedEventArgs)
        If e.PropertyName = NameOf(AegisMesh.GroupName) OrElse e.PropertyName = NameOf(AegisMesh.Id) OrElse e.PropertyName = CADMesh.SELECTED_PROPERTY_IDENTIFIER OrElse
            e.PropertyName = NameOf(AegisMesh.Type) Then _RequiresCadMeshRefresh = True
        SetIsDirty()
    End Sub

    Private Sub CollectionOfPlanesChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        _RequiresCadPlaneRefresh = True
        SetIsDirty()
    End Sub
    ''' <summary>
    ''' Point assets share the CAD entities flag, so applicationIdle answers their changes with
    ''' resetPointAssets.
    ''' </summary>
    Private Sub CollectionOfPointAssetsChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        _RequiresCADEntitiesRefresh = True
        SetIsDirty()
    End Sub

    ''' <summary>
    ''' Visible, GroupName and Name changes request a point asset redraw; every item change marks
    ''' the project dirty.
    ''' </summary>
    Private Sub CollectionOfPointAssetsItemChanged(ByVal sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of PointAsset).ElementPropertyChangedEventArgs)
        If e.PropertyName = NameOf(PointAsset.Visible) OrElse e.PropertyName = NameOf(PointAsset.GroupName) OrElse e.PropertyName = NameOf(PointAsset.Name) Then _RequiresCADEntitiesRefresh = True
        SetIsDirty()
    End Sub
    ''' <summary>
    ''' Only a group, selection or Id change requests a plane refresh; other plane edits only mark
    ''' the project dirty.
    ''' </summary>
    Private Sub CollectionOfPlanesItemChanged(ByVal sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of CADPlane).ElementPropertyChangedEventArgs)
        If e.PropertyName = NameOf(AegisPlane.GroupName) OrElse e.PropertyName = CADPlane.PI_SELECTED OrElse
            e.PropertyName = NameOf(AegisPlane.Id) Then _RequiresCadPlaneRefresh = True
        SetIsDirty()
    End Sub

    ''' <summary>
    ''' Path collection changes lead to resetReferenceLines on the next idle call.
    ''' </summary>
    Private Sub CollectionOfPathsChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)

        _RequiresCadPathRefresh = True
        SetIsDirty()
    End Sub

    ''' <summary>
    ''' Unlike meshes, a path's visibility change also requests a refresh, along with group,
    ''' selection and Id changes.
    ''' </summary>
    Private Sub CollectionOfPathsItemChanged(ByVal sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of CADLinearPath).ElementPropertyChangedEventArgs)
        If e.PropertyName = NameOf(AegisPath.GroupName) OrElse
            e.PropertyName = CADLinearPath.SELECTED_PROPERTY_IDENTIFIER OrElse e.PropertyName = NameOf(AegisPath.Id) OrElse e.PropertyName = CADLinearPath.VISIBLE_PROPERTY_IDENTIFIER Then _RequiresCadPathRefresh = True
        SetIsDirty()
    End Sub

#End Region

    ''' <summary>
    ''' Runs each pending reset in a fixed order: meshes, planes, reference lines, then point
    ''' assets. A flag is cleared only after its reset returns, so if a reset throws, its flag stays
    ''' set and the reset is tried again on the next call.
    ''' </summary>
    Public Sub applicationIdle(sender As Object, e As EventArgs)
        If _RequiresCadMeshRefresh Then
            resetMeshes()
            _RequiresCadMeshRefresh = False
        End If

        If _RequiresCadPlaneRefresh Then
            resetPlanes()
            _RequiresCadPlaneRefresh = False
        End If

        If _RequiresCadPathRefresh Then
            resetReferenceLines()
            _RequiresCadPathRefresh = False
        End If

        If _RequiresCADEntitiesRefresh Then
            resetPointAssets()
            _RequiresCADEntitiesRefresh = False
        End If

    End Sub


    ''' <summary>
    ''' Asks every ring set in every scenario to reset its mesh dependencies; a scenario with no
    ''' ring sets is passed over.
    ''' </summary>
    Private Sub ResetRingSetsMeshDependancies()
        For Each Scenario As Scenario In _Scenarios
            For Each Ringset As RingSet In Scenario.RingSets
                Ringset.ResetMeshDependancies()
            Next
        Next
    End Sub

#Region " Constructors "

    ''' <summary>
    ''' A new project: a new header, its collections empty, one scenario, the active one, and the
    ''' naming rules of its rings and holes.
    ''' </summary>
    Public Sub New()
        ' Collections and handlers must exist before the scenario is added below, since adding to
        ' _Scenarios raises OnScenariosCollectionChanged.
        InitializeCollections()
        Header = New ProjectHeader()
        _Scenarios.Add(New Scenario(Scenario.DEFAULT_PREFIX))
        ' The active scenario is set only after the add, so _Scenarios(0) is the scenario just
        ' created.
        ActiveScenario = _Scenarios(0)
        ' Rings and holes are numbered from 1 until the user sets other naming rules.
        _HoleNamingConvention = New SequentialNamingConvention()
        _RingNamingConvention = New RingNamingConvention(New SequentialNamingConvention())
        ' Comes last, so whatever the setup steps above flagged, a new project starts out
        ' unchanged.
        ResetIsDirty()
    End Sub

    ''' <summary>
    ''' Reads a project written by WriteToStream.
    ''' </summary>
    Public Sub New(input As IO.Stream)
        ' ReadProject fills collections that must already exist with their handlers attached.
        InitializeCollections()
        ReadProject(input)
        ' Clears the dirty state raised while the stream was being read, so a freshly loaded
        ' project counts as unchanged.
        ResetIsDirty()
    End Sub

    ''' <summary>
    ''' The collections with their change handlers, and the saved tree states empty.
    ''' </summary>
    Private Sub InitializeCollections()
        ' Each collection is created before its handlers are attached; replacing a collection
        ' later would leave the new one without these handlers.
        _Scenarios = New ObservableCollectionWithElementPropertyChanged(Of Scenario)
        AddHandler _Scenarios.CollectionChanged, AddressOf OnScenariosCollectionChanged
        _Comparisons = New ObservableCollectionWithElementPropertyChanged(Of Comparison)
        AddHandler _Comparisons.CollectionChanged, AddressOf ComparisonsRemoveHandler
        _CADMeshes = New ObservableCollectionWithElementPropertyChanged(Of CADMesh)
        AddHandler _CADMeshes.CollectionChanged, AddressOf CollectionOfMeshesChanged
        AddHandler _CADMeshes.ElementPropertyChanged, AddressOf CollectionOfMeshesItemChanged
        _CADPlanes = New ObservableCollectionWithElementPropertyChanged(Of CADPlane)
        AddHandler _CADPlanes.CollectionChanged, AddressOf CollectionOfPlanesChanged
        AddHandler _CADPlanes.ElementPropertyChanged, AddressOf CollectionOfPlanesItemChanged
        _CADPaths = New ObservableCollectionWithElementPropertyChanged(Of CADLinearPath)
        AddHandler _CADPaths.CollectionChanged, AddressOf CollectionOfPathsChanged
        AddHandler _CADPaths.ElementPropertyChanged, AddressOf CollectionOfPathsItemChanged
        _PointAssets = New ObservableCollectionWithElementPropertyChanged(Of PointAsset)
        AddHandler _PointAssets.CollectionChanged, AddressOf CollectionOfPointAssetsChanged
        AddHandler _PointAssets.ElementPropertyChanged, AddressOf CollectionOfPointAssetsItemChanged
        ' This method attaches no handlers to _CADRingSetReferenceLinePaths, _CADEntities or
        ' _BinaryReports, so changes to them do not reach SetIsDirty through it.
        _CADRingSetReferenceLinePaths = New ObservableCollectionWithElementPropertyChanged(Of CADLinearPath)
        _CADEntities = New ObservableCollectionWithElementPropertyChanged(Of CADEntity)
        _BinaryReports = New ObservableCollection(Of BinaryReport)
        ' Group visibility and expanded-state dictionaries start empty on each construction, for a
        ' new project and for one read from a stream alike.
        m_ScenarioVisibility = New Dictionary(Of String, Boolean)
        m_PlaneGroupVisibility = New Dictionary(Of String, Boolean)
        m_PointAssetGroupVisibility = New Dictionary(Of String, Boolean)
        m_PolylineGroupVisibility = New Dictionary(Of String, Boolean)
        _meshGroupExpandedStates = New Dictionary(Of Tuple(Of AegisMesh.MeshType, String), Boolean)
    End Sub

#End Region

End Class
