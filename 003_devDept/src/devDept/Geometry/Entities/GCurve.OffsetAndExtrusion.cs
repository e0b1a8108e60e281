using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Xml.Linq;
using devDept.Eyeshot;

namespace devDept.Geometry.Entities
{
    public partial class GCurve : GNurbsBase, IGCurve, ICloneable
    {
        #region Client methods

        public override string Dump()
        {
            System.Text.StringBuilder strDump = new System.Text.StringBuilder(base.Dump());

            strDump.Append(IsValid() ? "Has valid geometry. " : "CAUTION! Geometry is not valid! ");
            strDump.Append(IsClosed ? "Is closed. " : "Is NOT closed. ");
            strDump.Append(IsRational ? "Is rational. " : "Is NOT rational. ");
            strDump.Append("(Tolerances below refer to this instance.)");

            strDump.Append(Environment.NewLine);

            bool isPlanar = IsPlanar(Utility.AngularTolerance, out Plane tempPlane);
            strDump.AppendLine("Default tolerance: " + Utility.AngularTolerance.ToString("G15") + ". Curve is " + (isPlanar ? "" : "NOT") + " planar");
            strDump.AppendLine("Start point: " + StartPoint);
            strDump.AppendLine("End point: " + EndPoint);
            strDump.AppendLine("Degree: " + this.degree);
            strDump.AppendLine("KnotVector length: " + GetControlPointCount());
            strDump.AppendLine("Domain: [" + this.Domain.Low.ToString("G15") + ", " + this.Domain.High.ToString("G15") + "]");
            strDump.AppendLine("More info requires debug on something");
            strDump.AppendLine("Length: " + this.Length().ToString("G15"));

            return strDump.ToString();
        }

        public IGCurve Offset(double amount, Vector3D planeNormal)
        {
            Point3D min, max;
            Size3D size;
            GetBoundingBox(out min, out max, out size);

            // The default tolerance is a ten-thousandth of the bounding box diagonal, so it scales
            // with the size of the curve.
            var tolerance = size.Diagonal * 0.0001;

            return Offset(amount, planeNormal, tolerance, false);
        }

        /// <summary>
        /// The sharp flag is not used in this overload; the offset goes through the interpolation
        /// in CreateOffsetCurve and may come back null.
        /// </summary>
        public IGCurve Offset(double amount, Vector3D planeNormal, double tolerance, bool sharp)
        {
            GCurve offsetCurve;
            this.TryCreateOffset(amount, planeNormal, tolerance, out offsetCurve);

            return offsetCurve;
        }

        /// <summary>
        /// Returns null for a non-planar curve. The offset and a reversed copy, or the reversed
        /// offset and the copy, form one consistently oriented boundary; an open curve is closed
        /// with two lines joining their ends.
        /// </summary>
        public GRegion OffsetToRegion(double amount, double tolerance, bool sharp)
        {
            if (IsPlanar(Utility.AngularTolerance, out Plane plane))
            {
                IGCurve c1 = Offset(amount, plane.AxisZ, tolerance, sharp);
                if (c1 == null)
                    return null;
                IGCurve c2 = (IGCurve)Clone();

                // The side to reverse depends on the sign of amount, so the two curves always run
                // in opposite directions.
                if (amount > 0)
                    c2.Reverse();
                else
                    c1.Reverse();

                if (IsClosed)
                    return new GRegion(new[] { c2, c1 }, plane);
                else
                {
                    // Lines join the end of c1 to the start of c2 and the end of c2 to the start
                    // of c1, which makes the loop l1, c2, l2, c1 continuous.
                    GLine l1 = new GLine(c1.EndPoint, c2.StartPoint);
                    GLine l2 = new GLine(c2.EndPoint, c1.StartPoint);
                    return new GRegion(new GCompositeCurve(new[] { l1, c2, l2, c1 }, false), plane, false);
                }
            }

            return null;
        }

        public Point3D[] GetPointsByLength(double length)
        {
            // A step that is zero, negative or below 1e-12 returns an empty array rather than
            // dividing by it.
            if (length < 1e-12) return new Point3D[0];
            return SamplePointsByLength(this, length);
        }

        internal static Point3D[] SamplePointsByLength(IGCurve curve, double length)
        {
            double curveLength = curve.Length();
            double frac = curveLength / length;

            // Example: a length of 10 with a sampling step of 3 gives frac 3.33, n0 3 and n1 4; a
            // step of 2.5 gives exactly 4 spans.
            int n1 = (int)Math.Ceiling(frac);
            int n0 = (int)Math.Truncate(frac);

            // If gap is tight, it adapts the list size
            int n = (frac - n0 < length * Utility.RelativeTolerance) ? n0 : n1;

            // A closed curve needs at least three spans, otherwise the samples collapse onto its
            // shared start and end point; it falls back to thirds by arc length.
            if (curve.IsClosed && n < 3)
            {
                double l3 = curveLength / 3;
                double param;
                curve.GetParamFromLength(l3, out param);
                var p1 = curve.PointAt(param);
                curve.GetParamFromLength(l3 * 2.0, out param);
                var p2 = curve.PointAt(param);

                return new[] { curve.StartPoint, p1, p2, curve.EndPoint };
            }
            else if (n < 2)
                return new[] { curve.StartPoint, curve.EndPoint };

            // n spans need n + 1 points, with index 0 at the domain start and index n at the end.
            var res = new Point3D[n + 1];

            var l = curveLength / n;
            double p;
            // A GCurve stores a PointTangent carrying the first derivative, so callers can read
            // the tangent at each sample; other curves store plain points.
            if (curve is GCurve gCurve)
            {
                Vector3D[] tempDer = gCurve.Evaluate(curve.Domain.Low, 1);
                res[0] = new PointTangent(tempDer[0].X, tempDer[0].Y, tempDer[0].Z, tempDer[1].X, tempDer[1].Y, tempDer[1].Z);
            }
            else
                res[0] = curve.PointAt(curve.Domain.Low);

            for (int i = 1; i < n + 1; i++)
            {
                curve.GetParamFromLength(i * l, out p);

                if (curve is GCurve curve1)
                {
                    Vector3D[] der = curve1.Evaluate(p, 1);
                    res[i] = new PointTangent(der[0].X, der[0].Y, der[0].Z, der[1].X, der[1].Y, der[1].Z);
                }
                else
                    res[i] = curve.PointAt(p);
            }

            return res;
        }

