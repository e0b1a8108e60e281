Imports UUBase.Common.Core

Namespace RingGeneration

    ''' <summary>
    ''' Puts charges into a blast and times them. A charge in the blast carries the blast's id, and
    ''' its priming points fire at its time (a pyrotechnic detonator at its first delay not earlier).
    ''' Rings are timed hole by hole from the first hole the sequencing parameters name, outwards
    ''' either side, one hole (two, or a chosen number of charges) on each interhole delay, the
    ''' charges of a hole an interdeck delay apart from toe or collar; the slot's decks go first. A
    ''' ring starts an interrow delay after the ring before it (its start or its last charge). A time
    ''' of <see cref="NextAvailableTime"/> means after the blast's last charge.
    ''' </summary>
    Public Class SequencingAndTimingModule

        ''' <summary>The time that asks for the charge to follow the blast's last charge.</summary>
        Public Const NextAvailableTime As Double = -100000.0

        Public Sub New(blast As Blast, blast_id As Integer)
            Me.Blast = blast
            Me.blastId = blast_id
        End Sub

        Public ReadOnly Property Blast As Blast

        ''' <summary>The id the blast's charges carry.</summary>
        Public ReadOnly Property blastId As Integer

        Private Function ChargesInBlast() As List(Of Charge)
            Blast.ChangesMade()
            Return Blast.Charges
        End Function

        Private Function LastTime() As Double
            Dim times = ChargesInBlast().Select(Function(c) c.startTime).Where(Function(t) Not Double.IsNaN(t)).ToList()
            Return If(times.Count = 0, Double.NaN, times.Max())
        End Function

        ''' <summary>Puts the charge in the blast at the time (see the class); False for a charge of another blast or without priming.</summary>
        Public Function addTiming(charge As Charge, parameters As TimingParameters, time As Double, refresh As Boolean) As Boolean
            If charge Is Nothing OrElse charge.primerCount < 1 Then Return False
            If charge.BlastId <> -1 AndAlso charge.BlastId <> blastId Then Return False
            If time <= NextAvailableTime Then
                Dim last = LastTime()
                time = If(Double.IsNaN(last), parameters.StartDelay, last + parameters.InterholeDelay)
            End If
            TimeCharge(charge, time)
            If refresh Then Blast.ChangesMade()
            Return True
        End Function

        ''' <summary>Puts the deck's charges in the blast together, at the time.</summary>
        Public Function addTiming(deck As SlotDeck, parameters As TimingParameters, time As Double) As Boolean
            If deck Is Nothing OrElse deck.Charges.Count = 0 Then Return False
            If time <= NextAvailableTime Then
                Dim last = LastTime()
                time = If(Double.IsNaN(last), parameters.StartDelay, last + parameters.InterdeckDelay)
            End If
            Dim added = False
            For Each c In deck.Charges
                added = addTiming(c, parameters, time, False) OrElse added
            Next
            Blast.ChangesMade()
            Return added
        End Function

        ''' <summary>Puts the charges of the rings that are in no blast into this one, timed as the sequencing parameters say.</summary>
        Public Function addTiming(rings As IEnumerable(Of Ring), parameters As TimingParameters, sequencing As SequencingParameters) As Boolean
            If rings Is Nothing OrElse parameters Is Nothing Then Return False
            Dim last = LastTime()
            Dim start = If(Double.IsNaN(last), parameters.StartDelay, last + parameters.InterrowDelay)
            Dim timed = TimeRings(rings.Where(Function(r) r IsNot Nothing).ToList(), parameters, If(sequencing, New SequencingParameters()), start,
                                  Function(c) c.BlastId = -1 AndAlso c.primerCount > 0)
            Blast.ChangesMade()
            Return timed
        End Function

        ''' <summary>Takes the charge out of the blast; False when it was not in it.</summary>
        Public Function removeTiming(charge As Charge, parameters As TimingParameters, refresh As Boolean) As Boolean
            If charge Is Nothing OrElse charge.BlastId <> blastId Then Return False
            charge.BlastId = -1
            charge.Sequence = -1
            For Each p In charge.primingPoints
                p.PrimeTime = Double.NaN
                p.Delay = Double.NaN
            Next
            If refresh Then Blast.ChangesMade()
            Return True
        End Function

        Public Function removeTiming(deck As SlotDeck, parameters As TimingParameters, refresh As Boolean) As Boolean
            If deck Is Nothing Then Return False
            Dim removed = False
            For Each c In deck.Charges
                removed = removeTiming(c, parameters, False) OrElse removed
            Next
            If refresh Then Blast.ChangesMade()
            Return removed
        End Function

        ''' <summary>Takes the rings' charges out of the blast.</summary>
        Public Function removeTiming(rings As IEnumerable(Of Ring), parameters As TimingParameters) As Boolean
            If rings Is Nothing Then Return False
            Dim removed = False
            For Each c In rings.Where(Function(r) r IsNot Nothing).SelectMany(Function(r) r.GetRingAndSlotHoles()).SelectMany(Function(h) h.Charges).ToList()
                removed = removeTiming(c, parameters, False) OrElse removed
            Next
            Blast.ChangesMade()
            Return removed
        End Function

        ''' <summary>Numbers the blast's charges from 1 in the order they fire.</summary>
        Public Sub SequenceEachChargeInBlast()
            Dim ordered = ChargesInBlast().OrderBy(Function(c) If(Double.IsNaN(c.startTime), Double.MaxValue, c.startTime)).ToList()
            For i = 0 To ordered.Count - 1
                ordered(i).Sequence = i + 1
            Next
        End Sub

        ''' <summary>
        ''' Puts the charge in the blast at a place in its firing order: it fires with the charge now
        ''' at that place, or after the last. False for a charge of another blast or without priming.
        ''' </summary>
        Public Function SetChargeSequenceAndBlastId(charge As Charge, sequence As Integer) As Boolean
            If charge Is Nothing OrElse sequence < 1 OrElse charge.primerCount < 1 Then Return False
            If charge.BlastId <> -1 AndAlso charge.BlastId <> blastId Then Return False
            Dim ordered = ChargesInBlast().Where(Function(c) c IsNot charge AndAlso Not Double.IsNaN(c.startTime)).OrderBy(Function(c) c.startTime).ToList()
            Dim time As Double
            If sequence <= ordered.Count Then
                time = ordered(sequence - 1).startTime
            Else
                time = If(ordered.Count = 0, 0.0, ordered.Last().startTime + 0.001)
            End If
            TimeCharge(charge, time)
            charge.Sequence = sequence
            Blast.ChangesMade()
            Return True
        End Function

        ''' <summary>
        ''' Times the blast's charges anew. Throws a SequencingException when more explosive than
        ''' the maximum weight per delay would fire on one delay.
        ''' </summary>
        Public Sub reTime(parameters As TimingParameters, sequencing As SequencingParameters)
            If parameters Is Nothing Then Return
            sequencing = If(sequencing, New SequencingParameters())
            Dim members = New HashSet(Of Charge)(ChargesInBlast())
            Dim rings = Blast.Rings.Where(Function(r) r.GetRingAndSlotHoles().SelectMany(Function(h) h.Charges).Any(Function(c) members.Contains(c))).ToList()
            TimeRings(rings, parameters, sequencing, parameters.StartDelay, Function(c) members.Contains(c))
            Blast.ChangesMade()
            If sequencing.MaximumWeightPerDelay > 0 Then
                Dim heaviest = members.Where(Function(c) Not Double.IsNaN(c.startTime)).GroupBy(Function(c) System.Math.Round(c.startTime, 6)).
                    Select(Function(g) g.Sum(Function(c) c.mass)).DefaultIfEmpty(0).Max()
                If heaviest > sequencing.MaximumWeightPerDelay Then
                    Throw New SequencingException(String.Format("{0:0.#} kg of explosive fire on one delay, more than the {1:0.#} kg allowed.", heaviest, sequencing.MaximumWeightPerDelay))
                End If
            End If
        End Sub

        Private Function TimeRings(rings As List(Of Ring), parameters As TimingParameters, sequencing As SequencingParameters, start As Double,
                                   wanted As Func(Of Charge, Boolean)) As Boolean
            If sequencing.RingOrder = 1 Then rings.Reverse()
            Dim timed = False
            Dim ringStart = start
            Dim first = True
            For Each ring In rings
                If Not first Then ringStart += parameters.InterrowDelay
                Dim time = ringStart
                Dim any = False
                ' The slot's decks fire first, one interdeck delay apart.
                If ring.Slot IsNot Nothing Then
                    For Each deck In ring.Slot.Decks
                        Dim charges = deck.Charges.Where(wanted).ToList()
                        If charges.Count = 0 Then Continue For
                        For Each c In charges
                            TimeCharge(c, time)
                        Next
                        time += parameters.InterdeckDelay
                        any = True
                    Next
                End If
                Dim holeStart = If(any, time - parameters.InterdeckDelay + parameters.InterholeDelay, time)
                Dim groupIndex = 0
                For Each group In HoleGroups(ring, sequencing)
                    Dim charges = group.SelectMany(Function(h) OrderedCharges(h, sequencing)).Where(wanted).ToList()
                    If charges.Count = 0 Then Continue For
                    Dim groupTime = holeStart + groupIndex * parameters.InterholeDelay + If(groupIndex > 0, parameters.InsuranceDelayTime, 0.0)
                    For Each h In group
                        Dim deckTime = groupTime
                        For Each c In OrderedCharges(h, sequencing).Where(wanted)
                            TimeCharge(c, deckTime)
                            time = System.Math.Max(time, deckTime)
                            deckTime += parameters.InterdeckDelay
                        Next
                    Next
                    groupIndex += 1
                    any = True
                Next
                If any Then
                    timed = True
                    first = False
                    If Not parameters.TimeAtBeginningOfPreviousRing Then ringStart = time
                End If
            Next
            Return timed
        End Function

        ''' <summary>The charges of a hole in firing order: toe first (deck order 0) or collar first.</summary>
        Private Shared Function OrderedCharges(hole As Hole, sequencing As SequencingParameters) As IEnumerable(Of Charge)
            Return If(sequencing.DeckOrder = 1, hole.Charges.OrderBy(Function(c) c.From), hole.Charges.OrderByDescending(Function(c) c.From))
        End Function

        ''' <summary>
        ''' The ring's holes in groups that fire together: the first hole alone, then outwards either
        ''' side, one hole at a time alternately (two at once, or holes enough for the chosen number
        ''' of charges).
        ''' </summary>
        Private Shared Function HoleGroups(ring As Ring, sequencing As SequencingParameters) As List(Of List(Of Hole))
            Dim holes = ring.Holes.ToList()
            Dim groups As New List(Of List(Of Hole))
            If holes.Count = 0 Then Return groups
            Dim firstIndex As Integer
            Select Case sequencing.FirstHole
                Case 1 : firstIndex = ring.GetMiddleHoleNumericallyIndex(True)
                Case 2 : firstIndex = MiddleByWeight(holes)
                Case 3 : firstIndex = ring.GetLongestBreakThroughHoleIndex(True)
                Case Else : firstIndex = ring.GetLongestHoleIndex(True, True)
            End Select
            If firstIndex < 0 Then firstIndex = 0
            Dim outward As New List(Of Hole) From {holes(firstIndex)}
            For k = 1 To holes.Count
                If firstIndex - k >= 0 Then outward.Add(holes(firstIndex - k))
                If firstIndex + k < holes.Count Then outward.Add(holes(firstIndex + k))
            Next
            groups.Add(New List(Of Hole) From {outward(0)})
            Dim rest = outward.Skip(1).ToList()
            Select Case sequencing.NumberOfHolesAtOnce
                Case 1
                    For i = 0 To rest.Count - 1 Step 2
                        groups.Add(rest.Skip(i).Take(2).ToList())
                    Next
                Case 3
                    Dim group As New List(Of Hole)
                    Dim count = 0
                    For Each h In rest
                        group.Add(h)
                        count += h.Charges.Count
                        If count >= System.Math.Max(1, sequencing.NumberOfUserDefinedCharges) Then
                            groups.Add(group)
                            group = New List(Of Hole)
                            count = 0
                        End If
                    Next
                    If group.Count > 0 Then groups.Add(group)
                Case Else
                    For Each h In rest
                        groups.Add(New List(Of Hole) From {h})
                    Next
            End Select
            Return groups
        End Function

        ''' <summary>The hole at which half the ring's explosive lies on either side.</summary>
        Private Shared Function MiddleByWeight(holes As List(Of Hole)) As Integer
            Dim weights = holes.Select(Function(h) h.Charges.Sum(Function(c) c.mass)).ToList()
            Dim half = weights.Sum() / 2
            Dim running = 0.0
            For i = 0 To weights.Count - 1
                running += weights(i)
                If running >= half Then Return i
            Next
            Return (holes.Count - 1) \ 2
        End Function

        ''' <summary>Puts the charge in the blast: its priming points fire at the time (a pyrotechnic detonator at its first delay not earlier).</summary>
        Private Sub TimeCharge(charge As Charge, time As Double)
            charge.BlastId = blastId
            For Each p In charge.primingPoints
                Dim delay = time
                If p.Detonator IsNot Nothing AndAlso p.Detonator.IsPyrotechnic AndAlso p.Detonator.PyrotechnicDelays IsNot Nothing AndAlso p.Detonator.PyrotechnicDelays.Count > 0 Then
                    Dim fits = p.Detonator.PyrotechnicDelays.Select(Function(x) x.Delay).Where(Function(x) x >= time - 0.0000001).ToList()
                    delay = If(fits.Count > 0, fits.Min(), p.Detonator.PyrotechnicDelays.Max(Function(x) x.Delay))
                End If
                p.Delay = delay
                p.PrimeTime = delay
            Next
        End Sub

    End Class

End Namespace
