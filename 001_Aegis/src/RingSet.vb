' Holds a set of blast rings together with its reference, target and offset lines, drill rig,
' design parameters, naming conventions and display settings, and raises PropertyChanged when a
' property takes a new value. Each setter compares the old and new values and notifies only on a
' real change, using the name held in that property's identifier constant. Both constructors run
' Initialize first, which creates the observable ring collection and hooks its events; the stream
' constructor then reads the binary form that writeToStream produces. Clone round-trips the set
' through a memory stream, and the IExportable members flatten the rings' holes, collars, toes and
' pivots into lists.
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
    ''' <summary>
    ''' Written by writeToStream as a presence flag followed by a count and each entry, so a Nothing
    ''' list and an empty list are stored differently.
    ''' </summary>
    Private _surveyedHoleData As List(Of SurveyedHoleData)
#End Region

    ''' <summary>
    ''' Filled on the first read of DisplaySettings from a clone of the global ring set defaults.
    ''' </summary>
    Private _displaySettings As RingSetDisplaySettings
    Public Const PI_DISPLAY_SETTINGS As String = NameOf(DisplaySettings)

#Region "Persisted Fields"
    ''' <summary>
    ''' Each identifier constant is the NameOf its property, so the name sent with PropertyChanged
    ''' follows the property through a rename.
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

    Private _detAndSCountDict As Dictionary(Of Tuple(Of Detonator, Double), Integer)

    Private _detAndTunnelCountDict As Dictionary(Of Tuple(Of Detonator, Double), Integer)

    Private _detAndDelayCountDict As Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)
#End Region


#End Region

