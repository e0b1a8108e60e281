/*
 * Builds a triangle mesh over a parametric surface region and then improves it. The 2D contours go
 * to the base mesher, and boundary edges are split by recursive metric bisection. The smoothing
 * stage runs a set number of passes. Each pass may flip quad diagonals, then for each point from
 * boundaryVertexCount on either deletes it (three or four incident triangles) or moves it to a
 * Laplacian or area-weighted centroid, and ends by collapsing interior edges. Lengths and areas
 * come from the surface metric, while orientation tests use the 2D parameter coordinates.
 * GridPoints, triangles, the per-point triangle lists and the evaluator are all indexed by point,
 * so every removal relabels them together.
 */
using devDept.Eyeshot;
using devDept.Geometry.Triangulation;
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Geometry;
using System.ComponentModel;
using devDept.Geometry.Entities;
using System.Diagnostics;

internal sealed class SurfaceMesher2 : Mesher
{
    /// <summary>
    /// Surface metric source, built once in the constructor: it gives metric lengths and midpoints
    /// for raw positions and creates the index-based evaluator used during smoothing.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    readonly IGeometryProvider _meshData;
    /// <summary>
    /// Minimum parameter-space area a flipped triangle may have; DoSmoothing sets it to elementSize
    /// / 100 at the start of each run.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    double _radius2;

    /// <summary>
    /// Rejects a non-positive element size or an empty contour array before any geometry is built,
    /// so later divisions by elementSize never see zero.
    /// </summary>
    public SurfaceMesher2(GSurface surface, Polygon2D[] contours, double visTessBrMin, double visTessBrRange, double elementSz, mesherSmoothingType smoothType, int numSmoothPasses)
        : base(elementSz, smoothType, numSmoothPasses)
    {
        if (elementSz <= 0)
            throw new EyeshotException(devDept.Globalization.LocalizedMessage.GetMessage("ElementSizeMustBeGreaterThanZero"));

        if (contours.Length == 0)
            throw new EyeshotException(devDept.Globalization.LocalizedMessage.GetMessage("NoBoundariesDefined"));

        _meshData = new SurfaceGeometry(surface, visTessBrMin, visTessBrRange);

        var outerContour = ToPoint3Ds(contours[0]);
        // Every contour except the first becomes a hole, taken in reverse order: for contours [A,
        // B, C] the outer is A and the inner array is [C, B].
        var innerContours = contours.Reverse().Take(contours.Length - 1).Select(ToPoint3Ds).ToArray();

        ProcessContours(null, outerContour, innerContours, null, true);
    }

    static Point3D ToPoint3D(Point2D p)
    {
        return new Point3D(p.X, p.Y);
    }

    static Point3D[] ToPoint3Ds(Polygon2D polygon)
    {
        return polygon.Points.Select(ToPoint3D).ToArray();
    }

    /// <summary>
    /// Inserts the bisection points of one edge as new mesh points, giving each an empty adjacency
    /// list. Each point is recorded as adjacent to both of the edge's original endpoints, not
    /// chained to its neighbours along the edge. numVertsBackup grows by one per inserted point.
    /// </summary>
    protected override void AddPointsAlongEdge(IndexLine edge, ref int numVertsBackup)
    {
        foreach (var point in GetPointsAlongEdge(edge))
        {
            // Adds the point to the mesh points list.
            GridPoints.Add(point);

            // Updates mesh adjacency
            adjacency.Add(new LinkedList<LinkedListNode<DelaunayTriangle>>());

            // Updates mesh boundary connectivity
            if (GridPoints[edge.V1].AdjacentPoints == null)
                GridPoints[edge.V1].AdjacentPoints = new LinkedList<Point3D>();
            // The lists are created on first use because a point may have had no boundary
            // neighbours yet.
            GridPoints[edge.V1].AdjacentPoints.AddLast((Point3D)point._3D);

            if (GridPoints[edge.V2].AdjacentPoints == null)
                GridPoints[edge.V2].AdjacentPoints = new LinkedList<Point3D>();
            GridPoints[edge.V2].AdjacentPoints.AddLast((Point3D)point._3D);

            numVertsBackup++;
        }
    }

    GridPoint[] GetPointsAlongEdge(IndexLine edge)
    {
        return GetPointsAlongEdge(GridPoints[edge.V1], GridPoints[edge.V2]).ToArray();
    }

    /// <summary>
    /// Splits the segment at its metric midpoint and recurses on both halves until a piece is no
    /// longer than elementSize. The result is in pre-order: the midpoint comes first, then the
    /// points of the start half, then those of the end half. For example, if each split halves the
    /// metric length, a segment of 3 × elementSize yields its midpoint and then one point in each
    /// 1.5 × elementSize half, giving four pieces of 0.75.
    /// </summary>
    List<GridPoint> GetPointsAlongEdge(GridPoint start, GridPoint end)
    {
        var l = new List<GridPoint>();

        var maxDistance = _meshData.MetricVector(start._3D, end._3D);
        var midPoint2D = _meshData.MetricPoint(start._3D, end._3D);
        // A segment already within elementSize gets no interior points, which also ends the
        // recursion.
        if (maxDistance <= elementSize)
            return l;

        var mp = new GridPoint(ToPoint3D(midPoint2D), brMin, brRange, gridSize);
        l.Add(mp);

        l.AddRange(GetPointsAlongEdge(start, mp));
        l.AddRange(GetPointsAlongEdge(mp, end));

        return l;
    }

