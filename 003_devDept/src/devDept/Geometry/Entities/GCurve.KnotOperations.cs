/*
 * Edits a NURBS curve's knot vector and homogeneous control points in place, and builds
 * interpolating curves. Knot refinement inserts many knots in one pass. Degree elevation splits
 * the curve into Bézier segments, raises each one's degree, then removes the extra copies of each
 * breakpoint. Decomposition returns the Bézier segments themselves, and knot removal drops knots
 * while the deviation stays within a tolerance. Interpolation fills a banded matrix of basis
 * values and solves it for the control points. Blends act on Point4D values, so weights are
 * interpolated together with coordinates.
 */
using System;
using System.Collections.Generic;
using devDept.Eyeshot;

namespace devDept.Geometry.Entities
{
	public partial class GCurve : GNurbsBase, IGCurve, ICloneable
	{
		#region RefineKnotVector

		/// <summary>
		/// Inserts in the knot vector a set of knots.
		/// </summary>
		/// <param name="X">Knots to insert (ordered list without duplicates)</param>
		/// <remarks>The curve's multiplicities of the inserted new knots will be 1.</remarks>
		public void RefineKnotVector(double[] X)
		{
			int a, ind;
			GCurve newCurve;
			Point4D[] newControlPoints;
			int b, i, j, c, k;
			double[] knotVector;
			// m is the last control point index and n the last knot index; with 4 control points
			// and degree 2, m=3 and n=6.
			int m = LastControlPointIndex();
			int n = m + Degree + 1;

			// c is the last index of X, so c+1 knots are inserted.
			c = X.Length - 1;

			// The clone keeps the original knots and points readable as the source while this
			// curve's arrays are resized and refilled below.
			newCurve = (GCurve) Clone();
			Resize(c + 1 + m + 1, Degree);

			// a is the span holding the first new knot, and b is one past the span of the last.
			// Control points up to a-Degree and from b-1 onward are unaffected; only the tail is
			// shifted by c+1.
			a = KnotVectorExtender.FindSpan(newCurve.knots, m, Degree, X[0]);
			b = KnotVectorExtender.FindSpan(newCurve.knots, m, Degree, X[c]);
			b++;

			newControlPoints = ControlPoints2;
			knotVector = knots;

			// Load the new control points

			for (i = 0; i <= (a - Degree); i++)
				newControlPoints[i] = (Point4D) newCurve.ControlPoints2[i].Clone();

			for (i = b - 1; i <= m; i++)
				newControlPoints[i + c + 1] = (Point4D) newCurve.ControlPoints2[i].Clone();

			// Load the new knot vector

			for (i = 0; i <= a; i++)
				knotVector[i] = newCurve.knots[i];

			for (i = b + Degree; i <= n; i++)
				knotVector[i + c + 1] = newCurve.knots[i];

			// The merge runs from the back: i walks the old knots down from b+Degree-1, and k
			// walks the new positions, taking X from largest to smallest.
			i = b + Degree - 1;
			k = b + Degree + c;

			for (j = c; j >= 0; j--)
			{
				// Old knots not smaller than X[j] are copied across with their control points
				// until span a is reached.
				while (X[j] <= newCurve.knots[i] && i > a)
				{
					newControlPoints[k - Degree - 1] = newCurve.ControlPoints2[i - Degree - 1];
					knotVector[k] = newCurve.knots[i];

					k--;
					i--;
				}

				// The new point starts as a copy of its right neighbour; the loop below then
				// blends the Degree points that the insertion affects.
				newControlPoints[k - Degree - 1] = newControlPoints[k - Degree];

				for (ind = 1; ind <= Degree; ind++)
				{
					int ll = k - Degree + ind;
					double alphaDiff = knotVector[k + ind] - X[j];

					// A zero numerator means alpha is zero, so the point is copied instead of
					// divided.
					if (Math.Abs(alphaDiff) == 0.0)
					{
						newControlPoints[ll - 1] = (Point4D) newControlPoints[ll].Clone();
					}
					else
					{
						// alpha=(U[k+ind]-x)/(U[k+ind]-oldU[i-Degree+ind]); for knots 1 and 0 with
						// x=0.25, alpha=0.75, giving 0.75·P[ll-1]+0.25·P[ll].
						alphaDiff /= knotVector[k + ind] - newCurve.knots[i - Degree + ind];
						newControlPoints[ll - 1] = alphaDiff * newControlPoints[ll - 1] + (1.0 - alphaDiff) * newControlPoints[ll];
					}
				}

				knotVector[k] = X[j];
				k -= 1;
			}
		}

		#endregion RefineKnotVector

		#region DegreeElevate

