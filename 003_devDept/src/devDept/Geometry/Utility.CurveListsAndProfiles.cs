using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Geometry.Entities;

namespace devDept.Geometry
{
    public partial class Utility
    {
        /// <summary>Adds the intersections found from the curves' start and end parameters to the point list, when they fall within both curve domains.</summary>
		private static void CollectJunctionPoints(devDept.Geometry.Entities.GCurve obj1, devDept.Geometry.Entities.GCurve obj2, System.Collections.Generic.List<Point3D> pList, double Radius, double Tol)
		{
			InterPoint ip;
			Interval domain1 = obj1.Domain;
			Interval domain2 = obj2.Domain;
			// Intersections are searched twice, seeded once from both low ends and once from both
			// high ends, so a junction at either end of the curves is found.
			if (GCurve.FindIntersection(obj1, obj2, domain1.Low, domain2.Low, out ip, Radius, Tol)
				&& (ip.u > domain1.Low || AreEqual(ip.u, domain1.Low, 10.0 * domain1.Length))
				&& (ip.u <= domain1.High || AreEqual(ip.u, domain1.High, 10.0 * domain1.Length))
				&& (ip.s >= domain2.Low || AreEqual(ip.s, domain2.Low, 10.0 * domain2.Length))
				&& (ip.s <= domain2.High || AreEqual(ip.s, domain2.High, 10.0 * domain2.Length)))
			{
				// Junctions within RelativeTolerance of an existing point, scaled by Radius, are
				// dropped, so both searches finding the same point add it once.
				AddDistinctPoint(ip, pList, Radius, false);
			}

			if (GCurve.FindIntersection(obj1, obj2, domain1.High, domain2.High, out ip, Radius, Tol)
				&& (ip.u > domain1.Low || AreEqual(ip.u, domain1.Low, 10.0 * domain1.Length))
				&& (ip.u <= domain1.High || AreEqual(ip.u, domain1.High, 10.0 * domain1.Length))
				&& (ip.s >= domain2.Low || AreEqual(ip.s, domain2.Low, 10.0 * domain2.Length))
				&& (ip.s <= domain2.High || AreEqual(ip.s, domain2.High, 10.0 * domain2.Length)))
			{
				AddDistinctPoint(ip, pList, Radius, false);
			}
        }

        /// <summary>Gets the smaller bounding box diagonal of two curves; points count as infinitely large.</summary>
		internal static double MinBoundingDiagonal(devDept.Geometry.Entities.IGCurve crv1, devDept.Geometry.Entities.IGCurve crv2)
		{
			double diagFirst;
			double diagSecond;
			// A point has no useful diagonal, so it gets MaxValue and the other curve's diagonal
			// wins in Math.Min; two points give MaxValue.
			if (crv1 is Geometry.Entities.GPoint){
                diagFirst = double.MaxValue;
            }else {
				Point3D pt, pt2;
				Size3D size;
				((GEntity)crv1).GetBoundingBox(out pt, out pt2, out size);
				diagFirst = size.Diagonal;
			}
			if (crv2 is Geometry.Entities.GPoint){
                diagSecond = double.MaxValue;
            }else {
				Point3D pt, pt2;
				Size3D size;
				((GEntity)crv2).GetBoundingBox(out pt, out pt2, out size);
				diagSecond = size.Diagonal;
			}
			return Math.Min(diagFirst, diagSecond);
        }

        /// <summary>Gets maximum gap.</summary>
		/// <param name="closed">Indicates whether it is a closed profile.</param>
		public static double GetMaxGap(System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> sorted, bool closed)
		{
            // A single curve has no joins to measure, so its own open end gap is ignored even when
            // closed is true.
            if (sorted.Count == 1)
            {
                return 0;
            }

			// Squared distances are compared and the root is taken once at the end; with an empty
			// list max stays MinValue and Math.Sqrt returns NaN.
			double max = double.MinValue;
			double dist;
			int i;
			devDept.Geometry.Entities.IGCurve cur, next;
			if (closed)
			{
				// For closed profiles the gap from the last curve's end back to the first curve's
				// start also counts.
				cur = sorted.Last();
				next = sorted.First();
                dist = Point3D.DistanceSquared(next.StartPoint, cur.EndPoint);
                if (dist > max)
                {
					max = dist;
				}
			}
			for (i = 0; i < sorted.Count - 1; i++)
			{
				cur = sorted[i];
				next = sorted[i + 1];
                dist = Point3D.DistanceSquared(cur.EndPoint, next.StartPoint);
                if (dist > max)
                {
					max = dist;
				}
			}
			return Math.Sqrt(max);
		}

        /// <summary>Projects generatrix onto a plane having loc as origin and containing the axis. Also the axis segment from loc to loc + axis is returned</summary>
		public static void ProjectGeneratrix(Point3D loc, Vector3D axis, ref devDept.Geometry.Entities.IGCurve generatrix, out Vector3D refDir, out Segment3D axisSeg)
		{
			axisSeg = new Segment3D(loc, (loc + axis));
			devDept.Geometry.Entities.GCurve generatrixGCrv = generatrix.GetNurbsForm();
			double maxDeviation;
			// The plane is built from the axis and the direction of largest deviation from the
			// axis segment, so the projected generatrix keeps its widest extent.
			refDir = generatrixGCrv.FindMaxDeviationDirection(axisSeg, out maxDeviation);
			Plane plane = new Plane(loc, refDir, axis);
			GCurve projected = generatrixGCrv.ProjectOn(plane);
			generatrixGCrv = projected;
			generatrix = projected;
			// When Promote returns a simpler curve type it replaces the NURBS projection;
			// otherwise the projected GCurve is kept.
			devDept.Geometry.Entities.IGCurve promoted = generatrixGCrv.Promote();
			if (promoted != null)
			{
				generatrix = promoted;
			}
		}