        public Point3D[] GetPointsByLengthPerSegment(double length)
        {
            // NOTE: Return not per segment
            return GetPointsByLength(length);
        }

        public void GetTightBBox(out Point3D boxMin, out Point3D boxMax)
        {
            // For degree 1 the curve runs through its control points, so the control box is
            // already tight.
            if (degree == 1)
            {
                ControlBoundingBox(out boxMin, out boxMax);
                return;
            }
            ComputeTightBoundingBox(out boxMin, out boxMax);
        }

        public bool IsLinear(double tol, out Segment3D line)
        {
            // Two control points are taken as a line at once, without any tolerance check.
            if (ControlPoints2.Length == 2)
            {
                line = new Segment3D(ControlPoints2[0].Euclid, ControlPoints2[1].Euclid);
                return true;
            }

            Segment3D s1;
            int i, cpCount = this.ControlPoints2.Length;
            line = null;
            // Closed curves and curves with fewer than two control points are never reported as
            // linear.
            if (IsClosed || cpCount < 2)
                return false;
            // A tolerance of zero or less is replaced by 1e-12.
            if (tol <= 0)
                tol = 1e-12;

            double lengthSquared = double.MinValue;
            s1 = null;
            // The longest control polygon leg is used as the reference line, to keep a short,
            // badly oriented leg from deciding the result.
            for (i = 0; i < GetControlPointCount() - 1; i++)
            {
                var s = new Segment3D(ControlPoints2[i].Euclid, ControlPoints2[i + 1].Euclid);

                var l = s.LengthSquared;

                if (l > lengthSquared)
                {
                    s1 = s;
                    lengthSquared = l;
                }
            }

            if (s1 != null)
            {
                // If even the longest leg has zero length, all control points coincide and there
                // is no line.
                if (s1.IsPoint)
                    return false;

                double tolSquared = tol * tol;

                foreach (var p in ControlPoints2)
                {
                    var cp = p.Euclid;
                    var param = s1.Project(cp);

                    if (Point3D.DistanceSquared(cp, s1.PointAt(param)) > tolSquared)
                        return false;
                }
            }

            // The returned line spans the curve ends, not the reference leg.
            line = new Segment3D(StartPoint, EndPoint);
            return true;
        }

        public bool IsPlanar(double tol, out Plane plane)
        {
            plane = null;

            var retVal = false;
            Vector3D tan;

            Interval dom = this.Domain;
            EvaluateTangent(dom.Low, out Point3D startPoint, out tan);

            var line = IsLinear(tol, out Segment3D s);
            if (line)
            {
                var l = new GLine(startPoint, EndPoint);

                // If the line gives no plane within the tolerance, a retry with zero tolerance
                // picks one of the planes through it.
                if (!l.InPlane(out plane, tol))
                    l.InPlane(out plane, 0);

                retVal = true;
            }
            else if (GetControlPointCount() >= 3)
            {
                Point3D p1, p2;
                p1 = p2 = startPoint;
                double maxLen = 0;

                // With many control points, every coeff-th point is tested, so the pair search
                // stays near 64 by 64. Example: 200 points give coeff 3.
                var coeff = GetControlPointCount() / 64;

                if (coeff < 1)
                    coeff = 1;

                // Find the 2 control points spanning the largest triangle with the start point
                for (int i = 1; i < GetControlPointCount(); i += coeff)
                {
                    var cp1 = ControlPoints2[i].Euclid;

                    for (int j = i + coeff; j < GetControlPointCount(); j += coeff)
                    {
                        var cp2 = ControlPoints2[j].Euclid;

                        var len = Vector3D.Cross(
                            Vector3D.Subtract(cp1, startPoint),
                            Vector3D.Subtract(cp2, startPoint)
                        ).Length;

                        if (len > maxLen)
                        {
                            maxLen = len;

                            p1 = cp1;
                            p2 = cp2;
                        }
                    }
                }

                var solution = new Plane();

                if (solution.CreateFromPoints(startPoint, p1, p2))
                {
                    Vector3D x = solution.AxisX, y = solution.AxisY;
                    Vector2D dir = new Vector2D(tan * solution.AxisX, tan * solution.AxisY);

                    if (dir.Normalize())
                    {
                        // Tangent components within about the square root of double precision of
                        // an axis are snapped to it, which keeps the plane axes exact.
                        const double axisTolerance = 1.490116119385e-08;

                        if (Math.Abs(dir.Y) <= axisTolerance)
                        {
                            dir.X = dir.X >= 0 ? 1 : -1;
                            dir.Y = 0;
                        }
                        else if (Math.Abs(dir.X) <= axisTolerance)
                        {
                            dir.Y = dir.Y >= 0 ? 1 : -1;
                            dir.X = 0;
                        }

                        x = solution.AxisX;
                        y = solution.AxisY;
                        // The plane is rotated within itself so that its X axis follows the start
                        // tangent; the normal stays the same.
                        Vector3D axisX = dir.X * x + dir.Y * y;
                        Vector3D axisY = dir.X * y - dir.Y * x;

                        solution = new Plane(solution.Origin, axisX, axisY);
                    }

                    retVal = IsInPlane(solution, tol);

                    if (retVal)
                    {
                        if (!IsClosed)
                            plane = solution;
                        else
                        {
                            int count = ControlPoints2.Length;
                            Point2D[] projected = new Point2D[count];

                            for (int k = 0; k < count; k++)
                                projected[k] = solution.Project(ControlPoints2[k].Euclid);

                            // For a closed planar curve, the plane is flipped when the projected
                            // control polygon runs clockwise, so the normal follows the curve's
                            // winding.
                            if (Utility.IsOrientedClockwise(projected))
                                solution.Flip();

                            plane = solution;
                        }
                    }
                }
            }

            return retVal;
        }

        public bool IsInPlane(Plane plane, double tol)
        {
            // An invalid curve is never in a plane; otherwise every control point must lie within
            // tol of it, and by the convex hull property the whole curve then does.
            var retVal = IsValid();

            for (int i = 0; retVal && i < GetControlPointCount(); i++)
            {
                var p1 = ControlPoints2[i].Euclid;
                if (Math.Abs(plane.DistanceTo(p1)) > tol)
                {
                    retVal = false;
                    break;
                }
            }

            return retVal;
        }

        internal int GetSpanCount()
        {
            return KnotVectorExtender.SpanCount(knots, degree, GetControlPointCount());
        }