		/// <summary>Degree elevates the B-spline curve to a new degree</summary>
		/// <param name="t">By how much the degree is to be elevated. If <paramref name="t"/> is negative or zero, there is no effect.</param>
		public void DegreeElevate(int t)
		{
			if (t <= 0)
				return; // no effect.

			int i, j, kind, r, a, b, nb, mult, mpi;
			Point4D[] nextBezControlPoints;
			double[] knotVector;
			int oldr, lbz, rbz, first, last, tr, kj;
			double inv, cb, ub, numer, den, bet, alf, gam;

			// m is the last knot index of the current curve.
			int m = LastControlPointIndex() + Degree + 1;

			int ph = Degree + t;
			int ph2 = ph / 2;
			// bezalfs[i,j]=C(Degree,j)·C(t,i-j)/C(ph,i) elevates one Bézier segment. For Degree 2
			// and t=1 (ph=3), bezalfs[1,0]=1/3 and bezalfs[1,1]=2/3.
			double[,] bezalfs = new double[Degree + t + 1, Degree + 1];
			Point4D[] bpts = new Point4D[Degree + 1];
			Point4D[] ebpts = new Point4D[Degree + t + 1];
			Point4D[] Bi = new Point4D[Degree - 1];
			double[] alfs = new double[Degree - 1];
			bezalfs[ph, Degree] = 1;
			bezalfs[0, 0] = 1;

			for (i = 1; i <= ph2; i++)
			{
				inv = 1.0 / Binomial(ph, i);
				mult = Math.Min(Degree, i);
				for (j = Math.Max(0, i - t); j <= mult; j++)
					bezalfs[i, j] = inv * Binomial(Degree, j) * Binomial(t, i - j);
			}

			// The second half of the rows comes from the symmetry
			// bezalfs[i,j]=bezalfs[ph-i,Degree-j].
			for (i = ph2 + 1; i < ph; i++)
			{
				mult = Math.Min(Degree, i);

				for (j = Math.Max(0, i - t); j <= mult; j++)
					bezalfs[i, j] = bezalfs[ph - i, Degree - j];
			}

			GCurve newCurve = new GCurve();
			// The buffer holds ControlPointsCount()·(t+1) points and is trimmed to mh-ph at the
			// end.
			newCurve.Resize(ControlPointsCount() + ControlPointsCount() * t, ph);

			// mh is the last knot index of the result and kind the next knot write slot. r is the
			// insertion count at the current breakpoint. a and b bracket the segment, nb is the
			// next output point, and cb the segment's left parameter.
			int mh = ph;
			kind = ph + 1;
			r = -1;
			a = Degree;
			b = Degree + 1;
			nb = 1;
			cb = Domain.Low;

			nextBezControlPoints = newCurve.ControlPoints2;
			knotVector = newCurve.knots;
			nextBezControlPoints[0] = ControlPoints2[0];

			// The result starts with ph+1 clamped knots at the domain's start.
			for (i = 0; i <= ph; i++)
				knotVector[i] = cb;

			for (i = 0; i <= Degree; i++)
				bpts[i] = ControlPoints2[i]; // inicializa los puntos de control iniciales para la primera curva a elevar.

			while (b < m)
			{
				i = b;
				// b advances over equal knots; mult is the breakpoint's multiplicity.
				while (b < m && knots[b] == knots[b + 1])
					b++;

				mult = b - i + 1;
				// A breakpoint of multiplicity mult appears mult+t times in the result. For the
				// clamped quadratic 0,0,0,1,1,1 with t=1, b runs 3→5, mult=3 and mh=7, giving 4
				// cubic Bézier points.
				mh += mult + t;
				ub = knots[b];
				oldr = r;
				// Inserting ub r=Degree-mult times brings it to full multiplicity, which isolates
				// the segment as a Bézier piece.
				r = Degree - mult;

				// lbz and rbz select which elevated points are output; the halves left out depend
				// on the previous and current insertion counts and are restored by the removal
				// step.
				if (oldr > 0)
					lbz = (oldr + 2) / 2;
				else
					lbz = 1;

				if (r > 0)
					rbz = ph - ((r + 1) / 2);
				else
					rbz = ph;

				if (r > 0)
				{
					numer = ub - cb;

					for (i = Degree; i > mult; i--)
						alfs[i - mult - 1] = numer / (knots[a + i] - cb);

					for (j = 1; j <= r; j++)
					{
						int save = r - j;
						int s = mult + j;

						for (i = Degree; i >= s; i--)
						{
							// Each pass of the knot insertion blends neighbouring points of the
							// segment.
							bpts[i] = alfs[i - s] * bpts[i] + (1.0 - alfs[i - s]) * bpts[i - 1];
						}

						// The last point of each pass is kept in Bi and becomes a leading point of
						// the next segment.
						Bi[save] = bpts[Degree];
					} // el fin del ciclo j: creó los nuevos puntos para la inserción del knots
				}

				// creó la nueva curva
				for (i = lbz; i <= ph; i++)
				{
					// ebpts are the elevated Bézier points, each a bezalfs-weighted sum of bpts.
					ebpts[i] = new Point4D();
					mpi = Math.Min(Degree, i);

					for (j = Math.Max(0, i - t); j <= mpi; j++)
					{
						ebpts[i] += bezalfs[i, j] * bpts[j];
					}
				}

				// The oldr-1 extra copies of the previous breakpoint cb are removed. This blends
				// the output's tail with the new segment's head, using bet or gam as the ratios.
				if (oldr > 1)
				{
					first = kind - 2;
					last = kind;
					den = ub - cb;

					bet = (ub - knotVector[kind - 1]) / den;
					for (tr = 1; tr < oldr; tr++)
					{
						i = first;
						j = last;
						kj = j - kind + 1;
						while (j - i > tr)
						{
							if (i < nb)
							{
								alf = (ub - knotVector[i]) / (cb - knotVector[i]);
								nextBezControlPoints[i] = alf * nextBezControlPoints[i] + (1.0 - alf) * nextBezControlPoints[i - 1];
							}
							if (j >= lbz)
							{
								if ((j - tr) <= kind - ph + oldr)
								{
									gam = (ub - knotVector[j - tr]) / den;
									ebpts[kj] = gam * ebpts[kj] + (1.0 - gam) * ebpts[kj + 1];
								}
								else
								{
									ebpts[kj] = bet * ebpts[kj] + (1.0 - bet) * ebpts[kj + 1];
								}
							}
							i++;
							j--;
							kj--;
						}
						first--;
						last++;
					}
				}

				// For the first segment (a == Degree) the clamped start knots are already written;
				// later segments write cb ph-oldr times.
				if (a != Degree) // salida del perfil
				{
					for (i = 0; i < ph - oldr; i++)
					{
						knotVector[kind] = cb;
						kind++;
					}
				}

				for (j = lbz; j <= rbz; j++) // carga las proximas curvas de control
				{
					nextBezControlPoints[nb] = ebpts[j];
					nb++;
				}

				// The next segment starts from the Bi points carried over plus the original points
				// from b-Degree+r on.
				if (b < m)
				{
					for (j = 0; j < r; j++)
						bpts[j] = Bi[j];
					for (j = r; j <= Degree; j++)
						bpts[j] = ControlPoints2[b - Degree + j];

					a = b;
					b++;
					cb = ub;
				}
				else
				{
					// The final segment closes the vector with ph+1 copies of the end parameter.
					for (i = 0; i <= ph; i++) // el final del knots
						knotVector[kind + i] = ub;
				}
			}

			// mh-ph is the knot count minus the order, which is the control point count of the
			// elevated curve.
			newCurve.ResizeKeep(mh - ph, ph);
			ControlPoints2 = newCurve.ControlPoints2;
			knots = newCurve.knots;
			Degree = newCurve.Degree;
		}