        /// <summary>Build the shortest curve logically representing the given curves.</summary>
		public static devDept.Geometry.Entities.IGCurve SmartAdd(System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> curveList, bool sortAndOrient = false)
		{
            if (curveList.Count == 0)
            {
                return null;
            }

            // Only multiple curves are wrapped in a composite; a single curve is returned as is,
            // so sortAndOrient has no effect on it.
            if (curveList.Count > 1)
            {
                return new Geometry.Entities.GCompositeCurve(curveList, sortAndOrient);
            }

            return curveList[0];
		}

        /// <summary>Detects profiles holding circles where two joins with opposite tangents meet at the same point.</summary>
		internal static bool HasOppositeTangentJoins(System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> crvs)
		{
			int i = crvs.Count;
			if (i == 1){
                return false;
            }

            int countCircles = 0;
			foreach (devDept.Geometry.Entities.IGCurve crv in crvs)
			{
                if (crv is Geometry.Entities.GCircle)
                {
                    countCircles++;
                }
            }

            int countIrregular = 0;
			Point3D minimalPoint = null;
			// The check runs only when a circle is present and there are at least three curves.
			if (countCircles > 0 && i > 2)
			{
				// The closing join from the last curve to the first is tested first, so its end
				// point can pair with a later opposite join.
				if (Vector3D.AreOpposite((crvs[i - 1]).EndTangent, (crvs[0]).StartTangent))
				{
					countIrregular++;
					minimalPoint = (crvs[i - 1]).EndPoint;
				}
				int i2;
				for (i2 = 0; i2 < i - 1; i2++)
				{
					devDept.Geometry.Entities.IGCurve crv1 = crvs[i2];
					devDept.Geometry.Entities.IGCurve crv2 = crvs[i2 + 1];
					if (!Vector3D.AreOpposite(crv1.EndTangent, crv2.StartTangent))
					{
						continue;
					}
					countIrregular++;
					Point3D endPoint = crv1.EndPoint;
					// Only the second opposite join is compared with the previous one's point; a
					// third or later join never returns true.
					if (countIrregular == 2 && endPoint == minimalPoint)
					{
						return true;
					}
					minimalPoint = endPoint;
				}
				return false;
			}
			return false;
        }

        /// <summary>Bounding box as a GMesh box</summary>
		internal static devDept.Geometry.Entities.GMesh CreateBoxBetween(Point3D first, Point3D second)
		{
			// The box starts at the origin with the extents between the two points and is then
			// moved to first, so first is taken as the minimum corner.
			Size3D size = new Size3D(first, second);
			devDept.Geometry.Entities.GMesh boundingBox = devDept.Geometry.Entities.GMesh.CreateBox(size.X, size.Y, size.Z);
			boundingBox.Translate(first.X, first.Y, first.Z);
			return boundingBox;
        }

        /// <summary>Detects two loops made only of circular trim curves whose first edges start at the same point.</summary>
        internal static bool AreCoincidentCircularPair(System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> b)
		{
			if (b.Count != 2){
                return false;
            }

			foreach (devDept.Geometry.Entities.IGCurve crv in b)
			{
				foreach (devDept.Geometry.Entities.IGCurve it2 in crv.GetIndividualCurves())
				{
					// Every individual curve is cast to GTrimCurve, so both loops must consist
					// only of trim curves.
					if (!(((Geometry.Entities.GTrimCurve)((object)it2)).Edge is Geometry.Entities.GCircle))
					{
						return false;
					}
                }
            }

			devDept.Geometry.Entities.IGCurve first = b[0].GetIndividualCurves().First();
			devDept.Geometry.Entities.IGCurve second = b[1].GetIndividualCurves().First();
			if (((Geometry.Entities.GTrimCurve)((object)first)).Edge.StartPoint == ((Geometry.Entities.GTrimCurve)((object)second)).Edge.StartPoint){
                return true;
            }

            return false;
        }

        /// <summary>Finds the indices of inner loops holding a circle that lies close to the outer loop.</summary>
		internal static System.Collections.Generic.List<int> FindCircleHoleIndices(devDept.Geometry.Entities.GPlanarSurface plSurf, System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> curveLoops)
		{
			List<int> idx = new List<int>();
			if (curveLoops.Count < 2){
				return idx;
            }

			devDept.Geometry.Entities.IGCurve curveLoop0 = curveLoops[0];
			int i;
			for (i = 1; i < curveLoops.Count; i++)
			{
				foreach (devDept.Geometry.Entities.IGCurve crv in curveLoops[i].GetIndividualCurves())
				{
					Geometry.Entities.GTrimCurve trimCurve = (Geometry.Entities.GTrimCurve)((object)crv);
					if (!(trimCurve.Edge is Geometry.Entities.GCircle))
					{
                        continue;
                    }

                    double v;
					double u;
					// The circle center is projected into the surface's parameter space, and the
					// outer loop is measured there.
					plSurf.Project(((devDept.Geometry.Entities.GCircle)trimCurve.Edge).Center, out u, out v);
					Point3D center = new Point3D(u, v);
					double u2;
					curveLoop0.ClosestPointTo(center, out u2);
					// The tolerance equals the radius, so a circle counts as close when the outer
					// loop is within up to twice its radius from the center; one circle is enough
					// to mark the loop.
					if (!Utility.AreEqual(((devDept.Geometry.Entities.GCircle)trimCurve.Edge).Radius, Point3D.Distance(curveLoop0.PointAt(u2), center), ((devDept.Geometry.Entities.GCircle)trimCurve.Edge).Radius))
					{
                        continue;
                    }

                    idx.Add(i);
					break;
				}
			}

			return idx;
        }

