' Adapts one charge into a row of the timing grid, with no priming point of its own, so every edit
' reaches all of the charge's priming points. Delay and delay number are read from the charge as
' combined strings and written back through the base row's change-request methods.
' RefreshRowStatus turns the charge's blast index into the row's status text.
Option Explicit On
Imports UUBase.Common.Core
Imports UUBase.Common.Math

Public Class TimingGridRowCharge
    Inherits TimingGridRow

    ''' <summary>
    ''' Passes Nothing as the priming point, so row-level state comes from the charge alone.
    ''' </summary>
    Public Sub New(ringEntity As RingEntity, hole As Hole, charge As Charge)
        MyBase.New(ringEntity, hole, charge, Nothing)
    End Sub

    Public Overrides ReadOnly Property Unavailable As Boolean
        Get
            ' Unavailable when there is no charge, its priming-point list is Nothing, or the list
            ' is empty.
            Return _charge?.primingPoints Is Nothing OrElse _charge.primingPoints.Count = 0
        End Get
    End Property

    Public Overrides Property Delay As String
        Get
            If _charge Is Nothing Then Return String.Empty
            Return _charge.GetDelayTimesString(True, " "c)
        End Get
        Set(value As String)
            If _charge Is Nothing Then Return
            Dim delayTime As Double
            ' Input that ProcessInputString rejects raises no change request; the same delay is
            ' applied to every priming point of the charge.
            If ProcessInputString(value, delayTime) Then
                Me.OnDelayChangeRequested(_charge.primingPoints.ToList, delayTime)
            End If
            ' Raised even on rejected input so the grid re-reads the getter and shows the charge's
            ' current value again.
            Me.OnPropertyChanged(NameOf(Me.Delay))

        End Set
    End Property

    Public Overrides Property DelayNumber As String
        Get
            If _charge Is Nothing Then Return String.Empty
            Return _charge.GetDelayNumbersString(True, " "c)
        End Get
        Set(value As String)
            If _charge Is Nothing Then Return
            Dim delayNumber As Double
            If ProcessInputString(value, delayNumber) Then Me.OnDelayNumberChangeRequested(_charge.primingPoints.ToList, delayNumber)
            Me.OnPropertyChanged(NameOf(Me.DelayNumber))
        End Set
    End Property

    Public Overrides Sub RefreshRowStatus()
        If Me.AssociatedCharge Is Nothing Then
            UpdateStatus(My.Resources.UI_Strings.str_NA)
            Return
        End If

        Dim blasts As BlastCollection = Me.AssociatedRingEntity?.RingSet?.Scenario?.Blasts

        If blasts Is Nothing Then
            UpdateStatus(My.Resources.UI_Strings.str_NA)
            Return
        End If

        ' Checked before the blast index so a charge with no primers shows the empty-charge text,
        ' not a blast id.
        If Me.AssociatedCharge.primerCount = 0 Then
            UpdateStatus(My.Resources.UI_Strings.str_Empty_Charge)
            Return
        End If

        ' A negative BlastId gives a blank status and an in-range index shows that blast's Id;
        ' with 3 blasts, BlastId 2 shows blasts(2).Id and BlastId 3 falls through to the
        ' not-available text.
        If Me.AssociatedCharge.BlastId < 0 Then
            UpdateStatus(String.Empty)
        ElseIf Me.AssociatedCharge.BlastId < blasts.Count Then
            UpdateStatus(blasts(Me.AssociatedCharge.BlastId).Id)
        Else
            UpdateStatus(My.Resources.UI_Strings.str_NA)
        End If
    End Sub
End Class