		#endregion DegreeElevate

		#region Decompose

		/// <summary>
		/// Splits the curve into Bézier segments, one for each non-empty knot span.
		/// Each segment has the degree of the curve and fully repeated end knots.
		/// </summary>
		public GCurve[] Decompose()
		{
			// A line is returned as a single clone without splitting.
			if (IsLine)
				return new GCurve[] { (GCurve) Clone() };

			int i, j, k, m;
			List<GCurve> curves;
			double[] alphas = new double[Degree + 1];
			// ControlPointsCount()+Degree is the last knot index. It serves as the loop bound and
			// as a generous segment count; unused segments are dropped at the end.
			int nbCreatedCurves = ControlPointsCount() + Degree;

			int a = Degree;
			int b = Degree + 1;
			int nb = 0;
			curves = new List<GCurve>(nbCreatedCurves);
			for (i = 0; i < nbCreatedCurves; i++)
			{
				GCurve bez = new GCurve();
				bez.Resize(Degree + 1, Degree);
				bez.IsDirty = IsDirty;
				curves.Add(bez);
			}
			for (i = 0; i <= Degree; i++)
				curves[nb].ControlPoints2[i] = (Point4D) ControlPoints2[i].Clone();
			while (b < nbCreatedCurves)
			{
				i = b;
				// m is the multiplicity of the breakpoint at b.
				while (b < nbCreatedCurves && knots[b + 1] == knots[b])
					b++;
				m = b - i + 1;
				// Inserting the knot Degree-m times makes the breakpoint fully repeated, so the
				// segment becomes Bézier.
				if (m < Degree)
				{
					double numer = knots[b] - knots[a];
					for (k = Degree; k > m; k--)
						alphas[k - m - 1] = numer / (knots[a + k] - knots[a]);
					int nbSteps = Degree - m;
					for (j = 1; j <= nbSteps; j++)
					{
						int save = nbSteps - j;
						int s = m + j;
						Point4D[] bezCtrlPts = curves[nb].ControlPoints2;
						for (int l = Degree; l >= s; l--)
						{
							double alpha = alphas[l - s];
							bezCtrlPts[l] = alpha * bezCtrlPts[l] + (1.0 - alpha) * bezCtrlPts[l - 1];
						}
						// The blended end point of each pass seeds slot save of the next segment.
						if (b < nbCreatedCurves)
							curves[nb + 1].ControlPoints2[save] = curves[nb].ControlPoints2[Degree];
					}
				}
				nb = nb + 1;
				if (b < nbCreatedCurves)
				{
					// The remaining leading points of the next segment come straight from the
					// original curve.
					for (k = Degree - m; k <= Degree; k++)
						curves[nb].ControlPoints2[k] = (Point4D) ControlPoints2[b - Degree + k].Clone();
					a = b;
					b = b + 1;
				}
			}
			// Each segment's knots are Degree+1 copies of its start followed by Degree+1 copies of
			// the next distinct knot. For 0,0,0,0.5,1,1,1 this gives [0,0,0,0.5,0.5,0.5] and
			// [0.5,0.5,0.5,1,1,1].
			double kCurve = Domain.Low;
			double kb = 0;
			double[] knotVector = new double[2 * (Degree + 1)];

			int nextKb = 0;
			for (i = 1; i < knots.Length; i++)
			{
				if (knots[i] > knots[i - 1])
				{
					kb = knots[i];
					nextKb = i;
					break;
				}
			}

			for (j = 0; j < nb; j++)
			{
				for (i = 0; i < knotVector.Length / 2; i++)
					knotVector[i] = kCurve;
				for (i = knotVector.Length / 2; i < knotVector.Length; i++)
					knotVector[i] = kb;
				// knotVector is reused for every segment, so each segment gets its own copy.
				curves[j].knots = (double[]) knotVector.Clone();
				kCurve = kb;

				for (i = nextKb + 1; i < knots.Length; i++)
				{
					if (knots[i] > knots[i - 1])
					{
						kb = knots[i];
						nextKb = i;
						break;
					}
				}
			}

			// Only the nb filled segments are returned.
			curves.RemoveRange(nb, curves.Count - nb);
			return curves.ToArray();
		}

