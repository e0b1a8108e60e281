using System;
using System.Collections.Generic;

namespace devDept.Geometry.Entities
{
    public partial class GCurve : GNurbsBase, IGCurve, ICloneable
    {
        #region Methods

        /// <summary>
        /// Computes the derivatives of the curve C(u) in homogeneous coordinates
        /// up to order nders (including 0, i.e. the curve point).
        /// </summary>
        /// <returns>Array of nders+1 elements corresponding to the point at position 0 and the derivatives.</returns>
        private Point4D[] HomogeneousDerivatives(double u, int nders)
        {
            //The nonuniform case
            int du = Math.Min(nders, lkw);

            //Find the span
            int span = KnotVectorExtender.FindSpan(lkx, ldl(), lkw, u);
            double[,] nder = KnotVectorExtender.DersBasisFuns(lkx, span, u, lkw, du);
    
            Point4D[] derivatives = new Point4D[nders + 1];
            // Orders above the degree are all zero, so those entries keep the zero point set here
            // and are not summed.
            for (int k = 0; k < nders + 1; k++)
            {
                derivatives[k] = new Point4D();
            }

            // The lkw+1 basis functions nonzero at u act on control points span-lkw through span.
            int j0 = span - lkw;
            for (int k = 0; k <= du; k++)
            {
                derivatives[k] = new Point4D();
                for (int j = 0; j <= lkw; j++)
                {
                    // Derivatives are taken of the weighted homogeneous points, so the W part is
                    // the derivative of the weight function.
                    derivatives[k] += nder[k, j] * ControlPoints2[j0 + j];
                }
            }

            return derivatives;
        }

        private Vector3D[] DerivativeVectors(double u, int nders)
        {
            //The nonuniform case
            int du = Math.Min(nders, lkw);

            //Find the span
            int span = KnotVectorExtender.FindSpan(lkx, ldl(), lkw, u);
            double[,] nder = KnotVectorExtender.DersBasisFuns(lkx, span, u, lkw, du);

            Vector3D[] derivatives = new Vector3D[nders + 1];
            for (int k = 0; k < nders + 1; k++)
            {
                derivatives[k] = new Vector3D();
            }

            int j0 = span - lkw;
            for (int k = 0; k <= du; k++)
            {
                // Vector3D is changed in place through this reference, so the array entry itself
                // is filled.
                Vector3D point = derivatives[k];
                point.X = 0;
                point.Y = 0;
                point.Z = 0;

                for (int j = 0; j <= lkw; j++)
                {
                    // Only X, Y and Z of the weighted points are summed, with W ignored.
                    Point4D Pc = ControlPoints2[j0 + j];
                    double basisJ = nder[k, j];
                    point.X += basisJ * Pc.X;
                    point.Y += basisJ * Pc.Y;
                    point.Z += basisJ * Pc.Z;
                }
            }

            return derivatives;
        }

        internal Point4D HomogeneousPointAt(double u)
        {
            //Find the span
            int span = KnotVectorExtender.FindSpan(lkx, ldl(), lkw, u);
            double[] nbasis = KnotVectorExtender.BasisFuns(lkx, span, u, lkw);

            Point4D newpoint = new Point4D();

            // Sums the lkw+1 nonzero basis terms of the span; the homogeneous point still has to
            // be divided by W to give the curve point.
            for (int i = lkw; i >= 0; i--)
			{
                newpoint += nbasis[i] * ControlPoints2[span - lkw + i];
			}

            return newpoint;
        }

        /// <summary>
        /// Compute the curvature for a given parameter on the curve.
        /// </summary>
        /// <param name="u">Parameter on the curve.</param>
        /// <returns>The curvature value.</returns>
        public double Curvature(double u)
        {

            Vector3D[] v = Evaluate(u, 2);
            Vector3D CuDeriv = v[1];
            Vector3D Cuu = v[2];
            double cp = Vector3D.Cross(CuDeriv, Cuu).Length;
            double denom = CuDeriv.Length;
            // The denominator is |C'| cubed; a zero first derivative divides by zero and gives
            // infinity or NaN.
            denom *= denom * denom;
            double lcross = cp;
            double k = lcross / denom;
            return k;
        }

        internal double ComputeCurvatureOffset(double u, double t_effettivo, Vector3D N, out Vector3D T)
        {
            Vector3D[] v = Evaluate(u, 3);
            Vector3D CuDeriv = v[1];
            Vector3D Cuu = v[2];
            Vector3D bb = Vector3D.Cross(CuDeriv, Cuu);
            double denom = CuDeriv.Length;
            denom *= denom * denom;
            double lcross = bb.Length;
            double k = lcross / denom;

            Vector3D bbNormalized = (Vector3D)bb.Clone();
            bbNormalized.Normalize();

            // Curvature is signed by which side of N the binormal points to, so the offset moves
            // toward or away from the centre of curvature.
            double sign_k = -Math.Sign(bbNormalized * N);
            Vector3D cpder = Vector3D.Cross(CuDeriv, v[3]);
            // Derivative of curvature along the binormal, from d/du(|C'xC''|/|C'|^3): the cross
            // product with C''' over |C'|^3, minus 3 (C'.C'') |C'xC''| over |C'|^5.
            double dk = (CuDeriv.Length * CuDeriv.Length * cpder * bbNormalized - 3.0 * CuDeriv * Cuu * bb * bbNormalized) / (denom * CuDeriv.Length * CuDeriv.Length);
            // Scale factor 1 + k*t of the offset curve's first derivative; for t = -1/k it becomes
            // zero and the offset tangent vanishes.
            double kt = 1 + sign_k * k * t_effettivo;
            T = kt * CuDeriv;

            // Length of the offset curve's second derivative, built from the product rule on
            // kt*C'.
            return (kt * Cuu + sign_k * dk * t_effettivo * CuDeriv).Length;
        }

        /// <summary>
        /// Computes the normal at a given point on the curve.
        /// </summary>
        /// <param name="u">The parameter value of evaluation point on the curve.</param>
        /// <returns>The normal vector.</returns>
        public Vector3D NormalAt(double u)
        {
            Vector3D normal;
            TryGetNormal(u, out normal);
            return normal;
        }

        /// <summary>
        /// Computes the normal at a given point on the curve.
        /// </summary>
        /// <param name="u">The parameter value of evaluation point on the curve.</param>
        /// <param name="normal">The output normal.</param>
        /// <returns>True if a unique normal is found.</returns>
        internal bool TryGetNormal(double u, out Vector3D normal)
        {
            Vector3D[] values = Evaluate(u, 2);
            Vector3D CuDeriv = values[1];

            // project curve's second derivative at u onto normal plane to get normal
            Vector3D CuDeriv2 = values[2];
            // Removes from C'' its part along C', leaving the piece perpendicular to the tangent;
            // dividing by C'.C' fails when the first derivative is zero.
            normal = CuDeriv2 - CuDeriv2 * CuDeriv / (CuDeriv * CuDeriv) * CuDeriv;

            // Normalize reports false when the projected vector is zero, as on a straight piece,
            // and then the normal has no unique direction.
            return normal.Normalize();
        }

