/*
 * Finds the points where a parametric curve meets a parametric surface. SubdivideCandidates keeps
 * splitting curve and surface patches whose control bounding boxes overlap and drops the rest.
 * FindIntersections then takes each remaining overlapping pair and tries a closed-form line case;
 * otherwise it runs DescentSolve, a Newton-style iteration started at the patch midpoints.
 * Solutions inside the domains are collected without duplicates. CheckBoundaryStarts adds
 * corner-started solves when the tangent-normal dot product is small. The tol/iTol overload also
 * keeps only the points that GSurface.mbf accepts.
 */
using System.Linq;
using System;
using System.Collections.Generic;
using devDept.Geometry;
using devDept.Geometry.Entities;

internal sealed class IntersectionTracer
{
    public IntersectionTracer()
    {
    }

    public Point3D[] FindIntersections(GCurve curve, GSurface surface, double tol, double iTol)
    {
        return FindIntersections(curve, surface, null, tol, iTol);
    }
    
    internal Point3D[] FindIntersections(GCurve curve, GSurface surface, Plane projectionPlane, double tol, double iTol)
    {
        // The argument order is swapped here. iTol becomes the distance tolerance for box overlap
        // and solving, and tol becomes the tolerance handed to patch splitting.
        var tmp = FindIntersections(curve, surface, projectionPlane, iTol, null, null, tol);

        List<Point3D> pp = new List<Point3D>();
        foreach (var p in tmp)
        {
            // Rebuilds each point as an InitialPoint with its u, v, s and t, and keeps it only
            // when mbf accepts it against the diagonal of surface.mes(). The casts assume every
            // element is an InterPoint.
            if (GSurface.mbf(new InitialPoint(p.X, p.Y, p.Z, ((InterPoint)p).u, ((InterPoint)p).v, ((InterPoint)p).s, ((InterPoint)p).t), surface, surface.mes().Diagonal, false))
            {
                pp.Add(p);
            }
        }
        return pp.ToArray();
    }

    /// <summary>
    /// Adds point unless an entry lies within Utility.TOL3 * tol in space and also matches its u, s
    /// and t under Utility.AreEqual with the domain length times 1000. v is not compared; the
    /// solvers here always leave it 0. The return value decides whether the caller runs the
    /// boundary check.
    /// </summary>
    private static bool AddIfNotDuplicate(Point3D point, List<Point3D> interList, double tol, GCurve curve, GSurface surface)
    {
        if (interList.Count == 0)
        {
            interList.Add(point);
            return true;
        }

        var duplicateFound = 0;
        foreach (InterPoint p in interList)
        {
            if ((Point3D.Distance(p, point) / tol < Utility.TOL3) &&
                Utility.AreEqual(p.u, ((InterPoint)point).u, curve.Domain.Length * 1000d) &&
                Utility.AreEqual(p.s, ((InterPoint)point).s, surface.DomainU.Length * 1000d) &&
                Utility.AreEqual(p.t, ((InterPoint)point).t, surface.DomainV.Length * 1000d))
            {
                duplicateFound += 1;
            }
        }

        if (duplicateFound == 0)
        {
            interList.Add(point);
            return true;
        }

        return false;
    }

    public Point3D[] FindIntersections(GCurve curve, GSurface surface, double tol, GTrimCurve trim, GSurface parametricSurface, double parametricTol)
    {
        return FindIntersections(curve, surface, null, tol, trim, parametricSurface, parametricTol);
    }