		#endregion Decompose

		#region RemoveKnot

		/// <summary>
		/// Removes the knot at index r up to "num" times
		/// </summary>
		/// <param name="r">Index of knot location to be removed, in the knot vector</param>
		/// <param name="s">Multiplicity of knot at knots[r]</param>
		/// <param name="num">Number of times the knot is to be removed.</param>
		/// <returns>Number of knot removal executed.</returns>
		public int RemoveKnot(int r, int s, int num)
		{
			// Only interior knots from Degree+1 to the last control point index are accepted.
			if ((r < Degree + 1) || (r > LastControlPointIndex()))
				throw new EyeshotException("This knot index r is out of range so no knots were removed");

			int i, j, first, last, m, ii, jj, off;
			Point4D[] temp;

			int nm = ControlPointsCount() + Degree + 1;
			int ord = Degree + 1;

			// For r=5, s=1 and Degree 3, fout=(10-1-3)/2=3.
			int fout = (2 * r - s - Degree) / 2; // first control point out

			// first and last bracket the control points involved; each further removal widens the
			// bracket by one on each side.
			first = r - s;
			last = r - Degree;

			temp = new Point4D[2 * Degree + 1];
			double u = knots[r];

			for (m = 0; m < num; m++)
			{
				off = last - 1;
				temp[0] = (Point4D) ControlPoints2[off].Clone();
				temp[first + 1 - off] = (Point4D) ControlPoints2[first + 1].Clone();

				i = last;
				j = first;
				ii = 1;
				jj = first - off;

				while (j - i > m)
				{
					double den = knots[i + ord + m] - knots[i];
					double alpha = (u - knots[i]) / den;

					double beta = (u - knots[j - m]) / (knots[j + ord] - knots[j - m]);

					// The equation P[i]=alpha·temp[ii]+(1-alpha)·temp[ii-1] is solved from the
					// left end. The right end is solved likewise with beta, and the two sides meet
					// in the middle.
					temp[ii] = (ControlPoints2[i] - (1.0 - alpha) * temp[ii - 1]) / alpha;
					temp[jj] = (ControlPoints2[j] - beta * temp[jj + 1]) / (1.0 - beta);

					i += 1;
					ii += 1;
					j -= 1;
					jj -= 1;
				} // end of while loop

				// This overload has no deviation test, so each of the num passes writes its solved
				// points back.
				i = last;
				j = first;
				while (j - i > m)
				{
					ControlPoints2[i] = (Point4D) temp[i - off].Clone();
					ControlPoints2[j] = (Point4D) temp[j - off].Clone();
					i += 1;
					j -= 1;
				} // end of second while loop

				last -= 1;
				first += 1;
			} // end of m for loop

			if (m == 0)
				return m;

			// The knots after r shift left by the number of removals.
			for (i = r + 1; i < nm; i++)
				knots[i - m] = knots[i];

			i = fout;
			j = i;

			// Alternate steps widen j right and i left, so i..j spans the control points that are
			// dropped. The points after j are then moved down to i.
			for (ii = 1; ii < m; ii++)
			{
				if (ii % 2 == 1)
					j += 1;
				else
					i -= 1;
			}

			for (ii = j + 1; ii < ControlPointsCount(); ii++)
				ControlPoints2[i++] = ControlPoints2[ii];

			ResizeKeep(ControlPoints2.Length - m, Degree);
			return m;
		}

