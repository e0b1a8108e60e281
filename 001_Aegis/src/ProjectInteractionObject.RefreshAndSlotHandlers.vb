' Relays change events from the active ring, its slot, the charges and priming points in their
' holes, and the project and stope display settings, re-raising each as an event of this class
' with the original sender and arguments. RefreshActiveRing detaches every handler from the
' previous ring and its slot, reads the new ring from _activeRingEntity, and attaches the same set
' again, so only the current ring and slot reach this object. SetActiveSlotHandlers does the slot
' half of that work and is also used when the ring reports a wholesale property change. Priming
' point property events can be muted through the EventsToSuppress flags. The delegate types and
' the suppression flags enum used by these events are declared here too.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

Partial Public Class ProjectInteractionObject

    ''' <summary>
    ''' Attached to the current slot's PropertyChanged by SetActiveSlotHandlers; it forwards the
    ''' slot's sender and arguments unchanged, with no suppression check.
    ''' </summary>
    Private Sub ActiveSlot_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent PropertyChangedInsideSlotInActiveRing(sender, e)
    End Sub

    ''' <summary>
    ''' Attached to the ring's PropertyChanged by RefreshActiveRing. ActiveRingPropertyChanged is
    ''' raised for every property name, and only after any slot re-wiring, so listeners that read
    ''' the slot on this event see it already subscribed.
    ''' </summary>
    Private Sub ActiveRing_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' An empty property name means every property of the ring may have changed, so the
        ' slot can be a different object than before. The slot is re-read here and its
        ' handlers are detached and attached again.
        If e.PropertyName = "" Then
            ' The selection test reads ActiveRingEntity, not _activeRing; when no slot is
            ' selected, _activeSlot keeps its earlier value while the handlers below still follow
            ' _activeRing.Slot.
            If ActiveRingEntity.SlotSelected Then
                _activeSlot = _activeRing.Slot
            End If
            ' Detaching before attaching keeps one subscription per event: AddHandler adds a
            ' further subscription on every call, while RemoveHandler on an unsubscribed handler
            ' does nothing. If the slot is the same object as before, the pair leaves exactly one
            ' subscription on each event.
            SetActiveSlotHandlers(False)
            SetActiveSlotHandlers(True)
        End If
        RaiseEvent ActiveRingPropertyChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Charge changes in the ring's own holes are always forwarded; unlike priming points they have
    ''' no suppression flag.
    ''' </summary>
    Private Sub ActiveRingHoles_ChargePropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of Charge).ElementPropertyChangedEventArgs)
        RaiseEvent PropertyChangedInsideChargeInActiveRing(sender, e)
    End Sub

    ''' <summary>
    ''' This handler is attached both to the ring's holes and to the slot's holes, so priming point
    ''' changes from either source raise the same event and pass the same check. HasFlag tests one
    ''' bit: EventsToSuppress = 3 (both flags) or 1 blocks the event, while 2 or 0 lets it through.
    ''' </summary>
    Private Sub ActiveRingHoles_PrimingPointPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint).ElementPropertyChangedEventArgs)
        If Not EventsToSuppress.HasFlag(SupppresionEventType.PrimingPointPropertyChanged) Then
            RaiseEvent PropertyChangedInsidePrimingPointInActiveRing(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' A separate event from the ring's charge event, so listeners can tell charge changes in the
    ''' slot's holes from those in the ring's holes.
    ''' </summary>
    Private Sub ActiveSlotHoles_ChargePropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of Charge).ElementPropertyChangedEventArgs)
        RaiseEvent PropertyChangedInsideChargeInActiveRingsSlot(sender, e)
    End Sub

    ''' <summary>
    ''' This handler and the three below forward display settings changes one to one, each to its
    ''' own event, so listeners can subscribe to one settings object only.
    ''' </summary>
    Private Sub ProjectDisplaySettings_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent ActiveProject_DisplaySettingsPropertyChanged(sender, e)
    End Sub

    Private Sub ProjectChargeGridDisplaySettings_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent ActiveProject_ChargeGridDisplaySettings_PropertyChanged(sender, e)
    End Sub

    Private Sub ProjectPrimingPointGridDisplaySettings_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent ActiveProject_PrimingPointGridDisplaySettings_PropertyChanged(sender, e)
    End Sub

    Private Sub StopeDisplaySettings_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent ActiveStope_DisplaySettingsPropertyChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The detach block must run while _activeRing still refers to the previous ring, before it is
    ''' overwritten below; otherwise the old ring would keep this object's handlers and go on
    ''' raising events into it.
    ''' </summary>
    Private Sub RefreshActiveRing()
        If _activeRing IsNot Nothing Then
            ' Holes is cast to two collection types to reach ElementPropertyChanged and
            ' CollectionChanged; DirectCast throws InvalidCastException if Holes is not of that
            ' type.
            RemoveHandler DirectCast(_activeRing.Holes, ObservableCollectionWithElementPropertyChanged(Of Hole)).ElementPropertyChanged, AddressOf ActiveRingHoles_ElementPropertyChanged
            RemoveHandler DirectCast(_activeRing.Holes, ObservableCollection(Of Hole)).CollectionChanged, AddressOf ActiveRingHoles_CollectionChanged
            RemoveHandler _activeRing.Holes.ChargeCollectionChanged, AddressOf ActiveRingHoles_ChargeCollectionChanged
            RemoveHandler _activeRing.Holes.PrimingPointsCollectionChanged, AddressOf ActiveRingHoles_PrimingPointsCollectionChanged
            RemoveHandler _activeRing.Holes.ChargePropertyChanged, AddressOf ActiveRingHoles_ChargePropertyChanged
            RemoveHandler _activeRing.Holes.PrimingPointPropertyChanged, AddressOf ActiveRingHoles_PrimingPointPropertyChanged
            RemoveHandler _activeRing.PropertyChanged, AddressOf ActiveRing_PropertyChanged
            RemoveHandler _activeRing.SlotChanging, AddressOf ActiveRing_SlotChanging
            RemoveHandler _activeRing.SlotRemoved, AddressOf ActiveRing_SlotRemoved
            ' Called before _activeRing changes, because SetActiveSlotHandlers reads the slot
            ' through _activeRing.
            SetActiveSlotHandlers(False)
        End If

        ' When _activeRingEntity is Nothing, the null-conditional gives Nothing, no handlers are
        ' attached and the class follows no ring until the next refresh.
        _activeRing = _activeRingEntity?.Ring
        If _activeRing IsNot Nothing Then
            ' This list mirrors the detach list item for item; a handler added here without a
            ' matching RemoveHandler above would stay attached to rings that are no longer active.
            AddHandler DirectCast(_activeRing.Holes, ObservableCollectionWithElementPropertyChanged(Of Hole)).ElementPropertyChanged, AddressOf ActiveRingHoles_ElementPropertyChanged
            AddHandler DirectCast(_activeRing.Holes, ObservableCollection(Of Hole)).CollectionChanged, AddressOf ActiveRingHoles_CollectionChanged
            AddHandler _activeRing.Holes.ChargeCollectionChanged, AddressOf ActiveRingHoles_ChargeCollectionChanged
            AddHandler _activeRing.Holes.PrimingPointsCollectionChanged, AddressOf ActiveRingHoles_PrimingPointsCollectionChanged
            AddHandler _activeRing.Holes.ChargePropertyChanged, AddressOf ActiveRingHoles_ChargePropertyChanged
            AddHandler _activeRing.Holes.PrimingPointPropertyChanged, AddressOf ActiveRingHoles_PrimingPointPropertyChanged
            AddHandler _activeRing.PropertyChanged, AddressOf ActiveRing_PropertyChanged
            AddHandler _activeRing.SlotChanging, AddressOf ActiveRing_SlotChanging
            AddHandler _activeRing.SlotRemoved, AddressOf ActiveRing_SlotRemoved
            ' Slot handlers are attached last, once _activeRing already points at the new ring, so
            ' they land on the new ring's slot.
            SetActiveSlotHandlers(True)
        End If
    End Sub

    ''' <summary>
    ''' Acts on whatever _activeRing.Slot is at the time of the call, so callers must set
    ''' _activeRing first; it returns without action when there is no ring or the ring has no slot.
    ''' </summary>
    Private Sub SetActiveSlotHandlers(attach As Boolean)
        If _activeRing?.Slot Is Nothing Then
            Return
        End If

        If attach Then
            AddHandler _activeRing.Slot.SlotReloaded, AddressOf ActiveSlot_SlotReloaded
            AddHandler _activeRing.Slot.SlotHolesUpdated, AddressOf ActiveSlot_SlotHolesUpdated
            AddHandler _activeRing.Slot.SlotDeckCollectionChanged, AddressOf ActiveSlot_SlotDeckCollectionChanged
            ' The slot's holes report priming point changes through the same handlers as the
            ' ring's holes, so the EventsToSuppress check applies to both.
            AddHandler _activeRing.Slot.Holes.PrimingPointPropertyChanged, AddressOf ActiveRingHoles_PrimingPointPropertyChanged
            AddHandler _activeRing.Slot.Holes.PrimingPointsCollectionChanged, AddressOf ActiveRingHoles_PrimingPointsCollectionChanged
            AddHandler _activeRing.Slot.PropertyChanged, AddressOf ActiveSlot_PropertyChanged
            AddHandler _activeRing.Slot.Holes.ChargePropertyChanged, AddressOf ActiveSlotHoles_ChargePropertyChanged
        Else
            ' The remove list must match the add list above; any event left out here stays
            ' subscribed on a slot after it stops being active.
            RemoveHandler _activeRing.Slot.SlotReloaded, AddressOf ActiveSlot_SlotReloaded
            RemoveHandler _activeRing.Slot.SlotHolesUpdated, AddressOf ActiveSlot_SlotHolesUpdated
            RemoveHandler _activeRing.Slot.SlotDeckCollectionChanged, AddressOf ActiveSlot_SlotDeckCollectionChanged
            RemoveHandler _activeRing.Slot.Holes.PrimingPointPropertyChanged, AddressOf ActiveRingHoles_PrimingPointPropertyChanged
            RemoveHandler _activeRing.Slot.Holes.PrimingPointsCollectionChanged, AddressOf ActiveRingHoles_PrimingPointsCollectionChanged
            RemoveHandler _activeRing.Slot.PropertyChanged, AddressOf ActiveSlot_PropertyChanged
            RemoveHandler _activeRing.Slot.Holes.ChargePropertyChanged, AddressOf ActiveSlotHoles_ChargePropertyChanged
        End If
    End Sub

    ''' <summary>
    ''' Signatures for this class's events; handlers with only a sender carry no arguments, so
    ''' listeners must read the new state from the sender or the class.
    ''' </summary>
    Public Delegate Sub ActiveChargeChangedEventHandler(sender As Object)
    Public Delegate Sub ActiveHoleChangedEventHandler(sender As Object)
    Public Delegate Sub ActivePrimingPointChangedEventHandler(sender As Object)
    Public Delegate Sub ActiveProjectChangedEventHandler(sender As Object)
    Public Delegate Sub ActiveProject_ChargeGridDisplaySettings_PropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub ActiveProject_DisplaySettingsPropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub ActiveProject_HoleGridDisplaySettings_PropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub ActiveProject_PrimingPointGridDisplaySettings_PropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub ActiveRingChangedEventHandler(sender As Object)
    Public Delegate Sub ActiveRingChangingEventHandler(sender As Object)
    Public Delegate Sub ActiveRingEntityChargeCollectionChangedEventHandler(sender As Object, e As NotifyCollectionChangedEventArgs)
    Public Delegate Sub ActiveRingEntityHoleCollectionChangedEventHandler(sender As Object, e As NotifyCollectionChangedEventArgs)
    Public Delegate Sub ActiveRingEntityPrimingPointCollectionChangedEventHandler(sender As Object, e As NotifyCollectionChangedEventArgs)
    Public Delegate Sub ActiveRingEntityPropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub ActiveRingEntitySlotDeckCollectionChangedEventHandler(sender As Object, e As NotifyCollectionChangedEventArgs)
    Public Delegate Sub ActiveRingEntitySlotReloadedEventHandler(sender As Object)
    Public Delegate Sub ActiveRingEntitySlotRemovedEventHandler(sender As Object)
    Public Delegate Sub ActiveRingPropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub ActiveRingentitySlotHolesUpdatedEventHandler(sender As Object)
    Public Delegate Sub ActiveRingsetsRingCollectionChangedEventHandler(sender As Object, e As NotifyCollectionChangedEventArgs)
    Public Delegate Sub ActiveScenarioChangedEventHandler(sender As Object)
    Public Delegate Sub ActiveScenariosBlastCollectionChangedEventHandler(sender As Object, e As NotifyCollectionChangedEventArgs)
    Public Delegate Sub ActiveScenariosRingsetCollectionChangedEventHandler(sender As Object, e As NotifyCollectionChangedEventArgs)
    Public Delegate Sub ActiveSlotChangedEventHandler(sender As Object)
    Public Delegate Sub ActiveStopeChangedEventHandler(sender As Object)
    Public Delegate Sub ActiveStope_DisplaySettingsPropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub ActiveStopesRingPropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub DrillPropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub HoleInActiveRingPropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub ProjectPropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub PropertyChangedInActiveChargeEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub PropertyChangedInActivePrimingPointEventHandler(sender As Object, e As PropertyChangedEventArgs)
    Public Delegate Sub PropertyChangedInActiveStopeEventHandler(sender As Object, e As PropertyChangedEventArgs)
    ''' <summary>
    ''' The element event arguments come from the collection type, so they carry the change inside
    ''' one element of the collection, not a change to the collection itself.
    ''' </summary>
    Public Delegate Sub PropertyChangedInsideBlastInActiveScenarioEventHandler(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of Blast).ElementPropertyChangedEventArgs)
    Public Delegate Sub PropertyChangedInsideChargeInActiveHoleEventHandler(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of Charge).ElementPropertyChangedEventArgs)
    Public Delegate Sub PropertyChangedInsideChargeInActiveRingEventHandler(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of Charge).ElementPropertyChangedEventArgs)
    Public Delegate Sub PropertyChangedInsideChargeInActiveRingsSlotEventHandler(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of Charge).ElementPropertyChangedEventArgs)
    Public Delegate Sub PropertyChangedInsidePrimingPointInActiveRingEventHandler(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint).ElementPropertyChangedEventArgs)
    Public Delegate Sub PropertyChangedInsideSlotInActiveRingEventHandler(sender As Object, e As PropertyChangedEventArgs)

    ''' <summary>
    ''' The values are distinct bits so they can be combined: 3 means both kinds of event are
    ''' suppressed, and None (0) suppresses nothing.
    ''' </summary>
    <Flags>
    Public Enum SupppresionEventType As Short
        None = 0
        PrimingPointPropertyChanged = 1
        PrimingPointCollectionChanged = 2
    End Enum

    ''' <summary>
    ''' Receives the combined flag value, so one call can report several suppressed kinds of event
    ''' at once.
    ''' </summary>
    Public Delegate Sub SuppressEventsUpdatedEventHandler(events As SupppresionEventType)

End Class
