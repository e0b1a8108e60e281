/*
 * Models a planar face bounded by closed curves, where the first contour is the outer boundary and
 * any further ones are holes. Every constructor and the ContourList setter go through Initialize,
 * which passes each curve through Utility.SimplifyCurve and settles the Plane: it is cloned from
 * the argument, or estimated from the curves and possibly flipped. When asked, Initialize also
 * runs OrientContours, which moves the outer contour to index 0 so that it is not clockwise while
 * every hole is clockwise in plane coordinates. Tessellation, containment tests and IsValid all
 * rely on that order and orientation through the shared contourList and Plane. The Boolean helpers
 * clip contours on an integer grid, rebuild curves from the clipped vertices and wrap them in
 * regions that are sorted again. Extrude, revolve, sweep and offset methods turn the contours into
 * surfaces, breps, meshes and solids.
 */
using devDept.Eyeshot;
using devDept.Geometry;
using devDept.Geometry.Entities;
using devDept.Serialization;
using System;
using System.Linq;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace devDept.Geometry.Entities
{
	[Serializable()]
	public partial class GRegion : GPlanarEntity, IGFace, ICloneable
	{
		/// <summary>
		/// Contour storage read by nearly every method: index 0 is treated as the outer boundary
		/// and indexes 1 and up as holes. Many members read index 0 or size arrays by Count - 1, so
		/// they expect at least one contour; the parameterless constructor leaves it empty.
		/// </summary>
		internal List<IGCurve> contourList;

		[System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
		internal static int InitialRevision = 1;

        /// <summary>
        /// List of curves. The fist curve represents the outer curve, the others (if any) are the inner curves
        /// </summary>
		public List<IGCurve> ContourList
		{
			get { return contourList; }
			// The setter stores the given list and then calls Initialize with no plane and no
			// sorting. For a non-empty list this replaces contourList with a new list of
			// simplified curves, estimates the Plane from the first contour only and flips it if
			// that contour projects clockwise. The getter therefore does not return the assigned
			// list, and contours are not reordered or reversed; call SortAndOrient afterwards when
			// that is needed. An empty list is kept as assigned.
			set { contourList = value; Initialize(contourList, null, false, false); ResetComputedData(); }
		}
		/// <summary>
		/// Splits contourList into its first element and the rest. holes stays null, not an empty
		/// list, when there is only one contour, and an empty contourList makes the index 0 read
		/// throw.
		/// </summary>
		internal void SplitOuterAndHoles(out IGCurve outer, out IList<IGCurve> holes)
		{
			outer = ContourList[0];
			holes = null;
			if (ContourList.Count > 1)
			{
				holes = new List<IGCurve>();
				for (int i = 1; i < ContourList.Count; i++)
				{
					holes.Add(ContourList[i]);
				}
			}
		}
		/// <summary>
		/// Single-contour region on a given plane with sorting and orientation turned on;
		/// Initialize stores a clone of the plane.
		/// </summary>
		public GRegion(IGCurve outer, Plane pln) : this(new IGCurve[] { outer }, pln, true) { }
		/// <summary>
		/// Leaves an empty contour list and no plane; the list constructors chain here so
		/// contourList is not null even when Initialize returns early on an empty input.
		/// </summary>
		public GRegion() { contourList = new List<IGCurve>(); }
		public GRegion(IGCurve outer) : this(new IGCurve[] { outer }, null, true) { }
		/// <summary>
		/// Copy constructor: copies the base state, then rebuilds contourList from the other
		/// region's contours and clones its Plane, without sorting or reversing. Because it does
		/// not chain to the parameterless constructor, copying a region with no contours leaves
		/// contourList null, since Initialize returns early.
		/// </summary>
		protected GRegion(GRegion another) : base(another) { Initialize(another.contourList, another.Plane, false, false); }
		public GRegion(IGCurve outer, Plane pln, bool sortAndOrient = true) : this(new IGCurve[] { outer }, pln, sortAndOrient) { }
		public GRegion(params IGCurve[] contours) : this(contours, null, true) { }
		public GRegion(IList<IGCurve> contours) : this(contours, null, true) { }
		public GRegion(IList<IGCurve> contours, Plane pln) : this(contours, pln, true) { }
		/// <summary>
		/// Main public entry: with sortAndOrient true the contours may arrive in any order and
		/// direction, because OrientContours reorders and reverses them; with false they are kept
		/// as given.
		/// </summary>
		public GRegion(IList<IGCurve> contours, Plane pln, bool sortAndOrient) : this()
		{
			Initialize(contours, pln, sortAndOrient, false);
		}
		internal GRegion(IList<IGCurve> contours, Plane pln, bool sortAndOrient, bool flag) : this()
		{
			Initialize(contours, pln, sortAndOrient, flag);
		}
		/// <summary>
		/// Deserialization reads the contours back under the key 'a' written by GetObjectData;
		/// Initialize is not run, so contours and plane are taken as stored.
		/// </summary>
		public GRegion(SerializationInfo info, StreamingContext context) : base (info, context)
		{
			contourList = (List<IGCurve>)info.GetValue("a", typeof(List<IGCurve>));
		}
		private void Initialize(IList<IGCurve> contours, Plane plane, bool sortAndOrient, bool flag)
		{
            // An empty input leaves contourList and Plane untouched, so the region keeps whatever
            // was set before the call.
            if (contours.Count == 0)
            {
                return;
            }
            contourList = new List<IGCurve>(contours.Count);
			for (int i = 0; i < contours.Count; i++)
			{
				// The stored list is always a new one built from the simplified curves; the
				// caller's list object is not kept.
				contourList.Add(Utility.SimplifyCurve(contours[i], true));
			}
			double tol = 1e-12;
			// A tolerance is needed only when a plane must be estimated or contours oriented; it
			// comes from the bounding box of the input contours' coarse samples through
			// ComputeSampleTolerance. With a given plane and no sorting neither step runs.
			if (plane == null | sortAndOrient)
			{
				tol = ComputeSampleTolerance(contours, out var _);
			}
			if (plane == null)
			{
				if (sortAndOrient)
				{
					// With sorting on, any contour may turn out to be the outer one, so
					// EstimatePlane may take its plane from whichever contour first yields one.
					Plane = EstimatePlane(contourList, tol);
				}
				else
				{
					// Without sorting the first contour is taken as the outer one, so only it
					// feeds the plane estimate.
					Plane = EstimatePlane(new List<IGCurve>() { contourList[0] }, tol);
				}
				// Without sorting no curve is reversed; instead the plane normal is flipped when
				// the first contour, projected on the plane, runs clockwise, so that it runs the
				// other way in the flipped plane's coordinates.
				if (!sortAndOrient && Utility.IsProjectedClockwise(Utility.CollectCurvePoints(contourList[0].GetIndividualCurves()), Plane))
				{
					Plane.Flip();
				}
			}
			else
			{
				// A clone of the supplied plane is stored rather than the caller's instance.
				Plane = (Plane)plane.Clone();
			}
			if (sortAndOrient)
			{
				OrientContours(tol);
			}
		}
		/// <summary>
		/// Reorders and reorients the current contours against the current Plane; ApplyBoolean
		/// calls it after assigning ContourList and Plane, because the setter neither reorders nor
		/// reverses contours.
		/// </summary>
		public void SortAndOrient()
		{
			double h = ComputeSampleTolerance(contourList, out var _);
			OrientContours(h);
		}
		/// <summary>
		/// Tessellates every contour into the plane's 2D frame, moves the contour that
		/// Utility.GetOuterIndex picks to index 0, and reverses contours so the outer one is not
		/// clockwise and every hole is clockwise. Reversal goes through each curve's own Reverse
		/// method, so the curve objects held in the list change direction. For example, with three
		/// contours where index 2 encloses the others, contours 0 and 2 swap places and then each
		/// is tested once.
		/// </summary>
		private void OrientContours(double tol)
		{
			var tessellations = GetPlanarTessellations(tol);
			if (contourList.Count > 1)
			{
				int outerIndex = Utility.GetOuterIndex(tessellations);
				var i = contourList[0];
				// The contour and its tessellation are swapped together so tessellations[i] keeps
				// describing contourList[i] in the orientation loop below.
				contourList[0] = contourList[outerIndex];
				contourList[outerIndex] = i;
				var j = tessellations[0];
				tessellations[0] = tessellations[outerIndex];
				tessellations[outerIndex] = j;
			}
			for (int i = 0; i < contourList.Count; i++)
			{
				bool clockwise = Utility.IsOrientedClockwise(tessellations[i]);
				// The outer contour (i == 0) is reversed when clockwise and a hole when not
				// clockwise; IsValid rejects regions that break this same rule.
				if ((i == 0) && (clockwise != false) || (i > 0) && (!clockwise))
				{
					contourList[i].Reverse();
				}
			}
		}
		/// <summary>
		/// Returns a plane for the contours in tiers: the cloned plane of the first planar entity
		/// found, searching a composite contour through its individual curves; else the plane
		/// IsPlanar reports for the first contour within tol; else a plane fitted to that contour's
		/// tessellation; and finally Plane.XY when none of these gives one. Plane.XY is also the
		/// result when the first closed contour cannot be tessellated into at least four points.
		/// </summary>
		public static Plane EstimatePlane(IList<IGCurve> contourList, double tol)
		{
			Plane pln = null;
			foreach (var curve in contourList)
			{
				if (curve is GCompositeCurve gCrvComp)
				{
					foreach (var subCrv in gCrvComp.GetIndividualCurves())
					{
						if (subCrv is GPlanarEntity gPlanar)
						{
							pln = (Plane)gPlanar.Plane.Clone();
							// This break only leaves the sub-curve loop; the null check below then
							// leaves the contour loop.
							break;
						}
					}
				}
				else if (curve is GPlanarEntity gPlanar)
				{
					pln = (Plane)gPlanar.Plane.Clone();
					break;
				}

				if (pln != null) { break; }
			}

			if (pln == null)
			{
				var curve = (GEntity)contourList[0];
				// TryTessellateClosed refines the tolerance for short closed tessellations; when
				// it still fails, pln stays null and Plane.XY is returned.
				if (TryTessellateClosed(contourList[0], tol, out var points))
				{
					if (!((IGCurve)curve).IsPlanar(tol, out pln))
                    {
						pln = Utility.FitPlane(points);
					}
				}
			}

			return pln ?? Plane.XY;
        }
		/// <summary>
		/// Size-relative tolerance: the coarse samples of every curve are boxed, and the box
		/// diagonal, also returned through diagonal, is scaled by Utility.TOL3. Samples spanning a
		/// 3 by 4 by 0 box give a diagonal of 5 and a result of 5 * TOL3, so larger geometry gets a
		/// looser tolerance. Each curve is cast to GEntity in the loop, so a curve of another type
		/// throws an InvalidCastException.
		/// </summary>
		internal static double ComputeSampleTolerance(IList<IGCurve> curves, out double diagonal)
		{
			var points = new List<Point3D>(curves.Count * 2);
			foreach (GEntity curve in curves)
			{
				points.AddRange(curve.GetCoarseSampling());
			}
			Point3D min, max;
			Utility.ComputeBoundingBox(new Identity(), points, out min, out max);
			var diag = new Size3D(min, max).Diagonal;

			diagonal = diag;
			return diag * Utility.TOL3;
        }
		/// <summary>
		/// Tessellates a curve and, when a closed curve yields fewer than four points, retries with
		/// the tolerance divided by ten each time. After nine refinements that still give too few
		/// points, a tenth refinement is made and false is returned whatever its point count; open
		/// curves skip the retries and return true. points always holds the last tessellation, and
		/// GetPlanarTessellations uses it even when false comes back.
		/// </summary>
		private static bool TryTessellateClosed(IGCurve curve, double tol, out Point3D[] points)
		{
			curve.ComputeTessellation(tol, out points);
			if (curve.IsClosed && points.Length < 4)
			{
				int attempts = 0;
				while (points.Length < 4)
				{
					tol /= 10;
					curve.ComputeTessellation(tol, out points);
					if (attempts++ > 8)
					{
						return false;
					}
				}
			}
			return true;
		}
		private Point3D[][] GetPlanarTessellations(double tol) { return GetPlanarTessellations(Plane, contourList, tol); }
		/// <summary>
		/// Returns one projected tessellation per curve in the same order, so results pair with
		/// curves by index; closed curves go through the refining tessellation and its return value
		/// is not checked.
		/// </summary>
		private static Point3D[][] GetPlanarTessellations(Plane plane, IList<IGCurve> curves, double tol)
		{
			var result = new Point3D[curves.Count][];
			for (int i = 0; i < curves.Count; i++)
			{
				IGCurve j = curves[i];
				Point3D[] k;
				if (j.IsClosed)
				{
					TryTessellateClosed(j, tol, out k);
				}
				else
				{
					j.ComputeTessellation(tol, out k);
				}
				ProjectOnPlane(plane, k);
				result[i] = k;
			}
			return result;
		}
		/// <summary>
		/// Rewrites the points in place into plane coordinates, building each Point3D from the X
		/// and Y that Plane.Project returns. A plane equal to Plane.XY is skipped, since world X
		/// and Y already are its coordinates.
		/// </summary>
		private static void ProjectOnPlane(Plane plane, Point3D[] points)
		{
			if (plane != Plane.XY)
			{
				for (int i = 0; i < points.Length; i++)
				{
					Point2D c = plane.Project(points[i]);
					points[i] = new Point3D(c.X, c.Y);
				}
			}
		}
		public IGCurve[] Offset(double amount, double tolerance)
		{
			return Offset(amount, tolerance, false);
		}
		/// <summary>
		/// Offsets each contour within the region plane by amount around Plane.AxisZ, passing sharp
		/// on to each curve's Offset. Contours whose offset returns null are left out, so the
		/// result can be shorter than contourList and its indexes then no longer match contour
		/// indexes; the draft extrusions index both arrays together.
		/// </summary>
		public IGCurve[] Offset(double amount, double tolerance, bool sharp)
		{
			var curveList = new List<IGCurve>(contourList.Count);
			foreach (var curve in ContourList)
			{
				var offsetCrv = curve.Offset(amount, Plane.AxisZ, tolerance, sharp);
				if (offsetCrv != null)
				{
					curveList.Add(offsetCrv);
				}
			}

			return curveList.ToArray();
		}
		/// <summary>
		/// Decides which of a set of loose closed curves is the outer one and whether each runs the
		/// way a region needs. The tolerance is 0.001 of the samples' bounding-box diagonal; the
		/// plane comes from the first curve found planar within a tenth of it, else from a fit to
		/// the first curve's tessellation, else Plane.XY. Tessellations are rotated into world XY
		/// unless the plane normal is exactly (0,0,1) or (0,0,-1), so a plane facing -Z is read in
		/// world coordinates as they stand.
		/// </summary>
		internal static void ClassifyOuterContours(IGCurve[] curves, out int outerIndex, out bool[] correctOrientation)
		{
			correctOrientation = new bool[curves.Length];
			Plane plane = null;
			var points = new List<Point3D>(curves.Length * 2);

			foreach(GEntity curve in curves)
				points.AddRange(curve.GetCoarseSampling());

			Point3D min, max;
			Utility.ComputeBoundingBox(new Identity(), points, out min, out max);
			var diag = new Size3D(min, max).Diagonal;
			var tol = diag * 0.001;

			foreach (var curve in curves)
			{
				if (curve.IsPlanar(tol / 10, out plane))
				{
					break;
				}
			}
			if (plane == null)
			{
				curves[0].ComputeTessellation(tol, out Point3D[] testPts);
				plane = Utility.FitPlane(testPts);
			}
			if (plane == null) { plane = Plane.XY; }
			var tessellations = new Point3D[curves.Length][];
			Transformation toXY = null;
			if (plane.AxisZ != new Vector3D(0, 0, 1) && plane.AxisZ != new Vector3D(0, 0, -1))
			{
				toXY = new Transformation();
				toXY.Rotation(plane, Plane.XY);
			}
			for (int i = 0; i < curves.Length; i++)
			{
				curves[i].ComputeTessellation(tol, out Point3D[] tessellation);
				if (toXY != null)
				{
					for (int j = 0; j < tessellation.Length; j++)
						tessellation[j] = toXY * tessellation[j];
				}
				tessellations[i] = tessellation;
			}
			outerIndex = Utility.GetOuterIndex(tessellations);
			for (int j = 0; j < curves.Length; j++)
			{
				// correctOrientation is true for the outer curve when its PolygonOrientation is
				// zero or positive, and for any other curve when it is negative. Values 12, -3 and
				// 4 with outerIndex 0 give true, true and false, so only the third curve is
				// flagged.
				var area = Utility.PolygonOrientation(tessellations[j]);
				if (area < 0)
				{
					if (j == outerIndex)
						correctOrientation[j] = false;
					else
						correctOrientation[j] = true;
				}
				else
				{
					if (j == outerIndex)
						correctOrientation[j] = true;
					else
						correctOrientation[j] = false;
				}
			}
		}
		public override object Clone() { return new GRegion(this); }
		public GMesh ConvertToMesh(double deviation = 0, GMesh.natureType meshNature = GMesh.natureType.Plain)
		{ return ConvertToMesh<GMesh>(deviation, meshNature); }
		public GMesh ConvertToMesh(double deviation, double angleInRadians, GMesh.natureType meshNature, bool weld)
		{ return ConvertToMesh<GMesh>(deviation, meshNature); }
		/// <summary>
		/// Tessellation parameters use the given deviation with a fixed 30-degree angle converted
		/// to radians; a deviation of 0 is passed on unchanged.
		/// </summary>
		public new T ConvertToMesh<T>(double deviation = 0, GMesh.natureType meshNature = GMesh.natureType.Plain) where T : GMesh, new()
		{
			return ConvertToMesh<T>(new ComputeTessellationParams(deviation, Utility.DegToRad(30), 0, false), meshNature);
		}
		public GSolid ConvertToSolid(double tolerance) { return base.ConvertToSolid<GSolid>(tolerance); }

		/// <summary>
		/// Hands the plane, the outer contour and a copy of the list without index 0, that is the
		/// holes, to GSurface.lvb; contourList itself is not modified. An empty contour list throws
		/// at RemoveAt.
		/// </summary>
		public GPlanarSurface ConvertToSurface()
		{
			var curveList = new List<IGCurve>(contourList);
			curveList.RemoveAt(0);
			return GSurface.lvb(Plane, contourList[0], curveList, false);
		}
		/// <summary>
		/// The outer contour is the main profile for GSurface.mfd and the holes go in as extra
		/// profiles, or null rather than an empty list when there are none.
		/// </summary>
		public GSurface[] SweepAsSurface(IGCurve rail, double tol, sweepMethodType methodType = sweepMethodType.RotationMinimizingFrames)
		{
			var otherProfiles = new List<IGCurve>();
			for (int i = 1; i < contourList.Count; i++)
			{
				otherProfiles.Add(contourList[i]);
			}

			if (otherProfiles.Count == 0)
				otherProfiles = null;

			return GSurface.mfd(rail, contourList[0], otherProfiles, tol, true, methodType);
		}
		/// <summary>
		/// Sweeps with merging on and returns only the first brep, or null when GBrep.kqx returns
		/// null.
		/// </summary>
		public GBrep SweepAsBrep(IGCurve rail, double tol, sweepMethodType methodType = sweepMethodType.RotationMinimizingFrames)
		{
			var breps = GBrep.kqx(rail, this, tol, true, methodType);
			if (breps == null)
			{
				return null;
			}
			return breps[0];
		}
		public GBrep[] SweepAsBrep(IGCurve rail, double tol, bool merge, sweepMethodType methodType = sweepMethodType.RotationMinimizingFrames)
		{
			return GBrep.kqx(rail, this, tol, merge, methodType);
		}
		/// <summary>
		/// Two curves count as joined when the second starts exactly where the first ends or within
		/// an absolute 0.001 of it, whatever the model size; an end at (1,0,0) and a start at
		/// (1,0.0005,0) give true.
		/// </summary>
		private bool AreConnected(IGCurve first, IGCurve second)
		{
			if (second.StartPoint == first.EndPoint) { return true; }
			if (second.StartPoint.DistanceTo(first.EndPoint) <= 0.001) { return true; }
			return false;
		}
		private bool HaveSameStartTangent(IGCurve first, IGCurve second)
		{
			if (Vector3D.AreCoincident(first.TangentAt(0), second.TangentAt(0))) { return true; }
			return false;
		}
		/// <summary>
		/// Wraps the deviation in tessellation parameters with the same fixed 30-degree angle used
		/// by ConvertToMesh.
		/// </summary>
		public void ComputeTessellation(double deviation, out TessellationData tessData)
		{ ComputeTessellation(new ComputeTessellationParams(deviation, Utility.DegToRad(30), 0, false), out tessData); }
		/// <summary>
		/// Returns the outer and hole polylines cached by the last ComputeTessellation call, in
		/// world coordinates; both are null until that method has run.
		/// </summary>
		public void GetInternalTessellation(out Point3D[] tessellationOuter, out Point3D[][] tessellationInners)
		{
			tessellationOuter = _tessellationOuter;
			tessellationInners = _tessellationInners;
		}
        private Point3D[] _tessellationOuter;
        private Point3D[][] _tessellationInners;

		/// <summary>
		/// Builds the face mesh: each hole and then the outer contour is tessellated with data and
		/// projected into plane coordinates, the outer loop is triangulated together with the
		/// holes, and the vertices and cached polylines are mapped back to world space through
		/// Plane.PointAt. The mesh and the cached _tessellationOuter and _tessellationInners come
		/// from the same pass, which GetInternalTessellation then exposes.
		/// </summary>
		public void ComputeTessellation(IRegenParams data, out TessellationData tessData)
		{
			// Sized Count - 1, so the region needs at least one contour; with none, the negative
			// array size throws.
			_tessellationInners = new Point3D[contourList.Count - 1][];
			for (int j = 1; j < contourList.Count; j++)
			{
				contourList[j].ComputeTessellation(data, out Point3D[] tessellationInnerJ);
				ProjectOnPlane(Plane, tessellationInnerJ);
				_tessellationInners[j - 1] = tessellationInnerJ;
			}
			Point2D[] points = null;
			IndexTriangle[] faceVerticesIndexes = null;
			contourList[0].ComputeTessellation(data, out _tessellationOuter);
			ProjectOnPlane(Plane, _tessellationOuter);
			int count = _tessellationOuter.Length;
			// Only the outer point count picks the branch: more than three points go to the
			// triangulator, exactly three form one triangle, fewer give an empty mesh.
			if (count > 3)
			{
				try
				{
					// The self-intersection exception is thrown inside the try, so it lands in the
					// catch below like any triangulator failure; no exception leaves this block,
					// and the fallback output is used instead.
					if (Utility.IsPolygonSelfIntersecting(_tessellationOuter))
						throw new Eyeshot.EyeshotException("Region is self-intersecting.");

					if (!Utility.TriangulatePoint3DLoops(_tessellationOuter, _tessellationInners, false, out points, out faceVerticesIndexes))
					{
						// The Point3D array is passed as Point2D[] through array covariance, so no
						// copy is made.
						Point2D[] p2d = _tessellationOuter;
						FallbackTriangulation(p2d, ref points, out faceVerticesIndexes);
					}
				}
				catch (Exception)
				{
					Point2D[] p2d = _tessellationOuter;
					FallbackTriangulation(p2d, ref points, out faceVerticesIndexes);
				}
			}
			else if (count == 3)
			{
				// Three outer points make one triangle with indices 0, 1, 2 in their given order;
				// holes are ignored in this case.
				points = new Point2D[3];
				for (int i = 0; i < 3; i++)
					points[i] = new Point2D(_tessellationOuter[i].X, _tessellationOuter[i].Y);
				faceVerticesIndexes = new IndexTriangle[] { new IndexTriangle(0, 1, 2) };
			}
			else
			{
				points = new Point2D[0];
				faceVerticesIndexes = new IndexTriangle[0];
			}
			ToWorld(points, out var _tessellationVertex);
			// The cached polylines, held in plane coordinates since projection, are also mapped
			// back so callers see world points; Cast keeps the same objects typed as Point2D.
			ToWorld(_tessellationOuter.Cast<Point2D>().ToArray(), out _tessellationOuter);
			for (int i = 0; i < _tessellationInners.Length; i++)
			{
				ToWorld(_tessellationInners[i].Cast<Point2D>().ToArray(), out _tessellationInners[i]);
			}
			IndexTriangle[] faces = faceVerticesIndexes;
			tessData = new TessellationData(new GMesh(_tessellationVertex, faces));
		}
		/// <summary>
		/// Output used when triangulation fails or the outline self-intersects: the vertex list
		/// becomes the first two outer points and the triangle list is empty, so the resulting mesh
		/// has no faces. The outer array needs at least two entries, which holds on the branch that
		/// calls it, where there are more than three points.
		/// </summary>
		private void FallbackTriangulation(Point2D[] outer, ref Point2D[] points, out IndexTriangle[] triangles)
		{
			points = new Point2D[] { outer[0], outer[1] };
			triangles = new IndexTriangle[0];
		}
		/// <summary>
		/// Maps plane (X, Y) pairs to world points with Plane.PointAt; an empty input gives an
		/// empty array.
		/// </summary>
		private void ToWorld(Point2D[] points2D, out Point3D[] points)
		{
			points = new Point3D[points2D.Length];
			if (points2D.Length != 0)
			{
				for (int i = 0; i < points2D.Length; i++)
				{ points[i] = Plane.PointAt(points2D[i].X, points2D[i].Y); }
			}
		}
		/// <summary>
		/// Applies transform to each 3D point and stores the products in a Point2D array of the
		/// same length.
		/// </summary>
		private static IList<Point2D> ToPlane2D(IList<Point3D> points, Transformation transform)
		{
			var tsellation = new Point2D[points.Count];
			for (int i = 0; i < points.Count; i++)
			{
				tsellation[i] = transform * points[i];
			}
			return tsellation;
		}
		/// <summary>
		/// Flattens a contour into elementary pieces: composite curves are expanded recursively, so
		/// nested composites come out flat, linear paths become their individual lines, and any
		/// piece of length 1e-12 or less is dropped. A composite made of one line and a
		/// three-segment path with one degenerate segment yields three curves. Sub-curves of a
		/// composite must be GEntity instances because of the cast.
		/// </summary>
		private static IGCurve[] ExplodeCurve(IGCurve curve)
		{
			if (curve is GCompositeCurve microCurve)
			{
				var curves = new GEntity[microCurve.CurveList.Count];
				for (int i = 0; i < curves.Length; i++)
				{
					curves[i] = (GEntity)microCurve.CurveList[i];
				}
				var result = new List<IGCurve>(curves.Length);
				for (int i = 0; i < curves.Length; i++)
				{ result.AddRange(ExplodeCurve((IGCurve)curves[i])); }
				return result.ToArray();
			}
			else if (curve is GLinearPath linearPath)
			{
				var splitCurves = linearPath.ConvertToLines();
				var result = new List<IGCurve>(splitCurves.Length);
				for (int i = 0; i < splitCurves.Length; i++)
				{
					if (splitCurves[i].Length() > 1e-12)
						result.Add(splitCurves[i]);
                }
				return result.ToArray();
            }
			else
			{
				if (curve.Length() > 1e-12)
					return new IGCurve[] { curve };
                else
					return new IGCurve[0];
			}
		}
        /// <summary>
        /// True if the GRegion has more than one contour
        /// </summary>
		public bool HasHoles { get { return contourList.Count > 1; } }
		/// <summary>
		/// Returns the coarse samplings of the outer contour
		/// </summary>
		/// <returns></returns>
		public override Point3D[] GetCoarseSampling()
		{
			// Only the outer contour is sampled; the holes lie inside it.
			return ((GEntity)contourList[0]).GetCoarseSampling();
		}
		/// <summary>
		/// Each contour is transformed in place before the base class handles the rest of the
		/// entity state.
		/// </summary>
		public override void TransformBy(Transformation transform)
		{
			foreach (IGCurve curve in contourList)
				((GEntity)curve).TransformBy(transform);

			base.TransformBy(transform);
		}
		/// <summary>
		/// Generates a triangulation for this closed surface  
		/// </summary>
		/// <param name="elementSize">Element size in model space</param>
		/// <param name="smoothingPasses"></param>
		/// <param name="hardEdges"></param>
		/// <returns></returns>
		public GMesh Triangulate(double elementSize, int smoothingPasses = 4, IList<GLinearPath> hardEdges = null)
		{
			// Hands the whole meshing to Utility.Triangulate with this region, the element size,
			// the smoothing passes and the optional hard edges.
			return Utility.Triangulate(this, elementSize, smoothingPasses, hardEdges);
		}
		/// <summary>
		/// Is that a valid region?
		/// </summary>
		/// <returns></returns>
		public override bool IsValid()
		{
			// Validation fails, in this order, on: no contours, an open contour, an empty
			// composite or an invalid piece of one, an invalid plain contour, an outer contour not
			// at index 0 after tessellation in the plane, the orientation rule used by
			// OrientContours, or a self-intersecting tessellated contour; only then does the base
			// check decide. A region built with sorting off, or assigned through ContourList, can
			// therefore fail here until SortAndOrient runs.
			if (contourList.Count < 1)
			{
				return false;
			}
			foreach (var contour in contourList)
			{
				if (!contour.IsClosed)
				{
					return false;
				}
			}
			foreach (GEntity curve in contourList)
			{
				if (curve is GCompositeCurve microCurve)
				{
					if (microCurve.CurveList.Count == 0)
					{
						return false;
					}
					else
					{
						foreach (GEntity microCrv in microCurve.CurveList)
						{
							if (!microCrv.IsValid())
							{
								return false;
							}
						}
					}
				}
				else if(!curve.IsValid())
				{
					return false;
				}
			}
			// Tessellations use the same size-relative tolerance as construction, so this check
			// sees the contours as OrientContours did.
			double tol = ComputeSampleTolerance(ContourList, out var _);
			var points = GetPlanarTessellations(tol);
			// Only checked when holes exist, since a lone contour is its own outer one.
			if (ContourList.Count > 1 && Utility.GetOuterIndex(points) != 0)
				return false;
			for (int i = 0; i < ContourList.Count; i++)
			{
				var pts = points[i];
				bool os = Utility.IsOrientedClockwise(pts);
				if ((i == 0) && (os != false) || (i > 0) && (!os))
					return false;
				if (Utility.IsPolygonSelfIntersecting(pts))
					return false;
			}
			return base.IsValid();
		}
        /// <summary>
        /// Tests if a given point is on the contour of the GRegion within a given tolerance
        /// </summary>
        /// <param name="testPoint"></param>
        /// <param name="tol"></param>
        /// <returns></returns>
        public bool IsPointOnContour(Point3D testPoint, double tol)
		{
			// Returns true as soon as any contour, outer or hole, comes strictly closer than tol
			// to testPoint. A point outside the outer contour's bounding box grown by tol on every
			// side returns false at once. For a square from 0 to 10 with tol 0.01 and the point
			// (5, 0.005, 0): it lies in the grown box, the closest curve point is (5, 0, 0) and
			// 0.005 is below 0.01, so the result is true.
			for (int i = 0; i < ContourList.Count; i++)
			{
				var crv = ContourList[i];
				((GEntity)crv).GetBoundingBox(out Point3D min, out Point3D max, out Size3D diam);
				if (i == 0)
				{
					if (testPoint.X >= min.X - tol &&
						testPoint.X <= max.X + tol &&
						testPoint.Y >= min.Y - tol &&
						testPoint.Y <= max.Y + tol &&
						testPoint.Z >= min.Z - tol &&
						testPoint.Z <= max.Z + tol)
					{
						crv.ClosestPointTo(testPoint, out double t);
						Point3D closest = crv.PointAt(t);
						double distance = Point3D.Distance(testPoint, closest);
						if (distance < tol)
							return true;
					}
					else
						return false;
				}
				else
				{
                    // Holes use the same box-then-distance test, but when the point falls outside
                    // a hole's box the loop simply moves on to the next contour.
                    if (testPoint.X >= min.X - tol &&
                         testPoint.X <= max.X + tol &&
                         testPoint.Y >= min.Y - tol &&
                         testPoint.Y <= max.Y + tol &&
                         testPoint.Z >= min.Z - tol &&
                         testPoint.Z <= max.Z + tol)
                    {
                        crv.ClosestPointTo(testPoint, out double t);
                        Point3D closest = crv.PointAt(t);
                        double distance = Point3D.Distance(testPoint, closest);
                        if (distance < tol)
                            return true;
                    }
                }
            }

			return false;
		}
		/// <summary>
		/// Returns true if testPoint is inside the region, false if not
		/// testPoint is evaluated in the xy plane of the region
		/// </summary>
		/// <param name="testPoint"></param>
		/// <returns></returns>
		public bool IsPointInside(Point2D testPoint)
		{
			// testPoint is in plane coordinates and is mapped to world space through Plane.PointAt
			// before the 3D test runs.
			var pt = Plane.PointAt(testPoint);
			return IsPointInside(pt);
		}

        /// <summary>
        /// Returns true if testPoint is inside the region, false if not
        /// testPoint is evaluated in the xy plane of the region
        /// </summary>
        /// <param name="testPoint"></param>
        /// <returns></returns>
		public bool IsPointInside(Point3D testPoint)
		{
			// Even-odd ray test in the region plane: a ray is cast from testPoint at 7 degrees off
			// the plane X axis and turned further in 7-degree steps whenever it grazes a
			// significant point of a contour or runs tangent to it (see IntersectRay). The point
			// is inside when it lies strictly within the outer contour's box, the ray crosses the
			// outer contour an odd number of times, and no hole is crossed an odd number of times.
			// Intersections equal to testPoint itself are not counted.
			var alpha = Utility.DegToRad(7);
			var lineRay = CreateRay(testPoint, alpha);
			var interPts = new List<Point3D>();

			for (int i = 0; i < ContourList.Count; i++)
			{
				var crv = ContourList[i];
				((GEntity) crv).GetBoundingBox(out Point3D min, out Point3D max, out Size3D diam);

				if (i == 0)
				{
					// On each axis the point must lie strictly between the box bounds, or the box
					// must be flat on that axis with the point on the same value; the flat case
					// lets a region lying in a Z = 2 plane pass the Z test for points with Z = 2.
					if ((testPoint.X > min.X && testPoint.X < max.X || Utility.Compare(min.X, max.X) == 0 && Utility.Compare(testPoint.X, min.X) == 0 && Utility.Compare(testPoint.X, max.X) == 0) &&
						(testPoint.Y > min.Y && testPoint.Y < max.Y || Utility.Compare(min.Y, max.Y) == 0 && Utility.Compare(testPoint.Y, min.Y) == 0 && Utility.Compare(testPoint.Y, max.Y) == 0) &&
						(testPoint.Z > min.Z && testPoint.Z < max.Z || Utility.Compare(min.Z, max.Z) == 0 && Utility.Compare(testPoint.Z, min.Z) == 0 && Utility.Compare(testPoint.Z, max.Z) == 0))
					{
						var pts = IntersectRay(testPoint, crv, alpha, lineRay, 0);
						if (pts != null)
						{
							int pCount = 0;
							foreach (var pt in pts)
								if (!pt.Equals(testPoint))
								{
									interPts.Add(pt);
									pCount++;
								}

							// An odd crossing count on the outer contour means inside it, so the
							// loop goes on to the holes; an even count, a null result or a point
							// outside the box all fall through to return false.
							if ((pCount & 1) == 1)
								continue;
						}
					}

					return false;
				}
				else
				{
                    if ((testPoint.X > min.X && testPoint.X < max.X || Utility.Compare(min.X, max.X) == 0 && Utility.Compare(testPoint.X, min.X) == 0 && Utility.Compare(testPoint.X, max.X) == 0) &&
                         (testPoint.Y > min.Y && testPoint.Y < max.Y || Utility.Compare(min.Y, max.Y) == 0 && Utility.Compare(testPoint.Y, min.Y) == 0 && Utility.Compare(testPoint.Y, max.Y) == 0) &&
                         (testPoint.Z > min.Z && testPoint.Z < max.Z || Utility.Compare(min.Z, max.Z) == 0 && Utility.Compare(testPoint.Z, min.Z) == 0 && Utility.Compare(testPoint.Z, max.Z) == 0))
                    {
                        var pts = IntersectRay(testPoint, crv, alpha, lineRay, 0);
                        if (pts != null)
                        {
                            int pCount = 0;
                            foreach (var pt in pts)
                                if (!pt.Equals(testPoint))
                                {
                                    interPts.Add(pt);
                                    pCount++;
                                }

                            // An odd crossing count on a hole means the point lies in that hole.
                            // For a square from 0 to 10 with a hole from 4 to 6, the point (5,5,0)
                            // crosses the outer once and the hole once, so false; (2,2,0) lies
                            // outside the hole's box, the hole is skipped and the result is true.
                            if ((pCount & 1) == 1)
                                return false;
                        }
                    }
                }
            }
			return true;
		}
		/// <summary>
		/// Returns the ray's intersections with curve, or a single point when testPoint lies within
		/// 1e-6 (squared distance 1e-12) of a significant point of the curve. When the ray passes
		/// near a significant point, or meets the curve where its tangent is parallel to the ray,
		/// the test restarts with the angle raised by 7 degrees and a new ray. After more than 100
		/// restarts null is returned, which IsPointInside treats as outside for the outer contour
		/// and as no crossing for a hole.
		/// </summary>
		private Point3D[] IntersectRay(Point3D testPoint, IGCurve curve, double angle, GLine ray, int depth)
		{
			if (depth > 100)
				return null;
			Point3D[] final = null;
			if (ray == null)
				ray = CreateRay(testPoint, angle);

			var interPointsOnIGCurve = Utility.GetSignificantPointsOnICurve(curve);

			bool rayTouchInterPt = false;
			foreach (var pt in interPointsOnIGCurve)
			{
				var seg = new Segment3D(ray.StartPoint, ray.EndPoint);
				var u = seg.Project(pt);
				// u is the parameter of the point's foot on the ray segment; only feet on the
				// segment, with 1e-12 of slack at either end, are considered.
				if (u > -1e-12 && u < 1 + 1e-12)
				{
					var curvePt = seg.PointAt(u);
					// The squared distance between the significant point and its foot on the ray
					// is compared with Utility.AngularTolerance.
					if (Point3D.DistanceSquared(pt, curvePt) < Utility.AngularTolerance)
					{
						if (Point3D.DistanceSquared(testPoint, pt) < 1e-12)
						{
							return new Point3D[] { pt };
						}
						rayTouchInterPt = true;
						break;
					}
				}
			}
			if (rayTouchInterPt)
			{
				// Passing through a significant point leaves the crossing count unclear, so the
				// search restarts with a fresh ray turned 7 degrees further.
				depth++;
				final = IntersectRay(testPoint, curve, angle + Utility.DegToRad(7), null, depth);
				return final;
			}

			final = ray.IntersectWith(curve, true);
			if (final != null && final.Length != 0)
			{
				foreach (Point3D pt in final)
				{
					// Each intersection is cast to InterPoint to read its curve parameter s, so
					// IntersectWith must return InterPoint instances here; a tangent crossing is
					// retried with a turned ray whose result replaces the whole array.
					if (Vector3D.AreParallel(curve.TangentAt(((InterPoint)pt).s), ray.StartTangent))
					{
						depth++;
						final = IntersectRay(testPoint, curve, angle + Utility.DegToRad(7), null, depth);
						break;
					}
				}
			}

			return final;
		}
		/// <summary>
		/// Builds the test ray from origin along Plane.AxisX turned by angle about Plane.AxisZ. Its
		/// length is the largest projection parameter of the outer contour's sample points on the
		/// segment from origin to origin plus that direction, so the ray ends level with the
		/// farthest sample. For origin (5,5) with a direction close to +X and samples spanning X
		/// from 0 to 10, maxParam is about 5 and the ray reaches about X = 10.
		/// </summary>
		private GLine CreateRay(Point3D origin, double angle)
		{
			var Vector = (Vector3D)Plane.AxisX.Clone();
			Vector.TransformBy(new Rotation(angle, Plane.AxisZ, Point3D.Origin));
			var ray = new Segment3D(origin, origin + Vector);

			var points = Utility.GetSamplePoints(ContourList[0]);
			var maxParam = double.MinValue;
			foreach (var pt in points)
			{
				var u = ray.Project(pt);
				if (u > maxParam)
					maxParam = u;
			}
			return new GLine(origin, origin + (maxParam * Vector));
		}
		/// <summary>
		/// Treats u and v as plane coordinates and runs the 3D inside test on the mapped point.
		/// </summary>
		internal bool IsPointInsideUV(double u, double v, double w) { Point3D point = Plane.PointAt(u, v); return IsPointInside(point); }
		/// <summary>
		/// Prepares the contours for the polygon clipper: clones of the outer contour and of each
		/// hole are exploded into elementary curves, each piece is tessellated with its contour's
		/// deviation and mapped to 2D through transform, and the 2D loops are wrapped in
		/// ContourData2. deviations needs one entry per contour, deviations[0] for the outer and
		/// deviations[j + 1] for hole j, and the outputs for hole j sit at index j of the three
		/// inner lists.
		/// </summary>
		internal void GetContourGeometry(Transformation transform, double[] deviations, out IList<IList<Point3D>> outerPoints, out IList<IList<IList<Point3D>>> innerPoints, out ContourData2 outerData, out IList<ContourData2> innerData, out IList<IGCurve> outerCurves, out IList<IList<IGCurve>> innerCurves)
		{
			var holes = new IGCurve[contourList.Count - 1];
			for (int j = 1; j < contourList.Count; j++)
			{
				holes[j - 1] = (IGCurve)contourList[j].Clone();
			}
			ExtractCurvePolygons(transform, (IGCurve)contourList[0].Clone(), deviations[0], out outerCurves, out outerPoints, out IList<IList<Point2D>> outerContourCoords);
			outerData = new ContourData2(outerContourCoords);
			innerPoints = new IList<IList<Point3D>>[holes.Length];
			innerData = new ContourData2[holes.Length];
			innerCurves = new IList<IGCurve>[holes.Length];
			for (int j = 0; j < innerPoints.Count; j++)
			{
				ExtractCurvePolygons(transform, holes[j], deviations[j + 1], out var result5, out var result6, out var innerCoords);
				innerCurves[j] = result5;
				innerPoints[j] = result6;
				innerData[j] = new ContourData2(innerCoords);
			}
		}

		/// <summary>
		/// Produces three lists indexed alike by elementary curve: the pieces, their 3D
		/// tessellations and the same points passed through transform.
		/// </summary>
		internal static void ExtractCurvePolygons(Transformation transform, IGCurve curve, double deviation, out IList<IGCurve> curves, out IList<IList<Point3D>> points, out IList<IList<Point2D>> points2D)
		{
			curves = ExplodeCurve(curve);
			points = new IList<Point3D>[curves.Count];
			points2D = new IList<Point2D>[curves.Count];
			for (int i = 0; i < curves.Count; i++)
			{
				curves[i].ComputeTessellation(deviation, out Point3D[] j);
				points[i] = j;
				points2D[i] = ToPlane2D(j, transform);
			}
		}
		/// <summary>
		/// Turns the loop groups from the selected builder into regions of type T. Each group is a
		/// list of contours; the builders put the outer contour last, except the disjoint union
		/// case, which puts it first, and SortAndOrient settles the order afterwards. Curves that
		/// BuildContourCurve rejects are dropped, and a group left with none makes no region. An op
		/// outside the three cases leaves loops null, and reading its Count then throws.
		/// </summary>
		private static List<T> ApplyBoolean<T>(PolygonClipper.Contour outerA, List<PolygonClipper.Contour> holesA, PolygonClipper.Contour outerB, List<PolygonClipper.Contour> holesB, Plane plane, IntegerGrid grid, PolygonClipper.BooleanOp op, double tol) where T : GRegion, new()
		{
			List<IList<PolygonClipper.Contour>> loops = null;
			double gridTol = grid.mjg();
			// The clipper's Intersect runs a difference and its Subtract an intersection, so
			// IntersectContours builds A minus B and DifferenceContours the overlap of A and B.
			switch (op)
			{
				case PolygonClipper.BooleanOp.Difference: loops = IntersectContours(outerA, holesA, outerB, holesB, grid, gridTol, tol); break;
				case PolygonClipper.BooleanOp.Union: loops = UnionContours(outerA, holesA, outerB, holesB, grid, gridTol, tol); break;
				case PolygonClipper.BooleanOp.Intersection: loops = DifferenceContours(outerA, holesA, outerB, holesB, grid, gridTol, tol); break;
			}
			var result = new List<T>();
			for (int m = 0; m < loops.Count; m++)
			{
				var loop = loops[m];
				var curves = new List<IGCurve>(loop.Count);
				for (int j = 0; j < loop.Count; j++)
				{
					var curve = BuildContourCurve(plane, loop[j], tol);
					if (curve != null)
					{
						curves.Add(curve);
					}
				}
				if (curves.Count > 0)
				{
					// The order matters: the ContourList setter estimates a plane from the first
					// curve, which may be a hole, so the given plane is assigned after it, and
					// SortAndOrient then moves the outer contour to the front and sets directions
					// against that plane.
					var region = new T();
					region.ContourList = curves;
					region.Plane = (Plane)plane.Clone();
					region.SortAndOrient();
					result.Add(region);
				}
			}
			return result;
		}
		/// <summary>
		/// Even-odd crossing test on grid points, with hha as the coordinate an edge must span and
		/// hgz as the one compared with the edge's crossing. An edge counts when point.hha lies in
		/// its half-open hha range and point.hgz is below the edge's hgz at that level; the
		/// half-open range keeps a shared vertex from counting twice and keeps edges with equal hha
		/// ends, whose division would be by zero, out of the formula. For the square (0,0), (10,0),
		/// (10,10), (0,10) and the point (5,5), only the edge at hgz 10 counts, so one crossing
		/// means inside.
		/// </summary>
		internal static bool IsPointInPolygon(GridPoint2 point, IList<GridPoint2> polygon)
		{
			int count = polygon.Count;
			int crossings = 0;
			for (int i = 0, j = count - 1; i < count; j = i++)
			{
				if (((polygon[i].hha <= point.hha && point.hha < polygon[j].hha) || (polygon[j].hha <= point.hha && point.hha < polygon[i].hha)) && (point.hgz < (polygon[j].hgz - polygon[i].hgz) * (point.hha - polygon[i].hha) / (polygon[j].hha - polygon[i].hha) + polygon[i].hgz))
				{
					crossings++;
				}
			}
			return (crossings & 1) == 1;
		}
		/// <summary>
		/// Rebuilds a curve from a clipped contour whose vertices each carry a source curve
		/// (AltEdgeCurve preferred over EdgeCurve), a 3D position and a direction flag. Walking the
		/// vertices, each time the source curve changes, the stretch of the previous curve between
		/// the last change point and the current vertex is cut out with SubCurve, reversed when
		/// walked backwards, and tagged with the source's EdgeIndex and FromBooleanIntersection.
		/// The pieces become a composite or a single curve, returned only if its coarse
		/// tessellation has more than three points and a non-zero area; otherwise the result is
		/// null.
		/// </summary>
		internal static IGCurve BuildContourCurve(Plane plane, PolygonClipper.Contour contour, double tol)
		{
			IGCurve current, piece = null;
			var pieces = new List<IGCurve>();
			var firstNode = contour.GetVertices().First;
			// A contour with no vertices yields null.
			if (firstNode == null)
				return null;
			current = firstNode.Value.AltEdgeCurve ?? firstNode.Value.EdgeCurve;
			var lastNode = firstNode;
			var currNode = firstNode.Next;
			bool wrapped = false;

			while (currNode != null)
			{
				var crv = currNode.Value.AltEdgeCurve ?? currNode.Value.EdgeCurve;
				if (crv != current || wrapped)
				{
					var interPt1 = lastNode.Value.Position3D;
					var interPt2 = currNode.Value.Position3D;
					bool done = false;
					// On a closed source curve a stretch may cross the curve's seam: walked
					// forwards with param1 > param2, it becomes the part from interPt1 to the end
					// plus the part from the start to interPt2. On a closed curve with domain 0 to
					// 2π, param1 = 5.5 and param2 = 0.5 give those two arcs, and a part whose
					// parameter already sits at the domain end is skipped because it would be
					// empty.
					if (current.IsClosed)
					{
						current.Project(interPt1, out double param1);
						current.Project(interPt2, out double param2);
						if (param1 > param2 && lastNode.Value.IsForward)
						{
							if (!Utility.AreEqual(param1, current.Domain.Max, current.Domain.Length))
							{
								current.SubCurve(interPt1, current.EndPoint, out piece);
								piece.EdgeIndex = current.EdgeIndex;
								piece.FromBooleanIntersection = current.FromBooleanIntersection;
								pieces.Add(piece);
							}
							if (!Utility.AreEqual(current.Domain.Min, param2, current.Domain.Length))
							{
								current.SubCurve(current.StartPoint, interPt2, out piece);
								piece.EdgeIndex = current.EdgeIndex;
								piece.FromBooleanIntersection = current.FromBooleanIntersection;
								pieces.Add(piece);
							}
							done = true;
						}
						else if (param1 < param2 && !lastNode.Value.IsForward)
						{
							// Backward walk across the seam: the part from the start to interPt1
							// and the part from interPt2 to the end are cut and each reversed, in
							// that order, so the pieces follow the walk direction.
							if (!Utility.AreEqual(param1, current.Domain.Min, current.Domain.Length))
							{
								current.SubCurve(current.StartPoint, interPt1, out piece);
								piece.Reverse();
								piece.EdgeIndex = current.EdgeIndex;
								piece.FromBooleanIntersection = current.FromBooleanIntersection;
								pieces.Add(piece);
							}
							if (!Utility.AreEqual(current.Domain.Max, param2, current.Domain.Length))
							{
								current.SubCurve(interPt2, current.EndPoint, out piece);
								piece.Reverse();
								piece.EdgeIndex = current.EdgeIndex;
								piece.FromBooleanIntersection = current.FromBooleanIntersection;
								pieces.Add(piece);
							}
							done = true;
						}
					}
					// Every other stretch is cut between its two closest-point parameters taken in
					// ascending order and reversed afterwards when walked backwards; a stretch
					// whose end points coincide within tol makes no piece.
					if (!done && !Point3D.AreEqual(interPt1, interPt2, tol))
					{
						current.ClosestPointTo(interPt1, out double param1);
						current.ClosestPointTo(interPt2, out double param2);
						if (param1 > param2)
						{
							current.SubCurve(param2, param1, out piece);
						}
						else
						{
							current.SubCurve(param1, param2, out piece);
						}
						if (piece != null)
						{
							if (!lastNode.Value.IsForward)
							{
								piece.Reverse();
							}
							piece.EdgeIndex = current.EdgeIndex;
							piece.FromBooleanIntersection = current.FromBooleanIntersection;
							pieces.Add(piece);
						}
					}
					lastNode = currNode;
					current = crv;
				}
				if (wrapped)
					break;
				currNode = currNode.Next;
				// After the last vertex the walk returns to the first one. If the last change
				// point already coincides with the first vertex the loop is closed and the walk
				// stops; otherwise wrapped is set so the closing stretch back to the first vertex
				// is cut once on the next pass, after which the loop breaks.
				if (currNode == null)
				{
					currNode = contour.GetVertices().First;
					if (Point3D.AreEqual(lastNode.Value.Position3D, currNode.Value.Position3D, tol))
					{
						break;
					}
					else
					{
						wrapped = true;
					}
				}
			}
			// No change of source curve along the way means the whole contour runs along one
			// curve, which is then used as it is.
			if (pieces.Count == 0)
			{
				pieces.Add(current);
			}
			IGCurve result = null;
			if (pieces.Count > 1)
			{
				result = new GCompositeCurve(pieces);
			}
			else if (pieces.Count == 1)
			{
				result = pieces[0];
			}
			if (result != null)
			{
				var ent = (GEntity)result;
				double defl = Utility.CoarseSamplingTolerance(ent);
				result.ComputeTessellation(defl, out var ptsOnCrv);
				// The result must have more than three tessellation points and, after GMesh.lhg
				// yields plane points from them, an area that Utility.AreEqual, given the
				// bounding-box diagonal, does not judge equal to zero; a flat sliver therefore
				// returns null.
				if (ptsOnCrv.Length > 3)
				{
					IList<IList<Point2D>> loops2D = null;
					GMesh.lhg(ptsOnCrv, null, plane, out var ptsOnCrvXY, out loops2D);
					ent.GetBoundingBox(out var _, out var _, out Size3D d6);
					if (!Utility.AreEqual(Utility.PolygonArea(ptsOnCrvXY), 0, d6.Diagonal))
					{
						return result;
					}
				}
			}
			return null;
		}

        /// <summary>
        /// Builds loop groups for the union of A and B. The outers are merged first, and a Disjoint
        /// status returns A and B unchanged as two groups, outer first. Otherwise the first merged
        /// contour is the result's outer, and its holes are the other merged contours, what
        /// PolygonClipper.Intersect returns for each side's holes against the other outer, and what
        /// PolygonClipper.Subtract returns for overlapping pairs of holes; the note in ApplyBoolean
        /// describes what those two calls compute.
        /// </summary>
        private static List<IList<PolygonClipper.Contour>> UnionContours(PolygonClipper.Contour outerA, List<PolygonClipper.Contour> holesA, PolygonClipper.Contour outerB, List<PolygonClipper.Contour> holesB, IntegerGrid grid, double gridTol, double tol)
        {
            var polylines = new List<IList<PolygonClipper.Contour>>();
			var merged = new List<PolygonClipper.Contour>(PolygonClipper.Union(outerA, outerB, grid, tol, out PolygonClipper.OutputKind status));
            if (status == PolygonClipper.OutputKind.Disjoint)
            {
                var group = new List<PolygonClipper.Contour>();
                group.Add(outerA);
                group.AddRange(holesA);
				polylines.Add(group);
				group = new List<PolygonClipper.Contour>();
				group.Add(outerB);
				group.AddRange(holesB);
				polylines.Add(group);
				return polylines;
            }
			var rest = new List<PolygonClipper.Contour>(merged.Count - 1);
            rest.AddRange(merged.GetRange(1, merged.Count - 1));
            var holes = IntersectAll(holesA, outerB, grid, tol, out status);
            // A Contained status from clipping A's holes adds B as a group of its own, holes first
            // and outer last; the block below does the same for A.
            if (status == PolygonClipper.OutputKind.Contained)
            {
                var q = new List<PolygonClipper.Contour>();
                q.AddRange(holesB);
                q.Add(outerB);
				polylines.Add(q);
            }
            holes.AddRange(IntersectAll(holesB, outerA, grid, tol, out status));
            if (status == PolygonClipper.OutputKind.Contained)
            {
                var r = new List<PolygonClipper.Contour>();
                r.AddRange(holesA);
                r.Add(outerA);
				polylines.Add(r);
            }
            var combined = new List<PolygonClipper.Contour>();
            var holeOverlaps = new List<PolygonClipper.Contour>();
            for (int i = 0; i < holesA.Count; i++)
            {
                var holeA = holesA[i];
                for (int j = 0; j < holesB.Count; j++)
                {
                    var holeB = holesB[j];
                    if (holeA.IsOverlapping(holeB))
                    {
                        holeOverlaps.AddRange(PolygonClipper.Subtract(holeA, holeB, grid, tol));
                    }
                }
            }
            combined.AddRange(holes);
            combined.AddRange(holeOverlaps);
            combined.AddRange(rest);
            // merged[0] goes last so the group ends with its outer contour, as in the other
            // builders.
            combined.Add(merged[0]);
            polylines.Add(combined);
            return polylines;
        }
		/// <summary>
		/// Clips each contour against other and concatenates the results. kind starts as Disjoint,
		/// follows each call's status and stops changing once a call reports Contained, so statuses
		/// Disjoint, Contained, Disjoint end as Contained; an empty input gives Disjoint.
		/// </summary>
		private static List<PolygonClipper.Contour> IntersectAll(List<PolygonClipper.Contour> contours, PolygonClipper.Contour other, IntegerGrid grid, double tol, out PolygonClipper.OutputKind kind)
		{
			var resultList = new List<PolygonClipper.Contour>();
			kind = PolygonClipper.OutputKind.Disjoint;
			for (int i = 0; i < contours.Count; i++)
			{
				resultList.AddRange(PolygonClipper.Intersect(contours[i], other, grid, tol, out PolygonClipper.OutputKind status));
				if (kind != PolygonClipper.OutputKind.Contained)
				{
					kind = status;
				}
			}
			return resultList;
		}
		/// <summary>
		/// Builds the loop groups ApplyBoolean uses for its Difference case. The parts
		/// PolygonClipper.Subtract returns for A's outer against each hole of B are locked and come
		/// first, followed by the parts PolygonClipper.Intersect returns for the two outers. When
		/// that call reports Contained, B's outer is merged with the A holes it overlaps and serves
		/// as the hole set for unlocked pieces. Each piece then collects its holes and forms one
		/// group with the piece last.
		/// </summary>
		private static List<IList<PolygonClipper.Contour>> IntersectContours(PolygonClipper.Contour outerA, List<PolygonClipper.Contour> holesA, PolygonClipper.Contour outerB, List<PolygonClipper.Contour> holesB, IntegerGrid grid, double gridTol, double tol)
		{
			var polylines = new List<IList<PolygonClipper.Contour>>();
			var pieces = new List<PolygonClipper.Contour>();
			pieces.AddRange(SubtractHoles(outerA, holesB, grid, tol));
			for (int i = 0; i < pieces.Count; i++)
			{
				pieces[i].IsLocked = true;
			}
			var holes = holesA;

			pieces.AddRange(PolygonClipper.Intersect(outerA, outerB, grid, tol, out PolygonClipper.OutputKind kind));
			List<PolygonClipper.Contour> found;
			if (kind == PolygonClipper.OutputKind.Contained)
			{
				holes = MergeHoles(outerB, holesA, pieces, grid, gridTol, tol);
			}
			else
			{
				holes = holesA;
			}
			int holeVertexCount = 0;
			for (int i = 0; i < holesA.Count; i++)
			{
				holeVertexCount += holesA[i].GetVertices().Count;
			}
			// Upper bound on pieces: CollectHoles appends split parts to pieces while this loop
			// walks it, so if the count exceeds the total vertex count of both outers and A's
			// holes, the method returns no groups instead of continuing.
			int maxCount = outerA.GetVertices().Count + outerB.GetVertices().Count + holeVertexCount;
			for (int i = 0; i < pieces.Count; i++)
			{
				PolygonClipper.Contour piece;

				if (pieces.Count > maxCount)
				{
					return new List<IList<PolygonClipper.Contour>>();
				}

				var loop = new List<PolygonClipper.Contour>();
				bool flag;
				if (pieces[i].IsLocked)
				{
					// Locked pieces, from SubtractHoles or MergeHoles, collect holes only among
					// A's own holes.
					found = CollectHoles(pieces, i, holesA, gridTol, tol, grid, out flag);
				}
				else
				{
					found = CollectHoles(pieces, i, holes, gridTol, tol, grid, out flag);
				}
				// A removed piece shifts the list left, so i is decremented to visit the element
				// that moved into its slot.
				if (flag)
				{
					i--;
				}
				else
				{
					piece = pieces[i];
					loop.AddRange(found);
					loop.Add(piece);
					polylines.Add(loop);
				}
			}
			return polylines;
		}
		/// <summary>
		/// Starting from a list holding only outer, each hole that overlaps a merged contour is
		/// united with it, the old contour being replaced by the union output appended at the end;
		/// holes that overlap nothing are kept aside. Any merged contour that another merged
		/// contour lies within, as IsContainedIn reports, is then locked and moved into pieces. The
		/// remaining merged contours plus the untouched holes are returned.
		/// </summary>
		private static List<PolygonClipper.Contour> MergeHoles(PolygonClipper.Contour outer, List<PolygonClipper.Contour> holes, List<PolygonClipper.Contour> pieces, IntegerGrid grid, double containTol, double tol)
		{
			var merged = new List<PolygonClipper.Contour>();
			merged.Add(outer);
			var untouched = new List<PolygonClipper.Contour>();
			for (int j = 0; j < holes.Count; j++)
			{
				var hole = holes[j];
				bool flag = false;
				// i2 is the count before this hole's unions and drops with each removal, so
				// contours appended by the unions are not tested against the same hole again.
				for (int i2 = merged.Count, i = 0; i < i2; i++)
				{
					var m = merged[i];
					if (hole.IsOverlapping(m))
					{
						flag = true;
						var q = PolygonClipper.Union(hole, m, grid, tol, out PolygonClipper.OutputKind _);
						merged.RemoveAt(i);
						i--;
						i2--;
						merged.AddRange(q);
					}
				}
				if (!flag)
				{
					untouched.Add(hole);
				}
			}
			for (int i = 0; i < merged.Count; i++)
			{
				var o = merged[i];
				for (int j = 0; j < merged.Count; j++)
				{
					if (i == j)
						continue;
					var q = merged[j];
					// o lies within q, so q is locked, moved to pieces and removed; when the
					// removed index came before i, i is decremented so o keeps its place.
					if (o.IsContainedIn(q, containTol))
					{
						q.IsLocked = true;
						pieces.Add(q);
						merged.RemoveAt(j);
						j--;
						if (i > j)
							i--;
					}
				}
			}
			merged.AddRange(untouched);
			return merged;
		}
		/// <summary>
		/// Concatenates PolygonClipper.Subtract(outer, hole) over all holes; no holes give an empty
		/// list.
		/// </summary>
		private static List<PolygonClipper.Contour> SubtractHoles(PolygonClipper.Contour outer, List<PolygonClipper.Contour> holes, IntegerGrid grid, double tol)
		{
			var interPts = new List<PolygonClipper.Contour>();
			for (int i = 0; i < holes.Count; i++)
			{
				var hole = holes[i];
				interPts.AddRange(PolygonClipper.Subtract(outer, hole, grid, tol));
			}
			return interPts;
		}
		/// <summary>
		/// Builds the loop groups for ApplyBoolean's Intersection case. The pieces come from
		/// PolygonClipper.Subtract of the two outers, and the holes of both regions are pooled,
		/// with each overlapping pair replaced by their union. A union output that contains another
		/// output is emitted as a group of its own and dropped from the pool. Each piece then
		/// collects its holes from the pool and forms a group with the piece last.
		/// </summary>
		private static List<IList<PolygonClipper.Contour>> DifferenceContours(PolygonClipper.Contour outerA, List<PolygonClipper.Contour> holesA, PolygonClipper.Contour outerB, List<PolygonClipper.Contour> holesB, IntegerGrid grid, double gridTol, double tol)
        {
            var resultPaths = new List<IList<PolygonClipper.Contour>>();
            var pieces = new List<PolygonClipper.Contour>(PolygonClipper.Subtract(outerA, outerB, grid, tol));
            var holes = new List<PolygonClipper.Contour>(holesA);
            holes.AddRange(holesB);
            for (int i = 0; i < holes.Count; i++)
            {
                var l = holes[i];
                for (int j = holes.Count - 1; j >= 0; j--)
                {
                    if (i == j) { continue; }
                    var m = holes[j];
                    if (l.IsOverlapping(m))
                    {
                        var o = PolygonClipper.Union(l, m, grid, tol, out PolygonClipper.OutputKind _);
                        for (int p = 0; p < o.Count; p++)
                        {
                            for (int q = 0; q < o.Count; q++)
                            {
                                if (p != q && o[q].IsContainedIn(o[p], gridTol))
                                {
                                    resultPaths.Add(new PolygonClipper.Contour[] { o[p] });
                                    o.RemoveAt(p);
                                    p--;
                                    break;
                                }
                            }
                        }
                        // The first union output replaces hole i and the second replaces hole j,
                        // with further outputs appended; a single output removes hole j, moving i
                        // back when j came before it so l stays at the same index.
                        holes[i] = l = o[0];
                        if (o.Count > 1)
                        {
                            holes[j] = o[1];
                            for (int q = 2; q < o.Count; q++)
                            {
                                holes.Add(o[q]);
                            }
                        }
                        else
                        {
                            if (i > j) i--;
                            holes.RemoveAt(j);
                        }
                    }
                }
            }
			for (int i = 0; i < pieces.Count; i++)
			{
				var tmp = CollectHoles(pieces, i, holes, gridTol, tol, grid, out bool flag);
				if (flag)
				{
					i--;
				}
				else
				{
					var m = new List<PolygonClipper.Contour>();
					m.AddRange(tmp);
					m.Add(pieces[i]);
					resultPaths.Add(m);
				}
			}
            return resultPaths;
        }
		/// <summary>
		/// Returns a new list of loops in reverse order with each loop's points also reversed; the
		/// input lists are not modified.
		/// </summary>
		private static IList<IList<T>> ReverseLoops<T>(IList<IList<T>> loops) where T : Point2D
		{
			var list = new List<IList<T>>(loops);
			list.Reverse();
			for (int i = 0; i < list.Count; i++)
			{
				var list2 = new List<T>(list[i]);
				list2.Reverse();
				list[i] = list2;
			}
			return list.ToArray();
		}
		/// <summary>
		/// Reverses the curve order inside each loop and each curve through its Reverse method,
		/// keeping the loop order; each loop is replaced by a new array.
		/// </summary>
		private static void ReverseLoops(IList<IList<IGCurve>> loops)
		{
			for (int i = 0; i < loops.Count; i++)
			{
				var list = new List<IGCurve>(loops[i]);
				list.Reverse();
				for (int j = 0; j < list.Count; j++)
				{
					list[j].Reverse();
				}
				loops[i] = list.ToArray();
			}
		}
		/// <summary>
		/// Clips pieces[index] by every hole it overlaps, walking the holes from last to first: the
		/// first clipped part replaces the piece, further parts are appended to pieces for the
		/// caller to visit later, and every part inherits the piece's IsLocked. If a clip leaves
		/// nothing, the piece is removed, removed is set and an empty list comes back. Otherwise
		/// the result lists the holes for which IsContainedIn(hole, containTol) holds for the
		/// remaining piece.
		/// </summary>
		private static List<PolygonClipper.Contour> CollectHoles(List<PolygonClipper.Contour> pieces, int index, IList<PolygonClipper.Contour> holes, double containTol, double tol, IntegerGrid grid, out bool removed)
        {
            removed = false;
            var found = new List<PolygonClipper.Contour>();
			for (int k = holes.Count - 1; k >= 0; k--)
			{
				var hole = holes[k];
				if (pieces[index].IsOverlapping(hole))
				{
					var parts = PolygonClipper.Intersect(pieces[index], hole, grid, tol, out PolygonClipper.OutputKind _);
					var m = new List<PolygonClipper.Contour>(parts);
					for (int j = 0; j < m.Count; j++)
					{
						var o = m[j];
						o.IsLocked = pieces[index].IsLocked;
					}
					if (m.Count > 0)
					{
						pieces[index] = m[0];
						pieces.AddRange(m.GetRange(1, m.Count - 1));
					}
					else
					{
						pieces.RemoveAt(index);
						removed = true;
						return found;
					}
				}
			}
			for (int k = holes.Count - 1; k >= 0; k--)
			{
				var hole = holes[k];
				if (pieces[index].IsContainedIn(hole, containTol))
				{
					found.Add(hole);
				}
			}
			return found;
        }
		/// <summary>
		/// Offsets through RegionBuilder.OffsetRegions along the plane normal and flattens the
		/// contours of every resulting region into one array, so the grouping into regions is not
		/// kept.
		/// </summary>
		public IGCurve[] QuickOffset(double amount, double tol)
		{
			return RegionBuilder.OffsetRegions(this, amount, Plane.AxisZ, tol).SelectMany(x => x.ContourList).ToArray();
		}
		[Obsolete("This method is deprecated.")]
		public IGCurve[] QuickOffset(double amount, cornerType ct, double tol)
		{
			return QuickOffset(amount, ct, 2d, tol);
		}
		/// <summary>
		/// Grid-based offset: each contour is tessellated and flattened into plane coordinates as a
		/// polyline, a region on the same plane is built from those without sorting, and
		/// ComputeOffsetPaths offsets it on an integer grid. Each returned grid path is scaled back
		/// to plane coordinates, mapped into world space with Plane.PointAt and closed with a clone
		/// of its first point, so a path of four grid vertices gives a five-point GLinearPath.
		/// </summary>
		[Obsolete("This method is deprecated.")]
		public IGCurve[] QuickOffset(double amount, cornerType ct, double miterLimit, double tol)
		{
			var offsetCrvList = new IGCurve[contourList.Count];
			for (int i = 0; i < contourList.Count; i++)
			{
				contourList[i].ComputeTessellation(tol, out Point3D[] tessellationOuter);
				int num = tessellationOuter.Length;
				var points = new Point3D[num];
				for (int j = 0; j < num; j++)
				{
					var p2d = Plane.Project(tessellationOuter[j]);
					points[j] = new Point3D(p2d.X, p2d.Y);
				}
				offsetCrvList[i] = new GLinearPath(points);
			}
			// The polylines are already in plane coordinates and ComputeOffsetPaths reads them
			// through an identity transform, so the grid coordinates are those plane coordinates.
			var gr = new GRegion(offsetCrvList, Plane, false);
			var paths = gr.ComputeOffsetPaths(amount, ct, miterLimit, tol, out IntegerGrid grid);
			var number = paths.Count;
			var curves = new IGCurve[number];
			for (int i = 0; i < number; i++)
			{
				var contour = paths[i];
				int num = contour.Count;
				var pts = new Point3D[num + 1];
				for (int j = 0; j < num; j++)
				{
					var vertex = contour[j];
					grid.ScaleToWorld((int)vertex.hgz, (int)vertex.hha, out double xCoord, out double yCoord);
					pts[j] = Plane.PointAt(xCoord, yCoord);
				}
				pts[num] = (Point3D)pts[0].Clone();
				var curve = new GLinearPath(pts);
				curves[i] = curve;
			}
			return curves;
		}
		/// <summary>
		/// Shared grid-offset core. Every contour is tessellated with the same tol, the grid is
		/// sized from the outer contour's extents only, and each contour becomes one integer path.
		/// The corner type picks round, square or miter joins, and both the amount and, for round
		/// corners, the engine's tol argument are multiplied by grid.mjd before the offset runs.
		/// </summary>
		internal List<List<GridPoint2>> ComputeOffsetPaths(double amount, cornerType ct, double miterLimit, double tol, out IntegerGrid grid)
        {
            var defl = new double[contourList.Count];
			for (int i = 0; i < defl.Length; i++)
			{
				defl[i] = tol;
			}
			GetContourGeometry(new Identity(), defl, out IList<IList<Point3D>> outerCoords, out IList<IList<IList<Point3D>>> innerCoords, out ContourData2 outerIC, out IList<ContourData2> innerIC, out IList<IGCurve> outerCrvComp, out IList<IList<IGCurve>> innerCrvComp);
			grid = PolygonClipper.Contour.CreateGridFromExtents(1, new List<ContourData2> { outerIC }, out Point2D intersectPt1, out Point2D intersectPt2);
			var polylineBreps = new List<List<GridPoint2>>(contourList.Count);
			AddGridPath(grid, outerCoords, outerIC, outerCrvComp, polylineBreps);
			for (int i = 0; i < innerIC.Count; i++)
			{
				var coords = innerCoords[i];
				var ic = innerIC[i];
				AddGridPath(grid, coords, ic, innerCrvComp[i], polylineBreps);
			}
			var offsetBrepPaths = new List<List<GridPoint2>>();
			double defl2 = grid.mjd;
			OffsetEngine tabber;
			switch (ct)
			{
				case cornerType.Round: tabber = new OffsetEngine(miterLimit, tol * defl2); tabber.gpj(polylineBreps, JoinType.Round, EndType.ClosedPolygon); break;
				case cornerType.Flat: tabber = new OffsetEngine(miterLimit, 0); tabber.gpj(polylineBreps, JoinType.Square, EndType.ClosedPolygon); break;
				default: tabber = new OffsetEngine(miterLimit, 0); tabber.gpj(polylineBreps, JoinType.Miter, EndType.ClosedPolygon); break;
			}
			tabber.gpn(ref offsetBrepPaths, amount * defl2);
			return offsetBrepPaths;
		}
		/// <summary>
		/// Same steps as the obsolete QuickOffset with round corners and a limit of 2, but grid
		/// coordinates are used directly as X and Y with Plane.Origin.Z as height instead of going
		/// through Plane.PointAt, so points are not rotated into the region plane; the grid is
		/// returned as well.
		/// </summary>
		public IGCurve[] QuickOffsetInternal(double amount, double tol, out IntegerGrid grid)
        {
            var polylinePaths = ComputeOffsetPaths(amount, cornerType.Round, 2, tol, out grid);
            var number = polylinePaths.Count;
			var curves = new IGCurve[number];
			for (int i = 0; i < number; i++)
			{
				var contour = polylinePaths[i];
				int num = contour.Count;
				var p = new Point3D[num + 1];
				for (int j = 0; j < num; j++)
				{
					var vertex = contour[j];
					grid.ScaleToWorld((int)vertex.hgz, (int)vertex.hha, out double xCoord, out double yCoord);
					p[j] = new Point3D(xCoord, yCoord, Plane.Origin.Z);
				}
				p[num] = (Point3D)p[0].Clone();
				var curve = new GLinearPath(p);
				curves[i] = curve;
			}
			return curves;
		}
		/// <summary>
		/// Converts a contour to a clipper Contour on the grid and records its vertices as
		/// GridPoint2 values, skipping neighbours with the same grid coordinates: vertices (3,4),
		/// (3,4), (5,4) give the path (3,4), (5,4). Only consecutive runs are merged, so an equal
		/// first and last vertex both stay.
		/// </summary>
		private void AddGridPath(IntegerGrid grid, IList<IList<Point3D>> points, ContourData2 data, IList<IGCurve> curves, List<List<GridPoint2>> paths)
		{
			var contour = new PolygonClipper.Contour(Plane, points, data, curves, grid, true);
			var path = new List<GridPoint2>(contour.GetVertices().Count);
			var node = contour.GetVertices().First;
			while (node != null)
			{
				var point = new GridPoint2(node.Value.GridX, node.Value.GridY);
				path.Add(point);
				while (node != null && node.Value.GridX == point.hgz && node.Value.GridY == point.hha)
				{
					node = node.Next;
				}
			}
			paths.Add(path);
		}
		/// <summary>
		/// Delegates to RegionBuilder.InsetCurves along the plane normal.
		/// </summary>
		public IGCurve[] Pocket(double amount, double tol)
		{
			return RegionBuilder.InsetCurves(this, amount, Plane.AxisZ, tol);
		}
		[Obsolete("This method is deprecated.")]
		public IGCurve[] Pocket(double amount, cornerType ct, double tol)
		{
			return Pocket(amount, ct, 2d, tol);
		}
		/// <summary>
		/// Repeated inward offsets: a non-positive amount returns null; otherwise the region is
		/// offset by -amount, -2·amount and so on until an offset yields no curves, and each
		/// curve's EntityData is set to its step number. After the first offset sgn is -2, so the
		/// tag is -(-2 + 1) = 1, and the second pass tags 2.
		/// </summary>
		[Obsolete("This method is deprecated.")]
		public IGCurve[] Pocket(double amount, cornerType ct, double miterLimit, double tol)
		{
			var resultCurveList = new List<IGCurve>();
			if (amount <= 0d)
			{
				return null;
			}
			var sgn = -1;

			while (true)
			{
				var crv = QuickOffset(amount * sgn, ct, miterLimit, tol);
				sgn--;
				if (crv == null || crv.Length == 0)
					break;
				foreach (var curve in crv)
				{
					((GEntity)curve).EntityData = -(sgn + 1);
					resultCurveList.Add(curve);
				}
			}
			return resultCurveList.ToArray();
		}


		/// <summary>
		/// Appends the contour count, hole count and perimeter to the base dump; the unit label is
		/// fixed text.
		/// </summary>
		public override string Dump()
		{
			System.Text.StringBuilder sb = new System.Text.StringBuilder(base.Dump());
			sb.AppendLine("- Number of Contours: " + contourList.Count.ToString());
			sb.AppendLine("- Number of Holes: " + (contourList.Count - 1).ToString());
			sb.AppendLine("- Perimeter: " + GetPerimeter().ToString() + " mm");
			return sb.ToString();
		}
		/// <summary>
		/// Returns the perimeter length
		/// </summary>
		/// <returns></returns>
		public double GetPerimeter()
		{
			// Sums the lengths of all contours, holes included: a 10 by 10 square with a 2 by 2
			// hole gives 40 + 8 = 48.
			double perimeter = 0;
			foreach (var curve in ContourList)
			{
				perimeter += curve.Length();
			}
			return perimeter;
		}
		/// <summary>
		/// Puts the result of a Difference Boolean operation into result according to tolerance
		/// </summary>
		/// <param name="original"></param>
		/// <param name="curves"></param>
		/// <param name="result"></param>
		/// <returns></returns>
		public static bool Trim(GRegion original, IList<IGCurve> curves, out GRegion[] result)
		{
			// Uses a tolerance of 0.1 and the symmetric trim mode.
			return TrimRegions(original, curves, 0.1, null, TrimMode.Symmetric, out result);
		}
		/// <summary>
		/// Puts the result of a Difference Boolean operation into result according to tolerance
		/// </summary>
		/// <param name="original"></param>
		/// <param name="curves"></param>
		/// <param name="tolerance"></param>
		/// <param name="result"></param>
		/// <returns></returns>
		public static bool Trim(GRegion original, IList<IGCurve> curves, double tolerance, out GRegion[] result)
		{
			return TrimRegions(original, curves, tolerance, null, TrimMode.Symmetric, out result);
		}
		/// <summary>
		/// Symmetric mode builds regions with RegionBuilder.RegionsFromCurves and succeeds only
		/// when a result array came back and the success flag is set; other modes fill a list
		/// through lnu and return its flag.
		/// </summary>
		internal static bool TrimRegions(GRegion original, IList<IGCurve> curves, double tol, Dictionary<int, TrimTag> tags, TrimMode mode, out GRegion[] result)
		{
			if (mode == TrimMode.Symmetric)
			{
				result = RegionBuilder.RegionsFromCurves(original, curves.ToArray(), tol, tags, out IGCurve[] intOnCrvsOrigRegion, out IGCurve[] intOnCurves, out bool success);
				return result != null & success;
			}
			else
			{
				var regions = new List<GRegion>();
				bool sucess = lnu<GRegion>(original, curves, regions);
				result = regions.ToArray();
				return sucess;
			}
		}
		/// <summary>
		/// Groups loose closed curves into regions: curves are tessellated in this region's plane
		/// and sorted by their sample bounds, then the first remaining curve takes as holes every
		/// later curve whose samples all lie inside its polygon, until none remain. A curve inside
		/// another cannot have a smaller minimum X, so an enclosing curve sorts ahead of what it
		/// encloses, with ties in minimum X left to the later keys. An island inside a hole also
		/// lies inside the outer, so it becomes one more hole of that region.
		/// </summary>
		private T[] SplitIntoRegions<T>(IList<IGCurve> curves) where T : GRegion, new()
		{
			double maxLen = ComputeSampleTolerance(curves, out double _);
			var outerPtsList = GetPlanarTessellations(Plane, curves, maxLen);
			var resultRegions = new List<T>();
			var crvPaths = new List<ContourBounds>();
			for (int i = 0; i < curves.Count; i++)
			{
				crvPaths.Add(new ContourBounds(curves[i], outerPtsList[i]));
			}
			var comparer = new LoopSorter();
			crvPaths.Sort(comparer);
			while (crvPaths.Count > 0)
			{
				var ir1 = crvPaths[0];
				var alreadyProcessedCurves = new List<IGCurve>();
				alreadyProcessedCurves.Add(ir1.Curve);
				crvPaths.RemoveAt(0);
				for (int i = 0; i < crvPaths.Count; i++)
				{
					bool isInside = true;
					for (int j = 0; j < crvPaths[i].Samples.Length; j++)
					{
						if (!Utility.PointInPolygon(crvPaths[i].Samples[j], ir1.Samples))
						{
							isInside = false;
							break;
						}
					}
					if (isInside)
					{
						alreadyProcessedCurves.Add(crvPaths[i].Curve);
						crvPaths.RemoveAt(i);
						i--;
					}
				}

				var region1 = new T();
				// Each group is set up on this region's plane with sorting on, so its outer
				// contour is placed first and oriented whatever order the group was gathered in.
				region1.Initialize(alreadyProcessedCurves, Plane, true, false);
				resultRegions.Add(region1);
			}
			if (resultRegions.Count > 0)
			{
				// The first group's contours replace contourList directly, bypassing the setter's
				// Initialize and ResetComputedData; the other groups are returned.
				contourList = resultRegions[0].contourList;
				resultRegions.RemoveAt(0);
			}
			return resultRegions.ToArray();
		}
		/// <summary>
		/// Static twin of the generic version: it samples in region.Plane but builds each group
		/// through the GRegion constructor, which estimates its own plane and sorts, and it writes
		/// the first group's contours straight into region.contourList.
		/// </summary>
		private static GRegion[] SplitIntoRegions(GRegion region, IList<IGCurve> curves)
		{
			double maxLen = ComputeSampleTolerance(curves, out double _);
			var offsetPtList = GetPlanarTessellations(region.Plane, curves, maxLen);
			var curveList = new List<GRegion>();
			var crvPaths = new List<ContourBounds>();
			for (int i = 0; i < curves.Count; i++)
			{
				crvPaths.Add(new ContourBounds(curves[i], offsetPtList[i]));
			}
			var comparer = new LoopSorter();
			crvPaths.Sort(comparer);

			while (crvPaths.Count > 0)
			{
				var ir1 = crvPaths[0];
				var processedC = new List<IGCurve>();
				processedC.Add(ir1.Curve);
				crvPaths.RemoveAt(0);
				for (int i = 0; i < crvPaths.Count; i++)
				{
					bool isInside = true;
					for (int j = 0; j < crvPaths[i].Samples.Length; j++)
					{
						if (!Utility.PointInPolygon(crvPaths[i].Samples[j], ir1.Samples))
						{
							isInside = false;
							break;
						}
					}
					if (isInside)
					{
						processedC.Add(crvPaths[i].Curve);
						crvPaths.RemoveAt(i);
						i--;
					}
				}
				curveList.Add(new GRegion(processedC));
			}
			if (curveList.Count > 0)
			{
				region.contourList = curveList[0].contourList;
				curveList.RemoveAt(0);
			}
			return curveList.ToArray();
		}
		/// <summary>
		/// Subtracts each region of others in turn from every piece produced so far, so the result
		/// is first minus all others; an empty others returns first alone, and a step that leaves
		/// nothing ends with an empty sequence.
		/// </summary>
		private static IEnumerable<T> SubtractRegions<T>(T first, T[] others) where T : GRegion, new()
		{
			var current = new List<T>();
			current.Add(first);
			for (int i = 0; i < others.Length; i++)
			{
				T other = others[i];
				var next = new List<T>();
				for (int j = 0; j < current.Count; j++)
				{
					next.AddRange(GRegion.Difference<T>(current[j], other));
				}
				current = next;
			}
			return current;
		}
		/// <summary>
		/// Flattens every contour into its individual curves, in contour order with the outer
		/// first.
		/// </summary>
		internal IGCurve[] GetAllCurves()
		{
			var curves = new List<IGCurve>();
			foreach (IGCurve curve in contourList)
			{
				curves.AddRange(curve.GetIndividualCurves());
			}
			return curves.ToArray();
		}
		/// <summary>
		/// Formats the contour count into a format string obtained from StringLookup.
		/// </summary>
		public override string ToString()
		{
			return string.Format(StringLookup.cvd(894775595), contourList.Count);
		}
		public override GEntitySurrogate ConvertToSurrogate()
		{
			return new GRegionSurrogate(this);
		}
		/// <summary>
		/// Stores the contours under the key 'a', which the serialization constructor reads back.
		/// </summary>
		public override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			base.GetObjectData(info, context);
			info.AddValue("a", contourList);
		}
		/// <summary>
		/// Reverses every contour and flips the plane together: reversing alone would break the
		/// orientation rule IsValid checks, while doing both keeps each contour's turning sense in
		/// the flipped plane's coordinates and points the normal the other way.
		/// </summary>
		public void FlipNormal()
		{
			foreach (IGCurve curve in contourList)
			{
				curve.Reverse();
			}
			if (Plane != null)
			{
				Plane.Flip();
			}
		}
		public IGCurve[] Section(Plane pln, double tol)
		{
			return ConvertToSurface().Section(pln, tol);
		}
		public override GMesh ExtrudeAsMesh(double amount, double tolerance, GMesh.natureType meshNature)
		{
			return base.ExtrudeAsMesh<GMesh>(amount, tolerance, meshNature);
		}
		/// <summary>
		/// The scalar amount becomes a vector along Plane.AxisZ, so a negative amount extrudes
		/// against the normal.
		/// </summary>
		public T ExtrudeAsMesh<T>(double amount, double tolerance, GMesh.natureType meshNature) where T : GMesh, new()
		{
			return base.ExtrudeAsMesh<T>(amount * Plane.AxisZ, tolerance, meshNature);
		}
		public GMesh ExtrudeAsMesh(Vector3D amount, ComputeTessellationParams data, GMesh.natureType meshNature)
		{
			return base.ExtrudeAsMesh<GMesh>(amount, data, meshNature);
		}
		public GMesh ExtrudeAsMesh(Vector3D amount, double tolerance, GMesh.natureType meshNature)
		{
			return base.ExtrudeAsMesh<GMesh>(amount, tolerance, meshNature);
		}
		/// <summary>
		/// Meshes the region with data and then passes the extrusion vector to the mesh's lhn
		/// method with two true flags.
		/// </summary>
		public T ExtrudeAsMesh<T>(Vector3D amount, ComputeTessellationParams data, GMesh.natureType meshNature) where T : GMesh, new()
		{
			T mesh = base.ConvertToMesh<T>(data, meshNature);
			mesh.lhn(amount, true, true);
			return mesh;
		}
		public T ExtrudeAsMesh<T>(Vector3D amount, double tolerance, GMesh.natureType meshNature) where T : GMesh, new()
		{
			return base.ExtrudeAsMesh<T>(amount, new ComputeTessellationParams(tolerance, Utility.DegToRad(30), 0, false), meshNature);
		}
		/// <summary>
		/// Builds cap and side surfaces. reversed is true when the dot product of the extrusion
		/// with the normal is below 1e-6, which covers opposite and perpendicular vectors. The top
		/// cap is a translated clone of the bottom, and one cap gets ReverseU: the bottom for a
		/// forward extrusion, the top for a reversed one. Side surfaces come from extruding each
		/// individual curve of every contour clone, reversed first when the extrusion is reversed.
		/// </summary>
		public GSurface[] ExtrudeAsSurface(Vector3D amount)
		{
			var surfaces = new List<GSurface>(contourList.Count);
			bool reversed = Vector3D.Dot(amount, Plane.AxisZ) < 1e-06;
			GSurface bottom = ConvertToSurface();
			var top = (GSurface)bottom.Clone();
			top.Translate(amount);
			if (reversed)
			{
				top.ReverseU();
			}
			else
			{
				bottom.ReverseU();
			}
			surfaces.Add(bottom);
			surfaces.Add(top);
			for (int i = 0; i < contourList.Count; i++)
			{
				var contour = (IGCurve)contourList[i].Clone();
				if (reversed)
				{
					contour.Reverse();
				}
				IGCurve[] segments = contour.GetIndividualCurves();
				for (int j = 0; j < segments.Length; j++)
				{
					surfaces.AddRange(segments[j].ExtrudeAsSurface(amount));
				}
			}
			return surfaces.ToArray();
		}
		public GSurface[] ExtrudeAsSurface(double amount)
		{
			return ExtrudeAsSurface(amount * Plane.AxisZ);
		}
		/// <summary>
		/// Draft extrusion. Angles beyond the limit throw, and an angle that Utility.AreEqual finds
		/// equal to 0 on a 2π scale falls back to the straight version. Otherwise a clone's
		/// contours are offset in the plane by GetOffsetDistance, signed by the side of a plane
		/// through the origin, normal to the main axis closest to the direction, on which the
		/// extrusion vector ends. The bottom cap is a flipped clone, the top cap comes from the
		/// offset contours moved by amount, and ruled surfaces join base segments to translated
		/// offset segments.
		/// </summary>
		public GSurface[] ExtrudeAsSurface(Vector3D amount, double draftAngleInRadians, double tolerance)
		{
			if (Math.Abs(draftAngleInRadians) > 1.5707963257948965)
			{
				throw new Eyeshot.EyeshotException(StringLookup.cvd(894759141));
			}
			if (Utility.AreEqual(0, draftAngleInRadians, Math.PI * 2))
			{
				return ExtrudeAsSurface(amount);
			}
			var direction = (Vector3D)amount.Clone();
			direction.Normalize();
			bool reversed = Vector3D.Dot(amount, Plane.AxisZ) < 0;
			Vector3D mainAxis = GEntity.GetClosestMainAxis(direction);
			var refPlane = new Plane(Point3D.Origin, mainAxis);
			double sign = Math.Sign(refPlane.DistanceTo(amount.AsPoint));
			double offsetDist = GEntity.GetOffsetDistance(direction, amount, draftAngleInRadians);
			IGCurve[] offsetCurves = ((GRegion)Clone()).Offset(offsetDist * sign, tolerance, true);
			var surfaces = new List<GSurface>();
			var bottomRegion = (GRegion)Clone();
			bottomRegion.FlipNormal();
			surfaces.Add(bottomRegion.ConvertToSurface());
			var innerCurves = new List<IGCurve>(offsetCurves);
			// offsetCurves[0] is taken as the top's outer contour and the rest as its holes, so
			// this relies on Offset keeping every contour in order.
			innerCurves.RemoveAt(0);
			GSurface top = GSurface.lvb((Plane)Plane.Clone(), offsetCurves[0], innerCurves, false);
			top.Translate(amount);
			surfaces.Add(top);
			List<IGCurve> contours = ContourList;
			for (int i = 0; i < offsetCurves.Length; i++)
			{
				IGCurve[] baseSegments = contours[i].GetIndividualCurves();
				IGCurve[] offsetSegments = offsetCurves[i].GetIndividualCurves();
				int baseIndex = 0;
				for (int j = 0; j < offsetSegments.Length; j++)
				{
					var segment = (GEntity)offsetSegments[j].Clone();
					segment.Translate(amount);
					// Offset segments whose EntityData text matches the looked-up marker get no
					// side surface, and baseIndex advances only when a surface is added, so base
					// and offset segments stay paired in order past such segments.
					if (segment.EntityData == null || segment.EntityData.ToString() != StringLookup.cvd(894748000))
					{
						surfaces.Add(GSurface.Ruled(baseSegments[baseIndex], (IGCurve)segment));
						baseIndex++;
					}
				}
			}
			// For an extrusion against the normal every surface, caps included, is reversed.
			if (reversed)
			{
				for (int i = 0; i < surfaces.Count; i++)
				{
					surfaces[i].ReverseU();
				}
			}
			return surfaces.ToArray();
		}
		public GSurface[] ExtrudeAsSurface(double amount, double draftAngleInRadians, double tolerance)
		{
			return ExtrudeAsSurface(Plane.AxisZ * amount, draftAngleInRadians, tolerance);
		}
		public GBrep ExtrudeAsBrep(double amount, double angleInRadians = 0, double tolerance = 0)
		{
			return ExtrudeAsBrep(Plane.AxisZ * amount, angleInRadians, tolerance);
		}
		/// <summary>
		/// Extrudes between two heights along the normal. Tolerance 0 becomes 0.001. A bound at
		/// zero within Utility.AngularTolerance reduces to one extrusion to the other bound, with
		/// the angle negated for the low side; no draft shifts a clone to the low height and
		/// extrudes by high - low. Otherwise an upper and a lower draft brep are built and stitched
		/// at the base: the bottom face of each is dropped, the lower brep's base vertices and
		/// edges are mapped onto matching ones of the upper brep, and the rest are appended with
		/// new indexes.
		/// </summary>
		public GBrep ExtrudeAsBrep(Interval amount, double angleInRadians = 0, double tolerance = 0)
		{
			if (tolerance == 0)
			{
				tolerance = 0.001;
			}
			var copy = (GRegion)Clone();
			double high = amount.High;
			double low = amount.Low;
			if (Math.Abs(high) <= Utility.AngularTolerance)
			{
				return ExtrudeAsBrep(Plane.AxisZ * low, -angleInRadians, 0);
			}
			if (Math.Abs(low) <= Utility.AngularTolerance)
			{
				return ExtrudeAsBrep(Plane.AxisZ * high, angleInRadians, 0);
			}
			if (Math.Abs(angleInRadians) <= Utility.AngularTolerance)
			{
				var shifted = (GRegion)Clone();
				shifted.Translate(Plane.AxisZ * low);
				Vector3D extrusion = (high - low) * Plane.AxisZ;
				return GBrep.koh(shifted, extrusion, false, true, tolerance);
			}
			GBrep upper = ExtrudeAsBrep(Plane.AxisZ * high, angleInRadians, 0);
			GBrep lower = ExtrudeAsBrep(Plane.AxisZ * low, -angleInRadians, 0);
			// baseCount is the number of individual base curves; in the layout built by the vector
			// overload it is also the number of base vertices and base edges, which come first in
			// their arrays.
			int baseCount = 0;
			for (int i = 0; i < copy.contourList.Count; i++)
			{
				baseCount += copy.contourList[i].GetIndividualCurves().Length;
			}
			// In that layout the bottom face sits second to last, so this index names the base
			// face in both breps.
			int bottomFace = upper.Faces.Length - 2;
			var vertices = new List<Point3D>(upper.Vertices.Length + lower.Vertices.Length);
			vertices.AddRange(upper.Vertices);
			var edges = new List<GBrep.Edge>(upper.Edges.Length + lower.Edges.Length);
			edges.AddRange(upper.Edges);
			var faces = new List<GBrep.Face>(upper.Faces.Length + lower.Faces.Length);
			faces.AddRange(upper.Faces);
			faces.RemoveAt(bottomFace);
			for (int i = 0; i < lower.Vertices.Length; i++)
			{
				var vertex = (GBrep.Vertex)lower.Vertices[i];
				int newIndex = i;
				// Vertices past the base are appended with a new index; a base vertex is matched
				// to an equal upper base vertex, and each lower edge touching it is repointed when
				// its end point really sits on the vertex.
				if (i >= baseCount)
				{
					newIndex = vertices.Count;
					vertices.Add(vertex);
				}
				else
				{
					((GBrep.Vertex)upper.Vertices[i]).Parents = null;
					for (int j = 0; j < baseCount; j++)
					{
						if (((GBrep.Vertex)upper.Vertices[j]).Equals((Point3D)vertex))
						{
							newIndex = j;
							break;
						}
					}
				}
				for (int j = 0; j < vertex.Parents.Length; j++)
				{
					GBrep.Edge edge = lower.Edges[vertex.Parents[j]];
					if (edge.StartPointIndex == i && edge.Curve.StartPoint.Equals((Point3D)vertex))
					{
						edge.StartPointIndex = newIndex;
					}
					if (edge.EndPointIndex == i && edge.Curve.EndPoint.Equals((Point3D)vertex))
					{
						edge.EndPointIndex = newIndex;
					}
				}
				((GBrep.Vertex)lower.Vertices[i]).Parents = null;
			}
			for (int i = 0; i < lower.Edges.Length; i++)
			{
				GBrep.Edge edge = lower.Edges[i];
				int newIndex = i;
				// Lower side and top edges are appended; a lower base edge is matched to an upper
				// base edge with the same end indexes in either direction whose curve
				// Utility.ClassifyCurveOverlap reports as 0 within tolerance.
				if (i >= baseCount)
				{
					newIndex = edges.Count;
					edges.Add(edge);
				}
				else
				{
					upper.Edges[i].Parents = null;
					for (int j = 0; j < baseCount; j++)
					{
						GBrep.Edge candidate = upper.Edges[j];
						bool sameDirection = candidate.StartPointIndex == edge.StartPointIndex && candidate.EndPointIndex == edge.EndPointIndex;
						bool opposite = candidate.StartPointIndex == edge.EndPointIndex && candidate.EndPointIndex == edge.StartPointIndex;
						if ((sameDirection | opposite) && Utility.ClassifyCurveOverlap(candidate.Curve, edge.Curve, tolerance, ref opposite) == 0)
						{
							newIndex = j;
							break;
						}
					}
				}
				for (int j = 0; j < edge.Parents.Length; j++)
				{
					GBrep.Face face = lower.Faces[edge.Parents[j]];
					for (int k = 0; k < face.Loops.Length; k++)
					{
						for (int l = 0; l < face.Loops[k].Segments.Length; l++)
						{
							GBrep.OrientedEdge segment = face.Loops[k].Segments[l];
							// Loop references in the faces using this edge are rewritten to the
							// new index, with the sense flipped for base edges, those with an
							// index below baseCount.
							bool sense = segment.CurveIndex < baseCount ? !segment.Sense : segment.Sense;
							if (segment.CurveIndex == i && lower.Edges[segment.CurveIndex].Equals((object)edge))
							{
								face.Loops[k].Segments[l] = new GBrep.OrientedEdge(newIndex, sense);
							}
						}
					}
				}
				lower.Edges[i].Parents = null;
			}
			for (int i = 0; i < lower.Faces.Length; i++)
			{
				if (i != bottomFace)
				{
					faces.Add(lower.Faces[i]);
				}
			}
			return new GBrep(vertices.ToArray(), edges.ToArray(), faces.ToArray(), (GBrep.Face[][])null, false, tolerance);
		}
		/// <summary>
		/// Straight or draft extrusion to a brep. Tolerance 0 becomes 0.001 and zero draft goes
		/// straight to GBrep.koh. With a draft, the direction must be parallel to the normal, an
		/// extrusion against the normal flips the clone and negates the angle, each contour that is
		/// a single GCurve must be one smooth piece with coincident end tangents, and every offset
		/// contour must have as many segments as its base; otherwise an exception is thrown.
		/// </summary>
		public GBrep ExtrudeAsBrep(Vector3D amount, double angleInRadians = 0, double tolerance = 0)
		{
			if (tolerance == 0)
			{
				tolerance = 0.001;
			}
			var region = (GRegion)Clone();
			bool reversed = Vector3D.Dot(amount, Plane.AxisZ) < 1e-06;
			if (Math.Abs(angleInRadians) > 1.5707963257948965)
			{
				throw new Eyeshot.EyeshotException(StringLookup.cvd(894759141));
			}
			if (Utility.AreEqual(0, angleInRadians, Math.PI * 2))
			{
				return GBrep.koh(region, amount, reversed, true, tolerance);
			}
			var direction = (Vector3D)amount.Clone();
			direction.Normalize();
			if (reversed)
			{
				region.FlipNormal();
				angleInRadians *= -1;
			}
			if (!Vector3D.AreParallel(direction, region.Plane.AxisZ))
			{
				throw new Eyeshot.EyeshotException(StringLookup.cvd(894752569));
			}
			for (int i = 0; i < contourList.Count; i++)
			{
				// Only contours that are single GCurve objects are checked; the original contour
				// supplies the tangents while the clone is split at discontinuities.
				if (contourList[i] is GCurve)
				{
					IGCurve[] pieces = region.contourList[i].GetNurbsForm().SplitAtDiscontinuities(false);
					var startTangent = (Vector3D)contourList[i].StartTangent.Clone();
					var endTangent = (Vector3D)contourList[i].EndTangent.Clone();
					if (pieces.Length > 1 || !Vector3D.AreCoincident(startTangent, endTangent))
					{
						throw new Eyeshot.EyeshotException(StringLookup.cvd(894747256));
					}
				}
			}
			Vector3D mainAxis = GEntity.GetClosestMainAxis(direction);
			var refPlane = new Plane(Point3D.Origin, mainAxis);
			double sign = Math.Sign(refPlane.DistanceTo(amount.AsPoint));
			double offsetDist = GEntity.GetOffsetDistance(direction, amount, angleInRadians);
			IGCurve[] offsetCurves = region.Offset(offsetDist * sign, tolerance, true);
			int count = 0;
			for (int i = 0; i < region.contourList.Count; i++)
			{
				int baseSegments = region.contourList[i].GetIndividualCurves().Length;
				int offsetSegments = offsetCurves[i].GetIndividualCurves().Length;
				if (baseSegments != offsetSegments)
				{
					throw new Eyeshot.EyeshotException(StringLookup.cvd(894747256));
				}
				count += baseSegments;
			}
			// With count individual base curves in total, vertices 0 to count-1 are base starts
			// and count to 2count-1 top starts; edges come in three blocks of count for base
			// curves, top curves and vertical lines from base to top start; faces are count
			// lateral faces followed by the bottom and top caps. One square of four lines gives 8
			// vertices, 12 edges and 6 faces.
			Point3D[] vertices = new GBrep.Vertex[count * 2];
			var edges = new GBrep.Edge[count * 3];
			var lateralLoops = new GBrep.OrientedEdge[count][];
			var bottomLoops = new GBrep.Loop[contourList.Count];
			var topLoops = new GBrep.Loop[contourList.Count];
			var surfaces = new NurbsSurf[count];
			var faces = new GBrep.Face[count + 2];
			int offset = 0;
			for (int i = 0; i < region.contourList.Count; i++)
			{
				IGCurve[] baseCurves = region.ContourList[i].GetIndividualCurves();
				((GEntity)offsetCurves[i]).Translate(amount);
				IGCurve[] topCurves = offsetCurves[i].GetIndividualCurves();
				int n = baseCurves.Length;
				var bottomEdges = new GBrep.OrientedEdge[n];
				var topEdges = new GBrep.OrientedEdge[n];
				for (int j = 0; j < n; j++)
				{
					vertices[offset + j] = new GBrep.Vertex(baseCurves[j].StartPoint.X, baseCurves[j].StartPoint.Y, baseCurves[j].StartPoint.Z);
					vertices[offset + count + j] = new GBrep.Vertex(topCurves[j].StartPoint.X, topCurves[j].StartPoint.Y, topCurves[j].StartPoint.Z);
					edges[offset + j] = new GBrep.Edge((IGCurve)baseCurves[j].Clone(), offset + j, offset + (j + 1) % n);
					edges[offset + count + j] = new GBrep.Edge((IGCurve)topCurves[j].Clone(), offset + count + j, count + offset + (j + 1) % n);
					edges[offset + count * 2 + j] = new GBrep.Edge(new GLine((Point3D)vertices[offset + j].Clone(), (Point3D)vertices[offset + count + j].Clone()), offset + j, offset + count + j);
					// Each lateral loop runs along its base edge forward, the next segment's
					// vertical edge forward, its top edge backward and its own vertical edge
					// backward. For the square, face 1 uses edges 1, 10, 5 reversed and 9
					// reversed, and (j + 1) % n wraps the last segment to the contour's first
					// vertex.
					lateralLoops[offset + j] = new GBrep.OrientedEdge[4];
					lateralLoops[offset + j][0] = new GBrep.OrientedEdge(offset + j, true);
					lateralLoops[offset + j][1] = new GBrep.OrientedEdge(count * 2 + offset + (j + 1) % n, true);
					lateralLoops[offset + j][2] = new GBrep.OrientedEdge(offset + count + j, false);
					lateralLoops[offset + j][3] = new GBrep.OrientedEdge(offset + count * 2 + j, false);
					bottomEdges[j] = new GBrep.OrientedEdge(offset + j, true);
					topEdges[j] = new GBrep.OrientedEdge(offset + count + j, true);
					GSurface ruled = GSurface.Ruled(baseCurves[j], topCurves[j]);
					surfaces[offset + j] = new NurbsSurf(ruled.DegreeU, ruled.KnotVectorU, ruled.DegreeV, ruled.KnotVectorV, ruled.ControlPoints, offset + j);
					faces[offset + j] = new GBrep.Face(surfaces[offset + j], new GBrep.Loop(lateralLoops[offset + j]), true, null);
				}
				bottomLoops[i] = new GBrep.Loop(bottomEdges, false);
				topLoops[i] = new GBrep.Loop(topEdges);
				offset += n;
			}
			// Cap surfaces are planar at the first base and first top vertex with the region's
			// axes; the bottom face is given sense false and loops built with false, the top face
			// sense true.
			var bottomSurf = new PlanarSurf((Point3D)vertices[0].Clone(), (Vector3D)region.Plane.AxisZ.Clone(), (Vector3D)region.Plane.AxisX.Clone(), faces.Length - 2);
			var topSurf = new PlanarSurf((Point3D)vertices[count].Clone(), (Vector3D)region.Plane.AxisZ.Clone(), (Vector3D)region.Plane.AxisX.Clone(), faces.Length - 1);
			faces[faces.Length - 2] = new GBrep.Face(bottomSurf, bottomLoops, false, null);
			faces[faces.Length - 1] = new GBrep.Face(topSurf, topLoops, true, null);
			return new GBrep(vertices, edges, faces, (GBrep.Face[][])null, false, tolerance);
		}
		public GSolid ExtrudeAsSolid(double x, double y, double z, double tolerance)
		{
			return base.ExtrudeAsSolid<GSolid>(x, y, z, tolerance);
		}
		public T ExtrudeAsSolid<T>(double x, double y, double z, double tolerance) where T : GSolid, new()
		{
			return base.ExtrudeAsSolid<T>(new Vector3D(x, y, z), tolerance);
		}
		public GSolid ExtrudeAsSolid(double amount, double tolerance)
		{
			return base.ExtrudeAsSolid<GSolid>(amount, tolerance);
		}
		public T ExtrudeAsSolid<T>(double amount, double tolerance) where T : GSolid, new()
		{
			return base.ExtrudeAsSolid<T>(amount * Plane.AxisZ, tolerance);
		}
		public GSolid ExtrudeAsSolid(Vector3D amount, double tolerance)
		{
			return base.ExtrudeAsSolid<GSolid>(amount, tolerance);
		}
		public GSolid ExtrudeAsSolid(Vector3D amount, ComputeTessellationParams data)
		{
			return base.ExtrudeAsSolid<GSolid>(amount, data);
		}
		public GSolid SweepAsSolid(IGCurve rail, double tolerance, sweepMethodType sweepMethod = sweepMethodType.RotationMinimizingFrames)
		{
			return GSolid.Sweep(rail, this, tolerance, sweepMethod, true);
		}
		public T SweepAsSolid<T>(IGCurve rail, double tolerance, sweepMethodType sweepMethod = sweepMethodType.RotationMinimizingFrames) where T : GSolid, new()
		{
			return GSolid.Sweep<T>(rail, this, tolerance, sweepMethod, true);
		}
		public GSolid SweepAsSolid(IGCurve rail, double tolerance, bool merge, sweepMethodType sweepMethod = sweepMethodType.RotationMinimizingFrames)
		{
			return GSolid.Sweep(rail, this, tolerance, sweepMethod, merge);
		}
		public T SweepAsSolid<T>(IGCurve rail, double tolerance, bool merge, sweepMethodType sweepMethod = sweepMethodType.RotationMinimizingFrames) where T : GSolid, new()
		{
			return GSolid.Sweep<T>(rail, this, tolerance, sweepMethod, merge);
		}
		public GMesh RevolveAsMesh(double startAngle, double deltaAngle, Point3D axisStart, Point3D axisEnd, int slices, double tolerance, GMesh.natureType meshNature)
		{
			return RevolveAsMesh(startAngle, deltaAngle, Vector3D.Subtract(axisEnd, axisStart), axisStart, slices, tolerance, meshNature);
		}
		public T RevolveAsMesh<T>(double startAngle, double deltaAngle, Point3D axisStart, Point3D axisEnd, int slices, double tolerance, GMesh.natureType meshNature) where T : GMesh, new()
		{
			return base.RevolveAsMesh<T>(startAngle, deltaAngle, Vector3D.Subtract(axisEnd, axisStart), axisStart, slices, tolerance, meshNature);
		}
		/// <summary>
		/// Builds revolution surfaces. A sweep counts as a full turn when deltaAngle is a multiple
		/// of 2π within 1e-6, and then no caps are made; otherwise the start cap is the region
		/// surface rotated by startAngle and the end cap that one rotated further by deltaAngle.
		/// deltaAngle = π leaves a remainder of π, so both caps are added; 2π leaves about 0, so
		/// none. Which cap is reversed, and whether contours are reversed before their segments
		/// revolve, depends on Utility.IsNormalBehindSurface for the rotated outer contour.
		/// </summary>
		public GSurface[] RevolveAsSurface(double startAngle, double deltaAngle, Vector3D axis, Point3D center)
		{
			var surfaces = new List<GSurface>(contourList.Count);
			bool fullTurn = Math.Abs(deltaAngle % (Math.PI * 2)) < 1e-06;
			GSurface start = ConvertToSurface();
			start.Rotate(startAngle, axis, center);
			var end = (GSurface)start.Clone();
			end.Rotate(deltaAngle, axis, center);
			var rotated = (GRegion)Clone();
			rotated.Rotate(startAngle, axis, center);
			bool behind = Utility.IsNormalBehindSurface(rotated.contourList[0], rotated.Plane.AxisZ, axis, center);
			if (!fullTurn)
			{
				if ((deltaAngle > 0) == behind)
				{
					start.ReverseU();
				}
				else
				{
					end.ReverseU();
				}
				surfaces.Add(start);
				surfaces.Add(end);
			}
			for (int i = 0; i < contourList.Count; i++)
			{
				var contour = (IGCurve)contourList[i].Clone();
				if (behind)
				{
					contour.Reverse();
				}
				IGCurve[] segments = contour.GetIndividualCurves();
				for (int j = 0; j < segments.Length; j++)
				{
					surfaces.AddRange(segments[j].RevolveAsSurface(startAngle, deltaAngle, axis, center));
				}
			}
			return surfaces.ToArray();
		}
		public GSurface[] RevolveAsSurface(double startAngle, double deltaAngle, Point3D axisStart, Point3D axisEnd)
		{
			return RevolveAsSurface(startAngle, deltaAngle, Vector3D.Subtract(axisEnd, axisStart), axisStart);
		}
		/// <summary>
		/// Delegates to GBrep.koi with this region and the revolution arguments; the overload below
		/// passes a start angle of 0.
		/// </summary>
		public GBrep RevolveAsBrep(double startAngle, double deltaAngle, Vector3D axis, Point3D center, double tolerance = 0)
		{
			return GBrep.koi(this, startAngle, deltaAngle, axis, center, tolerance);
		}
		public GBrep RevolveAsBrep(double deltaAngle, Vector3D axis, Point3D center, double tolerance = 0)
		{
			return GBrep.koi(this, 0, deltaAngle, axis, center, tolerance);
		}
		public GBrep RevolveAsBrep(double startAngle, double deltaAngle, Point3D axisStart, Point3D axisEnd, double tolerance = 0)
		{
			return RevolveAsBrep(startAngle, deltaAngle, Vector3D.Subtract(axisEnd, axisStart), axisStart, tolerance);
		}
		public GSolid RevolveAsSolid(double startAngle, double deltaAngle, Point3D axisStart, Point3D axisEnd, int slices, double tolerance)
		{
			return base.RevolveAsSolid<GSolid>(startAngle, deltaAngle, Vector3D.Subtract(axisEnd, axisStart), axisStart, slices, tolerance);
		}
		public T RevolveAsSolid<T>(double startAngle, double deltaAngle, Point3D axisStart, Point3D axisEnd, int slices, double tolerance) where T : GSolid, new()
		{
			return base.RevolveAsSolid<T>(startAngle, deltaAngle, Vector3D.Subtract(axisEnd, axisStart), axisStart, slices, tolerance);
		}
		public GSolid RevolveAsSolid(double startAngle, double deltaAngle, Vector3D axis, Point3D center, int slices, double tolerance)
		{
			return base.RevolveAsSolid<GSolid>(startAngle, deltaAngle, axis, center, slices, tolerance);
		}
		/// <summary>
		/// Only the outer contour's box is used.
		/// </summary>
		protected override void ComputeApproximatedBoundingBox(out Point3D boxMin, out Point3D boxMax)
		{
			((GEntity)ContourList[0]).GetBoundingBox(out boxMin, out boxMax, out Size3D _);
		}

        /// <summary>
        /// Writes a GRegion element holding the plane element and a Contours element with one child
        /// per contour, in contour order.
        /// </summary>
        public override System.Xml.Linq.XElement GetXElement()
        {
            var el = new System.Xml.Linq.XElement("GRegion");
            el.Add(Plane.GetXElement("Plane"));
            var data = new System.Xml.Linq.XElement("Contours");
            foreach (GEntity item in this.ContourList)
                data.Add(item.GetXElement());
            el.Add(data);

            return el;
        }

        /// <summary>
        /// Returns a GRegion rectangle. The plane is World.XY.
        /// </summary>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="centered"></param>
        /// <returns></returns>
        public static GRegion CreateRectangle(double width, double height, bool centered = false)
        {
            // Rectangle factories use the sorting constructor, so the plane is cloned and the
            // contour oriented by OrientContours.
            return new GRegion(GCompositeCurve.CreateRectangle(width, height, centered), Plane.XY);
        }
        /// <summary>
        /// Returns a GRegion rectangle.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the GCompositeCurve</param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="centered"></param>
        /// <returns></returns>
        public static GRegion CreateRectangle(Plane sketchPlane, double width, double height, bool centered = false)
        {
            return new GRegion(GCompositeCurve.CreateRectangle(sketchPlane, width, height, centered), sketchPlane);
        }
        /// <summary>
        /// Returns a GRegion rectangle. The plane is World.XY.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="angle"></param>
        /// <param name="centered"></param>
        /// <returns></returns>
        public static GRegion CreateRectangle(double x, double y, double width, double height, double angle = 0, bool centered = false)
        {
            return new GRegion(GCompositeCurve.CreateRectangle(x, y, width, height, angle, centered), Plane.XY);
        }
        /// <summary>
        /// Returns a GRegion rectangle.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="angle"></param>
        /// <param name="centered"></param>
        /// <returns></returns>
        public static GRegion CreateRectangle(Plane sketchPlane, double x, double y, double width, double height, double angle = 0, bool centered = false)
        {
            return new GRegion(GCompositeCurve.CreateRectangle(sketchPlane, x, y, width, height, angle, centered), sketchPlane);
        }

        /// <summary>
        /// Returns a GRegion rounded rectangle. The plane is World.XY.
        /// </summary>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="radius"></param>
        /// <param name="centered"></param>
        /// <returns></returns>
        public static GRegion CreateRoundedRectangle(double width, double height, double radius, bool centered = false)
        {
            return new GRegion(GCompositeCurve.CreateRoundedRectangle(width, height, radius, centered), Plane.XY);
        }
        /// <summary>
        /// Returns a GRegion rounded rectangle.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the GCompositeCurve</param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="radius"></param>
        /// <returns></returns>
        /// <param name="centered"></param>
        public static GRegion CreateRoundedRectangle(Plane sketchPlane, double width, double height, double radius, bool centered = false)
        {
            return new GRegion(GCompositeCurve.CreateRoundedRectangle(sketchPlane, width, height, radius, centered), sketchPlane);
        }
        /// <summary>
        /// Returns a GRegion rounded rectangle. The plane is World.XY.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="radius"></param>
        /// <param name="angle"></param>
        /// <param name="centered"></param>
        /// <returns></returns>
        public static GRegion CreateRoundedRectangle(double x, double y, double width, double height, double radius, double angle = 0, bool centered = false)
        {
            return new GRegion(GCompositeCurve.CreateRoundedRectangle(x, y, width, height, radius, angle, centered), Plane.XY);
        }
        /// <summary>
        /// Returns a GRegion rounded rectangle.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the GCompositeCurve</param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="width"></param>
        /// <param name="height"></param>
        /// <param name="radius"></param>
        /// <param name="angle"></param>
        /// <param name="centered"></param>
        /// <returns></returns>
        public static GRegion CreateRoundedRectangle(Plane sketchPlane, double x, double y, double width, double height, double radius, double angle = 0, bool centered = false)
        {
            return new GRegion(GCompositeCurve.CreateRoundedRectangle(sketchPlane, x, y, width, height, radius, angle, centered), sketchPlane);
        }


        /// <summary>
        /// Returns a GRegion circle. The plane is World.XY.
        /// </summary>
        /// <param name="radius"></param>
        /// <returns></returns>
        public static GRegion CreateCircle(double radius)
        {
            // Circle and ellipse factories put one closed curve on the plane and use the sorting
            // constructor, which clones the plane and orients the curve.
            return new GRegion(new IGCurve[] { new GCircle(0, 0, 0, radius) }, Plane.XY);
        }
        /// <summary>
        /// Returns a GRegion circle. The plane is World.XY.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="radius"></param>
        /// <returns></returns>
        public static GRegion CreateCircle(double x, double y, double radius)
        {
            return new GRegion(new IGCurve[] { new GCircle(x, y, 0, radius) }, Plane.XY);
        }
        /// <summary>
        /// Returns a GRegion circle.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the circle</param>
        /// <param name="radius"></param>
        /// <returns></returns>
        public static GRegion CreateCircle(Plane sketchPlane, double radius)
        {
            return new GRegion(new IGCurve[] { new GCircle(sketchPlane, Point2D.Origin, radius) }, sketchPlane);
        }
        /// <summary>
        /// Returns a GRegion circle.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the circle</param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="radius"></param>
        /// <returns></returns>
        public static GRegion CreateCircle(Plane sketchPlane, double x, double y, double radius)
        {
            return new GRegion(new IGCurve[] { new GCircle(sketchPlane, new Point2D(x, y), radius) }, sketchPlane);
        }
        /// <summary>
        /// Returns a GRegion circle.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the circle</param>
        /// <param name="center"></param>
        /// <param name="radius"></param>
        /// <returns></returns>
        public static GRegion CreateCircle(Plane sketchPlane, Point2D center, double radius)
        {
            return new GRegion(new IGCurve[] { new GCircle(sketchPlane, center, radius) }, sketchPlane);
        }

        /// <summary>
        /// Returns a GRegion ellipse. The plane is World.XY.
        /// </summary>
        /// <param name="rx"></param>
        /// <param name="ry"></param>
        /// <returns></returns>
        public static GRegion CreateEllipse(double rx, double ry)
        {
            return new GRegion(new IGCurve[] { new GEllipse(0, 0, 0, rx, ry) }, Plane.XY);
        }
        /// <summary>
        /// Returns a GRegion ellipse. The plane is World.XY.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="rx"></param>
        /// <param name="ry"></param>
        /// <returns></returns>
        public static GRegion CreateEllipse(double x, double y, double rx, double ry)
        {
            return new GRegion(new IGCurve[] { new GEllipse(x, y, 0, rx, ry) }, Plane.XY);
        }
        /// <summary>
        /// Returns a GRegion ellipse.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the circle</param>
        /// <param name="rx"></param>
        /// <param name="ry"></param>
        /// <returns></returns>
        public static GRegion CreateEllipse(Plane sketchPlane, double rx, double ry)
        {
            return new GRegion(new IGCurve[] { new GEllipse(sketchPlane, Point2D.Origin, rx, ry) }, sketchPlane);
        }
        /// <summary>
        /// Returns a GRegion ellipse.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the circle</param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="rx"></param>
        /// <param name="ry"></param>
        /// <returns></returns>
        public static GRegion CreateEllipse(Plane sketchPlane, double x, double y, double rx, double ry)
        {
            return new GRegion(new IGCurve[] { new GEllipse(sketchPlane, new Point2D(x, y), rx, ry) }, sketchPlane);
        }
        /// <summary>
        /// Returns a GRegion ellipse.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the circle</param>
        /// <param name="center"></param>
        /// <param name="rx"></param>
        /// <param name="ry"></param>
        /// <returns></returns>
        public static GRegion CreateEllipse(Plane sketchPlane, Point2D center, double rx, double ry)
        {
            return new GRegion(new IGCurve[] { new GEllipse(sketchPlane, center, rx, ry) }, sketchPlane);
        }

        /// <summary>
        /// Closes an open point loop by appending a clone of its first point, so [a, b, c] becomes
        /// [a, b, c, a']. A loop whose first and last points already compare equal throws, and an
        /// empty array throws in First().
        /// </summary>
        internal static T[] CloseContour<T>(T[] points) where T : Point2D
        {
            if ((Point2D)points.First() == (Point2D)points.Last())
            {
                throw new Eyeshot.EyeshotException("'a' in 'lnx' contains overlapping start and end point.");
            }
            int num = points.Length;
            var array = new T[num + 1];
            Array.Copy(points, array, num);
            array[num] = (T)points[0].Clone();
            return array;
        }

        /// <summary>
        /// Creates a slot region for the world xy plane.
        /// </summary>
        /// <param name="length"></param>
        /// <param name="radius"></param>
        /// <param name="centered"></param>
        /// <returns></returns>
        public static GRegion CreateSlot(double length, double radius, bool centered = false)
        {
            // Slot, circular-slot and hexagon factories pass false for sorting, so the composite
            // curve keeps the direction it was built with and only the plane is cloned.
            return new GRegion(GCompositeCurve.CreateSlot(length, radius, centered), Plane.XY, false);
        }
        /// <summary>
        /// Creates a slot region for the world xy plane.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="length"></param>
        /// <param name="radius"></param>
        /// <param name="angle"></param>
        /// <param name="centered"></param>
        /// <returns></returns>
        public static GRegion CreateSlot(double x, double y, double length, double radius, double angle = 0, bool centered = false)
        {
            return new GRegion(GCompositeCurve.CreateSlot(x, y, length, radius, angle, centered), Plane.XY, false);
        }
        /// <summary>
        /// Creates a slot region.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the slot</param>
        /// <param name="length"></param>
        /// <param name="radius"></param>
        /// <param name="centered"></param>
        /// <returns></returns>
        public static GRegion CreateSlot(Plane sketchPlane, double length, double radius, bool centered = false)
        {
            return new GRegion(GCompositeCurve.CreateSlot(sketchPlane, length, radius, centered), sketchPlane, false);
        }
        /// <summary>
        /// Creates a slot region for an arbitrary plane. The slot is sketched on that plane.
        /// </summary>
        /// <param name="sketchPlane">The coordinates plane that originates the slot</param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="length"></param>
        /// <param name="radius"></param>
        /// <param name="angle"></param>
        /// <param name="centered"></param>
        /// <returns></returns> 
        public static GRegion CreateSlot(Plane sketchPlane, double x, double y, double length, double radius, double angle = 0, bool centered = false)
        {
            return new GRegion(GCompositeCurve.CreateSlot(sketchPlane, x, y, length, radius, angle, centered), sketchPlane, false);
        }

        /// <summary>
        /// Returns a circular slot region in the world XY plane.
        /// </summary>
        /// <param name="angle"></param>
        /// <param name="radius"></param>
        /// <param name="slotRadius"></param>
        /// <returns></returns>
        public static GRegion CreateCircularSlot(double angle, double radius, double slotRadius)
        {
            return new GRegion(GCompositeCurve.CreateCircularSlot(angle, radius, slotRadius), Plane.XY, false);
        }
        /// <summary>
        /// Returns a circular slot region in the world XY plane.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="angle"></param>
        /// <param name="radius"></param>
        /// <param name="slotRadius"></param>
        /// <returns></returns>
        public static GRegion CreateCircularSlot(double x, double y, double angle, double radius, double slotRadius)
        {
            return new GRegion(GCompositeCurve.CreateCircularSlot(x, y, angle, radius, slotRadius), Plane.XY, false);
        }
        /// <summary>
        /// Returns a circular slot region for an arbitrary plane. The slot is sketched on that plane.
        /// </summary>
        /// <param name="sketchPlane">Plane on which the slot will be sketched</param>
        /// <param name="angle"></param>
        /// <param name="radius"></param>
        /// <param name="slotRadius"></param>
        /// <returns></returns>
        public static GRegion CreateCircularSlot(Plane sketchPlane, double angle, double radius, double slotRadius)
        {
            return new GRegion(GCompositeCurve.CreateCircularSlot(sketchPlane, angle, radius, slotRadius), sketchPlane, false);
        }
        /// <summary>
        /// Returns a circular slot region for an arbitrary plane. The slot is sketched on that plane.
        /// </summary>
        /// <param name="sketchPlane">Plane on which the slot will be sketched</param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="angle"></param>
        /// <param name="radius"></param>
        /// <param name="slotRadius"></param>
        /// <returns></returns>
        public static GRegion CreateCircularSlot(Plane sketchPlane, double x, double y, double angle, double radius, double slotRadius)
        {
            return new GRegion(GCompositeCurve.CreateCircularSlot(sketchPlane, x, y, angle, radius, slotRadius), sketchPlane, false);
        }
        /// <summary>
        /// Returns a circular slot region in the world XY plane. The slot can be open or closed.
        /// </summary>
        /// <param name="startAngle"></param>
        /// <param name="deltaAngle"></param>
        /// <param name="radius"></param>
        /// <param name="slotRadius"></param>
        /// <returns></returns>
        public static GRegion CreateCircularSlot(double startAngle, double deltaAngle, double radius, double slotRadius)
        {
            return new GRegion(GCompositeCurve.CreateCircularSlot(startAngle, deltaAngle, radius, slotRadius), Plane.XY, false);
        }
        /// <summary>
        /// Returns a circular slot region in the world XY plane. The slot can be open or closed.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="startAngle"></param>
        /// <param name="deltaAngle"></param>
        /// <param name="radius"></param>
        /// <param name="slotRadius"></param>
        /// <returns></returns>
        public static GRegion CreateCircularSlot(double x, double y, double startAngle, double deltaAngle, double radius, double slotRadius)
        {
            return new GRegion(GCompositeCurve.CreateCircularSlot(x, y, startAngle, deltaAngle, radius, slotRadius), Plane.XY, false);
        }
        /// <summary>
        /// Returns a circular slot region for an arbitrary plane. The slot can be open or closed and is sketched on that plane.
        /// </summary>
        /// <param name="sketchPlane"></param>
        /// <param name="startAngle"></param>
        /// <param name="deltaAngle"></param>
        /// <param name="radius"></param>
        /// <param name="slotRadius"></param>
        /// <returns></returns>
        public static GRegion CreateCircularSlot(Plane sketchPlane, double startAngle, double deltaAngle, double radius, double slotRadius)
        {
            return new GRegion(GCompositeCurve.CreateCircularSlot(sketchPlane, startAngle, deltaAngle, radius, slotRadius), sketchPlane, false);
        }
        /// <summary>
        /// Returns a circular slot region for an arbitrary plane. The slot can be open or closed and is sketched on that plane.
        /// </summary>
        /// <param name="sketchPlane"></param>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="startAngle"></param>
        /// <param name="deltaAngle"></param>
        /// <param name="radius"></param>
        /// <param name="slotRadius"></param>
        /// <returns></returns>
        public static GRegion CreateCircularSlot(Plane sketchPlane, double x, double y, double startAngle, double deltaAngle, double radius, double slotRadius)
        {
            return new GRegion(GCompositeCurve.CreateCircularSlot(sketchPlane, x, y, startAngle, deltaAngle, radius, slotRadius), sketchPlane, false);
        }

        /// <summary>
        /// Returns an hexagon region for the world xy plane.
        /// </summary>
        /// <param name="radius"></param>
        /// <param name="inscribed"></param>
        /// <returns></returns>
        public static GRegion CreateHexagon(double radius, bool inscribed = false) { return new GRegion(GCompositeCurve.CreateHexagon(radius, inscribed), Plane.XY, false); }
        /// <summary>
        /// Returns an hexagon region for the world xy plane.
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        /// <param name="radius"></param>
        /// <param name="angle">It is the angle between the plane world X axis and the first hexagon edge in degrees</param>
        /// <param name="inscribed"></param>
        /// <returns></returns>
        public static GRegion CreateHexagon(double x, double y, double radius, double angle = 0, bool inscribed = false) { return new GRegion(GCompositeCurve.CreateHexagon(x, y, radius, angle, inscribed), Plane.XY, false); }
        /// <summary>
        /// Returns an hexagon region for an arbitrary plane. The hexagon is sketched on that plane.
        /// </summary>
        /// <param name="sketchPlane">Plane on which the hexagon will be sketched</param>
        /// <param name="radius"></param>
        /// <param name="inscribed"></param>
        /// <returns></returns>
        public static GRegion CreateHexagon(Plane sketchPlane, double radius, bool inscribed = false) { return new GRegion(GCompositeCurve.CreateHexagon(sketchPlane, 0, 0, radius, 0, inscribed), sketchPlane, false); }
        /// <summary>
        /// Returns an hexagon region for an arbitrary plane. The hexagon is sketched on that plane.
        /// </summary>
        /// <param name="sketchPlane">Plane on which the hexagon will be sketched</param>
        /// <param name="x">Hexagon center x coordinate in the sketchPlane</param>
        /// <param name="y">Hexagon center y coordinate in the sketchPlane</param>
        /// <param name="radius"></param>
        /// <param name="angle">It is the angle between the plane X axis and the first hexagon edge in degrees</param>
        /// <param name="inscribed"></param>
        /// <returns></returns>
        public static GRegion CreateHexagon(Plane sketchPlane, double x, double y, double radius, double angle = 0, bool inscribed = false) { return new GRegion(GCompositeCurve.CreateHexagon(sketchPlane, x, y, radius, angle, inscribed), sketchPlane, false); }

		/// <summary>
		/// Orders contour bounds lexicographically by minimum X, minimum Y, maximum X and maximum
		/// Y: boxes with minima (0,5) and (0,2) put the second first, since X ties and 2 is less
		/// than 5.
		/// </summary>
		private sealed class LoopSorter : IComparer<ContourBounds>
		{
			public int Compare(ContourBounds x, ContourBounds y)
			{
				if (x.Min.X < y.Min.X)
				{
					return -1;
				}
				if (x.Min.X > y.Min.X)
				{
					return 1;
				}
				if (x.Min.Y < y.Min.Y)
				{
					return -1;
				}
				if (x.Min.Y > y.Min.Y)
				{
					return 1;
				}
				if (x.Max.X < y.Max.X)
				{
					return -1;
				}
				if (x.Max.X > y.Max.X)
				{
					return 1;
				}
				if (x.Max.Y < y.Max.Y)
				{
					return -1;
				}
				if (x.Max.Y > y.Max.Y)
				{
					return 1;
				}
				return 0;
			}
		}
		/// <summary>
		/// Pairs a curve with its projected samples and their extent; Min and Max start as
		/// Point3D.MaxValue and Point3D.MinValue and are handed, with the samples, to
		/// Utility.UpdateMinMax.
		/// </summary>
		private sealed class ContourBounds
		{
			public ContourBounds(IGCurve curve, Point2D[] samples) { Curve = curve; Samples = samples; ComputeBounds(); }
			private void ComputeBounds() { Min = Point3D.MaxValue; Max = Point3D.MinValue; Utility.UpdateMinMax((Transformation)null, Samples, Samples.Length, Min, Max); }
			public IGCurve Curve; public Point2D[] Samples; public Point3D Min; public Point3D Max;
		}
	}
}
