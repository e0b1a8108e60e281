/*
 * Provides geometry for 2D path segments, where each segment runs from one CurveSegment vertex to
 * the next. Its kind selects a straight line (0), an arc described by the start vertex's bulge
 * weight (1) or a free-form curve held by the vertex (2). GetArcCircle recovers an arc's center
 * and radius, and most other helpers build on it for tangents, closest points, bounds, lengths,
 * midpoints and splits. Intersect dispatches on the kinds of two segments: line and arc pairs are
 * solved in closed form, while pairs involving a curve become Eyeshot curves and go through
 * IntersectCurves. IntersectCurves either breaks arc-like curves into chains and intersects them
 * piece by piece by calling Intersect again, or intersects their NURBS forms after testing whether
 * they coincide. Results land in an IntersectionResult whose Kind tells which of Point1, Point2 or
 * Points hold values.
 */
#region Using Directives
using System;
using System.Collections.Generic;
using devDept.Geometry;
using devDept.Geometry.Entities;
using EyeshotException = devDept.Eyeshot.EyeshotException;
#endregion

/// <summary>
/// Helpers for path segments (lines, arcs defined by a bulge, and free-form curves):
/// splitting, tangents, closest points, bounds, lengths, midpoints and intersections.
/// </summary>
internal sealed class FilletCalculator
{
    /// <summary>
    /// Gets the radius and the center of the arc that starts at <paramref name="start"/> and ends at <paramref name="end"/>.
    /// </summary>
    internal static WeightedPoint GetArcCircle(CurveSegment start, CurveSegment end)
    {
        // The weight is the bulge, the tangent of a quarter of the sweep; only its magnitude sets
        // the size, and its sign picks the side below. For chord c and bulge b the radius is
        // c(b²+1)/(4b) and the sagitta is b·c/2, so the center lies radius minus sagitta from the
        // chord midpoint, along the chord turned 90° counterclockwise.
        var bulge = Math.Abs(start.GetWeight());
        var chord = Point2.Subtract(end.GetPoint(), start.GetPoint());
        var chordLength = Point2.Length(chord);
        var radius = chordLength * (bulge * bulge + 1) / (4 * bulge);
        var sagitta = bulge * chordLength / 2;
        var offset = radius - sagitta;
        // Worked example: start (0,0), end (2,0) and bulge 0.5 give radius 1.25, sagitta 0.5 and
        // offset 0.75, so the center is (1, 0.75), 1.25 from both ends. Bulge 1 (a half circle)
        // gives offset 0 and center (1,0). Bulge 2 gives a negative offset and center (1,-0.75),
        // on the other side of the chord.
        var offsetX = -offset * chord.GetY() / chordLength;
        var offsetY = offset * chord.GetX() / chordLength;
        // A negative weight mirrors the center to the opposite side of the chord, which reverses
        // the arc's turning direction without changing its radius.
        if (start.IsWeightNegative())
        {
            offsetX = -offsetX;
            offsetY = -offsetY;
        }

        // The center is the chord midpoint plus the perpendicular offset; the returned
        // WeightedPoint carries the radius in weight and the center in point, the two fields the
        // other helpers read.
        var center = new Point2(start.GetX() + chord.GetX() / 2 + offsetX, start.GetY() + chord.GetY() / 2 + offsetY);
        return new WeightedPoint(radius, center);
    }

    /// <summary>
    /// Splits the segment that goes from <paramref name="segment"/> to <paramref name="next"/> at <paramref name="point"/>.
    /// </summary>
    internal static FilletResult SplitSegment(CurveSegment segment, CurveSegment next, Point2 point, Point2 trimPoint)
    {
        // The cases are tried in order and the first match decides the pieces: First runs from the
        // segment start to the split point, and Second runs from the split point on to the next
        // vertex.
        var result = new FilletResult();
        // Splitting at the start leaves a zero-weight vertex at the point as First, spanning
        // nothing, and Second takes over the whole segment with its original weight; this branch
        // hands the same curve object to SetCurve without cloning it.
        if (Point2.AreEqual(segment.GetPoint(), point))
        {
            result.First = new CurveSegment(point, 0);
            var second = new CurveSegment(point, segment.GetWeight());
            second.SetCurve(segment.GetCurve());
            result.Second = second;
        }
        else if (segment.GetKind() != 2 && Point2.AreEqual(segment.GetPoint(), next.GetPoint()))
        {
            // A zero-length line or arc, whose start equals the next vertex, is handled like a
            // split at the start; curve segments skip this test and fall through.
            result.First = new CurveSegment(point, 0);
            var second = new CurveSegment(point, segment.GetWeight());
            second.SetCurve(segment.GetCurve());
            result.Second = second;
        }
        else if (Point2.AreEqual(next.GetPoint(), point))
        {
            // Splitting at the end keeps the input segment object itself as First and adds a
            // zero-weight vertex at the end as Second, which spans nothing.
            result.First = segment;
            result.Second = new CurveSegment(next.GetPoint(), 0);
        }
        else if (segment.GetKind() == 0 && segment.GetCurve() == null)
        {
            // A straight line needs no new geometry: First is the unchanged start vertex and
            // Second is a zero-weight vertex at the point, so the line continues from there to the
            // next vertex. A kind 0 segment that holds a curve skips this branch and is split as a
            // curve below.
            result.First = segment;
            result.Second = new CurveSegment(point, 0);
        }
        else if (segment.GetKind() == 1)
        {
            // Each piece's bulge is rebuilt from its sweep about the shared center as
            // tan(sweep/4), the inverse of the bulge definition; a quarter-circle piece, for
            // instance, gets tan(π/8) ≈ 0.414. The signs come from Tolerances.SweepAngle.
            var center = GetArcCircle(segment, next).point;
            var splitAngle = GeometryTests.Angle(center, point);
            var firstBulge = Math.Tan(Tolerances.SweepAngle(GeometryTests.Angle(center, segment.GetPoint()), splitAngle) / 4);
            var endAngle = GeometryTests.Angle(center, next.GetPoint());
            var secondBulge = Math.Tan(Tolerances.SweepAngle(splitAngle, endAngle) / 4);
            result.First = new CurveSegment(segment.GetPoint(), firstBulge);
            result.Second = new CurveSegment(point, secondBulge);
        }
        else
        {
            var splitPoint = new Point3D(point.GetX(), point.GetY());
            var controlPoints = segment.GetCurve().ControlPoints;
            // The tolerance is compared with squared distances, so a split point within 1e-4 of
            // the first or last control point counts as an end and no real split is made.
            var tolerance = 1e-08;
            if (Point3D.DistanceSquared(controlPoints[0], splitPoint) < tolerance)
            {
                // At the start, First becomes a bare zero-weight vertex with no curve and Second
                // gets a clone of the whole curve.
                result.First = new CurveSegment(segment.GetPoint(), 0);
                var second = new CurveSegment(point, 0);
                second.SetCurve((GCurve)segment.GetCurve().Clone());
                result.Second = second;
            }
            else if (Point3D.DistanceSquared(controlPoints[controlPoints.Length - 1], splitPoint) < tolerance)
            {
                // At the end, First keeps a clone of the whole curve and Second is a plain vertex
                // at the point that carries the next vertex's weight.
                var first = new CurveSegment(segment.GetPoint(), 0);
                first.SetCurve((GCurve)segment.GetCurve().Clone());
                result.First = first;
                result.Second = new CurveSegment(point, next.GetWeight());
            }
            else if (segment.GetCurve().SplitBy(splitPoint, out IGCurve firstPart, out IGCurve secondPart))
            {
                // SplitBy cuts the curve in two here; when it reports failure, neither First nor
                // Second is assigned by this method.
                var first = new CurveSegment(segment.GetPoint(), 0);
                first.SetCurve((GCurve)firstPart);
                result.First = first;
                var second = new CurveSegment(point, 0);
                second.SetCurve((GCurve)secondPart);
                result.Second = second;

                // When the source is a trim curve, only the second piece is wrapped again as a
                // trim curve over a clone of the source's edge; the first piece stays as SplitBy
                // returned it.
                object curve = segment.GetCurve();
                if (curve is GTrimCurve trimCurve)
                {
                    result.Second.SetCurve(result.Second.GetCurve().GetTrimCurve((IGCurve)trimCurve.Edge.Clone()));
                }
            }
        }

        // A trim point shortens Second further to the part before that point. TrimCurveAt throws
        // when Second holds no curve, as it does in the line case and both end cases above.
        if (trimPoint != null)
        {
            TrimCurveAt(trimPoint, result.Second);
        }

        return result;
    }

