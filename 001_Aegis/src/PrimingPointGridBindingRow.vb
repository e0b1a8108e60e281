' Presents one priming point and its charge, hole, slot and ring entity as a bindable grid row.
' The constructor stores those objects and calls UpdateRowProperties, which copies values from the
' priming point into display fields through private Update methods that only raise
' PropertyChanged. User edits go through the public setters of Position, Primer, Detonator, Delay
' and DelayNumber. Each of those setters updates its field the same way and then raises a matching
' ChangedInGrid event, so a listener can write the change back to the model. ReadOnlyProperties
' tells the grid which cells to lock, and RefreshReadonly signals that the list should be read
' again.
Imports System.ComponentModel
Imports Aegis.Extensions
Imports Aegis.UI
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Public Class PrimingPointGridBindingRow
    ' ReSharper disable once InconsistentNaming
    Implements INotifyPropertyChanged
    Implements IContainReadonlyProperties

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#Region "Get Associated Objects"
    ''' <summary>
    ''' Set once by the constructor through the backing fields, since these auto properties have no
    ''' setter.
    ''' </summary>
    Public ReadOnly Property AssociatedCharge As Charge
    Public ReadOnly Property AssociatedSlot As Slot
    Public ReadOnly Property AssociatedHole As Hole
    Public ReadOnly Property AssociatedPrimingPoint As PrimingPoint
    Public ReadOnly Property AssociatedRingEntity As RingEntity
#End Region

    Public Sub New(primingPoint As PrimingPoint, charge As Charge, hole As Hole, ringEntity As RingEntity, slot As Slot)
        _AssociatedPrimingPoint = primingPoint
        _AssociatedCharge = charge
        _AssociatedHole = hole
        _AssociatedRingEntity = ringEntity
        _AssociatedSlot = slot
        ' No handler can be attached yet during construction, so the notifications raised here go
        ' nowhere and the call only fills the fields.
        UpdateRowProperties()
    End Sub

#Region "Property Notifications"

#Region "Notify Parent Methods and Events"
    ''' <summary>
    ''' Each of these events passes AssociatedPrimingPoint as sender, not the row. They are raised
    ''' only from the public setters and never from UpdateRowProperties, so reloading values from
    ''' the model does not come back as an edit.
    ''' </summary>
    Public Event PositionChangedInGrid(sender As Object, newValue As Double)
    Public Event PrimerChangedInGrid(sender As Object, newPrimer As UUBase.Common.Core.Primer)
    Public Event DetonatorChangedInGrid(sender As Object, newDetonator As UUBase.Common.Core.Detonator)
    Public Event DelayChangedInGrid(sender As Object, newDelay As Integer?)
    Public Event DelayNumberChangedInGrid(sender As Object, newDelayNumber As Integer?)
#End Region

#Region "Read Only Property Handling"

    Public Const PI_READ_ONLY_PROPERTIES As String = NameOf(ReadOnlyProperties)
    ''' <summary>
    ''' A row tied to a slot always locks position, detonator and primer, and a row with neither
    ''' slot nor charge locks nothing. Otherwise each of the three is locked only when the charge's
    ''' blast reports the matching safe-lock bit. The list is rebuilt on every read, so
    ''' RefreshReadonly only has to announce the property name.
    ''' </summary>
    Public ReadOnly Property ReadOnlyProperties As List(Of String) Implements IContainReadonlyProperties.ReadOnlyProperties
        Get
            Dim results = New List(Of String)()
            If AssociatedSlot IsNot Nothing Then
                results.AddRange({PI_POSITION, PI_DETONATOR, PI_PRIMER})
                Return results
            ElseIf AssociatedCharge Is Nothing Then
                Return results
            End If

            ' The blast is looked up with the scenario of the ring entity's ring set, or with
            ' Nothing when that ring set is missing.
            Dim chargeBlast = AssociatedCharge.Blast(AssociatedRingEntity.RingSet?.Scenario)
            If chargeBlast.IsSafeLocked(Aegis.Blast.LockedBit.Primer) Then results.Add(PI_PRIMER)
            If chargeBlast.IsSafeLocked(Aegis.Blast.LockedBit.Detonator) Then results.Add(PI_DETONATOR)
            If chargeBlast.IsSafeLocked(Aegis.Blast.LockedBit.PrimingPosition) Then results.Add(PI_POSITION)

            Return results
        End Get
    End Property

#End Region

#Region "Ordered Index Property Change"
    ''' <summary>
    ''' Protected, so a subclass can write it directly without raising PropertyChanged.
    ''' UpdateOrderIndex is the path that notifies.
    ''' </summary>
    Protected _orderedIndex As Integer
    Public ReadOnly Property OrderedIndex As Integer
        Get
            Return _orderedIndex
        End Get
    End Property
    Public Const PI_ORDERED_INDEX As String = NameOf(OrderedIndex)

    Public Sub UpdateOrderIndex(value As Integer)
        If value = _orderedIndex Then Return

        _orderedIndex = value
        OnPropertyChanged(PI_ORDERED_INDEX)
    End Sub


#End Region

#Region "ChargeID Property Change"
    ''' <summary>
    ''' UpdateRowProperties never sets this value; it changes only when UpdateChargeId is called.
    ''' </summary>
    Public ReadOnly Property ChargeId As String
    Public Const PI_CHARGE_ID As String = NameOf(ChargeId)

    Public Sub UpdateChargeId(value As String)
        If String.Equals(value, _chargeId) Then Return
        _chargeId = value
        OnPropertyChanged(PI_CHARGE_ID)
    End Sub