        /// <summary>Removes overlapping segments from semi-local polygon representation.</summary>
		/// <returns><see langword="true"/> if <paramref name="trPoly"/> has been altered, <see langword="false"/> otherwise.</returns>
		internal static bool RemoveOverlappingPolygonPoints(ref Point2D[] trPoly)
		{
			// The scan works on a copy, and trPoly is replaced only when something was removed, so
			// the caller's array stays untouched otherwise.
			List<Point2D> newPoly = new List<Point2D>(trPoly);
			int n = trPoly.Length;
			bool changed = false;
			int i;
			for (i = 0; i < n - 1; i++)
			{
				// Points with TrimCurveIndex -1 do not belong to a trim curve and are never
				// removed; segments touching them are skipped.
				if (((Geometry.Entities.GSurface.PolygonPoint)newPoly[i]).TrimCurveIndex == -1 || ((Geometry.Entities.GSurface.PolygonPoint)newPoly[i + 1]).TrimCurveIndex == -1)
				{
                    continue;
                }

				Segment2D poly = new Segment2D((newPoly[i]), (newPoly[i + 1]));
				int j;
				// For the last segments the partner segment wraps to the start of the polygon, so
				// the closing join is compared with the first edges.
				if (i == n - 3)
				{
					j = 0;
				}
				else if (i == n - 2)
				{
					j = 1;
				}
				else
				{
					j = i + 2;
				}
				if (((Geometry.Entities.GSurface.PolygonPoint)newPoly[j]).TrimCurveIndex == -1 || ((Geometry.Entities.GSurface.PolygonPoint)newPoly[j + 1]).TrimCurveIndex == -1)
				{
                    continue;
                }
				Segment2D other = new Segment2D((newPoly[j]), (newPoly[j + 1]));
				double fraction, otherFraction;
				Point2D intersectionPoint;
				if (!Segment2D.IntersectionLineInternal(other, poly, out fraction, out otherFraction, out intersectionPoint))
				{
					continue;
				}

				// Fractions are accepted up to 1e-9 outside [0, 1], so joins at exact segment ends
				// still count as intersections; larger overshoots mean the segments do not touch.
				bool isFractionOutOfBounds = fraction < -1e-9 || fraction > (1 + 1e-9);
				bool isOtherFractionOutOfBounds = otherFraction < -1e-9 || otherFraction > (1 + 1e-9);
				if (isFractionOutOfBounds || isOtherFractionOutOfBounds)
				{
					continue;
				}
				// The two cases below are asymmetric: the first removes the start of the other
				// segment when poly reaches into it, the second removes the shared point after
				// poly when the other segment ends on poly's start.
				bool isFractionWithinBounds = fraction > 1e-9 && fraction <= 1;
				bool isOtherFractionWithinBounds = otherFraction >= 0 && otherFraction < (1 - 1e-9);
				bool isFractionZero = fraction > -1e-9 && fraction < 1e-9;
				bool isOtherFractionOne = otherFraction > (1 - 1e-9) && otherFraction < (1 + 1e-9);
				if (!(isFractionWithinBounds && isOtherFractionWithinBounds)){
					if (isFractionWithinBounds && isOtherFractionOne)
					{
						newPoly.RemoveAt(j);
						changed = true;
						n = newPoly.Count;
						// Each removal shifts every later index, so the scan restarts from i = 0
						// (the loop increment turns -1 into 0) with the new count n.
						i = -1;
					}
					if (isFractionZero && isOtherFractionWithinBounds)
					{
						newPoly.RemoveAt(i + 1);
						changed = true;
						n = newPoly.Count;
						i = -1;
					}
            }
            }

			if (changed)
			{
				trPoly = newPoly.ToArray();
			}

			return changed;
		}

		/// <summary>Checks if the point is equal to another point or inserted inside another point with a tolerance.</summary>
		/// <returns><see langword="true"/> if the point was added, <see langword="false"/> otherwise.</returns>
		internal static bool AddDistinctPoint(Point3D newPoint, System.Collections.Generic.List<Point3D> pList, double Radius, bool replaceIfMatch)
		{
            // With replaceIfMatch the point is appended without the distinct check, so duplicates
            // are possible.
            if (replaceIfMatch)
			{
				pList.Add(newPoint);
				return true;
			}

            if (pList.Count == 0)
            {
                pList.Add(newPoint);
				return true;
			}

            foreach (Point3D point in pList)
            {
                // Distance is divided by Radius, so Radius must be non-zero; with Radius 10 and
                // RelativeTolerance 1e-4, points closer than 0.001 count as equal.
                if ((Point3D.Distance(point, newPoint)) / Radius < RelativeTolerance)
                {
                    return false;
                }
            }
            pList.Add(newPoint);
            return true;
        }

        /// <summary>Utility method to encapsulate tolerance check.</summary>
		internal static bool AreRelativelyEqualTol3(double first, double second, double divider)
		{
			return Math.Abs(second - first) / divider < 0.001;
        }

        /// <summary>Utility method to encapsulate tolerance check.</summary>
		internal static bool AreRelativelyEqualTol4(double first, double second, double divider)
		{
			return Math.Abs(second - first) / divider < 0.0001;
        }

        /// <summary>Utility method to encapsulate tolerance check.</summary>
		internal static bool AreRelativelyEqualTol5(double first, double second, double divider)
		{
			return Math.Abs(second - first) / divider < 0.00001;
        }

        /// <summary>Utility method to encapsulate tolerance check.</summary>
		internal static bool AreRelativelyEqualTol6(double first, double second, double divider)
		{
			return Math.Abs(second - first) / divider < 1e-006;
        }

        /// <summary>Checks whether the point lies on the segment within tolerance.</summary>
		internal static bool IsPointOnSegment(Point3D point, Segment3D normal)
		{
			return Math.Abs(point.DistanceTo(normal)) < Utility.AngularTolerance;
        }

        private static bool IsPointOnSegment(Plane plane, Point2D point, Segment3D normal)
        {
            var v3 = plane.PointAt(point);
            return IsPointOnSegment(v3, normal);
        }