    /// <summary>
    /// Keeps the part of the segment's curve that lies before <paramref name="point"/>.
    /// </summary>
    internal static void TrimCurveAt(Point2 point, CurveSegment segment)
    {
        // Only segments holding a curve can be trimmed; any other raises an EyeshotException with
        // a message from StringLookup.
        if (segment.GetCurve() == null)
        {
            throw new EyeshotException(StringLookup.GetString(894766774));
        }

        // SplitBy's second piece is discarded, and if the split fails the curve is left as it was.
        if (segment.GetCurve().SplitBy(new Point3D(point.GetX(), point.GetY()), out IGCurve firstPart, out IGCurve _))
        {
            segment.SetCurve((GCurve)firstPart);
        }
    }

    /// <summary>
    /// Gets the tangent direction of the segment at <paramref name="point"/>.
    /// </summary>
    public static Point2 GetTangent(CurveSegment segment, CurveSegment next, Point2 point)
    {
        // For a curve, the start tangent is returned whatever point is passed.
        if (segment.GetKind() == 2)
        {
            var tangent = segment.GetCurve().StartTangent;
            return new Point2(tangent.X, tangent.Y);
        }

        // For a line, the direction is next minus start and is not normalized, so its length
        // equals the segment's length.
        if (segment.GetKind() == 0)
        {
            return Point2.Subtract(next.GetPoint(), segment.GetPoint());
        }

        // For an arc, the radius vector from the center to the point is turned 90°:
        // counterclockwise for a positive weight, clockwise otherwise. The result is not
        // normalized and its length is the point's distance from the center. Example: center
        // (1,0), point (0,0) and a positive weight give (0,-1).
        var circle = GetArcCircle(segment, next);
        if (segment.IsWeightPositive())
        {
            return new Point2(-(point.GetY() - circle.point.GetY()), point.GetX() - circle.point.GetX());
        }

        return new Point2(point.GetY() - circle.point.GetY(), -(point.GetX() - circle.point.GetX()));
    }

    /// <summary>
    /// Gets the point of the segment closest to <paramref name="point"/>.
    /// </summary>
    internal static Point2 GetClosestPoint(CurveSegment segment, CurveSegment next, Point2 point)
    {
        // Curve: the parameter of the closest point is found first and then evaluated, and the
        // result keeps only x and y.
        if (segment.GetKind() == 2)
        {
            segment.GetCurve().ClosestPointTo(new Point3D(point.GetX(), point.GetY()), out double t);
            var closest = segment.GetCurve().PointAt(t);
            return new Point2(closest.X, closest.Y);
        }

        // Line: the closest point is taken between the two vertices by
        // GeometryTests.ClosestPointOnSegment.
        if (segment.GetKind() == 0)
        {
            return GeometryTests.ClosestPointOnSegment(segment.GetPoint(), next.GetPoint(), point);
        }

        var circle = GetArcCircle(segment, next);
        // At the center every arc point is equally close, so the start is returned.
        if (Point2.AreEqual(point, circle.point))
        {
            return segment.GetPoint();
        }

        // When IsOnArc accepts the point, the answer is its radial projection: the direction from
        // the center is normalized, scaled by the radius and moved back to the center. Example:
        // center (1,0), radius 1 and point (1,-3) give (1,-1).
        if (GeometryTests.IsOnArc(circle.point, segment.GetPoint(), next.GetPoint(), segment.GetWeight(), point))
        {
            var direction = Point2.Subtract(point, circle.point);
            Point2.Normalize(direction);
            return Point2.Add(Point2.Scale(direction, circle.weight), circle.point);
        }

        // Otherwise the nearer endpoint wins by squared distance, and on a tie the end vertex is
        // returned.
        var startDistance = GeometryTests.DistanceSquared(segment.GetPoint(), point);
        var endDistance = GeometryTests.DistanceSquared(next.GetPoint(), point);
        if (startDistance < endDistance)
        {
            return segment.GetPoint();
        }

        return next.GetPoint();
    }

    /// <summary>
    /// Gets the bounding box of the segment.
    /// </summary>
    internal static BoundingBox GetBoundingBox(CurveSegment segment, CurveSegment next)
    {
        var box = new BoundingBox();
        // Curve: the bounds come from ControlBoundingBox, with only x and y kept.
        if (segment.GetKind() == 2)
        {
            segment.GetCurve().ControlBoundingBox(out Point3D min, out Point3D max);
            box.MinX = min.X;
            box.MinY = min.Y;
            box.MaxX = max.X;
            box.MaxY = max.Y;
            return box;
        }

        if (segment.GetKind() == 0)
        {
            // Line: the box spanned by the two vertices.
            box.MinX = Math.Min(segment.GetX(), next.GetX());
            box.MaxX = Math.Max(segment.GetX(), next.GetX());
            box.MinY = Math.Min(segment.GetY(), next.GetY());
            box.MaxY = Math.Max(segment.GetY(), next.GetY());
            return box;
        }

        // Arc: both vertices are shifted by bulge·(dy, -dx)/2, a vector perpendicular to the chord
        // whose length is the sagitta, and the box takes all four points. Example: (0,0) to (2,0)
        // with bulge 1 shifts by (0,-1), giving x from 0 to 2 and y from -1 to 0, which holds the
        // half circle through (1,-1).
        var bulge = segment.GetWeight();
        var offsetX = bulge * (next.GetY() - segment.GetY()) / 2;
        var offsetY = -bulge * (next.GetX() - segment.GetX()) / 2;
        var startX = segment.GetX() + offsetX;
        var endX = next.GetX() + offsetX;
        var startY = segment.GetY() + offsetY;
        var endY = next.GetY() + offsetY;

        box.MinX = Math.Min(Math.Min(segment.GetX(), next.GetX()), Math.Min(startX, endX));
        box.MinY = Math.Min(Math.Min(segment.GetY(), next.GetY()), Math.Min(startY, endY));
        box.MaxX = Math.Max(Math.Max(segment.GetX(), next.GetX()), Math.Max(startX, endX));
        box.MaxY = Math.Max(Math.Max(segment.GetY(), next.GetY()), Math.Max(startY, endY));
        return box;
    }