    /// <summary>
    /// Runs the smoothing stage and returns false only when the worker asks to cancel, with
    /// e.Cancel set. Orphan points are removed first. Each pass then flips diagonals (from the
    /// second pass on), removes or relocates points from boundaryVertexCount on, and finishes with
    /// edge collapses.
    /// </summary>
    protected override bool DoSmoothing(BackgroundWorker worker, DoWorkEventArgs e)
    {
        if (smoothingPasses < 1)
            return true;

        var meshData = _meshData.CreateEvaluator(GridPoints);

        // With elementSize = 2, a flipped triangle needs a parameter-space area of at least 0.02.
        _radius2 = elementSize / 100;
        var lastPercentage = 0;

        // Removes the points that belong to no triangle.
        var trisForPoint = GetTrianglesForPoint();
        // A point with an empty triangle list is removed by moving the last point into its slot,
        // so i is decremented to examine the moved point. The null check skips the trailing slots
        // that removal leaves empty.
        for (var i = 0; i < trisForPoint.Length; i++)
        {
            if (trisForPoint[i] != null && trisForPoint[i].Count == 0)
            {
                RemovePoint(i, trisForPoint, meshData);
                i--;
            }
        }

        for (var pass = 0; pass < smoothingPasses; pass++)
        {
            // Diagonal flips rewrite the triangle list, so the per-point triangle lists are
            // rebuilt right after.
            if (pass > 0) // don't flip during the first smoothing pass
                FlipDiagonals(GetEdges(), meshData);

            // Get the triangles incident in each point.
            trisForPoint = GetTrianglesForPoint();

            int v;
            // Only points from boundaryVertexCount onward are moved or removed; earlier points
            // stay fixed.
            for (v = boundaryVertexCount; v < GridPoints.Count; v++)
            {
                var sigmaNum = 0.0;
                var sigmaY = 0.0;
                var sigmaDen = 0.0;
                var p_i = GridPoints[v];
                if (trisForPoint[v] != null)
                {
                    // A successful join or swap deletes point v and moves the last point into slot
                    // v, so v is decremented to process that point next.
                    if (trisForPoint[v].Count == 3 && TryJoinPoint(v, trisForPoint, meshData))
                    {
                        v--;
                        continue;
                    }

                    if (trisForPoint[v].Count == 4 && TrySwapVertex(v, trisForPoint, meshData))
                    {
                        v--;
                        continue;
                    }

                    // Puts v's neighbours in ring order; the area-weighted mode relies on
                    // consecutive entries sharing a triangle with v.
                    var adjacencies = GetSortedAdjacencies(trisForPoint[v], v);

                    var moved = new Point2D();
                    for (var i = 0; i < adjacencies.Length; i++)
                    {
                        var adjacencyIndex = adjacencies[i];
                        var adjacentNode = GridPoints[adjacencyIndex];

                        switch (smoothingMode)
                        {
                            case mesherSmoothingType.Laplacian:
                                {
                                    // Places a target on the ray from the neighbour through p_i at
                                    // the neighbour's distance times elementSize / metric length.
                                    // For example, at a metric distance of 2 × elementSize the
                                    // target lies halfway between the neighbour and p_i. The new
                                    // position is the average of these targets.
                                    var p_f = adjacentNode._3D + (p_i._3D - adjacentNode._3D) / (meshData.MetricVector(adjacencyIndex, v) / elementSize);
                                    sigmaNum += p_f.X;
                                    sigmaY += p_f.Y;
                                    sigmaDen++;
                                    break;
                                }
                            case mesherSmoothingType.AreaCentroidWeighted:
                                {
                                    // Pairs each neighbour with the previous one in the ring,
                                    // wrapping to the last, so each pair plus v forms one incident
                                    // triangle. Its centroid is weighted by that triangle's metric
                                    // area.
                                    var previousNodeIndex = adjacencies[i == 0 ? adjacencies.Length - 1 : i - 1];
                                    var previousAdjacentNode = GridPoints[previousNodeIndex];
                                    moved.X = (p_i._3D.X + adjacentNode._3D.X + previousAdjacentNode._3D.X) / 3.0;
                                    moved.Y = (p_i._3D.Y + adjacentNode._3D.Y + previousAdjacentNode._3D.Y) / 3.0;

                                    var triArea = TriangleArea(new IndexTriangle(previousNodeIndex, adjacencyIndex, v), meshData);
                                    sigmaNum += triArea * moved.X;
                                    sigmaY += triArea * moved.Y;
                                    sigmaDen += triArea;

                                    break;
                                }
                        }
                    }

                    // sigmaDen is the number of neighbours in Laplacian mode and the total metric
                    // fan area in area-weighted mode.
                    var laplacianPoint = new Point3D(sigmaNum / sigmaDen, sigmaY / sigmaDen);
                    // Weights 0 and 1 move the point all the way to the computed centroid.
                    var potentialPosition = 0 * p_i._3D + 1 * laplacianPoint;

                    // check if the point can be moved keeping triangle orientation
                    if (trisForPoint[v].All(i => IsSameOrientation2D(i, v, potentialPosition)))
                    {
                        // Updates Mesh Points
                        p_i._3D.X = potentialPosition.X;
                        // The move is applied only when every incident triangle keeps its
                        // orientation sign, so no triangle folds over or degenerates.
                        p_i._3D.Y = potentialPosition.Y;

                        // Updates the mesh data.
                        meshData.UpdatePointPositionAtIndex(v, p_i._3D);
                    }

                    // Smoothing progress (if needed).

                    var movablePointsCount = GridPoints.Count - boundaryVertexCount;
                    // Progress is the share of points from boundaryVertexCount on that have been
                    // visited in the current pass, as an integer percentage; it is reported only
                    // when it rises.
                    var p = (int)(100.0f * (v - boundaryVertexCount) / movablePointsCount);
                    if (worker != null && p > lastPercentage)
                    {
                        lastPercentage = p;
                        worker.ReportProgress(p, smoothing);
                    }

                    // Needed to support cancelling.
                    if (worker != null && worker.CancellationPending)
                    {
                        // Cancellation is checked after each processed point and leaves the mesh
                        // as it stands at that moment.
                        e.Cancel = true;
                        return false;
                    }
                }
            }

            // Edge collapse uses the per-point triangle lists from this pass, which the join and
            // swap steps have kept up to date.
            TrySwapEdge(GetEdges(), trisForPoint, meshData);
        }

        UpdateProgressTo100(smoothing, worker);

        return true;
    }

