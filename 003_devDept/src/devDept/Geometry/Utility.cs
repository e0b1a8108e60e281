using System;
using System.Collections.Generic;
using devDept.Geometry.Entities;


namespace devDept.Geometry
{
    public partial class Utility
    {
        /// <summary>
        /// Derives a size-relative tolerance from the coarse sampling's bounding box: its diagonal
        /// times TOL3, never below RelativeTolerance. For example, a box diagonal of 1000 gives
        /// 1000 * TOL3.
        /// </summary>
        internal static double CoarseSamplingTolerance(GEntity entity)
        {
            Point3D[] crs = entity.GetCoarseSampling();
            Point3D min = Point3D.MaxValue;
            Point3D max = Point3D.MinValue;
            // min and max start inverted (MaxValue and MinValue) so the first sampled point
            // replaces both.
            Utility.UpdateMinMax(null, crs, crs.Length, min, max);
            Size3D modelSize = new Size3D(min, max);
            double modelTol = modelSize.Diagonal * Utility.TOL3;
            // The floor keeps very small or degenerate entities, whose diagonal is near zero, from
            // getting a tolerance that nothing could meet.
            if (modelTol < RelativeTolerance)
                modelTol = Utility.RelativeTolerance;
            return modelTol;
        }

        /// <summary>
        /// Intersects the two segments after projecting them onto pln. i0 is set whenever the
        /// supporting lines cross, even when the result is false because the crossing lies outside
        /// one of the segments.
        /// </summary>
        public static bool IntersectionLineLine(IGCurve line1, IGCurve line2, Plane pln, out Point3D i0)
        {
            Segment2D seg1 = new Segment2D(pln.Project(line1.StartPoint), pln.Project(line1.EndPoint));
            Segment2D seg2 = new Segment2D(pln.Project(line2.StartPoint), pln.Project(line2.EndPoint));
            double s, t;
            Point2D inPoint;
            // A false result or a null point means the projected lines give no single crossing,
            // for example when they are parallel.
            if (!Segment2D.IntersectionLineInternal(seg1, seg2, out s, out t, out inPoint) || inPoint == null)
            {
                i0 = null;
                return false;
            }
            i0 = pln.PointAt(inPoint);
            // s and t are the crossing parameters on seg1 and seg2, where 0 and 1 are the segment
            // ends. AngularTolerance is used as slack so that crossings right at an endpoint still
            // count.
            if (s > -AngularTolerance && s < 1 + AngularTolerance && t > -AngularTolerance && t < 1 + AngularTolerance)
                return true;
            return false;
        }