    /// <summary>
    /// Gets the length of the segment.
    /// </summary>
    public static double GetLength(CurveSegment segment, CurveSegment next)
    {
        // Coincident ends return 0 before the kind is looked at, so even a curve or arc whose ends
        // meet measures 0 here.
        if (Point2.AreEqual(segment.GetPoint(), next.GetPoint()))
        {
            return 0;
        }

        // A curve uses its own Length; a line uses the Euclidean distance between its vertices.
        if (segment.GetKind() == 2)
        {
            return segment.GetCurve().Length();
        }

        if (segment.GetKind() == 0)
        {
            return Math.Sqrt(GeometryTests.DistanceSquared(segment.GetPoint(), next.GetPoint()));
        }

        // Arc: the radius times the absolute sweep between the endpoint angles about the center,
        // so a half circle of radius 1 gives π.
        var circle = GetArcCircle(segment, next);
        var startAngle = GeometryTests.Angle(circle.point, segment.GetPoint());
        var endAngle = GeometryTests.Angle(circle.point, next.GetPoint());
        return Math.Abs(circle.weight * Tolerances.SweepAngle(startAngle, endAngle));
    }

    /// <summary>
    /// Gets the middle point of the segment.
    /// </summary>
    public static Point2 GetMidPoint(CurveSegment segment, CurveSegment next)
    {
        // Curve: the point at the middle of the parameter domain, which need not lie halfway along
        // its length.
        if (segment.GetKind() == 2)
        {
            var t = segment.GetCurve().Domain.ParameterAt(0.5);
            var middle = segment.GetCurve().PointAt(t);
            return new Point2(middle.X, middle.Y);
        }

        if (segment.GetKind() == 0)
        {
            return GeometryTests.MidPoint(segment.GetPoint(), next.GetPoint());
        }

        // Arc: half the absolute sweep is added to the start angle for a positive weight and
        // subtracted for a negative one, matching the turning side from GetArcCircle. Example:
        // center (1,0), radius 1, start angle π, half sweep π/2 and a positive weight give angle
        // 3π/2, the point (1,-1).
        var circle = GetArcCircle(segment, next);
        var startAngle = GeometryTests.Angle(circle.point, segment.GetPoint());
        var endAngle = GeometryTests.Angle(circle.point, next.GetPoint());
        var halfSweep = Math.Abs(Tolerances.SweepAngle(startAngle, endAngle) / 2);
        var midAngle = segment.IsWeightPositive() ? startAngle + halfSweep : startAngle - halfSweep;
        return GeometryTests.PointOnCircle(circle.weight, circle.point, midAngle);
    }

