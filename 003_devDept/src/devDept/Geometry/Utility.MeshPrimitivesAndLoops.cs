using devDept.Eyeshot;
using devDept.Geometry.Entities;
using System;
using System.Collections.Generic;

namespace devDept.Geometry
{
	/// <summary>Utility Class.</summary>
	public partial class Utility
	{
		/// <summary>Fins the closest triangle.</summary>
		/// <param name="transf">The transf.</param>
		/// <param name="seg">The segment.</param>
		/// <param name="vertices">The vertices.</param>
		/// <param name="triangles">The triangles.</param>
		/// <returns>SortedList&lt;System.Double, HitTriangle&gt;.</returns>
		public static SortedList<double, HitTriangle> FindClosestTriangle(Transformation transf, Segment3D seg, IList<Point3D> vertices, IList<IndexTriangle> triangles)
		{
			// Hits are keyed by world-space distance from the caller's seg.P0, so the list comes
			// back sorted nearest first. Because the indexer assigns, two hits at exactly the same
			// distance keep only the later triangle.
			int ItemIndex;
			Transformation tmpTransf;
			Point3D _P0;
			Point3D _P1;
			IndexTriangle triangle;
			SortedList<double, HitTriangle> ris = new SortedList<double, HitTriangle>();
			// A null or identity transform skips the inverse mapping, so the segment is tested as
			// given.
			bool hasTransf = transf != null && !transf.IsIdentity();
			Segment3D tmpSeg = seg;
			if (hasTransf)
			{
				// The transform is cloned before Invert so the caller's transform stays unchanged;
				// the segment is moved into mesh space instead of moving every vertex.
				tmpTransf = (Transformation)transf.Clone();
				tmpTransf.Invert();
				_P0 = (Point3D)seg.P0.Clone();
				_P0.TransformBy(tmpTransf);
				_P1 = (Point3D)seg.P1.Clone();
				_P1.TransformBy(tmpTransf);
				tmpSeg = new Segment3D(_P0, _P1);
			}
			for (ItemIndex = 0; ItemIndex < triangles.Count; ItemIndex++)
			{
				triangle = triangles[ItemIndex];
				Point3D ipoint;
				Point3D p0 = vertices[triangle.V1];
				Point3D p1 = vertices[triangle.V2];
				Point3D p2 = vertices[triangle.V3];
				if (tmpSeg.IntersectWith(p0, p1, p2, out ipoint))
				{
					if (hasTransf)
					{
						// The hit point is mapped back to world space so the distance key is
						// measured in the same space as seg.P0.
						ipoint.TransformBy(transf);
					}
					ris[Point3D.Distance(ipoint, seg.P0)] = new HitTriangle(ipoint, ItemIndex, 0, -1);
				}
			}
			return ris;
		}

		/// <summary>Finds the index of the curve whose start or end point is nearest to the given point.
		/// </summary>
		/// <param name="p">The point.</param>
		/// <param name="curves">The itf curves.</param>
		/// <param name="findStart">if set to <c>true</c> [find start].</param>
		/// <param name="minGap">The minimum gap.</param>
		/// <param name="needReverse">if set to <c>true</c> [need reverse].</param>
		/// <returns>System.Int32.</returns>
		private static int FindNearestCurveIndex(Point3D p, IList<IGCurve> curves, bool findStart, out double minGap, out bool needReverse)
		{
			// Gaps are squared distances, so minGap comes back squared. An empty list returns -1
			// with minGap left at double.MaxValue.
			needReverse = false;
			minGap = double.MaxValue;
			int minIndex = -1, i;
			double gap1, gap2;
			for (i = 0; i < curves.Count; i++)
			{
				IGCurve currCurv = curves[i];
				gap1 = Point3D.DistanceSquared(p, currCurv.StartPoint);
				gap2 = Point3D.DistanceSquared(p, currCurv.EndPoint);
				double gap = Math.Min(gap1, gap2);
				// The strict comparison keeps the first curve on ties. When a curve's start and
				// end are equally close, needReverse stays false.
				if (gap < minGap)
				{
					minGap = gap;
					minIndex = i;
					needReverse = false;
					// With findStart, a reversal is flagged when the start is the nearer end.
					// Without it, a reversal is flagged when the end is the nearer end.
					if (findStart && gap1 < gap2)
					{
						needReverse = true;
					}
					else if (!findStart && gap1 > gap2)
					{
						needReverse = true;
					}
				}
			}
			return minIndex;
		}

		/// <summary>Gets the next curve.
		/// </summary>
		/// <param name="endPoint">The end point.</param>
		/// <param name="current">The current.</param>
		/// <param name="isPrevStart">if set to <c>true</c> [is prev start].</param>
		/// <param name="minGap">The gap.</param>
		/// <param name="needReverse">if set to <c>true</c> [need reverse].</param>
		/// <returns>System.Int32.</returns>
		public static int GetNextCurve(Point3D endPoint, IGCurve current, bool isPrevStart, out double minGap, out bool needReverse)
		{
			// This always returns 0. The outputs are minGap, a squared distance to the nearer end
			// of current, and the reversal flag, which follows the same rule as
			// FindNearestCurveIndex.
			needReverse = false;
			minGap = double.MaxValue;
			double gap1 = Point3D.DistanceSquared(endPoint, current.StartPoint);
			double gap2 = Point3D.DistanceSquared(endPoint, current.EndPoint);
			double gap = Math.Min(gap1, gap2);
			if (gap < minGap)
			{
				minGap = gap;
				if (isPrevStart)
				{
					if (gap1 < gap2)
					{
						needReverse = true;
					}
				}
				else if (gap1 > gap2)
				{
					needReverse = true;
				}
			}
			return 0;
		}

		/// <summary>Gets the index of the outer.
		/// </summary>
		/// <param name="loops">The loops.</param>
		/// <param name="tolerance">The tolerance.</param>
		/// <returns>System.Int32.</returns>
		public static int GetOuterIndex(IList<IGCurve> loops, double tolerance)
		{
			IList<IList<Point2D>> pointLoops = new List<IList<Point2D>>(loops.Count);
			for (int i = 0; i < loops.Count; i++)
			{
				loops[i].ComputeTessellation(tolerance, out var _points);
				pointLoops.Add(_points);
			}
			return GetOuterIndex(pointLoops);
		}

