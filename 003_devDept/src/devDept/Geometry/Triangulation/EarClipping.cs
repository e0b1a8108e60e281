using System;
using System.Collections.Generic;
using System.Xml;
using System.Diagnostics;
using devDept.Geometry.Entities;
using devDept.Eyeshot;
using System.Linq;

namespace devDept.Geometry.Triangulation
{
    /// <summary>
    /// Implements the EarClipping triangulation algorithm.<br />
    /// It's considered to be the simplest approach, also the slowest, O(n^2).
    /// </summary>
    [Obsolete("EarClipping class is deprecated, please use UtilityEx.Triangulate() method instead.")]
    public class EarClipping
	{
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        internal LinkedList<MeshVertex> Ring;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private HoleEntry[] OrderedIndices;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int IndexCount;

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="outerLoop">Outer loop of the planar polygon. (Points must all have the same z-height).</param>
        /// <param name="innerLoops">List of the collection of inner loops in the planar polygon. (Points must all have the same z-height).</param>
        /// <param name="checkDir">Automatically establish the direction of the loops setting true.<br />
        /// [True = Outers are counter-clockwise, inners are clockwise]<br />
        /// [False = Outers are clockwise, inners are counter-clockwise]</param>
        public EarClipping(IList<Point2D> outerLoop, IList<IList<Point2D>> innerLoops, bool checkDir)
		{
			if (outerLoop == null) throw new ArgumentException("outerLoop cannot be null.", "outerLoop");
			// Loops are expected closed, with the last point repeating the first, so the closing
			// copy is dropped later. A count of 3 is therefore only two distinct vertices and is
			// rejected.
			if (outerLoop.Count <= 3) throw new ArgumentException("outerLoop must have at least 3 distinct vertices.", "outerLoop");

            if(checkDir) Utility.CheckDir(outerLoop, innerLoops);

			MeshVertex[] EoriginalIndices_arr;
			MeshVertex[][] EinnersOriginalIndices_arr_arr;
			PopulateLists(outerLoop, innerLoops, out EoriginalIndices_arr, out EinnersOriginalIndices_arr_arr);

            // Uses index mode: every outer vertex is renumbered by its position in the ring, and
            // hole vertices get new indices starting at IndexCount.
            Triangulate(EoriginalIndices_arr, EinnersOriginalIndices_arr_arr, false);
		}

        internal EarClipping(List<GridPoint2> outerLoop, List<List<GridPoint2>> innerLoops, IntegerGrid grid)
        {
            int pos = 0;
            int i;
            int j;

            MeshVertex[] OIL;
            MeshVertex[][] IOILs;

            OIL = new MeshVertex[outerLoop.Count];

            for (i = 0; i < outerLoop.Count; i++)
            {
                OIL[i] = new MeshVertex(pos++, outerLoop[i].X, outerLoop[i].Y, grid);
            }
            
            if (innerLoops != null && innerLoops.Count > 0)
            {
                IOILs = new MeshVertex[innerLoops.Count][];

                for (i = 0; i < innerLoops.Count; i++)
                {
                    IOILs[i] = new MeshVertex[innerLoops[i].Count];
                    for (j = 0; j < innerLoops[i].Count; j++)
                    {
                        IOILs[i][j] = new MeshVertex(pos++, innerLoops[i][j].X, innerLoops[i][j].Y, grid);
                    }
                }
            }
            else
                IOILs = null;

            Triangulate(OIL, IOILs, false, grid);
        }

        internal EarClipping(IList<MeshVertex> OIL, IList<IList<MeshVertex>> IOILs, bool UseListForTriangles)
        {
            Triangulate(OIL, IOILs, UseListForTriangles);
        }

		/// <summary>
		/// Constructor.
		/// </summary>
        /// <param name="fileName">The file name with which to read the xml file that holds Outer and Inners loops.</param>
		public EarClipping(string fileName)
		{
			Point2D[] EouterLoop_arr;
			Point2D[][] EinnerLoops_arr_arr;
			GetListsFromXml(fileName, out EouterLoop_arr, out EinnerLoops_arr_arr);

			MeshVertex[] EoriginalIndices_arr;
			MeshVertex[][] EinnersOriginalIndices_arr_arr;
			PopulateLists(EouterLoop_arr, EinnerLoops_arr_arr, out EoriginalIndices_arr, out EinnersOriginalIndices_arr_arr);

            Triangulate(EoriginalIndices_arr, EinnersOriginalIndices_arr_arr, false);
		}

        private static void PopulateLists(
            IList<Point2D> outerLoop,
            IList<IList<Point2D>> innerLoops,
            out MeshVertex[] outerList,
            out MeshVertex[][] innerList)
        {
            int pos = 0;

			outerList = new MeshVertex[outerLoop.Count];

			for (int i = 0; i < outerLoop.Count; i++)
			{
				outerList[i] = new MeshVertex(pos++, outerLoop[i]);
			}

			if (innerLoops != null && innerLoops.Count > 0)
			{
				innerList = new MeshVertex[innerLoops.Count][];

				for (int i = 0; i < innerLoops.Count; i++)
				{
					innerList[i] = new MeshVertex[innerLoops[i].Count];
					for (int j = 0; j < innerLoops[i].Count; j++)
					{
						innerList[i][j] = new MeshVertex(pos++, innerLoops[i][j]);
					}
				}
			}
			else
				innerList = null;
        }