		/// <summary>
		/// Removes the knot at index r up to "num" times, as long as the curve stays within the tolerance
		/// </summary>
		/// <param name="r">Index of knot location to be removed, in the knot vector</param>
		/// <param name="s">Multiplicity of knot at knots[r]</param>
		/// <param name="num">Number of times the knot is to be removed.</param>
		/// <param name="tol">Maximum allowed deviation</param>
		/// <returns>Number of knot removals done</returns>
		public int RemoveKnot(int r, int s, int num, double tol)
		{
			if ((r < Degree + 1) || (r > LastControlPointIndex()))
				throw new EyeshotException("This knot index r is out of range so no knots were removed");

			int i, j, first, last, removed, ii, jj, off;
			Point4D[] temp;
			Point3D vMin;

			#region Tol calibration for rational curves

			// Distances are measured in homogeneous space. For rational curves tol is scaled by
			// minW/(1+maxLength); with tol 0.1, minW 0.5 and maxLength 3 this gives 0.0125.
			if (IsRational)
			{
				double minW = double.MaxValue;
				double maxLength = double.MinValue;
				foreach (Point4D pt in ControlPoints2)
				{
					if (pt.W < minW)
						minW = pt.W;
					vMin = pt.Euclid;
					double l = Math.Sqrt(vMin.X * vMin.X + vMin.Y * vMin.Y + vMin.Z * vMin.Z);
					if (l > maxLength)
						maxLength = l;
				}
				tol = tol * minW / (1 + maxLength);
			}

			#endregion

			double d;
			int nm = ControlPointsCount() + Degree + 1;
			int ord = Degree + 1;

			int fout = (2 * r - s - Degree) / 2; // first control point out

			first = r - s;
			last = r - Degree;

			temp = new Point4D[2 * Degree + 1];
			double u = knots[r];
			bool remflag = false;

			for (removed = 0; removed < num; removed++)
			{
				off = last - 1;

				temp[0] = (Point4D) ControlPoints2[off].Clone();
				temp[first + 1 - off] = (Point4D) ControlPoints2[first + 1].Clone();

				i = last;
				j = first;
				ii = 1;
				jj = first - off;
				remflag = false;

				while (j - i > removed)
				{
					double den = knots[i + ord + removed] - knots[i];
					double alpha = (u - knots[i]) / den;

					double beta = (u - knots[j - removed]) / (knots[j + ord] - knots[j - removed]);

					temp[ii] = (ControlPoints2[i] - (1.0 - alpha) * temp[ii - 1]) / alpha;

					temp[jj] = (ControlPoints2[j] - beta * temp[jj + 1]) / (1.0 - beta);

					i += 1;
					ii += 1;
					j -= 1;
					jj -= 1;
				} // first while loop

				// Once the two sides have crossed, the two middle solutions are compared.
				// Otherwise the one unsolved original point is compared with the alpha blend of
				// its solved neighbours.
				if ((j - i) < removed)
				{
					d = Point4D.Distance(temp[ii - 1], temp[jj + 1]);
					if (d <= tol)
						remflag = true;
				}
				else
				{
					double alpha = (u - knots[i]) / (knots[i + ord + removed] - knots[i]);
					d = Point4D.Distance(ControlPoints2[i], alpha * temp[ii + removed + 1] + (1 - alpha) * temp[ii - 1]);

					if (d <= tol)
						remflag = true;
				}

				// Removal stops at the first failure, so removed counts only successful passes.
				if (!remflag)
					break; // Can't remove more so jump out of for loop
				else
				{
					i = last;
					j = first;
					// Successful removal. Save new control points.
					while (j - i > removed)
					{
						ControlPoints2[i] = (Point4D) temp[i - off].Clone();
						ControlPoints2[j] = (Point4D) temp[j - off].Clone();
						i += 1;
						j -= 1;
					} // second while loop
				}

				--last;
				++first;
			} // end of num for loop

			// Shift
			if (removed == 0)
				return removed;

			for (i = r + 1; i < nm; i++)
				knots[i - removed] = knots[i];// Shift knots

			i = fout;
			j = i;

			for (ii = 1; ii < removed; ii++)
			{
				if (ii % 2 == 1)
					j += 1;
				else
					i -= 1;
			}
			// Shift
			for (ii = j + 1; ii < ControlPointsCount(); ii++)
				ControlPoints2[i++] = ControlPoints2[ii];

			ResizeKeep(ControlPoints2.Length - removed, Degree);
			return removed;
		}

		/// <summary>
		/// Removes as many interior knots as possible while the curve stays within the tolerance
		/// </summary>
		/// <param name="tol">Maximum allowed deviation</param>
		/// <returns>Number of knot removals done</returns>
		public int RemoveKnots(double tol)
		{
			int i, j, k, r, s, t, ii, jj, off, first, last, fout, bgap, agap, cnt, firstIndex;
			// newk and newp alias the curve's arrays, so knots and points are compacted in place
			// and trimmed by ResizeKeep at the end.
			double[] newk = knots;
			Point4D[] newp = ControlPoints2;
			Point4D[] temp;
			Point3D vMin;
			double minW, maxLength;
			bool remflag;
			double alfi, alfj;
			double u, lastKnot;

			int m = newk.Length - 1;

			#region Tol calibration for rational curves

			if (IsRational)
			{
				minW = double.MaxValue;
				maxLength = double.MinValue;
				foreach (Point4D pt in ControlPoints2)
				{
					if (pt.W < minW)
						minW = pt.W;
					vMin = pt.Euclid;
					double l = Math.Sqrt(vMin.X * vMin.X + vMin.Y * vMin.Y + vMin.Z * vMin.Z);
					if (l > maxLength)
						maxLength = l;
				}
				tol = tol * minW / (1 + maxLength);
			}

			#endregion

			int ord = Degree + 1;
			// With no interior knots nothing is removed; for a clamped quadratic with 3 points,
			// lastInterior=2 < ord=3.
			int lastInterior = m - ord;
			if (lastInterior < ord)
				return 0;

			lastKnot = newk[lastInterior];
			k = 0;
			u = newk[ord];
			// r moves to the last copy of the first interior knot; s is its multiplicity.
			for (r = ord; u == newk[r + 1]; r++)
			{
			}
			s = r - Degree;
			fout = (2 * r - s - Degree) / 2; /* first control point that might be deleted */
			last = r - s;
			first = s;
			// bgap is the last point kept before the gap opened by removals, and agap the first
			// point not yet moved across it. k totals the removals so far.
			bgap = r;
			agap = bgap + 1;
			temp = new Point4D[2 * Degree + 1];

			/* Check every distinct knot, from left to right */
			while (true)
			{
				// Each distinct knot u is tried up to s times, using the same solve and tolerance
				// test as the single-knot overload.
				for (t = 0; t < s; t++)
				{
					off = first - 1;
					temp[0] = (Point4D) newp[off].Clone();
					temp[last + 1 - off] = (Point4D) newp[last + 1].Clone();

					i = first;
					j = last;
					ii = first - off;
					jj = last - off;
					remflag = false;
					while (j - i > t)
					{
						alfi = (u - newk[i]) / (newk[i + ord + k + t] - newk[i]);
						alfj = (u - newk[j - t]) / (newk[j + ord + k] - newk[j - t]);
						temp[ii] = (newp[i++] - (1 - alfi) * temp[ii - 1]) / alfi;
						temp[jj] = (newp[j--] - alfj * temp[jj + 1]) / (1 - alfj);
						ii++;
						jj--;
					}
					if (j - i < t)
					{
						if (Point4D.Distance(temp[ii - 1], temp[jj + 1]) <= tol)
							remflag = true;
					}
					else
					{
						alfi = (u - newk[i]) / (newk[i + ord + k + t] - newk[i]);
						if (Point4D.Distance(newp[i], alfi * temp[ii + t + 1] + (1 - alfi) * temp[ii - 1]) <= tol)
							remflag = true;
					}
					if (!remflag)
						break;

					/* we can remove. save the new control points. */
					i = first;
					j = last;
					while (j - i > t)
					{
						newp[i] = (Point4D) temp[i - off].Clone();
						newp[j] = (Point4D) temp[j - off].Clone();
						i++;
						j--;
					}

					first--;
					last++;
				}

				// Unless nothing was removed, the points between the removed band and bgap are
				// moved down to close the hole.
				if (t > 0)
				{ /* at least one knot was removed */
					j = fout;
					i = j;
					for (cnt = 1; cnt < t; cnt++)
					{
						if (cnt % 2 == 1)
							i++;
						else
							j--;
					}
					for (cnt = i + 1; cnt <= bgap; cnt++)
						newp[j++] = newp[cnt];
				}
				else
				{ /* no knots removed */
					j = bgap + 1;
				}

				if (u == lastKnot)
				{
					/* We have already checked every knot u, because it was the last knot! */
					k += t;
					break;
				}

				/* Check again, but with the next knot */
				firstIndex = i = r - t + 1;
				// The next knot is read at r+k+1, its index before compaction, and its copies are
				// moved down to firstIndex.
				cnt = r + k + 1;
				u = newk[cnt];
				while (u == newk[cnt])
				{
					newk[i++] = newk[cnt++];
				}
				s = i - firstIndex;
				r = i - 1;
				k += t;
				// The next s control points move across the gap to join the compacted array.
				for (cnt = 0; cnt < s; cnt++)
					newp[j++] = newp[agap++];

				bgap = j - 1;
				fout = (2 * r - Degree - s) / 2;
				last = r - s;
				first = r - Degree;
			}

			// The ord end knots are moved down by k to close the knot vector.
			i = lastInterior + 1;
			cnt = i - k;
			for (j = 1; j <= ord; j++)
				newk[cnt++] = newk[i++];

			ResizeKeep(ControlPoints2.Length - k, Degree);
			return k;
		}