#End Region

#Region "Hole ID Property Change"

    Public ReadOnly Property HoleId As String
    Private Sub UpdateHoleId(value As String)
        If String.Equals(value, _holeId) Then Return
        _holeId = value
        OnPropertyChanged(PI_HOLE_ID)
    End Sub

    Public Const PI_HOLE_ID As String = NameOf(HoleId)


#End Region

#Region "Slot ID Property Change"

    Public ReadOnly Property SlotID As String
    Private Sub UpdateSlotId(value As String)
        If String.Equals(value, _slotId) Then Return
        _slotId = value
        OnPropertyChanged(PI_SLOT_ID)
    End Sub

    Public Const PI_SLOT_ID As String = NameOf(SlotID)

#End Region

#Region "Blast Property Change"
    Public ReadOnly Property Blast As String
    Public Sub UpdateBlast(value As String)
        If String.Equals(value, _blast) Then Return

        _blast = value
        OnPropertyChanged(PI_BLAST)
    End Sub

    Public Const PI_BLAST As String = NameOf([Blast])


#End Region

#Region "Detonator Info Property Change"

    Private _detonatorFacade As DetonatorComboCellEditorDetonatorFacade

    Public Property Detonator As DetonatorComboCellEditorDetonatorFacade
        Get
            Return _detonatorFacade
        End Get

        Set(value As DetonatorComboCellEditorDetonatorFacade)
            ' The grid event is raised even when the facade equals the current one and no
            ' PropertyChanged was sent.
            UpdateDetonatorFacade(value)
            RaiseEvent DetonatorChangedInGrid(AssociatedPrimingPoint, value?.Detonator)
        End Set
    End Property

    Private Sub UpdateDetonatorFacade(facade As DetonatorComboCellEditorDetonatorFacade)
        ' The shared Equals defers to the facade's own Equals, whereas the primer facade is
        ' compared by reference.
        If Equals(facade, _detonatorFacade) Then Return

        _detonatorFacade = facade
        OnPropertyChanged(PI_DETONATOR)
    End Sub

    Public Const PI_DETONATOR As String = NameOf(Detonator)

    Public ReadOnly Property DetonatorID As String
    Private Sub UpdateDetonatorID(value As String)
        If String.Equals(value, _detonatorId) Then Return
        _detonatorId = value
        OnPropertyChanged(PI_DETONATOR_ID)
    End Sub
    Public Const PI_DETONATOR_ID As String = NameOf(DetonatorID)

