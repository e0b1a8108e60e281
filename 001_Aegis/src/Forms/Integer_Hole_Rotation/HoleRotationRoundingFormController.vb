' Holds the settings for rounding hole rotation angles on chosen rings of a scenario's active ring
' set, and notifies bound UI through PropertyChanged. The constructor captures the active ring set
' and keeps a cloned snapshot, which RestoreRingset later swaps back into the scenario.
' UpdateSelectedRingsRotations passes the starting hole, toe spacing, slot flag, starting angle
' and round-to value to RingEntityRoundedRotationAngles for each selected ring. It collects the
' ids of rings that failed and reports them in one RingRotationError event. FilledOut tells
' whether the settings are complete enough to run that update.
Imports Aegis.My.Resources
Imports calmeZo.UI.Controls
Imports calmeZo.Aegis.UI.Extensions
Imports System.ComponentModel
Imports UUBase.Extensions
Imports UUBase.Common.Enumerations
Imports UUBase.Common.Enumerations.UnitEnumerations

Namespace Forms.Integer_Hole_Rotation
Public Class HoleRotationRoundingFormController
    Implements INotifyPropertyChanged


    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Units and OutputLog raise this with resource string names rather than their PI_ constants,
    ''' so listeners must match those names.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' True only while the constructor runs; the Metric getter reads it.
    ''' </summary>
    Private _loading As Boolean

    ''' <summary>
    ''' Snapshot of the ring set at construction; it is never edited, because RestoreRingset clones
    ''' it again each time, so restoring can be repeated.
    ''' </summary>
    Private _initialRingSet As RingSet
    Private _activeScenario As Scenario

    ''' <summary>
    ''' The rounding of the scenario's active ring set; a copy of the ring set as it is now is kept
    ''' for RestoreRingset.
    ''' </summary>
    Public Sub New(scenario As Scenario)
        _loading = True
        _activeScenario = scenario
        _selectedRingSet = scenario.ActiveRingSet
        ' Cloned before any rotations are applied, so a restore returns the ring set to its state
        ' when the controller was created.
        _initialRingSet = _selectedRingSet.Clone
        _loading = False
    End Sub