        /// <summary>Gets the number of CPU cores available and splits array in given number of chunks.</summary>
		/// <param name="len">The array length.</param>
		/// <param name="startIndex">The array of start indices.</param>
		/// <param name="endIndex">The array of end indices.</param>
		/// <returns>The number of CPU cores.</returns>
		/// <remarks>The number of CPU is the length of <paramref name="startIndex"/> and <paramref name="endIndex"/> parameters arrays.</remarks>
		public static int GetCpuCount(int len, out int[] startIndex, out int[] endIndex)
		{
			int cpuCount = Environment.ProcessorCount;
			// Never uses more chunks than items, so each chunk gets at least one item; len 0 makes
			// cpuCount 0 and the division throws.
			if (cpuCount > len)
			{
				cpuCount = len;
			}
			// Example: len 10 on 4 cores gives chunk 2 and leftover 2, so ranges are 0-2, 2-4, 4-6
			// and 6-10 with exclusive ends.
			int chunk = len / cpuCount; 	// Size of each data chunk
			int leftover = len % cpuCount;	// We allocates leftover items to last chunk

			startIndex = new int[cpuCount];
			endIndex = new int[cpuCount];
			int i;
			for (i = 0; i < cpuCount; i++)
			{
				startIndex[i] = chunk * i;
				endIndex[i] = chunk * (i + 1);
				if (i == cpuCount - 1 && leftover > 0)
				{
					endIndex[i] += leftover;
				}
			}

			return cpuCount;
		}

        /// <summary>Check if point list is given in a clockwise way or anti-clockwise. Expects de facto planar curve.</summary>
		/// <param name="t">Transformation used to transform points back to the base plane (e.g. XY) before applying the algorithm.</param>
		/// <param name="points">Point list.</param>
		/// <returns><see langword="true"/> if the polyline is oriented clockwise, <see langword="false"/> if anti-clockwise.</returns>
		internal static bool IsProjectedClockwise(Geometry.Transformation t, Point3D[] points)
		{
			Point2D[] p2d = new Point2D[(points.Length)];
			int i;
			for (i = 0; i < points.Length; i++)
			{
				p2d[i] = t * points[i];
			}

			return Utility.IsOrientedClockwise(p2d);
		}


        /// <summary>Check if point list is given in a clockwise way or anti-clockwise. Expects de facto planar curve.</summary>
		/// <param name="ptString">Points.</param>
		/// <param name="plane">Plane where points should be flattened.</param>
		/// <returns><see langword="true"/> if the polyline is oriented clockwise, <see langword="false"/> if anti-clockwise.</returns>
		internal static bool IsProjectedClockwise(System.Collections.Generic.IList<Point3D> ptString, devDept.Geometry.Plane plane)
		{
			Point2D[] p2d = new Point2D[ptString.Count];
			for (int i = 0; i < ptString.Count; i++)
			{
				p2d[i] = plane.Project(ptString[i]);
			}

			return Utility.IsOrientedClockwise(p2d);
        }


        /// <summary>Computes string of points that approximate the given curve with decent accuracy.</summary>
		internal static System.Collections.Generic.List<Point3D> CollectCurvePoints(System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> curves)
		{
			List<Point3D> pointString = new List<Point3D>();
			for (int i = 0; i < curves.Count; i++)
			{
				devDept.Geometry.Entities.IGCurve crv = curves[i];
				if (crv is Geometry.Entities.GLine)
				{
					pointString.Add(crv.StartPoint);
				}
				else if (crv is Geometry.Entities.GCurve)
				{
					// The last control point of each curve is skipped because it is the next
					// curve's first point; the last curve's end is added after the loop.
					for (int j = 0; j < ((devDept.Geometry.Entities.GCurve)crv).ControlPoints2.Length - 1; j++)
					{
						pointString.Add(((Geometry.Entities.GCurve)crv).ControlPoints2[j].Euclid);
					}
                }
                else if (crv is Geometry.Entities.GLinearPath)
				{
					for (int j = 0; j < ((devDept.Geometry.Entities.GLinearPath)crv).Vertices.Length - 1; j++)
					{
						pointString.Add(((Geometry.Entities.GLinearPath)crv).Vertices[j]);
					}
                }
                else if (crv is Geometry.Entities.GCircle || crv is Geometry.Entities.GEllipse)
                {
                    // No need to ellaborate anything other then start point and approximate point from middle

                    pointString.Add(crv.StartPoint);
					pointString.Add(crv.PointAt(crv.Domain.Mid));
				}
            }

            // Adds the final end point that every branch above leaves out; throws on an empty
            // list.
            pointString.Add(curves[curves.Count - 1].EndPoint);
			return pointString;
        }

		/// <summary>Tessellates the curves and checks the reference tangent against the resulting points.</summary>
		internal static void TessellateWithProfileCheck(devDept.Geometry.Entities.IGCurve refCurve, System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> initialCurves
			, Vector3D refCurveEndTangent, Point3D refCurveEndPoint
            , double tol
			, out System.Collections.Generic.IList<Point3D> firstSegmentPoints, out System.Collections.Generic.IList<System.Collections.Generic.IList<Point3D>> remainderPoints
			, out bool orientedClockwise
			, bool throwOnCritical)
		{
			Tessellate(refCurve, initialCurves, tol, out firstSegmentPoints, out remainderPoints);
			orientedClockwise = TestProfileHit(firstSegmentPoints, refCurveEndTangent, refCurveEndPoint, throwOnCritical);
		}

        
        /// <summary>Checks whether both end points lie on the reference tangent and, if not, that the planar profile is closed.</summary>
		internal static bool TestProfileHit(Geometry.Plane plane, System.Collections.Generic.IList<Geometry.Point2D> pointString,
			Vector3D refCurveEndTangent, Point3D refCurveEndPoint,
			bool checkClosedProfile)
		{
			// Both end points must lie on the tangent line from the reference end point; the
			// result is named as orientation though it is an on-line test.
			bool orientedClockwise = AreEndpointsOnSegment(plane, refCurveEndTangent, refCurveEndPoint, pointString);

            // Basic check for consistent coordinates.
            if (!orientedClockwise && checkClosedProfile && !IsClosedProfile(pointString))
            {
                throw new devDept.Eyeshot.EyeshotException(errorMessage);
            }

            return orientedClockwise;
        }