        /// <summary>
        /// Treats two 3D segments as intersecting when their closest points are within tol of each
        /// other and both lie on the segments.
        /// </summary>
        internal static bool IntersectSegmentsWithin(IGCurve line1, IGCurve line2, double tol, out Point3D i0)
        {
            i0 = null;
            Segment3D seg1 = new Segment3D(line1.StartPoint, line1.EndPoint);
            Segment3D seg2 = new Segment3D(line2.StartPoint, line2.EndPoint);
            double s, t;
            Point3D p0, p1;
            // p0 lies on seg1 and p1 on seg2. s and t are their parameters.
            bool intersects = Segment3D.Intersection(seg1, seg2, true, out p0, out p1, out s, out t);
            if (!intersects)
                return false;
            // Skew lines also have closest points, so only a gap of at most tol counts as a
            // crossing.
            if (Point3D.AreEqual(p0, p1, tol))
            {
                // A parameter slightly outside [0,1] is still accepted when the point coincides
                // with a segment end within tol. This keeps end-to-end touches.
                bool insideA = 0.0 <= s && s <= 1.0 || Point3D.AreEqual(p0, seg1.P0, tol) || Point3D.AreEqual(p0, seg1.P1, tol);
                bool insideB = 0.0 <= t && t <= 1.0 || Point3D.AreEqual(p1, seg2.P0, tol) || Point3D.AreEqual(p1, seg2.P1, tol);
                if (insideA && insideB)
                {
                    i0 = p0;
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// IntersectionLineLine Method: Returns true and the intersection if 2 lines intersect each other in the space.   
        /// </summary>
        /// <param name="line1">
        /// Specifies a reference of line1.
        /// </param>
        /// <param name="line2">
        /// Specifies a reference of line2.
        /// </param>
        /// <param name="i0">
        /// Specifies the intersection between two lines in the space.   
        /// </param>
        /// <returns>
        /// To specify whether two lines intersect each other or not.
        /// </returns>
        public static bool IntersectionLineLine(IGCurve line1, IGCurve line2, out Point3D i0)
        {
            // The tolerance scales with the smaller of the two curves, so a short line is not
            // matched with a gap as large as the longer one.
            double eps = Utility.MinBoundingDiagonal(line1, line2);
            return Utility.IntersectSegmentsWithin(line1, line2, eps, out i0);
        }

        /// <summary>
        /// IntersectionLineCircle Method: Returns true and the intersection(s) if a line intersects a circle.   
        /// </summary>
        /// <param name="line">
        /// Specifies a reference of line.
        /// </param>
        /// <param name="arc">
        /// Specifies a reference of arc.
        /// </param>
        /// <param name="pln">
        /// Specifies a plane that the line and arc are in.
        /// </param>
        /// <param name="i0">
        /// Specifies an intersection between a line and a circle.
        /// </param>
        /// <param name="i1">
        /// Specifies an intersection between a line and a circle.
        /// </param>
        /// <returns>
        /// To specify whether a line intersects a circle or not.
        /// </returns>
        public static bool IntersectionLineCircle(GLine line, GCircle arc, Plane pln, out Point3D i0, out Point3D i1)
        {
            return Utility.IntersectionLineCircle(line, arc, pln, false, out i0, out i1);
        
        }

        /// <summary>
        /// IntersectionLineCircle Method: Returns true and the intersection(s) if a line intersects a circle.   
        /// </summary>
        /// <param name="line">
        /// Specifies a reference of line.
        /// </param>
        /// <param name="arc">
        /// Specifies a reference of arc.
        /// </param>
        /// <param name="pln">
        /// Specifies a plane that the line and arc are in.
        /// </param>
        /// <param name="infiniteLine">
        /// To specify whether a line has infinite length.
        /// </param>
        /// <param name="i0">
        /// Specifies an intersection between a line and a circle.
        /// </param>
        /// <param name="i1">
        /// Specifies an intersection between a line and a circle.
        /// </param>
        /// <returns>
        /// To specify whether a line intersects a circle or not.
        /// </returns>
        public static bool IntersectionLineCircle(GLine line, GCircle arc, Plane pln, bool infiniteLine, out Point3D i0, out Point3D i1)
        {
            // 1e-8 is the discriminant band that decides between a miss, a tangency and two
            // crossings.
            return Utility.IntersectLineCircleTolerant(line, arc, pln, infiniteLine, 1e-8, out i0, out i1);

        }


        /// <summary>
        /// Intersects a line with a circle or arc in pln. epsomega is the discriminant band: below
        /// -epsomega there is no crossing, and inside the band the case is tested as a tangency
        /// first. infiniteLine drops the check that the point lies within the line's domain.
        /// </summary>
        internal static bool IntersectLineCircleTolerant(GLine line, GCircle arc, Plane pln, bool infiniteLine, double epsomega, out Point3D i0, out Point3D i1)
        {
            i0 = i1 = null;
            // The work is done on clones, so the caller's line and arc are never moved.
            GLine tmpLine = (GLine)line.Clone();
            GCircle tmpArc = (GCircle)arc.Clone();
            // Moving both curves by the same vector puts the circle centre at the plane origin.
            // The closed form below assumes a circle centred at (0,0) in plane coordinates.
            Vector3D tf= Vector3D.Subtract(pln.Origin, tmpArc.Center);
            tmpArc.Translate(tf); // let's place the center of the circle in the same point
            tmpLine.Translate(tf);
            Point2D start = pln.Project(tmpLine.StartPoint);
            Point2D end = pln.Project(tmpLine.EndPoint);
            double dx, dy, dr, D;
            dx = end.X - start.X;
            dy = end.Y - start.Y;
            dr = Math.Sqrt(dx * dx + dy * dy);
            // D is the 2D cross product of the end points. With dr as the segment length, the
            // crossing exists when r^2*dr^2 - D^2 >= 0. Example: r=1 and a line from (-2,0) to
            // (2,0) give dx=4, dy=0, dr=4, D=0 and a discriminant of 16.
            D = start.X * end.Y - end.X * start.Y;
            double discriminant = tmpArc.Radius * tmpArc.Radius * dr * dr - D * D;
            if (discriminant < -epsomega)
                return false;
            // Near-zero discriminant: the tangent point is the foot of the perpendicular from the
            // centre. It is computed on the original, untranslated curves.
            if (discriminant < epsomega)// tangency
            {
                double t;
                line.ClosestPointTo(arc.Center, out t);
                Point3D closestP = line.PointAt(t);
                // The radius is used as the comparison tolerance here, so the distance check is
                // loose.
                if (AreEqual(Point3D.Distance(closestP, arc.Center), arc.Radius, arc.Radius))
                {
                    if (arc is GArc)
                        ((GArc)arc).ClosestPointTo(closestP, out t);
                    // For an arc, the tangent point must also lie on the arc itself and not only
                    // on its full circle.
                    if (!(arc is GArc) || AreEqual(Point3D.Distance(closestP, arc.PointAt(t)), 0, arc.Radius))
                    {
                        i0 = closestP;
                        return true;
                    }
                }
            }
            // sgn(dy) is taken as +1 when dy is 0, so a horizontal line still gets two distinct x
            // values.
            int sgn = dy < 0 ? -1 : 1;
            double xp, yp;
            // First root of the standard formula. In the example above: xp = (0 + 1*4*4)/16 = 1
            // and yp = 0, giving (1,0). The second root gives (-1,0).
            xp = (D * dy + sgn * dx * Math.Sqrt(discriminant)) / (dr * dr);
            yp = (-D * dx + Math.Abs(dy) * Math.Sqrt(discriminant)) / (dr * dr);
            // Returns null when the root falls outside the line's domain or, for an arc, outside
            // the arc.
            i0 = ValidatedLineCirclePoint(pln, xp, yp, tmpLine, tmpArc, line, infiniteLine);
            // if discriminant==0 ottengo solo 1 soluzione, la uso come soluzione1 e pongo soluzione 2 = null
            if (Math.Abs(discriminant) < Utility.ZERO_TOLERANCE && (i0 != null))
                return true;
            xp = (D * dy - sgn * dx * Math.Sqrt(discriminant)) / (dr * dr);
            yp = (-D * dx - Math.Abs(dy) * Math.Sqrt(discriminant)) / (dr * dr);
            Point3D second = ValidatedLineCirclePoint(pln, xp, yp, tmpLine, tmpArc, line, infiniteLine);
            // Whichever root survives validation ends up in i0. i1 is only filled when both
            // survive.
            if (i0 == null)
                i0 = second; // assegno risultato a i0 senza sovrascritture
            else
                i1 = second;
            return (i0 != null);
        }


        /// <summary>
        /// Maps a plane-local root back to 3D and validates it on the translated curves. The
        /// returned point is taken on lineOrg at the same parameter t. The translated clone keeps
        /// the original's parameterisation, so t names the same point on the untranslated line.
        /// </summary>
        private static Point3D ValidatedLineCirclePoint(Plane pln, double x, double y, GLine line, GCircle inArc, GLine lineOrg, bool infiniteLine)
        {    
            Point2D ptInPlane = new Point2D(x, y);
            Point3D inPoint = pln.PointAt(ptInPlane);
            double t;
            line.Project(inPoint, out t);
            double s;
            inArc.Project(inPoint, out s);
            Point3D ret = null;
            if (inArc is GArc)
            {
                // Domain slack is the domain length times AngularTolerance, so it scales with the
                // parameter range rather than with model size.
                if (Point3D.AreEqual(inArc.PointAt(s), inPoint, inArc.Radius) && inArc.Domain.Includes(s, inArc.Domain.Length * Utility.AngularTolerance) && (infiniteLine || line.Domain.Includes(t, line.Domain.Length * Utility.AngularTolerance)))
                    ret = lineOrg.PointAt(t);
            }
            else
            {
                if (infiniteLine || line.Domain.Includes(t, line.Domain.Length * Utility.AngularTolerance))
                    ret = lineOrg.PointAt(t);
            }
            return ret;
        }

        /// <summary>
        /// IntersectionLineCircle3D Method: Returns true and the intersection(s) if a line intersects a circle. 3D version.   
        /// </summary>
        /// <param name="line">
        /// Specifies a reference of line.
        /// </param>
        /// <param name="circ">
        /// Specifies a reference of circ.
        /// </param>
        /// <param name="i0">
        /// Specifies an intersection between a line and a circle.
        /// </param>
        /// <param name="i1">
        /// Specifies an intersection between a line and a circle.
        /// </param>
        /// <returns>
        /// To specify whether a line intersects a circle or not.
        /// </returns>
        public static bool IntersectionLineCircle3D(GLine line, GCircle circ, out Point3D i0, out Point3D i1)
        {
            // this method computes 3D line circle intersections
            double maxSize = Utility.MinBoundingDiagonal(line, circ);
            return Utility.IntersectLineCircle3DTolerant(line, circ, maxSize, out i0, out i1);
              
        
        }

        /// <summary>
        /// 3D line/circle test. A line lying in the circle's plane is solved in that plane, with up
        /// to two points. Otherwise the line can meet the circle only where it pierces the plane,
        /// so at most i0 is returned.
        /// </summary>
        internal static bool IntersectLineCircle3DTolerant(GLine line, GCircle circ, double maxSize, out Point3D i0, out Point3D i1)
        {
            i0 = i1 = null;
            Plane linePlane = circ.Plane;
            // The line counts as in-plane when its tangent is perpendicular to the plane normal
            // and its start is within AngularTolerance*maxSize of the plane.
            if (Math.Abs(line.StartTangent * linePlane.AxisZ) < Utility.ZERO_TOLERANCE && Math.Abs(linePlane.DistanceTo(line.StartPoint)) < Utility.AngularTolerance * maxSize)
                return IntersectionLineCircle(line, circ, linePlane, false, out i0, out i1);
            Segment3D seg3d = new Segment3D(line.StartPoint, line.EndPoint);
            Point3D inPoint;
            // The pierce point of the line with the circle's plane. It is null when there is none.
            seg3d.IntersectWithInternal(linePlane.Equation, out inPoint, true, false);
            // The pierce point must sit on the circle's rim, that is at Radius from the centre,
            // within maxSize.
            if (inPoint != null && AreEqual(Point3D.Distance(circ.Center, inPoint), circ.Radius, maxSize))
            {
                if (circ is GArc)
                {
                    double s;
                    ((GArc)circ).ClosestPointTo(inPoint, out s);
                    if (Point3D.AreEqual(inPoint, circ.PointAt(s), maxSize))
                    {
                        i0 = inPoint;
                        return true;
                    }
                    else
                        return false;
                }
                else
                {
                    i0 = inPoint;
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// IntersectionCircleCircle Method: Returns true and the intersection(s) if two circles lying in the same plane intersect each other.   
        /// </summary>
        /// <param name="arc1">
        /// Specifies a reference of arc1.
        /// </param>
        /// <param name="arc2">
        /// Specifies a reference of arc2.
        /// </param>
        /// <param name="pln">
        /// Specifies a plane that the arcs are in.
        /// </param>
        /// <param name="i0">
        /// Specifies an intersection between two circles.
        /// </param>
        /// <param name="i1">
        /// Specifies an intersection between two circles.
        /// </param>
        /// <returns>
        /// To specify whether arc1 and arc2 intersect each other or not.
        /// </returns>
        public static bool IntersectionCircleCircle(GCircle arc1, GCircle arc2, Plane pln, out Point3D i0, out Point3D i1)
        {
            // Works in a frame where arc1's centre is at the origin and arc2's centre is on the +X
            // axis. Both crossings are then (x, +h) and (x, -h).
            Point3D xlt0, xlt1;
            Point2D xlp1 = pln.Project(arc1.Center);
            Point2D xlp2 = pln.Project(arc2.Center);
            xlt0 = new Point3D(xlp1.X, xlp1.Y, 0); // arc1
            xlt1 = new Point3D(xlp2.X, xlp2.Y, 0); // arc2
            Transformation xlt = new Translation(-xlp1.X, -xlp1.Y, 0);
            xlt0 = xlt * xlt0;
            xlt1 = xlt * xlt1;
            Vector3D xlv1 = Vector3D.Subtract(xlt1, xlt0);
            // Rotating by minus the angle of the centre-to-centre vector puts arc2's centre on +X.
            Rotation rot = new Rotation(-xlv1.AngleInXY, Vector3D.AxisZ);
            xlt0 = rot * xlt0;
            xlt1 = rot * xlt1;
            double newDist = Point2D.Distance(xlt0, xlt1);
            // Rejected cases: concentric circles, centres farther apart than r1+r2, and one circle
            // strictly inside the other. Each test has AngularTolerance slack so that touching
            // circles still pass.
            if (newDist < Utility.ZERO_TOLERANCE || newDist > (arc1.Radius + arc2.Radius + Utility.AngularTolerance) || (arc1.Radius > (newDist + arc2.Radius + Utility.AngularTolerance)) || (arc2.Radius > (newDist + arc1.Radius + Utility.AngularTolerance)))
            {
                i0 = null;
                i1 = null;
                return false;
            }
            // x = (d^2 - r2^2 + r1^2) / (2d) is where the common chord crosses the centre line.
            // Example: r1=r2=5 and d=6 give x = 36/12 = 3 and h = sqrt(25-9) = 4, so the crossings
            // are (3,4) and (3,-4).
            double commonDist = (newDist * newDist - arc2.Radius * arc2.Radius + arc1.Radius * arc1.Radius) / (2 * newDist); // x in foemle
            double h = 0;
            // |x| about equal to r1 means the circles touch, so there is a single point with h = 0
            // and i1 stays null.
            if (AreEqual(Math.Abs(commonDist), arc1.Radius, Math.Max(commonDist, arc1.Radius)))
            {
                h = 0;
                i1 = null;
            }
            else
            {
                if (commonDist > arc1.Radius)
                {
                    i0 = null;
                    i1 = null;
                    return false; // they don't intersect
                }
                h = Math.Sqrt(arc1.Radius * arc1.Radius - commonDist * commonDist);
                i1 = new Point3D(commonDist, -h, 0);
            }
            i0 = new Point3D(commonDist, h, 0);
            // Undoes the rotation and then the translation, in reverse order, and lifts the point
            // from plane coordinates back into 3D.
            xlt = new Translation(xlp1.X, xlp1.Y, 0) * new Rotation(xlv1.AngleInXY, Vector3D.AxisZ);
            i0 = xlt * i0;
            i0 = pln.PointAt(i0.X, i0.Y);
            if (i1 != null)
            {
                i1 = xlt * i1;
                i1 = pln.PointAt(i1.X, i1.Y);
            }
            // Full circles accept every point. Arcs keep only points that lie within their angular
            // span.
            bool arc1Internal = true, arc2Internal = true;
            if (arc1 is GArc)
                arc1Internal = Utility.IsPointOnArc(arc1, i0);
            if (arc2 is GArc)
                arc2Internal = Utility.IsPointOnArc(arc2, i0);
            bool i0Int = false;
            if (arc1Internal && arc2Internal)
            {
                // Outcome rules: if only one point survives, it is always placed in i0. If both
                // survive, both are kept. If neither survives, the result is false and both are
                // null.
                if (i1 == null) // i0 is internal
                    return true;
                i0Int = true;
            }
            if (i1 != null)
            {
                if (arc1 is GArc)
                    arc1Internal = Utility.IsPointOnArc(arc1, i1);
                if (arc2 is GArc)
                    arc2Internal = Utility.IsPointOnArc(arc2, i1);
                if (arc1Internal && arc2Internal)
                {
                    if (!i0Int)
                    {
                        i0 = i1;
                        i1 = null;
                    }
                    return true;
                }
                else
                    if (i0Int)
                    {
                        i1 = null;
                        return true;
                    }
            }
            i0 = null;
            i1 = null;
            return false; // they don't intersect
        }


        /// <summary>
        /// A point is on the arc when its closest parameter lies in the domain, with
        /// length*AngularTolerance slack, and the point lies within Radius*TOL3 of the arc.
        /// </summary>
        private static bool IsPointOnArc(GCircle arc, Point3D i0)
        {
            GArc arcm = (GArc)arc;
            double s;
            arcm.ClosestParameter(i0, out s);
            return arcm.Domain.Includes(s, arcm.Domain.Length * Utility.AngularTolerance) && Point3D.Distance(arcm.PointAt(s), i0) < (arcm.Radius * Utility.TOL3);
        }
        /// <summary>
        /// IntersectionCircleCircle Method: Returns true and the intersection(s) if two circles (not necessarily lying in the same plane) intersect each other in the space.   
        /// </summary>
        /// <param name="arc1">
        /// Specifies a reference of arc1.
        /// </param>
        /// <param name="arc2">
        /// Specifies a reference of arc2.
        /// </param>
        /// <param name="i0">
        /// Specifies an intersection between two circles. If the two circles only intersect in 1 point, i1 will = null.
        /// </param>
        /// <param name="i1">
        /// Specifies an intersection between two circles.
        /// </param>
        /// <returns>
        /// To specify whether arc1 and arc2 intersect each other or not.
        /// </returns>
        public static bool IntersectionCircleCircle3D(GCircle arc1, GCircle arc2, out Point3D i0, out Point3D i1)
        {
            i0 = null;
            i1 = null;
            Segment3D xls;
            // Circles in different planes can only meet on the line where the two planes
            // intersect.
            Plane pln = arc1.Plane;
            Plane pln2 = arc2.Plane;
            planeIntersectionType pit = Plane.Intersection(pln, pln2, out xls);
            switch (pit)
            {
                case planeIntersectionType.Disjoint:
                    return false;
                case planeIntersectionType.Coincide:
                    // case of arcs in the same plane
                    return IntersectionCircleCircle(arc1, arc2, arc1.Plane, out i0, out i1);
                case planeIntersectionType.UniqueLine:
                    // Projects each centre onto the plane-intersection line. If that line is
                    // farther from a centre than the radius, it misses that circle and so the
                    // circles cannot meet.
                    double t0 = xls.Project(arc1.Center);
                    double t1 = xls.Project(arc2.Center);
                    Point3D inP = xls.PointAt(t0);
                    Point3D inP2 = xls.PointAt(t1);
                    double d1 = Point3D.Distance(inP, arc1.Center);
                    double d2 = Point3D.Distance(inP2, arc2.Center);
                    if (d1 > arc1.Radius + Utility.ZERO_TOLERANCE || d2 > arc2.Radius + Utility.ZERO_TOLERANCE)
                        return false;
                    Vector3D vv = new Vector3D(xls.P0, xls.P1);
                    vv.Normalize();
                    // A segment of length 2*radius centred on the projected centre covers the
                    // whole chord that the line cuts from the circle, since half a chord is never
                    // longer than the radius.
                    GLine l1 = new GLine(inP - (vv * arc1.Radius), inP + (vv * arc1.Radius));
                    GLine l2 = new GLine(inP2 - (vv * arc2.Radius), inP2 + (vv * arc2.Radius));
                    Point3D j1, j0, k0, k1;
                    Utility.IntersectionLineCircle(l1, arc1, arc1.Plane, out j1, out j0);
                    Utility.IntersectionLineCircle(l2, arc2, arc2.Plane, out k0, out k1);
                    if (j1 == null || k0 == null)
                        return false;
                    // The average radius is used as the tolerance when matching a point found on
                    // one circle with a point found on the other.
                    double tol = (arc1.Radius + arc2.Radius) / 2;
                    // Each circle gives up to two points on the shared line. A crossing is a point
                    // that shows up on both circles, and the order of each pair may differ, so the
                    // matches are also tried crosswise.
                    if (Point3D.AreEqual(j1, k0, arc1.Radius))
                    {
                        if (j0 != null && k1 != null && Point3D.AreEqual(j0, k1, tol))
                        {
                            i0 = j1;
                            i1 = j0;
                            return true;
                        }
                        else
                        {
                            i0 = j1;
                            return true;
                        }
                    }
                    else
                    {
                        if (j0 == null && k1 == null)
                            return false;
                        if (j0 != null && k1 != null)
                        {
                            if (Point3D.AreEqual(j0, k1, tol))
                            {
                                i0 = j0;
                                return true;
                            }
                            bool crossed1 = Point3D.AreEqual(j1, k1, tol);
                            bool crossed2 = Point3D.AreEqual(k0, j0, tol);
                            if (crossed1 && crossed2)
                            {
                                i0 = j1;
                                i1 = j0;
                            }
                            else
                                if (crossed1)
                                    i0 = j1;
                                else
                                    if (crossed2)
                                        i0 = k0;
                                    else
                                        return false;
                            return true;
                        }
                        else
                        {
                            if (j0 != null && Point3D.AreEqual(j0, k0, tol))
                            {
                                i0 = j0;
                                return true;
                            }
                            if (k1 != null && Point3D.AreEqual(j1, k1, tol))
                            {
                                i0 = k1;
                                return true;
                            }
                            return false;
                        }
                    }
                default:
                    return false;
            }
        }

        /// <summary>
        /// Intersection2D Method: Returns all intersections between two curves if their planar projections intersect.   
        /// </summary>
        /// <param name="C1">
        /// Specifies a reference of the first curve.
        /// </param>
        /// <param name="C2">
        /// Specifies a reference of the second curve.
        /// </param>
        /// <param name="plane">
        /// Specifies a plane that the curves are planar.
        /// </param>

        public static Point3D[] Intersection2D(IGCurve C1, IGCurve C2, Plane plane)
        {
            Point3D[] inResult;
            List<Point3D> points = new List<Point3D>();
            // The smaller bounding diagonal of the two curves is used to merge duplicate points.
            double accuracy = MinBoundingDiagonal(C1, C2);

            // Simple method starts here
            Point3D int0 = null, int1 = null;
            // Linear paths and composite curves are split into pieces that are intersected one by
            // one. Lines and circles use the closed forms, and everything else goes through the
            // general Intersection.
            bool isPolyC1 = C1 is GCompositeCurve || C1 is GLinearPath;
            bool isPolyC2 = C2 is GCompositeCurve || C2 is GLinearPath;
            if (!isPolyC1 && !isPolyC2)
            {
                if (C1 is GLine)
                {
                    GLine line = (GLine)C1;
                    if (C2 is GCircle)
                    {
                        GCircle circle = (GCircle)C2;
                        Utility.IntersectionLineCircle(line, circle, plane, out int0, out int1);
                    }
                    else
                        if (C2 is GLine)
                        {
                            Segment2D line1 = new Segment2D(plane.Project(line.StartPoint), plane.Project(line.EndPoint));
                            Segment2D line2 = new Segment2D(plane.Project(C2.StartPoint), plane.Project(C2.EndPoint));
                            Point2D p1, p2;
                            // The last argument, 1d, is passed as-is to Segment2D.Intersection. p2
                            // is only set when that call reports a second point, for example for
                            // overlapping segments.
                            Segment2D.Intersection(line1, line2, out p1, out p2, 1d);
                            if (p1 != null)
                                int0 = plane.PointAt(p1);
                            if (p2 != null)
                                int1 = plane.PointAt(p2);
                        }
                        else
                        {
                            inResult = Intersection(C1, C2);
                            if (inResult != null)
                                foreach (Point3D point in inResult)
                                    Utility.AddDistinctPoint(point, points, accuracy, false);
                        }
                }
                else
                    if (C1 is GCircle)
                    {
                        GCircle circle = (GCircle)C1;
                        if (C2 is GCircle)
                        {
                            GCircle circle2 = (GCircle)C2;
                            Utility.IntersectionCircleCircle(circle, circle2, plane, out int0, out int1);
                        }
                        else
                            if (C2 is GLine)
                            {
                                Utility.IntersectionLineCircle((GLine)C2, circle, plane, out int0, out int1);
                            }
                            else
                            {
                                inResult = Intersection(C1, C2);
                                if (inResult != null)
                                    foreach (Point3D point in inResult)
                                        Utility.AddDistinctPoint(point, points, accuracy, false);
                            }
                    }
                    else
                    {
                        inResult = Intersection(C1, C2);
                        if (inResult != null)
                            foreach (Point3D point in inResult)
                                Utility.AddDistinctPoint(point, points, accuracy, false);
                        return points.ToArray();
                    }
                // Both closed-form results go through the same de-duplication, so a tangency
                // reported twice collapses into one point.
                if (int0 != null)
                    Utility.AddDistinctPoint(int0, points, accuracy, false);
                if (int1 != null)
                    Utility.AddDistinctPoint(int1, points, accuracy, false);

                return points.ToArray();
            }
            // simple method done

            // Intersecate C1 oppure C2 é una curva di tipo poly
            if (isPolyC1 && isPolyC2)  // both poly
            {
                List<IGCurve> lines1 = new List<IGCurve>();
                List<IGCurve> lines2 = new List<IGCurve>();
                if (C1 is GLinearPath)
                    lines1.AddRange(((GLinearPath)C1).ConvertToLines());
                else
                    lines1.AddRange(((GCompositeCurve)C1).SplitAtDiscontinuities());
                if (C2 is GLinearPath)
                    lines2.AddRange(((GLinearPath)C2).ConvertToLines());
                else
                    lines2.AddRange(((GCompositeCurve)C2).SplitAtDiscontinuities());
                foreach (IGCurve li1 in lines1)
                    foreach (IGCurve li2 in lines2)
                    {
                        // Recursing on the pieces sends each piece pair back through the
                        // closed-form dispatch above.
                        inResult = Intersection2D(li1, li2, plane);
                        if (inResult != null)
                            foreach (Point3D point in inResult)
                                Utility.AddDistinctPoint(point, points, accuracy, false);
                    }
            }
            else
                if (isPolyC1)
                {
                    List<IGCurve> lines1 = new List<IGCurve>();
                    if (C1 is GLinearPath)
                        lines1.AddRange(((GLinearPath)C1).ConvertToLines());
                    else
                        lines1.AddRange(((GCompositeCurve)C1).SplitAtDiscontinuities());
                    foreach (IGCurve li1 in lines1)
                    {
                        inResult = Intersection2D(li1, C2, plane);
                        if (inResult != null)
                            foreach (Point3D point in inResult)
                                Utility.AddDistinctPoint(point, points, accuracy, false);
                    }
                }
                else
                {
                    List<IGCurve> lines2 = new List<IGCurve>();
                    if (C2 is GLinearPath)
                        lines2.AddRange(((GLinearPath)C2).ConvertToLines());
                    else
                        lines2.AddRange(((GCompositeCurve)C2).SplitAtDiscontinuities());
                    foreach (IGCurve li2 in lines2)
                    {
                        inResult = Intersection2D(C1, li2, plane);
                        if (inResult != null)
                            foreach (Point3D point in inResult)
                                Utility.AddDistinctPoint(point, points, accuracy, false);
                    }
                }
            return points.ToArray();
        }


        /// <summary>
        /// Intersection Method: Returns all points of intersection between two curves which may not necessarily lie in the same plane.   
        /// </summary>
        /// <param name="C1">
        /// Specifies a reference of the first curve.
        /// </param>
        /// <param name="C2">
        /// Specifies a reference of the second curve.
        /// </param>
        /// <param name="computeParameters">
        /// Specifies whether compute parameters of the intersection points on the curves.
        /// </param>
        public static Point3D[] Intersection(IGCurve C1, IGCurve C2, bool computeParameters = true)
        {
            List<Point3D> points = new List<Point3D>();
            List<IGCurve> lines1 = new List<IGCurve>();
            List<IGCurve> lines2 = new List<IGCurve>();
            if (C1 is GLinearPath)
                lines1.AddRange(((GLinearPath)C1).ConvertToLines());
            else
                if (C1 is GCompositeCurve)
                    lines1.AddRange(((GCompositeCurve)C1).SplitAtDiscontinuities());
                else
                    lines1.Add(C1);
            if (C2 is GLinearPath)
                lines2.AddRange(((GLinearPath)C2).ConvertToLines());
            else
                if (C2 is GCompositeCurve)
                    lines2.AddRange(((GCompositeCurve)C2).SplitAtDiscontinuities());
                else
                    lines2.Add(C2);

            foreach (IGCurve li1 in lines1)
                foreach (IGCurve li2 in lines2)
                {
                    // A line pair solved directly adds its points, and the loop moves on to the
                    // next piece of lines2 for this li1.
                    if (GLine.TryIntersectLines(li1, li2, points, 0))
                        continue;
                    IGCurve[] lines1decomposed = new IGCurve[1];
                    IGCurve[] lines2decomposed = new IGCurve[1];

                    // GCurve pieces are cloned so that splitting never changes the caller's
                    // curves.
                    GCurve nli1 = li1 is GCurve ? (GCurve)li1.Clone() : li1.GetNurbsForm();
                    GCurve nli2 = li2 is GCurve ? (GCurve)li2.Clone() : li2.GetNurbsForm();
                        
                    // A degree-1 NURBS with more than 4 knots has several linear spans, so it is
                    // split into single spans.
                    if (nli1.Degree == 1 && nli1.KnotVector.Length > 4)
                        lines1decomposed = nli1.SplitAtDiscontinuities(true);
                    else
                        lines1decomposed[0] = nli1;
                    if (nli2.Degree == 1 && nli2.KnotVector.Length > 4)
                        lines2decomposed = nli2.SplitAtDiscontinuities(true);
                    else
                        lines2decomposed[0] = nli2;
                    foreach (IGCurve decomp_li1 in lines1decomposed)
                        foreach (IGCurve decomp_li2 in lines2decomposed)
                        {
                            Point3D bBoxMin1, bBoxMax1, bBoxMin2, bBoxMax2;
                            ((GCurve)decomp_li1).ControlBoundingBox(out bBoxMin1, out bBoxMax1);
                            ((GCurve)decomp_li2).ControlBoundingBox(out bBoxMin2, out bBoxMax2);
                            // A quick rejection test using control-polygon bounding boxes, which
                            // contain the curve.
                            if (DoOverlapOrTouch(bBoxMin1, bBoxMax1, bBoxMin2, bBoxMax2))
                            {
                                double tol;
                                Size3D size1 = new Size3D(bBoxMin1, bBoxMax1);
                                Size3D size2 = new Size3D(bBoxMin2, bBoxMax2);
                                tol = Math.Min(size1.Diagonal, size2.Diagonal);
                                Point3D[] inRes = Utility.IntersectCurveSpans((GCurve)decomp_li1, (GCurve)decomp_li2, 0, tol);
                                foreach (Point3D point in inRes)
                                {
                                    bool added = Utility.AddDistinctPoint(point, points, tol, false);
                                    if (computeParameters)
                                    {
                                        InterPoint p = (InterPoint)point;
                                        if (added)
                                        {
                                            // Span parameters are local to the piece. When C1 was
                                            // split, or is a circle or ellipse, u is recomputed on
                                            // C1 itself so that it refers to the whole curve.
                                            if (lines1.Count > 1 || lines1decomposed.Length > 1 || C1 is GCircle || C1 is GEllipse)
                                            {
                                                double t; // current t
                                                C1.ClosestPointTo(p, out t); // It'd be enough to compute the correct inter point on a curve
                                                p.u = t;
                                            }
                                        }
                                        if (added)
                                        {
                                            // The same rule applies for C2 and the s parameter.
                                            if (lines2.Count > 1  || lines2decomposed.Length > 1 || C2 is GCircle || C2 is GEllipse)
                                            {
                                                double t; // current t
                                                C2.ClosestPointTo(p, out t); // It'd be enough to compute the correct inter point on a curve
                                                p.s = t;
                                            }
                                        }
                                    }
                                }
                            }
                        }
                }
            return points.ToArray();
        }

        /// <summary>
        /// Intersection Method: Returns all points of intersection between two curves which may not necessarily lie in the same plane.   
        /// </summary>
        /// <param name="C1">
        /// Specifies a reference of the first curve.
        /// </param>
        /// <param name="C2">
        /// Specifies a reference of the second curve.
        /// </param>
        /// <param name="maxGap">
        /// Specifies the fuzz to consider.
        /// </param>
        public static Point3D[] Intersection(IGCurve C1, IGCurve C2, double maxGap)
        {
            List<Point3D> points = new List<Point3D>();
            if (GLine.TryIntersectLines(C1, C2, points, maxGap))
                return points.ToArray();
            Point3D i0;
            if (Utility.TryFindClosedCurveTouch(C1, C2, maxGap, out i0))
                return new Point3D[] { i0 };
            GCurve nli1 = C1 is GCurve ? (GCurve)(C1) : C1.GetNurbsForm();
            GCurve nli2 = C2 is GCurve ? (GCurve)(C2) : C2.GetNurbsForm();
            object ed1 = null, ed2 = null;
            // For IEvaluable curves, the NURBS copy temporarily carries the original curve in
            // EntityData. The previous EntityData is saved so that it can be put back afterwards.
            if (C1 is IEvaluable)
            {
                ed1 = ((GEntity)C1).EntityData;
                nli1.EntityData = C1;
            }
            if (C2 is IEvaluable)
            {
                ed2 = ((GEntity)C2).EntityData;
                nli2.EntityData = C2;
            }
            Point3D bBoxMin1, bBoxMax1, bBoxMin2, bBoxMax2;
            // Boxes are grown by maxGap so that curves separated by a gap smaller than maxGap are
            // not rejected.
            nli1.ControlBoundingBox(maxGap, out bBoxMin1, out bBoxMax1);
            nli2.ControlBoundingBox(maxGap, out bBoxMin2, out bBoxMax2);
            if (!DoOverlapOrTouch(bBoxMin1, bBoxMax1, bBoxMin2, bBoxMax2))
            {
                if (ed1 != null)
                    ((GEntity)C1).EntityData = ed1;
                if (ed2 != null)
                    ((GEntity)C2).EntityData = ed2;
                return new Point3D[] { };
            }
            double tol;
            Size3D size1 = new Size3D(bBoxMin1, bBoxMax1);
            Size3D size2 = new Size3D(bBoxMin2, bBoxMax2);
            tol = Math.Min(size1.Diagonal, size2.Diagonal);
            Point3D[] res = Utility.IntersectCurveSpans(nli1, nli2, maxGap, tol);
            if (ed1 != null)
                ((GEntity)C1).EntityData = ed1;
            if (ed2 != null)
                ((GEntity)C2).EntityData = ed2;
            return res;
        }

        /// <summary>
        /// Checks whether a closed circle or ellipse touches an end of an open curve. Only the
        /// closed curve's domain points at 0, 1/4, 1/2 and 3/4 are sampled, so a touch elsewhere is
        /// not found here.
        /// </summary>
        private static bool TryFindClosedCurveTouch(IGCurve a, IGCurve b, double maxGap, out Point3D k0)
        {
            k0 = null;
            IGCurve closing = null;
            IGCurve curve = null;
            if ((a is GCircle || a is GEllipse) && a.IsClosed) closing = a;
            else if ((b is GCircle || b is GEllipse) && b.IsClosed) closing = b;

            // Only open curves qualify. If both curves are closed, curve stays null and the result
            // is false.
            if (!a.IsClosed) curve = a;
            else if (!b.IsClosed) curve = b;
            if (closing != null && curve != null)
            {
                for (int i = 0; i < 4; i++)
                {
                    Point3D cpt;
                    double t = closing.Domain.ParameterAt((double)i / 4);
                    cpt = closing.PointAt(t);
                    if (cpt.DistanceTo(curve.StartPoint) < maxGap || cpt.DistanceTo(curve.EndPoint) < maxGap)
                    {
                        k0 = cpt;
                        return true;

                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Splits both curves into cuspidal spans, then runs a solver from the domain midpoints of
        /// each span pair whose boxes overlap. Duplicate hits are merged within accuracy.
        /// </summary>
        internal static Point3D[] IntersectCurveSpans(GCurve c1, GCurve c2, double maxGap, double accuracy)
        {
            InterPoint rs;
            List<Point3D> points = new List<Point3D>();

            LinkedList<CurvePatch> cuspidalList, cuspidalList2;
            // A false result means no span boxes overlap, so the result is empty.
            bool noIntersections = !GCurve.FindOverlappingSegments(c1, c2, maxGap, out cuspidalList, out cuspidalList2, accuracy);
            if (noIntersections)
                return points.ToArray();


            foreach (CurvePatch spanB in cuspidalList2)   // for each non-empty span's subcurves bounding box of the second curve                  
                foreach (CurvePatch spanA in cuspidalList)  // for each non-empty span's subcurves bounding box of the first curve
                {

                    Point3D boxMin1, boxMax1, boxMin2, boxMax2;
                    Size3D boxSize;
                    spanA.GetBoundingBox(out boxMin1, out boxMax1, out boxSize);
                    spanB.GetBoundingBox(out boxMin2, out boxMax2, out boxSize);
                    if (DoOverlapOrTouch(boxMin1, boxMax1, boxMin2, boxMax2, accuracy))
                    {
                        CurvePatch spanA2 = spanA, spanB2 = spanB;
                        if (GCurve.FindIntersection(
                            spanA2, spanB2, spanA2.Domain.Low + spanA2.Domain.Length / 2, spanB2.Domain.Low + spanB2.Domain.Length / 2, out rs, accuracy, 
                            maxGap))
                        
                        {
                            // found the intersection point between two spans
                            if (!((rs.u > spanA2.Domain.Low || AreEqual(rs.u, spanA2.Domain.Low, spanA2.Domain.Length * 10)) &&
                                (rs.u <= spanA2.Domain.High || AreEqual(rs.u, spanA2.Domain.High, spanA2.Domain.Length * 10)) &&
                                (rs.s >= spanB2.Domain.Low || AreEqual(rs.s, spanB2.Domain.Low, spanB2.Domain.Length * 10)) &&
                                (rs.s <= spanB2.Domain.High || AreEqual(rs.s, spanB2.Domain.High, spanB2.Domain.Length * 10))))
                                continue;
                            if (Utility.AddDistinctPoint(rs, points, accuracy, false))
                            {
                                Vector3D firstCTangent = spanA.TangentAt(rs.u), secondCTangent = spanB.TangentAt(rs.s);

                                // Tangents that are almost parallel, with a dot product above
                                // 0.94, mark a grazing or overlapping contact. In that case the
                                // junction points between the two spans are collected as well.
                                if (Math.Abs(firstCTangent * secondCTangent) > 0.94)
                                {
                                    Utility.CollectJunctionPoints(spanA, spanB, points, accuracy, maxGap);
                                }
                            }
                        }
                    }
                }
            return points.ToArray();
        }
    }
}