		/// <summary>Gets the index of the outer.
		/// </summary>
		/// <param name="loops">The loops.</param>
		/// <returns>System.Int32.</returns>
		public static int GetOuterIndex(IList<IList<Point2D>> loops)
		{
			// Each loop is tried in turn as the outer one. A candidate is kept once the first
			// vertex of every other loop lies inside it; a failure moves to the next candidate and
			// restarts the scan. Example: with three loops where only loop 2 encloses the others,
			// candidates 0 and 1 fail and the result is 2. An empty list throws at loops[0].
			int outer = 0;
			IList<Point2D> outerLoop = loops[outer];
			for (int i = 0; i < loops.Count; ++i)
				if (i != outer && !PointInPolygon(loops[i][0], outerLoop))
					if (outer < loops.Count - 1)
					{
						outer++;
						outerLoop = loops[outer];
						i = -1;
					}
			if (outer >= loops.Count)
				return -1;
			return outer;
		}

		/// <summary>Gets the index of the outer.
		/// </summary>
		/// <param name="loops">The loops.</param>
		/// <returns>System.Int32.</returns>
		public static int GetOuterIndex(IList<Polygon2D> loops)
		{
			IList<IList<Point2D>> pointLoops = new List<IList<Point2D>>(loops.Count);
			for (int i = 0; i < loops.Count; i++)
			{
				pointLoops.Add(loops[i].Points);
			}
			return GetOuterIndex(pointLoops);
		}

		/// <summary>Creates the cone.
		/// </summary>
		/// <param name="meshNature">The mesh nature.</param>
		/// <param name="baseRadius">The base radius.</param>
		/// <param name="topRadius">The top radius.</param>
		/// <param name="height">The height.</param>
		/// <param name="slices">The slices.</param>
		/// <param name="computeNormals">if set to <c>true</c> [compute normals].</param>
		/// <param name="firstBaseCenter">The base center.</param>
		/// <param name="nCaps">The caps.</param>
		/// <param name="vertices">The vertices.</param>
		/// <param name="triangles">The triangles.</param>
		/// <param name="normals">The normals.</param>
		/// <remarks>meshNature Index triangle type.</remarks>
		protected internal static void CreateCone(GMesh.natureType meshNature, double baseRadius, double topRadius, double height, int slices, bool computeNormals, out int firstBaseCenter, out int nCaps, out Point3D[] vertices, out IndexTriangle[] triangles, out Vector3D[] normals)
		{
			// Vertex layout: base ring at [0, slices), top ring at [slices, 2*slices) when both
			// caps exist, then the base center and the top center. With one degenerate radius, the
			// single ring sits at index 0. Example: slices = 8 with both radii gives 26 vertices
			// and 32 triangles; with one radius at or below AngularTolerance it gives 10 vertices
			// and 16 triangles.
			normals = null;
			int i, j, iv0, iv1, iv2, n3, tIndex, c, si, tri;
			int vCount = slices + 2; //vertices count
			int tCount = (slices * 2); //triangle count
			nCaps = 1;
			if (baseRadius > AngularTolerance && topRadius > AngularTolerance)
			{
				vCount += slices;
				tCount *= 2;
				nCaps = 2;
			}
			double[] cx, cy;
			ComputeCircleTable(slices, out cx, out cy);
			vertices = new Point3D[vCount];
			Vector3D vecNorm;
			// This is the z component of the side normal before normalizing, the radius change per
			// unit height with its sign flipped. Example: base 2, top 1, height 1 gives 1, so
			// every side normal tilts upward by 45 degrees.
			double baseNorm = -(topRadius - baseRadius) / height;
			if (computeNormals)
			{
				normals = new Vector3D[vCount];
				for (tIndex = 0; tIndex < slices; tIndex++)
				{
					// cy holds cosines and cx holds sines, matching the x = cy*r, y = cx*r layout
					// used for the ring vertices.
					vecNorm = new Vector3D(cy[tIndex], cx[tIndex], baseNorm);
					vecNorm.Normalize();
					normals[tIndex] = vecNorm;
				}
			}
			if (baseRadius > AngularTolerance)
				FillCircleVertices(meshNature, baseRadius, 0, slices, cx, cy, 0, vertices);
			if (topRadius > AngularTolerance) // else triangle degenerate
				FillCircleVertices(meshNature, topRadius, height, slices, cx, cy, slices * (nCaps - 1), vertices);
			// Only the first ring's normals are computed; the second ring copies them by value, so
			// both rings share the side slope.
			if (computeNormals && nCaps == 2)
				for (tri = slices; tri < (2 * slices); tri++)
					normals[tri] = (Vector3D)normals[tri - slices].Clone();
			firstBaseCenter = slices * nCaps;
			vertices[firstBaseCenter] = CreateVertex(meshNature, 0, 0, 0);
			vertices[firstBaseCenter + 1] = CreateVertex(meshNature, 0, 0, height);
			if (computeNormals)
			{
				normals[firstBaseCenter] = new Vector3D(0, 0, -1);
				normals[firstBaseCenter + 1] = new Vector3D(0, 0, 1);
			}
			triangles = new IndexTriangle[tCount];

			c = 0;
			if (baseRadius > AngularTolerance)
			{
				// Each slice adds one side triangle and one base cap triangle fanned from the base
				// center, so the base loop emits 2*slices triangles.
				for (tri = 0, i = 0; i < slices; i++, tri++)
				{
					iv0 = i;
					if (i + 1 < slices)
						iv1 = i + 1;
					else
						iv1 = 0;
					if (nCaps == 2)
						if (i + slices + 1 < (slices * nCaps))
							iv2 = i + slices + 1;
						else
							iv2 = (slices);
					else
						iv2 = firstBaseCenter + 1;
					n3 = iv0;
					si = iv1;
					tIndex = iv2;
					triangles[c++] = CreateTriangle(meshNature, iv0, iv1, iv2, n3, si, tIndex);
					// This equals firstBaseCenter, the base center vertex.
					iv0 = (slices) * nCaps;
					if (i + 1 < (slices))
						iv1 = i + 1;
					else
						iv1 = 0;
					iv2 = i;
					n3 = firstBaseCenter;
					si = firstBaseCenter;
					tIndex = firstBaseCenter;
					triangles[c++] = CreateTriangle(meshNature, iv0, iv1, iv2, n3, si, tIndex);
				}
			}
			if (topRadius > AngularTolerance)
			{
				// j is the offset of the top ring: slices when both rings exist, 0 when only the
				// top ring was filled.
				j = (nCaps == 2) ? slices : 0;
				for (i = 0; i < slices; i++)
				{
					if (i + j + 1 < firstBaseCenter)
						iv1 = i + j + 1;
					else
						iv1 = j;
					if (nCaps == 2)
					{
						iv0 = i;
						iv2 = i + slices;
					}
					else
					{
						iv0 = slices;
						iv2 = i;
					}
					n3 = iv0;
					si = iv1;
					tIndex = iv2;
					triangles[c++] = CreateTriangle(meshNature, iv0, iv1, iv2, n3, si, tIndex);
					// This is the top cap fan around the top center vertex, firstBaseCenter + 1.
					iv0 = firstBaseCenter + 1;
					iv1 = i + j;
					if (i + j + 1 < firstBaseCenter)
						iv2 = i + j + 1;
					else
						iv2 = j;
					n3 = firstBaseCenter + 1;
					si = firstBaseCenter + 1;
					tIndex = firstBaseCenter + 1;
					triangles[c++] = CreateTriangle(meshNature, iv0, iv1, iv2, n3, si, tIndex);
				}
			}
		}