		private void Triangulate(IList<MeshVertex> outerLoop, IList<IList<MeshVertex>> innerLoops, bool useListForTriangles)
		{
			// The grid is built from the outer loop's bounds only. Holes lie inside the outer
			// boundary, so their points also map into the grid.
			IntegerGrid CurrentGrid = SetupGrid(outerLoop, innerLoops);
            Triangulate(outerLoop, innerLoops, useListForTriangles, CurrentGrid);
        }

        private void Triangulate(
            IList<MeshVertex> outerLoop, 
            IList<IList<MeshVertex>> innerLoops,
            bool useListForTriangles,
            IntegerGrid CurrentGrid)
        {

			if (innerLoops != null && innerLoops.Count > 0)
			{
				OrderedIndices = new HoleEntry[innerLoops.Count];

                int ii;
                MeshVertex maxVert;
                int maxIndex;

                for (ii = 0; ii < innerLoops.Count; ii++)
				{
                    maxIndex = GetMaxVertexOfLoop(innerLoops[ii], out maxVert);
                    OrderedIndices[ii] = new HoleEntry(maxIndex, ii, maxVert);
				}
				
				VertexComparer li = new VertexComparer();
				Array.Sort(OrderedIndices, li);
			}
			
			Ring = SetupLinkedList(outerLoop, innerLoops, useListForTriangles, CurrentGrid);

		}

        private IntegerGrid SetupGrid(IList<MeshVertex> outerLoop, IList<IList<MeshVertex>> innerLoops)
        {
            // The minimum starts at MaxValue and the maximum at MinValue, so the first point
            // always replaces both.
            Point2D MINp = Point2D.MaxValue;
            Point2D MAXp = Point2D.MinValue;

            SetMinMaxPoints(outerLoop, outerLoop.Count, MINp, MAXp);

            // All later geometry tests run on these grid coordinates, not on the real ones, which
            // gives every input the same fixed scale.
            IntegerGrid CurrentGrid = new IntegerGrid(524288, MINp, MAXp);

            SnapToGridAndBuildLinks(CurrentGrid, outerLoop);

            if (innerLoops != null)
            {
                for (int i = 0; i < innerLoops.Count; i++)
                {
                    SnapToGridAndBuildLinks(CurrentGrid, innerLoops[i]);
                }
            }
            return CurrentGrid;
        }

        private static void SetMinMaxPoints(IList<MeshVertex> loop, int Length, Point2D MINp, Point2D MAXp)
        {
            for (int i = 0; i < Length; i++)
            {
                var e = loop[i];
                double[] coords = e.ToArray();

                if (coords[0] < MINp.X)
                    MINp.X = coords[0];
                if (coords[0] > MAXp.X)
                    MAXp.X = coords[0];

                if (coords[1] < MINp.Y)
                    MINp.Y = coords[1];
                if (coords[1] > MAXp.Y)
                    MAXp.Y = coords[1];
            }
        }

        /// <summary>
        /// This is an EarClipping specific function.<br />
        /// It scales a list from Vertex level ---> Grid level, 
        /// where Vertex level the coords are real range, and Grid level are (1 to gridX/Y).<br /> 
        /// By doing this it provides a common unit of measurement and is easier to check collisions.
        /// </summary>
        private bool SnapToGridAndBuildLinks(IntegerGrid grid, IList<MeshVertex> listIndex)
        {
            bool res = true;

			for (int i = 0; i < listIndex.Count; i ++)
			{
				MeshVertex currentPoint = listIndex[i];

                grid.ScaleToGrid(currentPoint.ScaledPoint2d.X, currentPoint.ScaledPoint2d.Y, out currentPoint.IntegerX, out currentPoint.IntegerY);
			}

            return res;
        }
		
