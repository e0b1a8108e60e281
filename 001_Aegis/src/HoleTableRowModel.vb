Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The values of one hole (with the charges its table shows) for the hole tables: the cells of
''' its rows (GetRows), the totals row (GetTotalRow) and the per-hole values a custom formula
''' reads (PerHoleTableHeader.EvaluateFormula). Values are read from the hole, its charges and its
''' ring entity. A getter's metric flag gives metres, millimetres (diameters) and kilograms when
''' True, else feet, inches and pounds. Angles are in radians unless the name says otherwise;
''' delays in milliseconds.
''' </summary>
Public Class HoleTableRowModel

    ''' <summary>
    ''' Shared by every instance. length() hands this converter values already in metres and calls
    ''' ConvertFromBase only when metric is False, so the converter is only ever used to turn metres
    ''' into feet.
    ''' </summary>
    Private Shared ReadOnly _lengthConverter As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Feet, UUBase.Common.Math.Units.Length.Unit.Meter)
    ''' <summary>
    ''' Used only by diameter(), which first turns a radius in metres into a diameter in
    ''' millimetres. ConvertFromBase then gives inches: a radius of 0.0445 m becomes 89 mm, or about
    ''' 3.5 in.
    ''' </summary>
    Private Shared ReadOnly _diameterConverter As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Inch, UUBase.Common.Math.Units.Length.Unit.Millimeter)
    ''' <summary>
    ''' weight() uses this only when metric is False, turning the kilograms summed from charge
    ''' masses into pounds.
    ''' </summary>
    Private Shared ReadOnly _weightConverter As New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.lb, UUBase.Common.Math.Units.Weight.unit.kgs)

    ''' <summary>
    ''' Never Nothing, because the constructor replaces a missing list with an empty one. Its order
    ''' sets the order of the per-deck rows and the deck numbers shown in the Deck column.
    ''' </summary>
    Private ReadOnly _charges As List(Of Charge)
    ''' <summary>
    ''' May be Nothing; the default Item property then returns NaN instead of a distance.
    ''' </summary>
    Private ReadOnly _remoteDrillingModel As RemoteDrillingModel

    ''' <summary>
    ''' The hole is read by most members without a null check, so a hole must be given. Ring and
    ''' remoteDrillingModel may be Nothing; members that need them return Nothing, NaN or an empty
    ''' cell.
    ''' </summary>
    Public Sub New(hole As Hole, charges As List(Of Charge), ring As RingEntity, remoteDrillingModel As RemoteDrillingModel)
        Me.Hole = hole
        Me.Ring = ring
        ' A Nothing list counts as no charges. Count-based values such as DistanceToChargeCollar
        ' then give NaN, while sums such as ChargeLength give 0.
        _charges = If(charges, New List(Of Charge))
        _remoteDrillingModel = remoteDrillingModel
    End Sub

    Public ReadOnly Property Hole As Hole
    Public ReadOnly Property Ring As RingEntity

#Region "Units"

    ''' <summary>
    ''' Every getter funnels its lengths through here. Values stay in metres when metric is True;
    ''' otherwise they become feet, so 10 m gives about 32.81 ft.
    ''' </summary>
    Private Shared Function length(value As Double, metric As Boolean) As Double
        Return If(metric, value, _lengthConverter.ConvertFromBase(value))
    End Function

    ''' <summary>
    ''' Converts each value on its own and returns a new list in the same order, so per-charge and
    ''' per-primer lists stay aligned with the charges they came from.
    ''' </summary>
    Private Shared Function lengths(values As IEnumerable(Of Double), metric As Boolean) As List(Of Double)
        Return values.Select(Function(v) length(v, metric)).ToList()
    End Function

    Private Shared Function diameter(radius As Double, metric As Boolean) As Double
        ' The factor 2000 does two steps at once: doubling the radius gives the diameter, and
        ' multiplying by 1000 turns metres into millimetres. A radius of 0.051 m gives 102 mm.
        Return If(metric, 2000.0 * radius, _diameterConverter.ConvertFromBase(2000.0 * radius))
    End Function

    Private Shared Function weight(value As Double, metric As Boolean) As Double
        Return If(metric, value, _weightConverter.ConvertFromBase(value))
    End Function

    ''' <summary>The model's charges, or only the given one.</summary>
    Private Function chargesOf(charge As Charge) As List(Of Charge)
        ' With no charge given, the model's own list is returned rather than a copy, so callers
        ' must only read it. A given charge is wrapped alone even if it is not in the model's
        ' list.
        Return If(charge Is Nothing, _charges, New List(Of Charge) From {charge})
    End Function

    Private Function primingPointsOf(charge As Charge) As List(Of PrimingPoint)
        ' Priming points come out charge by charge in the list's order. Cast throws if any element
        ' of a charge's primingPoints is not a PrimingPoint.
        Return chargesOf(charge).SelectMany(Function(c) c.primingPoints.Cast(Of PrimingPoint)()).ToList()
    End Function

    ''' <summary>A point in the ring's coordinate system (u across, v up the ring plane); Nothing without one.</summary>
    Private Function local(p As Point3) As Drawing.PointF?
        ' A missing ring makes the whole chain Nothing, so both a ringless model and a point-less
        ' hole end in the same Nothing result.
        Dim system As CoordinatePlane3 = Ring?.GetCoordinateSystem()
        If system Is Nothing OrElse p Is Nothing Then Return Nothing
        ' The result is single precision (PointF). The offset getters widen it back to Double
        ' before converting.
        Return system.World3d_To_Local2d(p)
    End Function