    internal Point3D[] FindIntersections(GCurve curve, GSurface surface, Plane projectionPlane, double tol, GTrimCurve trim, GSurface parametricSurface, double parametricTol)
    {
        // Avoid wrong intersection if a curve is totally on the supporting plane (for extruded and revolute surfaces).
        if (projectionPlane != null)
        {
            if (curve.IsInPlane(projectionPlane, tol * Utility.AngularTolerance))
                return new Point3D[] { };
        }

        // False means no curve patch box overlaps a surface patch box, so nothing is solved.
        if (SubdivideCandidates(curve, surface, tol, parametricTol, out var curveList, out var boundingSurfaceList) == false)
            return new Point3D[] { };

        var interList = new List<Point3D>();
        // Curve-Surface sub-divison.
        foreach (var bsurf in boundingSurfaceList)
        {
            foreach (var bcurve in curveList)
            {
                // Rechecks this exact pair using the lev boxes, because subdivision kept each
                // patch if it overlapped any partner. size is not used.
                bcurve.lev(out Point3D curveMin, out Point3D curveMax, out Size3D size);
                bsurf.lev(out Point3D surfaceMin, out Point3D surfaceMax, out size);
                if (Utility.DoOverlapOrTouch(curveMin, curveMax, surfaceMin, surfaceMax, tol))
                {
                    // On success the line special case fills pPointCrv. Otherwise DescentSolve
                    // starts from this patch's midpoints but iterates on the whole curve and
                    // surface, which is why the tests below use the full domains.
                    if (!TryLineSpecialCase(surface, tol, bcurve, out var pPointCrv))
                        if (!DescentSolve(curve, surface, bcurve.Domain.Mid, bsurf.DomainU.Mid, bsurf.DomainV.Mid, tol, out pPointCrv))
                            continue;

                    // Tags the point with the trim curve, and with lvo() of parametricSurface when
                    // that is non-null, otherwise with parametricSurface itself.
                    pPointCrv.mio = trim;
                    if (parametricSurface != null && parametricSurface.lvo() != null)
                        pPointCrv.startPointCurveOwner = parametricSurface.lvo();
                    else if (parametricSurface != null)
                        pPointCrv.startPointCurveOwner = parametricSurface;
                    // `!(x > low) == false` reads as x > low and fails for NaN. Each nested test
                    // accepts a parameter inside its domain, or equal to the bound by
                    // Utility.AreEqual with the domain length times 10: u on the curve first, then
                    // s and t on the surface.
                    if (!(pPointCrv.u > curve.Domain.Low) == false || Utility.AreEqual(pPointCrv.u, curve.Domain.Low, curve.Domain.Length * 10d))
                    {
                        if (!(pPointCrv.u <= curve.Domain.High) == false || Utility.AreEqual(pPointCrv.u, curve.Domain.High, curve.Domain.Length * 10d))
                        {
                            if (!(pPointCrv.s >= surface.DomainU.Low) == false || Utility.AreEqual(pPointCrv.s, surface.DomainU.Low, surface.DomainU.Length * 10d))
                            {
                                if (!(pPointCrv.s <= surface.DomainU.High) == false || Utility.AreEqual(pPointCrv.s, surface.DomainU.High, surface.DomainU.Length * 10d))
                                {
                                    if (!(pPointCrv.t >= surface.DomainV.Low) == false || Utility.AreEqual(pPointCrv.t, surface.DomainV.Low, surface.DomainV.Length * 10d))
                                    {
                                        if (!(pPointCrv.t <= surface.DomainV.High) == false || Utility.AreEqual(pPointCrv.t, surface.DomainV.High, surface.DomainV.Length * 10d))
                                        {
                                            if (AddIfNotDuplicate(pPointCrv, interList, tol, curve, surface))
                                            {
                                                // Runs only for newly added points. A tangent-normal
                                                // dot product strictly between 0.0001 and 0.14
                                                // triggers extra solves from the patch corners.
                                                var tgVector = bcurve.TangentAt(pPointCrv.u);
                                                var normalVector = bsurf.Normal(pPointCrv.s, pPointCrv.t);
                                                var perpendicularity = Math.Abs(tgVector * normalVector);
                                                if (perpendicularity < 0.14 && perpendicularity > 0.0001)
                                                {
                                                    // Set this critical derivative as the last step for descent method.
                                                    CheckBoundaryStarts(bcurve, bsurf, interList, trim, parametricSurface, tol);
                                                }
                                            }
                                        }

                                    }

                                }

                            }

                        }

                    }

                }
            }
        }

        return interList.ToArray();
    }