        private LinkedList<MeshVertex> SetupLinkedList(IList<MeshVertex> outerLoop, IList<IList<MeshVertex>> innerLoops, bool useListForTriangles, IntegerGrid grid)
        {
			Ring = new LinkedList<MeshVertex>();
            //Start to warp the inners into the outer loop

            LinkedListNode<MeshVertex> searchNode;
            MeshVertex leftmostPoint;
            List<LinkedListNode<MeshVertex>> matching;
            int i, j;
            var ListMax = grid.GridMax;
            var ListMin = grid.GridMin;
            var dim = new Size2D(ListMax.X - ListMin.X, ListMax.Y - ListMin.Y).Diagonal;

            //Add the first loop, the outerloop, to the current list
            if (!useListForTriangles)
			{
                // The last point is skipped because it is the closing copy of the first. Any point
                // equal to its successor is also skipped, so the ring never holds a zero-length
                // edge.
                for (j = 0; j < outerLoop.Count - 1; j++)
                {
                    if (!MeshVertex.IsSame(outerLoop[j], outerLoop[j + 1]))
                    {
                        var point = outerLoop[j];
                        // OriginalIndex becomes the position in the ring, so outer indices run
                        // 0..Count-1 with no gaps even when duplicates were dropped.
                        point.OriginalIndex = Ring.Count;
                        Ring.AddLast(point);
                    }
                }
                // Hole vertices are numbered from here upward, after the outer vertices.
                IndexCount = Ring.Count;
            }
			else
			{
				for (j = 0; j < outerLoop.Count - 1; j ++)
				{
					if (!MeshVertex.IsSame(outerLoop[j], outerLoop[j + 1]))
					{
                        var point = outerLoop[j];
						Ring.AddLast(point);
					}
				}
			}


            if (innerLoops != null)
            {
                var SortedInners = new List<IList<MeshVertex>>(innerLoops.Count);

                for (j = 0; j < innerLoops.Count; j++)
                {
                    SortedInners.Add(innerLoops[j]);
                }

                LinkedListNode<MeshVertex> frontier = null;
                Point2D newPoint = null;
                // This point should always be a point of the most right one in the list of inner objects.
                // Note that the list has been sorted in descending order, so we get the first object in the list.
                for (i = 0; i < SortedInners.Count; i++)
                {
                    // OrderedIndices is sorted by descending X of each hole's rightmost vertex, so
                    // holes are joined from right to left. A hole that is further left can then
                    // bridge to a hole that is already joined.
                    var cStartBlock = OrderedIndices[i].StartBlock;
                    var cIndex      = OrderedIndices[i].Index;
                    leftmostPoint   = OrderedIndices[i].Vertex;

                    var xTest = leftmostPoint.IntegerX;
                    var yTest = leftmostPoint.IntegerY;

                    var maxX  = ListMax.X;

                    // A horizontal ray from the hole's rightmost vertex to the grid's right edge.
                    // The bridge target is the nearest ring edge or vertex that this ray meets.
                    var representativeLine = new Segment2D(xTest, yTest, maxX, leftmostPoint.IntegerY);

                    double distance;
                    double minDistance = double.MaxValue;
                    searchNode = Ring.Last;
                    // Walks the ring backwards. The segment tested runs from each node to its
                    // circular successor.
                    for (; searchNode != null; searchNode = searchNode.Previous)
                    {
                        var currentPoint = searchNode.Value;
                        var prevPoint = searchNode.CircularNext().Value;

                        var segm = new Segment2D(currentPoint.IntegerX, currentPoint.IntegerY, prevPoint.IntegerX, prevPoint.IntegerY);
                        distance = double.MaxValue;
                        LinkedListNode<MeshVertex> minPath = null;
                        Point2D intersectionPoint = null;

                        var sameY = currentPoint.IntegerY == leftmostPoint.IntegerY;

                        //
                        // Handle 0 length segment when point is in the same scalene with the representative point
                        //
                        var diffX = (currentPoint.IntegerX - leftmostPoint.IntegerX);
                        // This case covers a ring vertex lying exactly on the ray to the right of
                        // the hole point. Its distance is just the X difference.
                        if (diffX > 0 &&
                            sameY)
                        {
                            //
                            // Collect the nodes that share the index of the current point
                            //
                            LinkedListNode<MeshVertex> searchNode1 = Ring.First;
                            matching = new List<LinkedListNode<MeshVertex>>();
                            while (searchNode1 != null)
                            {
                                // After earlier holes are joined, the same vertex can appear
                                // several times in the ring because the bridge ends are
                                // duplicated. Every copy is gathered here so the right one can be
                                // chosen.
                                if (searchNode1.Value.OriginalIndex == searchNode.Value.OriginalIndex)
                                    matching.Add(searchNode1);

                                searchNode1 = searchNode1.Next;
                            }

                            if (matching.Count >= 1)
                            {
                                var isValid = true;

                                if (matching.Count > 1)
                                {
                                    //
                                    // Select the received minimum correct segment in line with the representative
                                    //
                                    isValid = false;

                                    var prevI = searchNode.CircularNext();

                                    for (int k = 0; k < matching.Count; k++)
                                    {
                                        if (matching[k] == searchNode)
                                        {
                                            if ((searchNode.Value.IntegerY < prevI.Value.IntegerY) ||
                                                (searchNode.Value.IntegerY == prevI.Value.IntegerY && leftmostPoint.IntegerY <= searchNode.Value.IntegerY)) 
                                            {
                                                //
                                                // Select the correct minimum distance when several segments exist on the same point
                                                //
                                                isValid = true;

                                                for (int h = k - 1; h >= 0; h--)
                                                {
                                                    prevI = matching[h].CircularNext();

                                                    if (matching[h].Value.IntegerY < prevI.Value.IntegerY)
                                                        isValid = false;
                                                }
                                                break;
                                            }
                                            else
                                            {
                                                // If the copy's edge is not the correct one, the
                                                // parity of its position among the copies decides.
                                                // This alternates between the two sides of a doubled
                                                // bridge.
                                                isValid = k % 2 == 1;
                                                break;
                                            }
                                        }
                                    }
                                }

                                if (isValid)
                                {
                                    distance = diffX;
                                    minPath = searchNode;
                                    intersectionPoint = new Point2D(searchNode.Value.IntegerX, searchNode.Value.IntegerY);
                                }
                            }
                        }
                        else if( currentPoint.IntegerY < leftmostPoint.IntegerY && 
                                 prevPoint.IntegerY  > leftmostPoint.IntegerY)
                        {
                            //Determine the distance from the source point
                            var res = Segment2D.Intersection(representativeLine, segm, out var intersection, out var intersection2, dim * 0.001);
                            if (res == segmentIntersectionType.Cross || res == segmentIntersectionType.Touch)
                            {
                                // Only hits to the right of the hole point count as candidates.
                                var diffX1 = intersection.X - leftmostPoint.IntegerX;
                                {
                                    if (diffX1 > 0)
                                    {
                                        distance = diffX1;
                                        var other = searchNode.CircularNext();

                                        if (searchNode.Value.IntegerX == other.Value.IntegerX)
                                        {
                                            // The bridge goes to an endpoint of the hit edge, not
                                            // to the intersection point itself. On a vertical edge
                                            // the lower end is taken, otherwise the end with the
                                            // larger X.
                                            minPath = searchNode.Value.IntegerY < other.Value.IntegerY ? searchNode : other;
                                        }
                                        else
                                            minPath = searchNode.Value.IntegerX > other.Value.IntegerX ? searchNode : other;

                                        intersectionPoint = intersection;
                                    }
                                }
                            }
                        }

                        // Keeps the nearest hit over all ring edges.
                        if (distance < minDistance)
                        {
                            minDistance = distance;
                            frontier = minPath;
                            newPoint = intersectionPoint;
                        }
                    }

                    // Reflex flags must be current before the visibility test below, because the
                    // ring has grown with each hole already joined.
                    CalculateIsReflexList();

                    //We need the minimum distance, the point to be visible from the source and
                    // to order the points so that they are visited in a "correct" order (see below)

                    var dh = new SortedList<double, LinkedListNode<MeshVertex>>();

                    LinkedListNode<MeshVertex> henode = Ring.First;

                    for (; henode != null; henode = henode.Next)
                    {
                        // The bridge from the hole point to the chosen endpoint can be blocked
                        // only by a reflex vertex inside the triangle formed by the hole point,
                        // the ray hit and that endpoint.
                        if (henode.Value.IsReflex)
                        {
                            if (newPoint == null)
                                throw new EyeshotException("Error in EarClipping: Point2D is null");

                            var a = new[] {henode.Value.IntegerX - leftmostPoint.IntegerX,
                                           henode.Value.IntegerY - leftmostPoint.IntegerY};

                            var b = new[] {newPoint.X - leftmostPoint.IntegerX, 0};

                            var cross = (a[0] * b[1]) - (a[1] * b[0]);
                            var dot = (a[0] * b[0]) + (a[1] * b[1]);

                            // The angle between the direction to the vertex and the ray. The
                            // vertex with the smallest angle is visible from the hole point.
                            var angVtoX = Math.Abs(Math.Atan2(cross, dot));

                            if (Utility.PointInTriangle(henode.Value.IntegerX, henode.Value.IntegerY, leftmostPoint.IntegerX, leftmostPoint.IntegerY,
                                                        newPoint.X, newPoint.Y, 
                                                        frontier.Value.IntegerX, frontier.Value.IntegerY))
                            {
                                // Two vertices at the same angle: the nearer one is kept, because
                                // the farther one lies behind it.
                                if (dh.ContainsKey(angVtoX))
                                {
                                    var dist = MeshVertex.GetDistanceSquared(leftmostPoint, henode.Value);
                                    var dist2 = MeshVertex.GetDistanceSquared(leftmostPoint, dh[angVtoX].Value);

                                    if (dist < dist2)
                                    {
                                        dh.Remove(angVtoX);
                                        dh.Add(angVtoX, henode);
                                    }
                                }
                                else
                                {
                                    dh.Add(angVtoX, henode);
                                }
                            }
                        }
                    }

                    //Need to select the first vertex to use during the triangulation
                    //for the current energing.
                    //Select the right one form the all set possible.
                    if (dh.Count > 0)
                    {
                        // SortedList keeps its keys in ascending order, so index 0 is the vertex
                        // with the smallest angle. With no blocking vertex, the endpoint found by
                        // the ray search is kept.
                        frontier = dh.Values[0];
                    }

                    if (frontier == null)
                        throw new EyeshotException("Error in EarClipping: Point2D is null");

                    //Need to reorder the points.
                    //This will create an implicit path that goes two times along the same
                    //segment but in the opposite directions. The problem with it is that 
                    //it generates a problem when there are more than one holes, because at
                    //the moment the node is reashed a full cicle has already been done.
                    //i.e: the algorithm will end in this situation "A -> B -> B -> A -> C -> C -> A"
                    //while it is expected to be "A -> B -> C -> A".


                    //We select the frontier node as "the firstnode"
                    searchNode = frontier;
                    LinkedListNode<MeshVertex> lastNode = searchNode;

                    //We create an index for the index triangle construction, by reordering the innerLoop
                    var loop = SortedInners[cIndex];

                    int z = 0;

                    // Each hole has Count-1 distinct points, because the closing copy is not
                    // counted. They are spliced in starting at the hole's rightmost vertex.
                    for (int jx = 0; jx < loop.Count - 1; jx++)
                    {
                        //Find which value we are currently processing with a wrap around counting
                        int ij = cStartBlock + jx;
                        // Wraps around while skipping index 0. For example, with Count 5 and a
                        // start of 3, the indices are 3, 4, 1, 2, and index 4 is the closing copy
                        // of index 0.
                        if (ij > loop.Count - 1)
                            ij -= loop.Count - 1;

                        MeshVertex currPoint = loop[ij]; //value to process

                        // A hole point that coincides with the bridge node is not inserted, so no
                        // zero-length edge is created.
                        if (!MeshVertex.IsSame(searchNode.Value, currPoint))
                        {
                            if (useListForTriangles)
                                Ring.AddAfter(searchNode, currPoint);
                            else
                                Ring.AddAfter(searchNode, new MeshVertex(IndexCount + z, currPoint));

                            searchNode = searchNode.Next;

                            z++;
                        }
                    }

                    //Note: This is the second copy of the loop index. (second to produce duplicate vertices index)
                    if (useListForTriangles)
                        Ring.AddAfter(searchNode, new MeshVertex(leftmostPoint.OriginalIndex, leftmostPoint)); //leftmost point !!
                    else
                        Ring.AddAfter(searchNode, new MeshVertex(IndexCount, leftmostPoint)); //leftmost point !!

                    //
                    //================================================================
                    //Note3: Add two more points due to algorithm working


                    searchNode = searchNode.Next;
                    // The frontier vertex is duplicated with its own index. The path then runs
                    // frontier, hole loop, hole point, frontier, so the bridge is walked once in
                    // each direction and the ring stays one simple sequence.
                    Ring.AddAfter(searchNode, new MeshVertex(lastNode.Value.OriginalIndex, lastNode.Value));

                    if (!useListForTriangles)
                    {
                        // Raises IndexCount past the indices just handed out, so the next hole
                        // starts numbering after them.
                        if (IndexCount < lastNode.Value.OriginalIndex)
                            IndexCount = lastNode.Value.OriginalIndex;
                        if (IndexCount < IndexCount + z)
                            IndexCount += z;
                    }
                }
            }

            if (useListForTriangles)
            {
                // In list mode, indices come from the caller. The vertex array must therefore be
                // one larger than the highest index found.
                IndexCount = 0;

                foreach (MeshVertex cpoint in Ring)
                {
                    if (cpoint.OriginalIndex > IndexCount)
                        IndexCount = cpoint.OriginalIndex;
                }
                IndexCount += 1;
            }

			return Ring;
		}