#End Region

#Region "Ring"

    Public ReadOnly Property RingID As String
        Get
            ' The null-conditional chains here and below return Nothing as soon as the ring, its
            ' ring set or its scenario is missing.
            Return Ring?.Id
        End Get
    End Property

    Public ReadOnly Property RingsetID As String
        Get
            Return Ring?.RingSet?.ID
        End Get
    End Property

    Public ReadOnly Property SceanrioID As String
        Get
            Return Ring?.RingSet?.Scenario?.ID
        End Get
    End Property

    Public ReadOnly Property RingAzimuth As Double
        Get
            ' NaN rather than 0 marks a missing ring, so a table cell cannot be mistaken for a
            ' real angle of zero.
            Return If(Ring Is Nothing, Double.NaN, Ring.Azimuth)
        End Get
    End Property

    Public ReadOnly Property RingDump As Double
        Get
            Return If(Ring Is Nothing, Double.NaN, Ring.Dump)
        End Get
    End Property

    ''' <summary>Where the ring set's reference line crosses the ring plane; Nothing when it doesn't.</summary>
    Public ReadOnly Property RingReferenceLineIntersection As Point3
        Get
            ' If Ring is Nothing, the first test is already True, so Ring.Ring is never read on a
            ' missing ring. Both the reference line and the ring's inner ring must exist before
            ' the plane is built.
            If Ring?.RingSet?.ReferenceLine Is Nothing OrElse Ring.Ring Is Nothing Then Return Nothing
            Return Ring.RingSet.ReferenceLine.intersectionPoint(Ring.getPlane())
        End Get
    End Property

#End Region

#Region "Hole"

    Public ReadOnly Property HoleID As String
        Get
            ' Hole is read without a check, here and in most members below, relying on the
            ' constructor's caller to supply a hole.
            Return Hole.Id
        End Get
    End Property

    Public ReadOnly Property HoleBreakthrough As Boolean
        Get
            Return Hole.Breakthrough
        End Get
    End Property

    Public Function IsHoleUpHole(model As HoleTableRowModel) As Boolean
        ' Reads the hole of the model passed in, not this model's own hole. The hole counts as up
        ' when its toe lies strictly above its collar. Equal heights or a missing end give False.
        Return model.Hole.Toe IsNot Nothing AndAlso model.Hole.Collar IsNot Nothing AndAlso model.Hole.Toe.z > model.Hole.Collar.z
    End Function

    Public Function HoleLength(metric As Boolean) As Double
        Return length(Hole.length, metric)
    End Function

    Public Function HoleDiameter(metric As Boolean) As Double
        Return diameter(Hole.Radius, metric)
    End Function

    Public ReadOnly Property HoleRotationInRadians As Double
        Get
            ' The other rotation members (degrees, angle factor, the formatted HoleRotation) all
            ' start from this radian value.
            Return Hole.CalculateRotationAngle(False)
        End Get
    End Property

    Public ReadOnly Property HoleRotationInDegrees As Double
        Get
            ' Plain radian-to-degree scaling: π/2 gives 90.
            Return HoleRotationInRadians * 180.0 / Math.PI
        End Get
    End Property

    ''' <summary>The rotation as a fraction of a whole turn.</summary>
    Public ReadOnly Property HoleAngleFactor As Double
        Get
            ' Half a turn (π) gives 0.5; a full turn gives 1.
            Return HoleRotationInRadians / (2.0 * Math.PI)
        End Get
    End Property

    ''' <summary>The rotation written in the column's angle convention and rounding.</summary>
    Public Function HoleRotation(header As PerHoleTableHeader) As String
        ' The raw radians go to the column's own converter and rounding provider, so the metric
        ' flag plays no part in angle cells.
        Return header.GetRotationAngleConverter().Format(HoleRotationInRadians, False, header.GetRoundingProvider(), False)
    End Function

    Public Function HoleTilt(header As PerHoleTableHeader) As String
        ' Tilt and both angles from horizontal and vertical share the header's tilt converter.
        ' They differ only in which angle the hole computes.
        Return header.GetTiltAngleConverter().Format(Hole.CalculateTiltAngle(), False, header.GetRoundingProvider(), False)
    End Function

    Public Function HoleAngleFromHorizontal(header As PerHoleTableHeader) As String
        Return header.GetTiltAngleConverter().Format(Hole.CalculateAngleFromHorizontal(), False, header.GetRoundingProvider(), False)
    End Function

    Public Function HoleAngleFromVertical(header As PerHoleTableHeader) As String
        Return header.GetTiltAngleConverter().Format(Hole.CalculateAngleFromVertical(), False, header.GetRoundingProvider(), False)
    End Function

    ''' <summary>Degrees.</summary>
    Public ReadOnly Property HoleAzimuth As Double
        Get
            ' Already in degrees, so GetCell formats it directly instead of passing it through
            ' header.convert.
            Return Hole.CalculateHoleAzimuthDegrees()
        End Get
    End Property

    ''' <summary>The hole's length in rods of the ring set's drill; NaN without a drill.</summary>
    Public ReadOnly Property HoleRodCount As Double
        Get
            ' Not (RodLength > 0) rejects zero and negative lengths, and also NaN, since any
            ' comparison with NaN is False. That keeps the division below from yielding Infinity
            ' or a negative count.
            If Ring?.RingSet?.Drill Is Nothing OrElse Not Ring.RingSet.Drill.RodLength > 0 Then Return Double.NaN
            ' A unitless, unrounded ratio: a 24 m hole with 1.5 m rods gives 16, and 25 m gives
            ' 16.67.
            Return Hole.length / Ring.RingSet.Drill.RodLength
        End Get
    End Property

    Public Function HoleCollarX(metric As Boolean) As Double
        ' Each coordinate getter returns NaN when its point is missing, and otherwise converts the
        ' raw world coordinate.
        Return If(Hole.Collar Is Nothing, Double.NaN, length(Hole.Collar.x, metric))
    End Function

    Public Function HoleCollarY(metric As Boolean) As Double
        Return If(Hole.Collar Is Nothing, Double.NaN, length(Hole.Collar.y, metric))
    End Function

    Public Function HoleCollarZ(metric As Boolean) As Double
        Return If(Hole.Collar Is Nothing, Double.NaN, length(Hole.Collar.z, metric))
    End Function

    Public Function HoleToeX(metric As Boolean) As Double
        Return If(Hole.Toe Is Nothing, Double.NaN, length(Hole.Toe.x, metric))
    End Function

    Public Function HoleToeY(metric As Boolean) As Double
        Return If(Hole.Toe Is Nothing, Double.NaN, length(Hole.Toe.y, metric))
    End Function

    Public Function HoleToeZ(metric As Boolean) As Double
        Return If(Hole.Toe Is Nothing, Double.NaN, length(Hole.Toe.z, metric))
    End Function

    Public Function HolePivotX(metric As Boolean) As Double
        Return If(Hole.PivotPoint Is Nothing, Double.NaN, length(Hole.PivotPoint.x, metric))
    End Function

    Public Function HolePivotY(metric As Boolean) As Double
        Return If(Hole.PivotPoint Is Nothing, Double.NaN, length(Hole.PivotPoint.y, metric))
    End Function

    Public Function HolePivotZ(metric As Boolean) As Double
        Return If(Hole.PivotPoint Is Nothing, Double.NaN, length(Hole.PivotPoint.z, metric))
    End Function

    ''' <summary>The collar's distance off the ring plane.</summary>
    Public Function HoleCollarOffset(metric As Boolean) As Double
        Return length(Hole.CalculateCollarOffsetFromRingPlane(), metric)
    End Function

    Public Function HoleToeOffset(metric As Boolean) As Double
        Return length(Hole.CalculateToeOffsetFromRingPlane(), metric)
    End Function

    ''' <summary>The collar across the ring from the ring's reference point.</summary>
    Public Function HorizontalCollarOffset(metric As Boolean) As Double
        ' The result is NaN when there is no ring, no coordinate system or no collar, since local
        ' returns Nothing in each case.
        Dim p = local(Hole.Collar)
        Return If(p.HasValue, length(p.Value.X, metric), Double.NaN)
    End Function

    ''' <summary>The collar up the ring from the ring's reference point.</summary>
    Public Function VerticalCollarOffset(metric As Boolean) As Double
        Dim p = local(Hole.Collar)
        Return If(p.HasValue, length(p.Value.Y, metric), Double.NaN)
    End Function

    Public Function HorizontalPivotOffset(metric As Boolean) As Double
        ' Same as the collar offsets but for the pivot point, with the same NaN cases.
        Dim p = local(Hole.PivotPoint)
        Return If(p.HasValue, length(p.Value.X, metric), Double.NaN)
    End Function

    Public Function VerticalPivotOffset(metric As Boolean) As Double
        Dim p = local(Hole.PivotPoint)
        Return If(p.HasValue, length(p.Value.Y, metric), Double.NaN)
    End Function

    ''' <summary>The pivot's height above the hole's collar.</summary>
    Public Function VerticalPivotDistance(metric As Boolean) As Double
        If Hole.PivotPoint Is Nothing OrElse Hole.Collar Is Nothing Then Return Double.NaN
        ' A world-z difference, so it is negative when the pivot lies below the collar.
        Return length(Hole.PivotPoint.z - Hole.Collar.z, metric)
    End Function

    ''' <summary>The pivot's height above the ring's floor (its lowest collar).</summary>
    Public Function VerticalPivotOffsetFromFloor(metric As Boolean) As Double
        If Hole.PivotPoint Is Nothing OrElse Ring?.Ring Is Nothing Then Return Double.NaN
        ' The floor is taken over every hole of the ring that has a collar, including this one.
        ' With collars at 100.2, 99.8 and 100.5 and the pivot at 101.3, the result is 1.5.
        Dim collars = Ring.Ring.Holes.Where(Function(h) h.Collar IsNot Nothing).Select(Function(h) h.Collar.z).ToList()
        ' A ring whose holes all lack collars has no floor, so NaN is returned instead of letting
        ' Min throw on an empty list.
        If collars.Count = 0 Then Return Double.NaN
        Return length(Hole.PivotPoint.z - collars.Min(), metric)
    End Function

    ''' <summary>
    ''' The horizontal collar offset from that of the starting hole: the ring's first hole (Normal),
    ''' its last (Reverse), or the hole whose rotation is nearest startAngle (degrees).
    ''' </summary>
    Public Function RelativeHorizontalCollarOffset(metric As Boolean, startAngle As Double, startHole As TableHeader.StartingHolePosition) As Double
        If Ring?.Ring Is Nothing Then Return Double.NaN
        ' The order of the ring's Holes collection decides which hole counts as first and which as
        ' last.
        Dim holes = Ring.Ring.Holes.ToList()
        If holes.Count = 0 Then Return Double.NaN
        Dim start As Hole
        Select Case startHole
            Case TableHeader.StartingHolePosition.Reverse
                start = holes.Last()
            Case TableHeader.StartingHolePosition.RotationAngle
                ' The nearest hole is found by absolute degree difference with no wrap-around, so
                ' a start angle of 359 sees a hole at 1° as 358 away. OrderBy is stable, so on a
                ' tie the earlier hole wins.
                start = holes.OrderBy(Function(h) Math.Abs(h.CalculateRotationAngle(False) * 180.0 / Math.PI - startAngle)).First()
            Case Else
                start = holes.First()
        End Select
        Dim p = local(Hole.Collar)
        Dim s = local(start.Collar)
        If Not p.HasValue OrElse Not s.HasValue Then Return Double.NaN
        ' The start hole itself gives 0; holes lying on its negative u side give negative values.
        Return length(p.Value.X - s.Value.X, metric)
    End Function

    Public Function DeltaCollar(metric As Boolean) As Double
        ' The surveyed deltas are only passed through length(); how they are measured is left to
        ' the hole.
        Return length(Hole.SurveyedDeltaCollar, metric)
    End Function

    Public Function DeltaToe(metric As Boolean) As Double
        Return length(Hole.SurveyedDeltaToe, metric)
    End Function

    Public Function DeltaLength(metric As Boolean) As Double
        Return length(Hole.SurveyedDeltaLength, metric)
    End Function

    ''' <summary>The remote drilling distance of the hole; NaN without a remote drilling model.</summary>
    Default Public ReadOnly Property Item(metric As Boolean) As Double
        Get
            ' As the class's default property, it is reached as model(True); GetCell calls it as
            ' Item(True).
            If _remoteDrillingModel Is Nothing Then Return Double.NaN
            Return length(_remoteDrillingModel.GetRemoteDrillingDistance(Hole), metric)
        End Get
    End Property

#End Region

#Region "Charges (all of the model's charges, or only the given one)"

    ''' <summary>From the hole's collar to the nearest charge collar; NaN without charges.</summary>
    Public Function DistanceToChargeCollar(metric As Boolean, charge As Charge) As Double
        Dim charges = chargesOf(charge)
        ' An empty list would make Min throw, so NaN is returned first. With decks starting at 2.0
        ' m and 7.5 m from the collar, the result is 2.0.
        Return If(charges.Count = 0, Double.NaN, length(charges.Min(Function(c) c.From), metric))
    End Function

    Public Function MinimumChargeCollar(metric As Boolean) As Double
        Return DistanceToChargeCollar(metric, Nothing)
    End Function

    Public Function MaximumChargeToe(metric As Boolean) As Double
        ' Always uses every charge of the model; unlike its neighbours it takes no single charge.
        Return If(_charges.Count = 0, Double.NaN, length(_charges.Max(Function(c) c.To), metric))
    End Function

    Public Function ChargePrimerCount(charge As Charge) As Integer
        ' An empty charge list sums to 0, not NaN.
        Return chargesOf(charge).Sum(Function(c) c.primerCount)
    End Function

    Public Function ChargeLength(metric As Boolean, charge As Charge) As Double
        ' Decks are summed, so gaps between them are not counted: decks of 3 m and 4 m give 7 m.
        Return length(chargesOf(charge).Sum(Function(c) c.length), metric)
    End Function

    Public Function ChargeWeight(metric As Boolean, charge As Charge) As Double
        Return weight(chargesOf(charge).Sum(Function(c) c.mass), metric)
    End Function

    Public Function ChargeExplosive(charge As Charge) As String
        ' Distinct keeps the first occurrence, so names appear in charge order. Charges without an
        ' explosive are skipped, giving an empty string when none has one.
        Return String.Join(", ", chargesOf(charge).Where(Function(c) c.Explosive IsNot Nothing).Select(Function(c) c.Explosive.Name).Distinct())
    End Function

    ''' <summary>Densities as the explosive gives them (g/cm³); the flag leaves them as they are.</summary>
    Public Function ChargeExplosiveDensity(metric As Boolean, charge As Charge) As List(Of Double)
        ' One entry per charge, with NaN keeping the place of a charge that has no explosive. The
        ' metric flag is not read.
        Return chargesOf(charge).Select(Function(c) If(c.Explosive Is Nothing, Double.NaN, c.Explosive.Density)).ToList()
    End Function

    Public Function ChargeDeckFrom(metric As Boolean, charge As Charge) As List(Of Double)
        ' Each From and To value pairs by index with its charge, so ChargeDeckFrom(i) and
        ' ChargeDeckTo(i) describe the same deck.
        Return lengths(chargesOf(charge).Select(Function(c) c.From), metric)
    End Function

    Public Function ChargeDeckTo(metric As Boolean, charge As Charge) As List(Of Double)
        Return lengths(chargesOf(charge).Select(Function(c) c.To), metric)
    End Function

    Public Function ChargeDiameter(metric As Boolean, charge As Charge) As List(Of Double)
        ' One diameter per charge, each doubled and scaled as in diameter().
        Return chargesOf(charge).Select(Function(c) diameter(c.Radius, metric)).ToList()
    End Function

    Public Function ChargeSequence(charge As Charge) As List(Of Integer)
        ' One sequence number per charge, in charge order.
        Return chargesOf(charge).Select(Function(c) c.Sequence).ToList()
    End Function

    ''' <summary>The delay numbers of the priming points; Nothing when one has none (electronic or no detonator).</summary>
    Public Function ChargeDelayNumbers(charge As Charge) As List(Of Integer)
        Dim numbers = primingPointsOf(charge).Select(Function(p) p.GetDelayNumber()).ToList()
        ' A single NaN voids the whole list, and GetCell then shows the error string. A charge set
        ' without priming points gives an empty list, not Nothing.
        If numbers.Any(Function(n) Double.IsNaN(n)) Then Return Nothing
        ' CInt rounds to the nearest integer, with halves going to the even neighbour.
        Return numbers.Select(Function(n) CInt(n)).ToList()
    End Function

    ''' <summary>The charges' start times (ms); charges with no timed priming point are left out.</summary>
    Public Function ChargeDelays(charge As Charge) As List(Of Double)
        ' Start times are scaled from seconds to milliseconds: 0.025 becomes 25. NaN stays NaN
        ' through the multiplication, so the filter still removes it.
        Return chargesOf(charge).Select(Function(c) c.startTime * 1000.0).Where(Function(t) Not Double.IsNaN(t)).ToList()
    End Function

    Public Function ChargeUniqueDetonatorNames(charge As Charge) As String
        ' Like the explosive names: distinct, in first-seen order, skipping priming points without
        ' a detonator. The primer names below follow the same rule.
        Return String.Join(", ", primingPointsOf(charge).Where(Function(p) p.Detonator IsNot Nothing).Select(Function(p) p.Detonator.Name).Distinct())
    End Function

    Public Function ChargeUniquePrimerNames(charge As Charge) As String
        Return String.Join(", ", primingPointsOf(charge).Where(Function(p) p.Primer IsNot Nothing).Select(Function(p) p.Primer.Name).Distinct())
    End Function

    Public Function PrimerDistanceFromCollar(metric As Boolean) As List(Of Double)
        ' Covers every priming point of the model; the GetCell cases for these fields instead
        ' honour the given charge.
        Return lengths(primingPointsOf(Nothing).Select(Function(p) p.distanceToCollar), metric)
    End Function

    Public Function PrimerDistanceFromToe(metric As Boolean) As List(Of Double)
        ' Measured back from the toe: a primer 3 m down a 20 m hole is 17 m from the toe.
        Return lengths(primingPointsOf(Nothing).Select(Function(p) Hole.length - p.distanceToCollar), metric)
    End Function

#End Region

#Region "Rows"

    ''' <summary>
    ''' The table rows of the hole: one row, or with perDeck one row a charge (the hole's own
    ''' columns on the first only). Cells are formatted by their column.
    ''' </summary>
    Public Function GetRows(headers As List(Of PerHoleTableHeader), perDeck As Boolean, metric As Boolean) As List(Of String())
        Dim rows As New List(Of String())
        ' perDeck with no charges falls back to the single-row form, so a hole always yields at
        ' least one row.
        If perDeck AndAlso _charges.Count > 0 Then
            For i As Integer = 0 To _charges.Count - 1
                Dim charge = _charges(i)
                Dim first = (i = 0)
                ' Per-deck columns get this row's charge. Whole-hole columns show their value only
                ' on the first row and empty strings after it, so hole values are not repeated.
                ' Every row has one cell per header, in header order.
                rows.Add(headers.Select(Function(h) If(h.isPerDeck(), GetCell(h, charge, metric), If(first, GetCell(h, Nothing, metric), String.Empty))).ToArray())
            Next
        Else
            ' Passing Nothing makes the charge columns cover all of the hole's charges at once.
            rows.Add(headers.Select(Function(h) GetCell(h, Nothing, metric)).ToArray())
        End If
        Return rows
    End Function

    Private Shared Function cell(header As PerHoleTableHeader, value As Double, metric As Boolean) As String
        ' GetCell always calls the getters with metric True. The header thus receives metric
        ' values together with the table's flag, and leaves the unit handling to header.convert.
        Return header.formatColumnValue(header.convert(value, metric), metric)
    End Function

    Private Shared Function cells(header As PerHoleTableHeader, values As List(Of Double), metric As Boolean) As String
        Return header.formatColumnValues(header.convert(values, metric), metric)
    End Function

    Private Shared Function point(header As PerHoleTableHeader, p As Point3, metric As Boolean) As String
        If p Is Nothing Then Return String.Empty
        ' Each coordinate is formatted as its own cell, so the three values share the column's
        ' conversion and rounding. A missing point gives an empty cell.
        Return String.Join(", ", {cell(header, p.x, metric), cell(header, p.y, metric), cell(header, p.z, metric)})
    End Function

    Private Function GetCell(header As PerHoleTableHeader, charge As Charge, metric As Boolean) As String
        ' Fields without a case, including any added to the enumeration later, fall to Case Else
        ' and show an empty string.
        Select Case header.ColumnValue
            Case PerHoleTableHeader.TableField.HoleId : Return HoleID
            Case PerHoleTableHeader.TableField.HoleLength : Return cell(header, HoleLength(True), metric)
            Case PerHoleTableHeader.TableField.HoleDiameter : Return cell(header, HoleDiameter(True), metric)
            Case PerHoleTableHeader.TableField.Rotation : Return HoleRotation(header)
            Case PerHoleTableHeader.TableField.ApparentRotation
                ' Apparent rotation has no getter of its own, but is formatted like Rotation
                ' through the rotation converter.
                Return header.GetRotationAngleConverter().Format(Hole.CalculateApparentRotation(), False, header.GetRoundingProvider(), False)
            Case PerHoleTableHeader.TableField.Tilt : Return HoleTilt(header)
            Case PerHoleTableHeader.TableField.HoleAzimuth : Return header.formatColumnValue(HoleAzimuth, metric)
            Case PerHoleTableHeader.TableField.CollarOffset : Return cell(header, HoleCollarOffset(True), metric)
            Case PerHoleTableHeader.TableField.ToeOffset : Return cell(header, HoleToeOffset(True), metric)
            Case PerHoleTableHeader.TableField.RodCount
                ' A NaN rod count shows the resource string in place of a number. Rod counts are
                ' unitless, so they skip header.convert.
                Return If(Double.IsNaN(HoleRodCount), My.Resources.UI_Strings.String1147, header.formatColumnValue(HoleRodCount, metric))
            Case PerHoleTableHeader.TableField.HorizontalCollarOffset : Return cell(header, HorizontalCollarOffset(True), metric)
            Case PerHoleTableHeader.TableField.VerticalCollarOffset : Return cell(header, VerticalCollarOffset(True), metric)
            Case PerHoleTableHeader.TableField.HorizontalPivotOffset : Return cell(header, HorizontalPivotOffset(True), metric)
            Case PerHoleTableHeader.TableField.VerticalPivotOffset : Return cell(header, VerticalPivotOffset(True), metric)
            Case PerHoleTableHeader.TableField.HorizontalCollarOffsetLR : Return header.FormatLR(HorizontalCollarOffset(True), metric)
            Case PerHoleTableHeader.TableField.HorizontalPivotOffsetLR : Return header.FormatLR(HorizontalPivotOffset(True), metric)
            Case PerHoleTableHeader.TableField.RelativeHorizontalCollarOffset
                Return cell(header, RelativeHorizontalCollarOffset(True, header.StartingRotationAngle, header.StartingHole), metric)
            Case PerHoleTableHeader.TableField.VerticalPivotDistance : Return cell(header, VerticalPivotDistance(True), metric)
            Case PerHoleTableHeader.TableField.VerticalPivotOffsetFromFloor : Return cell(header, VerticalPivotOffsetFromFloor(True), metric)
            Case PerHoleTableHeader.TableField.Deck
                ' Without a charge the cell shows how many decks there are; with one it shows the
                ' 1-based position, so the third charge gives 3. A charge not in the list would
                ' show 0.
                Return If(charge Is Nothing, _charges.Count.ToString(), (_charges.IndexOf(charge) + 1).ToString())
            Case PerHoleTableHeader.TableField.ChargeLength : Return cell(header, ChargeLength(True, charge), metric)
            Case PerHoleTableHeader.TableField.ChargeDiameter : Return cells(header, ChargeDiameter(True, charge), metric)
            Case PerHoleTableHeader.TableField.ChargeWeight : Return cell(header, ChargeWeight(True, charge), metric)
            Case PerHoleTableHeader.TableField.DeckFrom : Return cells(header, ChargeDeckFrom(True, charge), metric)
            Case PerHoleTableHeader.TableField.DeckTo : Return cells(header, ChargeDeckTo(True, charge), metric)
            Case PerHoleTableHeader.TableField.Breakthrough
                Return If(HoleBreakthrough, My.Resources.UI_Strings.str_Yes, String.Empty)
            Case PerHoleTableHeader.TableField.Blast
                ' BlastId is shown 1-based and once per blast, counting only charges that are in a
                ' blast.
                Return String.Join(", ", chargesOf(charge).Where(Function(c) c.isInBlast).Select(Function(c) (c.BlastId + 1).ToString()).Distinct())
            Case PerHoleTableHeader.TableField.Explosive : Return ChargeExplosive(charge)
            Case PerHoleTableHeader.TableField.StartDelay
                ' Negative delays are dropped before the minimum is taken: delays of 42, -1 and 17
                ' give 17. If none is left, the cell is empty.
                Dim delays = ChargeDelays(charge).Where(Function(d) d >= 0).ToList()
                Return If(delays.Count = 0, String.Empty, cell(header, delays.Min(), metric))
            Case PerHoleTableHeader.TableField.Delays : Return cells(header, ChargeDelays(charge), metric)
            Case PerHoleTableHeader.TableField.UniqueDelays
                ' Delays that the comparer built with 0.0001 treats as equal appear once, with
                ' Distinct keeping the first in charge order.
                Return cells(header, ChargeDelays(charge).Distinct(New calmeZo.Utilities.EqualityComparers.DoubleEqualityComparer(0.0001)).ToList(), metric)
            Case PerHoleTableHeader.TableField.Sequence : Return String.Join(", ", ChargeSequence(charge))
            Case PerHoleTableHeader.TableField.DelayNumber
                Dim numbers = ChargeDelayNumbers(charge)
                ' Nothing from ChargeDelayNumbers means some priming point has no delay number, so
                ' the error string is shown instead of a partial list.
                Return If(numbers Is Nothing, My.Resources.UI_Strings.str_Error, String.Join(", ", numbers))
            Case PerHoleTableHeader.TableField.CollarXYZ : Return point(header, Hole.Collar, metric)
            Case PerHoleTableHeader.TableField.CollarX : Return cell(header, HoleCollarX(True), metric)
            Case PerHoleTableHeader.TableField.CollarY : Return cell(header, HoleCollarY(True), metric)
            Case PerHoleTableHeader.TableField.CollarZ : Return cell(header, HoleCollarZ(True), metric)
            Case PerHoleTableHeader.TableField.ToeXYZ : Return point(header, Hole.Toe, metric)
            Case PerHoleTableHeader.TableField.ToeX : Return cell(header, HoleToeX(True), metric)
            Case PerHoleTableHeader.TableField.ToeY : Return cell(header, HoleToeY(True), metric)
            Case PerHoleTableHeader.TableField.ToeZ : Return cell(header, HoleToeZ(True), metric)
            Case PerHoleTableHeader.TableField.PivotXYZ : Return point(header, Hole.PivotPoint, metric)
            Case PerHoleTableHeader.TableField.PivotX : Return cell(header, HolePivotX(True), metric)
            Case PerHoleTableHeader.TableField.PivotY : Return cell(header, HolePivotY(True), metric)
            Case PerHoleTableHeader.TableField.PivotZ : Return cell(header, HolePivotZ(True), metric)
            Case PerHoleTableHeader.TableField.PrimerCount : Return ChargePrimerCount(charge).ToString()
            Case PerHoleTableHeader.TableField.Ring : Return RingID
            Case PerHoleTableHeader.TableField.PrimerDistanceFromCollar
                ' Unlike PrimerDistanceFromCollar, these cases honour the given charge, and they
                ' pass True so that only the header converts units.
                Return cells(header, lengths(primingPointsOf(charge).Select(Function(p) p.distanceToCollar), True), metric)
            Case PerHoleTableHeader.TableField.PrimerDistanceFromToe
                Return cells(header, lengths(primingPointsOf(charge).Select(Function(p) Hole.length - p.distanceToCollar), True), metric)
            Case PerHoleTableHeader.TableField.PrimerFractionalDistanceFromCollar
                ' Fractions of the hole length have no unit, so they skip conversion: a primer 5 m
                ' down a 20 m hole gives 0.25 here and 0.75 from the toe. A zero hole length
                ' yields Infinity or NaN.
                Return header.formatColumnValuesWithoutUnits(primingPointsOf(charge).Select(Function(p) p.distanceToCollar / Hole.length).ToList())
            Case PerHoleTableHeader.TableField.PrimerFractionalDistanceFromToe
                Return header.formatColumnValuesWithoutUnits(primingPointsOf(charge).Select(Function(p) 1.0 - p.distanceToCollar / Hole.length).ToList())
            ' Passing Me lets the formula read this model's own getters.
            Case PerHoleTableHeader.TableField.CustomFormula : Return header.EvaluateFormula(Me, metric)
            Case PerHoleTableHeader.TableField.HoleComment : Return Hole.Comments
            Case PerHoleTableHeader.TableField.DeltaCollar : Return cell(header, DeltaCollar(True), metric)
            Case PerHoleTableHeader.TableField.DeltaToe : Return cell(header, DeltaToe(True), metric)
            Case PerHoleTableHeader.TableField.DeltaLength : Return cell(header, DeltaLength(True), metric)
            Case PerHoleTableHeader.TableField.UniqueDetonatorNames : Return ChargeUniqueDetonatorNames(charge)
            Case PerHoleTableHeader.TableField.UniquePrimerNames : Return ChargeUniquePrimerNames(charge)
            Case PerHoleTableHeader.TableField.ScenarioID : Return SceanrioID
            Case PerHoleTableHeader.TableField.MinimumChargeCollar : Return cell(header, MinimumChargeCollar(True), metric)
            Case PerHoleTableHeader.TableField.MaximumChargeToe : Return cell(header, MaximumChargeToe(True), metric)
            Case PerHoleTableHeader.TableField.SurveyedLength
                ' Planned and surveyed lengths are passed raw, and the cell is empty when that
                ' version of the hole is missing.
                Return If(Hole.Surveyed Is Nothing, String.Empty, cell(header, Hole.Surveyed.Length, metric))
            Case PerHoleTableHeader.TableField.PlannedLength
                Return If(Hole.Planned Is Nothing, String.Empty, cell(header, Hole.Planned.Length, metric))
            Case PerHoleTableHeader.TableField.RemoteDrilling : Return cell(header, Item(True), metric)
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' The totals row: the sums of the hole lengths, rod counts, charge lengths and weights and
    ''' drilled lengths over the models; "Total" in the first column when it holds no sum.
    ''' </summary>
    Public Shared Function GetTotalRow(headers As List(Of PerHoleTableHeader), models As List(Of HoleTableRowModel), metric As Boolean) As List(Of String)
        ' Builds one cell per header, in header order, so the totals line up under the rows from
        ' GetRows.
        Dim row As New List(Of String)
        For Each header In headers
            Dim values As IEnumerable(Of Double)
            Select Case header.ColumnValue
                Case PerHoleTableHeader.TableField.HoleLength : values = models.Select(Function(m) m.HoleLength(True))
                Case PerHoleTableHeader.TableField.ChargeLength : values = models.Select(Function(m) m.ChargeLength(True, Nothing))
                Case PerHoleTableHeader.TableField.ChargeWeight : values = models.Select(Function(m) m.ChargeWeight(True, Nothing))
                Case PerHoleTableHeader.TableField.PlannedLength
                    ' Holes without a planned (or, below, surveyed) version are skipped rather
                    ' than counted as zero.
                    values = models.Where(Function(m) m.Hole.Planned IsNot Nothing).Select(Function(m) m.Hole.Planned.Length)
                Case PerHoleTableHeader.TableField.SurveyedLength
                    values = models.Where(Function(m) m.Hole.Surveyed IsNot Nothing).Select(Function(m) m.Hole.Surveyed.Length)
                Case PerHoleTableHeader.TableField.PrimerCount
                    ' Primer counts are whole numbers and are written without the column's
                    ' formatting or rounding.
                    row.Add(models.Sum(Function(m) m.ChargePrimerCount(Nothing)).ToString())
                    Continue For
                Case PerHoleTableHeader.TableField.RodCount
                    values = models.Select(Function(m) m.HoleRodCount)
                    ' Rod counts have no unit, so they are only rounded, never converted. With
                    ' whole-number rounding, 16.4 and 12.4 total 28 instead of 28.8. A single NaN
                    ' rod count makes the total NaN.
                    If header.TotalMethod = TableHeader.TotalOptions.TotalRoundedValues Then values = values.Select(Function(v) header.GetRoundingProvider().Round(v))
                    row.Add(header.formatColumnValue(values.Sum(), metric))
                    Continue For
                Case Else
                    ' A column with no total stays empty, except that the very first column gets
                    ' the Total label.
                    row.Add(If(row.Count = 0, My.Resources.UI_Strings.str_Total, String.Empty))
                    Continue For
            End Select
            ' With rounding to 0.1, two lengths of 1.04 total 2.0 this way, because each shows as
            ' 1.0. The raw sum below gives 2.08, shown as 2.1.
            If header.TotalMethod = TableHeader.TotalOptions.TotalRoundedValues Then
                ' Each cell as shown (converted, then rounded) is added.
                row.Add(header.formatColumnValue(values.Sum(Function(v) header.GetRoundingProvider().Round(header.convert(v, metric))), metric))
            Else
                ' Sums the metric values first and converts the total once, so the result matches
                ' the exact sum and may differ from adding the displayed cells.
                row.Add(header.formatColumnValue(header.convert(values.Sum(), metric), metric))
            End If
        Next
        Return row
    End Function

#End Region

End Class