    /// <summary>
    /// Handles a patch that Utility.IsLine reports as a line, using the segment through its first
    /// two control points. Returning false sends the caller to DescentSolve. On success only the
    /// position, u, s and t are set, so v stays 0.
    /// </summary>
    private static bool TryLineSpecialCase(GSurface surface, double tol, CurvePatch curve, out InitialPoint pPointCrv)
    {
        pPointCrv = new InitialPoint(0d, 0d, 0d, 0d, 0d, 0d, 0d);
        if (Utility.IsLine(curve) == false)
            return false;

        var tmpSegment = new Segment3D((Point3D)curve.ControlPoints2[0], (Point3D)curve.ControlPoints2[1]);
        // The projections below use a tolerance 1e-05 times tol.
        var projectionTol = tol * 1e-05;

        // Special case: Generatrix line with directrix arc-ellipse/circle 
        if (surface is GTabulatedSurface extrusion)
        {
            // Accepts a circle, or an ellipse flagged IsCircle, whose RadiusX is then used. Any
            // other tabulated surface falls through to the final false, because a tabulated
            // surface cannot pass the cylinder test.
            if (extrusion.Directrix is GCircle || extrusion.Directrix is GEllipse { IsCircle: true })
            {
                var generatrix = (Vector3D)extrusion.Generatrix.Clone();
                generatrix.Normalize();
                var shape = (GPlanarEntity)extrusion.Directrix;
                var circle = extrusion.Directrix as GCircle;
                var ellipse = extrusion.Directrix as GEllipse;
                var radius = circle != null ? circle.Radius : ellipse.RadiusX;
                // The test is used only when the directrix plane normal is parallel to the
                // normalised generatrix. The second segment runs from the directrix plane origin
                // along the generatrix.
                if (Vector3D.AreParallel(shape.Plane.AxisZ, generatrix))
                {
                    var tmpSegment2 = new Segment3D(shape.Plane.Origin, shape.Plane.Origin + extrusion.Generatrix);
                    // Accepts the points when their distance differs from the radius by less than
                    // Utility.AngularTolerance. p1 becomes the point, and projecting it gives s, t
                    // and u.
                    if (Segment3D.Intersection(tmpSegment, tmpSegment2, true, out Point3D p1, out Point3D p2) && Math.Abs(p1.DistanceTo(p2) - radius) < Utility.AngularTolerance)
                    {
                        // OK, we found it
                        pPointCrv.X = p1.X;
                        pPointCrv.Y = p1.Y;
                        pPointCrv.Z = p1.Z;
                        extrusion.Project(p1, projectionTol, true, out pPointCrv.s, out pPointCrv.t);
                        curve.Project(p1, projectionTol, true, out pPointCrv.u);
                        return true;
                    }
                }

                return false;
            }
        }

        // Special case: Generatrix line with directrix circle 
        if (surface is GCylindricalSurface cylinder)
        {
            // Same test against a segment from cylinder.Center along cylinder.Axis, using
            // cylinder.Radius.
            var tmpSegment2 = new Segment3D(cylinder.Center, cylinder.Center + cylinder.Axis);
            if (Segment3D.Intersection(tmpSegment, tmpSegment2, true, out
                    Point3D p1, out Point3D p2))
            {
                if (Math.Abs(p1.DistanceTo(p2) - cylinder.Radius) < Utility.AngularTolerance)
                {
                    // OK, we found it
                    pPointCrv.X = p1.X;
                    pPointCrv.Y = p1.Y;
                    pPointCrv.Z = p1.Z;
                    cylinder.Project(p1, projectionTol, true, out pPointCrv.s, out pPointCrv.t);
                    curve.Project(p1, projectionTol, true, out pPointCrv.u);
                    return true;
                }
            }
        }

        return false;
    }