        /// <summary>
        /// Computes the tangent at a given point on the curve.
        /// </summary>
        /// <param name="t">Parameter to evaluate.</param>
        /// <returns>The vector tangent to the curve at parameter t.</returns>
        public Vector3D TangentAt(double t)
        {
            Point3D point;
            Vector3D tangent;
            EvaluateTangent(t, out point, out tangent);
            return tangent;
        }

        /// <summary>
        /// Computes the tangent and the reference point on the curve at a given position.
        /// </summary>
        /// <param name="t">Parameter to evaluate.</param>
        /// <param name="point">The curve point at parameter t.</param>
        /// <param name="tangent">The vector tangent to the curve at parameter t.</param>
        public bool EvaluateTangent(double t, out Point3D point, out Vector3D tangent)
        {
            Interval domain;
            double tmin, tmax;    // estimated curve domain
            int sign;             // +1 if increasing at evaluation point, -1 if decreasing
            double inf_h;         // lower bound for left or right hand limit
            double h;             // distance from t to tmin or tmax
            double dt;            // evaluation parameter in (t,t+h) or (t-h,t)
            int i, side, hi;
            Vector3D CuDeriv, Cuu;

            bool tangentIsOk = true;

            Vector3D[] v = Evaluate(t, 1);
            point = v[0].AsPoint;
            CuDeriv = v[1];
            tangent = CuDeriv;
            tangentIsOk = tangent.Normalize();

            // A zero first derivative leaves the tangent undefined, so the second derivative gives
            // the direction instead; its sign is then checked against nearby samples.
            if (!tangentIsOk)
            {

                v = Evaluate(t, 2);
                point = v[0].AsPoint;
                CuDeriv = v[1];

                Cuu = v[2];
                tangent = Cuu;
                tangentIsOk = tangent.Normalize();

                if (tangentIsOk)
                {
                    domain = new Interval(Domain.Low, Domain.High);
                    if (domain.IsIncreasing && GetParameterRange(t, out tmin, out tmax))
                    {
                        h = 0.0;
                        inf_h = 0.0;
                        dt = t;
                        sign = 0;

                        // Evaluate the derivatives at points approaching t to decide the direction of the tangent.
                        if ((t < domain.t1 && sign >= 0) || t == domain.t0)
                        {
                            // increasing at start of curve - evaluate tangent on rhs
                            h = tmax - t;
                            // Only looks a short way ahead: if the sample would fall past the
                            // first tenth of the domain, the second derivative direction is kept
                            // as is.
                            if (h <= 0.0 || t + h > domain.ParameterAt(0.1))
                            {
                                return tangentIsOk;
                            }
                        }
                        else if ((t > domain.t0 && sign < 0) || t == domain.t1)
                        {
                            // decreasing at end of curve - evaluate tangent on lhs
                            h = tmin - t;
                            // The mirror case at the curve end: samples before the last tenth of
                            // the domain are not used.
                            if (h >= 0.0 || t + h < domain.ParameterAt(0.9))
                            {
                                return tangentIsOk;
                            }
                        }

                        side = 0;
                        hi = 0;
                        int icount = 3;
                        // Up to three samples, each halving the step toward t; a positive dot of
                        // first and second derivative at any sample confirms the current direction
                        // and stops the search.
                        for (i = 0; i < icount; i++)
                        {
                            dt = t + h;
                            if (dt == t) break;
                            v = Evaluate(dt, 2);
                            CuDeriv = v[1];
                            Cuu = v[2];
                            double ktest = CuDeriv * Cuu;
                            if (ktest > inf_h)
                                break;
                            else if (ktest < inf_h)
                                side++;
                            else
                                hi++;

                            h *= 0.5; // try again halving interval
                        }

                        // the nearby samples point backwards: flip the tangent
                        if (side > 0 && icount == side + hi)
                            tangent.Negate();
                    }
                }
            }

            return tangentIsOk;
        }

        /// <summary>
        /// Estimates a small parameter interval around t, inside the curve domain.
        /// </summary>
        /// <param name="t">Parameter to evaluate.</param>
        /// <param name="tmin">The domain estimate minimum (&lt; t).</param>
        /// <param name="tmax">The domain estimate maximum (&gt; t).</param>
        /// <returns>False if no estimate was produced.</returns>
        private bool GetParameterRange(double t, out double tmin, out double tmax)
        {
            tmin = 0;
            tmax = 0;

            bool rc = false;
            Interval dom = new Interval(Domain.Low, Domain.High);
            if (dom.IsIncreasing)
                rc = ComputeTolerantBounds(dom.t0, dom.t1, t, out tmin, out tmax);

            return rc;
        }

        /// <summary>
        /// Estimates a small parameter interval around t, based on the given domain.
        /// </summary>
        /// <param name="a"> Domain minimum</param>
        /// <param name="b"> Domain maximum</param>
        /// <param name="t"> Parameter to evaluate </param>
        /// <param name="tmin"> The estimate minimum (&lt; t). </param>
        /// <param name="tmax"> The estimate maximum (&gt; t). </param>
        /// <returns> False if no estimate was produced. </returns>
        private static bool ComputeTolerantBounds(double a, double b, double t, out double tmin, out double tmax)
        {
            tmin = 0.0;
            tmax = 0.0;
            int increasing = a < b ? 1 : 0;
            if (0 != increasing)
            {
                // t is clamped into [a,b] before the bounds are taken, so a parameter outside the
                // domain still gives an interval around the nearer end.
                if (t < a)
                    t = a;
                else if (t > b)
                    t = b;

                // Half-width of the interval: a relative part of 8 times 1.490116119385E-8 (about
                // the square root of double epsilon) of the domain length, plus an absolute part
                // of double epsilon times the magnitude of the ends; e.g. domain [0,1] gives d of
                // about 1.19e-7.
                double d = (b-a) * 8.0 * 1.490116119385E-8 + (Math.Abs(a) + Math.Abs(b)) * 2.220446049250313E-16;
                // On a very short domain d is capped at half its length so that tmin and tmax stay
                // near the domain.
                if (d >= b - a)
                    d = 0.5 * (b - a);

                double tmina = t - d;
                double tmaxa = t + d;
                tmin = tmina;
                tmax = tmaxa;
            }

            return 0 != increasing;
        }