        /// <summary>Checks whether a point lies on the reference tangent and, if not, that the profile is closed.</summary>
		internal static bool TestProfileHit(System.Collections.Generic.IList<Geometry.Point3D> pointString, Geometry.Vector3D refCurveEndTangent, Geometry.Point3D refCurveEndPoint, bool checkClosedProfile)
		{
			// Any single point on the tangent line is enough here, unlike the planar overload that
			// needs both end points.
			bool orientedClockwise = ContainsPointOnSegment(pointString, refCurveEndTangent, refCurveEndPoint);
            if (!orientedClockwise && checkClosedProfile && !IsClosedProfile(pointString))
            {
                throw new devDept.Eyeshot.EyeshotException(errorMessage);
            }

            return orientedClockwise;
        }

        /// <summary>Checks whether any point lies on the segment along the reference tangent from the reference point.</summary>
		internal static bool ContainsPointOnSegment(System.Collections.Generic.IList<Geometry.Point3D> pointString, Geometry.Vector3D refCurveEndTangent, Geometry.Point3D refCurveEndPoint)
		{
			Segment3D normal = new Segment3D(refCurveEndPoint, (refCurveEndPoint + refCurveEndTangent));
			int i;
			for (i = 0; i < pointString.Count; i++)
			{
				if (Utility.IsPointOnSegment((pointString[i]), normal))
				{
					return true;
				}
			}

			return false;
        }

        internal static bool AreEndpointsOnSegment(Plane plane, Vector3D refCurveEndTangent, Point3D refCurveEndPoint, System.Collections.Generic.IList<Point2D> curvePointString)
        {
            Segment3D normal = new Segment3D(refCurveEndPoint, refCurveEndPoint + refCurveEndTangent);
            bool r1 = Utility.IsPointOnSegment(plane, curvePointString[0], normal);
            bool r2 = Utility.IsPointOnSegment(plane, curvePointString[curvePointString.Count - 1], normal);

            return r1 && r2;
        }

        /// <summary>Wrapper method to compute string of points that approximates curve shape.</summary>
		internal static void Tessellate(devDept.Geometry.Entities.IGCurve cr
            , System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> islands, double tol
            , out System.Collections.Generic.IList<Point3D> firstSegmentPoints
            , out System.Collections.Generic.IList<System.Collections.Generic.IList<Point3D>> remainderPoints)
		{
            Tessellate(cr, islands, new ComputeTessellationParams(tol, PI_6, 0, false), out firstSegmentPoints, out remainderPoints);
        }

        /// <summary>Wrapper method to compute string of points that approximates curve shape.</summary>
        internal static void Tessellate(devDept.Geometry.Entities.IGCurve cr
            , System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> islands
            , devDept.Geometry.ComputeTessellationParams tessellationParams
            , out System.Collections.Generic.IList<Point3D> firstSegmentPoints
            , out System.Collections.Generic.IList<System.Collections.Generic.IList<Point3D>> remainderPoints)
        {
            Point3D[] pts = ((GEntity)cr).Tessellate(tessellationParams);
            firstSegmentPoints = pts;

            if (islands != null)
            {
                remainderPoints = new List<System.Collections.Generic.IList<Point3D>>();
                for (int i = 0; i < islands.Count; i++)
                {
                    pts = ((GEntity)islands[i]).Tessellate(tessellationParams);
                    remainderPoints.Add(pts);
                }
            }
            else
            {
                // A null islands list gives null, not an empty list, so callers must check
                // remainderPoints.
                remainderPoints = null; // Void remainder region
            }
        }

        /// <summary>Flips triangles (use case is inside out normals represented in a mesh)</summary>
        /// <param name="triangles">Gets or sets the triangles collection of the mesh.</param>
        public static void FlipTriangles(System.Collections.Generic.IList<Geometry.IndexTriangle> triangles)
        {
            // An empty list returns early because triangles[0] is read below to pick the optional
            // swaps.
            if (triangles == null || triangles.Count == 0)
            {
                return;
            }

            int i;
			for (i = 0; i < triangles.Count; i++)
			{
				IndexTriangle tr = triangles[i];
				// Swapping V2 and V3 reverses the winding and so the facing normal; V1 stays in
				// place.
				int tmp = tr.V2;
				tr.V2 = tr.V3;
				tr.V3 = tmp;
			}

			// Only the first triangle's type is checked, so all triangles are assumed to share it;
			// a mixed list would fail in the cast.
			if (triangles[0] is Geometry.ITriangleSupportsTextureCoords)
			{
				for (i = 0; i < triangles.Count; i++)
				{
					ITriangleSupportsTextureCoords itriangle = (ITriangleSupportsTextureCoords)triangles[i];
					int tmp = itriangle.T2;
					itriangle.T2 = itriangle.T3;
					itriangle.T3 = tmp;
				}
			}

			if (triangles[0] is Geometry.ITriangleSupportsNormals)
			{
				for (i = 0; i < triangles.Count; i++)
				{
					ITriangleSupportsNormals itriangle = (ITriangleSupportsNormals)triangles[i];
					int tmp = itriangle.N2;
					itriangle.N2 = itriangle.N3;
					itriangle.N3 = tmp;
				}
			}
		}

