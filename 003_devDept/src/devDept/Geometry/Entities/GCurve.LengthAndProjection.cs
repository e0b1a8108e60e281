/*
 * Measures arc length and projects points onto a NURBS curve, and turns arc lengths into curve
 * parameters and back. ArcLength integrates the first-derivative length over each non-empty knot
 * span with the adaptive Integrate routine. Projection uses RefineProjection, a Newton iteration
 * on the distance to the point, started from several seeds on the pieces cached in kyu;
 * IsConverged decides which results count. The length-to-parameter methods run a second Newton
 * iteration in RefineParamForLength, using SubCurve lengths and falling back to a curve
 * reparameterized by length. Setters that change degree, control points or knots call
 * ResetComputedData, and UpdateCachedFlags refreshes the closed and rational flags.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;

namespace devDept.Geometry.Entities
{
	public partial class GCurve : GNurbsBase, IGCurve, ICloneable
	{
		#region Length()
		#region distance
		/// <summary>
		/// Carries the curve into the integrand. ArcLength stores the current span index in
		/// Segment, but SpeedIntegrand reads only Owner.
		/// </summary>
		private struct IntegrationContext
		{
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
			public int Segment;
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
			public GCurve Owner;

			public IntegrationContext(GCurve c)
			{
				this.Owner = c;
				this.Segment = 0;
			}
		}
		/// <summary>
		/// Integrand signature for Integrate: a parameter value plus the context, returning the
		/// value to integrate.
		/// </summary>
		private delegate double IntegrandFunction(double p0, GCurve.IntegrationContext p1);
		/// <summary>
		/// The integrand for arc length: the curve's speed at parameter a.
		/// </summary>
		private static double SpeedIntegrand(double a, IntegrationContext b)
		{
			return b.Owner.SpeedAt(a);
		}
		#endregion

		/// <summary>
		/// Speed is the length of the first derivative. Evaluate(u, 1) returns the point at index 0
		/// and the first derivative at index 1.
		/// </summary>
		private double SpeedAt(double u)
		{
			return Evaluate(u, 1)[1].Length;
		}

		/// <summary>
		/// Sums the integral of speed over every knot span between index lkw (the degree) and the
		/// control-point count. For a clamped knot vector these spans make up the whole domain.
		/// </summary>
		internal double ArcLength()
		{
			const int n = 55;
			const double tol = 0.000001;

			// The 55-entry table is filled once by llj and reused on every later call. Integrate
			// reads its upper entries as fixed coefficients and overwrites its low entries with
			// samples.
			if(lky == null) // lazy costruction
			{
				lky = new double[n];
				llj(lky);
			}

			IntegrationContext distance = new IntegrationContext(this);
			double result = 0;

			for(int i = lkw; i < ControlPoints2.Length; i++)
			{
				// Repeated knots give zero-width spans. They add no length and are skipped.
				if(lkx[i] < lkx[i + 1])
				{
					distance.Segment = i;
					double absoluteError;
					// Only the integral is used; the error estimate from Integrate is thrown away.
					result += Integrate(SpeedIntegrand, distance, lkx[i], lkx[i + 1], tol, lky, out absoluteError);
				}
			}
			return result;
		}

		/// <summary>
		/// Integrates f over [a,b] by refining a symmetric set of samples. G holds samples at low
		/// indices and coefficients at high indices. The result is E scaled by (b-a). delta returns
		/// err2*|b-a| when both error tests passed, and a negative value otherwise, so its sign
		/// shows convergence.
		/// </summary>
		private double Integrate(GCurve.IntegrandFunction f, IntegrationContext c, double a, double b, double eps, double[] G, out double delta)
		{
			const double alpha = 10.0;
			int n = G.Length - 1;
			// h is the half-width. G[n] sets the offset of the first symmetric sample pair from
			// each end.
			double h = 0.5 * (b - a), H = 2.0 * G[n];
			double ci = h * G[n];
			G[0] = 0.5 * f(a, c);
			G[3] = 0.5 * f(b, c);
			G[2] = f(a + ci, c);
			G[4] = f(b - ci, c);
			G[1] = f(a + h, c);
			// U is half the sum of the absolute first samples. It scales both tolerances, so they
			// grow with the size of the integrand rather than staying absolute.
			double U = 0.5 * (Math.Abs(G[0]) + Math.Abs(G[1]) + Math.Abs(G[2]) + Math.Abs(G[3]) + Math.Abs(G[4]));
			// Folding symmetric pairs together lets every later coefficient multiply a pair sum
			// instead of two separate samples.
			G[0] += G[3];
			G[2] += G[4];
			double S1 = G[0] + G[1] + G[2];
			double E = G[0] * G[n - 1] + G[1] * G[n - 2] + G[2] * G[n - 3];
			// The error test on the change in E uses sqrt(eps), which is looser than the eps used
			// for the S1 test.
			double err1 = U * Math.Sqrt(eps);
			double err2 = U * eps;
			double B = 0.25;
			int m = 2;
			// With the 55-entry table, n is 54 and k starts at 49. After each pass m goes 2→4→8→16
			// and k goes 49→43→33→15. The loop ends when k falls to 15, which is not above 64, so
			// there are at most three passes and 5 + 2·(2+4+8) = 33 samples.
			int k = n - 5;
			double delta2;
			do
			{
				double Em = E, S1m = S1;
				ci = h * G[k + 1];
				double f2 = 0.0;
				E = G[0] * G[k];
				for(int i = 1; i <= m; i++)
				{
					ci += f2;
					f2 += H * (h - ci);
					double T = f(a + ci, c) + f(b - ci, c);
					S1 += T;
					E += G[i] * G[k - i] + T * G[k - i - m];
					// New pair sums go into G[m+1..2m], which is at most G[16]. The coefficient
					// reads stay at index 17 and above, so the table entries are never
					// overwritten.
					G[i + m] = T;
				}
				H = 2.0 * G[k + 1];
				// The change in E between passes, weighted by alpha and m, is the first error
				// estimate.
				delta = alpha * m * Math.Abs(E - Em);
				B *= 0.25;
				// B drops by a factor of four each pass. It scales the gap between the new sample
				// sum and twice the previous one, giving the second estimate.
				delta2 = B * Math.Abs(S1 - 2.0 * S1m);
				m *= 2;
				k = k - m - 2;
				if(delta <= err1 && delta2 <= err2) break;
			} while(k > 4 * m);
			E *= (b - a);
			// If the loop stopped because k ran out and not because both tests passed, delta is
			// made negative to flag failure.
			if(delta > err1 || delta2 > err2)
			{
				delta = delta * -Math.Abs(b - a);
			}
			else
			{
				delta = err2 * Math.Abs(b - a);
			}
			return E;
		}
		#endregion

		#region Projection
		/// <summary>
		/// Newton iteration on g(u) = C'(u)·(C(u)−P), whose derivative is C''·r + C'·C'. u is both
		/// the seed and the result. The loop ends when the step no longer changes u, or after nine
		/// updates. Returns false only if u becomes NaN, for example after dividing by a zero
		/// derivative. On success r is recomputed at the final u, and ss keeps the tangent from the
		/// last evaluation.
		/// </summary>
		internal bool RefineProjection(Point3D P, ref double u, bool isOpen, out Vector3D r, out Vector3D ss)
		{
			double low = Domain.Low;
			double high = Domain.High;
			int numIter = 0;
			while(true)
			{
				Vector3D[] derivatives = Evaluate(u, 2);
				Vector3D p = derivatives[0];
				ss = derivatives[1];
				Vector3D s = derivatives[2];
				r = new Vector3D(P, p.AsPoint);
				double n = ss * r;
				double d = s * r + ss * ss;
				double e = u - n / d;
				// On curves flagged IsBooleanCut, an overshoot wraps to the other end. On domain
				// [0,1], e = −0.1 becomes 0.9 and e = 1.2 becomes 0.2. Otherwise isOpen=false
				// clamps to the domain, and isOpen=true lets u leave it.
				if
                (IsBooleanCut)
				{
					if(e < low)
						e = high - (low - e);
					else if(e > high)
						e = low + (e - high);
				}
				else if(!isOpen)
				{
					if(e < low)
						e = low;
					else if(e > high)
						e = high;
				}
				if(u == e)
					break;

				u = e;
				if(numIter++ >= 8)
					break;
			}
			if(Double.IsNaN(u)) //daca nu gaseste iesirea optima returneaza false.
			{
				return false;
			}
			Point3D C = PointAt(u);
			r = new Vector3D(P, C);
			return true;
		}

		/// <summary>
		/// Accepts a projection when the point lies within c of the curve, or when r is
		/// perpendicular to the tangent within 1e-5 in cosine, meaning P lies on the curve's normal
		/// there.
		/// </summary>
		private bool IsConverged(double c, Vector3D r, Vector3D s)
		{
			if(r.Length < c)
				return true;
			r.Normalize();
			if(s.Normalize() && Math.Abs(s * r) < 0.00001)
				return true;
			return false;
		}
		/// <summary>
		/// Finds the nearest parameter over every piece between discontinuities, checking each
		/// piece's projection against its two endpoints. The final minimum is taken on this curve's
		/// own PointAt. If the curve splits into no pieces, t stays at Domain.Low.
		/// </summary>
		public void ClosestPointTo(Point3D point, out double t)
		{
			Interval dom = Domain;
			t = dom.Low;
			// The coincidence tolerance is relative to the control-box diagonal, with a floor of
			// 1e-12 so that tiny or degenerate curves still get a positive tolerance.
			double tol = ControlBoundingBox().Diagonal * Utility.RelativeTolerance;
			if(tol < 1e-12) tol = 1e-12;
			IGCurve[] subCurve = SplitAtDiscontinuities(false);
			List<double> parameters = new List<double>();
			foreach(GCurve currentSubCurve in subCurve)
			{
				// tryBeginning=false makes ProjectCore return false every time, but it leaves its
				// best parameter in t, which is all this caller uses.
				currentSubCurve.ProjectCore(point, tol, false, false, out t);
				double distance0 = Point3D.DistanceSquared(point, PointAt(t));
				double distance1 = Point3D.DistanceSquared(point, currentSubCurve.EndPoint);
				// When an endpoint is closer than the projection, whichever endpoint is closer
				// wins. Ties go to the start.
				if(distance1 < distance0)
				{
					if(Point3D.DistanceSquared(point, currentSubCurve.StartPoint) <= distance1)
						parameters.Add(currentSubCurve.Domain.Low);
					else
						parameters.Add(currentSubCurve.Domain.High);
				}
				else
				{
					if(Point3D.DistanceSquared(point, currentSubCurve.StartPoint) <= distance0)
						parameters.Add(currentSubCurve.Domain.Low);
					else
						parameters.Add(t);
				}
			}
			double min = double.MaxValue;
			double mint = t;
			foreach(double par in parameters)
			{
				double dist = Point3D.DistanceSquared(point, PointAt(par));
				if(dist < min)
				{
					min = dist;
					mint = par;
				}
			}
			t = mint;
		}
		public bool Project(Point3D point, out double t)
		{
			return ProjectWithDefaultTolerance(point, true, out t);
		}
		/// <summary>
		/// Projects with the same relative, 1e-12-floored tolerance as ClosestPointTo, and may
		/// search past the ends when targetMayBeOut is true.
		/// </summary>
		internal bool ProjectWithDefaultTolerance(Point3D P, bool targetMayBeOut, out double u)
		{
			double coincidenceTol = ControlBoundingBox().Diagonal * Utility.RelativeTolerance;
			if(coincidenceTol < 1e-12) coincidenceTol = 1e-12;
			return Project(P, coincidenceTol, targetMayBeOut, out u);
		}
		/// <summary>
		/// Warm start: refines from prevU first, and only if that does not meet IsConverged does it
		/// run the full multi-seed search.
		/// </summary>
		public bool Project(Point3D P, double coincTol, bool allowOutside, double prevU, out double u)
		{
			Vector3D r, ss;
			if(RefineProjection(P, ref prevU, allowOutside, out r, out ss) && IsConverged(coincTol, r, ss))
			{
				u = prevU;
				return true;
			}
			return Project(P, coincTol, allowOutside, out u);
		}
		#endregion
		/// <summary>
		/// Determine if the curve is closed or open
		/// </summary>
		internal override void UpdateCachedFlags()
		{
			// Clears the dirty flag first, so IsClosed switches to reading the cached
			// IsBooleanCut.
			geometricalAttributesDirty = false;
			if(IsLine)
			{
				this.IsBooleanCut = false;
			}
			else
			{
				// The closure tolerance is the control-box diagonal times the angular tolerance.
				// IsLine, checked above, reads IsRational, which is the IsDirty value from before
				// this update.
				double tolerance = ControlBoundingBox().Diagonal * Utility.AngularTolerance;
				this.IsBooleanCut = true;
				if(Point3D.Distance(ControlPoints2[0].Euclid, ControlPoints2[ControlPointCount() - 1].Euclid) > tolerance)
				{
					this.IsBooleanCut = false;
				}
				if(this.IsBooleanCut)
				{
					this.seam = new GPoint(ControlPoints2[0].Euclid);
				}
			}
			// Determine if the curve is rational or not
			IsDirty = false;
			// IsDirty, which IsRational returns, becomes true as soon as any weight differs from 1
			// by more than the angular tolerance.
			for(int i = 0; i < ControlPointCount(); i++)
			{
				if(Math.Abs(ControlPoints2[i].W - 1) > Utility.AngularTolerance)
				{
					IsDirty = true;
					break;
				}
			}
		}

		public virtual bool Project(Point3D P, double coincTol, bool allowOutside, out double u)
		{
			return ProjectCore(P, coincTol, allowOutside, true, out u);
		}
		#region advance
		/// <summary>
		/// Projects P onto the curve according to its CurveKind. It returns true only when
		/// tryBeginning is set and the best candidate passes IsConverged; with tryBeginning false
		/// the return value is always false, but u still holds the nearest parameter found. On a
		/// true-result failure u is reset to Domain.Low.
		/// </summary>
		internal bool ProjectCore(Point3D P, double coincTol, bool targetMayBeOut, bool tryBeginning, out double u)
		{
			// The kind is computed lazily and cached in lld.
			if(lld == CurveKind.Unknown) Classify();
			u = Domain.Low;
			Vector3D r = null;
			Vector3D ss = null;
			var coincTest = false;
			switch (lld)
			{
				// A line gets one clamped refinement from its midpoint. Only if that misses and
				// the target may lie outside is it retried without clamping.
				case CurveKind.Line:
					u = Domain.Low + Domain.Length / 2.0;
					if (RefineProjection(P, ref u, false, out r, out ss) && tryBeginning)
					{
						coincTest = IsConverged(coincTol, r, ss);
						if (!coincTest && targetMayBeOut)
						{
							u = Domain.Low + Domain.Length / 2.0;
							RefineProjection(P, ref u, true, out r, out ss);
							coincTest = IsConverged(coincTol, r, ss);
						}
					}
					break;
				case CurveKind.Regular:
				case CurveKind.Irregular:
					// Pieces from Decompose are cached in kyu and reused by later projections.
					if (this.kyu == null) this.kyu = Decompose();
					var minDist = double.MaxValue;
					var uFin = 0.0;
					var n = this.kyu.Length;
					for (int i = 0; i < n; i++)
					{
						int j = 0;

						const int noSearches = 5;
						do
						{
							GCurve part = this.kyu[i];
							// Five seeds per piece, at 0, ¼, ½, ¾ and 1 of the piece's domain. On
							// a piece [2,3] they are 2, 2.25, 2.5, 2.75 and 3.
							u = (part.Domain.Low + (j * part.Domain.Length / (noSearches - 1)));
							Vector3D r2, ss2;
							if (part.RefineProjection(P, ref u, false, out r2, out ss2))
							{
								double magnitude = r2.LengthSquared;
								if (magnitude < (minDist))
								{
									// With tryBeginning, only converged candidates may replace the
									// best one. Without it, the nearest candidate wins whether it
									// converged or not.
									if (!tryBeginning || IsConverged(coincTol, r2, ss2))
									{
										minDist = magnitude;
										uFin = u;
										r = r2;
										ss = ss2;
									}
								}
							}
							j++;
						} while (j < noSearches);
					}

					if (r != null)
					{
						u = uFin;
						if (tryBeginning)
							coincTest = IsConverged(coincTol, r, ss);
					}

					// Extrapolation is tried only on the first and last pieces, with clamping off.
					if (!coincTest && targetMayBeOut)
					{
						GCurve part = this.kyu[0];
						int searchCounter = 0;
						do
						{
							u = (part.Domain.Low + (searchCounter * part.Domain.Length / (5.0 - 1)));
							Vector3D r2, ss2;
							if (part.RefineProjection(P, ref u, true, out r2, out ss2))
							{
								var actualMinDist = r2.LengthSquared;
								// For the first piece, results past its high end are discarded, so
								// only overshoots before the curve's start count. The last piece
								// does the same for its low end.
								if ((u) > part.Domain.High)
									actualMinDist = double.MaxValue;
								if ((actualMinDist) < (minDist) && IsConverged(coincTol, r2, ss2))
								{
									minDist = actualMinDist;
									uFin = u;
									r = r2;
									ss = ss2;
								}
							}
							searchCounter++;
						} while (searchCounter < 5);
						GCurve part2 = this.kyu[n - 1];
						searchCounter = 0;
						do
						{
							u = (part2.Domain.Low + (searchCounter * part2.Domain.Length / (5.0 - 1)));
							Vector3D r2, ss2;
							if (part2.RefineProjection(P, ref u, true, out r2, out ss2))
							{
								var actualMinDist = r2.LengthSquared;
								if ((u) < part2.Domain.Low)
									actualMinDist = double.MaxValue;
								if ((actualMinDist) < (minDist) && IsConverged(coincTol, r2, ss2))
								{
									minDist = actualMinDist;
									uFin = u;
									r = r2;
									ss = ss2;
								}
							}

							searchCounter++;
						} while (searchCounter < 5);
					}

					if (r != null)
					{
						u = uFin;
						if (tryBeginning)
							coincTest = IsConverged(coincTol, r, ss);
					}

					break;
			}

			// On failure with tryBeginning set, u is reset to Domain.Low rather than left at a
			// partial result.
			if (!coincTest && tryBeginning)
				u = Domain.Low;

			return coincTest;
		}
		#endregion

		/// <summary>
		/// Flattens a copy onto the plane by moving each control point to its orthogonal
		/// projection. The knots and weights stay the same.
		/// </summary>
		public GCurve ProjectOn(Plane plane)
		{
			var mirCurve = (GCurve) Clone();
			// change the vertex coordinates to their projection of onto 'plane'
			for (int i = 0; i < this.ControlPointCount(); i++)
			{
				Point4D cpt = this.ControlPoints2[i];

				double s, t;
				plane.Project(cpt.Euclid, out s, out t);
				var point = plane.PointAt(s, t);
				var w = cpt.W;
				// The projected coordinates are multiplied by the original weight, the same
				// weighted layout Drop builds.
				mirCurve.ControlPoints2[i] = new Point4D(point.X * w, point.Y * w, point.Z * w, w);
			}

			return mirCurve;
		}

		/// <summary>
		/// Like ProjectCore with tryBeginning set, but every piece is searched before deciding.
		/// Only converged candidates are kept, and failure resets u to Domain.Low.
		/// </summary>
		internal bool ProjectWithFallback(Point3D P, bool allowOutside, out double u)
		{
			double coincidenceTol = ControlBoundingBox().Diagonal * Utility.RelativeTolerance;
			if (coincidenceTol < 1e-12) coincidenceTol = 1e-12;
			if (lld == CurveKind.Unknown) Classify();

			Vector3D r1 = null;
			Vector3D ss1 = null;
			bool coincTest = false;
			u = Domain.Low;
			double minDist = double.MaxValue;
			switch (lld)
			{
				case CurveKind.Line:
					coincTest = Project(P, coincidenceTol, allowOutside, out u);
					break;
				case CurveKind.Regular:
				case CurveKind.Irregular:
					if (this.kyu == null) this.kyu = Decompose();
					minDist = double.MaxValue;
					double uFin = 0.0;
					var numCurves = this.kyu.Length;
					for (int i = 0; i < numCurves; i++)
					{
						GCurve curve = this.kyu[i];
						// Unclamped refinement applies only to the end pieces. It starts from the
						// parameter the clamped pass just produced, because u is passed by ref.
						var checkBorders = (i == 0 || i == numCurves - 1);
						for (int j = 0; j < 5; j++)
						{
							u = (curve.Domain.Low + (j * curve.Domain.Length / 4.0));
							var dist = double.MaxValue;
							Vector3D r, ss;
							if (curve.RefineProjection(P, ref u, false, out r, out ss))
							{
								dist = r.LengthSquared;
								if (dist < (minDist) && IsConverged(coincidenceTol, r, ss))
								{
									minDist = dist;
									uFin = u;
									r1 = r;
									ss1 = ss;
								}

								if (allowOutside && checkBorders)
								if (curve.RefineProjection(P, ref u, true, out r, out ss))
								{
									dist = r.LengthSquared;
									if (dist < (minDist) && IsConverged(coincidenceTol, r, ss))
									{
										minDist = dist;
										uFin = u;
										r1 = r;
										ss1 = ss;
									}
								}
							}
						}
					}

					if (r1 != null)
					{
						u = uFin;
						coincTest = IsConverged(coincidenceTol, r1, ss1);
					}

					break;
			}

			if (!coincTest)
				u = Domain.Low;

			return coincTest;
		}

		#region Stack of points
		/// <summary>
		/// Samples np evenly spaced points per non-empty knot span, each span including its start
		/// but not its end, then adds the domain end. With knots [0,0,1,2,2] and np=2 it pushes u =
		/// 0, 0.5, 1, 1.5, 2. Being a stack, popping returns them from the highest u down.
		/// </summary>
		private Stack<PointU> SamplePoints(int np)
		{
			int i;
			int j;
			double ua;
			double ub;
			Point3D p;
			Stack<PointU> s;
			double uk;
			int numberOfKnots = this.lkx.Length;
			s = new Stack<PointU>();
			for(i = 0; i < numberOfKnots - 1; i++)
			{
				ua = this.lkx[i];
				ub = this.lkx[i + 1];
				if(ua != ub)
				{
					for(j = 0; j < np; j++)
					{
						uk = ua + j * (ub - ua) / np;
						p = this.Evaluate(uk);
						s.Push(new PointU(p.X, p.Y, p.Z, uk));
					}
				}
			}
			p = this.Evaluate(this.Domain.High);
			s.Push(new PointU(p.X, p.Y, p.Z, this.Domain.High));
			return s;

		}

		#endregion

		/// <summary>
		/// Lines are handled specially. Other curves are Regular when the degree is not 1 and the
		/// speed varies by no more than a factor of 2; everything else is Irregular.
		/// </summary>
		private void Classify()
		{
			if(IsLine)
			{
				lld = CurveKind.Line;
				return;
			}
			if(lkw != 1 && !IsNonUniform())
			{
				lld = CurveKind.Regular;
				return;
			}
			lld = CurveKind.Irregular;
		}

		/// <summary>
		/// Two speed samples per span plus the end. A max/min ratio above 2 counts as non-uniform;
		/// speeds 1 and 3 give 3. A zero minimum with a positive maximum gives infinity and counts.
		/// If every speed is zero the ratio is NaN, which compares false.
		/// </summary>
		private bool IsNonUniform()
		{
			double b;
			const int c = 2;
			SpeedRatio(c, out b);
			return b > 2;
		}

		/// <summary>
		/// s is the ratio of the largest to the smallest speed over the same sample points
		/// SamplePoints uses.
		/// </summary>
		private void SpeedRatio(int np, out double s)
		{
			int i;
			int j;
			double ua;
			double ub;
			double lmin = double.MaxValue;
			double lmax = double.MinValue;
			int numberOfKnots = this.lkx.Length;
			for(i = 0; i < numberOfKnots - 1; i++)
			{
				ua = this.lkx[i];
				ub = this.lkx[i + 1];
				if(ua != ub)
				{
					for(j = 0; j < np; j++)
					{
						double uk = ua + j * (ub - ua) / np;
						UpdateSpeedRange(uk, ref lmin, ref lmax);
					}
				}
			}
			UpdateSpeedRange(this.Domain.High, ref lmin, ref lmax);
			s = lmax / lmin;
		}

		/// <summary>
		/// Widens the running [b,c] speed range to include the speed at parameter a.
		/// </summary>
		private void UpdateSpeedRange(double a, ref double b, ref double c)
		{
			double l = Evaluate(a, 1)[1].Length;
			if(l < b)
			{
				b = l;
			}
			if(l > c)
			{
				c = l;
			}
		}
		/// <summary>
		/// Maps the curve into the plane's (u,v) coordinates as a 2D NURBS with z = 0. It keeps the
		/// degree and weights, and takes temp's knot array by reference.
		/// </summary>
		public static GCurve Drop(Plane pln, IGCurve curve)
		{
			GCurve temp = curve.GetNurbsForm();
			var crv2D = new GCurve
			{
				lkw = temp.lkw,
				lkx = temp.lkx,
				ControlPoints2 = new Point4D[temp.ControlPoints2.Length]
			};

			for(int ii = 0; ii < temp.ControlPoints2.Length; ii++)
			{
				// project control points on XY plane
				Point4D pw = temp.ControlPoints2[ii];
				Point3D p = pw.Euclid;
				double u, v;
				pln.Project(p, out u, out v);
				crv2D.ControlPoints2[ii] = new Point4D(u * pw.W, v * pw.W, 0.0, pw.W);
			}
			// Recomputes the closed and rational flags for the new control points before the curve
			// is returned.
			crv2D.UpdateCachedFlags();
			return crv2D;
		}

		#region ICurve implementation

		/// <summary>
		/// A new Interval is built from the knot array on every access. Cache it in a local when it
		/// is used repeatedly.
		/// </summary>
		public Interval Domain
		{
			get
			{
				return new Interval(lkx.Left(), lkx.Right());
			}
		}

		#region Points
		internal int ControlPointCount()
		{
			return this.ControlPoints2.Length;
		}
		internal int LastControlIndex()
		{
			return this.ControlPoints2.Length - 1;
		} 
		#endregion

		/// <summary>
		/// Order is always the stored degree lkw plus one.
		/// </summary>
		public int Order
		{
			get
			{
				return this.lkw + 1;
			}
		}

		/// <summary>
		/// Setting the degree, control points or knots calls ResetComputedData right after the
		/// assignment.
		/// </summary>
		public int Degree
		{
			get
			{
				return this.lkw;
			}
			set
			{
				this.lkw = value;
				ResetComputedData();
			}
		}

		/// <summary>
		/// Until UpdateCachedFlags has run, this compares the first and last control points
		/// directly. After that it returns the cached tolerance-based flag.
		/// </summary>
		public bool IsClosed
		{
			get
			{
				if(this.geometricalAttributesDirty)
					return this.ControlPoints2.First() == this.ControlPoints2.Last();
				else
					return this.IsBooleanCut;
			}
		}

		public bool IsRational
		{
			get
			{
				return this.IsDirty;
			}
		}

		public Point4D[] ControlPoints
		{
			get
			{
				return this.ControlPoints2;
			}
			set
			{
				this.ControlPoints2 = value;
				ResetComputedData();
			}
		}

		public double[] KnotVector
		{
			get
			{
				return this.lkx;
			}
			set
			{
				this.lkx = value;
				ResetComputedData();
			}
		}

		/// <summary>
		/// True only for exactly two non-rational control points at distinct locations.
		/// </summary>
		public bool IsLine
		{
			get
			{
				if(this.ControlPoints2.Length == 2 && !IsRational && this.ControlPoints2[0].Euclid != this.ControlPoints2[1].Euclid)
				{
					return true;
				}
				return false;
			}
		}

		/// <summary>
		/// True when every control point sits on the first one, including a curve with a single
		/// control point.
		/// </summary>
		public bool IsPoint
		{
			get
			{
				Point3D startPoint = this.ControlPoints2[0].Euclid;
				for(int i = 1; i < this.ControlPoints2.Length; i++)
				{
					if(this.ControlPoints2[i].Euclid != startPoint)
					{
						return false;
					}
				}
				return true;
			}
		}

		public Vector3D StartTangent
		{
			get
			{
				Interval domain = this.Domain;
				Point3D point3D;
				Vector3D tan;
				this.EvaluateTangent(domain.Low, out point3D, out tan);
				return tan;
			}
		}

		public Vector3D EndTangent
		{
			get
			{
				Interval domain = this.Domain;
				Point3D point3D;
				Vector3D tan;
				this.EvaluateTangent(domain.High, out point3D, out tan);
				return tan;
			}
		}

		/// <summary>
		/// Trims at the parameter nearest to limit.
		/// </summary>
		public bool TrimBy(Point3D limit, bool flipSide)
		{
			double u;
			ClosestPointTo(limit, out u);

			return TrimAt(u, flipSide);
		}

		/// <summary>
		/// Replaces this curve's degree, knots and control points with the right piece if flipSide
		/// is set, or the left piece otherwise, then refreshes the cached data. If SplitAt fails
		/// the curve is left unchanged.
		/// </summary>
		public bool TrimAt(double u, bool flipSide)
		{
			IGCurve left, right;
			if(SplitAt(u, out left, out right))
			{
				if(flipSide)
				{
					this.ControlPoints2 = ((GCurve)right).ControlPoints2;
					this.lkx = ((GCurve)right).lkx;
					this.lkw = ((GCurve)right).lkw;
					ResetComputedData();
					UpdateCachedFlags();
					return true;
				}
				this.ControlPoints2 = ((GCurve)left).ControlPoints2;
				this.lkx = ((GCurve)left).lkx;
				this.lkw = ((GCurve)left).lkw;
				ResetComputedData();
				UpdateCachedFlags();
				return true;
			}
			return false;
		}

		public bool GetParamFromLength(double length, out double t)
		{
			var l = Length();

			return GetParamFromLength(length, l, out t);
		}

		/// <summary>
		/// Endpoint lengths are matched with a tolerance relative to curveLength. Lengths out of
		/// range fail with t = Low. Newton is then seeded at ½, ¼, ¾, ⅛ and ⅞ of the domain, then
		/// at Low + length. As a last resort, the point at that length on a length-parameterized
		/// copy is projected back onto this curve.
		/// </summary>
		public bool GetParamFromLength(double length, double curveLength, out double t)
		{
			Interval dom = Domain;
			if(Utility.AreEqual(length, 0.0, curveLength))
			{
				t = dom.Low;
				return true;
			}
			if(Utility.AreEqual(length, curveLength, curveLength))
			{
				t = dom.High;
				return true;
			}
			if(length < 0.0 || length > curveLength)
			{
				t = dom.Low;
				return false;
			}
			t = Domain.Low + Domain.Length / 2.0;
			if(RefineParamForLength(length, curveLength, ref t))
				return true;
			t = Domain.Low + Domain.Length / 4.0;
			if(RefineParamForLength(length, curveLength, ref t))
				return true;
			t = Domain.Low + Domain.Length * 3.0 / 4.0;
			if(RefineParamForLength(length, curveLength, ref t))
				return true;
			t = Domain.Low + Domain.Length / 8.0;
			if(RefineParamForLength(length, curveLength, ref t))
				return true;
			t = Domain.Low + Domain.Length * 7.0 / 8.0;
			if(RefineParamForLength(length, curveLength, ref t))
				return true;
			double proportionalGuess = Domain.Low + length; // we usually have knotsVector [0, ..., 1]
			if(proportionalGuess < Domain.High)
			{
				if(RefineParamForLength(length, curveLength, ref proportionalGuess))
				{
					t = proportionalGuess;
					return true;
				}
			}

			var normCrv = this.NormalizedByLength();
			double newT;
			if(normCrv.FindParamForLength(length, out newT))
			{
				Point3D newP = normCrv.PointAt(newT);
				ClosestPointTo(newP, out t);
				return true;
			}

			return false;
		}

		/// <summary>
		/// Same cascade for many lengths, with the total length computed once. Each entry is first
		/// seeded from the previous result, which helps when lengths increase. Out-of-range entries
		/// get low without clearing isDone, so false means some search failed entirely.
		/// </summary>
		public bool GetParamsFromLength(double[] lengths, out double[] ts)
		{
			ts = new double[lengths.Length];
			bool isDone = true;
			double l = Length();
			Interval d = Domain;
			double low = d.Low, high = d.High, length = d.Length;
			for(int i = 0; i < lengths.Length; i++)
			{
				double targetLength = lengths[i];
				if(Utility.AreEqual(targetLength, 0.0, l))
				{
					ts[i] = low;
					continue;
				}
				if(Utility.AreEqual(targetLength, l, l))
				{
					ts[i] = high;
					continue;
				}
				if(targetLength < 0.0 || targetLength > l)
				{
					ts[i] = low;
					continue;
				}
				if(i != 0)
				{
					ts[i] = ts[i - 1];
					if(RefineParamForLength(targetLength, l, ref ts[i]))
						continue;
				}
				ts[i] = low + length / 2.0;
				if(RefineParamForLength(targetLength, l, ref ts[i]))
					continue;
				ts[i] = low + length / 4.0;
				if(RefineParamForLength(targetLength, l, ref ts[i]))
					continue;
				ts[i] = low + length * 3.0 / 4.0;
				if(RefineParamForLength(targetLength, l, ref ts[i]))
					continue;
				var proportionalGuess = low + targetLength;
				if(proportionalGuess < high)
					if(RefineParamForLength(targetLength, l, ref proportionalGuess))
					{
						ts[i] = proportionalGuess;
						continue;
					}
				var normCrv = this.NormalizedByLength();
				double newT;
				if(normCrv.FindParamForLength(targetLength, out newT))
				{
					Point3D newP = normCrv.PointAt(newT);
					ClosestPointTo(newP, out ts[i]);
					continue;
				}
				isDone = false;
			}
			return isDone;
		}

		/// <summary>
		/// Returns 0 near the start and the full length near the end. Parameters outside the domain
		/// return false. Otherwise the result is the length of the left piece from SplitAt.
		/// </summary>
		public bool GetLengthFromParam(double t, out double length)
		{
			var normT = t;
			var dom = Domain;
			if(Utility.AreEqual(normT, dom.Low, dom.Length))
			{
				length = 0;
				return true;
			}
			normT = t;
			dom = Domain;
			if(Utility.AreEqual(normT, dom.High, dom.Length))
			{
				length = Length();
				return true;
			}
			var normalT = t;
			dom = Domain;
			if(normalT < dom.Low || normalT > dom.High)
			{
				length = 0;
				return false;
			}
			IGCurve left;
			IGCurve right;
			if(SplitAt((double)t, out left, out right))
			{
				length = left.Length();
				return true;
			}
			else
			{
				length = 0.0;
				return false;
			}
		}

		#region GetParamFromLength
		/// <summary>
		/// Newton iteration on s(u) − target, where s(u) is the length of SubCurve(low, u) and
		/// ds/du is the speed. It wraps or clamps like RefineProjection and runs for at most eleven
		/// updates. A final check with the much looser scale l·1000 decides the return value, so
		/// the loop's own test is not the last word.
		/// </summary>
		private bool RefineParamForLength(double targetLength, double l, ref double u)
		{
			double low, high;
			Interval d = Domain;
			low = d.Low;
			high = d.High;
			int j = 0;
			double currentLength;
			double deltaLength;
			Vector3D tan;
			IGCurve subCurve;
			double tNext;
			do
			{
				tan = Evaluate(u, 1)[1];
				currentLength = 0;
				// At the domain start the length is taken as zero and no subcurve is built.
				if(!Utility.AreEqual(low, u, Domain.Length))
				{
					if(SubCurve(low, u, out subCurve))
					{
						if(subCurve != null)
						{
							currentLength = subCurve.Length();
						}
					}
					else
						return false;
				}
				deltaLength = currentLength - targetLength;
				if(Utility.AreEqual(0, deltaLength, 1.0)) // success
					return true;
				double speed = tan.Length;
				// Newton step: a length error of 0.5 at speed 2 moves u back by 0.25.
				tNext = u - deltaLength / speed;
				if(this.IsBooleanCut)
				{
					if(tNext < low)
						tNext = high - (low - tNext);
					else if(tNext > high)
						tNext = low + (tNext - high);
				}
				else
				{
					if(tNext < low)
						tNext = low;
					else if(tNext > high)
						tNext = high;
				}
				if(u == tNext)
					break;
				u = tNext;
				int previous = j;
				j = previous + 1;
				if(previous >= 10)
					break;
			} while(true);
			// A NaN parameter is replaced by 0 before the final check.
			if(double.IsNaN(u))
			{
				u = 0;
			}
			IGCurve blue;
			if(SubCurve(low, u, out blue) && Utility.AreEqual(blue.Length() - targetLength, 0, l * 1000))
				return true;
			return false;
		}
		#endregion

		#region Normalized curve
		/// <summary>
		/// Shifts each Bézier piece to start at zero and scales its knots so its domain length
		/// equals its arc length. A piece [2,3] of length 5 becomes [0,5]. Merging the pieces gives
		/// a curve whose parameter roughly tracks arc length.
		/// </summary>
		private GCurve NormalizedByLength()
		{
			var parts = this.Decompose();
			for(var i = 0; i < parts.Length; ++i)
			{
				var part = parts[i];

				// normalize part: translate it to start at zero
				// and scale its knot vector so that the domain matches the part length
				var l = part.Length();
				part.KnotVector.Offset(-part.Domain.Low);
				part.KnotVector.Scale(l / part.Domain.High);
			}

			var curve = Merge(parts);
			return curve;
		}
		#endregion

		/// <summary>
		/// Meant for the length-normalized curve, where low + targetLength is the natural first
		/// guess. The midpoint and quarter points follow.
		/// </summary>
		internal bool FindParamForLength(double targetLength, out double u)
		{
			double l = Length();
			double low, high, length;
			Interval d = Domain;
			low = d.Low;
			high = d.High;
			length = d.Length;
			
			u = low + targetLength;
			if(u < high)
				if(RefineParamForLength(targetLength, l, ref u))
					return true;
			
			u = low + length / 2.0;
			if(RefineParamForLength(targetLength, l, ref u))
				return true;
			
			u = low + length / 4.0;
			if(RefineParamForLength(targetLength, l, ref u))
				return true;
			
			u = low + length * 3.0 / 4.0;
			if(RefineParamForLength(targetLength, l, ref u))
				return true;
			
			return false;
		}
		#endregion

		#region Geometric Tools
		/// <summary>
		/// Intersects the curve with a plane patch sized to the control box, using ten times tol,
		/// and trims at the parameter of the first intersection returned.
		/// </summary>
		public bool TrimBy(Plane pln, double tol, bool flipSide)
		{
			Point3D[] pts;
			Point3D min, max;
			ControlBoundingBox(out min, out max);
			GSurface planeSurface = GSurface.luw(pln, min, max);

			double tolerance = tol * 10.0;
			var interPoints = new IntersectionTracer();
			pts = interPoints.FindIntersections(
				this,
				planeSurface,
				pln,
				tolerance,
				new Size3D(min, max).Diagonal);

			if(pts.Length != 0)
			{
				// The tracer's results are InterPoint instances, which carry the curve parameter
				// u.
				InterPoint enterPoint = (InterPoint)pts[0];
				TrimAt((double)enterPoint.u, flipSide);
				return true;
			}
			else
				return false;
		}

		/// <summary>
		/// Same plane intersection as TrimBy, with the points returned instead.
		/// </summary>
		public Point3D[] IntersectWith(Plane pln, double tol)
		{
			Point3D min, max;
			ControlBoundingBox(out min, out max);
			GSurface planeSurface = GSurface.luw(pln, min, max);
			var tolerance = tol * 10;
			var interPoints = new IntersectionTracer();
			return interPoints.FindIntersections(
				this,
				planeSurface,
				pln,
				tolerance,
				new Size3D(min, max).Diagonal);
		}
		#endregion

		#region Slice

		/// <summary>
		/// Splits at the parameter nearest pt. Both outputs are null when SplitAt fails.
		/// </summary>
		public bool SplitBy(Point3D pt, out IGCurve lower, out IGCurve upper)
		{
			double u;
			ClosestPointTo(pt, out u);
			if(SplitAt(u, out lower, out upper))
				return true;
			lower = null;
			upper = null;
			return false;
		}

		public bool SplitBy(IList<Point3D> points, out IGCurve[] segments)
		{
			return Utility.SplitCurvesAtPoints(this, points, out segments);
		}

		#endregion

		#region Messy methods
		/// <summary>
		/// Holds split results as jagged segment arrays and GCurve pieces, together with a lower
		/// bound, an upper bound and a step.
		/// </summary>
		private sealed class SplitCache
		{
			public IGCurve[][] Segments;
			public GCurve[] Pieces;
			public double LowerBound;
			public double UpperBound;
			public double Step;
		}

		#endregion
	}
}