    /// <summary>
    /// Runs DescentSolve from the low corner, with all three parameters at their lower bounds, and
    /// from the high corner of this patch pair. Accepted points are added through
    /// Utility.AddDistinctPoint instead of AddIfNotDuplicate.
    /// </summary>
    private static void CheckBoundaryStarts(GCurve curve, GSurface surface, List<Point3D> interList, GTrimCurve trim, GSurface parametricSurface, double tol)
    {
        // Check if starting point for the descent method is on the start/end boundaries of the curve/surface.

        if (DescentSolve(curve, surface, curve.Domain.Low, surface.DomainU.Low, surface.DomainV.Low,
            tol,
            out var pPointCrv1))
        {
            pPointCrv1.mio = trim;
            if (parametricSurface != null && parametricSurface.lvo() != null)
                pPointCrv1.startPointCurveOwner = parametricSurface.lvo();
            else if (parametricSurface != null)
                pPointCrv1.startPointCurveOwner = parametricSurface;
            // Same bound tests as in FindIntersections, but against the patch domains rather than
            // the whole curve and surface.
            if (!(pPointCrv1.u > curve.Domain.Low) == false || Utility.AreEqual(pPointCrv1.u, curve.Domain.Low, curve.Domain.Length * 10d))
            {
                if (!(pPointCrv1.u <= curve.Domain.High) == false || Utility.AreEqual(pPointCrv1.u, curve.Domain.High, curve.Domain.Length * 10d))
                {
                    if (!(pPointCrv1.s >= surface.DomainU.Low) == false || Utility.AreEqual(pPointCrv1.s, surface.DomainU.Low, surface.DomainU.Length * 10d))
                    {
                        if (!(pPointCrv1.s <= surface.DomainU.High) == false || Utility.AreEqual(pPointCrv1.s, surface.DomainU.High, surface.DomainU.Length * 10d))
                        {
                            if (!(pPointCrv1.t >= surface.DomainV.Low) == false || Utility.AreEqual(pPointCrv1.t, surface.DomainV.Low, surface.DomainV.Length * 10d))
                            {
                                if (!(pPointCrv1.t <= surface.DomainV.High) == false || Utility.AreEqual(pPointCrv1.t, surface.DomainV.High, surface.DomainV.Length * 10d))
                                {
                                    Utility.AddDistinctPoint(pPointCrv1, interList, tol, false);
                                }
                            }

                        }

                    }

                }

            }

        }

        if (DescentSolve(curve, surface, curve.Domain.High, surface.DomainU.High, surface.DomainV.High,
            tol,
            out var pPointCrv2))
        {
            pPointCrv2.mio = trim;
            if (parametricSurface != null && parametricSurface.lvo() != null)
                pPointCrv2.startPointCurveOwner = parametricSurface.lvo();
            else if (parametricSurface != null)
                pPointCrv2.startPointCurveOwner = parametricSurface;
            if (!(pPointCrv2.u > curve.Domain.Low) == false || Utility.AreEqual(pPointCrv2.u, curve.Domain.Low, curve.Domain.Length * 10d))
            {
                if (!(pPointCrv2.u <= curve.Domain.High) == false || Utility.AreEqual(pPointCrv2.u, curve.Domain.High, curve.Domain.Length * 10d))
                {
                    if (!(pPointCrv2.s >= surface.DomainU.Low) == false || Utility.AreEqual(pPointCrv2.s, surface.DomainU.Low, surface.DomainU.Length * 10d))
                    {
                        if (!(pPointCrv2.s <= surface.DomainU.High) == false || Utility.AreEqual(pPointCrv2.s, surface.DomainU.High, surface.DomainU.Length * 10d))
                        {
                            if (!(pPointCrv2.t >= surface.DomainV.Low) == false || Utility.AreEqual(pPointCrv2.t, surface.DomainV.Low, surface.DomainV.Length * 10d))
                            {
                                if (!(pPointCrv2.t <= surface.DomainV.High) == false || Utility.AreEqual(pPointCrv2.t, surface.DomainV.High, surface.DomainV.Length * 10d))
                                {
                                    Utility.AddDistinctPoint(pPointCrv2, interList, tol, false);
                                }
                            }

                        }

                    }

                }

            }

        }
    }