    /// <summary>
    /// Intersects the segment from <paramref name="a"/> to <paramref name="b"/> with the segment from <paramref name="c"/> to <paramref name="d"/>.
    /// </summary>
    internal static IntersectionResult Intersect(CurveSegment a, CurveSegment b, CurveSegment c, CurveSegment d)
    {
        // The kinds come from each segment's start vertex: a and c decide the branch, while b and
        // d supply the end points and, for arcs, the second vertex for GetArcCircle.
        var instance = new IntersectionResult();
        var firstIsLine = a.GetKind() == 0;
        var secondIsLine = c.GetKind() == 0;
        var firstIsArc = a.GetKind() == 1;
        var secondIsArc = c.GetKind() == 1;

        // Two lines: the SegmentIntersector result is mapped onto IntersectionKind2. An overlap is
        // returned as the points at Parameter1 and Parameter2 along c–d, and parallel lines give
        // no intersection.
        if (firstIsLine && secondIsLine)
        {
            var lines = SegmentIntersector.Intersect(a.GetPoint(), b.GetPoint(), c.GetPoint(), d.GetPoint());
            switch (lines.Kind)
            {
                case NurbsIntersectionKind.None:
                    instance.Kind = IntersectionKind2.None;
                    break;
                case NurbsIntersectionKind.Intersecting:
                    instance.Kind = IntersectionKind2.SinglePoint;
                    instance.Point1 = lines.Point;
                    break;
                case NurbsIntersectionKind.Overlapping:
                    instance.Kind = IntersectionKind2.SegmentOverlap;
                    instance.Point1 = GeometryTests.Interpolate(c.GetPoint(), d.GetPoint(), lines.Parameter1);
                    instance.Point2 = GeometryTests.Interpolate(c.GetPoint(), d.GetPoint(), lines.Parameter2);
                    break;
                case NurbsIntersectionKind.Parallel:
                    instance.Kind = IntersectionKind2.None;
                    break;
            }
        }
        else if (firstIsLine && secondIsArc)
        {
            // IntersectLineArc always takes the line first, so the arguments are swapped when the
            // arc is the first segment.
            IntersectLineArc(a.GetPoint(), b.GetPoint(), c, d, instance);
        }
        else if (secondIsLine && firstIsArc)
        {
            IntersectLineArc(c.GetPoint(), d.GetPoint(), a, b, instance);
        }
        else if (secondIsArc && firstIsArc)
        {
            // Two arcs: the full circles are intersected, and each candidate point is kept only if
            // ExpressRes finds it on both arcs.
            var firstCircle = GetArcCircle(a, b);
            var secondCircle = GetArcCircle(c, d);
            var intersection = CircleIntersector.IntersectCircles(firstCircle.weight, firstCircle.point, secondCircle.weight, secondCircle.point);
            switch (intersection.Kind)
            {
                case IntersectionKind.None:
                    instance.Kind = IntersectionKind2.None;
                    break;

                case IntersectionKind.Tangent:
                    if (ExpressRes(intersection.Point1, a, b, c, d, firstCircle, secondCircle))
                    {
                        instance.Kind = IntersectionKind2.SinglePoint;
                        instance.Point1 = intersection.Point1;
                    }
                    else
                    {
                        instance.Kind = IntersectionKind2.None;
                    }

                    break;

                // Of two crossing points, the survivors decide the kind, and a single survivor
                // always goes into Point1.
                case IntersectionKind.Crossing:
                    {
                        var expressRes = ExpressRes(intersection.Point1, a, b, c, d, firstCircle, secondCircle);
                        var expressRes2 = ExpressRes(intersection.Point2, a, b, c, d, firstCircle, secondCircle);
                        if (expressRes && expressRes2)
                        {
                            instance.Kind = IntersectionKind2.TwoPoints;
                            instance.Point1 = intersection.Point1;
                            instance.Point2 = intersection.Point2;
                        }
                        else if (expressRes)
                        {
                            instance.Kind = IntersectionKind2.SinglePoint;
                            instance.Point1 = intersection.Point1;
                        }
                        else if (expressRes2)
                        {
                            instance.Kind = IntersectionKind2.SinglePoint;
                            instance.Point1 = intersection.Point2;
                        }
                        else
                        {
                            instance.Kind = IntersectionKind2.None;
                        }

                        break;
                    }

                // Same circle: each arc is compared as a start angle plus a signed sweep.
                // GetStls_Ple reverses the second arc when its weight sign differs from the
                // first's, so both sweeps run the same way; anti is true when no reversal was
                // needed, and "anti ? c : d" is then the start of the adjusted second arc.
                case IntersectionKind.Coincident:
                    {
                        var stls_Ple = Cross(a.GetPoint(), firstCircle.point, a.GetWeight());
                        var stls_Ple2 = GetStls_Ple(a, c, d, secondCircle, out var anti);
                        var longRes = stls_Ple.Item1 + stls_Ple.Item2;
                        var longRes2 = stls_Ple2.Item1 + stls_Ple2.Item2;
                        // expressRes3 holds when the first arc starts where the adjusted second
                        // arc ends, and expressRes4 when the second starts where the first ends,
                        // both within 1e-8 radians. Arcs that meet this way touch only at
                        // endpoints and are reported as points, not as an overlap.
                        var expressRes3 = Math.Abs(Tolerances.SweepAngle(stls_Ple.Item1, longRes2)) < 1E-08;
                        var expressRes4 = Math.Abs(Tolerances.SweepAngle(stls_Ple2.Item1, longRes)) < 1E-08;

                        if (expressRes3 && expressRes4)
                        {
                            instance.Kind = IntersectionKind2.TwoPoints;
                            instance.Point1 = a.GetPoint();
                            instance.Point2 = anti ? c.GetPoint() : d.GetPoint();
                            break;
                        }

                        if (expressRes3)
                        {
                            instance.Kind = IntersectionKind2.SinglePoint;
                            instance.Point1 = a.GetPoint();
                            break;
                        }

                        if (expressRes4)
                        {
                            instance.Kind = IntersectionKind2.SinglePoint;
                            instance.Point1 = anti ? c.GetPoint() : d.GetPoint();
                            break;
                        }

                        // Otherwise containment decides the overlap: both ends of the second arc
                        // inside the first sweep give the whole second arc, and one end inside
                        // gives the span from that end to the matching end of the first arc.
                        var containsStart = Tolerances.IsAngleInSweep(stls_Ple.Item1, stls_Ple.Item2, stls_Ple2.Item1);
                        var containsEnd = Tolerances.IsAngleInSweep(stls_Ple.Item1, stls_Ple.Item2, longRes2);
                        if (containsStart && containsEnd)
                        {
                            instance.Kind = IntersectionKind2.ArcOverlap;
                            instance.Point1 = c.GetPoint();
                            instance.Point2 = d.GetPoint();
                            break;
                        }

                        if (containsStart)
                        {
                            instance.Kind = IntersectionKind2.ArcOverlap;
                            instance.Point1 = anti ? c.GetPoint() : d.GetPoint();
                            instance.Point2 = b.GetPoint();
                            break;
                        }

                        if (containsEnd)
                        {
                            instance.Kind = IntersectionKind2.ArcOverlap;
                            instance.Point1 = a.GetPoint();
                            instance.Point2 = anti ? d.GetPoint() : c.GetPoint();
                            break;
                        }

                        // If neither end of the second arc lies in the first sweep, the first arc
                        // may lie wholly inside the second, and then the overlap is the whole
                        // first arc; otherwise the arcs are disjoint.
                        if (Tolerances.IsAngleInSweep(stls_Ple2.Item1, stls_Ple2.Item2, stls_Ple.Item1))
                        {
                            instance.Kind = IntersectionKind2.ArcOverlap;
                            instance.Point1 = a.GetPoint();
                            instance.Point2 = b.GetPoint();
                            break;
                        }

                        instance.Kind = IntersectionKind2.None;
                        break;
                    }
            }
        }
        else if (secondIsArc)
        {
            // Where a curve is involved, arcs become GArc through ToArc and lines become GLine so
            // both sides can go through IntersectCurves; the last branch is reached only when
            // neither a nor c is a line or an arc.
            GCurve curve = a.GetCurve();
            GArc arc = ToArc(c, d);
            IntersectCurves(curve, arc, instance, a, b, c, d);
        }
        else if (firstIsArc)
        {
            GArc arc = ToArc(a, b);
            GCurve curve = c.GetCurve();
            IntersectCurves(arc, curve, instance, a, b, c, d);
        }
        else if (secondIsLine)
        {
            GCurve curve = a.GetCurve();
            var line = new GLine(c.GetX(), c.GetY(), d.GetX(), d.GetY());
            IntersectCurves(curve, line, instance, a, b, c, d);
        }
        else if (firstIsLine)
        {
            var line = new GLine(a.GetX(), a.GetY(), b.GetX(), b.GetY());
            GCurve curve = c.GetCurve();
            IntersectCurves(line, curve, instance, a, b, c, d);
        }
        else
        {
            IntersectCurves(a.GetCurve(), c.GetCurve(), instance, a, b, c, d);
        }

        return instance;
    }