    /// <summary>
    /// Rebuilds the edge table from the current triangles. Each entry i lists the edges leaving
    /// point i, with V2 as the other end and Mum and Dad as indices into the triangle array; Dad is
    /// -1 on the boundary.
    /// </summary>
    LinkedList<SharedEdge>[] GetEdges()
    {
        Utility.GetEdgesWithoutDuplicates(triangles.Cast<IndexTriangle>().ToArray(), GridPoints.Count, out var edges);
        return edges;
    }

    /// <summary>
    /// Returns the four quad vertices in mum's winding order, arranged so the shared edge runs
    /// between indices[1] and indices[3]. The flip then uses indices[0] to indices[2] as the new
    /// diagonal. For example, if the edge is mum's V1–V2, the result is [dad's opposite, V2, V3,
    /// V1]; if it is V2–V3, the result is [V1, V2, dad's opposite, V3].
    /// </summary>
    static int[] GetTrianglesToRotate(IndexLine edge, IndexTriangle mum, IndexTriangle dad)
    {
        var indices = new[]
        {
            mum.V1,
            mum.V2,
            mum.V3,
            GetOppositeVertex(dad, edge.V1, edge.V2),
        };

        if (indices[0] == edge.V1 && indices[1] == edge.V2 || indices[0] == edge.V2 && indices[1] == edge.V1)
            Utility.Swap(ref indices[0], ref indices[3]);
        else if (indices[1] == edge.V1 && indices[2] == edge.V2 || indices[1] == edge.V2 && indices[2] == edge.V1)
            Utility.Swap(ref indices[2], ref indices[3]);
        else
            Utility.RotateRight(indices);

        return indices;
    }

    /// <summary>
    /// Closes the quad by repeating its first point at the end, since the convexity test takes a
    /// closed polygon.
    /// </summary>
    bool IsQuadConvex(int[] indices)
    {
        var points = new Point2D[5];
        for (var i = 0; i < 4; i++)
            points[i] = GridPoints[indices[i]]._3D;

        points[4] = (Point2D)points[0].Clone();

        return Utility.IsPolygonConvex(points);
    }

    bool IsPoorQualityTriangle(IndexTriangle triangle, MeshEvaluator meshData)
    {
        var area = TriangleArea(triangle, meshData);
        // The threshold is the area of an equilateral triangle with side elementSize / 100: for
        // elementSize = 1 it is about 0.0000433.
        var equilateralArea = elementSize * elementSize / 10000 * Math.Sqrt(3) / 4;
        var isPoorQualityTriangle = area < equilateralArea;
        return isPoorQualityTriangle;
    }

    /// <summary>
    /// Uses Heron's formula on the three metric edge lengths; sides 3, 4 and 5 give s = 6 and area
    /// sqrt(6·3·2·1) = 6.
    /// </summary>
    static double TriangleArea(IndexTriangle triangle, MeshEvaluator meshData)
    {
        var a = meshData.MetricVector(triangle.V1, triangle.V2);
        var b = meshData.MetricVector(triangle.V2, triangle.V3);
        var c = meshData.MetricVector(triangle.V3, triangle.V1);
        var s = (a + b + c) / 2;
        return Math.Sqrt(s * (s - a) * (s - b) * (s - c));
    }

    /// <summary>
    /// Unsigned area in parameter coordinates, used where only the 2D shape matters.
    /// </summary>
    static double TriangleArea2D(Point2D a, Point2D b, Point2D c)
    {
        return Math.Abs(GTriangle.Area2D(a.X, a.Y, b.X, b.Y, c.X, c.Y));
    }

    #region Flip Diagonals

