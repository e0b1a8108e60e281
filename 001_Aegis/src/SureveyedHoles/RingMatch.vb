Imports UUBase.Common
Imports UUBase.Common.BindingList
Imports UUBase.Common.Core

Namespace SureveyedHoles
''' <summary>
''' A surveyed ring matched with the planned ring it was drilled for, beside HoleMatch for their
''' holes. Either side may be Nothing (not matched yet); IncludeRing says whether the pair is taken
''' into the import.
''' </summary>
Public Class RingMatch : Implements INotifyPropertyChangedNotification

    ''' <summary>
    ''' Raised after a ring or the include flag has changed. The ring setters raise it twice, once
    ''' for the ring and once for its ID.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChangedNotification.PropertyChanged

    ''' <summary>
    ''' Raised before any change with cancellable args. If a handler sets Cancel, the field keeps
    ''' its value and no PropertyChanged follows.
    ''' </summary>
    Public Event PropertyChanging As INotifyPropertyChangedNotification.PropertyChangingEventHandler Implements INotifyPropertyChangedNotification.PropertyChanging

    ''' <summary>
    ''' Fields are assigned directly, so creating a row raises no events. IncludeRing starts True
    ''' even when one or both rings are Nothing.
    ''' </summary>
    Public Sub New(surveyedRing As RingEntity, plannedRing As RingEntity)
        m_surveyedRing = surveyedRing
        m_plannedRing = plannedRing
    End Sub

    Public Const SURVEYED_RING_PROPERTY_IDENTIFIER As String = "SurveyedRing"
    Private m_surveyedRing As RingEntity

    Public Property SurveyedRing As RingEntity
        Get
            Return m_surveyedRing
        End Get
        Set(value As RingEntity)
            ' Compares by reference, so assigning the same entity raises nothing, while a
            ' different object with the same Id still counts as a change.
            If m_surveyedRing Is value Then Return
            Dim args As New CancelPropertyNotificationEventArgs(SURVEYED_RING_PROPERTY_IDENTIFIER, m_surveyedRing, value)
            RaiseEvent PropertyChanging(Me, args)
            If args.Cancel Then Return
            ' Saved before the assignment so the change event can report both the old and the new
            ' ring.
            Dim oldRing As RingEntity = m_surveyedRing
            m_surveyedRing = value
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(SURVEYED_RING_PROPERTY_IDENTIFIER, oldRing, m_surveyedRing, Nothing))
            ' Name-only notice, because SurveyedRingID has no setter and changes only through this
            ' property. Bindings on the ID re-read it here.
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(SURVEYED_RING_ID_PROPERTY_IDENTIFIER))
        End Set
    End Property

    Public Const PLANNED_RING_PROPERTY_IDENTIFIER As String = "PlannedRing"
    Private m_plannedRing As RingEntity

    Public Property PlannedRing As RingEntity
        Get
            Return m_plannedRing
        End Get
        Set(value As RingEntity)
            If m_plannedRing Is value Then Return
            Dim args As New CancelPropertyNotificationEventArgs(PLANNED_RING_PROPERTY_IDENTIFIER, m_plannedRing, value)
            RaiseEvent PropertyChanging(Me, args)
            If args.Cancel Then Return
            Dim oldRing As RingEntity = m_plannedRing
            m_plannedRing = value
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(PLANNED_RING_PROPERTY_IDENTIFIER, oldRing, m_plannedRing, Nothing))
            ' Name-only notice, because PlannedRingID is derived from PlannedRing and has no
            ' setter. Bindings on the ID re-read it here.
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(PLANNED_RING_ID_PROPERTY_IDENTIFIER))
        End Set
    End Property

    Public Const SURVEYED_RING_ID_PROPERTY_IDENTIFIER As String = "SurveyedRingID"
    Public ReadOnly Property SurveyedRingID As String
        Get
            ' A row with no surveyed ring yields an empty ID rather than failing on Nothing.
            Return If(m_surveyedRing Is Nothing, String.Empty, m_surveyedRing.Id)
        End Get
    End Property

    Public Const PLANNED_RING_ID_PROPERTY_IDENTIFIER As String = "PlannedRingID"
    Public ReadOnly Property PlannedRingID As String
        Get
            ' A row with no planned ring yields an empty ID rather than failing on Nothing.
            Return If(m_plannedRing Is Nothing, String.Empty, m_plannedRing.Id)
        End Get
    End Property

    Public Const INCLUDE_RING_PROPERTY_IDENTIFIER As String = "IncludeRing"
    Private m_includeRing As Boolean = True

    ''' <summary>Whether the pair is imported; every match starts included.</summary>
    Public Property IncludeRing As Boolean
        Get
            Return m_includeRing
        End Get
        Set(value As Boolean)
            If m_includeRing = value Then Return
            Dim args As New CancelPropertyNotificationEventArgs(INCLUDE_RING_PROPERTY_IDENTIFIER, m_includeRing, value)
            RaiseEvent PropertyChanging(Me, args)
            If args.Cancel Then Return
            m_includeRing = value
            ' The old value is rebuilt as Not value, which is correct because the early return
            ' ensures the flag really flipped. For example, setting False on an included row
            ' reports True to False.
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs(INCLUDE_RING_PROPERTY_IDENTIFIER, Not value, value, Nothing))
        End Set
    End Property

End Class
End Namespace