        internal bool HasRepeatedKnots()
        {
            int numberOfRedundantKnots = 1;
            // Only interior knots are scanned; the clamped end knots are skipped by starting after
            // the first lkw+1 and stopping before the last lkw+1.
            for (int i = lkw + 1; i < this.lkx.Length - lkw - 1; i++)
            {
                if (this.lkx[i] == this.lkx[i + 1]) //equal knots: add 1 to the count
                    numberOfRedundantKnots++;
                else //different knots: start counting equal knots from 1
                    numberOfRedundantKnots = 1;

                //a knot repeated as many times as the degree
                if (numberOfRedundantKnots == lkw)
                    return true;
            }
            return false;
        }

        private GTabulatedSurface[] ToTabulatedSurfaces(Vector3D V)
        {
            // With such knots the curve is split and each piece gives its own surface.
            if (this.HasRepeatedKnots())
                return SplitToTabulatedSurfaces(this, V);

            GTabulatedSurface[] resGT = new GTabulatedSurface[] { ToTabulatedSurface(V, this) };
            return resGT;
        }

        internal GTabulatedSurface ToTabulatedSurface(Vector3D V, IGCurve curve)
        {
            return ToTabulatedSurface(V, curve, true);
        }

        internal GTabulatedSurface ToTabulatedSurface(Vector3D V, IGCurve curve, bool clone)
        {
            Point4D[,] ControlPoints = new Point4D[ldk(), 2];
            int i;

            for (i = 0; i < ldk(); i++)
            {
                ControlPoints[i, 0] = (Point4D)ControlPoints2[i].Clone(); // bottom

                double w = ControlPoints2[i].W;
                // The top row is the bottom row moved by V in Cartesian space, then weighted
                // again, so the weights stay unchanged along the extrusion.
                ControlPoints[i, 1] = new Point4D((ControlPoints2[i].X / w + V.X) * w,
                                                  (ControlPoints2[i].Y / w + V.Y) * w,
                                                  (ControlPoints2[i].Z / w + V.Z) * w,
                                                  w); // top
            }

            double length = V.Length;

            double[] knotsU = (double[])lkx.Clone();

            Vector3D Vnew = V;
            IGCurve curvenew = curve;

            if (clone)
            {
                Vnew = (Vector3D)V.Clone();
                curvenew = (IGCurve)curve.Clone();
            }

            // Linear direction of degree 1 with knots 0,0,length,length, so the second parameter
            // runs over the extrusion length.
            return new GTabulatedSurface(lkw, knotsU,
                                    1, new double[] { 0, 0, length, length },
                                    ControlPoints, Vnew, curvenew);
        }

        private static GTabulatedSurface[] SplitToTabulatedSurfaces(GCurve curve, Vector3D V)
        {
            IGCurve[] curves = curve.SplitAtDiscontinuities(true);

            GTabulatedSurface[] surf = new GTabulatedSurface[curves.Length];
            for (int i = 0; i < curves.Length; i++)
            {
                var ni = (curves[i]).GetNurbsForm();
                surf[i] = ni.ToTabulatedSurface(V, ni);
            }
            return surf;
        }

        /// <summary>
        /// Computes a surface of revolution by rotating this curve around an axis.
        /// </summary>
        /// <param name="revolutionAngle">The angle of rotation.</param>
        /// <param name="axisOfRevolution">The axis of rotation.</param>
        /// <param name="center">A point on the axis of rotation.</param>
        /// <returns>The resulting surface or an array of surfaces.</returns>
        private GSurface[] ToRevolvedSurfaces(double revolutionAngle, Vector3D axisOfRevolution, Point3D center)
        {
            if (this.HasRepeatedKnots())
                return SplitIntoSurfaces(this, revolutionAngle, axisOfRevolution, center);

            GSurface res = CreateRevolvedSurface(revolutionAngle, axisOfRevolution, center, this);

            return res == null ? new GSurface[] { } : new GSurface[] { res };
        }

        /// <summary>
        /// Computes a surface of revolution by rotating this curve around an axis.
        /// </summary>
        /// <param name="vParamLow">The start of revolution parameter range.</param>
        /// <param name="vParamHigh">The revolution angle.</param>
        /// <param name="axisOfRevolution">the axis of rotation.</param>
        /// <param name="center">a point on the axis of rotation.</param>
        /// <returns>The resulting surface or an array of surfaces.</returns>
        private GSurface[] ToRevolvedSurfaces(double vParamLow, double vParamHigh, Vector3D axisOfRevolution, Point3D center)
        {
            if (this.HasRepeatedKnots())
                return SplitIntoSurfaces(this, vParamLow, vParamHigh, axisOfRevolution, center);

            GSurface res = CreateRevolvedSurface(vParamLow, vParamHigh, axisOfRevolution, center, this);
            return res == null ? null : new GSurface[] { res };
        }

        /// <summary>
        /// Computes a surface of revolution by rotating this curve around an axis.
        /// </summary>
        /// <param name="revolutionAngle">The angle of rotation.</param>
        /// <param name="axis">The axis of rotation.</param>
        /// <param name="center">A point on the axis of rotation.</param>
        /// <returns>The resulting surface.</returns>
        internal GSurface CreateRevolvedSurface(double revolutionAngle, Vector3D axis, Point3D center, IGCurve curve)
        {
            return this.CreateRevolvedSurface(0, revolutionAngle, axis, center, curve);
        }

        /// <summary>
        /// Computes a surface of revolution by rotating this curve around an axis.
        /// </summary>
        /// <param name="revolutionAngle">The angle of rotation.</param>
        /// <param name="axis">The axis of rotation.</param>
        /// <param name="center">A point on the axis of rotation.</param>
        /// <returns>The resulting surface.</returns>
        internal GSurface CreateRevolvedSurface(double vParamLow, double revolutionAngle, Vector3D axis, Point3D center, IGCurve curve)
        {
            return this.CreateRevolvedSurface(vParamLow, revolutionAngle, axis, center, curve, true);
        }

