/*
 * Cleans up, joins and cuts GCurve entities by rewriting the knot array lkx and the ControlPoints2
 * array in place, and turns curves into tessellation points or into arcs and lines. The cleanup
 * steps (knot removal within a tolerance, trimming or merging repeated knots, dropping coincident
 * control points) keep the two arrays in step with the count rule ldk() + lkw + 1 == lkx.Length
 * that IsValid checks. Merge clones and shifts its inputs, raises them to one lkw and folds them
 * pairwise through JoinCurves. SplitAt, SubCurve and SplitAtDiscontinuities work the other way:
 * they bring a parameter to multiplicity lkw and copy each side into a new curve.
 * ConvertToArcsAndLines decomposes the curve, fits each piece with FitArcOrLine and halves any
 * piece that is rejected.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace devDept.Geometry.Entities
{
    /// <summary>
    /// Curve entity based on NURBS representation.
    /// </summary>
    public partial class GCurve : GNurbsBase, IGCurve, ICloneable
    {
        #region Properties

        /// <summary>
        /// Removes knots from lkx while the accumulated deviation at every sample parameter stays
        /// within eps. pass_u holds the sample parameters and v their error so far. v is indexed
        /// alongside pass_u and updated in place, so the caller sees the new errors. Each round
        /// picks the knot with the smallest removal bound and checks its effect on the samples of
        /// the spans it touches. It then either removes the knot and refreshes the nearby bounds,
        /// or marks it as not removable.
        /// </summary>
        private void RemoveKnotsWithinTolerance(double[] pass_u, double[] v, double eps)
        {
            // Sentinel bound meaning a knot cannot be removed; the main loop ends once the
            // smallest entry of er holds it.
            const double huge = 1.0e+20;

            int k;
            int i;
            // er[l] is the removal bound of the run of equal knots ending at index l and mr[l] is
            // that run's multiplicity; both carry real values only at the last index of a run.
            var er = new double[this.lkx.Length];
            int mulp;
            var mr = new int[this.lkx.Length];
            int l, n;
            // pm[span] and ps[span] hold the first pass_u index and one past the last pass_u index
            // lying in each span, so a range of spans can be turned into a range of samples.
            var pm = new int[this.lkx.Length];
            var ps = new int[this.lkx.Length];
            int first, last, tm;
            double temp;
            int span;
            var v1 = new double[pass_u.Length];
            var vt = new double[pass_u.Length];
            int r;

            temp = huge;

            for (i = 0; i < er.Length; i++)
            {
                er[i] = temp;
            }

            mulp = 1;

            // Bounds are computed only for interior indices from lkw + 1 up to ldk() - 1. mulp
            // counts the equal knots up to the current one, so the bound at the end of a run uses
            // the full multiplicity. For example, for interior knots 0.5,0.5 the first gets huge
            // and the second gets KnotRemovalError(l, 2).
            for (l = this.lkw + 1; l < this.ldk(); l++)
            {
                if (this.lkx[l] < this.lkx[l + 1])
                {
                    er[l] = KnotRemovalError(l, mulp);
                    mr[l] = mulp;
                    mulp = 1;
                }
                else
                {
                    er[l] = huge;
                    mr[l] = 1;
                    mulp++;
                }
            }

            // pm starts at zero everywhere, and zero also marks a span that has not been seen yet;
            // a span whose first sample is index 0 simply keeps that value.
            pm[0] = 0;

            for (n = 0; n < ps.Length; n++)
            {
                // Spans without samples default to the last sample index, so a lookup there still
                // yields an index inside pass_u.
                ps[n] = pass_u.Length - 1;
            }

            // Treats each span's samples as one contiguous run of pass_u: pm keeps the first index
            // seen, and ps is overwritten with tm + 1 so it ends one past the last sample while
            // staying inside the array.
            for (tm = 0; tm < pass_u.Length; tm++)
            {
                span = KnotVectorExtender.FindSpan(this.lkx, this.ldl(), this.lkw, pass_u[tm]);

                if (pm[span] == 0)
                {
                    pm[span] = tm;
                }

                if (tm + 1 < pass_u.Length)
                {
                    ps[span] = tm + 1;
                }
            }

            while (true)
            {
                // Holds the index of the smallest bound, whatever its name says; ties go to the
                // highest index because IndexOfMinimumValue compares with <=.
                int e_max = IndexOfMinimumValue(er);

                if (er[e_max] == huge)
                {
                    break;
                }

                k = e_max;
                // These are the spans whose basis functions change when knot k is removed, clamped
                // to the interior; pm and ps then turn them into the pass_u index range to check.
                first = Math.Max(k - this.lkw, this.lkw + 1);
                last = Math.Min(k + this.lkw - mr[k] + 1, this.ldl());

                first = pm[first];
                last = ps[last];

                bool temp_flag = true;
                for (i = first; i <= last; i++)
                {
                    double pass_u_i;
                    int hp;

                    mulp = mr[k];

                    // The bound is spread over the samples through a basis function. When lkw +
                    // mulp is even, a single basis function at index k - hp scales er[k]. When it
                    // is odd, the value is weighted by 1 - alpha, with alpha measured from knot k
                    // inside the support of basis k - hp + 1. For example, lkw 3 and mulp 1 give
                    // 4, which is even, so hp is 2 and basis index k - 2 is used.
                    if ((this.lkw + mulp) % 2 == 0)
                    {
                        pass_u_i = pass_u[i];

                        hp = (this.lkw + mulp) / 2;
                        v1[i] = KnotVectorExtender.OneBasisFun(this.lkx, k - hp, pass_u_i, this.lkw) * er[k];
                    }
                    else
                    {
                        pass_u_i = pass_u[i];

                        hp = (this.lkw + mulp + 1) / 2;
                        double alpha = (this.lkx[k] - this.lkx[k - hp + 1]) / (this.lkx[k - hp + this.lkw + 2] - this.lkx[k - hp + 1]);
                        v1[i] = (1 - alpha) * KnotVectorExtender.OneBasisFun(this.lkx, k - hp + 1, pass_u_i, this.lkw) * er[k];
                    }

                    // vt is the tentative new error; v stays untouched until the removal is
                    // accepted, so a rejected knot leaves the sample errors as they were.
                    vt[i] = v1[i] + v[i];

                    // A single sample over eps rejects knot k by setting its bound to huge.
                    if (vt[i] > eps)
                    {
                        temp_flag = false;
                        er[k] = huge;
                        break;
                    }
                }

                if (temp_flag)
                {
                    // RemoveKnot is asked for one removal at index k, with the run multiplicity
                    // mr[k] passed along; only then are the tentative errors committed to v.
                    RemoveKnot(k, mr[k], 1);
                    for (r = first; r <= last; r++)
                    {
                        v[r] = vt[r];
                    }
                    // Stops once ldk() has dropped to lkw + 1 or less, so no further removal is
                    // attempted.
                    if (this.ldk() <= this.lkw + 1)
                    {
                        break;
                    }
                    // Removing a knot changes which span each nearby sample falls in, so pm and ps
                    // are rebuilt for the samples around k; oldspan makes pm take only the first
                    // sample of each span in this range.
                    first = pm[k - this.lkw - 1];
                    last = ps[k - mr[k]];

                    int oldspan = -1;

                    for (i = first; i <= last; i++)
                    {
                        span = KnotVectorExtender.FindSpan(this.lkx, this.ldl(), this.lkw, pass_u[i]);

                        if (span != oldspan)
                        {
                            pm[span] = i;
                        }

                        if (i + 1 < pass_u.Length)
                        {
                            ps[span] = i + 1;
                        }

                        oldspan = span;
                    }

                    // Every later span index moves down by one after the removal, so pm and ps are
                    // shifted and shortened to match.
                    for (i = k - mr[k] + 1; i < pm.Length - 1; i++)
                    {
                        pm[i] = pm[i + 1];
                        ps[i] = ps[i + 1];
                    }


                    Array.Resize(ref pm, pm.Length - 1);
                    Array.Resize(ref ps, ps.Length - 1);

                    // Bounds near k depend on the changed knots and control points, so they are
                    // recomputed from first to last; mulp starts from mr[first] so that a run
                    // which began before first is still counted.
                    first = Math.Max(k - this.lkw, this.lkw + 1);
                    last = Math.Min(k + this.lkw - mr[k] + 1, this.ldk());

                    mulp = mr[first];

                    for (i = first; i <= last; i++)
                    {
                        if (this.lkx[i] < this.lkx[i + 1])
                        {
                            er[i] = KnotRemovalError(i, mulp);
                            mr[i] = mulp;
                            mulp = 1;
                        }
                        else
                        {
                            er[i] = huge;
                            mr[i] = 1;
                            mulp++;
                        }
                    }

                    // Later bounds and multiplicities move down one place to follow the knot
                    // indices, and er shrinks by one.
                    for (tm = last + 1; tm < er.Length - 1; tm++)
                    {
                        er[tm] = er[tm + 1];
                        mr[tm] = mr[tm + 1];
                    }

                    Array.Resize(ref er, er.Length - 1);
                }
                else
                {
                    // Keeps a rejected candidate out of later rounds unless a later removal
                    // recomputes its bound.
                    er[k] = huge;
                }
            }
        }



        /// <summary>
        /// Estimates how far the curve would move if the run at knot lkx[k], with multiplicity
        /// mulp, lost one copy. New control points are solved from both ends of the affected range.
        /// Bw[0] is ControlPoints2[k - lkw - 1] and the last slot is ControlPoints2[k - mulp + 1].
        /// Each step solves one point from the left with alpha_i and one from the right with
        /// alpha_J until the two fronts meet. The result is a Euclidean distance.
        /// </summary>
        private double KnotRemovalError(int k, int mulp)
        {
            int i;
            Point4D[] Bw = new Point4D[this.lkx.Length];
            int j, low, ii, jj, bi;
            double temp;
            int m = this.lkw + 1;

            jj = k - mulp;
            low = k - this.lkw;
            ii = low - 1;
            double ua = this.lkx[k];

            Bw[0] = this.ControlPoints2[ii];
            Bw[jj + 1 - ii] = this.ControlPoints2[jj + 1];

            i = low;
            j = jj;
            bi = 1;

            int well_jj = jj - ii;

            // Example with lkw 3 and mulp 1: i starts at k - 3 and j at k - 1, so one pass fills
            // Bw[1] and Bw[3]. Then i and j both equal k - 2 and the loop stops with the fronts on
            // the same index.
            while (j - i > 0)
            {
                double alpha_i, alpha_J;

                alpha_i = (ua - this.lkx[i]) / (this.lkx[i + m] - this.lkx[i]);
                alpha_J = (ua - this.lkx[j]) / (this.lkx[j + m] - this.lkx[j]);

                Bw[bi] = (this.ControlPoints2[i] - (1.0 - alpha_i) * Bw[bi - 1]) / alpha_i;
                Bw[well_jj] = (this.ControlPoints2[j] - alpha_J * Bw[well_jj + 1]) / (1.0 - alpha_J);

                i++;
                bi++;
                j--;

                well_jj--;
            }

            // When the fronts crossed, the error is the gap between the last points solved from
            // each side. When they meet on one index i, it is the distance from ControlPoints2[i]
            // to the alpha blend of its two solved neighbours; Bw[bi + 1] is the neighbour solved
            // from the right.
            if (j - i < 0)
            {
                temp = Point3D.Distance(Bw[bi - 1].Euclid, Bw[well_jj + 1].Euclid);
            }

            else
            {
                double alpha_i = (ua - this.lkx[i]) / (this.lkx[i + m] - this.lkx[i]);
                temp = Point3D.Distance(this.ControlPoints2[i].Euclid, alpha_i * Bw[bi + 1].Euclid + (1.0 - alpha_i) * Bw[bi - 1].Euclid);
            }
            return temp;
        }

        /// <summary>
        /// Returns the index of the smallest entry and picks the last one on ties; an empty array
        /// throws IndexOutOfRangeException at array[0].
        /// </summary>
        private static int IndexOfMinimumValue(double[] array)
        {
            double min = array[0];
            int imin = 0;

            for (int i = 1; i < array.Length; i++)
            {
                if (array[i] <= min)
                {
                    min = array[i];
                    imin = i;
                }
            }
            return imin;
        }


        /// <summary>
        /// Plain accessor over _edgeIndex; SplitAt copies it onto the new tail piece.
        /// </summary>
        public int EdgeIndex
        {
            get
            {
                return _edgeIndex;
            }
            set
            {
                _edgeIndex = value;
            }
        }

        /// <summary>
        /// Flags if the curve comes from a boolean intersection
        /// </summary>
        public bool FromBooleanIntersection
        {
            get { return _fromBooleanIntersection; }
            set { _fromBooleanIntersection = value; }
        }

        #endregion

        #region Methods


        /// <summary>
        /// Cuts interior runs of equal knots back so that no run is longer than lkw. mult is the
        /// length of the run ending at lkx[i + 1], and only i from 1 to Length - 3 is examined.
        /// After each single removal, mult and i step back so the same position is checked again
        /// against the shortened array. For example, an interior run of lkw + 2 equal knots
        /// triggers two removals.
        /// </summary>
        private void RemoveOverlyRepeatedKnots()
        {
            int mult = 0;

            for (int i = 0; i < this.lkx.Length - 1; i++)
            {
                if (i > 0 && i < (this.lkx.Length - 2))
                {
                    if (this.lkx[i] != this.lkx[i + 1])
                    {
                        mult = 1;
                    }
                    else
                    {
                        mult++;
                    }

                    if (mult > this.lkw)
                    {
                        RemoveKnot(i + 1, mult, 1);
                        mult--;
                        i--;
                    }
                }
            }
        }

        /// <summary>
        /// Drops surplus copies of the first and last knot values so that each end run is at most
        /// lkw + 1 long. For example, with lkw 2 and knots 0,0,0,0,1,1,1, the start multiplicity 4
        /// exceeds 3, so one knot is removed from the front. Control points are trimmed by the same
        /// count only when their number matches lkx.Length - lkw - 1 before trimming; otherwise
        /// only lkx changes.
        /// </summary>
        private void TrimExcessEndKnots()
        {
            int kvLength = this.lkx.Length;

            // Removing excess knots at start.
            int mul = KnotVectorExtender.Multiplicity(this.lkx, 0);

            if (mul > this.lkw + 1)
            {
                int toRemove = mul - this.lkw - 1;
                double[] newKv = new double[kvLength - toRemove];
                for (int i = 0; i < newKv.Length; i++)
                {
                    newKv[i] = this.lkx[i + toRemove];
                }

                if (this.ControlPoints2.Length == (kvLength - this.lkw - 1))
                {
                    Point4D[] newCp = new Point4D[this.ControlPoints2.Length - toRemove];
                    for (int i = 0; i < newCp.Length; i++)
                    {
                        newCp[i] = this.ControlPoints2[i + toRemove];
                    }

                    ControlPoints2 = newCp;
                }

                this.lkx = newKv;
            }

            // Removing excess knots at end.
            kvLength = this.lkx.Length;
            // kvLength is read again because the start trim may have shortened lkx; the end trim
            // keeps the leading entries and cuts the tail.
            int mul2 = KnotVectorExtender.Multiplicity(this.lkx, kvLength - 1);

            if (mul2 > this.lkw + 1)
            {
                int toRemove = mul2 - this.lkw - 1;

                double[] newKv = new double[kvLength - toRemove];
                for (int i = 0; i < (kvLength - toRemove); i++)
                {
                    newKv[i] = this.lkx[i];
                }

                if (this.ControlPoints2.Length == kvLength - this.lkw - 1)
                {
                    Point4D[] newCp = new Point4D[this.ControlPoints2.Length - toRemove];
                    for (int i = 0; i < this.ControlPoints2.Length - toRemove; i++)
                    {
                        newCp[i] = this.ControlPoints2[i];
                    }

                    ControlPoints2 = newCp;
                }

                this.lkx = newKv;
            }
        }

        /// <summary>
        /// Collapses the first group of knots that GetFirstSimilarKnotIndex finds closer together
        /// than the MinAcceptableKnotDistance tolerance, by removing count knots at idx. At most
        /// one group is handled per call. A hit leaves the loop through break, and a miss leaves
        /// lkx.Length unchanged, so the while condition fails.
        /// </summary>
        private void MergeSimilarKnots()
        {
            double tol = KnotVectorExtender.MinAcceptableKnotDistance(this.lkx, this.lkw);

            int lkxL;
            do
            {
                lkxL = this.lkx.Length;

                if (KnotVectorExtender.GetFirstSimilarKnotIndex(this.lkx, this.lkw, tol, out var idx, out var count))
                {
                    double[] newKv = (double[])this.lkx.Clone();

                    this.lkx = newKv;

                    Point4D[] Qw = new Point4D[this.ldk()];

                    CopyControlPoints(this.ControlPoints2, ref Qw);

                    this.RemoveKnot(idx, count, count);

                    break;
                }
            } while (lkxL != this.lkx.Length);
        }

        /// <summary>
        /// Detects repeated control points and, if there are any, rebuilds the curve from its
        /// non-degenerate pieces. The scan collects into knots the control points that would
        /// remain, and only the list's count is used afterwards. If that count differs from ldk(),
        /// the curve is decomposed and pieces of length 1e-12 or less are discarded. The rest are
        /// merged without knot cleanup, and the result replaces this curve only when it has fewer
        /// control points.
        /// </summary>
        private void RemoveDegeneratePoints()
        {
            Point4D p2;
            Point4D p3;
            Point4D pi;
            int k;
            List<Point4D> knots = new List<Point4D> {this.ControlPoints2[0]};



            p3 = null;

            for (int i = 0; i < ldl(); i++)
            {
                p2 = this.ControlPoints2[i];
                Point4D p4 = this.ControlPoints2[i + 1];

                // Only points at an exact zero Point4D.Distance count as duplicates here; p3
                // remembers the point before p2 so that the direction leading into a duplicate run
                // is known.
                if (Point4D.Distance(p2, p4) != 0)
                {
                    knots.Add(p4);
                    p3 = p2;
                    continue;
                }


                if (i >= this.ldl() - 1)
                    continue;


                // Looks ahead for the first control point that differs from p2. If there is no p3
                // yet, or the step from p3 through p2 to that point stays collinear, only that
                // point is kept. Otherwise every point from i + 1 to j is kept, duplicates
                // included.
                int j = i + 2;

                bool check = false;

                for (; j != this.ldl() + 1 && !check; j++)
                {
                    pi = this.ControlPoints2[j];

                    if (Point4D.Distance(p2, pi) == 0)
                        continue;


                    GLine segA = null;
                    if (p3 != null)
                    {
                        segA = new GLine(p3.Euclid, (Point3D)p2);
                    }

                    GLine segB = new GLine((Point3D)p2, pi.Euclid);

                    if (p3 == null || GLine.AreCollinear(segA, segB))
                    {
                        p3 = p2;

                        knots.Add(pi);
                    }
                    else
                    {
                        for (k = i + 1; k <= j; k++)
                        {
                            knots.Add(this.ControlPoints2[k]);
                        }

                        p3 = p2;
                    }

                    check = true;
                }

                // The inner loop increments j once more after the match before it tests check, so
                // i = j - 2 plus the outer i++ resumes the scan at the matched point. For example,
                // a match at j = 5 leaves j at 6 and sets i to 4, so the next pass starts at i =
                // 5.
                i = j - 2;
            }

            if (knots.Count != ldk())
            {
                var curves = new List<IGCurve>();
                foreach (var curve in this.Decompose())
                {
                    if (curve.Length() > 1e-12)
                    {
                        curves.Add(curve);
                    }
                }
                if (curves.Count > 0)
                {
                    // Merge is called with clean set to false, so the joined pieces are not passed
                    // through RemoveKnots before the control point counts are compared.
                    GCurve temp = Merge(curves, false);

                    if (temp.ControlPoints2.Length < ControlPoints2.Length) // almeno un controllo è stato rimosso!
                    {
                        // lkw, lkx and ControlPoints2 are taken over together so that the count
                        // rule between them still holds.
                        this.lkw = temp.lkw;
                        this.lkx = temp.lkx;
                        ControlPoints2 = temp.ControlPoints2;
                    }
                }
            }
        }

        /// <summary>
        /// Copia Pi in Po.
        /// </summary>
        /// <param name="Pi">Oggetto da copiare.</param>
        /// <param name="Po">Oggetto di destinazione.</param>
        private static void CopyControlPoints(Point4D[] Pi, ref Point4D[] Po)
        {
            // Makes a deep copy: each point of Pi is cloned into the same index of Po, so Po must
            // be at least as long as Pi; any extra entries of Po are left as they were.
            int p = Pi.GetLength(0);

            for (int i = 0; i < p; i++)
            {
                Po[i] = (Point4D)Pi[i].Clone();
            }
        }

        /// <summary>
        /// Gets a copy of the curve.
        /// </summary>
        /// <returns>Copy of the curve.</returns>
        public override object Clone()
        {
            // The copy is made by the GCurve copy constructor.
            return new GCurve(this);
        }

        /// <summary>
        /// Resize of the curve.
        /// </summary>
        /// <param name="n">Number of control points.</param>
        /// <param name="deg">Degree of the curve.</param>
        public void Resize(int n, int deg)
        {
            // lkw is set first because the knot length n + lkw + 1 uses the new value; the old
            // arrays are discarded, so the new ones hold nulls and zeros until they are filled.
            lkw = deg;

            ControlPoints2 = new Point4D[n];

            this.lkx = new double[n + this.lkw + 1];
        }

        /// <summary>
        /// Resize of the curve keeping control points and knot vector.
        /// </summary>
        /// <param name="n">Number of control points.</param>
        /// <param name="deg">Degree of the curve.</param>
        public void ResizeKeep(int n, int deg)
        {
            // Array.Resize keeps the leading entries: shrinking drops the tail and growing pads
            // with nulls and zeros. For example, n 3 with deg 2 keeps the first 3 control points
            // and the first 6 knots.
            lkw = deg;

            Array.Resize(ref ControlPoints2, n);

            Array.Resize(ref this.lkx, n + this.lkw + 1);
        }

        /// <summary>
        /// Inserts into this curve the values of knots that lkx lacks. Both arrays are walked in
        /// step: a value equal within 1e-12 advances both, and any other value from knots is
        /// collected while only its index advances. For example, lkx 0,0,1,1 against knots
        /// 0,0,0.5,1,1 collects just 0.5. The walk stops when either array runs out, so values of
        /// knots past the end of lkx are not collected. Nothing is refined when no value was
        /// collected.
        /// </summary>
        internal void MatchKnotVector(double[] knots)
        {
            int i, j;
            double[] tmp = new double[knots.Length];
            int k;
            bool check = false;

            i = 0;
            j = 0;
            k = 0;

            while (!check)
            {
                if (Math.Abs(knots[i] - this.lkx[j]) < 1e-12)
                {
                    i++;
                    j++;
                }
                else
                {
                    tmp[k++] = knots[i];
                    i++;
                }

                check = (j >= this.lkx.Length || !(i < knots.Length));
            }

            Array.Resize(ref tmp, k);

            if (tmp.Length != 0)
            {
                RefineKnotVector(tmp);
            }
        }

        /// <summary>
        /// Merges two curves one next to the other.
        /// </summary>
        /// <param name="cl">First curve.</param>
        /// <param name="cu">Second curve.</param>
        /// <returns>Returns a single connected curve.</returns>
        public static GCurve Merge(IGCurve cl, IGCurve cu)
        {
            // Goes through the list overload, so knot cleanup is on.
            return Merge(new[] { cl, cu });
        }

        /// <summary>
        /// Merges two curves one next to the other.
        /// </summary>
        /// <param name="a">First curve.</param>
        /// <param name="b">Second curve.</param>
        /// <param name="clean">Whether or  not remove useless knots.</param>
        /// <returns>Returns a single connected curve.</returns>
        private static GCurve JoinCurves(GCurve a, GCurve b, bool clean)
        {
            // Appends b after a and shares one control point at the joint: a's last control point
            // is dropped and b's first takes its place. Both curves must already have the same
            // lkw, which Merge ensures. When b's knots are shifted, they are changed in place.
            GCurve result;
            int i, k, m, pi;

            // If a's end parameter differs from b's start, relative to a's domain length, b's
            // knots are shifted by a.Domain.High; since Merge shifts every input to start at 0,
            // this places b's range right after a's.
            if (!Utility.AreEqual(a.Domain.High, b.Domain.Low, a.Domain.Length))
            {
                for (pi = 0; pi < b.lkx.Length; pi++)
                {
                    b.lkx[pi] = b.lkx[pi] + a.Domain.High;
                }
            }

            result = new GCurve();
            // The result has a.ldk() - 1 + b.ldk() control points, so 3 and 3 give 5.
            result.Resize(a.ldk() - 1 + b.ldk(), a.lkw);

            for (i = 0; i < a.ldk() - 1; i++)
            {
                result.ControlPoints2[i] = a.ControlPoints2[i];
            }

            for (k = a.ldk() - 1; k < result.ldk(); k++)
            {
                result.ControlPoints2[k] = b.ControlPoints2[k - (a.ldk() - 1)];
            }

            // The knots are all of a's except its last, followed by b's from index lkw + 1 on,
            // which leaves lkw copies of the joint value. For example, lkw 2, a = 0,0,0,1,1,1 and
            // shifted b = 1,1,1,2,2,2 give 0,0,0,1,1,2,2,2: eight knots for five control points.
            for (m = 0; m < a.lkx.Length - 1; m++)
            {
                result.lkx[m] = a.lkx[m];
            }

            for (pi = a.lkx.Length - 1; pi < result.lkx.Length; pi++)
            {
                result.lkx[pi] = b.lkx[pi - a.lkx.Length + result.lkw + 2];
            }

            // The cleanup tolerance is the control bounding-box diagonal times Utility.TOL3, so it
            // grows with the size of the geometry.
            if (clean)
            {
                var s = result.ControlBoundingBox();
                result.RemoveKnots(s.Diagonal * Utility.TOL3);
            }

            result.ldd();

            return result;
        }

        /// <summary>
        /// Merges several curves one next to the other.
        /// </summary>
        /// <param name="curves">Curves to merge.</param>
        /// <returns>Returns a single connected curve.</returns>
        public static GCurve Merge(IList<IGCurve> curves)
        {
            return Merge(curves, true);
        }

        /// <summary>
        /// Merges several curves one next to the other.
        /// </summary>
        /// <param name="curves">Curves to merge.</param>
        /// <param name="clean">Whether or not to remove useless knots.</param>
        /// <returns>Returns a single connected curve.</returns>
        public static GCurve Merge(IList<IGCurve> curves, bool clean)
        {
            // Builds one curve from curves in list order. Inputs shorter than 1e-12 are skipped;
            // GCurve inputs are cloned, since GetNurbsForm would return the instance itself. Each
            // copy's knots are shifted so its domain starts at 0. Every copy is then raised to the
            // highest lkw found, and the copies are folded left to right through JoinCurves. If
            // every input is skipped, result[0] throws ArgumentOutOfRangeException. With one
            // usable input, that copy is returned without joining or cleanup.
            var result = new List<GCurve>(curves.Count);

            int maxDeg = 0;
            for (var i = 0; i < curves.Count; i++)
            {
                if (curves[i].Length() < 1e-12)
                {
                    continue;
                }

                var crv = curves[i] is GCurve ? (GCurve)curves[i].Clone() : curves[i].GetNurbsForm();
                double[] kv = crv.lkx;
                KnotVectorExtender.Offset(kv, -crv.Domain.Low);

                result.Add(crv);

                if (maxDeg < crv.lkw)
                    maxDeg = crv.lkw;
            }

            foreach (GCurve crv in result)
            {
                if (crv.lkw < maxDeg)
                {
                    // DegreeElevate is asked for the difference, so lkw 1 with maxDeg 3 requests
                    // 2, and all copies share one lkw before they are joined.
                    crv.DegreeElevate(maxDeg - crv.lkw);
                }
            }

            GCurve rCrv = result[0];
            for (int i = 1; i < result.Count; i++)
            {
                GCurve c = result[i];
                rCrv = JoinCurves(rCrv, c, clean);
            }


            return rCrv;
        }

        /// <summary>
        /// Splits curve at specified position (u).
        /// </summary>
        /// <param name="u">Position to split.</param>
        /// <param name="lower">Lower part of the split.</param>
        /// <param name="upper">Upper part of the split.</param>
        /// <returns>True if split is successful; false otherwise.</returns>
        public bool SplitAt(double u, out IGCurve lower, out IGCurve upper)
        {
            // Cuts the curve at u into a head ending at u and a tail starting at u; this curve
            // stays unchanged because the work is done on a clone. u must lie strictly inside the
            // domain and must not be relatively equal to either end; otherwise both outputs are
            // null and false is returned.
            int i;

            if ((u > Domain.Low) && !Utility.AreEqual(u, Domain.Low, Domain.Length) && (u < Domain.High) && !Utility.AreEqual(u, Domain.High, Domain.Length))
            {
                double tol = KnotVectorExtender.MinAcceptableKnotDistance(this.lkx, this.lkw);
                // FindSpanMult may move u onto a knot within tol and reports in s how many copies
                // of u exist; a full run of lkw + 1 copies makes the split fail.
                KnotVectorExtender.FindSpanMult(this.lkx, ref u, this.lkw, tol, out var res, out var s);

                if ((this.lkw - s) == -1)
                {
                    lower = null;
                    upper = null;
                    return false;
                }

                // Inserting lkw - s more copies brings u to multiplicity lkw, the same
                // multiplicity SplitAtDiscontinuities looks for before cutting. For example, lkw 3
                // and s 1 insert u twice, while s equal to lkw inserts nothing.
                double[] knots = new double[this.lkw - s];

                for (i = 0; i < knots.Length; i++)
                {
                    knots[i] = u;
                }

                GCurve up = (GCurve)Clone();
                if (knots.Length != 0)
                {
                    up.RefineKnotVector(knots);
                }

                // After subtracting lkw, pos indexes the last control point of the head and the
                // first of the tail, so that point is shared by both pieces.
                KnotVectorExtender.FindSpanMult(up.lkx, u, this.lkw, out var pos, out var ss);

                pos -= this.lkw;

                GCurve low = new GCurve();
                low.Resize(up.ControlPoints2.Length - pos, this.lkw);

                // Assegno sub->Pw[i] mentrare c->Pw[index]
                i = up.ldk() - 1;
                // The tail is filled backwards from the end of up, so it takes the last low.ldk()
                // control points and the last low.lkx.Length knots; setting lkx[0] equal to lkx[1]
                // then completes its start run. For example, with lkw 2, knots 0,0,0,0.5,0.5,1,1,1
                // and pos 2, the tail gets 0.5,0.5,0.5,1,1,1.
                for (int j = low.ldk() - 1; j >= 0; j--)
                {
                    low.ControlPoints2[j] = (Point4D)up.ControlPoints2[i].Clone();

                    i--;
                }

                // Assegno sub->lkx[i] mentrare c->lkx[index]
                i = up.lkx.Length - 1;
                for (int j = low.lkx.Length - 1; j >= 0; j--)
                {
                    low.lkx[j] = up.lkx[i];

                    i--;
                }

                low.lkx[0] = low.lkx[1];

                // The head keeps pos + 1 control points and pos + lkw + 2 knots, and its last knot
                // copies the one before it to close the end run; in the same example
                // 0,0,0,0.5,0.5,1 becomes 0,0,0,0.5,0.5,0.5.
                up.ResizeKeep(pos + 1, this.lkw);

                up.lkx[pos + this.lkw + 1] = up.lkx[pos + this.lkw];

                up.ldd();

                low.ldd();

                // The tail is a new GCurve, so EdgeIndex and FromBooleanIntersection are copied
                // onto it here; the head is a clone of this curve.
                low.EdgeIndex = EdgeIndex;

                low.FromBooleanIntersection = FromBooleanIntersection;

                // The names are crossed: up, the part before u, is returned as lower, and low, the
                // part after u, is returned as upper.
                lower = up;

                upper = low;

                return true;
            }

            lower = null;
            upper = null;
            return false;
        }

        /// <summary>
        /// Drops everything before the start parameter lkx[lkw] and replaces lkx and ControlPoints2
        /// with the tail that begins at the span FindSpanMult finds for it. It uses the same
        /// backward copy and lkx[0] fix as the tail in SplitAt. NormalizeEnds calls it after
        /// InsertKnot.
        /// </summary>
        private void TrimToStart()
        {
            GCurve low;

            double common = this.lkx[this.lkw];
            KnotVectorExtender.FindSpanMult(this.lkx, common, this.lkw, out var pos, out var s);

            pos -= this.lkw;		// to the first element

            low = new GCurve();
            low.Resize(this.ldk() - pos, this.lkw);

            // Assegno sub->Pw[i] mentrare c->Pw[index]
            int i = this.ldk() - 1;
            for (int j = low.ldk() - 1; j >= 0; j--)
            {
                low.ControlPoints2[j] = (Point4D)this.ControlPoints2[i].Clone();

                i--;
            }

            // Assegno sub->lkx[i] mentrare c->lkx[index]
            i = this.lkx.Length - 1;
            for (int j = low.lkx.Length - 1; j >= 0; j--)
            {
                low.lkx[j] = this.lkx[i];

                i--;
            }

            low.lkx[0] = low.lkx[1];

            this.lkx = low.lkx;
            this.ControlPoints2 = low.ControlPoints2;
        }

        /// <summary>
        /// Keeps the part up to the end parameter lkx[ldk()], using the same truncation and
        /// last-knot fix as the head in SplitAt, and then adopts the clone's arrays.
        /// </summary>
        private void TrimToEnd()
        {
            double common = this.lkx[this.ldk()];
            KnotVectorExtender.FindSpanMult(this.lkx, common, this.lkw, out var pos, out var s);

            GCurve low = (GCurve)Clone();
            pos -= this.lkw;		// to the first element
            low.ResizeKeep(pos + 1, this.lkw);


            low.lkx[pos + this.lkw + 1] = low.lkx[pos + this.lkw];

            this.lkx = low.lkx;
            this.ControlPoints2 = low.ControlPoints2;
        }

        /// <summary>
        /// Cuts the curve restricting the interval.
        /// </summary>
        /// <param name="uStart">Start point restriction.</param>
        /// <param name="uEnd">End point restriction.</param>
        /// <param name="sub">GCurve restricted.</param>
        /// <returns>True if restriction is successful; false otherwise.</returns>
        public virtual bool SubCurve(double uStart, double uEnd, out IGCurve sub)
        {
            // GCircle.kxv may adjust uStart and uEnd through ref and can reject them, in which
            // case no piece is produced. The start cut keeps the part after uStart, and the end
            // cut is then applied to that part and keeps the part before uEnd. The pieces keep
            // this curve's parameter values, so uEnd is still valid on upper.
            sub = null;

            if (!GCircle.kxv(IsClosed, Domain.Low, Domain.High, Domain.Length, ref uStart, ref uEnd))
            {
                return false;
            }

            IGCurve lower;
            IGCurve upper;

            if ((uStart > Domain.Low) && !Utility.AreRelativelyEqualTol6(uStart, Domain.Low, Domain.Length))
            {
                if (!SplitAt(uStart, out lower, out upper))
                {
                    return false;
                }
            }
            else
            {
                // With no start cut, upper is this curve itself rather than a copy; if uEnd also
                // reaches the domain end, sub is this same instance.
                upper = this;
            }

            // An end within the AreRelativelyEqualTol6 tolerance of the domain end counts as the
            // end, so no cut is made there.
            if (!((uEnd < Domain.High) && !Utility.AreRelativelyEqualTol6(uEnd, Domain.High, Domain.Length)))
            {
                sub = upper;
                return true;
            }

            if (!((GCurve)upper).SplitAt(uEnd, out lower, out var upper2))
            {
                return false;
            }

            sub = lower;

            return true;
        }

        /// <summary>
        /// Cuts the curve restricting the interval.
        /// </summary>
        /// <param name="startPt">Start point restriction.</param>
        /// <param name="endPt">End point restriction.</param>
        /// <param name="sub">GCurve restricted.</param>
        /// <returns>True if restriction is successful; false otherwise.</returns>
        public virtual bool SubCurve(Point3D startPt, Point3D endPt, out IGCurve sub)
        {
            // Each point is projected with ClosestPointTo, and the resulting parameters go through
            // the parameter overload, where all checks and cuts happen.
            sub = null;

            // 1) get u parameters from the 3d points
            ClosestPointTo(startPt, out var uStart);
            ClosestPointTo(endPt, out var uEnd);

            // 2) call SubCurve(uStar, uEnd)
            if (!this.SubCurve(uStart, uEnd, out var curve))
            {
                return false;
            }

            sub = curve;
            return true;
        }

        /// <summary>
        /// Gets the curves that are contained in this one as an array of curves.
        /// </summary>
        public IGCurve[] GetIndividualCurves()
        {
            // Returns an array holding only this instance, not a copy.
            return new IGCurve[] { this };
        }

        /// <summary>
        /// Gets a list of new curves, cut at the discontinuities.
        /// </summary>
        /// <param name="speedChange">Whether or not to split by speed change.</param>
        /// <returns>List of new curves, cut at the discontinuities.</returns>
        public IGCurve[] SplitAtDiscontinuities(bool speedChange)
        {
            // Cuts a copy of the curve at interior knots where the vector returned by Evaluate
            // turns by more than the TOL3 dot-product test. When speedChange is set, it also cuts
            // where that vector's length changes by a ratio above maximumRatio. After each cut,
            // the scan restarts on the remaining right piece, and a GTrimCurve source yields trim
            // curves. If no cut is made, the result holds this instance rather than the clone.
            const double maximumRatio = 1.1;

            GCurve cur = (GCurve)Clone();
            GCurve rhs = null;

            List<IGCurve> curves = new List<IGCurve>();

            int i;

            for (i = 1; i < cur.lkx.Length; i++)
            {
                // Only the first index of a run of equal knots is tested, so each value is checked
                // once per scan.
                if (cur.lkx[i - 1] == cur.lkx[i])
                    continue;

                KnotVectorExtender.FindSpanMult(cur.lkx, cur.lkx[i], cur.lkw, out var pos, out var s);

                // Knots whose multiplicity is not lkw are skipped; at multiplicity lkw,
                // SplitAtKnot can cut by copying control points without inserting knots.
                if (s != cur.lkw)
                    continue;

                if (!IsDiscontinuityAt(pos, cur, speedChange, maximumRatio))
                    continue;

                cur.SplitAtKnot(pos, out var lhs, out rhs);

                lhs.ldd();

                rhs.ldd();

                if (this is GTrimCurve)
                {
                    curves.Add(lhs.GetTrimCurve());
                }
                else
                {
                    curves.Add(lhs);
                }

                cur = rhs;

                // Resetting i to 0 lets the loop's i++ restart at index 1 on the new, shorter cur.
                i = 0;
            }

            // rhs is set only by a cut, so a non-null rhs means the last right piece still has to
            // be added.
            if (rhs != null)
            {
                rhs.ldd();
                if (this is GTrimCurve)
                {
                    curves.Add(rhs.GetTrimCurve());
                }
                else
                {
                    curves.Add(rhs);
                }

                return curves.ToArray();
            }
            
            return curves.Count > 0 ? curves.ToArray() : new IGCurve[] { this };
        }

        /// <summary>
        /// Compares the vector at index 1 of Evaluate(u, 1) just before knot lkx[pos] and at it.
        /// The left vector is taken 1e-9 of the left interval's length before the knot, so it comes
        /// from the left side. Directions count as different when the dot product of the unit
        /// vectors is further than TOL3 from 1. With speedChange, lengths 2 and 2.3 give a ratio of
        /// 1.15, above 1.1, which also counts; a zero length against a non-zero one gives an
        /// infinite ratio.
        /// </summary>
        private static bool IsDiscontinuityAt(int pos, GCurve cur, bool speedChange, double maximumRatio)
        {
            Interval intLeft = new Interval(cur.lkx[pos - cur.lkw], cur.lkx[pos]);
            Interval intRight = new Interval(cur.lkx[pos], cur.lkx[pos + cur.lkw]);

            Vector3D tangLeft = (Vector3D)cur.Evaluate(intLeft.High - intLeft.Length * 1e-9, 1)[1].Clone();
            double lenLeft = tangLeft.Length;
            tangLeft.Normalize();
            
            Vector3D tangRight = (Vector3D)cur.Evaluate(intRight.Low, 1)[1].Clone();
            double lenRight = tangRight.Length;
            tangRight.Normalize();
            
            if (Math.Abs(Vector3D.Dot(tangLeft, tangRight) - 1) > Utility.TOL3)
            {
                return true;
            }

            if (speedChange)
            {
                if (Math.Max(lenLeft, lenRight) / Math.Min(lenLeft, lenRight) > maximumRatio)
                    {
                        return true;
                    }
            }

            return false;
        }

        /// <summary>
        /// Cuts at knot index i, which must already have multiplicity lkw, without inserting knots.
        /// lhs takes control points 0 to i - lkw and rhs takes i - lkw onward, so that point is
        /// shared. For lkw 2, knots 0,0,0,1,1,2,2,2 and i 4, lhs gets knots 0,0,0,1,1,1 with three
        /// points, and rhs gets 1,1,1,2,2,2 with three points.
        /// </summary>
        private void SplitAtKnot(int i, out GCurve lhs, out GCurve rhs)
        {
            int j;

            lhs = new GCurve();
            rhs = new GCurve();

            lhs.Resize(i - this.lkw + 1, this.lkw);

            for (j = 0; j < lhs.ldk(); j++)
            {
                lhs.ControlPoints2[j] = (Point4D)this.ControlPoints2[j].Clone();
            }

            for (j = 0; j < lhs.ldk() + lhs.lkw; j++)
            {
                lhs.lkx[j] = this.lkx[j];
            }

            // The last knot of lhs repeats the one before it, which closes its end run.
            lhs.lkx[lhs.ldk() + lhs.lkw] = this.lkx[lhs.ldk() + lhs.lkw - 1];

            rhs.Resize(this.ldk() - (i - this.lkw), this.lkw);

            for (j = 0; j < rhs.ldk(); j++)
            {
                rhs.ControlPoints2[j] = (Point4D)this.ControlPoints2[j + (i - this.lkw)].Clone();
            }

            for (j = 1; j < rhs.ldk() + rhs.lkw + 1; j++)
            {
                rhs.lkx[j] = this.lkx[j + (i - this.lkw)];
            }

            // rhs.lkx[0] is filled separately because the copy loop starts at 1; it takes the
            // value at i - lkw + 1, which completes the start run.
            rhs.lkx[0] = this.lkx[i - this.lkw + 1];
        }

        /// <summary>
        /// For each end requested, InsertKnot is called with that end parameter and lkw, and then
        /// the part outside the parameter is cut away. The start is handled first, so the end step
        /// reads lkx and ldk() as the start step left them.
        /// </summary>
        internal void NormalizeEnds(bool start, bool end)
        {
            if (start)
            {
                InsertKnot(this.lkx[this.lkw], this.lkw);
                TrimToStart();
            }

            if (!end)
                return;

            InsertKnot(this.lkx[this.ldk()], this.lkw);
            TrimToEnd();
        }

        /// <summary>
        /// Computes the tessellation of the curve with default values.
        /// </summary>
        /// <param name="deviation">Maximum distance from the real curve.</param>
        /// <param name="vertices">Points obtained by the tessellation.</param>
        public void ComputeTessellation(double deviation, out Point3D[] vertices)
        {
            // The defaults are the given deviation, an angle of 30 degrees converted to radians,
            // and 0 and false for the remaining settings.
            ComputeTessellation(new ComputeTessellationParams(deviation, 30.0 * Math.PI / 180, 0, false), out vertices);
        }

        /// <summary>
        /// Computes the tessellation of the curve.
        /// </summary>
        /// <param name="data">Tessellation settings.</param>
        /// <param name="vertices">Points obtained by the tessellation.</param>
        public void ComputeTessellation(IRegenParams data, out Point3D[] vertices)
        {
            vertices = null;

            // A positive MaxLength takes priority and samples the curve by length. Otherwise,
            // curves with lkw above 1 go to TessellationBuilder unless all control points
            // coincide, in which case the result is a single point. With lkw of 1 or less, the
            // vertices are the control points, or the two end points when ldk() is 2 or less, as
            // PointTangent values that carry the direction to the next point.
            if (data.MaxLength > 0)
            {
                vertices = GetPointsByLength(data.MaxLength);
                return;
            }

            if (lkw > 1)
            {
                bool areSameControlPoint = true;

                for (var i = 0; i < ControlPoints2.Length - 1; i++)
                {
                    var maxVal = Math.Max(ControlPoints2[i].MaximumCoordinate, ControlPoints2[i + 1].MaximumCoordinate);
                    // The coincidence test is relative: the gap between neighbours is divided by
                    // the larger MaximumCoordinate of the two. The builder runs at the first pair
                    // that differs.
                    if (ControlPoints2[i].Euclid.DistanceTo(ControlPoints2[i + 1].Euclid) / maxVal > 1e-12)
                    {
                        areSameControlPoint = false;
                        TessellationBuilder t = new TessellationBuilder();
                        vertices = t.ikw(this, data.Deviation, data.Angle);
                        break;
                    }
                }

                if (areSameControlPoint)
                    vertices = new[] {ControlPoints2[0].Euclid};

                return;
            }

            if (ldk() > 2)
            {
                vertices = new Point3D[ControlPoints2.Length];

                for (var i = 0; i < ControlPoints2.Length - 1; i++)
                {
                    var ti = new Vector3D((Point3D)ControlPoints2[i], (Point3D)ControlPoints2[i + 1]);
                    ti.Normalize();
                    var pi = ControlPoints2[i].Euclid;
                    vertices[i] = new PointTangent(pi.X, pi.Y, pi.Z, ti.X, ti.Y, ti.Z);
                }

                // The last vertex has no next point, so it reuses the direction of the segment
                // before it.
                Vector3D tProl = ((PointTangent)vertices[ControlPoints2.Length - 2]).Tangent;
                Point3D p = ControlPoints2[ControlPoints2.Length - 1].Euclid;
                vertices[ControlPoints2.Length - 1] = new PointTangent(p.X, p.Y, p.Z, tProl.X, tProl.Y, tProl.Z);
            }
            else
            {
                // With two or fewer control points, the vertices are StartPoint and EndPoint, and
                // both carry the unit direction from start to end.
                var start = StartPoint;
                var end = EndPoint;
                var dSeg = new Vector3D(start, end);
                dSeg.Normalize();
                vertices = new Point3D[] { new PointTangent(start.X, start.Y, start.Z, dSeg.X, dSeg.Y, dSeg.Z), new PointTangent(end.X, end.Y, end.Z, dSeg.X, dSeg.Y, dSeg.Z) };
            }
        }




        /// <summary>
        /// Reverses the curve direction.
        /// </summary>
        public virtual void Reverse()
        {
            // The cloned copy keeps the old order while ControlPoints2 is overwritten back to
            // front. The knot array is then reversed by KnotVectorExtender.Reverse, startIp and
            // endIp are swapped, and cached segments are cleared.
            var tmpPws = new Point4D[ldk()];

            for (int i = 0; i < ldk(); i++)
            {
                tmpPws[i] = (Point4D)ControlPoints2[i].Clone();
            }

            int k = ldk() - 1;
            for (int i = 0; i < ldk(); i++)
            {
                ControlPoints2[k] = tmpPws[i];
                k--;
            }

            KnotVectorExtender.Reverse(this.lkx);

            InitialPoint tmpIp = startIp;
            startIp = endIp;
            endIp = tmpIp;

            ClearCachedSegments();
        }

        /// <summary>
        /// Transforms the curve with a given transformation.
        /// </summary>
        /// <param name="xform">Transformation to apply.</param>
        public override void TransformBy(Transformation xform)
        {
            // Each control point is transformed in place, and ResetComputedData is called after
            // all of them have changed.
            for (int i = 0; i < ldk(); i++)
            {
                ControlPoints2[i].TransformBy(xform);
            }

            ResetComputedData();
        }

        /// <summary>
        /// Verifies if curve is valid.
        /// </summary>
        /// <returns>True if validation succeeds; false otherwise.</returns>
        public override bool IsValid()
        {
            // Checks that both arrays exist and that KnotVectorExtender accepts lkx for lkw and
            // ldk(). It also checks that lkx.Length equals ldk() + lkw + 1, so 5 control points
            // with lkw 2 need 8 knots. Finally, every control point must be valid. It returns
            // false at the first failure.
            if (ControlPoints2 == null || this.lkx == null)
                return false;

            if (!KnotVectorExtender.IsValid(this.lkx, this.lkw, this.ldk()))
                return false;

            if (ldk() + this.lkw + 1 != this.lkx.Length)
                return false;

            foreach (var p in ControlPoints2)
            {
                if (!p.IsValid())
                {
                    return false;
                }
            }

            return true;
        }

        private bool IsStructurallyValid()
        {
            // Runs the same checks as IsValid, but with the knot check that leaves out ldk() and
            // without the per-point check.
            if (ControlPoints2 == null || this.lkx == null)
                return false;

            if (!KnotVectorExtender.IsValid(this.lkx, this.lkw))
                return false;

            if (ldk() + this.lkw + 1 != this.lkx.Length)
                return false;

            return true;
        }

        #endregion

        #region PUBLIC METHODS

        /// <summary>
        /// Gets the start point of the curve.
        /// </summary>
        public Point3D StartPoint
        {
            get
            {
                // Evaluated at Domain.Low each time it is read; the point is not stored.
                return Evaluate(Domain.Low);
            }
        }

        /// <summary>
        /// Gets the end point of the curve.
        /// </summary>
        public Point3D EndPoint
        {
            get
            {
                return Evaluate(Domain.High);
            }
        }

        /// <summary>
        /// Gets the NURBS form of this driving curve.
        /// </summary>
        public GCurve GetNurbsForm()
        {
            // Returns this instance, so changes made through the result change this curve; Merge
            // clones GCurve inputs instead of using this.
            return this;
        }

        /// <summary>
        /// Returns an array of arcs and lines which approximate the curve.
        /// </summary>
        /// <returns>An array of arcs and lines.</returns>
        public IGCurve[] ConvertToArcsAndLines()
        {
            // The default length tolerance is Utility.RelativeTolerance times ControlLength(). The
            // midpoint tolerance is 1e-4 of the control bounding-box diagonal, squared later by
            // the called overload. The end tangent tolerance is 0.01.
            var epsDs = Utility.RelativeTolerance * ControlLength();
            var lens = ControlBoundingBox().Diagonal * 1e-4;
            return this.ConvertToArcsAndLines(epsDs, lens, 0.01);
        }

        /// <summary>
        /// Returns an array of arcs and lines which approximate the curve.
        /// </summary>
        /// <param name="knots">Parameters at which the curve is split before the approximation.</param>
        /// <returns>An array of arcs and lines.</returns>
        internal IGCurve[] ConvertToArcsAndLinesAt(double[] knots)
        {
            // Splits the curve at the given knots and at the midpoint after each one, converts
            // every piece, and then rebuilds some trailing arcs so that their end falls exactly on
            // the piece's end point. knots must hold at least one value, since kts[0] is read.
            int i;
            var crvs = new List<IGCurve>();

            var eps = ControlLength();

            
            // Each knot is followed by the midpoint to the next knot; for the last knot, the
            // midpoint to Domain.Max is added when that end is more than 1e-12 away. For example,
            // knots 0 and 1 on a domain ending at 2 give 0, 0.5, 1, 1.5.
            var kts = new List<double>(2 * knots.Length);
            for (i = 0; i < knots.Length; i++)
            {
                kts.Add(knots[i]);
                var offset = Domain.Max - knots[i];
                if (i == knots.Length - 1 && Math.Abs(offset) > 1e-12)
                    kts.Add(knots[i] + offset/2.0);
                else if (i < knots.Length - 1)
                    kts.Add(knots[i] + (knots[i+1] - knots[i])/2.0);
            }

            var subCrvs = new List<IGCurve>();

            // If SplitCurveAtParams reports failure, the whole curve is converted as one piece.
            if (!Utility.SplitCurveAtParams(this, kts, subCrvs))
            {
                subCrvs.Add(this);
            }

            var diag = ControlBoundingBox().Diagonal;

            var epsDs = 1e-6 * eps;
            var epsLc = 1e-6 * diag;
            var epsAt = 0.01;
            var first = kts[0];
            // ci is 0 when the first split value is Domain.Min and 1 otherwise; pieces whose index
            // parity differs from ci get their trailing arc rebuilt.
            var ci = Math.Abs(first - Domain.Min) < 1e-12 ? 0 : 1;
            var iCrvs = new List<IGCurve>();
            for (i = 0; i < subCrvs.Count; i++)
            {
                var nurbs = subCrvs[i].GetNurbsForm();
                var first1 = epsDs;
                var lens = epsLc;
                var crvs1 = nurbs.ConvertToArcsAndLines(first1, lens, epsAt);
                if (i % 2 != ci
                    && crvs1[crvs1.Length - 1] is GArc)
                {
                    // The trailing arc is rebuilt from the piece's EndPoint through its mid point
                    // to its start point and then reversed, so it keeps its direction while its
                    // end lands on that EndPoint.
                    crvs1[crvs1.Length - 1] = new GArc(nurbs.EndPoint, ((GArc)crvs1[crvs1.Length - 1]).MidPoint, ((GArc)crvs1[crvs1.Length - 1]).StartPoint, false);
                    crvs1[crvs1.Length - 1].Reverse();
                }

                iCrvs.AddRange(crvs1);
            }

            // With more than one output curve, the very last arc gets the same rebuild against
            // this curve's EndPoint.
            if (iCrvs.Count > 1 && iCrvs[iCrvs.Count - 1] is GArc)
            {
                iCrvs[iCrvs.Count - 1] = new GArc(this.EndPoint, ((GArc)iCrvs[iCrvs.Count - 1]).MidPoint, ((GArc)iCrvs[iCrvs.Count - 1]).StartPoint, false);
                iCrvs[iCrvs.Count - 1].Reverse();
            }

            crvs.AddRange(iCrvs);

            return crvs.ToArray();
        }

        /// <summary>
        /// Returns an array of arcs and lines which approximate the curve.
        /// </summary>
        /// <param name="epsDs">Permitted difference between the length of the curve and the length of the approximating arc or line.</param>
        /// <param name="epsLc">Permitted distance between the mid point of the curve and the mid point of the approximating arc or line.</param>
        /// <param name="epsAt">Permitted deviation between the end tangent of the curve and the end tangent of the approximating arc.</param>
        /// <returns>An array of arcs and lines.</returns>
        public IGCurve[] ConvertToArcsAndLines(double epsDs, double epsLc, double epsAt)
        {
            // Decomposes the curve and converts each piece. epsLc is squared here because
            // FitArcOrLine compares it with squared distances. A single piece is converted
            // directly. Several pieces run under Parallel.For, each writing only its own slot of
            // arcsAndLines, so the output keeps the piece order.
            double tempDs = epsDs;
            double tempAt = epsAt;
            List<IGCurve> res = new List<IGCurve>();

            GCurve[] toCheck = Decompose();
            IGCurve[][] arcsAndLines = new IGCurve[toCheck.Length][];

            double tempLc = epsLc * epsLc;

            if (toCheck.Length == 1)
            {
                return toCheck[0].ConvertSegmentToArcsAndLines(tempDs, tempLc, tempAt);
            }

            System.Threading.Tasks.Parallel.For(0, toCheck.Length, i =>
            {
                arcsAndLines[i] = toCheck[i].ConvertSegmentToArcsAndLines(tempDs, tempLc, tempAt);
            });


            foreach (IGCurve[] item in arcsAndLines)
            {
                res.AddRange(item);
            }

            return res.ToArray();
        }

        private IGCurve[] ConvertSegmentToArcsAndLines(double epsDs, double epsLc, double epsAt)
        {
            // A piece whose lcy() is below the absolute value 0.001 becomes a line between its
            // first and last control points. Arcs and lines returned by TryGetArc and TryGetLine
            // are used as they are; otherwise FitArcOrLine decides. A rejected piece is split at
            // Domain.Mid and each half is converted recursively. If that split fails, both halves
            // are null and the piece contributes nothing.
            if (this.lcy() < 0.001)
            {
                return new IGCurve[] { new GLine(this.ControlPoints2[0].Euclid, this.ControlPoints2[this.ControlPoints2.Length - 1].Euclid) };
            }


            if (this.TryGetArc(out var arc))
            {
                return new IGCurve[] { arc };
            }

            else if (this.TryGetLine(out var line))
            {
                return new IGCurve[] { line };
            }
            else
            {
                var res = new List<IGCurve>();

                var r = this.FitArcOrLine(out var arcLin, epsDs, epsLc, epsAt);
                switch (r)
                {
                    case GCurve.FitOutcome.Linear:
                    case GCurve.FitOutcome.Arc:
                        res.Add(arcLin);
                        break;
                    case GCurve.FitOutcome.Reject:
                        this.SplitAt(Domain.Mid, out var c1, out var c2);

                        if (c1 != null)
                        {
                            res.AddRange(c1.GetNurbsForm().ConvertSegmentToArcsAndLines(epsDs, epsLc, epsAt));
                        }

                        if (c2 != null)
                        {
                            res.AddRange(c2.GetNurbsForm().ConvertSegmentToArcsAndLines(epsDs, epsLc, epsAt));
                        }

                        break;
                }

                return res.ToArray();
            }
        }

        /// <summary>
        /// Tries a line first, then an arc. A piece whose lcy() is below epsDs is accepted as its
        /// chord. With parallel end tangents, the chord is accepted only if lcy() exceeds the chord
        /// length by less than epsDs and the squared distance between the mid points is under
        /// epsLc. Otherwise a candidate centre is sought in the plane through start, mid point and
        /// end.
        /// </summary>
        private GCurve.FitOutcome FitArcOrLine(out IGCurve arcLin, double epsDs, double epsLc, double epsAt)
        {
            arcLin = null;

            double dl = this.lcy();

            var start = StartPoint;
            var end = EndPoint;
            var line = new GLine((Point3D)start.Clone(), (Point3D)end.Clone());

            if (dl < epsDs)
            {
                arcLin = line;
                return GCurve.FitOutcome.Linear;
            }

            var am = PointAt(Domain.Mid);
            var st = StartTangent;
            var et = EndTangent;
            if (Vector3D.AreParallel(st, et))
            {
                if (dl - Point3D.Distance(start, end) < epsDs
                    && Point3D.DistanceSquared(am, line.MidPoint) < epsLc)
                {
                    arcLin = line;
                    return GCurve.FitOutcome.Linear;
                }

                return GCurve.FitOutcome.Reject;
            }

            var stn = (Vector3D)st.Clone();
            var etn = (Vector3D)et.Clone();
            stn.Normalize();
            etn.Normalize();

            var plane = new Plane(start, am, end);
            // Crossing each unit tangent with the plane's AxisZ gives an in-plane direction
            // perpendicular to it; these lines are placed at start and end, and their intersection
            // is taken as the candidate centre.
            var estn = new GLine(Point3D.Origin, Vector3D.Cross(stn, plane.AxisZ).AsPoint);
            var eetn = new GLine(Point3D.Origin, Vector3D.Cross(etn, plane.AxisZ).AsPoint);

            estn.TransformBy(new Translation(start.AsVector));
            eetn.TransformBy(new Translation(end.AsVector));

            Segment3D segA = new Segment3D(estn.StartPoint, estn.EndPoint);
            Segment3D segB = new Segment3D(eetn.StartPoint, eetn.EndPoint);

            if (Segment3D.Intersection(segA, segB, true, out var center, out var _))
            {
                // A centre on an end point is skipped. The arc is accepted when its mid point is
                // within epsLc (squared), lcy() minus the arc length is below epsDs, and its end
                // tangent matches EndTangent within epsAt.
                if (center != start && center != end)
                {
                    var arc = new GArc(center, start, end);
                    if (Point3D.DistanceSquared(am, arc.MidPoint) < epsLc
                        && dl - arc.Length() < epsDs 
                        && Vector3D.AreCoincident(arc.EndTangent, et, epsAt))
                    {
                        arcLin = arc;
                        return GCurve.FitOutcome.Arc;
                    }
                }
            }
            return GCurve.FitOutcome.Reject;
        }

        /// <summary>
        /// Calculates the length of the curve.
        /// </summary>
        /// <returns>The length of the curve.</returns>
        public double Length()
        {
            // The length is the sum of lcy() over the pieces returned by Decompose.
            double result = 0;
            foreach (var crv in this.Decompose())
            {
                result += crv.lcy();
            }

            return result;
        }

        #endregion
    }
}