		private void ComputeMidpointWeight(Point3D p0, Vector3D t0, Point3D p1, Vector3D t1, Point3D lf, out Point3D q, ref double beta)
		{
			double alfa, ualfa, tLine, nlbpt, num, den;
			Vector3D chord = Vector3D.Subtract(p1, p0);
			Vector3D bpts;
			Point3D nbpt;
			double wq0, wlfProd;

			// When Intersect3DLines returns 0, q is where the two end tangents meet. The middle
			// weight beta then comes from where the line from q through lf meets the chord, and
			// from the alpha derived from that chord ratio.
			if (Utility.Intersect3DLines(p0, t0, p1, t1, out wq0, out wlfProd, out q) == 0)
			{
				bpts = Vector3D.Subtract(lf, q);
				Utility.Intersect3DLines(q, bpts, p0, chord, out tLine, out ualfa, out nbpt);

				// Grab the parameters needed.  The ALFA according to the derivation.
				alfa = Math.Sqrt(ualfa / (1.0 - ualfa));
				nlbpt = alfa / (1.0 + alfa);
				num = (1 - nlbpt) * (1 - nlbpt) * (Vector3D.Subtract(lf, p0) * Vector3D.Subtract(q, lf)) + nlbpt * nlbpt * (Vector3D.Subtract(lf, p1) * Vector3D.Subtract(q, lf));
				den = 2.0 * nlbpt * (1 - nlbpt) * (Vector3D.Subtract(q, lf) * Vector3D.Subtract(q, lf));

				beta = num / den;
				return;
			}

			// Otherwise beta is zero and q is t0 scaled by a factor taken from the chord ratio at
			// lf.
			beta = 0;
			Utility.Intersect3DLines(lf, t0, p0, chord, out tLine, out ualfa, out nbpt);
			alfa = Math.Sqrt(ualfa / (1.0 - ualfa));
			nlbpt = alfa / (1.0 + alfa);
			den = 2.0 * nlbpt * (1 - nlbpt);
			den = -tLine * (1 - den) / den;
			q = den * t0.AsPoint;
		}

