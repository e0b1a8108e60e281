/*
 * Repairs and analyses the boundary topology of BREP shells and of loose planar contours. Each of
 * the three public repair passes runs once on the solid's outer face array and once on each inner
 * shell's face array, and changes loops, edges and vertices of the GBrep in place. The seam pass
 * grows the shared vertex and edge arrays through InsertSplitEdges and writes the new pieces into
 * the loops of both parent faces. The contour helpers chain curves into connected sequences, or
 * tessellate contours to 2D polygons and pass them to FindLoopsInternal to get outer and inner
 * nesting for regions. CloneCurves copies curve metadata, and optionally cached tessellation,
 * along with each clone.
 */
using devDept.Geometry.Entities;
using System;
using System.Collections.Generic;
using System.Linq;

namespace devDept.Geometry
{
    /// <summary>
    /// Geometry utility class
    /// </summary>
	public partial class Utility
	{
        /// <summary>
        /// Deep copies a into b point by point. Dimensions come from a only, so b must be at least
        /// as large in both directions. Cloning keeps later edits to b's points from reaching a.
        /// </summary>
        internal static void CopyPoint4DGrid(Point4D[,] a, Point4D[,] b)
		{
			int d = a.GetLength(0);
			int c = a.GetLength(1);
			for (int j = 0; j < c; j++)
			{
				for (int i = 0; i < d; i++)
				{
					b[i, j] = (Point4D)a[i, j].Clone();
				}
			}
		}

        /// <summary>
        /// Fix bad orientation and segment order of vertices in BREP shell
        /// </summary>
        /// <param name="sld">BREP shell</param>
		public static void FixLoopEdgeOrderAndOrientation(GBrep sld)
        {
			// All shells share the solid's single vertex and edge arrays; only the face array
			// changes between calls.
			OrientFaceLoops(sld.Vertices, sld.Edges, sld.Faces);
			foreach (GBrep.Face[] a in sld.Inners)
			{
				OrientFaceLoops(sld.Vertices, sld.Edges, a);
			}
		}

		/// <summary>
		/// For every loop of every face, cylindrical loops are first rotated so a non-line edge
		/// leads. The loop is then reordered through OrientEdges when its segments do not join end
		/// to end. Last, line edges are snapped to the vertex table.
		/// </summary>
		private static void OrientFaceLoops(Point3D[] vrt, GBrep.Edge[] edg, GBrep.Face[] fac)
		{
			int num;
			int num2;
			int num5;
			for(num5 = 0; num5 < fac.Length; num5++)
			{
                GBrep.Face face = fac[num5];
				for(num = 0; num < face.Loops.Length; num++)
				{
					// Stays 0 when every segment is a line, so no rotation happens.
					int num6 = 0;
					if (face.Surface is CylindricalSurf)
					{
						for (num2 = 0; num2 < face.Loops[num].Segments.Length; num2++)
						{
							GBrep.OrientedEdge orientedEdge = face.Loops[num].Segments[num2];
							if (!IsLine(edg[orientedEdge.CurveIndex].Curve))
							{
								num6 = num2;
								break;
							}
						}
						// Runs once for each segment that precedes the first non-line segment
						// found above.
						for (int i = 0; i < num6; i++)
						{
							RotateLeft<GBrep.OrientedEdge>(face.Loops[num].Segments);
						}
					}
					// Loops that already form a continuous chain keep their order.
					if (!IsContinuousEdgeChain(face.Loops[num].Segments, vrt, edg))
					{
						OrientEdges(face.Loops[num].Segments, vrt, edg);
					}
					GBrep.Loop loop = face.Loops[num];
					for (num2 = 0; num2 < loop.Segments.Length; num2++)
					{
						GBrep.OrientedEdge orientedEdge = loop.Segments[num2];
						IGCurve curve = edg[orientedEdge.CurveIndex].Curve;
						// Only line edges are reset. They get cloned vertex positions, so their
						// endpoints match the vertex table after reordering without sharing the
						// vertex objects; other curve types are untouched.
						if (curve as GLine != null)
						{
                            int startPointIndex = edg[orientedEdge.CurveIndex].StartPointIndex;
                            Point3D startPoint = (Point3D)vrt[startPointIndex].Clone();
                            int endPointIndex = edg[orientedEdge.CurveIndex].EndPointIndex;
                            Point3D endPoint = (Point3D)vrt[endPointIndex].Clone();
                            GLine gline = (GLine)curve;
                            gline.StartPoint = startPoint;
                            gline.EndPoint = endPoint;
						}
					}
				}
			}
		}

