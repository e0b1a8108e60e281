/*
 * Builds NURBS curves that pass through given points, finds where two curves meet or come closest,
 * and measures control-point bounding boxes. LocalInterpolation blends estimated unit tangents
 * with EstimateTangents and places two inner control points per span with
 * ComputeHermiteControlPoints. CubicSplineInterpolation puts knots at chord-length parameters,
 * sets the end control points from tangents and solves the interior ones in
 * SolveTridiagonalSystem. InterpolateWithTangents fills this instance's knots and control points
 * from a dense system of position and derivative rows. FindOverlappingSegments narrows two curves
 * to overlapping pieces by repeated splitting, while RefineIntersection and MinimumDistance run
 * bounded Newton iterations that wrap parameters on closed curves and clamp or extend them on open
 * ones.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Permissions;

namespace devDept.Geometry.Entities
{
    #region GCurve

    /// <summary>Represents a NURBS curve in 2D or 3D space.</summary>
    public partial class GCurve : GNurbsBase, IGCurve, ICloneable
    {
        #region Methods

        #region global interpolation

        /// <summary>
        /// Fits a curve of the given degree through every point of Q, with the first derivative at
        /// each point given by T, and writes the result into this instance. Each point contributes
        /// one position row and one derivative row, so four points give m = 8 control points. T
        /// must have at least Q.Count entries. Returns false only when the linear solve fails, and
        /// by then the knots have already been overwritten. With joinEndPoints set, every
        /// derivative row is multiplied by the chord length times JointFactor.
        /// </summary>
        internal bool InterpolateWithTangents(IList<Point3D> Q, IList<Vector3D> T, int degree, bool joinEndPoints, double JointFactor)
        {
            int n, m, ij, js;
            double[,] Ab;
            double[] ijk;
            m = 2 * Q.Count;
            lkw = degree;
            // The knot writes below cover indices 0 to m + degree, for example 9 entries for three
            // points at degree 2.
            Resize(m, degree);
            ijk = new double[Q.Count];
            // ijk receives one parameter per point from chord-length parametrization, replacing
            // the array allocated just above. The returned length later scales the derivative
            // rows.
            double crvlength = GNurbsBase.ChordLengthParametrization(Q, out ijk);
            if (joinEndPoints)
                crvlength *= JointFactor;
            double[] uk;
            switch (degree)
            {
                #region degree = 2

                // Clamps three zeros and three ones at the ends, then writes each point parameter
                // followed by the midpoint to the next parameter. For ijk = {0, 0.4, 1} this gives
                // lkx = {0, 0, 0, 0.2, 0.4, 0.7, 1, 1, 1}. In that case the two writes after the
                // loop set lkx[3] and lkx[5] to the same 0.2 and 0.7.
                case 2:
                    {
                        for (n = 0; n <= degree; n++)
                        {
                            lkx[n] = 0.0;
                            lkx[(lkx.Length - 1) - n] = 1.0;
                        }
                        for (n = 0; n < (ijk.Length - 1); n++)
                        {
                            lkx[(2 * n) + degree] = ijk[n];
                            lkx[((2 * n) + degree) + 1] = (ijk[n] + ijk[n + 1]) / 2.0;
                        }
                        lkx[3] = ijk[1] / 2.0;
                        lkx[(lkx.Length - degree) - 2] = (ijk[ijk.Length - 2] + 1.0) / 2.0;
                    }
                break;

                #endregion

                #region degree = 3

                // Clamps four zeros and four ones, then fills interior pairs at one third and two
                // thirds between consecutive parameters. With more than two points, the first
                // interior knot is then reset to half of ijk[1], and the last to halfway between
                // the second-last parameter and 1. For ijk = {0, 0.4, 1} the loop gives lkx[4] =
                // 0.6 and lkx[5] = 0.8, and the reset turns them into 0.2 and 0.7.
                case 3:
                    {
                        for (n = 0; n <= degree; n++)
                        {
                            lkx[n] = 0.0;
                            lkx[(lkx.Length - 1) - n] = 1.0;
                        }
                        for (n = 1; n < (ijk.Length - 1); n++)
                        {
                            lkx[(degree + (2 * n)) - 1] = ((2.0 * ijk[n]) + ijk[n + 1]) / 3.0;
                            lkx[degree + (2 * n)] = (ijk[n] + (2.0 * ijk[n + 1])) / 3.0;
                        }
                        if (ijk.Length > 2)
                        {
                            lkx[4] = ijk[1] / 2.0;
                            lkx[(lkx.Length - degree) - 2] = (ijk[ijk.Length - 2] + 1.0) / 2.0;
                        }
                        break;
                    }

                #endregion

                // Other degrees build uk with each parameter followed by the midpoint to the next.
                // The last two entries become the final parameter and the midpoint before it. uk
                // is then passed with the degree to lli, which fills lkx.
                default:
                    {
                        uk = new double[2 * Q.Count];
                        for (n = 0; n < (ijk.Length - 1); n++)
                        {
                            uk[2 * n] = ijk[n];
                            uk[(2 * n) + 1] = (ijk[n] + ijk[n + 1]) / 2.0;
                        }
                        uk[uk.Length - 1] = ijk[ijk.Length - 1];
                        uk[uk.Length - 2] =
                            (uk[uk.Length - 1] + uk[uk.Length - 3]) / 2.0;
                        GNurbsBase.lli(uk, degree, ref lkx);
                        break;
                    }

            }
            // N has one row per unknown. Row 2n holds the basis values at ijk[n] and row 2n + 1
            // their first derivatives, taken from row 1 of DersBasisFuns. Both sit in columns js -
            // degree to js of the span found by FindSpan. Only interior points are filled here;
            // the end rows are set just below.
            double[,] N = new double[m, m];
            for (n = 1; n < (Q.Count - 1); n++)
            {
                js = KnotVectorExtender.FindSpan(lkx, m, degree, ijk[n]);
                double[] distributedKnotVectors =
                    KnotVectorExtender.BasisFuns(lkx,
                    js, ijk[n], degree);
                double[,] numArray3 =
                    KnotVectorExtender.
                    DersBasisFuns(lkx, js,
                    ijk[n], degree, 1);
                for (ij = 0; ij <= degree; ij++)
                {
                    N[2 * n, (js - degree) + ij] =
                        distributedKnotVectors[ij];
                    N[(2 * n) + 1, (js - degree) + ij] =
                        numArray3[1, ij];
                }
            }
            // These rows replace the general end rows. Row 0 fixes the first control point to
            // Q[0], row 1 states P1 - P0, row m - 2 states the difference of the last two control
            // points, and row m - 1 fixes the last control point. The difference rows pair with
            // scaled end tangents, because a clamped curve's end derivative is a multiple of its
            // first or last control-point difference.
            N[0, 0] = 1.0;
            N[1, 0] = -1.0;
            N[1, 1] = 1.0;
            N[m - 2, m - 2] = -1.0;
            N[m - 2, m - 1] = 1.0;
            N[m - 1, m - 1] = 1.0;
            Ab = new double[m, 3];
            // The right-hand-side columns hold x, y and z. Row 2n takes the point and row 2n + 1
            // its tangent, matching the row layout of N.
            for (n = 0; n < Q.Count; n++)
            {
                Ab[2 * n, 0] = Q[n].X;
                Ab[2 * n, 1] = Q[n].Y;
                Ab[2 * n, 2] = Q[n].Z;
                Ab[(2 * n) + 1, 0] = T[n].X;
                Ab[(2 * n) + 1, 1] = T[n].Y;
                Ab[(2 * n) + 1, 2] = T[n].Z;
                if (joinEndPoints)
                {
                    Ab[(2 * n) + 1, 0] *= crvlength;
                    Ab[(2 * n) + 1, 1] *= crvlength;
                    Ab[(2 * n) + 1, 2] *= crvlength;
                }
            }

            // For a clamped curve, C'(0) = degree / lkx[degree + 1] · (P1 - P0), so row 1 needs
            // T[0] times lkx[degree + 1] / degree. multiLast does the same at the far end using 1
            // - lkx[length - degree - 2]. In the degree 3 example above, multiFirst = 0.2 / 3 ≈
            // 0.067.
            double multiFirst = lkx[degree + 1] / degree,
                 multiLast = (1d - lkx[lkx.Length - degree - 2]) / degree;

            Ab[1, 0] = multiFirst * T[0].X;
            Ab[1, 1] = multiFirst * T[0].Y;
            Ab[1, 2] = multiFirst * T[0].Z;

            // The loop put the last point in row m - 2. That row now takes the scaled end tangent,
            // matching the swapped end rows of N.
            Ab[m - 2, 0] = multiLast * T[T.Count - 1].X;
            Ab[m - 2, 1] = multiLast * T[T.Count - 1].Y;
            Ab[m - 2, 2] = multiLast * T[T.Count - 1].Z;
            // The end tangent rows were overwritten after the loop, so the joinEndPoints scaling
            // has to be applied to them again.
            if (joinEndPoints)
            {
                Ab[1, 0] *= crvlength;
                Ab[1, 1] *= crvlength;
                Ab[1, 2] *= crvlength;

                Ab[m - 2, 0] *= crvlength;
                Ab[m - 2, 1] *= crvlength;
                Ab[m - 2, 2] *= crvlength;
            }

            // The last position goes in row m - 1, where N holds a single 1 on the diagonal.
            Ab[m - 1, 0] = Q[Q.Count - 1].X;
            Ab[m - 1, 1] = Q[Q.Count - 1].Y;
            Ab[m - 1, 2] = Q[Q.Count - 1].Z;
            // llu solves N against Ab, and the solution rows are read back from Ab as control
            // points. A failed solve returns before any control point is written.
            if (!GNurbsBase.llu(N, ref Ab))
                return false;
            for (n = 0; n < m; n++)
                ControlPoints2[n] = new Point4D(Ab[n, 0], Ab[n, 1], Ab[n, 2]);

            // The end control points are set to the input points exactly, so round-off from the
            // solve cannot move the curve's endpoints.
            ControlPoints2[0] = new Point4D(Q[0]);
            ControlPoints2[ControlPoints2.Length - 1] = new Point4D(Q[Q.Count - 1]);
            return true;
        }
        /// <summary>
        /// Create a splint curve with  <strong>n</strong> spans and continuity of degree <strong>c-1</strong>
        /// such that it interpolates each point <strong>Pi</strong> with  a specific tangent vector
        /// <strong>Ti</strong>, where i = 0,...,n.
        /// </summary>
        /// <param name="Q">The set of the points to interpolate.</param>
        /// <param name="cornerFlag">It's true if the tangent in the interpolated points has been calculated analitically.</param>
        /// <param name="cornerEndFlag">It's true if the tangent vector is not to be defined by the 3-point difference method.</param>
        /// <returns>The spline curve.</returns>
        public static GCurve LocalInterpolation(IList<Point3D> Q, bool cornerFlag, bool cornerEndFlag = false)
        {
            // Duplicates are removed first, so the count checks apply to distinct points. Two
            // distinct points give a straight line's NURBS form instead of a cubic.
            Q = Utility.RemoveDuplicates(Q);
            int num = Q.Count;

            if (num < 2)
                throw new ArgumentException(StringLookup.cvd(894747075), StringLookup.cvd(894750269));

            if (num == 2)
            {
                GLine line = new GLine(Q[0], Q[1]);
                return line.GetNurbsForm();
            }

            Vector3D[] T;
            // D holds one unit or zero direction per point. T is the padded chord array, whose
            // entry i + 2 is the chord from Q[i] to Q[i + 1]; ComputeHermiteControlPoints reads
            // those chords for its span lengths.
            Vector3D[] D = GCurve.EstimateTangents(Q, cornerFlag, out T, cornerEndFlag);

            Point4D[] CW;
            double[] UK;
            // Produces 2 · num control points and 2 · num + 4 knots for a degree 3 curve. Every
            // interior knot is doubled, so the curve is only tangent-continuous at the data
            // points.
            GCurve.ComputeHermiteControlPoints(Q, num, T, D, out CW, out UK);

            return new GCurve(3, UK, CW, true);
        }

        /// <summary>
        /// Returns a direction for each point, blended from the chords on either side. The out
        /// array T holds those chords padded with two extra entries at each end, where T[k + 1] =
        /// Q[k] - Q[k - 1] for k from 1 to num - 1. At least three points are needed, because both
        /// branches read chords built from the first and last three points.
        /// </summary>
        internal static Vector3D[] EstimateTangents<R>(IList<R> Q, bool cornerFlag, out Vector3D[] T, bool cornerEndFlag)
            where R : Point3D
        {
            int num1;
            int num = Q.Count;
            // When the first and last points coincide, the points are treated as closed unless
            // cornerEndFlag is set. The padding chords are then taken from the opposite end.
            bool flag = ((Point3D)Q[0] == (Point3D)Q[num - 1]);
            T = new Vector3D[num + 3];

            if (flag && !cornerEndFlag)
            {
                T[0] = Vector3D.Subtract(Q[num - 2], Q[num - 3]);
                T[1] = Vector3D.Subtract(Q[num - 1], Q[num - 2]);
                for (num1 = 1; num1 < num; num1++)
                    T[num1 + 1] = Vector3D.Subtract(Q[num1], Q[num1 - 1]);
                T[num + 1] = Vector3D.Subtract(Q[1], Q[0]);
                T[num + 2] = Vector3D.Subtract(Q[2], Q[1]);
            }
            else
            {
                for (num1 = 1; num1 < num; num1++)
                    T[num1 + 1] = Vector3D.Subtract(Q[num1], Q[num1 - 1]);
                // Open ends are extrapolated: normally T[1] = 2 T[2] - T[3] and T[0] = 2 T[1] -
                // T[2], so equal straight chords (1, 0, 0) stay (1, 0, 0). When 2|T[2]|² ≤
                // |T[3]|², T[2] is first scaled by the length ratio. For T[2] = (1, 0, 0) and T[3]
                // = (0, 2, 0) the ratio is 2, giving T[1] = (4, -2, 0) and T[0] = (6, -4, 0).
                if ((2.0 * T[2].LengthSquared) > T[3].LengthSquared)
                {
                    T[1] = (2.0 * T[2]) - T[3];
                    T[0] = (2.0 * T[1]) - T[2];
                }
                else
                {
                    double num2 = T[3].Length / T[2].Length;
                    T[1] = ((2.0 * num2) * T[2]) - T[3];
                    T[0] = (2.0 * T[1]) - (num2 * T[2]);
                }
                // Applies the same extrapolation at the far end, using the last two chords to
                // produce T[num + 1] and T[num + 2].
                if ((2.0 * T[num].LengthSquared) > T[num - 1].LengthSquared)
                {
                    T[num + 1] = (2.0 * T[num]) - T[num - 1];
                    T[num + 2] = (2.0 * T[num + 1]) - T[num];
                }
                else
                {
                    double num3 = T[num - 1].Length / T[num].Length;
                    T[num + 1] = ((2.0 * num3) * T[num]) - T[num - 1];
                    T[num + 2] = (2.0 * T[num + 1]) - (num3 * T[num]);
                }
            }

            Vector3D[] D = new Vector3D[num];

            // For point i, the incoming chord is T[i + 1] and the outgoing chord is T[i + 2]. The
            // weight den1 / (den1 + den2) compares how sharply the neighbouring chord pairs turn.
            // With den1 = 1 and den2 = 3 the weight is 0.25, giving 0.75 of the incoming chord
            // plus 0.25 of the outgoing. When both pairs are collinear, cornerFlag takes the
            // outgoing chord alone; otherwise the two chords are averaged.
            for (num1 = 0; num1 < num; num1++)
            {
                double den1 = Vector3D.Cross(T[num1], T[num1 + 1]).Length;
                double den2 = Vector3D.Cross(T[num1 + 2], T[num1 + 3]).Length;
                double counter;
                if (den1 + den2 != 0)
                    counter = den1 / (den1 + den2);
                else
                {
                    if (cornerFlag)
                        counter = 1.0;
                    else
                        counter = 0.5;
                }
                D[num1] = (1 - counter) * T[num1 + 1] + counter * T[num1 + 2];
                // A direction that Normalize cannot handle is set to the zero vector.
                if (!D[num1].Normalize())
                    D[num1].Zero();
            }
            return D;
        }

        /// <summary>
        /// Builds cubic spans through the PointTangent list, which are expected to carry unit
        /// tangents. For each span it solves a α² + b α + s = 0, where a = 16 - |D|², b = 12
        /// chord·D, s = -36|chord|² and D is the sum of the two end tangents. The inner control
        /// points sit one third of the positive root along each tangent. With unit tangents a is at
        /// least 12 and s is not positive, so the root is real and not negative.
        /// </summary>
        private static void ComputeHermiteControlPoints(IList<PointTangent> Q, int n, out Point4D[] CW, out double[] UK)
        {
            int i, j;
            UK = new double[n * 2 + 4];
            UK[0] = UK[1] = UK[2] = UK[3] = 0;
            //approximate curve lengths
            int m = 4;
            Point3D[] P = new Point3D[n * 2];
            P[0] = Q[0];
            int l = 1;
            for (i = 0; i < n - 1; i++)
            {
                Vector3D D = Q[i].Tangent + Q[i + 1].Tangent;
                double a = 16 - D * D, b;
                Vector3D chord = Vector3D.Subtract(Q[i + 1], Q[i]);
                b = 12 * chord * D;
                double s = -36 * chord.LengthSquared;
                // Worked case: both tangents (1, 0, 0) and chord (2, 0, 0) give a = 12, b = 48, s
                // = -144, a root of 2 and ss = 2/3. The inner points then split the chord into
                // thirds, and the span adds 3 · 2/3 = 2, the chord length, to the knot sum.
                double ss = (-b + System.Math.Sqrt(b * b - 4 * a * s)) / (2 * a);
                ss /= 3;
                P[l++] = ((Point3D)Q[i] + ss * Q[i].Tangent);
                P[l++] = ((Point3D)Q[i + 1] - ss * Q[i + 1].Tangent);
                D = Vector3D.Subtract(Q[i], P[l - 2]);
                // Each span adds three times the distance to its first inner control point. The
                // running sum is written twice, so every interior knot has multiplicity two.
                double s2 = UK[m - 1] + (3 * D.Length);
                UK[m++] = s2;
                UK[m++] = s2;
            }
            P[l] = Q[n - 1];
            // m steps back to the last pair, which holds the total length. Dividing by it scales
            // the interior knots into 0 to 1, and the last pair plus two more entries become 1.
            // For three points the knots are {0, 0, 0, 0, k, k, 1, 1, 1, 1}.
            m -= 2;
            //chord length parameterize
            double d = 1.0 / UK[m];
            for (j = 4; j < m; j++)
                UK[j] *= d;
            UK[m++] = 1.0;
            UK[m++] = 1.0;
            UK[m++] = 1.0;
            UK[m] = 1.0;
            CW = new Point4D[P.Length];
            for (i = 0; i < CW.Length; i++)
                CW[i] = new Point4D(P[i]);
        }
        /// <summary>
        /// Uses the same construction as the PointTangent overload. The directions come from D and
        /// the chord of span i from T[i + 2], the padded layout produced by EstimateTangents.
        /// </summary>
        private static void ComputeHermiteControlPoints(IList<Point3D> Q, int n, Vector3D[] T, Vector3D[] D, out Point4D[] CW, out double[] UK)
        {
            int i;
            UK = new double[n * 2 + 4];
            UK[0] = UK[1] = UK[2] = UK[3] = 0.0;
            //approximate curve lengths
            int j = 4;

            Point3D[] P = new Point3D[n * 2];
            P[0] = Q[0];
            int l = 1;
            for (i = 0; i < n - 1; i++)
            {
                Vector3D Dv = D[i] + D[i + 1];
                double a = 16 - Dv * Dv;
                double b = T[i + 2] * Dv;
                double c = 12 * b;
                double s = -36 * T[i + 2].LengthSquared;
                double ss = (-c + System.Math.Sqrt(c * c - 4 * a * s)) / (2 * a);
                ss /= 3.0;
                P[l++] = Q[i] + ss * D[i];
                P[l++] = Q[i + 1] - ss * D[i + 1];
                Dv = Vector3D.Subtract(Q[i], P[l - 2]);
                b = Dv.Length;
                double s2 = UK[j - 1] + 3 * b;
                UK[j++] = s2;
                UK[j++] = s2;
            }
            P[l] = Q[n - 1];
            j -= 2;
            //chord length parameterize
            double d = 1 / UK[j];
            int w;
            for (w = 4; w < j; w++)
                UK[w] *= d;
            UK[j++] = 1.0;
            UK[j++] = 1.0;
            UK[j++] = 1.0;
            UK[j] = 1.0;
            CW = new Point4D[P.Length];
            for (i = 0; i < CW.Length; i++)
                CW[i] = new Point4D(P[i]);
        }

        /// <summary>
        /// Builds a single Bézier span from p0 to p1 whose end derivatives equal D0 and D1. Since a
        /// cubic Bézier has C'(0) = 3(P1 - P0), each inner point sits a third of its tangent away
        /// from its end. The tangent lengths therefore shape the curve.
        /// </summary>
        static GCurve CreateCubicSegment(Point3D p0, Vector3D D0, Point3D p1, Vector3D D1)
        {
            double[] k = new double[] { 0, 0, 0, 0, 1, 1, 1, 1 };
            Point3D[] P = new Point3D[4];
            P[0] = p0;
            P[1] = p0 + D0 / 3.0;
            P[2] = p1 - D1 / 3.0;
            P[3] = p1;
            Point4D[] cw = new Point4D[P.Length];
            for (int i = 0; i < cw.Length; i++)
                cw[i] = new Point4D(P[i]);

            return new GCurve(3, k, cw, true);
        }

        /// <summary>Determined a cubic curve that interpolates each point with a specific tangent vector.</summary>
        /// <param name="Q">Set of points to interpolate.</param>
        /// <returns>The spline curve.</returns>
        public static GCurve LocalInterpolation(IList<PointTangent> Q)
        {
            // Fewer than two points throw, but duplicates are not removed here. The tangents are
            // normalized and written back into the caller's PointTangent objects, so those objects
            // are changed in place. Two points give one cubic span.
            if (Q.Count < 2)
                throw new ArgumentException(StringLookup.cvd(894747075), StringLookup.cvd(894750258));

            int n = Q.Count;
            foreach (PointTangent p in Q)
            {
                Vector3D v = p.Tangent;
                v.Normalize();
                p.Tx = v.X; p.Ty = v.Y; p.Tz = v.Z;
            }
            Point4D[] CW; double[] UK;
            GCurve.ComputeHermiteControlPoints(Q, n, out CW, out UK);

            return new GCurve(3, UK, CW, true);
        }

        #endregion

        #region cubic interpolation

        /// <summary>
        /// Determined a cubic curve that interpolates   <strong>n+1</strong> data points  <strong>rk</strong> , where   k=0,...,n .
        /// </summary>
        /// <param name="Q">The set of the points to interpolate.</param>
        /// <param name="cornerEnd">When this boolean flag is true, it specifies whether a tangent vector is not to be defined by the 3-point difference method. </param>
        /// <returns>The interpolated spane curve.</returns>
        public static GCurve CubicSplineInterpolation<R>(IList<R> Q, bool cornerEnd = false) where R : Point3D
        {
            // After duplicate removal, fewer than two points throw, and two or three points are
            // handed to LocalInterpolation.
            Q = Utility.RemoveDuplicates(Q);
            int cnt = Q.Count;

            if (cnt < 4)
            {
                if (cnt < 2)
                    throw new ArgumentException(StringLookup.cvd(894747075), StringLookup.cvd(894750215));

                return GCurve.LocalInterpolation((IList<Point3D>)(object)Q, false, false);
            }

            Point3D[] CW;
            int i;
            double[] UK;
            Vector3D[] D;
            double len_2;
            // UK places a knot at each point's chord-length parameter. UK[4] is the second point's
            // parameter and UK[cnt + 1] the second-last point's. len_2 scales the unit end
            // directions into derivatives.
            UK = GCurve.ComputeKnotParameters(Q, cnt, out len_2);
            Vector3D[] D2;
            D = GCurve.EstimateTangents(Q, false, out D2, cornerEnd);

            Vector3D T0, T1;

            T0 = len_2 * D[0];
            T1 = len_2 * D[cnt - 1];
            // Uses cnt + 2 control points: both data end points, one extra point at each end set
            // from the end derivative, and the interior data points. The interior points are only
            // starting values that SolveControlPoints replaces. CW[1] = Q[0] + UK[4] / 3 · T0
            // follows from C'(0) = 3 / UK[4] · (P1 - P0) for these knots, and CW[cnt] mirrors it
            // using 1 - UK[cnt + 1].
            CW = new Point3D[cnt + 2];
            CW[0] = ((Point3D)Q[0]);
            CW[1] = CW[0] + UK[4] / 3.0 * T0;
            for (i = 1; i < (cnt - 1); i++)
                CW[i + 1] = (Point3D)Q[i];
            CW[cnt] = (-((1.0 - UK[cnt + 1]) / 3.0) * T1) + (Point3D)Q[cnt - 1];
            CW[cnt + 1] = ((Point3D)Q[cnt - 1]);
            GCurve gCurve = GCurve.SolveControlPoints(Q, cnt, CW, UK);
            return gCurve;
        }

        /// <summary>
        /// Determined a cubic curve that interpolates   <strong>n+1</strong> data points  <strong>rk</strong> , where   k=0,...,n with start tangent and end tangent.
        /// </summary>
        /// <param name="Q">The set of the points to interpolate.</param>
        /// <param name="startTang">A Vector3D that specified the start tangent.</param>
        /// <param name="endTang">A Vector3D that specified the end tangent.</param>
        /// <returns>The interpolated spane curve.</returns>
        public static GCurve CubicSplineInterpolation(IList<Point3D> Q, Vector3D startTang, Vector3D endTang)
        {
            // Unlike the other overload, this one neither removes duplicates nor scales the
            // tangents. Two points give one Bézier span with these end derivatives. Three points
            // go through LocalInterpolation, which keeps only the tangents' directions. Four or
            // more add startTang and endTang unscaled to the end points to place the second and
            // second-last control points.
            int cnt = Q.Count;

            if (cnt < 2)
                throw new ArgumentException(StringLookup.cvd(894747075), StringLookup.cvd(894750236));

            Point3D[] CW;
            int i;
            double[] UK;
            Vector3D[] D, D2;
            double len_2;

            if (cnt == 2)
            {
                return CreateCubicSegment(Q[0], startTang, Q[1], endTang);
            }

            if (cnt == 3)
            {
                // The middle point's direction comes from EstimateTangents, while the end
                // directions are replaced by startTang and endTang.
                D = EstimateTangents(Q, false, out D2, false);
                PointTangent[] pt = new PointTangent[3];
                pt[0] = new PointTangent(Q[0].X, Q[0].Y, Q[0].Z, startTang.X, startTang.Y, startTang.Z);
                pt[2] = new PointTangent(Q[2].X, Q[2].Y, Q[2].Z, endTang.X, endTang.Y, endTang.Z);
                pt[1] = new PointTangent(Q[1].X, Q[1].Y, Q[1].Z, D[1].X, D[1].Y, D[1].Z);
                return LocalInterpolation(pt);
            }
            CW = new Point3D[cnt + 2];
            CW[0] = Q[0];
            CW[1] = Q[0] + startTang;
            for (i = 1; i < (cnt - 1); i++)
                CW[i + 1] = Q[i];

            CW[cnt] = Q[cnt - 1] - endTang;
            CW[cnt + 1] = Q[cnt - 1];
            UK = GCurve.ComputeKnotParameters(Q, cnt, out len_2);

            GCurve gCurve = GCurve.SolveControlPoints(Q, cnt, CW, UK);
            return gCurve;
        }

        /// <summary>
        /// Turns the chord-length parameters into a cubic knot vector of n + 6 entries. Three
        /// leading entries stay at their default zero, the n parameters start at index 3, and three
        /// trailing entries are 1. For four points this is {0, 0, 0, u0, u1, u2, u3, 1, 1, 1}. len
        /// is the length returned by ChordLengthParametrization.
        /// </summary>
        static double[] ComputeKnotParameters<T>(IList<T> Q, int n, out double len) where T : Point3D
        {
            double[] Uk1;
            len = ChordLengthParametrization(Q, out Uk1);
            double[] UK = new double[n + 3 + 3];
            Array.Copy(Uk1, 0, UK, 3, Uk1.Length);
            for (int i = n + 3; i < (n + 3 + 3); i++)
                UK[i] = 1.0;
            return UK;
        }

        /// <summary>
        /// Converts the control points to Point4D and solves the interior ones in place, with n - 1
        /// as the last unknown index. It then builds a degree 3 curve on the same knots.
        /// </summary>
        static GCurve SolveControlPoints<T>(IList<T> Q, int n, Point3D[] CW, double[] UK) where T : Point3D
        {
            int n1;
            Point4D[] Pw2;

            n1 = 3;

            Pw2 = new Point4D[CW.Length];
            for (int i = 0; i < CW.Length; i++)
                Pw2[i] = new Point4D(CW[i]);
            GCurve.SolveTridiagonalSystem(n - 1, Q, UK, Pw2);
            GCurve cr2 = new GCurve(n1, UK, Pw2, true);
            return cr2;
        }

        /// <summary>
        /// Solves for the interior control points Pw[2] to Pw[n] by forward elimination and back
        /// substitution; Pw[1] and Pw[n + 1] are already known. Row k evaluates the cubic basis at
        /// UK[k + 2], the parameter of Q[k - 1], in span k + 2. At that knot only the first three
        /// basis values are non-zero, so each row reads N0 Pw[k - 1] + N1 Pw[k] + N2 Pw[k + 1] =
        /// Q[k - 1].
        /// </summary>
        static void SolveTridiagonalSystem<T>(int n, IList<T> Q, double[] UK, Point4D[] Pw) where T : Point3D
        {
            double[] distributedKnotVector;
            int num1, main;
            double den;
            int k;
            double[] b;
            // Pw1[k] holds Q[k - 1] as the right-hand side of the middle rows; the entries below
            // index 3 stay unused.
            Point4D[] Pw1 = new Point4D[n];
            for (k = 3; k < n; k++)
                Pw1[k] = new Point4D(Q[k - 1]);

            #region from Point and Knots
            distributedKnotVector =
                KnotVectorExtender.BasisFuns(UK, 4, UK[4], 3);
            den = distributedKnotVector[1];
            // In the first row, the known Pw[1] term moves to the right-hand side, and Pw[2] gets
            // a provisional value that back substitution corrects.
            Pw[2] = (new Point4D(Q[1]) -
                     (distributedKnotVector[0]
                      * Pw[1])) / den;
            b = new double[n + 1];
            for (num1 = 3; num1 < n; num1++)
            {
                // b keeps each row's upper coefficient divided by its pivot. den is the next pivot
                // after the lower coefficient has been eliminated.
                b[num1] = distributedKnotVector[2] / den;
                distributedKnotVector =
                    KnotVectorExtender.BasisFuns(UK,
                                                 num1 + 2,
                                                 UK[num1 + 2], 3);
                den = ((distributedKnotVector[1]) - ((
                         distributedKnotVector
                            [0]) * b[num1]));
                Pw[num1] =
                    (Pw1[num1] -
                     (distributedKnotVector[0] *
                      Pw[num1 - 1])) / den;
            }
            b[n] = distributedKnotVector[2] / den;
            distributedKnotVector =
                KnotVectorExtender.BasisFuns(UK,
                                             n + 2,
                                             UK[n + 2], 3);
            den = (distributedKnotVector[1]) -
                  (distributedKnotVector[0] *
                   b[n]);
            // In the last row, the known Pw[n + 1] term also moves to the right-hand side. For
            // four points n is 3, the middle loop does not run, and only Pw[2] and Pw[3] are
            // solved.
            Pw[n] = (
                new Point4D(Q[n - 1]) -
                (distributedKnotVector[2] *
                 Pw[n + 1]) -
                (distributedKnotVector[0] *
                 Pw[n - 1])) / den;
            // Back substitution runs from Pw[n - 1] down to Pw[2], removing each row's dependence
            // on the next unknown.
            for (main = n - 1;
                 main >= 2; main--)
                Pw[main] -= b[main + 1] * Pw[main + 1];
            #endregion
        }


        #endregion
        #region simple interpolation test

        /// <summary>
        /// Runs the intersection search without an offset: r is 0, no plane normal is needed, and
        /// the search starts from u on a and s on b.
        /// </summary>
        internal static bool FindIntersection(GCurve a, GCurve b, double u, double s, out InterPoint Q, double linearTol, double rTol)
        {
            return GCurve.RefineIntersection(a, b, 0, u, s, null, out Q, linearTol, rTol);
        }

        /// <summary>
        /// Newton iteration on two curves, or on their offsets by r in the plane with normal
        /// planeNormal when r is not 0. Each pass solves with lly for distances x[0] and x[1] along
        /// the unit tangents that close the gap, then divides them by the derivative lengths to get
        /// parameter steps. Returns true when the points coincide within linearTol, or when both
        /// steps and the gap dl are small. Returns false on a degenerate derivative, a solver
        /// exception, or after 32 passes.
        /// </summary>
        static bool RefineIntersection(GCurve a, GCurve b, double r, double du, double dv, Vector3D planeNormal, out InterPoint Q, double linearTol, double rTol)
        {
            double dw, dr, d;
            Vector3D TanF, TanG, d2f, Tangent, d2g, v1, v2, v3, Offsetd;
            Vector3D[] derF, derG;
            int k, prevIterF = 0, prevIterG = 0, maxIter = 32;
            bool closedF, closedG;
            double st_F, ed_F, st_G, ed_G, previous_u, previous_s;
            Interval rs;

            previous_u = du;
            previous_s = dv;

            closedF = a.IsClosed;
            rs = a.Domain;
            st_F = rs.Low;
            rs = a.Domain;
            ed_F = rs.High;
            closedG = b.IsClosed;
            rs = b.Domain;
            st_G = rs.Low;
            rs = b.Domain;
            ed_G = rs.High;

            Q = new InterPoint(0, 0, 0, 0, 0, 0, 0);

            for (k = 0; k < maxIter; k++)
            {
                // When EntityData is set, it is evaluated in place of the curve itself.
                if (a.EntityData != null)
                    derF = ((IEvaluable)a.EntityData).Evaluate(du, 1);
                else
                    derF = a.Evaluate(du, 1);

                if (b.EntityData != null)
                    derG = ((IEvaluable)b.EntityData).Evaluate(dv, 1);
                else
                    derG = b.Evaluate(dv, 1);

                d2f = derF[0];
                TanF = derF[1];
                d2g = derG[0];
                TanG = derG[1];

                double r1 = TanF.Length, r2 = TanG.Length;
                // A derivative that is not finite or is nearly zero cannot define a Newton step,
                // so the search stops.
                if (Double.IsNaN(r1) || Double.IsInfinity(r1) || r1 < 2.220446049250313e-16 ||
                    Double.IsNaN(r2) || Double.IsInfinity(r2) || r2 < 2.220446049250313e-16)
                    return false;

                Tangent = TanF;
                v2 = TanG;
                v1 = new Vector3D(); v3 = new Vector3D();
                // In the offset case, the points move by r along planeNormal × tangent, and the
                // tangents are replaced by the offset tangents from ComputeCurvatureOffset. r1 and
                // r2 then hold the lengths of those tangents for the parameter step.
                if (r != 0)
                {
                    v1 = Vector3D.Cross(planeNormal, TanF);
                    v3 = Vector3D.Cross(planeNormal, TanG);
                    v1.Normalize();
                    v3.Normalize();
                    a.ComputeCurvatureOffset(du, r, planeNormal, out Tangent);
                    b.ComputeCurvatureOffset(dv, r, planeNormal, out v2);

                    r1 = Tangent.Length;
                    r2 = v2.Length;
                    d2f = d2f + r * v1;
                    d2g = d2g + r * v3;
                }

                Tangent.Normalize();
                v2.Normalize();

                // The last pass accepts a coincidence up to 17 times the linear tolerance.
                if (k == maxIter - 1)
                    linearTol *= 17.0;
                double dl; Vector3D v;
                // Coincident points end the search at once, and both parameters are recorded.
                // Utility.AreEqual on the absolute cosine between the unit tangents decides the
                // tangent flag.
                if (Utility.PointCoincidence(d2f, d2g, linearTol, out v, out dl))
                {
                    Q = new InterPoint(d2f.X, d2f.Y, d2f.Z, du, 0, dv, 0);
                    if (Utility.AreEqual(Math.Abs(Tangent * v2), 1.0, 1.0))
                        Q.IsTangent = true;
                    return true;
                }
                // The columns hold a's unit tangent and b's negated unit tangent, and the
                // right-hand side is the vector from a's point to b's. The solution is therefore
                // the distances along each tangent that bring the points together. The fourth row
                // stays zero unless an offset is used.
                double[,] A = new double[4, 2];
                A[0, 0] = Tangent.X;
                A[1, 0] = Tangent.Y;
                A[2, 0] = Tangent.Z;
                A[0, 1] = -v2.X;
                A[1, 1] = -v2.Y;
                A[2, 1] = -v2.Z;
                double[] b1;
                b1 = new double[4];
                b1[0] = d2g.X - d2f.X;
                b1[1] = d2g.Y - d2f.Y;
                b1[2] = d2g.Z - d2f.Z;
                if (r != 0)
                {
                    Offsetd = Vector3D.Cross(v1, v3);
                    Offsetd.Normalize();
                    A[3, 0] = Offsetd * Tangent;
                    b1[3] = 0.5 * Offsetd * (d2g - d2f);
                }
                double[] x;

                try { x = GNurbsBase.lly(A, b1); }
                catch (Exception) { return false; }

                // Distances become parameter steps by dividing by the derivative lengths; for
                // example, x[0] = 0.5 with a derivative length of 2 moves du by 0.25.
                dw = du + (x[0] / r1);
                dr = dv + (x[1] / r2);

                // Because Tangent and v2 are unit vectors, these are just the absolute parameter
                // steps |dw - du| and |dr - dv|.
                double du1 = ((dw - du) * Tangent).Length;
                d = ((dr - dv) * v2).Length;

                bool b2 = Utility.ParametersDontChangeSignificantly(du1, linearTol);
                bool b3 = Utility.ParametersDontChangeSignificantly(d, linearTol);

                if (b2 && b3 && dl <= rTol)
                {
                    Point3D p = ((d2f + d2g) / 2).AsPoint;
                    Q = new InterPoint(p.X, p.Y, p.Z, du, 0, dv, 0);
                    return true;
                }

                #region (r)boundary testing

                // On a closed curve, a step past one end wraps by the overshoot; for example, dw =
                // -0.1 on [0, 1] becomes 0.9.
                if (closedF)
                {
                    if (dw < st_F)
                        dw = ed_F - (st_F - dw);
                    else if (dw > ed_F)
                        dw = st_F + (dw - ed_F);
                }
                else
                {
                    // On an open curve, a step past an end is clamped to that end. The exception
                    // comes from the fourth pass on: if the previous parameter already sat at that
                    // end and the overshoot exceeds the domain length times Utility.TOL3,
                    // ResolveBoundaryParameter restarts the iterate instead of leaving it pinned.
                    if (dw < st_F)
                    {
                        if ((k > 2) && (st_F == previous_u) && (st_F - dw) > (a.Domain.Length * Utility.TOL3))
                            dw = ResolveBoundaryParameter(a, b, dw, ref dr, ref prevIterF, ref prevIterG);
                        else
                            dw = st_F;
                    }
                    else if (dw > ed_F)
                    {
                        if ((k > 2) && (ed_F == previous_u) && (dw - ed_F) > (a.Domain.Length * Utility.TOL3))
                            dw = ResolveBoundaryParameter(a, b, dw, ref dr, ref prevIterF, ref prevIterG);
                        else
                            dw = ed_F;
                    }
                }
                #endregion

                // previous_u keeps this pass's parameter so the next pass can tell whether the
                // iterate stayed at an end.
                previous_u = du;
                du = dw;

                #region boundary testing
                // Applies the same wrapping, clamping and restart rules to b, with the curve roles
                // swapped in the restart call.
                if (closedG)
                {
                    if (dr < st_G)
                        dr = ed_G - (st_G - dr);
                    else if (dr > ed_G)
                        dr = st_G + (dr - ed_G);
                }
                else
                {
                    if (dr < st_G)
                    {
                        if ((k > 2) && (st_G == previous_s) && (st_G - dr) > (b.Domain.Length * Utility.TOL3))
                            dr = ResolveBoundaryParameter(b, a, dr, ref du, ref prevIterG, ref prevIterF);
                        else
                            dr = st_G;
                    }
                    else if (dr > ed_G)
                    {
                        if ((k > 2) && (ed_G == previous_s) && (dr - ed_G) > (b.Domain.Length * Utility.TOL3))
                            dr = ResolveBoundaryParameter(b, a, dr, ref du, ref prevIterG, ref prevIterF);
                        else
                            dr = ed_G;
                    }
                }
                #endregion

                previous_s = dv;
                dv = dr;
            }
            return false;
        }

        /// <summary>
        /// Restarts curve a at the next entry of GCurve.lkz, mapped through its domain, and
        /// advances prevIterF; the passed dw is ignored. Curve b is restarted at its own next entry
        /// only once a is more than two entries ahead. Starting from 0 and 0, the third call brings
        /// prevIterF to 3 and moves b to entry 0, making prevIterG 1.
        /// </summary>
        static double ResolveBoundaryParameter(GCurve a, GCurve b, double dw, ref double dr, ref int prevIterF, ref int prevIterG)
        {
            dw = a.Domain.ParameterAt(GCurve.lkz[prevIterF]);
            prevIterF++;

            if (prevIterF > (prevIterG + 2))
            {
                dr = b.Domain.ParameterAt(GCurve.lkz[prevIterG]);
                prevIterG++;
            }

            return dw;
        }

        #endregion

        #region BooundingBox
        /// <summary>
        /// Computes the box of every control point of every individual curve in A, each divided by
        /// its weight W. The box contains the curves when all weights are positive. With no curves,
        /// min stays at Point3D.MaxValue and max at Point3D.MinValue.
        /// </summary>
        internal static void ComputeBoundingBox(IEnumerable<IGCurve> A, out Point3D min, out Point3D max)
        {
            min = Point3D.MaxValue;
            max = Point3D.MinValue;
            Point3D d = new Point3D();
            Point4D Pw;
            foreach (IGCurve crv in A)
            {
                foreach (IGCurve crv1 in crv.GetIndividualCurves())
                {
                    GCurve curve = crv1.GetNurbsForm();

                    int i;
                    // ldk() is the count of ControlPoints2 entries visited.
                    for (i = 0; i < curve.ldk(); i++)
                    {
                        Pw = curve.ControlPoints2[i];
                        d.X = Pw.X / Pw.W;
                        d.Y = Pw.Y / Pw.W;
                        d.Z = Pw.Z / Pw.W;
                        if (d.X < min.X)
                            min.X = d.X;
                        if (d.X > max.X)
                            max.X = d.X;
                        if (d.Y < min.Y)
                            min.Y = d.Y;
                        if (d.Y > max.Y)
                            max.Y = d.Y;
                        if (d.Z < min.Z)
                            min.Z = d.Z;
                        if (d.Z > max.Z)
                            max.Z = d.Z;
                    }
                }
            }
        }
        /// <summary>
        /// Computes the same box in the 2D coordinates of plane, projecting each control point's
        /// Euclidean position with plane.Project.
        /// </summary>
        internal static void ComputeBoundingBox(IEnumerable<IGCurve> A, Plane plane, out Point2D min, out Point2D max)
        {
            min = Point2D.MaxValue;
            max = Point2D.MinValue;
            Point2D pp;
            foreach (IGCurve crv in A)
            {
                foreach (IGCurve crv1 in crv.GetIndividualCurves())
                {
                    GCurve curve = crv1.GetNurbsForm();

                    int i;
                    for (i = 0; i < curve.ldk(); i++)
                    {
                        Point4D cw = curve.ControlPoints2[i];
                        pp = plane.Project(cw.Euclid);
                        if (pp.X < min.X)
                            min.X = pp.X;
                        if (pp.X > max.X)
                            max.X = pp.X;
                        if (pp.Y < min.Y)
                            min.Y = pp.Y;
                        if (pp.Y > max.Y)
                            max.Y = pp.Y;
                    }
                }
            }
        }

        /// <summary>Return the control points' bounding box with inflation.</summary>
        /// <param name="inflateBy">An amount to inflate the bounding box.</param>
        /// <param name="min">A <see cref="Point3D"/> that specify the minimum coordinates of the control points' bounding box.</param>
        /// <param name="max">A <see cref="Point3D"/> that specify the maximum coordinates of the control points' bounding box.</param>
        public void ControlBoundingBox(double inflateBy, out Point3D min, out Point3D max)
        {
            // Grows the control-point box by inflateBy on every side; a negative value shrinks it.
            this.ControlBoundingBox(out min, out max);
            min.X -= inflateBy;
            min.Y -= inflateBy;
            min.Z -= inflateBy;

            max.X += inflateBy;
            max.Y += inflateBy;
            max.Z += inflateBy;
        }

        #endregion

        #region Intersection

        /// <summary>
        /// Narrows two curves by splitting to the pieces that may touch, starting from one snapshot
        /// of each curve. Each round marks patches whose kTol-inflated control boxes overlap a
        /// patch of the other list within TOL6, and drops unmarked patches. Each marked patch is
        /// asked to split through ewi with DEF = TOL6 / 100, and a split replaces it with its two
        /// pieces. Rounds repeat while any patch splits. A final pass rechecks overlap with the
        /// four-argument test and returns false if either list ends up empty.
        /// </summary>
        internal static bool FindOverlappingSegments(GCurve F, GCurve G, double kTol, out LinkedList<CurvePatch> Fek, out LinkedList<CurvePatch> Gek, double TOL6)
        {
            LinkedListNode<CurvePatch> node1;
            LinkedListNode<CurvePatch> node;
            LinkedList<CurvePatch> list;

            bool flag3;
            CurvePatch HE0, HEK;
            bool flag2;

            double DEF = TOL6 * 0.01;

            Point3D min, max;
            Point3D minF, maxF;

            CurvePatch PK = F.ToCurveStateSnapshot();
            CurvePatch PS = G.ToCurveStateSnapshot();

            Fek = new LinkedList<CurvePatch>();
            Gek = new LinkedList<CurvePatch>();

            Fek.AddLast(PK);
            Gek.AddLast(PS);

            do
            {
                foreach (CurvePatch current in Gek)
                {
                    current.ControlBoundingBox(kTol, out min, out max);

                    foreach (CurvePatch current2 in Fek)
                    {
                        current2.ControlBoundingBox(kTol, out minF, out maxF);
                        if (Utility.DoOverlapOrTouch(min, max, minF, maxF, TOL6))
                        {
                            // The ewc flag on each patch serves as the overlap mark.
                            current2.ewc = true;
                            current.ewc = true;

                        }
                    }
                }
                flag3 = false;
                // These emptiness checks guard the do-while loops below, which read the first node
                // before testing it for null.
                if (Gek.Count == 0 || Fek.Count == 0)
                {
                    return false;
                }
                LinkedList<CurvePatch> Gek2 = new LinkedList<CurvePatch>();
                node1 = Gek.First;
                do
                {
                    HE0 = node1.Value;
                    if (HE0.ewc)
                    {
                        // PK and PS are reused here as out targets for the second piece of a
                        // split.
                        if (HE0.ewi(DEF, out HEK, out PK))
                        {
                            Gek2.AddLast(HEK);
                            Gek2.AddLast(PK);
                            flag3 = true;
                        }
                        else
                        {
                            Gek2.AddLast(HE0);
                        }
                        node1 = node1.Next;
                    }
                    else
                    {
                        LinkedListNode<CurvePatch> next = node1.Next;
                        Gek.Remove(node1);
                        node1 = next;
                    }
                }
                while (node1 != null);
                // Without a split, Gek keeps its own nodes minus the removed ones. With a split,
                // it is rebuilt from Gek2, which holds only marked patches or their pieces.
                if (flag3)
                {
                    Gek = new LinkedList<CurvePatch>(Gek2);
                }
                flag2 = false;
                list = new LinkedList<CurvePatch>();
                node = Fek.First;
                do
                {
                    HE0 = node.Value;
                    if (HE0.ewc)
                    {
                        if (HE0.ewi(DEF, out HEK, out PS))
                        {
                            list.AddLast(HEK);
                            list.AddLast(PS);
                            flag2 = true;
                        }
                        else
                        {
                            list.AddLast(HE0);
                        }
                        node = node.Next;
                    }
                    else
                    {
                        LinkedListNode<CurvePatch> next2 = node.Next;
                        Fek.Remove(node);
                        node = next2;
                    }
                }
                while (node != null);
                if (flag2)
                {
                    Fek = new LinkedList<CurvePatch>(list);
                }
            }
            while (flag2 | flag3);

            // The marks are cleared so that the final pass keeps only patches that overlap again.
            // Each overlapping box is passed to lez.
            foreach (CurvePatch current6 in Fek)
            {
                current6.ewc = false;
            }
            foreach (CurvePatch current5 in Gek)
            {
                current5.ewc = false;
            }
            foreach (CurvePatch current7 in Gek)
            {
                current7.ControlBoundingBox(kTol, out min, out max);

                foreach (CurvePatch current8 in Fek)
                {
                    current8.ControlBoundingBox(kTol, out minF, out maxF);
                    if (Utility.DoOverlapOrTouch(min, max, minF, maxF))
                    {
                        current7.ewc = true;
                        current8.ewc = true;
                        current7.lez(min, max);
                        current8.lez(minF, maxF);
                    }
                }
            }
            if (Gek.Count == 0 || Fek.Count == 0)
            {
                return false;
            }
            node1 = Gek.First;
            do
            {
                if (!node1.Value.ewc)
                {
                    LinkedListNode<CurvePatch> next3 = node1.Next;
                    Gek.Remove(node1);
                    node1 = next3;
                }
                else
                {
                    node1 = node1.Next;
                }
            }
            while (node1 != null);
            node = Fek.First;
            do
            {
                if (!node.Value.ewc)
                {
                    LinkedListNode<CurvePatch> next4 = node.Next;
                    Fek.Remove(node);
                    node = next4;
                }
                else
                {
                    node = node.Next;
                }
            }
            while (node != null);

            return true;
        }

        /// <summary>Rerturn a <b>Point3D</b> array that contains intersection points of the current and passed in NURBS.</summary>
        /// <param name="C2">The intersecting object.</param>
        /// <param name="computeParameters">A boolean value which signifies whether the parameters on the curve are to be computed or not.</param>
        /// <returns>A <b>Point3D</b> array that contains intersection points.</returns>
        public Point3D[] IntersectWith(IGCurve C2, bool computeParameters = true)
        {
            // Delegates to Utility.Intersection with this curve first, passing computeParameters
            // through.
            return Utility.Intersection((IGCurve)this, C2, computeParameters);
        }

        #endregion

        #region MinimumDistance

        /// <summary>
        /// Runs the closest-point search while letting open curves step beyond their domains.
        /// </summary>
        public static bool MinimumDistance(GCurve F, GCurve G, double tol, ref double u, ref double s, out double distance)
        {
            return MinimumDistance(F, G, tol, true, ref u, ref s, out distance);
        }

        /// <summary>
        /// Newton iteration for u on F and s on G where the connecting vector is perpendicular to
        /// both curves. u and s are read as the starting parameters and updated on each pass. On
        /// success they hold the last evaluated parameters, and distance is measured there. Returns
        /// false when the 2x2 system loses rank, or after at most 33 passes without convergence.
        /// </summary>
        public static bool MinimumDistance(GCurve F, GCurve G, double tol, bool allowOutside, ref double u, ref double s, out double distance)
        {
            double u2, s2;
            Vector3D T2, T3;
            Interval parD;
            double a1, a2, b1, b2;
            Vector3D pT0;
            int iterationN;
            Vector3D pT3, pT1, pT2;

            bool closedF = F.IsClosed;
            parD = F.Domain;
            a1 = parD.Low;
            parD = F.Domain;
            a2 = parD.High;
            bool closedG = G.IsClosed;
            parD = G.Domain;
            b1 = parD.Low;
            parD = G.Domain;
            b2 = parD.High;

            int maxIter = 32;
            iterationN = 0;
            distance = 0;
            do
            {
                Vector3D[] dta = F.Evaluate(u, 2);
                pT3 = dta[0];
                T2 = dta[1];
                Vector3D T1 = dta[2];
                Vector3D[] dta0 = G.Evaluate(s, 2);
                pT2 = dta0[0];
                T3 = dta0[1];
                Vector3D T0 = dta0[2];


                // pT1 = G(s) - F(u) and pT0 = F(u) - G(s). T2 and T1 are F' and F'', and T3 and T0
                // are G' and G''.
                pT1 = pT2 - pT3;
                pT0 = pT3 - pT2;

                distance = pT0.Length;

                int rank;
                double dS2, dS1, dU;

                // This is the Jacobian of g = G'·(G - F) and h = F'·(F - G) with respect to (s,
                // u). Row one is [G''·(G - F) + G'·G', -G'·F'], row two is [-F'·G', F''·(F - G) +
                // F'·F'], and the right-hand side is -(g, h). dS2 is added to s and dS1 to u,
                // matching the column order. A rank below 2 leaves the step undefined.
                rank = Utility.Solve2x2(T0 * pT1 + T3 * T3, -(T3 * T2), -(T2 * T3), T1 * pT0 + T2 * T2, -(T3 * pT1), -(T2 * pT0), out dS2, out dS1, out dU);

                if (rank == 2)
                {
                    u2 = u + dS1;
                    s2 = s + dS2;
                }
                else
                    return false;

                // Closed curves wrap any overshoot to the other end. Open curves are clamped only
                // when allowOutside is false.
                if (closedF)
                {
                    if (u2 < a1)
                        u2 = a2 - (a1 - u2);
                    else if (u2 > a2)
                        u2 = a1 + (u2 - a2);
                }
                else
                {
                    if (!allowOutside)
                    {
                        if (u2 < a1)
                            u2 = a1;
                        else if (u2 > a2)
                            u2 = a2;
                    }
                }

                if (closedG)
                {
                    if (s2 < b1)
                        s2 = b2 - (b1 - s2);
                    else if (s2 > b2)
                        s2 = b1 + (s2 - b2);
                }
                else
                {
                    if (!allowOutside)
                    {
                        if (s2 < b1)
                            s2 = b1;
                        else if (s2 > b2)
                            s2 = b2;
                    }
                }

                // The step sizes in model units, |dS1|·|F'| and |dS2|·|G'|, are tested against
                // each domain's length. When both are insignificant, the current u and s are
                // returned.
                double du1 = (dS1 * T2).Length;
                double du;
                du = (dS2 * T3).Length;
                parD = F.Domain;
                double l = parD.Length;
                parD = G.Domain;
                double len = parD.Length;

                bool b2u = Utility.ParametersDontChangeSignificantly(du1, l);
                bool b2v = Utility.ParametersDontChangeSignificantly(du, len);

                if (b2u && b2v)
                    return true;

                u = u2;
                s = s2;

            } while (iterationN++ < maxIter);

            return false;
        }

        #endregion

        #endregion
    }

    #endregion
}