    /// <summary>
    /// Flips diagonal on a quadrilateral if convex and improves adjacent triangle quality.
    /// </summary>
    /// <param name="edge">Edge common to two triangles.</param>
    /// <param name="edgeIndex">Index of emanating point for edge</param>
    /// <param name="edges">List of edges connected to points in mesh</param>
    /// <param name="triangles">Array of all triangles in the mesh</param>
    /// <param name="meshData">Metric evaluator of the mesh.</param>
    bool FlipQuadDiagonal(SharedEdge edge, int edgeIndex, LinkedList<SharedEdge>[] edges, IndexTriangle[] triangles, MeshEvaluator meshData)
    {
        // Gather the triangles
        var mum = triangles[edge.Mum];
        // Every test below must pass before anything is changed, so a rejected flip leaves the
        // mesh untouched.
        var dad = triangles[edge.Dad];

        // Indices: the first three correspond to mum (and are in CCW order), the last one belongs to dad
        var indices = GetTrianglesToRotate(new IndexLine(edgeIndex, edge.V2), mum, dad);

        // These are the areas of the two triangles that would exist after the flip, across the new
        // diagonal indices[0]–indices[2].
        var area1 = TriangleArea2D(GridPoints[indices[0]]._3D, GridPoints[indices[1]]._3D, GridPoints[indices[2]]._3D);
        var area2 = TriangleArea2D(GridPoints[indices[0]]._3D, GridPoints[indices[2]]._3D, GridPoints[indices[3]]._3D);

        // Minimum area for flipped triangles
        if (area1 < _radius2 || area2 < _radius2)
            return false;

        // 10 experimental number defining maximum ratio between neighboring triangle regions
        var xAreaRatio = area1 > area2 ? area1 / area2 : area2 / area1;
        // For example, new areas of 2.0 and 0.15 give a ratio of about 13.3, and the flip is
        // refused.
        if (xAreaRatio > 10)
            return false;

        if (!IsQuadConvex(indices))
            return false;

        var oldLength = meshData.MetricVector(edgeIndex, edge.V2);
        var newLength = meshData.MetricVector(indices[0], indices[2]);
        // The new diagonal must be closer to elementSize by a 5% margin. With elementSize = 1 and
        // an old length of 1.5 (deviation 0.5, so the limit is 0.475), a new length of 1.4 is
        // accepted but 1.48 is refused.
        if (Math.Abs(oldLength - elementSize) * 0.95 < Math.Abs(newLength - elementSize))
            return false;

        if (IsPoorQualityTriangle(mum, meshData) || IsPoorQualityTriangle(dad, meshData))
            return false;

        // Both new triangles start at indices[0] and follow the quad's winding order, keeping
        // mum's orientation.
        var newTriangle1 = new DelaunayTriangle(indices[0], indices[1], indices[2]);
        var newTriangle2 = new DelaunayTriangle(indices[0], indices[2], indices[3]);

        // update triangle mesh incidence
        mum.V1 = newTriangle1.V1;
        // The vertices of the two existing triangle objects are overwritten, so the triangle
        // indices stored in every SharedEdge stay valid.
        mum.V2 = newTriangle1.V2;
        mum.V3 = newTriangle1.V3;

        dad.V1 = newTriangle2.V1;
        dad.V2 = newTriangle2.V2;
        dad.V3 = newTriangle2.V3;

        // update point to edge mesh incidence
        edges[edgeIndex].Remove(edge);
        // The flipped edge moves to the list of its new start point, indices[0], and its end
        // becomes indices[2].
        edges[indices[0]].AddLast(edge);

        // update original edge
        edge.V2 = indices[2];

        // After the flip, another edge at a quad vertex may name a triangle that no longer holds
        // both of its endpoints. Such a reference is switched to the other triangle of the flipped
        // pair.
        foreach (var idx in indices)
        {
            foreach (var e in edges[idx])
            {
                if (ReferenceEquals(e, edge))
                    continue;

                if (e.Mum != -1 && DifferentTris(idx, e.V2, triangles[e.Mum]))
                    e.Mum = e.Mum == edge.Mum ? edge.Dad : edge.Mum;

                if (e.Dad != -1 && DifferentTris(idx, e.V2, triangles[e.Dad]))
                    e.Dad = e.Dad == edge.Mum ? edge.Dad : edge.Mum;
            }
        }

        return true;

        // Returns true when the triangle lacks at least one of the two given points.
        static bool DifferentTris(int idx, int idx2, IndexTriangle triangle)
        {
            return idx != triangle.V1 && idx != triangle.V2 && idx != triangle.V3 ||
                   idx2 != triangle.V1 && idx2 != triangle.V2 && idx2 != triangle.V3;
        }
    }

    /// <summary>
    /// Flip diagonals of the quadrilaterals if it improves mesh quality.
    /// </summary>
    /// <param name="edges">Edges of the mesh.</param>
    /// <param name="meshData">Metric evaluator of the mesh.</param>
    LinkedList<SharedEdge>[] FlipDiagonals(LinkedList<SharedEdge>[] edges, MeshEvaluator meshData)
    {
        // The original lists are enumerated while the flips modify only these copies, because a
        // LinkedList throws if it is changed during enumeration.
        var copyEdges = edges.Select(cl => new LinkedList<SharedEdge>(cl)).ToArray();
        var trianglesArray = triangles.ToArray();

        for (var i = 0; i < edges.Length; i++)
        {
            foreach (var ed in edges[i])
            {
                // Finds the copy's current edge from point i to the same end point, since earlier
                // flips in this loop may have moved entries.
                var dualEdge = copyEdges[i].FirstOrDefault(cs => cs.V2 == ed.V2);

                // Flip if the pair of triangles is not on the boundary.
                if (dualEdge.Dad != -1)
                    FlipQuadDiagonal(dualEdge, i, copyEdges, trianglesArray, meshData);
            }
        }

        // The mesh list is rebuilt from the array the flips modified, keeping the array's order.
        triangles = new LinkedList<DelaunayTriangle>(trianglesArray);
        return copyEdges;
    }

    #endregion

    #region GetAdjacentNodes, GetTrianglesForPoint, GetSortedAdjacencies

    /// <summary>
    /// The result has one slot per current point, each listing the triangles that use that point,
    /// in triangle-list order.
    /// </summary>
    LinkedList<DelaunayTriangle>[] GetTrianglesForPoint()
    {
        var trisForPoint = new LinkedList<DelaunayTriangle>[GridPoints.Count];

        // Initializes the array.
        for (var i = 0; i < trisForPoint.Length; i++)
            trisForPoint[i] = new LinkedList<DelaunayTriangle>();

        // Adds each triangle in the linked list of its points.
        foreach (var tri in triangles)
        {
            trisForPoint[tri.V1].AddLast(tri);
            trisForPoint[tri.V2].AddLast(tri);
            trisForPoint[tri.V3].AddLast(tri);
        }

        return trisForPoint;
    }

