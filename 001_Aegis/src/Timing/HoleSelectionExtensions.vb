Imports System.Runtime.CompilerServices

Namespace Timing
    ''' <summary>The priming points of a selection of holes, as the timing manager keeps its two selections in step.</summary>
    Public Module HoleSelectionExtensions
        ''' <summary>Every priming point of the holes.</summary>
        <Extension>
        Public Function GetPrimingPoints(holes As IEnumerable(Of Hole)) As List(Of PrimingPoint)
            Return holes.SelectMany(Function(h) h.GetPrimingPoints()).ToList()
        End Function

        ''' <summary>The holes none of whose priming points is among the given ones.</summary>
        <Extension>
        Public Function GetHolesThatDontHavePrimingPoints(holes As IEnumerable(Of Hole), primingPoints As IEnumerable(Of PrimingPoint)) As List(Of Hole)
            Return holes.Where(Function(h) Not h.GetPrimingPoints().Any(Function(pp) primingPoints.Contains(pp))).ToList()
        End Function
    End Module
End Namespace