		internal IndexTriangle[] EarClip(Point2D[] vertices)
		{
            // An empty ring gives no triangles. The later loops assume at least one node.
            if (Ring.Count == 0)
                return new IndexTriangle[0];

            // 0) Find ears and make a circularly-linked list of them 
            // Note: Because we've got internally connected lists, we don't need to do the initialisation step
            // as this step accomplishes the same thing.
            CalculateIsReflexList();

            //Define the next step variables:
            LinkedListNode<MeshVertex> EarNode;
            LinkedListNode<MeshVertex> PreviousNode, NextNode, TestNode;
            LinkedListNode<MeshVertex> CurrentReference;

            // We will process this list of vertices. Until we finish.
            var triangles = new List<IndexTriangle>(Ring.Count);
                       
            EarNode = Ring.First;

            int v1, v2, v3;
            bool pointInside;

            int ii = 0;
            //Until the node has not gone through a complete cicle
            do
            {
                //Check all the vertexes from the first to the last for collision.
                if (!EarNode.Value.IsReflex)
                {
                    PreviousNode = EarNode.CircularPrevious();
                    CurrentReference = EarNode;
                    NextNode = EarNode.CircularNext();

                    pointInside = false;

                    TestNode = Ring.First;

                    //Check for collisions: scorro points
                    do
                    {
                        // Points are compared by OriginalIndex, not by node. The duplicated bridge
                        // copies share an index with the triangle corners, so they never block
                        // their own ear.
                        if (TestNode.Value.OriginalIndex != PreviousNode.Value.OriginalIndex &&
                            TestNode.Value.OriginalIndex != CurrentReference.Value.OriginalIndex &&
                            TestNode.Value.OriginalIndex != NextNode.Value.OriginalIndex &&

                            PointInsideTriangle(
                                TestNode.Value.IntegerX, TestNode.Value.IntegerY,
                                PreviousNode.Value.IntegerX, PreviousNode.Value.IntegerY,
                                CurrentReference.Value.IntegerX, CurrentReference.Value.IntegerY,
                                NextNode.Value.IntegerX, NextNode.Value.IntegerY))
                        {
                            //Break because we found a point inside the triangle 
                            //going to next triangle
                            pointInside = true;
                            break;
                        }

                        TestNode = TestNode.Next;

                    } while (TestNode != null);

                    if (!pointInside)
                    {
                        //If no point inside, then it's an ear.
                        //Grab the vertex index to use it shortly.
                        v1 = CurrentReference.Value.OriginalIndex;	//radius vertex
                        v2 = NextNode.Value.OriginalIndex;			//tip vertex
                        v3 = PreviousNode.Value.OriginalIndex;		//checking vertex
      
                        // Ears whose corners share an index come from the doubled bridge and have
                        // zero area. They are removed from the ring but give no triangle.
                        if (v1 != v2 && v2 != v3 && v1 != v3)
                        {

                            triangles.Add(new IndexTriangle(v1, v2, v3)); //Finally add indices to the list.
                        }

                        //Reset the test, so the "next" vertex in the circulary linked list is set in the EarNode as the new process vertex
                        //Check for collision of next to last point as well -> can have illegal triangles if we skip this test here.
                        ii = 0;

                        LinkedListNode<MeshVertex> PP = EarNode.CircularPrevious();

                        Ring.Remove(EarNode);

                        // Steps back to the previous node, so the CircularNext at the bottom of
                        // the loop lands on the vertex that followed the clipped ear.
                        EarNode = PP;

                        // Only the two neighbours of the removed vertex change their angle, so
                        // only they need a new reflex test.
                        CalculateIsReflex(EarNode);
                        CalculateIsReflex(EarNode.CircularNext());
                    }
                }
               
                EarNode = EarNode.CircularNext();
            } while(ii++ <= Ring.Count * 2 && Ring.Count > 3); //Note those runs cover the worst possible scenario

            // we have only 3 items left, so we assume that's our last triangle
            if (Ring.Count == 3)
            {
                triangles.Add(new IndexTriangle(
                    Ring.First.Value.OriginalIndex,
                    Ring.First.Next.Value.OriginalIndex,
                    Ring.Last.Value.OriginalIndex));
            }

            var res = triangles.ToArray();
            // The flips change the triangles in place.
            ReshapeEdgeIfNeeded(vertices, res);

            return res;
        }

