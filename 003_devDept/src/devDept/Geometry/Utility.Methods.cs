/*
 * Geometry helpers that compare, rebuild and relate curves. One part decides whether two curves of
 * the same kind coincide, in the same or the reversed direction. Another rebuilds a span of a
 * curve between two points. Two classifiers describe how one curve overlaps another, and one
 * densifies a 2D loop into closely spaced points. The rest builds lines tangent to two coplanar
 * circles and circles of a given radius tangent to two circles. The public tangent-line methods
 * both go through ComputeTangentLines, which fills a fixed four-slot array whose slot positions
 * encode which tangents exist.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Eyeshot;
using devDept.Geometry.Entities;

namespace devDept.Geometry
{
	/// <summary>
	/// A class containing general utility methods for checking equality and checking angles between different vectors.
	/// </summary>
	public partial class Utility
	{
		#region General

		/// <summary>
		/// Returns true if two curves are equal or opposite
		/// </summary>
		public static bool AreCurvesEqualsOrOpposite(IGCurve first, IGCurve second, bool checkOpposite = false, bool anyDir = false)
		{
			// Point comparisons below use the first curve's length as the distance tolerance,
			// while radius and sweep differences are checked against ZERO_TOLERANCE.
			double tol = first.Length();

			if (first is GLine && second is GLine)
			{
				GLine l1 = (GLine)first;
				GLine l2 = (GLine)second;

				// With checkOpposite only the reversed match counts, with neither flag only the
				// direct match counts, and anyDir accepts both; a reversed line has its start on
				// the other line's end and its end on the other's start.
				if (anyDir || checkOpposite)
				{
					if (Point3D.AreEqual(l1.StartPoint, l2.EndPoint, tol) && Point3D.AreEqual(l1.EndPoint, l2.StartPoint, tol))
					{
						return true;
					}
				}

				if (anyDir || !checkOpposite)
				{
					if (Point3D.AreEqual(l1.StartPoint, l2.StartPoint, tol) && Point3D.AreEqual(l1.EndPoint, l2.EndPoint, tol))
					{
						return true;
					}
				}
			}
			else if (first is GArc && second is GArc)
			{
				GArc arc1 = (GArc)first;
				GArc arc2 = (GArc)second;

				// Arcs must share center, radius and sweep length before direction is checked; a
				// reversed arc starts where the other ends and has the opposite plane normal.
				if (Point3D.AreEqual(arc1.Center, arc2.Center, tol) && Math.Abs(arc1.Radius - arc2.Radius) < ZERO_TOLERANCE && Math.Abs(arc1.angle.Length - arc2.angle.Length) <= ZERO_TOLERANCE)
				{
					if ((anyDir || checkOpposite) && Point3D.AreEqual(arc1.StartPoint, arc2.EndPoint, tol) && Vector3D.AreOpposite(arc1.Plane.AxisZ, arc2.Plane.AxisZ))
					{
						return true;
					}

					if ((anyDir || !checkOpposite) && Point3D.AreEqual(arc1.StartPoint, arc2.StartPoint, tol) && Vector3D.AreCoincident(arc1.Plane.AxisZ, arc2.Plane.AxisZ))
					{
						return true;
					}
				}
			}
			else if (first is GCircle && second is GCircle)
			{
				GCircle c1 = (GCircle)first;
				GCircle c2 = (GCircle)second;

				// A full circle has no end point, so its start point must match in every mode and
				// direction is decided only by the plane normals.
				if (Point3D.AreEqual(c1.Center, c2.Center, tol) && Math.Abs(c1.Radius - c2.Radius) < ZERO_TOLERANCE && Point3D.AreEqual(c1.StartPoint, c2.StartPoint, tol))
				{
					if (anyDir)
					{
						return true;
					}

					if (checkOpposite && Vector3D.AreOpposite(c1.Plane.AxisZ, c2.Plane.AxisZ))
					{
						return true;
					}
					else if (!checkOpposite && Vector3D.AreCoincident(c1.Plane.AxisZ, c2.Plane.AxisZ))
					{
						return true;
					}
				}
			}
			else if (first is GEllipticalArc && second is GEllipticalArc)
			{
				GEllipticalArc e1 = (GEllipticalArc)first;
				GEllipticalArc e2 = (GEllipticalArc)second;

				// Elliptical curves also match when their axes are swapped, for example RadiusX 4
				// and RadiusY 2 against RadiusX 2 and RadiusY 4, provided the first X axis is
				// parallel to the second Y axis.
				if (Point3D.AreEqual(e1.Center, e2.Center, tol) && Math.Abs(e1.angle.Length - e2.angle.Length) <= ZERO_TOLERANCE &&
					((Math.Abs(e1.RadiusX - e2.RadiusX) < ZERO_TOLERANCE && Math.Abs(e1.RadiusY - e2.RadiusY) < ZERO_TOLERANCE && Vector3D.AreParallel(e1.Plane.AxisX, e2.Plane.AxisX))
					|| (Math.Abs(e1.RadiusY - e2.RadiusX) < ZERO_TOLERANCE && Math.Abs(e1.RadiusX - e2.RadiusY) < ZERO_TOLERANCE && Vector3D.AreParallel(e1.Plane.AxisX, e2.Plane.AxisY))))
				{
					if ((anyDir || checkOpposite) && Point3D.AreEqual(e1.StartPoint, e2.EndPoint, tol) && Vector3D.AreOpposite(e1.Plane.AxisZ, e2.Plane.AxisZ))
					{
						return true;
					}

					if ((anyDir || !checkOpposite) && Point3D.AreEqual(e1.StartPoint, e2.StartPoint, tol) && Vector3D.AreCoincident(e1.Plane.AxisZ, e2.Plane.AxisZ))
					{
						return true;
					}
				}
			}
			else if (first is GEllipse && second is GEllipse)
			{
				GEllipse e1 = (GEllipse)first;
				GEllipse e2 = (GEllipse)second;

				if (Point3D.AreEqual(e1.Center, e2.Center, tol) && Point3D.AreEqual(e1.StartPoint, e2.StartPoint, tol) &&
					((Math.Abs(e1.RadiusX - e2.RadiusX) < ZERO_TOLERANCE && Math.Abs(e1.RadiusY - e2.RadiusY) < ZERO_TOLERANCE && Vector3D.AreParallel(e1.Plane.AxisX, e2.Plane.AxisX)) ||
					(Math.Abs(e1.RadiusY - e2.RadiusX) < ZERO_TOLERANCE && Math.Abs(e1.RadiusX - e2.RadiusY) < ZERO_TOLERANCE && Vector3D.AreParallel(e1.Plane.AxisX, e2.Plane.AxisY))))
				{
					if (anyDir)
					{
						return true;
					}

					if (checkOpposite && Vector3D.AreOpposite(e1.Plane.AxisZ, e2.Plane.AxisZ))
					{
						return true;
					}
					else if (!checkOpposite && Vector3D.AreCoincident(e1.Plane.AxisZ, e2.Plane.AxisZ))
					{
						return true;
					}
				}
			}
			else if (first is GCurve && second is GCurve)
			{
				// Are general curves
				GCurve nc1 = (GCurve)first;
				GCurve nc2 = (GCurve)second;

				// NURBS curves are compared by degree and by the counts of control points and
				// knots, then by the Euclidean positions of their control points; knot values are
				// not compared.
				if (nc1.Degree == nc2.Degree && nc1.ControlPoints.Length == nc2.ControlPoints.Length && nc1.KnotVector.Length == nc2.KnotVector.Length)
				{
					if (anyDir || checkOpposite)
					{
						bool sameReversed = true;

						for (int i = 0; i < nc1.ControlPoints.Length; i++)
						{
							// For the reversed test, control point i is paired with control point
							// Length - 1 - i of the other curve, so with 4 points index 0 pairs
							// with 3 and index 1 with 2.
							if (!Point3D.AreEqual(nc1.ControlPoints[i].Euclid, nc2.ControlPoints[nc1.ControlPoints.Length - i - 1].Euclid, tol))
							{
								// Without anyDir a failed reversed match is final; with anyDir the
								// loop stops and the forward comparison below gets its chance.
								if (!anyDir)
								{
									return false;
								}

								sameReversed = false;
								break;
							}
						}

						if (sameReversed)
						{
							return true;
						}
					}

					// When neither branch returns false, execution reaches the final return true,
					// so a reversed-only match that succeeded has already returned above.
					if (anyDir || !checkOpposite)
					{
						for (int i = 0; i < nc1.ControlPoints.Length; i++)
						{
							if (!Point3D.AreEqual(nc1.ControlPoints[i].Euclid, nc2.ControlPoints[i].Euclid, tol))
							{
								return false;
							}
						}
					}

					return true;
				}
			}

			return false;
		}

		#endregion

		#region Represent As...

		/// <summary>
		/// Builds a curve of the same kind as remApex from sp to ep. A NURBS input is first
		/// promoted to a simpler type when possible; a null result from Promote falls back to the
		/// input itself.
		/// </summary>
		internal static IGCurve CreateCurveBetweenPoints(IGCurve remApex, Point3D sp, Point3D ep)
		{
			IGCurve nc = null;
			if (remApex is GCurve)
				nc = ((GCurve)remApex).Promote();
			if (nc == null)
				nc = remApex;

			// A straight input gives a line, a circle gives an arc in its plane and an ellipse
			// gives an elliptical arc; any other kind throws.
			if (nc.IsLinear(1.0e-5, out _))
				return new GLine(sp, ep);

			if (nc is GCircle circle)
				return new GArc(circle.Plane, circle.Center, circle.Radius, sp, ep, false);
			if (nc is GEllipse ellipse)
				return new GEllipticalArc(ellipse.Plane, ellipse.Center, ellipse.RadiusX, ellipse.RadiusY, sp, ep, false);

			throw new EyeshotException("Invalid input: (" + remApex.GetType() + ")");
		}
		#endregion

		#region Overlapping Curves

		/// <summary>
		/// Classifies how two straight curves overlap; any input that is not linear within a
		/// thousandth of pTol is reported as not overlapped.
		/// </summary>
		internal static LineOverlapKind ClassifyLinearOverlap(IGCurve cv1, IGCurve cv2, double pTol)
		{
			// A first curve that is a point or no longer than pTol cannot overlap anything.
			if (cv1.IsPoint || cv1.Length() <= pTol)
				return LineOverlapKind.NotOverlapped;
			if (cv1.IsLinear(pTol * 0.001, out Segment3D line1) && cv2.IsLinear(pTol * 0.001, out Segment3D line2))
			{
				if (!Segment3D.AreCollinear(line1, line2))
					return LineOverlapKind.NotOverlapped;

				// Each end point of one segment is projected onto the other segment so that the
				// four flags below tell which end points lie on the other segment within pTol.
				Point3D seg1Star1on2 = line2.PointAt(line2.ClosestPointTo(line1.P0));
				Point3D seg1End1on2 = line2.PointAt(line2.ClosestPointTo(line1.P1));

				Point3D seg2Star2on1 = line1.PointAt(line1.ClosestPointTo(line2.P0));
				Point3D seg2End2on1 = line1.PointAt(line1.ClosestPointTo(line2.P1));

				bool star1Star2IsEqual = Point3D.Distance(line1.P0, seg1Star1on2) < pTol;
				bool end1End2IsEqual = Point3D.Distance(line1.P1, seg1End1on2) < pTol;
				bool star2Star1IsEqual = Point3D.Distance(line2.P0, seg2Star2on1) < pTol;
				bool end2End1IsEqual = Point3D.Distance(line2.P1, seg2End2on1) < pTol;

				// When every end point lies on the other segment, the segments coincide, whatever
				// their directions.
				if (star1Star2IsEqual && end1End2IsEqual && star2Star1IsEqual && end2End1IsEqual)
					return LineOverlapKind.CurvesDirAreEqual;

				// With the start of the first segment on the second, the result depends on which
				// ends of the second lie on the first. Two ends that project to different places
				// mean the segments share only a stretch.
				if (star1Star2IsEqual)
				{
					if (end1End2IsEqual)
						return LineOverlapKind.Cv2ContainsCv1;

					if (star2Star1IsEqual)
					{
						if (end2End1IsEqual)
							return LineOverlapKind.Cv1ContainsCv2;
						if (!(Point3D.Distance(seg1Star1on2, seg2Star2on1) < pTol))
							return LineOverlapKind.PartialOverlap;
					}

					if (end2End1IsEqual && !(Point3D.Distance(seg1Star1on2, seg2End2on1) < pTol))
						return LineOverlapKind.PartialOverlap;
				}

				if (end1End2IsEqual)
				{
					if (star2Star1IsEqual)
					{
						if (end2End1IsEqual)
							return LineOverlapKind.Cv1ContainsCv2;
						if (!(Point3D.Distance(seg1End1on2, seg2Star2on1) < pTol))
							return LineOverlapKind.PartialOverlap;
					}

					if (end2End1IsEqual && !(Point3D.Distance(seg1End1on2, seg2End2on1) < pTol))
						return LineOverlapKind.PartialOverlap;
				}

				// Both ends of the second segment lie on the first, but neither end of the first
				// lies on the second.
				if (star2Star1IsEqual && end2End1IsEqual)
					return LineOverlapKind.Cv1ContainsCv2;

				return LineOverlapKind.NotOverlapped;
			}
			return LineOverlapKind.NotOverlapped;
		}

		/// <summary>
		/// Convenience overload that discards the three parameter outputs.
		/// </summary>
		internal static int ClassifyCurveOverlap(IGCurve cv1, IGCurve cv2, double pTol, ref bool reverseCrv)
		{
			double _, __, ___;
			return ClassifyCurveOverlap(cv1, cv2, pTol, ref reverseCrv, out _, out __, out ___);
		}

		/// <summary>
		/// Returns -1 when cv1 does not lie along cv2, 0 when the two curves span the same extent,
		/// and 1 when cv1 lies on cv2 without matching its ends. reverseCrv is set when cv1 runs
		/// against cv2; the out values are cv2 parameters of cv1's start, end and midpoint, and the
		/// end and midpoint values stay -1 after an early reject.
		/// </summary>
		internal static int ClassifyCurveOverlap(IGCurve cv1, IGCurve cv2, double pTol, ref bool reverseCrv, out double cr2ClpStart, out double cr2ClpEnd, out double cr2MidParam)
		{
			reverseCrv = false;
			cr2ClpEnd = cr2MidParam = -1;
			cv2.ClosestPointTo(cv1.StartPoint, out cr2ClpStart);

			// The tangent test runs before any distance test so that curves crossing at cv1's
			// start are rejected cheaply.
			if (Vector3D.AreParallel(cv1.StartTangent, cv2.TangentAt(cr2ClpStart), 0.001) == false)
			{
				if (cv2.IsClosed)
				{
					// On a closed cv2 a projection at a domain end lies on the seam, so the
					// tangent from the other side of the seam is also tried before rejecting.
					if (cv2.Domain.Low >= cr2ClpStart && Vector3D.AreParallel(cv1.StartTangent, cv2.EndTangent, 0.001) == false)
					{
						return -1;
					}

					if (cv2.Domain.High <= cr2ClpStart && Vector3D.AreParallel(cv1.StartTangent, cv2.StartTangent, 0.001) == false)
					{
						return -1;
					}
				}
				else
					return -1;
			}
			// cv1 is sampled at only three points, its start, end and domain midpoint, so it
			// counts as lying on cv2 when all three project within tolerance.
			cv2.ClosestPointTo(cv1.EndPoint, out cr2ClpEnd);
			cv2.ClosestPointTo(cv1.PointAt(cv1.Domain.Mid), out cr2MidParam);
			
			double cr1StPtToCr2StPtSqr = Point3D.DistanceSquared(cv2.PointAt(cr2ClpStart), cv1.StartPoint), cr1EndPtToCr2EndPtSqr = Point3D.DistanceSquared(cv2.PointAt(cr2ClpEnd), cv1.EndPoint),
				cr1MidPtToCr2MidPtSqr = Point3D.DistanceSquared(cv2.PointAt(cr2MidParam), cv1.PointAt(cv1.Domain.Mid));
			double pToleranceSquared = pTol * pTol;

			// Squaring a very small pTol, for example 1e-6 giving 1e-12, would make the tests
			// unreachable, so the squared tolerance is floored at ZERO_TOLERANCE.
			if (pToleranceSquared < ZERO_TOLERANCE)	// due to round-off error
				pToleranceSquared = ZERO_TOLERANCE;

			if (cr1StPtToCr2StPtSqr < pToleranceSquared && cr1EndPtToCr2EndPtSqr < pToleranceSquared && cr1MidPtToCr2MidPtSqr < pToleranceSquared)
			{
				Vector3D sampleTan1 = cv2.TangentAt(cr2MidParam);
				Vector3D sampleTan2 = cv1.TangentAt(cv1.Domain.Mid);

				// Opposite tangents at the midpoints mean cv1 runs backwards along cv2, so its
				// start is compared with cv2's end.
				if (Vector3D.AreOpposite(sampleTan1, sampleTan2, 0.001))
				{
					reverseCrv = true;
					if (Point3D.DistanceSquared(cv1.StartPoint, cv2.EndPoint) < pToleranceSquared && Point3D.DistanceSquared(cv1.EndPoint, cv2.StartPoint) < pToleranceSquared)
						return 0;
				}
				else
				{
					if (Point3D.DistanceSquared(cv1.StartPoint, cv2.StartPoint) < pToleranceSquared && Point3D.DistanceSquared(cv1.EndPoint, cv2.EndPoint) < pToleranceSquared)
						return 0;
				}

				// On a closed cv2 the start and end points coincide, so cv1 also counts as
				// covering it when each of its ends meets either end of cv2.
				if (cv2.IsClosed)
				{
					if (Point3D.DistanceSquared(cv1.StartPoint, cv2.EndPoint) < pToleranceSquared || Point3D.DistanceSquared(cv1.StartPoint, cv2.StartPoint) < pToleranceSquared)
					{
						if (Point3D.DistanceSquared(cv1.EndPoint, cv2.EndPoint) < pToleranceSquared || Point3D.DistanceSquared(cv1.EndPoint, cv2.StartPoint) < pToleranceSquared)
						{
							return 0;
						}
					}
				}
				return 1;
			}
			return -1;
		}
		#endregion

		#region Refine Loop

		/// <summary>
		/// Create dense Point3D to fit border of the arc based on step
		/// </summary>
		public static Point2D[] RefineLoop(Point2D[] loop)
		{
			// Walks the loop in consecutive pairs and appends points sampled about every 0.02
			// units along each piece.
			List<Point2D> points = new List<Point2D>();
			double tol = 0.02; // Size of the line

			for (int i = 0; i < loop.Length - 1; i++)
			{
				if (loop[i] is Point3D && loop[i + 1] is Point3D)
				{
					// Two consecutive Point3D entries mark a Bezier span: entries i to i+3 become
					// the four control points of a cubic NURBS with knots 0,0,0,0,1,1,1,1,
					// flattened to z = 0.
					GCurve cNC3D = new GCurve(3, new[] { 0.0, 0.0, 0.0, 0.0, 1.0, 1.0, 1.0, 1.0 }, new[] { new Point4D(loop[i].X, loop[i].Y, 0, 1), new Point4D(loop[i + 1].X, loop[i + 1].Y, 0, 1), new Point4D(loop[i + 2].X, loop[i + 2].Y, 0, 1), new Point4D(loop[i + 3].X, loop[i + 3].Y, 0, 1) }, true);

					Point3D[] arr = cNC3D.GetPointsByLength(tol);
					// The last sample of each piece is dropped because it is the first point of
					// the next piece.
					points.AddRange(arr.ToList().GetRange(0, arr.Length - 1));

					// Together with the loop increment, the next piece starts at entry i+3 when
					// entry i+4 is before the last entry and is not a Point3D, and at entry i+4
					// otherwise.
					if (i + 4 < loop.Length - 1 && !(loop[i + 4] is Point3D))
						i += 2;
					else
						i += 3;

				}
				else if (Point2D.DistanceSquared(loop[i], loop[i + 1]) > 0)
				{
					// Plain points are joined by straight lines; coincident neighbours are
					// skipped, which a squared distance of 0 detects.
					Point3D p1 = new Point3D(loop[i].X, loop[i].Y, 0);
					Point3D p2 = new Point3D(loop[i + 1].X, loop[i + 1].Y, 0);

					GLine lineNC3D = new GLine(p1, p2);

					Point3D[] arr = lineNC3D.GetPointsByLength(tol);
					points.AddRange(arr.ToList().GetRange(0, arr.Length - 1));
				}
			}

			return points.ToArray();
		}

		#endregion

		#region Tangent Lines

		/// <summary>
		/// Computes the line tangent to the two circles.
		/// </summary>
		/// <param name="c1">The first circle.</param>
		/// <param name="c2">The second circle.</param>
		public static GLine[] GetLinesTangentToTwoCircles(GCircle c1, GCircle c2)
		{
			// The circles must lie in one plane within 0.1, because the tangent construction works
			// in a single plane.
			if (!c1.IsInPlane(c2.Plane, 0.1))
			{
				throw new EyeshotException("Circles must be complanar.");
			}

			List<GLine> ret = new List<GLine>();
			double TAN_TOLERANCE;
			double rmax;

			GLine[] tangentArray;

			// rmax is the larger of the big radius and the center distance and scales the
			// tolerance used to check tangency points on arcs.
			int numTangents = ComputeTangentLines(c1, c2, out tangentArray, out rmax);

			TAN_TOLERANCE = rmax * RelativeTolerance;

			bool c1Arc = c1 is GArc;
			bool c2Arc = c2 is GArc;

			switch (numTangents)
			{
				case 0:

					// Circles are contained so no tangents exist.
					return new GLine[0];

				// Only slot 3 holds a line in this case, and the tangency point is that line's
				// midpoint rather than its ends.
				case 1:

					// Circles are contained but touch at one point.
					// Tangent line will pass through the tangency point.
					AddTangentLineIfValid(c1, c2, tangentArray[3], ret, false, c1Arc, c2Arc, TAN_TOLERANCE);
					break;

				case 2:

					// Circles intersect, only external tangents exist.
					AddTangentLineIfValid(c1, c2, tangentArray[0], ret, true, c1Arc, c2Arc, TAN_TOLERANCE);
					AddTangentLineIfValid(c1, c2, tangentArray[1], ret, true, c1Arc, c2Arc, TAN_TOLERANCE);
					break;

				case 3:

					// Circles touch at a point on the outside, the internal tangent passes
					// through the tangency point.
					AddTangentLineIfValid(c1, c2, tangentArray[0], ret, true, c1Arc, c2Arc, TAN_TOLERANCE);
					AddTangentLineIfValid(c1, c2, tangentArray[1], ret, true, c1Arc, c2Arc, TAN_TOLERANCE);
					AddTangentLineIfValid(c1, c2, tangentArray[2], ret, false, c1Arc, c2Arc, TAN_TOLERANCE);

					break;

				case 4:

					// Circles are apart, all four tangents exist.
					AddTangentLineIfValid(c1, c2, tangentArray[0], ret, true, c1Arc, c2Arc, TAN_TOLERANCE);
					AddTangentLineIfValid(c1, c2, tangentArray[1], ret, true, c1Arc, c2Arc, TAN_TOLERANCE);
					AddTangentLineIfValid(c1, c2, tangentArray[2], ret, true, c1Arc, c2Arc, TAN_TOLERANCE);
					AddTangentLineIfValid(c1, c2, tangentArray[3], ret, true, c1Arc, c2Arc, TAN_TOLERANCE);

					break;
			}

			return ret.ToArray();
		}

		/// <summary>
		/// Full circles accept every tangent; for an arc the tangency point must lie on the arc
		/// itself.
		/// </summary>
		private static void AddTangentLineIfValid(GCircle c1, GCircle c2, GLine l, List<GLine> ret, bool checkStartEnd, bool c1Arc, bool c2Arc, double tanTolerance)
		{
			// Separate tangents touch c1 at the line's start and c2 at its end, while a tangent
			// through a touching point touches both circles at its midpoint.
			if (checkStartEnd)
			{
				if (!c1Arc || l.StartPoint.IsOnCurve(c1, tanTolerance))
				{
					if (!c2Arc || l.EndPoint.IsOnCurve(c2, tanTolerance))
					{
						ret.Add(l);
					}
				}
			}
			else
			{
				if (!c1Arc || l.MidPoint.IsOnCurve(c1, tanTolerance))
				{
					if (!c2Arc || l.MidPoint.IsOnCurve(c2, tanTolerance))
					{
						ret.Add(l);
					}
				}
			}
		}

		/// <summary>
		/// Computes the line tangent to the two circles.
		/// </summary>
		/// 
		/// <returns>
		/// Number of tangent lines found
		/// </returns>
		/// 
		/// <param name="c1">The first circle.</param>
		/// <param name="c2">The second circle.</param>
		/// <param name="tangentArray">Array of resulting lines.</param>
		public static int GetLinesTangentToTwoCircles(GCircle c1, GCircle c2, out GLine[] tangentArray)
		{
			if (!c1.IsInPlane(c2.Plane, 0.1))
			{
				throw new EyeshotException("Circles must be complanar.");
			}

			double rmax;

			return ComputeTangentLines(c1, c2, out tangentArray, out rmax);
		}

		/// <summary>
		/// Fills slots 0 and 1 with external tangents, slot 2 with the internal tangent or tangents
		/// and slot 3 with the other internal tangent or with the single tangent of internally
		/// touching circles.
		/// </summary>
		private static int ComputeTangentLines(GCircle c1, GCircle c2, out GLine[] resLines, out double rmax)
		{
			resLines = new GLine[4];
			// The construction works from the bigger circle; isSwap records that c1 is the bigger
			// one so that each separate tangent can be reversed to start on c1 and end on c2.
			bool isSwap = (c1.Radius > c2.Radius);

			GCircle cBig = isSwap ? c1 : c2;
			GCircle cSmall = isSwap ? c2 : c1;

			double r1 = cBig.Radius;
			double r2 = cSmall.Radius;

			double d = cSmall.Center.DistanceTo(cBig.Center);
			rmax = Math.Max(r1, d);
			double TAN_TOLERANCE = rmax * RelativeTolerance;

			// No tangent exists when one circle lies strictly inside the other or when the centers
			// coincide.
			if (Compare(TAN_TOLERANCE, r1 - r2, d) > 0 || Compare(TAN_TOLERANCE, 0.0, d) == 0)
			{
				return 0;
			}

			// The circle built on the segment between the centers as diameter holds every point
			// that sees both centers at a right angle, which gives the tangency points.
			GLine l = new GLine((Point3D)cBig.Center.Clone(), (Point3D)cSmall.Center.Clone());
			GCircle circle1, circle2;

			// Find the apex
			circle1 = new GCircle(cBig.Plane, l.MidPoint, (d / 2));

			// For example, radii 3 and 1 with centers 10 apart give 10 > 4, so the circles are
			// apart and all four tangents exist.
			if (Compare(TAN_TOLERANCE, c1.Radius + c2.Radius, d) == -1)
			{
				// 4 tangents: 2 external and 2 internal

				ComputeTangentLinePair(cBig, cSmall, circle1, TAN_TOLERANCE, isSwap, out GLine[] result);

				// Get 2 internal
				circle2 = new GCircle(cBig.Plane, (Point3D)cBig.Center.Clone(), r1 + r2);
				// Intersecting with a circle of radius r1 + r2 around the big center gives the
				// points where lines from the small center touch that enlarged circle.
				IntersectionCircleCircle(circle1, circle2, circle1.Plane, out Point3D I1, out Point3D I2);

				GLine l1 = new GLine((Point3D)cSmall.Center.Clone(), (Point3D)I1.Clone());
				GLine l2 = new GLine((Point3D)cSmall.Center.Clone(), (Point3D)I2.Clone());

				// Each line is moved r2 toward the big center so that it touches both original
				// circles on opposite sides.
				Vector3D d1 = new Vector3D(I1, cBig.Center);
				Vector3D d2 = new Vector3D(I2, cBig.Center);

				d1.Normalize();
				d2.Normalize();

				l1.Translate(r2 * d1);
				l2.Translate(r2 * d2);

				// Reversing makes each line start on c1 and end on c2, as AddTangentLineIfValid
				// expects.
				if (isSwap)
				{
					l1.Reverse();
					l2.Reverse();
				}

				resLines[0] = result[0];
				resLines[1] = result[1];
				resLines[2] = l2;
				resLines[3] = l1;

				return 4;
			}
			else if (Compare(TAN_TOLERANCE, d, c1.Radius + c2.Radius) == 0)
			{
				// 3 tangents: 2 external and 1 internal

				ComputeTangentLinePair(cBig, cSmall, circle1, TAN_TOLERANCE, isSwap, out GLine[] result);

				// The contact point lies r1 from the big center toward the small one. The tangent
				// is drawn there across it, with half-length r1 on each side, so that its midpoint
				// is the contact point.
				Vector3D dir = l.StartTangent;
				Point3D p1 = (Point3D)cBig.Center.Clone() + r1 * dir;

				Vector3D lOrtho = Vector3D.Cross(dir, cSmall.Plane.AxisZ);
				lOrtho.Normalize();

				GLine l2 = new GLine(p1 + r1 * lOrtho, p1 - r1 * lOrtho);

				resLines[0] = result[0];
				resLines[1] = result[1];
				resLines[2] = l2;

				return 3;
			}
			else if (Compare(TAN_TOLERANCE, r1 - r2, d) == -1)
			{
				// 2 tangents: 2 external
				ComputeTangentLinePair(cBig, cSmall, circle1, TAN_TOLERANCE, isSwap, out GLine[] result);

				resLines[0] = result[0];
				resLines[1] = result[1];

				return 2;
			}
			else
			{
				// one tangent through the touching point
				Vector3D dir = l.StartTangent;
				// In the internally touching case the contact point is also r1 along the center
				// line, and the single tangent is stored in slot 3.
				Point3D p1 = cBig.Center + r1 * dir;

				Vector3D lOrtho = Vector3D.Cross(l.StartTangent, cSmall.Plane.AxisZ);
				lOrtho.Normalize();

				GLine l4 = new GLine(p1 + r1 * lOrtho, p1 - r1 * lOrtho);

				resLines[3] = l4;
			}

			return 1;
		}

		/// <summary>
		/// Returns the two external tangents, each starting on c1 and ending on c2.
		/// </summary>
		private static void ComputeTangentLinePair(GCircle cBig, GCircle cSmall, GCircle apexCircle, double TAN_TOLERANCE, bool isSwap, out GLine[] result)
		{
			result = new GLine[2];

			// Equal radii leave no circle of radius r1 - r2 to intersect, so the center line
			// itself is shifted sideways by the radius in both directions.
			bool isEqualRadii = Compare(TAN_TOLERANCE, cBig.Radius, cSmall.Radius) == 0;

			// Get 2 external
			GLine l1, l2;

			Vector3D d1, d2;

			if (isEqualRadii)
			{
				// Normal
				l1 = new GLine((Point3D)cSmall.Center.Clone(), (Point3D)cBig.Center.Clone());

				l2 = (GLine)l1.Clone();

				d2 = Vector3D.Cross(new Vector3D((Point3D)cSmall.Center.Clone(), (Point3D)cBig.Center.Clone()), cSmall.Plane.AxisZ);

				d2.Normalize();
				d1 = -1 * d2;
			}
			else
			{
				// Lines from the small center that touch a circle of radius r1 - r2 around the big
				// center are parallel to the external tangents.
				GCircle circle = new GCircle(cBig.Plane, (Point3D)cBig.Center.Clone(), cBig.Radius - cSmall.Radius);
				IntersectionCircleCircle(apexCircle, circle, apexCircle.Plane, out Point3D E1, out Point3D E2);

				l1 = new GLine((Point3D)cSmall.Center.Clone(), E1);
				l2 = new GLine((Point3D)cSmall.Center.Clone(), E2);

				d1 = new Vector3D((Point3D)cBig.Center.Clone(), (Point3D)E1.Clone());
				d2 = new Vector3D((Point3D)cBig.Center.Clone(), (Point3D)E2.Clone());

				d1.Normalize();
				d2.Normalize();
			}

			// Moving each line outward by the small radius along its radial direction puts it on
			// both original circles.
			l1.Translate(cSmall.Radius * d1);
			l2.Translate(cSmall.Radius * d2);

			// After reversal the two lines are stored in swapped slots.
			if (isSwap)
			{
				l1.Reverse();
				l2.Reverse();

				result[0] = l2;
				result[1] = l1;
			}
			else
			{
				result[0] = l1;
				result[1] = l2;
			}
		}

		#endregion

		#region Tangent Circles

		/// <summary>
		/// Computes the circles of the given radius tangent to the two circles.
		/// </summary>
		/// <param name="c1">The first circle.</param>
		/// <param name="c2">The second circle.</param>
		/// <param name="radius">The radius of the tangent circles.</param>
		/// <param name="trim">when false overlapping arcs are left intact.</param>
		public static GCircle[] GetCirclesTangentToTwoCircles(GCircle c1, GCircle c2, double radius, bool trim, bool flip = false)
		{
			// ComputeTangentCircles is called once with true and once with false, and the
			// candidates from both calls are pooled; remainder from the second call sets the
			// tolerance.
			int res1 = ComputeTangentCircles(c1, c2, radius, true, out GCircle[] result1, out double remainder);
			int res = ComputeTangentCircles(c1, c2, radius, false, out GCircle[] result, out remainder);
			double tol = remainder * RelativeTolerance;

			List<GCircle> final = new List<GCircle>(res1 + res);

			int firstArrayLength = result1.Length;
			int totalLength = firstArrayLength + result.Length;

			for (int i = 0; i < totalLength; i++)
			{
				GCircle c = i < firstArrayLength ? result1[i] : result[i - firstArrayLength];

				// Empty slots are skipped and each candidate must pass IsValidTangentCircle
				// against both inputs, with arcs flagged for that check.
				if (c != null && IsValidTangentCircle(c1, c2, c, c1 is GArc, c2 is GArc, tol))
				{
					final.Add(c);
				}
			}

			if (trim)
			{
				// trim if overlaps parent arc
				for (int i = 0; i < final.Count; i++)
				{
					GCircle c = final[i];
					Vector3D v = new Vector3D((Point3D)c.Center.Clone(), (Point3D)c2.Center.Clone());
					v.Normalize();

					// v points from the tangent circle toward c2's center, and it is turned away
					// when c2 is larger and the tangent circle's center lies inside c2.
					if (c2.Radius > c.Radius && c2.Radius > c.Center.DistanceTo(c2.Center))
						v.Negate();

					// The point on the circle along v, together with flip, is passed to
					// CreateArcFromCircle, and the resulting arc replaces the circle in the list.
					CreateArcFromCircle(c.Center + c.Radius * v, final[i], out GArc myOut, flip);
					final[i] = myOut;
				}
			}

			return final.ToArray();
		}
		#endregion
	}
}