    /// <summary>
    /// Tests whether two NURBS curves are the same curve, possibly traversed in opposite
    /// directions; degree, knot count and control point count must match exactly.
    /// </summary>
    private static bool AreDuplicatedNurbsCurves(GCurve curveA, GCurve curveB, double tol)
    {
        if (curveA.Degree != curveB.Degree)
        {
            return false;
        }

        if (curveA.KnotVector.Length != curveB.KnotVector.Length)
        {
            return false;
        }

        if (curveA.ControlPoints.Length != curveB.ControlPoints.Length)
        {
            return false;
        }

        var cpListLength = curveA.ControlPoints.Length;

        // Each control point must match, within tol, the one at the same index or the one at the
        // mirrored index; the choice is made per index, so forward and reverse matches can mix.
        for (var i = 0; i < cpListLength; i++)
        {
            if (devDept.Geometry.Point3D.DistanceSquared(curveA.ControlPoints[i].Euclid, curveB.ControlPoints[i].Euclid) > tol * tol
                && devDept.Geometry.Point3D.DistanceSquared(curveA.ControlPoints[i].Euclid, curveB.ControlPoints[cpListLength - i - 1].Euclid) > tol * tol)
            {
                return false;
            }
        }

        // Domains and knots are compared with a tolerance equal to the shorter domain's length
        // times Utility.RelativeTolerance, so it scales with the parameter range.
        var nurbsTol = curveA.Domain.Length < curveB.Domain.Length
            ? curveA.Domain.Length * Utility.RelativeTolerance
            : curveB.Domain.Length * Utility.RelativeTolerance;
        if (Math.Abs(curveA.Domain.Length - curveB.Domain.Length) > nurbsTol)
        {
            return false;
        }

        // A knot matches either the knot at the same index or the negated knot at the mirrored
        // index, which is how a reversed parameterization t → -t looks. Example: [0,0,1,1] and
        // [-1,-1,0,0] match, since 0 + 0 = 0 and 1 + (-1) = 0 at mirrored places.
        for (int i = 0, knotVectorLength = curveA.KnotVector.Length; i < knotVectorLength; i++)
        {
            if (Math.Abs(curveA.KnotVector[i] - curveB.KnotVector[i]) > nurbsTol
                && Math.Abs(curveA.KnotVector[i] + curveB.KnotVector[knotVectorLength - i - 1]) > nurbsTol)
            {
                return false;
            }
        }

        return true;
    }