        internal int GetMultiplicity(int i)
        {
            return KnotVectorExtender.Multiplicity(knots, i);
        }

        public override Size3D ControlBoundingBox()
        {
            Point3D boundsMin, boundsMax;
            Utility.ComputeControlPointBounds(ControlPoints2, GetControlPointCount(), out boundsMin, out boundsMax);
            return new Size3D(boundsMin, boundsMax);
        }

        public override void ControlBoundingBox(out Point3D min, out Point3D max)
        {
            Utility.ComputeControlPointBounds(ControlPoints2, GetControlPointCount(), out min, out max);
        }

        public double ControlLength()
        {
            double res = 0;
            // Expects at least one control point; the sum is of the control polygon legs.
            double[] controlLengths = new double[GetControlPointCount() - 1];
            for (var i = 0; i < GetControlPointCount() - 1; i++)
            {
                controlLengths[i] = Point3D.Distance(ControlPoints2[i].Euclid, ControlPoints2[i + 1].Euclid);
                res += controlLengths[i];
            }
            return res;
        }

        /// <summary>
        /// The result is the sum of the squared leg lengths, not the square of ControlLength.
        /// </summary>
        public double ControlLengthSquared()
        {
            double res = 0;
            double[] controlLengths = new double[GetControlPointCount() - 1];
            for (var i = 0; i < GetControlPointCount() - 1; i++)
            {
                controlLengths[i] = Point3D.DistanceSquared(ControlPoints2[i].Euclid, ControlPoints2[i + 1].Euclid);
                res += controlLengths[i];
            }
            return res;
        }

        //Used for serialization/deserialization.
        public override devDept.Serialization.GEntitySurrogate ConvertToSurrogate()
        {
            return new devDept.Serialization.GCurveSurrogate(this);
        }

        public override void GetObjectData(SerializationInfo info, StreamingContext ctxt)
        {
            base.GetObjectData(info, ctxt);
            info.AddValue("knots", knots);
            info.AddValue("degree", degree);
            info.AddValue("Pw", ControlPoints2);
        }

        public override Point3D[] GetCoarseSampling()
        {
            return new[] {
                this.StartPoint,
                Evaluate(Domain.Low + Domain.Length/3.0),
                Evaluate(Domain.Low + (2.0 * Domain.Length / 3.0)),
                EndPoint
            };
        }

        /// <summary>
        /// Knots and control points are deep-copied, so the trim curve can be edited without
        /// changing this curve; cachedPlane is shared.
        /// </summary>
        public GTrimCurve GetTrimCurve()
        {
            GTrimCurve res = new GTrimCurve();

            res.degree = this.degree;
            res.knots = this.knots.ToArray();
            res.ControlPoints2 = new Point4D[this.ControlPoints2.Length];
            for (int i = 0; i < this.ControlPoints2.Length; i++)
                res.ControlPoints2[i] = (Point4D)this.ControlPoints2[i].Clone();

            res.IsBooleanCut = this.IsBooleanCut;
            res.cachedPlane = this.cachedPlane;
            res.IsDirty = this.IsDirty;
            res.EdgeIndex = EdgeIndex;
            res.FromBooleanIntersection = FromBooleanIntersection;
            // The flag is cleared on this curve, not on the copy.
            geometricalAttributesDirty = false;

            if (tempDropLoopsVertices != null)
            {
                int l = tempDropLoopsVertices.Length;
                res.tempDropLoopsVertices = new Point3D[l];

                for (int i = 0; i < l; i++)
                    res.tempDropLoopsVertices[i] = (Point3D)tempDropLoopsVertices[i].Clone();
            }

            return res;
        }

        public GTrimCurve GetTrimCurve(IGCurve edge)
        {
            GTrimCurve res = GetTrimCurve();
            res.Edge = edge;

            if (edge != null)
            {
                // The edge index is taken from the edge only when this curve has none of its own.
                if (edge.EdgeIndex != -1 && this.EdgeIndex == -1)
                    ((IGCurve)res).EdgeIndex = edge.EdgeIndex;

                if (edge.FromBooleanIntersection)
                    res.FromBooleanIntersection = true;
            }

            res.EntityData = EntityData;

            return res;
        }

        internal GTrimCurve GetTrimCurveAtIndex(IGCurve edge, int index)
        {
            GTrimCurve res = GetTrimCurve();
            res.Edge = edge;
            res.Index = index;
            res.EntityData = EntityData;

            return res;
        }

        /// <summary>
        /// The knot and control point arrays are shared, not copied, so changes to either object
        /// show in the other.
        /// </summary>
        internal CurvePatch ToCurveStateSnapshot()
        {
            CurvePatch res = new CurvePatch();
            res.degree = degree;
            res.knots = knots;
            res.Pw = ControlPoints2;
            res.IsBooleanCut = IsBooleanCut;
            res.cachedPlane = cachedPlane;
            res.IsDirty = IsDirty;

            return res;
        }

        #endregion

        #region Sweep/Revolve/Offset

        /// <summary>
        /// Extrudes open curve along its normal along manually provided direction.
        /// </summary>
        /// <param name="gLine">GLine defining clenched translation applied to each control point</param>
        /// <returns>GSurfaces[].</returns>
        public GSurface[] ExtrudeAsSurface(GLine gLine)
        {
            return ExtrudeAsSurface(gLine.Direction);
        }

        /// <summary>
        /// Extrudes the open curve along its normal along manually provided direction.
        /// </summary>
        /// <param name="dx">Single delta amount along x-axis.</param>
        /// <param name="dy">Single delta amount along y-axis.</param>
        /// <param name="dz">Single delta amount along z-axis.</param>
        /// <returns>GSurfaces[].</returns>
        public GSurface[] ExtrudeAsSurface(double dx, double dy, double dz)
        {
            return ExtrudeAsSurface(new Vector3D(dx, dy, dz));
        }

        /// <summary>
        /// Extrudes the curve along its normal along a provided vector.
        /// </summary>
        /// <param name="amount">GLine defining clenched translation applied to each control point</param>
        /// <returns>GSurfaces[].</returns>
        public GSurface[] ExtrudeAsSurface(Vector3D amount)
        {
            var surf = ToTabulatedSurfaces(amount);

            return surf;
        }