        /// <summary>
        /// Computes a surface of revolution by rotating this curve around an axis.
        /// </summary>
        /// <param name="revolutionAngle">The angle of rotation.</param>
        /// <param name="axis">The axis of rotation.</param>
        /// <param name="center">A point on the axis of rotation.</param>
        /// <param name="clone">False if the method owns the axis and curve objects.</param>
        /// <returns>The resulting surface.</returns>
        internal GSurface CreateRevolvedSurface(double vParamLow, double revolutionAngle, Vector3D axis, Point3D center, IGCurve curve, bool clone)
        {
            // A near-zero angle would give a zero arc angle and a degenerate surface, so it is
            // refused.
            if (Math.Abs(revolutionAngle) < Utility.RelativeTolerance)
                throw new ArgumentOutOfRangeException("revolutionAngle", "Revolution angle cannot be 0.");

            // determine number of arcs
            Interval revAngleInterval = Utility.FixRevAngle(vParamLow, revolutionAngle);

            Vector3D dir = axis;
            if (clone)
                dir = (Vector3D)axis.Clone();
            dir.Normalize();

            int narcs = 0;

            // Each arc spans at most a quarter turn; e.g. 200 degrees gives three arcs of about
            // 66.7 degrees each.
            if (Math.Abs(revAngleInterval.Length) <= Math.PI / 2)
                narcs = 1;
            else if (Math.Abs(revAngleInterval.Length) <= Math.PI)
                narcs = 2;
            else if (Math.Abs(revAngleInterval.Length) <= 1.5 * Math.PI)
                narcs = 3;
            else
                narcs = 4;

            // NRB circle construction method described in The NURBS Book
            int i, j;

            double theta = revAngleInterval.Length / narcs;
            int offset = 2 * narcs;
            // Weight of the middle control point of each rational quadratic arc; e.g. a 90 degree
            // arc gives cos(45 degrees), about 0.707.
            double w1 = Math.Cos(theta / 2.0);
            double theta_final = 0.0;
            double[] cosines = new double[narcs + 1];
            double[] sines = new double[narcs + 1];

            for (i = 1; i <= narcs; i++)
            {
                theta_final += theta;
                cosines[i] = Math.Cos(theta_final);
                sines[i] = Math.Sin(theta_final);
            }

            Point3D proj;
            Point3D corner;

            // Rows 0..2*narcs go around the revolution and columns follow the profile control
            // points; even rows are points on the circle and odd rows are the weighted middle
            // points.
            Point4D[,] pnt = new Point4D[offset + 1, ControlPoints2.Length];
            Segment3D axis2 = new Segment3D(center, center+dir);
            for (i = 0; i < ControlPoints2.Length; i++)
            {
                double w = ControlPoints2[i].W;
                Point3D Pctrl = new Point3D(ControlPoints2[i].X / w, ControlPoints2[i].Y / w, ControlPoints2[i].Z / w);

                proj = Pctrl.ProjectTo(axis2);

                Vector3D X = Vector3D.Subtract(Pctrl, proj);
                double R = X.Length;
                Vector3D Y = new Vector3D();

                // A control point on the axis has radius zero, so every row collapses to that
                // point.
                if (R > 0.0)
                    X.Normalize();
                else
                    X = new Vector3D();

                Y = Vector3D.Cross(dir, X);

                pnt[0, i] = (Point4D)ControlPoints2[i].Clone();
                // Circles are built starting at angle zero and then all rotated to the start angle
                // t0.
                Transformation rot = new Rotation(revAngleInterval.t0, dir, center);
                pnt[0, i].TransformBy(rot);

                Vector3D To = Y;
                int index = 0;
                for (j = 1; j <= narcs; j++)
                {
                    corner = new Point3D(proj.X + R * cosines[j] * X.X + R * sines[j] * Y.X,
                                         proj.Y + R * cosines[j] * X.Y + R * sines[j] * Y.Y,
                                         proj.Z + R * cosines[j] * X.Z + R * sines[j] * Y.Z);

                    pnt[index + 2, i] = new Point4D(w * corner.X, w * corner.Y, w * corner.Z, w);
                    pnt[index + 2, i].TransformBy(rot);

                    Vector3D To2 = -sines[j] * X + cosines[j] * Y;

                    // Control vertices arranged in weighted form
                    if (Pctrl != corner)
                    {
                        double t1;
                        double t2;
                        // The middle point is where the tangents at both arc ends meet; the arcs
                        // are at most a quarter turn, so parallel tangents mean the construction
                        // failed, and no surface is returned.
                        if (Utility.Intersect3DLines(Pctrl, To, corner, To2, out t1, out t2, out Point3D temp) == 1)
                            return null;
                        pnt[index + 1, i] = new Point4D(w1 * w * temp.X,
                                                        w1 * w * temp.Y,
                                                        w1 * w * temp.Z, w1 * w);
                    }
                    else
                    {
                        Point3D temp = Pctrl;
                        pnt[index + 1, i] = new Point4D(w1 * w * temp.X,
                                                        w1 * w * temp.Y,
                                                        w1 * w * temp.Z, w1 * w);
                    }


                    pnt[index + 1, i].TransformBy(rot);
                    index += 2;
                    if (j < narcs)
                    {
                        Pctrl = corner;
                        To = To2;
                    }
                }
            }
            // direction from the axis to the farthest curve point
            Vector3D D1 = FindMaxDeviationDirection(axis2, out double thresholdMax);

            // no distance from the axis could be measured
            if (thresholdMax == double.MinValue)
                throw new Eyeshot.EyeshotException("Unable to get the normal vector for this curve");

            // Load the knot vector
            i = 2 * narcs + 1;

            // Quadratic knots: a triple zero, a double knot between arcs and a triple end,
            // 2*narcs+4 values in all; e.g. two arcs over pi give 0,0,0,pi/2,pi/2,pi,pi,pi.
            double[] knots = new double[offset + 4];
            double angle = Math.Abs(revAngleInterval.Length);
            for (j = 0; j < 3; j++)
            {
                knots[j] = 0.0;
                knots[j+i] = angle;
            }

            switch (narcs)
            {
                case 1:
                    break;
                case 2:
                    knots[3] = knots[4] = 0.5 * angle;
                    break;
                case 3:
                    knots[3] = knots[4] = 1.0 / 3.0 * angle;
                    knots[5] = knots[6] = 2.0 / 3.0 * angle;
                    break;
                case 4:
                    knots[3] = knots[4] = 0.25 * angle;
                    knots[5] = knots[6] = 0.5 * angle;
                    knots[7] = knots[8] = 0.75 * angle;
                    break;
            }

            // Shifts the angle knots so the surface parameter starts at the revolution start.
            KnotVectorExtender.Offset(knots, revAngleInterval.t0);

            // if no axis can be derived from input data (i.e. all collinear to axis)
            if (D1.IsZero)
                return null;

            // find plane normal vector
            Plane pl = new Plane(center, D1, dir);

            // computes profile length
            double se = 0;
            for (int i1 = 0; i1 < ControlPoints2.Length - 1; i1++)
                se += ControlPoints2[i1].Euclid.DistanceTo(ControlPoints2[i1 + 1].Euclid);

            // identify surface type
            double myreml = Math.Max(thresholdMax, se) * Utility.RelativeTolerance;
            // A profile not in one plane with the axis gives only a general NURBS surface with no
            // analytic type.
            if (!IsInPlane(pl, myreml))   // not revolved on a plane containing the axis
                return new GSurface(2, knots, lkw, (double[])lkx.Clone(), pnt);

            double[] knotsV = (double[])lkx.Clone();

            IGCurve curvenew = curve;
            if (clone)
                curvenew = (IGCurve)curve.Clone();

            GSurface surf;

            if (curve is GLine)
            {
                // cone or cylinder
                GLine line = (GLine)curve;

                Point2D proj1 = pl.Project(line.StartPoint);
                Point2D proj2 = pl.Project(line.EndPoint);
                Vector2D v = new Vector2D(proj1, proj2);

                // Angle of the projected line from the plane's vertical axis; close to zero or pi
                // means the line is parallel to the axis.
                double h = Math.Atan2(v.X, v.Y);
                double vA = pl.Project(curve.StartPoint).X;
                double vB = pl.Project(curve.EndPoint).X;

                pl.Origin = curve.StartPoint.ProjectTo(axis2);

                // if h is close to 0 or PI the line is parallel to the axis.
                if (Math.Abs(h) < Utility.RelativeTolerance || Math.PI - Math.Abs(h) < Utility.RelativeTolerance)  // cylinder
                    surf = new GCylindricalSurface(2, knots, lkw, knotsV, pnt, curvenew, vA, pl);
                else    // cone
                {
                    // computes cone vertex
                    Utility.Intersect3DLines(center, axis, line.StartPoint, line.Tangent, out double t1, out double t2, out Point3D vertex);

                    // The cone's reference origin moves to the end that lies farther along the
                    // plane X axis.
                    if (vB > vA)
                        pl.Origin = curve.EndPoint.ProjectTo(axis2);

                    surf = new GConicalSurface(2, knots, lkw, knotsV, pnt, curvenew, Math.Max(vA, vB), pl, h, vertex);
                }
                
            }
            else if (curve is GCircle)
            {
                // sphere or torus
                GCircle circle = (GCircle)curve;

                // set plane center to be on the axis
                pl.Origin = circle.Center.ProjectTo(axis2);

                Point2D center2 = pl.Project(circle.Center);

                // check if the circle center lies on the axis
                if (Math.Abs(center2.X) < circle.Diameter * Utility.AngularTolerance)
                    surf = new GSphericalSurface(2, knots, lkw, knotsV, pnt, curvenew, circle.Radius, pl);
                else    // torus
                {
                    // A full circle is turned into a full arc from 0 to 2 pi before it goes into
                    // the torus.
                    if (!(circle is GArc))
                        curvenew = new GArc(circle.Plane, Point2D.Origin, circle.Radius, 0, 2 * Math.PI);

                    surf = new GToroidalSurface(2, knots, lkw, knotsV, pnt, curvenew, center2.X, circle.Radius, pl);
                }
            }
            else
            {
                // revolution surface
                surf = new GRevolvedSurface(2, knots, lkw, knotsV, pnt, curvenew, pl);
            }

            return surf;
        }

