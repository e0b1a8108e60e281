' Holds the display and edit state of one grid row tied to a hole or a slot of a ring entity, and
' reports every change in two ways. Each editable value has a setter that first calls its Update
' method and then raises a matching ...InGrid event. The Update method alone stores the value and
' raises PropertyChanged only when the value differs: strings and integers are compared exactly,
' and doubles through EffectivelyEquals with tolerance 0.00001. Calling an Update method directly
' refreshes the row without any ...InGrid event, while assigning the property always raises one.
' Read-only columns have only Update methods, and subclasses supply the locked-column list and the
' whole-row refresh.
Imports System.ComponentModel
Imports CalteNor

Public MustInherit Class HoleGridAbstractRow
    Implements INotifyPropertyChanged, IContainReadonlyProperties
    ''' <summary>
    ''' Raised only through OnPropertyChanged with one of the PI_ constants, so each constant's text
    ''' must equal the property name it stands for or bound views will not re-read the value.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Public, so outside code can also raise a notification by name, as RefreshReadonly does for
    ''' the read-only list.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' These ...InGrid events come only from property setters, after the matching Update call. They
    ''' fire even when Update found no difference and raised nothing, so a handler can receive a
    ''' value equal to the current one.
    ''' </summary>
    Public Event CollarSpacingPreviousValueChangedInGrid(sender As Object, newValue As Double)
    Public Event CollarSpacingNextValueChangedInGrid(sender As Object, newValue As Double)
    Public Event ToeSpacingPreviousValueChangedInGrid(sender As Object, newValue As Double)
    Public Event ToeSpacingNextValueChangedInGrid(sender As Object, newValue As Double)

    ''' <summary>
    ''' Same pattern as the spacing events. Breakthrough passes a Boolean, Comments and Name pass a
    ''' String, and RodCount passes a Double.
    ''' </summary>
    Public Event LengthValueChangedInGrid(sender As Object, newValue As Double)
    Public Event DiameterValueChangedInGrid(sender As Object, newValue As Double)
    Public Event BreakthroughValueChangedInGrid(sender As Object, newValue As Boolean)
    Public Event RotationValueChangedInGrid(sender As Object, newValue As Double)
    Public Event TiltValueChangedInGrid(sender As Object, newValue As Double)
    Public Event HorizontalPivotOffsetValueChangedInGrid(sender As Object, newValue As Double)
    Public Event CollarOffsetValueChangedInGrid(sender As Object, newValue As Double)
    Public Event ToeOffsetValueChangedInGrid(sender As Object, newValue As Double)
    Public Event CommentsValueChangedInGrid(sender As Object, newValue As String)
    Public Event NameChangedInGrid(sender As Object, newValue As String)
    Public Event RodCountValueChangedInGrid(sender As Object, newValue As Double)

#Region "AssociatedModeldata"
    ''' <summary>
    ''' The three associations are set once in the constructor, and nothing in this class changes
    ''' them afterwards.
    ''' </summary>
    Public ReadOnly Property AssociatedHole As UUBase.Common.Core.Hole

    Public ReadOnly Property AssociatedRingEntity As RingEntity

    Public ReadOnly Property AssociatedSlot As UUBase.Common.Core.Slot

    ''' <summary>
    ''' A row for a hole (slot Nothing) or for a slot (hole Nothing) of the ring entity.
    ''' </summary>
    Protected Sub New(hole As UUBase.Common.Core.Hole, ringEntity As RingEntity, slot As UUBase.Common.Core.Slot)
        ' Stores the arguments exactly as given. Nothing here checks that one of hole and slot is
        ' Nothing, so that pairing rests on the caller.
        AssociatedHole = hole
        AssociatedRingEntity = ringEntity
        AssociatedSlot = slot
    End Sub

#End Region

