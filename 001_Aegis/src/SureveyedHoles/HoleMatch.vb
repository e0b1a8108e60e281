' Pairs a surveyed drill hole with the planned hole it may correspond to and exposes the pair as a
' bindable row. Each settable property raises a cancellable PropertyChanging before storing and
' PropertyChanged after it. The class listens to its own PropertyChanged: swapping either hole
' recomputes the collar, toe and length differences, the match marker, NeedMatch, the merged
' comment and the breakthrough flag, and editing Comments copies the text back onto a lone hole.
' Read-only properties derive their values from which of the two holes is present. The constructor
' assigns fields directly, so none of that recomputation runs until Update is called or a hole is
' reassigned.
Imports UUBase.Common
Imports UUBase.Common.BindingList
Imports UUBase.Common.Core

Namespace SureveyedHoles
Public Class HoleMatch : Implements INotifyPropertyChangedNotification

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChangedNotification.PropertyChanged

    ''' <summary>
    ''' Raised before a settable property stores its new value; a handler that sets Cancel on the
    ''' arguments leaves the old value in place and suppresses PropertyChanged.
    ''' </summary>
    Public Event PropertyChanging As INotifyPropertyChangedNotification.PropertyChangingEventHandler Implements INotifyPropertyChangedNotification.PropertyChanging

#Region "Locked hole"
    Public Const IS_SURVEYED_LOCKED_PI As String = "IsSurveyedHoleLocked"
    Public Const IS_PLANNED_LOCKED_PI As String = "IsPlannedHoleLocked"

    ''' <summary>
    ''' True only when the surveyed side is present and the planned side is Nothing, so at most one
    ''' of the two locked flags is true and both are false for a full or empty pair.
    ''' </summary>
    Public ReadOnly Property IsSurveyedHoleLocked As Boolean
        Get
            Return m_surveyedHole IsNot Nothing _
                AndAlso m_plannedHole Is Nothing
        End Get
    End Property

    Public ReadOnly Property IsPlannedHoleLocked As Boolean
        Get
            Return m_plannedHole IsNot Nothing _
                AndAlso m_surveyedHole Is Nothing
        End Get
    End Property

#End Region

#Region "Identical ID"
    Public Const COMPARE_IDS_PROPERTY_IDENTIFIER As String = "IdenticalIDs"

    ''' <summary>
    ''' Compares the Id of the two Hole objects themselves, not the Id of their Surveyed or Planned
    ''' lines, and ignores case, so "H12" and "h12" give the localized yes text. Every other case,
    ''' including a one-sided pair or differing Ids, yields an empty string.
    ''' </summary>
    Public ReadOnly Property IdenticalIDs As String
        Get
            If m_surveyedHole IsNot Nothing _
                AndAlso m_plannedHole IsNot Nothing Then

                If String.Compare(m_surveyedHole.Id, m_plannedHole.Id, True) = 0 Then
                    Return My.Resources.UI_Strings.str_Yes
                End If
            ElseIf m_surveyedHole Is Nothing AndAlso m_plannedHole Is Nothing Then
                Return String.Empty
            End If

            Return String.Empty
        End Get
    End Property
#End Region

#Region "SurveyedID"
    Public Const SURVEYED_ID_PROPERTY_IDENTIFIER As String = "SurveyedID"

    ''' <summary>
    ''' Reads the Id of the surveyed line held by the surveyed hole; an empty string covers both a
    ''' missing hole and a hole with no surveyed line.
    ''' </summary>
    Public ReadOnly Property SurveyedID As String
        Get
            If m_surveyedHole IsNot Nothing Then
                If m_surveyedHole.Surveyed IsNot Nothing Then
                    Return m_surveyedHole.Surveyed.Id
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        End Get
    End Property
#End Region

#Region "PlannedID"
    Public Const PLANNED_ID_PROPERTY_IDENTIFIER As String = "PlannedID"

    ''' <summary>
    ''' Same pattern as SurveyedID, but through the planned hole's Planned line.
    ''' </summary>
    Public ReadOnly Property PlannedID As String
        Get
            If m_plannedHole IsNot Nothing Then
                If m_plannedHole.Planned IsNot Nothing Then
                    Return m_plannedHole.Planned.Id
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        End Get
    End Property