		/// <summary>Caches the sin cos.
		/// </summary>
		/// <param name="slices">The slices.</param>
		/// <param name="cx">The cx.</param>
		/// <param name="cy">The cy.</param>
		private static void ComputeCircleTable(int slices, out double[] cx, out double[] cy)
		{
			cx = new double[slices];
			cy = new double[slices];
			// Example: slices = 4 gives cy = 1, 0, -1, 0 and cx = 0, 1, 0, -1.
			double angle = Utility.TWO_PI / (double)slices;
			double sinAngle = 0.0;
			for (int i = 0; i < slices; i++)
			{
				cy[i] = Math.Cos(sinAngle);
				cx[i] = Math.Sin(sinAngle);
				sinAngle += angle;
			}
		}

		/// <summary>Creates the disk.
		/// </summary>
		/// <param name="meshNature">The mesh nature.</param>
		/// <param name="radius">The radius.</param>
		/// <param name="height">The height.</param>
		/// <param name="slices">The slices.</param>
		/// <param name="cx">The cx.</param>
		/// <param name="cy">The cy.</param>
		/// <param name="iVertex">The iv vertex.</param>
		/// <param name="vertices">The vertices.</param>
		private static void FillCircleVertices(GMesh.natureType meshNature, double radius, double height, int slices, double[] cx, double[] cy, int iVertex, IList<Point3D> vertices)
		{
			for (int i = 0; i < slices; i++)
				vertices[iVertex + i] = CreateVertex(meshNature, cy[i] * radius, cx[i] * radius, height);
		}

		/// <summary>Fills the index vector.</summary>
		/// <param name="meshNature">Index triangle type.</param>
		/// <returns>IndexTriangle.</returns>
		/// <exception cref="devDept.Eyeshot.EyeshotException">Unsupported triangle type.</exception>
		internal static IndexTriangle CreateTriangleForNature(GMesh.natureType meshNature)
		{
			// Multicolor natures reuse the plain and smooth triangle types, since their color
			// lives on PointRGB vertices. Any other nature throws.
			switch (meshNature)
			{
				case GMesh.natureType.Plain:
				case GMesh.natureType.MulticolorPlain:
					return new IndexTriangle();
				case GMesh.natureType.ColorPlain:
					return new ColorTriangle();
				case GMesh.natureType.RichPlain:
					return new RichTriangle();
				case GMesh.natureType.Smooth:
				case GMesh.natureType.MulticolorSmooth:
					return new SmoothTriangle();
				case GMesh.natureType.ColorSmooth:
					return new ColorSmoothTriangle();
				case GMesh.natureType.RichSmooth:
					return new RichSmoothTriangle();
				default:
					throw new EyeshotException(StringLookup.cvd(894742298));
			}
		}

		/// <summary>Creates the triangle.</summary>
		/// <param name="meshNature">Index triangle type.</param>
		/// <param name="v1">The v1.</param>
		/// <param name="v2">The v2.</param>
		/// <param name="v3">The v3.</param>
		/// <returns>IndexTriangle.</returns>
		public static IndexTriangle CreateTriangle(GMesh.natureType meshNature, int v1, int v2, int v3)
		{
			IndexTriangle res = CreateTriangleForNature(meshNature);
			res.V1 = v1;
			res.V2 = v2;
			res.V3 = v3;
			return res;
		}

		/// <summary>Creates the triangle.</summary>
		/// <param name="meshNature">The mesh nature.</param>
		/// <param name="v1">The v1.</param>
		/// <param name="v2">The v2.</param>
		/// <param name="v3">The v3.</param>
		/// <param name="n1">The n1.</param>
		/// <param name="n2">The n2.</param>
		/// <param name="n3">The n3.</param>
		/// <returns>IndexTriangle.</returns>
		public static IndexTriangle CreateTriangle(GMesh.natureType meshNature, int v1, int v2, int v3, int n1, int n2, int n3)
		{
			IndexTriangle tri = CreateTriangle(meshNature, v1, v2, v3);
			// Normal indices are stored only when the nature yields a SmoothTriangle; other types
			// ignore n1..n3.
			if (tri is SmoothTriangle smoothTic)
			{
				smoothTic.N1 = n1;
				smoothTic.N2 = n2;
				smoothTic.N3 = n3;
			}
			return tri;
		}

