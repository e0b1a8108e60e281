' Adapts a single priming point into a row of the timing grid, so edits affect only that point
' rather than the whole charge. Values are shown as strings and blanked whenever the point, its
' charge or the value itself is missing. Edits go through the base row's change-request methods as
' one-element lists, and RefreshRowStatus maps the owning charge's blast index to status text.
Option Explicit On
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Public Class TimingGridRowPrimingPoint
    Inherits TimingGridRow

    ''' <summary>
    ''' The charge and the priming point are both passed to the base row.
    ''' </summary>
    Public Sub New(ringEntity As RingEntity, hole As Hole, charge As Charge, primingPoint As PrimingPoint)
        MyBase.New(ringEntity, hole, charge, primingPoint)
    End Sub

    Public Overrides ReadOnly Property Unavailable As Boolean
        Get
            ' A priming point that is not attached to a charge counts as unavailable as well as a
            ' missing one.
            Return _primerPoint Is Nothing OrElse _primerPoint.Charge Is Nothing
        End Get
    End Property

    Public Overrides Property Delay As String
        Get
            If _primerPoint Is Nothing Then Return String.Empty
            If _primerPoint.Charge Is Nothing Then Return String.Empty
            ' NaN marks a prime time that has not been set and is shown as blank.
            If Double.IsNaN(_primerPoint.PrimeTime) Then Return String.Empty
            ' PrimeTime is stored in ms and displayed in s, so 250 ms appears as "0.25".
            Dim pt As Double = Time.Convert(_primerPoint.PrimeTime, Time.unit.ms, Time.unit.s)
            Return pt.ToString
        End Get
        Set(value As String)
            If _primerPoint Is Nothing Then Return
            If _primerPoint.Charge Is Nothing Then Return
            Dim primeTime As Double
            ' Wrapping the point in a one-element list lets it share the same request path that
            ' charge rows use for all their points.
            If ProcessInputString(value, primeTime) Then OnDelayChangeRequested(New List(Of PrimingPoint) From {_primerPoint}, primeTime)
            Me.OnPropertyChanged(NameOf(Me.Delay))
        End Set
    End Property

    Public Overrides Property DelayNumber As String
        Get
            If _primerPoint Is Nothing Then Return String.Empty
            If _primerPoint.Charge Is Nothing Then Return String.Empty
            ' A NaN delay number is shown blank; any other value is formatted through
            ' FormatDecimal.
            If Double.IsNaN(_primerPoint.GetDelayNumber) Then Return String.Empty

            Return _primerPoint.GetDelayNumber.FormatDecimal(0, False)
        End Get
        Set(value As String)
            If _primerPoint Is Nothing Then Return
            If _primerPoint.Charge Is Nothing Then Return
            Dim delayNumber As Double
            If ProcessInputString(value, delayNumber) Then
                OnDelayNumberChangeRequested(New List(Of PrimingPoint) From {_primerPoint}, delayNumber)
            End If

            Me.OnPropertyChanged(NameOf(Me.DelayNumber))
        End Set
    End Property

    Public Overrides Sub RefreshRowStatus()
        ' Needs both the owning charge and the scenario's blast collection; if either is missing
        ' the status reads not available.
        If Me.AssociatedPrimerPoint?.Charge Is Nothing OrElse Me.AssociatedRingEntity?.RingSet?.Scenario?.Blasts Is Nothing Then
            UpdateStatus(My.Resources.UI_Strings.str_NA)
            Return
        End If
        ' A negative index gives a blank status, an index below Blasts.Count shows that blast's
        ' Id, and anything higher shows not available.
        If Me.AssociatedPrimerPoint.Charge.BlastId < 0 Then
            UpdateStatus(String.Empty)
        Else
            If Me.AssociatedPrimerPoint.Charge.BlastId < Me.AssociatedRingEntity.RingSet.Scenario.Blasts.Count Then
                UpdateStatus(Me.AssociatedRingEntity.RingSet.Scenario.Blasts.Item(Me.AssociatedPrimerPoint.Charge.BlastId).Id)
            Else
                UpdateStatus(My.Resources.UI_Strings.str_NA)
            End If
        End If
    End Sub
End Class
