' Builds and maintains the rows of a timing grid from the active ring set of a timing-manager
' interaction object, and passes row edits back to that object. Assigning InteractionObject, a
' change of active ring set or a change of level of detail rebuilds Rows. The rebuild walks every
' ring entity's holes, then its slot's holes, and turns them into hole, charge or priming-point
' rows. Row delay edits go to the interaction object, and its priming-point changes make every row
' refresh. Display settings are created on first use, and changes to units or level of detail
' become notifications for the derived flags the view binds to.
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports CalteNor.AwesomeGridEnumerations
Imports Aegis.Timing


Public Class TimingGridController 
    Implements INotifyPropertyChanged

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Sub OnPropertyChanged(str As String)
        ' Copying the event delegate to a local before the null check means the invoked delegate
        ' cannot become Nothing between the check and the call.
        Dim handler As PropertyChangedEventHandler = PropertyChangedEvent
        If handler Is Nothing = False Then handler(Me, New PropertyChangedEventArgs(str))

    End Sub

    Public Const PI_ROWS = "Rows"

    ''' <summary>
    ''' The setter detaches the two delay handlers from every row of the old list before wiring the
    ''' new list, so discarded rows stop forwarding edits. Only rows present at assignment are
    ''' wired; rows added to the BindingList afterwards get no handlers.
    ''' </summary>
    Public Property Rows As BindingList(Of TimingGridRow)
        Get
            Return _rows
        End Get
        Private Set(value As BindingList(Of TimingGridRow))

            If _rows Is Nothing = False Then
                For Each row In _rows
                    RemoveHandler row.DelayChangeRequested, AddressOf TimingGridRow_DelayChangeRequested
                    RemoveHandler row.DelayNumberChangeRequested, AddressOf TimingGridRow_DelayNumberChangeRequested
                Next
            End If

            _rows = value

            If _rows Is Nothing = False Then
                For Each row In _rows
                    AddHandler row.DelayChangeRequested, AddressOf TimingGridRow_DelayChangeRequested
                    AddHandler row.DelayNumberChangeRequested, AddressOf TimingGridRow_DelayNumberChangeRequested
                Next
            End If


            OnPropertyChanged(PI_ROWS)
        End Set

    End Property
    Private _rows As BindingList(Of TimingGridRow)

    ''' <summary>
    ''' Rows are only wired after RefreshBinding ran with a non-null InteractionObject, and clearing
    ''' it replaces them with an empty list, so InteractionObject is set whenever this fires.
    ''' </summary>
    Private Sub TimingGridRow_DelayChangeRequested(primingPoints As List(Of PrimingPoint), newDelay As Double)
        InteractionObject.UpdateDelays(primingPoints, newDelay)
    End Sub

    Private Sub TimingGridRow_DelayNumberChangeRequested(primingPoints As List(Of PrimingPoint), newDelayNumber As Double)
        InteractionObject.UpdateDelayNumbers(primingPoints, newDelayNumber)
    End Sub

    ''' <summary>
    ''' The setter moves both event subscriptions from the old object to the new one and then
    ''' rebuilds the rows, so assigning Nothing leaves an empty grid.
    ''' </summary>
    Public Property InteractionObject As TimingManagerInteractionObject
        Get
            Return _interactionObject
        End Get
        Set(ByVal value As TimingManagerInteractionObject)
            If _interactionObject Is Nothing = False Then
                RemoveHandler _interactionObject.PrimingPointPropertyChanged, AddressOf _interactionObject_PrimingPointPropertyChanged
                RemoveHandler _interactionObject.ActiveRingSetChanged, AddressOf _interactionObject_ActiveRingSetChanged
            End If
            _interactionObject = value
            If _interactionObject Is Nothing = False Then
                AddHandler _interactionObject.PrimingPointPropertyChanged, AddressOf _interactionObject_PrimingPointPropertyChanged
                AddHandler _interactionObject.ActiveRingSetChanged, AddressOf _interactionObject_ActiveRingSetChanged
            End If
            RefreshBinding()
        End Set

    End Property
    Private _interactionObject As TimingManagerInteractionObject

    Public Const PI_DISPLAY_SETTINGS = "DisplaySettings"

    Public Sub New( )

    End Sub


    Public Property DisplaySettings As TimingGridSettings
        Get
            ' The first read creates default settings through the property setter, so the
            ' PropertyChanged subscription is attached and a DisplaySettings notification is
            ' raised even from a getter.
            If _displaySettings Is Nothing Then Me.DisplaySettings = New TimingGridSettings
            Return _displaySettings
        End Get
        Set(value As TimingGridSettings)
            ' Reassigning the same instance exits early, which avoids a second handler on it and a
            ' needless notification.
            If _displaySettings Is value Then Exit Property
            If _displaySettings Is Nothing = False Then RemoveHandler _displaySettings.PropertyChanged, AddressOf _displaySettings_PropertyChanged
            _displaySettings = value
            If _displaySettings Is Nothing = False Then AddHandler _displaySettings.PropertyChanged, AddressOf _displaySettings_PropertyChanged
            OnPropertyChanged(PI_DISPLAY_SETTINGS)
        End Set
    End Property
    Private _displaySettings As TimingGridSettings

    Public Const PI_IS_UNITS_METRIC = "isUnitsMetric"

    ''' <summary>
    ''' These flags have no backing fields; their notifications are raised from
    ''' _displaySettings_PropertyChanged when Units changes.
    ''' </summary>
    Public ReadOnly Property isUnitsMetric As Boolean
        Get
            Return DisplaySettings.Units = GridUnits.Metric
        End Get
    End Property

    Public Const PI_IS_UNITS_IMPERIAL = "isUnitsImperial"

    Public ReadOnly Property isUnitsImperial As Boolean
        Get
            Return DisplaySettings.Units = GridUnits.Imperial
        End Get
    End Property

    Public Const PI_IS_UNITS_PROJECT = "isUnitsProject"

    Public ReadOnly Property isUnitsProject As Boolean
        Get
            Return DisplaySettings.Units = GridUnits.Project
        End Get
    End Property

    Public Const PI_SHOW_PRIMING_POINT_COLUMN = "ShowPrimingPointColumn"

    Public ReadOnly Property ShowPrimingPointColumn As Boolean
        Get
            Return DisplaySettings.LevelOfDetail = TimingGridSettings.GridLevelDetail.PrimingPoint
        End Get
    End Property

    Public Const PI_SHOW_CHARGE_COLUMN = "ShowChargeColumn"

    Public ReadOnly Property ShowChargeColumn As Boolean
        Get
            ' Charge detail shows only the charge column, PrimingPoint detail shows both columns,
            ' and Hole detail shows neither.
            Return DisplaySettings.LevelOfDetail = TimingGridSettings.GridLevelDetail.Charge OrElse DisplaySettings.LevelOfDetail = TimingGridSettings.GridLevelDetail.PrimingPoint
        End Get
    End Property

    Sub DecreaseDecimalDigits()
        ' Together with IncreaseDecimalDigits this keeps the digit count within 0 to 15; at 0 a
        ' decrease does nothing, and at 15 an increase does nothing.
        If DisplaySettings.NumDecimalDigits > 0 Then DisplaySettings.NumDecimalDigits -= 1
    End Sub
    Sub IncreaseDecimalDigits()
        If DisplaySettings.NumDecimalDigits < 15 Then DisplaySettings.NumDecimalDigits += 1
    End Sub

    ''' <summary>
    ''' A missing interaction object or a missing active ring set both give an empty, non-null list,
    ''' so Rows is never left as Nothing after a rebuild.
    ''' </summary>
    Private Sub RefreshBinding()
        If InteractionObject Is Nothing Then
            Rows = New BindingList(Of TimingGridRow)

            Return
        End If

        If InteractionObject.ActiveRingSet Is Nothing = True Then
            Rows = New BindingList(Of TimingGridRow)
            Return
        End If

        Dim l = New List(Of TimingGridRow)

        For Each ringEntity In InteractionObject.ActiveRingSet.RingEntities
            For Each hole In ringEntity.Ring.Holes
                l.AddRange(GetTimingRowsFromHole(hole, ringEntity))
            Next

            ' This skips only the slot holes; the ring's own holes were already added above.
            If ringEntity.Ring.Slot Is Nothing Then Continue For
            For Each hole In ringEntity.Ring.Slot.Holes
                l.AddRange(GetTimingRowsFromHole(hole, ringEntity))
            Next

        Next

        Rows = New BindingList(Of TimingGridRow)(l)
    End Sub

    Private Function GetTimingRowsFromHole(hole As Hole, ringEntity As RingEntity) As List(Of TimingGridRow)
        Dim l As New List(Of TimingGridRow)

        ' A hole with no charges or no priming points yields no row at any level of detail.
        If hole.Charges.Count = 0 OrElse Not hole.GetPrimingPoints().Any Then Return l

        If DisplaySettings.LevelOfDetail = TimingGridSettings.GridLevelDetail.Hole Then
            l.Add(New TimingGridRowHole(ringEntity, hole))
        Else
            ' For a hole whose two charges have 1 and 2 priming points, PrimingPoint detail gives
            ' three rows and Charge detail gives two. At Charge detail a charge without priming
            ' points is skipped, and any other level adds nothing.
            For Each charge In hole.Charges
                If DisplaySettings.LevelOfDetail = TimingGridSettings.GridLevelDetail.PrimingPoint Then
                    For Each prim In charge.primingPoints
                        l.Add(New TimingGridRowPrimingPoint(ringEntity, hole, charge, prim))
                    Next
                ElseIf DisplaySettings.LevelOfDetail = TimingGridSettings.GridLevelDetail.Charge Then
                    If charge.primingPoints.Count > 0 Then l.Add(New TimingGridRowCharge(ringEntity, hole, charge))
                End If

            Next
        End If

        Return l
    End Function

    ''' <summary>
    ''' This iterates _rows directly, so Rows must already have been assigned.
    ''' </summary>
    Private Sub UpdateAllRows()

        For Each row In _rows
            If row Is Nothing Then Continue For
            row.RefreshRow()
        Next

    End Sub

    ''' <summary>
    ''' Only a level-of-detail change rebuilds the rows, because the row types depend on it. A units
    ''' change only re-notifies the three unit flags and leaves the rows as they are, and other
    ''' settings are ignored here.
    ''' </summary>
    Private Sub _displaySettings_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            Case TimingGridSettings.PI_LEVEL_DETAIL

                RefreshBinding()

                OnPropertyChanged(PI_SHOW_CHARGE_COLUMN)
                OnPropertyChanged(PI_SHOW_PRIMING_POINT_COLUMN)

            Case TimingGridSettings.PI_UNITS

                OnPropertyChanged(PI_IS_UNITS_METRIC)
                OnPropertyChanged(PI_IS_UNITS_IMPERIAL)
                OnPropertyChanged(PI_IS_UNITS_PROJECT)

            Case Else
                Return
        End Select
    End Sub

    Private Sub _interactionObject_PrimingPointPropertyChanged(sender As Object, e As PropertyChangedEventArgs)

        ' The changed priming point is not looked up, so every row raises its delay and
        ' refreshes.
        For Each row In Rows
            ' Rows needs no null check here: this handler is attached only in the
            ' InteractionObject setter, which then calls RefreshBinding and assigns Rows.
            row.OnPropertyChanged(TimingGridRow.PI_DELAY)
            row.RefreshRow()
        Next

    End Sub

    ''' <summary>
    ''' Switching ring sets rebuilds the whole list, and the Rows setter moves the delay handlers to
    ''' the new rows.
    ''' </summary>
    Private Sub _interactionObject_ActiveRingSetChanged(sender As Object)
        RefreshBinding()
    End Sub

End Class