        /// <summary>Calculates curve tangent in an end point.</summary>
		/// <param name="atEnd"><see langword="true"/> if curve tangent on end point has to be calculated, <see langword="false"/> for start point.</param>
		internal static Vector3D GetEndTangent(devDept.Geometry.Entities.IGCurve crv, bool atEnd)
		{
			if (crv is Geometry.Entities.GLine)
			{
				return ((GLine)crv).Tangent;
			}
            else if (crv is Geometry.Entities.GArc)
            {
                GArc crvBoundary = (GArc)crv;
                double b;
                b = atEnd ? crvBoundary.Domain.t1 : crvBoundary.Domain.t0;
                return crvBoundary.TangentAt(b);
            }
			else if (crv is Geometry.Entities.GCircle)
			{
				// Full circles and ellipses return the start tangent even when atEnd is true,
				// since start and end coincide.
				return ((GCircle)crv).StartTangent;
			}else if (crv is GEllipticalArc)
            {
				GEllipticalArc crvBoundary = (GEllipticalArc)crv;
				double b;
				b = atEnd ? crvBoundary.Domain.t1 : crvBoundary.Domain.t0;
				return crvBoundary.TangentAt(b);
			}
			else if (crv is GEllipse)
			{
				return ((GEllipse)crv).StartTangent;
			}
			else if (crv is GLinearPath)
			{
				GLinearPath crvBoundary = (GLinearPath)crv;
				double b;
				b = atEnd ? crvBoundary.Domain.t1 : crvBoundary.Domain.t0;
				return crvBoundary.TangentAt(b);
			}
			else if (crv is GCurve)
			{
				GCurve crvBoundary = (GCurve)crv;
				double b;
				// GCurve uses Low/High while the other types use t0/t1 for their domain limits.
				b = atEnd ? crvBoundary.Domain.High : crvBoundary.Domain.Low;
				return crvBoundary.TangentAt(b);
			}

			throw new devDept.Eyeshot.EyeshotException(StringLookup.cvd(894742069) + crv.GetType());
		}


        /// <summary>Rotates the curve to sweep along the frames of the reference curve.</summary>
		/// <param name="curveToSweep">First profile segment, rotated by the call.</param>
		/// <param name="refCurve"><see cref="Geometry.Entities.IGCurve"/> used to determine reference plane.</param>
		/// <param name="lastCurve">Last profile segment used to rotate result.</param>
		/// <param name="cPlane"><see cref="Geometry.Plane"/> that gets updated after the call</param>
		/// <param name="method">Sweep method used to compute the frames.</param>
		/// <param name="updateRefPlane">Sets whether the reference plane argument should be updated after reference plane calculation.</param>
		internal static void RotateAlongSweep(devDept.Geometry.Entities.IGCurve curveToSweep, devDept.Geometry.Entities.IGCurve refCurve
			, devDept.Geometry.Entities.IGCurve lastCurve, ref Plane cPlane, sweepMethodType method, bool updateRefPlane)
		{
			Plane[] refPlanePoints = ComputeSweepFrames(refCurve.GetNurbsForm()
				, cPlane
				, method);
            if (updateRefPlane)
            {
                // The caller's plane becomes the last sweep frame, so the next segment continues
                // from where this one ends.
                cPlane = refPlanePoints[refPlanePoints.Length - 1];
            }

            Plane[] result2;
			Transformation rot = new Transformation();
			result2 = null;
			if (lastCurve != null)
			{
				Vector3D v3_1 = GetEndTangent(lastCurve, false);
				// Frames along lastCurve are computed only when its start tangent differs from
				// refCurve's end tangent, meaning there is a corner between them.
				if (!Vector3D.AreCoincident((GetEndTangent(refCurve, true)), v3_1, 0.000001))
				{
					result2 = ComputeSweepFrames(lastCurve.GetNurbsForm()
						, refPlanePoints[refPlanePoints.Length - 1]
						, method);
				}
            }

            // On Arc simply rotate result
            if (refCurve is Geometry.Entities.GArc)
			{
				GArc refArc = (GArc)refCurve;
				((GEntity)curveToSweep).Rotate(refArc.AngleInRadians, refArc.Plane.AxisZ, refArc.Center);
				if (result2 != null)
				{
					rot.Rotation(refPlanePoints[refPlanePoints.Length - 1], result2[0]);
					((GEntity)curveToSweep).TransformBy(rot);
				}
            }
			else
			{
				if (refCurve is Geometry.Entities.GLine && method == sweepMethodType.DiscreteFrames)
				{
					throw new devDept.Eyeshot.EyeshotException(StringLookup.cvd(894742125));
				}
				// The profile is moved from the first frame to the last, or to the first frame of
				// lastCurve when there is a corner.
				rot.Rotation(refPlanePoints[0], result2 == null ? refPlanePoints[refPlanePoints.Length - 1] : result2[0]);
				((GEntity)curveToSweep).TransformBy(rot);
			}
        }

        /// <summary>Returns four times the curve length.</summary>
		internal static double GetScaledLength(devDept.Geometry.Entities.IGCurve igcurve)
		{
			return igcurve.Length() * 4.0;
        }