        /// <summary>
        /// Fix bad nesting order of contours in BREP shell
        /// </summary>
        /// <param name="sld">BREP shell</param>
		public static void FixLoopNestingOrder(GBrep sld, double chordalErr)
		{
			MoveOuterLoopFirst(sld.Edges, sld.Faces, chordalErr);
			foreach (GBrep.Face[] faces in sld.Inners)
			{
				MoveOuterLoopFirst(sld.Edges, faces, chordalErr);
			}
		}

		/// <summary>
		/// Tessellates each loop of a planar face within chordalErr and projects it into the face
		/// plane. GetOuterIndex then picks the outer polygon, and it is swapped into slot 0.
		/// </summary>
		private static void MoveOuterLoopFirst(GBrep.Edge[] edg, GBrep.Face[] fac, double chordalErr)
		{
			for (int i = 0; i < fac.Length; i++)
			{
                GBrep.Face face = fac[i];
				// Type equality matches PlanarSurf itself and not types derived from it.
				if (face.Surface.GetType() == typeof(PlanarSurf))
				{
                    PlanarSurf planarSurf = (PlanarSurf)face.Surface;
                    List<Polygon2D> list = new List<Polygon2D>();
					for (int j = 0; j < face.Loops.Length; j++)
					{
						List<IGCurve> list2 = new List<IGCurve>();
						for (int k = 0; k < face.Loops[j].Segments.Length; k++)
						{
							// Segments are taken in their oriented direction, so the joined curve
							// follows the loop.
							list2.Add(face.Loops[j].Segments[k].GetOrientedCurve(edg));
						}
						// SmartAdd joins the loop pieces so the whole loop is tessellated as one
						// polyline.
						SmartAdd(list2, false).ComputeTessellation(chordalErr, out var points);
						int num = points.Length;
                        Polygon2D polygon2D = new Polygon2D(num);
						for (int l = 0; l < num; l++)
						{
							polygon2D.Points[l] = planarSurf.Plane.Project(points[l]);
						}
						// The points were written straight into the array, so the rectangle is
						// recomputed before the polygons are compared.
						polygon2D.UpdateBoundingRect();
						list.Add(polygon2D);
					}
					int outerIndex = GetOuterIndex(list);
					// -1 leaves the loop order as it is; an outer index of 0 swaps the loop with
					// itself.
					if (outerIndex != -1)
					{
						Swap(ref face.Loops[outerIndex], ref face.Loops[0]);
					}
				}
			}
		}

        /// <summary>
        /// Divide a contour when crossing the face's non-regular surface seams
        /// </summary>
		public static void SplitEdgeOnSurfaceSeams(GBrep sld)
        {
			// Bounds come from the outer face array only and are shared by every shell to scale
			// the linearity tolerance.
			Size3D size3D = ComputeBrepBounds(sld.Edges, sld.Faces);
			// The outer faces are shell 0 and inner shell i is shell i + 1, matching
			// Edge.ShellIndex, which is used below to skip edges of other shells.
			SplitEdgesAtSeams(0, sld, sld.Faces, size3D);
			for (int i = 0; i < sld.Inners.Length; i++)
			{
                GBrep.Face[] faces = sld.Inners[i];
				SplitEdgesAtSeams(i + 1, sld, faces, size3D);
			}
		}