    static bool Contains(DelaunayTriangle tri, int v)
    {
        return (tri.V1 == v || tri.V2 == v || tri.V3 == v);
    }

    /// <summary>
    /// Expects tri to contain both v and u, and returns its third vertex. If V1 is one of them, the
    /// answer is V3 when V2 is the other and V2 otherwise; if V1 is neither, the answer is V1.
    /// </summary>
    static int GetOppositeVertex(IndexTriangle tri, int v, int u)
    {
        if (tri.V1 == v || tri.V1 == u)
        {
            if (tri.V2 == v || tri.V2 == u)
                return tri.V3;
            return tri.V2;
        }

        return tri.V1;
    }

    /// <summary>
    /// Orders the three triangles around v and returns v's neighbours in ring order. The first
    /// neighbour is the vertex just before v in fst, and each next one is found through the
    /// triangle that shares the previous neighbour. The triangles are passed by ref so that the
    /// caller sees them reordered; fst is never swapped.
    /// </summary>
    static (int v1, int v2, int v3) GetSortedAdjacencies(ref DelaunayTriangle fst, ref DelaunayTriangle snd, ref DelaunayTriangle trd, int v)
    {
        var res = (-1, -1, -1);

        // In the first place we get one of common triangles
        res.Item1 = fst.V1 == v ? fst.V3 : (fst.V2 == v ? fst.V1 : fst.V2);

        // then we handles the triangles ordering
        if (Contains(trd, res.Item1))
        {
            // Ensures snd is the triangle holding the first neighbour, so the ring walk continues
            // from it.
            Utility.Swap(ref snd, ref trd);
        }
        // we can get the other vertices in orientation order

        res.Item2 = GetOppositeVertex(snd, v, res.Item1);
        res.Item3 = GetOppositeVertex(trd, v, res.Item2);

        return res;
    }

    /// <summary>
    /// Four-triangle version of the ring walk. snd and then trd are swapped into place so that each
    /// step uses the triangle sharing the neighbour just found; fst stays first.
    /// </summary>
    static (int v1, int v2, int v3, int v4) GetSortedAdjacencies(ref DelaunayTriangle fst, ref DelaunayTriangle snd, ref DelaunayTriangle trd, ref DelaunayTriangle frt, int v)
    {
        var res = (-1, -1, -1, -1);

        // In the first place we get one of common triangles
        res.Item1 = fst.V1 == v ? fst.V3 : (fst.V2 == v ? fst.V1 : fst.V2);

        // then we handles the triangles ordering
        if (Contains(trd, res.Item1))
            Utility.Swap(ref snd, ref trd);
        else if (Contains(frt, res.Item1))
            Utility.Swap(ref snd, ref frt);

        // we can get the other vertices in orientation order
        res.Item2 = GetOppositeVertex(snd, v, res.Item1);
        if (Contains(frt, res.Item2))
            Utility.Swap(ref trd, ref frt);

        res.Item3 = GetOppositeVertex(trd, v, res.Item2);
        res.Item4 = GetOppositeVertex(frt, v, res.Item3);

        return res;
    }

    /// <summary>
    /// General ring walk for a fan of any size: the list's node values are reordered in place so
    /// the list follows the ring, and the neighbours are returned in the same order.
    /// </summary>
    static int[] GetSortedAdjacencies(LinkedList<DelaunayTriangle> adjacentTriangles, int v)
    {
        var adjacencies = new int[adjacentTriangles.Count];

        var node = adjacentTriangles.First;

        adjacencies[0] = node.Value.V1 == v ? node.Value.V3 : (node.Value.V2 == v ? node.Value.V1 : node.Value.V2);

        for (var j = 1; j < adjacentTriangles.Count; j++)
        {
            node = node.Next;
            var tmp = node;
            // Looks ahead from the current node for the triangle that holds the previous
            // neighbour, then swaps it into the current node.
            while (!Contains(tmp.Value, adjacencies[j - 1]))
                tmp = tmp.Next;

            var tmpTri = node.Value;
            node.Value = tmp.Value;
            tmp.Value = tmpTri;

            adjacencies[j] = GetOppositeVertex(node.Value, v, adjacencies[j - 1]);
        }

        return adjacencies;
    }

    /// <summary>
    /// Sums how far each spoke from v deviates from elementSize: with elementSize 1 and spokes 0.8,
    /// 1.1 and 1.3 it gives 0.2 + 0.1 + 0.3 = 0.6.
    /// </summary>
    double GetTriangleFunctionValue(int v, LinkedList<DelaunayTriangle> adjacentTriangles, MeshEvaluator meshData)
    {
        var funcValue = 0.0;
        var adjacencies = GetSortedAdjacencies(adjacentTriangles, v);

        foreach (var adjacency in adjacencies)
            funcValue += Math.Abs(meshData.MetricVector(v, adjacency) - elementSize);

        return funcValue;
    }

    #endregion