        /// <summary>
        /// Triangulates a planar polygon and returns the computed vertices and triangles.
        /// </summary>
        /// <param name="ecVertices">Vertices of the tessellation.</param>
        /// <param name="ecTriangles">Triangles of the tessellation. They are defined by the indexes of the three vertices forming the triangle.</param>
        public void Triangulate(out Point2D[] ecVertices, out IndexTriangle[] ecTriangles)
		{
            // Sized by IndexCount. Every OriginalIndex in the ring must be below it. Duplicate
            // bridge nodes write the same point to the same slot.
            ecVertices = new Point2D[IndexCount];
            foreach (MeshVertex point in Ring)
            {
                ecVertices[point.OriginalIndex] = point.ScaledPoint2d;
            }

            ecTriangles = EarClip(ecVertices);
        }

        private void ReshapeEdgeIfNeeded(Point2D[] vertices, IndexTriangle[] triangles)
        {
            //worklists
            LinkedListNode<SharedEdge> edgeNode;
            int v1, v2, v3, extV1, extV2;
            LinkedList<SharedEdge>[] edges; // with no duplicates
            // Each edge is stored once, under its lower vertex index, together with the one or two
            // triangles that use it.
            Utility.GetEdgesWithoutDuplicates(triangles, vertices.Length, out edges);

            //control variables
            bool swapOccured = true;
            // Repeats full passes until a pass makes no flip, because one flip can make a
            // neighbouring edge flippable.
            while (swapOccured)
            {

                //iterating over each edges
                swapOccured = false;
                for (v1 = 0; v1 < edges.Length; v1++)
                {
                    edgeNode = edges[v1].First;
                    v2 = v1;

                    while (edgeNode != null)
                    {

                        extV2 = edgeNode.Value.Mum;
                        extV1 = edgeNode.Value.Dad;
                        v3 = edgeNode.Value.V2;

                        // Dad is -1 for a boundary edge that belongs to a single triangle, and
                        // such an edge is never flipped.
                        if (extV1 != -1)
                        {
                            int opposite1 = triangles[extV2].GetThirdVertex(v2, v3);
                            int opposite2 = triangles[extV1].GetThirdVertex(v2, v3);

                            //check if it is convex
                            if (!IsConvex(v2, v3, opposite1, opposite2, vertices))
                            {
                                //swap here
                                this.Swap(triangles[extV2],
                                    triangles[extV1],
                                    v2,
                                    v3,
                                    opposite1,
                                    opposite2,
                                    edges);
                                swapOccured = true;
                            }
                        }
                        edgeNode = edgeNode.Next;
                    }    
                }
            }
        }
        
