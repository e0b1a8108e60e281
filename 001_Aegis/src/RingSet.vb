Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Names
Imports UUBase.RingGeneration

Partial Public Class RingSet
    Implements ICoreEntity, INotifyPropertyChanged, ICloneable, IExportable, UIInterfaces.IBinaryReportsCollection


#Region "Fields"

    Private _stateFlag As Boolean

#Region "Temporary Fields for UU_DE to be removed when Model-View separation applied"
    Private _surveyedHoleData As List(Of SurveyedHoleData)
#End Region

    Private _displaySettings As RingSetDisplaySettings
    Public Const PI_DISPLAY_SETTINGS As String = NameOf(DisplaySettings)

#Region "Persisted Fields"
    ''' <summary>
    ''' NameOf keeps these identifiers in step with the property names, and listeners match
    ''' PropertyChangedEventArgs.PropertyName against them.
    ''' </summary>
    Public Const ID_PROPERTY_IDENTIFIER As String = NameOf(Id)
    Private _id As String

    Public Const CREATE_DATE_PROPERTY_IDENTIFIER As String = NameOf(CreateDate)
    Private _createDate As DateTime

    Public Const SOURCE_PROPERTY_IDENTIFIER As String = NameOf(Source)
    Private _source As SourceType

    Public Const SOURCE_FILE_PROPERTY_IDENTIFIER As String = NameOf(SourceFile)
    Private _sourceFile As String

    Public Const VISIBLE_PROPERTY_IDENTIFIER As String = NameOf(Visible)
    Private _visible As Boolean

    Public Const SELECTED_RING_PROPERTY_IDENTIFIER = NameOf(SelectedRing)
    Private _selectedRing As RingEntity

    Public Const TARGET_LINE_PROPERTY_IDENTIFIER As String = NameOf(TargetLine)
    Private _targetLine As AegisPath

    Public Const OFFSET_LINE_PROPERTY_IDENTIFIER As String = NameOf(OffsetLine)
    Private _offsetLine As AegisPath

    Public Const DOWNHOLES_PROPERTY_IDENTIFIER As String = NameOf(Downholes)
    Private _downholes As Boolean

    Public Const STOPE_LAYOUT_PARAMETERS_PROPERTY_IDENTIFIER As String = NameOf(StopeLayoutParameters)
    Private _stopeLayoutParameters As StopeLayoutParameters

    Public Const DRILLING_PARAMETERS_PROPERTY_IDENTIFIER As String = NameOf(DrillingParameters)
    Private _drillingParameters As DrillingParameters

    Public Const LOADING_PARAMETERS_PROPERTY_IDENTIFIER As String = NameOf(LoadingParameters)
    Private _loadingParameters As LoadingParameters

    Public Const PRIMING_PARAMETERS_PROPERTY_IDENTIFIER As String = NameOf(PrimingParameters)
    Private _primingParameters As PrimingParameters

    Private _referenceLine As AegisPath
    Public Const PI_REFERENCE_LINE = NameOf(ReferenceLine)

    Private _drillRig As DrillRig

    Public Const STOPE_OUTLINE_PROPERTY_IDENTIFIER As String = NameOf(StopeOutline)
    Private _stopeOutline As AegisMesh
#End Region

    Public Const PiContainsLockedHoles As String = NameOf(ContainsLockedHoles)

    Private _comments As String
    Public Const PI_COMMENTS As String = NameOf(Comments)

#Region "Naming Convention"
    Public Const RING_NAMING_CONVENTION_PROPERTY_IDENTIFIER As String = NameOf(RingNamingConvention)
    Private _ringNamingConvention As RingNamingConvention

    Public Const HOLE_NAMING_CONVENTION_PROPERTY_IDENTIFIER As String = NameOf(HoleNamingConvention)
    Private _holeNamingConventions As SequentialNamingConvention
