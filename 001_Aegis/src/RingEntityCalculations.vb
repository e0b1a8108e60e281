Imports UUBase.Common.Core

''' <summary>
''' A ring's counts and amounts (holes, charges, primers, detonators, explosive masses), over the
''' ring's holes and its slot's holes unless the name says slot only.
''' </summary>
Public Module RingEntityCalculations

    ''' <summary>
    ''' Returns the ring's holes together with its slot's holes, as the ring gives them. A missing
    ''' entity or ring gives an empty list, which is why every sum and dictionary below comes back
    ''' empty instead of failing.
    ''' </summary>
    Private Function AllHoles(re As RingEntity) As List(Of Hole)
        If re Is Nothing OrElse re.Ring Is Nothing Then Return New List(Of Hole)
        Return re.Ring.GetRingAndSlotHoles()
    End Function

    ''' <summary>
    ''' Only the slot's holes, copied into a new list. It is empty when there is no entity, ring or
    ''' slot.
    ''' </summary>
    Private Function SlotHoles(re As RingEntity) As List(Of Hole)
        If re Is Nothing OrElse re.Ring Is Nothing OrElse re.Ring.Slot Is Nothing Then Return New List(Of Hole)
        Return re.Ring.Slot.Holes.ToList()
    End Function

    ''' <summary>
    ''' Every priming point of every charge in the ring and slot holes, with no blast filter. The
    ''' blast overloads use BlastPrimingPoints instead.
    ''' </summary>
    Private Function AllPrimingPoints(re As RingEntity) As IEnumerable(Of PrimingPoint)
        Return AllHoles(re).SelectMany(Function(h) h.Charges).SelectMany(Function(c) c.primingPoints)
    End Function

    ''' <summary>
    ''' Adds count to the key's running total and starts the entry the first time the key is seen. A
    ''' count of zero still creates the entry.
    ''' </summary>
    Private Sub AddCount(Of TKey)(counts As Dictionary(Of TKey, Integer), key As TKey, count As Integer)
        If counts.ContainsKey(key) Then counts(key) += count Else counts.Add(key, count)
    End Sub

    ''' <summary>The leg a detonator needs to reach the collar from its priming point.</summary>
    Private Function LegLength(pp As PrimingPoint) As Double
        ' Only reached after the callers have dropped priming points without a detonator, so
        ' Detonator is set here.
        Return pp.Detonator.GetLegLength(pp.distanceToCollar)
    End Function

    ''' <summary>
    ''' Sums Charge.mass per explosive over ring and slot charges. A charge with no explosive is
    ''' counted under no key.
    ''' </summary>
    Public Function GetMassByExplosive(re As RingEntity) As Dictionary(Of Explosive, Double)
        Dim result As New Dictionary(Of Explosive, Double)
        For Each c In AllHoles(re).SelectMany(Function(h) h.Charges).Where(Function(ch) ch.Explosive IsNot Nothing)
            If result.ContainsKey(c.Explosive) Then result(c.Explosive) += c.mass Else result.Add(c.Explosive, c.mass)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Adds each priming point's NumberOfPrimers under its primer, so a point carrying two primers
    ''' counts as two. Points with no primer are skipped.
    ''' </summary>
    Public Function GetCountByPrimer(re As RingEntity) As Dictionary(Of Primer, Integer)
        Dim result As New Dictionary(Of Primer, Integer)
        For Each pp In AllPrimingPoints(re).Where(Function(p) p.Primer IsNot Nothing)
            AddCount(result, pp.Primer, pp.NumberOfPrimers)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Counts over all blasts of the ring. The overloads taking a blast index filter by the
    ''' charge's BlastId first.
    ''' </summary>
    Public Function GetCountByDetonator(re As RingEntity) As Dictionary(Of Detonator, Integer)
        Dim result As New Dictionary(Of Detonator, Integer)
        For Each pp In AllPrimingPoints(re).Where(Function(p) p.Detonator IsNot Nothing)
            AddCount(result, pp.Detonator, pp.NumberOfDetonators)
        Next
        Return result
    End Function

    ''' <summary>
    ''' A detonator fired at two different delays gives two entries, one for each delay.
    ''' </summary>
    Public Function GetCountByDetonatorAndDelay(re As RingEntity) As Dictionary(Of Tuple(Of Detonator, Double), Integer)
        Dim result As New Dictionary(Of Tuple(Of Detonator, Double), Integer)
        For Each pp In AllPrimingPoints(re).Where(Function(p) p.Detonator IsNot Nothing)
            AddCount(result, Tuple.Create(pp.Detonator, pp.Delay), pp.NumberOfDetonators)
        Next
        Return result
    End Function

    Public Function GetCountByDetonatorAndLegLength(re As RingEntity) As Dictionary(Of Tuple(Of Detonator, Double), Integer)
        Dim result As New Dictionary(Of Tuple(Of Detonator, Double), Integer)
        For Each pp In AllPrimingPoints(re).Where(Function(p) p.Detonator IsNot Nothing)
            AddCount(result, Tuple.Create(pp.Detonator, LegLength(pp)), pp.NumberOfDetonators)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Three-part keys: a priming point lands in an existing entry only when detonator, leg length
    ''' and delay are all equal.
    ''' </summary>
    Public Function GetCountByDetonatorLegLengthAndDelay(re As RingEntity) As Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)
        Dim result As New Dictionary(Of Tuple(Of Detonator, Double, Double), Integer)
        For Each pp In AllPrimingPoints(re).Where(Function(p) p.Detonator IsNot Nothing)
            AddCount(result, Tuple.Create(pp.Detonator, LegLength(pp), pp.Delay), pp.NumberOfDetonators)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The whole-ring counts here and below defer to the Ring's own methods. They give 0 when the
    ''' entity or its ring is missing.
    ''' </summary>
    Public Function GetHoleCount(re As RingEntity) As Integer
        Return If(re?.Ring Is Nothing, 0, re.Ring.GetHoleCount())
    End Function

    Public Function GetSurveyedHoleCount(re As RingEntity) As Integer
        Return If(re?.Ring Is Nothing, 0, re.Ring.GetSurveyedHoleCount())
    End Function

    Public Function GetBreakthroughCount(re As RingEntity) As Integer
        Return If(re?.Ring Is Nothing, 0, re.Ring.GetBreakthroughCount())
    End Function

    Public Function GetChargeCount(re As RingEntity) As Integer
        Return If(re?.Ring Is Nothing, 0, re.Ring.GetChargeCount())
    End Function

    Public Function GetPrimerCount(re As RingEntity) As Integer
        Return If(re?.Ring Is Nothing, 0, re.Ring.GetPrimerCount())
    End Function

    Public Function GetPivotCount(re As RingEntity) As Integer
        Return If(re?.Ring Is Nothing, 0, re.Ring.GetPivotCount())
    End Function

    ''' <summary>
    ''' The slot-only counts read the slot's holes alone, so they are 0 for a ring without a slot.
    ''' </summary>
    Public Function GetSlotHoleCount(re As RingEntity) As Integer
        Return SlotHoles(re).Count
    End Function

    Public Function GetSlotChargeCount(re As RingEntity) As Integer
        Return SlotHoles(re).Sum(Function(h) h.Charges.Count)
    End Function

    ''' <summary>
    ''' Sums each slot charge's primerCount. This is not the priming points' NumberOfPrimers that
    ''' GetCountByPrimer adds up.
    ''' </summary>
    Public Function GetSlotPrimerCount(re As RingEntity) As Integer
        Return SlotHoles(re).SelectMany(Function(h) h.Charges).Sum(Function(c) c.primerCount)
    End Function

    ''' <summary>
    ''' Gives 0, not NaN, when there is no ring, so totals over several rings can add it without a
    ''' check.
    ''' </summary>
    Public Function CalculateLengthDrilled(re As RingEntity) As Double
        Return If(re?.Ring Is Nothing, 0, re.Ring.CalculateTotalLengthDrilled())
    End Function

End Module
