' Wraps one blasting ring as a drawable CAD entity and keeps, beside the Ring, the values used to
' place it again. These are its azimuth, dump and hole direction, its parameter along the ring
' set's reference line, its drilling, loading, priming and slot parameters, its edit state and the
' user's current selection. Geometry flows from ReferenceLineParameter, which is computed lazily
' from the ring plane, to getPlane, which takes a point on the reference line or a pivoting-region
' midpoint plus a normal built from azimuth and dump. ReferencePoint, the drill direction and the
' distances to the neighbouring rings all derive from that plane. User edits go through the
' *ManuallyChanged methods, which advance EditState and may ask the RingSet to reload or reprime.
' notifyGeometryChange then clears the cached report dictionaries and raises change. A small
' exception class reports slot patterns whose hole diameters the drill rig lacks.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports Aegis.BlockModelEvaluation
Imports Aegis.Extensions
Imports calmeZo.Common.Data
Imports UU_CAD
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Extensions
Imports UUBase.RingGeneration
Imports System.Threading
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Names
Public Class RingEntity
    Inherits AbstractCADEntity
    Implements IExportable

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Setting Ring through its property hooks the ring's events and derives azimuth and dump from
    ''' the ring plane, so a ring without a plane starts at zero for both.
    ''' </summary>
    Public Sub New(theRing As Ring)
        MyBase.New()
        Me.Ring = theRing
    End Sub

    ''' <summary>
    ''' Ring is assigned before RingSet, so azimuth and dump come from the ring plane. The
    ''' reference-line parameter stays NaN until its getter can reach the ring set's reference line.
    ''' </summary>
    Public Sub New(theRingSet As RingSet, theRing As Ring)
        MyBase.New()
        Me.Ring = theRing
        Me.RingSet = theRingSet
    End Sub

    ''' <summary>
    ''' A ring not yet drilled, at a place along the reference line (0 to 1) with its dump,
    ''' azimuth (radians) and hole direction; the values are kept as the setters keep them.
    ''' </summary>
    Public Sub New(location As Double, dump As Double, azimuth As Double, downholes As Boolean)
        MyBase.New()
        ' Location is clamped to 0..1, so 1.3 becomes 1 and -0.2 becomes 0; the
        ' ReferenceLineParameter setter clamps the same way.
        _lineParameterHMM = Math.Max(0, Math.Min(1, location))
        ' Dump is held between -π/2 and π/2, so an input of 2.0 is stored as about 1.5708.
        _dump = Math.Max(-(Math.PI / 2), Math.Min(Math.PI / 2, dump))
        ' VB Mod keeps the sign of the dividend: 7 becomes about 0.717 (7 - 2π), while -1 stays -1
        ' rather than wrapping to 2π - 1.
        _azimuth = azimuth Mod (2 * Math.PI)
        _downholes = downholes
    End Sub

