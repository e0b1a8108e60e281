' Keeps the set's ring entities in an observable collection and reacts to its changes: rings
' removed from it are taken out of the project's CAD entities, rings added are set up through
' SetupNewRing, and property changes on single rings lead to auto-redrilling, severity updates or
' geometry events. The ring generator, drill placement module and slot module are cached and built
' lazily from the scenario project's void, contact and stope meshes, and they are rebuilt when the
' cached instance no longer validates against those meshes. ReDrillAroundSlot picks a generator
' from the fixed-pivot state of the ring, the drill and the cached generator, then refreshes the
' pivoting region before drilling.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Threading
Imports Aegis.Extensions
Imports Ionic.Zip
Imports Lansaren.Data
Imports UU_CAD
Imports UUBase.Business
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Names
Imports UUBase.RingGeneration

Partial Public Class RingSet
    Implements UUBase.Common.Core.Interfaces.ICoreEntity
    Implements INotifyPropertyChanged
    Implements ICloneable
    Implements IExportable
    Implements UIInterfaces.IBinaryReportsCollection

    ''' <summary>
    ''' When True, a change to a ring's reference point, ring, error data or drilling parameters
    ''' makes OnChildEntityPropertyChanged call AutoReDrill for that ring.
    ''' </summary>
    Private autoReDrillingActivated As Boolean
    Private _binaryReports As ObservableCollection(Of BinaryReport)

    ''' <summary>
    ''' Returns up to number neighbouring rings in list order, on the side that the ring's plane
    ''' normal faces; returns an empty list if number is below 1, the ring is Nothing or not in the
    ''' set, or neither neighbour lies in that direction.
    ''' </summary>
    Public Function GetRingsAhead(ByVal selected_ring As RingEntity, ByVal number As Integer) As List(Of RingEntity)
        If number < 1 OrElse selected_ring Is Nothing Then Return New List(Of RingEntity)
        Dim index As Integer = Me.RingEntities.IndexOf(selected_ring)

        If index < 0 Then Return New List(Of RingEntity)
        Dim prev = If(index - 1 >= 0, Me.RingEntities(index - 1), Nothing)
        Dim nxt = If(index + 1 < Me.RingEntities.Count, Me.RingEntities(index + 1), Nothing)

        ' The forward side is chosen when the unit vector from the next ring to the selected ring
        ' lies within 45 degrees of the selected ring's plane normal; the previous neighbour is
        ' only tested if this fails.
        If (nxt IsNot Nothing AndAlso
           Math.Abs(Vector3.angleBetween((selected_ring.ReferencePoint - nxt.ReferencePoint).norm, selected_ring.getPlane.normal)) < Math.PI / 4) Then
            Dim following_rings As New List(Of RingEntity)
            Dim stopIdx As Integer = index + 1
            Dim startIdx As Integer = index + number
            ' The loop runs from the next index up to index + number and stops at the end of the
            ' list, so with index 5, number 3 and 7 rings only ring 6 is returned.
            For i As Integer = stopIdx To startIdx
                '  Stop if result index is past the last ring in list
                If i >= Me.RingEntities.Count Then Exit For
                following_rings.Add(Me.RingEntities(i))

            Next
            Return following_rings

        ElseIf (prev IsNot Nothing AndAlso
            Math.Abs(Vector3.angleBetween((selected_ring.ReferencePoint - prev.ReferencePoint).norm,
            selected_ring.getPlane.normal)) < Math.PI / 4) Then

            Dim previous_rings As New List(Of RingEntity)
            Dim stopIdx As Integer = index - 1
            Dim startIdx As Integer = index - number

            ' The loop walks backwards and stops below zero, so with index 1 and number 3 only
            ' ring 0 is returned, nearest ring first.
            For i As Integer = stopIdx To startIdx Step -1
                '  Stop if result index is under 0
                If i < 0 Then Exit For
                previous_rings.Add(Me.RingEntities(i))
            Next
            Return previous_rings

        End If
        Return New List(Of RingEntity)
    End Function

    ''' <summary>
    ''' The handler is removed before it is added, so calling this more than once leaves a single
    ''' subscription and each collection change is handled once.
    ''' </summary>
    Public Sub AttachRingEntitiesCollectionChangedHandler()
        RemoveHandler _ringEntities.CollectionChanged, AddressOf PerformOnCollectionChanged
        AddHandler _ringEntities.CollectionChanged, AddressOf PerformOnCollectionChanged
    End Sub

    Public Sub RemoveRingEntitiesCollectionChangedHandler()
        RemoveHandler _ringEntities.CollectionChanged, AddressOf PerformOnCollectionChanged
    End Sub

    Private _geometryHasChanged As Boolean
    ''' <summary>
    ''' Move actions skip all setup and geometry work, so reordering never re-registers rings; every
    ''' action, moves included, still raises the structure-changed notification. A Replace carries
    ''' both old and new items, and the old ones are removed before the new ones are set up.
    ''' </summary>
    Private Sub PerformOnCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' re-install RingSet and DrillPath for newly added rings
        If e.Action <> NotifyCollectionChangedAction.Move Then
            If e.OldItems IsNot Nothing Then
                For Each delitem In e.OldItems
                    Dim delring As RingEntity = DirectCast(delitem, RingEntity)
                    If Scenario IsNot Nothing AndAlso Scenario.Project IsNot Nothing Then
                        Scenario.Project.CADEntities.Remove(delring)
                    End If
                    ' Clearing the selection through the property rather than the field lets
                    ' SelectedRing's setter run for the removed ring.
                    If delring Is _selectedRing Then
                        SelectedRing = Nothing
                    End If
                Next
            End If

            If e.NewItems IsNot Nothing Then
                For Each item In e.NewItems
                    ' A default CancellationToken is passed, so this setup cannot be cancelled.
                    SetupNewRing(DirectCast(item, RingEntity), Nothing)
                Next
            End If
            GeometryChanged()
        End If
        OnPropertyChanged(My.Resources.UI_Strings.str_Structure_Changed)
    End Sub

    ''' <summary>
    ''' Each outer pass moves ring i in front of the first earlier ring whose ReferenceLineParameter
    ''' is larger; for parameters 1, 3, 2 the pass at i = 2 moves the last ring to index 1, giving
    ''' 1, 2, 3. The moves raise Move actions, which PerformOnCollectionChanged does not treat as
    ''' additions or removals.
    ''' </summary>
    Private Sub ResortRingEntitiesTimerHidden(sender As Object, e As EventArgs)
        ' sort all ring entities
        For i = 0 To _ringEntities.Count - 1
            For j As Integer = 0 To i
                If _ringEntities(j).ReferenceLineParameter > RingEntities(i).ReferenceLineParameter Then
                    _ringEntities.Move(i, j)
                End If
            Next
        Next
        _geometryHasChanged = False
        ' The handler detaches itself from Application.Idle, so the sort runs once for each time
        ' it was attached.
        RemoveHandler Application.Idle, AddressOf ResortRingEntitiesTimerHidden
    End Sub

    Private Sub OnChildEntityPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of RingEntity).ElementPropertyChangedEventArgs)
        If IsNothing(e.Element) Then Return
        ' These four properties feed the ring's drilling result, so they trigger auto-redrilling;
        ' only ErrorData also refreshes the set's severity.
        If e.PropertyName = NameOf(RingEntity.ReferencePoint) OrElse
           e.PropertyName = NameOf(RingEntity.Ring) OrElse
           e.PropertyName = NameOf(RingEntity.ErrorData) OrElse
            e.PropertyName = NameOf(RingEntity.DrillingParameters) Then
            ' The ring is redrilled with a default token, ignoring drill fixed pivots and forcing
            ' the slot to be redrilled.
            If autoReDrillingActivated Then AutoReDrill(e.Element, Nothing, True, True)
            If e.PropertyName = NameOf(RingEntity.ErrorData) Then
                'this changes the Severity of the ring
                UpdateSeverity()
            End If
        ElseIf e.PropertyName = RingEntity.PI_RING_GEOMETRY Then
            ' The set's own geometry state is updated before listeners receive GeometryChange for
            ' the changed ring.
            GeometryChanged()
            RaiseEvent GeometryChange(Me, New RingSetEventArgs(e.Element))
        ElseIf e.PropertyName = RingEntity.PiContainsLockedHoles Then
            OnLockedUpdated()
        End If
    End Sub

    Public Property Scenario As Scenario
        Get
            Return _scenario
        End Get
        Set(ByVal newvalue As Scenario)
            ' Assigning the same scenario again raises no PropertyChanged; the cached generator
            ' and modules are not reset here and are checked against the meshes when they are next
            ' read.
            If _scenario Is newvalue Then Return
            _scenario = newvalue
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(NameOf(Scenario)))
        End Set
    End Property

    Public ReadOnly Property RingEntities As ObservableCollectionWithElementPropertyChanged(Of RingEntity)
        Get
            Return _ringEntities
        End Get
    End Property

    Public ReadOnly Property BinaryReports As ObservableCollection(Of BinaryReport) Implements UIInterfaces.IBinaryReportsCollection.BinaryReports
        Get
            Return _binaryReports
        End Get
    End Property

    ''' <summary>
    ''' The cached generator is returned only if MeshesValid accepts the project's current void,
    ''' contact and stope meshes; otherwise a new one is built. Without a scenario project the
    ''' cached value is returned unchanged, which may be Nothing.
    ''' </summary>
    Public ReadOnly Property RingGenerator As RingGenerator
        Get
            If Scenario?.Project IsNot Nothing Then
                Dim voidMeshes As IEnumerable(Of AegisMesh) = Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void)

                Dim stopemeshes As IEnumerable(Of AegisMesh)
                If _stopeOutline Is Nothing Then
                    ' The stope outline is passed as an empty or single-element array, so the
                    ' generator always receives a non-null sequence.
                    stopemeshes = New AegisMesh() {}
                Else
                    stopemeshes = New AegisMesh() {_stopeOutline}
                End If

                If _ringGenerator IsNot Nothing Then
                    If _ringGenerator.MeshesValid(voidMeshes, Scenario.Project.GetAllContactMeshes, stopemeshes) Then Return _ringGenerator
                End If

                Me.CreateRingGenerator(voidMeshes, Scenario.Project.GetAllContactMeshes)
            End If
            Return _ringGenerator
        End Get
    End Property

    Public ReadOnly Property SlotModule As SlotModule
        Get
            ' Reading DrillPlacementModule and RingGenerator here runs their own mesh checks, and
            ' the slot module is rebuilt whenever either of them returns a different instance, so
            ' the three stay in step.
            If _slotModule Is Nothing OrElse _slotModule.DrillPlacementModule IsNot Me.DrillPlacementModule OrElse _slotModule.RingGenerator IsNot Me.RingGenerator Then
                _slotModule = New SlotModule(Me.DrillPlacementModule, Me.RingGenerator, _referenceLine)
            End If
            Return _slotModule
        End Get
    End Property

    Public Sub CreateRingGenerator(ByVal voidMeshes As IEnumerable(Of AegisMesh), ByVal contactMeshes As IEnumerable(Of AegisMesh))
        ' The stope limit flag is copied from the layout parameters only when they are set;
        ' otherwise the new generator keeps its own default.
        _ringGenerator = UUBase.RingGeneration.RingGenerator.Create(voidMeshes, If(_stopeOutline Is Nothing, New AegisMesh() {}, New AegisMesh() {_stopeOutline}), contactMeshes, _drillRig)
        If _stopeLayoutParameters IsNot Nothing Then _ringGenerator.StopDrillingIfOutsideStopeLimit = _stopeLayoutParameters.StopDrillingIfOutsideStopeLimit
    End Sub

    Public Sub CreateDrillPlacementModule(voidMeshes As IEnumerable(Of AegisMesh))
        _drillPlacementModule = New DrillPlacementModule(_drillRig, voidMeshes)
    End Sub
    Public ReadOnly Property DrillPlacementModule As DrillPlacementModule
        Get
            ' Without a scenario project no check or rebuild happens, and the cached module,
            ' possibly Nothing, is returned.
            If Scenario IsNot Nothing AndAlso Scenario.Project IsNot Nothing Then
                Dim voidMeshes As IEnumerable(Of AegisMesh) = Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void)
                If _drillPlacementModule Is Nothing OrElse Not _drillPlacementModule.VoidMeshesValid(voidMeshes) Then
                    CreateDrillPlacementModule(voidMeshes)
                End If
            End If
            Return _drillPlacementModule
        End Get
    End Property

    ''' <summary>
    ''' Links the ring to this set, fills each missing parameter set with a Clone of the set's
    ''' default, drills the ring if it has no geometry yet, names it, and registers it with the
    ''' project's CAD entities.
    ''' </summary>
    Public Sub SetupNewRing(ByVal newbie As RingEntity, cancellationToken As CancellationToken)
        If newbie Is Nothing Then Exit Sub

        newbie.RingSet = Me
        If newbie.DrillingParameters Is Nothing AndAlso _drillingParameters IsNot Nothing Then
            newbie.DrillingParameters = _drillingParameters.Clone
        End If

        If newbie.LoadingParameters Is Nothing AndAlso _loadingParameters IsNot Nothing Then
            newbie.LoadingParameters = _loadingParameters.Clone
        End If

        If newbie.PrimingParameters Is Nothing AndAlso _primingParameters IsNot Nothing Then
            newbie.PrimingParameters = _primingParameters.Clone
        End If

        ' Redrilling happens before naming because the naming convention reads ReferencePoint;
        ' drill fixed pivots are ignored and the slot is not force-redrilled.
        If newbie.Ring Is Nothing Then ReDrill(newbie, cancellationToken, True, False)

        ' Naming runs after the redrill and uses the ReferencePoint at that point. An existing Id
        ' is never replaced, and the name is one the set doesn't hold yet.
        If String.IsNullOrEmpty(newbie.Id) AndAlso _ringNamingConvention IsNot Nothing Then
            newbie.Id = _ringNamingConvention.GetUniqueNextName(newbie.ReferencePoint, RingEntities.Select(Function(r) r.Id))
        End If

        If Scenario IsNot Nothing AndAlso Scenario.Project IsNot Nothing Then
            Scenario.Project.CADEntities.Add(newbie)
        End If

        ' Visibility and severity are updated only when a ring exists, so a failed or cancelled
        ' drill leaves these untouched.
        If newbie.Ring IsNot Nothing Then
            newbie.Visible = Visible
            UpdateSeverity()
        End If
    End Sub

    ''' <summary>
    ''' Drills with the set's own drill rig, then copies any slot error text into the ring's
    ''' ErrorData as a DrillingException; the Nothing checks follow the call because the inner
    ''' overload already returns early on a Nothing ring.
    ''' </summary>
    Public Sub ReDrillAroundSlot(ringEntity As RingEntity, cancellationToken As CancellationToken)
        ReDrillAroundSlot(ringEntity, _drillRig, cancellationToken)
        If ringEntity Is Nothing OrElse ringEntity.Ring Is Nothing OrElse ringEntity.Ring.Slot Is Nothing Then Return
        If Not String.IsNullOrEmpty(ringEntity.Ring.Slot.ErrorData) Then
            ringEntity.ErrorData = New DrillingException(ringEntity.Ring.Slot.ErrorData)
        End If
    End Sub

    ''' <summary>
    ''' This method redrills a ring around its slot.
    ''' If the ring uses drill fixed pivots, the ring is redrilled with a ring generator created for a copy of the drill
    ''' that uses the fixed pivots of the ring.
    ''' Otherwise the ring generator of the ring set is used, unless a new one is created for the drill.
    ''' If the pivoting region of the ring is not manual, it is set up with the drill placement module.
    ''' </summary>
    ''' <param name="ring_to_redrill">ring entity</param>
    ''' <param name="current_drill">drill rig used to redrill the ring</param>
    Public Sub ReDrillAroundSlot(ByVal ring_to_redrill As RingEntity, ByVal current_drill As UUBase.Common.Core.DrillRig, ByVal cancellation_token As CancellationToken)

        ' Reading RingGenerator first may rebuild the cached generator, and that result is the
        ' default when no branch below replaces it.
        Dim generator As UUBase.RingGeneration.RingGenerator = Me.RingGenerator
        If Me.DrillPlacementModule Is Nothing Then Exit Sub
        If current_drill Is Nothing OrElse ring_to_redrill Is Nothing Then Exit Sub

        ' Three cases: the ring has its own fixed pivots; the ring does not and the drill does not
        ' use fixed pivots, or the generator is already RingGeneratorFixedPivots2; or the drill
        ' uses fixed pivots while the ring does not.
        If IsRingUsingDrillFixedPivots(ring_to_redrill) OrElse Not IsDrillUsingFixedPivots(current_drill) OrElse TypeOf generator Is RingGeneratorFixedPivots2 Then

            If IsRingUsingDrillFixedPivots(ring_to_redrill) Then

                'When the ring has drill fixed pivots, use a ring generator using drill fixed pivots to position the ring
                'Since the ring uses drill fixed pivots, the generated ring will use the ring fixed pivots

                current_drill = current_drill.Clone()
                ' The pivot assignments go to the object Clone returned, not to the drill the
                ' caller passed in.
                current_drill.FixedPivots = ring_to_redrill.Ring.FixedPivots
                current_drill.UseFixedPivots = ring_to_redrill.Ring.UseFixedPivots
                ' A new generator is built only if the cached one is not RingGeneratorFixedPivots2
                ' and a project exists to supply meshes.
                If Not (TypeOf generator Is RingGeneratorFixedPivots2 OrElse Me.Scenario Is Nothing OrElse Me.Scenario.Project Is Nothing) Then
                    Dim voidMeshes As IEnumerable(Of AegisMesh) = Me.Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void)
                    Dim contactmeshes As IEnumerable(Of AegisMesh) = Me.Scenario.Project.GetAllContactMeshes
                    Dim stopemeshes As IEnumerable(Of AegisMesh)
                    If Me._stopeOutline Is Nothing Then
                        stopemeshes = New AegisMesh() {}
                    Else
                        stopemeshes = New AegisMesh() {Me._stopeOutline}
                    End If
                    generator = UUBase.RingGeneration.RingGenerator.Create(voidMeshes, stopemeshes, contactmeshes, current_drill)
                End If

            ElseIf Not (current_drill.UseFixedPivots AndAlso IsRingUsingDrillFixedPivots(ring_to_redrill)) AndAlso
                   Not (TypeOf generator Is RingGeneratorConstantElevation OrElse Me.Scenario Is Nothing OrElse Me.Scenario.Project Is Nothing) Then

                ' In this branch the ring has no fixed pivots, so a generator for current_drill is
                ' built unless the cached one is RingGeneratorConstantElevation or there is no
                ' project.
                Dim voidMeshes = Me.Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void)
                Dim contactmeshes As IEnumerable(Of AegisMesh) = Me.Scenario.Project.GetAllContactMeshes
                Dim stopemeshes As IEnumerable(Of AegisMesh)
                If Me._stopeOutline Is Nothing Then
                    stopemeshes = New AegisMesh() {}
                Else
                    stopemeshes = New AegisMesh() {Me._stopeOutline}
                End If
                generator = UUBase.RingGeneration.RingGenerator.Create(voidMeshes, stopemeshes, contactmeshes, current_drill)

            End If

        ElseIf Me.Scenario IsNot Nothing AndAlso Me.Scenario.Project IsNot Nothing Then

            'The drill uses fixed pivots while the ring does not: use a ring generator created with the drill

            Dim voidMeshes As IEnumerable(Of AegisMesh) = Me.Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void)
            ' The generator is built for current_drill, so the ring is positioned by the drill's
            ' fixed pivots.
            Dim contactmeshes As IEnumerable(Of AegisMesh) = Me.Scenario.Project.GetAllContactMeshes
            Dim stopemeshes As IEnumerable(Of AegisMesh)
            If Me._stopeOutline Is Nothing Then
                stopemeshes = New AegisMesh() {}
            Else
                stopemeshes = New AegisMesh() {Me._stopeOutline}
            End If
            generator = UUBase.RingGeneration.RingGenerator.Create(voidMeshes, stopemeshes, contactmeshes, current_drill)

        End If

        ' A manual pivoting region is kept as set; otherwise it is recomputed from the ring's
        ' plane, reference point and azimuth and the drill's wall offsets, which requires non-null
        ' DrillingParameters.
        If Not ring_to_redrill.PivotingRegionIsManual Then
            Dim r = Me.DrillPlacementModule.SetupDrill(ring_to_redrill.getPlane, current_drill.LeftWallOffset, current_drill.RightWallOffset, ring_to_redrill.ReferencePoint, ring_to_redrill.Azimuth, current_drill, ring_to_redrill.DrillingParameters.IsDrillRegionAlignedReferencePoint)
            ring_to_redrill.PivotingRegion = r
        End If

        ' Hands the chosen drill and generator to the overload that performs the drilling.
        ReDrillAroundSlot(ring_to_redrill, current_drill, generator, cancellation_token)

    End Sub

    Private Function IsDrillUsingFixedPivots(current_drill As UUBase.Common.Core.DrillRig) As Boolean
        ' Fixed pivots count only when the flag is set and the list holds at least one pivot;
        ' UseFixedPivots set with an empty list gives False.
        Return (current_drill.UseFixedPivots AndAlso current_drill.FixedPivots IsNot Nothing AndAlso current_drill.FixedPivots.Count > 0)
    End Function

    Private Function IsRingUsingDrillFixedPivots(ring_to_redrill As Aegis.RingEntity) As Boolean
        ' Same rule as for the drill, applied to the ring's current Ring, so a ring without
        ' geometry gives False.
        If ring_to_redrill.Ring IsNot Nothing AndAlso ring_to_redrill.Ring.UseFixedPivots AndAlso
            ring_to_redrill.Ring.FixedPivots IsNot Nothing AndAlso ring_to_redrill.Ring.FixedPivots.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    Public Sub AutoReDrill(ringEntity As RingEntity, cancellationToken As CancellationToken, Optional ignore_drill_fixed_pivots As Boolean = True, Optional forceSlotReDrill As Boolean = True)
        Dim project = If(Scenario Is Nothing, Nothing, Scenario.Project)
        ' Without a scenario project the ring is always redrilled; with one, the AutoReDrillRings
        ' setting chooses between a full redrill and RingsetActions.AlignRing.
        If (project Is Nothing OrElse project.DisplaySettings.AutomaticBehaviorSettings.AutoReDrillRings) Then
            ReDrill(ringEntity, cancellationToken, ignore_drill_fixed_pivots, forceSlotReDrill)
        Else
            RingsetActions.AlignRing(Me, ringEntity)
        End If
    End Sub

End Class
