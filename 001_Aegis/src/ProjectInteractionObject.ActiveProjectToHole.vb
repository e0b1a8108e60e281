' Keeps a chain of active selections (project, scenario, ring set exposed as ActiveStope, ring
' entity, hole) and keeps event subscriptions attached only to the objects currently active. Each
' setter ignores reassignment of the same instance. Otherwise it detaches handlers from the old
' object, stores the new one and attaches handlers to it. It then cascades down to the child the
' new object remembers, and raises its changed event last, so events from inner levels fire before
' outer ones. The ring set and ring entity setters also push upward, activating their parent and
' writing themselves back into the parent's selection, so picking a deep item realigns the whole
' chain.
Option Strict On
Option Explicit On
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Extensions


Partial Public Class ProjectInteractionObject


  ' Events
  Public Event ActiveStope_DisplaySettingsPropertyChanged As ActiveStope_DisplaySettingsPropertyChangedEventHandler


  Public Event ActiveProject_ChargeGridDisplaySettings_PropertyChanged As ActiveProject_ChargeGridDisplaySettings_PropertyChangedEventHandler
  Public Event ActiveProject_PrimingPointGridDisplaySettings_PropertyChanged As ActiveProject_PrimingPointGridDisplaySettings_PropertyChangedEventHandler
  Public Event ActiveProject_HoleGridDisplaySettings_PropertyChanged As ActiveProject_HoleGridDisplaySettings_PropertyChangedEventHandler

  ''' <summary>
  ''' The setter moves four subscriptions: the project itself and the nested handlers on its display
  ''' settings and on both layout grids. Removal must run against the old instance before
  ''' reassignment, or the old project's changes would keep reaching this object.
  ''' </summary>
  Public Property ActiveProject As Project
    Get
      ' Fetch the value to return.
      Return _activeProject
    End Get
    Set(ByVal value As Project)

      ' This is a reference comparison, so assigning the project that is already active does
      ' nothing: no resubscription, no cascade and no event.
      If value IsNot _activeProject Then

        If _activeProject IsNot Nothing Then
          RemoveHandler _activeProject.PropertyChanged, AddressOf ProjectChild_PropertyChanged
        End If

        ' Each level is null-checked separately, so a project lacking display settings or a grid
        ' simply gets fewer subscriptions.
        If _activeProject IsNot Nothing AndAlso _activeProject.DisplaySettings IsNot Nothing Then
          _activeProject.DisplaySettings.RemoveNestedPropertyChangedHandlers(AddressOf ProjectDisplaySettings_PropertyChanged)
        End If

        If _activeProject IsNot Nothing AndAlso _activeProject.DisplaySettings IsNot Nothing AndAlso _activeProject.DisplaySettings.ChargeLayoutGrid IsNot Nothing Then
          _activeProject.DisplaySettings.ChargeLayoutGrid.RemoveNestedPropertyChangedHandlers(AddressOf ProjectChargeGridDisplaySettings_PropertyChanged)
        End If

        If _activeProject IsNot Nothing AndAlso _activeProject.DisplaySettings IsNot Nothing AndAlso _activeProject.DisplaySettings.PrimingPointLayoutGrid IsNot Nothing Then
          _activeProject.DisplaySettings.PrimingPointLayoutGrid.RemoveNestedPropertyChangedHandlers(AddressOf ProjectPrimingPointGridDisplaySettings_PropertyChanged)
        End If

        ' Set the value.
        _activeProject = value

        If _activeProject IsNot Nothing Then
          AddHandler _activeProject.PropertyChanged, AddressOf ProjectChild_PropertyChanged
        End If

        If _activeProject IsNot Nothing AndAlso _activeProject.DisplaySettings IsNot Nothing Then
          _activeProject.DisplaySettings.AddNestedPropertyChangedHandlers(AddressOf ProjectDisplaySettings_PropertyChanged)
        End If

        If _activeProject IsNot Nothing AndAlso _activeProject.DisplaySettings IsNot Nothing AndAlso _activeProject.DisplaySettings.ChargeLayoutGrid IsNot Nothing Then
          _activeProject.DisplaySettings.ChargeLayoutGrid.AddNestedPropertyChangedHandlers(AddressOf ProjectChargeGridDisplaySettings_PropertyChanged)
        End If

        If _activeProject IsNot Nothing AndAlso _activeProject.DisplaySettings IsNot Nothing AndAlso _activeProject.DisplaySettings.PrimingPointLayoutGrid IsNot Nothing Then
          _activeProject.DisplaySettings.PrimingPointLayoutGrid.AddNestedPropertyChangedHandlers(AddressOf ProjectPrimingPointGridDisplaySettings_PropertyChanged)
        End If

        ' This cascade activates the scenario the project remembers, which in turn sets
        ' ActiveStope and ActiveRingEntity, so ActiveProjectChanged fires only after the whole
        ' chain below has settled.
        ActiveScenario = If(_activeProject IsNot Nothing, _activeProject.ActiveScenario, Nothing)
        RaiseEvent ActiveProjectChanged(Me)

      End If

    End Set
  End Property

  Public Property ActiveScenario As Scenario
    Get
      ' Fetch the value to return.
      Return _activeScenario
    End Get
    Set(ByVal value As Scenario)

      If value IsNot _activeScenario Then

        If _activeScenario IsNot Nothing Then
          RemoveHandler _activeScenario.PropertyChanged, AddressOf ActiveScenario_PropertyChanged
          ' Blasts and RingSets are dereferenced without a null check, so any scenario assigned
          ' here must have both collections.
          RemoveHandler _activeScenario.Blasts.CollectionChanged, AddressOf ActiveScenarioBlasts_CollectionChanged
          RemoveHandler _activeScenario.Blasts.ElementPropertyChanged, AddressOf ActiveScenarioBlastsElement_PropertyChanged
          RemoveHandler _activeScenario.RingSets.CollectionChanged, AddressOf ActiveScenarioRingSets_CollectionChanged
        End If

        ' Set the value.
        _activeScenario = value

        ' And set the handler
        If _activeScenario IsNot Nothing Then
          AddHandler _activeScenario.PropertyChanged, AddressOf ActiveScenario_PropertyChanged
          AddHandler _activeScenario.Blasts.CollectionChanged, AddressOf ActiveScenarioBlasts_CollectionChanged
          AddHandler _activeScenario.Blasts.ElementPropertyChanged, AddressOf ActiveScenarioBlastsElement_PropertyChanged
          AddHandler _activeScenario.RingSets.CollectionChanged, AddressOf ActiveScenarioRingSets_CollectionChanged
        End If

        ' For a scenario S whose ActiveRingSet R has R.Scenario Is S, the ActiveStope setter
        ' assigns S back to ActiveScenario, which the reference check turns into a no-op, and then
        ' sets S.ActiveRingSet to R.
        ActiveStope = If(_activeScenario IsNot Nothing, _activeScenario.ActiveRingSet, Nothing)
        RaiseEvent ActiveScenarioChanged(Me)

      End If

    End Set
  End Property

  Public Property ActiveStope As RingSet
    Get
      ' Fetch the value to return.
      Return _activeRingSet
    End Get
    Set(ByVal value As RingSet)

      If value IsNot _activeRingSet Then
        ' The flag stays set from the first detach until just before ActiveStopeChanged, covering
        ' the nested scenario and ring updates below.
        _IsActiveStopeChanging = True 'ignore all other changes

        If _activeRingSet IsNot Nothing Then
          RemoveHandler _activeRingSet.PropertyChanged, AddressOf ActiveStope_PropertyChanged
          ' RingEntities is dereferenced unchecked, so every ring set assigned here must have that
          ' collection.
          RemoveHandler _activeRingSet.RingEntities.CollectionChanged, AddressOf ActiveRingSetRingEntities_CollectionChanged
          RemoveHandler _activeRingSet.RingEntities.ElementPropertyChanged, AddressOf ActiveRingSetRingEntitiesElement_PropertyChanged
        End If

        If _activeRingSet IsNot Nothing AndAlso _activeRingSet.Drill IsNot Nothing Then
          RemoveHandler _activeRingSet.Drill.PropertyChanged, AddressOf ActiveStopeDrill_PropertyChanged
        End If

        If _activeRingSet IsNot Nothing AndAlso _activeRingSet.DisplaySettings IsNot Nothing Then
          _activeRingSet.DisplaySettings.RemoveNestedPropertyChangedHandlers(AddressOf StopeDisplaySettings_PropertyChanged)
        End If

        ' Set the value.
        _activeRingSet = value

        ' And set the handler
        If _activeRingSet IsNot Nothing Then
          AddHandler _activeRingSet.PropertyChanged, AddressOf ActiveStope_PropertyChanged
          AddHandler _activeRingSet.RingEntities.CollectionChanged, AddressOf ActiveRingSetRingEntities_CollectionChanged
          AddHandler _activeRingSet.RingEntities.ElementPropertyChanged, AddressOf ActiveRingSetRingEntitiesElement_PropertyChanged

        End If

        If _activeRingSet IsNot Nothing AndAlso _activeRingSet.Drill IsNot Nothing Then
          AddHandler _activeRingSet.Drill.PropertyChanged, AddressOf ActiveStopeDrill_PropertyChanged
        End If

        If _activeRingSet IsNot Nothing AndAlso _activeRingSet.DisplaySettings IsNot Nothing Then
          _activeRingSet.DisplaySettings.AddNestedPropertyChangedHandlers(AddressOf StopeDisplaySettings_PropertyChanged)
        End If

        ' Upward sync: activating a ring set from another scenario switches the active scenario,
        ' and through it the active project chain below.
        If _activeRingSet IsNot Nothing Then ActiveScenario = _activeRingSet.Scenario

        ' Writing the ring set back into the scenario means that reactivating the scenario later
        ' restores this ring set.
        If ActiveScenario IsNot Nothing Then ActiveScenario.ActiveRingSet = _activeRingSet

        ' A ring set of Nothing clears the active ring, and through it the hole, charge and
        ' priming point selections.
        ActiveRingEntity = If(_activeRingSet IsNot Nothing, _activeRingSet.SelectedRing, Nothing)

        _IsActiveStopeChanging = False
        RaiseEvent ActiveStopeChanged(Me)


      End If

    End Set
  End Property

  Public Property ActiveRingEntity As RingEntity
    Get
      ' Fetch the value to return.
      Return _activeRingEntity
    End Get
    Set(ByVal value As RingEntity)

      If value IsNot _activeRingEntity Then

        ' ActiveRingChanging is raised before anything is detached, so its listeners still see the
        ' old ring as active.
        RaiseEvent ActiveRingChanging(Me)

        _IsActiveRingChanging = True 'ignore all other changes

        If _activeRingEntity IsNot Nothing Then
          RemoveHandler _activeRingEntity.PropertyChanged, AddressOf ActiveRingEntity_PropertyChanged
        End If

        ' Set the value.
        _activeRingEntity = value

        If _activeRingEntity IsNot Nothing Then
          AddHandler _activeRingEntity.PropertyChanged, AddressOf ActiveRingEntity_PropertyChanged
        End If

        ' RefreshActiveRing runs after the new ring is subscribed, but before the ring set and the
        ' child selections are brought in line.
        RefreshActiveRing()

        If _activeRingEntity IsNot Nothing Then
          ' Choosing a ring from another ring set activates that ring set. Its setter assigns its
          ' SelectedRing back to ActiveRingEntity, and the next line records this ring as that
          ' set's selection.
          ActiveStope = _activeRingEntity.RingSet
        End If

        If ActiveStope IsNot Nothing Then ActiveStope.SelectedRing = _activeRingEntity

        ' A remembered hole is restored only if it still lies on this ring's Ring. For example, if
        ' ring A remembers hole h but h.Ring is ring B, the active hole becomes Nothing, and
        ' because update_ring is True, A.SelectedHole is cleared as well.
        Dim is_active_hole_in_ring As Boolean = _activeRingEntity IsNot Nothing AndAlso _activeRingEntity.SelectedHole IsNot Nothing AndAlso _activeRingEntity.SelectedHole.Ring Is _activeRingEntity.Ring
        ActiveHole(True) = If(is_active_hole_in_ring AndAlso _activeRingEntity IsNot Nothing, _activeRingEntity.SelectedHole, Nothing)

        ' Charges follow the same rule: a remembered charge counts only if its hole lies on the
        ' active ring.
        Dim is_active_charge_in_ring As Boolean = _activeRingEntity IsNot Nothing AndAlso _activeRingEntity.SelectedCharge IsNot Nothing AndAlso _activeRingEntity.SelectedCharge.Hole IsNot Nothing AndAlso _activeRingEntity.SelectedCharge.Hole.Ring Is _activeRingEntity.Ring
        ActiveCharge(True) = If(is_active_charge_in_ring AndAlso _activeRingEntity IsNot Nothing, _activeRingEntity.SelectedCharge, Nothing)

        ' Primers follow charges
        Dim is_active_primer_in_ring = _activeRingEntity IsNot Nothing AndAlso _activeRingEntity.SelectedPrimer IsNot Nothing AndAlso _activeRingEntity.SelectedPrimer.Charge IsNot Nothing AndAlso _activeRingEntity.SelectedPrimer.Charge.Hole IsNot Nothing AndAlso _activeRingEntity.SelectedPrimer.Charge.Hole.Ring Is _activeRingEntity.Ring
        ' A primer is restored only when the whole chain from primer to charge, hole and ring
        ' resolves to the active ring.
        ActivePrimingPoint = If(is_active_primer_in_ring AndAlso _activeRingEntity IsNot Nothing, _activeRingEntity.SelectedPrimer, Nothing)

        _IsActiveRingChanging = False
        RaiseEvent ActiveRingChanged(Me)

      End If
    End Set
  End Property

  ''' <summary>
  ''' update_ring affects only the setter. When it is False, the active hole changes without
  ''' overwriting the ring's remembered SelectedHole.
  ''' </summary>
  Public Property ActiveHole(Optional ByVal update_ring As Boolean = True) As Core.Hole
    Get
      ' Fetch the value to return.
      Return _activeHole
    End Get
    Set(ByVal value As Core.Hole)

      If value IsNot _activeHole Then
        _IsActiveHoleChanging = True

        If _activeHole IsNot Nothing Then
          ' Only property changes on the hole's charges are watched; nothing on the hole itself is
          ' subscribed.
          RemoveHandler _activeHole.Charges.ElementPropertyChanged, AddressOf ActiveHoleCharges_ElementPropertyChanged
        End If

        ' Set the value.
        _activeHole = value

        If _activeHole IsNot Nothing Then
          AddHandler _activeHole.Charges.ElementPropertyChanged, AddressOf ActiveHoleCharges_ElementPropertyChanged
        End If

        ' When the hole belongs to a different ring, the matching ring entity is searched for
        ' within the active ring set only.
        If _activeHole IsNot Nothing AndAlso ActiveRingEntity IsNot Nothing AndAlso ActiveRingEntity.Ring IsNot _activeHole.Ring Then
          ' Need to change the ring
          Dim ring = ActiveStope.RingEntities.FirstOrDefault(Function(re) re.Ring Is _activeHole.Ring)
          ' Returning here skips the ring update, the flag reset and ActiveHoleChanged below,
          ' although the new hole is already stored and subscribed.
          If ring Is Nothing Then
            Logger.Warning("The hole to activate is in none of the active ring set's rings: the active ring is not changed.")
            Return
          End If
          ' SelectedHole is set on the target ring before it is activated. When the ring setter
          ' then restores the ring's selected hole through ActiveHole(True), it finds the same
          ' instance already active, so that call does nothing.
          ring.SelectedHole = _activeHole
          ActiveRingEntity = ring
        End If

        ' This runs after any ring switch, so the hole is recorded on the ring that now contains
        ' it.
        If update_ring AndAlso ActiveRingEntity IsNot Nothing Then
          ActiveRingEntity.SelectedHole = _activeHole
        End If

        _IsActiveHoleChanging = False
        ' The event fires only after the ring selection has been brought in line, so listeners see
        ' a hole and ring that agree.
        RaiseEvent ActiveHoleChanged(Me)

      End If

    End Set
  End Property

End Class
