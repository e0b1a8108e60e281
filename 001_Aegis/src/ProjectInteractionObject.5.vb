Option Strict On
Option Explicit On
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Extensions


Partial Public Class ProjectInteractionObject
  Inherits IREnotify


  ' Events
  Public Event ActiveStope_DisplaySettingsPropertyChanged As ActiveStope_DisplaySettingsPropertyChangedEventHandler

  Private _IsChangingActiveRing As Boolean
  Private _IsChangingActiveHole As Boolean
  Private _IsChangingActiveStope As Boolean

  Public Event ActiveProject_ChargeGridDisplaySettings_PropertyChanged As ActiveProject_ChargeGridDisplaySettings_PropertyChangedEventHandler
  Public Event ActiveProject_PrimingPointGridDisplaySettings_PropertyChanged As ActiveProject_PrimingPointGridDisplaySettings_PropertyChangedEventHandler
  Public Event ActiveProject_HoleGridDisplaySettings_PropertyChanged As ActiveProject_HoleGridDisplaySettings_PropertyChangedEventHandler

  Private _active_project As Project
  Public Property ActiveProject As Project
    Get
      ' Fetch the value to return.
      Return _active_project
    End Get
    Set(ByVal value As Project)

      ' The identity check stops the levels from looping: a child setter assigns its parent, the
      ' parent assigns its own active child back, and that child setter returns at once when the
      ' reference is unchanged.
      If value IsNot _active_project Then

        ' Handlers come off the old project before the field changes, so a project that is left
        ' stops reporting here and no project is ever subscribed twice.
        If _active_project IsNot Nothing Then
          RemoveHandler _active_project.PropertyChanged, AddressOf ProjectChild_PropertyChanged
        End If

        ' The display settings and each layout grid get their own nested handlers. The grid events
        ' are routed to separate handlers and raised as separate events.
        If _active_project IsNot Nothing AndAlso _active_project.DisplaySettings IsNot Nothing Then
          _active_project.DisplaySettings.RemoveNestedPropertyChangedHandlers(AddressOf DisplaySettings_PropertyChanged)
        End If

        If _active_project IsNot Nothing AndAlso _active_project.DisplaySettings IsNot Nothing AndAlso _active_project.DisplaySettings.ChargeLayoutGrid IsNot Nothing Then
          _active_project.DisplaySettings.ChargeLayoutGrid.RemoveNestedPropertyChangedHandlers(AddressOf ProjectChargeDisplaySettings_PropertyChanged)
        End If

        If _active_project IsNot Nothing AndAlso _active_project.DisplaySettings IsNot Nothing AndAlso _active_project.DisplaySettings.PrimingPointLayoutGrid IsNot Nothing Then
          _active_project.DisplaySettings.PrimingPointLayoutGrid.RemoveNestedPropertyChangedHandlers(AddressOf ProjectPPDisplaySettings_PropertyChanged)
        End If

        ' Set the value.
        _active_project = value

        If _active_project IsNot Nothing Then
          AddHandler _active_project.PropertyChanged, AddressOf ProjectChild_PropertyChanged
        End If

        If _active_project IsNot Nothing AndAlso _active_project.DisplaySettings IsNot Nothing Then
          _active_project.DisplaySettings.AddNestedPropertyChangedHandlers(AddressOf DisplaySettings_PropertyChanged)
        End If

        If _active_project IsNot Nothing AndAlso _active_project.DisplaySettings IsNot Nothing AndAlso _active_project.DisplaySettings.ChargeLayoutGrid IsNot Nothing Then
          _active_project.DisplaySettings.ChargeLayoutGrid.AddNestedPropertyChangedHandlers(AddressOf ProjectChargeDisplaySettings_PropertyChanged)
        End If

        If _active_project IsNot Nothing AndAlso _active_project.DisplaySettings IsNot Nothing AndAlso _active_project.DisplaySettings.PrimingPointLayoutGrid IsNot Nothing Then
          _active_project.DisplaySettings.PrimingPointLayoutGrid.AddNestedPropertyChangedHandlers(AddressOf ProjectPPDisplaySettings_PropertyChanged)
        End If

        ' Selection cascades downward. A new project brings in its own remembered scenario, or
        ' Nothing when the project is cleared.
        ActiveScenario = If(_active_project IsNot Nothing, _active_project.ActiveScenario, Nothing)
        RaiseEvent ActiveProjectChanged(Me)

      End If

    End Set
  End Property

  Private _active_scenario As Scenario
  Public Property ActiveScenario As Scenario
    Get
      ' Fetch the value to return.
      Return _active_scenario
    End Get
    Set(ByVal value As Scenario)

      ' Each step down the chain follows this order: detach, store, attach, pick the child, raise
      ' the event.
      If value IsNot _active_scenario Then

        If _active_scenario IsNot Nothing Then
          RemoveHandler _active_scenario.PropertyChanged, AddressOf ActiveScenario_PropertyChanged
          ' A non-null scenario must have non-null Blasts and RingSets, because these are
          ' dereferenced without checks.
          RemoveHandler _active_scenario.Blasts.CollectionChanged, AddressOf ActiveScenarioBlasts_CollectionChanged
          RemoveHandler _active_scenario.Blasts.ElementPropertyChanged, AddressOf ActiveScenarioBlastsElement_PropertyChanged
          RemoveHandler _active_scenario.RingSets.CollectionChanged, AddressOf ActiveScenarioRingSets_CollectionChanged
        End If

        ' Set the value.
        _active_scenario = value

        ' And set the handler
        If _active_scenario IsNot Nothing Then
          AddHandler _active_scenario.PropertyChanged, AddressOf ActiveScenario_PropertyChanged
          AddHandler _active_scenario.Blasts.CollectionChanged, AddressOf ActiveScenarioBlasts_CollectionChanged
          AddHandler _active_scenario.Blasts.ElementPropertyChanged, AddressOf ActiveScenarioBlastsElement_PropertyChanged
          AddHandler _active_scenario.RingSets.CollectionChanged, AddressOf ActiveScenarioRingSets_CollectionChanged
        End If

        ' The scenario's remembered ring set becomes the active stope, so switching back to a
        ' scenario restores where the user was.
        ActiveStope = If(_active_scenario IsNot Nothing, _active_scenario.ActiveRingSet, Nothing)
        RaiseEvent ActiveScenarioChanged(Me)

      End If

    End Set
  End Property

  Private _active_ringset As RingSet
  Public Property ActiveStope As RingSet
    Get
      ' Fetch the value to return.
      Return _active_ringset
    End Get
    Set(ByVal value As RingSet)

      If value IsNot _active_ringset Then
        _IsChangingActiveStope = True 'ignore all other changes

        If _active_ringset IsNot Nothing Then
          RemoveHandler _active_ringset.PropertyChanged, AddressOf ActiveStope_PropertyChanged
          ' A non-null ring set must have non-null RingEntities. Drill and DisplaySettings may be
          ' Nothing and are checked separately.
          RemoveHandler _active_ringset.RingEntities.CollectionChanged, AddressOf ActiveRingSetRingEntities_CollectionChanged
          RemoveHandler _active_ringset.RingEntities.ElementPropertyChanged, AddressOf ActiveRingSetRingEntitiesElement_PropertyChanged
        End If

        If _active_ringset IsNot Nothing AndAlso _active_ringset.Drill IsNot Nothing Then
          RemoveHandler _active_ringset.Drill.PropertyChanged, AddressOf ActiveStopeDrill_PropertyChanged
        End If

        If _active_ringset IsNot Nothing AndAlso _active_ringset.DisplaySettings IsNot Nothing Then
          _active_ringset.DisplaySettings.RemoveNestedPropertyChangedHandlers(AddressOf ActiveStopeDisplaySettings_PropertyChanged)
        End If

        ' Set the value.
        _active_ringset = value

        ' And set the handler
        If _active_ringset IsNot Nothing Then
          AddHandler _active_ringset.PropertyChanged, AddressOf ActiveStope_PropertyChanged
          AddHandler _active_ringset.RingEntities.CollectionChanged, AddressOf ActiveRingSetRingEntities_CollectionChanged
          AddHandler _active_ringset.RingEntities.ElementPropertyChanged, AddressOf ActiveRingSetRingEntitiesElement_PropertyChanged

        End If

        If _active_ringset IsNot Nothing AndAlso _active_ringset.Drill IsNot Nothing Then
          AddHandler _active_ringset.Drill.PropertyChanged, AddressOf ActiveStopeDrill_PropertyChanged
        End If

        If _active_ringset IsNot Nothing AndAlso _active_ringset.DisplaySettings IsNot Nothing Then
          _active_ringset.DisplaySettings.AddNestedPropertyChangedHandlers(AddressOf ActiveStopeDisplaySettings_PropertyChanged)
        End If

        ' Selection also propagates upward. Choosing a stope directly makes its own scenario
        ' active, and the scenario then remembers this stope as its active ring set.
        If _active_ringset IsNot Nothing Then ActiveScenario = _active_ringset.Scenario

        If ActiveScenario IsNot Nothing Then ActiveScenario.ActiveRingSet = _active_ringset

        ' The stope's remembered ring is restored. Clearing the stope clears the ring, and that in
        ' turn clears the hole, charge and priming point.
        ActiveRingEntity = If(_active_ringset IsNot Nothing, _active_ringset.SelectedRing, Nothing)

        _IsChangingActiveStope = False
        RaiseEvent ActiveStopeChanged(Me)


      End If

    End Set
  End Property

  Private _active_ringentity As RingEntity
  Public Property ActiveRingEntity As RingEntity
    Get
      ' Fetch the value to return.
      Return _active_ringentity
    End Get
    Set(ByVal value As RingEntity)

      If value IsNot _active_ringentity Then

        ' Raised before anything changes, so listeners still see the outgoing ring.
        RaiseEvent ActiveRingChanging(Me)

        _IsChangingActiveRing = True 'ignore all other changes

        If _active_ringentity IsNot Nothing Then
          RemoveHandler _active_ringentity.PropertyChanged, AddressOf ActiveRing_PropertyChanged
        End If

        ' Set the value.
        _active_ringentity = value

        If _active_ringentity IsNot Nothing Then
          AddHandler _active_ringentity.PropertyChanged, AddressOf ActiveRing_PropertyChanged
        End If

        Set_Charge_PrimePoint_AfterSelectRingEntity()

        If _active_ringentity IsNot Nothing Then
          ActiveStope = _active_ringentity.RingSet
        End If

        ' Recorded on the stope so that returning to it later reselects this ring.
        If ActiveStope IsNot Nothing Then ActiveStope.SelectedRing = _active_ringentity

        ' A remembered hole is restored only while it still lies in this ring. Otherwise the
        ' active hole is cleared.
        Dim is_active_hole_in_ring As Boolean = _active_ringentity IsNot Nothing AndAlso _active_ringentity.SelectedHole IsNot Nothing AndAlso _active_ringentity.SelectedHole.Ring Is _active_ringentity.Ring
        ActiveHole(True) = If(is_active_hole_in_ring AndAlso _active_ringentity IsNot Nothing, _active_ringentity.SelectedHole, Nothing)

        ' Charges and primers follow the same rule as holes. A primer's charge and the charge's
        ' hole must both resolve to this ring, or the item is cleared.
        Dim is_active_charge_in_ring As Boolean = _active_ringentity IsNot Nothing AndAlso _active_ringentity.SelectedCharge IsNot Nothing AndAlso _active_ringentity.SelectedCharge.Hole IsNot Nothing AndAlso _active_ringentity.SelectedCharge.Hole.Ring Is _active_ringentity.Ring
        ActiveCharge(True) = If(is_active_charge_in_ring AndAlso _active_ringentity IsNot Nothing, _active_ringentity.SelectedCharge, Nothing)

        ' Primers follow charges
        Dim is_active_primer_in_ring = _active_ringentity IsNot Nothing AndAlso _active_ringentity.SelectedPrimer IsNot Nothing AndAlso _active_ringentity.SelectedPrimer.Charge IsNot Nothing AndAlso _active_ringentity.SelectedPrimer.Charge.Hole IsNot Nothing AndAlso _active_ringentity.SelectedPrimer.Charge.Hole.Ring Is _active_ringentity.Ring
        ActivePrimingPoint = If(is_active_primer_in_ring AndAlso _active_ringentity IsNot Nothing, _active_ringentity.SelectedPrimer, Nothing)

        _IsChangingActiveRing = False
        RaiseEvent ActiveRingChanged(Me)

      End If
    End Set
  End Property

  Private _active_hole As Core.Hole
  Public Property ActiveHole(Optional ByVal update_ring As Boolean = True) As Core.Hole
    Get
      ' Fetch the value to return.
      Return _active_hole
    End Get
    Set(ByVal value As Core.Hole)

      If value IsNot _active_hole Then
        _IsChangingActiveHole = True

        If _active_hole IsNot Nothing Then
          RemoveHandler _active_hole.Charges.ElementPropertyChanged, AddressOf ActiveHoleCharges_ElementPropertyChanged
        End If

        ' Set the value.
        _active_hole = value

        If _active_hole IsNot Nothing Then
          AddHandler _active_hole.Charges.ElementPropertyChanged, AddressOf ActiveHoleCharges_ElementPropertyChanged
        End If

        ' Selecting a hole that lies in another ring of the active stope switches to that ring.
        ' SelectedHole is set first so the ring setter restores this same hole, which then hits
        ' the identity check and does nothing.
        If _active_hole IsNot Nothing AndAlso ActiveRingEntity IsNot Nothing AndAlso ActiveRingEntity.Ring IsNot _active_hole.Ring Then
          ' Need to change the ring
          Dim ring = ActiveStope.RingEntities.FirstOrDefault(Function(re) re.Ring Is _active_hole.Ring)
          ' When no ring of the active stope holds the hole, a warning is logged and the method
          ' returns early. The hole stays assigned, and ActiveHoleChanged is not raised.
          If ring Is Nothing Then
            AppContext.Logger.Warning(Messages.Heading_HoleNotInStopeAPL)
            Return
          End If
          ring.SelectedHole = _active_hole
          ActiveRingEntity = ring
        End If

        ' With update_ring False, the ring's remembered hole is left as it was.
        If update_ring AndAlso ActiveRingEntity IsNot Nothing Then
          ActiveRingEntity.SelectedHole = _active_hole
        End If

        _IsChangingActiveHole = False
        RaiseEvent ActiveHoleChanged(Me)

      End If

    End Set
  End Property

End Class