#End Region

    Private _manualToeAndCollarSpacing As Boolean
    Public Const PI_USEMANUALTOEANDCOLLARSPACING As String = NameOf(UseManualToeAndCollarSpacing)

    Private _manualToeSpacing As Double
    Public Const PI_MANUALTOESPACING As String = NameOf(ManualToeSpacing)

    Private _manualCollarSpacing As Double
    Public Const PI_MANUALCOLLARSPACING As String = NameOf(ManualCollarSpacing)

    Public Const PI_USE_MANUAL_CHARGE_SPACING As String = NameOf(UseManualChargeSpacing)
    Private _useManualChargeSpacing As Boolean

    Public Const PI_MANUAL_CHARGE_TOE_SPACING As String = NameOf(ManualChargeToeSpacing)
    Private _manualChargeToeSpacing As Double

    Public Const PI_MANUAL_CHARGE_COLLAR_SPACING As String = NameOf(ManualChargeCollarSpacing)
    Private _manualChargeCollarSpacing As Double

#Region "Dictionaries for Counts and Amounts"

    Private _explosiveMassDict As Dictionary(Of Explosive, Double)

    Private _primerCountDict As Dictionary(Of Primer, Integer)

    Private _detCountDict As Dictionary(Of Detonator, Integer)

    ''' <summary>
    ''' Tuple keys compare item by item, so entries with the same detonator and exactly equal Double
    ''' share one count. Doubles that differ only by rounding get separate entries.
    ''' </summary>
    Private _detAndSCountDict As Dictionary(Of Tuple(Of Detonator, Double), Integer)

    Private _detAndTunnelCountDict As Dictionary(Of Tuple(Of Detonator, Double), Integer)

    ''' <summary>
    ''' The key has two Double items; both must match exactly for counts to merge.
    ''' </summary>
    Private _detAndDelayCountDict As Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)
#End Region


#End Region

#Region "Notify PropertyChanged"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Event GeometryChange As GeometryChangeEventHandler

    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so callers need no null check; this
    ''' raises the same event as the inline RaiseEvent calls below.
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyId As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyId))
    End Sub
#End Region


    Public Const TOTAL_CHARGE_LENGTH_PROPERTY_IDENTIFIER As String = NameOf(TotalChargeLength)

    Public Const CHARGE_COUNT_PROPERTY_IDENTIFIER As String = NameOf(ChargeCount)

    Public Const PIVOT_COUNT_PROPERTY_IDENTIFIER As String = NameOf(PivotCount)

    Public Const SURVEYED_HOLE_COUNT_PROPERTY_IDENTIFIER As String = NameOf(SurveyedHoleCount)

    Public Const PI_UNDRILLED_HOLE_COUNT As String = NameOf(UndrilledHoleCount)

    Public Const MASS_OF_EXPLOSIVES_PROPERTY_IDENTIFIER As String = NameOf(MassOfExplosives)

    Public Const STEMMING_VOLUME_PROPERTY_IDENTIFIER As String = NameOf(StemmingVolume)

    Public Const PRIMER_COUNT_PROPERTY_IDENTIFIER As String = NameOf(PrimerCount)

    Public Const DETONATOR_COUNT_PROPERTY_IDENTIFIER As String = NameOf(DetonatorCount)

    Public Const BREAKTHROUGH_COUNT_PROPERTY_IDENTIFIER As String = NameOf(BreakthroughCount)

    Public Const RING_COUNT_PROPERTY_IDENTIFIER As String = NameOf(RingCount)

    Public Const HOLE_COUNT_PROPERTY_IDENTIFIER As String = NameOf(HoleCount)

    Public Const LENGTH_DRILLED_PROPERTY_IDENTIFIER As String = NameOf(LengthDrilled)

    Public Const SCENARIO_PROPERTY_IDENTIFIER As String = NameOf(Scenario)
    Private _scenario As Scenario

    Private _ringEntities As ObservableCollectionWithElementPropertyChanged(Of RingEntity)

    Private _binaryReportCollection As ObjectModel.ObservableCollection(Of BinaryReport)

    Private _ringGenerator As UUBase.RingGeneration.RingGenerator
    Private _slotModule As UUBase.RingGeneration.SlotModule
    Private _drillPlacementModule As UUBase.RingGeneration.DrillPlacementModule
    Private _loadingModule As UUBase.RingGeneration.LoadingModule4
    Private _primingModule As UUBase.RingGeneration.PrimingModule

    Dim isTriggerdFromSecondrySN As Boolean

    ''' <summary>
    ''' ReadOnly fixes only the dictionary reference after construction; its entries can still be
    ''' added or removed.
    ''' </summary>
    Private ReadOnly _globalToSecondary As Dictionary(Of Integer, Integer)

