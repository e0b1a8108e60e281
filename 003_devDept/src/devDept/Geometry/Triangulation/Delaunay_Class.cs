/*
 * Builds a 2D Delaunay triangulation one point at a time on integer grid coordinates, either from
 * a free point set or from points kept inside an outer contour with holes. The constructors and
 * ProcessContours scale every input point into a square region, then fill GridPoints and the
 * parallel adjacency list; with contours, an ear-clipping pass first seeds the triangle list.
 * TriangulateInternal then inserts each point that is not yet in any triangle.
 * ProcessTriangulation finds a triangle whose circumcircle holds the point, ProcessTriangle and
 * VisitNeighbor carve out the connected triangles whose circumcircles hold it while collecting
 * their edges, FldRcr puts some of them back, and MakeTriangles joins the remaining edges to the
 * point. Without contours, a temporary two-triangle square over the whole grid holds the points
 * and is stripped afterwards; results come out through the public Triangulate overload, or through
 * DoWork into Result.
 */
using devDept.Geometry.Entities;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;

namespace devDept.Geometry.Triangulation
{
    [Obsolete("Delaunay class is deprecated, please use UtilityEx." + nameof(UtilityEx.Triangulate) + "() method instead.")]
    public partial class Delaunay : WorkUnit
    {
        #region Fields

        /// <summary>
        /// Vertices addressed by the V1/V2/V3 indices of every triangle; their duc/dud values are
        /// the long coordinates used by every geometric test, due is the point copied to the
        /// output, and entry i always pairs with adjacency[i].
        /// </summary>
        internal List<MeshVertex> GridPoints;
        /// <summary>
        /// Current triangles, kept as a linked list so a triangle can be removed through the node
        /// held in adjacency, while new ones are appended at the end.
        /// </summary>
        protected LinkedList<DelaunayTriangle> triangles;
        /// <summary>
        /// For each vertex index, the list nodes of the triangles that have it as a corner; every
        /// add or remove on triangles is mirrored here for all three corners, which is what lets
        /// FindRightDelaunayTriangle and VisitNeighbor walk to neighbours.
        /// </summary>
        protected List<LinkedList<LinkedListNode<DelaunayTriangle>>> adjacency;
        /// <summary>
        /// Contour point arrays, outer first and then one per hole; when non-null, PointInPolygon
        /// uses them to drop internal and free points outside the region.
        /// </summary>
        protected Point3D[][] loops;
        private GMesh result;
        /// <summary>
        /// Lower corner of the square region that SetBB derives and that every MeshVertex is built
        /// against, together with brRange.
        /// </summary>
        protected Point3D brMin;
        protected Size2D brRange;
        private string triangulatingText = StringLookup.cvd(894739305);
        /// <summary>
        /// Side of the integer grid; the temporary enclosing square in TriangulateInternal is built
        /// on grid coordinates 0 and gridSize.
        /// </summary>
        protected int gridSize = 1048576;

        #endregion

        #region Constructors

        /// <summary>
        /// Leaves GridPoints, triangles and adjacency unset, so a derived class must fill them (for
        /// example through ProcessContours) before triangulating.
        /// </summary>
        protected Delaunay()
        {
            OutputType = GMesh.natureType.Plain;
        }

        /// <summary>
        /// Contours only: chains with no free points and no internal point lists.
        /// </summary>
        public Delaunay(IList<Point3D> outer, IList<IList<Point3D>> inners) : this(null, outer, inners, null) { }

        /// <summary>
        /// Orientation checking is on, so a clockwise outer loop or a counterclockwise hole is
        /// replaced by a reversed copy; the caller's lists are not modified.
        /// </summary>
        public Delaunay(IList<Point3D> points, IList<Point3D> outer, IList<IList<Point3D>> inners)
        {
            ProcessContours(points, outer, inners, null, true);

            OutputType = GMesh.natureType.Plain;
        }

        public Delaunay(IList<Point3D> points, IList<Point3D> outer, IList<IList<Point3D>> inners, IList<IList<Point3D>> internals)
        {
            ProcessContours(points, outer, inners, internals, true);

            OutputType = GMesh.natureType.Plain;
        }

        /// <summary>
        /// Free-point form: only the bounding square and GridPoints are set, triangles stays null,
        /// so TriangulateInternal builds the enclosing square and its own adjacency list.
        /// </summary>
        public Delaunay(IList<Point3D> points)
        {
            Point3D bbMin, bbMax;
            Utility.ComputeBoundingBox(points, out bbMin, out bbMax);
            SetBB(bbMin, bbMax);

            GridPoints = new List<MeshVertex>(points.Count);
            for (int i = 0; i < points.Count; i++)
            {
                var vertex = new MeshVertex(points[i], brMin, brRange, gridSize);
                GridPoints.Add(vertex);
            }

            OutputType = GMesh.natureType.Plain;
        }
        
        #endregion

        public string TriangulatingText
        {
            get { return triangulatingText; }
            set { triangulatingText = value; }
        }

        public GMesh Result
        {
            get { return result; }
        }

        public GMesh.natureType OutputType { get; set; }

        /// <summary>
        /// Turns the box a–b into a square centred on it, with side 1.05 times the longer box side.
        /// Example: a=(0,0), b=(10,4) gives centre (5,2), side 10.5 and brMin (-0.25,-3.25).
        /// </summary>
        private void SetBB(Point3D a, Point3D b)
        {
            brRange = new Size2D(a, b);
            brMin = (Point3D)a.Clone();

            Point3D brCenter = new Point3D(brMin.X + (brRange.X / 2.0), brMin.Y + (brRange.Y / 2.0));
            double maxRange = 1.05 * brRange.Max;
            Point3D newMin = new Point3D(brCenter.X - (maxRange / 2.0), brCenter.Y - (maxRange / 2.0));

            brMin = newMin;
            // Both sides get the same length, which makes the region square.
            brRange.X = brRange.Y = maxRange;
        }

