/*
 * Holds an ordered list of CurveSegment vertices, each carrying a point, a weight and an optional
 * GCurve, and computes planar properties of the chain they form: bounding box, winding number,
 * signed area, length, arc flattening, reversal and duplicate merging. Every per-edge computation
 * goes through a ScanAdjacentPairs overload, which walks consecutive index pairs and hands each
 * pair to a static accumulator; that accumulator branches on the kind of the pair's first vertex,
 * with kind 0 a straight edge, kind 1 an arc from FilletCalculator.ComputeArc and other kinds
 * using the attached GCurve. Results build up through ref parameters or shared objects such as a
 * BoundingBox or a target chain. Lists are shared by reference through GetSegments, SetSegments
 * and the list constructor, while both AddSegment overloads build a fresh CurveSegment.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using devDept.Geometry;
using devDept.Geometry.Entities;

internal sealed class CurveChain
{
    /// <summary>
    /// When true, the edge from the last vertex back to the first is part of the chain, and every
    /// pair walk visits it first.
    /// </summary>
    private bool isClosed;

    private CurveChain source;

    /// <summary>
    /// Each vertex also describes the edge leaving it: the accumulators read the weight, kind and
    /// curve of the pair's first vertex only.
    /// </summary>
    private List<CurveSegment> segments = new List<CurveSegment>();

    public CurveChain()
    {
        SetClosed(false);

        segments = new List<CurveSegment>();
    }

    /// <summary>
    /// Stores other in source only; segments stays the empty list from the field initializer and
    /// isClosed stays false, so no vertices come across from other.
    /// </summary>
    public CurveChain(CurveChain other)
    {
        source = other;
    }

    /// <summary>
    /// Adopts segmentList itself rather than a copy, so later changes through either reference show
    /// in both.
    /// </summary>
    public CurveChain(bool isClosed, List<CurveSegment> segmentList)
    {
        SetClosed(isClosed);

        segments = segmentList;
    }

    public CurveSegment this[int index] {
        get {
            return segments[index];
        }
        set {
            segments[index] = value;
        }
    }

    /// <summary>
    /// Same as the int indexer; an unchecked cast turns values above int.MaxValue negative, and the
    /// list then throws.
    /// </summary>
    public CurveSegment this[uint index] {
        get {
            return segments[(int)index];
        }
        set {
            segments[(int)index] = value;
        }
    }

    public bool IsClosed()
    {
        return isClosed;
    }

    public void SetClosed(bool value)
    {
        isClosed = value;
    }

    public bool IsClosedLoop()
    {
        return IsClosed();
    }

    public void AddSegment(double v0, double v1, double w, GCurve crv)
    {
        List<CurveSegment> list = segments;
        CurveSegment segment = new CurveSegment(v0, v1, w);
        segment.SetCurve(crv);
        list.Add(segment);
    }

    /// <summary>
    /// Only point, weight and curve pass into the new segment; the tag and user data of vertex are
    /// not passed on.
    /// </summary>
    public void AddSegment(CurveSegment vertex)
    {
        AddSegment(vertex.GetX(), vertex.GetY(), vertex.GetWeight(), vertex.GetCurve());
    }

    public uint SegmentCount()
    {
        return (uint)segments.Count;
    }

    /// <summary>
    /// On an empty chain the index is -1 and List&lt;T&gt; throws ArgumentOutOfRangeException.
    /// </summary>
    public CurveSegment LastSegment()
    {
        return segments[segments.Count - 1];
    }

    /// <summary>
    /// Identical to LastSegment.
    /// </summary>
    public CurveSegment PeekLastSegment()
    {
        return segments[segments.Count - 1];
    }

    public void SetLastSegment(CurveSegment p)
    {
        segments[segments.Count - 1] = p;
    }

    public void OverwriteLastSegment(CurveSegment vertex)
    {
        segments[segments.Count - 1] = vertex;
    }

    /// <summary>
    /// Returns the live list, so edits through it change this chain.
    /// </summary>
    public List<CurveSegment> GetSegments()
    {
        return segments;
    }

    /// <summary>
    /// Shallow copy: a new list holding the same CurveSegment objects.
    /// </summary>
    public List<CurveSegment> CopySegments()
    {
        return new List<CurveSegment>(segments);
    }

    /// <summary>
    /// Adopts vertices by reference in place of the current list.
    /// </summary>
    public void SetSegments(List<CurveSegment> vertices)
    {
        segments = vertices;
    }

    /// <summary>
    /// Length walk: adds each edge's length through AccumulateLength, and fewer than two vertices
    /// add nothing. For three vertices, a closed chain visits (2,0), (0,1), (1,2) and an open one
    /// visits (0,1), (1,2).
    /// </summary>
    public void ScanAdjacentPairs(ref double area, CurveChain region)
    {
        if (segments.Count < 2)
        {
            return;
        }

        uint j, k;

        // Closed chains start with k on the last vertex so the closing edge is included; open
        // chains start with the first real edge.
        if (IsClosed())
        {
            j = 0;
            k = (uint)(segments.Count - 1);
        }
        else
        {
            j = 1;
            k = 0;
        }

        // k = j++ makes the previous end the next start; a false result from the callback ends the
        // walk early.
        for (; j < segments.Count; k = j++)
        {
            if (!AccumulateLength(k, j, ref area, region))
            {
                break;
            }
        }
    }

    /// <summary>
    /// Winding walk with no count guard of its own; WindingNumber filters open, empty and single
    /// non-curve chains first, and a closed single curve vertex yields the pair (0, 0), so its own
    /// curve is tested.
    /// </summary>
    public void ScanAdjacentPairs(CurveChain region, Point2 p, ref int windingNumber)
    {
        uint j, k;
        if (IsClosed())
        {
            j = 0;
            k = (uint)(segments.Count - 1);
        }
        else
        {
            j = 1;
            k = 0;
        }

        for (; j < segments.Count; k = j++)
        {
            if (!AccumulateWinding(region, k, j, p, ref windingNumber))
            {
                break;
            }
        }
    }

    /// <summary>
    /// The guard reads region rather than this and matches ComputeArea: nothing is added for an
    /// open or empty region or a single vertex whose kind isn't 2, while a lone kind-2 vertex is
    /// scanned as the pair (0, 0).
    /// </summary>
    public void ScanAdjacentPairs(CurveChain region, ref double area)
    {
        if (!region.IsClosedLoop() || region.SegmentCount() == 0 || region.SegmentCount() == 1 && region[0u].GetKind() != 2)
        {
            return;
        }

        uint j, k;

        if (IsClosed())
        {
            j = 0;
            k = (uint)(segments.Count - 1);
        }
        else
        {
            j = 1;
            k = 0;
        }

        for (; j < segments.Count; k = j++)
        {
            if (!AccumulateArea(k, j, region, ref area))
            {
                break;
            }
        }
    }

    /// <summary>
    /// Bounding-box walk used by GetBoundingBox; each pair widens bBox in place through
    /// ExpandBounds.
    /// </summary>
    internal void ScanAdjacentPairs(CurveChain region, BoundingBox bBox)
    {
        if (segments.Count < 2)
        {
            return;
        }

        uint j, k;

        if (IsClosed())
        {
            j = 0;
            k = (uint)(segments.Count - 1);
        }
        else
        {
            j = 1;
            k = 0;
        }

        for (; j < segments.Count; k = j++)
        {
            if (!ExpandBounds(k, j, region, bBox))
            {
                break;
            }
        }
    }

    public void ScanAdjacentPairs(CurveChain region, Point2 p)
    {
        if (segments.Count < 2)
        {
            return;
        }

        uint j, k;

        if (IsClosed())
        {
            j = 0;
            k = (uint)(segments.Count - 1);
        }
        else
        {
            j = 1;
            k = 0;
        }

        for (; j < segments.Count; k = j++)
        {
            if (!SegmentVisitor.Visit(k, j, region, p))
            {
                break;
            }
        }
    }

    /// <summary>
    /// Hands each edge pair, along with all the shared lists, to
    /// BoundarySegment.AddEdgeIntersections. With a single vertex a closed chain still yields the
    /// pair (0, 0), while an open one yields none.
    /// </summary>
    internal void ScanAdjacentPairs(
       CurveChain region,
       CurveChain profile,
       IntersectionFinder finder,
       List<uint> regionIndices,
       List<uint> profileIndices,
       List<BoundarySegment> boundarySegments,
       List<OverlapRecord> overlaps,
       HashSet<Tuple<uint, uint>> processed)
    {
        uint j, k;

        if (IsClosed())
        {
            j = 0;
            k = (uint)(segments.Count - 1);
        }
        else
        {
            j = 1;
            k = 0;
        }

        for (; j < segments.Count; k = j++)
        {
            if (!BoundarySegment.AddEdgeIntersections(region, profile, finder, regionIndices, profileIndices,
              boundarySegments, overlaps, k, j, processed))
            {
                break;
            }
        }
    }

    /// <summary>
    /// Flattening walk used by ApproximateArcs: tool is the chain receiving output vertices and
    /// stepOver the tolerance passed on to AppendArcPoints.
    /// </summary>
    public void ScanAdjacentPairs(CurveChain region, CurveChain tool, double stepOver)
    {
        if (segments.Count < 2)
        {
            return;
        }

        uint j, k;

        if (IsClosed())
        {
            j = 0;
            k = (uint)(segments.Count - 1);
        }
        else
        {
            j = 1;
            k = 0;
        }

        for (; j < segments.Count; k = j++)
        {
            if (!AppendArcPoints(region, tool, stepOver, k, j))
            {
                break;
            }
        }
    }

    /// <summary>
    /// Seeds the box with vertex 0 and lets each edge add its end point, or its full extent for
    /// arcs and curves, so every start point is covered by the seed or by the previous edge.
    /// </summary>
    internal static BoundingBox GetBoundingBox(CurveChain region)
    {
        // An empty chain gets infinite minimums and negative-infinite maximums, so a later
        // Math.Min/Math.Max merge takes the other box's values.
        if (region.SegmentCount() == 0)
        {
            return new BoundingBox(double.PositiveInfinity,
              double.PositiveInfinity, double.NegativeInfinity,
              double.NegativeInfinity);
        }

        BoundingBox bBox = new BoundingBox(region.segments[0].GetX(), region.segments[0].GetY(),
          region.segments[0].GetX(), region.segments[0].GetY());

        // With a single vertex the walk returns at once and the box is just that point.
        region.ScanAdjacentPairs(region, bBox);

        return bBox;
    }

    /// <summary>
    /// Widens bBox by the edge from v0 to v1, choosing the method by v0's kind, and always returns
    /// true so the walk runs to the end.
    /// </summary>
    internal static bool ExpandBounds(uint v0, uint v1, CurveChain region, BoundingBox bBox)
    {
        CurveSegment v0Ref = region.segments[(int)v0];
        CurveSegment v1Ref = region.segments[(int)v1];

        // Only the end point is tested because the start is already in the box; the else-if is
        // enough, since once the box holds a point, a value below MinX can't also exceed MaxX.
        if (v0Ref.GetKind() == 0)
        {
            if (v1Ref.GetX() < bBox.MinX)
            {
                bBox.MinX = v1Ref.GetX();
            }
            else if (v1Ref.GetX() > bBox.MaxX)
            {
                bBox.MaxX = v1Ref.GetX();
            }

            if (v1Ref.GetY() < bBox.MinY)
            {
                bBox.MinY = v1Ref.GetY();
            }
            else if (v1Ref.GetY() > bBox.MaxY)
            {
                bBox.MaxY = v1Ref.GetY();
            }
        }
        else if (v0Ref.GetKind() == 1)
        {
            // The arc's box starts as the box of its two end points; axis extremes the arc sweeps
            // through are added below.
            BoundingBox bBoxTemp = new BoundingBox();

            // Determine start and end points.
            if (v0Ref.GetX() < v1Ref.GetX())
            {
                bBoxTemp.MinX = v0Ref.GetX();
                bBoxTemp.MaxX = v1Ref.GetX();
            }
            else
            {
                bBoxTemp.MinX = v1Ref.GetX();
                bBoxTemp.MaxX = v0Ref.GetX();
            }

            if (v0Ref.GetY() < v1Ref.GetY())
            {
                bBoxTemp.MinY = v0Ref.GetY();
                bBoxTemp.MaxY = v1Ref.GetY();
            }
            else
            {
                bBoxTemp.MinY = v1Ref.GetY();
                bBoxTemp.MaxY = v0Ref.GetY();
            }

            // arc.point is used as the circle centre and arc.weight as its radius; center holds
            // the rightmost circle point (centre x plus radius) and yMax the topmost one.
            WeightedPoint arc = FilletCalculator.ComputeArc(v0Ref, v1Ref);

            Point2 center = new Point2(arc.point.GetX() + arc.weight, arc.point.GetY());
            Point2 yMax = new Point2(arc.point.GetX(), arc.point.GetY() + arc.weight);

            // When the start lies straight above or below the centre, only one horizontal extreme
            // is added: the left one when exactly one of "start above end" and "negative weight"
            // holds, otherwise the right one.
            if (Tolerances.AreEqual(v0Ref.GetX(), arc.point.GetX()))
            {
                if ((v0Ref.GetY() > v1Ref.GetY()) ^ v0Ref.IsWeightNegative())
                {
                    bBoxTemp.MinX = arc.point.GetX() - arc.weight;
                }
                else
                {
                    bBoxTemp.MaxX = center.GetX();
                }
            }
            else if (Tolerances.AreEqual(v0Ref.GetY(), arc.point.GetY()))
            {
                // Start straight left or right of the centre: the bottom extreme is added when
                // exactly one of "start right of end" and "positive weight" holds, otherwise the
                // top one.
                if ((v0Ref.GetX() > v1Ref.GetX()) ^ v0Ref.IsWeightPositive())
                {
                    bBoxTemp.MinY = arc.point.GetY() - arc.weight;
                }
                else
                {
                    bBoxTemp.MaxY = yMax.GetY();
                }
            }
            else
            {
                // Neighbouring quadrants add the single extreme between them (1 to 2 the top, 2 to
                // 3 the left, 3 to 4 the bottom, 4 to 1 the right, either way round). Opposite
                // quadrants add two extremes: positive weight passes counterclockwise (1 to 3
                // through 2) and negative clockwise (1 to 3 through 4). Start and end in the same
                // quadrant add nothing.
                int quadV0 = ClassifyPoint(v0Ref.GetPoint(), arc, center, yMax);
                int quadV1 = ClassifyPoint(v1Ref.GetPoint(), arc, center, yMax);

                if (quadV0 == 1)
                {
                    if (quadV1 == 2)
                    {
                        bBoxTemp.MaxY = yMax.GetY();
                    }
                    else if (quadV1 == 3)
                    {
                        if (v0Ref.IsWeightNegative())
                        {
                            bBoxTemp.MaxX = center.GetX();
                            bBoxTemp.MinY = arc.point.GetY() - arc.weight;
                        }
                        else
                        {
                            bBoxTemp.MaxY = yMax.GetY();
                            bBoxTemp.MinX = arc.point.GetX() - arc.weight;
                        }
                    }
                    else if (quadV1 == 4)
                    {
                        bBoxTemp.MaxX = center.GetX();
                    }
                }
                else if (quadV0 == 2)
                {
                    if (quadV1 == 1)
                    {
                        bBoxTemp.MaxY = yMax.GetY();
                    }
                    else if (quadV1 == 3)
                    {
                        bBoxTemp.MinX = arc.point.GetX() - arc.weight;
                    }
                    else if (quadV1 == 4)
                    {
                        if (v0Ref.IsWeightNegative())
                        {
                            bBoxTemp.MaxY = yMax.GetY();
                            bBoxTemp.MaxX = center.GetX();
                        }
                        else
                        {
                            bBoxTemp.MinX = arc.point.GetX() - arc.weight;
                            bBoxTemp.MinY = arc.point.GetY() - arc.weight;
                        }
                    }
                }
                else if (quadV0 == 3)
                {
                    if (quadV1 == 1)
                    {
                        if (v0Ref.IsWeightNegative())
                        {
                            bBoxTemp.MinX = arc.point.GetX() - arc.weight;
                            bBoxTemp.MaxY = yMax.GetY();
                        }
                        else
                        {
                            bBoxTemp.MinY = arc.point.GetY() - arc.weight;
                            bBoxTemp.MaxX = center.GetX();
                        }
                    }
                    else if (quadV1 == 2)
                    {
                        bBoxTemp.MinX = arc.point.GetX() - arc.weight;
                    }
                    else if (quadV1 == 4)
                    {
                        bBoxTemp.MinY = arc.point.GetY() - arc.weight;
                    }
                }
                else if (quadV0 == 4)
                {
                    if (quadV1 == 1)
                    {
                        bBoxTemp.MaxX = center.GetX();
                    }
                    else if (quadV1 == 2)
                    {
                        if (v0Ref.IsWeightNegative())
                        {
                            bBoxTemp.MinY = arc.point.GetY() - arc.weight;
                            bBoxTemp.MinX = arc.point.GetX() - arc.weight;
                        }
                        else
                        {
                            bBoxTemp.MaxX = center.GetX();
                            bBoxTemp.MaxY = yMax.GetY();
                        }
                    }
                    else if (quadV1 == 3)
                    {
                        bBoxTemp.MinY = arc.point.GetY() - arc.weight;
                    }
                }
            }

            // Merge the arc's box into the running box.
            bBox.MinX = Math.Min(bBox.MinX, bBoxTemp.MinX);
            bBox.MinY = Math.Min(bBox.MinY, bBoxTemp.MinY);
            bBox.MaxX = Math.Max(bBox.MaxX, bBoxTemp.MaxX);
            bBox.MaxY = Math.Max(bBox.MaxY, bBoxTemp.MaxY);
        }
        else
        {
            // Other kinds use the GCurve's tight box, keeping only X and Y.
            v0Ref.GetCurve().GetTightBBox(out Point3D bBoxMin, out Point3D bBoxMax);
            bBox.MinX = Math.Min(bBox.MinX, bBoxMin.X);
            bBox.MinY = Math.Min(bBox.MinY, bBoxMin.Y);
            bBox.MaxX = Math.Max(bBox.MaxX, bBoxMax.X);
            bBox.MaxY = Math.Max(bBox.MaxY, bBoxMax.Y);
        }

        return true;
    }

    /// <summary>
    /// Numbers p's quadrant around the arc centre from two IsLeft tests, against the ray from the
    /// centre to xMax and the ray to yMax: passing the first gives 1 or 2, passing the second gives
    /// 2 or 3, and failing both gives 4. Taking IsLeft as the left side of a directed line, 1 is
    /// upper right and the numbers run counterclockwise to 4 at lower right.
    /// </summary>
    internal static int ClassifyPoint(Point2 p, WeightedPoint arc,
      Point2 xMax, Point2 yMax)
    {
        if (GeometryTests.IsLeft(arc.point, xMax, p))
        {
            if (GeometryTests.IsLeft(arc.point, yMax, p))
            {
                return 2;
            }

            return 1;
        }

        if (GeometryTests.IsLeft(arc.point, yMax, p))
        {
            return 3;
        }

        return 4;
    }

    /// <summary>
    /// Returns 0 for open, empty or single non-curve chains; otherwise it sums each edge's signed
    /// crossings of the horizontal line through p, so 0 means outside under the nonzero-winding
    /// rule.
    /// </summary>
    public static int WindingNumber(CurveChain region, Point2 p)
    {
        if (!region.IsClosedLoop() || region.SegmentCount() == 0 || region.SegmentCount() == 1 && region[0].GetKind() != 2)
        {
            return 0;
        }

        int windingNumber = 0;

        region.ScanAdjacentPairs(region, p, ref windingNumber);

        return windingNumber;
    }

    /// <summary>
    /// Dispatches on v0's kind to the straight, arc or curve step and always returns true.
    /// </summary>
    public static bool AccumulateWinding(CurveChain region, uint v0, uint v1, Point2 p, ref int n)
    {
        CurveSegment v0Ref = region.segments[(int)v0];
        CurveSegment v1Ref = region.segments[(int)v1];

        if (v0Ref.GetKind() == 0)
        {
            AccumulateEdgeCrossing(p, v0Ref, v1Ref, ref n);
        }
        else if (v0Ref.GetKind() == 1)
        {
            AccumulateArcCrossing(v0Ref, v1Ref, p, ref n);
        }
        else
        {
            AccumulateCurveCrossing(v0Ref, v1Ref, p, ref n);
        }

        return true;
    }

    /// <summary>
    /// Counts crossings of a rightward horizontal ray from p with each curve part of v0 by the sign
    /// of the hit's tangent Y. A part with a hit level with one of its end control points is tested
    /// instead as a substitute arc between its ends.
    /// </summary>
    private static void AccumulateCurveCrossing(CurveSegment v0, CurveSegment v1,
      Point2 p, ref int n)
    {
        // If p is right of every control point's X, the curve is treated as unable to meet the
        // rightward ray, and nothing is counted.
        double max = double.MinValue;

        foreach (Point4D controlPoint in v0.GetCurve().ControlPoints2)
        {
            Point3D point = controlPoint.Euclid;
            if (point.X > max)
            {
                max = point.X;
            }
        }

        if (p.GetX() > max)
        {
            return;
        }

        GCurve[] curves = v0.GetCurveParts();

        // The ray runs from p to 10% of |max| past max; for max 20 it ends at x 22, and for max 0
        // it ends at 0.
        GLine ray = new GLine(p.GetX(), p.GetY(), max + 0.1 * Math.Abs(max), p.GetY());

        for (int k = 0; k < curves.Length; k++)
        {
            GCurve crv = curves[k];
            Point3D[] intersections = crv.IntersectWith(ray, true);

            double precision = 1e-6;

            bool startY = false;
            bool endY = false;

            Vector3D[] dirs = new Vector3D[intersections.Length];

            bool[] remove = new bool[intersections.Length];

            Point4D[] controlPointList = crv.ControlPoints;

            int end = controlPointList.Length - 1;

            bool computed = true;
            Point3D min = null;
            Point3D max2 = null;

            for (int i = 0; i < intersections.Length; i++)
            {
                double u;
                // Hits whose projected curve point lies more than 1e-6 away in squared distance
                // are dropped as off the curve.
                crv.Project(intersections[i], out u);

                if (Point3D.DistanceSquared(intersections[i], crv.PointAt(u)) > precision)
                {
                    remove[i] = true;
                    continue;
                }

                // The cast needs IntersectWith to return InterPoint objects; their u gives the
                // tangent parameter.
                InterPoint ip = (InterPoint)intersections[i];
                Vector3D dir = crv.TangentAt(ip.u);
                dirs[i] = dir;

                // endY marks a hit level with the first control point and startY one level with
                // the last; either one sends this part to the substitute arc below.
                endY |= Math.Abs(ip.Y - controlPointList[0].Euclid.Y) < precision;
                startY |= Math.Abs(ip.Y - controlPointList[end].Euclid.Y) < precision;

                double angle = Vector3D.AngleBetween(dir, ray.StartTangent);

                // A tangent within 0.001 of the ray direction counts as grazing, and the hit is
                // dropped when it lies at or past the part's tight-box bottom or top, within
                // AngularTolerance.
                if (angle < 0.001)
                {
                    // computed makes the tight box load at most once per part.
                    if (computed)
                    {
                        computed = false;
                        crv.GetTightBBox(out min, out max2);
                    }

                    bool topLess = min.Y - ip.Y >= -Utility.AngularTolerance;
                    bool topMore = ip.Y - max2.Y >= -Utility.AngularTolerance;

                    if (topLess || topMore)
                    {
                        remove[i] = true;
                    }
                }
            }

            // The substitute arc runs from the part's start to its end, snapped to v0 or v1 when
            // within Tolerances.Linear, with weight 0.2 negated when pl2.AxisZ.Z is negative. It
            // is counted with the arc rule in place of all of this part's hits.
            if (endY || startY)
            {
                crv.IsPlanar(0.0001, out Plane pl2);
                bool isDirUp = pl2.AxisZ.Z < 0;

                double sqrDist = Tolerances.Linear * Tolerances.Linear;
                bool startIsPoint = Point3D.DistanceSquared(new Point3D(v0.GetPoint().GetX(), v0.GetPoint().GetY()), controlPointList[0].Euclid) < sqrDist;
                bool endIsPoint = Point3D.DistanceSquared(new Point3D(v1.GetPoint().GetX(), v1.GetPoint().GetY()), controlPointList[end].Euclid) < sqrDist;
                Point2 startPoint = startIsPoint ? v0.GetPoint() : new Point2(controlPointList[0].X, controlPointList[0].Y);
                Point2 endPoint = endIsPoint ? v1.GetPoint() : new Point2(controlPointList[end].X, controlPointList[end].Y);

                double dir = 0.2;
                CurveSegment t0 = new CurveSegment(startPoint, isDirUp ? -dir : dir);
                CurveSegment t1 = new CurveSegment(endPoint, 0);

                AccumulateArcCrossing(t0, t1, p, ref n);
            }
            else
            {
                // Process
                for (int i = 0; i < intersections.Length; i++)
                {
                    if (remove[i] == true)
                    {
                        continue;
                    }

                    // Remaining hits add 1 where the tangent points up through the ray and
                    // subtract 1 otherwise.
                    if (dirs[i].Y > 0)
                    {
                        n++;
                    }
                    else
                    {
                        n--;
                    }
                }
            }
        }
    }

    /// <summary>
    /// Straight-edge winding step: an edge rising from at or below p.Y to above it adds 1 when
    /// IsLeft holds for p, and one falling from above to at or below subtracts 1 when it doesn't.
    /// The half-open test makes a vertex exactly at p.Y count for only one of its two edges.
    /// </summary>
    public static void AccumulateEdgeCrossing(Point2 p, CurveSegment v0, CurveSegment v1,
      ref int n)
    {
        if (v0.GetY() <= p.GetY())
        {
            if (v1.GetY() > p.GetY() && GeometryTests.IsLeft(v0.GetPoint(), v1.GetPoint(), p))
            {
                // upward crossing
                ++n;
            }
        }
        else
        {
            if (v1.GetY() <= p.GetY() && !GeometryTests.IsLeft(v0.GetPoint(), v1.GetPoint(), p))
            {
                // downward crossing
                --n;
            }
        }
    }

    /// <summary>
    /// True when p lies strictly inside the arc's full circle, comparing squared distance with
    /// squared radius.
    /// </summary>
    public static bool IsPointNearArc(CurveSegment v0, CurveSegment v1, Point2 p)
    {
        WeightedPoint arc = FilletCalculator.ComputeArc(v0, v1);

        return GeometryTests.DistanceSquared(arc.point, p) < arc.weight * arc.weight;
    }

    /// <summary>
    /// Arc winding step built on the chord: a chord crossing p.Y is counted as for a straight edge,
    /// but corrected by whether p lies inside the circle, since a point between chord and arc sits
    /// on the other side of the arc. When the chord does not cross, the arc can still bulge across
    /// p.Y, so a count is made only with p inside the circle and its X between the ends in the
    /// order the direction sets.
    /// </summary>
    public static void AccumulateArcCrossing(CurveSegment v0, CurveSegment v1, Point2 p, ref int n)
    {
        // Positive weight is handled as counterclockwise (ccw); greater holds IsLeft of p against
        // the chord.
        bool ccw = v0.IsWeightPositive();

        bool greater = GeometryTests.IsLeft(v0.GetPoint(), v1.GetPoint(), p);

        if (v0.GetY() <= p.GetY())
        {
            if (v1.GetY() > p.GetY()) // upward crossing
            {
                if (ccw)
                {
                    if (greater)
                    {
                        ++n;
                    }
                    else if (IsPointNearArc(v0, v1, p))
                    {
                        ++n;
                    }
                }
                else if (greater && !IsPointNearArc(v0, v1, p))
                {
                    ++n;
                }
            }
            else
            {
                if (ccw && !greater)
                {
                    if (v1.GetX() < p.GetX() && p.GetX() < v0.GetX())
                    {
                        if (IsPointNearArc(v0, v1, p))
                        {
                            ++n;
                        }
                    }
                }
                else if (!ccw & greater)
                {
                    if (v0.GetX() < p.GetX() && p.GetX() < v1.GetX())
                    {
                        if (IsPointNearArc(v0, v1, p))
                        {
                            --n;
                        }
                    }
                }
            }
        }
        else
        {
            if (v1.GetY() <= p.GetY()) // downward crossing
            {
                if (ccw)
                {
                    if (!greater && !IsPointNearArc(v0, v1, p))
                    {
                        --n;
                    }
                }
                else if (greater)
                {
                    if (IsPointNearArc(v0, v1, p))
                    {
                        --n;
                    }
                }
                else
                {
                    --n;
                }
            }
            else
            {
                if (ccw && !greater)
                {
                    if (v0.GetX() < p.GetX() && p.GetX() < v1.GetX())
                    {
                        if (IsPointNearArc(v0, v1, p))
                        {
                            ++n;
                        }
                    }
                }
                else if (!ccw & greater)
                {
                    if (v1.GetX() < p.GetX() && p.GetX() < v0.GetX())
                    {
                        if (IsPointNearArc(v0, v1, p))
                        {
                            --n;
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Single-chain wrapper that never forces closure.
    /// </summary>
    internal static IntersectionFinder BuildRegion(CurveChain region)
    {
        return BuildRegions(new List<CurveChain> { region }, false)[0];
    }

    /// <summary>
    /// Builds one IntersectionFinder per chain with one box per edge, taken from
    /// FilletCalculator.ComputeBounds of each consecutive pair plus the closing pair when closed,
    /// and calls Build after all boxes are in. count matches that edge total: 4 vertices give 4
    /// boxes closed and 3 open.
    /// </summary>
    internal static IntersectionFinder[] BuildRegions(IList<CurveChain> regions,
      bool isMultiPath)
    {
        CurveChain region;

        IntersectionFinder[] polyLine = new IntersectionFinder[regions.Count];

        for (int i = 0; i < regions.Count; i++)
        {
            region = regions[i];

            // isMultiPath marks each input chain closed, changing the caller's objects.
            if (isMultiPath)
            {
                region.SetClosed(true);
            }

            uint j;

            uint count = region.IsClosedLoop() ? region.SegmentCount() : region.SegmentCount() - 1;

            polyLine[i] = new IntersectionFinder(count);

            for (j = 0; j < region.SegmentCount() - 1; j++)
            {
                BoundingBox bBox = FilletCalculator.ComputeBounds(region[j], region[j + 1]);

                polyLine[i].AddBox(bBox.MinX, bBox.MinY, bBox.MaxX, bBox.MaxY);
            }

            if (region.IsClosedLoop())
            {
                BoundingBox bBox = FilletCalculator.ComputeBounds(region.LastSegment(), region[0]);

                polyLine[i].AddBox(bBox.MinX, bBox.MinY, bBox.MaxX, bBox.MaxY);
            }

            polyLine[i].Build();
        }

        return polyLine;
    }

    /// <summary>
    /// Signed area by the shoelace sum with arc and curve corrections; each step adds twice its
    /// area, hence the final halving. For the closed unit square (0,0),(1,0),(1,1),(0,1) the terms
    /// are 0, 0, 1, 1, giving 2 and an area of 1; the reverse order gives -1.
    /// </summary>
    public static double ComputeArea(CurveChain region)
    {
        if (!region.IsClosedLoop() || region.SegmentCount() == 0 || region.SegmentCount() == 1 && region[0].GetKind() != 2)
        {
            return 0;
        }

        double area = 0;

        region.ScanAdjacentPairs(region, ref area);

        return area / 2;
    }

    /// <summary>
    /// Adds twice the signed area swept from the origin by the edge v0 to v1.
    /// </summary>
    public static bool AccumulateArea(uint v0, uint v1, CurveChain region, ref double area)
    {
        CurveSegment v0Ref = region.segments[(int)v0];
        CurveSegment v1Ref = region.segments[(int)v1];

        // Curve vertices are tessellated at Utility.TOL3 and contribute the cross terms of that
        // polyline; the straight v0-to-v1 term is not added for them.
        if (v0Ref.GetKind() == 2)
        {
            Point3D[] tesselation;
            v0Ref.GetCurve().ComputeTessellation(Utility.TOL3, out tesselation);
            Point2[] points = tesselation.Select(x => new Point2(x.X, x.Y)).ToArray();
            for (int i = 1; i < points.Length; i++)
            {
                area += CrossTerm(points[i - 1].GetX(), points[i - 1].GetY(), points[i].GetX(), points[i].GetY());
            }

            return true;
        }

        // Cross product of the end points: twice the signed triangle with the origin.
        double partialArea = v0Ref.GetX() * v1Ref.GetY() - v0Ref.GetY() * v1Ref.GetX();

        // For weight w the code takes 4·atan|w| as the included angle, alpha = chord·(w²+1)/(4|w|)
        // as the radius and h = |w|·chord/2 as the arc height, so segHeight is the centre-to-chord
        // distance d. segArea1 minus segArea2 is twice the circular segment (θr² minus chord·d),
        // signed by the weight. Example: w 1, chord 2 gives θ π, r 1, h 1, d 0 and a correction of
        // π, halved later to the semicircle's π/2.
        if (!v0Ref.IsWeightZero())
        {
            // Need to integrate that curved piece
            double diameter = Math.Abs(v0Ref.GetWeight());
            double parm = 4 * Math.Atan(diameter);

            double chord = Point2.Length(Point2.Subtract(v1Ref.GetPoint(), v0Ref.GetPoint()));

            // radius
            double alpha =
              chord * (diameter * diameter + 1) / (4 * diameter);

            double h = diameter * chord / 2;

            double segHeight = alpha - h;

            double segArea1 = parm * alpha * alpha;

            double segArea2 = chord * segHeight;

            double correction = segArea1 - segArea2;
            if (v0Ref.IsWeightNegative())
            {
                correction = -correction;
            }

            partialArea += correction;
        }

        area += partialArea;

        return true;
    }

    /// <summary>
    /// Twice the signed area of the triangle from the origin to (x1, y1) and (x2, y2).
    /// </summary>
    private static double CrossTerm(double x1, double y1,
      double x2, double y2)
    {
        return x1 * y2 - x2 * y1;
    }

    /// <summary>
    /// Appends vertex unless it lies within Tolerances.Linear of the last vertex; then only its
    /// weight is copied onto that vertex, whose curve and other data stay. An empty chain appends
    /// directly, having no last vertex to compare.
    /// </summary>
    public static void AppendMerged(CurveChain region, CurveSegment vertex)
    {
        double precision = Tolerances.Linear;

        if (region.SegmentCount() == 0)
        {
            region.AddSegment(vertex);

            return;
        }

        if (Point2.AreEqual(region.LastSegment().GetPoint(), vertex.GetPoint(), precision))
        {
            region.LastSegment().SetWeight(vertex.GetWeight());
        }
        else
        {
            region.AddSegment(vertex);
        }
    }

    /// <summary>
    /// Reverses the direction of travel: list order is reversed in place, then each edge's weight
    /// and curve, stored on its start vertex, move to the new start vertex with the weight negated
    /// and the curve reversed. Example: P0, P1, P2 with weights a, b, c become P2, P1, P0 with -b,
    /// -a, -c, so the old edge P1 to P2 (b) is now P2 to P1 (-b).
    /// </summary>
    public static void ReverseOrientation(CurveChain region)
    {
        if (region.SegmentCount() == 0 || region.SegmentCount() == 1 && region[0].GetKind() != 2)
        {
            return;
        }

        List<CurveSegment> vertices = region.GetSegments();
        // ReverseRange works on the live list; the copy only supplies the count.
        IntersectionHelpers.ReverseRange(0, region.CopySegments().Count, vertices);
        region.SetSegments(vertices);

        // The new first vertex holds the old closing edge, which becomes the new closing edge, so
        // its weight and curve are saved before the shift overwrites them and then go to the last
        // vertex.
        double v0Tail = region[0].GetWeight();
        GCurve crv = region[0].GetCurve();
        for (uint i = 1; i < region.SegmentCount(); i++)
        {
            region[i - 1].SetWeight(-region[i].GetWeight());
            // Each moved curve is reversed once as it shifts down one slot.
            region[i - 1].SetCurve(region[i].GetCurve());

            if (region[i - 1].GetCurve() != null)
            {
                region[i - 1].GetCurve().Reverse();
            }
        }

        region.LastSegment().SetWeight(-v0Tail);
        region.LastSegment().SetCurve(crv);
        if (crv != null)
        {
            crv.Reverse();
        }

        foreach (CurveSegment pt in region.segments)
        {
            object tempId = pt.GetTag();
            pt.SetTag(pt.GetUserData());
            pt.SetUserData(tempId);
        }
    }

    /// <summary>
    /// Returns a new chain with the same closure in which arc edges are replaced by straight
    /// points; for open chains the last vertex is appended afterwards because no pair starts there.
    /// A closed chain with fewer than two vertices comes back empty, because the walk returns
    /// early.
    /// </summary>
    public static CurveChain ApproximateArcs(CurveChain region, double precision)
    {
        CurveChain flattened = new CurveChain();
        flattened.SetClosed(region.IsClosedLoop());
        region.ScanAdjacentPairs(region, flattened, precision);

        if (!region.IsClosedLoop())
        {
            flattened.AddSegment(region.LastSegment());
        }

        return flattened;
    }

    /// <summary>
    /// Writes v0 and any interior arc points for the edge from v0 to v1 into flattened, leaving the
    /// end point to the next pair.
    /// </summary>
    public static bool AppendArcPoints(CurveChain region, CurveChain flattened,
      double precision, uint v0, uint v1)
    {
        CurveSegment v0Ref = region.segments[(int)v0];
        WeightedPoint arc;
        double distance;
        uint n;
        CurveSegment v1Ref = region.segments[(int)v1];

        if (v0Ref.IsWeightZero())
        {
            // simple case.
            flattened.AddSegment(v0Ref);

            return true;
        }

        arc = FilletCalculator.ComputeArc(v0Ref, v1Ref);

        // Arcs whose radius is below the tolerance are copied unchanged, weight included.
        if (arc.weight < precision + 1e-08)
        {
            flattened.AddSegment(v0Ref);

            return true;
        }

        double startAngle = GeometryTests.Angle(arc.point, v0Ref.GetPoint());
        double endAngle = GeometryTests.Angle(arc.point, v1Ref.GetPoint());

        double opening = Math.Abs(Tolerances.AngleSpan(startAngle, endAngle));

        precision = Math.Abs(precision);

        // The step keeps each chord's gap to the arc, r(1 − cos(step/2)), within precision; n
        // rounds up and the step is then spread evenly. Example: radius 10, precision 0.1 and a
        // quarter turn give a step of about 0.283 and n 6, so the final step is 15°.
        double stepAngle = Math.Abs(2 * Math.Acos(1 - precision / arc.weight));
        n = (uint)Math.Ceiling(opening / stepAngle);
        stepAngle = opening / n;

        // Negative weight steps with decreasing angle from startAngle.
        if (v0Ref.IsWeightNegative())
        {
            stepAngle = -stepAngle;
        }

        // The start is written with weight 0 and no curve, so the output holds straight edges
        // only.
        flattened.AddSegment(
          v0Ref.GetX(), v0Ref.GetY(), 0, null);

        for (uint i = 1; i < n; i++)
        {
            distance = i * stepAngle + startAngle;

            flattened.AddSegment(
              arc.weight * Math.Cos(distance) + arc.point.GetX(),
              arc.weight * Math.Sin(distance) + arc.point.GetY(), 0, null);
        }

        return true;
    }

    /// <summary>
    /// Builds a copy in which runs of consecutive vertices equal under the two-argument
    /// Point2.AreEqual collapse into the first, which takes the weight of the last in the run;
    /// region itself is untouched, because AddSegment stores new segments. Example: closed A, A, B,
    /// A becomes A, B, A and then A, B once the closing duplicate is dropped.
    /// </summary>
    public static CurveChain MergeCoincidentSegments(CurveChain region, double epsilon)
    {
        CurveChain trimmed = new CurveChain();

        trimmed.SetClosed(region.IsClosedLoop());

        // Empty region returns empty region.
        if (region.SegmentCount() == 0)
        {
            return trimmed;
        }

        // Pre-sizes the list to the input count, the largest it can reach.
        trimmed.GetSegments().Capacity = (int)region.SegmentCount();

        trimmed.AddSegment(region[0]);

        for (uint i = 1; i < region.SegmentCount(); i++)
        {
            if (Point2.AreEqual(trimmed.LastSegment().GetPoint(), region[i].GetPoint()))
            {
                trimmed.LastSegment().SetWeight(region[i].GetWeight());
            }
            else
            {
                trimmed.AddSegment(region[i]);
            }
        }

        // Drop the last point if it was closed and coincides with the first one.
        if (trimmed.IsClosedLoop() && trimmed.SegmentCount() > 1
          && Point2.AreEqual(trimmed.LastSegment().GetPoint(), trimmed[0].GetPoint()))
        {
            List<CurveSegment> verts = trimmed.CopySegments();
            verts.RemoveAt(trimmed.GetSegments().Count - 1);
            trimmed.SetSegments(verts);
        }

        return trimmed;
    }

    /// <summary>
    /// Sums FilletCalculator.ComputeLength over every edge, with the closing edge included for
    /// closed chains; the accumulator named area holds that length. Fewer than two vertices give 0.
    /// </summary>
    public static double ComputeLength(CurveChain region)
    {
        if (region.SegmentCount() < 2)
        {
            return 0.0;
        }

        double area = 0.0;

        region.ScanAdjacentPairs(ref area, region);

        return area;
    }

    public static bool AccumulateLength(uint v0, uint v1, ref double area, CurveChain region)
    {
        area = area + FilletCalculator.ComputeLength(region[v0], region[v1]);

        return true;
    }

    /// <summary>
    /// One line per vertex as "x y weight", after a CLOSED line for closed chains; string.Format
    /// uses the current culture's number format.
    /// </summary>
    public override string ToString()
    {
        StringBuilder vertices = new StringBuilder();

        if (IsClosed())
        {
            vertices.AppendLine("CLOSED");
        }

        foreach (CurveSegment vertex in CopySegments())
        {
            vertices.AppendLine(string.Format("{0} {1} {2}",
              vertex.GetPoint().GetX(), vertex.GetPoint().GetY(),
              vertex.Weight));
        }

        return vertices.ToString();
    }
}