		/// <summary>Creates the triangle.</summary>
		/// <param name="meshNature">The mesh nature.</param>
		/// <param name="v1">The v1.</param>
		/// <param name="v2">The v2.</param>
		/// <param name="v3">The v3.</param>
		/// <param name="n1">The n1.</param>
		/// <param name="n2">The n2.</param>
		/// <param name="n3">The n3.</param>
		/// <param name="t1">The t1.</param>
		/// <param name="t2">The t2.</param>
		/// <param name="t3">The t3.</param>
		/// <returns>IndexTriangle.</returns>
		public static IndexTriangle CreateTriangle(GMesh.natureType meshNature, int v1, int v2, int v3, int n1, int n2, int n3, int t1, int t2, int t3)
		{
			IndexTriangle tri = CreateTriangle(meshNature, v1, v2, v3);
			// RichSmoothTriangle is tested before SmoothTriangle so that texture indices are
			// stored whenever the rich type matches.
			if (tri is RichSmoothTriangle rsTri)
			{
				rsTri.N1 = n1;
				rsTri.N2 = n2;
				rsTri.N3 = n3;
				rsTri.T1 = t1;
				rsTri.T2 = t2;
				rsTri.T3 = t3;
			}
			else if (tri is SmoothTriangle sTri)
			{
				sTri.N1 = n1;
				sTri.N2 = n2;
				sTri.N3 = n3;
			}
			return tri;
		}

		/// <summary>Creates the vertex.</summary>
		/// <param name="meshNature">The mesh nature.</param>
		/// <param name="x">The x.</param>
		/// <param name="y">The y.</param>
		/// <param name="z">The z.</param>
		/// <returns>Point3D.</returns>
		public static Point3D CreateVertex(GMesh.natureType meshNature, double x, double y, double z)
		{
			switch (meshNature)
			{
				case GMesh.natureType.Plain:
				case GMesh.natureType.ColorPlain:
				case GMesh.natureType.RichPlain:
				case GMesh.natureType.Smooth:
				case GMesh.natureType.ColorSmooth:
				case GMesh.natureType.RichSmooth:
					return new Point3D(x, y, z);
				// Multicolor natures get a PointRGB with all color components at 0. An unlisted
				// nature falls through and returns null.
				case GMesh.natureType.MulticolorPlain:
				case GMesh.natureType.MulticolorSmooth:
					return new PointRGB(x, y, z, 0, 0, 0);
			}
			return null;
		}