        /// <summary>
        /// Extrudes a curve along the specified amount, defining a direction that is used for extrusion. The direction is tilted using a draftAngle.
        /// </summary>
        /// <param name="amount"> Indicate in which direction the curve should be extruded. </param>
        /// <param name="draftAngleInRadians"> The angle, in radians between -PI/2 and PI/2, defining to which direction the path should be tilted.
        /// <para>Negative values tilt the direction towards the outside of the surfaces generated.</para>
        /// <para>Positive values tilt the direction towards the inside of the surface generated.</para>
        /// </param>
        /// <param name="tolerance"> Sets the tolerance used for extrusion with draft angle. </param>
        /// <returns>GSurfaces[].</returns>
        /// <exception cref="EyeshotException">draftAngleInRadians is out of range.</exception>
        public GSurface[] ExtrudeAsSurface(Vector3D amount, double draftAngleInRadians, double tolerance)
        {
            // The draft angle must lie within plus or minus pi/2.
            if (Math.Abs(draftAngleInRadians) > 1.5707963257948965)
                throw new EyeshotException("Wrong value for draftAngle parameter.");

            // A draft angle equal to zero within the given comparison tolerance falls back to a
            // plain extrusion.
            if (Utility.AreEqual(0, draftAngleInRadians, 6.283185307179586))
                return ToTabulatedSurfaces(amount);

            var direction = (Vector3D)amount.Clone();
            direction.Normalize();

            var offsetDistance = GetOffsetDistance(direction, amount, draftAngleInRadians);
            // The offset is built with the base knots, so the base curve and the translated offset
            // share a parametrization for the ruled surface.
            var c1 = CreateOffsetCurve(offsetDistance, direction, tolerance, true, out GCurve baseCurve);
            c1.Translate(amount);

            return new[] { GSurface.Ruled(baseCurve, c1) };
        }

        /// <summary>
        /// Extrudes the curve along the specified amount, defining a direction that is used for extrusion.
        /// </summary>
        /// <param name="gLine"> GLine defining clenched translation applied to each control point </param>
        /// <param name="tolerance"> Sets the tolerance used for extrusion. </param>
        /// <returns>GBrep.</returns>
        public GBrep ExtrudeAsBrep(GLine gLine, double tolerance = 0)
        {
            return GBrep.GetExtrusionBrep(this, null, gLine.Direction, capEnds: false, false, tolerance);
        }

        /// <summary>
        /// Extrudes the curve along its normal along the specified amount, defining a direction that is used for extrusion.
        /// </summary>
        /// <param name="dx">Single delta amount along x-axis.</param>
        /// <param name="dy">Single delta amount along y-axis.</param>
        /// <param name="dz">Single delta amount along z-axis.</param>
        /// <param name="tolerance">Sets the tolerance used for extrusion.</param>
        /// <returns>GBrep.</returns>
        public GBrep ExtrudeAsBrep(double dx, double dy, double dz, double tolerance = 0)
        {
            return GBrep.GetExtrusionBrep(this, null, new Vector3D(dx, dy, dz), capEnds: false, false, tolerance);
        }

        /// <summary>
        /// Extrudes a curve along the specified amount, defining a direction that is used for extrusion.
        /// The direction is tilted using a <paramref name="draftAngleInRadians"/>.
        /// </summary>
        /// <param name="amount"> Indicate in which direction the profile should be extruded. </param>
        /// <param name="draftAngleInRadians"> The angle, in radians between -PI/2 and PI/2, defining to which direction the path should be tilted.
        /// <para>Negative values tilt the direction towards the inside of the solid generated.</para>
        /// <para>Positive values tilt the direction towards the outside of the solid generated.</para>
        /// </param>
        /// <param name="tolerance"> Sets the tolerance used for extrusion with draft angle. </param>
        /// <returns>GBrep.</returns>
        public GBrep ExtrudeAsBrep(Vector3D amount, double draftAngleInRadians = 0.0, double tolerance = 0)
        {
            // A tolerance of zero means the default of 0.001.
            if (tolerance == 0)
                tolerance = 0.001;

            if (Math.Abs(draftAngleInRadians) > 1.5707963257948965)
                throw new EyeshotException("Wrong value for draftAngle parameter.");

            if (Utility.AreEqual(0, draftAngleInRadians, 6.283185307179586))
                return GBrep.GetExtrusionBrep(this, null, amount, capEnds: false, false, tolerance);

            Vector3D normalizedAmount = (Vector3D)amount.Clone();
            normalizedAmount.Normalize();

            Point3D[] tempVertices;
            GSurface srfTmp;

            NurbsSurf nsrf;
            GBrep.Edge[] tempEdges;

            // A draft offset is only built across a tangent-continuous curve; a closed curve must
            // also meet itself with matching tangents.
            if (GetNurbsForm().SplitAtDiscontinuities(false).Length > 1)
                throw new EyeshotException("Draft angles with curve disontinuities are not supported.");

            if (IsClosed)
            {
                var tempTangents = new Vector3D[] { (Vector3D)StartTangent.Clone(), (Vector3D)EndTangent.Clone() };

                if (!Vector3D.AreCoincident(tempTangents[0], tempTangents[1]))
                    throw new EyeshotException("Draft angles with curve disontinuities are not supported.");
            }

            double offsetDistance = GetOffsetDistance(normalizedAmount, amount, draftAngleInRadians);
            GCurve curve2 = CreateOffsetCurve(offsetDistance, normalizedAmount, tolerance, true, out GCurve curve1);
            curve2.Translate(amount);

            // A closed curve has two vertices and a single seam edge; an open one has four
            // vertices and two side lines.
            if (IsClosed)
            {
                tempVertices = new GBrep.Vertex[2];
                tempEdges = new GBrep.Edge[3];
            }
            else
            {
                tempVertices = new GBrep.Vertex[4];
                tempEdges = new GBrep.Edge[4];
            }

            tempVertices[0] = new GBrep.Vertex(curve1.StartPoint.X, curve1.StartPoint.Y, curve1.StartPoint.Z);
            tempVertices[1] = new GBrep.Vertex(curve2.StartPoint.X, curve2.StartPoint.Y, curve2.StartPoint.Z);

            if (!IsClosed)
            {
                tempVertices[2] = new GBrep.Vertex(curve1.EndPoint.X, curve1.EndPoint.Y, curve1.EndPoint.Z);
                tempVertices[3] = new GBrep.Vertex(curve2.EndPoint.X, curve2.EndPoint.Y, curve2.EndPoint.Z);
            }

            //Carefully assinging relative indices.

            var count = 2;
            if (IsClosed)
                count = 0;

            tempEdges[0] = new GBrep.Edge(curve1.Clone() as IGCurve, 0, 0 + count);
            tempEdges[1] = new GBrep.Edge(curve2.Clone() as IGCurve, 1, 1 + count);
            tempEdges[2] = new GBrep.Edge(new GLine(tempVertices[0].Clone() as Point3D, tempVertices[1].Clone() as Point3D), 0, 1);

            if (!IsClosed)
                tempEdges[3] = new GBrep.Edge(new GLine(tempVertices[2].Clone() as Point3D, tempVertices[3].Clone() as Point3D), 2, 3);

            // The loop runs along the bottom curve, up one side, back along the top reversed and
            // down the other side. For a closed curve the seam edge 2 appears twice, once in each
            // direction.
            var tempOrientedEdges = new GBrep.OrientedEdge[4];
            tempOrientedEdges[0] = new GBrep.OrientedEdge(0, true);
            tempOrientedEdges[1] = new GBrep.OrientedEdge(IsClosed ? 2 : 3, true);
            tempOrientedEdges[2] = new GBrep.OrientedEdge(1, false);
            tempOrientedEdges[3] = new GBrep.OrientedEdge(2, false);

            srfTmp = GSurface.Ruled(curve1, curve2);
            nsrf = new NurbsSurf(srfTmp.DegreeU, srfTmp.KnotVectorU, srfTmp.DegreeV, srfTmp.KnotVectorV, srfTmp.ControlPoints, 0);

            var tempFaces = new GBrep.Face[] { new GBrep.Face(nsrf, new GBrep.Loop(tempOrientedEdges), true, null) };

            GBrep brep = new GBrep(tempVertices, tempEdges, tempFaces, null, false, 0);

            return brep;
        }