		/// <summary>
		/// For each curved edge of this shell, every parent face with a seam is handled in turn.
		/// The face's parametric surface is built if it is missing and the edge is located in its
		/// loops. The curve is split at the U seam, then at the V seam, or otherwise through mee,
		/// and InsertSplitEdges stores the pieces.
		/// </summary>
		private static void SplitEdgesAtSeams(int shellIndex, GBrep sld, GBrep.Face[] fac, Size3D bb)
		{
            // Scales with model size; a diagonal of 200 gives 200 × RelativeTolerance.
            double minDist = bb.Diagonal * RelativeTolerance;
			for (int i = 0; i < sld.Edges.Length; i++)
			{
                GBrep.Edge edge = sld.Edges[i];
                IGCurve iGCurve = edge.Curve;
				// Lines and curves that are linear within minDist are not split; the empty branch
				// below covers the near-linear case.
				if (IsLine(iGCurve))
				{
					continue;
				}
				if (iGCurve.IsLinear(minDist, out var _))
				{
				}
				else
				{
					if (shellIndex != edge.ShellIndex)
					{
						continue;
					}
					// Parent indices point into fac, which holds only this shell's faces, so the
					// shell check must come first.
					GBrep.Face[] array = new GBrep.Face[edge.Parents.Length];
					array[0] = fac[edge.Parents[0]];
					if (array.Length > 1)
					{
						array[1] = fac[edge.Parents[1]];
						// An edge whose two sides lie on the same face is not split.
						if (array[0] == array[1])
						{
							continue;
						}
					}
					for (int j = 0; j < array.Length; j++)
					{
						GBrep.Face face = array[j];
						if (!face.Surface.HasSeam)
						{
							continue;
						}
						Point3D startPoint = iGCurve.StartPoint;
						Point3D endPoint = iGCurve.EndPoint;
						// When the curve's plane normal is parallel to the surface axis, both
						// endpoints are measured radially from the axis line. If either direction
						// lies within AngularTolerance of AxisX (of -AxisX for a toroidal surface
						// with negative major radius), this face is skipped.
						if (face.Surface is PlanarSurf planarSurf && iGCurve is GPlanarEntity gPlanarEntity && Vector3D.AreParallel(planarSurf.Plane.AxisZ, gPlanarEntity.Plane.AxisZ, RelativeTolerance))
						{
							Segment3D line = new Segment3D(planarSurf.Plane.Origin, planarSurf.Plane.Origin + planarSurf.Plane.AxisZ);
							Vector3D vector3D = new Vector3D(startPoint.ProjectTo(line), startPoint);
							double length = vector3D.Length;
							vector3D.Normalize();
							Vector3D vector3D2 = new Vector3D(endPoint.ProjectTo(line), endPoint);
							vector3D2.Normalize();
							double num = 1.0 - AngularTolerance;
							if (planarSurf is ToroidalSurf && ((ToroidalSurf)planarSurf).MajorRadius < 0.0)
							{
								if (-1.0 * planarSurf.Plane.AxisX * vector3D > num)
								{
									continue;
								}
								if (-1.0 * planarSurf.Plane.AxisX * vector3D2 > num)
								{
									continue;
								}
							}
							else if (planarSurf.Plane.AxisX * vector3D > num || planarSurf.Plane.AxisX * vector3D2 > num)
							{
								continue;
							}
						}
						// Built on demand from the boundary curves returned by sld.kpj for this
						// face; needRebuild marks the face afterwards.
						if (face.Parametric == null)
						{
							IGCurve[] array2 = sld.kpj(face);
							if (face.Surface.GetType() == typeof(CylindricalSurf))
							{
                                CylindricalSurf cylindricalSurf = (CylindricalSurf)face.Surface;
                                List<IGCurve> list = new List<IGCurve>();
								// With more than one distinct boundary curve, the first curve's
								// start point is projected on the cylinder plane. If its direction
								// from the origin is opposite AxisX, the surface is rebuilt with
								// AxisX flipped before the untrimmed surface is made.
								RemoveDuplicateCurves(array2, list);
								if (list.Count > 1)
								{
                                    Plane plane = cylindricalSurf.Plane;
                                    Point3D point3D = list[0].StartPoint;
                                    plane.Project(point3D, out var u, out var v);
                                    Vector3D v2 = new Vector3D(plane.Origin, plane.PointAt(u, v));
									v2.Normalize();
									if (Vector3D.AreOpposite(v2, plane.AxisX))
									{
										face.Surface = new CylindricalSurf(plane.Origin, plane.AxisZ, -1.0 * plane.AxisX, cylindricalSurf.Radius, cylindricalSurf.Index);
									}
								}
							}
							if (face.Surface is SphericalSurf || face.Surface is ToroidalSurf)
							{
								// Both branches store one untrimmed surface. Spherical and
								// toroidal faces take it from the out argument, while other faces
								// use the return value.
								face.Surface.GetUntrimmed(array2, face.Sense, out var parametricSet);
								face.Parametric = new GSurface[] { parametricSet };
								face.needRebuild = true;
							}
							else
                            {
								face.Parametric = new GSurface[] { face.Surface.GetUntrimmed(array2, face.Sense, out var _) };
								face.needRebuild = true;
							}
						}
                        // Finds loop k and position num2 holding edge i; these tell
                        // InsertSplitEdges where to put the pieces.
                        GBrep.OrientedEdge orientedEdge = default(GBrep.OrientedEdge);
						bool flag = false;
                        int num2 = -1;
						int k = 0;
						for (; k < face.Loops.Length; k++)
						{
                            GBrep.Loop loop = face.Loops[k];
							num2 = 0;
							while (num2 < loop.Segments.Length)
							{
								orientedEdge = loop.Segments[num2];
								if (orientedEdge.CurveIndex == i)
								{
									flag = true;
									break;
								}
								num2++;
							}
							if (flag)
							{
								break;
							}
						}
						List<IGCurve> list2 = new List<IGCurve>();
                        GSurface gSurface = face.Parametric[0];
						// After a split, edge i holds only the first piece, so iGCurve is reloaded
						// before the V pass works on it.
						if (gSurface.ltt && !gSurface.IsOnSeamU(iGCurve, 0.0))
						{
							gSurface.mef(iGCurve, list2, gSurface.SeamU, bb);
							if (list2.Count > 0)
							{
								int endPointIndex = edge.EndPointIndex;
								InsertSplitEdges(sld, face, orientedEdge, endPointIndex, num2, k, edge.Parents[j], i, list2);
								iGCurve = sld.Edges[i].Curve;
							}
						}
						if (gSurface.ltu && !gSurface.IsOnSeamV(iGCurve, 0.0))
						{
							// list2 is cleared only here, so when this branch is skipped, any U
							// pieces left in list2 keep the mee fallback from running.
							list2.Clear();
							gSurface.mef(iGCurve, list2, gSurface.SeamV, bb);
							if (list2.Count > 0)
							{
								int endPointIndex2 = edge.EndPointIndex;
								InsertSplitEdges(sld, face, orientedEdge, endPointIndex2, num2, k, edge.Parents[j], i, list2);
								iGCurve = sld.Edges[i].Curve;
							}
						}
						// mee runs only when list2 is empty at this point: either no U pieces were
						// made, or the V pass ran and found none.
						if (list2.Count == 0)
						{
							gSurface.mee(iGCurve, list2);
							if (list2.Count > 0)
							{
								int endPointIndex3 = edge.EndPointIndex;
								InsertSplitEdges(sld, face, orientedEdge, endPointIndex3, num2, k, edge.Parents[j], i, list2);
								iGCurve = sld.Edges[i].Curve;
							}
						}
					}
				}
			}
			// Clears the spherical and toroidal parametric surfaces of every face in fac,
			// including ones that had a surface before this call.
			foreach (GBrep.Face face2 in fac)
			{
				if (face2.Surface is SphericalSurf || face2.Surface is ToroidalSurf)
				{
					face2.Parametric = null;
				}
			}
		}