        /// <summary>
        /// Result stays null when the run is cancelled, since Triangulate then returns null.
        /// </summary>
        public override void DoWork(BackgroundWorker worker, DoWorkEventArgs doWorkEventArgs)
        {
            result = Triangulate(worker, doWorkEventArgs);
        }

        #region Methods

        /// <summary>
        /// Prepares the grid points and the initial triangles from the specified points, contours and internal points.
        /// </summary>
        /// <param name="points">The points to triangulate.</param>
        /// <param name="outer">The outer contour.</param>
        /// <param name="inners">The inner contours (holes).</param>
        /// <param name="internals">The internal point lists.</param>
        /// <param name="checkDir">If true, the contours orientation is corrected.</param>
        protected void ProcessContours(IList<Point3D> points, IList<Point3D> outer, IList<IList<Point3D>> inners, IList<IList<Point3D>> internals, bool checkDir)
        {
            // At least one of outer and points is required; this also guarantees that points is
            // non-null in the internals branch below whenever outer is null.
            if (outer == null && points == null)
                throw new ArgumentException(StringLookup.cvd(894739314));

            // GridPoints and adjacency start empty and grow together, one adjacency list per grid
            // point, so the indices of the ear-clipping triangles line up with GridPoints.
            GridPoints = new List<MeshVertex>();
            adjacency = new List<LinkedList<LinkedListNode<DelaunayTriangle>>>();

            Point3D bbMin, bbMax;
            int index = 0;

            if (outer != null)
            {
                var outerVertices = new MeshVertex[outer.Count];
                // With an outer contour the square is fitted to the contour alone; free and
                // internal points outside it are rejected later by PointInPolygon.
                Utility.ComputeBoundingBox(outer, out bbMin, out bbMax);
                SetBB(bbMin, bbMax);

                // The outer loop is made counterclockwise here and each hole clockwise below,
                // before ear clipping sees them.
                if (checkDir && Utility.IsOrientedClockwise(outer))
                {
                    var reversed = new Point3D[outer.Count];
                    outer.CopyTo(reversed, 0);
                    Array.Reverse(reversed);
                    outer = reversed;
                }

                // The outer loop is stored after any reversal and each hole before its reversal;
                // orientation does not affect the parity test in PointInPolygon.
                loops = new Point3D[1 + (inners != null ? inners.Count : 0)][];
                loops[0] = outer.ToArray();
                GridPoints.Capacity += outer.Count;

                for (int i = 0; i < outer.Count; i++)
                {
                    var vertex = new MeshVertex(outer[i], brMin, brRange, gridSize);
                    // dub numbers the contour vertices one after another, outer first and then
                    // hole by hole; for example an outer of 4 points and one hole of 3 get 0–3 and
                    // 4–6.
                    vertex.dub = index++;
                    outerVertices[i] = vertex;
                }

                var holes = new List<MeshVertex[]>();
                if (inners != null)
                {
                    for (int i = 0; i < inners.Count; i++)
                    {
                        IList<Point3D> inner = inners[i];
                        GridPoints.Capacity += inner.Count;
                        loops[i + 1] = inner.ToArray();

                        if (checkDir && !Utility.IsOrientedClockwise(inner))
                        {
                            var reversed = new Point3D[inner.Count];
                            inner.CopyTo(reversed, 0);
                            Array.Reverse(reversed);
                            inner = reversed;
                        }

                        int holeIndex = holes.Count;
                        // Sized from the input hole, which has the same count as the possibly
                        // reversed copy.
                        holes.Add(new MeshVertex[inners[i].Count]);
                        for (int j = 0; j < inner.Count; j++)
                        {
                            var vertex = new MeshVertex(inner[j], brMin, brRange, gridSize);
                            vertex.dub = index++;
                            holes[holeIndex][j] = vertex;
                        }
                    }
                }

                // A non-null triangles list marks the contour case, so TriangulateInternal skips
                // the enclosing square.
                triangles = new LinkedList<DelaunayTriangle>();

                // Initial triangles of the contours region
                var earClipping = new EarClipping(outerVertices, (IList<IList<MeshVertex>>)holes.ToArray(), false);
                Point2D[] earVertices;
                IndexTriangle[] earTriangles;
                earClipping.Triangulate(out earVertices, out earTriangles);

                // GridPoints is filled from the ear-clipping vertices rather than from
                // outerVertices, so the V1–V3 of the ear triangles index it directly.
                foreach (Point2D earVertex in earVertices)
                {
                    var vertex = new MeshVertex((Point3D)(object)earVertex, brMin, brRange, gridSize);
                    GridPoints.Add(vertex);
                    adjacency.Add(new LinkedList<LinkedListNode<DelaunayTriangle>>());
                }

                // Each seed triangle is registered with all three corners so later insertions can
                // reach it as a neighbour; vertices already used here are skipped by
                // ProcessTriangulation.
                foreach (IndexTriangle earTriangle in earTriangles)
                {
                    var triangle = new DelaunayTriangle(earTriangle.V1, earTriangle.V2, earTriangle.V3);
                    LinkedListNode<DelaunayTriangle> node = triangles.AddLast(triangle);
                    adjacency[earTriangle.V1].AddLast(node);
                    adjacency[earTriangle.V2].AddLast(node);
                    adjacency[earTriangle.V3].AddLast(node);
                }
            }

            // Internal points are appended after the contour vertices and, when contours exist,
            // only if PointInPolygon places them inside the outer loop and outside every hole.
            if (internals != null)
            {
                if (outer == null)
                {
                    // Here outer is null, so the square is fitted to the free points, not to the
                    // internal ones.
                    Utility.ComputeBoundingBox(points, out bbMin, out bbMax);
                    SetBB(bbMin, bbMax);
                }

                foreach (IList<Point3D> internalPoints in internals)
                {
                    for (int i = 0; i < internalPoints.Count; i++)
                    {
                        Point3D p = internalPoints[i];
                        if (loops == null || PointInPolygon(p))
                        {
                            var vertex = new MeshVertex(p, brMin, brRange, gridSize);
                            GridPoints.Add(vertex);
                            adjacency.Add(new LinkedList<LinkedListNode<DelaunayTriangle>>());
                        }
                    }
                }
            }

            if (points != null)
            {
                // The square is fitted to the free points only when nothing else has set it.
                if (outer == null && internals == null)
                {
                    Utility.ComputeBoundingBox(points, out bbMin, out bbMax);
                    SetBB(bbMin, bbMax);
                }

                GridPoints.Capacity += points.Count;
                for (int i = 0; i < points.Count; i++)
                {
                    Point3D p = points[i];
                    // loops is null when no outer contour was given, so every free point is kept
                    // then.
                    if (loops == null || PointInPolygon(p))
                    {
                        var vertex = new MeshVertex(p, brMin, brRange, gridSize);
                        GridPoints.Add(vertex);
                        adjacency.Add(new LinkedList<LinkedListNode<DelaunayTriangle>>());
                    }
                }
            }
        }