        /// <summary>
        /// Revolves a curve into a surface.
        /// </summary>
        /// <param name="startAngle">Start angle, in radians, measured from curve's plane.</param>
        /// <param name="deltaAngle">Angle, in radians, of the arc of revolution, starting from <paramref name="startAngle"/>.</param>
        /// <param name="axis"> Revolution axis. </param>
        /// <param name="center">The center of the circular revolution.</param>
        /// <returns>GSurface.</returns>
        public GSurface[] RevolveAsSurface(double startAngle, double deltaAngle, Vector3D axis, Point3D center)
        {
            var surfaces = ToRevolvedSurfaces(startAngle, deltaAngle, axis, center);

            return surfaces;
        }

        /// <summary>
        /// Revolves a curve into a surface.
        /// </summary>
        /// <param name="startAngle">Start angle, in radians, measured from curve's plane.</param>
        /// <param name="deltaAngle">Angle, in radians, of the arc of revolution, starting from <paramref name="startAngle"/>.</param>
        /// <param name="axisStart"> Revolution axis location.</param>
        /// <param name="axisEnd"> Revolution axis direction.</param>
        /// <returns>GSurface.</returns>
        public GSurface[] RevolveAsSurface(double startAngle, double deltaAngle, Point3D axisStart, Point3D axisEnd)
        {
            return RevolveAsSurface(startAngle, deltaAngle, Vector3D.Subtract(axisEnd, axisStart), axisStart);
        }

        /// <summary>
        /// Revolves a curve into a surface.
        /// </summary>
        /// <param name="startAngle">Start angle, in radians, measured from curve's plane.</param>
        /// <param name="deltaAngle">Angle, in radians, of the arc of revolution, starting from <paramref name="startAngle"/>.</param>
        /// <param name="axis"> Revolution axis. </param>
        /// <returns>GSurface.</returns>
        public GSurface[] RevolveAsSurface(double startAngle, double deltaAngle, GLine axis)
        {
            return RevolveAsSurface(startAngle, deltaAngle, axis.Direction, axis.StartPoint);
        }

        /// <summary>
        /// Revolves a curve into a brep.
        /// </summary>
        /// <param name="startAngle">Start angle, in radians, measured from curve's plane.</param>
        /// <param name="deltaAngle">Angle, in radians, of the arc of revolution, starting from <paramref name="startAngle"/>. </param>
        /// <param name="axis"> Revolution axis. </param>
        /// <param name="center">The center of the circular revolution.</param>
        /// <param name="tolerance"> The tolerance used for revolution. </param>
        /// <returns>GBrep.</returns>
        public GBrep RevolveAsBrep(double startAngle, double deltaAngle, Vector3D axis, Point3D center, double tolerance = 0)
        {
            return GBrep.GetRevolutionBrep(this, null, startAngle, deltaAngle, axis, center, capEnds: false, tolerance);
        }

        /// <summary>
        /// Revolves a curve into a brep.
        /// </summary>
        /// <param name="startAngle">Start angle, in radians, measured from curve's plane.</param>
        /// <param name="deltaAngle">Angle, in radians, of the arc of revolution, starting from <paramref name="startAngle"/></param>
        /// <param name="axisStart"> Revolution axis location.</param>
        /// <param name="axisEnd"> Revolution axis direction.</param>
        /// <param name="tolerance"> The tolerance used for revolution. </param>
        /// <returns>GBrep.</returns>
        public GBrep RevolveAsBrep(double startAngle, double deltaAngle, Point3D axisStart, Point3D axisEnd, double tolerance = 0)
        {
            return RevolveAsBrep(startAngle, deltaAngle, Vector3D.Subtract(axisEnd, axisStart), axisStart, tolerance);
        }

        /// <summary>
        /// Revolves a curve into a brep.
        /// </summary>
        /// <param name="startAngle">Start angle, in radians, measured from curve's plane.</param>
        /// <param name="deltaAngle">Angle, in radians, of the arc of revolution, starting from <paramref name="startAngle"/>.</param>
        /// <param name="axis"> Revolution axis. </param>
        /// <param name="tolerance"> The tolerance used for revolution. </param>
        /// <returns>GBrep.</returns>
        public GBrep RevolveAsBrep(double startAngle, double deltaAngle, GLine axis, double tolerance = 0)
        {
            return RevolveAsBrep(startAngle, deltaAngle, axis.Direction, axis.StartPoint, tolerance);
        }

