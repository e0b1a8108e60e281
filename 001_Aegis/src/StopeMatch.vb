' Pairs a surveyed RingSet with a planned RingSet and raises PropertyChanged whenever either
' reference is replaced, so bound listeners can react to the new pairing.
Imports System.ComponentModel

Public Class StopeMatch
    Implements INotifyPropertyChanged
    Private m_SurveyedRingSet As RingSet
    Private m_PlannedRingSet As RingSet

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) _
        Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' These constants, not the property names, are the names the events carry, so listeners should
    ''' compare against them.
    ''' </summary>
    Public Const SURVEYEDRINGSET_PROPERTY_IDENTIFIER As String = "Surveyedringset"
    Public Const PLANNEDRINGSET_PROPERTY_IDENTIFIER As String = "Plannedringset"

    Public Property SurveyedRingSet As RingSet
        Get
            Return m_SurveyedRingSet
        End Get
        Set(value As RingSet)
            ' Reference comparison: assigning the same instance, or Nothing when already Nothing,
            ' raises no event, and changes inside a RingSet are not reported.
            If m_SurveyedRingSet Is value Then
                Return
            End If

            m_SurveyedRingSet = value

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(SURVEYEDRINGSET_PROPERTY_IDENTIFIER))
        End Set
    End Property

    Public Property PlannedRingSet As RingSet
        Get
            Return m_PlannedRingSet
        End Get
        Set(value As RingSet)
            If m_PlannedRingSet Is value Then
                Return
            End If

            m_PlannedRingSet = value

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PLANNEDRINGSET_PROPERTY_IDENTIFIER))
        End Set
    End Property
End Class