    /// <summary>
    /// Starts from the whole curve snapshot and the patch from jkg, then marks and splits until a
    /// pass splits nothing. Returns false when either list ends empty. Otherwise each patch left in
    /// one list overlaps at least one patch of the other.
    /// </summary>
    private static bool SubdivideCandidates(GCurve curve, GSurface parametricSurface, double tol, double parametricTol, out LinkedList<CurvePatch> outCurveList, out LinkedList<SurfacePatch> outBoundingSurfaceList)
    {
        outCurveList = new LinkedList<CurvePatch>();
        outCurveList.AddLast(curve.ToCurveStateSnapshot());
        outBoundingSurfaceList = new LinkedList<SurfacePatch>();
        outBoundingSurfaceList.AddLast(parametricSurface.jkg());

        var splitPoints = new List<Point3D>();
        bool surfacesDivided;
        bool curvesDivided;
        LinkedListNode<SurfacePatch> bbSurfInList;
        LinkedListNode<CurvePatch> bbCurveInList;

        // Marks both patches of every pair whose control boxes overlap or touch within tol: jjm
        // for surface patches, ewc for curve patches.
        do
        {
            // Check intersection between bounding boxes of the curve and the surface.
            foreach (var bBSurf in outBoundingSurfaceList)
            {
                bBSurf.ControlBoundingBox(out Point3D surfaceMin, out Point3D surfaceMax);
                foreach (var bBCurve in outCurveList)
                {
                    bBCurve.ControlBoundingBox(out Point3D curveMin, out Point3D curveMax);
                    if (Utility.DoOverlapOrTouch(surfaceMin, surfaceMax, curveMin, curveMax, tol))
                    {
                        bBSurf.jjm = true;
                        bBCurve.ewc = true;
                    }
                }
            }

            // Curve-Surface sub-division subroutine.
            surfacesDivided = false;
            // A marked patch is replaced by the two halves from jkc, or carried over when jkc does
            // not split it. An unmarked patch is removed from the current list in place. Marks are
            // not cleared inside this loop, so a carried-over patch keeps its mark in later
            // passes.
            var newBoundingSurfaceList = new LinkedList<SurfacePatch>();
            bbSurfInList = outBoundingSurfaceList.First;
            do
            {
                var bBSurf = bbSurfInList.Value;
                if (bBSurf.jjm)
                {
                    if (bBSurf.jkc(parametricTol, 0.0, splitPoints, out SurfacePatch newSurfBBox1, out SurfacePatch newSurfBBox2))
                    {
                        newBoundingSurfaceList.AddLast(newSurfBBox1);
                        newBoundingSurfaceList.AddLast(newSurfBBox2);
                        surfacesDivided = true;
                    }
                    else
                    {
                        newBoundingSurfaceList.AddLast(bBSurf);
                    }
                    bbSurfInList = bbSurfInList.Next;
                }
                else
                {
                    var temp = bbSurfInList.Next;
                    outBoundingSurfaceList.Remove(bbSurfInList);
                    bbSurfInList = temp;
                }
            }
            while (bbSurfInList != null);
            // The rebuilt list replaces the current one only when something split. Otherwise the
            // pruned current list already holds the same marked patches.
            if (surfacesDivided)
                outBoundingSurfaceList = new LinkedList<SurfacePatch>(newBoundingSurfaceList);

            // Same step for curve patches, using ewi and ewc.
            curvesDivided = false;
            var newCurvesList = new LinkedList<CurvePatch>();
            bbCurveInList = outCurveList.First;
            do
            {
                var bBCurve = bbCurveInList.Value;
                if (bBCurve.ewc)
                {
                    if (bBCurve.ewi(parametricTol, out CurvePatch newBBox1, out CurvePatch newBBox2))
                    {
                        newCurvesList.AddLast(newBBox1);
                        newCurvesList.AddLast(newBBox2);
                        curvesDivided = true;
                    }
                    else
                    {
                        newCurvesList.AddLast(bBCurve);
                    }
                    bbCurveInList = bbCurveInList.Next;
                }
                else
                {
                    var temp = bbCurveInList.Next;
                    outCurveList.Remove(bbCurveInList);
                    bbCurveInList = temp;
                }
            }
            while (bbCurveInList != null);
            if (curvesDivided)
                outCurveList = new LinkedList<CurvePatch>(newCurvesList);
        }
        while (curvesDivided || surfacesDivided);

        // Turns off the flags.
        foreach (var subdiv in outCurveList)
        {
            subdiv.ewc = false;
        }
        foreach (var subdivSurf in outBoundingSurfaceList)
        {
            subdivSurf.jjm = false;
        }

        // Turns off true flags of surfaces or curves whether they don't intersect or a wrong intersection is detected.
        foreach (var surfacesDetected in outBoundingSurfaceList)
        {
            surfacesDetected.ControlBoundingBox(out Point3D surfaceMin, out Point3D surfaceMax);
            foreach (var curvesDetected in outCurveList)
            {
                curvesDetected.ControlBoundingBox(out Point3D curveMin, out Point3D curveMax);
                if (Utility.DoOverlapOrTouch(surfaceMin, surfaceMax, curveMin, curveMax, tol))
                {
                    surfacesDetected.jjm = true;
                    curvesDetected.ewc = true;
                    // lez receives the overlapping boxes once for each overlapping partner.
                    surfacesDetected.lez(surfaceMin, surfaceMax);
                    curvesDetected.lez(curveMin, curveMax);
                }
            }
        }

        // Check whether the surface or the curve itself intersects at least one curve.
        if (outBoundingSurfaceList.Count == 0 || outCurveList.Count == 0)
            return false;

        // Delete false intersections determined in the former process.  
        bbSurfInList = outBoundingSurfaceList.First;
        // These loops read First.Value before any test, so they rely on the count check having
        // left both lists non-empty.
        do
        {
            var bBSurf = bbSurfInList.Value;
            if (bBSurf.jjm == false)
            {
                var temp = bbSurfInList.Next;
                outBoundingSurfaceList.Remove(bbSurfInList);
                bbSurfInList = temp;
            }
            else
            {
                bbSurfInList = bbSurfInList.Next;
            }
        }
        while (bbSurfInList != null);
        bbCurveInList = outCurveList.First;
        do
        {
            var bBCurve = bbCurveInList.Value;
            if (bBCurve.ewc == false)
            {
                var temp = bbCurveInList.Next;
                outCurveList.Remove(bbCurveInList);
                bbCurveInList = temp;
            }
            else
            {
                bbCurveInList = bbCurveInList.Next;
            }
        }
        while (bbCurveInList != null);

        return true;
    }