		private void BuildArc(Point3D p0, Vector3D t0, Point3D p1, Vector3D t1, Point3D lf)
		{
			double beta = 0.0;
			int nseg;
			Point3D q;
			ComputeMidpointWeight(p0, t0, p1, t1, lf, out q, ref beta);
			// A weight of -1 or below leaves the curve unchanged.
			if (beta <= -1.0)
				return;

			// One segment is used for beta ≥ 1, or for positive beta with a tangent angle over
			// 60°. Four are used for negative beta with an angle over 90°, and two otherwise.
			if (beta >= 1.0)
				nseg = 1;
			else
			{
				Vector3D V1 = Vector3D.Subtract(q, p0);
				Vector3D V2 = Vector3D.Subtract(q, p1);
				V1.Normalize();
				V2.Normalize();
				double psai = Vector3D.AngleBetween(V1, V2);

				if (beta > Utility.RelativeTolerance && psai > Math.PI / 3)
					nseg = 1;
				else if (beta < -Utility.RelativeTolerance && psai > Math.PI / 2)
					nseg = 4;
				else
					nseg = 2;
			}

			int np = 2 * nseg;
			int nk = 2 * nseg + 1;
			Degree = 2;

			// For nseg=2, np=4 and nk=5, giving 8 knots: 0,0,0,0.5,0.5,1,1,1. For nseg=4 there are
			// 12 knots with double interior knots at 0.25, 0.5 and 0.75.
			knots = new double[nk + Degree + 1];

			for (int i = 0; i < Degree + 1; i++)
			{
				knots[i] = 0;
				knots[i + nk] = 1;
			}
			ControlPoints2 = new Point4D[np + 1];

			ControlPoints2[0] = new Point4D(p0.X, p0.Y, p0.Z);
			ControlPoints2[np] = new Point4D(p1.X, p1.Y, p1.Z);

			if (nseg == 1)
			{
				// The middle point is stored multiplied by its weight, in homogeneous form.
				ControlPoints2[1] = beta * new Point4D(q.X, q.Y, q.Z);
				return;
			}
			Point3D Q0, Q, Q1;
			double beta1;
			ComputeSubArcPoints(p0, q, beta, p1, lf, t0, t1, out Q0, out Q, out Q1, out beta1);

			if (nseg == 2) // two segments, 3 control points = (Pf0,T0), Q1, (Pf1,T1).
			{
				ControlPoints2[2] = new Point4D(Q.X, Q.Y, Q.Z);
				ControlPoints2[1] = beta1 * new Point4D(Q0.X, Q0.Y, Q0.Z);
				ControlPoints2[3] = beta1 * new Point4D(Q1.X, Q1.Y, Q1.Z);

				knots[3] = knots[4] = 0.5;

				return;
			}

			// Four segments, 5 control points = (Pf0,T0), a half circle arc with 3 control points, (Pf1,T1).

			ControlPoints2[4] = new Point4D(Q.X, Q.Y, Q.Z);
			// The quarter arcs are split from the half arcs, so the half-arc weight becomes the
			// input weight.
			beta = beta1;
			Point3D Q00 = new Point3D();
			Point3D QMid = new Point3D();
			Point3D Q11 = new Point3D();
			ComputeSubArcPoints(p0, Q0, beta, Q, lf, t0, t1, out Q00, out QMid, out Q11, out beta1);
			ControlPoints2[2] = new Point4D(QMid.X, QMid.Y, QMid.Z);
			ControlPoints2[1] = beta1 * new Point4D(Q00.X, Q00.Y, Q00.Z);
			ControlPoints2[3] = beta1 * new Point4D(Q11.X, Q11.Y, Q11.Z);

			// SECOND HALF
			ComputeSubArcPoints(Q, Q1, beta, p1, lf, t0, t1, out Q00, out QMid, out Q11, out beta1);
			ControlPoints2[6] = new Point4D(QMid.X, QMid.Y, QMid.Z);
			ControlPoints2[5] = beta1 * new Point4D(Q00.X, Q00.Y, Q00.Z);
			ControlPoints2[7] = beta1 * new Point4D(Q11.X, Q11.Y, Q11.Z);
			for (int i = 0; i < 2; i++)
			{
				knots[i + 3] = 0.25;
				knots[i + 5] = 0.5;
				knots[i + 7] = 0.75;
			}
		}

		private void ComputeSubArcPoints(Point3D p0, Point3D p1, double beta, Point3D p2, Point3D lf, Vector3D t0, Vector3D t1, out Point3D Q0, out Point3D Q, out Point3D Q1, out double beta1)
		{
			Vector3D axis;
			Point3D dummyPt3D;
			double dummyDouble;
			double den, ualfa, nu, nub;
			if (Utility.Intersect3DLines(p0, t0, p2, t1, out dummyDouble, out dummyDouble, out dummyPt3D) == 0)
			{
				// Splitting a quadratic rational arc with middle weight beta at its midpoint gives
				// the new weight sqrt((1+beta)/2). For beta=0.5, beta1≈0.866, which matches a 120°
				// circular arc halved into 60° arcs.
				Q0 = (p0 + beta * p1) / (1.0 + beta);
				Q1 = (beta * p1 + p2) / (1.0 + beta);
				Q = 0.5 * (Q0 + Q1);
				beta1 = Math.Sqrt((1.0 + beta) / 2);
			}
			else
			{
				// Otherwise both new middle points are offset along t0 by a factor from the chord
				// ratio at lf, and their weight is sqrt(0.5).
				Vector3D bot3 = Vector3D.Subtract(p2, p0);
				Utility.Intersect3DLines(lf, t0, p0, bot3, out ualfa, out den, out dummyPt3D);
				den = Math.Sqrt(den / (1.0 - den));
				nu = den / (1.0 + den);
				nub = 2.0 * nu * (1.0 - nu);
				nub = -ualfa * (1 - nub) / nub;
				axis = nub * t0;
				Q0 = p0 + axis;
				Q1 = p2 + axis;
				Q = 0.5 * (Q0 + Q1);
				beta1 = Math.Sqrt(0.5);
			}
		}

		#endregion RemoveKnot

		#region GlobalInterpolation

		/// <summary>Returns the NURBS Curve defined by a set of points to interpolate</summary>
		/// <param name="Q">Points to interpolate</param>
		/// <param name="deg">Curve degree</param>
		/// <returns>The result nurbs curve</returns>
		public static GCurve GlobalInterpolation(IList<Point3D> Q, int deg)
		{
			// The chord parameters and knots computed on the way are discarded.
			return InterpolateWithChordLength(Q, deg, out _, out _);
		}