#End Region

#Region "Primer Info Property Change"

    Private _primerFacade As PrimerComboCellEditorPrimerFacade

    Public Property Primer As PrimerComboCellEditorPrimerFacade
        Get
            Return _primerFacade
        End Get
        Set(value As PrimerComboCellEditorPrimerFacade)
            UpdatePrimerFacade(value)
            RaiseEvent PrimerChangedInGrid(AssociatedPrimingPoint, value?.Primer)
        End Set
    End Property

    Private Sub UpdatePrimerFacade(facade As PrimerComboCellEditorPrimerFacade)
        ' Compared by reference, so the new facade built by each UpdateRowProperties call always
        ' counts as a change and raises PropertyChanged.
        If ReferenceEquals(facade, _primerFacade) Then Return
        _primerFacade = facade
        OnPropertyChanged(PI_PRIMER)
    End Sub

    Public Const PI_PRIMER As String = NameOf(Primer)

    Public ReadOnly Property PrimerID As String
    Private Sub UpdatePrimerID(value As String)
        If String.Equals(value, _primerId) Then Return
        _primerId = value
        OnPropertyChanged(PI_PRIMER_ID)
    End Sub

    Public Const PI_PRIMER_ID As String = NameOf(PrimerID)

    ''' <summary>
    ''' Declared here but names Position; ReadOnlyProperties uses it to lock the position column.
    ''' </summary>
    Public Const PI_POSITION As String = NameOf(Position)
#End Region

#Region "Position Property Change"

    Private _position As Double

    Public Property Position As Double
        Get
            Return _position
        End Get
        Set(value As Double)
            UpdatePosition(value)
            RaiseEvent PositionChangedInGrid(AssociatedPrimingPoint, value)
        End Set
    End Property

    ''' <summary>
    ''' There is no equality check, so every call notifies, including repeated values and NaN.
    ''' </summary>
    Private Sub UpdatePosition(value As Double)
        _position = value
        OnPropertyChanged(PI_POSITION)
    End Sub


#End Region

#Region "Delay Property Change"

    Public Const PI_DELAY As String = NameOf(Delay)

    Private _delay As String

    Public Property Delay As String
        Get
            Return _delay
        End Get
        Set(newDelay As String)
            Dim parsedDelay As Integer
            ' Edits are ignored when the row has no priming point to send them to.
            If AssociatedPrimingPoint Is Nothing Then Return

            ' Non-empty text that Integer.TryParse rejects is dropped silently. The field, the
            ' notification and the event are all skipped, so the cell keeps its previous value.
            ' Empty or null text clears the delay and raises the event with Nothing.
            If String.IsNullOrEmpty(newDelay) = False AndAlso
               Not Integer.TryParse(newDelay, parsedDelay) Then
                Return
            End If

            Dim delayValue As Integer? = Nothing

            If Not String.IsNullOrEmpty(newDelay) Then delayValue = parsedDelay
            ' The stored text is rebuilt from the parsed number, so input such as " 25" or "+25"
            ' is shown as "25".
            Dim delayAsString = If(delayValue.HasValue, delayValue.Value.ToString(), String.Empty)

            UpdateDelay(delayAsString)
            RaiseEvent DelayChangedInGrid(AssociatedPrimingPoint, delayValue)
        End Set
    End Property

    Private Sub UpdateDelay(value As String)
        _delay = value
        OnPropertyChanged(PI_DELAY)
    End Sub


#End Region