#Region "Non-Editable properties"
    ''' <summary>
    ''' Raised by RefreshReadonly so a bound view re-reads ReadOnlyProperties and recomputes which
    ''' cells are locked.
    ''' </summary>
    Public Const PI_READ_ONLY_PROPERTIES As String = "ReadOnlyProperties"

    ''' <summary>
    ''' Each subclass builds this list, so the base class cannot know when it changes. Call
    ''' RefreshReadonly after any state change that alters the list.
    ''' </summary>
    Public MustOverride ReadOnly Property ReadOnlyProperties As List(Of String) Implements CalteNor.IContainReadonlyProperties.ReadOnlyProperties

    ''' <summary>
    ''' Only signals the change and does not rebuild the list itself.
    ''' </summary>
    Public Sub RefreshReadonly()
        OnPropertyChanged(PI_READ_ONLY_PROPERTIES)
    End Sub

    Public Const PI_ORDERED_INDEX As String = "OrderedIndex" '1+, shown in grid row num
    ''' <summary>
    ''' Protected, so a subclass may write the field directly, but that skips the PropertyChanged
    ''' that UpdateOrderIndex raises.
    ''' </summary>
    Protected _orderedIndex As Integer
    Public ReadOnly Property OrderedIndex As Integer
        Get
            Return _orderedIndex
        End Get
    End Property
    ''' <summary>
    ''' The index has no setter, and no ...InGrid event exists for it. Assigning the same index
    ''' twice raises only one notification.
    ''' </summary>
    Public Sub UpdateOrderIndex(value As Integer)
        If value <> _orderedIndex Then
            _orderedIndex = value
            OnPropertyChanged(PI_ORDERED_INDEX)
        End If
    End Sub

#End Region

#Region "Regular fields properties"
    Public Const PI_NAME As String = "Name"
    Private _name As String
    ''' <summary>
    ''' Hole ID
    ''' </summary>
    Public Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            ' Stores and notifies before raising the event, so a NameChangedInGrid handler that
            ' reads Name already sees the new value.
            UpdateName(value)
            RaiseEvent NameChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateName(value As String)
        ' The shared String.Equals accepts Nothing on either side. Nothing against Nothing counts
        ' as equal and raises nothing, but Nothing against an empty string counts as different, so
        ' it stores the value and notifies.
        If Not String.Equals(value, _name) Then
            _name = value
            OnPropertyChanged(PI_NAME)
        End If
    End Sub


    Public Const PI_LENGTH As String = "Length"
    Private _length As Double
    Public Property Length As Double
        Get
            Return _length
        End Get
        Set(value As Double)
            ' Example: with Length at 12.5, assigning 12.5 again leaves the field alone and raises
            ' no PropertyChanged, yet LengthValueChangedInGrid still fires with 12.5.
            UpdateLength(value)
            RaiseEvent LengthValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateLength(value As Double)
        ' Stores the value and notifies only when EffectivelyEquals, given tolerance 0.00001, does
        ' not judge it equal to the current value. Every other Double column repeats this same
        ' check.
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _length, 0.00001) Then
            _length = value
            OnPropertyChanged(PI_LENGTH)
        End If
    End Sub

    Public Const PI_DIAMETER As String = "Diameter"
    Private _diameter As Double
    Public Property Diameter As Double
        Get
            Return _diameter
        End Get
        Set(value As Double)
            UpdateDiameter(value)
            RaiseEvent DiameterValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateDiameter(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _diameter, 0.00001) Then
            _diameter = value
            OnPropertyChanged(PI_DIAMETER)
        End If
    End Sub

    Public Const PI_BREAKTHROUGH As String = "Breakthrough"
    Private _breakthrough As Boolean
    Public Property Breakthrough As Boolean
        Get
            Return _breakthrough
        End Get
        Set(value As Boolean)
            UpdateBreakthrough(value)
            RaiseEvent BreakthroughValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateBreakthrough(value As Boolean)
        ' Booleans have no tolerance, so any actual flip notifies.
        If value <> _breakthrough Then
            _breakthrough = value
            OnPropertyChanged(PI_BREAKTHROUGH)
        End If
    End Sub

    Public Const PI_ROTATION As String = "Rotation"
    Private _rotation As Double
    Public Property Rotation As Double
        Get
            Return _rotation
        End Get
        Set(value As Double)
            UpdateRotation(value)
            RaiseEvent RotationValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateRotation(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _rotation, 0.00001) Then
            _rotation = value
            OnPropertyChanged(PI_ROTATION)
        End If
    End Sub

    ''' <summary>
    ''' The constant's text keeps the property's spelling "ApperentRotation". Renaming either the
    ''' constant or the property alone would break the binding notification.
    ''' </summary>
    Public Const PI_APPARENT_ROTATION As String = "ApperentRotation"
    Private _apperentRotation As Double
    ''' <summary>
    ''' Read-only to the grid: only UpdateApperentRotation changes it, and no ...InGrid event exists
    ''' for it.
    ''' </summary>
    Public ReadOnly Property ApperentRotation As Double
        Get
            Return _apperentRotation
        End Get
    End Property
    Public Sub UpdateApperentRotation(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _apperentRotation, 0.00001) Then
            _apperentRotation = value
            OnPropertyChanged(PI_APPARENT_ROTATION)
        End If
    End Sub

    Public Const PI_TILT As String = "Tilt"
    Private _tilt As Double
    Public Property Tilt As Double
        Get
            Return _tilt
        End Get
        Set(value As Double)
            UpdateTilt(value)
            RaiseEvent TiltValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateTilt(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _tilt, 0.00001) Then
            _tilt = value
            OnPropertyChanged(PI_TILT)
        End If
    End Sub

    Public Const PI_ANGLE_FROM_HORIZONTAL As String = "AngleFromHorizontal" '90deg related
    Private _angleFromHorizontal As Double
    ''' <summary>
    ''' Like Azimuth and Status below, this is display-only. It is changed only through its Update
    ''' method and raises only PropertyChanged.
    ''' </summary>
    Public ReadOnly Property AngleFromHorizontal As Double
        Get
            Return _angleFromHorizontal
        End Get
    End Property
    Public Sub UpdateAngleFromHorizontal(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _angleFromHorizontal, 0.00001) Then
            _angleFromHorizontal = value
            OnPropertyChanged(PI_ANGLE_FROM_HORIZONTAL)
        End If
    End Sub

    Public Const PI_AZIMUTH As String = "Azimuth" 'unit:deg
    Private _azimuth As Double
    Public ReadOnly Property Azimuth As Double
        Get
            Return _azimuth
        End Get
    End Property
    Public Sub UpdateAzimuth(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _azimuth, 0.00001) Then
            _azimuth = value
            OnPropertyChanged(PI_AZIMUTH)
        End If
    End Sub

    Public Const PI_STATUS As String = "Status"
    Private _status As String
    ''' <summary>
    ''' Uses the same Nothing and empty-string rules as UpdateName.
    ''' </summary>
    Public ReadOnly Property Status As String
        Get
            Return _status
        End Get
    End Property
    Public Sub UpdateStatus(value As String)
        If Not String.Equals(value, _status) Then
            _status = value
            OnPropertyChanged(PI_STATUS)
        End If
    End Sub


    Public Const PI_COMMENTS As String = "Comments"
    Private _comments As String
    ''' <summary>
    ''' The setter raises CommentsValueChangedInGrid even when UpdateComments found the text
    ''' unchanged.
    ''' </summary>
    Public Property Comments As String
        Get
            Return _comments
        End Get
        Set(value As String)
            UpdateComments(value)
            RaiseEvent CommentsValueChangedInGrid(Me, value)
        End Set
    End Property

    Public Sub UpdateComments(value As String)
        If Not String.Equals(value, _comments) Then
            _comments = value
            OnPropertyChanged(PI_COMMENTS)
        End If
    End Sub

    ''' <summary>
    ''' The constant's name is spelled differently, but its value matches the property name
    ''' HorizontalPivotOffset, and that value is what bindings see.
    ''' </summary>
    Public Const PI_HORIZONAL_PIVOT_OFFSET As String = "HorizontalPivotOffset"
    Private _horizontalPivotOffset As Double
    Public Property HorizontalPivotOffset As Double
        Get
            Return _horizontalPivotOffset
        End Get
        Set(value As Double)
            UpdateHorizontalPivotOffset(value)
            RaiseEvent HorizontalPivotOffsetValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateHorizontalPivotOffset(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _horizontalPivotOffset, 0.00001) Then
            _horizontalPivotOffset = value
            OnPropertyChanged(PI_HORIZONAL_PIVOT_OFFSET)
        End If
    End Sub

    Public Const PI_COLLAR_OFFSET As String = "CollarOffset"
    Private _collarOffset As Double
    ''' <summary>
    ''' The collar and toe offsets are independent fields. Setting one never adjusts the other or
    ''' any spacing value in this class.
    ''' </summary>
    Public Property CollarOffset As Double
        Get
            Return _collarOffset
        End Get
        Set(value As Double)
            UpdateCollarOffset(value)
            RaiseEvent CollarOffsetValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateCollarOffset(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _collarOffset, 0.00001) Then
            _collarOffset = value
            OnPropertyChanged(PI_COLLAR_OFFSET)
        End If
    End Sub

    Public Const PI_TOE_OFFSET As String = "ToeOffset"
    Private _toeOffset As Double
    Public Property ToeOffset As Double
        Get
            Return _toeOffset
        End Get
        Set(value As Double)
            UpdateToeOffset(value)
            RaiseEvent ToeOffsetValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateToeOffset(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _toeOffset, 0.00001) Then
            _toeOffset = value
            OnPropertyChanged(PI_TOE_OFFSET)
        End If
    End Sub


    Public Const PI_COLLAR_SPACING_PREVIOUS As String = "CollarSpacingPrevious"
    Private _collarSpacingPrevious As Double
    ''' <summary>
    ''' The four spacing values, previous and next for both collar and toe, are stored separately.
    ''' Changing one here does not touch the others or any neighbouring row, and only the matching
    ''' event is raised.
    ''' </summary>
    Public Property CollarSpacingPrevious As Double
        Get
            Return _collarSpacingPrevious
        End Get
        Set(value As Double)
            UpdateCollarSpacingPrevious(value)
            RaiseEvent CollarSpacingPreviousValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateCollarSpacingPrevious(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _collarSpacingPrevious, 0.00001) Then
            _collarSpacingPrevious = value
            OnPropertyChanged(PI_COLLAR_SPACING_PREVIOUS)
        End If
    End Sub

    Public Const PI_COLLAR_SPACING_NEXT As String = "CollarSpacingNext"
    Private _collarSpacingNext As Double
    Public Property CollarSpacingNext As Double
        Get
            Return _collarSpacingNext
        End Get
        Set(value As Double)
            UpdateCollarSpacingNext(value)
            RaiseEvent CollarSpacingNextValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateCollarSpacingNext(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _collarSpacingNext, 0.00001) Then
            _collarSpacingNext = value
            OnPropertyChanged(PI_COLLAR_SPACING_NEXT)
        End If
    End Sub


    ''' <summary>
    ''' The toe spacings are declared next-before-previous, the reverse of the collar pair, but they
    ''' behave exactly the same.
    ''' </summary>
    Public Const PI_TOE_SPACING_NEXT As String = "ToeSpacingNext"
    Private _toeSpacingNext As Double
    Public Property ToeSpacingNext As Double
        Get
            Return _toeSpacingNext
        End Get
        Set(value As Double)
            UpdateToeSpacingNext(value)
            RaiseEvent ToeSpacingNextValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateToeSpacingNext(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _toeSpacingNext, 0.00001) Then
            _toeSpacingNext = value
            OnPropertyChanged(PI_TOE_SPACING_NEXT)
        End If
    End Sub


    Public Const PI_TOE_SPACING_PREVIOUS As String = "ToeSpacingPrevious"
    Private _toeSpacingPrevious As Double
    Public Property ToeSpacingPrevious As Double
        Get
            Return _toeSpacingPrevious
        End Get
        Set(value As Double)
            UpdateToeSpacingPrevious(value)
            RaiseEvent ToeSpacingPreviousValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateToeSpacingPrevious(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _toeSpacingPrevious, 0.00001) Then
            _toeSpacingPrevious = value
            OnPropertyChanged(PI_TOE_SPACING_PREVIOUS)
        End If
    End Sub

    Public Const PI_PRIMER_COUNT As String = "PrimerCount"
    Private _primerCount As Integer
    ''' <summary>
    ''' The counts are Integers compared exactly. They have no setter and no ...InGrid event, so
    ''' only Update calls change them.
    ''' </summary>
    Public ReadOnly Property PrimerCount As Integer
        Get
            Return _primerCount
        End Get
    End Property
    Public Sub UpdatePrimerCount(value As Integer)
        If value <> _primerCount Then
            _primerCount = value
            OnPropertyChanged(PI_PRIMER_COUNT)
        End If
    End Sub

    Public Const PI_CHARGE_COUNT As String = "ChargeCount"
    Private _chargeCount As Integer
    Public ReadOnly Property ChargeCount As Integer
        Get
            Return _chargeCount
        End Get
    End Property
    Public Sub UpdateChargeCount(value As Integer)
        If value <> _chargeCount Then
            _chargeCount = value
            OnPropertyChanged(PI_CHARGE_COUNT)
        End If
    End Sub

    Public Const PI_EXPLOSIVE_WEIGHT As String = "ExplosiveWeight"
    Private _explosiveWeight As Double
    ''' <summary>
    ''' The explosive weight is a read-only Double. It uses the same 0.00001 tolerance check as the
    ''' editable doubles, but no grid event is tied to it.
    ''' </summary>
    Public ReadOnly Property ExplosiveWeight As Double
        Get
            Return _explosiveWeight
        End Get
    End Property
    Public Sub UpdateExplosiveWeight(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _explosiveWeight, 0.00001) Then
            _explosiveWeight = value
            OnPropertyChanged(PI_EXPLOSIVE_WEIGHT)
        End If
    End Sub


    ''' <summary>
    ''' The text of this constant must stay "RodCount" to match the property, even though its name
    ''' breaks the PI_ pattern.
    ''' </summary>
    Public Const PiRodCount As String = "RodCount"
    Private _rodCount As Double
    ''' <summary>
    ''' The rod count is a Double, so fractional values are stored. Its change check uses the same
    ''' tolerance as the other doubles, not an exact integer compare.
    ''' </summary>
    Public Property RodCount As Double
        Get
            Return _rodCount
        End Get
        Set(value As Double)
            UpdateRodCount(value)
            RaiseEvent RodCountValueChangedInGrid(Me, value)
        End Set
    End Property
    Public Sub UpdateRodCount(value As Double)
        If Not UUBase.Extensions.DoubleExtensions.EffectivelyEquals(value, _rodCount, 0.00001) Then
            _rodCount = value
            OnPropertyChanged(PiRodCount)
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Each subclass implements the full-row refresh. This class never calls it, so the caller
    ''' decides when it runs.
    ''' </summary>
    Public MustOverride Sub UpdateHoleGridRowProperties()

End Class