        /// <summary>Explodes a curve in individual curves and made all densely tesselated curves into NURBS entities.</summary>
		internal static void SplitIntoSimpleCurves(devDept.Geometry.Entities.IGCurve igcrv
			, double tolerance
			, bool onlyNurbs
			, out devDept.Geometry.Entities.IGCurve[] individualCurves
			, bool considerPartialRepresentationsOfCircle)
		{
			devDept.Geometry.Entities.IGCurve[] individuals = igcrv.GetIndividualCurves();
			List<devDept.Geometry.Entities.IGCurve> explodeNurbs = new List<devDept.Geometry.Entities.IGCurve>();
			foreach (devDept.Geometry.Entities.IGCurve ic in individuals)
			{
				if (ic is Geometry.Entities.GLine || ic is Geometry.Entities.GArc || ic is Geometry.Entities.GPoint)
				{
					explodeNurbs.Add((ic));
				}
				else if (ic is Geometry.Entities.GCircle)
				{
					GCircle rgcrv1 = (GCircle)ic;
					// Full circles become 0 to 2π arcs so that later code handles only arcs.
					GArc rgcrv = new GArc((Plane)rgcrv1.Plane.Clone(), (Point3D)rgcrv1.Center.Clone(), rgcrv1.Radius, 0, TWO_PI);
					explodeNurbs.Add((rgcrv));
				}
				else if (ic is Geometry.Entities.GLinearPath)
				{
					IGCurve[] explodedPolyline = ic.GetIndividualCurves();
					explodeNurbs.AddRange(explodedPolyline);
				}
				else if (!onlyNurbs && !(ic is Geometry.Entities.GCurve))
				{
					if (ic is Geometry.Entities.GEllipticalArc)
					{
						explodeNurbs.Add((ic));
					}
					else if (ic is Geometry.Entities.GEllipse)
					{
						GEllipse rgcrv1 = (GEllipse)ic;
						GEllipticalArc rgcrv = new GEllipticalArc((Plane)rgcrv1.Plane.Clone(), (Point3D)rgcrv1.Center.Clone(), rgcrv1.RadiusX, rgcrv1.RadiusY, 0, TWO_PI);
						explodeNurbs.Add((rgcrv));
					}
				}
				else
				{
					GCurve nurbsCurve = (GCurve)ic.GetNurbsForm().Clone();
					IGCurve[] explode = null;

					if (nurbsCurve.HasRepeatedKnots())
					{
						explode = nurbsCurve.SplitAtDiscontinuities(!considerPartialRepresentationsOfCircle);
					}
					else
					{
						IGCurve[] r4 = new IGCurve[1] { nurbsCurve };
						explode = r4;
					}
					// Linear NURBS, or any NURBS when not limited to NURBS output, are kept as
					// split; otherwise knots are added at tessellation parameters.
					if (nurbsCurve.Degree == 1 || !onlyNurbs)
					{
						explodeNurbs.AddRange(explode);
					}
					else
					{
						// Refine knot vector at the tessellation parameters
						for (int j = 0; j < explode.Length; j++)
						{
							GCurve nurbsExplode = (GCurve)explode[j];
							Geometry.Point3D[] denseSplit;
							nurbsExplode.ComputeTessellation(tolerance, out denseSplit);

                            int cntKnots = nurbsExplode.KnotVector.Length;
							int cntRefine = denseSplit.Length;
							List<double> refinedKnots = new List<double>(Math.Min(cntRefine, cntKnots));

							int knotStart = 0;
							// Skips the first and last tessellation points, which are the domain
							// ends and already knots.
							for (int k = 1; k < cntRefine - 1; k++)
							{
								double u = ((PointTangentU)denseSplit[k]).U;
								// knotStart moves forward only, since the tessellation parameters
								// increase; a parameter within 0.1% of the domain length of an
								// existing knot is not added.
								for (int i = knotStart; i < cntKnots; i++)
								{
									if (nurbsExplode.KnotVector[i] < u)
									{
										knotStart = i;
									}
									else if (Math.Abs(nurbsExplode.KnotVector[i] - u) > nurbsExplode.Domain.Length * 0.001)
									{
										refinedKnots.Add(u);
										break;
									}
									else
									{
										break;
									}
								}
							}
							if (refinedKnots.Count > 0)
							{
								nurbsExplode.RefineKnotVector(refinedKnots.ToArray());
							}

                            explodeNurbs.Add((nurbsExplode));
						}
					}
                }
            }

			individualCurves = explodeNurbs.ToArray();
		}

