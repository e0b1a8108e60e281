' Connects a scenario's blast timing data to its users. It relays property changes of holes,
' charges and priming points in the active ring set as its own events, keeps the hole and
' priming-point selections in step, and turns delay edits into undoable commands. Setting
' ActiveRingSet moves the PropertyChanged subscriptions from the old ring set's tree to the new
' one. Delay edits build a priming-point-to-value dictionary, run it as a command through
' ExecuteAction, and raise one summary PrimingPointPropertyChanged in place of the per-point
' events, which m_UpdatingDelaysFromEvent mutes. The inherited SuspendRaisingEvents silences every
' relay while batch changes run.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports Aegis.Revertible.Priming_Point_Operations
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures

Namespace Timing
    Public Class TimingManagerInteractionObject
        Inherits UndoRedoInteractionObject

        Public Event ActiveRingSetChanged(sender As Object)
        Public Event SelectedHolesChanged(sender As Object)
        Public Event SelectedPrimingPointsChanged(sender As Object)
        Public Event HolePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Public Event ChargePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ''' <summary>
        ''' The sender is the priming point for single edits, but it is this object (property name
        ''' Delay) after a delay command, undo or redo, so handlers cannot assume the sender is a
        ''' PrimingPoint.
        ''' </summary>
        Public Event PrimingPointPropertyChanged(sender As Object, e As PropertyChangedEventArgs)

        ''' <summary>
        ''' True only while a delay command, undo or redo runs; OnPrimingPointPropertyChanged checks
        ''' it so the many per-point changes collapse into the one event raised afterwards.
        ''' </summary>
        Private m_UpdatingDelaysFromEvent As Boolean

        Private ReadOnly m_Scenario As Scenario


        Private m_ActiveRingSet As RingSet

        ''' <summary>The timing of the scenario's blasts, starting on its active ring set.</summary>
        Public Sub New(scenario As Scenario)
            ' scenario may be Nothing, in which case ActiveProject and ActiveRingSet are Nothing
            ' too.
            m_Scenario = scenario
            ' Going through the property setter subscribes to the ring set's elements and raises
            ' ActiveRingSetChanged unless events are suspended.
            ActiveRingSet = scenario?.ActiveRingSet
        End Sub

        ReadOnly Property ActiveProject As Project
            Get
                Return m_Scenario?.Project
            End Get
        End Property
        ReadOnly Property ActiveScenario As Scenario
            Get
                Return m_Scenario
            End Get
        End Property

        Property ActiveRingSet As RingSet
            Get
                Return m_ActiveRingSet
            End Get
            Set(value As RingSet)
                ' Assigning the same instance again is ignored, so its elements are never
                ' subscribed twice.
                If m_ActiveRingSet Is value Then Exit Property
                ' Must run before the field is replaced, because UnsubsribeRingSet walks
                ' m_ActiveRingSet; reversing the order would leave handlers attached to the old
                ' ring set's elements.
                UnsubsribeRingSet()
                m_ActiveRingSet = value
                SubsribeRingSet()
                ' When suspended, the ring set still switches and subscriptions still move; only
                ' the notification is skipped.
                If SuspendRaisingEvents Then Exit Property
                RaiseEvent ActiveRingSetChanged(Me)
            End Set
        End Property

        Private m_SelectedHoles As ObservableCollectionWithElementPropertyChanged(Of Hole)
        ''' <summary>
        ''' The handler takes no parameters and serves as a NotifyCollectionChangedEventHandler
        ''' through relaxed delegate conversion; the same delegate is reused for AddHandler and
        ''' RemoveHandler.
        ''' </summary>
        Private ReadOnly m_SelectedHolesCollectionChangedHandler As NotifyCollectionChangedEventHandler = AddressOf OnSelectedHolesCollectionChanged
        Property SelectedHoles As ObservableCollectionWithElementPropertyChanged(Of Hole)
            Get
                ' A collection created here gets no CollectionChanged handler; only one assigned
                ' through the setter relays its changes as SelectedHolesChanged.
                If m_SelectedHoles Is Nothing Then m_SelectedHoles = New ObservableCollectionWithElementPropertyChanged(Of Hole)
                Return m_SelectedHoles
            End Get
            Set(value As ObservableCollectionWithElementPropertyChanged(Of Hole))
                If value Is m_SelectedHoles Then Exit Property
                If m_SelectedHoles IsNot Nothing Then RemoveHandler DirectCast(m_SelectedHoles, ObservableCollection(Of Hole)).CollectionChanged, m_SelectedHolesCollectionChangedHandler
                m_SelectedHoles = value
                ' Replacing the holes also replaces the priming-point selection with the points
                ' GetPrimingPoints returns for them. value is dereferenced here and below, so it
                ' must not be Nothing.
                SelectedPrimingPoints = New ObservableCollectionWithElementPropertyChanged(Of PrimingPoint)(m_SelectedHoles.GetPrimingPoints)
                AddHandler DirectCast(m_SelectedHoles, ObservableCollection(Of Hole)).CollectionChanged, m_SelectedHolesCollectionChangedHandler
                If SuspendRaisingEvents Then Exit Property
                RaiseEvent SelectedHolesChanged(Me)
            End Set
        End Property

        Private m_SelectedPrimingPoints As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint)
        Private ReadOnly m_SelectedPrimingPointsCollectionChangedHandler As NotifyCollectionChangedEventHandler = AddressOf OnSelectedPrimingPointsCollectionChanged
        Property SelectedPrimingPoints As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint)
            Get
                If m_SelectedPrimingPoints Is Nothing Then m_SelectedPrimingPoints = New ObservableCollectionWithElementPropertyChanged(Of PrimingPoint)
                Return m_SelectedPrimingPoints
            End Get
            Set(value As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint))
                If value Is m_SelectedPrimingPoints Then Exit Property
                If m_SelectedPrimingPoints IsNot Nothing Then RemoveHandler DirectCast(m_SelectedPrimingPoints, ObservableCollection(Of PrimingPoint)).CollectionChanged, m_SelectedPrimingPointsCollectionChangedHandler
                m_SelectedPrimingPoints = value
                AddHandler DirectCast(m_SelectedPrimingPoints, ObservableCollection(Of PrimingPoint)).CollectionChanged, m_SelectedPrimingPointsCollectionChangedHandler
                If SuspendRaisingEvents Then Exit Property
                RaiseEvent SelectedPrimingPointsChanged(Me)
            End Set
        End Property

        ''' <summary>
        ''' Walks ring entities, rings, holes, charges and priming points, skipping Nothing at each
        ''' level. It must visit the same tree as SubsribeRingSet for every handler to be detached.
        ''' </summary>
        Private Sub UnsubsribeRingSet()
            If m_ActiveRingSet Is Nothing Then Exit Sub
            For Each RE In m_ActiveRingSet.RingEntities
                If RE Is Nothing OrElse RE.Ring Is Nothing Then Continue For
                For Each h In RE.Ring.Holes
                    If h Is Nothing Then Continue For
                    RemoveHandler h.PropertyChanged, AddressOf OnHolePropertyChanged
                    For Each c In h.Charges
                        If c Is Nothing Then Continue For
                        RemoveHandler c.PropertyChanged, AddressOf OnChargePropertyChanged
                        For Each pp In c.primingPoints
                            If pp Is Nothing Then Continue For
                            RemoveHandler pp.PropertyChanged, AddressOf OnPrimingPointPropertyChanged
                        Next
                    Next
                Next
            Next
        End Sub
        ''' <summary>
        ''' Calling this twice for one ring set would attach duplicate handlers; the setter's
        ''' identity check and the preceding unsubscribe prevent that.
        ''' </summary>
        Private Sub SubsribeRingSet()
            If m_ActiveRingSet Is Nothing Then Exit Sub
            For Each RE In m_ActiveRingSet.RingEntities
                If RE Is Nothing OrElse RE.Ring Is Nothing Then Continue For
                For Each h In RE.Ring.Holes
                    If h Is Nothing Then Continue For
                    AddHandler h.PropertyChanged, AddressOf OnHolePropertyChanged
                    For Each c In h.Charges
                        If c Is Nothing Then Continue For
                        AddHandler c.PropertyChanged, AddressOf OnChargePropertyChanged
                        For Each pp In c.primingPoints
                            If pp Is Nothing Then Continue For
                            AddHandler pp.PropertyChanged, AddressOf OnPrimingPointPropertyChanged
                        Next
                    Next
                Next
            Next
        End Sub

        Private Sub OnHolePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If SuspendRaisingEvents Then Exit Sub
            RaiseEvent HolePropertyChanged(sender, e)
        End Sub
        Private Sub OnChargePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If SuspendRaisingEvents Then Exit Sub
            RaiseEvent ChargePropertyChanged(sender, e)
        End Sub
        Private Sub OnPrimingPointPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            ' Also muted during delay updates, so a command touching fifty points yields one event
            ' instead of fifty-one.
            If SuspendRaisingEvents OrElse m_UpdatingDelaysFromEvent Then Exit Sub
            RaiseEvent PrimingPointPropertyChanged(sender, e)
        End Sub

        ''' <summary>
        ''' Writes Double.NaN as the delay of every selected priming point, as one undoable command.
        ''' </summary>
        Sub ClearSelectedDelays()
            ExecuteUpdateDelaysCommand(UpdatePrimingPointDelaysCommand.GetDictionary(SelectedPrimingPoints, Double.NaN))
        End Sub
        Sub UpdateDelays(primingPoints As IEnumerable(Of PrimingPoint), time As Double)
            ExecuteUpdateDelaysCommand(UpdatePrimingPointDelaysCommand.GetDictionary(primingPoints, time))
        End Sub
        Sub UpdateDelays(newDelays As Dictionary(Of PrimingPoint, Double))
            ExecuteUpdateDelaysCommand(newDelays)
        End Sub
        ''' <summary>
        ''' The number travels as a Double through the same GetDictionary helper but is executed by
        ''' the delay-numbers command.
        ''' </summary>
        Sub UpdateDelayNumbers(primingPoints As IEnumerable(Of PrimingPoint), number As Double)
            ExecuteUpdateNumberCommand(UpdatePrimingPointDelaysCommand.GetDictionary(primingPoints, number))
        End Sub
        Sub UpdateDelayNumbers(newDelayNumbers As Dictionary(Of PrimingPoint, Double))
            ExecuteUpdateNumberCommand(newDelays:=newDelayNumbers)
        End Sub

        Sub UpdateSelectedDelays(time As Double)
            ExecuteUpdateDelaysCommand(UpdatePrimingPointDelaysCommand.GetDictionary(SelectedPrimingPoints, time))
        End Sub
        Sub UpdateSelectedDelayNumbers(number As Double)
            ExecuteUpdateNumberCommand(UpdatePrimingPointDelaysCommand.GetDictionary(SelectedPrimingPoints, number))
        End Sub

        ''' <summary>
        ''' Makes the selection equal to primingPoints, ignoring order. For example, selected {A,B}
        ''' and given {B,C} adds C, removes A, then updates the holes to match. It returns early
        ''' when both hold the same points. While it runs, the individual additions and removals
        ''' raise no selection events.
        ''' </summary>
        Sub UpdateSelectedPrimingPoints(primingPoints As List(Of PrimingPoint))
            If SelectedPrimingPoints.Count = primingPoints.Count AndAlso
                Not SelectedPrimingPoints.Any(Function(pp) Not primingPoints.Contains(pp)) AndAlso
                Not primingPoints.Any(Function(pp) Not SelectedPrimingPoints.Contains(pp)) Then Exit Sub
            SuspendRaisingEvents = True
            ' The lazy query is materialised with ToList before AddRange, so it is not enumerated
            ' while the collection it checks is being changed.
            Dim newSelected = primingPoints.Where(Function(pp) Not SelectedPrimingPoints.Contains(pp))
            If newSelected.Any Then
                SelectedPrimingPoints.AddRange(newSelected.ToList)
            End If
            ' This query enumerates SelectedPrimingPoints itself, so ToList is required before
            ' RemoveObjects modifies that collection.
            Dim deselected = SelectedPrimingPoints.Where(Function(pp) Not primingPoints.Contains(pp))
            If deselected.Any Then
                SelectedPrimingPoints.RemoveObjects(deselected.ToList)
            End If

            ' Distinct adds a hole once even when several newly selected points sit in it. Each
            ' point's Charge and Hole must be set.
            Dim newHoles = primingPoints.Where(Function(pp) Not SelectedHoles.Contains(pp.Charge.Hole)).Select(Function(pp) pp.Charge.Hole).Distinct
            If newHoles.Any Then
                SelectedHoles.AddRange(newHoles.ToList)
            End If
            ' Holes the helper reports as holding none of the given points are dropped, leaving
            ' only holes that still have a selected point.
            Dim deselectedHoles = SelectedHoles.GetHolesThatDontHavePrimingPoints(primingPoints)
            If deselectedHoles.Any Then
                SelectedHoles.RemoveObjects(deselectedHoles.ToList)
            End If

            SuspendRaisingEvents = False

        End Sub

        ''' <summary>
        ''' Nothing means no change and no event. If the command reports execution error codes,
        ''' nothing is executed and no event is raised. Otherwise the per-point events are muted
        ''' during execution and one Delay notification follows.
        ''' </summary>
        Private Sub ExecuteUpdateDelaysCommand(newDelays As Dictionary(Of PrimingPoint, Double))
            If newDelays Is Nothing Then Exit Sub
            m_UpdatingDelaysFromEvent = True
            Dim cmd = New UpdatePrimingPointDelaysCommand(newDelays)
            If cmd.GetExecutionErrorCodes.Any Then
                ' The flag is reset on this early exit too; left set, it would silence every later
                ' priming-point relay.
                m_UpdatingDelaysFromEvent = False
                Exit Sub
            End If
            ExecuteAction(cmd, True)
            m_UpdatingDelaysFromEvent = False
            RaiseEvent PrimingPointPropertyChanged(Me, New PropertyChangedEventArgs(NameOf(PrimingPoint.Delay)))
        End Sub
        ''' <summary>
        ''' Same flow as ExecuteUpdateDelaysCommand, using the delay-numbers command; the summary
        ''' event still names the Delay property.
        ''' </summary>
        Private Sub ExecuteUpdateNumberCommand(newDelays As Dictionary(Of PrimingPoint, Double))
            If newDelays Is Nothing Then Exit Sub
            m_UpdatingDelaysFromEvent = True
            Dim cmd = New UpdatePrimingPointDelayNumbersCommand(newDelays)
            If cmd.GetExecutionErrorCodes.Any Then
                m_UpdatingDelaysFromEvent = False
                Exit Sub
            End If
            ExecuteAction(cmd, True)
            m_UpdatingDelaysFromEvent = False
            RaiseEvent PrimingPointPropertyChanged(Me, New PropertyChangedEventArgs(NameOf(PrimingPoint.Delay)))
        End Sub

        ''' <summary>
        ''' Any redone command, whether a delay command or not, ends with the same Delay
        ''' notification, with its own per-point events muted while it runs.
        ''' </summary>
        Protected Overrides Sub RedoAction(action As AbstractUndoableCommand)
            m_UpdatingDelaysFromEvent = True
            MyBase.RedoAction(action)
            m_UpdatingDelaysFromEvent = False
            RaiseEvent PrimingPointPropertyChanged(Me, New PropertyChangedEventArgs(NameOf(PrimingPoint.Delay)))
        End Sub
        ''' <summary>
        ''' Mirrors RedoAction: undoing any command mutes per-point relays, then raises one Delay
        ''' notification.
        ''' </summary>
        Protected Overrides Sub UndoAction(action As AbstractUndoableCommand)
            m_UpdatingDelaysFromEvent = True
            MyBase.UndoAction(action)
            m_UpdatingDelaysFromEvent = False
            RaiseEvent PrimingPointPropertyChanged(Me, New PropertyChangedEventArgs(NameOf(PrimingPoint.Delay)))
        End Sub


        ''' <summary>
        ''' Raised for every kind of collection change, including add, remove and reset, with no
        ''' detail of what changed.
        ''' </summary>
        Private Sub OnSelectedHolesCollectionChanged()
            If SuspendRaisingEvents Then Exit Sub
            RaiseEvent SelectedHolesChanged(Me)
        End Sub
        ''' <summary>
        ''' Like the hole handler, this reports only that the priming-point selection changed, not
        ''' which items changed.
        ''' </summary>
        Private Sub OnSelectedPrimingPointsCollectionChanged()
            If SuspendRaisingEvents Then Exit Sub
            RaiseEvent SelectedPrimingPointsChanged(Me)
        End Sub
    End Class
End Namespace
