/*
 * Recognizes when a NURBS curve is exactly a line, a circular arc or a full circle, bounds the
 * curve with an axis-aligned box, and evaluates points and derivatives. Arc recognition has two
 * routes. TryGetCircleFromWeights matches fixed degree-2 control layouts by their weight patterns.
 * TryGetCircleFromControlPolygon derives the sweep from the middle weight and the frame from the
 * first three control points, then hands them to BuildArcOrCircle. ComputeTightBoundingBox starts
 * from the junctions of the decomposed pieces and widens the box only where inner control points
 * stick out, using closed-form quadratic or cubic roots or a numeric per-axis search. Evaluation
 * switches between homogeneous and plain sums on IsDirty.
 */
namespace devDept.Geometry.Entities
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// A NURBS curve in 3D space.
    /// </summary>
    public partial class GCurve : GNurbsBase, IGCurve, ICloneable
    {
        #region Methods

        /// <summary>
        /// Called when the curve is flat, tries to get the arc associated to it
        /// </summary>
        /// <param name="tol"></param>
        /// <param name="a"></param>
        /// <returns></returns>
        private bool TryGetCircleFromWeights(double tol, out GCircle a)
        {
            // Every false return leaves a null. When a constructor throws, the assignment never
            // completes, so a is still null.
            a = null;

            // The method only proceeds when lkw is 2, there are at least three control points, and
            // IsPlanar accepts them within tol. All other curves fall through to the final false.
            if (lkw == 2 && ControlPoints2.Length > 2 && IsPlanar(tol, out Plane pln))
            {
                // The first three control points, taken through Euclid, are enough for every
                // layout below. The 5-, 7- and 9-point cases read further indices themselves.
                Point3D p0 = ControlPoints2[0].Euclid;
                Point3D p1 = ControlPoints2[1].Euclid;
                Point3D p2 = ControlPoints2[2].Euclid;

                // Only the counts 3, 5, 7 and 9 are matched. Any other count, or a weight or
                // length test that fails, ends with break and then false.
                switch (ControlPoints2.Length)
                {
                    case 3:
                        {
                            // A quarter arc of degree 2 has 3 control points

                            if (HasRightAngleWeights())
                            {
                                // Both legs meeting at the corner point p1 must have the same
                                // length within tol. Example quarter of a unit circle: p0=(1,0,0),
                                // p1=(1,1,0), p2=(0,1,0) gives two legs of length 1.
                                if (Math.Abs((new Vector3D(p0, p1)).Length - (new Vector3D(p2, p1)).Length) < tol)
                                {
                                    // The centre is the corner p0 moved by the vector from p1 to
                                    // p2. With the example this is (1,0,0)+(-1,0,0)=(0,0,0).
                                    Point3D c = p0 + new Vector3D(p1, p2);
                                    // The radius equals the leg length, because the tangent legs
                                    // of a quarter arc are as long as the radius. In the example
                                    // it is 1.
                                    double r = (new Vector3D(p0, p1)).Length;

                                    Vector3D v = new Vector3D(p0, p1);
                                    Vector3D yAx = new Vector3D(p2, p1);
                                    // The frame is centred on c, with its axes parallel to the two
                                    // legs. Because the arc is then given at the plane origin,
                                    // with Point2D.Origin as its centre, the sweep from 0 to π/2
                                    // is measured in this frame.
                                    Plane plane = new Plane(c, yAx, v);

                                    // Any exception from building the GArc, for example from a
                                    // degenerate plane, is turned into a plain false instead of
                                    // being rethrown.
                                    try
                                    {
                                        a = new GArc(plane, Point2D.Origin, r, 0.0, Math.PI / 2);
                                        return true;
                                    }
                                    catch (Exception)
                                    {
                                        return false;
                                    }
                                }
                            }
                        }
                        break;
                    case 5:
                        {
                            // A half arc of degree 2 has 5 control points

                            if (HasRightAngleWeights())
                            {
                                Point3D p3 = ControlPoints2[3].Euclid;

                                Vector3D v1 = new Vector3D(p0, p1);
                                Vector3D v2 = new Vector3D(p1, p3);

                                // For a half circle the chord from p1 to p3 spans the diameter, so
                                // it must be twice the first leg. Unit semicircle: p0=(1,0),
                                // p1=(1,1), p3=(-1,1) gives |p0p1|=1 and |p1p3|=2.
                                if (Math.Abs(2 * v1.Length - v2.Length) < tol)
                                {
                                    // The centre is found the same way as in the quarter case.
                                    // With the semicircle example, (1,0)+(-1,0) gives the origin,
                                    // and the radius is |p0p1|=1.
                                    Point3D c = p0 + new Vector3D(p1, p2);
                                    double r = (new Vector3D(p0, p1)).Length;

                                    Vector3D yAx = new Vector3D(p3, p1);
                                    Vector3D xAx = new Vector3D(p0, p1);
                                    // The axes follow the p3→p1 chord and the p0→p1 leg, and the
                                    // sweep is π, from 0 to half a turn in this frame.
                                    Plane plane = new Plane(c, yAx, xAx);
                                    try
                                    {
                                        a = new GArc(plane, Point2D.Origin, r, 0.0, Math.PI);
                                        return true;
                                    }
                                    catch (Exception)
                                    {
                                        return false;
                                    }
                                }
                            }
                        }
                        break;
                    case 9:
                        {
                            // A circle of degree 2 has 9 control points

                            if (HasRightAngleWeights())
                            {
                                Point3D p3 = ControlPoints2[3].Euclid;
                                Point3D p5 = ControlPoints2[5].Euclid;
                                Vector3D v1 = new Vector3D(p1, p3);
                                Vector3D v2 = new Vector3D(p3, p5);

                                // The nine-point square layout has equal sides between corner
                                // points p1, p3 and p5. Unit circle: p1=(1,1), p3=(-1,1),
                                // p5=(-1,-1) give two sides of length 2.
                                if (Math.Abs(v1.Length - v2.Length) < tol)
                                {
                                    Segment3D seg3d = new Segment3D(p1, p5);

                                    // Corners p1 and p5 are diagonally opposite, so their midpoint
                                    // is the centre. With the example, (1,1) and (-1,-1) give
                                    // (0,0).
                                    Point3D c = seg3d.MidPoint;
                                    Point3D p7 = ControlPoints2[7].Euclid;
                                    // The plane passes through three corners of the square, p5, p7
                                    // and p3, so it holds the whole control polygon.
                                    Plane pl = new Plane(p5, p7, p3);
                                    // The radius is measured to p0, which lies on the circle,
                                    // unlike the corners. With the example it is |(1,0)|=1.
                                    double r = (new Vector3D(c, p0)).Length;

                                    try
                                    {
                                        a = new GCircle(pl, c, r);
                                        return true;
                                    }
                                    catch (Exception)
                                    {
                                        return false;
                                    }
                                }
                            }
                        }
                        break;
                    case 7:
                        {
                            // This case is entered only for weights alternating between 1 and 0.5,
                            // checked by HasTriangularWeights. The right-angle weights used by the
                            // other cases do not enter it.
                            if (HasTriangularWeights())
                            {
                                // A circle of degree 2 with 7 control points

                                Point3D p3 = ControlPoints2[3].Euclid;

                                Segment3D seg = new Segment3D(p1, p3);

                                // l is the length of one triangle side, from vertex p1 to vertex
                                // p3. The even-indexed points lie at side midpoints, where the
                                // circle touches the triangle.
                                double l = seg.Length;

                                // r is the inradius of an equilateral triangle, l·√3/6, and d is
                                // its height, l·√3/2. For l=6 this gives r≈1.732 and d≈5.196.
                                double r = l * Math.Sqrt(3) / 6;
                                double d = l * Math.Sqrt(3) / 2;

                                // Vertex p3 and the midpoint p0 of the opposite side lie along a
                                // height of the triangle, so the plane through p3, p0 and p1
                                // contains that height line.
                                Plane pl = new Plane(p3, p0, p1);

                                // The centre lies d−r from the vertex along the height, which is
                                // the circumradius 2r. For l=6 that is about 3.464.
                                Point3D c = pl.PointAt(d - r, 0.0);

                                try
                                {
                                    a = new GCircle(pl, c, r);
                                    return true;
                                }
                                catch (Exception)
                                {
                                    return false;
                                }
                            }
                        }
                        break;
                }
            }

            // This false covers a non-planar curve, an lkw other than 2, fewer than three control
            // points, and an unmatched count or test.
            return false;
        }

        /// <summary>
        /// Returns true if that curve is an arc
        /// </summary>
        /// <returns></returns>
        private bool HasRightAngleWeights()
        {
            // An arc of degree 2 has weights such that:
            // max(weights)=1.0
            // min(weights)=cos(PI/4)=0.707

            for (int i = 0; i < ldk(); i++)
            {
                // Even indices must carry weight 1 and odd indices √2/2, each within
                // Utility.RelativeTolerance. One mismatch rejects the curve. The loop runs ldk()
                // times, so when ldk() is 0 the result is true.
                if (i % 2 == 0)
                {
                    //pw[i].wht == 1.0
                    if (Math.Abs(ControlPoints2[i].W - 1.0) > Utility.RelativeTolerance)
                        return false;
                }
                else
                {
                    //pw[i].wht == sqrt2/2.0
                    if (Math.Abs(ControlPoints2[i].W - 0.7071067811865476) > Utility.RelativeTolerance)
                        return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Returns true if that curve is a circle
        /// </summary>
        /// <returns></returns>
        private bool HasTriangularWeights()
        {

            // This check has the same structure as HasRightAngleWeights, but odd indices must be
            // 0.5, the middle weight of the 120° spans in the seven-point circle.
            for (int i = 0; i < ldk(); i++)
            {
                if (i % 2 == 0)
                {
                    //pw[i].wht == 1.0
                    if (Math.Abs(ControlPoints2[i].W - 1.0) > Utility.RelativeTolerance)
                        return false;
                }
                else
                {
                    //pw[i].wht == 0.50
                    if (Math.Abs(ControlPoints2[i].W - 0.5) > Utility.RelativeTolerance)
                        return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Returns true if that curve cotains a circular arc
        /// </summary>
        /// <param name="tol"></param>
        /// <param name="a"></param>
        /// <returns></returns>
        private bool TryGetCircleFromControlPolygon(double tol, out GCircle a)
        {
            // The result is null unless BuildArcOrCircle sets it. On the nine-point closed path it
            // can set a and still return false.
            a = null;

            bool degree2 = Degree == 2;

            int cp = ControlPoints.Length;
            // Only odd counts from 3 to 9 qualify. Each pair of legs after the first control point
            // adds one circular span, so these counts mean one to four spans.
            bool cpNumber = (cp == 3 || cp == 5 || cp == 7 || cp == 9);

            // The checks run from cheap to costly: degree and count, then the weight pattern, then
            // planarity, then the sweep and frame geometry. The first failing check returns false.
            if (degree2 && cpNumber && HasAlternatingWeights())
            {
                if (IsPlanar(tol, out Plane plane))
                {
                    if (ComputeSweepAngle(out double angle))
                    {
                        if (ComputeCircleFrame(out Plane localPlane, out Point3D localCenter, out double localRadius))
                        {
                            // IsInPlane checks the control points against the circle's own frame,
                            // not only the plane from IsPlanar. A polygon whose first three points
                            // define a different plane from the rest is rejected here.
                            if (!IsInPlane(localPlane, Utility.TOL3))
                                return false;

                            // The sweep found per span and the centre frame from the first span
                            // are combined here. BuildArcOrCircle decides between a full circle
                            // and an arc.
                            return BuildArcOrCircle(cp, angle, localPlane, localCenter, localRadius, out a);
                        }
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Calculates a special plane if necessary
        /// </summary>
        /// <param name="pln"></param>
        /// <param name="cen"></param>
        /// <param name="rad"></param>
        /// <returns></returns>
        private bool ComputeCircleFrame(out Plane pln, out Point3D cen, out double rad)
        {
            Point3D p0 = ControlPoints[0].Euclid;
            Point3D p1 = ControlPoints[1].Euclid;
            Point3D p2 = ControlPoints[2].Euclid;

            Vector3D v1 = new Vector3D(p0, p1);
            Vector3D v2 = new Vector3D(p1, p2);

            // v3 is normal to the plane of the first two legs. If p0, p1 and p2 are collinear it
            // is zero, both perpendiculars vanish, and the intersection below cannot give a
            // centre.
            Vector3D v3 = Vector3D.Cross(v1, v2);

            Vector3D v1_ort = Vector3D.Cross(v1, v3);
            Vector3D v2_ort = Vector3D.Cross(v2, v3);

            // On a circle each leg is tangent at its endpoint. The radius line at p0 is therefore
            // perpendicular to the first leg, and the one at p2 is perpendicular to the second
            // leg. Their crossing is the centre.
            Segment3D seg1 = new Segment3D(p0, p0 + v1_ort);
            Segment3D seg2 = new Segment3D(p2, p2 + v2_ort);

            // Segment3D.Intersection writes the meeting point into cen. Its second output point is
            // discarded.
            if (Segment3D.Intersection(seg1, seg2, true, out cen, out Point3D _))
            {
                // With the quarter-arc polygon p0=(1,0,0), p1=(1,1,0), p2=(0,1,0), the two radius
                // lines meet at the origin and rad is 1.
                rad = cen.DistanceTo(p0);

                Vector3D x1 = new Vector3D(cen, p0);
                Vector3D x2 = new Vector3D(cen, p1);

                // x1 must be a unit vector before the next step. Otherwise subtracting Dot(x1,
                // x2)·x1 would not remove all of the x1 component.
                x1.Normalize();

                // Gram–Schmidt keeps x2 in the plane but perpendicular to x1, on the side of p1.
                // The sweep measured from p0 then turns toward the rest of the curve. Example:
                // x1=(1,0,0) and x2=(1,1,0)−1·(1,0,0)=(0,1,0).
                x2 -= Vector3D.Dot(x1, x2) * x1;

                pln = new Plane(cen, x1, x2);
                return true;
            }

            // The outputs are cleared to zero and null so the out parameters are assigned on the
            // failure path too.
            rad = 0;
            pln = null;

            return false;
        }

        /// <summary>
        /// Checks that the weights alternate between 1 and a common middle value
        /// </summary>
        /// <returns></returns>
        private bool HasAlternatingWeights()
        {
            // The weight at index 1 is the reference for every odd index. Reading it requires at
            // least two control points, which the caller's count check guarantees.
            double provaW = ControlPoints[1].W;

            for (int i = 0; i < ControlPoints.Length; i++)
            {
                if (i < ControlPoints.Length - 1)
                {
                    // Neighbouring weights must differ by at least AngularTolerance. This rejects
                    // a polygon with all weights 1 before the per-index tests run. Example:
                    // weights 1, 0.5, 1 pass this check, while 1, 1, 1 fail at the first pair.
                    if (Math.Abs(ControlPoints[i].W - ControlPoints[i + 1].W) < Utility.AngularTolerance)
                    {
                        return false;
                    }
                }
                // Even indices must be 1 and odd indices must match provaW. Weights 1, 0.6, 1,
                // 0.6, 1 pass, and 1, 0.6, 1, 0.5, 1 fail at index 3.
                if (i % 2 == 0)
                {
                    if (Math.Abs(ControlPoints[i].W - 1) > Utility.AngularTolerance)
                    {
                        return false;
                    }
                }
                else
                {
                    if (Math.Abs(ControlPoints[i].W - provaW) > Utility.AngularTolerance)
                    {
                        return false;
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// Calculates the angle of that arc
        /// </summary>
        /// <param name="angle"></param>
        /// <returns></returns>
        private bool ComputeSweepAngle(out double angle)
        {
            angle = 0;

            // len is the first leg length. Every later leg is compared with it, so all legs of the
            // control polygon must be equal.
            double len = ControlPoints[0].Euclid.DistanceTo(ControlPoints[1].Euclid);

            //Check middle Weight
            if (ControlPoints[1].W < 0 || ControlPoints[1].W > 1)
            {
                return false;
            }
            // The middle weight is the cosine of half a span's sweep. A weight of √2/2 gives π/4,
            // so each span covers π/2, and 0.5 gives π/3, so each span covers 2π/3.
            angle = Math.Acos(ControlPoints[1].W);

            Vector3D vec1;
            Vector3D vec2;
            double angle1;
            for (int i = 0; i < ControlPoints.Length - 2; i++)
            {
                vec1 = new Vector3D(ControlPoints[i].Euclid, ControlPoints[i + 1].Euclid);
                vec2 = new Vector3D(ControlPoints[i + 1].Euclid, ControlPoints[i + 2].Euclid);

                //check len
                if (Math.Abs(len - vec2.Length) > Utility.RelativeTolerance)
                    return false;

                vec1.Normalize();
                vec2.Normalize();
                // Both vectors are normalized first, so AngleBetween measures only the turn
                // between consecutive legs.
                angle1 = Vector3D.AngleBetween(vec1, vec2);
                // At an odd, weighted control point the polygon must turn by twice the half-angle.
                // At an even point the legs must be collinear. Quarter arc example: legs (0,1) and
                // (−1,0) turn π/2 = 2·π/4.
                if (i % 2 == 0)
                {
                    //check angle1
                    if (Math.Abs(angle1 - 2 * angle) > 0.0000001)
                        return false;
                }
                else
                {
                    //check angle1
                    if (Math.Abs(angle1) > 0.0000001)
                        return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Returns a GCircle which reperesents if the curve is an arc
        /// </summary>
        /// <param name="c"></param>
        /// <param name="angle"></param>
        /// <param name="pln"></param>
        /// <param name="cen"></param>
        /// <param name="rad"></param>
        /// <param name="a"></param>
        /// <returns></returns>
        private bool BuildArcOrCircle(int c, double angle, Plane pln, Point3D cen, double rad, out GCircle a)
        {
            a = null;

            // quarters counts the spans, (c−1)/2, so 3, 5, 7 and 9 points give 1, 2, 3 and 4.
            int quarters = (c - 1) / 2;
            // The total sweep is the number of spans times 2·angle, with integer division first.
            // For c=5 and angle π/4 it is 2·2·π/4 = π.
            double newAngle = (c - 1) / 2 * 2 * angle;
            double start = 0.5 * (quarters - 1) * Math.PI;
            // The accepted window for the total sweep is ((quarters−1)·π/2, quarters·π/2]. For c=5
            // that is (π/2, π], so each span may cover at most a quarter turn.
            double end = 0.5 * quarters * Math.PI;

            try
            {
                if (c == 9)
                {
                    Point3D p1 = ControlPoints[0].Euclid, p2 = ControlPoints[1].Euclid, p3 = ControlPoints[3].Euclid, p5 = ControlPoints[5].Euclid;
                    // The full-circle path is taken only when the first and last control points
                    // coincide within AngularTolerance. A nine-point polygon that is not closed
                    // falls through to the window test as an open arc.
                    if (Point3D.Distance(p1, ControlPoints[8]) < Utility.AngularTolerance)
                    {
                        Segment3D s2 = new Segment3D(p2, p5);
                        // The centre and radius are rebuilt from the square corners 1 and 5 and
                        // from point 0, as in the weight-based nine-point case. This replaces the
                        // frame passed in.
                        cen = s2.MidPoint;
                        Point3D p7 = ControlPoints2[7].Euclid;
                        Plane planeOrizontal = new Plane(p5, p7, p3);
                        rad = new Vector3D(cen, p1).Length;
                        a = new GCircle(planeOrizontal, cen, rad);
                        // The circle is assigned before this test, so a closed polygon whose spans
                        // do not add up to 2π within 1E-12 returns false with a non-null circle.
                        if (Math.Abs(newAngle - 2 * Math.PI) > 1E-12)
                        {
                            return false;
                        }
                        else
                        {
                            return true;
                        }
                    }
                }
                // A sweep outside the window means the span count and the per-span angle disagree.
                // No arc is built in that case.
                if (newAngle >= end + 1E-12 || newAngle <= start - 1E-12)
                {
                    return false;
                }

                // The arc starts at angle 0, the direction of p0 in the frame from
                // ComputeCircleFrame, and runs through newAngle toward p1.
                a = new GArc(pln, cen, rad, 0, newAngle);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Called when the curve is flat, tries to get the line associated to it
        /// </summary>
        /// <param name="ln"></param>
        /// <returns></returns>
        public bool TryGetLine(out GLine ln)
        {
            ln = null;

            // Only a curve with lkw 1 and exactly two control points qualifies. The line joins
            // their Euclid positions, and the weights are not tested.
            if (lkw == 1 && ControlPoints2.Length == 2)
            {
                ln = new GLine(ControlPoints2[0].Euclid, ControlPoints2[1].Euclid);
                return true;
            }

            return false;
        }

        /// <summary>
        /// Called when the curve is flat, tries to get the point associated to it
        /// </summary>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <returns></returns>
        private bool IsCoincidentWithinTolerance(double a, out GPoint b)
        {
            // The first control point is the candidate point. It is assigned before the loop, so b
            // is set on both results.
            b = new GPoint(ControlPoints2[0].Euclid);
            // Squared distances are compared to avoid a square root per point. For a = 0.01, sq =
            // 1e-4. With a single control point the loop is empty and the result is true.
            double sq = a * a;

            for (int i = 1; i < ControlPoints2.Length; i++)
            {
                // One control point farther than a from the first is enough to reject the whole
                // curve.
                if (Point3D.DistanceSquared(ControlPoints2[i].Euclid, b.Position) > sq)
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Converts curve to an arc or to a line if possible
        /// </summary>
        /// <returns></returns>
        public IGCurve Promote()
        {
            // The line test runs first, so a two-point, lkw-1 curve is returned as a GLine and
            // never reaches the arc test.
            if (TryGetLine(out GLine ln))
                return ln;
            if (TryGetArc(out GCircle a))
                return a;

            // Null means neither shape matched. Callers must check for it.
            return null;
        }

        /// <summary>
        /// Computes an approximated box
        /// </summary>
        /// <param name="boxMin"></param>
        /// <param name="boxMax"></param>
        protected override void ComputeApproximatedBoundingBox(out Point3D boxMin, out Point3D boxMax)
        {
            // The box comes from ControlBoundingBox, the control points' box, and not from the
            // extrema search in ComputeTightBoundingBox.
            ControlBoundingBox(out boxMin, out boxMax);
        }

        /// <summary>
        /// Computes an approximated box around the curve
        /// </summary>
        /// <param name="boxMin"></param>
        /// <param name="boxMax"></param>
        private void ComputeTightBoundingBox(out Point3D boxMin, out Point3D boxMax)
        {
            // Decompose returns the pieces of the curve. curves[n−1] is read below, so at least
            // one piece is required.
            GCurve[] curves = Decompose();
            int n = curves.Length;
            GCurve curve;
            int i, j, k;
            bool axis0, axis1, axis2;
            // There is one start point per piece plus the end of the last piece, so n+1 points.
            // These points lie on the curve and give a box that is never too large.
            Point3D[] decomposedBoundings = new Point3D[n + 1];

            for (i = 0; i < n; i++)
            {
                decomposedBoundings[i] = curves[i].StartPoint;
            }
            decomposedBoundings[n] = curves[n - 1].EndPoint;

            Utility.ComputeBoundingBox(decomposedBoundings, out boxMin, out boxMax);

            GCurve curveDeg2;
            GCurve curveDeg3;

            // For non-rational pieces with lkw 2, only the middle control point can push the curve
            // outside the endpoint box. A piece whose middle point is inside is skipped.
            if (lkw == 2 && !IsRational)
            {
                for (i = 0; i < n; i++)
                {
                    curveDeg2 = curves[i];
                    if (!(Utility.IsPointInside(curveDeg2.ControlPoints2[1], boxMin, boxMax, 0d, false)))
                    {
                        curveDeg2.ComputeQuadraticBoundingBox(out Point3D tmpMin, out Point3D tmpMax);
                        Utility.UpdateMinMaxQuick(tmpMin, boxMin, boxMax);
                        Utility.UpdateMinMaxQuick(tmpMax, boxMin, boxMax);
                    }
                }
                // Returning here keeps the quadratic case out of the general per-axis search
                // below.
                return;
            }
            if (lkw == 3 && !IsRational)
            {
                for (j = 0; j < n; j++)
                {
                    curveDeg3 = curves[j];
                    // A cubic piece is widened if either inner control point is outside. If both
                    // are inside, the convex hull of the piece already fits in the box.
                    if (!(Utility.IsPointInside(curveDeg3.ControlPoints2[1], boxMin, boxMax, 0d, false)) || !(Utility.IsPointInside(curveDeg3.ControlPoints2[2], boxMin, boxMax, 0d, false)))
                    {
                        curveDeg3.ComputeCubicBoundingBox(out Point3D tmpMin, out Point3D tmpMax);
                        Utility.UpdateMinMaxQuick(tmpMin, boxMin, boxMax);
                        Utility.UpdateMinMaxQuick(tmpMax, boxMin, boxMax);
                    }
                }
                return;
            }

            // The general path serves rational curves and curves whose lkw is neither 2 nor 3.
            for (k = 0; k < n; k++)
            {
                curve = curves[k];

                axis0 = false;
                axis1 = false;
                axis2 = false;

                // Only inner control points are tested. The first and last points are piece
                // endpoints and are already in the box.
                for (i = 1; i < curve.ControlPoints2.Length - 1; i++)
                {
                    // IsPointInBox reports per axis whether the point is inside. An axis is
                    // flagged for search once any inner point lies outside on it.
                    if (!(Utility.IsPointInBox(curve.ControlPoints2[i].Euclid, boxMin, boxMax, out bool r0, out bool r1, out bool r2)))
                    {
                        axis0 = axis0 || !r0;
                        axis1 = axis1 || !r1;
                        axis2 = axis2 || !r2;
                    }
                    // Once all three axes are flagged, further control points cannot add anything.
                    if (axis0 && axis1 && axis2)
                        break;
                }

                if (axis0 || axis1 || axis2)
                {
                    // The corners are cloned so the per-axis search writes into copies. Unflagged
                    // axes keep the current box values, so merging them changes nothing.
                    Point3D tmpMin = (Point3D)boxMin.Clone();
                    Point3D tmpMax = (Point3D)boxMax.Clone();
                    // Rational pieces, or pieces with lkw above 3, use the numeric extrema search
                    // for the flagged axes only. The closed forms are chosen by this curve's own
                    // lkw.
                    if (curve.IsRational || curve.lkw > 3)
                    {
                        curve.ComputeExtremaBox(axis0, axis1, axis2, ref tmpMin, ref tmpMax);
                    }
                    else
                    {
                        if (lkw == 2)
                            curve.ComputeQuadraticBoundingBox(out tmpMin, out tmpMax);
                        else
                            curve.ComputeCubicBoundingBox(out tmpMin, out tmpMax);
                    }
                    // Both corners of the piece box are merged, so the final box covers every
                    // piece.
                    Utility.UpdateMinMaxQuick(tmpMin, boxMin, boxMax);
                    Utility.UpdateMinMaxQuick(tmpMax, boxMin, boxMax);
                }
            }
        }

        /// <summary>
        /// Computes an approximated box for degree 3 curves around the curve
        /// </summary>
        /// <param name="boxMin"></param>
        /// <param name="boxMax"></param>
        private void ComputeCubicBoundingBox(out Point3D boxMin, out Point3D boxMax)
        {
            Point3D p0x, p01x, p02x, p1x, p0y, p01y, p02y, p1y;
            Point3D p0 = ControlPoints2[0];
            Point3D p1 = ControlPoints2[1];
            Point3D p2 = ControlPoints2[2];
            Point3D p3 = ControlPoints2[3];
            double m0x, m1x, m0y, m1y, m0z, m1z;

            // The endpoints p0 and p3 lie on the curve, so their box is the starting box. It grows
            // only where the derivative has a root inside [0, 1].
            boxMin = new Point3D(Math.Min(p0.X, p3.X), Math.Min(p0.Y, p3.Y), Math.Min(p0.Z, p3.Z));
            boxMax = new Point3D(Math.Max(p0.X, p3.X), Math.Max(p0.Y, p3.Y), Math.Max(p0.Z, p3.Z));
            // search for curve extremes

            Point3D TempControl = p1 - p0;
            Point3D ident = p0 - 2.0 * p1 + p2;
            // Per axis, the Bézier derivative is proportional to errorControl·t² + 2·ident·t +
            // TempControl. This uses a = p1−p0, b = p0−2p1+p2 and c = 3p1−3p2+p3−p0.
            Point3D errorControl = 3.0 * p1 - 3.0 * p2 + p3 - p0;

            Point3D delta = new Point3D(ident.X * ident.X, ident.Y * ident.Y, ident.Z * ident.Z) - new Point3D(errorControl.X * TempControl.X, errorControl.Y * TempControl.Y, errorControl.Z * TempControl.Z);

            // maxErr is the discriminant b² − a·c of that quadratic on each axis. If it is zero or
            // negative on every axis, the coordinates are monotone and the endpoint box is exact.
            double maxErrX = ident.X * ident.X - errorControl.X * TempControl.X;
            double maxErrY = ident.Y * ident.Y - errorControl.Y * TempControl.Y;
            double maxErrZ = ident.Z * ident.Z - errorControl.Z * TempControl.Z;

            // Example on X with 0, 3, −3, 0: a=3, b=−9, c=18, and the discriminant is 81−54=27, so
            // X may reach beyond the endpoints.
            if (maxErrX > 0 || maxErrY > 0 || maxErrZ > 0)
            {
                // Math.Abs keeps the square root defined on axes whose discriminant is negative.
                // Those axes are computed but never applied below.
                Point3D tempMult = new Point3D(Math.Sqrt(Math.Abs(delta.X)), Math.Sqrt(Math.Abs(delta.Y)), Math.Sqrt(Math.Abs(delta.Z)));
                // find t points which make the intersection

                Point3D p0TempControlMultp0Control = new Point3D(Clamp((-ident.X - tempMult.X) / errorControl.X, 0, 1), Clamp((-ident.Y - tempMult.Y) / errorControl.Y, 0, 1), Clamp((-ident.Z - tempMult.Z) / errorControl.Z, 0, 1));
                Point3D p0TempControlMultp1Control = new Point3D(1 - p0TempControlMultp0Control.X, 1 - p0TempControlMultp0Control.Y, 1 - p0TempControlMultp0Control.Z);

                Point3D p1TempControlMultp0Control = new Point3D(Clamp((-ident.X + tempMult.X) / errorControl.X, 0, 1), Clamp((-ident.Y + tempMult.Y) / errorControl.Y, 0, 1), Clamp((-ident.Z + tempMult.Z) / errorControl.Z, 0, 1));
                Point3D p1TempControlMultp1Control = new Point3D(1 - p1TempControlMultp0Control.X, 1 - p1TempControlMultp0Control.Y, 1 - p1TempControlMultp0Control.Z);

                // first control point
                p0x = new Point3D(p0TempControlMultp1Control.X * p0TempControlMultp1Control.X * p0TempControlMultp1Control.X * p0.X, p0TempControlMultp1Control.Y * p0TempControlMultp1Control.Y * p0TempControlMultp1Control.Y * p0.Y, p0TempControlMultp1Control.Z * p0TempControlMultp1Control.Z * p0TempControlMultp1Control.Z * p0.Z);

                p01x = new Point3D(p0TempControlMultp1Control.X * p0TempControlMultp1Control.X * p0TempControlMultp0Control.X * p1.X, p0TempControlMultp1Control.Y * p0TempControlMultp1Control.Y * p0TempControlMultp0Control.Y * p1.Y, p0TempControlMultp1Control.Z * p0TempControlMultp1Control.Z * p0TempControlMultp0Control.Z * p1.Z);

                p02x = new Point3D(p0TempControlMultp1Control.X * p0TempControlMultp0Control.X * p0TempControlMultp0Control.X * p2.X, p0TempControlMultp1Control.Y * p0TempControlMultp0Control.Y * p0TempControlMultp0Control.Y * p2.Y, p0TempControlMultp1Control.Z * p0TempControlMultp0Control.Z * p0TempControlMultp0Control.Z * p2.Z);

                p1x = new Point3D(p0TempControlMultp0Control.X * p0TempControlMultp0Control.X * p0TempControlMultp0Control.X * p3.X, p0TempControlMultp0Control.Y * p0TempControlMultp0Control.Y * p0TempControlMultp0Control.Y * p3.Y, p0TempControlMultp0Control.Z * p0TempControlMultp0Control.Z * p0TempControlMultp0Control.Z * p3.Z);

                // Each value is the cubic Bernstein sum (1−t)³p0 + 3(1−t)²t·p1 + 3(1−t)t²·p2 +
                // t³p3 at the first root. In the example X≈0.866 at t≈0.211.
                m0x = p0x.X + 3.0 * p01x.X + 3.0 * p02x.X + p1x.X;
                m0y = p0x.Y + 3.0 * p01x.Y + 3.0 * p02x.Y + p1x.Y;
                m0z = p0x.Z + 3.0 * p01x.Z + 3.0 * p02x.Z + p1x.Z;

                // second control point
                p0y = new Point3D(p1TempControlMultp1Control.X * p1TempControlMultp1Control.X * p1TempControlMultp1Control.X * p0.X, p1TempControlMultp1Control.Y * p1TempControlMultp1Control.Y * p1TempControlMultp1Control.Y * p0.Y, p1TempControlMultp1Control.Z * p1TempControlMultp1Control.Z * p1TempControlMultp1Control.Z * p0.Z);

                p01y = new Point3D(p1TempControlMultp1Control.X * p1TempControlMultp1Control.X * p1TempControlMultp0Control.X * p1.X, p1TempControlMultp1Control.Y * p1TempControlMultp1Control.Y * p1TempControlMultp0Control.Y * p1.Y, p1TempControlMultp1Control.Z * p1TempControlMultp1Control.Z * p1TempControlMultp0Control.Z * p1.Z);

                p02y = new Point3D(p1TempControlMultp1Control.X * p1TempControlMultp0Control.X * p1TempControlMultp0Control.X * p2.X, p1TempControlMultp1Control.Y * p1TempControlMultp0Control.Y * p1TempControlMultp0Control.Y * p2.Y, p1TempControlMultp1Control.Z * p1TempControlMultp0Control.Z * p1TempControlMultp0Control.Z * p2.Z);

                p1y = new Point3D(p1TempControlMultp0Control.X * p1TempControlMultp0Control.X * p1TempControlMultp0Control.X * p3.X, p1TempControlMultp0Control.Y * p1TempControlMultp0Control.Y * p1TempControlMultp0Control.Y * p3.Y, p1TempControlMultp0Control.Z * p1TempControlMultp0Control.Z * p1TempControlMultp0Control.Z * p3.Z);

                // The same sum at the second root gives X≈−0.866 in the example, so the X range
                // grows to [−0.866, 0.866].
                m1x = p0y.X + 3.0 * p01y.X + 3.0 * p02y.X + p1y.X;
                m1y = p0y.Y + 3.0 * p01y.Y + 3.0 * p02y.Y + p1y.Y;
                m1z = p0y.Z + 3.0 * p01y.Z + 3.0 * p02y.Z + p1y.Z;

                // A zero c together with a zero numerator gives 0/0. Clamp passes NaN through
                // unchanged, so the numeric ComputeExtremaBox is used instead. Example on X: 0, 1,
                // 1, 0 gives a=1, b=−1, c=0.
                if (double.IsNaN(m0x) || double.IsNaN(m0y) || double.IsNaN(m0z) || double.IsNaN(m1x) || double.IsNaN(m1y) || double.IsNaN(m1z))
                {
                    ComputeExtremaBox(out boxMin, out boxMax);
                    return;
                }

                // Only axes with a positive discriminant are widened. Values on other axes come
                // from clamped, meaningless roots.
                if (maxErrX > 0)
                {
                    boxMin.X = Math.Min(boxMin.X, Math.Min(m0x, m1x));
                    boxMax.X = Math.Max(boxMax.X, Math.Max(m0x, m1x));
                }
                if (maxErrY > 0)
                {
                    boxMin.Y = Math.Min(boxMin.Y, Math.Min(m0y, m1y));
                    boxMax.Y = Math.Max(boxMax.Y, Math.Max(m0y, m1y));
                }
                if (maxErrZ > 0)
                {
                    boxMin.Z = Math.Min(boxMin.Z, Math.Min(m0z, m1z));
                    boxMax.Z = Math.Max(boxMax.Z, Math.Max(m0z, m1z));
                }
            }
        }

        /// <summary>
        /// Computes box for degree 2 curves
        /// </summary>
        /// <param name="boxMin"></param>
        /// <param name="boxMax"></param>
        private void ComputeQuadraticBoundingBox(out Point3D boxMin, out Point3D boxMax)
        {
            Point3D p0 = ControlPoints2[0];
            Point3D p1 = ControlPoints2[1];
            Point3D p2 = ControlPoints2[2];

            // The box starts from the endpoints p0 and p2, which lie on the curve.
            boxMin = new Point3D(Math.Min(p0.X, p2.X), Math.Min(p0.Y, p2.Y), Math.Min(p0.Z, p2.Z));

            boxMax = new Point3D(Math.Max(p0.X, p2.X), Math.Max(p0.Y, p2.Y), Math.Max(p0.Z, p2.Z));

            // If p1 lies inside the endpoint box on every axis, the convex hull already fits and
            // no root is needed.
            if ((p1.X < boxMin.X || p1.Y < boxMin.Y || p1.Z < boxMin.Z) || (p1.X > boxMax.X || p1.Y > boxMax.Y || p1.Z > boxMax.Z))
            {
                //if the control point is outside the bounding box compute critical points

                Point3D num = p0 - 2.0 * p1 + p2;

                // p0 - 2p1 +p2 = 0 caso lineare
                Point3D t = new Point3D(Clamp((p0.X - p1.X) / num.X, 0, 1), Clamp((p0.Y - p1.Y) / num.Y, 0, 1), Clamp((p0.Z - p1.Z) / num.Z, 0, 1));

                // Per axis the extremum is at t = (p0−p1)/(p0−2p1+p2), clamped to [0, 1]. A zero
                // denominator with a nonzero numerator gives an infinity that Clamp pins to 0 or
                // 1.
                Point3D tempd = new Point3D(1 - t.X, 1 - t.Y, 1 - t.Z);

                Point3D p0x = new Point3D(tempd.X * tempd.X * p0.X, tempd.Y * tempd.Y * p0.Y, tempd.Z * tempd.Z * p0.Z);
                Point3D p1x = new Point3D(tempd.X * t.X * p1.X, tempd.Y * t.Y * p1.Y, tempd.Z * t.Z * p1.Z);
                Point3D p2x = new Point3D(t.X * t.X * p2.X, t.Y * t.Y * p2.Y, t.Z * t.Z * p2.Z);

                // result is the quadratic Bernstein sum (1−t)²p0 + 2(1−t)t·p1 + t²p2 on each axis.
                // Example on X: 0, 2, 0 gives t=0.5 and X=1, so the box grows to 1.
                Point3D result = p0x + 2.0 * p1x + p2x;
                //verifico la bbox con il punto ottenuto
                Utility.UpdateMinMaxQuick(result, boxMin, boxMax);
                Utility.UpdateMinMaxQuick(result, boxMin, boxMax);
            }
        }

        /// <summary>
        /// Clamps a value to the given range
        /// </summary>
        /// <param name="x1"></param>
        /// <param name="lowBound"></param>
        /// <param name="highBound"></param>
        /// <returns></returns>
        private double Clamp(double x1, double lowBound, double highBound)
        {
            // Comparisons with NaN are false, so a NaN input comes back unchanged. The cubic box
            // relies on this to detect its fallback. Example: Clamp(1.3, 0, 1)=1.
            double res = x1;
            if (x1 < lowBound)
            {
                res = lowBound;
            }
            else
            {
                if (x1 > highBound)
                {
                    res = highBound;
                }
            }
            return res;
        }

        /// <summary>
        /// Computes box for rational curves
        /// </summary>
        /// <param name="minPoint"></param>
        /// <param name="maxPoint"></param>
        private void ComputeExtremaBox(out Point3D minPoint, out Point3D maxPoint)
        {
            // All three axes are requested, so the fresh points are fully overwritten.
            minPoint = new Point3D();
            maxPoint = new Point3D();
            ComputeExtremaBox(true, true, true, ref minPoint, ref maxPoint);
        }

        /// <summary>
        /// Computes box for rational curves
        /// </summary>
        /// <param name="X"></param>
        /// <param name="Y"></param>
        /// <param name="Z"></param>
        /// <param name="minPoint"></param>
        /// <param name="maxPoint"></param>
        private void ComputeExtremaBox(bool X, bool Y, bool Z, ref Point3D minPoint, ref Point3D maxPoint)
        {
            // An axis whose flag is false keeps the incoming value. ComputeTightBoundingBox relies
            // on this to merge clone values without changes.
            if (X) ComputeAxisExtrema(this, Utility.Axis.X, out minPoint.X, out maxPoint.X);
            if (Y) ComputeAxisExtrema(this, Utility.Axis.Y, out minPoint.Y, out maxPoint.Y);
            if (Z) ComputeAxisExtrema(this, Utility.Axis.Z, out minPoint.Z, out maxPoint.Z);
        }

        /// <summary>
        /// Computes the min and max values along an axis
        /// </summary>
        /// <param name="curve"></param>
        /// <param name="ax"></param>
        /// <param name="minx"></param>
        /// <param name="maxx"></param>
        private void ComputeAxisExtrema(GCurve curve, Utility.Axis ax, out double minx, out double maxx)
        {
            double v;
            List<double> vals = new List<double>();
            int k;
            Vector3D Normal;

            // The empty default label shares the X case, so an unknown axis is searched along X.
            switch (ax)
            {
                default:

                case Utility.Axis.X:
                    Normal = new Vector3D(1, 0, 0);
                    break;

                case Utility.Axis.Y:
                    Normal = new Vector3D(0, 1, 0);
                    break;

                case Utility.Axis.Z:
                    Normal = new Vector3D(0, 0, 1);
                    break;
            }

            // The endpoint coordinates are always candidates, so the list is never empty and
            // vals[0] is safe.
            vals.Add(GetAxisCoordinate(ax, curve.StartPoint));
            vals.Add(GetAxisCoordinate(ax, curve.EndPoint));
            Point3D Temp = new Point3D();
            // The domain is cut into lkw+3 equal subintervals. For lkw 3 on [0, 1] that gives six
            // intervals of width 1/6.
            int n = lkw + 3;
            double increment = Domain.Length / n;

            // k runs to n inclusive, so a final Newton start is tried at Domain.High. The k < n
            // guard keeps the bracketed search inside the domain.
            for (k = 0; k < n + 1; k++)
            {
                v = Domain.Low + k * increment;
                double lower_bound = v;
                double upper_bound = Domain.Low + (k + 1) * increment;
                bool found = false;
                // Newton starts at the left end of the subinterval. Success means the tangent is
                // perpendicular to the axis, which is a stationary coordinate.
                if (FindClosestParameter(Normal, ref v, 30, 1E-09, this))
                {
                    // Roots exactly at a domain end are skipped because the endpoints are already
                    // in vals.
                    if (v != Domain.Low && v != Domain.High)
                    {
                        Temp = Evaluate(v);
                        vals.Add(GetAxisCoordinate(ax, Temp));
                        // A root counts as found only if it lands strictly inside this
                        // subinterval. A root that wandered elsewhere is kept but does not stop
                        // the bracketed search here.
                        if (v > lower_bound && v < upper_bound)
                        {
                            found = true;
                        }
                    }
                }

                if (k < n && !found)
                {
                    // The bracketed search uses tolerance Domain.Length·1E-06. NaN from it means
                    // no sign change was found in the interval.
                    v = FindPerpendicularParameter(Normal, this, lower_bound, upper_bound, Domain.Length * 1E-06);
                    if (!double.IsNaN(v))
                    {
                        Temp = Evaluate(v);
                        vals.Add(GetAxisCoordinate(ax, Temp));
                    }
                }
            }

            // Sorting gives the minimum first and the maximum last. Duplicate roots from several
            // starts do no harm.
            vals.Sort();
            minx = vals[0];
            maxx = vals[vals.Count - 1];
        }

        /// <summary>
        /// Gets the coordinate of a point along an axis
        /// </summary>
        /// <param name="ax"></param>
        /// <param name="pt"></param>
        /// <returns></returns>
        private static double GetAxisCoordinate(Utility.Axis ax, Point3D pt)
        {
            // An axis value outside X, Y and Z yields 0.
            double value = 0;

            switch (ax)
            {
                case Utility.Axis.X:
                    value = pt.X;
                    break;

                case Utility.Axis.Y:
                    value = pt.Y;
                    break;

                case Utility.Axis.Z:
                    value = pt.Z;
                    break;
            }

            return value;
        }

        /// <summary>
        /// Computes the min and max values of curves along a line
        /// </summary>
        /// <param name="curve"></param>
        /// <param name="line"></param>
        /// <param name="minx"></param>
        /// <param name="maxx"></param>
        private void ComputeExtremaAgainstLine(GCurve curve, GLine line, out double minx, out double maxx)
        {
            double v;
            List<double> vals;
            int k;
            // This has the same search as ComputeAxisExtrema, but candidates are the values
            // seg.Project returns instead of a single coordinate.
            Segment3D seg = new Segment3D(line.StartPoint, line.EndPoint);
            Point3D point;
            Vector3D VectorLine = line.Direction;
            int n;
            Vector3D VectorLine_Normalized;
            double value;

            // Newton gets the raw direction with its length, so the cosine test is scale-free. The
            // bracketed search gets the unit vector so its values are comparable.
            double lineLength = VectorLine.Length;
            VectorLine_Normalized = (Vector3D)VectorLine.Clone();
            VectorLine_Normalized.Normalize();
            vals = new List<double>();
            // The projections of the curve's endpoints are always present, so vals has at least
            // two entries.
            vals.Add(seg.Project(curve.StartPoint));
            vals.Add(seg.Project(curve.EndPoint));
            point = new Point3D();

            n = lkw + 3;
            double increment = Domain.Length / n;
            double lower_bound;
            double upper_bound;
            bool found;

            for (k = 0; k < n + 1; k++)
            {
                v = Domain.Low + k * increment;
                lower_bound = v;
                upper_bound = Domain.Low + (k + 1) * increment;
                found = false;
                // The overload that takes the direction's length is used. A zero-length line makes
                // it report success at once, with v unchanged.
                if (FindClosestParameter(VectorLine, lineLength, ref v, 30, 1E-09, this))
                {
                    if (v != Domain.Low && v != Domain.High)
                    {
                        point = Evaluate(v);
                        value = seg.Project(point);
                        vals.Add(value);
                        if (v > lower_bound && v < upper_bound)
                        {
                            found = true;
                        }
                    }
                }

                if (k < n && !found)
                {
                    // The fallback is the same as in the axis search. The bracketed search runs
                    // only inside the subinterval and only if Newton did not land there.
                    v = FindPerpendicularParameter(VectorLine_Normalized, this, lower_bound, upper_bound, Domain.Length * 1E-06);
                    if (!double.IsNaN(v))
                    {
                        point = Evaluate(v);
                        value = seg.Project(point);
                        vals.Add(value);
                    }
                }
            }

            // After sorting, the first and last values bound the curve's extent along the line.
            vals.Sort();
            minx = vals[0];
            maxx = vals[vals.Count - 1];
        }

        /// <summary>
        /// Newton iteration for a parameter where the tangent is perpendicular to the given direction
        /// </summary>
        /// <param name="normal"></param>
        /// <param name="x"></param>
        /// <param name="maxit"></param>
        /// <param name="eps"></param>
        /// <param name="curve"></param>
        /// <returns></returns>
        internal bool FindClosestParameter(Vector3D normal, ref double x, int maxit, double eps, GCurve curve)
        {
            double newx;
            int iter;
            Vector3D Tv;
            Vector3D T;
            double t0, t1;
            // The loop is capped at 10 iterations, whatever maxit and eps are passed.
            int n = 10;
            t0 = curve.Domain.t0;
            t1 = curve.Domain.t1;

            for (iter = 0; iter < n; iter++)
            {
                // The index 0 entry of ders is the point, 1 is the first derivative and 2 the
                // second. Only the derivatives are used.
                Vector3D[] ders = curve.Evaluate(x, 2);
                T = ders[1];
                Tv = ders[2];
                // check the cosine of the angle between V1 and T1
                if (Math.Abs(T * normal) / T.Length < 1E-06)
                    return true;

                // The update is x − (T·n)/(Tv·n + T·T). The target is the parameter where the
                // tangent's component along n is zero.
                double numerator = (T * normal);
                double denominator = (Tv * normal + T * T);
                newx = x - numerator / denominator;
                // The iterate is clamped to [t0, t1], so it never leaves the domain.
                if (newx < t0)
                    newx = t0;
                if (newx > t1)
                    newx = t1;
                // No movement, for example when pinned at a bound twice, ends the search with
                // false instead of looping.
                if (newx - x == 0)
                    return false;
                x = newx;
            }

            // After 10 iterations without convergence the result is false. x keeps the last
            // iterate, which callers ignore in that case.
            return false;
        }

        /// <summary>
        /// Newton iteration for a parameter where the tangent is perpendicular to the given direction of known length
        /// </summary>
        /// <param name="normal"></param>
        /// <param name="normal_Length"></param>
        /// <param name="x"></param>
        /// <param name="maxit"></param>
        /// <param name="eps"></param>
        /// <param name="curve"></param>
        /// <returns></returns>
        internal bool FindClosestParameter(Vector3D normal, double normal_Length, ref double x, int maxit, double eps, GCurve curve)
        {
            double newx;
            int iter;
            Vector3D Tv;
            Vector3D T;
            double t0, t1;
            int n = 10;
            t0 = curve.Domain.t0;
            t1 = curve.Domain.t1;

            for (iter = 0; iter < n; iter++)
            {
                Vector3D[] ders = curve.Evaluate(x, 2);
                T = ders[1];
                Tv = ders[2];
                double cos = 0;
                // With a zero-length direction cos stays 0, and the test below reports success at
                // the starting parameter.
                if (normal_Length != 0)
                {
                    // check the cosine of the angle between V1 and T1
                    cos = Math.Abs(T * normal) / (T.Length * normal_Length);
                }
                if (cos < 1E-06)
                    return true;

                double numerator = (T * normal);
                double denominator = (Tv * normal + T * T);
                newx = x - numerator / denominator;
                if (newx < t0)
                    newx = t0;
                if (newx > t1)
                    newx = t1;
                // This stop condition works as in the other overload: a step that does not move x
                // ends the search with false.
                if (newx - x == 0)
                    return false;
                x = newx;
            }

            return false;
        }

        /// <summary>
        /// The false-position method is a variation of the secant method. However, instead of always using the last two points,
        /// the false-position method always keeps one point fixed on one side of the root and the new estimate on the other side.
        /// </summary>
        /// <param name="normal_Normalized"></param>
        /// <param name="curve"></param>
        /// <param name="low_bound"></param>
        /// <param name="upper_bound"></param>
        /// <param name="computing_precision"></param>
        /// <returns></returns>
        private double FindPerpendicularParameter(Vector3D normal_Normalized, GCurve curve, double low_bound, double upper_bound, double computing_precision)
        {
            double xmid;
            // The function searched is the tangent's dot product with n at each end of the
            // interval. A root of it is a stationary point of the coordinate along n.
            double Tna = Vector3D.Dot(curve.TangentAt(low_bound), normal_Normalized);
            double fmid, f;
            double Tnb = Vector3D.Dot(curve.TangentAt(upper_bound), normal_Normalized);
            // Equal signs at both ends mean no bracketed root. The interval is rescued only when
            // one end is nearly zero at a domain boundary, by stepping 1% inward to look for a
            // sign change. Otherwise the result is NaN.
            if ((Tna > 0 && Tnb > 0) || (Tna < 0 && Tnb < 0))
            {
                if (Math.Abs(Tna) < Utility.AngularTolerance)
                {
                    if (low_bound == curve.Domain.Low)
                    {
                        TryStepTowardHigh(curve, upper_bound, normal_Normalized, Tnb, ref low_bound, ref Tna);
                    }
                }
                else if (Math.Abs(Tnb) < Utility.AngularTolerance)
                {
                    if (upper_bound == curve.Domain.High)
                    {
                        TryStepTowardLow(curve, low_bound, normal_Normalized, Tna, ref upper_bound, ref Tnb);
                    }
                }
                else
                {
                    return double.NaN;
                }
            }
            // A value within 1E-12 of zero at the low end is itself the root. At the domain start
            // a step inward is tried first, so the endpoint the caller already holds is not
            // returned when a real interior root is near.
            if (Math.Abs(Tna) < 1E-12)
            {
                if (low_bound == curve.Domain.Low)
                {
                    if (TryStepTowardHigh(curve, upper_bound, normal_Normalized, Tnb, ref low_bound, ref Tna) == false)
                    {
                        return low_bound;
                    }
                }
                else
                {
                    return low_bound;
                }
            }
            // The same rule applies at the high end: the bound is returned unless it is the domain
            // end and a step inward finds a sign change.
            if (Math.Abs(Tnb) < 1E-12)
            {
                if (upper_bound == curve.Domain.High)
                {
                    if (TryStepTowardLow(curve, low_bound, normal_Normalized, Tna, ref upper_bound, ref Tnb) == false)
                    {
                        return upper_bound;
                    }
                }
                else
                {
                    return upper_bound;
                }
            }

            double f0, rts, dx;
            Vector3D vector;

            // f0 becomes the end where the function is negative and rts the end where it is
            // positive. The bracket updates below depend on this.
            if (Tna < 0)
            {
                f0 = low_bound;
                rts = upper_bound;
            }
            else
            {
                rts = low_bound;
                f0 = upper_bound;
            }

            xmid = 0.5 * (low_bound + upper_bound);

            double dxold = Math.Abs(upper_bound - low_bound);

            dx = dxold;
            fmid = Vector3D.Dot(curve.TangentAt(xmid), normal_Normalized);
            Vector3D[] temp = curve.Evaluate(xmid, 2);
            vector = temp[1];
            // f = Tv·n + T·T is used as the slope for the Newton steps.
            f = temp[2] * normal_Normalized + vector * vector;
            for (int j = 1; j <= 100; j = j + 1)
            {
                // Bisection is used when the Newton step would leave the bracket, when it would
                // shrink less than half as fast as the last step, or when |fmid| is below 0.12.
                // Otherwise a Newton step is taken.
                if ((((xmid - rts) * f - fmid) * ((xmid - f0) * f - fmid) >= 0) || (Math.Abs(2.0 * fmid) > Math.Abs(dxold * f)) || (Math.Abs(fmid) < 0.12))
                {
                    dxold = dx;
                    dx = 0.5 * (rts - f0);
                    xmid = f0 + dx;
                    // If halving no longer changes the value, floating-point resolution is reached
                    // and xmid is returned.
                    if (f0 == xmid)
                    {
                        return xmid;
                    }
                }
                else
                {
                    dxold = dx;
                    // This Newton step moves by fmid/f. If xmid does not change, the iteration has
                    // stalled and returns.
                    dx = fmid / f;
                    double temp2 = xmid;
                    xmid -= dx;
                    if (temp2 == xmid)
                    {
                        return xmid;
                    }
                }
                // A step smaller than the requested precision ends the search.
                if (Math.Abs(dx) < computing_precision)
                {
                    return xmid;
                }
                fmid = Vector3D.Dot(curve.TangentAt(xmid), normal_Normalized);
                Vector3D[] ders = curve.Evaluate(xmid, 2);
                vector = ders[1];
                f = ders[2] * normal_Normalized + vector * vector;
                // The sign of the new value decides which end moves, so the bracket always keeps a
                // sign change.
                if (fmid < 0)
                {
                    f0 = xmid;
                }
                else
                {
                    rts = xmid;
                }
            }
            // After 100 iterations the result is 0.0, not NaN, so callers will evaluate the curve
            // there.
            return 0.0;
        }

        /// <summary>
        /// Reaches the actual estremal of an open NURBS curve
        /// </summary>
        /// <param name="curve"></param>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <param name="Tnb"></param>
        /// <param name="c"></param>
        /// <param name="Tna"></param>
        /// <returns></returns>
        private static bool TryStepTowardLow(GCurve curve, double a, Vector3D b, double Tnb, ref double c, ref double Tna)
        {
            // The high bound moves 1% of the interval toward the low bound. For c=1 and a=0.8 this
            // gives 0.998.
            double mzero = c - ((c - a) / 100);
            double pre_l = Vector3D.Dot(curve.TangentAt(mzero), b);
            // The move is kept only if the tangent value there has the opposite sign to the low
            // end's value. In that case the new bound and its value are written back through the
            // ref parameters.
            if ((pre_l * Tnb) < 0)
            {
                c = mzero;
                Tna = pre_l;
                return true;
            }
            return false;
        }

        /// <summary>
        /// Reaches the actual estremal of an open NURBS curve
        /// </summary>
        /// <param name="curve"></param>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <param name="Tnb"></param>
        /// <param name="c"></param>
        /// <param name="Tna"></param>
        /// <returns></returns>
        private static bool TryStepTowardHigh(GCurve curve, double a, Vector3D b, double Tnb, ref double c, ref double Tna)
        {
            // The low bound moves 1% toward the high bound. For c=0 and a=0.25 this gives 0.0025.
            // The move is kept only on a sign change against the high end's value.
            double mzero = c + ((a - c) / 100);
            double pre_l = Vector3D.Dot(curve.TangentAt(mzero), b);
            if ((pre_l * Tnb) < 0)
            {
                c = mzero;
                Tna = pre_l;
                return true;
            }
            return false;
        }

        /// <summary>
        /// Check if a curve is inside its convex area
        /// </summary>
        /// <param name="vec"></param>
        /// <returns></returns>
        internal bool IsPlanarWithNormal(Vector3D vec)
        {
            // The polygon is tested in a plane through the origin with normal vec, then with the
            // opposite normal. Either orientation passing gives true.
            Plane p1 = new Plane(Point3D.Origin, vec);

            if (HasQuadrantWindingSequence(p1))
            {
                return true;
            }

            Plane p2 = new Plane(Point3D.Origin, new Vector3D(-vec.X, -vec.Y, -vec.Z));

            if (HasQuadrantWindingSequence(p2))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Checks if a curve is inside its convex area
        /// </summary>
        /// <param name="pn"></param>
        /// <returns></returns>
        private bool HasQuadrantWindingSequence(Plane pn)
        {
            // Each leg of the control polygon is rotated from pn into XY and normalized. Only its
            // direction matters below.
            Vector2D[] perpVect = new Vector2D[ldk() - 1];
            for (int i = 0; i < ldk() - 1; i++)
            {
                Align3D align = new Align3D(pn, Plane.XY);
                Vector3D resVec = Vector3D.Subtract(ControlPoints2[i + 1].Euclid, ControlPoints2[i].Euclid);
                resVec.TransformBy(align);
                resVec.Normalize();
                perpVect[i] = resVec;
            }

            List<Vector2D>[] vec = new List<Vector2D>[4];
            vec[0] = new List<Vector2D>();
            vec[1] = new List<Vector2D>();
            vec[2] = new List<Vector2D>();
            vec[3] = new List<Vector2D>();

            Vector2D v;
            double arcTan;
            // The tolerance π/18 is 10°, used to skip legs near the listed reference angles.
            double angleTol = Math.PI / 18;

            int prevQuadrant = -1;
            double prevArcTan = 0;
            for (int i = 0; i < ldk() - 1; i++)
            {
                v = perpVect[i];
                double difArcTan = 0;
                // The first leg's angle, from Utility.ArcTanProblem, is the reference. prevArcTan
                // is never updated, so every later leg is measured against the first, not against
                // its neighbour.
                if (i == 0)
                {
                    prevArcTan = Utility.ArcTanProblem(v.X, v.Y);
                }
                else
                {
                    difArcTan = Utility.ArcTanProblem(v.X, v.Y) - prevArcTan;
                }

                arcTan = Math.Abs(difArcTan);

                // A leg within 10° of 0, π/2, π or 3π/4 from the reference is skipped. The first
                // leg always has difference 0, so it is never bucketed.
                if (arcTan - angleTol < 0 && arcTan + angleTol > 0)
                {
                    continue;
                }
                if (arcTan - angleTol < (Math.PI / 2) && arcTan + angleTol > (Math.PI / 2))
                {
                    continue;
                }
                if (arcTan - angleTol < Math.PI && arcTan + angleTol > Math.PI)
                {
                    continue;
                }
                if (arcTan - angleTol < (3 * Math.PI / 4) && arcTan + angleTol > (3 * Math.PI / 4))
                {
                    continue;
                }

                // Legs are bucketed by their angle difference into four ranges above 0. Negative
                // differences match no branch.
                if (difArcTan > (Math.PI * 3 / 2))
                {
                    if (i > 0)
                    {
                        // The result is true when a leg re-enters a bucket it left earlier.
                        // Example: differences 0.3, 2.0 and 0.4 fill bucket 0, then 1, then return
                        // to bucket 0.
                        if (prevQuadrant != 3)
                        {
                            if (vec[3].Count > 0)
                            {
                                return true;
                            }
                        }
                    }
                    vec[3].Add(perpVect[i]);
                    prevQuadrant = 3;

                }
                else if (difArcTan > Math.PI)
                {
                    if (i > 0)
                    {
                        if (prevQuadrant != 2)
                        {
                            if (vec[2].Count > 0)
                            {
                                return true;
                            }
                        }
                    }
                    vec[2].Add(perpVect[i]);
                    prevQuadrant = 2;
                }
                else if (difArcTan > Math.PI / 2)
                {
                    if (i > 0)
                    {
                        if (prevQuadrant != 1)
                        {
                            if (vec[1].Count > 0)
                            {
                                return true;
                            }
                        }
                    }
                    vec[1].Add(perpVect[i]);
                    prevQuadrant = 1;
                }
                else if (difArcTan > 0)
                {
                    if (i > 0)
                    {
                        if (prevQuadrant != 0)
                        {
                            if (vec[0].Count > 0)
                            {
                                return true;
                            }
                        }
                    }
                    vec[0].Add(perpVect[i]);
                    prevQuadrant = 0;
                }
            }
            // False means no bucket was re-entered after being left.
            return false;
        }

        /// <summary>
        /// Checks if I added vectors in all 4 quadrants
        /// </summary>
        /// <param name="v"></param>
        /// <returns></returns>
        private bool AllQuadrantsOccupied(List<Vector2D>[] v)
        {
            // The result is true only when every one of the four lists has at least one vector.
            if (v[0].Count > 0 && v[1].Count > 0 && v[2].Count > 0 && v[3].Count > 0)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Returns a string describing the curve.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // The text is built from a format string from StringLookup.cvd, filled with lkw and
            // ldk().
            return string.Format(StringLookup.cvd(894746866), lkw, ldk());
        }

        /// <summary>
        /// Evaluates the curve at the given parameter.
        /// </summary>
        /// <param name="u"></param>
        /// <returns></returns>
        public Point3D PointAt(double u)
        {
            // This is the same as Evaluate(u). It takes the rational or plain path by the same
            // IsDirty test.
            return Evaluate(u);
        }

        /// <summary>
        /// Evaluates the curve at the input parameter returns a Point3D.
        /// </summary>
        /// <param name="u">Parameter.</param>
        /// <returns></returns>
        public Point3D Evaluate(double u)
        {
            // When IsDirty is set, the weighted homogeneous sum is used. Otherwise the weights are
            // ignored.
            if (IsDirty)
            {
                return this.EvaluateRational(u);
            }
            return this.EvaluateNonRational(u);
        }

        /// <summary>
        /// Computes the 3D nurbs core function. Assumes the control points are stored in ControlPoints2.
        /// </summary>
        /// <param name="u"></param>
        /// <returns></returns>
        private Point3D EvaluateRational(double u)
        {
            // FindSpan locates the knot span of u. BasisFuns returns lkw+1 values for the control
            // points span−lkw through span.
            int spanIndex = KnotVectorExtender.FindSpan(lkx, ldl(), lkw, u);
            double[] bf = KnotVectorExtender.BasisFuns(lkx, spanIndex, u, lkw);

            Point4D point = new Point4D();
            // The homogeneous control points are blended. For lkw 2 and span 2 these are indices
            // 0, 1 and 2.
            for (int iRow = 0; iRow <= lkw; ++iRow)
                point += bf[iRow] * ControlPoints2[spanIndex - lkw + iRow];

            // Euclid turns the blended four-component point into the 3D result.
            return point.Euclid;

        }

        private Point3D EvaluateNonRational(double u)
        {
            int row;
            Point3D result, cp;
            double f;


            int span = KnotVectorExtender.FindSpan(lkx, ldl(), lkw, u);
            double[] bsplineBasisEval = KnotVectorExtender.BasisFuns(lkx, span, u, lkw);

            result = new Point3D();
            for (row = 0; row <= lkw; row++)
            {
                // The span and index window are the same as in EvaluateRational, but only X, Y and
                // Z are blended and no weight enters the sum.
                cp = ControlPoints2[span - lkw + row];
                f = bsplineBasisEval[row];
                result.X = result.X + f * cp.X;
                result.Y = result.Y + f * cp.Y;
                result.Z = result.Z + f * cp.Z;
            }

            return result;
        }

        /// <summary>
        /// Computes the vectors along and derivatives of the NURBS.
        /// </summary>
        /// <param name="u">[in] Parameter where the vector and derivatives are going to be calculated.</param>
        /// <param name="d">[in] Number of derivatives starting from zero (= the vector).</param>
        /// <returns>An array with all the vector and derivatives Vector3Ds.</returns>
        public Vector3D[] Evaluate(double u, int d)
        {
            // The array has d+1 entries: index 0 is the point and index k the k-th derivative.
            if (IsDirty)
                return EvaluateDerivativesRational(u, d);

            return DerivativeVectors(u, d);
        }

        private Vector3D[] EvaluateDerivativesRational(double u, int d)
        {
            int i, k;

            // HomogeneousDerivatives gives the derivatives of the weighted, four-component curve
            // up to order d. The Cartesian ones are recovered from them below.
            Point4D[] pnt_four = HomogeneousDerivatives(u, d);

            Point3D temp;
            Vector3D[] tv_result = new Vector3D[d + 1];
            for (k = 0; k <= d; k++)
            {
                temp = new Point3D(pnt_four[k].X, pnt_four[k].Y, pnt_four[k].Z);
                // Each order subtracts the lower-order results scaled by llf(k, i) and the weight
                // derivatives, then divides by the weight at u. Order 0 is the point itself, and
                // k=1 gives (A′ − llf(1,1)·w′·C)/w.
                for (i = 1; i <= k; i++)
                {
                    temp -= llf(k, i) * pnt_four[i].W * tv_result[k - i];
                }
                // tv_result[k] depends on all earlier entries, so the loop must run in increasing
                // k.
                tv_result[k] = new Vector3D(temp.X / pnt_four[0].W, temp.Y / pnt_four[0].W, temp.Z / pnt_four[0].W);
            }

            return tv_result;
        }

        #endregion
    }
}