#Region "Page Independent Parameters"
    Public Const PI_NUM_DECIMAL_DIGITS = "NumDecimalDigits"
    Private _numDecimalDigits As Integer
    Public Property NumDecimalDigits As Integer
        Get
            Return _numDecimalDigits
        End Get
        Set(value As Integer)
            ' Unlike the other setters, this raises no PropertyChanged, so Increase and
            ' DecreaseDecimalDigits change it silently.
            _numDecimalDigits = value
        End Set
    End Property

    Public Const PI_UNITS = "Units"
    Private _units As DisplayUnitType
    Public Property Units As DisplayUnitType
        Get
            Return _units
        End Get
        Set(value As DisplayUnitType)
            If _units <> value Then
                _units = value
                OnPropertyChanged(UI_Strings.str_Units)
            End If
        End Set
    End Property

    Private _metric As Boolean
    Public ReadOnly Property Metric As Boolean
        Get
            If Units <> DisplayUnitType.Feet Then
                ' The getter also writes _metric. American gives True, Metric gives True only
                ' during loading and False afterwards, and any other non-Feet unit gives False.
                ' For Feet the outer If is skipped, so the last computed value is kept: American
                ' then Feet still reads True.
                _metric = If((_loading AndAlso Units = DisplayUnitType.Metric) OrElse Units = DisplayUnitType.American, True, If(Units = DisplayUnitType.Feet, _metric, False))
            End If
            Return _metric
        End Get
    End Property

    Public Const PI_SELECTEDRINGS = "SelectedRings"
    Private _selectedRings As List(Of RingEntity)
    Public Property SelectedRings As List(Of RingEntity)
        Get
            Return _selectedRings
        End Get
        Set(value As List(Of RingEntity))
            ' This is a reference comparison, so reassigning the same list after changing its
            ' contents raises neither PropertyChanged nor RingsSelected.
            If _selectedRings IsNot value Then
                _selectedRings = value
                OnPropertyChanged(PI_SELECTEDRINGS)
                RaiseEvent RingsSelected(Me, New EventArgs())
            End If
        End Set
    End Property

    Private _selectedRingSet As RingSet
    Public Const PI_RING_SET = "RingSet"
    ''' <summary>
    ''' Changes only through RestoreRingset, which raises SelectedRingSetUpdated instead of
    ''' PropertyChanged.
    ''' </summary>
    Public ReadOnly Property RingSet As RingSet
        Get
            Return _selectedRingSet
        End Get
    End Property

    Public Const PI_STARTING_HOLE = "StartingHole"
    Private _startingHole As RingEntityRoundedRotationAngles.StartingHole
    Public Property StartingHole As RingEntityRoundedRotationAngles.StartingHole
        Get
            Return _startingHole
        End Get
        Set(value As RingEntityRoundedRotationAngles.StartingHole)
            If _startingHole <> value Then
                _startingHole = value
                OnPropertyChanged(PI_STARTING_HOLE)
            End If
        End Set
    End Property

    Public Const PI_STARTING_ANGLE = "StartingAngle"
    Private _startingAngle As Double
    Public Property StartingAngle As Double
        Get
            Return _startingAngle
        End Get
        Set(value As Double)
            ' Differences under 0.00001 are ignored and the old value is kept. Setting 10.000001
            ' over 10 changes nothing and raises nothing.
            If Not _startingAngle.EffectivelyEquals(value, 0.00001) Then
                _startingAngle = value
                OnPropertyChanged(PI_STARTING_ANGLE)
            End If
        End Set
    End Property

    Public Const PI_ROUND_TO = "RoundTo"
    Private _roundTo As Double
    Public Property RoundTo As Double
        Get
            Return _roundTo
        End Get
        Set(value As Double)
            ' Uses the same 0.00001 tolerance as StartingAngle.
            If Not _roundTo.EffectivelyEquals(value, 0.00001) Then
                _roundTo = value
                OnPropertyChanged(PI_ROUND_TO)
            End If
        End Set
    End Property

    Public Const PI_START_ROUNDING_FROM_SLOT = "StartRoundingFromSlot"
    Private _startRoundingFromSlot As HoleRotationRoundingForm.IntegerHoleRotationStartingPoint
    Public Property StartRoundingFromSlot As HoleRotationRoundingForm.IntegerHoleRotationStartingPoint
        Get
            Return _startRoundingFromSlot
        End Get
        Set(value As HoleRotationRoundingForm.IntegerHoleRotationStartingPoint)
            If _startRoundingFromSlot <> value Then
                _startRoundingFromSlot = value
                OnPropertyChanged(PI_START_ROUNDING_FROM_SLOT)
            End If
        End Set
    End Property

    Public ReadOnly Property RoundFromSlot As Boolean
        Get
            Return _startRoundingFromSlot = HoleRotationRoundingForm.IntegerHoleRotationStartingPoint.Slot
        End Get
    End Property

    Public Const PI_TOE_SPACING = "ToeSpacing"
    Private _toeSpacing As Double
    Public Property ToeSpacing As Double
        Get
            Return _toeSpacing
        End Get
        Set(value As Double)
            ' Uses an exact comparison, unlike the tolerance used by StartingAngle and RoundTo.
            If value <> _toeSpacing Then
                _toeSpacing = value
                OnPropertyChanged(PI_TOE_SPACING)
            End If
        End Set
    End Property

    Public Const PI_OUPUTLOG = "OutputLog"
    Private _outputLog As String
    Public Property OutputLog As String
        Get
            Return _outputLog
        End Get
        Set(value As String)
            ' String.Equals accepts Nothing, so setting Nothing over Nothing raises no event.
            If String.Equals(value, _outputLog) Then
                Return
            End If
            _outputLog = value
            OnPropertyChanged(UI_Strings.str_Summary)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' RoundTo is not checked. ToeSpacing must be above zero and at least one ring must be
    ''' selected. In Angle mode, StartingAngle must also not be NaN; for example, a toe spacing of 0
    ''' gives False in every mode.
    ''' </summary>
    Public ReadOnly Property FilledOut As Boolean
        Get
            If Me.RingSet Is Nothing Then
                Return False
            End If

            If StartingHole = RingEntityRoundedRotationAngles.StartingHole.Angle Then
                Return (Not Double.IsNaN(StartingAngle)) AndAlso (ToeSpacing > 0) AndAlso (SelectedRings IsNot Nothing) AndAlso (SelectedRings.Count > 0)
            Else
                Return ToeSpacing > 0 AndAlso (SelectedRings IsNot Nothing) AndAlso (SelectedRings.Count > 0)
            End If
        End Get
    End Property

    Public Sub UpdateSelectedRings(rings As List(Of RingEntity))
        If rings Is Nothing Then
            Me.SelectedRings = Nothing
        Else
            Me.SelectedRings = rings
        End If
    End Sub


#Region "Events"
    Public Event RingsSelected(sender As Object, e As EventArgs)
    ' Raised for errors that are found when applying the rotations to the selected rings
    Public Event RingRotationError(sender As Object, e As RotationErrorEventArgs)
    Public Event SelectedRingSetUpdated(sender As Object, e As EventArgs)
#End Region

    ''' <summary>
    ''' With no rings selected it returns without updating anything or raising an event.
    ''' </summary>
    Public Sub UpdateSelectedRingsRotations()
        If ((Me.SelectedRings Is Nothing) OrElse (Me.SelectedRings.Count = 0)) Then
            Return
        End If
        Dim ringIdsWithInvalidDeltaT As List(Of String) = New List(Of String)
        Dim ringIdsWithInvalidStartingHole As List(Of String) = New List(Of String)
        Try
            For Each ringEntity In Me.SelectedRings
                ' The two rotation exceptions only record the ring id, so the loop goes on to
                ' update the remaining rings. An ArgumentException is rethrown to the outer catch,
                ' which stops the loop; rings already updated stay changed, and only that
                ' exception's message is reported.
                Try
                    RingEntityRoundedRotationAngles.UpdateHolesToIntegerRotationAngles(ringEntity, Me.StartingHole, Me.ToeSpacing, Me.RoundFromSlot, Me.StartingAngle, Me.RoundTo)
                Catch ex As RingEntityRoundedRotationAngles.RotationException
                    ringIdsWithInvalidDeltaT.Add(ringEntity.Id)
                Catch ex As RingEntityRoundedRotationAngles.StartingHoleException
                    ringIdsWithInvalidStartingHole.Add(ringEntity.Id)
                Catch ex As ArgumentException
                    Throw ex
                End Try
            Next
            ' Failures are gathered into a single event rather than one event per ring.
            If (ringIdsWithInvalidDeltaT.Count > 0) OrElse (ringIdsWithInvalidStartingHole.Count > 0) Then
                RaiseEvent RingRotationError(Me, New RotationErrorEventArgs(GetErrorMessageAfterApplyingRotations(ringIdsWithInvalidStartingHole, ringIdsWithInvalidDeltaT)))
            End If

        Catch ex As ArgumentException
            RaiseEvent RingRotationError(Me, New RotationErrorEventArgs(ex.Message))
        End Try


    End Sub

    ''' <summary>
    ''' The message has a header line, then the starting-hole ids, then a line break, then the
    ''' delta-T ids. For example, starting-hole failures on R1 and R2 and a delta-T failure on R3
    ''' give the header, the starting-hole text with "R1, R2", then the other text with "R3".
    ''' </summary>
    Private Function GetErrorMessageAfterApplyingRotations(ringsWithInvalidStartingHole As List(Of String), ringsWithInvalidDeltaT As List(Of String)) As String
        Dim startingHoleErrorMessage As New System.Text.StringBuilder

        startingHoleErrorMessage.AppendLine(UI_Strings.str_The_holes_could_not_be_updated)

        If (ringsWithInvalidStartingHole.Count > 0) Then

            Dim ringiDsInvalidStartingHoleList As String = String.Join(", ", ringsWithInvalidStartingHole)

            startingHoleErrorMessage.Append(String.Format("{0} {1}", UI_Strings.str_Starting_hole_cannot_be_found_in_the, ringiDsInvalidStartingHoleList))

        End If

        If (ringsWithInvalidDeltaT.Count > 0) Then
            If (ringsWithInvalidStartingHole.Count > 0) Then
                ' The break is added only when both sections appear, so a single section follows
                ' the header directly.
                startingHoleErrorMessage.AppendLine("")
            End If
            Dim ringIDsWithInvalidDeltaTList As String = String.Join(", ", ringsWithInvalidDeltaT)

            startingHoleErrorMessage.Append(String.Format("{0} {1}", UI_Strings.str_Some_holes_cannot_be_updated_in_the, ringIDsWithInvalidDeltaTList))

        End If
        Return startingHoleErrorMessage.ToString()
    End Function

#Region "UP and Down Control Commands"

    Public Sub DecreaseDecimalDigits()
        ' Keeps the count within 0 to 15.
        If Me.NumDecimalDigits > 0 Then
            Me.NumDecimalDigits -= 1
        End If
    End Sub

    Public Sub IncreaseDecimalDigits()
        If Me.NumDecimalDigits < 15 Then
            Me.NumDecimalDigits += 1
        End If

    End Sub

#End Region

    Public Sub RestoreRingset()
        Dim restoreIndex As Integer
        ' The selected set must be in the scenario's list. If it is not, IndexOf returns -1 and
        ' Insert then throws ArgumentOutOfRangeException.
        restoreIndex = Me._activeScenario.RingSets.IndexOf(Me._selectedRingSet)

        Me._activeScenario.RingSets.Remove(Me._selectedRingSet)

        Dim restoredRingSet As RingSet = Me._initialRingSet.Clone
        ' The copy goes back at the same index, so the order of the scenario's ring sets is kept.
        Me._activeScenario.RingSets.Insert(restoreIndex, restoredRingSet)

        Me._selectedRingSet = restoredRingSet
        ' The scenario's active set is pointed at the new copy as well, and listeners are told
        ' through SelectedRingSetUpdated, with Nothing as the event arguments.
        Me._activeScenario.ActiveRingSet = restoredRingSet
        RaiseEvent SelectedRingSetUpdated(Me, Nothing)


    End Sub

End Class

End Namespace