        private void Swap(IndexTriangle t1, IndexTriangle t2, int p1, int p2, int p3, int p4, LinkedList<SharedEdge>[] edges)
        {
            //swap common edge
            t1.ReplaceVertexIndex(p2, p4);
            t2.ReplaceVertexIndex(p1, p3);

            //order alljust to use it as index
            int v1, v2;
            // The new edge is keyed by its lower index, in the same way as
            // GetEdgesWithoutDuplicates.
            Utility.GetMinMax(p3, p4, out v1, out v2);

            //get the element that i want to remove otherwise all the node pointers changes
            SharedEdge el = Utility.RemoveEdge(p1, p2, edges);

            //check if exist a movable edge already stored
            if (edges[v1] == null)
            {
                edges[v1] = new LinkedList<SharedEdge>();
            }

            //notify the new edge to the shared edge list
            var newSharedEdge = new SharedEdge();
            newSharedEdge.V2 = v2;
            newSharedEdge.Mum = el.Mum;
            newSharedEdge.Dad = el.Dad;
            edges[v1].AddLast(new LinkedListNode<SharedEdge>(newSharedEdge));

            // reconnect the existing edges
            this.OneEdgeSwapPointers(p3, p2, el.Mum, el.Dad, newSharedEdge.Dad, edges);
            this.OneEdgeSwapPointers(p1, p4, el.Mum, el.Dad, newSharedEdge.Mum, edges);
        }

        /// <summary>
        /// change the shared edges linked to the triangles is old edge has changed to the new edge
        /// </summary>
        private void OneEdgeSwapPointers(int v1To, int v2To, int meTriangle, int leftTriangle, int newLeftTriangle, LinkedList<SharedEdge>[] edges)
        {
            int vv0, vv1;
            Utility.GetMinMax(v1To, v2To, out vv0, out vv1);

            var si = Utility.GetEdge(vv0, vv1, edges);

            // Whichever side of the edge pointed at one of the two flipped triangles is replaced
            // by the new one.
            if (si.Mum == meTriangle || si.Mum == leftTriangle)
            {
                si.Mum = newLeftTriangle;
            }
            else
            {
                si.Dad = newLeftTriangle;
                return;
            }                      
        }

        private bool IsConvex(int q1, int q2, int q3, int q4, Point2D[] vertices)
        {
            // Angles at q3 and q4, each taken between q1 and q2, which are the ends of the shared
            // edge.
            var angle = Angle(q1, q3, q2, vertices) + Angle(q1, q4, q2, vertices);
            // A sum equal to PI within tolerance counts as convex. Cocircular quads are therefore
            // not flipped, which keeps the pass loop from swapping the same edge back and forth.
            return angle < Math.PI || Utility.AreEqual(angle, Math.PI, 2 * Math.PI);
        }