        /// <summary>
        /// Computes the unit direction from the axis to the farthest of five sampled curve points.
        /// </summary>
        /// <param name="axisOfRevolution">The axis of revolution.</param>
        /// <param name="thresholdMax">The largest distance found; double.MinValue if none was measured.</param> 
        /// <returns>The direction vector, or a zero vector if no point lies off the axis.</returns>
        internal Vector3D FindMaxDeviationDirection(Segment3D axisOfRevolution, out double thresholdMax)
        {
            thresholdMax = double.MinValue;        // no axis found if thresholdMax equals double.MinValue
            Vector3D D1 = new Vector3D();

            Interval domain = Domain;
            // Samples five parameters at even quarters of the domain, the ends included.
            double du = domain.Length / 4.0;
            for (int i = 0; i < 5; i++)
            {
                Point3D P = PointAt(domain.Low + i * du);
                Point3D proj = P.ProjectTo(axisOfRevolution);
                Vector3D V = Vector3D.Subtract(P, proj);

                double th = V.Length;
                // Any length beats double.MinValue, so the first sample always sets thresholdMax;
                // it stays MinValue only if the lengths are NaN.
                if (th > thresholdMax)
                {
                    thresholdMax = th;
                    V.Normalize();
                    D1 = (Vector3D)V.Clone();
                }
            }

            return D1;
        }

        /// <summary>
        /// Computes a surface of revolution by rotating this curve around an axis.
        /// </summary>
        /// <param name="vParamLow">The start of revolution parameter range.</param>
        /// <param name="vParamHigh">The revolution angle.</param>
        /// <param name="axis">The axis of revolution.</param>
        /// <param name="center">A point on the axis of revolution.</param>
        /// <returns>The list of generated surfaces.</returns>
		private static GSurface[] SplitIntoSurfaces(GCurve curve, double vParamLow, double vParamHigh, Vector3D axis, Point3D center)
        {
            IGCurve[] curves = curve.SplitAtDiscontinuities(true);
            List<GSurface> surfs = new List<GSurface>(curves.Length);

            for (int i = 0; i < curves.Length; i++)
            {
                var ni = (curves[i]).GetNurbsForm();
                GSurface surf = ni.CreateRevolvedSurface(vParamLow, vParamHigh, axis, center, ni);
                // Pieces that give no surface are dropped.
                if (surf != null)
                    surfs.Add(surf);
            }

            return surfs.ToArray();
        }

        /// <summary>
        /// Computes a surface of revolution by rotating this curve around an axis.
        /// </summary>
        /// <param name="revolutionAngle">The angle of rotation.</param>
        /// <param name="axis">The axis of rotation.</param>
        /// <param name="pnt">A point on the axis of rotation.</param>
        /// <returns>The resulting surface.</returns>
		private static GSurface[] SplitIntoSurfaces(GCurve curve, double revolutionAngle, Vector3D axis, Point3D pnt)
        {
            IGCurve[] curves = curve.GetIndividualCurves();
            List<GSurface> surfs = new List<GSurface>(curves.Length);

            // Pieces whose revolution throws are left out, so the result can hold fewer surfaces
            // than pieces, or none.
            foreach (IGCurve i in curves)
            {
                GCurve ni = (GCurve)i;
                try
                {
                    GSurface surf = ni.CreateRevolvedSurface(revolutionAngle, axis, pnt, ni);
                    if (surf != null)
                        surfs.Add(surf);
                }catch(Exception)
                { }
            }

            return surfs.ToArray();
        }

        private GSurface[] SweepWithRotationMinimizingFrames(IGCurve directrix, double sweepAngle)
        {
            return this.SweepAsSurface(directrix, sweepAngle, sweepMethodType.RotationMinimizingFrames);
        }

        /// <summary>
        /// Trim two 2D or 3D bodies with each other.
        /// </summary>
        /// <param name="C1">First body.</param> 
        /// <param name="C2">Second body.</param> 
        /// <param name="flip1">Indicates if the first body needs to be flipped before to operate.</param>
        /// <param name="flip2">Indicates if the second body needs to be flipped before to operate.</param>
        /// <returns>True if trim operation has been successful.</returns>
        public static bool Trim(IGCurve C1, IGCurve C2, bool flip1, bool flip2)
        {
            Point3D[] res = C1.IntersectWith(C2, true);
            if (res.Length > 0)
            {
                // Only the first intersection is used; u is the parameter on C1 and s the
                // parameter on C2.
                InterPoint pt = (InterPoint)res[0];
                C1.TrimAt(pt.u, flip1);
                C2.TrimAt(pt.s, flip2);

                return true;
            }

            return false;
        }

