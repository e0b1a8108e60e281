Imports UUBase.Common.Core

Namespace RingGeneration

    ''' <summary>
    ''' Primes charges: each charge gets priming points (the primer and detonator of the parameters,
    ''' as many of each as they say) placed as their start position says, no nearer the charge's
    ''' ends than the distance to the end of charge, and with no gap longer than the maximum primer
    ''' spacing; in a hole that breaks through, no nearer its toe than the minimum distance to the
    ''' void. Charges in a blast keep their priming.
    ''' </summary>
    Public Class PrimingModule

        ''' <summary>Primes the charges of the holes.</summary>
        Public Sub primeHoles(holes As IEnumerable(Of Hole), parameters As PrimingParameters)
            If holes Is Nothing Then Return
            PrimeCharges(holes.Where(Function(h) h IsNot Nothing).SelectMany(Function(h) h.Charges).ToList(), parameters)
        End Sub

        ''' <summary>Primes the charges anew: their priming points are replaced.</summary>
        Public Sub PrimeCharges(charges As IEnumerable(Of Charge), parameters As PrimingParameters)
            If charges Is Nothing OrElse parameters Is Nothing OrElse parameters.Primer Is Nothing Then Return
            For Each charge In charges.ToList()
                If charge Is Nothing OrElse charge.isInBlast Then Continue For
                charge.primingPoints.Clear()
                ' The positions count from the charge's collar, a priming point's from its toe.
                For Each position In Positions(charge, parameters)
                    charge.primingPoints.Add(New PrimingPoint(charge.length - position, charge, parameters.Primer, parameters.Detonator, parameters.NumberOfPrimers, parameters.NumberOfDetonators))
                Next
            Next
        End Sub

        ''' <summary>The distances from the charge's collar where its priming points go, in order.</summary>
        Friend Shared Function Positions(charge As Charge, parameters As PrimingParameters) As List(Of Double)
            Dim length = charge.length
            Dim lo = System.Math.Min(parameters.DistanceToEndOfCharge, length / 2)
            Dim hi = System.Math.Max(length - parameters.DistanceToEndOfCharge, length / 2)
            ' The toe side of a charge in a hole that breaks through keeps away from the void.
            If charge.Hole IsNot Nothing AndAlso charge.Hole.Breakthrough Then
                Dim fromVoid = charge.Hole.length() - parameters.MinimumDistanceToVoid - charge.From
                hi = System.Math.Max(lo, System.Math.Min(hi, fromVoid))
            End If
            Dim spacing = If(parameters.MaxPrimerSpacing > 0, parameters.MaxPrimerSpacing, Double.PositiveInfinity)
            Dim span = hi - lo
            Dim result As New List(Of Double)
            Select Case parameters.StartPosition
                Case PrimingParameters.PrimerPlacementStart.FractionalSpacing
                    For Each f In parameters.FractionalDistances.OrderBy(Function(x) x.FractionalSpacing)
                        If length >= f.MinimumChargeLength Then result.Add(System.Math.Max(0, System.Math.Min(length, f.FractionalSpacing * length)))
                    Next
                Case PrimingParameters.PrimerPlacementStart.DistributePrimersEquallyWithCharge
                    ' As few points as keep the gaps within the spacing, each in the middle of an equal share.
                    Dim count = If(Double.IsInfinity(spacing), 1, System.Math.Max(1, CInt(System.Math.Ceiling(span / spacing - 0.000000001))))
                    For i = 0 To count - 1
                        result.Add(lo + span * (2 * i + 1) / (2 * count))
                    Next
                Case PrimingParameters.PrimerPlacementStart.FromChargeCenter
                    Dim middle = (lo + hi) / 2
                    result.Add(middle)
                    Dim k = 1
                    Do While Not Double.IsInfinity(spacing) AndAlso middle - k * spacing >= lo - 0.000000001
                        result.Add(middle - k * spacing)
                        result.Add(middle + k * spacing)
                        k += 1
                    Loop
                Case PrimingParameters.PrimerPlacementStart.FromHoleCollar
                    result.AddRange(Walk(lo, hi, spacing))
                Case Else
                    result.AddRange(Walk(hi, lo, spacing))
            End Select
            Return result.Distinct().OrderBy(Function(x) x).ToList()
        End Function

        ''' <summary>Points from one end toward the other, a spacing apart, as far as the other end.</summary>
        Private Shared Function Walk(first As Double, last As Double, spacing As Double) As List(Of Double)
            Dim result As New List(Of Double) From {first}
            If Double.IsInfinity(spacing) Then Return result
            Dim sign = If(last >= first, 1, -1)
            Dim span = System.Math.Abs(last - first)
            Dim k = 1
            Do While k * spacing <= span + 0.000000001
                result.Add(first + sign * k * spacing)
                k += 1
            Loop
            Return result
        End Function

    End Class

End Namespace