		/// <summary>Creates the sphere.</summary>
		/// <param name="meshNature">Index triangle type.</param>
		/// <param name="radius">The radius.</param>
		/// <param name="slices">The slices.</param>
		/// <param name="stacks">The stacks.</param>
		/// <param name="computeNormals">if set to <c>true</c> [compute normals].</param>
		/// <param name="computeTextureCoords">if set to <c>true</c> [compute texture coords].</param>
		/// <param name="vertices">The vertices.</param>
		/// <param name="triangles">The triangles.</param>
		/// <param name="normals">The normals.</param>
		/// <param name="texCoords">The tex coords.</param>
		protected internal static void CreateSphere(GMesh.natureType meshNature, double radius, int slices, int stacks, bool computeNormals, bool computeTextureCoords, out Point3D[] vertices, out IndexTriangle[] triangles, out Vector3D[] normals, out PointF[] texCoords)
		{
			int i, j, d;
			// With texture coordinates, each ring gets one extra column that duplicates the seam
			// vertex, so u can run from 0 to 1 without wrapping.
			int sl = computeTextureCoords ? slices + 1 : slices;
			// This counts vertices, not triangles. It covers stacks - 1 interior rings plus the
			// poles: one vertex per pole, or sl per pole with textures so each pole copy gets its
			// own u. Example: slices 8, stacks 4 gives 26, or 45 with textures.
			int tCount = sl * (stacks - 1);
			if (computeTextureCoords)
				tCount += (2 * sl);
			else
				tCount += 2;
			vertices = new Point3D[tCount];
			normals = null;
			if (computeNormals)
				normals = new Vector3D[vertices.Length];
			double[] sin = new double[slices];
			double[] cos = new double[slices];
			int n;
			double angle = 0, angle2;
			double angle3;
			int vCount;
			int k, l, m, tri, index, pp, qq, s, h, nn, first, op;
			double stAngle = Utility.TWO_PI / (double)slices;
			for (n = 0; n < slices; n++)
			{
				// sin[] receives cosines and cos[] receives sines; SetSphereVertex multiplies them
				// in that order.
				sin[n] = Math.Cos(angle);
				cos[n] = Math.Sin(angle);
				angle += stAngle;
			}
			// Latitude starts at the south pole and steps by PI/stacks, so rings k = 1..stacks-1
			// exclude both poles.
			angle2 = -Utility.PI_2;
			angle3 = Math.PI / (double)stacks;
			if (computeTextureCoords)
				texCoords = new PointF[tCount];
			else
				texCoords = null;
			int tIndex = 0;
			double cosStack, sinStack;
			for (k = 1; k < stacks; k++)
			{
				angle2 += angle3;
				cosStack = Math.Cos(angle2);
				sinStack = Math.Sin(angle2);
				for (l = 0; l < sl; l++)
				{
					SetSphereVertex(meshNature, 0, radius, tIndex, sin[l % slices], cos[l % slices], cosStack, sinStack, computeNormals, vertices, normals);
					tIndex++;
				}
				if (computeTextureCoords)
				{
					// The write index is rewound so the texture coordinates line up with the ring
					// vertices just written.
					tIndex -= sl;
					for (j = 0; j < sl; j++)
					{
						// u = j/slices reaches exactly 1 on the duplicated seam column; v =
						// k/stacks runs from the south toward the north.
						texCoords[tIndex] = new PointF((float)j / (float)slices, (float)k / (float)stacks);
						tIndex++;
					}
				}
			}
			if (computeTextureCoords)
			{
				vCount = 0;
				while (vCount < sl)
				{
					SetSphereVertex(meshNature, 0, radius, tIndex, sin[0], cos[0], Math.Cos(-Utility.PI_2), Math.Sin(-Utility.PI_2), computeNormals, vertices, normals);
					texCoords[tIndex] = new PointF((float)vCount / (float)slices, 0);
					vCount++;
					tIndex++;
				}
				for (vCount = 0; vCount < sl; vCount++)
				{
					SetSphereVertex(meshNature, 0, radius, tIndex, sin[0], cos[0], Math.Cos(Utility.PI_2), Math.Sin(Utility.PI_2), computeNormals, vertices, normals);
					texCoords[tIndex] = new PointF((float)vCount / (float)slices, 1);
					tIndex++;
				}
			}
			else
			{
				SetSphereVertex(meshNature, 0, radius, tIndex, sin[0], cos[0], Math.Cos(-Utility.PI_2), Math.Sin(-Utility.PI_2), computeNormals, vertices, normals);
				tIndex++;
				SetSphereVertex(meshNature, 0, radius, tIndex, sin[0], cos[0], Math.Cos(Utility.PI_2), Math.Sin(Utility.PI_2), computeNormals, vertices, normals);
			}
			// These are band quads split into two triangles, plus one fan triangle per slice at
			// each pole. Example: slices 8, stacks 4 gives 48, which is 32 band triangles and 16
			// cap triangles.
			int tCount2 = slices * (stacks - 1) * 2;
			triangles = new IndexTriangle[tCount2];

			tri = 0;
			index = 0;
			if (computeTextureCoords)
			{
				for (pp = 1; pp < stacks - 1; pp++)
				{
					qq = 0;
					while (qq < slices)
					{
						d = index;
						m = index + 1;
						s = index + sl + 1;
						triangles[tri++] = CreateTriangle(meshNature, d, m, s, d, m, s, d, m, s);
						m = index + sl + 1;
						s = index + sl;
						triangles[tri++] = CreateTriangle(meshNature, d, m, s, d, m, s, d, m, s);
						qq++;
						index++;
					}
					// This skips the duplicated seam vertex at the end of each textured ring.
					index++;
				}
				// d walks the sl south-pole copies, which start right after the interior rings.
				d = (sl) * (stacks - 1);
				index = 0;
				h = 0;
				while (h < slices)
				{
					m = index + 1;
					s = index;
					triangles[tri++] = CreateTriangle(meshNature, d, m, s, d, m, s, d, m, s);
					h++;
					index++;
					d++;
				}
				// The sl north-pole copies start at sl * stacks.
				s = sl * (stacks);
				index = sl * (stacks - 2);
				nn = 0;
				while (nn < slices)
				{
					d = index;
					m = index + 1;
					triangles[tri++] = CreateTriangle(meshNature, d, m, s, d, m, s, d, m, s);
					nn++;
					index++;
					s++;
				}
			}
			else
			{
				for (i = 1; i < stacks - 1; i++)
				{
					for (op = 0; op < slices; op++)
					{
						d = index;
						if (op + 1 < slices)
							m = index + 1;
						else
							m = (i - 1) * slices;
						if ((op + slices + 1) < slices * 2)
							s = index + slices + 1;
						else
							s = (slices) + (i - 1) * slices;
						triangles[tri++] = CreateTriangle(meshNature, d, m, s, d, m, s, d, m, s);
						if (op + slices + 1 < slices * 2)
							m = index + slices + 1;
						else
							m = (slices) + (i - 1) * slices;
						s = index + slices;
						triangles[tri++] = CreateTriangle(meshNature, d, m, s, d, m, s, d, m, s);
						index++;
					}
				}
				// Without textures, the south pole is the single vertex after the rings and the
				// north pole is the one after it.
				d = slices * (stacks - 1);
				index = 0;
				first = 0;
				while (first < slices)
				{
					if (first + 1 < slices)
						m = index + 1;
					else
						m = 0;
					s = index;
					triangles[tri++] = CreateTriangle(meshNature, d, m, s, d, m, s, d, m, s);
					first++;
					index++;
				}
				s = (slices) * (stacks - 1) + 1;
				index = (slices) * (stacks - 2);
				pp = 0;
				while (pp < slices)
				{
					d = index;
					if (pp + 1 < slices)
						m = index + 1;
					else
						m = slices * (stacks - 2);
					triangles[tri++] = CreateTriangle(meshNature, d, m, s, d, m, s, d, m, s);
					pp++;
					index++;
				}
			}
		} // CreateSphere

		/// <summary>Sets a sphere vertex and, optionally, its normal.
		/// </summary>
		/// <param name="meshNature">The mesh nature.</param>
		/// <param name="mz">The offset along the sin and cos directions.</param>
		/// <param name="radius">The radius.</param>
		/// <param name="vertex">The vertex index.</param>
		/// <param name="sin">The sinus value.</param>
		/// <param name="cos">The cosinus value.</param>
		/// <param name="sCos">The cosinus stack.</param>
		/// <param name="sSin">The sinus stack.</param>
		/// <param name="computeNormals">True to compute the normals.</param>
		/// <param name="vertices">The vertices.</param>
		/// <param name="normals">The ouput normals.</param>
		internal static void SetSphereVertex(GMesh.natureType meshNature, double mz, double radius, int vertex, double sin, double cos, double sCos, double sSin, bool computeNormals, IList<Point3D> vertices, IList<Vector3D> normals)
		{
			// The normal has unit length whenever the sine/cosine pairs come from the same angles.
			// The vertex is that normal scaled by radius and shifted by mz in the ring direction.
			double nx = sCos * sin;
			double ny = sCos * cos;
			if (computeNormals)
				normals[vertex] = new Vector3D(nx, ny, sSin);
			vertices[vertex] = CreateVertex(meshNature, mz * sin + nx * radius, mz * cos + ny * radius, sSin * radius);
		}

