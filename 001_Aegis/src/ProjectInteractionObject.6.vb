Imports System.ComponentModel
Imports UUBase.Common.Core

Partial Public Class ProjectInteractionObject

    Private ascz As GlobalSettings

    Private asdg As Slot
    Public Property ActiveSlot As Slot
        Get
            Return asdg
        End Get
        Set(value As Slot)
            ' Comparison is by reference, so assigning the slot that is already active does
            ' nothing and raises no event.
            If Not asdg Is value Then
                asdg = value
                ' A slot from another ring is still stored, but a warning is logged and neither
                ' SlotSelected nor ActiveSlotChanged is updated.
                If Not asdg Is Nothing AndAlso Not ActiveRingEntity.Ring Is asdg.Ring Then
                    asdj().Warning(k.agb.awqd(67692))
                    Exit Property
                End If
                If ActiveRingEntity IsNot Nothing Then ActiveRingEntity.SlotSelected = asdg IsNot Nothing

                RaiseEvent ActiveSlotChanged(Me)
            End If
        End Set
    End Property

    Private asdh As Charge
    ''' <summary>
    ''' update_ring is False when the change comes from a priming point, so the ring's
    ''' SelectedCharge is left alone.
    ''' </summary>
    Public Property ActiveCharge(Optional update_ring As Boolean = True) As Charge
        Get
            Return asdh
        End Get
        Set(value As Charge)
            If k.agb.awqb(10920) Then
                If Not asdh Is value Then
                    ' The handler is moved from the old charge to the new one, so only the active
                    ' charge forwards PropertyChanged.
                    If Not asdh Is Nothing Then
                        RemoveHandler asdh.PropertyChanged, AddressOf asdk
                    End If
                    asdh = value
                    If Not asdh Is Nothing Then
                        AddHandler asdh.PropertyChanged, AddressOf asdk
                    End If
                    ' The SelectedCharge check stops the ring's notification from coming back here
                    ' as a second assignment.
                    If update_ring AndAlso ActiveRingEntity IsNot Nothing AndAlso ActiveRingEntity.SelectedCharge IsNot asdh Then
                        ActiveRingEntity.SelectedCharge = asdh
                    End If

                    Dim newSource As Hole = Nothing
                    If asdh IsNot Nothing AndAlso asdh.Hole IsNot Nothing Then newSource = asdh.Hole
                    ' Passing False hands the charge's hole on without pushing it back to the
                    ' ring; a charge with no hole clears ActiveHole.
                    ActiveHole(False) = newSource

                    RaiseEvent ActiveChargeChanged(Me)
                End If
            End If
        End Set
    End Property

    Private asdi As PrimingPoint
    Public Property ActivePrimingPoint As PrimingPoint
        Get
            Return asdi
        End Get
        Set(value As PrimingPoint)
            ' Unlike ActiveCharge, this setter exits when the check is true.
            If k.agb.awqb(10924) Then Exit Property
            If Not asdi Is value Then
                If Not asdi Is Nothing Then RemoveHandler asdi.PropertyChanged, AddressOf asdl
                asdi = value
                If Not asdi Is Nothing Then AddHandler asdi.PropertyChanged, AddressOf asdl
                If Not ActiveRingEntity Is Nothing AndAlso Not ActiveRingEntity.SelectedPrimer Is asdi Then ActiveRingEntity.SelectedPrimer = asdi

                Dim newCharge As UUBase.Common.Core.Charge = Nothing
                If Not asdi Is Nothing AndAlso Not asdi.Charge Is Nothing Then newCharge = asdi.Charge

                ' Order of the cascade: priming point, then its charge, then that charge's hole;
                ' each step raises its own event.
                ActiveCharge(False) = newCharge

                RaiseEvent ActivePrimingPointChanged(Me)
            End If
        End Set
    End Property

    Public ReadOnly Property ActiveRingsetDisplaySettings As RingSetDisplaySettings
        Get
            If ascz IsNot Nothing Then
                ' Read through the global settings' interaction object, not this instance; any
                ' missing link gives Nothing.
                If ascz.InteractionObject Is Nothing OrElse ascz.InteractionObject.ActiveStope Is Nothing Then Return Nothing
                Return ascz.InteractionObject.ActiveStope.DisplaySettings
            End If
            Return Nothing
        End Get
    End Property

    Private Sub asdk(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChangedInActiveCharge(sender, e)
    End Sub

    Private Sub asdl(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        RaiseEvent PropertyChangedInActivePrimingPoint(sender, e)
    End Sub

    Private Sub asdm(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If e.PropertyName = "ActiveProject" Then
            ActiveProject = ascz.ActiveProject
        End If
    End Sub

    Private Sub asdn(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If e.PropertyName = "ActiveScenario" Then
            ActiveScenario = ActiveProject.ActiveScenario
        End If
        ' Raised for every property, and only after ActiveScenario has been synced.
        RaiseEvent ProjectPropertyChanged(sender, e)
    End Sub

    Private Sub asdo(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If e.PropertyName = "ActiveRingSet" Then
            ActiveStope = ActiveScenario.ActiveRingSet
        End If
    End Sub

    Private Sub asdp(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If e.PropertyName = "SelectedRing" Then
            ActiveRingEntity = ActiveStope.SelectedRing
        End If
        ' Raised after ActiveRingEntity is synced, so listeners already see the new ring.
        RaiseEvent PropertyChangedInActiveStope(sender, e)
    End Sub

    Private Sub asdq(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If k.agb.awqb(10928) Then
            Select Case e.PropertyName
                Case "SelectedHole"
                    ActiveHole(True) = ActiveRingEntity.SelectedHole
                    ' A hole and a slot are never selected together: choosing a hole clears the
                    ' slot.
                    If ActiveHole(True) Is Nothing = False Then ActiveSlot = Nothing
                Case "SelectedCharge"
                    ActiveCharge(True) = ActiveRingEntity.SelectedCharge
                Case "SelectedPrimer"
                    ActivePrimingPoint = ActiveRingEntity.SelectedPrimer
                Case "SlotSelected"
                    ' SlotSelected is a flag; the slot itself always comes from the active ring.
                    ActiveSlot = If(ActiveRingEntity.SlotSelected, ActiveRingEntity.Ring.Slot, Nothing)
                    ' Choosing a slot clears the hole, mirroring the SelectedHole case.
                    If ActiveSlot Is Nothing = False Then ActiveHole(True) = Nothing
                Case "SelectedAzimuts"
                    aseq()
            End Select

            RaiseEvent ActiveRingEntityPropertyChanged(sender, e)
        End If
    End Sub

    Private Sub asdr(ByVal sender As Object, ByVal e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of RingEntity).ElementPropertyChangedEventArgs)
        ' The changed element is passed as the sender instead of the collection.
        RaiseEvent ActiveStopesRingPropertyChanged(e.Element, e)
    End Sub

    Private Sub asds(ByVal sender As Object, ByVal e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Hole).ElementPropertyChangedEventArgs)
        RaiseEvent HoleInActiveRingPropertyChanged(e.Element, e)
    End Sub

    Private Sub asdt(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        RaiseEvent DrillPropertyChanged(sender, e)
    End Sub

    Private Sub asdu(ByVal sender As Object, ByVal e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Blast).ElementPropertyChangedEventArgs)
        RaiseEvent PropertyChangedInsideBlastInActiveScenario(sender, e)
    End Sub

    Private Sub asdv(ByVal sender As Object, ByVal e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of Charge).ElementPropertyChangedEventArgs)
        RaiseEvent PropertyChangedInsideChargeInActiveHole(sender, e)
    End Sub

    Private Sub asdw(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveScenariosBlastCollectionChanged(sender, e)
    End Sub

    Private Sub asdx(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveScenariosRingsetCollectionChanged(sender, e)
    End Sub

    Private Sub asdy(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveRingsetsRingCollectionChanged(sender, e)
    End Sub

    Private Sub asdz(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveRingEntityHoleCollectionChanged(sender, e)
    End Sub

    Private Sub asea(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveRingEntityChargeCollectionChanged(sender, e)
    End Sub

    Private Sub aseb(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        ' Listeners miss these changes while the suppression flag is set.
        If EventsToSuppress.HasFlag(SupppresionEventType.PrimingPointCollectionChanged) Then Exit Sub
        RaiseEvent ActiveRingEntityPrimingPointCollectionChanged(sender, e)
    End Sub

    Private Sub asec(ByVal sender As Object, ByVal e As Specialized.NotifyCollectionChangedEventArgs)
        RaiseEvent ActiveRingEntitySlotDeckCollectionChanged(sender, e)
    End Sub

    Private Sub ased(ByVal sender As Object)
        RaiseEvent ActiveRingEntitySlotReloaded(sender)
    End Sub
    Private Sub asee(ByVal sender As Object)
        ' A reload is handled here by calling aser(False) rather than raising an event.
        aser(False)
    End Sub
    Private Sub asef(ByVal sender As Object)
        RaiseEvent ActiveRingEntitySlotRemoved(sender)
    End Sub

    Private Sub aseg(ByVal sender As Object)
        RaiseEvent ActiveRingentitySlotHolesUpdated(sender)
    End Sub

End Class