#Region "Properties"

    Public Const REFERENCE_POINT_PROPERTY_IDENTIFIER = "ReferencePoint"
    Private _referencePoint As Point3

    ''' <summary>
    ''' Reports whether the ring plane may be moved without losing edits.
    ''' </summary>
    Public ReadOnly Property PlaneCanBeChanged As Boolean
        Get
            ' When the project has automatic re-drilling switched off, the plane may be changed
            ' whatever the edit state is.
            If RingSet IsNot Nothing AndAlso RingSet.Scenario IsNot Nothing AndAlso RingSet.Scenario.Project IsNot Nothing AndAlso
                Not RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoReDrillRings Then
                Return True
            End If
            ' The check reads the backing fields rather than the properties. Reading
            ' DrillingParameters would create a default instance, and this test would then no
            ' longer see the field as missing.
            If _drillingParameters Is Nothing OrElse _loadingParameters Is Nothing OrElse _primingParameters Is Nothing Then Return False
            ' With all three parameter sets present, only an unedited ring counts as changeable,
            ' because any manual edit to holes, charges, primers, slot or survey would be lost
            ' when the ring is drilled again.
            Return _editState = EditStates.Unedited
        End Get
    End Property

    Public Property ReferencePoint As Point3
        Set(value As Point3)
            ' The comparison is by reference, so assigning a different Point3 with equal
            ' coordinates still raises the change.
            If _referencePoint IsNot value Then
                _referencePoint = value
                OnPropertyChanged(NameOf(ReferencePoint))
            End If
        End Set
        Get
            ' The point is computed once and cached; in this class only the ReferenceLineParameter
            ' setter and this setter replace the cache, so changes to dump, azimuth or RingSet
            ' leave a stored point in place.
            If _referencePoint Is Nothing AndAlso RingSet IsNot Nothing AndAlso RingSet.ReferenceLine IsNot Nothing Then
                Dim plane As Plane3 = getPlane()
                _referencePoint = CType(RingSet.ReferenceLine, PiecewiseLinearPath3).intersectionPoint(plane)
                ' When the plane misses the piecewise reference path itself, the fallback
                ' intersects the plane with the infinite straight line through the path's first
                ' and last points. The point may therefore lie beyond the path's ends.
                If _referencePoint Is Nothing AndAlso plane IsNot Nothing Then
                    Dim referenceLine As New Line(CType(RingSet.ReferenceLine, PiecewiseLinearPath3).FirstPoint, CType(RingSet.ReferenceLine, PiecewiseLinearPath3).LastPoint)
                    _referencePoint = Intersections.LineIntersectionPoint(plane, referenceLine)
                End If
            End If
            Return _referencePoint
        End Get
    End Property

    Public Const SELECTED_HOLE_PROPERTY_IDENTIFIER = "SelectedHole"
    Private _selectedHole As Hole

    ''' <summary>
    ''' The five selection properties below are mutually exclusive. Setting any of them to a
    ''' non-null value (or SlotSelected to True) clears the other four.
    ''' </summary>
    Public Property SelectedHole As Hole
        Set(value As Hole)
            If _selectedHole IsNot value Then
                _selectedHole = value

                ' Clearing is done through the other setters. Each of them receives Nothing or
                ' False and so skips its own clearing block, which stops the calls from cycling
                ' back here.
                If _selectedHole IsNot Nothing Then
                    SelectedCharge = Nothing
                    SelectedPrimer = Nothing

                    SlotSelected = False
                    SelectedSlotDeck = Nothing
                End If

                OnPropertyChanged(NameOf(SelectedHole))
                ' Selection changes mark the entity Invalidated in the same way as geometry
                ' changes in notifyGeometryChange.
                Invalidated = True
            End If
        End Set
        Get
            Return _selectedHole
        End Get
    End Property

    Public Const SELECTED_CHARGE_PROPERTY_IDENTIFIER = "SelectedCharge"
    Private _selectedCharge As Charge

    Public Property SelectedCharge As Charge
        Set(value As Charge)
            If _selectedCharge IsNot value Then
                _selectedCharge = value

                If _selectedCharge IsNot Nothing Then
                    SelectedHole = Nothing
                    SelectedPrimer = Nothing

                    SlotSelected = False
                    SelectedSlotDeck = Nothing
                End If

                OnPropertyChanged(NameOf(SelectedCharge))
                Invalidated = True
            End If
        End Set
        Get
            Return _selectedCharge
        End Get
    End Property

    Public Const SELECTED_SLOT_DECK_PROPERTY_IDENTIFIER = "SelectedSlotDeck"
    Private _selectedSlotDeck As SlotDeck

    Public Property SelectedSlotDeck As SlotDeck
        Set(value As SlotDeck)
            If _selectedSlotDeck IsNot value Then
                _selectedSlotDeck = value

                If _selectedSlotDeck IsNot Nothing Then
                    SelectedHole = Nothing
                    SelectedPrimer = Nothing
                    SelectedCharge = Nothing
                    SlotSelected = False
                End If

                OnPropertyChanged(NameOf(SelectedSlotDeck))
                Invalidated = True
            End If
        End Set
        Get
            Return _selectedSlotDeck
        End Get
    End Property

    Public Const SELECTED_PRIMER_PROPERTY_IDENTIFIER = "SelectedPrimer"
    Private _selectedPrimer As PrimingPoint

    Public Property SelectedPrimer As PrimingPoint
        Set(value As PrimingPoint)
            If _selectedPrimer IsNot value Then
                _selectedPrimer = value

                If _selectedPrimer IsNot Nothing Then
                    SelectedHole = Nothing
                    SelectedCharge = Nothing
                    SlotSelected = False
                    SelectedSlotDeck = Nothing
                End If

                OnPropertyChanged(NameOf(SelectedPrimer))
                Invalidated = True
            End If
        End Set
        Get
            Return _selectedPrimer
        End Get
    End Property

    Public Const SLOT_SELECTED_PROPERTY_IDENTIFIER = "SlotSelected"
    Private _slotSelected As Boolean

    ''' <summary>
    ''' Unlike the other selections, the slot is chosen as a whole by a flag, since the ring has at
    ''' most one slot.
    ''' </summary>
    Public Property SlotSelected As Boolean
        Set(value As Boolean)
            If _slotSelected <> value Then
                _slotSelected = value

                If _slotSelected Then
                    SelectedHole = Nothing
                    SelectedCharge = Nothing
                    SelectedPrimer = Nothing

                    SelectedSlotDeck = Nothing
                End If

                OnPropertyChanged(NameOf(SlotSelected))
                Invalidated = True
            End If
        End Set
        Get
            Return _slotSelected
        End Get
    End Property

    Public Const EDIT_STATE_PROPERTY_IDENTIFIER = "EditState"
    Private _editState As EditStates

    ''' <summary>
    ''' Transitions are driven by HolesManuallyChanged, ChargesManuallyChanged,
    ''' PrimersManuallyChanged, SlotManuallyChanged, the survey handlers and
    ''' RevertEditStateToUneditedOrSlot. This setter only stores and notifies.
    ''' </summary>
    Public Property EditState As EditStates
        Set(value As EditStates)
            If _editState <> value Then
                _editState = value

                OnPropertyChanged(NameOf(EditState))
            End If
        End Set
        Get
            Return _editState
        End Get
    End Property

    Public Const SLOT_MANUALLY_CHANGED_PROPERTY_IDENTIFIER = "SlotWasManuallyChanged"
    Private _slotWasManuallyChanged As Boolean

    ''' <summary>
    ''' Set True by SlotManuallyChanged and reset by AddSlot, DeleteSlot and
    ''' RevertEditStateToUneditedOrSlot. RevertEditStateToUneditedOrSlot reads it to decide whether
    ''' SlotPlacement survives a revert.
    ''' </summary>
    Public Property SlotWasManuallyChanged As Boolean
        Set(value As Boolean)
            If _slotWasManuallyChanged <> value Then
                _slotWasManuallyChanged = value

                OnPropertyChanged(NameOf(SlotWasManuallyChanged))
            End If
        End Set
        Get
            Return _slotWasManuallyChanged
        End Get
    End Property

    Private _ring As Ring

    Public Const PI_RING = "Ring"
    Public Const PI_RING_GEOMETRY = "RingGeometry"

    ''' <summary>
    ''' Replaces the wrapped ring and re-derives orientation from its plane. It deliberately raises
    ''' no geometry change, so a caller must call notifyGeometryChange or notifyRingChange
    ''' afterwards.
    ''' </summary>
    Public Property Ring As Ring
        Set(value As Ring)
            If _ring Is value Then Return

            ' Handlers are removed while _ring still points to the old ring. Otherwise that ring's
            ' survey, collection and property events would keep reaching this entity.
            If _ring IsNot Nothing Then
                RegisterRingEvents(False)
            End If

            SelectedHole = Nothing 'Clear selected hole here, so if something is selected, is gets ... well ... deselected, otherwise you can change all values of the hole, that DOESN'T belong to the ring
            _ring = value

            ' Drops the cached line parameter so its getter recomputes it from the new ring's
            ' plane on the next read.
            ClearReferenceLineParameter()
            If _ring Is Nothing OrElse _ring.plane Is Nothing Then
                _azimuth = 0
                _dump = 0
            Else
                ' Azimuth is stored as the normal's azimuth plus π, and getPlane adds π back when
                ' it builds the normal. For a normal azimuth of 1 this stores about 4.14; for 4 it
                ' stores (4 + π) Mod 2π ≈ 0.858.
                _azimuth = (_ring.plane.normal.azimuth() + Math.PI) Mod (2 * Math.PI)
                _dump = _ring.plane.normal.dump
            End If

            '''''''''''''''''''''''''''' do not notify geometry change here; instead, this has to be done by the caller
            If value IsNot Nothing Then
                ' Hooks the new ring only after _ring has been assigned, because
                ' RegisterRingEvents works on the field.
                RegisterRingEvents(True)
            End If
        End Set
        Get
            Return _ring
        End Get
    End Property

    ''' <summary>
    ''' Hook or unhook ScenarioTreeView code to all ring events so there are updated whenever needed
    ''' </summary>
    Private Sub RegisterRingEvents(Optional ByVal do_hook As Boolean = True)
        If do_hook Then
            AddHandler _ring.Holes.HoleSurveyed, AddressOf RingHoleSurveyed
            AddHandler _ring.Holes.SurveyedHolesRemoved, AddressOf RingSurveyedHolesRemoved
            AddHandler _ring.Holes.CollectionChanged, AddressOf RingHoleCollectionChanged
            AddHandler _ring.PropertyChanged, AddressOf RingPropertyChanged
        Else
            RemoveHandler _ring.Holes.HoleSurveyed, AddressOf RingHoleSurveyed
            RemoveHandler _ring.Holes.SurveyedHolesRemoved, AddressOf RingSurveyedHolesRemoved
            RemoveHandler _ring.Holes.CollectionChanged, AddressOf RingHoleCollectionChanged
            RemoveHandler _ring.PropertyChanged, AddressOf RingPropertyChanged
        End If
    End Sub

    Private _ringSet As RingSet

    Public Const RING_SET_PROPERTY_IDENTIFIER = "RingSet"

    ''' <summary>
    ''' Setting the ring set only notifies. Cached values derived from the old set's reference line,
    ''' such as the reference point and the line parameter, are kept.
    ''' </summary>
    Public Property RingSet As RingSet
        Set(value As RingSet)
            If _ringSet IsNot value Then
                _ringSet = value

                OnPropertyChanged(RING_SET_PROPERTY_IDENTIFIER)
            End If
        End Set
        Get
            Return _ringSet
        End Get
    End Property

    Public Const ID_PROPERTY_IDENTIFIER = "Id"

    ''' <summary>
    ''' The _id field remains for purely visual concerns (such as ordering within containers). For the actual identification of a ring, use Ring.id
    ''' </summary>
    Public Property Id As String
        Set(value As String)
            If _ring IsNot Nothing AndAlso _ring.Id <> value Then
                _ring.Id = value

                OnPropertyChanged(NameOf(Id))
            End If
        End Set
        Get
            If _ring IsNot Nothing Then
                Return _ring.Id
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Moves the ring onto a new plane and re-derives azimuth and dump the same way as the Ring
    ''' setter. It is ignored when either the plane or the ring is missing, and it leaves the cached
    ''' line parameter and reference point untouched.
    ''' </summary>
    Public Sub UpdateRingPlane(ByVal plane As Plane3)
        If Not plane Is Nothing AndAlso _ring IsNot Nothing Then
            _ring.plane = plane
            _azimuth = (_ring.plane.normal.azimuth() + Math.PI) Mod (2 * Math.PI)
            _dump = _ring.plane.normal.dump

            notifyGeometryChange()
        End If
    End Sub

    Public Const DUMP_PROPERTY_IDENTIFIER = "Dump"
    Private _dump As Double

    Public Property Dump As Double
        Set(value As Double)
            If _dump <> value Then
                ' The guard compares the unclamped input. Setting 2.0 while the dump is already
                ' π/2 therefore passes the guard, stores π/2 again and raises the change again.
                _dump = Math.Max(-(Math.PI / 2), Math.Min(Math.PI / 2, value))

                ' With a manual pivoting region the plane's position comes from the region, so the
                ' line parameter is reset to NaN. It is recomputed from the ring plane on its next
                ' read, and the dependent distances are announced. Otherwise the automatic
                ' pivoting region is discarded instead.
                If PivotingRegionIsManual Then
                    _lineParameterHMM = Double.NaN
                    OnPropertyChanged(NameOf(ReferenceLineParameter))
                    OnPropertyChanged(NameOf(DistanceToNextRing))
                    OnPropertyChanged(NameOf(DistanceToPreviousRing))
                Else
                    _pivotingRegion = Nothing
                End If

                OnPropertyChanged(NameOf(Dump))
            End If
        End Set
        Get
            Return _dump
        End Get
    End Property

    Public Const AZIMUTH_PROPERTY_IDENTIFIER = "Azimuth"
    Private _azimuth As Double

    Public Property Azimuth As Double
        Set(value As Double)
            ' Azimuth edits are ignored completely while the pivoting region is manual, and an
            ' accepted change discards the automatic pivoting region. The stored value is wrapped
            ' with Mod, which keeps negative inputs negative.
            If Not _pivotingRegionIsManual AndAlso _azimuth <> value Then
                _pivotingRegion = Nothing
                _azimuth = value Mod (2 * Math.PI)

                OnPropertyChanged(NameOf(Azimuth))
            End If
        End Set
        Get
            Return _azimuth
        End Get
    End Property

    Public Const DOWNHOLES_PROPERTY_IDENTIFIER = "Downholes"
    Private _downholes As Boolean

    Public Property Downholes As Boolean
        Set(value As Boolean)
            If _downholes <> value Then
                _downholes = value

                OnPropertyChanged(NameOf(Downholes))
            End If
        End Set
        Get
            Return _downholes
        End Get
    End Property

    ''' <summary>
    ''' When interval drilling is off, this equals ReferencePoint. When it is on, the point is moved
    ''' IntervalOffset units along the sideways axis, so an offset of 0.5 moves it half a unit and a
    ''' negative offset moves it the other way.
    ''' </summary>
    Public ReadOnly Property OffsetReferencePoint As Point3
        Get
            If DrillingParameters.UseInterval Then
                ' The sideways axis is drill direction × plane normal, which lies in the ring
                ' plane at right angles to the drill direction. This reads DrillingParameters
                ' first, so the lazy default applies when the field is not yet set.
                Dim offsetReferenceDirection As Vector3 = getDrillDirection().crossProduct(getPlane().normal).norm()
                Return ReferencePoint + _drillingParameters.IntervalOffset * offsetReferenceDirection
            Else
                Return ReferencePoint
            End If
        End Get
    End Property

    ''' <summary>
    ''' NaN marks the parameter as unknown. The ReferenceLineParameter getter then recomputes it
    ''' from the ring plane, and getPlane falls back to the ring plane while it stays NaN.
    ''' </summary>
    Public Sub ClearReferenceLineParameter()
        _lineParameterHMM = Double.NaN
    End Sub

    Public Const REFERENCE_LINE_PARAMETER_PROPERTY_IDENTIFIER = "ReferenceLineParameter"
    Private _lineParameterHMM As Double

    ''' <summary>
    ''' Position of the ring along the ring set's reference line as a fraction from 0 to 1.
    ''' Multiplying by the line length gives the distance that GetNextDistance and
    ''' GetPreviousDistance use when true burdens are off.
    ''' </summary>
    Public Property ReferenceLineParameter As Double
        Set(value As Double)
            If _lineParameterHMM <> value Then

                ' The value is clamped, and the reference point and automatic pivoting region
                ' caches are cleared, because both depend on where the plane crosses the line.
                _lineParameterHMM = Math.Max(0, Math.Min(1, value))
                _referencePoint = Nothing
                _pivotingRegion = Nothing

                OnPropertyChanged(NameOf(ReferenceLineParameter))

                ' Distances are shared between neighbours, so moving this ring also raises the
                ' distance change on the next and previous rings and not only on this one.
                Dim nextRing As RingEntity = RingsetActions.GetNextRing(Me.RingSet, Me)
                If nextRing IsNot Nothing Then
                    nextRing.OnPropertyChanged(DISTANCE_TO_PREVIOUS_RING_PROPERTY_IDENTIFIER)
                    OnPropertyChanged(NameOf(DistanceToNextRing))
                End If

                Dim previousRing As RingEntity = RingsetActions.GetPreviousRing(Me.RingSet, Me)
                If previousRing IsNot Nothing Then
                    previousRing.OnPropertyChanged(DISTANCE_TO_NEXT_RING_PROPERTY_IDENTIFIER)
                    OnPropertyChanged(NameOf(DistanceToPreviousRing))
                End If
            End If
        End Set
        Get
            ' A NaN parameter is filled by intersecting the reference path with the ring's own
            ' plane. The result is cached, and if no intersection is found it stays NaN and is
            ' tried again on the next read.
            If Double.IsNaN(_lineParameterHMM) AndAlso Me IsNot Nothing AndAlso _ring IsNot Nothing AndAlso RingSet IsNot Nothing AndAlso RingSet.ReferenceLine IsNot Nothing Then
                _lineParameterHMM = CType(RingSet.ReferenceLine, PiecewiseLinearPath3).intersectionParameter(_ring.plane)
            End If
            Return _lineParameterHMM
        End Get
    End Property

    Public Const SLOT_PARAMETERS_PROPERTY_IDENTIFIER = "SlotParameters"
    Private _slotParams As SlotParameters

    Public Property SlotParameters As SlotParameters
        Set(value As SlotParameters)
            If _slotParams IsNot value Then
                _slotParams = value

                OnPropertyChanged(NameOf(SlotParameters))
            End If
        End Set
        Get
            Return _slotParams
        End Get
    End Property

    Public Const DISTANCE_TO_NEXT_RING_PROPERTY_IDENTIFIER = "DistanceToNextRing"

    ''' <summary>
    ''' Which distance is reported depends on the project theme's UseTrueBurdens. Without the full
    ''' ring set to scenario to project to settings chain, the getter returns NaN and the setter
    ''' does nothing, as it also does while the pivoting region is manual.
    ''' </summary>
    Public Property DistanceToNextRing As Double
        Set(value As Double)
            If Not _pivotingRegionIsManual AndAlso Me.RingSet IsNot Nothing AndAlso RingSet.Scenario IsNot Nothing AndAlso RingSet.Scenario.Project IsNot Nothing AndAlso
            RingSet.Scenario.Project.GlobalSettings IsNot Nothing Then
                SetNextDistance(value, RingSet.Scenario.Project.GlobalSettings.Theme.UseTrueBurdens)
                OnPropertyChanged(NameOf(DistanceToNextRing))
            End If
        End Set
        Get
            If RingSet IsNot Nothing AndAlso RingSet.Scenario IsNot Nothing AndAlso RingSet.Scenario.Project IsNot Nothing AndAlso
            RingSet.Scenario.Project.GlobalSettings IsNot Nothing Then
                Return GetNextDistance(RingSet.Scenario.Project.GlobalSettings.Theme.UseTrueBurdens)
            Else
                Return Double.NaN
            End If
        End Get
    End Property

    Public Const DISTANCE_TO_PREVIOUS_RING_PROPERTY_IDENTIFIER = "DistanceToPreviousRing"

    Public Property DistanceToPreviousRing As Double
        Set(value As Double)
            If Not _pivotingRegionIsManual AndAlso Me.RingSet IsNot Nothing AndAlso RingSet.Scenario IsNot Nothing AndAlso RingSet.Scenario.Project IsNot Nothing AndAlso
            RingSet.Scenario.Project.GlobalSettings IsNot Nothing Then
                SetPreviousDistance(value, RingSet.Scenario.Project.GlobalSettings.Theme.UseTrueBurdens)
                OnPropertyChanged(NameOf(DistanceToPreviousRing))
            End If
        End Set
        Get
            If RingSet IsNot Nothing AndAlso RingSet.Scenario IsNot Nothing AndAlso RingSet.Scenario.Project IsNot Nothing AndAlso
            RingSet.Scenario.Project.GlobalSettings IsNot Nothing Then
                Return GetPreviousDistance(RingSet.Scenario.Project.GlobalSettings.Theme.UseTrueBurdens)
            Else
                Return Double.NaN
            End If
        End Get
    End Property


    Public Const DRILLING_PARAMETERS_PROPERTY_IDENTIFIER = "DrillingParameters"
    Private _drillingParameters As DrillingParameters

    ''' <summary>
    ''' The getter creates a default DrillingParameters on first read. Code that reads the property
    ''' therefore never sees Nothing, while code that reads the field (PlaneCanBeChanged,
    ''' ComputeOffsetFromLine) can.
    ''' </summary>
    Public Property DrillingParameters As DrillingParameters
        Set(value As DrillingParameters)
            If Not _drillingParameters Is value Then
                _drillingParameters = value

                OnPropertyChanged(NameOf(DrillingParameters))
            End If
        End Set
        Get
            If _drillingParameters Is Nothing Then _drillingParameters = New DrillingParameters
            Return _drillingParameters
        End Get
    End Property

    Public Const LOADING_PARAMETERS_PROPERTY_IDENTIFIER = "LoadingParameters"
    Private _loadingParameters As LoadingParameters

    ''' <summary>
    ''' Unlike DrillingParameters this has no lazy default. Reload reads LoadingParameters.Explosive
    ''' without a null test, so it must be assigned before Reload is called.
    ''' </summary>
    Public Property LoadingParameters As LoadingParameters
        Set(value As LoadingParameters)
            If _loadingParameters IsNot value Then
                _loadingParameters = value

                OnPropertyChanged(NameOf(LoadingParameters))
            End If
        End Set
        Get
            Return _loadingParameters
        End Get
    End Property

    Public Const PRIMING_PARAMETERS_PROPERTY_IDENTIFIER = "PrimingParameters"
    Private _primingParameters As PrimingParameters

    Public Property PrimingParameters As PrimingParameters
        Set(value As PrimingParameters)
            If _primingParameters IsNot value Then
                _primingParameters = value

                OnPropertyChanged(NameOf(PrimingParameters))
            End If
        End Set
        Get
            Return _primingParameters
        End Get
    End Property

    Public Const ERROR_DATA_PROPERTY_IDENTIFIER = "ErrorData"
    Private _errorData As DrillingException

    Public Property ErrorData As DrillingException
        Set
            If Not _errorData Is Value Then
                _errorData = Value

                OnPropertyChanged(NameOf(ErrorData))
            End If
        End Set
        Get
            Return _errorData
        End Get
    End Property

#Region "Reports"

    ''' <summary>
    ''' The mass, length and primer reports are cached after their first read and rebuilt only after
    ''' notifyGeometryChange sets their fields back to Nothing.
    ''' </summary>
    Private _massByExplosive As Dictionary(Of Explosive, Double)
    Public ReadOnly Property MassByExplosive As Dictionary(Of Explosive, Double)
        Get
            If _massByExplosive Is Nothing Then _massByExplosive = RingEntityCalculations.GetMassByExplosive(Me)
            Return _massByExplosive
        End Get
    End Property
    Private _lengthByRadius As Dictionary(Of Double, Double)
    Public ReadOnly Property LengthByRadius As Dictionary(Of Double, Double)
        Get
            If _lengthByRadius Is Nothing Then _lengthByRadius = RingEntityAccessors.GetLengthByRadius(Me)
            Return _lengthByRadius
        End Get
    End Property
    Private _countByPrimer As Dictionary(Of Primer, Integer)
    Public ReadOnly Property CountByPrimer As Dictionary(Of Primer, Integer)
        Get
            If _countByPrimer Is Nothing Then _countByPrimer = RingEntityCalculations.GetCountByPrimer(Me)
            Return _countByPrimer
        End Get
    End Property
    Private _countByDetonatorAndDelay As Dictionary(Of Tuple(Of Detonator, Double), Integer)
    Public ReadOnly Property CountByDetonatorAndDelay As Dictionary(Of Tuple(Of Detonator, Double), Integer)
        Get
            ' The detonator reports below are recomputed on every read, and their fields only hold
            ' the latest result.
            _countByDetonatorAndDelay = RingEntityCalculations.GetCountByDetonatorAndDelay(Me)
            Return _countByDetonatorAndDelay
        End Get
    End Property
    Private _countByDetonatorAndLegLength As Dictionary(Of Tuple(Of Detonator, Double), Integer)
    Public ReadOnly Property CountByDetonatorAndLegLength As Dictionary(Of Tuple(Of Detonator, Double), Integer)
        Get
            _countByDetonatorAndLegLength = RingEntityCalculations.GetCountByDetonatorAndLegLength(Me)
            Return _countByDetonatorAndLegLength
        End Get
    End Property
    Private _countByDetonatorLegLengthAndDelay As Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)
    Public ReadOnly Property CountByDetonatorLegLengthAndDelay As Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)
        Get
            _countByDetonatorLegLengthAndDelay = RingEntityCalculations.GetCountByDetonatorLegLengthAndDelay(Me)
            Return _countByDetonatorLegLengthAndDelay
        End Get
    End Property
    Private _countByDetonator As Dictionary(Of Detonator, Integer)
    Public ReadOnly Property CountByDetonator As Dictionary(Of Detonator, Integer)
        Get
            _countByDetonator = RingEntityCalculations.GetCountByDetonator(Me)
            Return _countByDetonator
        End Get
    End Property

    Public ReadOnly Property DetonatorCount() As Integer
        Get
            Dim total As Integer = 0
            ' Sums the counts from CountByDetonatorAndLegLength, which recomputes them on every
            ' read.
            For Each pair As KeyValuePair(Of Tuple(Of Detonator, Double), Integer) In CountByDetonatorAndLegLength
                total += pair.Value
            Next
            Return total
        End Get
    End Property