        /// <summary>
        /// Calculate the triangles of the Delaunay triangulation of the specified 3D points.
        /// </summary>
        /// <param name="ecVertices">The vertices of the triangles.</param>
        /// <param name="ecTriangles">The triangles that make up the Delaunay triangulation.</param>
        public virtual void Triangulate(out Point3D[] ecVertices, out IndexTriangle[] ecTriangles)
        {
            // Runs without a worker, and the returned flag is not checked.
            TriangulateInternal(null, null);

            // Creation of triangles
            ecVertices = new Point3D[GridPoints.Count];
            // Output vertex i is grid point i, so the triangle indices need no remapping.
            for (int i = 0; i < GridPoints.Count; i++) ecVertices[i] = (Point3D)GridPoints[i].due;

            ecTriangles = new IndexTriangle[this.triangles.Count];

            int count = 0;
            // An empty triangle list leaves ecTriangles as a zero-length array.
            if (this.triangles.First != null)
            {
                var node = this.triangles.First;

                do
                {
                    var t = node.Value;
                    ecTriangles[count++] = new IndexTriangle(t.V1, t.V2, t.V3);
                    node = node.Next;
                } while (node != null);
            }
        }

        /// <summary>
        /// Returns null when TriangulateInternal reports cancellation; otherwise wraps the grid
        /// points and triangles in a GMesh.
        /// </summary>
        protected virtual GMesh Triangulate(BackgroundWorker worker, DoWorkEventArgs doWorkEventArgs)
        {
            if (TriangulateInternal(worker, doWorkEventArgs)) return MakeMesh();

            return null;
        }

        protected GMesh MakeMesh()
        {
            GMesh m = new GMesh();
            m._meshNature = OutputType;

            // Probes the vertex type that OutputType produces: colored output requires a PointRGB,
            // and only the first grid point is checked for one.
            if (Utility.CreateVertex(OutputType, 0, 0, 0) is PointRGB && !(GridPoints[0].due is PointRGB))
                throw new Eyeshot.EyeshotException("To create a colored mesh, some points must be colored.");

            m._vertices = new Point3D[GridPoints.Count];
            for (int i = 0; i < GridPoints.Count; i++) m._vertices[i] = (Point3D)GridPoints[i].due;

            m.Triangles = new IndexTriangle[this.triangles.Count];

            int count = 0;
            if (this.triangles.First != null)
            {
                var node = this.triangles.First;

                do
                {
                    var t = node.Value;
                    // CreateTriangle picks the triangle type that matches OutputType; the indices
                    // are those of the triangle list.
                    m.Triangles[count++] = Utility.CreateTriangle(OutputType, t.V1, t.V2, t.V3);
                    node = node.Next;
                } while (node != null);
            }
            return m;

        }