#Region "Notify PropertyChanged"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Event GeometryChange As GeometryChangeEventHandler

    ''' <summary>
    ''' The setters that raise PropertyChanged directly send the same arguments as this helper: the
    ''' set as sender and the property's name.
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

    ''' <summary>
    ''' Created in Initialize, which also routes ElementPropertyChanged to
    ''' OnChildEntityPropertyChanged, so a property change on any ring reaches the set.
    ''' </summary>
    Private _ringEntities As ObservableCollectionWithElementPropertyChanged(Of RingEntity)


    Private _ringGenerator As UUBase.RingGeneration.RingGenerator
    Private _slotModule As UUBase.RingGeneration.SlotModule
    Private _drillPlacementModule As UUBase.RingGeneration.DrillPlacementModule
    Private _loadingModule As UUBase.RingGeneration.LoadingModule4
    Private _primingModule As UUBase.RingGeneration.PrimingModule

    Dim isTriggerdFromSecondrySN As Boolean

    Private ReadOnly _globalToSecondary As Dictionary(Of Integer, Integer)

#Region "Properties"

    Public Property DisplaySettings As RingSetDisplaySettings
        Get
            ' The first read stores the cloned defaults, so later reads return that same object
            ' and edits to it stay with this set.
            If _displaySettings Is Nothing Then
                _displaySettings = GlobalSettings.DefaultObjectSettings.Ringset.Clone()
            End If
            Return _displaySettings
        End Get
        Set(value As RingSetDisplaySettings)
            ' Compared by reference, so assigning the same settings object again raises no
            ' notification.
            If value IsNot _displaySettings Then
                _displaySettings = value
                OnPropertyChanged(PI_DISPLAY_SETTINGS)
            End If
        End Set
    End Property

    Public Property ID As String Implements ICoreEntity.ID
        Get
            Return _id
        End Get
        Set(value As String)
            ' The shared String.Equals accepts Nothing on either side, but Nothing and an empty
            ' string count as different, so changing one to the other still notifies.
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
            ' DateTime inequality compares ticks only, so a value that differs only in its Kind
            ' (local or UTC) is treated as unchanged.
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
            If _visible <> value Then
                _visible = value
                ' Every ring gets the new visibility before the set announces its own change, so
                ' listeners already see the rings updated.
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
            ' Compared by reference; reselecting the ring that is already selected raises nothing.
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
            ' Parameter objects are compared by reference, so changing a value inside the current
            ' object does not raise this notification; only swapping in another object does.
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

#Region "Constructors"

    ''' <summary>
    ''' writeToStream stores this as its integer value, so the order of the members must stay fixed
    ''' for stored sets to read back correctly.
    ''' </summary>
    Public Enum SourceType
        None
        Generated
        Imported
        Surveyed
    End Enum

    ''' <summary>A new ring set, shown, without rings yet.</summary>
    Public Sub New(id As String, source As SourceType, Optional sourceFile As String = "", Optional referenceLine As AegisPath = Nothing, Optional drill As DrillRig = Nothing)
        ' Initialize runs before any field is set so that the ring collection and its handlers
        ' exist from the start.
        Initialize()
        _id = id
        _source = source
        _sourceFile = sourceFile
        _referenceLine = referenceLine
        _drillRig = drill
        ' Stored as local time here; writeToStream converts it to UTC before writing.
        _createDate = Date.Now
    End Sub

    ''' <summary>Reads a ring set written by writeToStream.</summary>
    Public Sub New(stream As IO.Stream)
        ' The collection and its handlers must exist before ReadBinary runs, since reading fills
        ' the ring collection.
        Initialize()
        ReadBinary(stream)
    End Sub

    Private Sub Initialize()
        _visible = True
        _ringEntities = New ObservableCollectionWithElementPropertyChanged(Of RingEntity)
        ' Hooked before any ring is added, so the collection-changed handler also sees rings added
        ' while reading a stream.
        AttachRingEntitiesCollectionChangedHandler()
        AddHandler _ringEntities.ElementPropertyChanged, AddressOf OnChildEntityPropertyChanged
        ' Starts empty; writeToStream writes its count and each report at the very end of the
        ' stream.
        _binaryReports = New ObjectModel.ObservableCollection(Of BinaryReport)
    End Sub

#End Region

#Region "Members the pieces call"

    ''' <summary>The reference line may change while no hole of the set is locked.</summary>
    Public ReadOnly Property Editable As Boolean
        Get
            ' True as long as ContainsLockedHoles is false; a single locked hole anywhere in the
            ' set makes the whole set not editable.
            Return Not ContainsLockedHoles
        End Get
    End Property

    ''' <summary>Every hole of the set: each ring's holes and its slot's holes.</summary>
    Public Function GetAllHoles() As List(Of Hole)
        Dim holes As New List(Of Hole)
        For Each re As RingEntity In RingEntities
            ' A ring entity without a ring adds nothing. For each other ring, its own holes come
            ' first, then its slot's holes when it has a slot.
            If re.Ring Is Nothing Then Continue For
            holes.AddRange(re.Ring.Holes)
            If re.Ring.Slot IsNot Nothing Then holes.AddRange(re.Ring.Slot.Holes)
        Next
        Return holes
    End Function

    ''' <summary>The rings are put back in reference-line order once the program is idle.</summary>
    Private Sub GeometryChanged()
        ' Totals are cleared on every call, even when a resort is already pending.
        ClearConsumableTotals()
        ' While the flag is set, later calls return here, so the idle handler is attached only
        ' once per pending resort rather than once per change.
        If _geometryHasChanged Then Return
        _geometryHasChanged = True
        AddHandler Application.Idle, AddressOf ResortRingEntitiesTimerHidden
    End Sub

    ''' <summary>A ring's drilling error changed: the set's drawing of its rings' errors follows.</summary>
    Private Sub UpdateSeverity()
        ' Announced under the ring entity's error-data name, so listeners of the set react as they
        ' would to a ring's own error change.
        OnPropertyChanged(RingEntity.ERROR_DATA_PROPERTY_IDENTIFIER)
    End Sub

    ''' <summary>The totals queued for recalculation are cleared once the program is idle.</summary>
    Private Sub OnApplicationIdle(sender As Object, e As EventArgs)
        ' Detaches itself first so that it runs only on the first idle after being attached.
        RemoveHandler Application.Idle, AddressOf OnApplicationIdle
        _RecalculateFlag = False
        ClearConsumableTotals()
    End Sub

    Public Function Clone() As RingSet
        ' Clone writes at the most recent version, which has to appear in the supported-version
        ' table or writeToStream throws.
        Dim stream As New IO.MemoryStream()
        writeToStream(stream, calmeZo.Aegis.Base.Version.MostRecent)
        ' Rewinds to the start so that the stream constructor reads from the first written byte.
        stream.Seek(0, IO.SeekOrigin.Begin)
        Dim copy As New RingSet(stream)
        ' The stope outline is not part of the written stream, so it is handed over through the
        ' property after reading.
        copy.StopeOutline = StopeOutline
        Return copy
    End Function

    Public Function CloneImplementation() As Object Implements ICloneable.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' The ring set as ReadBinary reads it at the current version: its rings through
    ''' RingEntityBinarySerialization, its lines, drill, parameters, naming, display settings and
    ''' reports. Its stope outline is written by the project.
    ''' </summary>
    Public Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim version As Integer
        Try
            ' Looks the requested release up in the sparse table of binary versions; any failure
            ' of the lookup is rethrown as a version-not-supported error for this set.
            version = calmeZo.Utilities.Helpers.DictionaryHelpers.RetrieveValueFromSparseDictionary(_BinaryVersionSupport, CInt(saveAsReleaseVersion))
        Catch
            Throw New calmeZo.Utilities.Serialization.Binary.VersionToWriteNotSupportedException(Me)
        End Try
        ' The writer is only flushed and never disposed, because disposing a BinaryWriter closes
        ' its stream, which belongs to the caller.
        Dim w As New IO.BinaryWriter(outputStream)
        w.Write(version)
        w.Write(If(_id, String.Empty))
        w.Write(CInt(_source))
        w.Write(If(_sourceFile, String.Empty))
        ' Written as an ISO 8601 round-trip string in UTC with the invariant culture, so the text
        ' is the same on any machine or culture.
        w.Write(_createDate.ToUniversalTime().ToString("O", Globalization.CultureInfo.InvariantCulture))
        w.Write(_IsMergedRingSet)
        w.Write(_ringEntities.Count)
        ' Flushed before each nested writer writes straight to outputStream, so the bytes this
        ' writer has already written come first.
        w.Flush()
        For Each re As RingEntity In _ringEntities
            RingEntityBinarySerialization.Write(re, outputStream, saveAsReleaseVersion)
        Next
        w.Write(_downholes)
        WritePath(w, _referenceLine, outputStream, saveAsReleaseVersion)
        WritePath(w, _targetLine, outputStream, saveAsReleaseVersion)
        w.Write(_drillRig IsNot Nothing)
        w.Flush()
        If _drillRig IsNot Nothing Then _drillRig.Write(outputStream, saveAsReleaseVersion)
        ' A count of zero stands in for the old report list, so readers expecting that count still
        ' find it at this position.
        w.Write(0) ' no reports of the old kind
        w.Write(_ringNamingConvention IsNot Nothing)
        w.Flush()
        If _ringNamingConvention IsNot Nothing Then _ringNamingConvention.Write(outputStream, saveAsReleaseVersion)
        w.Write(_stopeLayoutParameters IsNot Nothing)
        w.Flush()
        If _stopeLayoutParameters IsNot Nothing Then _stopeLayoutParameters.writeToStream(outputStream, saveAsReleaseVersion)
        w.Write(_drillingParameters IsNot Nothing)
        w.Flush()
        If _drillingParameters IsNot Nothing Then _drillingParameters.writeToStream(outputStream, saveAsReleaseVersion)
        w.Write(_loadingParameters IsNot Nothing)
        w.Flush()
        If _loadingParameters IsNot Nothing Then _loadingParameters.writeToStream(outputStream, saveAsReleaseVersion)
        w.Write(_primingParameters IsNot Nothing)
        w.Flush()
        If _primingParameters IsNot Nothing Then _primingParameters.writeToStream(outputStream, saveAsReleaseVersion)
        ' An index of -1 means no selected ring; IndexOf also gives -1 when the selected ring is
        ' not in the collection.
        w.Write(If(_selectedRing Is Nothing, -1, _ringEntities.IndexOf(_selectedRing)))
        ' The ring count is written a second time, followed by one presence flag and optional
        ' naming convention per ring in the same order as the rings above; with 3 rings that is
        ' the count 3 and then three flag-and-convention entries.
        w.Write(_ringEntities.Count)
        For Each re As RingEntity In _ringEntities
            w.Write(re.HoleNamingConvention IsNot Nothing)
            w.Flush()
            If re.HoleNamingConvention IsNot Nothing Then re.HoleNamingConvention.Write(outputStream, saveAsReleaseVersion)
        Next
        w.Write(_holeNamingConventions IsNot Nothing)
        w.Flush()
        If _holeNamingConventions IsNot Nothing Then _holeNamingConventions.Write(outputStream, saveAsReleaseVersion)
        WritePath(w, _offsetLine, outputStream, saveAsReleaseVersion)
        w.Write(_AutoGenerateCircles)
        w.Write(_CircleRadius_Collar)
        w.Write(_CircleRadius_Toe)
        w.Write(_surveyedHoleData IsNot Nothing)
        If _surveyedHoleData IsNot Nothing Then
            w.Write(_surveyedHoleData.Count)
            w.Flush()
            For Each data As SurveyedHoleData In _surveyedHoleData
                data.Write(outputStream, saveAsReleaseVersion)
            Next
        End If
        w.Write(_AutoGenerateCircles2)
        w.Write(_CircleRadius_Collar2)
        w.Write(_CircleRadius_Toe2)
        w.Write(If(_SerializationId, String.Empty))
        ' The display settings are turned into a data package, serialized to JSON with the shared
        ' serialization settings, and stored as a single string.
        w.Write(UUBase.Common.Serialization.JSONHelper.Serialize(Aegis.Serialization.RingSetDisplaySettingsDP.GetDataPackage(DisplaySettings), Aegis.Serialization.SerializationBinder.SerializationSettings()))
        ' Reports come last: their count, then each report writing itself to the stream.
        w.Write(_binaryReports.Count)
        w.Flush()
        For Each report As BinaryReport In _binaryReports
            report.Write(outputStream, saveAsReleaseVersion)
        Next
        w.Flush()
    End Sub

    Private Shared Sub WritePath(w As IO.BinaryWriter, path As AegisPath, outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' A Boolean presence flag comes before every optional line, so an absent line takes one
        ' byte and the reader knows whether a path follows.
        w.Write(path IsNot Nothing)
        w.Flush()
        If path IsNot Nothing Then path.WriteToStream(outputStream, saveAsReleaseVersion)
    End Sub

#End Region

#Region "IExportable"

    Public Function Name() As String Implements IExportable.Name
        Return Me.ID
    End Function

    Public Function GetRings() As List(Of RingEntity) Implements IExportable.GetRings
        ' Returns a new list, so the caller may change it without affecting the ring collection.
        Return RingEntities.ToList()
    End Function

    Public Function GetHoles() As List(Of Hole) Implements IExportable.GetHoles
        ' Asks each ring entity for its holes, unlike GetAllHoles, which reads each ring's holes
        ' and slot holes directly.
        Return RingEntities.SelectMany(Function(r) r.GetHoles()).ToList()
    End Function

    Public Function GetHoleCollars() As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, Hole)) Implements IExportable.GetHoleCollars
        ' A ring whose accessor returns Nothing adds an empty list, so SelectMany never meets a
        ' null sequence.
        Return RingEntities.SelectMany(Function(r) If(RingEntityAccessors.GetAllCollars(r), New List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, Hole)))).ToList()
    End Function

    Public Function GetHoleToes() As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, Hole)) Implements IExportable.GetHoleToes
        Return RingEntities.SelectMany(Function(r) If(RingEntityAccessors.GetAllHoleToes(r), New List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity, Hole)))).ToList()
    End Function

    Public Function GetHolePivots() As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity)) Implements IExportable.GetHolePivots
        Return RingEntities.SelectMany(Function(r) If(RingEntityAccessors.GetAllPivots(r), New List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, RingEntity)))).ToList()
    End Function

    Public Function GetReferenceLines() As List(Of AegisPath) Implements IExportable.GetReferenceLines
        ' Gives an empty list when there is no reference line, otherwise a list holding that one
        ' line.
        Return If(ReferenceLine Is Nothing, New List(Of AegisPath), New List(Of AegisPath) From {ReferenceLine})
    End Function

#End Region

End Class

''' <summary>A ring of the set changed its geometry.</summary>
Public Class RingSetEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Carries the ring entity whose geometry changed to GeometryChange handlers.
    ''' </summary>
    Public Sub New(ringEntity As RingEntity)
        Me.RingEntity = ringEntity
    End Sub

    Public ReadOnly Property RingEntity As RingEntity
End Class

''' <summary>
''' Signature of GeometryChange handlers: the sender and the arguments naming the changed ring.
''' </summary>
Public Delegate Sub GeometryChangeEventHandler(sender As Object, e As RingSetEventArgs)