        /// <summary>
        /// Edge segment.CurveIndex keeps the first piece of spl, and one vertex and one edge are
        /// added for each further piece. New edges enter loop fbIndex of fac next to segIndex, then
        /// the matching loops of the other parent face.
        /// </summary>
        private static void InsertSplitEdges(GBrep brep, GBrep.Face fac, GBrep.OrientedEdge segment, int oldIndex, int segIndex, int fbIndex, int fcIndex, int edgIndex, List<IGCurve> spl)
        {
            GBrep.Edge edge = brep.Edges[segment.CurveIndex];
            // First new vertex index. With 10 vertices and 3 pieces, vertices 10 and 11 are added
            // at the ends of pieces 0 and 1.
            int num3 = brep._vertices.Length;
            Array.Resize(ref brep._vertices, num3 + spl.Count - 1);
            for (int i = 0; i < spl.Count - 1; i++)
            {
                Point3D endPoint = spl[i].EndPoint;
                // Slot 0 is the split edge and slot 1 is filled when the next piece's edge is
                // created.
                brep._vertices[num3 + i] = new GBrep.Vertex(endPoint.X, endPoint.Y, endPoint.Z);
                ((GBrep.Vertex)brep._vertices[num3 + i]).Parents = new int[2]
                {
                    edgIndex,
                    -1
                };
            }
            edge.Curve = spl[0];
            edge.EndPointIndex = num3;
            int[] array = new int[spl.Count - 1];
            for (int j = 0; j < spl.Count - 1; j++)
            {
                // Continuing the example: piece 1 runs 10→11 and piece 2 runs 11→oldIndex, because
                // 12 equals the vertex count, which closes the chain on the original end vertex.
                GBrep.Edge edge2 = new GBrep.Edge(spl[j + 1], num3 + j, (num3 + j + 1 == brep.Vertices.Length) ? oldIndex : (num3 + j + 1));
                int newSize = edge.Parents.Length;
                edge2.Parents = new int[newSize];
                // Each piece bounds the same faces as the original edge, so it copies its parent
                // list.
                Array.Copy(edge.Parents, edge2.Parents, newSize);
                // The new edge is written into the last slot after brep.kow is called with the
                // grown length.
                brep.kow(brep.Edges.Length + 1);
                brep.Edges[brep.Edges.Length - 1] = edge2;
                ((GBrep.Vertex)brep.Vertices[num3 + j]).Parents[1] = brep.Edges.Length - 1;
                List<GBrep.OrientedEdge> list3 = new List<GBrep.OrientedEdge>(fac.Loops[fbIndex].Segments);
                // In a reversed segment the pieces go before the original so the loop still runs
                // end to start, each next piece before the previous one; in a forward segment
                // segIndex advances so each next piece lands after the previous one.
                if (!segment.Sense)
                {
                    list3.Insert(segIndex, new GBrep.OrientedEdge(brep.Edges.Length - 1, false));
                }
                else
                {
                    list3.Insert(++segIndex, new GBrep.OrientedEdge(brep.Edges.Length - 1, sense: true));
                }
                // The loop is rebuilt on each pass, so the next insertion sees the pieces already
                // added.
                fac.Loops[fbIndex].Segments = list3.ToArray();
                array[j] = brep.Edges.Length - 1;
            }
            GBrep.Face face;
            // Picks the other parent face: the second parent when fcIndex is the first and two
            // exist, otherwise the first. It is read from the outer or inner face array by
            // ShellIndex.
            if (fcIndex == edge.Parents[0] && edge.Parents.Length > 1)
            {
                if (edge.ShellIndex == 0)
                {
                    face = brep.Faces[edge.Parents[1]];
                }
                else
                {
                    face = brep.Inners[edge.ShellIndex - 1][edge.Parents[1]];
                }
            }
            else if (edge.ShellIndex == 0)
            {
                face = brep.Faces[edge.Parents[0]];
            }
            else
            {
                face = brep.Inners[edge.ShellIndex - 1][edge.Parents[0]];
            }
            // An edge with a single parent, or a split with no new edges, has no neighbour loop to
            // update.
            if (edge.Parents.Length <= 1 || array.Length == 0)
            {
                return;
            }
            // In the neighbour, a reversed use keeps inserting at j, while a forward use inserts
            // at j+1, j+2 and so on. For new edges 20 and 21, forward gives e,20,21 and reversed
            // gives 21,20,e.
            for (int i = 0; i < face.Loops.Length; i++)
            {
                GBrep.OrientedEdge[] segments = face.Loops[i].Segments;
                for (int j = 0; j < segments.Length; j++)
                {
                    GBrep.OrientedEdge segment2 = segments[j];
                    if (segment2.CurveIndex == segment.CurveIndex)
                    {
                        List<GBrep.OrientedEdge> list4 = new List<GBrep.OrientedEdge>(segments);
                        for (int num4 = 0; num4 < array.Length; num4++)
                        {
                            int curveIndex = array[num4];
                            if (!segment2.Sense)
                            {
                                list4.Insert(j, new GBrep.OrientedEdge(curveIndex, false));
                            }
                            else
                            {
                                list4.Insert(j + num4 + 1, new GBrep.OrientedEdge(curveIndex, sense: true));
                            }
                        }
                        // segments still holds the array from before the insertion, so the j scan
                        // continues over the original positions.
                        face.Loops[i].Segments = list4.ToArray();
                    }
                }
            }
        }