        /// <summary>
        /// Calculate the triangles of the Delaunay triangulation of the specified 3D points each expressed by X and Y coordinates.
        /// </summary>
        protected bool TriangulateInternal(BackgroundWorker worker, DoWorkEventArgs doWorkEventArgs)
        {
            // With 10 grid points, pointsCount is 9 and the four corners added below get indices
            // 10 to 13, which is why pointsCount+1 to pointsCount+4 name them.
            int pointsCount = GridPoints.Count - 1; // index of the last input point

            // triangles is null only in the free-point case; in the contour case ProcessContours
            // has already seeded it.
            bool firstSeries = (triangles == null);
            if (firstSeries)
            {
                // Create a "big enough" super-triangle that contains the bounding box
                triangles = new LinkedList<DelaunayTriangle>();

                // Corners are given directly in grid coordinates (0,0), (gridSize,0),
                // (gridSize,gridSize) and (0,gridSize), so the two triangles span the whole grid
                // square.
                GridPoints.Add(new MeshVertex(0, 0, brMin, brRange, gridSize));
                GridPoints.Add(new MeshVertex(gridSize, 0, brMin, brRange, gridSize));
                GridPoints.Add(new MeshVertex(gridSize, gridSize, brMin, brRange, gridSize));
                GridPoints.Add(new MeshVertex(0, gridSize, brMin, brRange, gridSize));

                // Rebuilt with one list per grid point, including the four corners, replacing any
                // list left by ProcessContours.
                adjacency = new List<LinkedList<LinkedListNode<DelaunayTriangle>>>(); // for each Point knows which triangles have it as an apex
                for (int i = 0; i < GridPoints.Count; i++) adjacency.Add(new LinkedList<LinkedListNode<DelaunayTriangle>>());

                // Add the triangles that cover all the points
                var first = new DelaunayTriangle(pointsCount + 1, pointsCount + 2, pointsCount + 3);
                // Both triangles run counterclockwise in grid coordinates, each with doubled
                // signed area gridSize squared, which matches the positive-area rule of
                // MakeTriangles.
                var firstNode = this.triangles.AddLast(first);
                adjacency[pointsCount + 1].AddLast(firstNode);
                adjacency[pointsCount + 2].AddLast(firstNode);
                adjacency[pointsCount + 3].AddLast(firstNode);

                var second = new DelaunayTriangle(pointsCount + 1, pointsCount + 3, pointsCount + 4);
                var secondNode = this.triangles.AddLast(second);
                adjacency[pointsCount + 1].AddLast(secondNode);
                adjacency[pointsCount + 3].AddLast(secondNode);
                adjacency[pointsCount + 4].AddLast(secondNode);
            }

            // In the free-point case only the input points 0..pointsCount are inserted, not the
            // corners; in the contour case every grid point is offered and those already in seed
            // triangles are skipped.
            if (!ProcessTriangulation(0, firstSeries ? pointsCount + 1 : GridPoints.Count, triangulatingText, true, worker, doWorkEventArgs))
            {
                // On cancellation the enclosing square is left in place and the caller gets no
                // mesh.
                return false;
            }

            if (firstSeries)
            {
                //Removal of triangles using a vertex of the bounding box.
                LinkedListNode<DelaunayTriangle> current = triangles.First;
                // Every triangle that touches a corner index (greater than pointsCount) is removed
                // from triangles and from the adjacency lists of its corners.
                do
                {
                    DelaunayTriangle triangle = current.Value;
                    //Storing next node before removing current so that the loop will not end.
                    LinkedListNode<DelaunayTriangle> next = current.Next;
                    if (triangle.V1 > pointsCount || triangle.V2 > pointsCount || triangle.V3 > pointsCount)
                    {
                        triangles.Remove(current);
                        adjacency[triangle.V1].Remove(current);
                        adjacency[triangle.V2].Remove(current);
                        adjacency[triangle.V3].Remove(current);
                    }
                    current = next;
                } while (current != null);

                // The corners are the last four entries of both lists, so dropping them keeps the
                // indices of the remaining triangles valid.
                GridPoints.RemoveRange(GridPoints.Count - 4, 4);
                adjacency.RemoveRange(adjacency.Count - 4, 4);
            }

            return true;
        }

        /// <summary>
        /// Inserts grid points startFrom..endAt-1 one at a time: find the first triangle whose
        /// circumcircle holds the point, let ProcessTriangle carve the cavity while filling
        /// edgeBuffer, clear visited flags, let FldRcr adjust the buffer, then let MakeTriangles
        /// join the buffer edges to the point. Returns false as soon as progress reporting signals
        /// cancellation.
        /// </summary>
        protected bool ProcessTriangulation(int startFrom, int endAt, string title, bool checkInside, BackgroundWorker worker, DoWorkEventArgs doWorkEventArgs)
        {
            int i;
            LinkedListNode<DelaunayTriangle> current;
            // For each point do...
            var edgeBuffer = new LinkedList<IndexLine>();
            for (i = startFrom; i < endAt; i++)
            {
                // A point that already has triangles is part of the mesh, for example a contour
                // vertex used by the ear-clipping seeds.
                if (adjacency[i].Count > 0) continue;

                MeshVertex p = GridPoints[i];
                long pX = p.duc;
                long pY = p.dud;

                // A point with the same duc/dud as an earlier one gets no triangles; it stays in
                // GridPoints with an empty adjacency list.
                if (ContainsCoincidentPoint(p, i)) continue;

                // Clear the edgeBuffer
                edgeBuffer.Clear();

                // Find the convex polygon boundary edges by least "expensive" Delaunay edge swapping test.
                current = triangles.First;
                // Linear scan; if no circumcircle holds the point, the loop ends with an empty
                // edge buffer, FldRcr returns at once and MakeTriangles adds nothing.
                do
                {
                    DelaunayTriangle t = current.Value;

                    MeshVertex p1 = GridPoints[t.V1];
                    MeshVertex p2 = GridPoints[t.V2];
                    MeshVertex p3 = GridPoints[t.V3];
                    // The start triangle only needs its circumcircle to hold the point, not the
                    // point itself.
                    if (PointInCircumcircle(pX, pY, p1.duc, p1.dud, p2.duc, p2.dud, p3.duc, p3.dud))
                    {
                        ProcessTriangle(pX, pY, edgeBuffer, current, 0, i);
                        break;
                    }

                    current = current.Next;
                } while (current != null);

                // Clearing here leaves every flag false for the next point, whose search skips
                // visited triangles.
                foreach (var t in triangles) t.visited = false;

                // "Flood" outward from the surroundingTriangle, testing each triangle's circumcircle.
                FldRcr(pX, pY, edgeBuffer);

                // Add new triangles for each edge edgeBuffer.
                MakeTriangles(i, edgeBuffer, checkInside);

                // Progress is the share of the range handled so far; for example the 50th point of
                // 200 from startFrom 0 reports 49 of 200.
                if (!UpdateProgressAndCheckCancelled(i - startFrom, GridPoints.Count - startFrom, title, worker, doWorkEventArgs)) return false;
            }

            UpdateProgressTo100(title, worker);

            return true;
        }

