/*
 * Converts the 3D boundary curves of a surface into trimming curves in the surface's UV parameter
 * space, then repairs and closes the resulting UV loops. TrimCurves splits an edge into its
 * individual curves and sends each one through TryBuildCurve. That method either takes a circle
 * shortcut or maps the curve into UV, through an analytic two-point mapping or through per-vertex
 * inversion in MapPoints, and then fits a polyline, a line or an approximation. The surface, its
 * tolerance helper and maxSize are shared state; maxSize grows across TrimCurves calls and later
 * serves as the gap limit for scan lines in BuildTrimmedContours. BuildTrimmedContours pairs
 * points where chains meet the domain border, bridges each pair with a scan line, chains
 * everything into composites and falls back to the surface's own contours. Every edit to
 * ControlPoints2 is mirrored in tempDropLoopsVertices so that both stay in step.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Geometry;
using devDept.Geometry.Entities;

internal sealed class SurfaceTrimmer
{
    /// <summary>
    /// Surface whose domains, closure flags and edge references drive every mapping and boundary
    /// decision; it is set once in the constructor and never reassigned.
    /// </summary>
    private readonly GSurface surface;

    // local variables for surface related tolerances
    private aem tolerances;

    /// <summary>
    /// Largest size computed so far by TrimCurves. The start value -double.MaxValue equals
    /// double.MinValue, so the first TrimCurves call always computes a size. The value only grows
    /// and is passed as the maximum gap to AddScanLines.
    /// </summary>
    private double maxSize = -double.MaxValue;

    /// <summary>
    /// Stores the surface and builds the tolerance helper from it; the tolerance helper is needed
    /// by ComputeSize on the first TrimCurves call.
    /// </summary>
    public SurfaceTrimmer(GSurface surface, int absTol = 0)
    {
        this.surface = surface;
        this.tolerances = new aem(this.surface);
    }

    /// <summary>
    /// Maps each individual curve of edge into a UV trim curve. index is a running counter: each
    /// accepted curve gets the current value as its trim index, and the same value is written back
    /// into the source curve's EntityData before the counter advances. Curves that fail to map are
    /// skipped without using up an index, so the returned array can be shorter than the edge's
    /// curve list.
    /// </summary>
    public IGCurve[] TrimCurves(IGCurve edge, ref int index)
    {
        var localCurves = edge.GetIndividualCurves();

        // calculate surface size
        var size = this.maxSize;
        // The first call sees maxSize still at double.MinValue and computes a size. Closed
        // surfaces recompute on every call, while open surfaces reuse the stored size on later
        // calls.
        if (this.maxSize == double.MinValue || this.surface.IsClosedU || this.surface.IsClosedV)
        {
            size = this.ComputeSize(localCurves);
        }

        // Keeps the running maximum, so a small edge processed after a large one does not shrink
        // the gap later used by the scan lines.
        if (size > this.maxSize)
        {
            this.maxSize = size;
        }

        var loops = new List<IGCurve>();
        foreach (var c in localCurves)
        {
            // The size doubles as the absolute tolerance for point inversion and circle mapping.
            var nurbsInUV = this.TryBuildCurve(c, size, out var trimmingCurve);
            if (!nurbsInUV || trimmingCurve == null)
            {
                continue;
            }

            // The trim curve takes the source curve's old EntityData first, because the source's
            // EntityData is overwritten with the index just below. Swapping these two steps would
            // copy the index instead of the original data.
            trimmingCurve.EntityData = ((GEntity)c).EntityData;
            var trimCurve = trimmingCurve.GetTrimCurveAtIndex(c, index);
            trimCurve.EdgeIndex = c.EdgeIndex;
            loops.Add(trimCurve);

            ((GEntity)c).EntityData = index++;
        }

        return loops.ToArray();
    }

    /// <summary>
    /// Derives a working tolerance from the curves' box and the surface domain. The smaller box
    /// value is used unless it is below 1e-4 of the larger one, in which case the larger value is
    /// used. The result is then clamped to the shorter domain length and divided by 100. For
    /// example, box values 0.00005 and 2 give 2, because 0.00005 &lt; 0.0002; domains of length
    /// 6.283 and 1 clamp this to 1, and the method returns 0.01.
    /// </summary>
    private double ComputeSize(IGCurve[] curves)
    {
        var box = this.tolerances.jfl(curves);
        var res = box.Min;
        // A nearly flat box would give a near-zero tolerance, so the larger value is taken
        // instead.
        if (res < box.Max * 1.0e-4)
        {
            res = box.Max;
        }

        var dimU = this.surface.DomainU.Length;
        var dimV = this.surface.DomainV.Length;
        var min = Math.Min(dimU, dimV);
        // No tolerance may exceed the shorter parameter range, otherwise inversion on a narrow
        // domain would accept points from anywhere.
        if (res > min)
        {
            res = min;
        }

        res = res / 100;

        return res;
    }

    /// <summary>
    /// Builds a UV bounding size from a few projected control points. A single curve contributes
    /// its first control point and the control point at index ldl()-1; several curves contribute
    /// only the first control point of each. Every projection uses double.MaxValue as the distance
    /// limit, so no point is rejected for being far from the surface.
    /// </summary>
    private static Size2D ComputeTrimBounds(GSurface surface, IGCurve[] trimCrvs)
    {
        var trimPts = new List<Point2D>();
        var trimCrvCnt = trimCrvs.Length;
        double u, v;
        if (trimCrvCnt == 1)
        {
            var curve = trimCrvs[0].GetNurbsForm();
            var sp = curve.ControlPoints2[0].Euclid;
            surface.Project(sp, double.MaxValue, false, out u, out v);
            trimPts.Add(new Point2D(u, v));
            var lp = curve.ControlPoints2[curve.ldl()-1].Euclid;
            surface.Project(lp, double.MaxValue, false, out u, out v);
            trimPts.Add(new Point2D(u, v));
        }
        else
        {
            for (var i=0; i < trimCrvCnt; i++)
            {
                var pt = trimCrvs[i].GetNurbsForm().ControlPoints2[0].Euclid;
                surface.Project(pt, double.MaxValue, false, out u, out v);
                trimPts.Add(new Point2D(u, v));
            }
        }
        Utility.ComputeBoundingRect(trimPts, out var minPt, out var maxPt);

        return new Size2D(minPt, maxPt);
    }

    /// <summary>
    /// Produces the UV NURBS form of one 3D curve and fills its tempDropLoopsVertices with UV
    /// points. Circles on planar surfaces, or on tabulated surfaces with a line directrix, take the
    /// TryBuildCircle shortcut. Other curves are mapped to UV points first; degree-1 curves become
    /// a polyline, two points with aligned tangents become a line, and anything else is fitted by
    /// local approximation. It returns false whenever mapping or fitting fails, and TrimCurves then
    /// skips the curve.
    /// </summary>
    public bool TryBuildCurve(IGCurve planarCurve, double absTol, out GCurve nurbsCurve)
    {
        nurbsCurve = null;
        PointTangent[] uvPts;
        if (planarCurve is GLine gl)
        {
            var vt = gl.StartTangent;
            // The line's own vertex array is rewritten in place so that each vertex carries the
            // line's start tangent; later steps read tangents from these vertices.
            for (var j = 0; j < gl.tempDropLoopsVertices.Length; j++)
            {
                var p3d = gl.tempDropLoopsVertices[j];
                gl.tempDropLoopsVertices[j] = new PointTangent(p3d.X, p3d.Y, p3d.Z, vt.X, vt.Y, vt.Z);
            }
        }

        // Precedence: the test is planar surface OR (tabulated surface whose directrix is a
        // GLine).
        if (this.surface is GPlanarSurface ||
            this.surface is GTabulatedSurface tabsurf && tabsurf.Directrix is GLine)
        {
            if (planarCurve is GCircle)
            {
                return this.TryBuildCircle(planarCurve, absTol, out nurbsCurve, this.surface);
            }
        }

        if (!this.TryMapToUv(planarCurve, absTol, out uvPts))
        {
            return false;
        }

        // Degree-1 input becomes a UV polyline through the mapped points; their tangents are
        // dropped because Point3D is built from X and Y only.
        if (planarCurve is GCurve && ((GCurve)planarCurve).Degree == 1)
        {
            var pts = new Point3D[uvPts.Length];
            for (var j = 0; j < uvPts.Length; j++)
            {
                var uvPt = uvPts[j];
                pts[j] = new Point3D(uvPt.X, uvPt.Y);
            }

            nurbsCurve = new GLinearPath(pts).GetNurbsForm();
            // Returning false here makes TrimCurves skip the curve without using up an index.
            if (nurbsCurve.ldk() == 1)
            {
                // dev note: there are cases where there is only one point because
                // the whole curve is on a singularity (seam or pole) of the surface
                return false;
            }

            // For the polyline case the vertices come from tessellating the new UV curve rather
            // than from uvPts.
            nurbsCurve.ComputeTessellation(0, out var tPts2);
            nurbsCurve.tempDropLoopsVertices = tPts2;
            return true;
        }

        Utility.BoundingRect((IList<Point2D>)uvPts, out var minPt, out var maxPt);
        // Approximation tolerance is 1e-5 of the UV box diagonal. For example, a box from (0,0) to
        // (3,4) has a diagonal of 5 and gives 5e-5.
        var close_dist = Point2D.Distance(minPt, maxPt) * 1.0e-5;
        // Two points whose end tangents have a dot product within 1e-12 of ±1 are fitted by a
        // straight UV line instead of an approximation.
        if (uvPts.Length == 2 && 1 - Math.Abs(uvPts[0].Tangent * uvPts[1].Tangent) < 1.0e-12)
        {
            nurbsCurve = new GLine(uvPts[0], uvPts[1]).GetNurbsForm();
        }
        else
        {
            // LocalApproximation can return null, which is reported as failure.
            nurbsCurve = GCurve.LocalApproximation(uvPts, close_dist);
            if(nurbsCurve == null)
            {
                return false;
            }
        }

        // The UV points are copied into the vertex array one by one, so the curve's vertices match
        // the mapped points exactly.
        nurbsCurve.tempDropLoopsVertices = new Point3D[uvPts.Length];
        for (var i = 0; i < uvPts.Length; i++)
        {
            nurbsCurve.tempDropLoopsVertices[i] = uvPts[i];
        }

        return true;
    }

    /// <summary>
    /// Maps a circle by inverting each control point of its NURBS form and rebuilding the
    /// homogeneous point as (u*w, v*w, 0, w), so rational weights are kept. For example, weight
    /// 0.7071 with u=1 and v=2 gives (0.7071, 1.4142, 0, 0.7071). Inversion always uses the
    /// instance surface. The circle's tessellation vertices are then inverted separately through
    /// InvertPointsOnSeam to fill tempDropLoopsVertices.
    /// </summary>
    private bool TryBuildCircle(IGCurve circle, double absTol, out GCurve nurbsCrv, GSurface surface)
    {
        nurbsCrv = circle.GetNurbsForm();
        for (var i=0; i<nurbsCrv.ControlPoints.Length; i++)
        {
            var cPt = nurbsCrv.ControlPoints[i];
            // absTol here is the size computed in TrimCurves, so the inversion tolerance scales
            // with the geometry.
            this.surface.PointInversion(cPt.Euclid, absTol, out double u, out double v, out Vector2D _);
            nurbsCrv.ControlPoints2[i] = new Point4D(u*cPt.W, v*cPt.W, 0,cPt.W);
        }
        // The output array has the same length as the circle's vertex array, so every vertex
        // receives one UV point.
        var uvPts = new PointTangent[((GEntity)circle).tempDropLoopsVertices.Length];
        if (!this.InvertPointsOnSeam(((GEntity)circle).tempDropLoopsVertices, uvPts, 
                      ((GEntity)circle).tempDropLoopsVertices.Length, circle, 
                      absTol))
            return false;

        nurbsCrv.tempDropLoopsVertices = new Point3D[uvPts.Length];
        for (var j = 0; j < uvPts.Length; j++)
            nurbsCrv.tempDropLoopsVertices[j] = uvPts[j];

        return true;

    }

    /// <summary>
    /// Decides whether the loop's last end should be joined straight to its first start, across a
    /// seam, or whether both ends should be snapped onto the nearest domain border. It returns true
    /// when the ends are joined. In both cases each consecutive pair of curves is then joined. Each
    /// member must be a GTrimCurve with at least two control points, since the first and last
    /// control polygon legs give the end tangents.
    /// </summary>
    public bool ShouldJoinSeam(IGCurve loop, double limDist)
    {
        var loops = loop.GetIndividualCurves();
        var first = (GTrimCurve)loops.First();
        var last = (GTrimCurve)loops.Last();
        var first_cp = first.ControlPoints2.First();
        var last_cp = last.ControlPoints2.Last();
        // End directions come from the first leg of the first curve and the last leg of the last
        // curve.
        var sf = new Segment2D(first.ControlPoints2[0], first.ControlPoints2[1]);
        var tangent_uv = sf.Tan();
        var sl = new Segment2D(last.ControlPoints2[last.ldl() - 1], last.ControlPoints2[last.ldl()]);
        var tangent_uv_l = sl.Tan();

        var potentialGroup1 = new List<double>();
        // The candidate gaps start with the direct distance between the loop's two ends; more
        // candidates may be added below.
        potentialGroup1.Add(first_cp.DistanceTo((Point3D)last_cp));

        var useFirst = false;
        // When both end directions coincide and there is more than one curve, the midpoints of
        // both legs are projected onto a line through the start along its tangent. The ends are
        // joined only if the gap is under half the shorter domain length and the first leg lies
        // ahead of the last leg along that direction.
        if (Vector2D.AreCoincident(tangent_uv, tangent_uv_l, Utility.TOL3) && loops.Length > 1)
        {
            var lineF3D = new Segment2D(first_cp, (Point2D)first_cp + tangent_uv);

            var projF = lineF3D.Project(sf.MidPoint);
            var projL = lineF3D.Project(sl.MidPoint);

            if (first_cp.DistanceTo((Point3D)last_cp) < Math.Min(this.surface.DomainU.Length, this.surface.DomainV.Length) / 2)
            {
                useFirst = projF > projL;
            }
        }
        else
        {
            // For non-aligned ends, the two legs are intersected as lines. If the crossing lies
            // near the end of the last leg (parameter 0.9 to 1.1) and near the start of the first
            // leg (parameter -0.1 to 0.1), the distances from those points to the opposite ends
            // join the candidates, and sorting puts the smallest first.
            if (Segment2D.IntersectionLine(sl, sf, out var test))
            {
                var projL = sl.Project(test);
                var projF = sf.Project(test);
                if (projL > 0.9 && projL < 1.1 && projF > -0.1 && projF < 0.1)
                {
                    var pt1 = sl.PointAt(projL);
                    var pt2 = sf.PointAt(projF);
                    potentialGroup1.Add(pt1.DistanceTo((Point2D)first_cp));
                    potentialGroup1.Add(pt2.DistanceTo((Point2D)last_cp));
                    potentialGroup1.Sort();
                }
            }
            // If no intersection qualifies, only the direct gap is compared with limDist.
            useFirst = potentialGroup1.First() < limDist;
        }

        if (useFirst)
        {
            // Closes the loop first, then joins each consecutive pair in order.
            JoinEnds(last, first);

            for (var i = 0; i < loops.Length - 1; i++)
            {
                JoinEnds((GTrimCurve)loops[i], (GTrimCurve)loops[i + 1]);
            }
        }
        else
        {
            // Each end is moved to the closest border point, skipping the border edge that runs
            // along its own direction.
            var closePoint1 = this.ClosestBoundaryPoint(first_cp, tangent_uv);

            SnapStart(first, closePoint1);

            var closePoint2 = this.ClosestBoundaryPoint(last_cp, tangent_uv_l);

            SnapEnd(last, closePoint2);

            // Consecutive members are joined the same way in both branches, so interior gaps close
            // whichever way the ends were handled.
            for (var i = 0; i < loops.Length - 1; i++)
            {
                JoinEnds((GTrimCurve)loops[i], (GTrimCurve)loops[i + 1]);
            }
        }

        return useFirst;
    }

    /// <summary>
    /// Makes curve1's end and curve2's start meet. If curve2 is not a line, its first control point
    /// and first vertex are moved by the gap vector. Otherwise, if curve1 is not a line, curve1's
    /// last point is moved instead. If both are lines, parallel lines are left alone, and
    /// non-parallel ones both have their meeting ends moved to the intersection of their first
    /// legs.
    /// </summary>
    private static void JoinEnds(GTrimCurve curve1, GTrimCurve curve2)
    {
        if (!curve2.IsLine)
        {
            // Translation vector = curve1 end minus curve2 start, so adding it to curve2's start
            // lands on curve1's end. The matching vertex gets the same shift to stay in step.
            var t = new Translation(Vector2D.Subtract(curve1.ControlPoints2.Last(), curve2.ControlPoints2.First()));
            ((Point4D)curve2.ControlPoints2.First()).TransformBy(t);
            ((Point3D)curve2.tempDropLoopsVertices.First()).TransformBy(t);
            return;
        }
        if (!curve1.IsLine)
        {
            var t = new Translation(Vector2D.Subtract(curve2.ControlPoints2.First(), curve1.ControlPoints2.Last()));
            ((Point4D)curve1.ControlPoints2.Last()).TransformBy(t);
            ((Point3D)curve1.tempDropLoopsVertices.Last()).TransformBy(t);
            return;
        }

        var tan1 = Vector2D.Subtract(curve2.ControlPoints2[1], curve2.ControlPoints2[0]);
        tan1.Normalize();
        var tan2 = Vector2D.Subtract(curve1.ControlPoints2[curve1.ldl()], curve1.ControlPoints2[curve1.ldl() - 1]);
        tan2.Normalize();

        // Parallel lines have no single intersection to snap to, so the ends stay where they are.
        if (Vector2D.AreParallel(tan1, tan2, Utility.TOL3))
        {
            return;
        }

        Segment2D.IntersectionLine(
                                   new Segment2D(curve1.ControlPoints2[0], curve1.ControlPoints2[1]),
                                   new Segment2D(curve2.ControlPoints2[0], curve2.ControlPoints2[1]),
                                   out var point);

        // An axis-aligned end leg goes through SnapEnd, which changes only the free coordinate so
        // the leg stays horizontal or vertical. For example, a leg at X=2 keeps X=2 and takes only
        // the intersection's Y.
        if (tan2.X == 0 || tan2.Y == 0)
        {
            SnapEnd(curve1, point);
        }
        else
        {
            // A slanted leg takes both coordinates of the intersection, and its last vertex is
            // updated to match.
            curve1.ControlPoints2.Last().X = point.X;
            curve1.ControlPoints2.Last().Y = point.Y;
            curve1.tempDropLoopsVertices.Last().X = point.X;
            curve1.tempDropLoopsVertices.Last().Y = point.Y;
        }

        // The same rule applies at curve2's start: an axis-aligned first leg is routed through
        // SnapStart.
        if (tan1.X == 0 || tan1.Y == 0)
        {
            SnapStart(curve2, point);
        }
        else
        {
            curve2.ControlPoints2.First().X = point.X;
            curve2.ControlPoints2.First().Y = point.Y;
            curve2.tempDropLoopsVertices.First().X = point.X;
            curve2.tempDropLoopsVertices.First().Y = point.Y;
        }
    }

    /// <summary>
    /// Moves the last control point and last vertex toward closePoint while keeping a vertical or
    /// horizontal last leg straight. For example, last points (2,0) and (2,5) with closePoint
    /// (1.9,6) give an end of (2,6). A slanted leg takes both coordinates. At least two control
    /// points are required.
    /// </summary>
    private static void SnapEnd(GTrimCurve trimCurve, Point2D closePoint)
    {
        var c = trimCurve.ControlPoints2.Length;
        if (trimCurve.ControlPoints2[c - 2].X == trimCurve.ControlPoints2[c - 1].X)
        {
            trimCurve.ControlPoints2.Last().Y = closePoint.Y;
            trimCurve.tempDropLoopsVertices.Last().Y = closePoint.Y;
            return;
        }
        if (trimCurve.ControlPoints2[c - 2].Y == trimCurve.ControlPoints2[c - 1].Y)
        {
            trimCurve.ControlPoints2.Last().X = closePoint.X;
            trimCurve.tempDropLoopsVertices.Last().X = closePoint.X;
            return;
        }

        trimCurve.ControlPoints2.Last().X = closePoint.X;
        trimCurve.ControlPoints2.Last().Y = closePoint.Y;
        trimCurve.tempDropLoopsVertices.Last().X = closePoint.X;
        trimCurve.tempDropLoopsVertices.Last().Y = closePoint.Y;
    }

    /// <summary>
    /// Mirror of SnapEnd for the first control point and first vertex, tested on the first leg.
    /// </summary>
    private static void SnapStart(GTrimCurve trimCurve, Point2D closePoint)
    {
        if (trimCurve.ControlPoints2[0].X == trimCurve.ControlPoints2[1].X)
        {
            trimCurve.ControlPoints2.First().Y = closePoint.Y;
            trimCurve.tempDropLoopsVertices.First().Y = closePoint.Y;
            return;
        }
        if (trimCurve.ControlPoints2[0].Y == trimCurve.ControlPoints2[1].Y)
        {
            trimCurve.ControlPoints2.First().X = closePoint.X;
            trimCurve.tempDropLoopsVertices.First().X = closePoint.X;
            return;
        }

        trimCurve.ControlPoints2.First().X = closePoint.X;
        trimCurve.ControlPoints2.First().Y = closePoint.Y;
        trimCurve.tempDropLoopsVertices.First().X = closePoint.X;
        trimCurve.tempDropLoopsVertices.First().Y = closePoint.Y;
    }

    /// <summary>
    /// Finds the closest point on the four domain borders, which are taken counterclockwise from
    /// bottom, skipping any border whose direction coincides with tan to within 1e-5. For example,
    /// on [0,1]x[0,1] with eP (0.3, 0.02) and tan (0,1), the right border runs along +V and is
    /// skipped. The bottom border gives (0.3,0) at squared distance 0.0004 and wins.
    /// </summary>
    private Point2D ClosestBoundaryPoint(Point2D eP, Vector2D tan)
    {
        var lowU = this.surface.DomainU.Low;
        var lowV = this.surface.DomainV.Low;
        var highU = this.surface.DomainU.High;
        var highV = this.surface.DomainV.High;
        var l1 = new Segment2D(lowU, lowV, highU, lowV); //bottom edge
        var l2 = new Segment2D(highU, lowV, highU, highV);//right edge
        var l3 = new Segment2D(highU, highV, lowU, highV);//top edge
        var l4 = new Segment2D(lowU, highV, lowU, lowV); //left edge

        var segments = new[] { l1, l2, l3, l4 };
        // Squared distances are compared, which gives the same ordering without square roots.
        var minDist = double.MaxValue;
        Point2D cp = null;
        for (var i = 0; i < segments.Length; i++)
        {
            var segment = segments[i];
            if (Vector2D.AreCoincident(tan, segment.Tan(), 1.0e-5))
            {
                continue;
            }

            var projd = segment.Project(eP);
            var curve_projection = segment.PointAt(projd);
            var distSquared = Point2D.DistanceSquared(eP, curve_projection);
            if (distSquared < minDist)
            {
                minDist = distSquared;
                cp = curve_projection;
            }
        }

        return cp;
    }

    /// <summary>
    /// Turns raw UV curves into chained trim contours. Each input is split into individual curves
    /// and filtered by RemoveOppositeCurves against uvCvs. The results are grouped by gap with an
    /// absolute limit of 0.1. Within each group, curves that IsSeamCurve rejects are dropped, and
    /// the rest are chained at 1.1 times the group's largest gap and merged with SmartAdd. Empty
    /// input returns an empty array, and uvCvs grows with every seam curve found.
    /// </summary>
    public static IGCurve[] BuildTrimContours(GSurface s, IList<IGCurve> cvs, List<IGCurve> uvCvs)
    {
        var newedges = new List<IGCurve>();

        var cvs2 = new List<IGCurve>();
        foreach (var cv in cvs)
        {
            var crvs = cv.GetIndividualCurves();
            var orientedCurves = Utility.RemoveOppositeCurves(crvs, uvCvs);
            foreach (var oc in orientedCurves)
            {
                cvs2.Add(oc);
            }
        }

        if (cvs2.Count == 0)
        {
            return new IGCurve[0];
        }

        // The grouping limit is a fixed 0.1 in UV units, not scaled by the domain.
        var splitTrims = GroupByGap(cvs2, 0.1);

        foreach (var trimGroup in splitTrims)
        {
            var maxGapDist = GetLoopGap(trimGroup, true);

            // cvs2 is reused as scratch space for each group; this is possible because GroupByGap
            // has already copied the curves into splitTrims.
            cvs2.Clear();

            // Reads the four border edges from the surface's first trimming contour; these feed
            // the boundary test inside IsSeamCurve.
            GetBoundaryEdges(s, out var bottom, out var right, out var top, out var left);

            foreach (var curve in trimGroup)
            {
                if (IsSeamCurve(curve, s, maxGapDist, bottom, right, top, left, uvCvs))
                {
                    continue;
                }

                cvs2.Add(curve);
            }

            if (cvs2.Count > 0)
            {
                // The 1.1 factor lets gaps equal to the measured maximum still chain.
                var gcrvs = Utility.ChainCurves(cvs2, maxGapDist * 1.1, true, false);
                foreach (var cs in gcrvs)
                {
                    newedges.Add(Utility.SmartAdd(cs, false));
                }
            }
        }

        return newedges.ToArray();
    }

    /// <summary>
    /// True for curves that BuildTrimContours should drop. Curves shorter than limDist are dropped
    /// without being recorded. On a closed direction, a revolved surface tests the seam with zero
    /// tolerance, other surfaces test linear curves against the border edges, and surfaces of exact
    /// type GSurface also test the seam with tolerance length*1e-4. Every seam or border hit is
    /// appended to edges before returning true.
    /// </summary>
    private static bool IsSeamCurve(IGCurve curve, GSurface surface, double limDist,
                                    Segment3D bottom, Segment3D right, Segment3D top, Segment3D left,
                                    List<IGCurve> edges)
    {
        if (curve.Length() < limDist)
        {
            return true;
        }

        if (surface.IsClosedU)
        {
            if (surface is GRevolvedSurface revsurf)
            {
                if (revsurf.IsOnSeamU(curve, 0))
                {
                    edges.Add(curve);
                    return true;
                }
            }
            else if (curve.IsLinear(curve.Length() * Utility.RelativeTolerance, out _))
            {
                if (IsOnBoundaryEdge(curve, bottom, right, top, left))
                {
                    edges.Add(curve);
                    return true;
                }
            }

            // An exact type check, so subclasses of GSurface never take this branch.
            if (surface.GetType() == typeof(GSurface))
            {
                if (surface.IsOnSeamU(curve, curve.Length() * 0.0001))
                {
                    edges.Add(curve);
                    return true;
                }
            }
        }
        // V closure is checked after U closure, so a curve found on a U seam returns before the V
        // tests run.
        if (surface.IsClosedV)
        {
            if (surface is GRevolvedSurface revsurf)
            {
                if (revsurf.IsOnSeamV(curve, 0))
                {
                    edges.Add(curve);
                    return true;
                }
            }
            else if (curve.IsLinear(curve.Length() * Utility.RelativeTolerance, out _))
            {
                if (IsOnBoundaryEdge(curve, bottom, right, top, left))
                {
                    edges.Add(curve);
                    return true;
                }
            }

            if (surface.GetType() == typeof(GSurface))
            {
                if (surface.IsOnSeamV(curve, curve.Length() * 0.0001))
                {
                    edges.Add(curve);
                    return true;
                }
            }
        }

        return false;
    }

    /// <summary>
    /// True when both endpoints of curve are within length*RelativeTolerance of one non-null border
    /// segment. The tolerance scales with the curve, so a long curve may sit farther from the
    /// border than a short one. Null borders, meaning non-linear edges, are skipped.
    /// </summary>
    private static bool IsOnBoundaryEdge(IGCurve curve, Segment3D bottom, Segment3D right, Segment3D top, Segment3D left)
    {
        if (bottom != null)
        {
            var distTol = curve.Length() * Utility.RelativeTolerance;

            var spAnEndistTol = curve.StartPoint.DistanceTo(bottom) < distTol;
            var epAnEndistTol = curve.EndPoint.DistanceTo(bottom) < distTol;

            if (spAnEndistTol && epAnEndistTol)
            {
                return true;
            }
        }
        if (right != null)
        {
            var distTol = curve.Length() * Utility.RelativeTolerance;

            var spAnEndistTol = curve.StartPoint.DistanceTo(right) < distTol;
            var epAnEndistTol = curve.EndPoint.DistanceTo(right) < distTol;

            if (spAnEndistTol && epAnEndistTol)
            {
                return true;
            }
        }
        if (top != null)
        {
            var distTol = curve.Length() * Utility.RelativeTolerance;
            
            var spAnEndistTol = curve.StartPoint.DistanceTo(top) < distTol;
            var epAnEndistTol = curve.EndPoint.DistanceTo(top) < distTol;

            if (spAnEndistTol && epAnEndistTol)
            {
                return true;
            }
        }
        if (left != null)
        {
            var distTol = curve.Length() * Utility.RelativeTolerance;

            var spAnEndistTol = curve.StartPoint.DistanceTo(left) < distTol;
            var epAnEndistTol = curve.EndPoint.DistanceTo(left) < distTol;

            if (spAnEndistTol && epAnEndistTol)
            {
                return true;
            }
        }

        return false;
    }

    /// <summary>
    /// Reads the surface's first trimming contour, which must be a GCompositeCurve of at least four
    /// GTrimCurves in the order bottom, right, top, left, and takes each one's 3D edge. An edge
    /// becomes a Segment3D only if it is linear within length*RelativeTolerance; curved edges stay
    /// null.
    /// </summary>
    private static void GetBoundaryEdges(GSurface surface, out Segment3D bottom, out Segment3D right, out Segment3D top, out Segment3D left)
    {
        // Edges of surface
        var bEdge = ((GTrimCurve)((GCompositeCurve)surface.Trimming.ContourList.First()).CurveList[0]).Edge;
        var rEdge = ((GTrimCurve)((GCompositeCurve)surface.Trimming.ContourList.First()).CurveList[1]).Edge;
        var tEdge = ((GTrimCurve)((GCompositeCurve)surface.Trimming.ContourList.First()).CurveList[2]).Edge;
        var lEdge = ((GTrimCurve)((GCompositeCurve)surface.Trimming.ContourList.First()).CurveList[3]).Edge;

        bottom = null;
        right = null;
        top = null;
        left = null;
        var ltol = Utility.RelativeTolerance;

        if (bEdge.IsLinear(bEdge.Length() * ltol, out var bLine))
        {
            bottom = bLine;
        }
        if (rEdge.IsLinear(rEdge.Length() * ltol, out var rLine))
        {
            right = rLine;
        }
        if (tEdge.IsLinear(tEdge.Length() * ltol, out var tLine))
        {
            top = tLine;
        }
        if (lEdge.IsLinear(lEdge.Length() * ltol, out var lLine))
        {
            left = lLine;
        }
    }

    /// <summary>
    /// A single curve, or any curve set on a surface open in both directions, forms one group.
    /// Otherwise curves are grouped by gap with a limit of one tenth of the shorter domain length;
    /// for example, domains 6.283 and 1 give a limit of 0.1.
    /// </summary>
    public List<List<IGCurve>> GroupCurves(IGCurve[] curves)
    {
        if (curves.Length == 1 || (!this.surface.IsClosedU && !this.surface.IsClosedV))
        {
            return new List<List<IGCurve>> { new List<IGCurve>(curves) };
        }

        return GroupByGap(curves, Math.Min(this.surface.DomainU.Length, this.surface.DomainV.Length) / 10);
    }

    /// <summary>
    /// Chains the curves at growing gaps and keeps the result with the fewest chains. The gap
    /// starts at RelativeTolerance and is multiplied by 5 after each try, for at most 12 tries,
    /// stopping once the next gap would exceed limit. Ties keep the earlier, tighter result because
    /// the test is strict. The first try always runs, so a result is always set.
    /// </summary>
    private static List<List<IGCurve>> GroupByGap(IList<IGCurve> edges, double limit)
    {
        List<List<IGCurve>> res = null;
        var min = int.MaxValue;

        var gap = Utility.RelativeTolerance;
        for (var i = 0; i < 12; i++)
        {
            var curveLoop = Utility.ChainCurves(edges, gap, true, false);

            if (curveLoop.Count < min)
            {
                res = curveLoop;
                min = curveLoop.Count;
            }

            gap *= 5;

            if (gap > limit)
            {
                break;
            }
        }

        return res;
    }

    /// <summary>
    /// Chooses a mapping strategy by surface kind. The first matching test wins: toroidal, then
    /// spherical, then the ltt or ltu flags or a revolved surface, then generic. Each strategy
    /// returns false only when its fallback sampling fails.
    /// </summary>
    private bool TryMapToUv(IGCurve curve, double absTol, out PointTangent[] uvPts)
    {
        if (this.surface is GToroidalSurface)
        {
            if (!this.TryMapToroidal(curve, absTol, out uvPts))
            {
                return false;
            }
        }
        else if (this.surface is GSphericalSurface)
        {
            if (!this.TryMapSpherical(curve, absTol, out uvPts))
            {
                return false;
            }
        }
        else if (this.surface.ltt || this.surface.ltu || this.surface is GRevolvedSurface)
        {
            if (!this.TryMapRevolved(curve, absTol, out uvPts))
            {
                return false;
            }
        }
        else
        {
            if (!this.TryMapGeneric(curve, absTol, out uvPts))
            {
                return false;
            }
        }

        return true;
    }

    /// <summary>
    /// Tries analytic mapping only for planar curves whose normal is parallel to the seam plane's Y
    /// axis, or for circles centred on the axis or the tube. The surface is cast to
    /// GRevolvedSurface here. If that branch does not apply or fails, the curve's tessellation
    /// vertices are inverted one by one.
    /// </summary>
    private bool TryMapToroidal(IGCurve curve, double absTol, out PointTangent[] uvPts)
    {
        if (curve is GPlanarEntity planarCurve)
        {
            if (Vector3D.AreParallel(planarCurve.Plane.AxisZ, ((GRevolvedSurface)this.surface).SeamPlane.AxisY) || this.IsCircleOnAxisOrTube(curve))
            {
                if (this.TryMapAnalytic(curve, absTol, out uvPts))
                {
                    return true;
                }
            }
        }

        var pts = ((GEntity)curve).tempDropLoopsVertices;
        var nbr = pts.Length;
        uvPts = new PointTangent[nbr];
        if (!this.MapPoints(pts, curve, absTol, ref uvPts, ref nbr))
        {
            return false;
        }

        return true;
    }

    /// <summary>
    /// Always tries analytic mapping first; TryMapAnalytic itself decides whether a spherical case
    /// qualifies. Otherwise the vertices are sampled.
    /// </summary>
    private bool TryMapSpherical(IGCurve curve, double absTol, out PointTangent[] uvPts)
    {
        if (this.TryMapAnalytic(curve, absTol, out uvPts))
        {
            return true;
        }

        var pts = ((GEntity)curve).tempDropLoopsVertices;
        var nbr = pts.Length;
        uvPts = new PointTangent[nbr];
        if (!this.MapPoints(pts, curve, absTol, ref uvPts, ref nbr))
        {
            return false;
        }

        return true;
    }

    /// <summary>
    /// Analytic mapping is attempted only for (a GCircle aligned with the axis) OR (a line in an
    /// axial plane). The sampled fallback then repairs lines that touch topEdge or, when topEdge is
    /// null, bottomEdge.
    /// </summary>
    private bool TryMapRevolved(IGCurve curve, double absTol, out PointTangent[] uvPts)
    {
        if (curve is GCircle && this.IsCircleAxisAligned(curve) || Utility.IsLine(curve) && this.IsLineInAxialPlane(curve))
        {
            if (this.TryMapAnalytic(curve, absTol, out uvPts))
            {
                return true;
            }
        }

        var isLine = Utility.IsLine(curve);
        var pts = ((GEntity)curve).tempDropLoopsVertices;
        var nbr = pts.Length;
        uvPts = new PointTangent[nbr];
        if (!this.MapPoints(pts, curve, absTol, ref uvPts, ref nbr))
        {
            return false;
        }

        if (isLine)
        {
            if (this.surface.topEdge != null)
            {
                if (pts[0].DistanceTo(this.surface.topEdge) < absTol)
                {
                    // The end near the edge takes the other end's U, so the UV line keeps one U
                    // value. Its V snaps to DomainV.Low when AreEqual, using the V length as
                    // scale, judges it equal to Low, and to DomainV.High otherwise.
                    uvPts[0].X = uvPts[1].X;
                    uvPts[0].Y = Utility.AreEqual(uvPts[0].Y, this.surface.DomainV.Low, this.surface.DomainV.Length) ? this.surface.DomainV.Low : this.surface.DomainV.High;
                }
                else if (pts[1].DistanceTo(this.surface.topEdge) < absTol)
                {
                    uvPts[1].X = uvPts[0].X;
                    uvPts[1].Y = Utility.AreEqual(uvPts[1].Y, this.surface.DomainV.Low, this.surface.DomainV.Length) ? this.surface.DomainV.Low : this.surface.DomainV.High;
                }
            }
            else if (this.surface.bottomEdge != null)
            {
                if (pts[0].DistanceTo(this.surface.bottomEdge) < absTol)
                {
                    uvPts[0].X = uvPts[1].X;
                    uvPts[0].Y = Utility.AreEqual(uvPts[0].Y, this.surface.DomainV.Low, this.surface.DomainV.Length) ? this.surface.DomainV.Low : this.surface.DomainV.High;
                }
                else if (pts[1].DistanceTo(this.surface.bottomEdge) < absTol)
                {
                    uvPts[1].X = uvPts[0].X;
                    uvPts[1].Y = Utility.AreEqual(uvPts[1].Y, this.surface.DomainV.Low, this.surface.DomainV.Length) ? this.surface.DomainV.Low : this.surface.DomainV.High;
                }
            }
        }

        return true;
    }

    /// <summary>
    /// Same analytic-then-sampled order as the spherical case, with no extra repair.
    /// </summary>
    private bool TryMapGeneric(IGCurve curve, double absTol, out PointTangent[] uvPts)
    {
        if (this.TryMapAnalytic(curve, absTol, out uvPts))
        {
            return true;
        }

        var pts = ((GEntity)curve).tempDropLoopsVertices;
        var nbr = pts.Length;
        uvPts = new PointTangent[pts.Length];
        if (!this.MapPoints(pts, curve, absTol, ref uvPts, ref nbr))
        {
            return false;
        }

        return true;
    }

    /// <summary>
    /// Returns false only for a line on a cylinder whose two ends lie in different planes through
    /// the axis. Each end is projected onto the axis, and the radial vectors are compared. An end
    /// on the axis, or radial vectors with |dot| within 1e-8 of 1, passes. For example, radial
    /// directions (1,0,0) and (0,1,0) give dot 0 and fail. Anything that is not a line on a
    /// cylinder returns true.
    /// </summary>
    private bool IsLineInAxialPlane(IGCurve curve)
    {
        // planar line on cylindrical surface
        if (Utility.IsLine(curve) && this.surface is GCylindricalSurface)
        {
            var surf = (GCylindricalSurface)this.surface;
            // elimite the degenerate case
            //  the projection of the spline endpoints to the axis are equal
            //  and if the endpoint vectors (startPt-projectedPt) are parallel
            var axis =
                new Segment3D(surf.Center, surf.Center + surf.Axis);

            var lpt1 = curve.StartPoint;
            var lpt2 = curve.EndPoint;
            var pr1 = lpt1.ProjectTo(axis);
            var pr2 = lpt2.ProjectTo(axis);
            var v1 = new Vector3D(pr1, lpt1);
            var v2 = new Vector3D(pr2, lpt2);

            if (v1.IsZero || v2.IsZero)
            {
                return true;
            }

            v1.Normalize();
            v2.Normalize();

            var d = Math.Abs(v1 * v2);

            if (1 - d > 1.0e-8)
            {
                return false;
            }
        }

        return true;
    }

    /// <summary>
    /// True when the circle's normal is parallel to the revolved surface's axis or to the tabulated
    /// surface's generatrix; the generatrix is cloned and the clone normalized before the
    /// comparison.
    /// </summary>
    private bool IsCircleAxisAligned(IGCurve curve)
    {
        var crv = (GCircle)curve;
        if (this.surface is GRevolvedSurface)
        {
            var revSurf = (GRevolvedSurface)this.surface;
            if (Vector3D.AreParallel(crv.Plane.AxisZ, revSurf.Axis))
            {
                return true;
            }
        }

        if (this.surface is GTabulatedSurface)
        {
            var genVector = (Vector3D)((GTabulatedSurface)this.surface).Generatrix.Clone();
            genVector.Normalize();
            if (Vector3D.AreParallel(crv.Plane.AxisZ, genVector))
            {
                return true;
            }
        }

        return false;
    }

    /// <summary>
    /// True when a circle or ellipse centre lies, within genDist*RelativeTolerance, either on the
    /// axis or at the generatrix centre's distance from it. For example, with genDist 5, a centre 5
    /// from the axis passes and one 2 away does not. A centre exactly on the axis gives dist 0 and
    /// returns false, as does any other curve type.
    /// </summary>
    private bool IsCircleOnAxisOrTube(IGCurve curve)
    {
        double dist;

        var lel = new Segment3D(((GRevolvedSurface)this.surface).Center, ((GRevolvedSurface)this.surface).Center + ((GRevolvedSurface)this.surface).Axis);

        dist = -1;
        if (curve is GCircle circle)
        {
            var proj = circle.Center.ProjectTo(lel);
            dist = circle.Center.DistanceTo(proj);
        }

        // do the same thing for ellipses

        if (curve is GEllipse ellipse)
        {
            var proj = ellipse.Center.ProjectTo(lel);
            dist = ellipse.Center.DistanceTo(proj);
        }

        if (dist > 0)
        {
            var genDist = ((GCircle)((GRevolvedSurface)this.surface).Generatrix).Center.DistanceTo(lel);
            var test = genDist * Utility.RelativeTolerance;
            return (dist < test || Math.Abs(dist - genDist) < test);
        }

        return false;
    }

    /// <summary>
    /// Inverts the sampled 3D points into uvPts, then post-processes by count. Fewer than two
    /// points fails. Exactly two points may be padded to four. More than two are snapped at poles,
    /// seam-adjusted, deduplicated at 1e-4 and checked for fold-backs. Finally, zero tangents are
    /// filled from their neighbours. uvPts is passed by ref because it may be replaced with a
    /// longer or shorter array.
    /// </summary>
    private bool MapPoints(Point3D[] pts, IGCurve curve, double absTol, ref PointTangent[] uvPts, ref int nbr)
    {
        if (this.surface is GPlanarSurface || this.surface is GRevolvedSurface || this.surface is GTabulatedSurface)
        {
            if (!this.InvertPointsOnSeam(pts, uvPts, nbr, curve, absTol))
                return false;
        }
        else
        {
            if (!this.InvertPoints(pts, uvPts, nbr, absTol))
                return false;
        }

        // nbr is refreshed from the array; both inversion routes fill the whole array, so it
        // matches the input count.
        nbr = uvPts.Length;
        if (nbr < 2)
        {
            return false;
        }

        if (nbr == 2)
        {
            // A two-point line parallel to a revolved surface's axis gets two interior points at
            // thirds of its V span. For example, V 0 to 3 adds V 1 and 2. The inserted points
            // carry the sign of diff as direction, which gives the later fitting four points
            // instead of two.
            if (this.surface is GRevolvedSurface)
            {
                var s = (GRevolvedSurface)this.surface;
                if (Vector3D.AreParallel(curve.StartTangent, s.Axis, Utility.TOL3))
                {
                    var sp = uvPts[0];
                    var ep = uvPts[1];
                    var diff = ep.Y - sp.Y;
                    uvPts = new[]
                            {
                                sp,
                                new PointTangent(sp.X, sp.Y + diff / 3, 0, Math.Sign(diff)),
                                new PointTangent(sp.X, sp.Y + 2 * diff / 3, 0, Math.Sign(diff)),
                                ep
                            };
                }
            }
            else if (this.surface.GetType() == typeof(GSurface) && this.surface.lkw > 2 &&  this.surface.q > 2 && (this.surface.IsClosedU || this.surface.IsClosedV))
            {
                // On a closed surface of exact type GSurface, a two-point curve gets its 0.333 and
                // 0.666 points inverted and inserted between its ends, and the four points are
                // then seam-adjusted.
                var quarter = curve.PointAt(curve.Domain.ParameterAt(0.333));
                var half = curve.PointAt(curve.Domain.ParameterAt(0.666));
                if (!this.InvertPoint(quarter, absTol, out var pt1))
                {
                    return false;
                }

                if (!this.InvertPoint(half, absTol, out var pt2))
                {
                    return false;
                }
                Array.Resize(ref uvPts, 4);
                uvPts[3] = uvPts[1];
                uvPts[1] = pt1;
                uvPts[2] = pt2;
                this.AdjustSeams(uvPts, 4);
            }
        }
        else
        {
            // More than two points: snapping comes first, because seam adjustment compares legs
            // that snapping may have changed, and duplicates are removed only after both.
            this.SnapToPoles(pts, uvPts, nbr, absTol);
            this.AdjustSeams(uvPts, nbr);
            // RemoveDuplicates can return a shorter array, so uvPts is reassigned.
            uvPts = Utility.RemoveDuplicates(uvPts, 0.0001);

            // A path that reverses direction cannot be fitted and is rejected.
            if (!HasNoFoldBack(uvPts))
            {
                return false;
            }
        }

        // Points that received no tangent from inversion borrow one from a neighbour.
        for (var k = 0; k < uvPts.Length; k++)
        {
            if (!uvPts[k].Tangent.IsZero)
            {
                continue;
            }

            FillMissingTangent(k, uvPts);
        }

        return true;
    }

    /// <summary>
    /// Rejects a point sequence where any two consecutive legs turn by more than π-0.05 radians
    /// (about 177.1°). For example, (0,0), (1,0), (0.5,0.01) turns by about π-0.02 and fails.
    /// Sequences of fewer than three points pass.
    /// </summary>
    private static bool HasNoFoldBack(PointTangent[] pcurvePts)
    {
        for (var i = 0; i < pcurvePts.Length - 2; i++)
        {
            var v1 = new Vector2D(pcurvePts[i], pcurvePts[i + 1]);
            v1.Normalize();
            var v2 = new Vector2D(pcurvePts[i + 1], pcurvePts[i + 2]);
            v2.Normalize();
            var angle = Vector2D.AngleBetween(v1, v2);
            if (angle > Math.PI - 0.05)
            {
                return false;
            }
        }

        return true;
    }

    /// <summary>
    /// Inverts the points in order. The first point, and also the last, is tried with mek; other
    /// points use mcs seeded with the previous UV point. The local result is replaced by a full
    /// PointInversion when mcs fails, when vd is longer than absTol, or, from the third point on
    /// with neither ltt nor ltu set, when the chord turns by more than acos(0.9), about 25.8°.
    /// Stored tangents come from inversion, not from chords.
    /// </summary>
    private bool InvertPoints(Point3D[] pts, PointTangent[] uvPts, int nbr, double absTol)
    {
        if (this.surface.mek(pts[0], absTol, out var p))
        {
            uvPts[0] = new PointTangent(p.X, p.Y, 0);
        }
        else if (!this.InvertPoint(pts[0], absTol, out uvPts[0]))
        {
            return false;
        }

        Vector2D prevTan = null;
        for (var j = 1; j < nbr; j++)
        {
            if (j == nbr - 1 && this.surface.mek(pts[j], absTol, out p))
            {
                uvPts[j] = new PointTangent(p.X, p.Y, 0);
                continue;
            }

            var pcurvePoint = uvPts[j - 1];

            var suv = pcurvePoint.X;
            var tuv = pcurvePoint.Y;

            // suv and tuv start at the previous point and are overwritten in place, so each search
            // begins where the last one ended.
            var b = this.surface.mcs(pts[j], ref suv, ref tuv, false, out var vd,
                                     out var r, out var s, out var tan2);
            p = new Point2D(suv, tuv);
            var flag2 = false;
            Vector2D tan = null;

            if (b)
            {
                if (tan2 != null)
                {
                    tan2.Normalize();
                }

                tan = new Vector2D(pcurvePoint, new Point2D(suv, tuv));
                tan.Normalize();

                // prevTan is still null at j == 1, so the turning test starts at the third point.
                if (j > 1 && !this.surface.ltt && !this.surface.ltu)
                {
                    if (tan.IsZero || Vector2D.Dot(prevTan, tan) < 0.9)
                    {
                        flag2 = true;
                    }
                }
            }

            // A global PointInversion failure fails the whole curve.
            if (!b || flag2 || vd.Length > absTol)
            {
                if (!this.surface.PointInversion(pts[j], absTol, out p, out tan2))
                {
                    return false;
                }

                if (tan2 != null)
                {
                    tan2.Normalize();
                }

                tan = new Vector2D(pcurvePoint, new Point2D(p.X, p.Y));
                tan.Normalize();
            }

            // prevTan keeps the UV chord direction for the next point's turning test.
            prevTan = tan;

            if (tan2 != null)
            {
                uvPts[j] = new PointTangent(p.X, p.Y, 0, tan2.X, tan2.Y, 0);
            }
            else
            {
                uvPts[j] = new PointTangent(p.X, p.Y, 0);
            }
        }
        return true;
    }

    /// <summary>
    /// Inverts one point and normalizes the returned tangent. With no tangent the point is built
    /// without one, and MapPoints fills it later.
    /// </summary>
    private bool InvertPoint(Point3D pt, double absTol, out PointTangent p)
    {
        p = null;
        if (this.surface.PointInversion(pt, absTol, out Point2D pt2, out Vector2D dv))
        {
            if (dv != null)
            {
                dv.Normalize();
                p = new PointTangent(pt2.X, pt2.Y, 0, dv.X, dv.Y, 0);
            }
            else
            {
                p = new PointTangent(pt2.X, pt2.Y, 0);
            }

            return true;
        }
        return false;
    }

    /// <summary>
    /// Inverts each point on its own, ignoring PointInversion's result, and always returns true.
    /// With ltu set, a point whose V passes mdz against DomainV.Low is moved to DomainV.High when
    /// its reference point lies above the V midpoint; with ltt set, U is handled the same way. The
    /// reference is the previous, already corrected point, except for the second of two points on a
    /// non-line curve, where the curve's midpoint is inverted instead.
    /// </summary>
    private bool InvertPointsOnSeam(Point3D[] pts, PointTangent[] uvPts, int nbr, IGCurve curve, double absTol)
    {
        double d;
        double d2;
        this.surface.PointInversion(pts[0], absTol, out d, out d2, out Vector2D v);
        
        uvPts[0] = v == null ? new PointTangent(d, d2, 0) : new PointTangent(d, d2, v.X, v.Y);
        for (var i = 1; i < nbr; i++)
        {
            this.surface.PointInversion(pts[i], absTol, out d, out d2, out v);
            uvPts[i] = v == null ? new PointTangent(d, d2, 0) : new PointTangent(d, d2, v.X, v.Y);
            Point2D point = null;
            if (i == 1 && nbr == 2 && !Utility.IsLine(curve))
            {
                // if the curve's endpoints are on the surface seam, the values are close, but not equal,
                // so the middle point of the trimming curve is projected to the surface instead.
                var pointM = curve.PointAt(curve.Domain.ParameterAt(0.5));
                this.surface.PointInversion(pointM, absTol, out double u, out double v2);
                point = new Point2D(u, v2);
            }
            else
            {
                point = uvPts[i - 1];
            }

            if (this.surface.ltu)
            {
                if (this.surface.mdz(d2, this.surface.DomainV.Low))
                {
                    // A reference above the midpoint means the path approaches the seam from the
                    // high side, so this point takes High and the path does not jump across the
                    // domain.
                    if (point.Y > this.surface.DomainV.Mid)
                    {
                        uvPts[i].Y = this.surface.DomainV.High;
                    }
                }
            }

            if (!this.surface.ltt)
            {
                continue;
            }

            if (!this.surface.mdy(d, this.surface.DomainU.Low))
            {
                continue;
            }

            if (point.X > this.surface.DomainU.Mid)
            {
                uvPts[i].X = this.surface.DomainU.High;
            }
        }

        return true;
    }

    /// <summary>
    /// Inverts the points at 1/3 and 2/3 of the curve and reports the path as vertical when |ΔV|
    /// &gt; |ΔU|. The out values are those two samples, which callers use for the constant
    /// coordinate and the direction. For a circle on a torus parallel to the seam plane, both V
    /// values are forced equal, so the result is false.
    /// </summary>
    private bool IsVerticalInUv(IGCurve curve, double absTol, out double startX, out double startY, out double endX, out double endY)
    {
        var pt = curve.PointAt(curve.Domain.ParameterAt(0.3333333333333333));
        var pt2 = curve.PointAt(curve.Domain.ParameterAt(0.6666666666666666));
        this.surface.PointInversion(pt, absTol, out startX, out startY);
        this.surface.PointInversion(pt2, absTol, out endX, out endY);

        if (curve is GCircle && this.surface is GToroidalSurface toroidal)
        {
            var cir = (GCircle)curve;
            var seamPlane = new Plane(toroidal.SeamPlane.Origin, toroidal.SeamPlane.AxisX, toroidal.SeamPlane.AxisZ);

            if (Vector3D.AreParallel(seamPlane.AxisZ, cir.Plane.AxisZ))
            {
                if (Utility.AreEqual(cir.Radius, toroidal.MajorRadius + toroidal.MinorRadius, toroidal.MajorRadius + toroidal.MinorRadius)) // make it lower bound of v
                {
                    endY = startY = Math.Min(startY, endY);
                }
                else // make it upper bound of V
                {
                    endY = startY = Math.Max(startY, endY);
                }
            }
        }

        return Math.Abs(startY - endY) > Math.Abs(startX - endX);

    }

    /// <summary>
    /// Builds an exact two-point UV mapping for special cases, without sampling. These are partial
    /// arcs and full circles on revolved, suitable tabulated or qualifying spherical surfaces, and
    /// lines when cylinderMapping holds. It returns false when no case applies, so callers fall
    /// back to sampling.
    /// </summary>
    private bool TryMapAnalytic(IGCurve curve, double absTol, out PointTangent[] uvPts)
    {
        uvPts = null;

        // Operator precedence makes this cylinder, OR (closed AND line AND (lkw==1 | q==1)).
        var cylinderMapping = this.surface is GCylindricalSurface || ((this.surface.IsClosedU || this.surface.IsClosedV) && Utility.IsLine(curve) &&
            this.surface.lkw == 1 | this.surface.q == 1);

        double startX, startY, endX, endY;
        // localPlanar needs a surface that is not exactly GSphericalSurface and is revolved, or
        // tabulated with a non-line directrix, and a curve that is a circle or a circular ellipse.
        var localPlanar = !(this.surface.GetType() == typeof(GSphericalSurface)) &&
                          (this.surface is GRevolvedSurface ||
                           this.surface is GTabulatedSurface && !Utility.IsLine(((GTabulatedSurface)this.surface).Directrix)) &&
                          (curve is GCircle || curve is GEllipse && ((GEllipse)curve).IsCircle);

        // On a sphere, a partial arc that is also a GCircle qualifies when its centre is within
        // absTol*TOL3 of the sphere centre and its normal is parallel or orthogonal to the axis.
        if (!localPlanar && this.surface is GSphericalSurface)
        {
            if (curve is GArc arc && !this.IsFullPeriod(arc.Domain) ||
                (curve is GEllipticalArc gEllipticalArc && ((GEllipse)gEllipticalArc).IsCircle && !this.IsFullPeriod(gEllipticalArc.Domain)))
            {
                var sp = (GSphericalSurface)this.surface;
                if (curve is GCircle gCircle)
                {
                    if (sp.Center.DistanceTo(gCircle.Center) < absTol * Utility.TOL3)
                    {
                        if (Vector3D.AreParallel(gCircle.Plane.AxisZ, sp.Axis) || Vector3D.AreOrthogonal(gCircle.Plane.AxisZ, sp.Axis))
                        {
                            localPlanar = true;
                        }
                    }
                }
            }
        }

        if (localPlanar)
        {
            // Partial arcs: the constant coordinate and the direction come from the interior
            // samples, and only the varying coordinate comes from the inverted end points.
            if (curve is GArc arc &&
                !this.IsFullPeriod(arc.Domain) ||
                (curve is GEllipticalArc gEllipticalArc && !this.IsFullPeriod(gEllipticalArc.Domain)))
            {
                if (this.IsVerticalInUv(curve, absTol, out startX, out startY, out endX, out endY))
                {
                    // u comes from the 1/3 sample, so both ends share exactly one U value.
                    var u = startX;

                    // The direction judged from the interior samples tells AdjustSeamV which bound
                    // an end on the seam should take.
                    var increase = startY < endY;

                    this.surface.PointInversion(curve.StartPoint, absTol, out startX, out startY);
                    this.surface.PointInversion(curve.EndPoint, absTol, out endX, out endY);
                    if (this.surface.ltu)
                    {
                        var start = new PointTangent(startX, startY, 0);
                        var end = new PointTangent(endX, endY, 0);
                        this.AdjustSeamV(increase, start, end);
                        startY = start.Y;
                        endY = end.Y;
                    }

                    // The two points carry a tangent of ±1 along V, with the sign from increase.
                    uvPts = new[] { new PointTangent(u, startY, 0, increase ? 1 : -1), new PointTangent(u, endY, 0, increase ? 1 : -1) };
                }
                else
                {
                    var v = startY;
                    var increase = startX < endX;

                    this.surface.PointInversion(curve.StartPoint, absTol, out startX, out startY);
                    this.surface.PointInversion(curve.EndPoint, absTol, out endX, out endY);
                    if (this.surface.ltt)
                    {
                        var start = new PointTangent(startX, startY, 0);
                        var end = new PointTangent(endX, endY, 0);
                        this.AdjustSeamU(increase, start, end);
                        startX = start.X;
                        endX = end.X;
                    }

                    uvPts = new[] { new PointTangent(startX, v, increase ? 1 : -1, 0), new PointTangent(endX, v, increase ? 1 : -1, 0) };
                }
                return true;
            }
        }

        if (localPlanar)
        {
            // A full circle, or an ellipse with a full period, spans the whole domain along its
            // direction. For example, a vertical increasing path maps to (u, Low) → (u, High) with
            // tangent (0,1).
            if (curve is GCircle ||
                (curve is GEllipse gEllipse && this.IsFullPeriod(gEllipse.Domain)))
            {
                if (this.IsVerticalInUv(curve, absTol, out startX, out startY, out endX, out endY))
                {
                    var xU = startX;
                    if (startY < endY)
                    {
                        uvPts = new PointTangent[]
                                {
                                    new PointTangent(xU, this.surface.DomainV.Low, 0, 0, 1, 0),
                                    new PointTangent(xU, this.surface.DomainV.High, 0, 0, 1, 0)
                                };
                    }
                    else
                    {
                        uvPts = new PointTangent[]
                                {
                                    new PointTangent(xU, this.surface.DomainV.High, 0, 0, -1, 0),
                                    new PointTangent(xU, this.surface.DomainV.Low, 0, 0, -1, 0)
                                };
                    }

                    return true;
                }
                else
                {
                    var yV = startY;
                    if (startX < endX)
                    {
                        uvPts = new[]
                                {
                                    new PointTangent(this.surface.DomainU.Low, yV, 0, 1, 0, 0),
                                    new PointTangent(this.surface.DomainU.High, yV, 0, 1, 0, 0)
                                };
                    }
                    else
                    {
                        uvPts = new[]
                                {
                                    new PointTangent(this.surface.DomainU.High, yV, 0, -1, 0, 0),
                                    new PointTangent(this.surface.DomainU.Low, yV, 0, -1, 0, 0)
                                };
                    }

                    return true;
                }
            }
        }

        // Lines: the constant coordinate comes from the 1/3 sample and the varying one from the
        // inverted end points; no seam adjustment is applied.
        if (cylinderMapping)
        {
            if (curve is GLine || (curve is GCurve gCurve && gCurve.IsLine))
            {
                if (this.IsVerticalInUv(curve, absTol, out startX, out startY, out endX, out endY))
                {
                    var xU = startX;
                    var increase = startY < endY;
                    this.surface.PointInversion(curve.StartPoint, absTol, out startX, out startY);
                    this.surface.PointInversion(curve.EndPoint, absTol, out endX, out endY);
                    uvPts = new[]
                            {
                                new PointTangent(xU, startY, 0, 0, increase ? 1 : -1, 0),
                                new PointTangent(xU, endY, 0, 0, increase ? 1 : -1, 0)
                            };
                }
                else
                {
                    var yV = startY;
                    var increase = startX < endX;
                    this.surface.PointInversion(curve.StartPoint, absTol, out startX, out startY);
                    this.surface.PointInversion(curve.EndPoint, absTol, out endX, out endY);
                    uvPts = new[]
                            {
                                new PointTangent(startX, yV, 0, increase ? 1 : -1, 0, 0),
                                new PointTangent(endX, yV, 0, increase ? 1 : -1, 0, 0)
                            };
                }

                return true;
            }
        }

        return false;
    }

    /// <summary>
    /// True when |domain length| is within 1e-12 of 2π. For example, 6.283185307179586 passes and π
    /// fails; the inner Abs lets reversed domains pass too.
    /// </summary>
    private bool IsFullPeriod(Interval dom)
    {
        return Math.Abs(Math.Abs(dom.Length) - 2 * Math.PI) < 1e-12;
    }

    /// <summary>
    /// Moves an end sitting on the U seam to the bound that agrees with the direction. If
    /// increasing and the end is nearer Low than the start is to High, an end equal to Low with
    /// start &gt; end becomes High. Otherwise a start equal to High with start &gt; end becomes
    /// Low. For example, on [0, 2π] an increasing path from 5.0 to 0.0 ends at 2π. Decreasing paths
    /// mirror this.
    /// </summary>
    private void AdjustSeamU(bool increase, PointTangent start, PointTangent end)
    {
        if (increase)
        {
            if (Math.Abs(end.X - this.surface.DomainU.Low) < Math.Abs(start.X - this.surface.DomainU.High))
            {
                if (Utility.AreRelativelyEqualTol4(end.X, this.surface.DomainU.Low, this.surface.DomainU.Length) &&
                    start.X > end.X)
                {
                    end.X = this.surface.DomainU.High;
                }
            }
            else
            {
                if (Utility.AreRelativelyEqualTol4(start.X, this.surface.DomainU.High, this.surface.DomainU.Length))
                {
                    if (start.X > end.X)
                        start.X = this.surface.DomainU.Low;
                }
            }
        }
        else
        {
            if (Math.Abs(start.X - this.surface.DomainU.Low) < Math.Abs(end.X - this.surface.DomainU.High))
            {
                if (Utility.AreRelativelyEqualTol4(start.X, this.surface.DomainU.Low, this.surface.DomainU.Length) &&
                    end.X > start.X)
                {
                    start.X = this.surface.DomainU.High;
                }
            }
            else
            {
                if (Utility.AreRelativelyEqualTol4(end.X, this.surface.DomainU.High, this.surface.DomainU.Length))
                {
                    if (end.X > start.X)
                        end.X = this.surface.DomainU.Low;
                }
            }
        }
    }

    /// <summary>
    /// Same rule as AdjustSeamU, applied to Y with the V domain.
    /// </summary>
    private void AdjustSeamV(bool increase, PointTangent start, PointTangent end)
    {
        if (increase)
        {
            if (Math.Abs(end.Y - this.surface.DomainV.Low) < Math.Abs(start.Y - this.surface.DomainV.High))
            {
                if (Utility.AreRelativelyEqualTol4(end.Y, this.surface.DomainV.Low, this.surface.DomainV.Length) &&
                    start.Y > end.Y)
                {
                    end.Y = this.surface.DomainV.High;
                }
            }
            else
            {
                if (Utility.AreRelativelyEqualTol4(start.Y, this.surface.DomainV.High, this.surface.DomainV.Length))
                {
                    if (start.Y > end.Y)
                        start.Y = this.surface.DomainV.Low;
                }
            }
        }
        else
        {
            if (Math.Abs(start.Y - this.surface.DomainV.Low) < Math.Abs(end.Y - this.surface.DomainV.High))
            {
                if (Utility.AreRelativelyEqualTol4(start.Y, this.surface.DomainV.Low, this.surface.DomainV.Length) &&
                    end.Y > start.Y)
                {
                    start.Y = this.surface.DomainV.High;
                }
            }
            else
            {
                if (Utility.AreRelativelyEqualTol4(end.Y, this.surface.DomainV.High, this.surface.DomainV.Length))
                {
                    if (end.Y > start.Y)
                        end.Y = this.surface.DomainV.Low;
                }
            }
        }
    }

    /// <summary>
    /// For each non-null bottomEdge, topEdge, leftEdge and rightEdge, at most one end within absTol
    /// of that edge is changed. Bottom and top copy the neighbour's X; left and right copy the
    /// neighbour's Y. Bottom and left test the last point first, while top and right test the first
    /// point first. Requires nbr ≥ 2.
    /// </summary>
    private void SnapToPoles(Point3D[] pts, PointTangent[] uvPts, int nbr, double absTol)
    {
        if (this.surface.bottomEdge != null)
        {
            var ep = pts[nbr - 1];
            var sp = pts[0];

            if (ep.DistanceTo(this.surface.bottomEdge) < absTol)
            {
                uvPts[nbr - 1].X = uvPts[nbr - 2].X;
            }
            else if (sp.DistanceTo(this.surface.bottomEdge) < absTol)
            {
                uvPts[0].X = uvPts[1].X;
            }
        }

        if (this.surface.topEdge != null)
        {
            var ep = pts[nbr - 1];
            var sp = pts[0];

            if (sp.DistanceTo(this.surface.topEdge) < absTol)
            {
                uvPts[0].X = uvPts[1].X;
            }
            else if (ep.DistanceTo(this.surface.topEdge) < absTol)
            {
                uvPts[nbr - 1].X = uvPts[nbr - 2].X;
            }
        }

        if (this.surface.leftEdge != null)
        {
            var ep = pts[nbr - 1];
            var sp = pts[0];

            if (ep.DistanceTo(this.surface.leftEdge) < absTol)
            {
                uvPts[nbr - 1].Y = uvPts[nbr - 2].Y;
            }
            else if (sp.DistanceTo(this.surface.leftEdge) < absTol)
            {
                uvPts[0].Y = uvPts[1].Y;
            }
        }

        if (this.surface.rightEdge != null)
        {
            var ep = pts[nbr - 1];
            var sp = pts[0];

            if (sp.DistanceTo(this.surface.rightEdge) < absTol)
            {
                uvPts[0].Y = uvPts[1].Y;
            }
            else if (ep.DistanceTo(this.surface.rightEdge) < absTol)
            {
                uvPts[nbr - 1].Y = uvPts[nbr - 2].Y;
            }
        }
    }

    /// <summary>
    /// V seams are adjusted before U seams. Both helpers read indices 2 and nbr-3, so at least
    /// three points are needed; MapPoints supplies four or more than two.
    /// </summary>
    private void AdjustSeams(PointTangent[] uvPts, int nbr)
    {
        if (this.surface.ltu)
        {
            this.AdjustSeamEndsV(uvPts, nbr);
        }
        if (this.surface.ltt)
        {
            this.AdjustSeamEndsU(uvPts, nbr);
        }
    }

    /// <summary>
    /// Moves an end lying on a U bound to the opposite bound when that turns the path less sharply
    /// and lies within half the domain of its neighbour. For example, on U [0,10] with points
    /// (0,1), (9.5,1), (9,1): the legs turn by π, but from (10,1) the turn is 0 and the distance is
    /// 0.5 &lt; 5, so X becomes 10. The end of the path is checked the same way, using legs
    /// pointing backward.
    /// </summary>
    private void AdjustSeamEndsU(PointTangent[] uvPts, int nbr)
    {
        var t0 = Vector2D.Subtract(uvPts[1], uvPts[0]);
        t0.Normalize();
        var t1 = Vector2D.Subtract(uvPts[2], uvPts[1]);
        t1.Normalize();
        double half = this.surface.DomainU.Length / 2;

        // Low is tested first; if it switched the point to High, the High test below sees that new
        // value.
        if (Utility.AreRelativelyEqualTol3(uvPts[0].X, this.surface.DomainU.Low, this.surface.DomainU.Length))
        {
            var vc = new Point2D(this.surface.DomainU.High, uvPts[0].Y);
            var v1 = Vector2D.Subtract(uvPts[1], vc);
            var dist = v1.Length;
            v1.Normalize();
            var angle = Angle(t0, t1);
            var angle2 = Angle(v1, t1);

            if (angle > angle2 && dist < half)
            {
                uvPts[0].X = this.surface.DomainU.High;
            }
        }

        if (Utility.AreRelativelyEqualTol3(uvPts[0].X, this.surface.DomainU.High, this.surface.DomainU.Length))
        {
            var vc = new Point2D(this.surface.DomainU.Low, uvPts[0].Y);
            var v1 = Vector2D.Subtract(uvPts[1], vc);
            var dist = v1.Length;
            v1.Normalize();
            var angle = Angle(t0, t1);
            var angle2 = Angle(v1, t1);

            if (angle > angle2 && dist < half)
            {
                uvPts[0].X = this.surface.DomainU.Low;
            }
        }

        // The legs are recomputed at the end with reversed direction, so angle2 compares the
        // backward leg with the alternative.
        t0 = Vector2D.Subtract(uvPts[nbr - 3], uvPts[nbr - 2]);
        t0.Normalize();
        t1 = Vector2D.Subtract(uvPts[nbr - 2], uvPts[nbr - 1]);
        t1.Normalize();

        if (Utility.AreRelativelyEqualTol3(uvPts[nbr - 1].X, this.surface.DomainU.Low, this.surface.DomainU.Length))
        {
            var vc = new Point2D(this.surface.DomainU.High, uvPts[nbr - 1].Y);
            var v1 = Vector2D.Subtract(uvPts[nbr - 2], vc);
            var dist = v1.Length;
            v1.Normalize();
            var angle = Angle(t0, t1);
            var angle2 = Angle(t0, v1);

            if (angle > angle2 && dist < half)
            {
                uvPts[nbr - 1].X = this.surface.DomainU.High;
            }
        }

        if (Utility.AreRelativelyEqualTol3(uvPts[nbr - 1].X, this.surface.DomainU.High, this.surface.DomainU.Length))
        {
            var vc = new Point2D(this.surface.DomainU.Low, uvPts[nbr - 1].Y);
            var v1 = Vector2D.Subtract(uvPts[nbr - 2], vc);
            var dist = v1.Length;
            v1.Normalize();
            var angle = Angle(t0, t1);
            var angle2 = Angle(t0, v1);

            if (angle > angle2 && dist < half)
            {
                uvPts[nbr - 1].X = this.surface.DomainU.Low;
            }
        }
    }

    /// <summary>
    /// Same test as AdjustSeamEndsU, applied to Y with the V domain.
    /// </summary>
    private void AdjustSeamEndsV(PointTangent[] uvPts, int nbr)
    {
        var t0 = Vector2D.Subtract(uvPts[1], uvPts[0]);
        t0.Normalize();
        var t1 = Vector2D.Subtract(uvPts[2], uvPts[1]);
        t1.Normalize();
        double half = this.surface.DomainV.Length / 2;

       if (Utility.AreRelativelyEqualTol3(uvPts[0].Y, this.surface.DomainV.Low, this.surface.DomainV.Length))
        {
            var vc = new Point2D(uvPts[0].X, this.surface.DomainV.High);
            var v1 = Vector2D.Subtract(uvPts[1], vc);
            var dist = v1.Length;
            v1.Normalize();
            var angle = Angle(t0, t1);
            var angle2 = Angle(v1, t1);

            if (angle > angle2 && dist < half)
            {
                uvPts[0].Y = this.surface.DomainV.High;
            }
        }

        if (Utility.AreRelativelyEqualTol3(uvPts[0].Y, this.surface.DomainV.High, this.surface.DomainV.Length))
        {
            var vc = new Point2D(uvPts[0].X, this.surface.DomainV.Low);
            var v1 = Vector2D.Subtract(uvPts[1], vc);
            var dist = v1.Length;
            v1.Normalize();
            var angle = Angle(t0, t1);
            var angle2 = Angle(v1, t1);

            if (angle > angle2 && dist < half)
            {
                uvPts[0].Y = this.surface.DomainV.Low;
            }
        }

        t0 = Vector2D.Subtract(uvPts[nbr - 3], uvPts[nbr - 2]);
        t0.Normalize();
        t1 = Vector2D.Subtract(uvPts[nbr - 2], uvPts[nbr - 1]);
        t1.Normalize();

        if (Utility.AreRelativelyEqualTol3(uvPts[nbr - 1].Y, this.surface.DomainV.Low, this.surface.DomainV.Length))
        {
            var vc = new Point2D(uvPts[nbr - 1].X, this.surface.DomainV.High);
            var v1 = Vector2D.Subtract(uvPts[nbr - 2], vc);
            var dist = v1.Length;
            v1.Normalize();
            var angle = Angle(t0, t1);
            var angle2 = Angle(t0, v1);

            if (angle > angle2 && dist < half)
            {
                uvPts[nbr - 1].Y = this.surface.DomainV.High;
            }
        }

        if (Utility.AreRelativelyEqualTol3(uvPts[nbr - 1].Y, this.surface.DomainV.High, this.surface.DomainV.Length))
        {
            var vc = new Point2D(uvPts[nbr - 1].X, this.surface.DomainV.Low);
            var v1 = Vector2D.Subtract(uvPts[nbr - 2], vc);
            var dist = v1.Length;
            v1.Normalize();
            var angle = Angle(t0, t1);
            var angle2 = Angle(t0, v1);

            if (angle > angle2 && dist < half)
            {
                uvPts[nbr - 1].Y = this.surface.DomainV.Low;
            }
        }
    }

    private static double Angle(Vector2D a, Vector2D b)
    {
        var angle = Vector2D.AngleBetween(a, b);

        return angle;
    }

    /// <summary>
    /// Copies the tangent of the nearest earlier point with a non-zero tangent, or else of the
    /// nearest later one. For example, with tangents [0, t1, 0], index 0 takes t1 and index 2 takes
    /// t1. If every tangent is zero, nothing changes.
    /// </summary>
    private static void FillMissingTangent(int j, PointTangent[] uvPts)
    {
        var local_endIndex = uvPts.Length;
        for (var k = j - 1; k >= 0; k--)
        {
            if (uvPts[k].Tangent.IsZero)
            {
                continue;
            }

            uvPts[j].Tx = uvPts[k].Tx;
            uvPts[j].Ty = uvPts[k].Ty;
            uvPts[j].Tz = uvPts[k].Tz;
            return;
        }

        for (var k = j + 1; k < local_endIndex; k++)
        {
            if (uvPts[k].Tangent.IsZero)
            {
                continue;
            }

            uvPts[j].Tx = uvPts[k].Tx;
            uvPts[j].Ty = uvPts[k].Ty;
            uvPts[j].Tz = uvPts[k].Tz;
            return;
        }
    }

    /// <summary>
    /// Closes UV trim chains into contours. Surfaces with no boundary return empty. With no chains,
    /// certain closed surfaces return the surface's own contours. Otherwise the points where chains
    /// meet the U and V borders are collected and scan lines are added in both directions, and
    /// closing is attempted. On failure it retries with corner points in the direction whose scan
    /// was aborted, then by point-count parity, and finally returns contours over the bounding
    /// rectangle of all control points.
    /// </summary>
    public IGCurve[] BuildTrimmedContours(List<List<IGCurve>> trimCrvsGrps, double minCloseDist, double maxCloseDist, Dictionary<int, Tuple<double, double>> table, double gapTol, IList<IGCurve> closed3Ds, IList<IGCurve> cvs, out IGCurve[] unused, ref int index)
    {
        if (this.HasNoBoundary())
        {
            unused = new IGCurve[0];
            return new IGCurve[0];
        }

        if (trimCrvsGrps.Count == 0)
        {
            // Applies to a revolved surface closed in U with only top and bottom edges, or a torus
            // closed both ways.
            if (this.surface is GRevolvedSurface && this.surface.rightEdge == null && this.surface.leftEdge == null && this.surface.bottomEdge != null && this.surface.topEdge != null && this.surface.IsClosedU
                || this.surface is GToroidalSurface && this.surface.IsClosedU && this.surface.IsClosedV)
            {
                // A torus of type Lemon is excluded from the basis-contour shortcut.
                if (!(this.surface is GToroidalSurface) || ((GToroidalSurface)this.surface).Type != torusType.Lemon)
                {
                    // With no closed 3D loops, or with the outer one clockwise, the surface's
                    // basis contours are returned and the curves of the first contour are reported
                    // as unused.
                    if (closed3Ds.Count == 0 || closed3Ds.Count > 0 && IsOuterLoopClockwise(closed3Ds))
                    {
                        // Trimmed surface basis
                        var contours = this.surface.lzq(minCloseDist, maxCloseDist).ContourList.ToArray();
                        unused = ((GCompositeCurve)contours.First()).CurveList.ToArray();
                        return contours;
                    }
                }
            }

            unused = null;
            return new IGCurve[0];
        }

        var west = new List<BoundaryPoint>();
        var east = new List<BoundaryPoint>();
        var north = new List<BoundaryPoint>();
        var south = new List<BoundaryPoint>();
        this.CollectUBoundaryPoints(trimCrvsGrps, west, east);
        this.CollectVBoundaryPoints(trimCrvsGrps, north, south);

        var unusedNew = new List<IGCurve>();

        // U-direction scan lines run first, then V; each out flag reports that an AddScanLine call
        // aborted.
        this.AddScanLines(trimCrvsGrps, minCloseDist, maxCloseDist, west, east, false, cvs, unusedNew, this.maxSize, ref index, out var changedSplitDir1);
        this.AddScanLines(trimCrvsGrps, minCloseDist, maxCloseDist, north, south, true, cvs, unusedNew, this.maxSize, ref index, out var changedSplitDir2);

        // On tabulated and cylindrical surfaces an aborted U scan never triggers the corner retry.
        if (this.surface is GTabulatedSurface || this.surface is GCylindricalSurface)
        {
            changedSplitDir1 = false;
        }

        // Snapshot of the first-pass scan lines; TryCloseAndUpdate appends to it on failure.
        var unusedCopy = new List<IGCurve>(unusedNew);
        if (this.TryCloseAndUpdate(trimCrvsGrps, gapTol, unusedNew, unusedCopy, north, east, south, west, table, out var ccs, out unused)) return ccs;

        // When the V scan aborted, the two low-V corners join north and the two high-V corners
        // join south before rescanning; otherwise the U lists get the matching corners.
        if (changedSplitDir2)
        {
            north.Add(new BoundaryPoint(this.surface.DomainU.Low, this.surface.DomainV.Low));
            north.Add(new BoundaryPoint(this.surface.DomainU.High, this.surface.DomainV.Low));
            south.Add(new BoundaryPoint(this.surface.DomainU.High, this.surface.DomainV.High));
            south.Add(new BoundaryPoint(this.surface.DomainU.Low, this.surface.DomainV.High));
            this.AddScanLines(trimCrvsGrps, minCloseDist, maxCloseDist, north, south, true, cvs, unusedNew, this.maxSize, ref index, out _);
            if (this.TryCloseAndUpdate(trimCrvsGrps, gapTol, unusedNew, unusedCopy, north, east, south, west, table, out ccs, out unused)) return ccs;
        }
        else if (changedSplitDir1)
        {
            west.Add(new BoundaryPoint(this.surface.DomainU.Low, this.surface.DomainV.High));
            west.Add(new BoundaryPoint(this.surface.DomainU.Low, this.surface.DomainV.Low));
            east.Add(new BoundaryPoint(this.surface.DomainU.High, this.surface.DomainV.Low));
            east.Add(new BoundaryPoint(this.surface.DomainU.High, this.surface.DomainV.High));
            this.AddScanLines(trimCrvsGrps, minCloseDist, maxCloseDist, west, east, false, cvs, unusedNew, this.maxSize, ref index, out _);
            if (this.TryCloseAndUpdate(trimCrvsGrps, gapTol, unusedNew, unusedCopy, north, east, south, west, table, out ccs, out unused)) return ccs;
        }

        var state = 0;
        // An even, non-zero count on either V side selects a V rescan; otherwise such a count on a
        // U side selects a U rescan. For example, north with 2 points gives state 1.
        if ((north.Count > 0 && north.Count % 2 == 0) || (south.Count > 0 && south.Count % 2 == 0))
        {
            state = 1;
        }
        else if ((east.Count > 0 && east.Count % 2 == 0) || (west.Count > 0 && west.Count % 2 == 0))
        {
            state = 2;
        }

        // No even side means no pairing can be made, so the scan lines built so far are returned
        // as unused.
        if (state == 0)
        {
            unused = unusedNew.ToArray();
            return new IGCurve[0];
        }

        switch (state)
        {
            case 1:
                this.AddScanLines(trimCrvsGrps, minCloseDist, maxCloseDist, north, south, true, cvs, unusedNew, this.maxSize, ref index, out _);
                break;
            case 2:
                this.AddScanLines(trimCrvsGrps, minCloseDist, maxCloseDist, west, east, false, cvs, unusedNew, this.maxSize, ref index, out _);
                break;
        }

        if (this.TryCloseContours(trimCrvsGrps, gapTol, unusedNew, unusedCopy, table, out ccs, out unused))
        {
            return ccs;
        }

        // Last resort: basis contours over the UV bounding rectangle of all control points, with
        // nothing unused.
        var uv = new List<Point2D>();
        foreach (var list in trimCrvsGrps)
        {
            foreach (GTrimCurve curve in list)
            {
                foreach (var p in curve.ControlPoints2)
                {
                    uv.Add(p.Euclid);
                }
            }
        }
        Utility.ComputeBoundingRect(uv, out var minPt, out var maxPt);
        var ts = this.surface.lzq(minPt, maxPt, minCloseDist, maxCloseDist).ContourList.ToArray();
        unused = new IGCurve[0];

        return ts;
    }

    /// <summary>
    /// Flattens the groups, tessellates the new scan-line trims when table is given and appends
    /// them, then chains everything at absTol into composites. Closed is judged on the first
    /// composite only, with its start and end within absTol. unusedTrims is appended to unusedNew
    /// whether or not closing succeeds, and ccs is returned in both cases.
    /// </summary>
    private bool TryCloseContours(List<List<IGCurve>> trimCrvsGrps, double absTol, List<IGCurve> unusedNew, List<IGCurve> unusedTrims, Dictionary<int, Tuple<double, double>> table, out IGCurve[] ccs, out IGCurve[] unused)
    {
        unused = null;
        var tc = new List<IGCurve>(trimCrvsGrps.Count);
        foreach (var trimCrvs in trimCrvsGrps)
        {
            tc.AddRange(trimCrvs);
        }

        if (table != null)
        {
            AssignTessellation(unusedNew, table);
        }

        tc.AddRange(unusedNew);

        ccs = this.ChainToComposites(tc, absTol);

        unusedNew.AddRange(unusedTrims);

        var edge = ccs.First();

        if (edge.StartPoint.DistanceTo(edge.EndPoint) < absTol)
        {
            unused = unusedNew.ToArray();
            return true;
        }

        return false;
    }

    /// <summary>
    /// Recomputes each trim's 3D edge tessellation with a π/6 angle limit and stores it in the
    /// edge's tempDropLoopsVertices. For non-point edges, MaxLength is the smaller of the two
    /// values stored in table under the edge index, and a missing key throws. tessParams is shared
    /// across the loop, so a point edge keeps the MaxLength of the trim before it.
    /// </summary>
    internal static void AssignTessellation(IList<IGCurve> trms, Dictionary<int, Tuple<double, double>> table)
    {
        var tessParams = new ComputeTessellationParams(0, Math.PI / 6, 0, false);
        foreach (GTrimCurve ctrm in trms)
        {
            if (!ctrm.Edge.IsPoint)
            {
                var entry = table[ctrm.EdgeIndex];
                tessParams.MaxLength = Math.Min(entry.Item1, entry.Item2);
            }
            ctrm.Edge.ComputeTessellation(tessParams, out var points);
            ((GEntity)ctrm.Edge).tempDropLoopsVertices = points;
        }
    }

    /// <summary>
    /// On a failed close, replaces the groups with the chained results: each composite's curves
    /// form one group and a lone curve forms its own. All four boundary-point lists are then
    /// rebuilt from these, and the new scan lines are moved from unusedNew into unusedTrims, ready
    /// for the caller's next scan.
    /// </summary>
    private bool TryCloseAndUpdate(List<List<IGCurve>> trimCrvsGrps, double absTol, List<IGCurve> unusedNew, List<IGCurve> unusedTrims, List<BoundaryPoint> north, List<BoundaryPoint> east, List<BoundaryPoint> south, List<BoundaryPoint> west, Dictionary<int, Tuple<double, double>> table, out IGCurve[] ccs, out IGCurve[] unused)
    {
        if (this.TryCloseContours(trimCrvsGrps, absTol, unusedNew, unusedTrims, table, out ccs, out unused))
        {
            return true;
        }

        trimCrvsGrps.Clear();
        foreach (var curve in ccs)
        {
            if (curve is GCompositeCurve gcc)
            {
                trimCrvsGrps.Add(new List<IGCurve>(gcc.CurveList));
            }
            else
            {
                trimCrvsGrps.Add(new List<IGCurve>{curve});
            }
        }

        north.Clear();
        south.Clear();
        this.CollectVBoundaryPoints(trimCrvsGrps, north, south);

        west.Clear();
        east.Clear();
        this.CollectUBoundaryPoints(trimCrvsGrps, west, east);
        unusedTrims.AddRange(unusedNew);
        unusedNew.Clear();

        unused = null;
        return false;
    }

    /// <summary>
    /// Builds one polygon per loop from its curves' vertices, dropping each curve's last vertex
    /// because the next curve starts there, and closing with the first vertex. It then picks the
    /// outer polygon with GetOuterIndex and reports that loop's orientation through IsClockwise.
    /// </summary>
    private static bool IsOuterLoopClockwise(IList<IGCurve> loops)
    {
        var polyList = new List<Polygon2D>(loops.Count);
        foreach (var cc in loops)
        {
            var cvs = cc.GetIndividualCurves();
            var pts = new List<Point2D>(cvs.Length);
            foreach (GTrimCurve crv in cvs)
            {
                for (var i = 0; i < crv.tempDropLoopsVertices.Length - 1; i++)
                {
                    pts.Add(crv.tempDropLoopsVertices[i]);
                }
            }
            pts.Add(((GEntity)cvs.First()).tempDropLoopsVertices[0]);
            polyList.Add(new Polygon2D(pts));
        }

        var outerInd = Utility.GetOuterIndex(polyList);
        var all = loops[outerInd].GetIndividualCurves();

        return IsClockwise(all);
    }

    /// <summary>
    /// Collects vertices for each curve, minus each last vertex. A curve without vertices is
    /// sampled at mn control points, where mn is the integer square root of ldk() raised to at
    /// least 1 for degree 1, 2 for open curves and 3 for closed ones; if ldk() returns 10, mn is 3
    /// and indices 0, 3 and 6 are taken. The polygon is then closed, and a negative signed area
    /// counts as clockwise.
    /// </summary>
    internal static bool IsClockwise(IList<IGCurve> crvs)
    {
        var ps = new List<Point2D>();
        foreach (GCurve crv in crvs)
        {
            if (crv.tempDropLoopsVertices != null)
            {
                for (var i = 0; i < crv.tempDropLoopsVertices.Length - 1; i++)
                {
                    ps.Add(crv.tempDropLoopsVertices[i]);
                }
            }
            else
            {
                var mn = (int)Math.Sqrt(crv.ldk());
                var closed = crv.IsClosed;
                if (crv.Degree == 1 && mn < 1)
                {
                    mn = 1;
                }
                else if (crv.Degree > 1 && mn < 2 && !closed)
                {
                    mn = 2;
                }
                else if (crv.Degree > 1 && mn < 3 && closed)
                {
                    mn = 3;
                }

                for (var j = 0; j < mn; j++)
                {
                    var k = j * crv.ldk() / mn;
                    ps.Add(crv.ControlPoints2[k].Euclid);
                }
            }
        }

        ps.Add(ps[0]);

        var area = Utility.PolygonArea(ps);

        return area < 0;
    }

    /// <summary>
    /// Returns how many domain sides apart a chain's start and end lie. Both ends off any entered
    /// side but both on the border give 2. Otherwise the result is |k-w|, with 3 folded to 1
    /// because left (3) and bottom (0) are adjacent; for example, k=0 and w=3 gives 1.
    /// </summary>
    private int GetBoundarySpan(IList<IGCurve> chain, out Point3D firstPoint, out Point3D lastPoint, out int k)
    {
        var first = (GCurve)chain.First();
        firstPoint = first.ControlPoints2.First();
        k = this.GetBoundarySide(firstPoint, first.StartTangent);
        var last = (GCurve)chain.Last();
        lastPoint = last.ControlPoints2.Last();
        var w = this.GetBoundarySide(lastPoint, last.EndTangent);
        if (k == -1 && w == -1 && this.IsOnDomainBoundary(firstPoint) && this.IsOnDomainBoundary(lastPoint))
        {
            return 2;
        }
        var size = Math.Abs(k - w);


        if (size == 3)
        {
            size = 1;
        }
        return size;
    }

    /// <summary>
    /// Side codes are 0 bottom, 1 right, 2 top and 3 left, tested in the order left, bottom, right,
    /// top, so a corner resolves to the first match. A U side counts only when the tangent has an X
    /// component; equality is exact.
    /// </summary>
    private int GetBoundarySide(Point3D p, Vector3D tan)
    {
        if (Math.Abs(tan.X) > 1e-12)
        {
            if (p.X == this.surface.DomainU.Low)
            {
                return 3;
            }
        }
        if (Math.Abs(tan.Y) > 1e-12)
        {
            if (p.Y == this.surface.DomainV.Low)
            {
                return 0;
            }
        }
        if (Math.Abs(tan.X) > 1e-12)
        {
            if (p.X == this.surface.DomainU.High)
            {
                return 1;
            }
        }

        if (Math.Abs(tan.Y) > 1e-12)
        {
            if (p.Y == this.surface.DomainV.High)
            {
                return 2;
            }
        }
        return -1;
    }

    /// <summary>
    /// Exact comparison against the four domain bounds, so a point must already be snapped onto the
    /// border to pass.
    /// </summary>
    private bool IsOnDomainBoundary(Point3D p)
    {
        if (p.X == this.surface.DomainU.Low)
        {
            return true;
        }
        if (p.Y == this.surface.DomainV.Low)
        {
            return true;
        }
        if (p.X == this.surface.DomainU.High)
        {
            return true;
        }
        if (p.Y == this.surface.DomainV.High)
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// For each chain, adds its start and end to low or high when they lie exactly on DomainU.Low
    /// or High and the local tangent has an X component above TOL3. The tangents are taken at 10%
    /// of the first curve's domain and at 90% of the last curve's. Start points are marked
    /// OnBoundary and end points are not; CompleteScanLines relies on that mark.
    /// </summary>
    private void CollectUBoundaryPoints(List<List<IGCurve>> chains, List<BoundaryPoint> low, List<BoundaryPoint> high)
    {
        for (var i = 0; i < chains.Count; i++)
        {
            var chain = chains[i];
            var crv = (GTrimCurve)chain[0];
            var t = crv.TangentAt(crv.Domain.ParameterAt(0.1));
            if (Math.Abs(t.X) > Utility.TOL3)
            {
                var p = new BoundaryPoint(crv.ControlPoints2.First(), t) { OnBoundary = true };
                if (p.X == this.surface.DomainU.Low)
                {
                    low.Add(p);
                }
                else if (p.X == this.surface.DomainU.High)
                {
                    high.Add(p);
                }
            }

            var crv2 = (GTrimCurve)chain[chain.Count - 1];
            t = crv2.TangentAt(crv2.Domain.ParameterAt(0.9));
            if (Math.Abs(t.X) > Utility.TOL3)
            {
                var p = new BoundaryPoint(crv2.ControlPoints2.Last(), t);
                if (p.X == this.surface.DomainU.High)
                {
                    high.Add(p);
                }
                else if (p.X == this.surface.DomainU.Low)
                {
                    low.Add(p);
                }
            }
        }
    }

    /// <summary>
    /// Same as CollectUBoundaryPoints, applied to Y against the V bounds, with the same start and
    /// end marking.
    /// </summary>
    private void CollectVBoundaryPoints(List<List<IGCurve>> chains, List<BoundaryPoint> low, List<BoundaryPoint> high)
    {
        for (var i = 0; i < chains.Count; i++)
        {
            var chain = chains[i];
            var crv = (GTrimCurve)chain[0];
            var t = crv.TangentAt(crv.Domain.ParameterAt(0.1));
            if (Math.Abs(t.Y) > Utility.TOL3)
            {
                var p = new BoundaryPoint(crv.ControlPoints2.First(), t) { OnBoundary = true };
                if (p.Y == this.surface.DomainV.Low)
                {
                    low.Add(p);
                }
                else if (p.Y == this.surface.DomainV.High)
                {
                    high.Add(p);
                }
            }

            var crv2 = (GTrimCurve)chain[chain.Count - 1];
            t = crv2.TangentAt(crv2.Domain.ParameterAt(0.9));
            if (Math.Abs(t.Y) > Utility.TOL3)
            {
                var p = new BoundaryPoint(crv2.ControlPoints2.Last(), t);
                if (p.Y == this.surface.DomainV.High)
                {
                    high.Add(p);
                }
                else if (p.Y == this.surface.DomainV.Low)
                {
                    low.Add(p);
                }
            }
        }
    }

    /// <summary>
    /// Pads both lists to even counts, sorts the end list and then the start list (zm reversed for
    /// V, pa for U, with the reversal applied the other way round for the start list), and bridges
    /// points (0,1), (2,3) and so on with AddScanLine. New trims are appended after the existing
    /// ones, and only those appended trims are copied into added. Stops at the first aborted line,
    /// in which case nothing is copied.
    /// </summary>
    private void AddScanLines(List<List<IGCurve>> trimCrvsGrps, double absTol, double tol, List<BoundaryPoint> startScanLine, List<BoundaryPoint> endScanLine, bool sortReversed, IList<IGCurve> seg3ds, List<IGCurve> added, double maxGap, ref int index, out bool error)
    {
        error = false;

        if (startScanLine.Count == 0 && endScanLine.Count == 0)
        {
            return;
        }

        this.CompleteScanLines(startScanLine, endScanLine, sortReversed);

        var cornero = new List<IGCurve>();
        foreach (var chain in trimCrvsGrps)
        {
            cornero.AddRange(chain);
        }
        var orig = cornero.Count;

        if (sortReversed)
        {
            endScanLine.Sort((IComparer<BoundaryPoint>)new zm());
            endScanLine.Reverse();
        }
        else
        {
            endScanLine.Sort((IComparer<BoundaryPoint>)new pa());
        }

        // An odd leftover point has no partner and is skipped.
        for (var i = 0; i < endScanLine.Count - 1; i += 2)
        {
            this.AddScanLine(absTol, tol, endScanLine[i], endScanLine[i + 1], cornero, seg3ds, maxGap, ref index, out error);
            if (error)
            {
                return;
            }
        }

        if (sortReversed)
        {
            startScanLine.Sort((IComparer<BoundaryPoint>)new zm());
        }
        else
        {
            startScanLine.Sort((IComparer<BoundaryPoint>)new pa());
            startScanLine.Reverse();
        }

        for (var i = 0; i < startScanLine.Count - 1; i += 2)
        {
            this.AddScanLine(absTol, tol, startScanLine[i], startScanLine[i + 1], cornero, seg3ds, maxGap, ref index, out error);
            if (error)
            {
                return;
            }
        }

        for (var i = orig; i < cornero.Count; i++)
        {
            added.Add(cornero[i]);
        }
    }

    /// <summary>
    /// Chains the trims at maxTrimGap and wraps each chain in a GCompositeCurve.
    /// </summary>
    private IGCurve[] ChainToComposites(IList<IGCurve> trms, double maxTrimGap)
    {
        var gs = Utility.ChainCurves(trms, maxTrimGap, true, false);
        var lord = new List<IGCurve>();
        foreach (var lo in gs)
        {
            lord.Add(new GCompositeCurve(lo, false));
        }

        return lord.ToArray();
    }

    /// <summary>
    /// Adds v unless an existing value compares equal within DomainU.Length*TOL3. For example, with
    /// a length of 10 and TOL3 taken as 0.001, values within 0.01 count as equal.
    /// </summary>
    private void AddDistinctU(double v, IList<double> list)
    {
        var flag = false;
        foreach (var a in list)
        {
            if (Utility.Compare(this.surface.DomainU.Length * Utility.TOL3, a, v) == 0)
            {
                flag = true;
            }
        }

        if (!flag)
        {
            list.Add(v);
        }
    }

    /// <summary>
    /// Same duplicate test as AddDistinctU, used for the V values in SplitScanLine.
    /// </summary>
    private void AddDistinctV(double v, IList<double> list)
    {
        var flag = false;
        foreach (var a in list)
        {
            if (Utility.Compare(this.surface.DomainU.Length * Utility.TOL3, a, v) == 0)
            {
                flag = true;
            }
        }

        if (!flag)
        {
            list.Add(v);
        }
    }

    /// <summary>
    /// Bridges two border points with a UV line. Points closer than 1e-12 are ignored. The call
    /// aborts with isParallel set when the line turns clockwise, past TOL3, from the start tangent
    /// or into the end tangent. The line is split where 3D edges begin, and each piece becomes a
    /// trim from a matching 3D edge in seg3ds when one is found, or else from the line lifted onto
    /// the surface.
    /// </summary>
    private void AddScanLine(double absTol, double tol, BoundaryPoint start, BoundaryPoint end, IList<IGCurve> edges, IList<IGCurve> seg3ds, double maxGap, ref int index, out bool isParallel)
    {
        isParallel = false;
        if (start.DistanceTo((Point3D)end) < 1.0e-12)
        {
            return;
        }

        var line2d = new GLine(start, end).GetNurbsForm();
        var t1 = start.Tangent;
        var t2 = line2d.StartTangent;
        var t3 = end.Tangent;

        // PerpDotProduct(a,b) is negative when b lies clockwise of a. For example, t1 (1,0) and
        // line direction (0,-1) give -1, and the call aborts.
        if (Vector2D.PerpDotProduct(t1, t2) < -Utility.TOL3 || Vector2D.PerpDotProduct(t2, t3) < -Utility.TOL3)
        {
            isParallel = true; // Abort
            return;
        }

        var scanTan = new Vector3D(start, end);
        scanTan.Normalize();

        line2d.tempDropLoopsVertices = new Point3D[2];

        line2d.tempDropLoopsVertices[0] = new PointTangent(start.X, start.Y, 0, scanTan.X, scanTan.Y, 0);
        line2d.tempDropLoopsVertices[1] = new PointTangent(end.X, end.Y, 0, scanTan.X, scanTan.Y, 0);

        var resLines = new List<IGCurve> { line2d };

        this.SplitScanLine(start, end, seg3ds, scanTan, resLines, maxGap);

        // Compared as squares so each check avoids a square root.
        var sqrMaxGap = maxGap * maxGap;

        foreach (GCurve curve in resLines)
        {
            var oldc = edges.Count;
            foreach (var curve2 in seg3ds)
            {
                if (curve2.IsPoint)
                {
                    continue;
                }

                var isPlanar = curve2.IsPlanar(Utility.TOL3, out var plane);

                // On a revolved surface a line of constant V matches only planar edges whose plane
                // normal is parallel to the surface plane's Z axis.
                if (this.surface is GRevolvedSurface && start.Y == end.Y)
                {
                    if (!isPlanar || plane == null || !Vector3D.AreParallel(((GRevolvedSurface)this.surface).Plane.AxisZ, plane.AxisZ))
                    {
                        continue;
                    }
                }

                var p1 = this.surface.Evaluate(curve.PointAt(curve.Domain.ParameterAt(0.3333333333333333)));
                curve2.Project(p1, out var param1);
                var p2 = this.surface.Evaluate(curve.PointAt(curve.Domain.ParameterAt(0.6666666666666666)));
                curve2.Project(p2, out var param2);

                // The 1/3 and 2/3 points of the piece, lifted to 3D, must project inside the
                // edge's 1%–99% span, lie within maxGap of it, and appear in increasing order, so
                // the edge runs the same way as the scan line.
                if (curve2.Domain.ParameterAt(.01) < param1 && curve2.Domain.ParameterAt(.99) > param2)
                {
                    if (Point3D.DistanceSquared(curve2.PointAt(param1), p1) < sqrMaxGap && Point3D.DistanceSquared(curve2.PointAt(param2), p2) < sqrMaxGap)
                    {
                        if (param1 < param2)
                        {
                            var lord = ToTrimCurve(curve2, curve, ref index);
                            edges.Add(lord);
                            // The first matching edge wins, so each piece yields at most one trim.
                            break;
                        }
                    }
                }
            }
            // No edge matched, so the piece is lifted onto the surface and tessellated with absTol
            // and tol to make its 3D counterpart.
            if (edges.Count <= oldc)
            {
                var nurbsCurve = this.surface.LiftCurve(curve, absTol);
                nurbsCurve.ComputeTessellation(new ComputeTessellationParams(absTol, tol, 0, false), out var tesspts);
                ((GEntity)nurbsCurve).tempDropLoopsVertices = tesspts;

                var lord = ToTrimCurve(nurbsCurve, curve, ref index);
                edges.Add(lord);
            }
        }
    }

    /// <summary>
    /// Splits the scan line where 3D edges begin. Each edge's start is projected to UV, and
    /// coordinates strictly between the scan ends are collected without duplicates. For example,
    /// ends at X 0 and 4 with starts at X 1 and 3 give pieces [0,1], [1,3] and [3,4] at ep.Y. The
    /// unsplit line is removed only when it runs along the axis being split, and the values are
    /// ordered along the line's direction.
    /// </summary>
    private void SplitScanLine(BoundaryPoint ep, BoundaryPoint ep2, IList<IGCurve> seg3ds, Vector3D lineTan, List<IGCurve> resLines, double maxGap)
    {
        var xList = new List<double> { ep.X, ep2.X };
        var yList = new List<double> { ep.Y, ep2.Y };
        foreach (var seg3 in seg3ds)
        {
            this.surface.Project(seg3.StartPoint, maxGap, out Point2D pUv);
            if (pUv.X > ep.X && pUv.X < ep2.X ||
                pUv.X < ep.X && pUv.X > ep2.X)
            {
                this.AddDistinctU(pUv.X, xList);
            }
            if (pUv.Y > ep.Y && pUv.Y < ep2.Y ||
                pUv.Y < ep.Y && pUv.Y > ep2.Y)
            {
                this.AddDistinctV(pUv.Y, yList);
            }
        }

        var tr = (GCurve)resLines.First();

        if (xList.Count > 2)
        {
            xList.Sort();
            if (tr.ControlPoints2[0].X - tr.ControlPoints2[1].X > 0)
            {
                xList.Reverse();
            }
            if (tr.ControlPoints2[0].Y == tr.ControlPoints2[1].Y)
            {
                resLines.Clear();
            }
            for (var i = 0; i < xList.Count - 1; i++)
            {
                var newline = new GLine(xList[i], ep.Y, xList[i + 1], ep.Y).GetNurbsForm();
                newline.tempDropLoopsVertices = new Point3D[2];
                newline.tempDropLoopsVertices[0] = new PointTangent(xList[i], ep.Y, 0, lineTan.X, lineTan.Y, 0);
                newline.tempDropLoopsVertices[1] = new PointTangent(xList[i + 1], ep.Y, 0, lineTan.X, lineTan.Y, 0);
                resLines.Add(newline);
            }
        }

        if (yList.Count > 2)
        {
            yList.Sort();
            if (tr.ControlPoints2[0].Y - tr.ControlPoints2[1].Y > 0)
            {
                yList.Reverse();
            }
            if (tr.ControlPoints2[0].X == tr.ControlPoints2[1].X)
            {
                resLines.Clear();
            }
            for (var i = 0; i < yList.Count - 1; i++)
            {
                var newline = new GLine(ep.X, yList[i], ep.X, yList[i + 1]).GetNurbsForm();
                newline.tempDropLoopsVertices = new Point3D[2];
                newline.tempDropLoopsVertices[0] = new PointTangent(ep.X, yList[i], 0, lineTan.X, lineTan.Y, 0);
                newline.tempDropLoopsVertices[1] = new PointTangent(ep.X, yList[i + 1], 0, lineTan.X, lineTan.Y, 0);
                resLines.Add(newline);
            }
        }
    }

    /// <summary>
    /// Pads an odd list with one domain-border point so the points pair up. For the V lists
    /// (increase true), an extra point at U Min or Max is added at the V of the first point, chosen
    /// by whether the first start point, or the last end point, is a chain start. The U lists are
    /// padded the same way with V Max or Min.
    /// </summary>
    private void CompleteScanLines(List<BoundaryPoint> sList, List<BoundaryPoint> eList, bool increase)
    {
        if (increase)
        {
            // Increasing V SplitU sort

            if (sList.Count % 2 == 1)
            {
                if (sList[0].OnBoundary)
                {
                    sList.Add(new BoundaryPoint(this.surface.DomainU.Min, sList[0].Y));
                }
                else
                {
                    sList.Add(new BoundaryPoint(this.surface.DomainU.Max, sList[0].Y));
                }
            }
            if (eList.Count % 2 == 1)
            {
                if (eList.Last().OnBoundary)
                {
                    eList.Add(new BoundaryPoint(this.surface.DomainU.Max, eList[0].Y));
                }
                else
                {
                    eList.Add(new BoundaryPoint(this.surface.DomainU.Min, eList[0].Y));
                }
            }
        }
        else
        {
            if (sList.Count % 2 == 1)
            {
                if (sList[0].OnBoundary)
                {
                    sList.Add(new BoundaryPoint(sList[0].X, this.surface.DomainV.Max));
                }
                else
                {
                    sList.Add(new BoundaryPoint(sList[0].X, this.surface.DomainV.Min));
                }
            }
            if (eList.Count % 2 == 1)
            {
                if (eList.Last().OnBoundary)
                {
                    eList.Add(new BoundaryPoint(eList[0].X, this.surface.DomainV.Min));
                }
                else
                {
                    eList.Add(new BoundaryPoint(eList[0].X, this.surface.DomainV.Max));
                }
            }
        }
    }

    /// <summary>
    /// Wraps lord as a trim over baseCurve, gives it the next global index and keeps lord's edge
    /// index.
    /// </summary>
    private static GTrimCurve ToTrimCurve(IGCurve lord, GCurve baseCurve, ref int globalTrimIndex)
    {
        var edgeIndex = lord.EdgeIndex;
        var curve = baseCurve.GetTrimCurve(lord);
        curve.Index = globalTrimIndex++;
        curve.EdgeIndex = edgeIndex;
        return curve;
    }

    /// <summary>
    /// The largest gap in the chain, floored at RelativeTolerance so that chaining never runs with
    /// a zero gap; for example, a fully closed chain returns RelativeTolerance.
    /// </summary>
    public static double GetLoopGap(IList<IGCurve> chain, bool vary)
    {
        var v = Utility.GetMaxGap(chain, vary);
        if (v < Utility.RelativeTolerance)
        {
            v = Utility.RelativeTolerance;
        }

        return v;
    }

    /// <summary>
    /// A surface with no boundary counts every loop as closed, and a single curve reports its own
    /// IsClosed. On a closed direction, a loop whose closing ends differ by more than half the
    /// domain fails; for example, on U [0, 2π], an end at 6.2 and a start at 0.05 differ by 6.15
    /// &gt; π. Otherwise the closing gap and every consecutive gap are collected and jq.dfx of them
    /// must be below 1e-4.
    /// </summary>
    public bool IsLoopClosed(IList<IGCurve> a)
    {
        if (this.HasNoBoundary())
        {
            return true;
        }

        if (a.Count == 1)
        {
            return a.First().IsClosed;
        }

        var list = new List<double>(a.Count + 1);
        var c = a.Last();
        var c2 = a.First();

        if (this.surface.IsClosedU && Math.Abs(c.EndPoint.X - c2.StartPoint.X) > this.surface.DomainU.Length / 2 ||
            this.surface.IsClosedV && Math.Abs(c.EndPoint.Y - c2.StartPoint.Y) > this.surface.DomainV.Length / 2)
        {
            return false;
        }

        list.Add(Point3D.Distance(c2.StartPoint, c.EndPoint));
        for (var i = 0; i < a.Count - 1; i++)
        {
            c = a[i];
            c2 = a[i + 1];
            list.Add(Point3D.Distance(c.EndPoint, c2.StartPoint));
        }

        return jq.dfx(list) < 0.0001;
    }

    /// <summary>
    /// True only when the surface is open in both directions and all four edge references are null.
    /// </summary>
    private bool HasNoBoundary()
    {
        return !this.surface.IsClosedU && !this.surface.IsClosedV && this.surface.bottomEdge == null && this.surface.rightEdge == null && this.surface.topEdge == null && this.surface.leftEdge == null;
    }

    /// <summary>
    /// A PointTangent with an OnBoundary mark. The Collect methods set the mark on chain start
    /// points, and CompleteScanLines reads it to choose which domain bound a padding point goes to.
    /// </summary>
    private sealed class BoundaryPoint : PointTangent
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        public bool OnBoundary;

        public BoundaryPoint(double x, double y) : base(x, y, 0)
        {
        }

        public BoundaryPoint(Point3D point, Vector3D tangent) : base(point.X, point.Y, point.Z, tangent.X, tangent.Y, tangent.Z)
        {
        }
    }
}