        /// <summary>
        /// Fillet (outer fillet) between two crossing curves in the plane they lay in.
        /// </summary>
        /// <param name="C1">First curve.</param> 
        /// <param name="C2">Second curve.</param> 
        /// <param name="radius">Radius of the fillet.</param>
        /// <param name="flip1">Indicates if the first curve needs to be flipped before to operate.</param>
        /// <param name="flip2">Indicates if the second curve needs to be flipped before to operate.</param>
        /// <param name="trim1">Indicates if the first curve needs to be trimmed at fillet's breakpoint.</param>
        /// <param name="trim2">Indicates if the second curve needs to be trimmed at fillet's breakpoint.</param>
        /// <param name="fillet">The fillet object.</param>
        /// <returns>True if fillet has been successful, false otherwise.</returns>
        public static bool Fillet(IGCurve C1, IGCurve C2, double radius, bool flip1, bool flip2, bool trim1, bool trim2, out GArc fillet)
        {
            return Fillet(C1, C2, null, radius, flip1, flip2, trim1, trim2, out fillet);
        }

        /// <summary>
        /// Fillet (outer fillet) between two curves using the desired plane.
        /// </summary>
        /// <param name="C1">First curve.</param> 
        /// <param name="C2">Second curve.</param> 
        /// <param name="planeNormal">The normal to the plane where the operation is performed. If this is given as null a best fit plane is used.</param>
        /// <param name="radius">Radius of the fillet.</param>
        /// <param name="flip1">Indicates if the first curve needs to be flipped before to operate.</param>
        /// <param name="flip2">Indicates if the second curve needs to be flipped before to operate.</param>
        /// <param name="trim1">Indicates if the first curve needs to be trimmed at fillet's breakpoint.</param>
        /// <param name="trim2">Indicates if the second curve needs to be trimmed at fillet's breakpoint.</param>
        /// <param name="fillet">The fillet object.</param>
        /// <returns>True if fillet has been successful, false otherwise.</returns>
        public static bool Fillet(IGCurve C1, IGCurve C2, Vector3D planeNormal, double radius, bool flip1, bool flip2, bool trim1, bool trim2, out GArc fillet)
        {
            fillet = null;

            //clones not flipped curves since it needs them not flipped after
            GCurve curve1 = C1 is GCurve ? (GCurve)C1.Clone() : C1.GetNurbsForm();
            GCurve curve2 = C2 is GCurve ? (GCurve)C2.Clone() : C2.GetNurbsForm();

            curve1.ControlBoundingBox(out Point3D min1, out Point3D max1);
            curve2.ControlBoundingBox(out Point3D min2, out Point3D max2);

            Size3D bbSize1 = new Size3D(min1, max1);
            Size3D bbSize2 = new Size3D(min2, max2);

            double diag1 = bbSize1.Diagonal;
            double diag2 = bbSize2.Diagonal;

            double diag = Math.Min(diag1, diag2);

            // Flatness tolerance is a thousandth of the smaller bounding box diagonal.
            double min = diag * 0.001;

            // if no normal given computes one
            if (planeNormal == null && !ComputePlaneNormal(C1, C2, min, out planeNormal))
                return false;

            Plane pl = new Plane(curve1.StartPoint, planeNormal);

            if (!C1.IsInPlane(pl, min) || !C2.IsInPlane(pl, min))
                return false;

            if (flip1)
                curve1.Reverse();

            if (flip2)
                curve2.Reverse();

            if (FindOverlapIntersection(curve1, curve2, radius, diag, planeNormal, trim1, trim2, out InterPoint pt))
            {
                Point3D pt1 = curve1.PointAt(pt.u);
                Point3D pt2 = curve2.PointAt(pt.s);
                fillet = new GArc(pt, pt1, pt2);

                Vector3D v1 = curve1.TangentAt(pt.u);
                // Tangents are reversed back to the caller's original orientation before the trim
                // side is chosen.
                if (flip1)
                    v1 *= -1;

                Vector3D v2 = curve2.TangentAt(pt.s);
                if (flip2)
                    v2 *= -1;

                // The fillet runs from curve1 to curve2; whether each tangent agrees with the arc
                // end decides which side of the break is kept.
                if (v1 * fillet.StartTangent >= 0)
                {
                    if (trim1)
                        C1.TrimBy(pt1, false);

                    if (trim2)
                    {
                        if (v2 * fillet.EndTangent >= 0)
                            C2.TrimBy(pt2, true);
                        else
                            C2.TrimBy(pt2, false);
                    }
                }
                else
                {
                    // If curve1 opposes the arc start the arc is reversed, and its start then
                    // matches curve2 instead.
                    fillet.Reverse();

                    if (trim1)
                        C1.TrimBy(pt1, true);

                    if (trim2)
                    {
                        if (v2 * fillet.StartTangent >= 0)
                            C2.TrimBy(pt2, false);
                        else
                            C2.TrimBy(pt2, true);
                    }
                }

                return true;
            }

            return false;
        }

        private static bool ComputePlaneNormal(IGCurve C1, IGCurve C2, double accuracy, out Vector3D normal)
        {
            // A planar entity gives its own plane, and C1 is checked before C2.
            if (C1 is GPlanarEntity)
            {
                normal = ((GPlanarEntity)C1).Plane.AxisZ;
                return true;
            }
            if (C2 is GPlanarEntity)
            {
                normal = ((GPlanarEntity)C2).Plane.AxisZ;
                return true;
            }

            bool found = false;
            if (C1 is GCompositeCurve)
            {
                foreach (IGCurve i in ((GCompositeCurve)C1).CurveList)
                {
                    if (i is GPlanarEntity)
                    {
                        normal = ((GPlanarEntity)i).Plane.AxisZ;
                        found = true;
                        return found;
                    }
                }
            }
            if (C2 is GCompositeCurve)
            {
                foreach (IGCurve i in ((GCompositeCurve)C2).CurveList)
                {
                    if (i is GPlanarEntity)
                    {
                        normal = ((GPlanarEntity)i).Plane.AxisZ;
                        found = true;
                        return found;
                    }
                }
            }

            // Crossing the start tangents gives the normal when they are not parallel.
            normal = Vector3D.Cross(C1.StartTangent, C2.StartTangent);

            // Near-parallel start tangents: the normal is taken from the first three control
            // points, then from a shared plane if those are collinear too.
            if (Utility.AreEqual(normal.LengthSquared, 0, 1))
            {
                GCurve curve1 = C1 is GCurve ? (GCurve)C1 : C1.GetNurbsForm();
                GCurve curve2 = C2 is GCurve ? (GCurve)C2 : C2.GetNurbsForm();

                if (curve1.ControlPoints.Length > 2)
                {
                    Vector3D tan1 = new Vector3D(curve1.ControlPoints[0].Euclid, curve1.ControlPoints[1].Euclid);
                    Vector3D tan2 = new Vector3D(curve1.ControlPoints[1].Euclid, curve1.ControlPoints[2].Euclid);
                    normal = Vector3D.Cross(tan1, tan2);
                }
                else if (curve2.ControlPoints.Length > 2)
                {
                    Vector3D tan1 = new Vector3D(curve2.ControlPoints[0].Euclid, curve2.ControlPoints[1].Euclid);
                    Vector3D tan2 = new Vector3D(curve2.ControlPoints[1].Euclid, curve2.ControlPoints[2].Euclid);
                    normal = Vector3D.Cross(tan1, tan2);
                }
                else
                    return false;

                if (Utility.AreEqual(normal.LengthSquared, 0, 1))
                {
                    if (C1.IsPlanar(accuracy, out Plane pl) && C2.IsInPlane(pl, accuracy))
                    {
                        normal = pl.AxisZ;
                        return true;
                    }
                    
                    if (C2.IsPlanar(accuracy, out pl) && C1.IsInPlane(pl, accuracy))
                    {
                        normal = pl.AxisZ;
                        return true;
                    }
                }
               
            }

            // Collinear data that fails all the fallbacks still returns true, with a normal that
            // may be zero.
            normal.Normalize();
            return true;
        }