        /// <summary>
        /// Axis-aligned box over every non-null edge curve referenced by the faces' loops. It
        /// starts from inverted extremes, so the first curve sets both corners.
        /// </summary>
        private static Size3D ComputeBrepBounds(GBrep.Edge[] ed, GBrep.Face[] fb)
        {
            Point3D minValue = Point3D.MaxValue;
            Point3D maxValue = Point3D.MinValue;
            for (int i = 0; i < fb.Length; i++)
            {
                GBrep.Face face = fb[i];
                for (int j = 0; j < face.Loops.Length; j++)
                {
                    GBrep.Loop loop = face.Loops[j];
                    for (int k = 0; k < loop.Segments.Length; k++)
                    {
                        GBrep.OrientedEdge orientedEdge = loop.Segments[k];
                        IGCurve curve = ed[orientedEdge.CurveIndex].Curve;
                        if (curve == null)
                        {
                            continue;
                        }
                        ((GEntity)curve).GetBoundingBox(out var min, out var max, out var _);
                        if (min.X < minValue.X)
                        {
                            minValue.X = min.X;
                        }
                        if (min.Y < minValue.Y)
                        {
                            minValue.Y = min.Y;
                        }
                        if (min.Z < minValue.Z)
                        {
                            minValue.Z = min.Z;
                        }
                        if (max.X > maxValue.X)
                        {
                            maxValue.X = max.X;
                        }
                        if (max.Y > maxValue.Y)
                        {
                            maxValue.Y = max.Y;
                        }
                        if (max.Z > maxValue.Z)
                        {
                            maxValue.Z = max.Z;
                        }
                    }
                }
            }
            return new Size3D(minValue, maxValue);
        }

