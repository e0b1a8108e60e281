' Plans explosive charges for loose holes and for slots, groups the new charges into a blast and
' measures the rock that blast breaks. Charging runs ClearCharges and then ChargeHoles, which
' charges loose holes itself and passes each slot to AddSlotDeck; AddSlotDeck sizes a deck with
' NewSlotDeck, and GetEndOfCharge sets where each charge stops. New charges carry BlastId -1 until
' CreateBlast assigns them to a blast added to blastScenario. Their segments are then meshed by
' getWireframeMesh to get a break volume, which is logged as tonnes. FindChargeCollarDepth repeats
' the clear-and-charge cycle with a deepening start of charge until its cost figure meets the
' target.
Imports calmeZo.Aegis.UI.Extensions
Imports calmeZo.Aegis.UI
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Units
Imports UUBase.Common.Core
Imports UUBase.Common.Calculations
Imports UUBase.Common.IO

Partial Public Class slot_blast
    Inherits Form

    ''' <summary>
    ''' Must be set before CreateBlast runs, because each new blast gets its unique name from this
    ''' scenario and is added to its Blasts list.
    ''' </summary>
    Private blastScenario As Scenario

    ''' <summary>
    ''' With force_update_charges True, every charge and deck is removed; otherwise only charges
    ''' with ChargeTypeID 30 to 79 and decks with ChargeTypeCode 30 to 79 (inclusive) go, and others
    ''' stay. Null or empty lists are skipped.
    ''' </summary>
    Private Sub ClearCharges(ByVal holes As List(Of Hole), ByVal slots As List(Of Slot), ByVal force_update_charges As Boolean)

        ' The method does nothing unless k.agb.awqb(2540) is true.
        If Not k.agb.awqb(2540) Then Return

        ' A HashSet so that a ring holding several cleared holes gets notified only once, after
        ' all its holes are done.
        Dim ringes As New HashSet(Of RingEntity)

        If holes IsNot Nothing AndAlso holes.Count > 0 Then
            For Each h In holes

                ' Count is used as a Boolean here, so any non-zero count counts as true.
                If h.Charges IsNot Nothing AndAlso h.Charges.Count Then

                    If force_update_charges Then
                        h.Charges.Clear()
                    Else
                        h.Charges.RemoveAll(Function(c) c.ChargeTypeID >= 30 AndAlso c.ChargeTypeID <= 79)
                    End If

                    ' A hole's Tag is cast to RingEntity, so anything set there must be a
                    ' RingEntity or the cast throws.
                    If h.Tag IsNot Nothing Then
                        ringes.Add(DirectCast(h.Tag, RingEntity))
                    End If

                End If

            Next
        End If

        If slots IsNot Nothing AndAlso slots.Count > 0 Then
            For Each s In slots

                For Each h In s.Holes

                    If force_update_charges Then
                        h.Charges.Clear()
                    Else
                        h.Charges.RemoveAll(Function(c) c.ChargeTypeID >= 30 AndAlso c.ChargeTypeID <= 79)
                    End If

                Next

                If force_update_charges Then
                    s.Decks.Clear()
                Else
                    s.Decks.RemoveAll(Function(d) d.ChargeTypeCode >= 30 AndAlso d.ChargeTypeCode <= 79)
                End If

                ' Raised after both the hole charges and the decks of this slot have changed, so
                ' listeners see the final state.
                s.OnSlotReloaded()
                s.OnSlotHolesUpdated()

            Next
        End If

        ' Rings are notified only after every hole has been processed, so each ring redraws once.
        For Each r In ringes
            r.notifyGeometryChange()
        Next

    End Sub

    ''' <summary>
    ''' Charges each loose hole from start_of_charge down to its end of charge, with one priming
    ''' point, then gives each slot a new deck through AddSlotDeck. Existing charges stay unless
    ''' delete_existing_charges is set, and new charges stack above them.
    ''' </summary>
    Private Sub ChargeHoles(ByVal explosive As Explosive, ByVal primer As Primer, ByVal detonator As Detonator, ByVal holes As List(Of Hole), ByVal slots As List(Of Slot), ByVal plug_distance As Double, ByVal start_of_charge As Double, ByVal minimum_charge_length As Double, ByVal stemming As Double, ByVal delete_existing_charges As Boolean)

        If k.agb.awqb(2544) Then Return

        Dim ringes As New HashSet(Of RingEntity)

        If holes IsNot Nothing AndAlso holes.Count > 0 Then
            For Each h In holes

                ' Clearing happens before GetEndOfCharge, so with deletion on, the charge runs to
                ' the hole end rather than stopping above the old charge.
                If delete_existing_charges Then h.Charges.Clear()
                Dim end_of_charge As Double = GetEndOfCharge(h, plug_distance, stemming)

                ' Example: a hole 20 long with breakthrough and plug 1.5 gives an end of 18.5.
                ' That hole is charged only when 18.5 exceeds minimum_charge_length.
                If end_of_charge <= minimum_charge_length Then Continue For

                ' The section starts at start_of_charge, so the charge can still be shorter than
                ' the minimum. The length check below catches that; with start 3 and end 6 the
                ' section is about 3 long and is dropped when the minimum is 5.
                Dim charge As New Charge(h.Polyline.CloneSection(start_of_charge, end_of_charge), explosive, h.Radius)

                ' -1 marks the charge as not yet in a blast; CreateBlast and the Boolean
                ' GetChargeSegments overload select charges by this value.
                charge.BlastId = -1
                If charge.length >= minimum_charge_length Then

                    ' Every new charge gets one priming point with the chosen primer and
                    ' detonator, and PrimeTime 0.001.
                    Dim priming_point As New PrimingPoint(1, charge, primer, detonator, 1, 1)
                    priming_point.PrimeTime = 0.001
                    charge.primingPoints.Add(priming_point)

                    h.addCharge(charge)

                    If h.Tag IsNot Nothing Then ringes.Add(DirectCast(h.Tag, RingEntity))

                End If

            Next
        End If

        If slots IsNot Nothing AndAlso slots.Count > 0 Then
            For Each s In slots
                ' Slot charges start at start_of_charge, which AddSlotDeck takes as its
                ' minimum_collar.
                AddSlotDeck(s, explosive, start_of_charge, minimum_charge_length, plug_distance, primer, detonator, stemming, delete_existing_charges)
            Next
        End If

        For Each r In ringes
            r.notifyGeometryChange()
        Next

    End Sub

    ''' <summary>
    ''' Returns the depth along the hole at which a new charge must stop. With existing charges, it
    ''' is the From of the list's last charge minus stemming (From 12 and stemming 2 give 10).
    ''' Otherwise it is the hole length, less plug_distance if the hole breaks through.
    ''' </summary>
    Private Function GetEndOfCharge(ByVal hole As Hole, ByVal plug_distance As Double, ByVal stemming As Double) As Double

        If hole.Charges IsNot Nothing AndAlso hole.Charges.Count > 0 Then
            Return hole.Charges.Last.From - stemming
        End If

        Dim end_of_charge As Double = hole.length
        If hole.Breakthrough Then
            end_of_charge -= plug_distance
        End If

        Return end_of_charge

    End Function

    ''' <summary>
    ''' Builds a deck spanning loaded holes in the slot's XZ frame, where depth is the negated
    ''' transformed y. With no decks yet, the collar is the shallowest loaded collar plus
    ''' minimum_collar, and the toe is the deepest loaded toe less the plug on breakthrough holes.
    ''' </summary>
    Public Function NewSlotDeck(ByVal slot As Slot, ByVal minimum_collar As Double, ByVal stemming As Double, ByVal plug_distance As Double) As SlotDeck

        If slot Is Nothing Then Return Nothing

        ' A slot that already has decks gets a new deck that runs from minimum_collar down to
        ' stemming above the last deck's collar.
        If slot.Decks IsNot Nothing AndAlso slot.Decks.Count > 0 Then
            Dim last_deck As SlotDeck = slot.Decks.Last
            Return New SlotDeck(minimum_collar, last_deck.CollarParameter - stemming, slot)
        End If

        Dim m As Double(,) = slot.Coordinates.getXZTransform()

        Dim slot_deck As SlotDeck
        Dim minlvl As Double = Double.PositiveInfinity
        Dim maglvl As Double = Double.NegativeInfinity

        For Each hole In slot.Holes

            If hole.Load Then
                ' Example: collars at y -2 and -3 give depths 2 and 3; with minimum_collar 1 the
                ' deck collar becomes 3.
                minlvl = Math.Min(minlvl, -(Point3Extensions.transform(hole.Collar, m).y) + minimum_collar)
                ' Example: toes at y -25 (breakthrough, plug 1) and -22 give 24 and 22, so the toe
                ' is 24. If no hole is loaded, both levels stay infinite.
                maglvl = Math.Max(maglvl, (-(Point3Extensions.transform(hole.Toe, m).y) - If(hole.Breakthrough, plug_distance, 0)))
            End If

        Next

        slot_deck = New SlotDeck(minlvl, maglvl, slot)
        Return slot_deck

    End Function

    ''' <summary>
    ''' Adds one deck to the slot and charges each loaded hole from minimum_collar to its end of
    ''' charge. Each charge goes on both the hole and the deck, so the two views stay in step.
    ''' </summary>
    Public Sub AddSlotDeck(ByVal slot As Slot, ByVal explosive As Explosive, ByVal minimum_collar As Double, ByVal minimum_charge_length As Double, ByVal plug_distance As Double, ByVal primer As Primer, ByVal detonator As Detonator, ByVal stemming As Double, ByVal delete_existing_charges As Boolean)

        If k.agb.awqb(2548) Then Return

        If slot Is Nothing Then Return

        If delete_existing_charges Then

            For Each h In slot.Holes
                h.Charges.Clear()
            Next

            slot.Decks.Clear()

        End If

        ' The deck is sized after any deletion, so with delete_existing_charges it is built fresh
        ' from the hole geometry instead of stacked under the last deck.
        Dim new_deck As SlotDeck = NewSlotDeck(slot, minimum_collar, stemming, plug_distance)

        slot.Decks.Add(new_deck)

        Dim m As Double(,) = slot.Coordinates.getInverseXZTransform()
        Dim collar As Point3 = Point3Extensions.transform(New Point3(0, -new_deck.CollarParameter, 0), m)
        Dim toe As Point3 = Point3Extensions.transform(New Point3(0, -new_deck.ToeParameter, 0), m)

        Dim charge As Charge

        For Each hole In slot.Holes

            If hole.Load Then
                Dim end_of_charge As Double = GetEndOfCharge(hole, plug_distance, stemming)

                If end_of_charge > minimum_charge_length Then

                    ' The charge starts at minimum_collar along the hole, not at the deck's collar
                    ' level, and ends at GetEndOfCharge, which takes account of charges already on
                    ' that hole.
                    charge = New Charge(hole.Polyline.CloneSection(minimum_collar, end_of_charge), explosive, hole.Radius)

                    If charge.length >= minimum_charge_length Then

                        Dim priming_point As New PrimingPoint(1, charge, primer, detonator, 1, 1)
                        priming_point.PrimeTime = 0.001
                        charge.primingPoints.Add(priming_point)

                        ' Holes missing from SequenceMapping keep the Charge's own sequence
                        ' values.
                        If slot.SequenceMapping.ContainsKey(hole) Then
                            charge.Sequence = slot.SequenceMapping(hole)
                            charge.RelativeSequence = slot.SequenceMapping(hole)
                        End If

                        hole.addCharge(charge)
                        new_deck.Charges.Add(charge)

                    End If

                End If

            End If

        Next

        ' Called once after all holes are charged, so listeners see the new deck and its charges
        ' together.
        slot.OnSlotReloaded()
        slot.OnSlotHolesUpdated()

    End Sub

    ''' <summary>
    ''' Adds a new blast, with automatic timing off, to blastScenario. It claims every charge still
    ''' at BlastId -1 in the given holes and slot holes; charges already in a blast are left alone.
    ''' All decks of the given slots are then set to the new blast index.
    ''' </summary>
    Private Function CreateBlast(ByVal holes As List(Of Hole), ByVal slots As List(Of Slot)) As Blast

        ' The blast is added to the scenario before charges are assigned, and blast.Index is used
        ' as the BlastId on each charge.
        Dim blast As New Blast(ScenarioExtensions.GetUniqueBlastName(blastScenario))
        blastScenario.Blasts.Add(blast)

        blast.AutomaticTiming = False

        If holes IsNot Nothing AndAlso holes.Count > 0 Then
            For Each h In holes
                If h.Charges IsNot Nothing AndAlso h.Charges.Count > 0 Then
                    For Each c In h.Charges
                        If c.BlastId = -1 Then
                            c.BlastId = blast.Index
                            blast.Charges.Add(c)
                        End If
                    Next
                End If
            Next
        End If

        If slots IsNot Nothing AndAlso slots.Count > 0 Then
            For Each s In slots

                If s.Holes IsNot Nothing AndAlso s.Holes.Count > 0 Then

                    For Each h In s.Holes

                        If h.Charges IsNot Nothing AndAlso h.Charges.Count > 0 Then
                            For Each c In h.Charges
                                If c.BlastId = -1 Then
                                    c.BlastId = blast.Index
                                    blast.Charges.Add(c)
                                End If
                            Next
                        End If

                    Next

                End If

                ' This applies to every deck in the slot, including decks from earlier runs.
                For Each d In s.Decks
                    d.SetAllBlastIDs(blast.Index)
                Next

            Next
        End If

        Return blast

    End Function

    ''' <summary>
    ''' Forms a blast from charges already placed, gathers the segments of charges carrying the new
    ''' blast's index and meshes them between first_relieve and last_relieve. The logged values are
    ''' volume, volume times rock_density, and that tonnage times conditioning_cost.
    ''' </summary>
    Private Function CreateBlastFromCharges(ByVal holes As List(Of Hole), ByVal slots As List(Of Slot), ByVal conditioning_cost As Double, ByVal first_relieve As Double, ByVal last_relieve As Double, ByVal rock_density As Double, ByVal fill_color As Color) As Blast

        Dim blast As Blast = Nothing
        Dim slot_segments As List(Of LineSegment) = Nothing
        Dim all_segments As List(Of LineSegment) = Nothing

        If Not k.agb.awqb(2552) Then

            blast = CreateBlast(holes, slots)

            ' Segments are selected by blast.Index, so only charges just claimed by CreateBlast,
            ' or charges already carrying that index, shape the mesh.
            Dim hole_segments As List(Of LineSegment) = GetChargeSegments(holes, blast.Index)
            slot_segments = getLineSegments(slots, blast.Index)
            all_segments = New List(Of LineSegment)

            If hole_segments IsNot Nothing AndAlso hole_segments.Count > 0 Then all_segments.AddRange(hole_segments)

        End If

        If slot_segments IsNot Nothing AndAlso slot_segments.Count > 0 Then all_segments.AddRange(slot_segments)

        Dim m As AegisMesh = getWireframeMesh(all_segments, last_relieve, first_relieve, fill_color)
        blast.BreakMesh = m
        blast.BreakMesh.Color = fill_color

        ' Abs is taken because the mesh volume's sign may depend on face orientation, and tonnes
        ' and cost are taken from this magnitude.
        Dim vol As Double = Math.Abs(m.Volume)
        LogWrite(String.Format(k.agb.awqd(36464), blast.Id, vol, vol * rock_density, Math.Abs(vol * rock_density * conditioning_cost)))

        Return blast

    End Function

    ''' <summary>
    ''' Recharges the given holes and slots and then forms a blast from them. Clearing is not
    ''' forced, so charges outside type IDs 30 to 79 stay and new charges stack above them. The log
    ''' line includes volume times shortfall_as_percent.
    ''' </summary>
    Private Function ChargeAndCreateBlast(ByVal explosive As Explosive, ByVal primer As Primer, ByVal detonator As Detonator, ByVal holes As List(Of Hole), ByVal slots As List(Of Slot), ByVal plug_distance As Double, ByVal start_of_charge As Double, ByVal minimum_charge_length As Double, ByVal stemming As Double, ByVal target_tonnes As Double, ByVal shortfall_as_percent As Double, ByVal tolerance As Double, ByVal rock_density As Double, ByVal first_relieve As Double, ByVal last_relieve As Double, ByVal fill_color As Color) As Blast

        Dim blast As Blast = Nothing
        Dim slot_segments As List(Of LineSegment) = Nothing
        Dim all_segments As List(Of LineSegment) = Nothing

        If Not k.agb.awqb(2556) Then

            ClearCharges(holes, slots, False)
            ChargeHoles(explosive, primer, detonator, holes, slots, plug_distance, start_of_charge, minimum_charge_length, stemming, False)

            blast = CreateBlast(holes, slots)

            Dim hole_segments As List(Of LineSegment) = GetChargeSegments(holes, blast.Index)
            slot_segments = getLineSegments(slots, blast.Index)
            all_segments = New List(Of LineSegment)

            If hole_segments IsNot Nothing AndAlso hole_segments.Count > 0 Then all_segments.AddRange(hole_segments)

        End If

        If slot_segments IsNot Nothing AndAlso slot_segments.Count > 0 Then all_segments.AddRange(slot_segments)

        Dim m As AegisMesh = getWireframeMesh(all_segments, last_relieve, first_relieve, fill_color)
        blast.BreakMesh = m
        blast.BreakMesh.Color = fill_color

        Dim vol As Double = Math.Abs(m.Volume)
        LogWrite(String.Format(k.agb.awqd(36468), blast.Id, vol, vol * rock_density, Math.Abs(vol * shortfall_as_percent)))

        Return blast

    End Function

    ''' <summary>
    ''' Steps the start of charge deeper in each pass, up to 101 passes, recharging and remeshing
    ''' each time. current_cost is shortfall_as_percent times tonnes, and the loop stops when
    ''' current_cost is within tolerance of target_tonnes or falls below it. No blast is created,
    ''' and the last pass's charges stay on the holes.
    ''' </summary>
    Private Sub FindChargeCollarDepth(ByVal explosive As Explosive, ByVal primer As Primer, ByVal detonator As Detonator, ByVal holes As List(Of Hole), ByVal slots As List(Of Slot), ByVal plug_distance As Double, ByVal start_of_charge As Double, ByVal minimum_charge_length As Double, ByVal stemming As Double, ByVal target_tonnes As Double, ByVal shortfall_as_percent As Double, ByVal tolerance As Double, ByVal rock_density As Double, ByVal first_relieve As Double, ByVal last_relieve As Double, ByVal fill_color As Color)

        If k.agb.awqb(2560) Then Return

        Dim step_count As Integer = 100
        Dim step_size As Double = 0.25
        Dim from_collar_depth As Double = start_of_charge
        Dim to_collar_depth As Double = 0

        ' to_collar_depth is the longest hole length over loose holes and slot holes. It only
        ' limits the step size and never ends the loop by itself.
        For Each h In holes
            to_collar_depth = Math.Max(to_collar_depth, h.length)
        Next

        For Each s In slots
            For Each h In s.Holes
                to_collar_depth = Math.Max(to_collar_depth, h.length)
            Next
        Next

        Dim result_tonnes As Double

        For i = 0 To step_count

            ClearCharges(holes, slots, False)
            ChargeHoles(explosive, primer, detonator, holes, slots, plug_distance, from_collar_depth, minimum_charge_length, stemming, False)

            Dim charge_segments = getLineSegments(holes, False)
            Dim bottom_charge_segments = getLineSegments(slots, False)
            Dim all_segments = New List(Of LineSegment)
            If charge_segments IsNot Nothing AndAlso charge_segments.Count > 0 Then all_segments.AddRange(charge_segments)
            If bottom_charge_segments IsNot Nothing AndAlso bottom_charge_segments.Count > 0 Then all_segments.AddRange(bottom_charge_segments)

            Dim result_volume As Double = 0

            If all_segments.Count > 0 Then
                Dim m As AegisMesh = getWireframeMesh(all_segments, last_relieve, first_relieve, fill_color)
                result_volume = Math.Abs(m.Volume)
                ' When the segment list is empty, result_volume stays 0 and the tonnes are zero.
                result_tonnes = result_volume * rock_density
            Else
                result_tonnes = 0
            End If

            Dim current_cost As Double = shortfall_as_percent * result_tonnes

            LogWrite(String.Format(k.agb.awqd(36472), i, from_collar_depth, to_collar_depth, result_tonnes, result_volume, current_cost))

            If Math.Abs(current_cost - target_tonnes) <= tolerance Then
                LogWrite(k.agb.awqd(36476))
                Return
            ElseIf current_cost > target_tonnes Then

                ' The step shrinks tenfold once the gap to the deepest hole is at most the step.
                ' Example: depth 19.8 with max 20 turns a 0.25 step into 0.025.
                If (to_collar_depth - from_collar_depth <= step_size) Then
                    step_size /= 10
                End If

                from_collar_depth += step_size
            Else
                LogWrite(k.agb.awqd(36480))
                Return
            End If

        Next

    End Sub

    ''' <summary>
    ''' Integer overload: returns the segments of this hole's charges whose BlastId equals blastId.
    ''' It returns Nothing for a null hole or an empty charge list, but an empty list when no charge
    ''' matches.
    ''' </summary>
    Private Function GetChargeSegments(ByVal hole As Hole, ByVal blastId As Integer) As List(Of LineSegment)

        If hole Is Nothing Then Return Nothing
        If hole.Charges Is Nothing Then Return Nothing
        If hole.Charges.Count = 0 Then Return Nothing

        Dim segment_list As New List(Of LineSegment)

        For Each charge In hole.Charges
            If charge.BlastId = blastId Then
                segment_list.AddRange(charge.chargePolyline.Segments)
            End If
        Next

        Return segment_list

    End Function

    ''' <summary>
    ''' Boolean overload: with include_already_blasted_charges True it takes every charge, and
    ''' otherwise only charges still at BlastId -1. Overload resolution picks this overload only for
    ''' Boolean arguments.
    ''' </summary>
    Private Function GetChargeSegments(ByVal hole As Hole, ByVal include_already_blasted_charges As Boolean) As List(Of LineSegment)

        If hole Is Nothing Then Return Nothing
        If hole.Charges Is Nothing Then Return Nothing
        If hole.Charges.Count = 0 Then Return Nothing

        Dim segment_list As New List(Of LineSegment)

        For Each charge In hole.Charges
            If include_already_blasted_charges Then
                segment_list.AddRange(charge.chargePolyline.Segments)
            Else
                If charge.BlastId = -1 Then
                    segment_list.AddRange(charge.chargePolyline.Segments)
                End If
            End If
        Next

        Return segment_list

    End Function

    ''' <summary>
    ''' Merges the per-hole Integer overload results, skipping Nothing and empty ones. It returns
    ''' Nothing only when the hole list itself is null or empty.
    ''' </summary>
    Private Function GetChargeSegments(ByVal holes As List(Of Hole), ByVal blastId As Integer) As List(Of LineSegment)

        If holes Is Nothing OrElse holes.Count = 0 Then Return Nothing

        Dim segment_list As New List(Of LineSegment)

        For Each hole In holes
            Dim l = GetChargeSegments(hole, blastId)
            If l IsNot Nothing AndAlso l.Count > 0 Then segment_list.AddRange(l)
        Next

        Return segment_list

    End Function

End Class
