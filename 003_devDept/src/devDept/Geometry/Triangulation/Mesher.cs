/*
 * Meshes a planar region bounded by an outer curve, optional hole curves and optional internal
 * curves, then adds vertices until edges approach the requested element size, and finally moves
 * the added vertices by smoothing. The constructors sample every curve at elementSize spacing and
 * pass the points to the base class through ProcessContours. Both Triangulate overloads run the
 * base triangulation, then RefineMesh, then DoSmoothing, in that order, and give null output if no
 * triangles result or a step reports cancellation. RefineMesh sets boundaryVertexCount, and
 * DoSmoothing moves only vertices at or above that index. Each vertex's dug list records points
 * already inserted along its edges, so later passes don't crowd them.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using devDept.Geometry.Entities;
using System.Linq;

using devDept.Geometry;
namespace devDept.Geometry.Triangulation
{
    /// <summary>
    /// This class performs Delaunay mesh generation with element size refinement and smoothing.
    /// </summary>
    [Obsolete("Mesher class is deprecated, please use UtilityEx.Triangulate() method instead.")]
    public class Mesher : Delaunay
    {
        /// <summary>
        /// Target spacing, used three ways: to sample the input curves, to split long edges in
        /// GetMidPoints, and as the minimum distance a new point must keep from earlier inserted
        /// points.
        /// </summary>
        protected double elementSize;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool computeMeshQuality = false;
        /// <summary>
        /// Number of GridPoints that exist when refinement starts, so it includes every curve
        /// sample. Vertices below this index are never moved by smoothing.
        /// </summary>
        protected int boundaryVertexCount;

        /// <summary>
        /// Creates Mesher object.
        /// </summary>
        /// <param name="outer">Closed outer boundary curve.</param>
        /// <param name="inners">Closed boundary curves for inner regions.</param>
        /// <param name="elementSize">Size of the triangular elements.</param>
        public Mesher(IGCurve outer, IList<IGCurve> inners, double elementSize) : this(outer, inners, elementSize, mesherSmoothingType.AreaCentroidWeighted, 1) { }

        /// <summary>
        /// Creates Mesher object.
        /// </summary>
        /// <param name="region">GRegion created from one outer and multiple inner curves.</param>
        /// <param name="elementSize">Size of the triangular elements.</param>
        public Mesher(GRegion region, double elementSize) : this(region, elementSize, mesherSmoothingType.AreaCentroidWeighted, 1) { }

        /// <summary>
        /// Creates Mesher object.
        /// </summary>
        /// <param name="outer">Closed outer boundary curve.</param>
        /// <param name="inners">Closed boundary curves for inner regions.</param>
        /// <param name="internals">Closed boundary curves for internal regions.</param>
        /// <param name="elementSize">Size of the triangular elements.</param>
        public Mesher(IGCurve outer, IList<IGCurve> inners, IList<IGCurve> internals, double elementSize) : this(outer, inners, internals, elementSize, mesherSmoothingType.AreaCentroidWeighted, 1) { }

        /// <summary>
        /// Creates Mesher object.
        /// </summary>
        /// <param name="outer">Closed outer boundary curve.</param>
        /// <param name="inners">Closed boundary curves for inner regions.</param>
        /// <param name="elementSize">Size of the triangular elements.</param>
        /// <param name="smoothingMode">Mesh smoothing algorithm selection.</param>
        /// <param name="smoothingPasses">Number of smoothing passes.</param>
        public Mesher(IGCurve outer, IList<IGCurve> inners, double elementSize, mesherSmoothingType smoothingMode, int smoothingPasses) : this(outer, inners, null, elementSize, smoothingMode, smoothingPasses) { }

        /// <summary>
        /// Creates Mesher object.
        /// </summary>
        /// <param name="region">GRegion created from one outer and multiple inner curves.</param>
        /// <param name="elementSize">Size of the triangular elements.</param>
        /// <param name="smoothingMode">Mesh smoothing algorithm selection.</param>
        /// <param name="smoothingPasses">Number of smoothing passes.</param>
        public Mesher(GRegion region, double elementSize, mesherSmoothingType smoothingMode, int smoothingPasses) : this(elementSize, smoothingMode, smoothingPasses)
        {
            // The first contour is the outer boundary and all the others become holes. A region
            // with exactly one contour yields an empty inners array.
            IGCurve outer = region.ContourList[0];
            int count = region.ContourList.Count;
            IGCurve[] inners = new IGCurve[count - 1];
            for (int i = 1; i < count; i++)
            {
                inners[i - 1] = region.ContourList[i];
            }
            // Regions carry no internal curves, so null is passed for them.
            ProcessBoundaryCurves(outer, inners, null);
        }

        /// <summary>
        /// Creates Mesher object.
        /// </summary>
        /// <param name="outer">Closed outer boundary curve.</param>
        /// <param name="inners">Closed boundary curves for inner regions.</param>
        /// <param name="internals">Closed boundary curves for internal regions.</param>
        /// <param name="elementSize">Size of the triangular elements.</param>
        /// <param name="smoothingMode">Mesh smoothing algorithm selection.</param>
        /// <param name="smoothingPasses">Number of smoothing passes.</param>
        public Mesher(IGCurve outer, IList<IGCurve> inners, IList<IGCurve> internals, double elementSize, mesherSmoothingType smoothingMode, int smoothingPasses) : this(elementSize, smoothingMode, smoothingPasses)
        {
            // The chained internal constructor has already stored elementSize before this body
            // runs, which matters because curve sampling here reads it.
            ProcessBoundaryCurves(outer, inners, internals);
        }

        /// <summary>
        /// Progress message reported during smoothing; it can be replaced through SmoothingText.
        /// </summary>
        protected string smoothing = StringLookup.cvd(894738526);
        protected mesherSmoothingType smoothingMode = mesherSmoothingType.AreaCentroidWeighted;
        protected int smoothingPasses = 1;

        internal Mesher(double elementSize, mesherSmoothingType smoothingMode, int smoothingPasses)
        {
            this.elementSize = elementSize;
            this.smoothingMode = smoothingMode;
            this.smoothingPasses = smoothingPasses;
            // RefineMesh appends the pass number (1, 2, ...) to this text for each refinement
            // triangulation.
            this.TriangulatingText = StringLookup.cvd(894738593);
        }

        public string SmoothingText { get => smoothing; set => smoothing = value; }
        public bool ComputeMeshQuality { get => computeMeshQuality; set => computeMeshQuality = value; }

        private void ProcessBoundaryCurves(IGCurve outer, IList<IGCurve> inners, IList<IGCurve> internals)
        {
            int i, j;
            // The outer curve is sampled at elementSize spacing per segment, so boundary vertex
            // density follows the requested size from the start.
            Point3D[] boundaryPts = outer.GetPointsByLengthPerSegment(elementSize);

            Point3D[][] internalBoundaryPts = null;
            // Inner curves are optional; with null inners, null is passed on for the hole point
            // sets.
            if (inners != null)
            {
                internalBoundaryPts = new Point3D[inners.Count][];
                for (j = 0; j < inners.Count; j++)
                {
                    internalBoundaryPts[j] = inners[j].GetPointsByLengthPerSegment(elementSize);
                }
            }

            Point3D[][] internalPts = null;
            if (internals != null)
            {
                internalPts = new Point3D[internals.Count][];
                for (i = 0; i < internals.Count; i++)
                {
                    internalPts[i] = internals[i].GetPointsByLengthPerSegment(elementSize);
                    // For closed internal curves the last sampled point is dropped before the
                    // points are passed on; open internal curves keep all their samples.
                    if (internals[i].IsClosed)
                    {
                        Array.Resize<Point3D>(ref internalPts[i], internalPts[i].Length - 1);
                    }
                }
            }

            // The sampled outer, hole and internal point sets go to the base class, which builds
            // GridPoints from them before any triangulation runs.
            ProcessContours(null, boundaryPts, internalBoundaryPts, internalPts, true);
        }

        /// <summary>
        /// Background-worker pipeline. It returns null if the base triangulation fails, produces no
        /// triangles, or if refinement or smoothing returns false after a cancellation. Otherwise
        /// the refined, smoothed grid is turned into a mesh.
        /// </summary>
        protected override GMesh Triangulate(BackgroundWorker worker, DoWorkEventArgs doWorkEventArgs)
        {
            if (TriangulateInternal(worker, doWorkEventArgs))
            {
                if (this.triangles.First == null)
                {
                    return null;
                }

                if (!RefineMesh(worker, doWorkEventArgs))
                {
                    return null;
                }

                if (!DoSmoothing(worker, doWorkEventArgs))
                {
                    return null;
                }

                return MakeMesh();
            }

            return null;
        }

        /// <summary>
        /// Performs triangulation algorithm and returns the result in output parameters instead of a GMesh entity.
        /// </summary>
        /// <param name="ecVertices">The mesh vertices.</param>
        /// <param name="ecTriangles">The mesh triangles.</param>
        public override void Triangulate(out Point3D[] ecVertices, out IndexTriangle[] ecTriangles)
        {
            // Same pipeline without a worker. The base outputs are discarded, and the result is
            // rebuilt from GridPoints and the triangle list after refinement and smoothing. Every
            // exit without a result sets both outputs to null.
            int i;

            LinkedListNode<DelaunayTriangle> node;
            IndexTriangle trian;
            int index;
            Point3D[] verts;
            IndexTriangle[] tris;

            base.Triangulate(out verts, out tris);

            if (triangles.First == null)
            {
                ecVertices = null;
                ecTriangles = null;
                return;
            }

            if (!RefineMesh(null, null))
            {
                ecVertices = null;
                ecTriangles = null;
                return;
            }

            if (!DoSmoothing(null, null))
            {
                ecVertices = null;
                ecTriangles = null;
                return;
            }

            // Vertex indices in the output match GridPoints indices, which is what the triangles'
            // V1..V3 refer to.
            ecVertices = new Point3D[GridPoints.Count];
            for (i = 0; i < GridPoints.Count; i++)
            {
                ecVertices[i] = (Point3D)GridPoints[i].due;
            }

            ecTriangles = new IndexTriangle[triangles.Count];
            index = 0;
            node = triangles.First;
            // A do-while loop is safe here because an empty triangle list has already returned
            // above.
            do
            {
                trian = node.Value;
                ecTriangles[index++] = new IndexTriangle(trian.V1, trian.V2, trian.V3);
                node = node.Next;
            }
            while (node != null);
        }

        /// <summary>
        /// Repeats smoothingPasses times, moving each refined vertex to a weighted average of its
        /// neighbourhood. Returns false only when the worker requests cancellation. With zero or
        /// negative passes, nothing moves and it returns true.
        /// </summary>
        protected virtual bool DoSmoothing(BackgroundWorker worker, DoWorkEventArgs doWorkEventArgs)
        {
            if (smoothingPasses > 0)
            {
                double Sm_TotArea;
                int j;
                double avx, avy, a;
                Point2D cent;

                // Incident-triangle lists are built once, indexed by vertex. Smoothing moves
                // vertices but never changes connectivity, so the same lists serve every pass.
                var vertexTriangles = new LinkedList<DelaunayTriangle>[GridPoints.Count];
                for (int i = 0; i < vertexTriangles.Length; i++)
                {
                    vertexTriangles[i] = new LinkedList<DelaunayTriangle>();
                }

                foreach (DelaunayTriangle triangle in triangles)
                {
                    vertexTriangles[triangle.V1].AddLast(triangle);
                    vertexTriangles[triangle.V2].AddLast(triangle);
                    vertexTriangles[triangle.V3].AddLast(triangle);
                }

                int pass, progress;
                int index1, index2, index3;
                MeshVertex currPt, temppt, cPt;
                int lastProgress = 0;

                for (pass = 0, cent = new Point2D(); pass < smoothingPasses; pass++)
                {
                    // Positions are updated in place, so later vertices in the same pass already
                    // see the new positions of earlier ones.
                    for (j = boundaryVertexCount; j < GridPoints.Count; j++)
                    {
                        avx = 0;
                        avy = 0;
                        Sm_TotArea = 0;

                        foreach (DelaunayTriangle triangle in vertexTriangles[j])
                        {
                            index1 = triangle.V1;
                            index2 = triangle.V2;
                            index3 = triangle.V3;

                            currPt = GridPoints[index1];
                            temppt = GridPoints[index2];
                            cPt = GridPoints[index3];

                            switch (smoothingMode)
                            {
                                // Each incident triangle adds its two vertices other than j with
                                // weight 1. A neighbour shared by two of j's triangles is counted
                                // twice; for a vertex with six triangles, that gives 12 terms,
                                // each neighbour twice.
                                case mesherSmoothingType.Laplacian:
                                    {
                                        if (index1 != j)
                                        {
                                            avx += currPt.due.X;
                                            avy += currPt.due.Y;
                                            Sm_TotArea += 1;
                                        }
                                        if (index2 != j)
                                        {
                                            avx += temppt.due.X;
                                            avy += temppt.due.Y;
                                            Sm_TotArea += 1;
                                        }
                                        if (index3 != j)
                                        {
                                            avx += cPt.due.X;
                                            avy += cPt.due.Y;
                                            Sm_TotArea += 1;
                                        }
                                    }
                                    break;

                                // Each incident triangle adds its centroid weighted by its area
                                // once for each of its two vertices other than j. The factor of
                                // two cancels, giving an area-weighted centroid average: areas 1
                                // and 3 with centroid x 0 and 4 give (2·0+2·12)/(2+6)=3.
                                case mesherSmoothingType.AreaCentroidWeighted:
                                    {
                                        cent.X = (currPt.due.X + temppt.due.X + cPt.due.X) / 3.0f;
                                        cent.Y = (currPt.due.Y + temppt.due.Y + cPt.due.Y) / 3.0f;

                                        a = GTriangle.Area2D(currPt.due.X, currPt.due.Y, temppt.due.X, temppt.due.Y, cPt.due.X, cPt.due.Y);

                                        if (index1 != j)
                                        {
                                            avx += (a * cent.X);
                                            avy += (a * cent.Y);
                                            Sm_TotArea += a;
                                        }
                                        if (index2 != j)
                                        {
                                            avx += (a * cent.X);
                                            avy += (a * cent.Y);
                                            Sm_TotArea += a;
                                        }
                                        if (index3 != j)
                                        {
                                            avx += (a * cent.X);
                                            avy += (a * cent.Y);
                                            Sm_TotArea += a;
                                        }
                                    }
                                    break;
                            }
                        }

                        // The new position is the weighted sum divided by the total weight; only X
                        // and Y are changed.
                        GridPoints[j].due.X = avx / Sm_TotArea;
                        GridPoints[j].due.Y = avy / Sm_TotArea;

                        // Percentage of movable vertices processed in this pass: with
                        // boundaryVertexCount 100 and 300 points, j=150 gives 25.
                        progress = (int)((100f * (j - boundaryVertexCount)) / (GridPoints.Count - boundaryVertexCount));
                        if (worker != null && (progress > lastProgress))
                        {
                            lastProgress = progress;
                            worker.ReportProgress(progress, smoothing);
                        }
                        if (worker != null && worker.CancellationPending)
                        {
                            doWorkEventArgs.Cancel = true;
                            return false;
                        }
                    }
                }

                // The final report sets the smoothing message to 100 percent once all passes
                // finish.
                UpdateProgressTo100(smoothing, worker);
            }

            return true;
        }

        /// <summary>
        /// Inserts points along edges that are longer than elementSize allows, then triangulates
        /// only the newly added index range. It repeats until a pass adds nothing. Returns false if
        /// ProcessTriangulation fails or is cancelled.
        /// </summary>
        private bool RefineMesh(BackgroundWorker worker, DoWorkEventArgs doWorkEventArgs)
        {
            int pass = 0;
            List<IndexLine> edges;
            int firstNew = GridPoints.Count;
            // Recorded before any insertion, so every vertex added from here on is eligible for
            // smoothing.
            boundaryVertexCount = GridPoints.Count;
            string text;
            int addedCount;

            do
            {
                addedCount = 0;
                edges = new List<IndexLine>();
                // Edges are recollected each pass because the previous pass's triangulation
                // created new ones.
                GetUniqueTriangleEdges(edges);

                if (edges.Count > 0)
                {
                    foreach (IndexLine edge in edges)
                    {
                        AddPointsAlongEdge(edge, ref addedCount);
                    }
                }

                text = TriangulatingText + (pass + 1).ToString();
                // Only the vertices from firstNew up to the current count are triangulated. When a
                // pass added no points, this range is empty.
                if (!ProcessTriangulation(firstNew, GridPoints.Count, text, false, worker, doWorkEventArgs))
                {
                    return false;
                }
                UpdateProgressTo100(text, worker);

                pass++;
                // The next pass's new points start after everything added so far.
                firstNew = GridPoints.Count;
            }
            while (addedCount > 0);

            return true;
        }

        /// <summary>
        /// Splits an edge into equal segments near elementSize and returns the interior division
        /// points, excluding the endpoints. Segments is the floor of length/elementSize, plus one
        /// if that leaves segments over 1.5×elementSize. For example, 2.6/1 gives 2 segments and
        /// one point, while 3.2/2 gives 1, then 1.6&gt;1.5 raises it to 2 segments.
        /// </summary>
        private MeshVertex[] GetMidPoints(IndexLine edge)
        {
            int segments, i;
            Point3D p0 = (Point3D)GridPoints[edge.V1].due;
            Point3D p1 = (Point3D)GridPoints[edge.V2].due;
            double length = Point2D.Distance(p0, p1);

            segments = (int)(length / elementSize);
            // For an edge shorter than elementSize, segments is 0, the double division yields
            // infinity, segments becomes 1, and no points are returned.
            if (((length / segments) > (elementSize * 1.5F)))
            {
                segments += 1;
            }

            MeshVertex[] mp1 = new MeshVertex[segments - 1];
            for (i = 1; i < segments; i++)
            {
                // New vertices lie on the straight line between the endpoints in X and Y, and use
                // the base class's brMin, brRange and gridSize.
                MeshVertex pt = new MeshVertex(new Point3D(p0.X + (i * (p1.X - p0.X) / segments), p0.Y + (i * (p1.Y - p0.Y) / segments)), brMin, brRange, gridSize);
                mp1[i - 1] = pt;
            }

            return mp1;
        }

        /// <summary>
        /// Fills edges with each distinct triangle edge whose row from GetEdgesWithoutDuplicates
        /// has a fourth column other than -1.
        /// </summary>
        private void GetUniqueTriangleEdges(List<IndexLine> edges)
        {
            int edgeIndex, j;
            int[,] triangleIndices;
            LinkedListNode<DelaunayTriangle> node;
            DelaunayTriangle current;
            int[,] uniqueEdges;

            // Mark all triangles as visited
            foreach (DelaunayTriangle triangle in triangles)
            {
                // All triangles are marked first, so the copy loop below copies every triangle and
                // fills triangleIndices completely.
                triangle.visited = true;
            }

            triangleIndices = new int[triangles.Count, 3];

            node = triangles.First;
            j = 0;
            do
            {
                current = node.Value;
                if (current.visited)
                {
                    triangleIndices[j, 0] = current.V1;
                    triangleIndices[j, 1] = current.V2;
                    triangleIndices[j, 2] = current.V3;
                    j++;
                }
                node = node.Next;
            }
            while (node != null);

            foreach (DelaunayTriangle triangle in triangles)
            {
                // The flags are cleared afterwards so other code relying on visited starts from
                // false.
                triangle.visited = false;
            }

            {
                int edgeCount, p0, p1;
                LinkedList<SharedEdge>[] sharedEdges;
                uniqueEdges = Utility.GetEdgesWithoutDuplicates(triangleIndices, GridPoints.Count, out sharedEdges);

                // Columns 0 and 1 of each row hold the edge's two vertex indices.
                for (edgeCount = uniqueEdges.GetLength(0), edgeIndex = 0; edgeIndex < edgeCount; edgeIndex++)
                {
                    if (uniqueEdges[edgeIndex, 3] != -1)
                    {
                        p0 = uniqueEdges[edgeIndex, 0];
                        p1 = uniqueEdges[edgeIndex, 1];
                        edges.Add(new IndexLine(p0, p1));
                    }
                }
            }
        }

        /// <summary>
        /// Adds each division point of the edge to GridPoints only if it lies more than
        /// elementSize, in X and Y, from every point already recorded on either endpoint's dug
        /// list. With no recorded points, the minimum stays at MaxValue and the point is accepted.
        /// </summary>
        protected virtual void AddPointsAlongEdge(IndexLine current, ref int addedCount)
        {
            MeshVertex[] midPoints = GetMidPoints(current);

            var addedPoints = new List<Point3D>();

            foreach (MeshVertex point in midPoints)
            {
                double minDistanceSquared = double.MaxValue;
                // Candidates from this same edge are not compared with each other, because they
                // are recorded only after this loop ends.
                LinkedList<Point3D> edgeP0 = GridPoints[current.V1].dug;
                LinkedList<Point3D> edgeP1 = GridPoints[current.V2].dug;

                if (edgeP0 != null)
                {
                    foreach (var pt in edgeP0)
                    {
                        GetDistanceSquared(pt, (Point3D)point.due, ref minDistanceSquared);
                    }
                }

                if (edgeP1 != null)
                {
                    foreach (var pt in edgeP1)
                    {
                        GetDistanceSquared(pt, (Point3D)point.due, ref minDistanceSquared);
                    }
                }

                if (System.Math.Sqrt(minDistanceSquared) > elementSize)
                {
                    GridPoints.Add(point);
                    // A matching empty adjacency list keeps adjacency the same length as
                    // GridPoints.
                    adjacency.Add(new LinkedList<LinkedListNode<DelaunayTriangle>>());

                    addedPoints.Add((Point3D)point.due);
                    // A nonzero addedCount makes RefineMesh run another pass.
                    addedCount++;
                }
            }

            // Accepted points are recorded on both endpoints, so a later pass on any edge touching
            // either endpoint will keep its distance from them.
            foreach (var pt in addedPoints)
            {
                if (GridPoints[current.V1].dug == null)
                {
                    GridPoints[current.V1].dug = new LinkedList<Point3D>();
                }
                GridPoints[current.V1].dug.AddLast(pt);
                if (GridPoints[current.V2].dug == null)
                {
                    GridPoints[current.V2].dug = new LinkedList<Point3D>();
                }
                GridPoints[current.V2].dug.AddLast(pt);
            }
        }

        /// <summary>
        /// Squared distance in X and Y only, ignoring Z. It lowers minimum when this pair is
        /// closer, so repeated calls leave the smallest distance found.
        /// </summary>
        private void GetDistanceSquared(Point3D first, Point3D second, ref double minimum)
        {
            double dx = first.X - second.X;
            double dy = first.Y - second.Y;
            double distanceSquared = ((dx) * (dx)) + ((dy) * (dy));

            if (distanceSquared < minimum)
            {
                minimum = (double)distanceSquared;
            }
        }
    }
}