#End Region

#Region "Pivoting region and errors"

    Public Const CONTAINS_SURVEYED_HOLES_PROPERTY_IDENTIFIER = "ContainsSurveyedHoles"
    ''' <summary>
    ''' Counts as surveyed when the ring has at least one surveyed hole or any undrilled holes.
    ''' Without a ring it is False.
    ''' </summary>
    Public ReadOnly Property ContainsSurveyedHoles As Boolean
        Get
            If Not Ring Is Nothing AndAlso (RingEntityCalculations.GetSurveyedHoleCount(Me) > 0 OrElse Ring.UnDrilledHoles.Count > 0) Then Return True
            Return False
        End Get
    End Property

    Public Const PIVOTING_REGION_PROPERTY_IDENTIFIER = "PivotingRegion"
    Private _pivotingRegion As PivotingRegion2

    ''' <summary>
    ''' Used by getPlane when the region is manual, and by ReDrillSelectedHole for choosing pivots
    ''' and, optionally, as a drift boundary. ReferenceLineParameter, and Dump and Azimuth when the
    ''' region is not manual, set it back to Nothing.
    ''' </summary>
    Public Property PivotingRegion As PivotingRegion2
        Set(newRegion As PivotingRegion2)
            If _pivotingRegion IsNot newRegion Then
                _pivotingRegion = newRegion
                OnPropertyChanged(NameOf(PivotingRegion))
            End If
        End Set
        Get
            Return _pivotingRegion
        End Get
    End Property

    Public Const PIVOTING_REGION_IS_MANUAL_PROPERTY_IDENTIFIER = "PivotingRegionIsManual"
    Private _pivotingRegionIsManual As Boolean
    ''' <summary>
    ''' While True, the Azimuth, DistanceToNextRing and DistanceToPreviousRing setters and
    ''' SetNextDistance and SetPreviousDistance do nothing, and getPlane positions the plane from
    ''' the region when one is present.
    ''' </summary>
    Public Property PivotingRegionIsManual As Boolean
        Set(ByVal Value As Boolean)
            If _pivotingRegionIsManual <> Value Then
                _pivotingRegionIsManual = Value
                OnPropertyChanged(NameOf(PivotingRegionIsManual))
            End If
        End Set
        Get
            Return _pivotingRegionIsManual
        End Get
    End Property

    Public Const USE_PIVOTING_REGION_AS_DRIFT_PROPERTY_IDENTIFIER = "UsePivotingRegionAsDrift"
    Private _usePivotingRegionAsDrift As Boolean
    ''' <summary>
    ''' When True, ReDrillSelectedHole passes the segments of the region's placement boundary in the
    ''' current plane to the ring generator's DrillHole.
    ''' </summary>
    Public Property UsePivotingRegionAsDrift As Boolean
        Set(ByVal Value As Boolean)
            If _usePivotingRegionAsDrift <> Value Then
                _usePivotingRegionAsDrift = Value
                OnPropertyChanged(NameOf(UsePivotingRegionAsDrift))
            End If
        End Set
        Get
            Return _usePivotingRegionAsDrift
        End Get
    End Property