        /// <summary>
        /// Sweeps the profile along a rail curve into a surface.
        /// </summary>
        /// <param name="rail">Rail curve.</param>
        /// <param name="tol">Curve precision tolerance.</param>
        /// <param name="methodType"> Sweeping method used. </param>
        /// <returns>GSurface.</returns>
        public GSurface[] SweepAsSurface(IGCurve rail, double tol, sweepMethodType methodType = sweepMethodType.RotationMinimizingFrames)
        {
            var surfaces = SweepToSurfaces(rail, tol, methodType);
            return surfaces;
        }

        /// <summary>
        /// Sweeps the curve profile along a rail curve into a brep.
        /// </summary>
        /// <param name="rail">Rail curve.</param>
        /// <param name="tolerance">Curve precision tolerance.</param>
        /// <param name="methodType"> Sweeping method used. </param>
        /// <returns>GBrep.</returns>
        public GBrep SweepAsBrep(IGCurve rail, double tolerance, sweepMethodType methodType = sweepMethodType.RotationMinimizingFrames)
        {
            return GBrep.GetSweptBreps(rail, this, null, tolerance, false, true, methodType)?[0];
        }

        /// <summary>
        /// Sweeps the curve profile along a rail curve into a brep.
        /// </summary>
        /// <param name="rail">Rail curve.</param>
        /// <param name="merge"> True to attempt to merge the resulting brep faces together. </param>
        /// <param name="tolerance">Curve precision tolerance.</param>
        /// <param name="methodType"> Sweeping method used. </param>
        /// <returns>GBrep.</returns>
        public GBrep[] SweepAsBrep(IGCurve rail, double tolerance, bool merge, sweepMethodType methodType = sweepMethodType.RotationMinimizingFrames)
        {
            return GBrep.GetSweptBreps(rail, this, null, tolerance, false, merge, methodType);
        }

        /// <summary>
        /// Extrudes the curve along its normal along the specified amount, defining a direction that is used for extrusion.
        /// </summary>
        /// <param name="amount"> Indicate in which direction the curve should be extruded. </param>
        /// <param name="tolerance"> Sets the tolerance used for extrusion. </param>
        /// <returns>GSolid.</returns>
        public GSolid ExtrudeAsSolid(Vector3D amount, double tolerance)
        {
            var solid = ExtrudeToSolid(amount, tolerance);

            return solid;
        }

        /// <summary>
        /// Extrudes the curve along its normal along the specified amount, defining a direction that is used for extrusion.
        /// </summary>
        /// <param name="dx">Single delta amount along x-axis.</param>
        /// <param name="dy">Single delta amount along y-axis.</param>
        /// <param name="dz">Single delta amount along z-axis.</param>
        /// <param name="tolerance">Sets the tolerance used for extrusion.</param>
        /// <returns>GSolid.</returns>
        public GSolid ExtrudeAsSolid(double dx, double dy, double dz, double tolerance)
        {
            var solid = ExtrudeToSolid(new Vector3D(dx, dy, dz), tolerance);

            return solid;
        }

        /// <summary>
        /// Revolves a curve into a solid.
        /// </summary>
        /// <param name="startAngle">Start angle, in radians, measured from curve's plane.</param>
        /// <param name="deltaAngle">Angle, in radians, of the arc of revolution, starting from <paramref name="startAngle"/>.</param>
        /// <param name="axis"> Revolution axis. </param>
        /// <param name="center"> The center of the circular revolution. </param>
        /// <param name="slices">Number of slices used during revolution. More slices corresponds to smoother boundaries but more computationally intensive to render.</param>
        /// <param name="tolerance"> The tolerance used for revolution. </param>
        /// <returns>GSolid.</returns>
        public GSolid RevolveAsSolid(double startAngle, double deltaAngle, Vector3D axis, Point3D center, int slices, double tolerance)
        {
            var solid = RevolveToSolid(startAngle, deltaAngle, axis, center, slices, tolerance);

            return solid;
        }

        /// <summary>
        /// Revolves a curve into a solid.
        /// </summary>
        /// <param name="startAngle">Start angle, in radians, measured from curve's plane.</param>
        /// <param name="deltaAngle">Angle, in radians, of the arc of revolution, starting from <paramref name="startAngle"/>.</param>
        /// <param name="axisStart"> Revolution axis location.</param>
        /// <param name="axisEnd"> Revolution axis direction.</param>
        /// <param name="slices">Number of subdivisions used during revolution. More subdivisions corresponds to smoother boundaries but more computationally intensive to render.</param>
        /// <param name="tolerance"> The tolerance used for revolution.</param>
        /// <returns>GSolid.</returns>
        public GSolid RevolveAsSolid(double startAngle, double deltaAngle, Point3D axisStart, Point3D axisEnd, int slices, double tolerance)
        {
            return RevolveAsSolid(startAngle, deltaAngle, Vector3D.Subtract(axisEnd, axisStart), axisStart, slices, tolerance);
        }

        public GSolid SweepAsSolid(IGCurve rail, double tol, sweepMethodType sweepMethod = sweepMethodType.RotationMinimizingFrames)
        {
            return this.SweepToSolids(rail, tol, true, sweepMethod)?[0];
        }

        public GSolid[] SweepAsSolid(IGCurve rail, double tol, bool merge, sweepMethodType sweepMethod = sweepMethodType.RotationMinimizingFrames)
        {
            return SweepToSolids(rail, tol, merge, sweepMethod);
        }

        #endregion

        public void WriteCSharp(System.IO.TextWriter tw, int index)
        {
            // The second argument of this format call is not used in the text.
            tw.WriteLine(string.Format("Point4D[] cPoints{0} = new[] {{", index, this.ControlPoints2.Length));

            foreach (Point4D p in this.ControlPoints2)
                tw.WriteLine(string.Format("new Point4D({0}, {1}, {2}, {3}),", p.X, p.Y, p.Z, p.W));

            tw.WriteLine("};");

            tw.WriteLine(string.Format("double[] kVector{0} = new[] {{", index, this.knots.Length));
            foreach (double val in this.knots)
                tw.WriteLine(string.Format("{0},", val));
            tw.WriteLine("};");


            //create the curve object
            tw.WriteLine(string.Format("GCurve cToBeCopied{1} = GCurve.CreateNurbs({0}, kVector{1}, cPoints{2});", this.degree, index, index));
        }