        /// <summary>
        /// Checks if a new point has the same coordinates of an existing Point.
        /// </summary>
        /// <param name="p">The new point.</param>
        /// <param name="count">The number of already existing points.</param>
        /// <returns>True if the coordinates are already present, false otherwise.</returns>
        private bool ContainsCoincidentPoint(MeshVertex p, int count)
        {
            for (int i = 0; i < count; i++)
            {
                MeshVertex v = GridPoints[i];
                if (v.duc == p.duc && v.dud == p.dud)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// "Flood" outward from the surroundingTriangle, testing each triangle's circumcircle.
        /// </summary>
        private void FldRcr(long pX, long pY, LinkedList<IndexLine> edges)
        {
            // Makes full passes over the edge buffer until a pass restores no triangle. For each
            // buffered edge, the owner triangle goes back into the mesh when testOrigin is
            // negative (cond1) or when it shares an edge, run the other way, with a triangle
            // already restored (cond2); its edges then leave the buffer and are recorded in
            // addedEdgesList.
            LinkedListNode<IndexLine> current;
            List<IndexLine> addedEdgesList = new List<IndexLine>();

            LinkedListNode<DelaunayTriangle> surroundingTriangle;
            bool stop;
            do
            {
                stop = false;

                current = edges.First;
                // An empty buffer ends the search, also once every edge has been removed.
                if (current == null) return;

                do // each edge in edge
                {
                    // ProcessTriangle only adds TriangleEdge entries, so the cast gives access to
                    // the owner triangle.
                    var edge = (TriangleEdge)current.Value;
                    Segment2D line = new Segment2D(new Point2D(GridPoints[edge.V1].duc, GridPoints[edge.V1].dud), new Point2D(GridPoints[edge.V2].duc, GridPoints[edge.V2].dud));

                    Vector2D u;

                    Point2D q = new Point2D(pX, pY);
                    double t = line.Project(q);
                    var pt = line.PointAt(t);
                    Vector2D w = Vector2D.Subtract(pt, q);

                    u = Vector2D.Subtract(line.P1, line.P0);

                    w.Normalize();
                    u.Normalize();
                    // w runs from the point to its projection on the edge line and u along the
                    // edge, both unit length, so points on opposite sides of the edge give
                    // testOrigin opposite signs.
                    var testOrigin = Vector2D.PerpDotProduct(w, u);

                    bool cond1 = testOrigin < 0;
                    bool cond2 = IsEdgeClockwiseReversedInTriangularSurroundingBounday(edge.OwnerTriangle, addedEdgesList);

                    if (cond1
                        || cond2
                        )
                    {
                        stop = true;

                        DelaunayTriangle currentTriangle = edge.OwnerTriangle;

                        addedEdgesList.Add(new IndexLine(currentTriangle.V1, currentTriangle.V2));
                        addedEdgesList.Add(new IndexLine(currentTriangle.V2, currentTriangle.V3));
                        addedEdgesList.Add(new IndexLine(currentTriangle.V3, currentTriangle.V1));

                        // The same triangle object that ProcessTriangle removed is appended again
                        // with fresh adjacency entries, undoing its removal.
                        surroundingTriangle = triangles.AddLast(currentTriangle);

                        adjacency[currentTriangle.V1].AddLast(surroundingTriangle);
                        adjacency[currentTriangle.V2].AddLast(surroundingTriangle);
                        adjacency[currentTriangle.V3].AddLast(surroundingTriangle);

                        edge.OwnerTriangle.visited = false;

                        // The owner's edges are looked up in the direction it stores them; edges
                        // already dropped from the buffer are simply not found.
                        var oppositeEdge = edges.Find(new IndexLine(edge.OwnerTriangle.V1, edge.OwnerTriangle.V2));
                        if (oppositeEdge != null) edges.Remove(oppositeEdge);

                        oppositeEdge = edges.Find(new IndexLine(edge.OwnerTriangle.V2, edge.OwnerTriangle.V3));
                        if (oppositeEdge != null) edges.Remove(oppositeEdge);

                        oppositeEdge = edges.Find(new IndexLine(edge.OwnerTriangle.V3, edge.OwnerTriangle.V1));
                        if (oppositeEdge != null) edges.Remove(oppositeEdge);
                    }

                    current = current.Next;
                } while (current != null);
            } while (stop);
        }

        /// <summary>
        /// True when any recorded edge equals one of the triangle's edges with its ends swapped,
        /// meaning the triangle borders a restored one across that edge. Example: recorded edge
        /// (5,7) and triangle (7,5,9) match, since 5 is V2 and 7 is V1.
        /// </summary>
        bool IsEdgeClockwiseReversedInTriangularSurroundingBounday(DelaunayTriangle surroundingTriangle, List<IndexLine> addedEdgesList)
        {
            foreach (var addedEdge in addedEdgesList)
            {
                if (addedEdge.V1 == surroundingTriangle.V2 && addedEdge.V2 == surroundingTriangle.V1)
                    return true;

                if (addedEdge.V1 == surroundingTriangle.V3 && addedEdge.V2 == surroundingTriangle.V2)
                    return true;

                if (addedEdge.V1 == surroundingTriangle.V1 && addedEdge.V2 == surroundingTriangle.V3)
                    return true;
            }

            return false;
        }

        /// <summary>
        /// Create new triangles using detected edges without crossing existing ones.
        /// </summary>
        /// <param name="pointIndex">Point index to construct triangles using <paramref name="edges"/></param>
        /// <param name="edges">Edges perimeter that will be converted into new triangles by joining <paramref name="pointIndex"/></param>
        private void MakeTriangles(int pointIndex, LinkedList<IndexLine> edges, bool coneckInside)
        {
            foreach (IndexLine edge in edges)
            {
                // Corner order (edge start, edge end, point) follows the direction of the buffer
                // edge.
                var triangle = new DelaunayTriangle(edge.V1, edge.V2, pointIndex);

                if (DBG_doesTriangleForceReverseEdge(triangle) > 0)
                {
                    // Create a triangle for each edge.
                    LinkedListNode<DelaunayTriangle> currentTriangle = triangles.AddLast(triangle);

                    adjacency[edge.V1].AddLast(currentTriangle);
                    adjacency[edge.V2].AddLast(currentTriangle);
                    adjacency[pointIndex].AddLast(currentTriangle);
                }
            }
        }

        /// <summary>
        /// Returns twice the signed area of the triangle in grid coordinates: positive for
        /// counterclockwise corners, zero when collinear. Example: (0,0), (1,0), (0,1) gives
        /// 0·(0−1)+1·(1−0)+0·(0−0)=1.
        /// </summary>
        private double DBG_doesTriangleForceReverseEdge(IndexTriangle t)
        {
            double V1x = GridPoints[t.V1].duc;
            double V1y = GridPoints[t.V1].dud;
            double V2x = GridPoints[t.V2].duc;
            double V2y = GridPoints[t.V2].dud;
            double V3x = GridPoints[t.V3].duc;
            double V3y = GridPoints[t.V3].dud;

            double ret = V1x * (V2y - V3y) +
                         V2x * (V3y - V1y) +
                         V3x * (V1y - V2y);

            return ret;
        }

        /// <summary>
        /// Marks the triangle visited whether or not it passes, so VisitNeighbor does not test it
        /// twice for the same point; only a triangle whose circumcircle holds (a,b) is carved out
        /// through ProcessTriangle.
        /// </summary>
        private void VisitTriangle(long a, long b, LinkedList<IndexLine> edges, LinkedListNode<DelaunayTriangle> node, int depth, int pointIndex)
        {
            DelaunayTriangle t = node.Value;
            t.visited = true;

            MeshVertex p1 = GridPoints[t.V1];
            MeshVertex p2 = GridPoints[t.V2];
            MeshVertex p3 = GridPoints[t.V3];
            if (PointInCircumcircle(a, b, p1.duc, p1.dud, p2.duc, p2.dud, p3.duc, p3.dud)) ProcessTriangle(a, b, edges, node, depth, pointIndex);
        }

        /// <summary>
        /// Searches a triangle that contains the two vertices <paramref name="a"/> and <paramref name="b"/> without containing <paramref name="c"/>.
        /// </summary>
        /// <param name="a">The first vertex of the edge</param>
        /// <param name="b">The second vertex of the edge</param>
        /// <param name="c">The vertex that must not be contained</param>
        /// <returns>The triangle containing the edge without containing <paramref name="c"/> vertex.</returns>
        private DelaunayTriangle FindRightDelaunayTriangle(int a, int b, int c)
        {
            //Searching among the triangles of <paramref name="a"/>
            foreach (var trianglesAdjacencyNode in adjacency[a])
            {
                var trianglesAdjacency = trianglesAdjacencyNode.Value;
                // The first match wins; null comes back when no triangle other than those
                // containing c uses the edge, as on the border of the mesh.
                if (trianglesAdjacency.V1 == b || trianglesAdjacency.V2 == b || trianglesAdjacency.V3 == b)
                    if (trianglesAdjacency.V1 != c && trianglesAdjacency.V2 != c && trianglesAdjacency.V3 != c)
                        return trianglesAdjacency;
            }
            //Searching among the triangles of <paramref name="b"/>
            foreach (var node in adjacency[b])
            {
                var n = node.Value;
                if (n.V1 == a || n.V2 == a || n.V3 == a)
                    if (n.V1 != c && n.V2 != c && n.V3 != c)
                        return n;
            }

            return null;
        }

        /// <summary>
        /// Internal recursive implementation for a triangle whose circumcircle contains the evaluated point.
        /// </summary>
        /// <param name="a">Evaluated point X</param>
        /// <param name="b">Evaluated point Y</param>
        /// <param name="edges">Existing edges list</param>
        /// <param name="node">Node of the evaluated triangle</param>
        /// <param name="depth">Recursion depth</param>
        /// <param name="pointIndex">Evaluated vertex</param>
        private void ProcessTriangle(long a, long b, LinkedList<IndexLine> edges, LinkedListNode<DelaunayTriangle> node, int depth, int pointIndex)
        {
            DelaunayTriangle triangle = node.Value;
            // Marked at once so the recursion through VisitNeighbor cannot re-enter this triangle.
            triangle.visited = true;

            DelaunayTriangle touchedTriangle;
            int otherVertex;
            // Fan triangles from each edge to the point; their signed areas tell which side of
            // each edge the point lies on, and zero means it lies on the edge line.
            IndexTriangle newTriangle1 = new IndexTriangle(triangle.V1, triangle.V2, pointIndex);
            IndexTriangle newTriangle2 = new IndexTriangle(triangle.V2, triangle.V3, pointIndex);
            IndexTriangle newTriangle3 = new IndexTriangle(triangle.V3, triangle.V1, pointIndex);

            // Set only when the point lies on an edge that has a neighbour, describing the second
            // half of the split neighbour; v4 stays 0 otherwise.
            IndexTriangle newTriangle4 = null;
            double v1 = (double)DBG_doesTriangleForceReverseEdge(newTriangle1);
            double v2 = (double)DBG_doesTriangleForceReverseEdge(newTriangle2);
            double v3 = (double)DBG_doesTriangleForceReverseEdge(newTriangle3);
            double v4 = 0.0;
            touchedTriangle = null;

            #region Region Process Edge Swap

            // A zero area means the point lies on that edge: the neighbor sharing the edge is involved too.
            if (v1 == 0)
            {
                // Search for the neighbor at edge V1 – V2 that does not contain V3
                touchedTriangle = FindRightDelaunayTriangle(triangle.V1, triangle.V2, triangle.V3);

                // otherVertex is the neighbour's corner off the shared edge, and the fan across
                // V1–V2 becomes (point,V1,other) plus (point,other,V2).
                if (touchedTriangle != null)
                {
                    if (touchedTriangle.V1 != triangle.V1 && touchedTriangle.V1 != triangle.V2)
                    {
                        otherVertex = touchedTriangle.V1;
                    }
                    else if (touchedTriangle.V2 != triangle.V1 && touchedTriangle.V2 != triangle.V2)
                    {
                        otherVertex = touchedTriangle.V2;
                    }
                    else
                    {
                        otherVertex = touchedTriangle.V3;
                    }

                    newTriangle1 = new IndexTriangle(pointIndex, triangle.V1, otherVertex);
                    v1 = (double)DBG_doesTriangleForceReverseEdge(newTriangle1);
                    newTriangle4 = new IndexTriangle(pointIndex, otherVertex, triangle.V2);
                    v4 = (double)DBG_doesTriangleForceReverseEdge(newTriangle4);
                }
            }
            // Same for edge V2–V3; if several edges give zero, the last one handled decides
            // touchedTriangle and newTriangle4.
            if (v2 == 0)
            {
                touchedTriangle = FindRightDelaunayTriangle(triangle.V2, triangle.V3, triangle.V1);

                if (touchedTriangle != null)
                {
                    if (touchedTriangle.V1 != triangle.V2 && touchedTriangle.V1 != triangle.V3)
                    {
                        otherVertex = touchedTriangle.V1;
                    }
                    else if (touchedTriangle.V2 != triangle.V2 && touchedTriangle.V2 != triangle.V3)
                    {
                        otherVertex = touchedTriangle.V2;
                    }
                    else
                    {
                        otherVertex = touchedTriangle.V3;
                    }

                    newTriangle2 = new IndexTriangle(pointIndex, triangle.V2, otherVertex);
                    v2 = (double)DBG_doesTriangleForceReverseEdge(newTriangle2);
                    newTriangle4 = new IndexTriangle(pointIndex, otherVertex, triangle.V3);
                    v4 = (double)DBG_doesTriangleForceReverseEdge(newTriangle4);
                }
            }
            if (v3 == 0)
            {
                touchedTriangle = FindRightDelaunayTriangle(triangle.V3, triangle.V1, triangle.V2);

                if (touchedTriangle != null)
                {
                    if (touchedTriangle.V1 != triangle.V3 && touchedTriangle.V1 != triangle.V1)
                    {
                        otherVertex = touchedTriangle.V1;
                    }
                    else if (touchedTriangle.V2 != triangle.V3 && touchedTriangle.V2 != triangle.V1)
                    {
                        otherVertex = touchedTriangle.V2;
                    }
                    else
                    {
                        otherVertex = touchedTriangle.V3;
                    }

                    newTriangle3 = new IndexTriangle(pointIndex, triangle.V3, otherVertex);
                    v3 = (double)DBG_doesTriangleForceReverseEdge(newTriangle3);
                    newTriangle4 = new IndexTriangle(pointIndex, otherVertex, triangle.V1);
                    v4 = (double)DBG_doesTriangleForceReverseEdge(newTriangle4);
                }
            }
            #endregion

            double vn1 = Math.Sign((double)v1);
            double vn2 = Math.Sign((double)v2);
            double vn3 = Math.Sign((double)v3);
            double vn4 = Math.Sign(v4);
            double signs = vn1 + vn2 + vn3 + vn4;
            // Each fan triangle adds +1 if positive, -1 if negative and 0 if degenerate, so the
            // branch is skipped only for a sum of -3 or -4. Example: a point strictly inside gives
            // 1+1+1+0=3; a point beyond two edges gives 1-1-1+0=-1 and still proceeds.
            if (signs >= -2)
            {
                // There is a vertex in the new triangle circumcircle (or vertex is inside old triangle) so we recurse

                // Replace edges by deleting opposite edge if present or insert it
                LinkedListNode<IndexLine> oppositeEdge = edges.Find(new IndexLine(triangle.V2, triangle.V1));
                // A removed neighbour stores a shared edge reversed, so finding the reversed pair
                // means the edge lies inside the cavity; otherwise a new TriangleEdge keeps this
                // triangle as its owner for FldRcr.
                if (oppositeEdge != null) edges.Remove(oppositeEdge);
                else edges.AddLast(new TriangleEdge(triangle.V1, triangle.V2, triangle));

                oppositeEdge = edges.Find(new IndexLine(triangle.V3, triangle.V2));
                if (oppositeEdge != null) edges.Remove(oppositeEdge);
                else edges.AddLast(new TriangleEdge(triangle.V2, triangle.V3, triangle));

                oppositeEdge = edges.Find(new IndexLine(triangle.V1, triangle.V3));
                if (oppositeEdge != null) edges.Remove(oppositeEdge);
                else edges.AddLast(new TriangleEdge(triangle.V3, triangle.V1, triangle));

                // Remove the surroundingTriangle from the list!
                triangles.Remove(node);

                // The edge neighbour found for a point on an edge is removed as well, and its
                // edges are merged into the buffer in the same way.
                if (touchedTriangle != null)
                {
                    // Replace edges by deleting opposite edge if present or insert it
                    oppositeEdge = edges.Find(new IndexLine(touchedTriangle.V2, touchedTriangle.V1));
                    if (oppositeEdge != null) edges.Remove(oppositeEdge);
                    else edges.AddLast(new TriangleEdge(touchedTriangle.V1, touchedTriangle.V2, triangle));

                    oppositeEdge = edges.Find(new IndexLine(touchedTriangle.V3, touchedTriangle.V2));
                    if (oppositeEdge != null) edges.Remove(oppositeEdge);
                    else edges.AddLast(new TriangleEdge(touchedTriangle.V2, touchedTriangle.V3, triangle));

                    oppositeEdge = edges.Find(new IndexLine(touchedTriangle.V1, touchedTriangle.V3));
                    if (oppositeEdge != null) edges.Remove(oppositeEdge);
                    else edges.AddLast(new TriangleEdge(touchedTriangle.V3, touchedTriangle.V1, triangle));

                    // Remove the first surroundingTriangle from the list!
                    LinkedListNode<DelaunayTriangle> touchedNode1 = triangles.Find(touchedTriangle);
                    // The neighbour's node is found by a linear search of triangles, since only
                    // the triangle object is at hand.
                    triangles.Remove(touchedNode1);
                    adjacency[touchedTriangle.V1].Remove(touchedNode1);
                    adjacency[touchedTriangle.V2].Remove(touchedNode1);
                    adjacency[touchedTriangle.V3].Remove(touchedNode1);
                }

                // Remove the surroundingTriangle from the list of every point that references it.
                adjacency[triangle.V1].Remove(node);
                adjacency[triangle.V2].Remove(node);
                adjacency[triangle.V3].Remove(node);

                // For each: go to the existing neighbor and visit
                if (adjacency[triangle.V1].Count > 0)
                    VisitNeighbor(a, b, triangle.V1, edges, depth + 1, pointIndex);
                // The Count guard matters because VisitNeighbor reads First without a null check.
                if (adjacency[triangle.V2].Count > 0)
                    VisitNeighbor(a, b, triangle.V2, edges, depth + 1, pointIndex);
                if (adjacency[triangle.V3].Count > 0)
                    VisitNeighbor(a, b, triangle.V3, edges, depth + 1, pointIndex);
            }
        }

        /// <summary>
        /// Visits each not yet visited triangle that has <paramref name="searchFromVertex"/> as an apex.
        /// </summary>
        private void VisitNeighbor(long a, long b, int searchFromVertex, LinkedList<IndexLine> edges, int depth, int pointIndex)
        {
            // Needs a non-empty list, which ProcessTriangle checks before calling; the recursion
            // gets deeper with each triangle carved out for the same point.
            LinkedListNode<LinkedListNode<DelaunayTriangle>> node = adjacency[searchFromVertex].First;

            do
            {
                if (!node.Value.Value.visited)
                {
                    VisitTriangle(a, b, edges, node.Value, depth, pointIndex);
                }
                node = node.Next;
            } while (node != null);
        }

        /// <summary>
        /// Returns true if the 2D point is contained within the contour loops.
        /// </summary>
        /// <param name="p">The 2D point.</param>
        /// <returns></returns>
        private bool PointInPolygon(Point3D p)
        {
            // Parity over all loops: inside the outer loop and no hole gives true; inside the
            // outer loop and one hole gives true xor true, which is false.
            bool odd = false;
            for (int i = 0; i < loops.Length; i++)
            {
                Point3D[] loop = loops[i];
                bool isHoleOdd = Utility.PointInPolygon((Point2D)p, (IList<Point2D>)loop);
                odd ^= isHoleOdd;
            }
            return odd;
        }

        // https://en.wikipedia.org/wiki/Delaunay_triangulation#Circumcircle_criterion
        private static bool PointInCircumcircle(double ax, double ay, double bx, double by, double cx, double cy, double dx, double dy)
        {
            // The tested point comes first (ax, ay) and the triangle corners after; a positive
            // result means inside when the corners are counterclockwise. Example: point (0,0) with
            // corners (1,0), (0,1), (-1,0) gives 1·(1·1−0·1) − 0 + 1·(0·0−(−1)·1) = 2, inside the
            // unit circle.
            double adx = bx - ax;
            double ady, bdx, bdy, aSum, bSum, cSum, dSum;
            double cdx = dx - ax;
            double cdy = dy - ay;

            ady = by - ay;
            bdx = cx - ax;
            bdy = cy - ay;

            aSum = ax * ax;
            bSum = ay * ay;
            // Each corner's squared length minus the point's, which equals the lifted-determinant
            // entry once the point's row is subtracted.
            double adxSum = bx * bx - aSum + (by * by - bSum);
            cSum = cx * cx - aSum + (cy * cy - bSum);
            dSum = dx * dx - aSum + (dy * dy - bSum);

            var res = adx * (bdy * dSum - cdy * cSum) - ady * (bdx * dSum - cdx * cSum) + adxSum * (bdx * cdy - cdx * bdy);
            bool isInsideTheCircumsfeere = res > 0;
            return isInsideTheCircumsfeere;
        }

        #endregion
    }
}