    /// <summary>
    /// Decides whether two curves coincide fully or over a shared stretch and, if so, reports the
    /// stretch's start and end through the out points, which stay null on false. The checks run
    /// from exact duplicates, to equal-length curves with matching ends and tangents, to partial
    /// overlaps found by projecting each curve's ends onto the other, with a distance tolerance of
    /// 1e-4 and a tangent tolerance of 0.001.
    /// </summary>
    private static bool AreDuplicatedNurbsCurves(GCurve curveA, GCurve curveB, out Point3D startPointProximity, out Point3D endPointProximity)
    {
        startPointProximity = endPointProximity = null;

        if (AreDuplicatedNurbsCurves(curveA, curveB, 0.0001))
        {
            startPointProximity = curveA.StartPoint;
            endPointProximity = curveA.EndPoint;
            return true;
        }

        // Lengths equal within 1e-4 and matching endpoints count as the same curve when the
        // tangents at both ends agree in direction, or as the same curve reversed when the ends
        // are swapped and the tangents are opposite.
        if (Math.Abs(curveB.Length() - curveA.Length()) < 0.0001)
        {
            if (curveB.StartPoint.DistanceTo(curveA.StartPoint) < 0.0001 && curveB.EndPoint.DistanceTo(curveA.EndPoint) < 0.0001
                                                                         && Vector3D.AreCoincident(curveB.StartTangent, curveA.StartTangent, 0.001)
                                                                         && Vector3D.AreCoincident(curveB.EndTangent, curveA.EndTangent, 0.001))
            {
                startPointProximity = curveA.StartPoint;
                endPointProximity = curveA.EndPoint;
                return true;
            }

            if (curveB.StartPoint.DistanceTo(curveA.EndPoint) < 0.0001 && curveB.EndPoint.DistanceTo(curveA.StartPoint) < 0.0001
                                                                  && Vector3D.AreOpposite(curveB.StartTangent, curveA.EndTangent, 0.001)
                                                                  && Vector3D.AreOpposite(curveB.EndTangent, curveA.StartTangent, 0.001))
            {
                startPointProximity = curveA.StartPoint;
                endPointProximity = curveA.EndPoint;
                return true;
            }
        }

        // Each p_ vector holds where an end of one curve projects onto the other and is set
        // whenever Project succeeds. Each tangent_ holds the other curve's unit tangent there and,
        // like the count, is set only when the projection lands within 1e-4 of that end.
        Vector3D p_aStart = null, p_aEnd = null, p_bStart = null, p_bEnd = null;
        Vector3D tangent_aStart = null, tangent_aEnd = null, tangent_bStart = null, tangent_bEnd = null;
        double t;
        var count = 0;

        #region aStart points to curveB

        // aStart lies away from the ends of curveB
        if (curveB.StartPoint.DistanceTo(curveA.StartPoint) > 0.0001 && curveB.EndPoint.DistanceTo(curveA.StartPoint) > 0.0001)
        {
            if (curveB.Project(curveA.StartPoint, 0.0001, false, out t))
            {
                var eval = curveB.Evaluate(t, 1);
                p_aStart = eval[0];
                if (p_aStart.AsPoint.DistanceTo(curveA.StartPoint) < 0.0001)
                {
                    count += 1;
                    tangent_aStart = eval[1];
                    tangent_aStart.Normalize();
                }
            }
        }

        #endregion
        #region aEnd points to curveB

        // aEnd lies away from the ends of curveB
        if (curveB.StartPoint.DistanceTo(curveA.EndPoint) > 0.0001 && curveB.EndPoint.DistanceTo(curveA.EndPoint) > 0.0001)
        {
            if (curveB.Project(curveA.EndPoint, 0.0001, false, out t))
            {
                var eval = curveB.Evaluate(t, 1);
                p_aEnd = eval[0];
                if (p_aEnd.AsPoint.DistanceTo(curveA.EndPoint) < 0.0001)
                {
                    count += 1;
                    tangent_aEnd = eval[1];
                    tangent_aEnd.Normalize();
                }
            }
        }

        #endregion
        #region bStart points to curveA

        // bStart lies away from the ends of curveA
        if (curveA.StartPoint.DistanceTo(curveB.StartPoint) > 0.0001 && curveA.EndPoint.DistanceTo(curveB.StartPoint) > 0.0001)
        {
            if (curveA.Project(curveB.StartPoint, 0.0001, false, out t))
            {
                var eval = curveA.Evaluate(t, 1);
                p_bStart = eval[0];
                if (p_bStart.AsPoint.DistanceTo(curveB.StartPoint) < 0.0001)
                {
                    count += 1;
                    tangent_bStart = eval[1];
                    tangent_bStart.Normalize();
                }
            }
        }

        #endregion
        #region bEnd points to curveA

        // bEnd lies away from the ends of curveA
        if (curveA.StartPoint.DistanceTo(curveB.EndPoint) > 0.0001 && curveA.EndPoint.DistanceTo(curveB.EndPoint) > 0.0001)
        {
            if (curveA.Project(curveB.EndPoint, 0.0001, false, out t))
            {
                var eval = curveA.Evaluate(t, 1);
                p_bEnd = eval[0];
                if (p_bEnd.AsPoint.DistanceTo(curveB.EndPoint) < 0.0001)
                {
                    count += 1;
                    tangent_bEnd = eval[1];
                    tangent_bEnd.Normalize();
                }
            }
        }

        #endregion

        // When no end lies inside the other curve, false is returned.
        if (count < 1)
        {
            return false;
        }

        // The pairings below are tried in order, and the first whose tangents are parallel to the
        // curves' own end tangents wins. Partial overlaps report the projected points on the other
        // curve, while containment reports the contained curve's own ends. This first pairing has
        // A's end and B's start both inside the other curve, so the curves overlap from one to the
        // other.
        if (p_aEnd != null && p_bStart != null && p_aEnd != p_bStart && tangent_aEnd != null &&
            Vector3D.AreParallel(tangent_aEnd, curveA.EndTangent, 0.001) &&
            tangent_bStart != null && Vector3D.AreParallel(tangent_bStart, curveB.StartTangent, 0.001))
        {
            startPointProximity = p_aEnd.AsPoint;
            endPointProximity = p_bStart.AsPoint;
            return true;
        }
        // Both ends of A lie on B, so A is contained in B.
        if (tangent_aStart != null && Vector3D.AreParallel(tangent_aStart, curveA.StartTangent, 0.001) &&
            tangent_aEnd != null && Vector3D.AreParallel(tangent_aEnd, curveA.EndTangent, 0.001))
        {
            startPointProximity = curveA.StartPoint;
            endPointProximity = curveA.EndPoint;
            return true;
        }
        // Both ends of B lie on A, so B is contained in A.
        if (tangent_bStart != null && Vector3D.AreParallel(tangent_bStart, curveB.StartTangent, 0.001)
                                && tangent_bEnd != null && Vector3D.AreParallel(tangent_bEnd, curveB.EndTangent, 0.001))
        {
            startPointProximity = curveB.StartPoint;
            endPointProximity = curveB.EndPoint;
            return true;
        }
        if (tangent_bEnd != null && Vector3D.AreParallel(tangent_bEnd, curveB.EndTangent, 0.001) &&
            tangent_aStart != null && Vector3D.AreParallel(tangent_aStart, curveA.StartTangent, 0.001))
        {
            startPointProximity = p_bEnd.AsPoint;
            endPointProximity = p_aStart.AsPoint;
            return true;
        }
        if (tangent_bStart != null && Vector3D.AreParallel(tangent_bStart, curveB.StartTangent, 0.001) &&
            tangent_aEnd != null && Vector3D.AreParallel(tangent_aEnd, curveA.EndTangent, 0.001))
        {
            startPointProximity = p_bStart.AsPoint;
            endPointProximity = p_aEnd.AsPoint;
            return true;
        }
        if (tangent_bStart != null && Vector3D.AreParallel(tangent_bStart, curveB.StartTangent, 0.001) &&
            tangent_aStart != null && Vector3D.AreParallel(tangent_aStart, curveA.StartTangent, 0.001))
        {
            startPointProximity = p_bStart.AsPoint;
            endPointProximity = p_aStart.AsPoint;
            return true;
        }
        if (tangent_bEnd != null && Vector3D.AreParallel(tangent_bEnd, curveB.EndTangent, 0.001) &&
            tangent_aEnd != null && Vector3D.AreParallel(tangent_aEnd, curveA.EndTangent, 0.001))
        {
            startPointProximity = p_bEnd.AsPoint;
            endPointProximity = p_aEnd.AsPoint;
            return true;
        }
        // These last cases take one end of a curve lying inside the other while its other end
        // coincides with an end of the other curve, and report the contained curve's own ends.
        // Here p_ only needs a successful projection, while the tangent test still needs the end
        // to be within tolerance.
        if (p_aStart != null)
        {
            if (curveB.StartPoint.DistanceTo(curveA.EndPoint) < 0.0001 || curveB.EndPoint.DistanceTo(curveA.EndPoint) < 0.0001)
            {
                if (Vector3D.AreParallel(curveA.EndTangent, curveB.EndTangent, 0.001)
                    && tangent_aStart != null && Vector3D.AreParallel(tangent_aStart, curveA.StartTangent, 0.001))
                {
                    startPointProximity = curveA.StartPoint;
                    endPointProximity = curveA.EndPoint;
                    return true;
                }
            }
        }
        if (p_aEnd != null)
        {
            if (curveB.StartPoint.DistanceTo(curveA.StartPoint) < 0.0001 || curveB.EndPoint.DistanceTo(curveA.StartPoint) < 0.0001)
            {
                if (Vector3D.AreParallel(curveA.StartTangent, curveB.StartTangent, 0.001)
                    && tangent_aEnd != null && Vector3D.AreParallel(tangent_aEnd, curveA.EndTangent, 0.001))
                {
                    startPointProximity = curveA.StartPoint;
                    endPointProximity = curveA.EndPoint;
                    return true;
                }
            }
        }
        if (p_bStart != null)
        {
            if (curveA.StartPoint.DistanceTo(curveB.EndPoint) < 0.0001 || curveA.EndPoint.DistanceTo(curveB.EndPoint) < 0.0001)
            {
                if (Vector3D.AreParallel(curveA.EndTangent, curveB.EndTangent, 0.001)
                    && tangent_bStart != null && Vector3D.AreParallel(tangent_bStart, curveB.StartTangent, 0.001))
                {
                    startPointProximity = curveB.StartPoint;
                    endPointProximity = curveB.EndPoint;
                    return true;
                }
            }
        }
        if (p_bEnd != null)
        {
            if (curveA.StartPoint.DistanceTo(curveB.StartPoint) < 0.0001 || curveA.EndPoint.DistanceTo(curveB.StartPoint) < 0.0001)
            {
                if (Vector3D.AreParallel(curveA.StartTangent, curveB.StartTangent, 0.001)
                    && tangent_bEnd != null && Vector3D.AreParallel(tangent_bEnd, curveB.EndTangent, 0.001))
                {
                    startPointProximity = curveB.StartPoint;
                    endPointProximity = curveB.EndPoint;
                    return true;
                }
            }
        }

        return false;
    }