    /// <summary>
    /// Merges point dadIndex into mumIndex at the given position. The dad slot is set to null
    /// rather than removed, so indices stay stable until TrySwapEdge compacts the points. The two
    /// collapsed triangles are found by their position in the mesh list and nulled.
    /// </summary>
    void ReplacePointData(int sameTriangle, int otherSameTriangle, int mumIndex, int dadIndex, Point2D position, LinkedList<DelaunayTriangle> triangles, MeshEvaluator meshData)
    {
        // Moves mum to the new position.
        GridPoints[mumIndex]._3D = new Point3D(position.X, position.Y);

        // Updates point position in mesh data
        meshData.UpdatePointPositionAtIndex(mumIndex, position);

        // Removes the dad list reference.
        GridPoints[dadIndex] = null;

        // Updates all the triangles connected to dad to refer to the mum index.
        foreach (var t in triangles)
        {
            // Only the listed triangles, which are those incident to dad, are relabelled; callers
            // pass dad's incident list.
            if (t.V1 == dadIndex) t.V1 = mumIndex;
            else if (t.V2 == dadIndex) t.V2 = mumIndex;
            else if (t.V3 == dadIndex) t.V3 = mumIndex;
        }

        // Removes same triangles.
        var currentNode = this.triangles.First;
        {
            // The positions match the array TrySwapEdge took at its start, because the list keeps
            // its structure until the later cleanup. The scan stops once both triangles are found.
            int i = 0, j = 0;
            while (currentNode != null && j < 2)
            {
                if (i == sameTriangle || i == otherSameTriangle)
                {
                    currentNode.Value = null; // this will be removed almost immediately by the algorithm
                    j++;
                }

                currentNode = currentNode.Next;
                i++;
            }
        }
    }

    /// <summary>
    /// Checks that moving either point of the pair to position keeps every incident triangle's
    /// orientation, skipping the triangles that hold both points because they disappear in the
    /// collapse.
    /// </summary>
    bool CanMovePointWithoutProducingNegativeTriangles(LinkedList<DelaunayTriangle>[] trisForPoint, int[] otherSameTriangle, Point2D position)
    {
        foreach (var i in otherSameTriangle)
            foreach (var tri in trisForPoint[i])
                if (!(Contains(tri, otherSameTriangle[0]) && Contains(tri, otherSameTriangle[1])))
                    if (!IsSameOrientation2D(tri, i, position))
                        return false;

        return true;
    }

    /// <summary>
    /// Collapses an interior edge into its metric midpoint when that lowers the total spoke
    /// deviation. A point whose neighbourhood has changed during this call is skipped through the
    /// nulled copy entries. Nulled triangles and points are compacted at the end.
    /// </summary>
    void TrySwapEdge(LinkedList<SharedEdge>[] edges, LinkedList<DelaunayTriangle>[] trisForPoint, MeshEvaluator meshData)
    {
        // The snapshot fixes triangle positions, so that the Mum and Dad indices and the
        // positional removal in ReplacePointData refer to the same triangles.
        var trisCopy = triangles.ToArray();
        var edgesCopy = edges.Select(cl => new LinkedList<SharedEdge>(cl)).ToArray();

        // Moves points if possible and updates the mesh.
        for (var i = boundaryVertexCount; i < edges.Length; i++)
        {
            foreach (var j in edges[i])
            {
                // A null entry marks a point whose edges and triangle lists are stale after an
                // earlier collapse in this call.
                if (edgesCopy[i] == null || edgesCopy[j.V2] == null)
                    continue;

                var removable = edgesCopy[i].FirstOrDefault(cs => cs.V2 == j.V2);

                // Skips the edges on the boundary.
                if (removable.Dad == -1)
                    continue;

                var sameIdx = j.V2;

                // Collapses are limited to edges whose two points both lie at or above
                // boundaryVertexCount.
                if (j.V2 < boundaryVertexCount)
                    continue;

                var mum = trisCopy[removable.Dad];
                var dad = trisCopy[removable.Mum];
                var mumIdx = GetOppositeVertex(mum, i, sameIdx);
                var dadIdx = GetOppositeVertex(dad, i, sameIdx);

                // Each opposite vertex loses one triangle in the collapse, so an interior vertex
                // with only three would be left with two.
                if (trisForPoint[mumIdx].Count == 3 && mumIdx >= boundaryVertexCount)
                    continue;
                if (trisForPoint[dadIdx].Count == 3 && dadIdx >= boundaryVertexCount)
                    continue;

                // Both fans count the shared edge, so it is subtracted once and counted only once
                // in the baseline.
                var radius = GetTriangleFunctionValue(i, trisForPoint[i], meshData) +
                    GetTriangleFunctionValue(sameIdx, trisForPoint[sameIdx], meshData) -
                    Math.Abs(meshData.MetricVector(i, sameIdx) - elementSize);

                // The merged point goes to the metric midpoint of the edge.
                var positionForTwoTriangles = _meshData.MetricPoint(GridPoints[i]._3D, GridPoints[sameIdx]._3D);

                var otherSameTriangle = new[] { i, sameIdx };

                if (!CanMovePointWithoutProducingNegativeTriangles(trisForPoint, otherSameTriangle, positionForTwoTriangles))
                    continue;

                // Sums every |fD - l|.
                var func = 0.0;
                // Each neighbour of either point is counted once, measured from the merged
                // position; the two collapsing points are excluded.
                var adjacentsForCollapsedNodes = new List<int>();

                foreach (var z in otherSameTriangle)
                {
                    // Gets all the points connected to the collapsed points. Sums TriangleFunctionValue for them.
                    var adjacentTriangles = GetSortedAdjacencies(trisForPoint[z], z);
                    foreach (var adjacency in adjacentTriangles)
                    {
                        if (adjacency == i || adjacency == sameIdx || adjacentsForCollapsedNodes.Contains(adjacency))
                            continue;

                        adjacentsForCollapsedNodes.Add(adjacency);
                        func += Math.Abs(meshData.MetricVector(positionForTwoTriangles, adjacency) - elementSize);
                    }
                }

                // The collapse must strictly lower the summed deviation; a tie is rejected.
                if (func >= radius)
                    continue;

                // Point i survives at the midpoint and point sameIdx is merged into it.
                ReplacePointData(removable.Mum, removable.Dad, i, sameIdx, positionForTwoTriangles, trisForPoint[sameIdx], meshData);

                // Every point around the collapse now has stale data, so it is excluded for the
                // rest of this call.
                foreach (var idx in adjacentsForCollapsedNodes)
                    edgesCopy[idx] = null;

                edgesCopy[sameIdx] = null;

                // Stops scanning the edges of i because its triangle lists no longer match the
                // mesh.
                break;
            }
        }

        // Removes the collapsed triangles
        for (var currentNode = triangles.First; currentNode != null;)
        {
            // The next node is saved before removal, because removing the current node unlinks it.
            var nextNode = currentNode.Next;
            if (currentNode.Value == null)
                triangles.Remove(currentNode);
            currentNode = nextNode;
        }

        // Each nulled point is removed by swapping in the last point, which may itself be null, so
        // i is decremented to recheck the slot.
        for (var i = 0; i < GridPoints.Count; i++)
        {
            if (GridPoints[i] != null)
                continue;

            RemovePoint(i, meshData);
            i--;
        }
    }
    
