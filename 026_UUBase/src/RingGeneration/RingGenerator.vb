Imports System.Threading
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace RingGeneration

    ''' <summary>
    ''' Drills the holes of a ring in the ring's section of the meshes: the voids (the drift the drill
    ''' stands in and any openings a hole may break into), the stope outline the holes reach to and
    ''' the contacts they stop short of. A hole starts at its pivot, is collared where it leaves the
    ''' drift, and ends where it leaves the stope (or at a void it breaks into first, or short of a
    ''' contact), no longer than the drill and the drilling parameters allow. A ring is a fan of such
    ''' holes across the sweep about the drill direction, with toes a spacing apart, or a row of
    ''' parallel holes a spacing apart across the drill region.
    ''' </summary>
    Public MustInherit Class RingGenerator

        ''' <summary>The smallest turn tried between two holes of a fan (rad).</summary>
        Private Const AngleStep As Double = System.Math.PI / 720

        Private ReadOnly _voids As Mesh()
        Private ReadOnly _stopes As Mesh()
        Private ReadOnly _contacts As Mesh()
        Private ReadOnly _drill As DrillRig

        Private _slicePlane As Plane3
        Private _voidSegments As New List(Of LineSegment)
        Private _stopeSegments As New List(Of LineSegment)
        Private _contactSegments As New List(Of LineSegment)

        Protected Sub New(voids As IEnumerable(Of Mesh), stopes As IEnumerable(Of Mesh), contacts As IEnumerable(Of Mesh), drill As DrillRig)
            _voids = NonEmpty(voids)
            _stopes = NonEmpty(stopes)
            _contacts = NonEmpty(contacts)
            _drill = drill
        End Sub

        Private Shared Function NonEmpty(meshes As IEnumerable(Of Mesh)) As Mesh()
            Return If(meshes, Enumerable.Empty(Of Mesh)).Where(Function(m) m IsNot Nothing).ToArray()
        End Function

        ''' <summary>
        ''' The generator for a drill: one pivoting about the drill's fixed pivots when it has them,
        ''' else one pivoting on the level pivot line of the drill region.
        ''' </summary>
        Public Shared Function Create(voids As IEnumerable(Of Mesh), stopes As IEnumerable(Of Mesh), contacts As IEnumerable(Of Mesh), drill As DrillRig) As RingGenerator
            If drill IsNot Nothing AndAlso drill.UseFixedPivots AndAlso drill.FixedPivots IsNot Nothing AndAlso drill.FixedPivots.Count > 0 Then
                Return New RingGeneratorFixedPivots2(voids, stopes, contacts, drill)
            End If
            Return New RingGeneratorConstantElevation(voids, stopes, contacts, drill)
        End Function

        Public ReadOnly Property Drill As DrillRig
            Get
                Return _drill
            End Get
        End Property

        ''' <summary>Whether holes that never reach the stope's outline are left out instead of drilled to their full length.</summary>
        Public Property StopDrillingIfOutsideStopeLimit As Boolean

        ''' <summary>Whether the generator was made for these meshes.</summary>
        Public Function MeshesValid(voids As IEnumerable(Of Mesh), contacts As IEnumerable(Of Mesh), stopes As IEnumerable(Of Mesh)) As Boolean
            Return SameMeshes(_voids, voids) AndAlso SameMeshes(_contacts, contacts) AndAlso SameMeshes(_stopes, stopes)
        End Function

        ''' <summary>Cuts the meshes with the plane; the sections stay until another plane is cut.</summary>
        Public Sub GenerateSlice(plane As Plane3)
            If plane Is Nothing Then Throw New DrillingException("The ring has no plane.")
            If _slicePlane IsNot Nothing AndAlso _slicePlane.EffectivelyEquals(plane, 0.0000001) Then Return
            _voidSegments = Mesh.getSegments(plane, _voids)
            _stopeSegments = Mesh.getSegments(plane, _stopes)
            _contactSegments = Mesh.getSegments(plane, _contacts)
            _slicePlane = New Plane3(plane)
        End Sub

        ''' <summary>The section of the voids in the plane last cut.</summary>
        Public ReadOnly Property VoidSegments As List(Of LineSegment)
            Get
                Return _voidSegments
            End Get
        End Property

        ''' <summary>The section of the stope outline in the plane last cut.</summary>
        Public ReadOnly Property StopeSegments As List(Of LineSegment)
            Get
                Return _stopeSegments
            End Get
        End Property

        ''' <summary>The section of the contacts in the plane last cut.</summary>
        Public ReadOnly Property ContactSegments As List(Of LineSegment)
            Get
                Return _contactSegments
            End Get
        End Property

        ''' <summary>Where a hole along the line is collared: where it leaves the drift (its start when that is not in a drift).</summary>
        Public Function FindCollar(line As Line, plane As Plane3) As Point3
            GenerateSlice(plane)
            Return line.getPointAt(CollarComponent(line.Point, line.Direction, _voidSegments, plane.normal))
        End Function

        Private Shared Function CollarComponent(origin As Point3, direction As Vector3, drift As List(Of LineSegment), normal As Vector3) As Double
            If Not IsInside(origin, drift, normal) Then Return 0
            Dim out = Crossings(origin, direction, drift)
            Return If(out.Count = 0, 0, out(0))
        End Function

        ''' <summary>A hole drilled along a line (see <see cref="Cast"/>), or why it could not be.</summary>
        Friend Class HoleCast
            Public Collar As Point3
            Public Toe As Point3
            Public Pivot As Point3
            Public Breakthrough As Boolean
            Public Drillable As Boolean
        End Class

        ''' <summary>
        ''' The hole from the pivot along the direction in the plane last cut, Nothing when it meets
        ''' nothing to drill to. Drift segments, when given, stand for the drift as well as the voids.
        ''' A hole shorter than the minimum length comes back marked not drillable.
        ''' </summary>
        Friend Function Cast(pivot As Point3, direction As Vector3, parameters As DrillingParameters, max_length As Double, drift As IEnumerable(Of LineSegment)) As HoleCast
            Dim d = direction.norm()
            Dim normal = _slicePlane.normal
            Dim voids As New List(Of LineSegment)(_voidSegments)
            If drift IsNot Nothing Then voids.AddRange(drift)
            Dim collarAt = CollarComponent(pivot, d, voids, normal)
            Dim collar = pivot + collarAt * d
            Dim limit = System.Math.Min(If(max_length > 0, max_length, Double.PositiveInfinity), If(parameters.MaxHoleLength > 0, parameters.MaxHoleLength, Double.PositiveInfinity))
            If Double.IsInfinity(limit) Then limit = If(_drill IsNot Nothing AndAlso _drill.MaximumHoleLength > 0, _drill.MaximumHoleLength, 100.0)

            ' The toe: where the hole leaves the stope, i.e. the first crossing after which the
            ' crossings still ahead are even in number.
            Dim length As Double = Double.NaN
            If _stopeSegments.Count > 0 Then
                Dim ahead = Crossings(collar, d, _stopeSegments)
                For k = 0 To ahead.Count - 1
                    If (ahead.Count - 1 - k) Mod 2 = 0 Then
                        length = ahead(k)
                        Exit For
                    End If
                Next
            End If
            If Double.IsNaN(length) Then
                If StopDrillingIfOutsideStopeLimit AndAlso _stopeSegments.Count > 0 Then Return Nothing
                length = limit
            End If

            ' A void met before the toe is broken into; with ExtendToBreakthrough a void met after it
            ' (within reach) is drilled on to.
            Dim breakthrough = False
            Dim intoVoid = Crossings(collar, d, voids)
            If intoVoid.Count > 0 AndAlso intoVoid(0) < length - Tolerance Then
                length = intoVoid(0)
                breakthrough = True
            ElseIf parameters.ExtendToBreakthrough AndAlso intoVoid.Count > 0 AndAlso intoVoid(0) <= limit Then
                length = intoVoid(0)
                breakthrough = True
            End If

            If Not parameters.IgnoreContacts Then
                Dim contact = Crossings(collar, d, _contactSegments)
                If contact.Count > 0 AndAlso contact(0) < length Then
                    length = contact(0) - parameters.OffsetToContact
                    breakthrough = False
                End If
            End If

            If length > limit Then
                length = limit
                breakthrough = False
            End If
            If Not length > Tolerance Then Return Nothing
            Return New HoleCast With {.Pivot = pivot, .Collar = collar, .Toe = collar + length * d, .Breakthrough = breakthrough,
                                      .Drillable = length >= parameters.MinHoleLength}
        End Function

        Private Shared Function MakeHole(cast As HoleCast, radius As Double) As Hole
            Dim hole As New Hole(String.Empty, New Polyline({cast.Collar, cast.Toe}), radius) With {
                .PivotPoint = cast.Pivot, .Breakthrough = cast.Breakthrough, .Load = True}
            Return hole
        End Function

        ''' <summary>
        ''' One hole from the line's point along its direction, in the plane; Nothing when none can
        ''' be drilled there. Drift segments, when given (the drill region used as the drift), are
        ''' where the hole is collared.
        ''' </summary>
        Public Function DrillHole(line As Line, radius As Double, plane As Plane3, max_length As Double, parameters As DrillingParameters, drift_segments As IEnumerable(Of LineSegment)) As Hole
            GenerateSlice(plane)
            Dim cast = Me.Cast(line.Point, line.Direction, If(parameters, New DrillingParameters()), max_length, drift_segments)
            If cast Is Nothing Then Return Nothing
            Return MakeHole(cast, radius)
        End Function

        ''' <summary>
        ''' The ring of a plane: the fan (or parallel row) of holes from the drill region across the
        ''' sweep about the drill direction, each through its pivot. Holes too short to drill go to
        ''' the ring's undrilled holes; the slot, when given, stays the ring's. Nothing when no hole
        ''' can be drilled.
        ''' </summary>
        Public Function GenearateRing(parameters As DrillingParameters, plane As Plane3, reference_point As Point3, drill_direction As Vector3,
                                      region As PivotingRegion2, use_region_as_drift As Boolean, max_hole_length As Double,
                                      cancellation_token As CancellationToken, slot As Slot) As Ring
            If parameters Is Nothing Then Throw New DrillingException("The ring has no drilling parameters.")
            If region Is Nothing Then Throw New DrillingException("The ring has no drill region.")
            If drill_direction Is Nothing OrElse Not drill_direction.magnitude() > 0 Then Throw New DrillingException("Ring must have a valid drill direction")
            GenerateSlice(plane)
            Dim drift = If(use_region_as_drift, region.PlacementBoundary(plane).GetSegments(), Nothing)
            Dim d = drill_direction.norm()
            Dim across = d.crossProduct(plane.normal).norm()
            Dim anchor = If(parameters.UseInterval AndAlso reference_point IsNot Nothing,
                            plane.project(reference_point) + parameters.IntervalOffset * across,
                            Point3.midpoint(region.FindExtremePoints(d).Item1, region.FindExtremePoints(d).Item2))

            Dim casts As List(Of HoleCast)
            If parameters.ParallelHoles Then
                casts = ParallelRow(parameters, plane, d, across, anchor, region, max_hole_length, drift, cancellation_token)
            Else
                casts = Fan(parameters, plane, d, anchor, region, max_hole_length, drift, cancellation_token)
            End If

            Dim ring As New Ring() With {.plane = plane}
            For Each c In casts
                Dim hole = MakeHole(c, parameters.HoleRadius)
                If c.Drillable Then
                    ring.Holes.Add(hole)
                    If Not ring.PivotPoints.Contains(c.Pivot) Then ring.PivotPoints.Add(c.Pivot)
                Else
                    ring.UnDrilledHoles.Add(hole)
                End If
            Next
            If ring.Holes.Count = 0 Then Return Nothing
            If slot IsNot Nothing Then ring.Slot = slot
            Return ring
        End Function

        ''' <summary>The pivot a hole in the direction is drilled from; pivots can take only so many holes, counted in the uses.</summary>
        Protected MustOverride Function PivotFor(region As PivotingRegion2, anchor As Point3, direction As Vector3, uses As Dictionary(Of Point3, Integer)) As Point3

        Private Function Fan(parameters As DrillingParameters, plane As Plane3, d As Vector3, anchor As Point3, region As PivotingRegion2, max_length As Double,
                             drift As List(Of LineSegment), token As CancellationToken) As List(Of HoleCast)
            Dim normal = plane.normal
            Dim uses As New Dictionary(Of Point3, Integer)
            Dim castAt = Function(turn As Double) As HoleCast
                             Dim dir = normal.Rotate(turn, d)
                             Dim pivot = PivotFor(region, anchor, dir, uses)
                             If pivot Is Nothing Then Return Nothing
                             Return Cast(pivot, dir, parameters, max_length, drift)
                         End Function
            Dim result As New List(Of HoleCast)
            Dim take = Sub(hole As HoleCast)
                           result.Add(hole)
                           If hole.Drillable Then uses(hole.Pivot) = If(uses.ContainsKey(hole.Pivot), uses(hole.Pivot), 0) + 1
                       End Sub

            Dim lo = System.Math.Min(parameters.MinAngle, parameters.MaxAngle)
            Dim hi = System.Math.Max(parameters.MinAngle, parameters.MaxAngle)
            Dim spacing = parameters.Spacing
            If Not spacing > 0 Then Throw New DrillingException("The toe spacing must be greater than zero.")

            Dim last As HoleCast = castAt(lo)
            If last IsNot Nothing Then take(last)
            Dim target = If(parameters.DicingParameter = 1, spacing / 2, spacing)
            Dim angle = lo
            Do While angle < hi
                token.ThrowIfCancellationRequested()
                Dim nextAngle = System.Math.Min(hi, angle + AngleStep)
                Dim c = castAt(nextAngle)
                If c IsNot Nothing AndAlso last Is Nothing Then
                    take(c)
                    last = c
                ElseIf c IsNot Nothing AndAlso c.Toe.distanceTo(last.Toe) >= target Then
                    ' Narrow the turn down to where the toe is one spacing from the last.
                    Dim a = angle, b = nextAngle
                    For i = 1 To 20
                        Dim m = (a + b) / 2
                        Dim cm = castAt(m)
                        If cm IsNot Nothing AndAlso cm.Toe.distanceTo(last.Toe) >= target Then b = m Else a = m
                    Next
                    Dim hit = If(castAt(b), c)
                    take(hit)
                    last = hit
                    nextAngle = b
                    target = spacing
                End If
                angle = nextAngle
            Loop

            ' The sweep's last hole, unless it would be closer than half a spacing to the one before.
            Dim final = castAt(hi)
            If final IsNot Nothing AndAlso (result.Count = 0 OrElse final.Toe.distanceTo(result.Last().Toe) >= spacing / 2) Then take(final)
            Return DropCloseCollars(result, parameters.MinCollarSpacing)
        End Function

        Private Function ParallelRow(parameters As DrillingParameters, plane As Plane3, d As Vector3, across As Vector3, anchor As Point3, region As PivotingRegion2,
                                     max_length As Double, drift As List(Of LineSegment), token As CancellationToken) As List(Of HoleCast)
            Dim spacing = parameters.Spacing
            If Not spacing > 0 Then Throw New DrillingException("The toe spacing must be greater than zero.")
            Dim first As Point3, last As Point3
            If parameters.UseInterval Then
                first = anchor - (parameters.IntervalWidth / 2) * across
                last = anchor + (parameters.IntervalWidth / 2) * across
            Else
                Dim ends = region.FindExtremePoints(d)
                first = plane.project(ends.Item1)
                last = plane.project(ends.Item2)
                If (last - first).dotProduct(across) < 0 Then
                    Dim t = first : first = last : last = t
                End If
            End If
            Dim width = (last - first).dotProduct(across)
            Dim result As New List(Of HoleCast)
            Dim s = If(parameters.DicingParameter = 1, spacing / 2, 0.0)
            Do While s <= width + Tolerance
                token.ThrowIfCancellationRequested()
                Dim c = Cast(first + s * across, d, parameters, max_length, drift)
                If c IsNot Nothing Then result.Add(c)
                s += spacing
            Loop
            Return DropCloseCollars(result, parameters.MinCollarSpacing)
        End Function

        ''' <summary>Leaves out the holes collared closer than the minimum collar spacing to the hole kept before them.</summary>
        Private Shared Function DropCloseCollars(casts As List(Of HoleCast), min_spacing As Double) As List(Of HoleCast)
            If Not min_spacing > 0 Then Return casts
            Dim kept As New List(Of HoleCast)
            For Each c In casts
                If c.Drillable AndAlso kept.Any(Function(k) k.Drillable) AndAlso c.Collar.distanceTo(kept.Last(Function(k) k.Drillable).Collar) < min_spacing - Tolerance Then Continue For
                kept.Add(c)
            Next
            Return kept
        End Function

    End Class

    ''' <summary>Drills every hole of a fan from the point of the drill region's level pivot line under (or over) the fan's middle.</summary>
    Public Class RingGeneratorConstantElevation
        Inherits RingGenerator

        Public Sub New(voids As IEnumerable(Of Mesh), stopes As IEnumerable(Of Mesh), contacts As IEnumerable(Of Mesh), drill As DrillRig)
            MyBase.New(voids, stopes, contacts, drill)
        End Sub

        Protected Overrides Function PivotFor(region As PivotingRegion2, anchor As Point3, direction As Vector3, uses As Dictionary(Of Point3, Integer)) As Point3
            Dim up = region.PivotPlane.normal
            Return region.FindNearestPivot(New Line(anchor, up))
        End Function

    End Class

    ''' <summary>
    ''' Drills the holes of a fan from the drill's fixed pivots: each hole from the pivot lying
    ''' farthest in its direction among those that can still take a hole.
    ''' </summary>
    Public Class RingGeneratorFixedPivots2
        Inherits RingGenerator

        Public Sub New(voids As IEnumerable(Of Mesh), stopes As IEnumerable(Of Mesh), contacts As IEnumerable(Of Mesh), drill As DrillRig)
            MyBase.New(voids, stopes, contacts, drill)
        End Sub

        Protected Overrides Function PivotFor(region As PivotingRegion2, anchor As Point3, direction As Vector3, uses As Dictionary(Of Point3, Integer)) As Point3
            If Not region.UsesFixedPivots Then Return region.FindNearestPivot(New Line(anchor, region.PivotPlane.normal))
            Dim points = region.FixedPivotPoints()
            Dim best As Point3 = Nothing
            Dim bestReach = Double.NegativeInfinity
            For i = 0 To points.Count - 1
                Dim point = points(i)
                Dim limit = region.FixedPivots(i).MaximumHoleCount
                Dim used = uses.Where(Function(u) u.Key.EffectivelyEquals(point)).Sum(Function(u) u.Value)
                If limit > 0 AndAlso used >= limit Then Continue For
                Dim reach = (point - anchor).dotProduct(direction)
                If reach > bestReach + 0.000001 Then
                    best = point
                    bestReach = reach
                End If
            Next
            Return best
        End Function

    End Class

End Namespace