        /// <summary>
        /// Works in the plane pl with line1's end as the corner. Intersects the corner bisector
        /// with the perpendicular at the far end of the line with smaller 3D length, and returns
        /// that distance, or -1 when they do not meet.
        /// </summary>
        internal static double GetLineIntersectionDistance(GLine line1, GLine line2, Plane pl)
        {
            var point2D = pl.Project(line1.EndPoint);
            var e0 = pl.Project(line1.StartPoint);
            var e1 = pl.Project(line2.EndPoint);
            Vector2D vector2D = new Vector2D(point2D, e1);
            Vector2D v = new Vector2D(point2D, e0);
            // Each vector is scaled by the other's length so the sum bisects the angle. For
            // example, v=(3,0) and vector2D=(0,4) give (12,12), the 45° direction.
            var vector3D = v.Length * vector2D + vector2D.Length * v;
            var segment2D = new Segment2D(point2D, point2D + vector3D * 0.01);
            if (line1.Length() > line2.Length())
            {
                var v2 = new Vector2D(vector2D.Y, -vector2D.X);
                var segment2D2 = new Segment2D(e1, e1 + v2);
                if (!Segment2D.IntersectionLine(segment2D, segment2D2, out var p))
                {
                    return -1.0;
                }
                return p.DistanceTo(e1);
            }
            var v3 = new Vector2D(-v.Y, v.X);
            var segment2D3 = new Segment2D(e0, e0 + v3);
            if (!Segment2D.IntersectionLine(segment2D, segment2D3, out var p2))
            {
                return -1.0;
            }
            return p2.DistanceTo(e0);
        }

        /// <summary>
        /// Get the array of curves that are connected
        /// </summary>
        /// <param name="unsorted">Array of curves</param>
        /// <param name="gap">Sorting tolerance</param>
		public static IGCurve[] GetConnectedCurves(IList<IGCurve> unsorted, double gap)
		{
            // Chains clones of the curves. A single-curve chain is returned as is, and a longer
            // chain becomes one new composite with any composite members flattened into it.
            List<IGCurve> list = new List<IGCurve>();
			foreach (List<IGCurve> item in ChainCurves(unsorted, gap, false, false))
			{
				if (item.Count == 1)
				{
					list.Add(item[0]);
					continue;
				}
                List<IGCurve> list2 = new List<IGCurve>();
				foreach (IGCurve item2 in item)
				{
					if (item2 is GCompositeCurve gCompositeCurve)
					{
						list2.AddRange(gCompositeCurve.CurveList);
					}
					else
					{
						list2.Add(item2);
					}
				}
				list.Add(new GCompositeCurve(list2));
			}
			return list.ToArray();
		}

        /// <summary>
        /// Detect all regions from an array of contours
        /// </summary>
        /// <param name="contours">Array of contours</param>
        /// <param name="deviation">Sag</param>
        /// <param name="plane">Required plane for regions</param>
        /// <returns>Arrays of regions</returns>
		public static GRegion[] DetectRegionsFromContours(IList<IGCurve> contours, double deviation, Plane plane = null)
		{
            // Each parent index gives one region: the outer contour first, then its children. The
            // regions use the caller's contour objects; with plane null the tessellation is
            // projected on XY and the region gets a null plane.
            List<GRegion> list = new List<GRegion>(contours.Count);
			TessellateAndFindLoops(contours, out var parents, out var childs, out _, deviation, plane);
			for (int i = 0; i < parents.Length; i++)
			{
                List<IGCurve> list2 = new List<IGCurve>(childs[i].Length + 1) { contours[parents[i]] };
				for (int j = 0; j < childs[i].Length; j++)
				{
					list2.Add(contours[childs[i][j]]);
				}
				if (plane != null)
				{
					list.Add(new GRegion(list2, plane, forcePlanarRegion: true));
				}
				else
				{
					list.Add(new GRegion(list2, null, forcePlanarRegion: true));
				}
			}
			return list.ToArray();
		}

		protected static GRegion[] DetectRegionsFromContours(IList<IGCurve> contours)
		{
			List<GRegion> list = new List<GRegion>(contours.Count);
			// Uses deviation 0, the XY plane and no forced planarity.
			TessellateAndFindLoops(contours, out var parents, out var childs, out _, 0.0, Plane.XY);
			for (int i = 0; i < parents.Length; i++)
			{
                List<IGCurve> list2 = new List<IGCurve>(childs[i].Length + 1) { contours[parents[i]] };
				for (int j = 0; j < childs[i].Length; j++)
				{
					list2.Add(contours[childs[i][j]]);
				}
				list.Add(new GRegion(list2, Plane.XY, forcePlanarRegion: false));
			}
			return list.ToArray();
		}