		private static GCurve InterpolateWithChordLength(IList<Point3D> Q, int deg, out double[] u, out double[] U)
		{
			if (deg <= 0) throw new ArgumentOutOfRangeException(nameof(deg), "The specified degree is not valid");
			// The degree is capped at count-1, so 3 points requested at degree 5 give a quadratic.
			if (deg >= Q.Count) deg = Q.Count - 1;

			int r = Q.Count;

			U = new double[r + deg + 1];

			// Step 1: Compute chord parameters
			GNurbsBase.ChordLengthParametrization(Q, out u);

			// Step 2: Compute knots
			GNurbsBase.AverageKnotParametrization(u, deg, ref U);

			return SolveInterpolation(Q, u, U, deg);
		}

		/// <summary>
		/// Recalculates knots and control points so that the curve interpolates the given points at the given parameters
		/// </summary>
		/// <param name="Q">Points to interpolate</param>
		/// <param name="ep">Parameters of the points</param>
		/// <param name="currentDeg">Curve degree</param>
		/// <returns>Always true</returns>
		internal bool InterpolateInto(IList<Point3D> Q, double[] ep, int currentDeg)
		{
			int r = Q.Count;
			if (currentDeg >= r) throw new EyeshotException();

			// The knots are rebuilt by averaging the given parameters, and the solved curve's
			// arrays replace this curve's.
			Resize(r, currentDeg);
			GNurbsBase.AverageKnotParametrization(ep, Degree, ref knots);
			GCurve tmpCurve = SolveInterpolation(Q, ep, knots, currentDeg);

			Degree = tmpCurve.Degree;
			knots = tmpCurve.knots;
			ControlPoints2 = tmpCurve.ControlPoints2;
			return true;
		}

		internal static GCurve SolveInterpolation(IList<Point3D> Q, double[] ep, double[] U, int deg)
		{
			if (deg <= 0)
				throw new ArgumentOutOfRangeException(nameof(deg), "The specified degree is not valid");
			if (deg >= Q.Count)
				deg = Q.Count - 1;

			int r = Q.Count;

			// Step 5: Build rectangular matrix N
			int n = r - 1;
			int u;
			u = deg - 1;
			int s = deg - 1;
			int q = u + s + 1;

			double[,] N = new double[r, q];
			for (int i = 1; i < r - 1; i++)
			{
				int span = KnotVectorExtender.FindSpan(U, n, deg, ep[i]);
				double[] basisFunctions = KnotVectorExtender.BasisFuns(U, span, ep[i], deg);
				for (int j = 0; j <= deg; j++)
				{
					// col is the offset of control point span-deg+j from row i; entries outside
					// the band are skipped.
					int col = span - i - deg + j;
					if (u + col >= 0 && u + col < q)
						N[i, u + col] = basisFunctions[j];
				}
			}
			// The first and last rows are unit rows, so the end control points equal the end data
			// points.
			N[0, u] = 1;
			N[r - 1, u] = 1;

			double[,] pts = new double[r, 3];
			for (int i = 0; i < r; i++)
			{
				pts[i, 0] = Q[i].X;
				pts[i, 1] = Q[i].Y;
				pts[i, 2] = Q[i].Z;
			}
			// The solver writes the control point coordinates back into pts.
			GNurbsBase.LinearSystemSolver(N, ref pts, u, s);

			Point4D[] points = new Point4D[r];
			for (int i = 0; i < r; i++)
				points[i] = new Point4D(pts[i, 0], pts[i, 1], pts[i, 2]);

			GCurve ret = new GCurve(deg, U, points, true);

			return ret;
		}

		/// <summary>
		/// This is the same banded solve with W as a fourth column, so weights are interpolated
		/// with coordinates; no degree checks are made here.
		/// </summary>
		internal static GCurve SolveRationalInterpolation(IList<Point4D> Q, double[] ep, double[] U, int deg)
		{
			int r = Q.Count;

			// Build rectangular matrix N
			int n = r - 1;
			int u = deg - 1;
			int s = deg - 1;
			int q = u + s + 1;

			double[,] N = new double[r, q];
			for (int i = 1; i < r - 1; i++)
			{
				int span = KnotVectorExtender.FindSpan(U, n, deg, ep[i]);
				double[] basisFunctions = KnotVectorExtender.BasisFuns(U, span, ep[i], deg);
				for (int j = 0; j <= deg; j++)
				{
					int col = span - i - deg + j;
					if (u + col >= 0 && u + col < q)
						N[i, u + col] = basisFunctions[j];
				}
			}
			N[0, u] = 1;
			N[r - 1, u] = 1;

			double[,] pts = new double[r, 4];
			for (int i = 0; i < r; i++)
			{
				pts[i, 0] = Q[i].X;
				pts[i, 1] = Q[i].Y;
				pts[i, 2] = Q[i].Z;
				pts[i, 3] = Q[i].W;
			}
			GNurbsBase.LinearSystemSolver(N, ref pts, u, s);

			Point4D[] points = new Point4D[r];
			for (int i = 0; i < r; i++)
				points[i] = new Point4D(pts[i, 0], pts[i, 1], pts[i, 2], pts[i, 3]);

			return new GCurve(deg, U, points, true);
		}

		#endregion GlobalInterpolation
	}
}