        private double Angle(int p0, int p1, int p2, Point2D[] vertices)
        {
            var a = Vector2D.Subtract(vertices[p0], vertices[p1]);
            var b = Vector2D.Subtract(vertices[p2], vertices[p1]);
            a.Normalize();
            b.Normalize();
            return Vector2D.AngleBetween(a, b);
		}

        internal void TriangulateIndices(out IndexTriangle[] triangles)
        {
            Point2D[] Vertices;
            Triangulate(out Vertices, out triangles);
        }

        /// <summary>
        /// Triangulates the polygon and returns the result as a GMesh of the specified nature.
        /// </summary>
        public GMesh Triangulate(GMesh.natureType meshNature)
        {
            var gMesh = new GMesh();

            // Setup the vertices
            gMesh.Vertices = new Point3D[IndexCount];

            if (meshNature == GMesh.natureType.MulticolorPlain || meshNature == GMesh.natureType.MulticolorSmooth)
            {
                foreach (MeshVertex point in Ring)
                {
                    gMesh.Vertices[point.OriginalIndex] = (Point3D)point.ScaledPoint2d;
                }
            }
            else
            {
                foreach (MeshVertex point in Ring)
                {
                    gMesh.Vertices[point.OriginalIndex] = new Point3D(point.ScaledPoint2d.X, point.ScaledPoint2d.Y);
                }
            }


            // Triangulate. 
            var	bufferIndexTris	= EarClip(gMesh.Vertices);
            gMesh._triangles = new IndexTriangle[bufferIndexTris.Length];

            for (int counter = 0; counter < bufferIndexTris.Length; counter ++)
            {
                var currentTriangle = bufferIndexTris[counter];
                gMesh.Triangles[counter] = Utility.CreateTriangle(meshNature, currentTriangle.V1, currentTriangle.V2, currentTriangle.V3);
            }

            return gMesh;
        }
        #region Utility functions