#End Region

#Region "Holes locked"

    Public Const PiContainsLockedHoles = "ContainsLockedHoles"

#Region "OBSOLETE"

    ''' <summary>
    ''' False for a ring with no holes. Otherwise True only when every hole, as returned by
    ''' GetAllHoles, is locked.
    ''' </summary>
    Public ReadOnly Property AllHolesAreLocked As Boolean
        Get
            Dim holes = RingEntityAccessors.GetAllHoles(Me)
            Return holes.Any AndAlso Not holes.Any(Function(h) Not h.IsLocked)
        End Get
    End Property

#End Region

    Public ReadOnly Property ContainsLockedHoles As Boolean
        Get
            Return RingEntityAccessors.GetAllHoles(Me).Any(Function(h) h.IsLocked)
        End Get
    End Property

    Public Sub ManuallyUpdateHoleLocked(ByVal value As Boolean)
        If Ring IsNot Nothing Then
            Ring.ManuallyUpdateHoleLocked(value)
        End If
    End Sub

    ''' <summary>
    ''' An empty hole list yields False rather than the vacuous True, and so does any hole that
    ''' cannot be unlocked.
    ''' </summary>
    Public ReadOnly Property AllHolesCanBeUnlocked As Boolean
        Get
            Dim holes = RingEntityAccessors.GetAllHoles(Me)
            If Not holes.Any Then Return False

            Return Not holes.Any(Function(h As Hole) Not h.CanBeUnlocked)
        End Get
    End Property
    Public ReadOnly Property ContainsHolesThatCanBeUnlocked As Boolean
        Get
            Dim holes = RingEntityAccessors.GetAllHoles(Me)
            If Not holes.Any Then Return False

            Return holes.Any(Function(h As Hole) h.CanBeUnlocked)
        End Get
    End Property

    ''' <summary>
    ''' Raises ContainsLockedHoles so that bindings read the value again, since that property is
    ''' computed and has no setter to notify.
    ''' </summary>
    Public Sub OnLockedUpdated()
        OnPropertyChanged(PiContainsLockedHoles)
    End Sub


    Private Sub RingPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Only the ring's locked-holes change is forwarded; every other ring property change is
        ' ignored here.
        If e.PropertyName = PiContainsLockedHoles Then OnLockedUpdated()
    End Sub

#End Region

#End Region