#Region "Properties"

    Public Property DisplaySettings As RingSetDisplaySettings
        Get
            ' Created on first read from the global default rather than in a constructor, so
            ' reading this property never raises PropertyChanged.
            If _displaySettings Is Nothing Then
                _displaySettings = GlobalSettings.DefaultObjectSettings.Ringset.Clone()
            End If
            Return _displaySettings
        End Get
        Set(value As RingSetDisplaySettings)
            ' Compared by reference: assigning a different instance with equal contents still
            ' raises the event, and editing the current instance in place raises nothing.
            If value IsNot _displaySettings Then
                _displaySettings = value
                OnPropertyChanged(PI_DISPLAY_SETTINGS)
            End If
        End Set
    End Property

    Public Property ID As String
        Get
            Return _id
        End Get
        Set(value As String)
            ' The shared String.Equals accepts Nothing on either side and compares ordinally, so
            ' changing case raises the event, and so does switching between Nothing and an empty
            ' string.
            If Not String.Equals(_id, value) Then
                _id = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ID_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property CreateDate As DateTime
        Get
            Return _createDate
        End Get
        Set(value As DateTime)
            ' DateTime equality compares ticks only, so a value that differs only in Kind counts
            ' as unchanged and raises nothing.
            If _createDate <> value Then
                _createDate = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(CREATE_DATE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property Source As SourceType
        Get
            Return _source
        End Get
        Set(value As SourceType)
            If _source <> value Then
                _source = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SOURCE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property SourceFile As String
        Get
            Return _sourceFile
        End Get
        Set(value As String)
            If Not String.Equals(_sourceFile, value) Then
                _sourceFile = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SOURCE_FILE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            ' Rings are pushed only when the set's own flag changes. Assigning the current value
            ' again does not re-sync a ring whose visibility was changed on its own.
            If _visible <> value Then
                _visible = value
                ' Rings are updated before the event is raised, so a listener already sees every
                ' ring matching the set.
                For Each ringEntity As RingEntity In RingEntities
                    ringEntity.Visible = _visible
                Next
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(VISIBLE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property SelectedRing As RingEntity
        Get
            Return _selectedRing
        End Get
        Set(value As RingEntity)
            ' Compared by reference only; nothing here checks that the ring belongs to
            ' RingEntities.
            If _selectedRing IsNot value Then
                _selectedRing = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SELECTED_RING_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property TargetLine As AegisPath
        Get
            Return _targetLine
        End Get
        Set(value As AegisPath)
            ' Reference comparison: changing the points of the current path in place raises no
            ' event, so listeners see only replacement of the whole path.
            If _targetLine IsNot value Then
                _targetLine = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(TARGET_LINE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property OffsetLine As AegisPath
        Get
            Return _offsetLine
        End Get
        Set(value As AegisPath)
            If _offsetLine IsNot value Then
                _offsetLine = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(OFFSET_LINE_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property Downholes As Boolean
        Get
            Return _downholes
        End Get
        Set(value As Boolean)
            If _downholes <> value Then
                _downholes = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DOWNHOLES_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property StopeLayoutParameters As UUBase.RingGeneration.StopeLayoutParameters
        Get
            Return _stopeLayoutParameters
        End Get
        Set(value As UUBase.RingGeneration.StopeLayoutParameters)
            ' As with the lines, only replacing the parameter object raises the event. Edits to
            ' its members are not reported from here.
            If _stopeLayoutParameters IsNot value Then
                _stopeLayoutParameters = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(STOPE_LAYOUT_PARAMETERS_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Public Property DrillingParameters As UUBase.RingGeneration.DrillingParameters
        Get
            Return _drillingParameters
        End Get
        Set(value As UUBase.RingGeneration.DrillingParameters)
            If _drillingParameters IsNot value Then
                _drillingParameters = value
                OnPropertyChanged(DRILLING_PARAMETERS_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property LoadingParameters As UUBase.RingGeneration.LoadingParameters
        Get
            Return _loadingParameters
        End Get
        Set(value As UUBase.RingGeneration.LoadingParameters)
            If _loadingParameters IsNot value Then
                _loadingParameters = value
                OnPropertyChanged(LOADING_PARAMETERS_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

#End Region

End Class
