Imports System.Drawing.Drawing2D
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.Positioning
Imports UUBase.Common.Sorting

''' <summary>
''' Draws a ring in the section of a plane (the ring view, the ring report item and the blast
''' timing and sequence views): its holes, slot holes and slot outline, charges and primers, pivot
''' and reference points, the rings before and after it (light table), adjacent rings, planned holes
''' under surveyed ones, hole lengths, angles and timings, and the hot and selected items. The
''' geometry is taken into the 2-D frame of the plane once, when the renderer is made; the hit tests
''' (GetHoleNearest, GetChargeNearest, GetPrimerNearest, GetDeckContaining, PointInSlot) take screen
''' coordinates.
''' </summary>
Public Class RingRenderer2D
    Inherits SectionRenderer2D

    ''' <summary>The timings written beside a hole.</summary>
    Public Class DelayTimingData
        ''' <summary>
        ''' Built by Timings for each ring or surveyed hole that has priming points. The dictionary
        ''' is kept as given.
        ''' </summary>
        Public Sub New(hole As Hole, position_2d As PointF, hole_vector As VectorF, delay_timings As Dictionary(Of Double, Double))
            Me.Hole = hole
            Me.Position2D = position_2d
            Me.HoleVector = hole_vector
            Me.DelayTimings = delay_timings
        End Sub

        Public ReadOnly Property Hole As Hole
        ''' <summary>Where the label is anchored, in the plane's 2-D frame.</summary>
        Public ReadOnly Property Position2D As PointF
        ''' <summary>The hole's direction (collar to toe) in the plane's 2-D frame.</summary>
        Public ReadOnly Property HoleVector As VectorF
        ''' <summary>Firing time (ms) of each priming point of the hole, with its delay number.</summary>
        Public ReadOnly Property DelayTimings As Dictionary(Of Double, Double)
    End Class

    ''' <summary>Pick distance (pixels) of the hit tests.</summary>
    Private Const HitTolerance As Single = 6.0F

    ''' <summary>
    ''' Fixed at construction. All the 2-D lists below are taken from this ring once, in
    ''' BuildGeometry.
    ''' </summary>
    Private ReadOnly _ringEntity As RingEntity
    Private _activeRing As RingEntity
    ''' <summary>
    ''' Each entry is a hole's 2-D line with its radius in model units. The radius sets the drawn
    ''' width and is the least pick distance in the hit tests. Unsurveyed ring holes only.
    ''' </summary>
    Private _holes As New List(Of Tuple(Of PolylineF, Single))
    Private _surveyedHoles As New List(Of Tuple(Of PolylineF, Single))
    ''' <summary>
    ''' Planned lines of surveyed holes. Their associated object is the surveyed Hole itself, and
    ''' FindLine and GetHoleNearest never search this list, so a pick or highlight always resolves
    ''' to the surveyed line.
    ''' </summary>
    Private _plannedHoles As New List(Of Tuple(Of PolylineF, Single))
    ''' <summary>
    ''' Third item: True when the slot hole's collar or toe is farther from the viewing plane than
    ''' its radius, so it is drawn in the out-of-plane dash style.
    ''' </summary>
    Private _slotHoles As New List(Of Tuple(Of PolylineF, Single, Boolean))
    Private _charges As New List(Of Tuple(Of PolylineF, Single))
    Private _slotCharges As New List(Of Tuple(Of PolylineF, Single))
    ''' <summary>
    ''' The primer's 2-D position, the radius of its charge (not of the primer), and the priming
    ''' point itself for hit tests and highlights.
    ''' </summary>
    Private _primers As New List(Of Tuple(Of PointF, Single, PrimingPoint))
    Private _pivots As New List(Of PointF)
    Private _slotPivots As New List(Of PointF)
    Private _slotBoundary As PathF
    Private _slotDecks As New List(Of Tuple(Of PathF, SlotDeck))
    ''' <summary>
    ''' Stays at the default PointF (origin) when the ring has no reference point, and the reference
    ''' marks are then drawn there.
    ''' </summary>
    Private _referencePoint As PointF
    ''' <summary>
    ''' Refilled on every Render, so it shows the ring set's order at the last draw.
    ''' </summary>
    Private _ringsAhead As New List(Of RingEntity)
    Private _ringsBehind As New List(Of RingEntity)
    ''' <summary>
    ''' Set to -1 when no blast filter applies. Any other value is compared with Charge.BlastId in
    ''' ShownCharges.
    ''' </summary>
    Private _hiddenBlastIndex As Integer = -1

#Region "Constructors"

    ''' <summary>A ring drawn in the plane through its reference point.</summary>
    Public Sub New(ring_entity As RingEntity, reference_point As Point3)
        ' With no ring plane or no reference point, ViewingPlaneThrough gives Nothing and the base
        ' is built without a plane.
        Me.New(ring_entity, ViewingPlaneThrough(ring_entity, reference_point))
    End Sub

    ''' <summary>A ring drawn in the given plane.</summary>
    Public Sub New(ring_entity As RingEntity, plane As CoordinatePlane3)
        ' The base must be built first, because BuildGeometry needs its plane and transform. With
        ' no transform it returns and leaves every list empty.
        MyBase.New(plane)
        _ringEntity = ring_entity
        _activeRing = ring_entity
        BuildGeometry()
    End Sub

    Private Shared Function ViewingPlaneThrough(ring_entity As RingEntity, reference_point As Point3) As CoordinatePlane3
        ' Prefers the Ring's own plane and falls back to the entity's. Only its normal is kept, so
        ' the view is parallel to the ring plane but passes through the given point.
        Dim ringPlane As Plane3 = If(ring_entity?.Ring?.plane, ring_entity?.getPlane())
        If ringPlane Is Nothing OrElse reference_point Is Nothing Then Return Nothing
        Return New CoordinatePlane3(reference_point, ringPlane.normal)
    End Function

#End Region

#Region "Geometry"

    ''' <summary>The ring whose items are drawn.</summary>
    Public ReadOnly Property Ring As Ring
        Get
            Return _ringEntity?.Ring
        End Get
    End Property

    Private Function ToPolyline(points As IEnumerable(Of Point3), item As Object) As PolylineF
        ' Only lines built here widen the model extent. Charges, primers and pivots are converted
        ' directly, so they never move CenterPointOfRing.
        Dim points2d = To2d(points.ToList())
        For Each p In points2d
            IncludeInExtent(p)
        Next
        Return New PolylineF(points2d, item)
    End Function

    ''' <summary>Takes the ring's items into the plane's 2-D frame and sets the model extent.</summary>
    Private Sub BuildGeometry()
        ' Returning here leaves every list empty. Drawing then shows nothing of the ring, and each
        ' hit test gives Nothing or False.
        If _ringEntity Is Nothing OrElse _ringEntity.Ring Is Nothing OrElse _transform Is Nothing Then Return
        Dim theRing As Ring = _ringEntity.Ring

        For Each h As Hole In theRing.Holes
            ' A hole with fewer than two points is skipped together with its charges and primers,
            ' because AddCharges is below the Continue.
            If h.Polyline Is Nothing OrElse h.Polyline.points.Count < 2 Then Continue For
            Dim line = Tuple.Create(ToPolyline(h.Polyline.points, h), CSng(h.Radius))
            ' A surveyed hole goes to its own list and brings its planned line, but only when the
            ' planned line has at least two points.
            If h.IsSurveyed Then
                _surveyedHoles.Add(line)
                If h.Planned IsNot Nothing AndAlso h.Planned.Polyline IsNot Nothing AndAlso h.Planned.Polyline.points.Count > 1 Then
                    _plannedHoles.Add(Tuple.Create(ToPolyline(h.Planned.Polyline.points, h), CSng(h.Planned.Radius)))
                End If
            Else
                _holes.Add(line)
            End If
            ' Charges of surveyed and unsurveyed holes share one list, so charge picking and
            ' drawing treat them alike.
            AddCharges(h, _charges)
        Next

        For Each p As Point3 In theRing.PivotPoints
            _pivots.Add(To2d(p))
        Next

        If theRing.Slot IsNot Nothing Then
            Dim slot As Slot = theRing.Slot
            For Each h As Hole In slot.Holes
                If h.Polyline Is Nothing OrElse h.Polyline.points.Count < 2 Then Continue For
                ' A slot hole that leaves the plane by more than its radius is drawn out of plane.
                Dim outOfPlane As Boolean = System.Math.Abs(_plane.signedDistanceTo(h.Collar)) > h.Radius OrElse System.Math.Abs(_plane.signedDistanceTo(h.Toe)) > h.Radius
                _slotHoles.Add(Tuple.Create(ToPolyline(h.Polyline.points, h), CSng(h.Radius), outOfPlane))
                AddCharges(h, _slotCharges)
            Next
            For Each p As Point3 In slot.PivotPoints
                _slotPivots.Add(To2d(p))
            Next
            ' In the ring's plane the slot covers the band of its outer holes, collar to toe, widened by their radius
            ' (its pattern's boundary lies across the ring's plane, where it has no area).
            Dim outer = slot.OuterHoles
            ' The first and last outer holes form the two long edges, so the band's sides follow
            ' the order OuterHoles gives them in.
            If outer.Length > 0 Then
                Dim across As VectorF = To2d(slot.Coordinates.uVector).Norm()
                Dim left = outer.First(), right = outer.Last()
                ' The corners run left collar, left toe, right toe, right collar, each pushed
                ' outward along the slot's u axis by its own hole's radius. Example: radius 0.05
                ' moves the left edge 0.05 to the negative u side.
                _slotBoundary = New PathF({To2d(left.Collar) - CSng(left.Radius) * across, To2d(left.Toe) - CSng(left.Radius) * across,
                                           To2d(right.Toe) + CSng(right.Radius) * across, To2d(right.Collar) + CSng(right.Radius) * across})
            End If
            ' Must run after the slot holes are collected, because DeckOutline measures the deck's
            ' width from _slotHoles.
            For Each deck As SlotDeck In slot.Decks
                Dim outline = DeckOutline(deck)
                If outline IsNot Nothing Then _slotDecks.Add(Tuple.Create(outline, deck))
            Next
        End If

        If _ringEntity.ReferencePoint IsNot Nothing Then
            ' Taken into the extent too, so a ring whose holes were all skipped still centres on
            ' its reference point.
            _referencePoint = To2d(_ringEntity.ReferencePoint)
            IncludeInExtent(_referencePoint)
        End If
    End Sub

    ''' <summary>
    ''' Adds to the given charge list but always to the single _primers list. Charges of fewer than
    ''' two points are skipped along with their primers.
    ''' </summary>
    Private Sub AddCharges(h As Hole, target As List(Of Tuple(Of PolylineF, Single)))
        For Each c As Charge In h.Charges
            If c.chargePolyline Is Nothing OrElse c.chargePolyline.points.Count < 2 Then Continue For
            target.Add(Tuple.Create(New PolylineF(To2d(c.chargePolyline.points.ToList()), c), CSng(c.Radius)))
            For Each pp As PrimingPoint In c.primingPoints
                If pp.Position Is Nothing Then Continue For
                _primers.Add(Tuple.Create(To2d(pp.Position), CSng(c.Radius), pp))
            Next
        Next
    End Sub

    ''' <summary>The outline of a slot deck: the slot's outer holes between the deck's collar and toe.</summary>
    Private Function DeckOutline(deck As SlotDeck) As PathF
        ' Without collar, toe or slot holes there is no width to measure, so the deck gets no
        ' outline and cannot be hit or highlighted.
        If deck.Collar Is Nothing OrElse deck.Toe Is Nothing OrElse _slotHoles.Count = 0 Then Return Nothing
        Dim axis As Vector3 = deck.Toe - deck.Collar
        If axis.magnitude() = 0 Then Return Nothing
        ' The 2-D perpendicular of the deck axis, normalised, so offsets along it are in model
        ' units.
        Dim across As VectorF = To2d(axis).Perp().Norm()
        Dim halfWidth As Single = 0
        Dim collar2d As PointF = To2d(deck.Collar), toe2d As PointF = To2d(deck.Toe)
        For Each h In _slotHoles
            For Each p As PointF In h.Item1.Points
                ' The half width is the farthest any slot-hole point lies from the deck axis, plus
                ' that hole's radius. Example: a point 1.5 across with radius 0.05 gives 1.55.
                halfWidth = System.Math.Max(halfWidth, System.Math.Abs(VectorF.FromDifferenceOf(p, collar2d).dotProduct(across)) + h.Item2)
            Next
        Next
        If halfWidth = 0 Then Return Nothing
        ' A rectangle centred on the deck axis from collar to toe, 2 × halfWidth wide.
        Return New PathF({collar2d + halfWidth * across, toe2d + halfWidth * across, toe2d - halfWidth * across, collar2d - halfWidth * across})
    End Function

    ''' <summary>The centre of the ring's items in the plane's 2-D frame.</summary>
    Public ReadOnly Property CenterPointOfRing As PointF
        Get
            ' An infinite minimum means no line or point was ever added to the extent, so the
            ' centre falls back to the reference point.
            If Single.IsInfinity(_xMin) Then Return _referencePoint
            Return New PointF((_xMin + _xMax) / 2.0F, (_yMin + _yMax) / 2.0F)
        End Get
    End Property

#End Region

#Region "Display properties"

    Public Property ActiveRing As RingEntity
        Get
            Return _activeRing
        End Get
        Set(value As RingEntity)
            _activeRing = value
        End Set
    End Property

    Public Property ShowHoles As Boolean = True
    Public Property HoleColor As Color = Color.Black
    Public Property HoleScale As Single = 1.0F
    Public Property HoleLineStyle As DashStyle = DashStyle.Solid

    Public Property ShowSurveyedHoles As Boolean = True
    Public Property SurveyedHoleColor As Color = Color.DarkBlue
    Public Property SurveyedHoleScale As Single = 1.0F
    Public Property SurveyedHoleLineStyle As DashStyle = DashStyle.Solid

    ''' <summary>Draws the planned holes of surveyed holes.</summary>
    Public Property ShowPlanOverlay As Boolean
    Public Property PlanOverlayLineStyle As LineStyle2 = New LineStyle2(Color.Gray, 1.0F, DashStyle.Dash)

    Public Property ShowCharges As Boolean = True
    Public Property ChargeScale As Single = 1.0F
    Public Property UseDefaultExplosiveColor As Boolean
    Public Property DefaultExplosiveColor As Color = Color.Orange
    Public Property ShowPrimers As Boolean = True
    Public Property UseDefaultPrimerColor As Boolean
    Public Property DefaultPrimerColor As Color = Color.Red
    ''' <summary>The blast whose charges are drawn lit (-1: all charges in their own colour).</summary>
    Public Property BlastId As Integer = -1

    Public Property ShowSlotBackground As Boolean
    Public Property slotHoleOutOfPlaneStyle As DashStyle = DashStyle.Dot

    Public Property ShowPivotPoints As Boolean = True
    Public Property PivotPointColor As Color = Color.Blue
    Public Property ShowReferencePoint As Boolean
    Public Property ReferencePointColor As Color = Color.Red
    Public Property ReferenceLineLengthAbove As Single = 5.0F
    Public Property ReferenceLineLengthBelow As Single = 5.0F
    Public Property ShowHorizontalReferenceLine As Boolean
    ''' <summary>The ring set's reference line (drawn in the report's path style when UsePathReportStyle is set).</summary>
    Public Property ReferenceLine As AegisPath

    Public Property ShowHoleCollarPivotLine As Boolean
    Public Property HoleCollarPivotLineColor As Color = Color.Gray
    Public Property HoleCollarPivotLineScale As Single = 1.0F
    Public Property HoleCollarPivotLineStyle As DashStyle = DashStyle.Dash

    Public Property ShowLightTableHoles As Boolean
    Public Property LightTableRingsAhead As Integer
    Public Property LightTableRingsBehind As Integer
    Public Property LightTableRingsAheadLineStyle As LineStyle2 = New LineStyle2(Color.LightGreen, 1.0F, DashStyle.Solid)
    Public Property LightTableRingsBehindLineStyle As LineStyle2 = New LineStyle2(Color.LightBlue, 1.0F, DashStyle.Solid)
    Public Property LightTableRingsAheadCharges As Integer
    Public Property LightTableRingsBehindCharges As Integer
    Public Property LightTableRingsAheadChargesLineStyle As LineStyle2 = New LineStyle2(Color.LightGreen, 1.0F, DashStyle.Solid)
    Public Property LightTableRingsBehindChargesLineStyle As LineStyle2 = New LineStyle2(Color.LightBlue, 1.0F, DashStyle.Solid)

    Public Property AdjacentRingSettings As AdjacentRingsDisplaySettings
    Public Property AdjacentRings As List(Of RingEntity)

    Public Property ShowHoleAngles As Boolean
    Public Property HoleAngleRoundingPrecision As Integer
    Public Property ShowHoleLengths As Boolean
    Public Property HoleLengthRoundingPrecision As Integer
    Public Property HoleLengthAndAngleFont As Font = SystemFonts.DefaultFont
    Public Property HoleLengthAndAngleTextAlignment As GDIHelper.TextAlignmentOptions = GDIHelper.TextAlignmentOptions.Aligned
    Public Property HoleLengthAndAngleTextOffset As Single
    Public Property Units As UnitType

    Public Property TimingFont As Font
    Public Property TimingFontColor As Color = Color.Black
    Public Property TimingOffset As Point
    Public Property TimingPosition As TablePositionOptions.TimingPositioning
    Public Property DistanceAlongBorehole As Single
    Public Property ShowDelayType As TableSortOptions.RingDelayTypeFilter
    Public Property DelayRoundingProvider As RoundingWithTrailingZeros
    Public Property BackgroundColor As Color = Color.White

    ''' <summary>The view is seen from the other side (pivot dimensions are mirrored).</summary>
    Public Property ReflectView As Boolean
    Public Property ShowPivotDimensions As Boolean
    Public Property DimensionLineMinimumLength As Double
    Public Property DimensionTextMinimumLength As Double
    Public Property PivotEndCapSize As Single = 3.0F
    Public Property PivotDimensionColor As Color = Color.Black
    Public Property PivotDimensionFont As Font = SystemFonts.DefaultFont
    Public Property PivotDimensionTextOffset As Single
    Public Property PivotDimensionUnits As UnitType

    Public Property ShowDrillRigBoundingBox As Boolean
    Public Property DrillRigBoundingBoxStyle As LineStyle2 = New LineStyle2(Color.Gray, 1.0F, DashStyle.Dash)

    Public Property RendererDisplaySettings As RingRendererDisplaySettings
    Public Property RemoteDrillingModel As RemoteDrillingModel

    ''' <summary>Hides the charges of every blast but the given one (blast_index in the scenario's blasts).</summary>
    Public Sub HideChargesByBlast(hide As Boolean, blast_index As Integer)
        ' Passing hide False resets the index to -1. The index is matched against each charge's
        ' BlastId in ShownCharges.
        _hiddenBlastIndex = If(hide, blast_index, -1)
    End Sub

    ''' <summary>The rings before this one in its ring set shown on the light table.</summary>
    Public ReadOnly Property RingsAhead As List(Of RingEntity)
        Get
            Return _ringsAhead
        End Get
    End Property

    ''' <summary>The rings after this one in its ring set shown on the light table.</summary>
    Public ReadOnly Property RingsBehind As List(Of RingEntity)
        Get
            Return _ringsBehind
        End Get
    End Property

#End Region

#Region "Hot and selected items"

    Public Property HotHole As Hole
    Public Property HotCharge As Charge
    Public Property HotDeck As SlotDeck
    Public Property HotPrimer As PrimingPoint
    Public Property SlotHot As Boolean
    Public Property HotPolygon As PathF

    Public Property SelectedHole As Hole
    Public Property SelectedCharge As Charge
    Public Property SelectedDeck As SlotDeck
    Public Property SelectedPrimer As PrimingPoint
    Public Property SlotSelected As Boolean
    Public Property SelectedPolygon As PathF

    Public Sub ClearSelectionAndHot()
        ' Clears both hot and selected state, the slot flags and the polygons. Hit tests and the
        ' geometry lists are not affected.
        HotHole = Nothing : HotCharge = Nothing : HotDeck = Nothing : HotPrimer = Nothing : SlotHot = False : HotPolygon = Nothing
        SelectedHole = Nothing : SelectedCharge = Nothing : SelectedDeck = Nothing : SelectedPrimer = Nothing : SlotSelected = False : SelectedPolygon = Nothing
    End Sub

    ''' <summary>The 2-D line of the selected hole, or else of the selected charge.</summary>
    Public ReadOnly Property SelectedPolyline As PolylineF
        Get
            ' CObj gives the If operator a common type. When both are set the hole wins, and with
            ' neither set the line is Nothing.
            Dim line = FindLine(If(CObj(SelectedHole), SelectedCharge))
            Return line?.Item1
        End Get
    End Property

    Private Function FindLine(item As Object) As Tuple(Of PolylineF, Single)
        If item Is Nothing Then Return Nothing
        ' Matches by reference in holes, surveyed holes, charges and slot charges, in that order.
        ' Planned holes are not searched.
        For Each list In {_holes, _surveyedHoles, _charges, _slotCharges}
            For Each t In list
                If t.Item1.AssociatedObject Is item Then Return t
            Next
        Next
        For Each t In _slotHoles
            ' Slot-hole tuples carry the out-of-plane flag, so a two-item tuple is made for the
            ' callers.
            If t.Item1.AssociatedObject Is item Then Return Tuple.Create(t.Item1, t.Item2)
        Next
        Return Nothing
    End Function

    Private Function FindPrimer(item As PrimingPoint) As Tuple(Of PointF, Single, PrimingPoint)
        If item Is Nothing Then Return Nothing
        ' Matched by reference, so only a priming point collected in AddCharges is found.
        Return _primers.FirstOrDefault(Function(t) t.Item3 Is item)
    End Function

    Private Function FindDeck(item As SlotDeck) As Tuple(Of PathF, SlotDeck)
        If item Is Nothing Then Return Nothing
        Return _slotDecks.FirstOrDefault(Function(t) t.Item2 Is item)
    End Function

#End Region

#Region "Hit tests"

    Private Function ToModel(x As Single, y As Single) As PointF
        ' Maps screen pixels into the plane's 2-D model frame, the frame all stored geometry is
        ' in.
        Return screenTo2DModel(x, y)
    End Function

    Private Function Tolerance(radius As Single) As Single
        ' Pick distance in model units is the larger of the item's radius and 6 pixels divided by
        ' the view scale. Example: scale 30 gives 0.2, so a hole of radius 0.05 is picked within
        ' 0.2. A missing viewport or zero scale counts as scale 1.
        Dim scale As Single = If(Viewport Is Nothing OrElse Viewport.Scale = 0, 1.0F, Viewport.Scale)
        Return System.Math.Max(radius, HitTolerance / scale)
    End Function

    Private Function Nearest(lines As IEnumerable(Of Tuple(Of PolylineF, Single)), p As PointF) As Object
        Dim best As Object = Nothing
        Dim bestDistance As Single = Single.MaxValue
        For Each t In lines
            Dim d As Single = t.Item1.DistanceTo(p)
            ' Each line is tested against its own tolerance. Among several within reach the
            ' closest wins, and the strict comparison keeps the first of equal distances.
            If d <= Tolerance(t.Item2) AndAlso d < bestDistance Then
                bestDistance = d
                best = t.Item1.AssociatedObject
            End If
        Next
        Return best
    End Function

    ''' <summary>The hole (ring or slot hole) drawn under the screen point, or Nothing.</summary>
    Public Function GetHoleNearest(x As Single, y As Single) As Hole
        Dim p = ToModel(x, y)
        ' Surveyed and slot holes can be picked too; planned holes cannot.
        Dim lines = _holes.Concat(_surveyedHoles).Concat(_slotHoles.Select(Function(t) Tuple.Create(t.Item1, t.Item2)))
        Return TryCast(Nearest(lines, p), Hole)
    End Function

    ''' <summary>The charge drawn under the screen point, or Nothing.</summary>
    Public Function GetChargeNearest(x As Single, y As Single) As Charge
        ' Gives Nothing whenever charges are not drawn at all.
        If Not ShowCharges Then Return Nothing
        Return TryCast(Nearest(_charges.Concat(_slotCharges), ToModel(x, y)), Charge)
    End Function

    ''' <summary>The priming point drawn under the screen point, or Nothing.</summary>
    Public Function GetPrimerNearest(x As Single, y As Single) As PrimingPoint
        If Not ShowPrimers Then Return Nothing
        Dim p = ToModel(x, y)
        Dim best As PrimingPoint = Nothing
        Dim bestDistance As Single = Single.MaxValue
        For Each t In _primers
            ' Straight distance to the primer point. The tolerance uses the charge radius scaled
            ' like the drawn charges.
            Dim d As Single = VectorF.FromDifferenceOf(p, t.Item1).Length()
            If d <= Tolerance(t.Item2 * ChargeScale) AndAlso d < bestDistance Then
                bestDistance = d
                best = t.Item3
            End If
        Next
        Return best
    End Function

    ''' <summary>The slot deck whose outline holds the screen point, or Nothing.</summary>
    Public Function GetDeckContaining(x As Single, y As Single) As SlotDeck
        Dim p = ToModel(x, y)
        For Each t In _slotDecks
            ' The first deck in slot order whose outline holds the point wins, so overlapping
            ' decks resolve to the earlier one.
            If t.Item1.ContainsPoint(p) Then Return t.Item2
        Next
        Return Nothing
    End Function

    ''' <summary>Whether the screen point is inside the slot's outline.</summary>
    Public Function PointInSlot(x As Single, y As Single) As Boolean
        ' Always False for a ring without a slot or without outer holes, since then no boundary
        ' was built.
        Return _slotBoundary IsNot Nothing AndAlso _slotBoundary.ContainsPoint(ToModel(x, y))
    End Function

#End Region

#Region "Drawing"

    Private Function PrimingPointSettings() As RingViewPrimingPointDisplaySettings
        ' Falls back to the default settings when the renderer settings or their priming point
        ' part are missing.
        Return If(RendererDisplaySettings?.PrimingPointDisplaySettings, RingViewPrimingPointDisplaySettings.DefaultValue())
    End Function

    ''' <summary>The lines of other rings' holes (or charges) taken into this plane.</summary>
    Private Function OtherRingLines(rings As IEnumerable(Of RingEntity), charges As Boolean) As List(Of Tuple(Of PolylineF, Single))
        ' Built afresh on each call and not added to the model extent, so other rings never move
        ' CenterPointOfRing. The rendered ring itself is skipped.
        Dim result As New List(Of Tuple(Of PolylineF, Single))
        If rings Is Nothing Then Return result
        For Each re In rings
            If re Is Nothing OrElse re.Ring Is Nothing OrElse re Is _ringEntity Then Continue For
            For Each h As Hole In re.Ring.GetRingAndSlotHoles()
                If charges Then
                    For Each c As Charge In h.Charges
                        If c.chargePolyline IsNot Nothing AndAlso c.chargePolyline.points.Count > 1 Then
                            result.Add(Tuple.Create(New PolylineF(To2d(c.chargePolyline.points.ToList()), c), CSng(c.Radius)))
                        End If
                    Next
                ElseIf h.Polyline IsNot Nothing AndAlso h.Polyline.points.Count > 1 Then
                    result.Add(Tuple.Create(New PolylineF(To2d(h.Polyline.points.ToList()), h), CSng(h.Radius)))
                End If
            Next
        Next
        Return result
    End Function

    ''' <summary>The rings count places before (negative step) or after this one in its ring set.</summary>
    Private Function NeighbourRings(count As Integer, stepSign As Integer) As List(Of RingEntity)
        ' A negative stepSign walks towards the start of the ring set. Example: index 3, count 2,
        ' stepSign -1 gives the rings at 2 and 1. The walk stops at either end, and a ring missing
        ' from its set gives none.
        Dim result As New List(Of RingEntity)
        Dim rs = _ringEntity?.RingSet
        If rs Is Nothing OrElse count <= 0 Then Return result
        Dim index As Integer = rs.RingEntities.IndexOf(_ringEntity)
        If index < 0 Then Return result
        For i = 1 To count
            Dim j = index + stepSign * i
            If j < 0 OrElse j >= rs.RingEntities.Count Then Exit For
            result.Add(rs.RingEntities(j))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Covers ring and surveyed holes only, not slot holes. PrimeTime × 1000 gives the key in ms,
    ''' so 0.025 becomes 25. Priming points firing at the same time keep the first point's delay
    ''' number.
    ''' </summary>
    Private Function Timings() As List(Of DelayTimingData)
        Dim result As New List(Of DelayTimingData)
        For Each t In _holes.Concat(_surveyedHoles)
            Dim h = CType(t.Item1.AssociatedObject, Hole)
            Dim points = h.GetPrimingPoints()
            If points.Count = 0 Then Continue For
            Dim values As New Dictionary(Of Double, Double)
            For Each pp In points
                Dim time As Double = pp.PrimeTime * 1000.0
                If Not values.ContainsKey(time) Then values.Add(time, pp.GetDelayNumber())
            Next
            Dim anchor As PointF
            Select Case TimingPosition
                Case TablePositionOptions.TimingPositioning.Collar
                    anchor = t.Item1.Points.First()
                Case TablePositionOptions.TimingPositioning.Toe
                    anchor = t.Item1.Points.Last()
                Case Else
                    ' Neither collar nor toe: anchored at the hole's first priming point, or at
                    ' the toe when that point has no position.
                    anchor = If(points(0).Position Is Nothing, t.Item1.Points.Last(), To2d(points(0).Position))
            End Select
            result.Add(New DelayTimingData(h, anchor, VectorF.FromDifferenceOf(t.Item1.Points.Last(), t.Item1.Points.First()), values))
        Next
        Return result
    End Function

    ''' <summary>The charges drawn: those of the shown blast only when charges are hidden by blast.</summary>
    Private Function ShownCharges(list As List(Of Tuple(Of PolylineF, Single))) As List(Of Tuple(Of PolylineF, Single))
        ' Without a filter the same list is returned, not a copy.
        If _hiddenBlastIndex < 0 Then Return list
        Return list.Where(Function(t) CType(t.Item1.AssociatedObject, Charge).BlastId = _hiddenBlastIndex).ToList()
    End Function

    Public Overrides Sub Render(g As Graphics, focused As Boolean)
        If _viewport Is Nothing OrElse _ringEntity Is Nothing Then Return
        ' The model-to-screen matrix, used by g.MultiplyTransform for model-space drawing and
        ' passed directly to the screen-space drawers.
        Dim m As Matrix = _matrix
        Dim settings = RendererDisplaySettings

        ' Grid lines under everything: where the X, Y and Z grid planes cross the ring's plane.
        If settings IsNot Nothing AndAlso settings.GridDisplaySettings IsNot Nothing AndAlso settings.GridDisplaySettings.ShowGridLines Then
            _gridOverlayRenderer.GridSettings = settings.GridDisplaySettings
            _gridOverlayRenderer.ViewingPlane = _plane
            _gridOverlayRenderer.ViewQuad = _viewQuad
            _gridOverlayRenderer.SetupGridlines(ScaleMultipler)
            _gridOverlayRenderer.Draw(g, m, _transform, _bounds)
        End If

        ' The slot boundary is drawn when it is hot or selected even with the background off, and
        ' before any holes so they lie on top.
        If ShowSlotBackground OrElse SlotHot OrElse SlotSelected Then
            RingViewDrawer.DrawSlotBoundry(g, _viewport, _slotBoundary, SlotHot, SlotSelected, focused, ShowSlotBackground)
        End If

        ' Model space: lines whose width is a hole's or charge's diameter.
        Dim state As GraphicsState = g.Save()
        ' Drawing in model units from here to Restore, so line widths taken from radii scale with
        ' the zoom.
        g.MultiplyTransform(m)

        ' Fetches the larger of the hole and charge counts once, and each drawing then Takes its
        ' own count. Example: 2 rings for holes and 3 for charges fetches 3, and holes use the
        ' first 2.
        _ringsAhead = NeighbourRings(System.Math.Max(LightTableRingsAhead, LightTableRingsAheadCharges), -1)
        _ringsBehind = NeighbourRings(System.Math.Max(LightTableRingsBehind, LightTableRingsBehindCharges), 1)
        ' Light-table charges are drawn only while ShowLightTableHoles is set, even when charge
        ' counts are non-zero.
        If ShowLightTableHoles Then
            RingViewDrawer.DrawLightTableHoles(g, OtherRingLines(_ringsAhead.Take(LightTableRingsAhead), False), LightTableRingsAheadLineStyle,
                                               OtherRingLines(_ringsBehind.Take(LightTableRingsBehind), False), LightTableRingsBehindLineStyle)
            RingViewDrawer.DrawLightTableCharges(g, OtherRingLines(_ringsAhead.Take(LightTableRingsAheadCharges), True), LightTableRingsAheadChargesLineStyle,
                                                 OtherRingLines(_ringsBehind.Take(LightTableRingsBehindCharges), True), LightTableRingsBehindChargesLineStyle)
        End If

        If AdjacentRings IsNot Nothing AndAlso AdjacentRings.Count > 0 AndAlso AdjacentRingSettings IsNot Nothing AndAlso AdjacentRingSettings.ShowAdjacentRings Then
            RingViewDrawer.DrawHoles(g, OtherRingLines(AdjacentRings, False), AdjacentRingSettings.AdjacentRingsHoleStyle)
        End If

        ' Drawn before the current holes so the surveyed lines sit over their planned ones.
        If ShowPlanOverlay AndAlso PlanOverlayLineStyle IsNot Nothing Then
            RingViewDrawer.DrawHoles(g, _plannedHoles, PlanOverlayLineStyle)
        End If
        If ShowHoles Then
            ' Slot holes follow ShowHoles and the ring-hole colour. Only their out-of-plane ones
            ' switch to slotHoleOutOfPlaneStyle.
            RingViewDrawer.DrawHoles(g, _holes, HoleColor, HoleScale, HoleLineStyle)
            RingViewDrawer.DrawSlotHoles(g, _slotHoles, HoleColor, HoleScale, HoleLineStyle, slotHoleOutOfPlaneStyle)
        End If
        If ShowSurveyedHoles Then
            RingViewDrawer.DrawHoles(g, _surveyedHoles, SurveyedHoleColor, SurveyedHoleScale, SurveyedHoleLineStyle)
        End If

        If ShowCharges Then
            ' Both charge lists are filtered by blast before drawing. BlastId here is the one
            ' shown lit, separate from the hiding index.
            RingViewDrawer.DrawCharges(g, ShownCharges(_charges), ShownCharges(_slotCharges), DefaultExplosiveColor, UseDefaultExplosiveColor, ChargeScale,
                                       DefaultPrimerColor, UseDefaultPrimerColor, _plane, BlastId, ShowPrimers, PrimingPointSettings())
            If ShowPrimers Then
                ' Primers are passed only when their charge is among the shown charges of
                ' _charges, so hiding a blast also hides the primers of its ring holes.
                Dim shown = ShownCharges(_charges).Select(Function(t) t.Item1.AssociatedObject).ToList()
                RingViewDrawer.DrawPrimers(g, _primers.Where(Function(t) shown.Contains(t.Item3.Charge)).ToList(), DefaultPrimerColor, UseDefaultPrimerColor, ChargeScale, PrimingPointSettings())
            End If
        End If

        ' A ShowDelayType of 0 turns the timings off. They also need a font and a rounding
        ' provider before anything is drawn.
        If ShowDelayType <> 0 AndAlso TimingFont IsNot Nothing AndAlso DelayRoundingProvider IsNot Nothing Then
            RingViewDrawer.DrawTimings(g, TimingFont, 1.0, New PointF(TimingOffset.X, TimingOffset.Y), Timings(), DistanceAlongBorehole, BackgroundColor,
                                       TimingPosition = TablePositionOptions.TimingPositioning.Collar, ShowDelayType, TimingFontColor, DelayRoundingProvider, _viewport.Scale)
        End If
        ' Back to screen space. Everything after this is positioned through m explicitly, so
        ' marker and text sizes stay fixed in pixels.
        g.Restore(state)

        ' Screen space.
        If ShowHoleCollarPivotLine Then
            ' Collar-to-pivot lines cover unsurveyed ring holes and slot holes, not surveyed
            ' holes.
            RingViewDrawer.DrawCollarToPivotLines(g, _holes, _slotHoles, m, New LineStyle2(HoleCollarPivotLineColor, HoleCollarPivotLineScale, HoleCollarPivotLineStyle), _transform, _ringEntity)
        End If
        If ShowPivotPoints Then
            RingViewDrawer.DrawPivots(g, m, _pivots, _slotPivots, PivotPointColor)
        End If
        If ShowReferencePoint Then
            RingViewDrawer.DrawReferencePoint(g, m, _referencePoint, ReferencePointColor)
        End If
        If ShowReferenceLine Then
            Dim style As New LineStyle2(ReferenceLineColor, ReferenceLineThickness, ReferenceLineStyle)
            ' Without a reference line, Nothing is passed as the report style.
            RingViewDrawer.DrawReferenceLine(g, m, _referencePoint, style, ReferenceLineLengthAbove, ReferenceLineLengthBelow, UsePathReportStyle, ReferenceLine?.ReportStyle)
        End If
        If ShowHorizontalReferenceLine Then
            RingViewDrawer.DrawHorizontalReferenceLine(g, m, _referencePoint, New LineStyle2(ReferenceLineColor, ReferenceLineThickness, ReferenceLineStyle), ReferenceLineLengthBelow, ReferenceLineLengthAbove)
        End If
        If ShowHoleLengths OrElse ShowHoleAngles Then
            ' Lengths and angles are written for ring and surveyed holes, but not for slot holes.
            RingViewDrawer.DrawHoleLengthsAndAngles(g, _holes.Concat(_surveyedHoles).ToList(), m, Units, HoleLengthRoundingPrecision, HoleAngleRoundingPrecision,
                                                    HoleLengthAndAngleFont, HoleLengthAndAngleTextOffset, HoleLengthAndAngleTextAlignment,
                                                    _ringEntity.RingSet?.Drill?.RotationAngularConvention, _ringEntity.RingSet?.Scenario?.Project, ShowHoleLengths, ShowHoleAngles)
        End If
        If ShowDrillRigBoundingBox AndAlso DrillRigBoundingBoxStyle IsNot Nothing Then
            ' The box depends on the ring entity and the view scale, so it is recomputed on every
            ' draw.
            RingViewDrawer.DrawDrillRigBoundingBox(g, _ringEntity, _viewport.Scale, _transform, m, DrillRigBoundingBoxStyle)
        End If

        If settings IsNot Nothing Then
            Dim rendering = _viewport.GetRenderingViewport()
            ' The circle overlays use ring and slot holes together and are rebuilt on every draw,
            ' marking the selected hole.
            Dim allHoles = _ringEntity.Ring.GetRingAndSlotHoles()
            If settings.ToeCircleOverlayDisplaySettings IsNot Nothing Then
                Dim toes As New ToeCollarCircleOverlay(allHoles, _plane, ToeCollarCircleOverlay.DrawPoint.Toe) With {.DisplaySettings = settings.ToeCircleOverlayDisplaySettings}
                ' The first argument is 0, and the selected hole goes to both the toe and collar
                ' overlays.
                toes.Update(0, SelectedHole, False)
                toes.Draw(g, rendering)
            End If
            If settings.CollarCircleOverlayDisplaySettings IsNot Nothing Then
                Dim collars As New ToeCollarCircleOverlay(allHoles, _plane, ToeCollarCircleOverlay.DrawPoint.Collar) With {.DisplaySettings = settings.CollarCircleOverlayDisplaySettings}
                collars.Update(0, SelectedHole, False)
                collars.Draw(g, rendering)
            End If
            If RemoteDrillingModel IsNot Nothing AndAlso settings.RemoteDrillingDisplaySettings IsNot Nothing Then
                Dim remote As New RemoteDrillingOverlay() With {.RemoteDrillingModel = RemoteDrillingModel, .DisplaySettings = settings.RemoteDrillingDisplaySettings}
                ' Drawn only when a remote drilling model has been set, and in the same plane as
                ' the ring.
                remote.Draw(g, rendering, _plane, True)
            End If
        End If

        ' The elevation scale along the left edge.
        If ShowScale OrElse (settings IsNot Nothing AndAlso settings.GridOverlayToDisplay = SettingsEnumerations.GridType.Elevation) Then
            ' Shown when requested directly or when the grid type is elevation, even if ShowScale
            ' is off.
            ShowScaleOverlay(g)
        End If

        ' Hot and selected items on top.
        RingViewDrawer.DrawHighlightedHoleOrCharge(g, _viewport, FindLine(If(CObj(HotHole), HotCharge)), FindLine(If(CObj(SelectedHole), SelectedCharge)), focused)
        ' Highlights are drawn last so hot and selected items stay above everything else. Lookups
        ' that give Nothing draw nothing.
        RingViewDrawer.DrawHighlightedSlotDeck(g, _viewport, FindDeck(HotDeck), FindDeck(SelectedDeck), focused)
        RingViewDrawer.DrawHighlightedPrimer(g, _viewport, FindPrimer(HotPrimer), FindPrimer(SelectedPrimer), focused)
        ' The polygons are drawn as given; the hit tests never set them.
        RingViewDrawer.DrawHighlightedPolygon(g, _viewport, HotPolygon, SelectedPolygon, focused)
    End Sub

#End Region

End Class