        /// <summary>Gets the cutting planes and the split arcs to be used in the case of overlapping arcs.</summary>
		/// <param name="sectionProfile">Array of section profile.</param>
		/// <param name="i">The index of curve to check for intersections.</param>
		/// <param name="refCurve">The reference curve for sweeping.</param>
		/// <param name="subCurve">Curves rotated together with <paramref name="refCurve"/>.</param>
		/// <param name="tol">The tolerance.</param>
		/// <param name="firstArc">The first arc.</param>
		/// <param name="secondArc">The second arc.</param>
		/// <param name="cutPlane0">The cutting plane.</param>
		/// <param name="cutPlane1">The other cutting plane.</param>
		/// <param name="crvStrPoints"><paramref name="refCurve"/> or its rotated copy.</param>
		/// <param name="subCrvStrPoints"><paramref name="subCurve"/> or its rotated copies.</param>
		/// <param name="closedProfile">Indicates if the section profile is closed.</param>
		/// <param name="singleCut">Not used.</param>
		internal static void SplitArcAtNeighbors(devDept.Geometry.Entities.IGCurve[] sectionProfile, int i, devDept.Geometry.Entities.IGCurve refCurve, System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> subCurve, double tol
			, out devDept.Geometry.Entities.GArc firstArc, out devDept.Geometry.Entities.GArc secondArc, out Plane cutPlane0, out Plane cutPlane1
			, out devDept.Geometry.Entities.IGCurve crvStrPoints, out System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> subCrvStrPoints
			, bool closedProfile, bool singleCut)
		{
			// Determine angular interval for proper resizing
			devDept.Geometry.Entities.GArc refArc = (devDept.Geometry.Entities.GArc)sectionProfile[i];
			Point3D[] refCurvePoints;
			refCurve.ComputeTessellation(tol, out refCurvePoints);
			// a is half the arc angle; the copies are rotated by this amount, and bounds move by
			// it to split the arc at its middle.
			double a = refArc.AngleInRadians / 2.0;
			double lowerBound0;
			double lowerBound1 = lowerBound0 = refArc.Domain.t0;
			double upperBound1, upperBound0;
			upperBound1 = upperBound0 = refArc.Domain.t1;
			Vector3D v2;

			cutPlane1 = cutPlane0 = null;
			secondArc = null;
			Vector3D v1 = refArc.TangentAt(refArc.Domain.t0);

			crvStrPoints = refCurve;
			subCrvStrPoints = subCurve;
			if (i > 0)
			{
				v2 = GetEndTangent(sectionProfile[i - 1], true);
				Vector3D prevNormal;
				if (GetCutPlane(v1, v2, refArc.StartPoint, true, out cutPlane0, out prevNormal))
				{
					// Cut before i-th section
					RotateCopies(refCurve, subCurve, a, refArc, out crvStrPoints, out subCrvStrPoints);

					// Update bounds for first arc
					lowerBound0 += a;
					double tangentAngle = ComputeTangentAngle(refCurvePoints, refArc.Center, refArc.StartPoint, refArc.StartPoint, refArc.StartTangent);
					// The first arc's end falls back before its start by the tangent angle, so the
					// two arcs overlap around the cut.
					upperBound1 = lowerBound0 - a - tangentAngle;
					lowerBound1 = lowerBound0;
				}
			}
			if (i < sectionProfile.Length - 1 || (i == sectionProfile.Length - 1 && closedProfile))
			{
				if (closedProfile && i == (sectionProfile.Length - 1))
				{
					v2 = GetEndTangent(sectionProfile[0], false);
				}
				else
				{
					v2 = GetEndTangent(sectionProfile[i + 1], false);
				}

				// Prepare second cutplane
				v1 = refArc.TangentAt(refArc.Domain.t1);
				Vector3D nextNormal;
				if (GetCutPlane(v1, v2, refArc.EndPoint, false, out cutPlane1, out nextNormal))
				{
					// Cut after i-th section
					lowerBound1 = refArc.Domain.t0 + a;
					double tangentAngle = ComputeTangentAngle(refCurvePoints, refArc.Center, refArc.StartPoint, refArc.EndPoint, refArc.EndTangent);
					upperBound0 = lowerBound1 + a + tangentAngle;
					// If no cut was made at the start, the start of the first arc moves to the
					// middle and the copies are rotated here instead.
					if(lowerBound0 == refArc.Domain.t0)
					{
						lowerBound0 = lowerBound1;
						upperBound1 = lowerBound0 - a;

						// Cut before i-th section
						RotateCopies(refCurve, subCurve, a, refArc, out crvStrPoints, out subCrvStrPoints);
                    }
                }
			}
			// For a closed profile the first arc is also checked against the last curve, as its
			// start is a join too.
			if (i == 0 && closedProfile)
			{
				v2 = GetEndTangent(sectionProfile[sectionProfile.Length - 1], true);
				v1 = refArc.TangentAt(refArc.Domain.t0);

				Vector3D previousNrm;
				if (GetCutPlane(v1, v2, refArc.StartPoint, true, out cutPlane0, out previousNrm))
				{
					lowerBound1 = refArc.Domain.t0 + a;
					double tangentAngle = ComputeTangentAngle(refCurvePoints, refArc.Center, refArc.StartPoint, refArc.StartPoint, refArc.StartTangent);
					upperBound0 = lowerBound1 + a + tangentAngle;
					if (lowerBound0 == refArc.Domain.t0)
					{
						lowerBound0 = lowerBound1;
						upperBound1 = lowerBound0 - a;

						// Cut before i-th section
						RotateCopies(refCurve, subCurve, a, refArc, out crvStrPoints, out subCrvStrPoints);
					}
                }
			}

			firstArc = new GArc(refArc.Plane, refArc.Center, refArc.Radius, lowerBound0, upperBound1);
			// A second arc exists only when a cut changed the bounds; otherwise secondArc stays
			// null.
			if (lowerBound0 != lowerBound1 || upperBound1 != upperBound0)
			{
				secondArc = new GArc(refArc.Plane, refArc.Center, refArc.Radius, lowerBound1, upperBound0);
			}
        }

		/// <summary>Rotated copy of reference curve and of the optional curve list (or it will be <see langword="null"/>).</summary>
		/// <param name="refCurve">The reference curve for sweeping.</param>
		/// <param name="refCrvStrPoints">Curves rotated along with <paramref name="refCurve"/>, or <see langword="null"/>.</param>
		/// <param name="a">The rotation angle.</param>
		/// <param name="refArc">The reference arc.</param>
		/// <param name="rotCurve">Rotated copy of <paramref name="refCurve"/>.</param>
		/// <param name="rotCrvStrPoints">Rotated copies of <paramref name="refCrvStrPoints"/>.</param>
		internal static void RotateCopies(devDept.Geometry.Entities.IGCurve refCurve, System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> refCrvStrPoints, double a, devDept.Geometry.Entities.GArc refArc, out devDept.Geometry.Entities.IGCurve rotCurve, out System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> rotCrvStrPoints)
		{
			// Rotations are applied to clones, so the input curves are never changed.
			rotCurve = (Geometry.Entities.IGCurve)refCurve.Clone();
			((GEntity)rotCurve).Rotate(a, refArc.Plane.AxisZ, refArc.Center);
			if (refCrvStrPoints != null)
			{
				rotCrvStrPoints = new Geometry.Entities.IGCurve[(refCrvStrPoints.Count)];
				for (int iCrvStrPoint = 0; iCrvStrPoint < refCrvStrPoints.Count; iCrvStrPoint++)
				{
					rotCrvStrPoints[iCrvStrPoint] = (Geometry.Entities.IGCurve)refCrvStrPoints[iCrvStrPoint].Clone();
					((GEntity)rotCrvStrPoints[iCrvStrPoint]).Rotate(a, refArc.Plane.AxisZ, refArc.Center);
				}
            }
			else
			{
				// A null list is passed through as null.
				rotCrvStrPoints = refCrvStrPoints;
			}
        }
    }
}
