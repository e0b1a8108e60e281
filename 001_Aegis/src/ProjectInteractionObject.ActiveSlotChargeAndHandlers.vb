' Keeps the current slot, charge and priming point in step with the active ring's selection, and
' turns change notifications from the project hierarchy into the class's own events. Selection
' flows down a chain of handlers: the global settings drive ActiveProject, the project drives
' ActiveScenario, the scenario drives ActiveStope, the stope drives ActiveRingEntity, and the ring
' entity's selected hole, charge, primer and slot drive the matching Active properties. Setting a
' priming point selects its charge, and setting a charge selects its hole. Most of the other
' handlers only re-raise what they receive.
Imports System.ComponentModel
Imports UUBase.Common.Core

Partial Public Class ProjectInteractionObject


    Public Property ActiveSlot As Slot
        Get
            Return _activeSlot
        End Get
        Set(value As Slot)
            ' Only a change of identity counts, so when the ring raises SlotSelected back and
            ' ActiveRingEntity_PropertyChanged assigns the same slot again, nothing happens and
            ' the cycle stops.
            If Not _activeSlot Is value Then
                _activeSlot = value
                ' A slot from a ring other than the active one is still stored. The setter then
                ' leaves before the ring's SlotSelected flag is touched and before
                ' ActiveSlotChanged is raised.
                If Not _activeSlot Is Nothing AndAlso (ActiveRingEntity Is Nothing OrElse Not ActiveRingEntity.Ring Is _activeSlot.Ring) Then
                    Logger.Warning("The slot {SlotIndex} is not in the active ring: it is active, but the ring does not mark a slot as selected.", _activeSlot.Index)
                    Exit Property
                End If
                ' Clearing the slot sets SlotSelected to False, and any non-null slot sets it to
                ' True.
                If ActiveRingEntity IsNot Nothing Then ActiveRingEntity.SlotSelected = _activeSlot IsNot Nothing

                RaiseEvent ActiveSlotChanged(Me)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The update_ring argument lets a change that comes from the ring itself skip writing back to
    ''' the ring's SelectedCharge. ActivePrimingPoint passes False here, while
    ''' ActiveRingEntity_PropertyChanged passes True.
    ''' </summary>
    Public Property ActiveCharge(Optional update_ring As Boolean = True) As Charge
        Get
            Return _activeCharge
        End Get
        Set(value As Charge)
            If Not _activeCharge Is value Then
                ' The handler is moved from the old charge to the new one, so only the current
                ' charge feeds PropertyChangedInActiveCharge.
                If Not _activeCharge Is Nothing Then
                    RemoveHandler _activeCharge.PropertyChanged, AddressOf ActiveCharge_PropertyChanged
                End If
                _activeCharge = value
                If Not _activeCharge Is Nothing Then
                    AddHandler _activeCharge.PropertyChanged, AddressOf ActiveCharge_PropertyChanged
                End If
                ' This reference check stops a write to the ring when it already holds this
                ' charge, which limits the loop through the ring's SelectedCharge event.
                If update_ring AndAlso ActiveRingEntity IsNot Nothing AndAlso ActiveRingEntity.SelectedCharge IsNot _activeCharge Then
                    ActiveRingEntity.SelectedCharge = _activeCharge
                End If

                Dim newSource As Hole = Nothing
                If _activeCharge IsNot Nothing AndAlso _activeCharge.Hole IsNot Nothing Then newSource = _activeCharge.Hole
                ' A null charge, or a charge with no hole, sets ActiveHole to Nothing. Clearing
                ' the charge therefore clears the hole as well.
                ActiveHole(False) = newSource

                RaiseEvent ActiveChargeChanged(Me)
            End If
        End Set
    End Property

    Public Property ActivePrimingPoint As PrimingPoint
        Get
            Return _activePrimingPoint
        End Get
        Set(value As PrimingPoint)
            ' The handlers are swapped and the ring's SelectedPrimer is synchronised in the same
            ' way as in ActiveCharge.
            If Not _activePrimingPoint Is value Then
                If Not _activePrimingPoint Is Nothing Then RemoveHandler _activePrimingPoint.PropertyChanged, AddressOf ActivePrimingPoint_PropertyChanged
                _activePrimingPoint = value
                If Not _activePrimingPoint Is Nothing Then AddHandler _activePrimingPoint.PropertyChanged, AddressOf ActivePrimingPoint_PropertyChanged
                If Not ActiveRingEntity Is Nothing AndAlso Not ActiveRingEntity.SelectedPrimer Is _activePrimingPoint Then ActiveRingEntity.SelectedPrimer = _activePrimingPoint

                Dim newCharge As UUBase.Common.Core.Charge = Nothing
                If Not _activePrimingPoint Is Nothing AndAlso Not _activePrimingPoint.Charge Is Nothing Then newCharge = _activePrimingPoint.Charge

                ' The charge is derived from the priming point and set without writing back to the
                ' ring, because the ring's SelectedPrimer has just been set above. That charge
                ' then goes on to set ActiveHole, so one primer assignment updates all three
                ' levels.
                ActiveCharge(False) = newCharge

                RaiseEvent ActivePrimingPointChanged(Me)
            End If
        End Set
    End Property

    Public ReadOnly Property ActiveRingsetDisplaySettings As RingSetDisplaySettings
        Get
            ' Reads the ring set through the interaction object held by the global settings, which
            ' need not be this instance. It returns Nothing if any link in that chain is missing.
            If _globalSettings IsNot Nothing Then
                If _globalSettings.InteractionObject Is Nothing OrElse _globalSettings.InteractionObject.ActiveStope Is Nothing Then Return Nothing
                Return _globalSettings.InteractionObject.ActiveStope.DisplaySettings
            End If
            Return Nothing
        End Get
    End Property

    Private Sub ActiveCharge_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChangedInActiveCharge(sender, e)
    End Sub

    Private Sub ActivePrimingPoint_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChangedInActivePrimingPoint(sender, e)
    End Sub

    Private Sub GlobalSettings_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        ' Only ActiveProject is followed. Every other global setting change is ignored here.
        If e.PropertyName = "ActiveProject" Then
            ActiveProject = _globalSettings.ActiveProject
        End If
    End Sub

    Private Sub ProjectChild_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If e.PropertyName = "ActiveScenario" Then
            ' ActiveScenario is refreshed from the project, and then every project property
            ' change, ActiveScenario included, is passed on.
            ActiveScenario = ActiveProject.ActiveScenario
        End If
        RaiseEvent ProjectPropertyChanged(sender, e)
    End Sub

    Private Sub ActiveScenario_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If e.PropertyName = "ActiveRingSet" Then
            ActiveStope = ActiveScenario.ActiveRingSet
        End If
    End Sub

    Private Sub ActiveStope_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If e.PropertyName = "SelectedRing" Then
            ' The new ring entity replaces the old one, and the stope's change is still re-raised
            ' afterwards.
            ActiveRingEntity = ActiveStope.SelectedRing
        End If
        RaiseEvent PropertyChangedInActiveStope(sender, e)
    End Sub

    Private Sub ActiveRingEntity_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case "SelectedHole"
                ' A hole and a slot are kept mutually exclusive. Selecting a hole clears the slot,
                ' and selecting a slot clears the hole (see SlotSelected below).
                ActiveHole(True) = ActiveRingEntity.SelectedHole
                If ActiveHole(True) Is Nothing = False Then ActiveSlot = Nothing
            Case "SelectedCharge"
                ActiveCharge(True) = ActiveRingEntity.SelectedCharge
            Case "SelectedPrimer"
                ActivePrimingPoint = ActiveRingEntity.SelectedPrimer
            Case "SlotSelected"
                ' When the ring reports SlotSelected as True, the ring's own Slot becomes active.
                ' When it reports False, ActiveSlot is cleared.
                ActiveSlot = If(ActiveRingEntity.SlotSelected, ActiveRingEntity.Ring.Slot, Nothing)
                If ActiveSlot Is Nothing = False Then ActiveHole(True) = Nothing
            Case "SelectedAzimuts"
                ' Nothing to follow here: the selected azimuths reach listeners through
                ' ActiveRingEntityPropertyChanged below.
        End Select

        ' Raised for every property name, including those handled above, after the local state has
        ' been updated.
        RaiseEvent ActiveRingEntityPropertyChanged(sender, e)
    End Sub

    Private Sub ActiveRingSetRingEntitiesElement_PropertyChanged(ByVal sender As Object, ByVal e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of RingEntity).ElementPropertyChangedEventArgs)
        ' The element whose property changed is passed as the sender, not the collection.
        RaiseEvent ActiveStopesRingPropertyChanged(e.Element, e)
    End Sub

    Private Sub ActiveRingHoles_ElementPropertyChanged(ByVal sender As Object, ByVal e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Hole).ElementPropertyChangedEventArgs)
        ' As with ring entities, the changed hole is the sender passed on.
        RaiseEvent HoleInActiveRingPropertyChanged(e.Element, e)
    End Sub

    Private Sub ActiveStopeDrill_PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        RaiseEvent DrillPropertyChanged(sender, e)
    End Sub

    Private Sub ActiveScenarioBlastsElement_PropertyChanged(ByVal sender As Object, ByVal e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Blast).ElementPropertyChangedEventArgs)
        ' Unlike the ring and hole element handlers, this one passes on the original sender.
        RaiseEvent PropertyChangedInsideBlastInActiveScenario(sender, e)
    End Sub

    Private Sub ActiveHoleCharges_ElementPropertyChanged(ByVal sender As Object, ByVal e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Charge).ElementPropertyChangedEventArgs)
        RaiseEvent PropertyChangedInsideChargeInActiveHole(sender, e)
    End Sub

    Private Sub ActiveScenarioBlasts_CollectionChanged(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveScenariosBlastCollectionChanged(sender, e)
    End Sub

    Private Sub ActiveScenarioRingSets_CollectionChanged(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveScenariosRingsetCollectionChanged(sender, e)
    End Sub

    Private Sub ActiveRingSetRingEntities_CollectionChanged(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveRingsetsRingCollectionChanged(sender, e)
    End Sub

    Private Sub ActiveRingHoles_CollectionChanged(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveRingEntityHoleCollectionChanged(sender, e)
    End Sub

    Private Sub ActiveRingHoles_ChargeCollectionChanged(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveRingEntityChargeCollectionChanged(sender, e)
    End Sub

    Private Sub ActiveRingHoles_PrimingPointsCollectionChanged(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        ' While EventsToSuppress contains PrimingPointCollectionChanged, priming point collection
        ' changes are dropped without being raised.
        If EventsToSuppress.HasFlag(SupppresionEventType.PrimingPointCollectionChanged) Then Exit Sub
        RaiseEvent ActiveRingEntityPrimingPointCollectionChanged(sender, e)
    End Sub

    Private Sub ActiveSlot_SlotDeckCollectionChanged(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveRingEntitySlotDeckCollectionChanged(sender, e)
    End Sub

    Private Sub ActiveSlot_SlotReloaded(ByVal sender As Object)
        RaiseEvent ActiveRingEntitySlotReloaded(sender)
    End Sub
    Private Sub ActiveRing_SlotChanging(ByVal sender As Object)
        ' A reload is handled here by calling SetActiveSlotHandlers(False) rather than raising an event.
        SetActiveSlotHandlers(False)
    End Sub
    ''' <summary>
    ''' Passes the sender on unchanged, as the slot reload and slot hole handlers do.
    ''' </summary>
    Private Sub ActiveRing_SlotRemoved(ByVal sender As Object)
        RaiseEvent ActiveRingEntitySlotRemoved(sender)
    End Sub

    Private Sub ActiveSlot_SlotHolesUpdated(ByVal sender As Object)
        RaiseEvent ActiveRingentitySlotHolesUpdated(sender)
    End Sub

End Class