        //Checks whether the first point lies inside the triangle of the other three (using barycentric coordinates)
        private static bool PointInsideTriangle(double Cx, double Cy, double Ax, double Ay, double Bx, double By, double Cpx, double Cpy)
        {
            //Compute vector v0 = C - A  &  v1 = B - A  &  v2 = P - A
            var cav = new[] { Bx - Ax, By - Ay };
            var BAv = new[] { Cpx - Ax, Cpy - Ay };
            var PAv = new[] { Cx - Ax, Cy - Ay };

            // Compute bar coordinates
            var dot00 = (cav[0] * cav[0]) + (cav[1] * cav[1]);
            var dot01 = (cav[0] * BAv[0]) + (cav[1] * BAv[1]);
            var dot02 = (cav[0] * PAv[0]) + (cav[1] * PAv[1]);
            var dot11 = (BAv[0] * BAv[0]) + (BAv[1] * BAv[1]);
            var dot12 = (BAv[0] * PAv[0]) + (BAv[1] * PAv[1]);

            // For a collinear triangle the denominator is zero.
            var invDenom = 1d / ((dot00 * dot11) - (dot01 * dot01));
            var u = (dot11 * dot02 - dot01 * dot12) * invDenom;
            var v = (dot00 * dot12 - dot01 * dot02) * invDenom;

            // Check if point is in triangle
            if (u >= 0 && v >= 0 && (u + v <= 1))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Returns the vertex with the largest grid X. The closing copy is ignored, and on a tie
        /// the first vertex found wins.
        /// </summary>
        private static int GetMaxVertexOfLoop(IList<MeshVertex> loop, out MeshVertex HighestPointInList)
        {
            int leftmostPointIndex = -1;
            var max = double.MinValue;

            int loopLength = loop.Count - 1;
            for (int j = 0; j < loopLength; j++)
            {
                if (loop[j].IntegerX > max)
                {
                    max = loop[j].IntegerX;
                    leftmostPointIndex = j;
                }
            }

            HighestPointInList = loop[leftmostPointIndex];
            return leftmostPointIndex;
        }

		/// <summary>
		/// This function is responsible for maintaining the isReflex status of linked-list device
		/// </summary>
        private void CalculateIsReflexList()
		{
			var CurrentNode = Ring.First;  //retrieve the first EarNode
			do
			{
                CalculateIsReflex(CurrentNode);
                CurrentNode = CurrentNode.Next;
			} while (CurrentNode!= null);
		}

        private void CalculateIsReflex(LinkedListNode<MeshVertex> node)
        {
            MeshVertex Pposition = node.CircularPrevious().Value;
            MeshVertex Nposition = node.CircularNext().Value;

            double[] a = new double[] { node.Value.IntegerX - Pposition.IntegerX, node.Value.IntegerY - Pposition.IntegerY };
            double[] b = new double[] { Nposition.IntegerX - node.Value.IntegerX, Nposition.IntegerY - node.Value.IntegerY };

            var cross = (a[0] * b[1]) - (a[1] * b[0]);
            var dot = (a[0] * b[0]) + (a[1] * b[1]);
            var angVtoX = Math.Atan2(cross, dot);

            // Collinear vertices, where the angle is near zero, are treated as reflex, so they are
            // never clipped as ears.
            if (angVtoX < 0 || Math.Abs(angVtoX) < Utility.AngularTolerance)
            {
                node.Value.IsReflex = true;
            }
            else
                node.Value.IsReflex = false;
        }

        private sealed class VertexComparer : IComparer<HoleEntry>
        {
            public int Compare(HoleEntry x, HoleEntry y)
            {
                // The X comparison is negated to sort by descending X. Ties are broken by
                // ascending Y.
                var res = -(Utility.CompareWithoutTolerance(x.Vertex.IntegerX, y.Vertex.IntegerX));

                if (res != 0)
                    return res;
                else
                {
                    res = Utility.CompareWithoutTolerance(x.Vertex.IntegerY, y.Vertex.IntegerY);

                    return res;
                }
            }
        }
#endregion

        #region XML handling

        /// <summary>
        /// Writes the outer and inner loops to a xml file.
        /// </summary>
        /// <param name="fileName">Target filename.</param>
        /// <param name="outer">Outer loop.</param>
        /// <param name="inners">Collection of inner loops.</param>
        public void WriteXML(string fileName, IList<Point2D> outer, IList<IList<Point2D>> inners)
		{
			// A null encoding makes XmlTextWriter write UTF-8.
			var writer = new XmlTextWriter(fileName, null);	
			
			writer.WriteStartDocument(true);
			writer.Formatting = Formatting.Indented;
			writer.Indentation = 2;

			writer.WriteStartElement("polygon");
				
			WritePoints2Dcnt("outer", outer, writer);

			writer.WriteStartElement("inners");

			foreach (var inner in inners)
			{
				WritePoints2Dcnt("inner", inner, writer);
			}
				
			writer.WriteEndElement();
			writer.WriteEndElement();
			writer.Close();
		}

        internal void SaveXml(string fileName, List<GridPoint2> OL, List<List<GridPoint2>> IL)
        {
            var writer = new XmlTextWriter(fileName, null);

            writer.WriteStartDocument(true);
            writer.Formatting = Formatting.Indented;
            writer.Indentation = 2;

            writer.WriteStartElement("polygon");

            WritePoints2Dcnt("outer", OL, writer);

            writer.WriteStartElement("inners");

            foreach (var inner in IL)
            {
                WritePoints2Dcnt("inner", inner, writer);
            }

            writer.WriteEndElement();
            writer.WriteEndElement();
            writer.Close();
        }

        private void GetListsFromXml(string fileName, out Point2D[] outerLoop, out Point2D[][] innerLoops)
		{
			var doc = new XmlDocument();
			// Without a resolver, no external DTD or entity is loaded while the file is read.
			doc.XmlResolver = null;
			doc.Load(fileName);

			//outern Polygons
			var outerList = doc.GetElementsByTagName("outer");
			// Only the first "outer" element is read. It must exist, or the indexer fails.
			outerLoop = ReadPoints2DAsArray(outerList[0].ChildNodes);

			//inner Polygons
			var innerList = doc.GetElementsByTagName("inners");
			// Every child of the first "inners" element is read as one hole loop. A missing
			// "inners" element fails here.
			innerLoops = new Point2D[innerList[0].ChildNodes.Count][];

			for (var i = 0; i < innerList[0].ChildNodes.Count; i++)
			{
				var inner = innerList[0].ChildNodes[i];
				innerLoops[i] = ReadPoints2DAsArray(inner.ChildNodes);
			}
		}

		private Point2D[] ReadPoints2DAsArray(XmlNodeList points)
		{
			var pntList = new List<Point2D>();

			foreach (XmlNode pnt in points)
			{
				pntList.Add(ReadPoint2D(pnt));
			}

			return(pntList.ToArray());
		}

		private void WritePoints2Dcnt(string outerloopInnerloop, IEnumerable<Point2D> polyline, XmlTextWriter writer)
		{			
			writer.WriteStartElement(outerloopInnerloop);

			foreach (var p in polyline)
			{
				WritePoint("p", p, writer);
			}

			writer.WriteEndElement();			
		}

        private void WritePoints2Dcnt(string outerloopInnerloop, List<GridPoint2> polyline, XmlTextWriter writer)
        {
            writer.WriteStartElement(outerloopInnerloop);

            foreach (var p in polyline)
            {
                WritePoint("p", p, writer);
            }

            writer.WriteEndElement();
        }

        private void WritePoint(string point, Point2D p, XmlTextWriter writer)
		{
			writer.WriteStartElement(point);
			WriteCoordinate("x", p.X, writer);
			WriteCoordinate("y", p.Y, writer);
			writer.WriteEndElement();			
		}

        private void WritePoint(string point, GridPoint2 p, XmlTextWriter writer)
        {
            writer.WriteStartElement(point);
            WriteCoordinate("x", p.X, writer);
            WriteCoordinate("y", p.Y, writer);
            writer.WriteEndElement();
        }

        private void WriteCoordinate(string coordinate, double value, XmlTextWriter writer)
		{
			writer.WriteStartElement(coordinate);
			writer.WriteValue(value);
			writer.WriteEndElement();
		}

		private Point2D ReadPoint2D(XmlNode point)
		{
            // The first child is taken as x and the second as y. A point without a second child
            // gets y = 0.
            var x = XmlConvert.ToDouble(point.FirstChild.InnerText);
			var y = 0d;

			if (point.FirstChild.NextSibling != null)
				y = XmlConvert.ToDouble(point.FirstChild.NextSibling.InnerText);

			return new Point2D(x, y);
		}

        #endregion
    }
}
