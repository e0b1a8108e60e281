Imports UUBase.Common.Core

Namespace RingGeneration

    ''' <summary>
    ''' Charges the holes of a ring. A hole's column runs from the collar stemming (the minimum
    ''' collar length, one loading delta longer on every other hole when staggered) to the toe plug;
    ''' a decked column is cut into charges of at most the longest charge length with inert decks
    ''' between. Charges shorter than the minimum charge length are left out. Holes in a blast keep
    ''' their charges.
    ''' </summary>
    Public Class LoadingModule4

        ''' <summary>Charges the holes, every other one staggered in the order given.</summary>
        Public Sub LoadHoles(holes As List(Of Hole), parameters As LoadingParameters)
            If holes Is Nothing OrElse parameters Is Nothing OrElse parameters.Explosive Is Nothing Then Return
            For i = 0 To holes.Count - 1
                If holes(i) Is Nothing OrElse holes(i).isInBlast() Then Continue For
                Load(holes(i), parameters, parameters.Staggered AndAlso i Mod 2 = 1)
            Next
        End Sub

        ''' <summary>Charges one hole, staggered as its place among its ring's holes says.</summary>
        Public Sub LoadSingle(hole As Hole, parameters As LoadingParameters)
            If hole Is Nothing OrElse parameters Is Nothing OrElse parameters.Explosive Is Nothing OrElse hole.isInBlast() Then Return
            Load(hole, parameters, parameters.Staggered AndAlso hole.Index Mod 2 = 1)
        End Sub

        ''' <summary>
        ''' Charges the stretch of a hole nearest its toe that no charge covers yet (the whole
        ''' column when it has none): the gap up to the first charge beyond the collar stemming.
        ''' </summary>
        Public Sub AddCharge(hole As Hole, parameters As LoadingParameters)
            If hole Is Nothing OrElse parameters Is Nothing OrElse parameters.Explosive Is Nothing Then Return
            Dim column = ColumnOf(hole, parameters, False)
            If hole.Charges.Count > 0 Then
                Dim deepest = hole.Charges.Max(Function(c) c.To)
                column = Tuple.Create(System.Math.Max(column.Item1, deepest), column.Item2)
            End If
            If column.Item2 - column.Item1 < parameters.MinChargeLength Then Return
            AddSection(hole, parameters, column.Item1, column.Item2)
        End Sub

        Private Sub Load(hole As Hole, parameters As LoadingParameters, staggered As Boolean)
            hole.Charges.Clear()
            Dim column = ColumnOf(hole, parameters, staggered)
            Dim start = column.Item1, finish = column.Item2
            If parameters.Decked AndAlso parameters.MaxChargeLength > 0 Then
                Do While finish - start >= parameters.MinChargeLength
                    Dim toe = System.Math.Min(finish, start + parameters.MaxChargeLength)
                    AddSection(hole, parameters, start, toe)
                    start = toe + parameters.InertDeckLength
                Loop
            ElseIf finish - start >= parameters.MinChargeLength Then
                AddSection(hole, parameters, start, finish)
            End If
            hole.Load = hole.Charges.Count > 0
        End Sub

        ''' <summary>The charged column of a hole: (from, to) as distances from its collar.</summary>
        Private Shared Function ColumnOf(hole As Hole, parameters As LoadingParameters, staggered As Boolean) As Tuple(Of Double, Double)
            Dim stemming = parameters.MinCollarLength + If(staggered, parameters.LoadingDelta, 0.0)
            Return Tuple.Create(stemming, hole.length() - parameters.PlugDistance)
        End Function

        Private Shared Sub AddSection(hole As Hole, parameters As LoadingParameters, from_distance As Double, to_distance As Double)
            Dim charge As New Charge(Nothing, parameters.Explosive, System.Math.Min(hole.Radius, parameters.ChargeRadius))
            hole.Charges.Add(charge)
            charge.SetRange(from_distance, to_distance)
            hole.Load = True
        End Sub

    End Class

End Namespace