#Region "Change slot and holes"

    ''' <summary>
    ''' Moves this ring so that its distance to the next ring becomes the given value. This works
    ''' only while the pivoting region is automatic and the value is a number.
    ''' </summary>
    Public Sub SetNextDistance(value As Double, trueBurden As Boolean)
        If Not _pivotingRegionIsManual AndAlso Not Double.IsNaN(value) Then
            If trueBurden Then
                'Immediate attempt to update the distance in two dimensions (instead of on reload)
                Dim nextRing = RingsetActions.GetNextRing(Me.RingSet, Me)
                If nextRing Is Nothing Then Return
                ' True-burden mode measures horizontally along the ring normal with its vertical
                ' part removed. This keeps the distance in two dimensions even when the ring is
                ' dumped.
                Dim referenceLineToNextRing As New Line(ReferencePoint, New Vector3(Me.getPlane().normal.x, Me.getPlane().normal.y, 0))
                Dim nextDrillPlanePoint As Point3 = Intersections.LineIntersectionPoint(nextRing.getPlane(), referenceLineToNextRing)
                ' The point getPointAt(value) gives on the line from the next plane's hit back to
                ' this reference point becomes the new ring position. A plane through it with the
                ' same normal is then cut with the reference line, and the projected component of
                ' that crossing becomes the new parameter.
                Dim desiredRingPoint As Point3 = New Line(nextDrillPlanePoint, ReferencePoint).getPointAt(value)
                Dim plane As New Plane3(desiredRingPoint, Me.getPlane().normal)
                desiredRingPoint = CType(RingSet.ReferenceLine, PiecewiseLinearPath3).intersectionPoint(plane)
                Dim param As Double = (CType(RingSet.ReferenceLine, PiecewiseLinearPath3)).getProjectedComponent(desiredRingPoint)
                ReferenceLineParameter = param
            Else
                Dim currentDistanceToNextRing As Double = GetNextDistance(False)
                ' Changes below 1e-7 are ignored, and so is the case where the current distance
                ' cannot be measured.
                If Math.Abs(value - currentDistanceToNextRing) < 0.0000001 OrElse Double.IsNaN(currentDistanceToNextRing) Then Return
                ' The new gap must lie between 0 and the sum of both gaps: with gaps of 5 and 4 it
                ' must lie between 0 and 9. When there is no previous ring, that sum is NaN, the
                ' comparison is False and only the lower bound applies.
                If value < 0 OrElse value > currentDistanceToNextRing + GetPreviousDistance(False) Then Return
                ' Worked example on a line of length 100: this ring at 0.40, next ring at 0.45,
                ' current gap 5, value 3. Then delta is 2, the parameter becomes 0.42 and the gap
                ' becomes 0.03 × 100 = 3.
                Dim delta As Double = currentDistanceToNextRing - value
                ReferenceLineParameter += delta / CType(RingSet.ReferenceLine, PiecewiseLinearPath3).length
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns NaN when there is no ring set, no reference line or no next ring. In true-burden
    ''' mode it also returns NaN when the reference point or either plane is missing.
    ''' </summary>
    Public Function GetNextDistance(trueBurden As Boolean) As Double
        If RingSet Is Nothing OrElse RingSet.ReferenceLine Is Nothing Then Return Double.NaN

        Dim nextRing = RingsetActions.GetNextRing(Me.RingSet, Me)
        If nextRing Is Nothing Then Return Double.NaN

        If trueBurden Then
            If ReferencePoint Is Nothing Then Return Double.NaN

            If getPlane() Is Nothing OrElse nextRing.getPlane() Is Nothing Then Return Double.NaN

            Dim referenceLineToNextRing As New Line(ReferencePoint, New Vector3(Me.getPlane().normal.x, Me.getPlane().normal.y, 0))
            Dim nextDrillPlanePoint As Point3 = Intersections.LineIntersectionPoint(nextRing.getPlane(), referenceLineToNextRing)
            ' For a horizontal normal (1, 0, 0) and a next ring plane parallel to this one and 3
            ' units further along x, the horizontal line hits it 3 units away, so the result is 3.
            Return Point3.distanceBetween(ReferencePoint, nextDrillPlanePoint)
        Else
            ' Otherwise it is the gap in line parameter times the line length, regardless of
            ' order: parameters 0.42 and 0.45 on a line of length 100 give 3.
            Return (Math.Abs(nextRing.ReferenceLineParameter - ReferenceLineParameter) * CType(RingSet.ReferenceLine, PiecewiseLinearPath3).length)
        End If
    End Function

    ''' <summary>
    ''' Mirror of SetNextDistance towards the previous ring. In the linear branch the sign of delta
    ''' is reversed, because moving forward along the line widens this gap.
    ''' </summary>
    Public Sub SetPreviousDistance(value As Double, trueBurden As Boolean)
        If Not _pivotingRegionIsManual AndAlso Not Double.IsNaN(value) Then
            If trueBurden Then
                If ReferencePoint IsNot Nothing AndAlso getPlane() IsNot Nothing Then
                    Dim previous_ring = RingsetActions.GetPreviousRing(Me.RingSet, Me)
                    If previous_ring Is Nothing OrElse previous_ring.getPlane() Is Nothing Then Return
                    'Immediate attempt to update the distance in two dimensions (instead of on reload)
                    Dim referenceLineToPreviousRing As New Line(ReferencePoint, New Vector3(Me.getPlane().normal.x, Me.getPlane().normal.y, 0))
                    Dim previousDrillPlanePoint As Point3 = Intersections.LineIntersectionPoint(previous_ring.getPlane(), referenceLineToPreviousRing)
                    Dim desiredRingPoint As Point3 = New Line(previousDrillPlanePoint, ReferencePoint).getPointAt(value)

                    Dim plane As New Plane3(desiredRingPoint, Me.getPlane().normal)
                    desiredRingPoint = (CType(RingSet.ReferenceLine, PiecewiseLinearPath3)).intersectionPoint(plane)

                    Dim param As Double = (CType(RingSet.ReferenceLine, PiecewiseLinearPath3)).getProjectedComponent(desiredRingPoint)
                    ReferenceLineParameter = param
                End If
            Else
                Dim currentDistanceToPreviousRing As Double = GetPreviousDistance(False)
                If Math.Abs(value - currentDistanceToPreviousRing) < 0.0000001 OrElse Double.IsNaN(currentDistanceToPreviousRing) Then Return
                If value < 0 OrElse value > currentDistanceToPreviousRing + GetNextDistance(False) Then Return
                ' Worked example on a line of length 100: previous ring at 0.35, this ring at
                ' 0.40, current gap 5, value 7. Then delta is 2, the parameter becomes 0.42 and
                ' the gap becomes 7.
                Dim delta As Double = value - currentDistanceToPreviousRing
                ReferenceLineParameter += delta / CType(RingSet.ReferenceLine, PiecewiseLinearPath3).length
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same measurement as GetNextDistance, taken against the previous ring in the ring set.
    ''' </summary>
    Public Function GetPreviousDistance(trueBurden As Boolean) As Double
        If RingSet Is Nothing OrElse CType(RingSet.ReferenceLine, PiecewiseLinearPath3) Is Nothing Then Return Double.NaN

        Dim previous_ring = RingsetActions.GetPreviousRing(Me.RingSet, Me)
        If previous_ring Is Nothing Then Return Double.NaN

        If trueBurden Then
            If ReferencePoint Is Nothing OrElse getPlane() Is Nothing OrElse previous_ring.getPlane() Is Nothing Then Return Double.NaN
            Dim referenceLineToPreviousRing As New Line(ReferencePoint, New Vector3(Me.getPlane().normal.x, Me.getPlane().normal.y, 0))
            Dim previousDrillPlanePoint As Point3 = Intersections.LineIntersectionPoint(previous_ring.getPlane(), referenceLineToPreviousRing)
            Return Point3.distanceBetween(ReferencePoint, previousDrillPlanePoint)
        Else
            Return (Math.Abs(previous_ring.ReferenceLineParameter - ReferenceLineParameter) * CType(RingSet.ReferenceLine, PiecewiseLinearPath3).length)
        End If
    End Function

    ''' <summary>
    ''' Raises both distance changes without computing anything; the getters measure again on their
    ''' next read, using whatever UseTrueBurdens currently holds.
    ''' </summary>
    Public Sub DisplayBurdenChanged()
        OnPropertyChanged("DistanceToNextRing")
        OnPropertyChanged("DistanceToPreviousRing")
    End Sub

    Private Sub RingHoleSurveyed(sender As Object)
        ' Surveying can fire several times for one import, so the state is saved only on the first
        ' event. Without this return, a repeat would overwrite the backup with
        ' SurveyedHolesImported itself.
        If EditState = EditStates.SurveyedHolesImported Then Return '''''######################ring.holes.OnSurveyChanged() in RegenerateRing can trigger 2x or more
        _editStateBackup = EditState
        EditState = EditStates.SurveyedHolesImported
    End Sub

    Private Sub RingSurveyedHolesRemoved(sender As Object)
        ' Goes back to the state saved by RingHoleSurveyed. If no survey event came first, the
        ' backup still holds the enum default, Unedited.
        EditState = _editStateBackup
    End Sub

    Public Const PI_HOLE_COLLECTION_ADD_REMOVE = "HoleCollectionAddingRemoving"

    Private Sub RingHoleCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' Only Add and Remove are forwarded; Replace, Move and Reset actions of the hole
        ' collection raise nothing here.
        If e.Action = NotifyCollectionChangedAction.Add OrElse e.Action = NotifyCollectionChangedAction.Remove Then
            OnPropertyChanged(PI_HOLE_COLLECTION_ADD_REMOVE)
        End If
    End Sub

    ''' <summary>
    ''' Records that holes were edited by hand and, when the edited holes are passed in, applies the
    ''' project's automatic follow-up. Without the argument, only the state change, the reordering
    ''' and the notification happen.
    ''' </summary>
    Public Sub HolesManuallyChanged(Optional ByVal holes As IEnumerable(Of Hole) = Nothing)
        ' An unedited ring or a ring with a placed slot moves to Holes. Charges, Primers and
        ' SurveyedHolesImported keep their state at this point.
        If _editState = EditStates.Unedited Or _editState = EditStates.SlotPlacement Then EditState = EditStates.Holes

        If holes IsNot Nothing Then
            ' This seems like the most sensible, most likely option to assume when no project (detached Ring).
            Dim autoReloadHoles = True
            Dim autoRePrime = True
            If RingSet IsNot Nothing AndAlso RingSet.Scenario IsNot Nothing AndAlso RingSet.Scenario.Project IsNot Nothing Then
                autoReloadHoles = RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoReloadHoles
                autoRePrime = RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoRePrimeCharges
            End If

            ' Reloading recharges and reprimes the ring, which replaces any hand-made charges and
            ' primers, so the state falls back to Holes. Repriming only replaces primers, so only
            ' Primers falls back. Example: state Charges with automatic reload on ends as Holes.
            If RingSet IsNot Nothing AndAlso (_editState = EditStates.Holes OrElse _editState = EditStates.Charges OrElse _editState = EditStates.Primers) Then
                If autoReloadHoles Then
                    RingSet.ReLoad(Me)
                    If _editState = EditStates.Charges OrElse _editState = EditStates.Primers Then EditState = EditStates.Holes
                ElseIf autoRePrime Then
                    RingSet.RePrime(Me, True)
                    If _editState = EditStates.Primers Then EditState = EditStates.Holes
                End If
            End If

            ' Surveyed rings get the same reload or reprime but keep SurveyedHolesImported. This
            ' branch and the one above test disjoint states, so at most one of them runs.
            If _editState = EditStates.SurveyedHolesImported AndAlso RingSet IsNot Nothing Then
                If autoReloadHoles Then
                    RingSet.ReLoad(Me)
                ElseIf autoRePrime Then
                    RingSet.RePrime(Me, True)
                End If
            End If
        End If

        ' Reordering runs before the notification, so listeners see holes in their final order.
        ReOrderHoles()
        notifyGeometryChange()
    End Sub

    ''' <summary>
    ''' Unedited, surveyed and hole-edited rings move to Charges. Rings already in Primers or
    ''' SlotPlacement keep their state.
    ''' </summary>
    Public Sub ChargesManuallyChanged(Optional ByVal charges As IEnumerable(Of Charge) = Nothing)
        If EditState = EditStates.Unedited OrElse EditState = EditStates.SurveyedHolesImported OrElse EditState = EditStates.Holes Then
            EditState = EditStates.Charges
        End If

        ' Repriming needs the edited charges, the Charges state and a project whose automatic
        ' repriming is on. A ring without a project is not reprimed, unlike in
        ' HolesManuallyChanged, which assumes the automatic options are on.
        If Not charges Is Nothing AndAlso EditState = EditStates.Charges AndAlso RingSet IsNot Nothing AndAlso RingSet.Scenario IsNot Nothing AndAlso RingSet.Scenario.Project IsNot Nothing AndAlso RingSet.Scenario.Project.DisplaySettings.AutomaticBehaviorSettings.AutoRePrimeCharges Then
            RingSet.RePrime(Me, True)
        End If

        notifyGeometryChange()
    End Sub

    Public Sub PrimersManuallyChanged()
        EditState = EditStates.Primers
        notifyGeometryChange()
    End Sub

    ''' <summary>
    ''' SlotPlacement is kept only when the ring has a slot that was moved by hand. In every other
    ''' case the flag is cleared too, so a later revert also ends at Unedited.
    ''' </summary>
    Public Sub RevertEditStateToUneditedOrSlot()
        If Ring IsNot Nothing AndAlso Ring.Slot IsNot Nothing AndAlso SlotWasManuallyChanged Then
            EditState = EditStates.SlotPlacement
        Else
            SlotWasManuallyChanged = False
            EditState = EditStates.Unedited
        End If
    End Sub

    Public Sub SlotManuallyChanged()
        ' While no holes or charges have been edited and the ring is not part of a blast, the ring
        ' is drilled again around the moved slot. Otherwise existing holes are kept and only the
        ' slot decks are reloaded and the holes reordered.
        If (EditState = EditStates.Unedited OrElse EditState = EditStates.SlotPlacement) AndAlso Not RingEntityAccessors.RingAssociatedWithBlast(Me) Then
            RingSet.ReDrillAroundSlot(Me, CancellationToken.None)
            EditState = EditStates.SlotPlacement
        Else
            ReloadSlot()
            ReOrderHoles()
        End If

        notifyGeometryChange()
        SlotWasManuallyChanged = True

        ' Tells the slot its holes changed after the geometry notification and the flag have been
        ' set.
        If Not Ring Is Nothing AndAlso Not Ring.Slot Is Nothing Then
            Ring.Slot.OnSlotHolesUpdated()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Reading ReferenceLineParameter first may compute and cache it from the ring plane before
    ''' that plane is replaced below. Without a ring set or reference line, the ring's own plane is
    ''' returned, which is Nothing without a ring.
    ''' </summary>
    Public Function getPlane() As Plane3
        Dim offsetPoint As Double = ReferenceLineParameter
        If RingSet Is Nothing OrElse RingSet.ReferenceLine Is Nothing Then Return If(_ring Is Nothing, Nothing, _ring.plane)

        ' Adding π undoes the offset stored by the Ring setter and UpdateRingPlane, so the normal
        ' matches the ring plane's normal again.
        Dim normal As Vector3 = Vector3.CreateNormalVector(Me._azimuth + Math.PI, Me._dump)
        If _pivotingRegionIsManual AndAlso _pivotingRegion IsNot Nothing Then
            ' A manual pivoting region puts the plane through the midpoint of the region's two
            ' extreme points along the up direction, whatever the line parameter is.
            Dim extremePointPair = _pivotingRegion.FindExtremePoints(Vector3.Up)
            Return New Plane3(Point3.midpoint(extremePointPair.Item1, extremePointPair.Item2), normal)
        ElseIf Not Double.IsNaN(offsetPoint) Then
            Return New Plane3(CType(RingSet.ReferenceLine, PiecewiseLinearPath3).getPointAt(offsetPoint), normal)
        Else
            ' A NaN parameter (no crossing found) falls back to the ring's stored plane.
            Return If(_ring Is Nothing, Nothing, _ring.plane)
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when there is no reference point or any of its coordinates is NaN or
    ''' infinite.
    ''' </summary>
    Public Function GetCoordinateSystem() As CoordinatePlane3
        If ReferencePoint IsNot Nothing Then
            If Not ReferencePoint.x.IsNanOrInfinity() AndAlso Not ReferencePoint.y.IsNanOrInfinity() AndAlso Not ReferencePoint.z.IsNanOrInfinity() Then
                Return New CoordinatePlane3(ReferencePoint, getPlane().normal)
            End If
        End If
        Return Nothing
    End Function