        /// <summary>
        /// Fillet (outer fillet) between two NURBS curves.
        /// </summary>
        /// <param name="a">First curve.</param>
        /// <param name="b">Second curve.</param>
        /// <param name="radius">Radius of the fillet.</param>
        /// <param name="diag">Diagonal dimension of curves bounding box.</param>
        /// <param name="planeNormal">The normal to the plane where the operation is performed.</param>
        /// <param name="trim1">Indicates if the first curve needs to be trimmed at fillet's breakpoint.</param>
        /// <param name="trim2">Indicates if the second curve needs to be trimmed at fillet's breakpoint.</param>
        /// <param name="pt">('u' param for curve1, 's' param for curve2).</param>
        /// <returns>True if fillet has been successful, false otherwise.</returns>
        internal static bool FindOverlapIntersection(GCurve a, GCurve b, double radius, double diag, Vector3D planeNormal, bool trim1, bool trim2, out InterPoint pt)
        {
            // initialized output to null
            pt = null;

            List<Point3D> ret = new List<Point3D>();

            // Only pairs of patches whose boxes overlap, with diag as tolerance, are refined,
            // which limits the Newton-like searches.
            if (!FindOverlappingSegments(a, b, radius, out LinkedList<CurvePatch> an, out LinkedList<CurvePatch> ab, diag))
                return false;

            // find intersection(s) between bounding box (in the same plane)
            foreach (CurvePatch j in ab)
            {
                foreach (CurvePatch i in an)
                {
                    i.lev(out Point3D MinBB1, out Point3D MaxBB1, out Size3D size);
                    j.lev(out Point3D MinBB2, out Point3D MaxBB2, out size);
                    if (Utility.DoOverlapOrTouch(MinBB1, MaxBB1, MinBB2, MaxBB2, diag))
                    {
                        // compute 3D curve intersection(s) enclosed into the two bounding box
                        if (RefineIntersection(a, b, radius, i.Domain.Low + (i.Domain.Length / 2), j.Domain.Low + (j.Domain.Length / 2), planeNormal, out InterPoint res, diag, radius))
                        {
                            // discard intersections outside the curve domains
                            if (res.u <= a.Domain.Low && !Utility.AreEqual(res.u, a.Domain.Low, a.Domain.Length))
                                continue;
                            if (res.u > a.Domain.High && !Utility.AreEqual(res.u, a.Domain.High, a.Domain.Length))
                                continue;
                            if (res.s < b.Domain.Low && !Utility.AreEqual(res.s, b.Domain.Low, b.Domain.Length))
                                continue;
                            if (res.s > b.Domain.High && !Utility.AreEqual(res.s, b.Domain.High, b.Domain.Length))
                                continue;

                            // ADD THE INTERSECTION POINT
                            Utility.AddDistinctPoint(res, ret, diag, false);
                        }
                    }
                }
            }

            if (ret.Count > 0)
            {
                pt = (InterPoint)ret[0];
                return true;
            }

            // no solution found
            return false;
        }

        /// <summary>
        /// Chamfer between two crossing curves in the plane they lay in.
        /// </summary>
        /// <param name="C1">First curve.</param>
        /// <param name="C2">Second curve.</param>
        /// <param name="distance">Distance to use for the chamfer.</param>
        /// <param name="flip1">Indicates if the first curve needs to be flipped before to operate.</param>
        /// <param name="flip2">Indicates if the second curve needs to be flipped before to operate.</param>
        /// <param name="trim1">Indicates if the first curve needs to be trimmed at chamfer's breakpoint.</param>
        /// <param name="trim2">Indicates if the second curve needs to be trimmed at chamfer's breakpoint.</param>
        /// <param name="chamfer">Chamfer string.</param>
        /// <returns>True if chamfer has been successful, false otherwise.</returns>
        public static bool Chamfer(IGCurve C1, IGCurve C2, double distance, bool flip1, bool flip2, bool trim1, bool trim2, out GLine chamfer)
        {
            return Chamfer(C1, C2, null, distance, flip1, flip2, trim1, trim2, out chamfer);
        }

        /// <summary>
        /// Chamfer between two curves using the desired plane.
        /// </summary>
        /// <param name="C1">First curve.</param>
        /// <param name="C2">Second curve.</param>
        /// <param name="planeNormal">The normal to the plane where the operation is performed. If this is given as null a best fit plane is used.</param>
        /// <param name="distance">Distance to use for the chamfer.</param>
        /// <param name="flip1">Indicates if the first curve needs to be flipped before to operate.</param>
        /// <param name="flip2">Indicates if the second curve needs to be flipped before to operate.</param>
        /// <param name="trim1">Indicates if the first curve needs to be trimmed at chamfer's breakpoint.</param>
        /// <param name="trim2">Indicates if the second curve needs to be trimmed at chamfer's breakpoint.</param>
        /// <param name="chamfer">Chamfer string.</param>
        /// <returns>True if chamfer has been successful, false otherwise.</returns>
        public static bool Chamfer(IGCurve C1, IGCurve C2, Vector3D planeNormal, double distance, bool flip1, bool flip2, bool trim1, bool trim2, out GLine chamfer)
        {
            chamfer = null;

            bool res = Fillet(C1, C2, planeNormal, distance, flip1, flip2, trim1, trim2, out GArc fillet);
            if (res)
            {
                // A chamfer is the straight chord between the end points of a fillet whose radius
                // is the distance.
                chamfer = new GLine(fillet.StartPoint, fillet.EndPoint);
            }

            return res;
        }

