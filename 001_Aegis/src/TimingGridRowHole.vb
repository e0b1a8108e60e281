' A timing grid row for a single hole. It shows the hole's delay times and delay numbers as
' space-separated text. When a value is edited, it parses the text and asks for the new value to
' be applied to every priming point in every charge of the hole. The row status reports whether
' the hole or its charges are missing, whether it has no primers, or which blasts its charges
' belong to.
Imports UUBase.Common.Core
Imports calmeZo.Utilities.Strings

''' <summary>
''' Row that represents a hole in the drillhole timing grid.
''' </summary>
Public Class TimingGridRowHole
    Inherits TimingGridRow

    Public Sub New(ringEntity As RingEntity, hole As Hole)
        MyBase.New(ringEntity, hole, Nothing, Nothing)
    End Sub

    Public Overrides ReadOnly Property Unavailable As Boolean
        Get
            ' The null-conditional makes a missing hole count as unavailable, the same as a hole
            ' with no charges or with zero primers.
            Return _hole?.Charges Is Nothing OrElse _hole.Charges.GetPrimerCount = 0
        End Get
    End Property
    Public Overrides Property Delay As String
        Get
            If _hole IsNot Nothing Then
                Return _hole.GetDelayTimesString(True, " "c)
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            If _hole IsNot Nothing Then
                Dim delayValue As Double
                ' Text that fails to parse raises no change request, but the property change is
                ' still announced.
                If ProcessInputString(value, delayValue) Then
                    Dim primers As New List(Of PrimingPoint)
                    For Each currentCharge As Charge In _hole.Charges
                        primers.AddRange(currentCharge.primingPoints)
                    Next
                    OnDelayChangeRequested(primers, delayValue)
                End If
                OnPropertyChanged(PI_DELAY)
            End If
        End Set
    End Property
    Public Overrides Property DelayNumber As String
        Get
            If _hole IsNot Nothing Then
                Return _hole.GetDelayNumbersString(True, " "c)
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            If _hole IsNot Nothing Then
                Dim delayNumber As Double
                ' Same flow as Delay, but the parsed value is sent to the delay-number request.
                If ProcessInputString(value, delayNumber) Then
                    Dim primers As New List(Of PrimingPoint)
                    For Each currentCharge As Charge In _hole.Charges
                        primers.AddRange(currentCharge.primingPoints)
                    Next
                    OnDelayNumberChangeRequested(primers, delayNumber)
                End If
                OnPropertyChanged(PI_DELAY)
            End If
        End Set
    End Property

    Public Overrides Sub RefreshRowStatus()
        If _hole?.Charges Is Nothing Then
            UpdateStatus(My.Resources.UI_Strings.str_NA)
        ElseIf _hole.Charges.GetPrimerCount = 0 Then
            UpdateStatus(My.Resources.UI_Strings.str_Empty_hole)
        Else
            Dim blastCount = AssociatedRingEntity.RingSet.Scenario.Blasts.Count
            ' Negative blast ids are skipped, and an id past the end of the blast list shows NA??.
            ' With two blasts and charge ids 0, 1, 1, 5, the list is blast 0's Id, blast 1's Id
            ' twice, then NA??, which Distinct reduces to three entries.
            Dim loadedBlastsInHole = From c As Charge In _hole.Charges Where c.BlastId >= 0 Select If(c.BlastId < blastCount, AssociatedRingEntity.RingSet.Scenario.Blasts(c.BlastId).Id, "NA??")
            UpdateStatus(loadedBlastsInHole.Distinct.ConvertToCsvList)
        End If
    End Sub

End Class