        public override XElement GetXElement()
        {
            XElement elem = new XElement(typeof(GCurve).Name);
            elem.Add(new XElement("degree", degree));
            elem.Add(new XElement(tagKnotVector, Utility.DoubleArrayToString(knots)));

            XElement polygon = new XElement(tagControlPoints);

            foreach (var p in ControlPoints2)
                polygon.Add(p.GetXElement());

            elem.Add(polygon);

            return elem;
        }

        #region Private methods

        private protected override void ClearCachedSegments()
        {
            base.ClearCachedSegments();
            CachedSubCurves = null;
        }

        internal bool TryCreateOffset(double offset, Vector3D normal, double tolerance, out GCurve curve)
        {
            // The offset may be null even though true is returned.
            curve = this.CreateOffsetCurve(offset, normal, tolerance, false, out GCurve baseCurve);
            return true;
        }

        /// <summary>
        /// Internal method to compute offset based on tolerance.
        /// </summary>
        /// <param name="offset"></param>
        /// <param name="planeNormal">Normal to the plane of the 2D curve, I use xy with a 0 for convenience.</param>
        /// <param name="tolerance"></param>
        /// <param name="copyBaseKnots">True to interpolate the offset points with the parametrization of the base curve.</param>
        /// <param name="offCrv">The interpolated base curve, when <paramref name="copyBaseKnots"/> is true.</param>
        /// <returns></returns>
        internal GCurve CreateOffsetCurve(double offset, Vector3D planeNormal, double tolerance, bool copyBaseKnots, out GCurve offCrv)
        {
            // Added inversion for correct orientation of curve normals. 
            planeNormal = -1.0 * (Vector3D)planeNormal.Clone();

            offCrv = null;
            List<double> espars = new List<double>();
            espars.Add(Domain.Low);
            int k;
            // Only interior knots are scanned: the first degree + 1 and the last degree + 1
            // entries are clamped end knots.
            for (k = (degree + 1); k < knots.Length - degree - 1; k++)
            {
                // A run of repeated knots adds one sample parameter; the inner loop skips to the
                // last knot of the run so that no duplicate is added.
                if (knots[k + 1] - knots[k] > 1e-12)
                {
                    espars.Add(knots[k]);
                    for (; (knots[k + 1] - knots[k]) < 1e-12; k++)
                    {
                    }
                }
            }
            espars.Add(Domain.High);

            int i;

            // The relative tolerance scaled by the control box diagonal is the projection
            // tolerance used when refining; it is held at 1e-12 or more so that it is never zero
            // for a degenerate box.
            double boxDiagonal = ControlBoundingBox().Diagonal * Utility.RelativeTolerance;
            if (boxDiagonal < 1e-12)
                boxDiagonal = 1e-12;

            GCurve temp;
            int check;
            // Each pass rebuilds the offset points from the current parameters and interpolates
            // them; the refinement adds midpoints until every span fits the tolerance.
            do
            {
                Point3D[] tempPoints = new Point3D[espars.Count];
                Point3D[] samePars = new Point3D[espars.Count];
                for (i = 0; i < espars.Count; i++)
                {
                    Point3D point;
                    Vector3D derivative;

                    EvaluateTangent(espars[i], out point, out derivative);
                    // Where the tangent is zero, as at a cusp, no offset direction exists and null
                    // is returned.
                    if (!derivative.Normalize())
                        return null;

                    // The offset direction lies in the plane, perpendicular to the tangent; the
                    // sign of the plane normal, flipped above, decides on which side a positive
                    // offset lands.
                    Vector3D normal = Vector3D.Cross(planeNormal, derivative);
                    if (!normal.Normalize())
                        return null;

                    Point3D normalizedPoint = point + normal * offset;

                    samePars[i] = new Point3D(point.X, point.Y, point.Z);
                    tempPoints[i] = normalizedPoint;
                }

                // Synchronizing knot vector with base curve.
                if (copyBaseKnots)
                {
                    // With copyBaseKnots, the base curve is reinterpolated at the same samples,
                    // and the offset points are solved with its knots and parameters, so both
                    // curves share one parametrization, as a ruled surface between them requires.
                    offCrv = InterpolateWithChordLength(samePars, 3, out double[] b_kVec, out double[] b_indCoordinateVector);
                    temp = SolveInterpolation(tempPoints, b_kVec, b_indCoordinateVector, 3);

                    // This to add knots in case are needed.
                    check = RefineOffsetSamples(temp, offset, planeNormal, tolerance, boxDiagonal, espars);

                    // If the offset curve fits, the reinterpolated base curve is checked too,
                    // since it also has to stay close to the original.
                    if (check <= 0)
                        check = RefineOffsetSamples(offCrv, 0, planeNormal, tolerance, boxDiagonal, espars);
                }
                else
                {
                    temp = GlobalInterpolation(tempPoints, 3);

                    // This to add knots in case are needed.
                    check = RefineOffsetSamples(temp, offset, planeNormal, tolerance, boxDiagonal, espars);
                }

            } while (check > 0 && espars.Count < (knots.Length - degree - 1) * 1000);

            return temp;
        }

        /// <summary>
        /// Adds sample parameters where the offset curve deviates from the exact offset by more than the tolerance.
        /// </summary>
        /// <param name="offCrv"></param>
        /// <param name="offset"></param>
        /// <param name="normal"></param>
        /// <param name="tolerance"></param>
        /// <param name="diagBox"></param>
        /// <param name="espars"></param>
        /// <returns>The number of parameters added, or -1 on failure.</returns>
        private int RefineOffsetSamples(GCurve offCrv, double offset, Vector3D normal, double tolerance, double diagBox, List<double> espars)
        {
            int spanLengths = 0;
            double max = 0;

            //This adds knots where the offset curve is off.
            int s = espars.Count;
            for (int i = 0; i < s - 1; i++)
            {
                double avgEspars = (espars[i] + espars[i + 1]) / 2.0;
                Vector3D derivative;

                // Spans shorter than a thousandth of the domain are not split further, which puts
                // a limit on how far refinement can go.
                if ((espars[i + 1] - espars[i] < offCrv.Domain.Length * 0.001))
                    continue;

                EvaluateTangent(avgEspars, out Point3D point, out derivative);
                if (!derivative.Normalize())
                    return -1;

                Vector3D deriv = Vector3D.Cross(normal, derivative);
                if (!deriv.Normalize())
                    return -1;

                Point3D normalizedPoint = point + deriv * offset;
                // The projection is seeded with the previous result so that the closest point is
                // searched near the last one.
                offCrv.Project(normalizedPoint, 0, false, max, out max);
                Vector3D move = new Vector3D(normalizedPoint, offCrv.PointAt(max));

                // A deviation larger than the offset itself means the seeded projection reached a
                // wrong branch, so a fresh projection with the box tolerance is tried instead.
                if (offset != 0 && move.Length > Math.Abs(offset))
                {
                    // We are going the wrong way.
                    if (!offCrv.Project(normalizedPoint, diagBox, false, out max))
                        return -1;

                    move = new Vector3D(normalizedPoint, offCrv.PointAt(max));
                }

                //The branch that adds knots.
                if ((move.Length > tolerance))
                {
                    // The midpoint is added only once; the list is sorted after the loop, so the
                    // loop bound s holds the count from before any additions.
                    if (!espars.Contains(avgEspars))
                        espars.Add(avgEspars);
                    spanLengths++;
                }
            }

            //Sorting them in case we add knots!
            espars.Sort();

            // Zero means every span is within tolerance and the caller stops refining; -1 means a
            // tangent or normal could not be formed.
            return spanLengths;
        }