    /// <summary>
    /// Intersects two curves segment by segment and merges the points found.
    /// </summary>
    private static void IntersectChains(IntersectionResult instance, IGCurve curveA, IGCurve curveB, CurveSegment vertexA, CurveSegment vertexB, CurveSegment vertexC, CurveSegment vertexD)
    {
        // Both curves become vertex chains. A closed chain wraps its last vertex back to the first
        // through the modulo, so it has as many segments as vertices; an open one has one fewer.
        var chainA = RegionBuilder.ToPathCurve(curveA, Utility.AngularTolerance, null);
        var chainB = RegionBuilder.ToPathCurve(curveB, Utility.AngularTolerance, null);
        List<IntersectionResult> proxiList = new List<IntersectionResult>();
        int numA = curveA.IsClosed ? chainA.CopySegments().Count : chainA.CopySegments().Count - 1;
        int numB = curveB.IsClosed ? chainB.CopySegments().Count : chainB.CopySegments().Count - 1;

        for (var i = 0; i < numA; i++)
        {
            CurveSegment a1 = chainA.CopySegments()[i];
            CurveSegment a2 = chainA.CopySegments()[(i + 1) % chainA.CopySegments().Count];
            for (var j = 0; j < numB; j++)
            {
                CurveSegment b1 = chainB.CopySegments()[j];
                CurveSegment b2 = chainB.CopySegments()[(j + 1) % chainB.CopySegments().Count];
                // Every segment of A is tested against every segment of B through Intersect, and
                // only hits are kept.
                IntersectionResult result = Intersect(a1, a2, b1, b2);
                if (result.Kind != IntersectionKind2.None)
                {
                    proxiList.Add(result);
                }
            }
        }

        // A single hit is copied through whatever its kind, though its Points array is not copied.
        if (proxiList.Count == 1)
        {
            instance.Kind = proxiList[0].Kind;
            instance.Point1 = proxiList[0].Point1;
            instance.Point2 = proxiList[0].Point2;
            return;
        }

        // With several hits, any kind other than SinglePoint or TwoPoints raises an
        // EyeshotException. The merged points must number one or two, or an exception is thrown as
        // well.
        if (proxiList.Count > 1)
        {
            List<Point3D> resultPointList = new List<Point3D>();
            // Points closer than a relative tolerance of the shorter curve's length merge into one.
            double step = Math.Min(curveA.Length(), curveB.Length());
            foreach (IntersectionResult t in proxiList)
            {
                if (t.Kind == IntersectionKind2.SinglePoint)
                {
                    Utility.AddDistinctPoint(new Point3D(t.Point1.GetX(), t.Point1.GetY()), resultPointList, step, false);
                }
                else if (t.Kind == IntersectionKind2.TwoPoints)
                {
                    Utility.AddDistinctPoint(new Point3D(t.Point1.GetX(), t.Point1.GetY()), resultPointList, step, false);
                    Utility.AddDistinctPoint(new Point3D(t.Point2.GetX(), t.Point2.GetY()), resultPointList, step, false);
                }
                else
                {
                    throw new EyeshotException(StringLookup.GetString(894766841));
                }
            }

            switch (resultPointList.Count)
            {
                case 1:
                    instance.Kind = IntersectionKind2.SinglePoint;
                    instance.Point1 = new Point2(resultPointList[0].X, resultPointList[0].Y);
                    instance.Point2 = null;
                    return;
                case 2:
                    instance.Kind = IntersectionKind2.TwoPoints;
                    instance.Point1 = new Point2(resultPointList[0].X, resultPointList[0].Y);
                    instance.Point2 = new Point2(resultPointList[1].X, resultPointList[1].Y);
                    return;
                default:
                    throw new EyeshotException(StringLookup.GetString(894766841));
            }
        }

        // No hits at all give None.
        instance.Kind = IntersectionKind2.None;
    }

    /// <summary>
    /// Intersects two curves, using their arc form when both can be expressed as arcs.
    /// </summary>
    private static void IntersectCurves(IGCurve curveA, IGCurve curveB, IntersectionResult instance, CurveSegment vertexA, CurveSegment vertexB, CurveSegment vertexC, CurveSegment vertexD)
    {
        // A line or arc segment qualifies at once, since Intersect already turned it into a GLine
        // or GArc; a curve qualifies only when TryGetArc extracts a circle from it. When both
        // sides qualify the chain path is used, with the extracted circle replacing the curve
        // where there is one.
        GCircle arcA = null;
        GCircle arcB = null;
        var isArcA = vertexA.GetKind() != 2 || ((GCurve)curveA).TryGetArc(out arcA);
        var isArcB = vertexC.GetKind() != 2 || ((GCurve)curveB).TryGetArc(out arcB);
        if (isArcA && isArcB)
        {
            IntersectChains(instance, (IGCurve)arcA ?? curveA, (IGCurve)arcB ?? curveB, vertexA, vertexB, vertexC, vertexD);
            return;
        }

        // Otherwise both curves are taken in NURBS form and a coincidence test comes first; a
        // match is reported as Coincident with the shared stretch's ends in Point1 and Point2.
        GCurve aNurbs = curveA.GetNurbsForm();
        GCurve bNurbs = curveB.GetNurbsForm();

        if (AreDuplicatedNurbsCurves(aNurbs, bNurbs, out var startPointProximity, out var endPointProximity))
        {
            instance.Kind = IntersectionKind2.Coincident;
            instance.Point1 = new Point2(startPointProximity.X, startPointProximity.Y);
            instance.Point2 = new Point2(endPointProximity.X, endPointProximity.Y);
            return;
        }

        // The span search step is 1% of the smaller control-box diagonal, so diagonals of 10 and 4
        // give a step of 0.04.
        double a1 = aNurbs.ControlBoundingBox().Diagonal;
        double a2 = bNurbs.ControlBoundingBox().Diagonal;

        double step = Math.Min(a1, a2) * 0.01;

        Point3D[] intersections = Utility.IntersectCurveSpans(aNurbs, bNurbs, 0, step);

        List<Point3D> resultPointList = new List<Point3D>();
        foreach (var c in intersections)
        {
            // Points closer than a relative tolerance of the larger curve's size merge into one.
            var size = Math.Max(aNurbs.ControlBoundingBox().Diagonal, bNurbs.ControlBoundingBox().Diagonal);
            Utility.AddDistinctPoint(c, resultPointList, size, false);
        }

        // The merged count picks the kind: one or two points go to Point1 and Point2, and more go
        // to Points as the Point3D array. The casts to InterPoint throw unless the found points
        // are InterPoint instances.
        intersections = resultPointList.ToArray();
        int countNum = intersections.Length;
        switch (countNum)
        {
            case 0:
                instance.Kind = IntersectionKind2.None;
                return;
            case 1:
                instance.Kind = IntersectionKind2.SinglePoint;
                InterPoint i1 = (InterPoint)intersections[0];
                instance.Point1 = new Point2(i1.X, i1.Y);
                return;
            case 2:
                instance.Kind = IntersectionKind2.TwoPoints;
                InterPoint i2 = (InterPoint)intersections[0];
                InterPoint i3 = (InterPoint)intersections[1];
                instance.Point1 = new Point2(i2.X, i2.Y);
                instance.Point2 = new Point2(i3.X, i3.Y);
                return;
            default:
                instance.Kind = IntersectionKind2.PointList;
                instance.Points = intersections;
                return;
        }
    }