#End Region

#Region "Collar Difference"
    Public Const COLLARDIFFERENCE_PROPERTY_IDENTIFIER As String = "CollarDifference"
    ''' <summary>
    ''' Only filled by Update; after construction it stays at 0 until Update runs.
    ''' </summary>
    Private m_CollarDifference As Double

    ''' <summary>
    ''' NaN whenever either side is missing, regardless of the stored field, so a one-sided row
    ''' never shows a stale distance.
    ''' </summary>
    Public ReadOnly Property CollarDifference As Double
        Get
            If m_surveyedHole IsNot Nothing _
                AndAlso m_plannedHole IsNot Nothing Then
                Return m_CollarDifference

            Else
                Return Double.NaN
            End If
        End Get
    End Property

#End Region

#Region "Toe Difference"
    Public Const TOEDIFFERENCE_PROPERTY_IDENTIFIER As String = "ToeDifference"
    ''' <summary>
    ''' Like the collar difference, this stays 0 after construction until Update computes it.
    ''' </summary>
    Private m_ToeDifference As Double

    Public ReadOnly Property ToeDifference As Double
        Get
            If m_surveyedHole IsNot Nothing _
                AndAlso m_plannedHole IsNot Nothing Then
                Return m_ToeDifference
            Else
                Return Double.NaN
            End If
        End Get
    End Property

#End Region

#Region "Length Difference"
    Public Const LENGTHDIFFERENCE_PROPERTY_IDENTIFIER As String = "LengthDifference"
    ''' <summary>
    ''' Unlike the collar and toe fields, this starts as NaN, so a full pair built by the
    ''' constructor reports NaN here but 0 for the other two until Update is called.
    ''' </summary>
    Private m_LengthDifference As Double = Double.NaN

    Public ReadOnly Property LengthDifference As Double
        Get
            If m_surveyedHole IsNot Nothing _
                AndAlso m_plannedHole IsNot Nothing Then
                Return m_LengthDifference
            Else
                Return Double.NaN
            End If
        End Get
    End Property
#End Region

#Region "SLOT"

    Public Const SLOT_PROPERTY_IDENTIFIER As String = "PlannedSlot"
    Private m_slot As Core.Slot

    Public Property PlannedSlot As Core.Slot
        Get
            Return Me.m_slot
        End Get
        Set(ByVal value As Core.Slot)
            ' Reference comparison: assigning a different Slot object with equal content still
            ' raises both events.
            If m_slot Is value Then Return

            Dim args As CancelPropertyNotificationEventArgs = _
                New CancelPropertyNotificationEventArgs(SLOT_PROPERTY_IDENTIFIER, m_slot, value)

            RaiseEvent PropertyChanging(Me, args)

            If args.Cancel Then Return

            Dim oldslot As Core.Slot

            ' The outgoing slot is cloned so PropertyChanged carries a snapshot of it; when there
            ' was no slot, oldslot stays Nothing.
            If m_slot IsNot Nothing Then oldslot = m_slot.Clone()

            m_slot = value

            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs( _
                                           SLOT_PROPERTY_IDENTIFIER, oldslot, m_slot, Nothing))
        End Set
    End Property
#End Region