    /// <summary>
    /// The z component of the 2D cross product of the two vectors.
    /// </summary>
    static double TriangleSign(double x1, double y1, double x2, double y2)
    {
        return x1 * y2 - y1 * x2;
    }

    /// <summary>
    /// Twice the signed area of the triangle; for example (0,0), (1,0), (0,1) gives 1, and swapping
    /// b and c gives -1.
    /// </summary>
    static double TriangleOrientation2D(Point2D a, Point2D b, Point2D c)
    {
        return TriangleSign(b.X - a.X, b.Y - a.Y, c.X - a.X, c.Y - a.Y);
    }

    /// <summary>
    /// Compares the triangle's orientation sign before and after vertex v is placed at position. If
    /// v is not in the triangle, the new sign stays 0.
    /// </summary>
    bool IsSameOrientation2D(IndexTriangle triangle, int v, Point2D position)
    {
        var signFromThree = TriangleOrientation2D(GridPoints[triangle.V1]._3D, GridPoints[triangle.V2]._3D, GridPoints[triangle.V3]._3D);
        var signWithUpdated = 0.0;
        if (triangle.V1 == v)
            signWithUpdated = TriangleOrientation2D(position, GridPoints[triangle.V2]._3D, GridPoints[triangle.V3]._3D);
        else if (triangle.V2 == v)
            signWithUpdated = TriangleOrientation2D(GridPoints[triangle.V1]._3D, position, GridPoints[triangle.V3]._3D);
        else if (triangle.V3 == v)
            signWithUpdated = TriangleOrientation2D(GridPoints[triangle.V1]._3D, GridPoints[triangle.V2]._3D, position);

        // A zero on either side counts as a mismatch, so a move that leaves a triangle degenerate
        // is refused.
        return signWithUpdated > 0 && signFromThree > 0 || signWithUpdated < 0 && signFromThree < 0;
    }

    /// <summary>
    /// True when both triangles have the same nonzero orientation sign in parameter coordinates.
    /// </summary>
    bool IsSameOrientation2D(IndexTriangle t1, IndexTriangle t2)
    {
        var signFromThree = TriangleOrientation2D(GridPoints[t1.V1]._3D, GridPoints[t1.V2]._3D, GridPoints[t1.V3]._3D);
        var signWithUpdated = TriangleOrientation2D(GridPoints[t2.V1]._3D, GridPoints[t2.V2]._3D, GridPoints[t2.V3]._3D);

        return signWithUpdated > 0 && signFromThree > 0 || signWithUpdated < 0 && signFromThree < 0;
    }
    /// <summary>
    /// Removes the triangle from the lists of its three vertices and from the mesh list, keeping
    /// both in step.
    /// </summary>
    void RemoveTriangle(LinkedList<DelaunayTriangle>[] trisForPoint, DelaunayTriangle triangle)
    {
        trisForPoint[triangle.V1].Remove(triangle);
        trisForPoint[triangle.V2].Remove(triangle);
        trisForPoint[triangle.V3].Remove(triangle);
        triangles.Remove(triangle);
    }

    /// <summary>
    /// Deletes point idx by moving the last point into its slot and shrinking the list by one.
    /// Triangles that used the last index are relabelled to idx, so callers must first remove or
    /// relabel every triangle that still uses idx. An index past the end throws.
    /// </summary>
    void RemovePoint(int idx, MeshEvaluator meshData)
    {
        var i = GridPoints.Count - 1;
        if (idx > i)
            throw new Exception();
        // If idx is already last, nothing needs relabelling.
        if (idx != i)
        {
            // Update all triangle incidence to refere to the new index .
            foreach (var triangle in triangles)
            {
                if (triangle.V1 == i)
                    triangle.V1 = idx;

                if (triangle.V2 == i)
                    triangle.V2 = idx;

                if (triangle.V3 == i)
                    triangle.V3 = idx;
            }
        }
        // Update removed point in mesh data
        if (GridPoints[i] != null)
            meshData.UpdatePointPositionAtIndex(idx, GridPoints[i]._3D);

        // Removes the data index from the collection.
        GridPoints[idx] = GridPoints[i];
        // The evaluator receives the moved point's position at idx, so index-based metric queries
        // still match GridPoints.
        GridPoints.RemoveAt(i);
    }
    
    /// <summary>
    /// Same removal, but it also moves the last point's triangle list into slot idx and nulls the
    /// freed last slot; DoSmoothing skips such null entries.
    /// </summary>
    void RemovePoint(int idx, LinkedList<DelaunayTriangle>[] trisForPoint, MeshEvaluator meshData)
    {
        RemovePoint(idx, meshData);

        var last = GridPoints.Count;

        Utility.Swap(ref trisForPoint[last], ref trisForPoint[idx]);
        trisForPoint[last] = null;
    }

