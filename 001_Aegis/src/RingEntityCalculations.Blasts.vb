Imports UUBase.Common.Core

''' <summary>
''' The detonator counts of a ring limited to one blast: only the priming points of the ring's
''' charges that fire in the blast of the given index (the report tables of a blast).
''' </summary>
Partial Public Module RingEntityCalculations

    ''' <summary>
    ''' Walks the charges of every ring and slot hole and keeps only those whose BlastId equals
    ''' blastIndex, so charges of other blasts give no priming points. With no ring the sequence is
    ''' empty, and each count below comes back as an empty dictionary.
    ''' </summary>
    Private Function BlastPrimingPoints(re As RingEntity, blastIndex As Integer) As IEnumerable(Of PrimingPoint)
        Return AllHoles(re).SelectMany(Function(h) h.Charges).Where(Function(c) c.BlastId = blastIndex).SelectMany(Function(c) c.primingPoints)
    End Function

    ''' <summary>
    ''' Same sums as the ring-wide overload, limited to one blast. Priming points without a
    ''' detonator are skipped, and each point adds its NumberOfDetonators rather than one.
    ''' </summary>
    Public Function GetCountByDetonator(re As RingEntity, blastIndex As Integer) As Dictionary(Of Detonator, Integer)
        Dim result As New Dictionary(Of Detonator, Integer)
        For Each pp In BlastPrimingPoints(re, blastIndex).Where(Function(p) p.Detonator IsNot Nothing)
            AddCount(result, pp.Detonator, pp.NumberOfDetonators)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Tuple keys compare item by item, so points with the same detonator and delay merge. Delays
    ''' 25 and 25 with 1 and 2 detonators give one entry of 3. Delays 25 and 25.5 stay apart,
    ''' because the Double is matched exactly.
    ''' </summary>
    Public Function GetCountByDetonatorAndDelay(re As RingEntity, blastIndex As Integer) As Dictionary(Of Tuple(Of Detonator, Double), Integer)
        Dim result As New Dictionary(Of Tuple(Of Detonator, Double), Integer)
        For Each pp In BlastPrimingPoints(re, blastIndex).Where(Function(p) p.Detonator IsNot Nothing)
            AddCount(result, Tuple.Create(pp.Detonator, pp.Delay), pp.NumberOfDetonators)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The leg length is worked out per priming point from its distance to the collar, so one
    ''' detonator splits into one entry per distinct length.
    ''' </summary>
    Public Function GetCountByDetonatorAndLegLength(re As RingEntity, blastIndex As Integer) As Dictionary(Of Tuple(Of Detonator, Double), Integer)
        Dim result As New Dictionary(Of Tuple(Of Detonator, Double), Integer)
        For Each pp In BlastPrimingPoints(re, blastIndex).Where(Function(p) p.Detonator IsNot Nothing)
            AddCount(result, Tuple.Create(pp.Detonator, LegLength(pp)), pp.NumberOfDetonators)
        Next
        Return result
    End Function

    ''' <summary>
    ''' A point joins an existing entry only when its detonator, leg length and delay all match.
    ''' </summary>
    Public Function GetCountByDetonatorLegLengthAndDelay(re As RingEntity, blastIndex As Integer) As Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)
        Dim result As New Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)
        For Each pp In BlastPrimingPoints(re, blastIndex).Where(Function(p) p.Detonator IsNot Nothing)
            AddCount(result, Tuple.Create(pp.Detonator, LegLength(pp), pp.Delay), pp.NumberOfDetonators)
        Next
        Return result
    End Function

End Module