		/// <summary>Look for a value of an angle in the range Interval. If not found try to add 2 PI or remove 2 PI.
		/// Just a quick resolution.
		/// </summary>
		/// <param name="value">The input value.</param>
		/// <param name="range">The Interval to evaluate.</param>
		/// <param name="inec">true to include extremes, false otherwise.</param>
		/// <param name="ris">The output value.</param>
		/// <returns>True if found.</returns>
		internal static bool GetPeriodicAngles(double value, Interval range, bool inec, out double[] ris)
		{
			ris = new double[0];
			List<double> results = new List<double>();
			// A value already inside the range is always accepted with inclusive bounds, whatever
			// inec says; only its plus and minus PI neighbours are added alongside it.
			if (range.Includes(value, true))
			{
				results.Add(value);

				if (range.Includes(value + Math.PI, true))
					results.Add(value + Math.PI);
				if (range.Includes(value - Math.PI, true))
					results.Add(value - Math.PI);

				ris = results.ToArray();
				return true;
			}
			// Otherwise the value steps by PI toward the range and past it, collecting every step
			// that falls inside the range under the inec rule.
			if (value < range.High)
				do
				{
					value += Math.PI;
					if (range.Includes(value, inec))
						results.Add(value);
				} while (value < range.High);
			else
				if (value > range.Low)
				do
				{
					value -= Math.PI;
					if (range.Includes(value, inec))
						results.Add(value);
				} while (value > range.Low);
			if (results.Count > 0)
			{
				ris = results.ToArray();
				return true;
			}
			return false;
		}

		/// <summary>Splits the base curve at the parameters closest to the given points.
		/// </summary>
		/// <param name="base_">The base_.</param>
		/// <param name="pts">The points.</param>
		/// <param name="splitted">The splitted base curve.</param>
		/// <returns>True if the curve was split.</returns>
		internal static bool SplitCurvesAtPoints(IGCurve base_, IList<Point3D> pts, out IGCurve[] splitted)
		{
			List<IGCurve> split = new List<IGCurve>();
			List<double> par = new List<double>();
			// Parameters are deduplicated by exact equality only, so near-equal values each cause
			// a split.
			for (int i = 0; i < pts.Count; i++)
			{
				Point3D pt = pts[i];
				base_.ClosestPointTo(pt, out var t);
				if (!par.Contains(t))
					par.Add(t);
			}
			// Ascending order is required: SplitCurveAtParams splits at the largest parameter
			// first and recurses on the leading piece, so every smaller parameter still lies on
			// that piece.
			par.Sort();
			if (SplitCurveAtParams(base_, par, split))
			{
				splitted = split.ToArray();
				return true;
			}
			// An empty array, not null, is returned when no split happened.
			splitted = new IGCurve[0];
			return false;
		}

		/// <summary>Splits the base curve at the given parameters.</summary>
		/// <param name="base_">The base_.</param>
		/// <param name="pts">The parameters where to split.</param>
		/// <param name="split">The splitted curves.</param>
		internal static bool SplitCurveAtParams(IGCurve base_, IEnumerable<double> pts, List<IGCurve> split)
		{
			// The list is copied because the last entry is removed on each recursion, which leaves
			// the caller's sequence untouched.
			List<double> work = new List<double>(pts);
			if (work.Count == 0)
				return false;
			bool splitted = base_.SplitAt(work[work.Count - 1], out IGCurve crv1, out IGCurve crv2);
			work.RemoveAt(work.Count - 1);

			// A failed split keeps recursing on the unchanged curve, so one bad parameter does not
			// stop the others. Example: parameters 0.3 and 0.7 split at 0.7 into A and B, then A
			// splits into A1 and A2, and the output is A1, A2, B in curve order.
			IGCurve toSplit = splitted ? crv1 : base_;
			bool recursed = SplitCurveAtParams(toSplit, work, split);
			if (splitted)
			{
				if (!recursed)
					split.Add(toSplit);
				split.Add(crv2);
			}
			return splitted || recursed;
		}

		/// <summary>Verify that the normal is correctly set.</summary>
		/// <param name="itfTris">The itf tris.</param>
		/// <param name="itfPnts">The itf PNTS.</param>
		/// <param name="srchNormal">The normal to test.</param>
		/// <returns>True if the normal is correct.</returns>
		internal static bool IsFacingPlaneNormal(IList<IndexTriangle> itfTris, IList<Point3D> itfPnts, Vector3D srchNormal)
		{
			//calcolo il piano dei triangoli
			Plane pn = Utility.GetTrianglesPlane(itfTris, itfPnts);

			// A normal perpendicular to the triangle plane counts as not facing. The threshold is
			// absolute, so the length of srchNormal affects the result.
			double dot = Vector3D.Dot(srchNormal, pn.AxisZ);
			return dot > 1E-6;
		}

		/// <summary>Verifica che il senso di codifica dei triangoli sia corretto</summary>
		/// <param name="itfTris">The triangles.</param>
		/// <param name="itfPnts">The points.</param>
		/// <param name="iCount">The number of points to test.</param>
		/// <param name="srchNormal">The normal.</param>
		/// <param name="srchPoint">The point.</param>
		/// <returns>Restituisce true quando il senso di codifica è corretto altrimenti false.</returns>
		internal static bool IsTrimLoopReversed(IList<IndexTriangle> itfTris, IList<Point3D> itfPnts, int iCount, Vector3D srchNormal, Point3D srchPoint)
		{
			Plane pn = Utility.GetTrianglesPlane(itfTris, itfPnts);
			Point3D rotOrg;
			double dAngle;
			int i;
			Point2D pMax;

			// The plane is spun about its own Z axis so that its Y axis follows the normal
			// projected onto it, then turned by PI if Y points against the normal.
			Vector3D srchNormal2 = (Vector3D)srchNormal.Clone();
			Vector2D vMax = pn.Project(srchNormal2) - pn.Project(new Vector3D());
			vMax.Normalize();
			dAngle = Math.Acos(vMax.X);
			if (vMax.Y < 0)
				dAngle = 4.71238898038469 - dAngle;
			else
				dAngle -= Utility.PI_2;
			rotOrg = (Point3D)pn.Origin.Clone();
			pn.Translate(-rotOrg.X, -rotOrg.Y, -rotOrg.Z);
			pn.Rotate(dAngle, pn.AxisZ);
			pn.Translate(rotOrg.X, rotOrg.Y, rotOrg.Z);
			Point3D deltaPoint = srchPoint - rotOrg;
			double dot = Vector3D.Dot(pn.AxisY, srchNormal2);
			if (dot < 0)
			{
				rotOrg = (Point3D)pn.Origin.Clone();
				pn.Translate(-rotOrg.X, -rotOrg.Y, -rotOrg.Z);
				pn.Rotate(Math.PI, pn.AxisZ);
				pn.Translate(rotOrg.X, rotOrg.Y, rotOrg.Z);
			}
			// The plane is moved by the offset of srchPoint from the original origin, so the x
			// coordinates are measured from srchPoint.
			pn.Translate(deltaPoint.AsVector);
			Point2D pMaxX = null;
			double dMax = 0.0;
			// Only the first iCount points are tested; iCount must not exceed itfPnts.Count. The
			// point with the largest |x| decides the result: a negative x means reversed. If every
			// point has x = 0, false is returned.
			for (i = 0; i < iCount; ++i)
			{
				pMax = pn.Project(itfPnts[i]);
				double x = Math.Abs(pMax.X);
				if (x > dMax)
				{
					pMaxX = pMax;
					dMax = x;
				}
			}


			if (pMaxX == null)
				return false;
			return pMaxX.X < 0;
		}