		/// <summary>
		/// A composite reuses its members' cached tempDropLoopsVertices, dropping each member's
		/// last point except the final member's. For example, caches of 3 and 4 points give 2+4=6.
		/// If any member lacks a cache, the contour is tessellated afresh.
		/// </summary>
		internal static void TessellateAndFindLoops(IList<IGCurve> contours, out int[] parents, out int[][] childs, out Point2D[][] verts, double deviation, Plane plane)
		{
            int i;
            Point3D[] tess;
            Point2D[][] pts = new Point2D[contours.Count][];
			Point2D[][] array = new Point2D[contours.Count][];
            List<Point3D> list;
            for (int j = 0; j < contours.Count; j++)
			{
				IGCurve iGCurve = contours[j];
                // true means tessellate with ComputeTessellation; false means use the cached
                // vertices.
                bool flag = true;
                int num;
                if (iGCurve is GCompositeCurve gCompositeCurve)
				{
					list = new List<Point3D>(gCompositeCurve.CurveList.Count);
					num = gCompositeCurve.CurveList.Count;
					for (i = 0; i < num; i++)
					{
                        GEntity gEntity = (GEntity)gCompositeCurve.CurveList[i];
						if (gEntity.tempDropLoopsVertices != null)
						{
							flag = false;
							int num2 = 0;
							while (num2 < ((i < num - 1) ? (gEntity.tempDropLoopsVertices.Length - 1) : gEntity.tempDropLoopsVertices.Length))
							{
								list.Add(gEntity.tempDropLoopsVertices[num2]);
								num2++;
							}
						}
						else
                        {
							flag = true;
							break;
						}
					}
					((GEntity)iGCurve).tempDropLoopsVertices = list.ToArray();
				}
				else if (((GEntity)iGCurve).tempDropLoopsVertices != null)
				{
					flag = false;
				}
				if (flag)
				{
					iGCurve.ComputeTessellation(deviation, out tess);
				}
				else
				{
					tess = ((GEntity)iGCurve).tempDropLoopsVertices;
				}
				// The 3D points go out through verts, and their 2D projections feed the nesting
				// search.
				pts[j] = new Point2D[tess.Length];
				array[j] = tess;
				for (i = 0; i < tess.Length; i++)
				{
					if (plane == null)
					{
						pts[j][i] = Plane.XY.Project(tess[i]);
						continue;
					}
					pts[j][i] = plane.Project(tess[i]);
				}
			}
			verts = array;
			Point2D[][] nestedPts;
			Point2D[][][] voids;
			// Only parents and childs are returned; the nested points and voids are discarded.
			FindLoopsInternal(pts, out nestedPts, out voids, out parents, out childs);
		}

