' Holds one grid row for a charge, built from the charge, its hole, a ring entity and an optional
' slot, and copies the charge's values into backing fields that the grid binds to. The constructor
' stores the four objects and calls UpdateChargeRowProperties, which fills every field through
' setters that raise PropertyChanged. Diameter, explosive, toe, collar and length have public
' setters that store the value and then raise a matching ChangedInGrid event carrying the
' associated charge. Refreshing from the charge uses private setters and UpdateDiameter, which
' raise only PropertyChanged. ReadOnlyProperties names the editable columns to lock, and
' RefreshReadonly tells the grid to re-read that list.
Imports CalteNor
Imports UUBase.Common.Core

#Region "ChargeGridBindingRow class"
Public Class ChargeGridBindingRow
    Implements System.ComponentModel.INotifyPropertyChanged, IContainReadonlyProperties

    Public Event PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Implements ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Public, so outside code can raise a change notification for any property name, as
    ''' RefreshReadonly does for the read-only list.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Each of these events passes the associated charge as sender rather than this row, together
    ''' with the value typed into the grid.
    ''' </summary>
    Public Event LengthChangedInGrid(sender As Object, newValue As Double)
    Public Event ToeChangedInGrid(sender As Object, newValue As Double)
    Public Event CollarChangedInGrid(sender As Object, newValue As Double)
    Public Event DiameterChangedInGrid(sender As Object, newValue As Double)
    Public Event ExplosiveChangedInGrid(sender As Object, newExplosive As Explosive)

    ''' <summary>
    ''' These four objects are set only in the constructor, so after the charge changes
    ''' UpdateChargeRowProperties must be called again to refresh the row.
    ''' </summary>
    Public ReadOnly Property AssociatedCharge As Charge
    Public ReadOnly Property AssociatedSlot As Slot
    Public ReadOnly Property AssociatedHole As Hole
    Public ReadOnly Property AssociatedRingEntity As RingEntity

    ''' <summary>The row of a charge of a hole of the ring, and of the slot the hole belongs to (Nothing when none).</summary>
    Public Sub New(charge As Charge, hole As Hole, ringEntity As RingEntity, slot As Slot)
        _AssociatedCharge = charge
        _AssociatedHole = hole
        _AssociatedRingEntity = ringEntity
        _AssociatedSlot = slot
        UpdateChargeRowProperties()
    End Sub

    Public Const PI_READ_ONLY_PROPERTIES = NameOf(ReadOnlyProperties)
    Public ReadOnly Property ReadOnlyProperties As List(Of String) Implements IContainReadonlyProperties.ReadOnlyProperties
        Get
            Dim list As List(Of String) = New List(Of String)
            ' With no charge, isInBlast yields Nothing, which counts as false, so a row with
            ' neither a charge in a blast nor a slot locks nothing. A charge in a blast, or any
            ' slot, locks all five editable columns.
            If AssociatedCharge?.isInBlast OrElse AssociatedSlot IsNot Nothing Then
                list.AddRange({
                PI_LENGTH,
                PI_CHARGE_TOE,
                PI_CHARGE_COLLAR,
                PI_CHARGE_DIAMETER,
                PI_CHARGE_EXPLOSIVE
            })
            End If
            ' A new list is built on every read, so a caller that changes it does not affect the
            ' row.
            Return list
        End Get
    End Property

    Protected _orderedIndex As Integer
    Public Const PI_ORDERED_INDEX = NameOf(OrderedIndex)
    Public ReadOnly Property OrderedIndex As Integer
        Get
            Return _orderedIndex
        End Get
    End Property
    ''' <summary>
    ''' Raises PropertyChanged only when the index really changes.
    ''' </summary>
    Public Sub UpdateOrderIndex(ByVal value As Integer)
        If value <> _orderedIndex Then
            _orderedIndex = value
            OnPropertyChanged(PI_ORDERED_INDEX)
        End If
    End Sub


    Private _ChargeId As String
    Public Const PI_CHARGE_ID = NameOf(ChargeId)
    Public ReadOnly Property ChargeId As String
        Get

            Return _ChargeId
        End Get
    End Property
    Public Sub UpdateChargeId(ByVal value As String)
        ' The shared String.Equals accepts Nothing, but treats Nothing and an empty string as
        ' different, so going from one to the other still raises a notification.
        If Not String.Equals(value, _ChargeId) Then
            _ChargeId = value
            OnPropertyChanged(PI_CHARGE_ID)
        End If
    End Sub


    Private _HoleId As String
    Public Const PI_HOLE_ID = NameOf(HoleId)
    Public ReadOnly Property HoleId As String
        Get
            Return _HoleId
        End Get
    End Property
    Private Sub SetHoleId(a As String)
        If Not String.Equals(a, _HoleId) Then
            _HoleId = a
            OnPropertyChanged(PI_HOLE_ID)
        End If
    End Sub


    Private _SlotID As String
    Public Const PI_SLOT_ID = NameOf(SlotID)
    Public ReadOnly Property SlotID As String
        Get
            Return _SlotID
        End Get
    End Property
    Private Sub SetSlotID(a As String)
        If Not String.Equals(a, _SlotID) Then
            _SlotID = a
            OnPropertyChanged(PI_SLOT_ID)
        End If
    End Sub

    Private _Blast As String
    Public Const PI_BLAST = NameOf(Blast)
    Public ReadOnly Property Blast As String
        Get
            Return _Blast
        End Get
    End Property
    Public Sub UpdateBlast(ByVal value As String)
        If Not String.Equals(value, _Blast) Then
            _Blast = value
            OnPropertyChanged(PI_BLAST)
        End If
    End Sub

    Public Const PI_CHARGE_DIAMETER = NameOf(ChargeDiameter)
    Public Property ChargeDiameter As Double
        Get
            Return _ChargeDiameter
        End Get
        Set(ByVal value As Double)
            ' The field is stored and PropertyChanged raised before the grid event, so handlers
            ' already read the new value. No equality check is made, so setting the same diameter
            ' still raises both.
            UpdateDiameter(value)
            RaiseEvent DiameterChangedInGrid(AssociatedCharge, value)
        End Set
    End Property
    Private _ChargeDiameter As Double

    Public Sub UpdateDiameter(value As Double)
        _ChargeDiameter = value
        OnPropertyChanged(PI_CHARGE_DIAMETER)
    End Sub


    Public Const PI_CHARGE_EXPLOSIVE = NameOf(ChargeExplosive)
    Private _ChargeExplosive As ExplosiveComboCellEditorExplosiveFacade
    Public Property ChargeExplosive As ExplosiveComboCellEditorExplosiveFacade
        Get
            Return _ChargeExplosive
        End Get
        Set(ByVal value As ExplosiveComboCellEditorExplosiveFacade)
            SetExplosive(value)
            ' When the facade is Nothing, handlers receive Nothing as the explosive.
            RaiseEvent ExplosiveChangedInGrid(AssociatedCharge, value?.Explosive)
        End Set
    End Property

    Private Sub SetExplosive(ByVal a As ExplosiveComboCellEditorExplosiveFacade)
        ' A new facade is built on every refresh, so whether a repeated refresh raises a
        ' notification depends on the facade's Equals.
        If Not Object.Equals(a, _ChargeExplosive) Then
            _ChargeExplosive = a
            OnPropertyChanged(PI_CHARGE_EXPLOSIVE)
        End If
    End Sub


    Private _ChargeExplosiveID As String
    Public Const PI_CHARGE_EXPLOSIVE_ID = NameOf(ChargeExplosiveID)
    Public ReadOnly Property ChargeExplosiveID As String
        Get
            Return _ChargeExplosiveID
        End Get
    End Property
    Private Sub SetExplosiveID(ByVal a As String)
        If Not String.Equals(a, _ChargeExplosiveID) Then
            _ChargeExplosiveID = a
            OnPropertyChanged(PI_CHARGE_EXPLOSIVE_ID)
        End If
    End Sub


    Private _ChargeToe As Double
    Public Const PI_CHARGE_TOE = NameOf(ChargeToe)
    Public Property ChargeToe As Double
        Get
            Return _ChargeToe
        End Get
        Set(ByVal value As Double)
            SetChargeToe(value)
            RaiseEvent ToeChangedInGrid(AssociatedCharge, value)
        End Set
    End Property
    ''' <summary>
    ''' No equality check is made, so every call notifies. NaN would never compare equal to itself
    ''' anyway.
    ''' </summary>
    Private Sub SetChargeToe(ByVal a As Double)
        _ChargeToe = a
        OnPropertyChanged(PI_CHARGE_TOE)
    End Sub


    Private _ChargeCollar As Double
    Public Const PI_CHARGE_COLLAR = NameOf(ChargeCollar)
    Public Property ChargeCollar As Double
        Get
            Return _ChargeCollar
        End Get
        Set(ByVal value As Double)
            SetChargeCollar(value)
            RaiseEvent CollarChangedInGrid(AssociatedCharge, value)
        End Set
    End Property
    Private Sub SetChargeCollar(ByVal a As Double)
        _ChargeCollar = a
        OnPropertyChanged(PI_CHARGE_COLLAR)
    End Sub


    Private _Length As Double
    Public Const PI_LENGTH = NameOf(Length)
    Public Property Length As Double
        Get
            Return _Length
        End Get
        Set(ByVal value As Double)
            SetLength(value)
            RaiseEvent LengthChangedInGrid(AssociatedCharge, value)
        End Set
    End Property
    Private Sub SetLength(ByVal a As Double)
        _Length = a
        OnPropertyChanged(PI_LENGTH)
    End Sub

    Public Sub UpdateChargeRowProperties()
        ' The hole id comes from the charge's own Hole, not from AssociatedHole. A missing charge
        ' or hole shows the error resource string.
        SetHoleId(If(AssociatedCharge Is Nothing OrElse AssociatedCharge.Hole Is Nothing, My.Resources.UI_Strings.str_Error, AssociatedCharge.Hole.Id))
        SetSlotID(If(AssociatedSlot Is Nothing, String.Empty, AssociatedSlot.Id))

        ' The grid shows diameter, not radius: a radius of 0.05 appears as 0.1. A missing charge
        ' gives NaN.
        UpdateDiameter(If(AssociatedCharge Is Nothing, Double.NaN, AssociatedCharge.Radius * 2.0))

        SetExplosive(If(AssociatedCharge?.Explosive Is Nothing, Nothing, New ExplosiveComboCellEditorExplosiveFacade(AssociatedCharge.Explosive)))
        SetExplosiveID(If(AssociatedCharge?.Explosive Is Nothing, String.Empty, AssociatedCharge.Explosive.ExplosiveID.ToString()))

        ' Toe is read from the charge's To and collar from its From, so From 2.0 and To 10.0 show
        ' a collar of 2 and a toe of 10.
        SetChargeToe(If(AssociatedCharge Is Nothing, Double.NaN, AssociatedCharge.To))
        SetChargeCollar(If(AssociatedCharge Is Nothing, Double.NaN, AssociatedCharge.From))
        ' Only the private setters are used here, so a refresh never raises the ChangedInGrid
        ' events that the public setters raise.
        SetLength(If(AssociatedCharge Is Nothing, Double.NaN, AssociatedCharge.length))
    End Sub

    ''' <summary>
    ''' ReadOnlyProperties depends on the charge's blast state, which this row does not observe, so
    ''' callers must invoke this after that state changes.
    ''' </summary>
    Public Sub RefreshReadonly()
        OnPropertyChanged(PI_READ_ONLY_PROPERTIES)
    End Sub
End Class
#End Region