    /// <summary>
    /// Builds the arc that goes from <paramref name="ac"/> to <paramref name="bc"/>.
    /// </summary>
    internal static GArc ToArc(CurveSegment ac, CurveSegment bc)
    {
        // Center, start and end are lifted to 3D and a plane is fitted through them. For a half
        // circle the center lies on the chord, so the three points are collinear and the plane is
        // invalid; then XY is used for a positive weight and YX for a negative one.
        var pCenter = RegionBuilder.ToPoint3D(GetArcCircle(ac, bc).point);
        var a = RegionBuilder.ToPoint3D(ac);
        var b = RegionBuilder.ToPoint3D(bc);
        var plane = new Plane(pCenter, a, b);
        if (!plane.IsValid())
            plane = ac.IsWeightPositive() ? Plane.XY : Plane.YX;
        else if (ac.IsWeightPositive())
        {
            // The plane normal is flipped to the +Z side for a positive weight and to the -Z side
            // for a negative one, tying the arc's direction in its plane to the bulge sign.
            if (plane.AxisZ.Z < 0)
                plane.Flip();
        }
        else
        {
            if (plane.AxisZ.Z > 0)
                plane.Flip();
        }

        // Align3D carries the plane onto XY, so the transformed clones give the 2D center, start
        // and end in plane coordinates, and the originals are left untransformed.
        Transformation tr = new Align3D(plane, Plane.XY);
        var pc = (Point3D)pCenter.Clone();
        var p1 = (Point3D)a.Clone();
        var p2 = (Point3D)b.Clone();
        pc.TransformBy(tr);
        p1.TransformBy(tr);
        p2.TransformBy(tr);
        return new GArc(plane, (Point2D)pc, (Point2D)p1, (Point2D)p2);
    }

    /// <summary>
    /// Gets the start angle of point <paramref name="a"/> around center <paramref name="b"/> and the sweep angle given by bulge <paramref name="c"/>.
    /// </summary>
    public static Tuple<double, double> Cross(Point2 a, Point2 b, double c)
    {
        // The start angle is normalized by Tolerances, and the sweep is 4·atan(bulge), the inverse
        // of bulge = tan(sweep/4): bulge 1 gives a sweep of π and bulge -tan(π/8) gives -π/2.
        double m = Tolerances.NormalizeAngle(GeometryTests.Angle(b, a));
        double n = 4.0 * Math.Atan(c);
        return Tuple.Create(m, n);
    }

    internal static bool ExpressRes(Point2 point2, CurveSegment arcPoint, CurveSegment arcPoint2, CurveSegment arcPoint3, CurveSegment arcPoint4, WeightedPoint arcPoint5, WeightedPoint arcPoint6)
    {
        // True only when the point lies on both arcs, each checked with IsOnArc against its own
        // circle center, end points and weight.
        return GeometryTests.IsOnArc(arcPoint5.point, arcPoint.GetPoint(), arcPoint2.GetPoint(), arcPoint.GetWeight(), point2)
           && GeometryTests.IsOnArc(arcPoint6.point, arcPoint3.GetPoint(), arcPoint4.GetPoint(), arcPoint3.GetWeight(), point2);
    }

    internal static Tuple<double, double> GetStls_Ple(CurveSegment arcPoint, CurveSegment arcPoint2, CurveSegment arcPoint3, WeightedPoint arcPoint5, out bool b)
    {
        // When both arcs' weights have the same sign, the second arc is taken as it is, from c
        // with its own weight, and b is true. Otherwise it is read backwards, from d with the
        // weight negated, and b is false, so the returned sweep runs in the first arc's direction.
        if (arcPoint.IsWeightNegative() == arcPoint2.IsWeightNegative())
        {
            b = true;
            return Cross(arcPoint2.GetPoint(), arcPoint5.point, arcPoint2.GetWeight());
        }
        else
        {
            b = false;
            return Cross(arcPoint3.GetPoint(), arcPoint5.point, -arcPoint2.GetWeight());
        }
    }

    /// <summary>
    /// Intersects the line from <paramref name="point2"/> to <paramref name="point22"/> with the arc from <paramref name="arcPoint"/> to <paramref name="arcPoint2"/>.
    /// </summary>
    internal static void IntersectLineArc(Point2 point2, Point2 point22, CurveSegment arcPoint, CurveSegment arcPoint2, IntersectionResult instance)
    {
        // The circle's radius and center are rounded to 12 decimal places before solving, and the
        // rounded circle is also used for the on-arc tests below.
        var circle = GetArcCircle(arcPoint, arcPoint2);
        circle.weight = Math.Round(circle.weight, 12);
        circle.point = new Point2(Math.Round(circle.point.GetX(), 12), Math.Round(circle.point.GetY(), 12));
        // Count gives the number of solutions, and Root1 and Root2 are parameters along the line,
        // where 0 is point2 and 1 is point22.
        var solution = LineCircleIntersector.Intersect(point2, point22, circle.weight, circle.point);
        if (solution.Count == 0)
        {
            instance.Kind = IntersectionKind2.None;
            return;
        }

        if (solution.Count == 1)
        {
            var single = TestLineParameter(solution.Root1, point2, point22, arcPoint, arcPoint2, circle);
            if (single.Item1)
            {
                instance.Kind = IntersectionKind2.SinglePoint;
                instance.Point1 = single.Item2;
                return;
            }

            instance.Kind = IntersectionKind2.None;
            return;
        }

        // Each root must fall within the line and on the arc; the survivors set the kind, and a
        // lone survivor always goes into Point1.
        var first = TestLineParameter(solution.Root1, point2, point22, arcPoint, arcPoint2, circle);
        var second = TestLineParameter(solution.Root2, point2, point22, arcPoint, arcPoint2, circle);
        if (first.Item1 && second.Item1)
        {
            instance.Kind = IntersectionKind2.TwoPoints;
            instance.Point1 = first.Item2;
            instance.Point2 = second.Item2;
            return;
        }

        if (first.Item1)
        {
            instance.Kind = IntersectionKind2.SinglePoint;
            instance.Point1 = first.Item2;
            return;
        }

        if (second.Item1)
        {
            instance.Kind = IntersectionKind2.SinglePoint;
            instance.Point1 = second.Item2;
            return;
        }

        instance.Kind = IntersectionKind2.None;
    }

    /// <summary>
    /// Tells whether the line point at parameter <paramref name="t"/> lies within the line and on the arc.
    /// </summary>
    internal static Tuple<bool, Point2> TestLineParameter(double t, Point2 lineStart, Point2 lineEnd, CurveSegment arcStart, CurveSegment arcEnd, WeightedPoint circle)
    {
        // Parameters are accepted from -1e-8 to 1.00000001, so a hit just past either end of the
        // line still counts. On rejection the returned point carries no position, and callers read
        // Item2 only when Item1 is true.
        if (t + 1e-08 < 0 || t > 1.00000001)
        {
            return Tuple.Create(false, new Point2(2));
        }

        // For a line from (0,0) to (2,0), t = 0.25 gives (0.5, 0), which then must pass IsOnArc.
        var point = GeometryTests.Interpolate(lineStart, lineEnd, t);
        return Tuple.Create(GeometryTests.IsOnArc(circle.point, arcStart.GetPoint(), arcEnd.GetPoint(), arcStart.GetWeight(), point), point);
    }
}