        /// <summary>
        /// Greedy chaining: each round finds the remaining curves nearest the chain's start and
        /// end, with negateTangent meaning the curve must be reversed. The closer one is attached,
        /// or else the chain is closed and a new one starts from the next remaining curve.
        /// </summary>
        internal static List<List<IGCurve>> ChainCurves(IList<IGCurve> unsorted, double gap, bool fit2D, bool alreadySorted)
		{
            List<IGCurve> list;
            if (alreadySorted)
			{
				list = new List<IGCurve>(unsorted);
			}
			else
			{
				list = new List<IGCurve>(CloneCurves(unsorted, fit2D));
			}
			// Squared to match the squared distances. A square that overflows, such as gap =
			// 1e200, becomes MaxValue so the comparisons still work.
			double num = gap * gap;
			if (double.IsInfinity(num))
			{
				num = double.MaxValue;
			}
			List<List<IGCurve>> list2 = new List<List<IGCurve>>();
            // Needs at least one curve; an empty input fails at list[0]. With alreadySorted the
            // list holds the caller's curve objects, not clones.
            List<IGCurve> list3 = new List<IGCurve> { list[0] };
            list.RemoveAt(0);
			Point3D startPoint = list3[0].StartPoint;
			Point3D endPoint = list3[0].EndPoint;

			Vector3D startTangent = list3[0].StartTangent;
			Vector3D endTangent = list3[0].EndTangent;
			var flag4 = IsLine(list3[0]);
			while (list.Count > 0)
			{
				int num2 = FindNearestCurveIndex(startPoint, list, true, out var gap2, out var negateTangent);
				var startTangent2 = list[num2].StartTangent;
				if (negateTangent)
				{
					startTangent2 = list[num2].StartTangent;
					startTangent2.Negate();
				}
				var flag5 = IsLine(list[num2]);
				int num3 = FindNearestCurveIndex(endPoint, list, false, out var gap3, out var negateTangent2);
				var startTangent3 = list[num3].StartTangent;
				if (negateTangent2)
				{
					startTangent3 = list[num3].StartTangent;
					startTangent3.Negate();
				}
				var flag6 = IsLine(list[num3]);
				var flag7 = false;
				double num4 = Point3D.DistanceSquared(list3[0].StartPoint, list3[list3.Count - 1].EndPoint);
				var num5 = num4 < num && num4 < gap2 && num4 < gap3;
                var num6 = Math.Min(gap2, gap3);
				// A candidate is attached when it lies within gap and the chain is not already
				// closed more tightly than both candidates. All three curves being lines whose
				// tangents double back at both ends also blocks it.
				if (num6 < num && !num5 && (flag4 == false || flag5 == false || flag6 == false || !Vector3D.AreOpposite(startTangent, startTangent2) || !Vector3D.AreOpposite(endTangent, startTangent3)))
				{
					flag7 = true;
				}
				if (flag7)
				{
					// On a tie the curve goes to the end of the chain.
					if (gap2 < gap3)
					{
						if (negateTangent)
						{
							ReverseCurve(list[num2], fit2D);
						}
						list3.Insert(0, list[num2]);
						list.RemoveAt(num2);
						startPoint = list3[0].StartPoint;
						startTangent = list3[0].StartTangent;
						flag4 = flag5;
					}
					else
					{
						if (negateTangent2)
						{
							ReverseCurve(list[num3], fit2D);
						}
						list3.Add(list[num3]);
						list.RemoveAt(num3);
						endPoint = list3[list3.Count - 1].EndPoint;
						endTangent = list3[list3.Count - 1].EndTangent;
						flag4 = flag6;
					}
					continue;
				}
				list2.Add(list3);
				if (unsorted.Count <= 0)
				{
					break;
				}
				list3 = new List<IGCurve>
				{
					list[0]
				};
				list.RemoveAt(0);
				startPoint = list3[0].StartPoint;
				endPoint = list3[0].EndPoint;
				startTangent = list3[0].StartTangent;
				endTangent = list3[0].EndTangent;
				flag4 = IsLine(list3[0]);
			}
			// The last chain always holds at least one curve, so it is added here.
			if (list3.Count > 0)
			{
				list2.Add(list3);
			}
			return list2;
		}

		/// <summary>
		/// A composite with more than one member is cloned, and its list is replaced by cloned
		/// individual curves. Any other curve is split into individual curves, or kept whole as a
		/// linear path, and rejoined by SmartAdd.
		/// </summary>
		internal static IGCurve SimplifyCurve(IGCurve c1, bool copy)
		{
            GCompositeCurve gCompositeCurve = c1 as GCompositeCurve;
			if (gCompositeCurve != null && gCompositeCurve.CurveList.Count > 1)
			{
				GCompositeCurve obj = (GCompositeCurve)gCompositeCurve.Clone();
				IGCurve[] finalCurveList = CloneCurves(gCompositeCurve.GetIndividualCurves(), copy);
				obj.CurveList = finalCurveList.ToList();
				return obj;
			}
			return SmartAdd(CloneCurves(c1 is GLinearPath ? new IGCurve[] { c1 } : c1.GetIndividualCurves(), copy), false);
		}

		/// <summary>
		/// Each clone also receives EntityData, EdgeIndex and FromBooleanIntersection. With copy,
		/// the cached tessellation goes into a new array whose elements are assigned, not cloned,
		/// and a GTrimCurve's Index is copied only in that case.
		/// </summary>
		internal static IGCurve[] CloneCurves(IList<IGCurve> curves, bool copy)
		{
            IGCurve[] array = new IGCurve[curves.Count];
            for (int index = 0; index < curves.Count; ++index)
            {
                IGCurve curve = curves[index];
                IGCurve clone = (IGCurve)curve.Clone();
                ((GEntity)clone).EntityData = ((GEntity)curve).EntityData;
                clone.EdgeIndex = curve.EdgeIndex;
                clone.FromBooleanIntersection = curve.FromBooleanIntersection;
                array[index] = clone;
                GEntity source = (GEntity)curve;
                if (copy && source.tempDropLoopsVertices != null)
                {
                    GEntity target = (GEntity)clone;
                    target.tempDropLoopsVertices = new Point3D[source.tempDropLoopsVertices.Length];
                    for (int i = 0; i < target.tempDropLoopsVertices.Length; i++)
                    {
                        target.tempDropLoopsVertices[i] = source.tempDropLoopsVertices[i];
                    }
                    if (curve is GTrimCurve trimCurve)
                    {
                        ((GTrimCurve)clone).Index = trimCurve.Index;
                    }
                }
            }
			return array;
		}
	}
}