#Region "Direction angle"

    Public Sub ToggleDownholes()
        ' π is added only when azimuth is at most π: 1 becomes about 4.14, while 4 stays 4. No Mod
        ' is applied, so a value of exactly π becomes 2π.
        If _azimuth <= Math.PI Then
            _azimuth += Math.PI
        End If

        ' The hole direction flips in every case. Unlike the Azimuth setter, this ignores
        ' PivotingRegionIsManual and keeps the pivoting region.
        _downholes = Not _downholes

        OnPropertyChanged(NameOf(Azimuth))
        OnPropertyChanged(NameOf(Downholes))
    End Sub

    ''' <summary>
    ''' Returns Nothing without a reference point or plane. The base direction lies in the ring
    ''' plane, perpendicular to its horizontal axis, and Downholes reverses it.
    ''' </summary>
    Public Function getDrillDirection() As Vector3
        If ReferencePoint Is Nothing Then Return Nothing
        Dim plane As Plane3 = getPlane()
        If plane Is Nothing Then Return Nothing

        Dim n1 As Vector3 = plane.normal
        Dim v1 As Vector3 = n1.crossProduct(Vector3.Up).norm()
        ' With the usual cross product, a normal (1, 0, 0) gives v1 = (0, -1, 0) and v2 = (0, 0,
        ' 1). Upholes point straight up and downholes give (0, 0, -1).
        Dim v2 As Vector3 = v1.crossProduct(n1).norm
        Dim result As Vector3 = CDbl(If(_downholes, -1, 1)) * v2

        ' A target line replaces the base direction. With an offset line too, holes run from the
        ' offset-line point to the target-line point; otherwise they run from the reference point,
        ' shifted sideways by the interval offset when one is set.
        If Me.RingSet.TargetLine IsNot Nothing Then
            If Me.RingSet.OffsetLine IsNot Nothing Then
                result = (GetTargetLinePoint() - GetOffsetLinePoint()).norm
            Else
                Dim theIntervalOffset As Double
                If DrillingParameters.UseInterval Then
                    theIntervalOffset = DrillingParameters.IntervalOffset
                Else
                    theIntervalOffset = 0.0
                End If
                If theIntervalOffset <> 0.0 Then
                    ' When v2 points towards the target (angle below 90°), the offset's sign is
                    ' flipped, so a given offset shifts the start to a side that depends on the
                    ' target's side.
                    If Vector3.angleBetween(v2, (GetTargetLinePoint() - ReferencePoint).norm) < Math.PI / 2 Then theIntervalOffset = -1.0 * theIntervalOffset
                    result = (GetTargetLinePoint() - (ReferencePoint + theIntervalOffset * v1)).norm
                Else
                    result = (GetTargetLinePoint() - ReferencePoint).norm
                End If
            End If
        End If

        ' A non-zero Rotation turns the final direction about the plane normal, so it stays in the
        ' ring plane whenever it started there.
        If Not DrillingParameters.Rotation = 0 Then
            result = n1.Rotate(DrillingParameters.Rotation, result).norm()
        End If

        Return result
    End Function

    ''' <summary>
    ''' Returns the explizitly changed point of the line through which the ring goes
    ''' </summary>
    Public Function GetTargetLinePoint() As Point3
        If Me.RingSet.TargetLine IsNot Nothing Then
            Dim theTargetPlane As Plane3 = getPlane()

            Dim theTargetLinePoint As Point3 = CType(Me.RingSet.TargetLine, PiecewiseLinearPath3).intersectionPoint(theTargetPlane)

            If theTargetLinePoint Is Nothing Then
                Dim ringLine As New Line(CType(Me.RingSet.TargetLine, PiecewiseLinearPath3).FirstPoint, CType(Me.RingSet.TargetLine, PiecewiseLinearPath3).LastPoint)
                theTargetLinePoint = Intersections.LineIntersectionPoint(theTargetPlane, ringLine)
            End If

            Return theTargetLinePoint
        Else : Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the explizitly changed point of the line through which the ring collar goes
    ''' </summary>
    Public Function GetOffsetLinePoint() As Point3
        Dim theTargetPlane As Plane3 = getPlane()

        If Me.RingSet.OffsetLine IsNot Nothing Then
            Dim theOffsetPoint As Point3 = CType(Me.RingSet.OffsetLine, PiecewiseLinearPath3).intersectionPoint(theTargetPlane)

            If theOffsetPoint Is Nothing Then
                Dim offset_line As New Line(CType(Me.RingSet.OffsetLine, PiecewiseLinearPath3).FirstPoint, CType(Me.RingSet.OffsetLine, PiecewiseLinearPath3).LastPoint)
                theOffsetPoint = Intersections.LineIntersectionPoint(theTargetPlane, offset_line)
            End If

            Return theOffsetPoint
        Else : Return Nothing
        End If
    End Function

    Public Sub ComputeOffsetFromLine()
        ' Projects the vector from the reference point to the offset-line point onto drill
        ' direction × plane normal, the sideways axis that OffsetReferencePoint uses. Storing it
        ' lets OffsetReferencePoint land beside that point. getDrillDirection reads
        ' DrillingParameters, which creates the field when it is empty.
        Dim theOffset As Double = (GetOffsetLinePoint() - ReferencePoint).dotProduct(getDrillDirection().crossProduct(getPlane().normal))
        _drillingParameters.IntervalOffset = theOffset
    End Sub


#End Region

#Region "Slot"

    Public Sub AddSlot(ByVal slotPattern As SlotPattern)
        ' The slot is refused before any state changes when the ring set's drill cannot drill
        ' every hole diameter of the pattern.
        If Not RingSet.Drill.IsSlotPatternDrillable(slotPattern) Then Throw New DrillRigMissingHoleDiametersException(My.Resources.UI_Strings.str_There_are_hole_diameters_within_the, RingSet.Drill, slotPattern)

        Dim t As New SlotParameters(_loadingParameters, _drillingParameters)

        ' An existing SlotParameters object is reused and changed in place; the one built from the
        ' current loading and drilling parameters is then discarded.
        If Not _slotParams Is Nothing Then t = _slotParams
        t.SlotPattern = slotPattern

        ' The slot is charged with this ring's explosive when it has loading parameters, otherwise
        ' with the ring set's.
        If Not LoadingParameters Is Nothing Then
            t.Explosive = LoadingParameters.Explosive
        Else
            t.Explosive = RingSet.LoadingParameters.Explosive
        End If
        ' SlotParameters must be assigned before ReDrill so that the new drilling sees the
        ' pattern. The manual flag is cleared afterwards because the slot now sits where drilling
        ' put it.
        SlotParameters = t

        RingSet.ReDrill(Me, CancellationToken.None, True, False)
        SlotWasManuallyChanged = False
    End Sub

    Public Const HOLE_NAMING_CONVENTION_PROPERTY_IDENTIFIER = "HoleNamingConvention"

    Public Property HoleNamingConvention As SequentialNamingConvention
        Get
            Return _holeNamingConvention
        End Get
        Set(value As SequentialNamingConvention)
            ' The PropertyChanged handler is moved from the old convention to the new one, so only
            ' the current convention triggers renaming, and the old object no longer calls back
            ' into this entity.
            If _holeNamingConvention IsNot value Then
                If _holeNamingConvention IsNot Nothing Then
                    RemoveHandler _holeNamingConvention.PropertyChanged,
                        AddressOf holeNamingConvention_OnPropertyChanged
                End If

                _holeNamingConvention = value

                If _holeNamingConvention IsNot Nothing Then
                    AddHandler _holeNamingConvention.PropertyChanged,
                        AddressOf holeNamingConvention_OnPropertyChanged
                End If

                OnPropertyChanged(NameOf(HoleNamingConvention))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any property change on the convention, such as a new start index, makes the ring set rename
    ''' this ring's holes.
    ''' </summary>
    Private Sub holeNamingConvention_OnPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If RingSet IsNot Nothing Then
            RingSet.RenameHoles(Me)
        End If
    End Sub
    Private _holeNamingConvention As SequentialNamingConvention

    Private Const PRIMER_LENGTH As Double = 0.2

    Public Sub DetermineHoleNamingConventionStart()
        If Ring Is Nothing OrElse HoleNamingConvention Is Nothing Then Return
        ' A start index above 1 on a ring with more than one hole is taken as deliberately chosen
        ' and left alone.
        If HoleNamingConvention.StartIndex > 1 AndAlso Ring.Holes.Count > 1 Then Return

        Dim otherholes As New List(Of String)
        For Each hl As Hole In Ring.Holes
            otherholes.Add(hl.Id)
        Next
        ' Natural sort puts "10" after "2", so for ids 1, 2 and 10 the last id is 10 and numbering
        ' resumes at 11. An empty list gives no last id, so numbering starts at 1.
        otherholes.Sort(New UUBase.Common.Sorting.NaturalSortComparer(True))

        'find last hole with id set
        Dim lastId As String = otherholes.LastOrDefault()
        ' When the last sorted id is empty, the walk goes back to the last id that is not empty.
        If String.IsNullOrEmpty(lastId) Then
            Dim idx As Integer = otherholes.Count - 1
            Do While idx >= 0
                If Not String.IsNullOrEmpty(otherholes(idx)) Then
                    lastId = otherholes(idx)
                    Exit Do
                End If
                idx -= 1
            Loop
        End If

        'get number of next hole id's index and use it as start value
        Dim starthl As Integer
        ' A numeric last id resumes right after it: ids 1, 2 and 10 give 11. Ids that are not
        ' numeric, such as A, B and C, give count + 1 = 4.
        If Integer.TryParse(lastId, starthl) Then
            HoleNamingConvention.Reset(starthl + 1)
        Else
            HoleNamingConvention.Reset(otherholes.Count + 1)
        End If
    End Sub

#End Region