        /// <summary>
        /// Inserts a control point and a knot in this NURBS curve, using "knot insertion" algorithm.
        /// </summary>
        /// <param name="u">Location for knot insertion.</param>
        /// <param name="r">Number of knots to attempt to insert.</param>
        /// <returns>Num of knot insertion processed.</returns>
        public int InsertKnot(double u, int r)
        {
            int s;
            KnotVectorExtender.FindSpanMult(lkx, u, lkw, out int k, out s);
            // Multiplicity at u can never exceed the degree lkw, so r is clamped to lkw - s; when
            // the knot already has full multiplicity r becomes zero or negative and nothing is
            // inserted.
            if ((r + s) > lkw)
                r = lkw - s;
            if (r <= 0)
                return 0;

            GCurve Cw = new GCurve();
            Cw.Resize(ldk() + r, lkw);
            int i, j, L = 0;
            Point4D[] Pwnew;
            double[] Knotnew = Cw.lkx;
            int m = ldk();
            double alpha;
            int b = m + lkw + 1;

            // New knot vector: the first k+1 knots unchanged, then u repeated r times, then the
            // remaining knots shifted by r.
            for (i = 0; i <= k; i++)
                Knotnew[i] = lkx[i];
            for (i = 1; i <= r; i++)
                Knotnew[k + i] = u;
            for (i = k + 1; i < b; i++)
                Knotnew[i + r] = lkx[i];

            Pwnew = new Point4D[lkw + 1];
            // Save unlaltered control points of the new curve
            for (i = 0; i <= k - lkw; i++)
                Cw.ControlPoints2[i] = (Point4D)ControlPoints2[i].Clone();
            for (i = k - s; i < m; i++)
                Cw.ControlPoints2[i + r] = (Point4D)ControlPoints2[i].Clone();
            for (i = 0; i <= lkw - s; i++)
                Pwnew[i] = (Point4D)ControlPoints2[k - lkw + i].Clone();

            // Insert the knot r times
            for (j = 1; j <= r; j++)
            {
                L = k - lkw + j;
                for (i = 0; i <= lkw - j - s; i++)
                {
                    // Each insertion pass blends adjacent control points with alpha in [0,1]; the
                    // denominator spans lkw+1-j knots and stays nonzero because the span at u has
                    // positive length.
                    alpha = (u - lkx[L + i]) / (lkx[i + k + 1] - lkx[L + i]);
                    Pwnew[i] = alpha * Pwnew[i + 1] + (1d - alpha) * Pwnew[i];
                }
                // The first and last blended points of each pass are final; the middle ones are
                // copied after the loop from Pwnew.
                Cw.ControlPoints2[L] = Pwnew[0];
                if (lkw - j - s > 0)
                    Cw.ControlPoints2[k + r - j - s] = Pwnew[lkw - j - s];
            }

            // Copies the remaining blended points between the two ends written during the passes;
            // L holds the value from the last pass, so this must run after the loop.
            for (i = L + 1; i < k - s; i++)
                Cw.ControlPoints2[i] = Pwnew[i - L];

            // Adopts the new arrays only after every point is computed, because the loops above
            // read the old knots and control points; ResetComputedData then drops cached values
            // tied to the old shape.
            lkw = Cw.lkw;
            lkx = Cw.lkx;
            ControlPoints2 = Cw.ControlPoints2;
            ResetComputedData();

            return r;
        }

        /// <summary>
        /// Inserts Nurbs' control points depending on the curve's geometrical shape.
        /// </summary>
        /// <param name="ctrlPoint">The point indicating where to insert control points.</param>
        /// <param name="r">Indicates the number of control points to create.</param>
        public bool InsertKnot(Point3D ctrlPoint, int r)
        {
            // gets the closest NURBS span to input control point
            if (ldc(ctrlPoint, false, out double knotToInsert))
            {
                // Snaps a knot near an existing one to it, with tolerance scaled by the domain
                // length.
                GNurbsBase.lle(ref knotToInsert, lkx, Domain.Length);
                // inserts (r times) the reference knot and r new control points
                if (InsertKnot(knotToInsert, r) != 0)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Inserts a control point and a knot after which the new control point was added, using "knot insertion" algorithm.
        /// </summary>
        /// <param name="ctrlPoint">Location for control point insertion.</param>
        public bool AddControlPoint(Point3D ctrlPoint)
        {
            double u;
            Segment3D seg;
            int cpIndex = -1;
            Point3D intPoint = null;
            double dist;
            double minDist = double.MaxValue;

            // gets the bounding box diagonal related to tolerance
            double diag = ControlBoundingBox().Diagonal * Utility.AngularTolerance;

            Point4D beforeIt, nextIt;
            Point3D before;
            for (int i = 1; i < ControlPoints.Length; i++)
            {
                seg = new Segment3D(ControlPoints[i - 1].Euclid, ControlPoints[i].Euclid);
                // Edges shorter than the tolerance are skipped so that degenerate, coincident
                // control points cannot win the nearest-edge search.
                if (seg.Length > diag)
                {
                    // projection of ctrlPoint onto seg
                    u = seg.Project(ctrlPoint);
                    // distance ctrlPoint to seg
                    dist = ctrlPoint.DistanceTo(seg);
                    // projection lays within the segment and distance is smaller than distances computed before
                    if (u > -1e-9 && u < 1.000000001 && dist < minDist)
                    {
                        minDist = dist;
                        intPoint = seg.PointAt(u);
                        cpIndex = i;
                    }
                }
            }

            // No edge had the point projecting inside it, so no knot is inserted.
            if (cpIndex == -1)
                return false;

            // computes knot to be inserted
            beforeIt = ControlPoints[cpIndex - 1];
            before = beforeIt.Euclid;
            nextIt = ControlPoints[cpIndex];
            // Fraction of the chosen control polygon edge, weighted by the end weights; e.g. equal
            // weights and a point one quarter along the edge give ut = 0.25.
            double ut = (beforeIt.W * before.DistanceTo(intPoint)) / (beforeIt.W * before.DistanceTo(intPoint) + nextIt.W * nextIt.Euclid.DistanceTo(intPoint));

            u = lkx[cpIndex];
            // Maps ut linearly into the knot range lkx[cpIndex]..lkx[cpIndex+lkw], the support of
            // the control point that starts the edge.
            double knotToInsert = u + ut * (lkx[cpIndex + lkw] - u);
            GNurbsBase.lle(ref knotToInsert, lkx, Domain.Length);
            // inserts knot and new control point
            if (InsertKnot(knotToInsert, 1) != 0)
                return true;

            return false;
        }

        #endregion

    }
}