#Region "Hole_Surveyed"
    '测量的线路
    Public Const SURVEYEDHOLE_PROPERTY_IDENTIFIER As String = "SurveyedHole"
    Private m_surveyedHole As Core.Hole

    ''' <summary>A surveyed hole matched with the planned hole it was drilled for; either may be Nothing (not matched). It starts included, as a ring match does.</summary>
    Public Sub New(surveyedHole As Core.Hole, plannedHole As Core.Hole)
        m_surveyedHole = surveyedHole
        m_plannedHole = plannedHole
        m_IncludedHole = True
    End Sub

    ''' <summary>
    ''' 测量手段获得的钻孔
    ''' </summary>
    Public Property SurveyedHole As Core.Hole
        Get
            Return m_surveyedHole
        End Get
        Set(ByVal value As Core.Hole)
            ' Reference comparison; reassigning the same Hole object neither raises events nor
            ' triggers the recalculation in HoleMatch_PropertyChanged.
            If m_surveyedHole Is value Then Return
            Dim args As CancelPropertyNotificationEventArgs = _
                 New CancelPropertyNotificationEventArgs(SURVEYEDHOLE_PROPERTY_IDENTIFIER, m_surveyedHole, value)

            RaiseEvent PropertyChanging(Me, args)

            If args.Cancel Then Return

            Dim oldhole As Core.Hole = m_surveyedHole

            m_surveyedHole = value

            ' This event is what drives HoleMatch_PropertyChanged to recompute the derived state
            ' for the new pairing.
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs( _
                                           SURVEYEDHOLE_PROPERTY_IDENTIFIER, oldhole, m_surveyedHole, Nothing))
        End Set
    End Property

#End Region