    /// <summary>
    /// Newton iteration for curve(u) = surface(s, t) from (p1, p2, p3), running at most 32 steps.
    /// It succeeds when Utility.PointCoincidence reports coincidence within tol. The result carries
    /// the surface point, the parameters evaluated in that step, v = 0 and the curve tangent.
    /// </summary>
    private static bool DescentSolve(GCurve curve, GSurface surface,
        double p1, double p2, double p3, double tol, out InitialPoint pInterPoint)
    {
        var prevU = p1;
        var prevS = p2;
        var prevT = p3;
        var cidx = 0;
        var sidx = 0;
        var tidx = 0;

        // The descent method.
        var du = curve.Domain.Low;
        var ds = surface.DomainU.Low;
        var dt = surface.DomainV.Low;
        var oU = curve.Domain.High;
        var oS = surface.DomainU.High;
        var oT = surface.DomainV.High;

        pInterPoint = new InitialPoint(0d, 0d, 0d, 0d, 0d, 0d, 0d);
        var cycles = 0;
        // aux holds the previous step's distance, so condition stays true while the distance
        // shrinks. MaxValue makes it true on the first step.
        var aux = double.MaxValue;
        while (cycles < 32)
        {
            // Evaluate curve and surface at given parameters.
            var constPt1 = curve.Evaluate(p1, 1);
            var constPts1 = surface.Evaluate(p2, p3, 1);
            var pointC1 = constPt1[0];
            var tanVector = constPt1[1];
            var pointPS1 = constPts1[0, 0];
            var spVector = constPts1[1, 0];
            var spVector1 = constPts1[0, 1];

            var dd = Utility.PointCoincidence(pointPS1, pointC1, tol, out var pointCS1, out var mag);
            var condition = mag < aux;

            if (dd)
            {
                pInterPoint = new InitialPoint(pointPS1.X, pointPS1.Y, pointPS1.Z, p1, 0d, p2, p3);
                pInterPoint.curveTx = tanVector.X;
                pInterPoint.curveTy = tanVector.Y;
                pInterPoint.curveTz = tanVector.Z;
                return true;
            }

            // Determine the new parameters (descent algorithm).
            var normalVector = Vector3D.Cross(spVector, spVector1);
            var denom = tanVector * normalVector;
            var u = p1 - (spVector * Vector3D.Cross(spVector1, pointCS1) / denom);
            var s = p2 + (spVector1 * Vector3D.Cross(tanVector, pointCS1) / denom);
            var t = p3 + (tanVector * Vector3D.Cross(spVector, pointCS1) / denom);

            // Check if algorithm is diverging.
            var normInc1 = ((u - p1) * tanVector).Length;
            var normInc2 = ((s - p2) * spVector + (t - p3) * spVector1).Length;
            var c1 = Utility.ParametersDontChangeSignificantly(normInc1, tol);
            var c2 = Utility.ParametersDontChangeSignificantly(normInc2, tol);
            if (c1 && c2)
                return false;

            // u is stuck at low or high boundary, and we are still far the target.
            if (curve.IsClosed)
            {
                if (u < du)
                    u = oU - (du - u);
                else if (u > oU)
                    u = du + (u - oU);
            }
            else
            {
                if (u < du)
                    u = du;
                else if (u > oU)
                    u = oU;
            }

            // From the fourth step on, a u stuck at a bound while the distance did not shrink
            // jumps to the next GNurbsBase.lkz entry, mapped into the domain by ParameterAt. prevU
            // lags one update behind, so u is compared with the value from two steps back.
            if (cycles > 2 && u == prevU && (u == du || u == oU))
                if (condition == false)
                    u = curve.Domain.ParameterAt(GNurbsBase.lkz[cidx++]);

            prevU = p1;
            p1 = u;

            if (surface.IsClosedU)
            {
                if (s < ds)
                    s = oS - (ds - s);
                else if (s > oS)
                    s = ds + (s - oS);
            }
            else
            {
                if (s < ds)
                    s = ds;
                else if (s > oS)
                    s = oS;
            }

            if (surface.IsClosedV)
            {
                if (t < dt)
                    t = oT - (dt - t);
                else if (t > oT)
                    t = dt + (t - oT);
            }
            else
            {
                if (t < dt)
                    t = dt;
                else if (t > oT)
                    t = oT;
            }

            // Same restart for s and t, taken only when both repeat. Each has its own index into
            // GNurbsBase.lkz.
            if (cycles > 2 && s == prevS && t == prevT && condition == false)
            {
                if (s == ds || s == oS)
                    s = surface.DomainU.ParameterAt(GNurbsBase.lkz[sidx++]);

                if (t == dt || t == oT)
                    t = surface.DomainV.ParameterAt(GNurbsBase.lkz[tidx++]);
            }

            // Commits the step; aux keeps this step's distance for the next comparison.
            prevS = p2;
            p2 = s;
            prevT = p3;
            p3 = t;
            aux = mag;
            cycles += 1;
        }

        return false;
    }
}