#Region "Drawing"

    ''' <summary>
    ''' Draws pivots as points, then builds one tube mesh per charge and per primer. The meshes are
    ''' grouped by colour, and each group is combined into a single mesh before drawing.
    ''' </summary>
    Protected Overrides Sub drawEntity()
        Dim allHoles As New List(Of Hole)

        If _ring IsNot Nothing Then
            allHoles.AddRange(_ring.Holes)
            If _ring.Slot IsNot Nothing Then
                allHoles.AddRange(_ring.Slot.Holes)
                For Each pivot As Point3 In _ring.Slot.PivotPoints
                    DrawPoint(pivot, System.Drawing.Color.FromArgb(255, 32, 32, 32))
                Next
            End If
        End If

        ' Ring pivots are drawn only when there is at least one hole. Slot pivots above are drawn
        ' whenever a slot exists.
        If Not allHoles.Count = 0 Then
            For Each pivot As Point3 In _ring.PivotPoints
                DrawPoint(pivot, System.Drawing.Color.Black)
            Next

            Dim explosiveToMesh As New Dictionary(Of System.Drawing.Color, List(Of Mesh))
            Dim primersToMesh As New Dictionary(Of System.Drawing.Color, List(Of Mesh))

            For Each currentHole As Hole In allHoles
                Dim holeIsActiveOfProject As Boolean = RingEntityAccessors.IsActiveHoleOfProject(Me, currentHole)
                ' Holes that are active in the project are drawn white and all others black.
                Dim holeColor As System.Drawing.Color = If(holeIsActiveOfProject, System.Drawing.Color.White, System.Drawing.Color.Black)
                DrawHole(currentHole, holeColor)

                For Each currentCharge As Charge In currentHole.Charges
                    ' Charges shorter than 0.00002, or with a NaN length, are skipped along with
                    ' their primers.
                    If currentCharge.length >= 0.00002 AndAlso Not Double.IsNaN(currentCharge.length) Then
                        Dim chargeIsActiveOfProject As Boolean
                        chargeIsActiveOfProject = RingEntityAccessors.IsActiveChargeOfProject(Me, currentCharge)
                        ' A charge inside an active hole counts as active too. Active charges, and
                        ' charges with no explosive, are coloured white; the rest take their
                        ' explosive's colour.
                        If holeIsActiveOfProject Then chargeIsActiveOfProject = True

                        Dim holeColor2 As System.Drawing.Color = If(chargeIsActiveOfProject OrElse currentCharge.Explosive Is Nothing, System.Drawing.Color.White, currentCharge.Explosive.Color)

                        If Not currentCharge.Explosive Is Nothing AndAlso Not explosiveToMesh.ContainsKey(holeColor2) Then
                            explosiveToMesh.Add(holeColor2, New List(Of Mesh))
                        End If

                        ' The mesh is built for every charge, but one without an explosive is
                        ' never added to a colour group and so is not drawn.
                        Dim c_mesh As Mesh = UU_CAD.CADMesh.ExtrudeCircle(New PiecewiseLinearPath3(currentCharge.chargePolyline.Points), currentCharge.Radius)
                        If Not currentCharge.Explosive Is Nothing Then
                            explosiveToMesh(holeColor2).Add(c_mesh)
                        End If

                        ' The section trims 0.00001 off each end of the charge, and primers are
                        ' cut from this trimmed polyline.
                        Dim section As Polyline = currentCharge.chargePolyline.CloneSection(0.00001, currentCharge.length - 0.00001)
                        For Each primer_point As PrimingPoint In currentCharge.primingPoints
                            Dim primerIsActiveOfProject = RingEntityAccessors.IsActivePrimingPointOfProject(Me, primer_point)
                            If chargeIsActiveOfProject Then primerIsActiveOfProject = True

                            Dim primerColor As System.Drawing.Color = If(primerIsActiveOfProject, System.Drawing.Color.White, System.Drawing.Color.Yellow)
                            ' Each primer is drawn as a 0.2-long piece centred on its distance
                            ' from the charge collar. The piece is shorter where it runs past the
                            ' charge ends, and dropped when under 0.01 long.
                            Dim small_section As Polyline = section.CloneSection(primer_point.distanceToChargeCollar - 0.1, primer_point.distanceToChargeCollar + 0.1)
                            If Not small_section.Length < 0.01 Then
                                ' The primer tube is 1.2 times the charge radius so it shows
                                ' around the charge it sits in.
                                Dim p_mesh As Mesh = UU_CAD.CADMesh.ExtrudeCircle(New PiecewiseLinearPath3(small_section.Points), currentCharge.Radius * 1.2)

                                If Not primersToMesh.ContainsKey(primerColor) Then
                                    primersToMesh.Add(primerColor, New List(Of Mesh))
                                End If

                                primersToMesh(primerColor).Add(p_mesh)
                            End If
                        Next
                    End If
                Next
            Next 'foreach hole

            For Each kvp As KeyValuePair(Of System.Drawing.Color, List(Of Mesh)) In explosiveToMesh
                DrawFastMesh(Mesh.CombineMeshes(kvp.Value), kvp.Key)
            Next

            For Each kvp As KeyValuePair(Of System.Drawing.Color, List(Of Mesh)) In primersToMesh
                DrawFastMesh(Mesh.CombineMeshes(kvp.Value), kvp.Key)
            Next
        End If
    End Sub

    ''' <summary>
    ''' we render everything reagrdless of planes when slicing
    ''' </summary>
    Protected Overrides Sub drawSliced(plane As Plane3)
        drawEntity()
    End Sub

#End Region

#Region "change notification"

    Public Sub notifyRingChange()
        OnPropertyChanged(PI_RING)
    End Sub

    ''' <summary>
    ''' Clears the cached mass, length and primer reports so they are computed again on the next
    ''' read. It also raises the geometry change and marks the entity Invalidated.
    ''' </summary>
    Public Sub notifyGeometryChange()
        _massByExplosive = Nothing
        _lengthByRadius = Nothing
        _countByDetonatorAndLegLength = Nothing
        _countByPrimer = Nothing
        OnPropertyChanged(PI_RING_GEOMETRY)
        Invalidated = True

        ' A selected primer that is no longer among the ring's priming points is deselected. This
        ' reads Ring, so the entity must hold a ring here.
        If Not Ring.GetPrimingPoints(False).Contains(_selectedPrimer) Then SelectedPrimer = Nothing
    End Sub

#End Region

#Region "Serialization"

#Region "Clear data for serialization and rebuild it after serialization"
    ''' <summary>
    ''' Removes the slot and its parameters. When re-drilling is allowed and the ring is unedited or
    ''' only has a placed slot, the ring is drilled again and its state returns to Unedited.
    ''' </summary>
    Public Sub DeleteSlot(Optional ByVal allow_redrill As Boolean = True)
        Ring.Slot = Nothing
        SlotParameters = Nothing

        If allow_redrill AndAlso (EditState = EditStates.Unedited OrElse EditState = EditStates.SlotPlacement) Then
            ' delete all holes
            RingSet.ReDrill(Me, CancellationToken.None, True, False)
            EditState = EditStates.Unedited
        End If

        SlotWasManuallyChanged = False
        notifyGeometryChange()
    End Sub

#End Region

#End Region

#Region "Misc props"

    ''' <summary>
    ''' While True, a newly assigned volume mesh is not added to the project's CAD meshes.
    ''' </summary>
    Public Property PreviewMode As Boolean
    Private _volumeMesh As AegisMesh
    Public Const VOLUME_MESH_PROPERTY_IDENTIFIER = "VolumeMesh_DEPRECATED"

    Public Property VolumeMesh_DEPRECATED As AegisMesh
        Get
            Return _volumeMesh
        End Get
        Set(value As AegisMesh)
            If Not _volumeMesh Is value Then 'GOT A VALUE FROM DESERIALIZATION after setting up the ringset
                _volumeMesh = value
                If Not VolumeMesh_DEPRECATED Is Nothing Then
                    ' The mesh keeps its own alpha but takes the RGB of _volumeMeshColor. A mesh
                    ' with alpha 128 and a red colour becomes half-transparent red.
                    VolumeMesh_DEPRECATED.Color = System.Drawing.Color.FromArgb(Me._volumeMesh.Color.A, _volumeMeshColor)
                    If Not (PreviewMode OrElse _ringSet Is Nothing OrElse _ringSet.Scenario Is Nothing OrElse _ringSet.Scenario.Project Is Nothing) Then
                        ' The mesh is added to the project's CAD meshes once, and only when the
                        ' ring set reaches a project.
                        If Not _ringSet.Scenario.Project.CADMeshes.Contains(_volumeMesh) Then
                            _ringSet.Scenario.Project.CADMeshes.Add(_volumeMesh)
                        End If
                    End If
                End If
                OnPropertyChanged(NameOf(VolumeMesh_DEPRECATED))
            End If
        End Set
    End Property

    Public Const VOLUME_MESH_COLOR_PROPERTY_IDENTIFIER = "VolumeMeshColor"
    Private _volumeMeshColor As System.Drawing.Color

    Public Property VolumeMeshColor_DEPRECATED As System.Drawing.Color
        Get
            Return _volumeMeshColor
        End Get
        Set(value As System.Drawing.Color)
            If _volumeMeshColor <> value Then
                _volumeMeshColor = value

                ' The colour is assigned with its own alpha here, whereas the mesh setter keeps
                ' the mesh's alpha.
                If Not VolumeMesh_DEPRECATED Is Nothing Then
                    VolumeMesh_DEPRECATED.Color = _volumeMeshColor
                End If

                OnPropertyChanged(NameOf(VolumeMeshColor_DEPRECATED))
            End If
        End Set
    End Property

    Public Const VOLUME_MESH_EVALUATION_RESULTS_PROPERTY_IDENTIFIER = "VolumeMeshEvaluationResults"
    Private _volumeMeshEvaluationResults As MeshEvaluationResults

    Public Property VolumeMeshEvaluationResults_DEPRECATED As MeshEvaluationResults
        Get
            Return _volumeMeshEvaluationResults
        End Get
        Set(value As MeshEvaluationResults)
            If _volumeMeshEvaluationResults IsNot value Then
                _volumeMeshEvaluationResults = value

                OnPropertyChanged(NameOf(VolumeMeshEvaluationResults_DEPRECATED))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the ring's Id, which is empty when no ring is wrapped.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Id
    End Function

    Public Overrides Property Visible As Boolean
        Set(value As Boolean)
            If MyBase.Visible <> value Then
                MyBase.Visible = value
                OnPropertyChanged(NameOf(Visible))
            End If
        End Set
        Get
            Return MyBase.Visible
        End Get
    End Property