#Region "Delay Number Property Change"

    Public Const PI_DELAY_NUMBER As String = NameOf(DelayNumber)

    Private _delayNumber As String

    Public Property DelayNumber As String
        Get
            Return _delayNumber
        End Get
        Set(value As String)
            Dim parsedNumber As Integer
            ' Follows the same parsing rules as Delay: ignored without a priming point, unparsable
            ' text rejected, empty text cleared to Nothing.
            If AssociatedPrimingPoint Is Nothing Then Return

            If String.IsNullOrEmpty(value) = False AndAlso
                Not Integer.TryParse(value, parsedNumber) Then
                Return
            End If

            Dim newDelayNumber As Integer? = Nothing

            If Not String.IsNullOrEmpty(value) Then newDelayNumber = parsedNumber
            Dim numberAsString = If(newDelayNumber.HasValue, newDelayNumber.Value.ToString(), String.Empty)

            UpdateDelayNumber(numberAsString)
            RaiseEvent DelayNumberChangedInGrid(AssociatedPrimingPoint, newDelayNumber)
        End Set
    End Property

    Private Sub UpdateDelayNumber(value As String)
        _delayNumber = value
        OnPropertyChanged(PI_DELAY_NUMBER)
    End Sub

#End Region
#End Region

    ''' <summary>
    ''' Rereads every displayed value from the associated objects. AssociatedPrimingPoint must be
    ''' set, because its delay number and prime time are read directly.
    ''' </summary>
    Public Sub UpdateRowProperties()
        ' A NaN delay number is shown as an empty cell instead of text.
        Dim delayNumberText = If(Double.IsNaN(AssociatedPrimingPoint.GetDelayNumber),
                               String.Empty,
                               AssociatedPrimingPoint.GetDelayNumber.FormatDecimal(0, False))

        Dim delayTime As Integer
        Dim delityTimeText As String
        ' PrimeTime is converted from seconds to whole milliseconds. CInt rounds to the nearest
        ' integer rather than truncating, so 0.0257 s becomes 26 and the text "26"; a NaN prime
        ' time gives empty text.
        If Not Double.IsNaN(AssociatedPrimingPoint.PrimeTime) Then
            delayTime = CInt(Time.Convert(AssociatedPrimingPoint.PrimeTime,
                                      Time.unit.second,
                                      Time.unit.millisecond))

            delityTimeText = delayTime.ToString()
        Else
            delityTimeText = String.Empty
        End If

        ' The hole id comes from the charge's own hole rather than AssociatedHole. The resource
        ' error string is shown when the charge or its hole is missing.
        UpdateHoleId(If(AssociatedCharge?.Hole Is Nothing,
                               My.Resources.UI_Strings.str_Error,
                               AssociatedCharge.Hole.Id))
        UpdateSlotId(If(AssociatedSlot Is Nothing, String.Empty, AssociatedSlot.Id))
        ' Position is NaN when the priming point has no charge.
        UpdatePosition(If(AssociatedPrimingPoint?.Charge Is Nothing, Double.NaN, AssociatedPrimingPoint.distanceToCollar))
        UpdateDetonatorFacade(If(AssociatedPrimingPoint?.Detonator Is Nothing, Nothing, New DetonatorComboCellEditorDetonatorFacade(AssociatedPrimingPoint.Detonator)))
        UpdateDetonatorID(If(AssociatedPrimingPoint?.Detonator Is Nothing, String.Empty, AssociatedPrimingPoint.Detonator.DetonatorID.ToString()))
        ' A primer facade is created whenever a priming point exists, even with no primer, while
        ' the detonator facade is Nothing when there is no detonator.
        UpdatePrimerFacade(If(AssociatedPrimingPoint Is Nothing, Nothing, New PrimerComboCellEditorPrimerFacade(AssociatedPrimingPoint.Primer)))
        UpdatePrimerID(If(AssociatedPrimingPoint?.Primer Is Nothing, String.Empty, AssociatedPrimingPoint.Primer.PrimerID.ToString()))
        UpdateDelay(delityTimeText)
        UpdateDelayNumber(delayNumberText)
    End Sub

    ''' <summary>
    ''' Call after slot, charge or lock state changes, so bound views read ReadOnlyProperties again
    ''' and re-lock cells.
    ''' </summary>
    Public Sub RefreshReadonly()
        OnPropertyChanged(PI_READ_ONLY_PROPERTIES)
    End Sub

End Class
