using devDept.Eyeshot;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;

namespace devDept.Geometry.Entities
{
#pragma warning disable 1591
	/// <summary>
	/// Class for representing NURBS (Non-Uniform Rational B-Spline) curves
	/// </summary>
	[Serializable()]
    [SuppressMessage("Microsoft.Naming", "CA1720:IdentifiersShouldNotContainTypeNames", MessageId = "int")]
    [SuppressMessage("Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
    public partial class GCurve : GNurbsBase, IGCurve, ICloneable
	{
        #region Private variables

        [NonSerialized]
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        internal bool IsBooleanCut;

        [NonSerialized]
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        internal bool IsDirty = true;

        [NonSerialized]
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private GCurve[] CachedSubCurves;
        private int _edgeIndex = -1;

        private bool _fromBooleanIntersection;

        #endregion Private variables

        #region Public fields

        /// <summary>
        /// Homogeneous Control Points: ControlPoints2[0...ControlPoints.Count-1][0...2]
        /// </summary>
        internal Point4D[] ControlPoints2;

        internal InitialPoint startIp;
        internal InitialPoint endIp;
        internal GBrep.Face.tangentType onTangentType;
        internal int[] onTangentFaces;

        /// <summary>
        /// Curve seam point
        /// </summary>
        [NonSerialized()]
        protected GPoint seam;

        #endregion Public fields

        #region Constructors

        /// <summary>
        /// Empty constructor.
        /// </summary>
        internal GCurve()
        {
        }

        /// <summary>
        /// Create a curve from a set of control points and a knot vector
        /// </summary>
        /// <param name="degree">The degree</param>
        /// <param name="knotVector">Knot vector</param>
        /// <param name="ctrlPoints">List of Control Points</param>
        /// <param name="checkKnotsAndCtrlPts">If true automatically checks for the correct number of control points and knots and also clamps the curve at its ends</param>
        public GCurve(int degree, double[] knotVector, Point4D[] ctrlPoints, bool checkKnotsAndCtrlPts = true)
        {
            lkw = degree;
            lkx = knotVector;
            ControlPoints2 = ctrlPoints;

            if (checkKnotsAndCtrlPts)
            {
                // Excess end knots are trimmed before the structural check, since they would make
                // the knot and control point counts disagree.
                TrimExcessEndKnots();

                // Checks that the knot vector and the number of control points are coherent and eventually fixes it
                if (!IsStructurallyValid())
                {
                    // Overly repeated knots are removed once, and only then is incoherence
                    // reported as an exception.
                    RemoveOverlyRepeatedKnots();
                    if (!IsStructurallyValid())
                    {
                        throw new EyeshotException("Incoherent control points");
                    }
                }

                // Checks if knot vector is clamped
                bool clampedAtStart, clampedAtEnd;
                KnotVectorExtender.IsClamped(lkx, lkw, ldk(), out clampedAtStart, out clampedAtEnd);
                // Unclamped ends are normalized so the curve begins and ends at its end control
                // points.
                NormalizeEnds(!clampedAtStart, !clampedAtEnd);

                // Degenerate control points are removed only when there are more of them than
                // degree + 1.
                if (ldk() > lkw + 1)
                {
                    RemoveDegeneratePoints();
                }
            }

            ldd();
        }

        /// <summary>
        /// Creates a cubic bezier curve by passing extremities and tangents
        /// </summary>
        /// <param name="degree">The degree</param>
        /// <param name="span">The length</param>
        /// <param name="b">End tangents b[1], b[2] to use as control polygon = Start point b[0]. </param>
        public GCurve(int degree, double span, Vector3D[] b)
        {
            lkw = degree;

            //  First row of A = b[0].  Last row = b[3].
            //  A = Bz * Ms * Zon,  where Ms = span*ident(4)
            double[,] A, rhs;
            int ri;

            double[,] Zon = new double[lkw + 1, lkw + 1];
            for (ri = 0; ri < lkw + 1; ri++)
            {
                // Zon rescales the power basis from the unit interval to the given span; e.g. for
                // span 2 the diagonal is 1, 2, 4, 8.
                Zon[ri, ri] = Math.Pow(span, ri);
            }

            // Get power basis coefficients
            double[,] B = BezierToPowerMatrix(lkw);

            double[,] Bz = Matrix.Multiply(PowerToBezierMatrix(degree, B), Zon);

            // The row count is fixed at 4, so this constructor needs exactly four vectors in b and
            // works for degree 3 only.
            A = new double[4, 3];
            A[0, 0] = b[0].X; A[0, 1] = b[0].Y; A[0, 2] = b[0].Z;
            A[1, 0] = b[1].X; A[1, 1] = b[1].Y; A[1, 2] = b[1].Z;
            A[2, 0] = b[2].X; A[2, 1] = b[2].Y; A[2, 2] = b[2].Z;
            A[3, 0] = b[3].X; A[3, 1] = b[3].Y; A[3, 2] = b[3].Z;

            rhs = Matrix.Multiply(Bz, A);

            Point4D b1 = new Point4D(rhs[0, 0], rhs[0, 1], rhs[0, 2]);
            Point4D b2 = new Point4D(rhs[1, 0], rhs[1, 1], rhs[1, 2]);
            Point4D b3 = new Point4D(rhs[2, 0], rhs[2, 1], rhs[2, 2]);
            Point4D b4 = new Point4D(rhs[3, 0], rhs[3, 1], rhs[3, 2]);

            ControlPoints2 = new Point4D[] { b1, b2, b3, b4 };
            // Clamped single-span knot vector on [0, 1], fitting the four control points of a
            // cubic.
            lkx = new double[] { 0, 0, 0, 0, 1, 1, 1, 1 };

            ldd();
        }

        /// <summary>
        /// Create a degree spline by fitting an ordered list of points with parameter t = distance between points
        /// </summary>
        /// <param name="degree">The degree</param>
        /// <param name="ctrlPoints">The control points of the curve</param>
        public GCurve(int degree, params Point3D[] ctrlPoints)
            : this(degree, (IList<Point3D>)ctrlPoints)

        {
        }

        /// <summary>
        /// Create a degree spline by fitting an ordered list of points with parameter t = distance between points
        /// </summary>
        /// <param name="degree">The degree</param>
        /// <param name="ctrlPoints">The control points of the curve</param>
        public GCurve(int degree, IList<Point3D> ctrlPoints)
        {
            // Degree is lowered to count - 1 when there are too few points; e.g. 3 points asked at
            // degree 3 give degree 2.
            lkw = ctrlPoints.Count > degree ? degree : ctrlPoints.Count - 1;
            lkx = UniformKnotVector(lkw, ctrlPoints.Count);

            ControlPoints2 = new Point4D[ctrlPoints.Count];

            for (int i = 0; i < ctrlPoints.Count; i++)
            {
                ControlPoints2[i] = new Point4D(ctrlPoints[i]);
            }

            // Check that we can generate a NURBS-Curve from this list of control points
            if (IsValid() == false)
            {
                throw new EyeshotException("Incoherent control points");
            }

            ldd();
        }

        /// <summary>
        /// Create a degree 3 Curve by interpolating its starting point, its ending point, its starting unit tangent, its ending unit tangent and a middle point
        /// </summary>
        [SuppressMessage("Microsoft.Usage", "CA2233:OperationsShouldNotOverflow")]
        public GCurve(Point3D P0, Vector3D T0, Point3D P1, Vector3D T1, Point3D P)
            : this()
        {
            BuildArc(P0, T0, P1, T1, P);

            // Matrices must exist
            if (ControlPoints2 != null)
            {
                ldd();
            }
        }

        /// <summary>
        /// Clone constructor.
        /// </summary>
        protected GCurve(GCurve another) : base(another)
        {
            // Arrays are sized first so the knots and control points can be copied into them and
            // are not shared with the source.
            Resize(another.ldk(), another.lkw);

            CopyControlPoints(another.ControlPoints2, ref ControlPoints2);

            another.lkx.CopyTo(lkx, 0);
            lkw = another.lkw;
            IsBooleanCut = another.IsBooleanCut;

            if (another.seam != null)
            {
                seam = (GPoint)another.seam.Clone();
            }

            lld = another.lld;
            IsDirty = another.IsDirty;
            geometricalAttributesDirty = false;

            EdgeIndex = another.EdgeIndex;
            startIp = another.startIp;
            endIp = another.endIp;
            onTangentType = another.onTangentType;
            // The tangent face array is shared with the source, not copied.
            onTangentFaces = another.onTangentFaces;
        }

        /// <summary>
        /// Special constructor for binary deserialization. This constructor is called automatically during deserialization.
        /// </summary>
        /// <param name="info">System.Runtime.Serialization.SerializationInfo</param>
        /// <param name="ctxt">System.Runtime.Serialization.StreamingContext</param>
        public GCurve(SerializationInfo info, StreamingContext ctxt)
            : base(info, ctxt)
        {
            // Key names must match those written at serialization; a rename breaks reading of
            // stored data.
            lkx = (double[])info.GetValue("Lx", typeof(double[]));
            lkw = info.GetInt32("Ld");
            ControlPoints2 = (Point4D[])info.GetValue("Pw", typeof(Point4D[]));
        }

        #endregion Constructors

        #region Public methods

        #region LocalApproximation

        /// <summary>
        /// Create a curve interpolating a list of points with unknown tangents. Use when U is not a linear function of s(arc length).
        /// </summary>
        public static GCurve LocalApproximation(IList<Point3D> Q, double err, out Vector3D[] tangents, bool cornerEnd = false)
        {
            int n = Q.Count;
            // Two points give a straight line, and both returned tangents are its direction.
            if (n == 2) // straight line
            {
                GLine line = new GLine(Q[0], Q[1]);
                Vector3D st = line.StartTangent;
                tangents = new Vector3D[] { st, st };
                return line.GetNurbsForm();
            }
            IList<PointTangent> cQ = new List<PointTangent>();
            Vector3D[] triedTangents;
            tangents = EstimateTangents(Q, false, out triedTangents, cornerEnd);
            for (int i = 0; i < n; ++i)
            {
                cQ.Add(new PointTangent(Q[i].X, Q[i].Y, Q[i].Z, tangents[i].X, tangents[i].Y, tangents[i].Z));
            }
            return BuildApproximation(cQ, err, out int[] _);
        }

        /// <summary>
        /// Create a curve interpolating a list of points with specified tangent directions
        /// </summary>
        public static GCurve LocalApproximation(IList<PointTangent> Q, double err)
        {
            return BuildApproximation(Q, err, out int[] _);
        }

        /// <summary>
        /// Create a curve interpolating a list of points with specified tangent directions
        /// </summary>
        internal static GCurve BuildApproximation(IList<PointTangent> Q, double err, out int[] cornerIndices)
        {
            cornerIndices = new int[0];
            // Duplicates are removed first because zero length chords would break the
            // parametrization and the segment tests.
            Q = Utility.RemoveDuplicates(Q);
            if (Q.Count < 2)
            {
                return null;
            }

            List<IGCurve> reorderedInput = new List<IGCurve>();

            int _i = 0;
            List<int> breaks;
            {
                int _f = Q.Count - 1;
                breaks = new List<int>();
                SubdivideRecursive(_i, _f, Q, err, reorderedInput, breaks);
                // Break list holds the start index of each piece followed by the final index, so
                // it has one more entry than there are pieces.
                breaks.Add(_f);
            }
            cornerIndices = breaks.ToArray();

            foreach (var igc in reorderedInput)
            {
                double l = igc.Length();
                // Each piece's knots are scaled by its length so the merged curve is roughly
                // arc-length parametrized; the result is then shifted to start at 0 and scaled to
                // end at 1.
                KnotVectorExtender.Scale((igc as GCurve).lkx, l);
            }

            var outcome = Merge(reorderedInput, false);
            KnotVectorExtender.Offset(outcome.lkx, -outcome.Domain.Low);
            KnotVectorExtender.Scale(outcome.lkx, 1d / outcome.Domain.High);
            return outcome;
        }

        private static void SubdivideRecursive(int i, int f, IList<PointTangent> Q, double err, List<IGCurve> l, List<int> breaks)
        {
            GCurve c;
            bool curveFound = TryFitSegment(i, f, Q, err, out c);
            if (curveFound)
            {
                l.Add(c);
                breaks.Add(i);
            }

            while (!curveFound)
            {
                // Halving the end index: for i = 0 and f = 9 the tries go to 4, 2, 1; a span of
                // one point always fits, so the loop ends before f reaches i unless f - i was
                // already 1 at the start.
                f = i + ((f - i) / 2);

                if (f == i)
                {
                    // Reached only when f - i was 0; the segment is then dropped with no curve
                    // added.
                    return;
                }
                else
                {
                    curveFound = TryFitSegment(i, f, Q, err, out c);
                    if (curveFound)
                    {
                        l.Add(c);
                        breaks.Add(i);
                        // When a shorter piece fits, fitting restarts from its end toward the last
                        // point, so pieces are appended in order along the input.
                        i = f;
                        f = Q.Count - 1;
                        SubdivideRecursive(i, f, Q, err, l, breaks);
                    }
                }
            }
        }

        private static bool TryFitSegment(int i, int f, IList<PointTangent> Q, double err, out GCurve c)
        {
            c = null;
            // Two adjacent points are always accepted: a local cubic interpolation is built, and
            // it is replaced by a straight line when its control points are collinear within
            // 1e-12.
            if (f - i == 1)
            {
                c = LocalInterpolation(new List<PointTangent> { Q[i], Q[f] });

                if (c.ldk() == 4)
                {
                    if (c.IsLinear(1e-12, out Segment3D line))
                    {
                        c = new GLine(c.ControlPoints2[0], c.ControlPoints2[3]).GetNurbsForm();
                    }
                }

                return true;
            }

            int n = f - i;
            if (IsStraightSegment(i, f, Q, err))
            {
                // As the points lie on the chord it can be fitted linearly
                c = new GCurve(1, Q[i], Q[f]);
                return true;
            }

            double[] Ns = new double[n];
            double[] Nt = new double[n];
            double span = ChordLengthParametrization(i, f + 1, Q, out double[] chordParams, out double[] arcLenParams);
            // Coplanarity tolerance for the intermediate points is one thousandth of the chord
            // length of the segment.
            double tol_start_end = span * 1e-3;

            if (Point3D.AreEqual(Q[i], Q[f], span * Utility.AngularTolerance))
            {
                return false;
            }

            Vector3D xc = new Vector3D(Q[i], Q[f]);
            if (xc.IsZero)
            {
                return false;
            }
            else
            {
                xc.Normalize();
            }

            Vector3D DN = (Vector3D)Q[i].Tangent.Clone();
            DN.Normalize();
            // A zero start tangent, or one parallel to the chord, leaves no plane to work in, so
            // this segment is rejected and fitting moves to a shorter one.
            if (Q[i].Tangent.IsZero || Vector3D.AreParallel(xc, DN, Utility.RelativeTolerance))
            {
                return false;
            }

            Plane localPlane = new Plane(Q[i], xc, Q[i].Tangent);

            double[] N;
            int j;
            for (j = 1; j < n; j++)
            {
                PointTangent PT = Q[j + i];
                // An intermediate point that lies in the start plane, with an end tangent normal
                // to that plane, is solved as a linear system for the two tangent magnitudes
                // instead of by plane intersection.
                if (localPlane.DistanceTo(PT) < tol_start_end && Math.Abs(Q[f].Tangent * localPlane.AxisZ) < 1e-3)
                {
                    llh(f + 1 - i, chordParams, span, out arcLenParams);
                    double t2 = arcLenParams[j];
                    double t1e = 1.0 - t2, t2o = t2, t22 = t2o * t2o, t12 = t1e * t1e, t2p3 = t2 * t2o * t2o, t1p3 = t1e * t1e * t1e;

                    double[,] C =
                        {
                                {
                              3 * t12 * t2 * Q[i].Tangent.X,
                              3 * t1e * t22 * Q[f].Tangent.X
                                },
                                {
                              3 * t12 * t2 * Q[i].Tangent.Y,
                              3 * t1e * t22 * Q[f].Tangent.Y
                                },
                                {
                              3 * t12 * t2 * Q[i].Tangent.Z,
                              3 * t1e * t22 * Q[f].Tangent.Z
                                },
                                {
                              t1e * (t1e - 2 * t2) * Vector3D.Cross(PT.Tangent, Q[i].Tangent).X,
                              t2o * (2 * t1e - t2) * Vector3D.Cross(PT.Tangent, Q[f].Tangent).X
                                },
                                {
                              t1e * (t1e - 2 * t2) * Vector3D.Cross(PT.Tangent, Q[i].Tangent).Y,
                              t2o * (2 * t1e - t2) * Vector3D.Cross(PT.Tangent, Q[f].Tangent).Y
                                },
                                {
                              t1e * (t1e - 2 * t2) * Vector3D.Cross(PT.Tangent, Q[i].Tangent).Z,
                              t2o * (2 * t1e - t2) * Vector3D.Cross(PT.Tangent, Q[f].Tangent).Z
                                },
                            };

                    double[] F =
                        {
                                    PT.X - (t1p3 + 3 * t12 * t2) * Q[i].X - (t2p3 + 3*t1e*t22) * Q[f].X,
                                    PT.Y - (t1p3 + 3 * t12 * t2) * Q[i].Y - (t2p3 + 3*t1e*t22) * Q[f].Y,
                                    PT.Z - (t1p3 + 3 * t12 * t2) * Q[i].Z - (t2p3 + 3*t1e*t22) * Q[f].Z,
                                    2 * t1e * t2 * Vector3D.Cross(PT.Tangent, new Vector3D(Q[f], Q[i])).X,
                                    2 * t1e * t2 * Vector3D.Cross(PT.Tangent, new Vector3D(Q[f], Q[i])).Y,
                                    2 * t1e * t2 * Vector3D.Cross(PT.Tangent, new Vector3D(Q[f], Q[i])).Z,
                                };
                    N = lly(C, F);
                    double N0 = N[0], N1 = N[1];
                    // The start magnitude must be positive and the end one negative, so both inner
                    // control points lie inside the curve span; any other sign rejects the
                    // segment.
                    if (N0 > 0 && N1 < 0)
                    {
                        Ns[j] = N0;
                        Nt[j] = N1;
                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    Segment3D tangentSegment = new Segment3D(PT, PT + Q[f].Tangent);
                    if (!tangentSegment.IntersectWith(localPlane, true, out Point3D intPoint))
                    {
                        return false;
                    }

                    Utility.Intersect3DLines(Q[i], new Vector3D(Q[i], Q[f]), intPoint, Q[i].Tangent, out double s, out double t, out Point3D tmpIntPoint);
                    // Relative position of the intersection along the chord, from Q[f]; values
                    // outside [0, 1] fall beyond the segment ends and reject it.
                    double intParameterU = tmpIntPoint.DistanceTo(Q[f]) / Q[i].DistanceTo(Q[f]);
                    if (intParameterU < 0 || intParameterU > 1)
                    {
                        return false;
                    }

                    double ss = SolveParameter(intParameterU);
                    arcLenParams[j] = ss;
                    if (arcLenParams[j] < 0 || arcLenParams[j] > 1)
                    {
                        return false;
                    }

                    double osculatingLength = tmpIntPoint.DistanceTo(intPoint);
                    // Negative on purpose, matching the sign rule that end tangent magnitudes are
                    // negative.
                    double tangentLength = -intPoint.DistanceTo(PT);
                    Ns[j] = osculatingLength / Bernstain(1, 3, arcLenParams[j]);
                    Nt[j] = tangentLength / Bernstain(2, 3, arcLenParams[j]);
                }
            }

            double a = 0.0, b = 0.0;
            for (j = 1; j < n; j++)
            {
                a += Ns[j];
                b += Nt[j];
            }
            // Averages over the n - 1 intermediate points; slot 0 of Ns and Nt is never filled and
            // is not summed.
            a /= n - 1.0;
            b /= n - 1.0;

            Point3D U1 = Q[i] + (a * Q[i].Tangent);
            Point3D U2 = Q[f] + (b * Q[f].Tangent);
            Vector3D midTan = new Vector3D(U1, U2);
            midTan.Normalize();
            // Parallel end tangents with the inner control polygon turned back against them would
            // give a cusp-like cubic, so the fit is rejected.
            if (Q[i].Tangent * Q[f].Tangent > 0.999 && Q[i].Tangent * midTan < -0.999)
            {
                return false; // "degenerate"
            }

            // Verify that the interpolant is good by looking at the error at the intermediate points
            c = new GCurve(3, Q[i], U1, U2, Q[f]);
            for (j = 1; j < n; j++)
            {
                double u = arcLenParams[j];
                double diff1 = Ns[j] - a;
                double diff2 = Nt[j] - b;
                // When the local magnitudes differ from the averages by less than err at this
                // point, the point is accepted without projecting onto the curve.
                if (((diff1 * Bernstain(1, 3, u) * u * Q[i].Tangent) - (diff2 * Bernstain(2, 3, u) * u * Q[f].Tangent)).Length < err)
                {
                    continue;
                }

                if (!c.lda(Q[j + i], ref u, false, out Vector3D closestPointNormal, out Vector3D closestPointTangent))
                {
                    return false;
                }

                if (closestPointNormal.Length > err)
                {
                    break; // relax by trying to fit in the smaller segments
                }
            }
            // j equals n only when every intermediate point passed; a break leaves j smaller and
            // the segment is rejected.
            if (j == n)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Solves B0,3(t) + B1,3(t) = value for t with Newton iterations, keeping t in [0, 1]
        /// </summary>
        private static double SolveParameter(double t)
        {
            const double LIMIT = 1e-15;
            const int MAX_ITERATIONS = 8;

            double t1 = 1.0 - t, t2, st2, diff21;
            double umin = 0.0, umax = 1.0;

            int i = 0;
            do
            {
                // Newton is run in the variable 1 - t, since B0,3(1 - t) + B1,3(1 - t) is the
                // given value's mirror; clamping keeps the iterate in [0, 1].
                diff21 = Bernstain(0, 3, t1) + Bernstain(1, 3, t1) - t;
                if (Math.Abs(diff21) < LIMIT)
                {
                    break;
                }

                st2 = BernstainDer(0, 3, t1) + BernstainDer(1, 3, t1);
                t2 = t1 - (diff21 / st2);
                if (t2 < umin)
                {
                    t2 = umin;
                }
                else if (t2 > umax)
                {
                    t2 = umax;
                }

                if (t1 == t2)
                {
                    break;
                }
                t1 = t2;
            } while (i++ < MAX_ITERATIONS);
            // NaN, from a zero derivative, falls back to parameter 0.
            return double.IsNaN(t1) ? 0.0 : t1;
        }

        /// <summary>
        /// Returns true if the end points are distinct and all the points between them lie
        /// within err from the segment connecting the end points.
        /// </summary>
        private static bool IsStraightSegment(int i, int f, IList<PointTangent> Q, double err)
        {
            // Coincident end points make the chord zero length, so they never count as straight.
            if (Utility.Compare(Q[i].X, Q[f].X) == 0 && Utility.Compare(Q[i].Y, Q[f].Y) == 0 && Utility.Compare(Q[i].Z, Q[f].Z) == 0 && f - i > 0)
            {
                return false;
            }

            Segment3D clc = new Segment3D(Q[i], Q[f]);
            for (int j = i + 1; j < f; j++)
            {
                if (Q[j].DistanceTo(clc) > err)
                {
                    return false;
                }
            }

            return true;
        }

        #endregion LocalApproximation

        #region GlobalApproximation

        public static GCurve GlobalApproximation(IList<Point3D> Q, int deg, double err)
        {
            double[] uk;
            ChordLengthParametrization(Q, out uk);

            GCurve c = new GCurve();
            if (!c.TryApproximate(Q, uk, deg, err))
            {
                return null;
            }

            c.ldd();
            return c;
        }

        /// <summary>
        /// Approximate a List of Points with a bSpline using least squares to generate control points.
        /// Approximation is done proceeding by degree elevation up to the given degree. Must use when U is not a linear function of s(arc length).
        /// </summary>
        private bool TryApproximate(IList<Point3D> Q, double[] uk, int deg, double err)
        {
            int i;
            double[] newUk = new double[Q.Count];
            lkw = 1;
            InitializeFromPoints3D(Q, uk, lkw, out lkx, out ControlPoints2);

            int pp, ni;
            double[] Errk = new double[Q.Count];

            Point4D[] cPw;

            int initialCount = ldk();

            int nloop = 0;
            // Degree is raised by one each pass starting from 1; knots within tolerance are
            // removed before each raise, and the loop stops once degree deg is reached.
            for (i = 1; i <= deg + 1; i++)
            {
                RemoveKnotsWithinTolerance(uk, Errk, err);
                nloop = ldk();
                if (i == deg)
                {
                    break;
                }

                if (i < deg) // Elevate degree if necessary
                {
                    // Every distinct interior knot is repeated once more, raising multiplicities
                    // so the degree can go up by one with continuity kept; the array is sized at
                    // twice the length and then trimmed to the count written.
                    Array.Resize(ref newUk, lkx.Length * 2);
                    newUk[0] = lkx[0];
                    pp = 1;
                    for (ni = 1; ni < lkx.Length; ni++)
                    {
                        if (lkx[ni] > lkx[ni - 1])
                        {
                            newUk[pp++] = lkx[ni - 1];
                        }

                        newUk[pp++] = lkx[ni];
                    }
                    newUk[pp++] = lkx[lkx.Length - 1];
                    Array.Resize(ref newUk, pp);

                    // Control point count for the new degree i + 1 is the knot count minus i + 2;
                    // if the least squares solve fails, plain degree elevation keeps the current
                    // shape.
                    if (SolveControlPoints(Q, i + 1, newUk.Length - i - 1 - 1, uk, newUk, out cPw))
                    {
                        ControlPoints2 = cPw;
                        lkx = newUk;
                        lkw = i + 1;
                    }
                    else
                    {
                        // Degree elevation stands in when the refit at the higher degree cannot be
                        // solved.
                        DegreeElevate(1);
                    }
                }
                else
                {
                    if (SolveControlPoints(Q, i, ldk(), uk, lkx, out cPw))
                    {
                        ControlPoints2 = cPw;
                        lkw = i;
                    }
                }

                if (!ValidateApproximation(Q, uk, Errk, err))
                {
                    return false;
                }
            }

            // When no knot was removed across the passes, the current fit is kept without a final
            // refit.
            if (initialCount == nloop)
            {
                return true;
            }

            // After the loop, i holds the degree reached, and nloop is the control point count at
            // the last knot removal.
            if (SolveControlPoints(Q, i, nloop, uk, lkx, out cPw))
            {
                ControlPoints2 = cPw;
            }

            if (!ValidateApproximation(Q, uk, Errk, err))
            {
                return false;
            }

            RemoveKnotsWithinTolerance(uk, Errk, err);
            return true;
        }

        /// <summary>
        /// Approximate a List of Points (must be homogeneous) with a bSpline using least square to generate control points and adaptive mechanism to generate knot vector.
        /// Must use when U is not a linear function of s(arc length).
        /// </summary>
        internal bool TryApproximateNurbs(IList<Point4D> Q, double[] uk, int deg, double err)
        {
            int i;

            // Parameters are copied because validation overwrites them with closest point values.
            double[] newUk = (double[])uk.Clone();
            double[] newknk = new double[Q.Count];
            lkw = 1;

            InitializeFromPoints4D(Q, newUk, lkw, out lkx, out ControlPoints2);

            int pp, ni;
            double[] Errk = new double[Q.Count];

            Point4D[] cPw;

            int initialCount = ldk();

            int nloop = 0;
            for (i = 1; i <= deg + 1; i++)
            {
                RemoveKnotsWithinTolerance(newUk, Errk, err);
                nloop = ldk();
                if (i == deg)
                {
                    break;
                }

                if (i < deg) // Elevate degree if necessary
                {
                    Array.Resize(ref newknk, lkx.Length * 2);
                    newknk[0] = lkx[0];
                    pp = 1;
                    for (ni = 1; ni < lkx.Length; ni++)
                    {
                        if (lkx[ni] > lkx[ni - 1])
                        {
                            newknk[pp++] = lkx[ni - 1];
                        }

                        newknk[pp++] = lkx[ni];
                    }
                    newknk[pp++] = lkx[lkx.Length - 1];
                    Array.Resize(ref newknk, pp);

                    if (SolveControlPoints4D(Q, i + 1, newknk.Length - i - 1 - 1, newUk, newknk, out cPw))
                    {
                        ControlPoints2 = cPw;
                        lkx = newknk;
                        lkw = i + 1;
                    }
                    else
                    {
                        DegreeElevate(1);
                    }
                }
                else if (SolveControlPoints4D(Q, i, ldk(), newUk, lkx, out cPw))
                {
                    ControlPoints2 = cPw;
                    lkw = i;
                }

                if (!ValidateApproximation4D(Q, newUk, Errk, err))
                {
                    return false;
                }
            }

            if (initialCount == nloop)
            {
                return true;
            }

            if (SolveControlPoints4D(Q, i, nloop, newUk, lkx, out cPw))
            {
                ControlPoints2 = cPw;
            }

            if (!ValidateApproximation4D(Q, newUk, Errk, err))
            {
                return false;
            }

            RemoveKnotsWithinTolerance(newUk, Errk, err);
            return true;
        }

        /// <summary>
        /// Generates a clamped knot vector.
        /// Generates a set of control points using linear approximation (starting and ending points will be equal to the first and last Q points).
        /// </summary>
        private static void InitializeFromPoints3D(IList<Point3D> Q, double[] uk, int deg, out double[] kk, out Point4D[] cP)
        {
            cP = new Point4D[Q.Count];
            kk = new double[Q.Count + deg + 1];

            kk[0] = 0.0;
            // Degree is forced to 1 here, so the knots are laid out for a linear curve through the
            // points, with each parameter value as an interior knot.
            deg = 1;
            for (int i = 0; i < uk.Length; i++)
            {
                kk[i + deg] = uk[i];
            }
            kk[kk.Length - 1] = 1.0;

            for (int j = 0; j < Q.Count; j++)
            {
                cP[j] = new Point4D(Q[j]);
            }
        }

        /// <summary>
        /// Generates a clamped knot vector.
        /// Generates a set of control points using linear approximation (starting and ending points will be equal to the first and last Q points).
        /// </summary>
        private static void InitializeFromPoints4D(IList<Point4D> Q, double[] uk, int deg, out double[] kk, out Point4D[] cP)
        {
            cP = new Point4D[Q.Count];
            kk = new double[Q.Count + deg + 1];

            kk[0] = 0.0;
            deg = 1;
            for (int i = 0; i < uk.Length; i++)
            {
                kk[i + deg] = uk[i];
            }
            kk[kk.Length - 1] = 1.0;

            for (int j = 0; j < Q.Count; j++)
            {
                cP[j] = (Point4D)Q[j].Clone();
            }
        }

        private bool ValidateApproximation(IList<Point3D> Q, double[] uk, double[] Errk, double err)
        {
            {
                int cnt = Q.Count;
                for (int i = 0; i < cnt; i++)
                {
                    double uu = uk[i];

                    // Each parameter is moved to the closest point on the curve, and the updated
                    // value is written back to uk for later passes.
                    if (!lda(Q[i], ref uu, false, out Vector3D _, out Vector3D _))
                    {
                        return false;
                    }

                    Point3D pp = PointAt(uu);

                    // Let's update uk value with the closest value
                    Errk[i] = Point3D.Distance(pp, Q[i]);
                    if (Errk[i] > err)
                    {
                        return false;
                    }

                    uk[i] = uu;

                    if (i < cnt - 1) // Check intermediate point until cnt - 2 only (optimization)
                    {
                        // Midway checks use ten times the tolerance, since the chord midpoint need
                        // not lie on the curve.
                        uu = 0.5 * (uk[i] + uk[i + 1]);

                        pp = PointAt(uu);
                        Errk[i] = Point3D.Distance(pp, Point3D.MidPoint(Q[i], Q[i + 1]));
                        if (Errk[i] > err * 10)
                        {
                            return false;
                        }
                    }
                }
            }
            return true;
        }

        private bool ValidateApproximation4D(IList<Point4D> Q, double[] uk, double[] Errk, double err)
        {
            {
                int cnt = Q.Count;
                for (int i = 0; i < cnt; i++)
                {
                    double uu = uk[i];

                    if (!lda(Q[i], ref uu, false, out Vector3D _, out Vector3D _))
                    {
                        return false;
                    }

                    Point3D pp = PointAt(uu);

                    // Let's update uk value with the closest value
                    Errk[i] = Point3D.Distance(pp, Q[i]);
                    if (Errk[i] > err)
                    {
                        return false;
                    }

                    uk[i] = uu;

                    if (i < cnt - 1) // Check intermediate point until cnt - 2 only (optimization)
                    {
                        uu = 0.5 * (uk[i] + uk[i + 1]);

                        pp = PointAt(uu);
                        if (Point3D.Distance(pp, (Q[i] + Q[i + 1]) / 2d) > err * 10)
                        {
                            return false;
                        }
                    }
                }
            }
            return true;
        }

        #endregion GlobalApproximation

        #region Least squares

        /// <summary>
        /// Least Squared curve approximating a list of points
        /// </summary>
        /// <param name="Q"></param>
        /// <param name="p">degree</param>
        /// <param name="n">current number of control points</param>
        public static GCurve LeastSquares(IList<Point3D> Q, int p, int n)
        {
            double[] uk;
            ChordLengthParametrization(Q, out uk);

            if (FitLeastSquares(Q, p, n, uk, out double[] cknotVect, out Point4D[] cP))
            {
                return new GCurve(p, cknotVect, cP, true);
            }

            return null;
        }

        /// <summary>
        /// Builds the knot vector from the parameters and solves the least squares system.
        /// </summary>
        private static bool FitLeastSquares(IList<Point3D> Q, int p, int n, double[] uk, out double[] cknotVect, out Point4D[] cP)
        {
            cknotVect = new double[n + p + 1];
            int i;
            for (i = 0; i < cknotVect.Length; i++)
            {
                cknotVect[i] = 1;
            }

            // Floating division, so d keeps its fraction when the point count is not a multiple of
            // n; with 7 points and 3 control points d is about 2.33.
            double d = (double)Q.Count / n;

            // First and last knot values are clamped
            for (i = 0; i <= p; i++)
            {
                cknotVect[i] = 0;
            }

            // Each interior knot averages p consecutive parameter values, each linearly
            // interpolated at position j*d with d = points per control point; e.g. 10 points, n =
            // 5, p = 3: d = 2, and knot 4 averages the samples at j = 1, 2, 3.
            for (i = 1; i < n - p; i++)
            {
                cknotVect[p + i] = 0;
                for (int j = i; j < i + p; j++)
                {
                    int i2 = (int)(j * d);
                    double alpha = (j * d) - i2;
                    int i1 = (int)((j - 1) * d);
                    cknotVect[p + i] += (alpha * uk[i1]) + ((1 - alpha) * uk[i2]);
                }

                cknotVect[p + i] /= p;
            }

            return SolveControlPoints(Q, p, n, uk, cknotVect, out cP);
        }

        /// <summary>
        /// Solves a least squared system for the n control points.
        /// </summary>
        private static bool SolveControlPoints(IList<Point3D> Q, int p, int n, double[] uk, double[] cknotVect, out Point4D[] cP)
        {
            cP = null;
            int i;
            int cnt = Q.Count;
            int numCtrPts = n;

            Equation[] eq;
            int eqNum, j, k, l;
            double[,] Td;

            int ki;
            Point3D[] O = new Point3D[numCtrPts];
            Equation[] eqs;
            Point3D A, B;
            Point3D[] R = new Point3D[cnt];
            eqs = new Equation[cnt];

            for (i = 0; i < cnt; i++)
            {
                ki = KnotVectorExtender.FindSpan(cknotVect, numCtrPts - 1, p, uk[i]);
                double[] N = KnotVectorExtender.BasisFuns(cknotVect, ki, uk[i], p);

                eqs[i] = new Equation(p + 1);
                for (l = 0; l <= p; l++)
                {
                    eqs[i].Add(ki - p + l, N[l]);
                }

                Point3D N2 = Point3D.Origin;
                // Coefficient Pos equals -1 when the equation has no term at that column, meaning
                // the last basis function is zero at this parameter.
                Coefficient toc1 = eqs[i][numCtrPts - 1];
                if (toc1.Pos != -1)
                {
                    N2 = toc1.Val * Q[cnt - 1];
                }

                // Part of eq. 9.66 The Nurbs Book
                // R[i] = Q[i] - N0,pq[0] - N[p,p] q[n];
                R[i] = Q[i] - eqs[i][0].Val * Q[0] - N2;
            }
            // The difference is the other part myRi  see eq. 9.63 The Nurbs Book
            // O[j] = RpjQj (sum)
            // A and B - the Rpj are Nj,p(ui)
            // j from 1 to n - 2
            // n is numCtrPts
            for (j = 0; j < numCtrPts; j++)
            {
                O[j] = new Point3D();
                for (k = 0; k < cnt; k++)
                {
                    Coefficient toc1 = eqs[k][j];
                    if (toc1.Pos != -1)
                    {
                        O[j] = O[j] + (toc1.Val * R[k]);
                    }
                }

                B = O[j];
                // A right hand side that is zero in X, Y and Z makes the fit fail; this happens
                // when no residual point weighs on control point j.
                if (Math.Abs(B.X) < 1e-12 && Math.Abs(B.Y) < 1e-12 && Math.Abs(B.Z) < 1e-12)
                {
                    return false;
                }
            }

            // Compute control points
            cP = new Point4D[numCtrPts];
            Td = new double[numCtrPts - 2, 3];
            for (j = 1; j < numCtrPts - 1; j++) //Build RHS of system
            {
                A = O[j];
                Td[j - 1, 0] = A.X;
                Td[j - 1, 1] = A.Y;
                Td[j - 1, 2] = A.Z;
            }

            // The banded solver is used only when more than four interior unknowns exist and the
            // control points outnumber degree + 1; smaller systems go through the dense normal
            // equations instead.
            if (numCtrPts - 2 > 4 && numCtrPts > p + 1)
            {
                // System size is nc-2 (for interpolation you use n instead of nc just solve for (n-3)*3 points), which is always quite large, so use banded solver
                eq = new Equation[cnt - 2];
                // The first and last data rows are dropped because the end control points are
                // fixed to Q[0] and Q[cnt - 1] and are not unknowns.
                Array.Copy(eqs, 1, eq, 0, cnt - 2);

                foreach (Equation t in eq)
                {
                    // The last column is removed before the first so the index numCtrPts - 1 still
                    // points to the last column when it is removed.
                    t.RemoveAt(numCtrPts - 1);
                    t.RemoveAt(0);
                }

                // The normal matrix is built with bandwidth 2p + 1, because each row holds at most
                // p + 1 adjacent nonzero basis values.
                double[,] A1 = Matrix.Multiply(Matrix.Transpose(numCtrPts - 2, cnt - 2, eq), eq, p + p + 1);

                //No need to call parallel solver since lesac only solves one system
                if (!llv(A1, ref Td, p, p))
                {
                    return false;
                }
            }
            else
            {
                // Small system: use dense solver since it is more accurate for small systems
                double[,] Ac = BuildCoefficientMatrix(eqs, 1, 1, cnt - 2, numCtrPts - 2);
                if (!llu(Matrix.Multiply(Matrix.Transpose(Ac), Ac), ref Td))
                {
                    return false;
                }
            }

            // Load full solution
            {
                for (eqNum = 0; eqNum < numCtrPts - 2; eqNum++)
                {
                    cP[eqNum + 1] = new Point4D(Td[eqNum, 0], Td[eqNum, 1], Td[eqNum, 2]);
                }

                // End control points equal the first and last data points, so the fitted curve
                // passes exactly through them.
                cP[0] = new Point4D(Q[0]);
                cP[numCtrPts - 1] = new Point4D(Q[cnt - 1]);
                return true;
            }
        }

        /// <summary>
        /// Solves a least squared system for the n homogeneous control points.
        /// </summary>
        private static bool SolveControlPoints4D(IList<Point4D> Q, int p, int n, double[] uk, double[] cknotVect, out Point4D[] cP)
        {
            cP = null;
            int i;
            int cnt = Q.Count;
            int numCtrPts = n;

            double[,] Td;
            int ti, tj, k, l;
            Equation[] eq;

            Point4D[] O = new Point4D[numCtrPts];
            Equation[] eqs;
            Point4D A, B;
            Point4D[] R = new Point4D[cnt];

            eqs = new Equation[cnt];

            int ki;
            Point4D N2;
            Coefficient toc1, toc2;
            for (i = 0; i < cnt; i++)
            {
                ki = KnotVectorExtender.FindSpan(cknotVect, numCtrPts - 1, p, uk[i]);
                double[] N = KnotVectorExtender.BasisFuns(cknotVect, ki, uk[i], p);

                eqs[i] = new Equation(p + 1);
                for (l = 0; l <= p; l++)
                {
                    eqs[i].Add(ki - p + l, N[l]);
                }

                N2 = new Point4D(0, 0, 0, 0);
                toc1 = eqs[i][numCtrPts - 1];
                if (toc1.Pos != -1)
                {
                    N2 = toc1.Val * Q[cnt - 1];
                }

                // Part of eq. 9.66 The Nurbs Book
                // R[i] = Q[i] - N0,pq[0] - N[p,p] q[n];
                R[i] = Q[i] - eqs[i][0].Val * Q[0] - N2;
            }

            for (tj = 0; tj < numCtrPts; tj++)
            {
                O[tj] = new Point4D();
                for (k = 0; k < cnt; k++)
                {
                    toc2 = eqs[k][tj];
                    if (toc2.Pos != -1)
                    {
                        O[tj] = O[tj] + (toc2.Val * R[k]);
                    }
                }

                B = O[tj];
                // Only X, Y and Z are tested, so a right hand side whose W alone is nonzero still
                // fails the fit.
                if (Math.Abs(B.X) < 1e-12 && Math.Abs(B.Y) < 1e-12 && Math.Abs(B.Z) < 1e-12)
                {
                    return false;
                }
            }

            cP = new Point4D[numCtrPts];
            Td = new double[numCtrPts - 2, 4];
            for (tj = 1; tj < numCtrPts - 1; tj++) //Build RHS of system
            {
                A = O[tj];
                Td[tj - 1, 0] = A.X;
                Td[tj - 1, 1] = A.Y;
                Td[tj - 1, 2] = A.Z;
                Td[tj - 1, 3] = A.W;
            }

            // Unlike the 3D solver, the banded path here does not also require more control points
            // than degree + 1.
            if (numCtrPts - 2 > 4)
            {
                // banded
                eq = new Equation[cnt - 2];
                Array.Copy(eqs, 1, eq, 0, cnt - 2);

                foreach (Equation t in eq)
                {
                    t.RemoveAt(numCtrPts - 1);
                    t.RemoveAt(0);
                }

                double[,] A1 = Matrix.Multiply(Matrix.Transpose(numCtrPts - 2, cnt - 2, eq), eq, p + p + 1);

                //No need to call parallel solver since lesac only solves one system
                if (!llv(A1, ref Td, p, p))
                {
                    return false;
                }
            }
            else
            {
                double[,] Ac = BuildCoefficientMatrix(eqs, 1, 1, cnt - 2, numCtrPts - 2);
                if (!llu(Matrix.Multiply(Matrix.Transpose(Ac), Ac), ref Td))
                {
                    return false;
                }
            }

            // Load full solution
            for (ti = 0; ti < numCtrPts - 2; ti++)
            {
                cP[ti + 1] = new Point4D(Td[ti, 0], Td[ti, 1], Td[ti, 2], Td[ti, 3]);
            }

            cP[0] = (Point4D)Q[0].Clone();
            cP[numCtrPts - 1] = (Point4D)Q[cnt - 1].Clone();
            return true;
        }

        /// <summary>
        /// Builds a dense nr x nc matrix from the equation coefficients, starting at row r and column c
        /// </summary>
        private static double[,] BuildCoefficientMatrix(Equation[] eq, int r, int c, int nr, int nc)
        {
            double[,] M = new double[nr, nc];
            for (int i = 0; i < nr; i++)
            {
                for (int j = 0; j < nc; j++)
                {
                    Coefficient tmpRes;
                    tmpRes = eq[i + r][j + c];

                    if (tmpRes.Pos != -1)
                    {
                        M[i, j] = tmpRes.Val;
                    }
                }
            }
            return M;
        }

        #endregion Least squares

        #endregion Public methods
    }
#pragma warning restore 1591
}
