/*
 * Triangulates planar loops, point sets and regions into meshes; tests meshes, triangle arrays and
 * 2D boxes for overlap; and provides helpers for curve cleanup and mesh enrichment. The loop-based
 * triangulation overloads share one path. Each loop becomes a node array with its closing point
 * dropped and is fed to a ContourFitter, outer loop first and with a rising loop index.
 * TryTriangulate then runs RunTriangulation and turns the output into points and IndexTriangle
 * arrays, while the region overload goes through MeshRefiner.eup and a smoothing pass instead. The
 * mesh overlap checks first try a vertex-containment test for closed meshes and otherwise compare
 * every triangle pair, stopping at the first hit.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using devDept.Geometry.Entities;

namespace devDept.Geometry
{
    public partial class Utility
    {

        /// <summary>
        /// Steps angle from zero through four increments of PI_2 and, at each step, asks
        /// GRevolvedSurface.lor whether any individual child curve of the path satisfies it.
        /// Returns true only when a hit at the first step is followed by a step with no hit. In
        /// that case angle holds the angle of the missing step: a hit at zero and a miss at one
        /// increment return true with angle equal to PI_2.
        /// </summary>
        internal static bool HasRevolvedCurveHit(Plane plane, Plane touchingPlane, IList<IGCurve> revolutionPath, out double angle)
        {
            // The out value must be set before the null check, so a null path returns false with
            // angle zero.
            angle = 0.0;
            if (revolutionPath == null) return false;
            // At most four steps are tested; if all four find a hit, the loop ends and false is
            // returned with angle at four increments.
            for (var i = 0; i < 4; i++)
            {
                var pathInside = false;
                foreach (var curve in revolutionPath)
                {
                    foreach (var child in curve.GetIndividualCurves())
                    {
                        // The break here and the one after the inner loop stop the search at the
                        // first child curve that satisfies lor for this angle.
                        if (GRevolvedSurface.lor(plane, touchingPlane, child, angle))
                        {
                            pathInside = true;
                            break;
                        }
                    }
                    if (pathInside) break;
                }
                // A miss at the very first step means there was no hit to start from, so it counts
                // as false; a miss at any later step ends the search with true.
                if (pathInside == false)
                {
                    if (i > 0) return true;
                    return false;
                }
                angle += PI_2;
            }
            return false;
        }


        /// <summary>
        /// Returns the rotated clone for open arcs, and null for circles.
        /// </summary>
        internal static GArc RotateNonCircularArc(GArc arc)
        {
            // Circles return null, so callers must handle the null case.
            if (!arc.IsCircle)
            {
                var revertedArc = (GArc)arc.Clone();
                // The clone is rotated about its own plane's Z axis through the plane origin by pi
                // minus the domain midpoint; a domain from 0 to pi/2, for example, gives a
                // rotation of 3pi/4.
                revertedArc.Rotate(Math.PI - revertedArc.Domain.Mid, revertedArc.Plane.AxisZ, revertedArc.Plane.Origin);
                return revertedArc;
            }
            return null;
        }




        /// <summary>
        /// Builds a ContourFitter from 3D loops, free points and constraint segments, triangulates
        /// it, and returns a GMesh or null when triangulation fails. Each loop is expected to
        /// repeat its first point at the end, which is why fewer than four points is rejected: a
        /// closed triangle needs four entries.
        /// </summary>
        public static GMesh Triangulate(IList<Point3D> outerLoop, IList<IList<Point3D>> innerLoops, IList<Point3D> points, IList<Segment3D> segments)
        {

            if (outerLoop == null) throw new ArgumentException("Unable to triangulate a null outer loop", "outerLoop");
            if (outerLoop.Count < 4) throw new ArgumentException("Outer loop is not a closed loop!", "outerLoop");

            var ttData = new ContourFitter();
            Point2D[] vertices;

            // The last entry of the loop is the repeated closing point, so only Count - 1 nodes
            // are built.
            var at = new QueueNode[outerLoop.Count - 1];
            int i;
            for (i = 0; i < outerLoop.Count - 1; i++)
            {
                var point = outerLoop[i];
                at[i] = new SpatialVertex(point.X, point.Y, point.Z);
            }
            var outerLoopIndex = 0;
            // This overload numbers the outer loop 0, while the Point2D and region overloads start
            // at 1; the third argument is false for the outer loop and true for each inner loop.
            ttData.gbf(at, outerLoopIndex, false, IsPolygonConvex(outerLoop));

            if (innerLoops != null)
            {

                foreach (var loop in innerLoops)
                {
                    at = new QueueNode[loop.Count - 1];
                    for (i = 0; i < loop.Count - 1; i++)
                    {
                        var point = loop[i];
                        at[i] = new SpatialVertex(point.X, point.Y, point.Z);
                    }

                    outerLoopIndex++;
                    ttData.gbf(at, outerLoopIndex, true, IsPolygonConvex(loop));
                }
            }

            if (points != null)
            {
                for (var index = 0; index < points.Count; index++)
                {
                    var point = points[index];
                    // Free points are appended to the fle() list with no constraint, so they only
                    // add vertices inside the domain.
                    ttData.fle().Add(new SpatialVertex(point.X, point.Y, point.Z));
                }
            }


            if (segments != null)
            {
                for (var index = 0; index < segments.Count; index++)
                {
                    var start = segments[index].P0;
                    var end = segments[index].P1;
                    // Each segment always adds two new vertices, even when an endpoint equals an
                    // existing one, and its EdgeConstraint refers to the two entries just added by
                    // their recorded positions.
                    var i0 = ttData.fle().Count;
                    ttData.fle().Add(new SpatialVertex(start.X, start.Y, start.Z));
                    var i1 = ttData.fle().Count;
                    ttData.fle().Add(new SpatialVertex(end.X, end.Y, end.Z));
                    ttData.gaz().Add(new EdgeConstraint(ttData.fle()[i0], ttData.fle()[i1]));
                }
            }

            // TryTriangulate returns Point3D entries when the output vertices carry a third
            // coordinate, so checking the first vertex tells which case applies to the whole
            // array. On success the array is non-empty, because an empty output makes First()
            // throw inside TryTriangulate and the call fails.
            if (TryTriangulate(out vertices, out IndexTriangle[] tr, ttData, out var ttOut))
            {

                var triangles = new Point3D[vertices.Length];
                if (vertices[0] is Point3D)
                {
                    for (i = 0; i < vertices.Length; i++)
                    {
                        triangles[i] = (Point3D)vertices[i];
                    }
                }
                else
                {
                    for (var vertexIndex = 0; vertexIndex < vertices.Length; vertexIndex++)
                    {
                        // In the 2D case the mesh vertices get the Point3D constructor with only X
                        // and Y.
                        triangles[vertexIndex] = new Point3D(vertices[vertexIndex].X, vertices[vertexIndex].Y);
                    }
                }
                return new GMesh(triangles, tr);
            }

            // A failed triangulation yields null rather than an exception.
            return null;
        }

        /// <summary>
        /// Triangulates a 2D outer loop with optional holes and returns success through the bool,
        /// with vertices and triangles as out values. Loops must repeat their first point at the
        /// end, and fewer than four points throws.
        /// </summary>
        public static bool Triangulate(IList<Point2D> outerLoop, IList<IList<Point2D>> innerLoops, bool checkDir, out Point2D[] vertices, out IndexTriangle[] triangles)
        {
            if (outerLoop == null) throw new ArgumentException("Unable to triangulate a null outer loop", "outerLoop");
            if (outerLoop.Count < 4) throw new ArgumentException("Outer loop is not a closed loop!", "outerLoop");

            // When checkDir is set, CheckDir is called on the loops before any contour is built.
            if (checkDir)
            {
                CheckDir(outerLoop, innerLoops);
            }

            // The fitter is created with the outer loop size as an initial count.
            var ttData = new ContourFitter(outerLoop.Count, true);

            // Loop indices start at 1 for the outer loop and increase by one per inner loop, so
            // every contour passed to fit has its own index.
            var outerLoopIndex = 1;
            ttData.fit(BuildContour(outerLoop, outerLoopIndex, null), false);

            if (innerLoops != null)
            {
                foreach (var loop in innerLoops)
                {
                    outerLoopIndex++;
                    ttData.fit(BuildContour(loop, outerLoopIndex, null), true);
                }
            }

            // The raw TriangulationOutput is discarded; only points and triangles are returned.
            return TryTriangulate(out vertices, out triangles, ttData, out _);
        }

        /// <summary>
        /// Meshes a planar region with elements of roughly elementSize. Every contour is sampled by
        /// length, projected into the region plane, refined under an area bound, smoothed for
        /// smoothingPasses passes and mapped back to 3D. Returns null if refinement or smoothing
        /// throws.
        /// </summary>
        public static GMesh Triangulate(GRegion region, double elementSize, int smoothingPasses = 10, IList<GLinearPath> hardEdges = null)
        {

            // ContourList[0] is treated as the outer contour; any further contours are sampled the
            // same way and used as holes.
            var spPts = region.ContourList[0].GetPointsByLengthPerSegment(elementSize);

            Point3D[][] holes = null;
            if (region.HasHoles)
            {
                var n = region.ContourList.Count;
                holes = new Point3D[n - 1][];
                for (var i = 1; i < n; i++)
                {
                    holes[i - 1] = region.ContourList[i].GetPointsByLengthPerSegment(elementSize);
                }
            }

            var progData = new ContourFitter(spPts.Length, true);
            var outerLoopIndex = 1;
            // Passing region.Plane makes FillContourVertices project each point into plane
            // coordinates, so the fitter works in the 2D frame of the region.
            progData.fit(BuildContour(spPts, outerLoopIndex, region.Plane), false);
            if (holes != null)
            {
                foreach (var hole in holes)
                {
                    outerLoopIndex++;
                    progData.fit(BuildContour(hole, outerLoopIndex, region.Plane), true);
                }
            }


            // These options are set with fjk(2) and fjg(true) and are passed, together with the
            // MeshSizing, to MeshRefiner.eup.
            var d2 = new TriangulationOptions();
            d2.fjk(2);
            d2.fjg(true);
            var progAlg = d2;
            var props = new MeshSizing();
            if (hardEdges != null)
            {
                foreach (var line in hardEdges)
                {
                    outerLoopIndex++;


                    // Closed hard edges are added as extra contours with the same flag as the
                    // outer loop; open ones become chains of EdgeConstraint entries.
                    if (line.IsClosed)
                    {
                        progData.fit(BuildContour(line.Vertices, outerLoopIndex, region.Plane), false);
                    }
                    else
                    {

                        var vNo = line.Vertices.Length;
                        var point = line.Vertices[0];
                        // An open path's first point reuses an existing vertex whose X and Y
                        // compare equal, so the constraint attaches to boundary or earlier
                        // hard-edge vertices instead of duplicating them.
                        var pInd = FindVertexIndex(progData, point);
                        if (pInd == -1)
                        {
                            pInd = progData.fle().Count;
                            progData.fle().Add(new QueueNode(point.X, point.Y, outerLoopIndex));
                        }

                        for (var i = 1; i < vNo; i++)
                        {
                            point = line.Vertices[i];
                            int pNext;
                            // Interior vertices of an open path are always added as new nodes;
                            // only the two endpoints are looked up, so a path ending on an
                            // existing vertex joins it.
                            if (i < vNo - 1)
                            {
                                pNext = progData.fle().Count;
                                progData.fle().Add(new QueueNode(point.X, point.Y, outerLoopIndex));
                            }
                            else
                            {
                                pNext = FindVertexIndex(progData, point);
                                if (pNext == -1)
                                {
                                    pNext = progData.fle().Count;
                                    progData.fle().Add(new QueueNode(point.X, point.Y, outerLoopIndex));
                                }
                            }

                            // Each pair of consecutive path vertices becomes one constraint tagged
                            // with the path's loop index; pInd then advances so the next
                            // constraint starts where this one ended.
                            progData.gaz().Add(new EdgeConstraint(progData.fle()[pInd], progData.fle()[pNext], outerLoopIndex));
                            pInd = pNext;
                        }
                    }

                }
            }

            // qVal is the area of an equilateral triangle of side elementSize (sqrt(3)/4 times the
            // side squared). For elementSize 2 it is about 1.732, so 3.464 is passed to ity.
            var qVal = SQRT3 * elementSize * elementSize / 4.0;
            props.ity(2*qVal);

            try
            {
                // The refined output is smoothed in place by cxl before any vertex is read, so the
                // returned coordinates are the smoothed ones.
                var ttOut = (RefinedMesh)MeshRefiner.eup(progData, progAlg, props);
                ((IRefiner)new Refiner()).cxl(ttOut, smoothingPasses);

                var index = 0;
                var vertices = new Point3D[ttOut.ght().Count];
                foreach (var vertex in ttOut.ght())
                {
                    // Output vertices are 2D plane coordinates and are mapped back to 3D with
                    // region.Plane.PointAt.
                    vertices[index++] = region.Plane.PointAt(vertex.eda(), vertex.edc());
                }

                index = 0;
                var triangles = new IndexTriangle[ttOut.ghu().Count];
                foreach (var vertex in ttOut.ghu())
                {
                    triangles[index++] = new IndexTriangle(vertex.dwg(0), vertex.dwg(1), vertex.dwg(2));
                }
                var mesh = new GMesh(vertices, triangles);

                return mesh;
            }
            catch (Exception) { return null; }
        }

        /// <summary>
        /// Turns a closed loop into a ContourData holding Count - 1 nodes, the loop index and a
        /// convexity flag. When plane is given, the points are projected into it first.
        /// </summary>
        internal static ContourData BuildContour(IList<Point2D> loop, int loopIndex, Plane plane)
        {
            var nodes = new QueueNode[loop.Count - 1];
            var isConvex = FillContourVertices(loop, loopIndex, plane, nodes);
            return new ContourData(nodes, loopIndex, isConvex);
        }

        /// <summary>
        /// Fills nodes with the first Count - 1 loop points, all tagged with loopIndex, and returns
        /// whether the loop is convex. The convexity test sees every point, including the repeated
        /// closing one, while nodes leave it out.
        /// </summary>
        private static bool FillContourVertices(IList<Point2D> loop, int loopIndex, Plane plane, QueueNode[] nodes)
        {
            var count = loop.Count;
            bool isConvex;

            if (plane != null)
            {
                // When projecting, each loop entry is cast to Point3D, so callers passing a plane
                // must supply Point3D instances.
                var projected = new Point2D[count];
                for (var i = 0; i < count - 1; i++)
                {
                    var point = plane.Project((Point3D)loop[i]);
                    projected[i] = point;
                    nodes[i] = new QueueNode(point.X, point.Y, loopIndex);
                }
                // The closing point is projected only for the convexity check and never becomes a
                // node.
                projected[count - 1] = plane.Project((Point3D)loop[count - 1]);
                isConvex = IsPolygonConvex(projected);
            }
            else
            {
                for (var i = 0; i < count - 1; i++)
                {
                    var point = loop[i];
                    nodes[i] = new QueueNode(point.X, point.Y, loopIndex);
                }
                isConvex = IsPolygonConvex(loop);
            }

            return isConvex;
        }

        /// <summary>
        /// Linear search over the fle() list; returns the index of the first node whose eda() and
        /// edc() values compare equal to the point's X and Y, or -1. The Z coordinate is ignored.
        /// </summary>
        private static int FindVertexIndex(ContourFitter data, Point3D point)
        {
            for (var i = 0; i < data.fle().Count; i++)
            {
                var node = data.fle()[i];
                if (Compare(node.eda(), point.X) == 0 && Compare(node.edc(), point.Y) == 0)
                {
                    return i;
                }
            }

            return -1;
        }

        /// <summary>
        /// Triangulates an unconstrained point set using only X and Y, but builds the mesh from the
        /// original points, so Z values are kept in the result. Returns null if triangulation
        /// throws.
        /// </summary>
        public static GMesh Triangulate(IList<Point3D> points, GMesh.natureType nature = GMesh.natureType.Plain)
        {
            var ttData = new ContourFitter();
            // Capacity is set to the point count so the list does not grow while points are added.
            ttData.fle().Capacity = points.Count;

            foreach (var point in points)
            {
                ttData.fle().Add(new QueueNode(point.X, point.Y));
            }

            // Build triangles
            TriangulationOutput ttOut;
            IndexTriangle[] triangles;
            try
            {
                ttOut = MeshRefiner.eup(ttData);
                triangles = new IndexTriangle[ttOut.ghu().Count];
                var index = 0;
                // All three smooth natures produce SmoothTriangle entries; every other nature gets
                // plain IndexTriangle entries with the same indices.
                switch (nature)
                {
                    case GMesh.natureType.Smooth:
                    case GMesh.natureType.ColorSmooth:
                    case GMesh.natureType.MulticolorSmooth:
                        foreach (var tr in ttOut.ghu())
                        {
                            triangles[index++] = new SmoothTriangle(tr.dwg(0), tr.dwg(1), tr.dwg(2));
                        }
                        break;
                    default:
                        foreach (var tr in ttOut.ghu())
                        {
                            triangles[index++] = new IndexTriangle(tr.dwg(0), tr.dwg(1), tr.dwg(2));
                        }
                        break;
                }

                // Triangle indices refer to positions in the input list, so this relies on the
                // output vertex order matching the input point order.
                return new GMesh(points.ToArray(), triangles);
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Runs the triangulator on prepared contour data and converts the output. On success,
        /// triangles hold three indices each, and vertices hold Point3D entries when the output
        /// vertices are SpatialVertex and Point2D entries otherwise. On any exception, both arrays
        /// are empty and false is returned.
        /// </summary>
        private static bool TryTriangulate(out Point2D[] vertices, out IndexTriangle[] triangles, ContourFitter ttData, out TriangulationOutput ttOut)
        {
            var trAlg = new TriangulationOptions();
            // Only fjk(2) is set here, and RunTriangulation receives a null MeshSizing.
            trAlg.fjk(2);

            var trOut = trAlg;
            ttOut = null;

            try
            {
                ttOut = RunTriangulation(ttData, trOut, null);

                triangles = new IndexTriangle[ttOut.ghu().Count];
                int index;
                index = 0;
                foreach (var cell in ttOut.ghu()) triangles[index++] = new IndexTriangle(cell.dwg(0), cell.dwg(1), cell.dwg(2));

                index = 0;
                vertices = new Point2D[ttOut.ght().Count];
                // Only the first vertex is checked; the typed foreach that follows casts every
                // vertex to SpatialVertex, so mixed vertex types would throw and fail the call.
                if (ttOut.ght().First() is SpatialVertex)
                {
                    foreach (SpatialVertex vertex in ttOut.ght())
                    {
                        // The naq value of each SpatialVertex becomes the Z coordinate, so these
                        // Point3D entries sit in a Point2D array and callers test the element
                        // type.
                        vertices[index++] = new Point3D(vertex.eda(), vertex.edc(), vertex.naq);
                    }
                }
                else
                {
                    foreach (var vertex in ttOut.ght())
                    {
                        vertices[index++] = new Point2D(vertex.eda(), vertex.edc());
                    }
                }
            }
            catch
            {
                // Clearing the out arrays here means callers never see a half-filled result after
                // a failure.
                vertices = new Point2D[0];
                triangles = new IndexTriangle[0];
                return false;
            }

            return true;
        }
        /// <summary>
        /// Creates a fresh SolverCallbacks with new PointStore and AttributeStore objects, passes
        /// its nak and nal members to an EngineBuilder through ctz and cub, and runs hhh on a new
        /// TriangulationEngine. Nothing is shared between calls.
        /// </summary>
        internal static TriangulationOutput RunTriangulation(ContourFitter data, TriangulationOptions alg, MeshSizing param)
        {
            var callbacks = new SolverCallbacks();
            callbacks.naj = new PointStore();
            callbacks.nai = new AttributeStore();
            var builder = new EngineBuilder();
            builder.ctz(callbacks.nak);
            builder.cub(callbacks.nal);
            var engine = new TriangulationEngine(builder);
            var ttOut = engine.hhh(data, alg, param);
            return ttOut;
        }

        /// <summary>
        /// Triangulates GridPoint loops using each point's due value as the 2D position. It then
        /// rewrites every triangle's indices with the nap value of the vertices it uses. The
        /// checkDir argument is not read in this method.
        /// </summary>
        internal static bool TriangulateWeightedLoops(IList<GridPoint> outerLoop, IList<IList<GridPoint>> innerLoops, bool checkDir, out Point2D[] vertices, out IndexTriangle[] triangles)
        {
            var ttData = new ContourFitter(outerLoop.Count, true);

            var points = new List<Point2D>();
            var outerAround = new SpatialVertex[outerLoop.Count - 1];
            var outerLoopCount = 1;
            for (int i = 0; i < outerLoop.Count - 1; i++)
            {
                // The dub value of each GridPoint becomes the third argument of its SpatialVertex.
                var point = outerLoop[i].due;
                points.Add(point);
                outerAround[i] = new SpatialVertex(point.X, point.Y, outerLoop[i].dub);
            }
            // The first point is appended to close the polygon for IsPolygonConvex, in place of
            // the loop's own last entry, which is skipped.
            points.Add(outerLoop[0].due);
            ttData.gbf(outerAround, outerLoopCount, false, IsPolygonConvex(points));

            if (innerLoops != null)
            {
                foreach (var loop in innerLoops)
                {
                    outerAround = new SpatialVertex[loop.Count - 1];
                    points = new List<Point2D>();

                    for (int i = 0; i < loop.Count - 1; i++)
                    {
                        var point = loop[i].due;
                        points.Add(point);
                        outerAround[i] = new SpatialVertex(point.X, point.Y, loop[i].dub);
                    }
                    points.Add(loop[0].due);

                    outerLoopCount++;
                    ttData.gbf(outerAround, outerLoopCount, true, IsPolygonConvex(points));
                }
            }

            // TryTriangulate fills triangles with output-vertex indices, so the array already has
            // one slot per output triangle, which the loop below overwrites in the same order.
            var result = TryTriangulate(out vertices, out triangles, ttData, out var ttOut);
            if (!result) return false;

            // The output vertices are copied to an array so triangle indices can address them
            // directly.
            var allVerticesIn2D = ttOut.ght().ToArray();

            var index = 0;
            foreach (var tr in ttOut.ghu())
            {
                // After this remapping, the returned triangles refer to nap values rather than to
                // positions in the returned vertices array.
                var v1 = ((SpatialVertex)allVerticesIn2D[tr.dwg(0)]).nap;
                var v2 = ((SpatialVertex)allVerticesIn2D[tr.dwg(1)]).nap;
                var v3 = ((SpatialVertex)allVerticesIn2D[tr.dwg(2)]).nap;
                triangles[index++] = new IndexTriangle(v1, v2, v3);
            }

            return result;
        }

        /// <summary>
        /// Drops Z from every point and forwards to the Point2D Triangulate overload. All points
        /// are copied, including each loop's closing point, which the callee expects.
        /// </summary>
        internal static bool TriangulatePoint3DLoops(IList<Point3D> outerLoop, IList<IList<Point3D>> innerLoops, bool checkDir, out Point2D[] vertices, out IndexTriangle[] triangles)
        {
            Point2D[] outerLoop2D = new Point2D[outerLoop.Count];

            for (int i = 0; i < outerLoop.Count; i++)
            {
                outerLoop2D[i] = new Point2D(outerLoop[i].X, outerLoop[i].Y);
            }

            IList<IList<Point2D>> innerLoop2D;
            // A null or empty hole list is passed on as null.
            if (innerLoops != null && innerLoops.Count > 0)
            {
                innerLoop2D = new List<IList<Point2D>>();
                for (int i = 0; i < innerLoops.Count; i++)
                {
                    innerLoop2D.Add(new Point2D[innerLoops[i].Count]);

                    for (int j = 0; j < innerLoops[i].Count; j++)
                    {
                        innerLoop2D[i][j] = new Point2D(innerLoops[i][j].X, innerLoops[i][j].Y);
                    }
                }
            }
            else
                innerLoop2D = null;

            return Triangulate(outerLoop2D, innerLoop2D, checkDir, out vertices, out triangles);
        }


















        /// <summary>
        /// Tests two axis-aligned 2D boxes given by min and max corners and returns true when they
        /// overlap or share a boundary. For (0,0)-(2,2) and (2,0)-(4,2), the half widths are both
        /// 1, the centers are 1 and 3 on X, and 2 &lt;= 1 + 1 returns true.
        /// </summary>
        public static bool DoOverlapOrTouch(Point2D firstMin, Point2D firstMax, Point2D secondMin, Point2D secondMax)
        {

            // a and b are the first box's half width and half height; c and d are the same values
            // for the second box.
            var a = (firstMax.X - firstMin.X) / 2;
            var b = (firstMax.Y - firstMin.Y) / 2;

            double c, d;

            var aX = firstMin.X + a;
            var aY = firstMin.Y + b;

            c = (secondMax.X - secondMin.X) / 2;
            d = (secondMax.Y - secondMin.Y) / 2;

            var bX = secondMin.X + c;
            var bY = secondMin.Y + d;

            var absX = bX - aX;
            var absY = bY - aY;

            var comparisonX = a + c;
            var comparisonY = b + d;

            // On each axis the boxes meet when the center distance is at most the sum of the half
            // extents; the <= is what makes touching count.
            return Math.Abs(absX) <= comparisonX && Math.Abs(absY) <= comparisonY;

        }

        public static bool DoOverlapOrTouch(GMesh first, GMesh second)
        {
            return DoOverlapOrTouch(first, second, out _);
        }

        public static bool DoOverlapOrTouch(GMesh first, GMesh second, out List<Point3D> intersectionPoints)
        {
            return CheckMeshOverlap(first, second, true, out intersectionPoints);
        }

        public static bool DoOverlap(GMesh first, GMesh second)
        {
            return CheckMeshOverlap(first, second, false, out _);
        }

        /// <summary>
        /// Returns true as soon as one mesh is found to contain a vertex of the other or any pair
        /// of triangles intersects, adding at most one point to intersectionPoints.
        /// includeCoincidentTriangles decides whether coplanar coincident triangle pairs count.
        /// </summary>
        internal static bool CheckMeshOverlap(GMesh first, GMesh second, bool includeCoincidentTriangles, out List<Point3D> intersectionPoints)
        {
            first.lev(out var firstMin, out var firstMax, out var firstSize);
            second.lev(out var secondMin, out var secondMax, out var secondSize);

            // Each tolerance is the bounding-box diagonal from lev scaled by RelativeTolerance, so
            // it grows with the size of that mesh.
            var firstTestOffset = firstSize.Diagonal * RelativeTolerance;

            var secondTestOffset = secondSize.Diagonal * RelativeTolerance;

            intersectionPoints = new List<Point3D>();

            // The containment test is used only when ljx returns false for this mesh and the mesh
            // is closed; it finds a second mesh lying wholly inside the first, where no triangles
            // would intersect.
            if (first.ljx(firstTestOffset, out _) == false && first.IsClosed)
                if (AddFirstVertexInside(second, first, ref intersectionPoints))
                {
                    return true;
                }

            if (second.ljx(secondTestOffset, out _) == false && second.IsClosed)
                if (AddFirstVertexInside(first, second, ref intersectionPoints))
                {
                    return true;
                }

            // If neither containment test succeeds, every triangle of the first mesh is compared
            // with every triangle of the second.
            return CheckTriangleArraysOverlap(first.Vertices, second.Vertices, first.Triangles, second.Triangles, includeCoincidentTriangles, ref intersectionPoints);
        }

        /// <summary>
        /// Adds the first vertex of contained that container reports inside and returns true, or
        /// returns false when none is inside.
        /// </summary>
        internal static bool AddFirstVertexInside(GMesh contained, GMesh container, ref List<Point3D> intersectionPoints)
        {
            for (int i = 0; i < contained.Vertices.Length; i++)
            {
                if (container.IsPointInside(contained.Vertices[i]))
                {
                    intersectionPoints.Add(contained.Vertices[i]);
                    return true;
                }
            }

            return false;
        }

        internal static bool TrianglesTouch(Point3D[] verticesF, Point3D[] verticesG, IndexTriangle[] trianglesF, IndexTriangle[] trianglesG)
        {
            var intersectionPoints = new List<Point3D>();
            return CheckTriangleArraysOverlap(verticesF, verticesG, trianglesF, trianglesG, true, ref intersectionPoints);
        }

        public static bool DoOverlapOrTouch(Point3D[] verticesF, Point3D[] verticesG, IndexTriangle[] trianglesF, IndexTriangle[] trianglesG, out List<Point3D> intersectionPoints)
        {
            intersectionPoints = new List<Point3D>();
            return CheckTriangleArraysOverlap(verticesF, verticesG, trianglesF, trianglesG, true, ref intersectionPoints);
        }

        internal static bool TrianglesOverlap(Point3D[] verticesF, Point3D[] verticesG, IndexTriangle[] trianglesF, IndexTriangle[] trianglesG)
        {
            var intersectionPoints = new List<Point3D>();
            return CheckTriangleArraysOverlap(verticesF, verticesG, trianglesF, trianglesG, false, ref intersectionPoints);
        }

        /// <summary>
        /// Compares every triangle of F with every triangle of G (cost grows as the product of the
        /// counts) and returns true on the first intersecting pair that qualifies. Returns false if
        /// no pair qualifies, including when either array is empty.
        /// </summary>
        internal static bool CheckTriangleArraysOverlap(Point3D[] verticesF, Point3D[] verticesG, IndexTriangle[] trianglesF, IndexTriangle[] trianglesG, bool includeCoincidentTriangles, ref List<Point3D> intersectionPoints)
        {
            for (int i = 0; i < trianglesF.Length; i++)
            {
                var s1 = verticesF[trianglesF[i].V1];
                var s2 = verticesF[trianglesF[i].V2];
                var s3 = verticesF[trianglesF[i].V3];

                for (int j = 0; j < trianglesG.Length; j++)
                {
                    var t1 = verticesG[trianglesG[j].V1];
                    var t2 = verticesG[trianglesG[j].V2];
                    var t3 = verticesG[trianglesG[j].V3];

                    var intersection = TriangleTriangleIntersection(s1, s2, s3, t1, t2, t3, out var areCoincident);

                    if (intersection)
                    {
                        // Coincident pairs are skipped when includeCoincidentTriangles is false,
                        // and the search then continues with the next pair.
                        if (areCoincident == false || includeCoincidentTriangles)
                        {
                            var F12 = new Segment3D(s1, s2);
                            var F23 = new Segment3D(s2, s3);
                            var F31 = new Segment3D(s3, s1);

                            var G12 = new Segment3D(t1, t2);
                            var G23 = new Segment3D(t2, t3);
                            var G31 = new Segment3D(t3, t1);

                            // The six edges are tried in turn, F's edges against G's triangle,
                            // then G's edges against F's triangle, and only the first point found
                            // is added. If no edge hits, true is still returned with no point
                            // added.
                            if (F12.IntersectWith(t1, t2, t3, out var intersectionPoint))
                            {
                                intersectionPoints.Add(intersectionPoint);
                            }
                            else if (F23.IntersectWith(t1, t2, t3, out intersectionPoint))
                            {
                                intersectionPoints.Add(intersectionPoint);
                            }
                            else if (F31.IntersectWith(t1, t2, t3, out intersectionPoint))
                            {
                                intersectionPoints.Add(intersectionPoint);
                            }
                            else if (G12.IntersectWith(s1, s2, s3, out intersectionPoint))
                            {
                                intersectionPoints.Add(intersectionPoint);
                            }
                            else if (G23.IntersectWith(s1, s2, s3, out intersectionPoint))
                            {
                                intersectionPoints.Add(intersectionPoint);
                            }
                            else if (G31.IntersectWith(s1, s2, s3, out intersectionPoint))
                            {
                                intersectionPoints.Add(intersectionPoint);
                            }

                            return true;
                        }

                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Finds each curve's parameter at the point with ClosestPointTo and builds an InterPoint
        /// with the point's coordinates, the two parameters, and zero in the other two slots.
        /// </summary>
        internal static InterPoint CreateIntersectionPoint(IGCurve firstCurve, IGCurve secondCurve, Point3D intersectionPoint)
        {
            firstCurve.ClosestPointTo(intersectionPoint, out var firstT);
            secondCurve.ClosestPointTo(intersectionPoint, out var secondT);

            return new InterPoint(intersectionPoint.X, intersectionPoint.Y, intersectionPoint.Z, firstT, 0, secondT, 0);
        }

        /// <summary>
        /// Runs RemoveDuplicateCurves and discards the list of removed curves.
        /// </summary>
        public static IGCurve[] CleanDuplicates(IList<IGCurve> contour)
        {
            IList<IGCurve> removedCurves = new List<IGCurve>();
            return RemoveDuplicateCurves(contour, removedCurves);
        }

        /// <summary>
        /// Returns, in order, every curve that has no equal or opposite match later in the contour;
        /// both curves of each match are added to removedCurves. With A, B, A', where A' matches A,
        /// the result is B and A', because A' has no later match.
        /// </summary>
        internal static IGCurve[] RemoveDuplicateCurves(IList<IGCurve> contour, IList<IGCurve> removedCurves)
        {
            var toBeRemoved = new List<IGCurve>();

            for (int i = 0; i < contour.Count; i++)
            {
                var firstCurve = contour[i];

                var markedAsRemoved = false;

                for (int j = i + 1; j < contour.Count; j++)
                {
                    var secondCurve = contour[j];

                    var bothGCurve = firstCurve is GCurve && secondCurve is GCurve;

                    // The bothGCurve flag is passed on only when both curves are GCurve instances.
                    if (AreCurvesEqualsOrOpposite(firstCurve, secondCurve, false, bothGCurve))
                    {
                        markedAsRemoved = true;

                        removedCurves.Add(firstCurve);
                        removedCurves.Add(secondCurve);

                        break;
                    }
                }

                // Despite its name, toBeRemoved collects the curves that are kept.
                if (!markedAsRemoved)
                {
                    toBeRemoved.Add(firstCurve);
                }
            }

            return toBeRemoved.ToArray();
        }

        /// <summary>
        /// Starts from all curves and drops both curves of every pair that
        /// AreCurvesEqualsOrOpposite matches with its third argument set to true. Each index stops
        /// at its first later match. A curve matched again from a later index is added to
        /// removedCurves again, while the second Remove on it does nothing.
        /// </summary>
        internal static IGCurve[] RemoveOppositeCurves(IList<IGCurve> contour, IList<IGCurve> removedCurves)
        {
            var toBeRemoved = new List<IGCurve>(contour);

            for (int i = 0; i < contour.Count; i++)
            {
                var firstCurve = contour[i];

                for (int j = i + 1; j < contour.Count; j++)
                {
                    var secondCurve = contour[j];

                    if (AreCurvesEqualsOrOpposite(firstCurve, secondCurve, true, false))
                    {
                        // List.Remove drops only the first equal entry.
                        toBeRemoved.Remove(firstCurve);
                        toBeRemoved.Remove(secondCurve);

                        removedCurves.Add(firstCurve);
                        removedCurves.Add(secondCurve);

                        break;
                    }
                }
            }

            return toBeRemoved.ToArray();
        }

        /// <summary>
        /// Returns the points that define a curve's shape: one point for GPoint, the vertices for
        /// GLinearPath, start and end for other curves, and, for GCompositeCurve, each sub-curve's
        /// start or vertices followed by the overall end point.
        /// </summary>
        public static Point3D[] GetSignificantPointsOnICurve(IGCurve contour)
        {
            if (contour is GPoint)
            {
                return new[] { new Point3D(contour.EndPoint.X, contour.EndPoint.Y, contour.EndPoint.Z) };
            }
            else if (contour is GLinearPath)
            {
                return ((GLinearPath)contour).Vertices;
            }
            else if (contour is GCompositeCurve)
            {
                // For a line from A to B followed by a polyline B, C, D, the loop collects A, B, C
                // and the final end point adds D, giving A, B, C, D with no repeated joints.
                var pts = new List<Point3D>();

                foreach (var subCurve in ((GCompositeCurve)contour).CurveList)
                {
                    if (subCurve is GLinearPath)
                    {
                        var vertices = ((GLinearPath)subCurve).Vertices;

                        pts.AddRange(vertices);

                        // The last vertex of each polyline is dropped because the next sub-curve's
                        // start, or the composite end point, supplies it.
                        pts.RemoveAt(pts.Count - 1);
                    }
                    else
                    {
                        pts.Add(subCurve.StartPoint);
                    }
                }

                pts.Add(contour.EndPoint);

                return pts.ToArray();
            }
            else
            {
                return new[] { contour.StartPoint, contour.EndPoint };
            }
        }

        /// <summary>
        /// Returns the absolute angle between the direction from Pstart to Pend and the direction
        /// from Pstart to a point beyond Pend along CAvec. The offset along CAvec is three times
        /// proftop, a distance taken from the point cloud.
        /// </summary>
        internal static double ComputeTangentAngle(Point3D[] points, Point3D Pstart, Point3D Pcenter, Point3D Pend, Vector3D CAvec)
        {
            int ii;

            // Search along all points
            double maxDist = 0;
            double minDist = Double.MaxValue;
            var mIdx = 0;
            // mIdx ends as the index of the last point that set either a new smallest distance to
            // Pstart or a new largest distance to Pcenter, since both updates write it.
            for (ii = 0; ii < points.Length; ii++)
            {
                var distMax = Math.Abs(Pcenter.DistanceTo(points[ii]));
                var distMin = Math.Abs(Pstart.DistanceTo(points[ii]));
                if (distMin < minDist)
                {
                    minDist = distMin;
                    mIdx = ii;
                }
                if (distMax > maxDist)
                {
                    maxDist = distMax;
                    mIdx = ii;
                }
            }

            // Choose the minimum distance of cloud points between vertex points and mid point in arc
            var proftop = Math.Max(Math.Abs(Pcenter.DistanceTo(points[mIdx])), Math.Abs(Pcenter.DistanceTo(points[0])));

            // Pcenter2 lies past Pend along CAvec by three times proftop, so a larger cloud spread
            // gives a larger angle.
            var Pcenter2 = Pend + CAvec * proftop * 3;
            var vec1 = new Vector3D(Pstart, Pcenter2);
            var vec2 = new Vector3D(Pstart, Pend);
            vec1.Normalize();
            vec2.Normalize();
            var neworientation = Math.Abs(Vector3D.AngleBetween(vec1, vec2));

            return neworientation;
        }


        /// <summary>
        /// Builds a new GMesh of the given nature from plain vertices and triangles. It picks
        /// vertex and triangle types per nature, then fills normals and texture coordinates. For
        /// the smooth and RichSmooth natures, meshVertices must be PointNormalUv instances, because
        /// their normals and UVs are read from them.
        /// </summary>
        public static GMesh EnrichMesh(Point3D[] meshVertices, IndexTriangle[] meshTriangles, GMesh.natureType meshNature, float textureOffsetU, float textureScaleU, float textureOffsetV, float textureScaleV, int argbColor, bool skipEdges)
        {
            var enrichedMesh = new GMesh(meshNature);

            var verticesLength = meshVertices.Length;
            enrichedMesh.Vertices = new Point3D[verticesLength];

            for (int i = 0; i < verticesLength; i++)
            {
                var v = meshVertices[i];
                // Only the two multicolor natures get PointRGB vertices carrying argbColor; all
                // others get plain Point3D copies.
                if (meshNature == GMesh.natureType.MulticolorPlain || meshNature == GMesh.natureType.MulticolorSmooth)
                {
                    enrichedMesh.Vertices[i] = new PointRGB(v.X, v.Y, v.Z, argbColor);
                }
                else
                    enrichedMesh.Vertices[i] = new Point3D(v.X, v.Y, v.Z);
            }

            var trianglesLength = meshTriangles.Length;
            enrichedMesh.Triangles = new IndexTriangle[trianglesLength];

            for (int i = 0; i < trianglesLength; i++)
            {
                var t = meshTriangles[i];

                // The rich and smooth triangle types reuse the vertex indices for their extra
                // index sets, so normal and texture entries line up one-to-one with vertices.
                switch (meshNature)
                {
                    case GMesh.natureType.Plain:
                    case GMesh.natureType.MulticolorPlain:
                        enrichedMesh.Triangles[i] = new IndexTriangle(t.V1, t.V2, t.V3);
                        break;
                    case GMesh.natureType.ColorPlain:
                        enrichedMesh.Triangles[i] = new ColorTriangle(t.V1, t.V2, t.V3, argbColor);
                        break;
                    case GMesh.natureType.RichPlain:
                        enrichedMesh.Triangles[i] = new RichTriangle(t.V1, t.V2, t.V3, t.V1, t.V2, t.V3);
                        break;
                    case GMesh.natureType.Smooth:
                    case GMesh.natureType.MulticolorSmooth:
                        enrichedMesh.Triangles[i] = new SmoothTriangle(t.V1, t.V2, t.V3, t.V1, t.V2, t.V3);
                        break;
                    case GMesh.natureType.ColorSmooth:
                        enrichedMesh.Triangles[i] = new ColorSmoothTriangle(t.V1, t.V2, t.V3, t.V1, t.V2, t.V3, argbColor);
                        break;
                    case GMesh.natureType.RichSmooth:
                        enrichedMesh.Triangles[i] = new RichSmoothTriangle(t.V1, t.V2, t.V3, t.V1, t.V2, t.V3, t.V1, t.V2, t.V3);
                        break;
                }
            }

            // Plain and RichPlain get normals from UpdateNormals, while the smooth natures copy
            // per-vertex normals from the input. ColorPlain and MulticolorPlain get no normal step
            // here.
            switch (meshNature)
            {
                case GMesh.natureType.Plain:
                    {
                        enrichedMesh.UpdateNormals();
                    }
                    break;
                case GMesh.natureType.Smooth:
                case GMesh.natureType.ColorSmooth:
                case GMesh.natureType.MulticolorSmooth:
                    {
                        ApplyNormals(enrichedMesh, meshVertices);
                    }
                    break;
                case GMesh.natureType.RichSmooth:
                    {
                        ApplyNormals(enrichedMesh, meshVertices);
                        ApplyTextureCoords(enrichedMesh, meshVertices, textureOffsetU, textureScaleU, textureOffsetV, textureScaleV);
                    }
                    break;
                case GMesh.natureType.RichPlain:
                    {
                        enrichedMesh.UpdateNormals();
                        ApplyTextureCoords(enrichedMesh, meshVertices, textureOffsetU, textureScaleU, textureOffsetV, textureScaleV);
                    }
                    break;
            }

            // Edge style is always set to Free; skipEdges only controls whether ComputeEdges runs.
            enrichedMesh.EdgeStyle = GMesh.edgeStyleType.Free;
            if (!skipEdges)
                enrichedMesh.ComputeEdges();

            return enrichedMesh;
        }

        /// <summary>
        /// Sizes Normals to the vertex count and copies each input vertex's Normal, so every input
        /// vertex must be a PointNormalUv or the cast throws.
        /// </summary>
        private static void ApplyNormals(GMesh mesh, Point3D[] vertices)
        {
            var verticesLength = vertices.Length;
            mesh.Normals = new Vector3D[verticesLength];

            for (int i = 0; i < verticesLength; i++)
                mesh.Normals[i] = ((PointNormalUv)vertices[i]).Normal;
        }

        /// <summary>
        /// Fills one texture coordinate per vertex from the PointNormalUv U and V values, scaled
        /// and then offset.
        /// </summary>
        private static void ApplyTextureCoords(GMesh mesh, Point3D[] vertices, float textureOffsetU, float textureScaleU, float textureOffsetV, float textureScaleV)
        {
            var verticesLength = vertices.Length;
            mesh.TextureCoords = new PointF[verticesLength];

            for (int i = 0; i < verticesLength; i++)
            {
                var v = (PointNormalUv)vertices[i];
                // For example, U = 0.5 with scale 2 and offset 0.1 gives 0.1 + 0.5 * 2 = 1.1; V is
                // mapped the same way with its own offset and scale.
                mesh.TextureCoords[i] = new PointF(textureOffsetU + (float)v.U * textureScaleU, textureOffsetV + (float)v.V * textureScaleV);
            }
        }
    }
}