        /// <summary>
        /// Computes the offset curve by cubic spline interpolation of offset points and tangents.
        /// The sampling density is derived from the given tolerance.
        /// </summary>
        /// <param name="offset"></param>
        /// <param name="planeNormal">Normal to the plane of the 2D curve, I use xy with a 0 for convenience.</param>
        /// <param name="tolerance"></param>
        /// <param name="offCrv"></param>
        /// <returns></returns>
        internal bool CreateSweptSpline(double offset, Vector3D planeNormal, double tolerance, out GCurve offCrv)
        {
            // Added inversion for correct orientation of curve normals.
            planeNormal = -1.0 * (Vector3D)planeNormal.Clone();

            offCrv = null;

            int i;
            int iterations;
            int order = degree + 1;
            int samplesPerSpan = 2 * order;

            GCurve[] segments = Decompose();

            double high = Domain.High;
            Vector3D derivative;
            double firstEval = this.ComputeCurvatureOffset(high, offset, planeNormal, out derivative);

            foreach (GCurve p1 in segments)
            {
                double spanLength = p1.Domain.Length / samplesPerSpan;

                // Each segment is sampled at 2 * order points to estimate the peak of
                // ComputeCurvatureOffset, seeded with the value at the domain end.
                for (double par = p1.Domain.Low; par <= p1.Domain.High; par += spanLength)
                {
                    double f = p1.ComputeCurvatureOffset(par, offset, planeNormal, out derivative);
                    if (f > firstEval)
                        //Drop approx for maximum in each segment
                        firstEval = f;
                }
            }

            //Calculate iterations
            iterations = (int)Math.Sqrt(firstEval / (8.0 * tolerance)) + 1;
            if (iterations < order)
                iterations = order;

            Vector3D tempDer, normal;

            List<PointTangent> tempPoints = new List<PointTangent>(iterations * segments.Length + 1);
            foreach (GCurve segment in segments)
            {
                double increment = segment.Domain.Length / iterations;

                double p2 = segment.Domain.Low;

                // Each segment adds its start point only; the shared end point is added once after
                // the loop, which keeps the seams free of duplicates.
                for (i = 0; i < iterations; i++)
                {
                    tempDer = segment.TangentAt(p2);
                    if (!tempDer.Normalize())
                        return false;

                    normal = Vector3D.Cross(planeNormal, tempDer);
                    if (!normal.Normalize())
                        return false;

                    Point3D tempPoint = segment.PointAt(p2) + offset * normal;
                    segment.ComputeCurvatureOffset(p2, offset, planeNormal, out derivative);
                    tempPoints.Add(new PointTangent(tempPoint.X, tempPoint.Y, tempPoint.Z, derivative.X, derivative.Y, derivative.Z));
                    p2 += increment;
                }
            }

            // Evaluates normal at end point
            tempDer = this.TangentAt(high);
            if (!tempDer.Normalize())
                return false;

            normal = Vector3D.Cross(planeNormal, tempDer);
            if (!normal.Normalize())
                return false;

            Point3D tempPoint1 = this.PointAt(high) + offset * normal;
            this.ComputeCurvatureOffset(high, offset, planeNormal, out derivative);
            tempPoints.Add(new PointTangent(tempPoint1.X, tempPoint1.Y, tempPoint1.Z, derivative.X, derivative.Y, derivative.Z));
            offCrv = GCurve.CubicSplineInterpolation(tempPoints, false);
            // Knots are removed with growing tolerances, 1e-4, then 1e-2, then the full tolerance,
            // so that the cheap removals go first.
            offCrv.RemoveKnots(tolerance * 1E-4);
            offCrv.RemoveKnots(tolerance * 1E-2);
            offCrv.RemoveKnots(tolerance);
            return true;
        }

        /// <summary>
        /// Checks the error between two curves, used only in curve offset.
        /// It is a sampling technique.
        /// </summary>
        /// <param name="offset"></param>
        /// <param name="curve"></param>
        /// <param name="threshold"></param>
        /// <param name="max"></param>
        /// <returns></returns>
        internal bool IsWithinOffsetTolerance(double offset, IGCurve curve, double threshold, out double max)
        {
            max = double.MinValue;
            int i;
            // The deviation from the exact offset distance is checked at 1001 evenly spaced
            // parameters, the ends included.
            const int n = 1000;
            for (i = 0; i <= n; i++)
            {
                Point3D pt = PointAt(this.Domain.Low + (i * this.Domain.Length / n));
                curve.ClosestPointTo(pt, out double param);
                Point3D equiDist = curve.PointAt(param);

                double currDiff = Math.Abs(pt.DistanceTo(equiDist) - Math.Abs(offset));
                if (currDiff > max)
                    max = currDiff;
            }

            // The check is strict: a maximum deviation equal to the threshold fails.
            if (max < threshold)
                return true;

            return false;
        }
        #endregion

        #region Arc detection

        public bool TryGetArc(out GCircle arc)
        {
            arc = null;
            // The tolerance is relative to the size of the control box; a degenerate box gives no
            // arc.
            double tolerance = ControlBoundingBox().Diagonal * Utility.RelativeTolerance;
            if (tolerance < 1e-12)
                return false;

            return TryGetCircleFromControlPolygon(tolerance, out arc);
        }

        #endregion

    }
}