#Region "Hole_Planned"
    '计划的线路
    Public Const PLANNED_HOLE_PROPERTY_IDENTIFIER As String = "PlannedHole"
    Private m_plannedHole As Core.Hole

    ''' <summary>
    ''' 计划的钻孔
    ''' </summary>
    Public Property PlannedHole As Core.Hole
        Get
            Return m_plannedHole
        End Get
        Set(ByVal value As Core.Hole)
            If m_plannedHole Is value Then Return

            Dim args As CancelPropertyNotificationEventArgs = _
                New CancelPropertyNotificationEventArgs(PLANNED_HOLE_PROPERTY_IDENTIFIER, m_plannedHole, value)

            RaiseEvent PropertyChanging(Me, args)

            If args.Cancel Then Return

            Dim oldhole As Core.Hole = m_plannedHole

            m_plannedHole = value

            ' As with SurveyedHole, raising this event triggers Update, CheckHasNeed,
            ' Update_Comment and Update_Breakthough in that order.
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs( _
                                           PLANNED_HOLE_PROPERTY_IDENTIFIER, oldhole, m_plannedHole, Nothing))
        End Set
    End Property

#End Region

#Region "Breakthrough"
    Public Const BREAKTHROUGH_PROPERTY_IDENTIFIER As String = "Breakthrough"
    Private m_breaktrough As Boolean

    Public Property Breakthrough As Boolean
        Get
            Return m_breaktrough
        End Get
        Set(ByVal value As Boolean)
            ' Update_Breakthough writes m_breaktrough directly, so recomputed values bypass this
            ' setter and raise no events.
            If m_breaktrough = value Then Return
            Dim args As CancelPropertyNotificationEventArgs = _
               New CancelPropertyNotificationEventArgs(BREAKTHROUGH_PROPERTY_IDENTIFIER, m_breaktrough, value)

            RaiseEvent PropertyChanging(Me, args)

            If args.Cancel Then Return

            Dim oldbreak As Boolean = m_breaktrough

            m_breaktrough = value

            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs( _
                                           BREAKTHROUGH_PROPERTY_IDENTIFIER, oldbreak, m_breaktrough, Nothing))
        End Set
    End Property
#End Region

#Region "Matchedhole"
    Public Const MATCHEDHOLE_PROPERTY_IDENTIFIER As String = "Matchedhole"
    Private m_matchedhole As String

    Public Property Matchedhole As String
        Get
            Return m_matchedhole
        End Get
        Set(value As String)
            ' String.Equals treats Nothing and an empty string as different, so clearing a Nothing
            ' marker to an empty string still raises events.
            If String.Equals(m_matchedhole, value) Then Return

            Dim args As CancelPropertyNotificationEventArgs = _
               New CancelPropertyNotificationEventArgs(MATCHEDHOLE_PROPERTY_IDENTIFIER, m_matchedhole, value)

            RaiseEvent PropertyChanging(Me, args)

            If args.Cancel Then Return

            Dim oldmatchedhole As String = m_matchedhole

            m_matchedhole = value

            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs( _
                                           MATCHEDHOLE_PROPERTY_IDENTIFIER, oldmatchedhole, m_matchedhole, Nothing))
        End Set
    End Property
#End Region

#Region "需要比较"
    Public Const NEEDMATCH_PROPERTY_IDENTIFIER As String = "NeedMatch"
    Private m_neednmatch As Boolean

    Public Property NeedMatch As Boolean
        Get
            Return m_neednmatch
        End Get
        Set(value As Boolean)

            If m_neednmatch = value Then Return
            Dim args As CancelPropertyNotificationEventArgs = _
                 New CancelPropertyNotificationEventArgs(NEEDMATCH_PROPERTY_IDENTIFIER, m_neednmatch, value)

            RaiseEvent PropertyChanging(Me, args)

            If args.Cancel Then Return

            Dim oldmatch As Boolean = m_neednmatch

            m_neednmatch = value

            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs( _
                                           NEEDMATCH_PROPERTY_IDENTIFIER, oldmatch, m_neednmatch, Nothing))
        End Set
    End Property
#End Region

#Region "Comment"
    Public Const COMMENTS_PROPERTY_IDENTIFIER As String = "Comments"
    Private m_comment As String

    Public Property Comments As String
        Get
            Return m_comment
        End Get
        Set(ByVal value As String)
            ' Setting this through the property raises PropertyChanged, which calls
            ' Update_SurveyedOperation to copy the text onto a lone hole. Update_Comment assigns
            ' m_comment directly to avoid that copy-back.
            If String.Equals(m_comment, value) Then Return
            Dim args As CancelPropertyNotificationEventArgs = _
               New CancelPropertyNotificationEventArgs(COMMENTS_PROPERTY_IDENTIFIER, m_comment, value)

            RaiseEvent PropertyChanging(Me, args)

            If args.Cancel Then Return

            Dim oldcomment As String = m_comment

            m_comment = value
            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs( _
                                           COMMENTS_PROPERTY_IDENTIFIER, oldcomment, m_comment, Nothing))
        End Set
    End Property
#End Region

#Region "是否使用里程碑"
    Public Const INCLUDE_HOLE_PROPERTY_IDENTIFIER As String = "IncludeHole"
    Private m_IncludedHole As Boolean

    Public Property IncludeHole As Boolean
        Get
            Return m_IncludedHole
        End Get
        Set(ByVal value As Boolean)
            If value = m_IncludedHole Then Return

            Dim args As CancelPropertyNotificationEventArgs = _
               New CancelPropertyNotificationEventArgs(INCLUDE_HOLE_PROPERTY_IDENTIFIER, m_IncludedHole, value)

            RaiseEvent PropertyChanging(Me, args)

            If args.Cancel Then Return
            Dim oldcheck As Boolean = m_IncludedHole

            m_IncludedHole = value

            RaiseEvent PropertyChanged(Me, New PropertyNotificationEventArgs( _
                                           INCLUDE_HOLE_PROPERTY_IDENTIFIER, oldcheck, m_IncludedHole, Nothing))
        End Set
    End Property

#End Region

    Private Sub HoleMatch_PropertyChanged(ByVal sender As Object,
                                          ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles Me.PropertyChanged
        ' Every event this class raises uses PropertyNotificationEventArgs, so this check admits
        ' all of them. Nested events from the Matchedhole and NeedMatch setters called inside
        ' Update and CheckHasNeed re-enter here but match no case.
        If TypeOf (e) Is PropertyNotificationEventArgs Then
            Select Case e.PropertyName
                ' Update runs first so the difference fields are fresh before anything else
                ' reacts; the comment and breakthrough are then rebuilt from the new pair.
                Case SURVEYEDHOLE_PROPERTY_IDENTIFIER, PLANNED_HOLE_PROPERTY_IDENTIFIER
                    Update()
                    CheckHasNeed()
                    Update_Comment()
                    Update_Breakthough()
                Case COMMENTS_PROPERTY_IDENTIFIER
                    Update_SurveyedOperation()
            End Select
        End If
    End Sub

    Private Sub CheckHasNeed()

        ' Uses the non-short-circuit And; both tests are plain null checks, so evaluating both has
        ' no side effect. A surveyed hole without a planned partner needs matching; every other
        ' combination, including an empty pair, sets NeedMatch to False through the property,
        ' raising its events.
        If m_surveyedHole IsNot Nothing And m_plannedHole Is Nothing Then
            NeedMatch = True

        Else
            NeedMatch = False
        End If
    End Sub
    Public Sub [Update]()
        ' Both sides must be present because the HoleLine calls dereference SurveyedHole.Surveyed
        ' and PlannedHole.Planned; otherwise all three differences become NaN and the marker is
        ' cleared.
        If m_plannedHole IsNot Nothing And m_surveyedHole IsNot Nothing Then
            m_CollarDifference = HoleLine.DifferenceBetweenHoleCollars(Me.SurveyedHole.Surveyed, Me.PlannedHole.Planned)
            m_ToeDifference = HoleLine.DifferenceBetweenHoleToes(Me.SurveyedHole.Surveyed, Me.PlannedHole.Planned)
            m_LengthDifference = HoleLine.DifferenceBetweenHoleLengths(Me.SurveyedHole.Surveyed, Me.PlannedHole.Planned)
            ' Assigned through the property, so a change raises PropertyChanging and
            ' PropertyChanged for Matchedhole; a listener that cancels leaves the previous marker
            ' even though the differences were already recomputed.
            Matchedhole = "已匹配"
        Else
            m_CollarDifference = Double.NaN
            m_ToeDifference = Double.NaN
            m_LengthDifference = Double.NaN
            Matchedhole = String.Empty
        End If

    End Sub
    Private Sub Update_Comment()
        ' Writes the field directly so no Comments event fires and nothing is copied back to the
        ' holes. When both holes are Nothing the previous comment is kept unchanged.
        If m_surveyedHole Is Nothing AndAlso m_plannedHole IsNot Nothing Then
            m_comment = m_plannedHole.Comments

        ElseIf m_surveyedHole IsNot Nothing Then

            If m_plannedHole IsNot Nothing Then
                ' A full pair joins both comments as planned/surveyed; planned "A" and surveyed
                ' "B" give "A/B".
                m_comment = String.Format("{0}/{1}", m_plannedHole.Comments, m_surveyedHole.Comments)

            ElseIf m_surveyedHole IsNot Nothing Then
                m_comment = m_surveyedHole.Comments
            End If
        End If
    End Sub

    Private Sub Update_Breakthough()
        If m_surveyedHole IsNot Nothing AndAlso m_plannedHole IsNot Nothing Then
            ' For a full pair the flag is set if either hole reports a breakthrough; with both
            ' holes Nothing the previous value is kept. The field is written directly, so no
            ' Breakthrough events are raised.
            m_breaktrough = m_plannedHole.Breakthrough Or m_surveyedHole.Breakthrough

        ElseIf m_plannedHole IsNot Nothing Then
            m_breaktrough = m_plannedHole.Breakthrough

        ElseIf m_surveyedHole IsNot Nothing Then

            m_breaktrough = m_surveyedHole.Breakthrough
        End If
    End Sub

    ''' <summary>
    ''' 将用户的注释写回到对应的钻孔.
    ''' </summary>
    Private Sub Update_SurveyedOperation()
        ' Copies only when exactly one hole is present; for a full pair the combined
        ' "planned/surveyed" text is not split or written back to either hole.
        If m_surveyedHole IsNot Nothing AndAlso m_plannedHole Is Nothing Then
            m_surveyedHole.Comments = Me.Comments

        ElseIf m_surveyedHole Is Nothing AndAlso m_plannedHole IsNot Nothing Then
            m_plannedHole.Comments = Me.Comments
        End If
    End Sub

End Class

End Namespace