		/// <summary>Checks whether the base vector lies behind the plane built from the surface normal and the farthest control point direction.
		/// </summary>
		/// <param name="base_">The base_.</param>
		/// <param name="baseVector">The base_ vector.</param>
		/// <param name="srchNormal">The surface normal vector in the evaluation point</param>
		/// <param name="point">The center point of the base_ and of the trim loop.</param>
		/// <returns>True if the base vector is behind, false otherwise.</returns>
		internal static bool IsNormalBehindSurface(IGCurve base_, Vector3D baseVector, Vector3D srchNormal, Point3D point)
		{
			Vector3D nor = (Vector3D)srchNormal.Clone();
			nor.Normalize();
			Point4D[] controlPoints = base_.GetNurbsForm().ControlPoints;
			Point3D p = new Point3D();
			double maxDist = double.MinValue;
			double w;

			double dist;

			Vector3D vDist = new Vector3D();
			Segment3D seg = new Segment3D(point, point + nor);
			for (int i = 0; i < controlPoints.Length; i++)
			{
				// Rational control points are divided by their weight to get Euclidean positions.
				w = controlPoints[i].W;
				p.X = controlPoints[i].X / w;
				p.Y = controlPoints[i].Y / w;
				p.Z = controlPoints[i].Z / w;
				Point3D pp = p.ProjectTo(seg);
				Vector3D dir = Vector3D.Subtract(p, pp);
				dist = dir.Length;
				// Control points lying on the normal axis are skipped. If all of them lie on it,
				// no direction exists and an exception is thrown.
				if (dist > 0.0)
				{
					dir.Normalize();
					if (dist > maxDist)
					{
						maxDist = dist;
						vDist = (Vector3D)dir.Clone();
					}
				}
			}
			if (maxDist == double.MinValue)
				throw new EyeshotException(StringLookup.cvd(894742369));
			Plane tmpO = new Plane(point, vDist, nor);
			double cos = Vector3D.Dot(tmpO.AxisZ, baseVector);
			// Vectors nearly perpendicular to the plane's Z axis, with a dot product below 1e-6,
			// also count as behind.
			return cos < 0.000001;
		}

		/// <summary>Gets the barycenter.</summary>
		/// <param name="pts">The pts.</param>
		/// <returns>Point3D.</returns>
		internal static Point3D ComputeCentroid(IList<Point3D> pts)
		{
			// The result is the arithmetic mean; an empty list throws at pts[0].
			Point3D bar = pts[0];
			for (int i = 1; i < pts.Count; i++)
				bar += pts[i];
			bar /= (double)pts.Count;
			return bar;
		}

		/// <summary>Compute the convex hull of the set of 3d input points.</summary>
		/// <param name="points">Set of points from which to obtain the inscribed polyhedron. They must lie on a common plane
		/// and must be at least 4.</param>
		/// <param name="domainSize">The domain size to scale input points for increased precision.</param>
		/// <param name="fixNormal">True to force the surface normal to point outside the convex hull body and no inside.</param>
		/// <param name="getFaces">The result is a single loop.</param>
		/// <returns>The loop.</returns>
		public static GMesh ConvexHull(IList<Point3D> points, double domainSize = 0.0, bool fixNormal = true, bool getFaces = true)
		{
			// A zero domain size is replaced by the diagonal of the points' bounding box.
			if (domainSize == 0)
			{
				ComputeBoundingBox(points, out Point3D BBMin, out Point3D BBMax);
				domainSize = new Size3D(BBMin, BBMax).Diagonal;
			}
			ConvexHull(points, domainSize, out var vertices, out var indexTriangles, getFaces, fixNormal);
			return new GMesh(vertices, indexTriangles);
		}

		/// <summary>Execute the convexHull algorithm. See <a href="https://en.wikipedia.org/wiki/Convex_hull">ConvexHull</a>.</summary>
		/// <param name="points">List of point to analyze.</param>
		/// <returns>An instance of the ouput ConvexHull structure.</returns>
		public static GLinearPath ConvexHull2D(IList<Point2D> points)
		{
			Point2D[] tmp = ConvexHull2D(points, true);
			if (tmp == null)
				return null;
			return new GLinearPath(Plane.XY, tmp);
		}