    /// <summary>
    /// Removes an interior point with four triangles and replaces its fan with two triangles across
    /// the neighbour quad. The diagonal whose metric length is closer to elementSize is used,
    /// provided its deviation is below the point's total spoke deviation.
    /// </summary>
    bool TrySwapVertex(int v, LinkedList<DelaunayTriangle>[] trisForPoint, MeshEvaluator meshData)
    {
        var adjacentTriangles = trisForPoint[v];
        if (adjacentTriangles.Count != 4)
            return false;

        var initialE = GetTriangleFunctionValue(v, adjacentTriangles, meshData);
        var tri1 = adjacentTriangles.First.Value;
        var tri2 = adjacentTriangles.First.Next.Value;
        var tri3 = adjacentTriangles.First.Next.Next.Value;
        var tri4 = adjacentTriangles.First.Next.Next.Next.Value;

        var sortedAdjacencies = GetSortedAdjacencies(ref tri1, ref tri2, ref tri3, ref tri4, v);

        // For example, with elementSize 1 and four spokes of 0.5, initialE is 2.0; diagonals of
        // 0.9 and 1.2 give d1 = 0.1 and d2 = 0.2, so v1–v3 is chosen.
        var d1 = Math.Abs(meshData.MetricVector(sortedAdjacencies.v1, sortedAdjacencies.v3) - elementSize);
        var d2 = Math.Abs(meshData.MetricVector(sortedAdjacencies.v2, sortedAdjacencies.v4) - elementSize);

        if (d1 >= initialE && d2 >= initialE)
            return false;

        var firstTriangleTopology = d1 < d2 ? new DelaunayTriangle(sortedAdjacencies.v1, sortedAdjacencies.v2, sortedAdjacencies.v3) : new DelaunayTriangle(sortedAdjacencies.v1, sortedAdjacencies.v2, sortedAdjacencies.v4);
        var secondTriangleTopology = d1 < d2 ? new DelaunayTriangle(sortedAdjacencies.v1, sortedAdjacencies.v3, sortedAdjacencies.v4) : new DelaunayTriangle(sortedAdjacencies.v2, sortedAdjacencies.v3, sortedAdjacencies.v4);

        // tri1 was never swapped by the ring walk, so it serves as the reference orientation that
        // both new triangles must share.
        if (!IsSameOrientation2D(tri1, firstTriangleTopology)
            || !IsSameOrientation2D(tri1, secondTriangleTopology))
            return false;

        // The old fan is removed before the new pair is added, and point v is removed last, once
        // no triangle uses it.
        RemoveTriangle(trisForPoint, tri1);
        RemoveTriangle(trisForPoint, tri2);
        RemoveTriangle(trisForPoint, tri3);
        RemoveTriangle(trisForPoint, tri4);

        AddTriangle(trisForPoint, firstTriangleTopology);
        AddTriangle(trisForPoint, secondTriangleTopology);

        RemovePoint(v, trisForPoint, meshData);

        return true;
    }

    /// <summary>
    /// Removes an interior point with exactly three triangles when its mean spoke metric length is
    /// at most elementSize, and fills the hole with one triangle over its neighbours in ring order.
    /// </summary>
    bool TryJoinPoint(int v, LinkedList<DelaunayTriangle>[] trisForPoint, MeshEvaluator meshData)
    {
        var adjacentTriangles = trisForPoint[v];
        if (adjacentTriangles.Count != 3)
            return false;

        var tri1 = adjacentTriangles.First.Value;
        var tri2 = adjacentTriangles.First.Next.Value;
        var tri3 = adjacentTriangles.First.Next.Next.Value;

        var sortedAdjacencies = GetSortedAdjacencies(ref tri1, ref tri2, ref tri3, v);

        // For example, with elementSize 1, spokes of 0.8, 0.9 and 1.0 sum to 2.7, which is not
        // above 3, so the point is joined.
        if ((meshData.MetricVector(v, sortedAdjacencies.v1) +
             meshData.MetricVector(v, sortedAdjacencies.v2) +
             meshData.MetricVector(v, sortedAdjacencies.v3)) / elementSize > 3.0)
            return false;

        // RemoveTriangle also takes the triangle out of v's own list, so First moves to the next
        // triangle on each call.
        RemoveTriangle(trisForPoint, adjacentTriangles.First.Value);
        RemoveTriangle(trisForPoint, adjacentTriangles.First.Value);
        RemoveTriangle(trisForPoint, adjacentTriangles.First.Value);

        AddTriangle(trisForPoint, sortedAdjacencies.v1, sortedAdjacencies.v2, sortedAdjacencies.v3);
        RemovePoint(v, trisForPoint, meshData);

        return true;
    }

    void AddTriangle(LinkedList<DelaunayTriangle>[] trisForPoint, int k1, int k2, int k3)
    {
        AddTriangle(trisForPoint, new DelaunayTriangle(k1, k2, k3));
    }

    /// <summary>
    /// Adds the triangle to the lists of its three vertices and puts it at the head of the mesh
    /// list.
    /// </summary>
    void AddTriangle(LinkedList<DelaunayTriangle>[] trisForPoint, DelaunayTriangle triangle)
    {
        trisForPoint[triangle.V1].AddLast(triangle);
        trisForPoint[triangle.V2].AddLast(triangle);
        trisForPoint[triangle.V3].AddLast(triangle);
        triangles.AddFirst(triangle);
    }
}