#End Region

#Region "Blast analysis"

    ''' <summary>
    ''' Redraws the selected hole from a pivot towards its current toe, then charges and primes it
    ''' again. Without a selection or a pivoting region nothing happens.
    ''' </summary>
    Public Sub ReDrillSelectedHole()
        Dim holeToReDrill As Hole = Me.SelectedHole
        If holeToReDrill Is Nothing Then Return

        Dim plane As Plane3 = Ring.plane
        Dim region As PivotingRegion2 = Me.PivotingRegion
        If region Is Nothing Then Return

        Dim collarToToe As Line = New Line(holeToReDrill.Collar, holeToReDrill.Toe)
        ' The region's pivot nearest the hole's line is chosen, but a pivot the hole already has
        ' takes priority.
        Dim nearestPivot = region.FindNearestPivot(collarToToe)
        collarToToe = New Line(nearestPivot, holeToReDrill.Toe)
        If Not (holeToReDrill.PivotPoint Is Nothing) Then
            nearestPivot = holeToReDrill.PivotPoint
            collarToToe = New Line(nearestPivot, holeToReDrill.Toe)
        End If
        ' A newly chosen pivot is added to the ring's pivots. RemoveUnusedPivots at the end drops
        ' pivots no hole uses any more.
        If Not Ring.PivotPoints.Contains(nearestPivot) Then
            Ring.PivotPoints.Add(nearestPivot)
        End If

        Dim drillingPatameters As DrillingParameters = holeToReDrill.DrillingParameters

        If drillingPatameters Is Nothing Then
            drillingPatameters = Me.DrillingParameters
        End If

        ' The hole's own drilling parameters win over the ring's. The ring's stored plane is used
        ' here, not getPlane, while the drift boundary is cut with getPlane.
        Dim drilledHole As Hole = RingSet.RingGenerator.DrillHole(collarToToe, holeToReDrill.Radius, plane,
                                                          RingSet.Drill.MaximumHoleLength, drillingPatameters,
                                                          If(UsePivotingRegionAsDrift, Me.PivotingRegion.PlacementBoundary(getPlane()).GetSegments(), Nothing))

        ' When the generator returns no hole, the selected hole is left exactly as it was.
        If drilledHole Is Nothing Then Return

        holeToReDrill.Collar = drilledHole.Collar
        holeToReDrill.Toe = drilledHole.Toe
        holeToReDrill.PivotPoint = drilledHole.PivotPoint

        ' Old charges are cleared before the single hole is loaded and primed with the ring's
        ' parameters.
        holeToReDrill.Charges.Clear()
        RingSet.LoadingModule.LoadSingle(holeToReDrill, Me.LoadingParameters)
        RingSet.PrimingModule.PrimeCharges(holeToReDrill.Charges, PrimingParameters)
        ' This can trigger a reload or reprime of the whole ring, depending on the project's
        ' automatic settings.
        Me.HolesManuallyChanged({holeToReDrill})
        RingEntityActions.RemoveUnusedPivots(Me)
    End Sub

    Public Sub ReloadSlot()
        ' Slots that are part of a blast are left alone. Otherwise decks are set up, loaded and
        ' primed in that order, because priming needs the loaded decks.
        If Ring.Slot IsNot Nothing AndAlso Not Ring.Slot.IsInBlast() Then
            RingSet.SlotModule.SetupSlotDecks(_ring.Slot, _slotParams)
            RingSet.SlotModule.LoadSlotDecks(_ring.Slot, _slotParams)
            RingSet.PrimingModule.primeHoles(_ring.Slot.Holes, _primingParameters)
            notifyGeometryChange()
        End If
    End Sub

    Public Sub Reload(ByVal holes As IEnumerable(Of Hole), ByVal loading_module As LoadingModule4, ByVal priming_module As PrimingModule)
        ' With no explosive in the loading parameters, nothing is reloaded, reprimed or notified.
        If Not LoadingParameters.Explosive Is Nothing Then
            If Not Ring Is Nothing Then
                'LOADING STARTS
                For Each currentHole As Hole In holes
                    ' Holes in a blast keep their charges; only the other holes are cleared before
                    ' loading.
                    If Not currentHole.isInBlast Then
                        currentHole.Charges.Clear()
                    End If
                Next
                ReOrderHoles()
                loading_module.LoadHoles(holes.ToList, _loadingParameters)
            End If
            ' RePrime already notifies when it runs, so a reload raises the geometry change twice.
            RePrime(holes, priming_module, True)
            notifyGeometryChange()
        End If
    End Sub

    Public Sub RePrime(ByVal holes As IEnumerable(Of Hole), ByVal priming_module As PrimingModule, Optional notifyChange As Boolean = True)
        ' Nothing happens without priming parameters that name a primer, or without a ring.
        If Not PrimingParameters Is Nothing AndAlso Not PrimingParameters.Primer Is Nothing AndAlso
            Not Ring Is Nothing Then
            If holes.Count > 0 Then
                priming_module.primeHoles(holes, _primingParameters)
            End If
            ' Slot holes are primed along with the given holes unless the ring is part of a blast.
            If Not RingEntityAccessors.RingAssociatedWithBlast(Me) AndAlso Not Ring.Slot Is Nothing Then
                priming_module.primeHoles(Ring.Slot.Holes, _primingParameters)
            End If
            If notifyChange Then notifyGeometryChange()
        End If
    End Sub

    Public Function Name() As String Implements IExportable.Name
        Return Id
    End Function

    ''' <summary>
    ''' States of manual editing on a ring, set by the *ManuallyChanged methods and the survey event
    ''' handlers above.
    ''' </summary>
    Public Enum EditStates
        Unedited
        Holes
        Charges
        Primers
        SlotPlacement
        SurveyedHolesImported
    End Enum

    ''' <summary>
    ''' Holds the state from before surveyed holes were imported, so that removing them can restore
    ''' it.
    ''' </summary>
    Private _editStateBackup As EditStates

    Public Function GetHoleCollars() As List(Of Tuple(Of Point3, RingEntity, Hole)) Implements IExportable.GetHoleCollars
        Return RingEntityAccessors.GetAllCollars(Me)
    End Function

    Public Function GetHolePivots() As List(Of Tuple(Of Point3, RingEntity)) Implements IExportable.GetHolePivots
        Return RingEntityAccessors.GetAllPivots(Me)
    End Function

    Public Function GetHoles() As List(Of Hole) Implements IExportable.GetHoles
        Return RingEntityAccessors.GetAllHoles(Me)
    End Function

    Public Function GetHoleToes() As List(Of Tuple(Of Point3, RingEntity, Hole)) Implements IExportable.GetHoleToes
        Return RingEntityAccessors.GetAllHoleToes(Me)
    End Function

    Public Function GetRings() As List(Of RingEntity) Implements IExportable.GetRings
        ' A single ring exports as a list that contains only itself.
        Return New List(Of RingEntity)({Me})
    End Function

    Public Function GetReferenceLines() As List(Of AegisPath) Implements IExportable.GetReferenceLines
        If Me.RingSet Is Nothing OrElse Me.RingSet.ReferenceLine Is Nothing Then Return Nothing
        ' The shared reference-line object is tagged with the ring set's ID before export. Any
        ' other holder of that path sees the tag too.
        DirectCast(Me.RingSet.ReferenceLine, AegisPath).Tag = Me.RingSet.ID
        Return New List(Of AegisPath)({Me.RingSet.ReferenceLine})
    End Function

    Public Sub ReOrderHoles()
        If _ring Is Nothing OrElse _ring.Holes Is Nothing OrElse _ring.Holes.Count = 0 Then Exit Sub

        ' Holes are ordered in a frame at the reference point whose azimuth is the normal's
        ' azimuth minus π, together with the drill direction. Nothing happens when there are no
        ' holes.
        Dim coord As New CoordinatePlane3(ReferencePoint, _ring.plane.normal.azimuth() - Math.PI, 0, 0)

        _ring.Holes.Reorder(coord, getDrillDirection())
    End Sub

    Public Sub Restore(backup As RingEntityBackup)
        If backup Is Nothing Then
            ' Restoring without a backup is reported as an exception rather than ignored.
            Throw New Exception(My.Resources.UI_Strings.str_There_was_no_previous_backup_and)
        End If

        ' RingSet properties
        Me.DrillingParameters = backup.DeepCopy.DrillingParameters
        ' Each value goes through its setter, so every restored property raises its own change.
        Me.LoadingParameters = backup.DeepCopy.LoadingParameters
        Me.PrimingParameters = backup.DeepCopy.PrimingParameters
        Me.EditState = backup.DeepCopy.EditState
        Me.SlotParameters = backup.DeepCopy.SlotParameters
        Me.Downholes = backup.DeepCopy.Downholes
        Me.PivotingRegion = backup.DeepCopy.PivotingRegion
        Me.UsePivotingRegionAsDrift = backup.DeepCopy.UsePivotingRegionAsDrift
        Me.PivotingRegionIsManual = backup.DeepCopy.PivotingRegionIsManual
        Me.SlotWasManuallyChanged = backup.DeepCopy.SlotWasManuallyChanged

        backup.RingBackup.Restore()
        ' Ring is assigned last so that its events are hooked and azimuth and dump are derived
        ' from the restored plane. If the backup holds the same Ring object, the setter returns
        ' early and neither happens.
        Me.Ring = backup.RingBackup.Ring
    End Sub

#End Region

End Class

''' <summary>
''' A slot pattern asks for hole diameters that the ring set's drill rig cannot drill.
''' </summary>
Public Class DrillRigMissingHoleDiametersException
    Inherits Exception

    ''' <summary>
    ''' Keeps the rig and pattern so that a handler can ask which diameters are missing.
    ''' </summary>
    Public Sub New(message As String, drill As DrillRig, slotPattern As SlotPattern)
        MyBase.New(message)
        Me.Drill = drill
        Me.SlotPattern = slotPattern
    End Sub

    Public ReadOnly Property Drill As DrillRig
    Public ReadOnly Property SlotPattern As SlotPattern

    ''' <summary>The pattern's diameters that the rig lacks.</summary>
    Public ReadOnly Property MissingDiameters As List(Of Double)
        Get
            ' Computed by the drill rig on every read rather than stored.
            Return Drill.WhichSlotDiametersAreMissing(SlotPattern)
        End Get
    End Property
End Class