		/// <summary>Computes the control polygon of a given iges entity</summary>
		/// <param name="itfIgCurve">The curve.</param>
		/// <returns>Control polygon</returns>
		internal static Point3D[] GetSamplePoints(IGCurve itfIgCurve)
		{
			if (itfIgCurve is GPoint point)
				return new Point3D[] { point.Position };
			if (itfIgCurve is GLine line)
				return new Point3D[] { line.StartPoint, line.EndPoint };


			if (itfIgCurve is GLinearPath path)
				return path.Vertices;
			if (itfIgCurve is GCircle circle)
			{
				if (itfIgCurve is GArc arc && !arc.angle.IsTwoPI)
					return GetArcSamplePoints(arc);
				// A full circle returns the four corners of its bounding square in its plane, not
				// points on the circle.
				return new Point3D[] { circle.Plane.PointAt(new Point2D(circle.Radius, circle.Radius)), circle.Plane.PointAt(new Point2D(-circle.Radius, circle.Radius)), circle.Plane.PointAt(new Point2D(-circle.Radius, -circle.Radius)), circle.Plane.PointAt(new Point2D(circle.Radius, -circle.Radius)) };
			}
			if (itfIgCurve is GEllipse ellipse)
			{
				if (itfIgCurve is GEllipticalArc eArc && !eArc.angle.IsTwoPI)
					return GetArcSamplePoints(eArc);
				return new Point3D[] { ellipse.Plane.PointAt(new Point2D(ellipse.RadiusX, ellipse.RadiusY)), ellipse.Plane.PointAt(new Point2D(-ellipse.RadiusX, ellipse.RadiusY)), ellipse.Plane.PointAt(new Point2D(-ellipse.RadiusX, -ellipse.RadiusY)), ellipse.Plane.PointAt(new Point2D(ellipse.RadiusX, -ellipse.RadiusY)) };
			}
			if (itfIgCurve is GCompositeCurve cc)
			{
				List<Point3D> res = new List<Point3D>();
				// Sample points are concatenated piece by piece, so the shared endpoints of
				// consecutive pieces appear twice.
				foreach (IGCurve gc in cc.CurveList)
					res.AddRange(GetSamplePoints(gc));
				return res.ToArray();
			}
			// Any other curve must be a GCurve; otherwise the cast throws.
			GCurve tmpGCurve = (GCurve)itfIgCurve;
			Point3D[] pts = new Point3D[tmpGCurve.ldk()];
			for (int i = 0; i < tmpGCurve.ldk(); i++)
				pts[i] = tmpGCurve.ControlPoints2[i].Euclid;
			return pts;
		}

		/// <summary>Calcola i punti dei centri di controllo di un arco coniforme.
		/// </summary>
		/// <param name="curve">The instance.</param>
		private static Point3D[] GetArcSamplePoints(IGCurve curve)
		{
			double angle = curve.Domain.Length;
			Point3D[] res;
			int i;
			int parts;
			double stepLength;
			double cosValue;

			// The sweep is cut into 1 to 4 equal parts. stepLength is half of one part as a
			// fraction of the domain, so 2*parts steps cover it exactly, and angle becomes the
			// sweep of one part.
			if (angle <= 1.5707963267958966)
			{
				parts = 1;
				stepLength = 0.5;
			}
			else if (angle <= 3.141592653590793)
			{
				parts = 2;
				angle /= 2.0;
				stepLength = 0.25;
			}
			else if (angle <= 4.71238898038569)
			{
				parts = 3;
				angle /= 3.0;
				stepLength = 1.0 / 6.0;
			}
			else
			{
				parts = 4;
				angle /= 4.0;
				stepLength = 0.125;
			}
			res = new Point3D[2 * parts + 1];

			// The sweep size comes from Domain, but sampling runs over the Angle interval.
			Interval domain = curve is GArc ? ((GArc)curve).Angle : ((GEllipticalArc)curve).Angle;
			double t = domain.t0;
			for (i = 0; i < parts; i++)
			{
				res[2 * i] = curve.PointAt(t);
				t += stepLength * domain.Length;
				res[2 * i + 1] = curve.PointAt(t);
				t += stepLength * domain.Length;
			}
			// This gives 2*parts + 1 points: the even indices lie on the curve at part ends, and
			// the odd ones are part midpoints.
			parts *= 2;
			res[parts] = curve.PointAt(t);
			// Each midpoint is rewritten as O + (p - O)/cos(angle/2) about the plane origin O,
			// which pushes it outward. Example: a 90-degree part on radius r moves its midpoint to
			// about 1.414 r from O.
			cosValue = Math.Cos(0.5 * angle);
			double d = cosValue - 1;
			for (int j = 1; j < parts; j += 2)
			{
				Plane pln = ((GPlanarEntity)curve).Plane;
				res[j].X += d * pln.Origin.X;
				res[j].Y += d * pln.Origin.Y;
				res[j].Z += d * pln.Origin.Z;
				res[j].X /= cosValue;
				res[j].Y /= cosValue;
				res[j].Z /= cosValue;
			}
			return res;
		}

		/// <summary>Estimates if the input surface must have the trimlopps to get subdivided.</summary>
		/// <param name="surf">The surface.</param>
		/// <returns>True if subdivision is need, false otherwise.</returns>
		internal static bool HasMultipleKnotSpans(GSurface surf)
		{
			return surf.lkw > 1 || surf.q > 1;
		}

		/// <summary>Determines whether the specified ITF ig curve is line.
		/// </summary>
		/// <param name="itfIgCurve">The itf ig curve.</param>
		/// <returns><c>true</c> if the specified ITF ig curve is line; otherwise, <c>false</c>.</returns>
		public static bool IsLine(IGCurve itfIgCurve)
		{
			if (itfIgCurve is GLine)
				return true;
			if (itfIgCurve is GCurve && ((GCurve)itfIgCurve).IsLine)
				return true;
			return false;
		}

		/// <summary>Gets a value indicating whether [rotate away from seam].</summary>
		/// <param name="pln">The PLN.</param>
		/// <param name="trimLoops">The trims.</param>
		/// <param name="surf">The surface.</param>
		/// <param name="angle">The angle.</param>
		/// <returns><c>true</c> if [rotate away from seam]; otherwise, <c>false</c>.</returns>
		public static bool RotateAwayFromSeam(Plane pln, IList<IGCurve> trimLoops, GSurface surf, out double angle)
		{
			// Quarter turns of 0, 90, 180 and 270 degrees are tried in order. True is returned
			// only when a nonzero turn clears every trim edge; a clear result at 0 returns false
			// because no rotation is needed.
			angle = 0;
			if (trimLoops == null)
				return false;
			for (int j = 0; j < 4; j++)
			{
				bool intersects = false;
				foreach (IGCurve crv in trimLoops)
				{
					IEnumerable<IGCurve> crvs = crv.GetIndividualCurves();
					foreach (IGCurve edg in crvs)
						if (GRevolvedSurface.loq(edg, angle, pln, surf))
						{
							intersects = true; break;
						}
					if (intersects)
						break;
				}
				if (!intersects)
				{
					if (j > 0)
						return true;
					else
						return false;
				}
				angle += Math.PI / 2.0;
			}
			// When every turn intersects, the result is false and angle is left at 2*PI after four
			// increments.
			return false;
		}
	}
}
