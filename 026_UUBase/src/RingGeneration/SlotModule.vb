Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace RingGeneration

    ''' <summary>
    ''' Places, drills and charges the slot of a ring. A slot's coordinates have their origin at the
    ''' pivot it is drilled from and their normal against its direction; its holes are the slot
    ''' pattern's holes at their (x, y) in that plane, drilled parallel along the slot from where
    ''' each leaves the drift to the slot's end (where the centre line leaves the stope or breaks into
    ''' a void, short of a contact, or at the length asked). Decks are measured along the centre line
    ''' from the origin.
    ''' </summary>
    Public Class SlotModule

        Public Sub New(drill_placement_module As DrillPlacementModule, ring_generator As RingGenerator, drill_path As PiecewiseLinearPath3)
            DrillPlacementModule = drill_placement_module
            RingGenerator = ring_generator
            DrillPath = drill_path
        End Sub

        Public ReadOnly Property DrillPlacementModule As DrillPlacementModule
        Public ReadOnly Property RingGenerator As RingGenerator

        ''' <summary>The path the drill travels along the drift; when known, slots are placed where it crosses the ring.</summary>
        Public ReadOnly Property DrillPath As PiecewiseLinearPath3

        ''' <summary>
        ''' The slot of a ring: from the drill region's pivot under its middle (the manual region's,
        ''' else one set up in the drift where the drill path crosses the ring, or at the middle of
        ''' the ring's drift), along the drill direction; drilled but not yet charged. Nothing without
        ''' a slot pattern.
        ''' </summary>
        Public Function PlaceSlot(plane As Plane3, drill_direction As Vector3, parameters As SlotParameters, azimuth As Double,
                                  manual_region As PivotingRegion2, use_region_as_drift As Boolean, ignore_drill_region As Boolean) As Slot
            If parameters Is Nothing OrElse parameters.SlotPattern Is Nothing Then Return Nothing
            If RingGenerator Is Nothing Then Throw New DrillingException("There is no ring generator to drill the slot with.")
            Dim region = If(manual_region, SetupRegion(plane, azimuth))
            Dim d = drill_direction.norm()
            Dim ends = region.FindExtremePoints(d)
            Dim origin = region.FindNearestPivot(New Line(Point3.midpoint(ends.Item1, ends.Item2), d))
            Dim m = -1 * plane.normal
            Dim slot As New Slot(New CoordinatePlane3(origin, d.crossProduct(m).norm(), m), parameters.SlotPattern.Id) With {
                .Boundary = parameters.SlotPattern.Boundary}
            DrillSlotHoles(slot, parameters, azimuth, manual_region, use_region_as_drift, ignore_drill_region)
            Return slot
        End Function

        Private Function SetupRegion(plane As Plane3, azimuth As Double) As PivotingRegion2
            If DrillPlacementModule Is Nothing Then Throw New DrillingException("There is no drill placement module to place the slot with.")
            Dim reference As Point3 = Nothing
            If DrillPath IsNot Nothing Then reference = DrillPath.intersectionPoint(plane)
            If reference Is Nothing Then
                RingGenerator.GenerateSlice(plane)
                Dim points = RingGenerator.VoidSegments.Select(Function(s) s.Midpoint()).ToList()
                If points.Count = 0 Then Throw New DrillingException("The ring's plane does not cut any drift (void mesh).")
                reference = New Point3(points.Average(Function(p) p.X), points.Average(Function(p) p.Y), points.Average(Function(p) p.Z))
            End If
            Return DrillPlacementModule.SetupDrill(plane, 0, 0, reference, azimuth, False)
        End Function

        ''' <summary>Drills the slot's holes to where its centre line ends; False when it cannot be drilled.</summary>
        Public Function DrillSlotHoles(slot As Slot, parameters As SlotParameters, azimuth As Double, region As PivotingRegion2,
                                       use_region_as_drift As Boolean, ignore_drill_region As Boolean) As Boolean
            Return Drill(slot, parameters, region, use_region_as_drift, ignore_drill_region, Double.NaN)
        End Function

        ''' <summary>Drills the slot's holes the given length beyond where its centre line leaves the drift; False when it cannot be drilled.</summary>
        Public Function DrillSlotHolesToLength(slot As Slot, length As Double, parameters As SlotParameters, azimuth As Double, region As PivotingRegion2,
                                               use_region_as_drift As Boolean, ignore_drill_region As Boolean) As Boolean
            If Not length > 0 Then Return False
            Return Drill(slot, parameters, region, use_region_as_drift, ignore_drill_region, length)
        End Function

        Private Function Drill(slot As Slot, parameters As SlotParameters, region As PivotingRegion2, use_region_as_drift As Boolean,
                               ignore_drill_region As Boolean, length As Double) As Boolean
            If slot Is Nothing OrElse slot.Coordinates Is Nothing OrElse parameters Is Nothing OrElse parameters.SlotPattern Is Nothing OrElse RingGenerator Is Nothing Then Return False
            Dim coords = slot.Coordinates
            Dim d = -1 * coords.normal
            ' The ring's plane holds the centre line: it is spanned by the slot's direction and its u axis.
            Dim plane As New Plane3(coords.origin, coords.vVector)
            RingGenerator.GenerateSlice(plane)
            Dim drift = If(use_region_as_drift AndAlso region IsNot Nothing, region.PlacementBoundary(plane).GetSegments(), Nothing)
            Dim rules As New DrillingParameters With {
                .MinHoleLength = 0, .MaxHoleLength = If(parameters.UseMaxLength, parameters.MaxLength, 0),
                .IgnoreContacts = parameters.IgnoreContacts, .OffsetToContact = parameters.OreContactOffset,
                .ExtendToBreakthrough = parameters.ExtendToBreakthrough}
            Dim maxLength = If(RingGenerator.Drill IsNot Nothing, RingGenerator.Drill.MaximumHoleLength, 0.0)

            Dim centre = RingGenerator.Cast(coords.origin, d, rules, maxLength, drift)
            If centre Is Nothing Then
                slot.ErrorData = "The slot's centre line does not reach the stope."
                Return False
            End If
            Dim collarAt = (centre.Collar - coords.origin).dotProduct(d)
            Dim toeAt = If(Double.IsNaN(length), (centre.Toe - coords.origin).dotProduct(d), collarAt + length)

            slot.Holes.Clear()
            slot.SlotPatternHoleIndexMapping.Clear()
            slot.SequenceMapping.Clear()
            slot.PivotPoints.Clear()
            slot.PivotPoints.Add(coords.origin)
            Dim errors As New List(Of String)
            Dim patternHoles = parameters.SlotPattern.Holes
            For i = 0 To patternHoles.Count - 1
                Dim p = patternHoles(i)
                Dim start = coords.origin + p.X * coords.uVector + p.Y * coords.vVector
                Dim along = New Line(start, d)
                Dim collar = RingGenerator.FindCollar(along, plane)
                If drift IsNot Nothing Then
                    Dim out = Crossings(start, d, drift)
                    If out.Count > 0 AndAlso IsInside(start, drift, plane.normal) Then collar = start + out(0) * d
                End If
                Dim toe = start + toeAt * d
                If (toe - collar).dotProduct(d) <= Tolerance Then
                    errors.Add(String.Format("Slot hole {0} could not be drilled.", If(String.IsNullOrEmpty(p.ID), (i + 1).ToString(), p.ID)))
                    Continue For
                End If
                Dim hole As New Hole(p.ID, New Polyline({collar, toe}), p.Radius) With {.IsSlotHole = True, .PivotPoint = coords.origin, .Breakthrough = centre.Breakthrough AndAlso Double.IsNaN(length)}
                slot.Holes.Add(hole)
                slot.SlotPatternHoleIndexMapping(hole) = i
                slot.SequenceMapping(hole) = p.Sequence
            Next
            If Not ignore_drill_region AndAlso region IsNot Nothing Then
                Dim pivot = region.FindNearestPivot(New Line(coords.origin, d))
                If pivot.distanceTo(coords.origin) > PivotingRegion2.BoundaryHalfWidth Then errors.Insert(0, "The slot lies outside the drill region.")
            End If
            slot.ErrorData = String.Join(" ", errors)
            slot.OnSlotHolesUpdated()
            Return slot.Holes.Count > 0
        End Function

        ''' <summary>
        ''' Cuts the slot's charged column (from the collar stemming past where the centre line
        ''' leaves the drift to the toe plug) into decks: one, or with inert decks added, decks of at
        ''' most the longest charge with inert decks between. Decks shorter than the minimum charge
        ''' are left out.
        ''' </summary>
        Public Sub SetupSlotDecks(slot As Slot, parameters As SlotParameters)
            If slot Is Nothing OrElse parameters Is Nothing OrElse slot.Coordinates Is Nothing Then Return
            slot.Decks.Clear()
            If slot.Holes.Count = 0 Then Return
            Dim d = -1 * slot.Coordinates.normal
            Dim origin = slot.Coordinates.origin
            Dim collarAt = slot.Holes.Min(Function(h) (h.Collar - origin).dotProduct(d))
            Dim toeAt = slot.Holes.Max(Function(h) (h.Toe - origin).dotProduct(d))
            Dim start = collarAt + parameters.MinCollarLength
            Dim finish = toeAt - parameters.PlugDistance
            If parameters.AddInertDecks AndAlso parameters.MaxChargeLength > 0 Then
                Do While finish - start >= parameters.MinChargeLength
                    Dim toe = System.Math.Min(finish, start + parameters.MaxChargeLength)
                    slot.Decks.Add(New SlotDeck(start, toe, slot))
                    start = toe + parameters.InertDeckLength
                Loop
            ElseIf finish - start >= parameters.MinChargeLength Then
                slot.Decks.Add(New SlotDeck(start, finish, slot))
            End If
        End Sub

        ''' <summary>Charges each deck in the slot holes the pattern loads, over the stretch of each hole the deck spans.</summary>
        Public Sub LoadSlotDecks(slot As Slot, parameters As SlotParameters)
            If slot Is Nothing OrElse parameters Is Nothing OrElse slot.Coordinates Is Nothing Then Return
            Dim d = -1 * slot.Coordinates.normal
            Dim origin = slot.Coordinates.origin
            For Each hole In slot.Holes
                hole.Charges.Clear()
                hole.Load = False
            Next
            If parameters.Explosive Is Nothing Then Return
            For Each deck In slot.Decks
                deck.Charges.Clear()
                For Each hole In slot.Holes
                    If Not IsLoaded(slot, hole, parameters) Then Continue For
                    Dim collarAt = (hole.Collar - origin).dotProduct(d)
                    Dim fromDistance = System.Math.Max(0, deck.CollarParameter - collarAt)
                    Dim toDistance = System.Math.Min(hole.length(), deck.ToeParameter - collarAt)
                    If toDistance - fromDistance < parameters.MinChargeLength Then Continue For
                    Dim charge As New Charge(Nothing, parameters.Explosive, System.Math.Min(hole.Radius, parameters.ChargeRadius))
                    hole.Charges.Add(charge)
                    charge.SetRange(fromDistance, toDistance)
                    deck.Charges.Add(charge)
                    hole.Load = True
                Next
            Next
            slot.OnSlotReloaded()
        End Sub

        Private Shared Function IsLoaded(slot As Slot, hole As Hole, parameters As SlotParameters) As Boolean
            Dim index As Integer
            If Not slot.SlotPatternHoleIndexMapping.TryGetValue(hole, index) Then Return True
            Return index < parameters.SlotPattern.Holes.Count AndAlso parameters.SlotPattern.Holes(index).Loaded
        End Function

    End Class

End Namespace
