Imports System.ComponentModel
Imports Serilog
Imports calmeZo.Utilities.Logging

Partial Public Class ProjectInteractionObject

    ''' <summary>
    ''' The interaction object of the given global settings: it follows their active project
    ''' (and, down from it, the project's active scenario, ring set, ring, hole, charge and
    ''' priming point) and raises its events for changes in them.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings)
        _globalSettings = globalSettings
        If _globalSettings Is Nothing Then Return
        AddHandler _globalSettings.PropertyChanged, AddressOf GlobalSettings_PropertyChanged
        ActiveProject = _globalSettings.ActiveProject
    End Sub

    Private _globalSettings As GlobalSettings
    Private _activeProject As Project
    Private _activeScenario As Scenario
    Private _activeRingSet As RingSet
    Private _activeRingEntity As RingEntity
    Private _activeRing As UUBase.Common.Core.Ring
    Private _activeHole As UUBase.Common.Core.Hole
    Private _activeSlot As UUBase.Common.Core.Slot
    Private _activeCharge As UUBase.Common.Core.Charge
    Private _activePrimingPoint As UUBase.Common.Core.PrimingPoint

#Region "Properties"
    Public ReadOnly Property IsActiveRingChanging As Boolean
    Public ReadOnly Property IsActiveHoleChanging As Boolean
    Public ReadOnly Property IsActiveStopeChanging As Boolean

    Private Shared _logger As Serilog.ILogger

    Private Shared ReadOnly Property Logger As Serilog.ILogger
        Get
            If _logger Is Nothing Then
                _logger = LogManager.GetLogger(Of ProjectInteractionObject)()
            End If
            Return _logger
        End Get
    End Property
#End Region


#Region "Methods and events"

#Region "Sate Transition Events"

    Public Property EventsToSuppress As SupppresionEventType

    Public Event SuppressEventsUpdated As SuppressEventsUpdatedEventHandler

    Public Sub EventSuppressionEnd(events As SupppresionEventType)
        ' Clears only the bits given in events and leaves the rest. Bits not currently set
        ' stay clear. Example: 0110 with events 0011 gives 0110 And 0101 = 0100.
        EventsToSuppress = EventsToSuppress And (EventsToSuppress Xor events)
        ' Listeners receive the requested flags, not just the bits that actually changed.
        RaiseEvent SuppressEventsUpdated(events)
    End Sub
    Public Sub EventSuppressionBegin(events As SupppresionEventType)
        ' Adding flags that are already set leaves the value unchanged, but the event is still
        ' raised.
        EventsToSuppress = EventsToSuppress Or events
        RaiseEvent SuppressEventsUpdated(events)
    End Sub

    Public Sub EventSupprssionEndAll()
        ' The flags are captured before clearing, so listeners learn which suppressions just
        ' ended.
        Dim delta = Me.EventsToSuppress
        Me.EventsToSuppress = SupppresionEventType.None   'This is must be done as running the move back inside may raise events that trigger a deep change that does not expect the IsInEventSuppresion = True. 
        RaiseEvent SuppressEventsUpdated(delta)

    End Sub

#End Region   'State transition events

#Region "Project Interaction Events"
    Public Event ActiveRingChanging As ActiveRingChangingEventHandler
    Public Event ActiveProjectChanged As ActiveProjectChangedEventHandler
    Public Event ActiveScenarioChanged As ActiveScenarioChangedEventHandler
    Public Event ActiveStopeChanged As ActiveStopeChangedEventHandler
    Public Event ActiveRingChanged As ActiveRingChangedEventHandler
#End Region

#End Region



End Class
