/*
 * Computes Boolean combinations of planar regions. Curves are sampled into polygons, snapped onto
 * a shared IntegerGrid, and the resulting integer contours are clipped. PrepareClip turns curves
 * into Contour objects, each a linked list of GridVertex nodes. It then hands them to ClipPair to
 * combine one pair under a BooleanOp, or to ClipMany when cutter curves split a set of target
 * contours. Both paths first move vertices off the other contour's edges, classify each vertex as
 * inside or outside, and insert paired crossing nodes that point at each other through NextVertex;
 * tracing then walks one contour, jumps to the partner node at each crossing, and stops at a
 * visited node. The IsVisited, IsIntersection, IsEntering and NextVertex flags and grid.GridMin
 * are shared, mutated state, so the steps must run in the order ClipPair uses them, and Clip
 * clears that state and restores the input lists afterwards.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using devDept.Geometry;
using devDept.Geometry.Entities;

internal sealed partial class PolygonClipper
{
	/// <summary>
	/// Plain Euclidean distance; IntersectSegments uses it to turn the unrounded crossing point
	/// back into a fraction along each segment.
	/// </summary>
	private static double Distance(double x1, double y1, double x2, double y2)
	{
		return Math.Sqrt((x1 - x2) * (x1 - x2) + (y1 - y2) * (y1 - y2));
	}

	/// <summary>
	/// Tests two grid segments with the 2D cross-product form: t is the fraction along a1 to a2 and
	/// s the fraction along b1 to b2, and both must lie in [0, 1], so touching at an endpoint
	/// counts as a hit. For a1 (0,0), a2 (4,0), b1 (2,-2) and b2 (2,2), the denominator is 16, t
	/// and s are both 0.5, the point is (2,0), and paramA and paramB come out as 0.5. intersection
	/// is only assigned when true is returned. IsInsideContour uses this same test for its ray.
	/// </summary>
	private static bool IntersectSegments(GridVertex a1, GridVertex a2, GridVertex b1, GridVertex b2, ref double paramA, ref double paramB, ref GridVertex intersection)
	{
		// Cross product of the two direction vectors, formed in double so products of large grid
		// coordinates cannot overflow int. Zero means the segments are parallel or collinear, and
		// an overlapping collinear pair is then reported as no intersection.
		double denominator = (double)(a2.GridX - a1.GridX) * (double)(b2.GridY - b1.GridY) - (double)(a2.GridY - a1.GridY) * (double)(b2.GridX - b1.GridX);

		if (denominator == 0d)
			return false;

		double t = ((double)(b1.GridX - a1.GridX) * (double)(b2.GridY - b1.GridY) - (double)(b1.GridY - a1.GridY) * (double)(b2.GridX - b1.GridX)) / denominator;
		double s = ((double)(a2.GridY - a1.GridY) * (double)(b1.GridX - a1.GridX) - (double)(a2.GridX - a1.GridX) * (double)(b1.GridY - a1.GridY)) / denominator;

		// Rejecting values outside [0, 1] keeps the hit on both finite segments rather than on
		// their infinite lines.
		if (t < 0d || t > 1d || s < 0d || s > 1d)
			return false;

		// The point is placed on segment A from t, so it is exact until the rounding below.
		double x = a1.GridX + t * (a2.GridX - a1.GridX);
		double y = a1.GridY + t * (a2.GridY - a1.GridY);

		// paramA and paramB are rebuilt as distance ratios from the unrounded point; within range
		// they match t and s. They become the CurveParam sort keys that InsertSorted uses to order
		// several crossings on one edge.
		paramA = Distance(a1.GridX, a1.GridY, x, y) / Distance(a1.GridX, a1.GridY, a2.GridX, a2.GridY);
		paramB = Distance(b1.GridX, b1.GridY, x, y) / Distance(b1.GridX, b1.GridY, b2.GridX, b2.GridY);

		if (paramA > 1d || paramB > 1d)
			return false;

		// The crossing is snapped to the nearest grid point with Math.Round, so it can sit up to
		// half a unit off either segment.
		intersection = new GridVertex((int)Math.Round(x), (int)Math.Round(y));

		return true;
	}

	/// <summary>
	/// Runs one pair clip and then undoes its side effects on the inputs. The vertex arrays are
	/// copied before ClipPair because that call inserts crossing nodes into both linked lists and
	/// sets traversal flags. Afterwards every vertex of the result and of both inputs has its flags
	/// cleared, and each input gets a fresh list of its own vertices, dropping the inserted nodes.
	/// ResetFlags leaves GridX, GridY and the stored coordinates alone, so vertices moved off the
	/// other contour's edges keep their moved positions.
	/// </summary>
	private static IList<Contour> Clip(Contour first, Contour second, IntegerGrid grid, BooleanOp operation, double tolerance, out OutputKind kind)
	{
		// Orientation is fixed first so the snapshots below are taken in counter-clockwise order.
		// EnsureCounterClockwise may replace the list through ReverseOrder, which also swaps each
		// vertex's curves and flips IsForward.
		first.EnsureCounterClockwise();
		second.EnsureCounterClockwise();

		GridVertex[] firstVertices = first.ToArray();
		GridVertex[] secondVertices = second.ToArray();

		IList<Contour> result = ClipPair(first, second, operation, grid, tolerance, out kind);

		// Result vertices are clones made by AppendVertex, or whole input contours in the trivial
		// cases, so their copied traversal flags are cleared as well.
		result = ResetContours(result);

		// Traced contours are filled through AppendVertex, which does not update MinCorner and
		// MaxCorner, so the grid bounds used by IsStrictlyInside and IsOverlapping are computed
		// here.
		foreach (Contour contour in result)
			contour.RecalculateBounds();

		for (int i = 0; i < firstVertices.Length; i++)
			firstVertices[i].ResetFlags();

		for (int i = 0; i < secondVertices.Length; i++)
			secondVertices[i].ResetFlags();

		// Rebuilding the lists from the snapshots drops every crossing node FindIntersections
		// inserted, leaving each input with its own vertex objects in counter-clockwise order.
		first.SetVertices(new LinkedList<GridVertex>(firstVertices));
		second.SetVertices(new LinkedList<GridVertex>(secondVertices));

		return result;
	}

	private static IList<Contour> ResetContours(IList<Contour> contours)
	{
		foreach (Contour contour in contours)
			ResetContour(contour);

		return contours;
	}

	private static void ResetContour(Contour contour)
	{
		for (LinkedListNode<GridVertex> node = contour.GetVertices().First; node != null; node = node.Next)
			node.Value.ResetFlags();
	}

	/// <summary>
	/// Runs Clip with BooleanOp.Difference; kind reports which path ClipPair took, such as
	/// Contained from HandleTrivialCases or Regular for identical inputs.
	/// </summary>
	internal static IList<Contour> Intersect(Contour first, Contour second, IntegerGrid grid, double tolerance, out OutputKind kind)
	{
		return Clip(first, second, grid, BooleanOp.Difference, tolerance, out kind);
	}

	/// <summary>
	/// Runs Clip with BooleanOp.Union, where identical inputs return first and inputs with no
	/// contact return both contours.
	/// </summary>
	internal static IList<Contour> Union(Contour first, Contour second, IntegerGrid grid, double tolerance, out OutputKind kind)
	{
		return Clip(first, second, grid, BooleanOp.Union, tolerance, out kind);
	}

	/// <summary>
	/// Runs Clip with BooleanOp.Intersection and discards the OutputKind it reports.
	/// </summary>
	internal static IList<Contour> Subtract(Contour first, Contour second, IntegerGrid grid, double tolerance)
	{
		OutputKind kind;

		return Clip(first, second, grid, BooleanOp.Intersection, tolerance, out kind);
	}

	/// <summary>
	/// Clips curves against cutters and converts each result contour back into a curve on plane
	/// through GRegion.BuildContourCurve, skipping contours for which that returns null. The
	/// tolerance passed on is the one PrepareClip derived from the combined extents of all inputs.
	/// </summary>
	internal static IList<IGCurve> ClipCurves(IList<IGCurve> curves, Plane plane, IList<IGCurve> cutters, BooleanOp operation, out bool isClosed, out ClipResult result)
	{
		double tolerance;
		List<Contour> cutterContours;

		IList<Contour> contours = PrepareClip(curves, plane, cutters, operation, out isClosed, out tolerance, out cutterContours, out result);

		List<IGCurve> output = new List<IGCurve>();

		for (int i = 0; i < contours.Count; i++)
		{
			IGCurve curve = GRegion.BuildContourCurve(plane, contours[i], tolerance);

			if (curve != null)
				output.Add(curve);
		}

		// cutterContours is indexed in step with cutters, which holds because PrepareClip builds
		// one contour per cutter in the same order; this loop therefore needs a non-null cutters
		// list. A cutter whose vertices were walked during tracing has NeedsReplacement set by
		// ClipMany, and its entity then gets new EntityData.
		for (int i = 0; i < cutters.Count; i++)
		{
			if (cutterContours[i].NeedsReplacement)
				((GEntity)cutters[i]).EntityData = StringLookup.cvd(894752548);
		}

		return output;
	}

	/// <summary>
	/// Turns curves and optional cutters into contours on one shared grid and runs the clip. Every
	/// curve is sampled with a coarse chord tolerance into 3D points, 2D points in the XY frame of
	/// plane, and edge segments. The grid is then sized from the extents of all inputs together, so
	/// every contour uses the same integer scale and grid coordinates compare directly. With
	/// cutters the work goes to ClipMany, which may change isClosed and result; without them
	/// ClipPair combines contours[0] and contours[1] under operation, so at least two curves are
	/// needed.
	/// </summary>
	internal static IList<Contour> PrepareClip(IList<IGCurve> curves, Plane plane, IList<IGCurve> cutters, BooleanOp operation, out bool isClosed, out double tolerance, out List<Contour> cutterContours, out ClipResult result)
	{
		List<Contour> contours = new List<Contour>();
		Transformation transformation = new Identity();

		List<IList<IGCurve>> curveLists = new List<IList<IGCurve>>();
		List<IList<IList<Point3D>>> pointLists = new List<IList<IList<Point3D>>>();
		List<ContourData2> contourData = new List<ContourData2>();

		IList<IGCurve> segments;
		IList<IList<Point3D>> points3D;
		IList<IList<Point2D>> points2D;

		foreach (IGCurve curve in curves)
		{
			// The chord tolerance is computed separately for each curve from its own entity.
			double chordTolerance = Utility.CoarseSamplingTolerance((GEntity)curve);

			// The rotation maps plane onto Plane.XY; the cutter loop below reuses this same
			// transformation object rather than setting it again.
			transformation.Rotation(plane, Plane.XY);

			GRegion.ExtractCurvePolygons(transformation, curve, chordTolerance, out segments, out points3D, out points2D);

			pointLists.Add(points3D);
			contourData.Add(new ContourData2(points2D));
			curveLists.Add(segments);
		}

		List<IList<IGCurve>> cutterCurveLists = new List<IList<IGCurve>>();
		List<IList<IList<Point3D>>> cutterPointLists = new List<IList<IList<Point3D>>>();
		List<ContourData2> cutterData = new List<ContourData2>();

		if (cutters != null)
		{
			foreach (IGCurve cutter in cutters)
			{
				double chordTolerance = Utility.CoarseSamplingTolerance((GEntity)cutter);

				GRegion.ExtractCurvePolygons(transformation, cutter, chordTolerance, out segments, out points3D, out points2D);

				cutterCurveLists.Add(segments);
				cutterPointLists.Add(points3D);
				cutterData.Add(new ContourData2(points2D));
			}
		}

		List<ContourData2> allData = new List<ContourData2>(contourData);
		allData.AddRange(cutterData);

		Point2D min, max;

		// contourData and cutterData were merged above so the one grid covers every input; min and
		// max receive the combined corners.
		IntegerGrid grid = Contour.CreateGridFromExtents(GRegion.InitialRevision, allData, out min, out max);

		// Contours keep the order of curves, which matters because ClipPair takes the first two
		// and ClipMany treats contours[0] differently from the rest.
		for (int i = 0; i < curves.Count; i++)
			contours.Add(new Contour(plane, pointLists[i], contourData[i], curveLists[i], grid));

		cutterContours = null;

		if (cutters != null)
		{
			cutterContours = new List<Contour>();

			for (int i = 0; i < cutters.Count; i++)
				cutterContours.Add(new Contour(plane, cutterPointLists[i], cutterData[i], cutterCurveLists[i], grid));
		}

		isClosed = true;
		// tolerance is the diagonal of a Size2D built from the combined extents; later steps scale
		// it, as ArePointsClose does by 1000.
		tolerance = new Size2D(min, max).Diagonal;
		// Defaults for the pair path; ClipPair sets neither isClosed nor result.
		result = ClipResult.None;

		OutputKind kind;

		if (cutterContours != null)
			return ClipMany(contours, cutterContours, grid, tolerance, out kind, out isClosed, out result);

		return ClipPair(contours[0], contours[1], operation, grid, tolerance, out kind);
	}

	/// <summary>
	/// Clips first against second under operation and returns the traced result contours. The order
	/// of steps matters. First, vertices lying on the other contour's edges are moved aside. Then
	/// every regular vertex is classified against the other contour, paired crossing nodes are
	/// inserted, and the trivial containment cases are tested. Only after that are entering flags
	/// assigned and the crossings traced. Both contours are changed in place, which Clip undoes
	/// afterwards.
	/// </summary>
	private static IList<Contour> ClipPair(Contour first, Contour second, BooleanOp operation, IntegerGrid grid, double tolerance, out OutputKind kind)
	{
		List<Contour> result = new List<Contour>();

		// Contours on the same grid points are settled without any geometry, with AreIdentical
		// filling result and kind itself.
		if (AreIdentical(operation, first, second, result, out kind))
			return result;

		// GridMin is moved one unit down and left so the ray origin used by the inside tests
		// starts strictly before every vertex; the grid keeps this change after the call.
		Point gridMin = grid.GridMin;
		grid.GridMin = new Point(gridMin.X - 1, gridMin.Y - 1);

		// These choose the side ResolveOnSegment pushes a vertex to when it lies on the other
		// contour's edge. For Intersection, both contours' vertices move outside the other. For
		// Difference, second's vertices move outside and first's move inside. For Union, both move
		// inside.
		bool secondOutside = operation != BooleanOp.Union;
		bool firstOutside = operation != BooleanOp.Difference && operation != BooleanOp.Union;

		// Second is split against first, then first against second, then second again, because
		// moving first's vertices changes first's edges and can leave a vertex of second on one of
		// them. After each pass, GridMin is lowered below any vertex that moved past it.
		second.SplitAgainst(first, grid.GridMin, true, secondOutside);
		ExpandGridMin(grid, second);
		first.SplitAgainst(second, grid.GridMin, true, firstOutside);
		ExpandGridMin(grid, first);
		second.SplitAgainst(first, grid.GridMin, true, secondOutside);
		ExpandGridMin(grid, second);

		// Ray tests against the other contour set isInside for every regular vertex of each
		// contour, using the adjusted GridMin as ray origin.
		first.UpdateInsideFlags(second, grid.GridMin);
		second.UpdateInsideFlags(first, grid.GridMin);

		// Inserts a linked pair of crossing nodes for every hit of an edge of first with an edge
		// of second.
		FindIntersections(grid, first, second, tolerance);

		// Containment, or no contact at all, ends the clip here with one contour, both contours or
		// nothing in result.
		if (HandleTrivialCases(operation, first, second, result, out kind))
			return result;

		// Rotation puts a regular vertex at the head, because AssignInsideFlags takes its starting
		// side from the head's isInside and treats a crossing head as outside.
		first.RotateToNonIntersection();
		second.RotateToNonIntersection();

		// Entering flags alternate along each contour from that starting side, and the inside
		// flags of regular vertices are rewritten to match.
		first.AssignInsideFlags();
		second.AssignInsideFlags();

		bool forward = true;
		bool firstPass = true;

		while (true)
		{
			bool isEven = true;
			bool reversed;

			// Each pass searches again from the head of first for an unvisited start that fits
			// operation; reversed is only set for Intersection, when the start is an exiting
			// crossing.
			LinkedListNode<GridVertex> node = Contour.FindNextCrossing(first.GetVertices().First, operation, firstPass, out reversed);

			firstPass = false;

			// A null or already visited node means no new start is left.
			if (node == null || node.Value.IsVisited)
				break;

			// A Difference piece must not start at a crossing whose following stretch lies inside
			// second, so FindStartOutside walks forward to a usable crossing.
			if (operation == BooleanOp.Difference && node.Value.IsIntersection)
			{
				node = FindStartOutside(first, second, grid, node);

				if (node.Value.IsVisited)
					break;
			}

			// For Difference, a start that is inside second ends the tracing altogether.
			if (node.Value.IsInside() && operation == BooleanOp.Difference)
				break;

			Contour traced = new Contour(first.WorkPlane);

			bool isFirst = true;

			// Each run follows the current contour until Advance lands on a crossing. node then
			// becomes that crossing's partner in the other contour, so the piece alternates
			// between first and second. The loop ends when the partner was already visited,
			// meaning the piece has closed.
			while (!node.Value.IsVisited)
			{
				switch (operation)
				{
					case BooleanOp.Intersection:
						TraceIntersection(traced, isEven, isFirst, ref node, ref forward);
						break;

					case BooleanOp.Union:
						TraceUnion(traced, isEven, isFirst, ref node, ref forward);
						break;

					case BooleanOp.Difference:
						TraceDifference(traced, isEven, isFirst, ref node, ref forward);
						break;
				}

				isFirst = false;
				node = node.Value.NextVertex;
				isEven = !isEven;

				if (node == null)
					break;
			}

			// Pieces of two vertices or fewer are dropped. Longer ones are closed and cleaned of
			// near-duplicate neighbours. They are turned back if tracing began at an exiting
			// crossing, and for Difference they are broken apart where they touch themselves.
			LinkedList<GridVertex> vertices = traced.GetVertices();

			if (vertices.Count > 2)
			{
				CloseContour(operation, traced, vertices, tolerance);

				Contour.RemoveShortEdgesIn(vertices, tolerance);

				if (reversed)
					traced.ReverseOrder();

				if (operation == BooleanOp.Difference)
					result.AddRange(SplitSelfTouching(traced));
				else
					result.Add(traced);
			}
		}

		return result;
	}

	/// <summary>
	/// Splits target contours with cutter contours that may be open polylines, tracing pieces that
	/// run along cutters and targets. Open cutter ends are first extended across nearby target
	/// curves; then cutters and targets are split apart and paired crossing nodes inserted. Tracing
	/// starts only on cutter crossings whose next stretch heads into the target's interior for its
	/// orientation. Afterwards, cutters that were walked are flagged, and targets never walked are
	/// sorted into the output by ClassifyResults.
	/// </summary>
	private static IList<Contour> ClipMany(IList<Contour> contours, IList<Contour> cutters, IntegerGrid grid, double tolerance, out OutputKind kind, out bool isClosed, out ClipResult result)
	{
		ExtendOpenContours(contours, cutters, grid, tolerance);

		for (int i = 0; i < cutters.Count; i++)
		{
			for (int j = 0; j < contours.Count; j++)
			{
				Contour target = contours[j];

				// Only against the first target does a cutter move its on-edge vertices outside;
				// for later targets they move inside. Targets are split with checkSide false, so
				// their vertices take the first nearby free grid point whatever its side.
				cutters[i].SplitAgainst(target, grid.GridMin, true, j == 0);
				ExpandGridMin(grid, cutters[i]);

				target.SplitAgainst(cutters[i], grid.GridMin, false, false);
				ExpandGridMin(grid, target);
			}
		}

		// Crossings are computed only after all splitting, so every node already has its final
		// grid position.
		for (int i = 0; i < cutters.Count; i++)
		{
			foreach (Contour target in contours)
				FindIntersections(grid, target, cutters[i], tolerance);
		}

		List<Contour> output = new List<Contour>();

		bool forward = true;

		isClosed = false;

		int cutterIndex = 0;

		while (true)
		{
			// Scans the current cutter circularly for a start. An unvisited crossing qualifies
			// when the vertex after it lies inside a counter-clockwise target, or outside a
			// clockwise one. If that next vertex is itself a crossing, the crossing also qualifies
			// when a visited crossing precedes it, or when the previous vertex lies outside a
			// counter-clockwise target or inside a clockwise one. OwnerContour on a cutter's
			// crossing node is the target it was inserted against.
			LinkedListNode<GridVertex> first = cutters[cutterIndex].GetVertices().First;
			LinkedListNode<GridVertex> current = first;

			do
			{
				if (current.Value.IsIntersection && !current.Value.IsVisited)
				{
					LinkedListNode<GridVertex> previous = Utility.CircularPrevious(current);
					LinkedListNode<GridVertex> next = Utility.CircularNext(current);

					bool clockwise = current.Value.OwnerContour.IsClockwise();

					if (next.Value.IsIntersection)
					{
						if (previous.Value.IsIntersection && previous.Value.IsVisited)
							break;

						bool previousInside = current.Value.OwnerContour.IsPointInside(previous.Value);

						if (clockwise & previousInside || !clockwise && !previousInside)
							break;
					}

					bool nextInside = current.Value.OwnerContour.IsPointInside(next.Value);

					if (clockwise && !nextInside || !clockwise & nextInside)
						break;
				}

				current = Utility.CircularNext(current);

				// After a full lap without a start, the search ends on this cutter once something
				// has been traced; otherwise it moves to the next cutter, and past the last cutter
				// it gives up.
				if (current.Value == first.Value)
				{
					if (output.Count != 0)
						break;

					cutterIndex++;

					if (cutterIndex >= cutters.Count)
						break;

					current = first = cutters[cutterIndex].GetVertices().First;
				}
			} while (current != null);

			// The outer loop ends when the scan stopped on a node that is visited or is not a
			// crossing.
			if (current == null || current.Value.IsVisited || !current.Value.IsIntersection)
				break;

			Contour traced = new Contour(contours[0].WorkPlane);

			// TraceMany copies vertices in one direction up to the next crossing, and the walk
			// continues from that crossing's partner. It stops when a node repeats the grid
			// position of the piece's first vertex, or when there is no partner.
			while (!current.Value.IsVisited)
			{
				TraceMany(traced, ref current, ref forward);

				current = current.Value.NextVertex;

				if (current == null || HasSameGridPosition(current.Value, traced.GetVertices().First.Value) && traced.GetVertices().Count > 1)
					break;
			}

			LinkedList<GridVertex> vertices = traced.GetVertices();

			// isClosed is set when the walk really came back to its first point; CloseContour then
			// appends the first vertex again if the ends are still apart.
			if (vertices.Count > 2)
			{
				if (current != null && HasSameGridPosition(current.Value, traced.GetVertices().First.Value))
					isClosed = true;

				CloseContour(BooleanOp.Union, traced, vertices, tolerance);

				Contour.RemoveShortEdgesIn(vertices, tolerance);

				output.Add(traced);
			}
		}

		// A cutter with any visited vertex took part in a traced piece; it is flagged for
		// replacement and the overall result counts as closed.
		foreach (Contour cutter in cutters)
		{
			foreach (GridVertex vertex in cutter.GetVertices())
			{
				if (vertex.IsVisited)
				{
					cutter.NeedsReplacement = true;
					isClosed = true;
					break;
				}
			}
		}

		// Targets with no visited vertex were never crossed; ClassifyResults decides which of them
		// join the output.
		List<Contour> untouched = new List<Contour>();

		foreach (Contour candidate in contours)
		{
			bool visited = false;

			foreach (GridVertex vertex in candidate.GetVertices())
			{
				if (vertex.IsVisited)
				{
					visited = true;
					break;
				}
			}

			if (!visited)
				untouched.Add(candidate);
		}

		result = ClassifyResults(untouched, output);
		kind = OutputKind.Regular;

		return output;
	}

	/// <summary>
	/// Lengthens open cutters so that their ends reach target boundaries. For each target, the
	/// distinct boundary curves are read in order from the AltEdgeCurve of its vertices.
	/// BuildVertices gives a closed loop's last vertex curves[0] again, and for such a loop,
	/// dropping the final entry removes that repeat. Each cutter's head and tail are projected onto
	/// every curve of each target, and the nearest projection inside a curve's domain is kept. When
	/// TryCreateExtensionVertex accepts it, a new end vertex joined by a line is added to the
	/// cutter.
	/// </summary>
	private static void ExtendOpenContours(IList<Contour> contours, IList<Contour> cutters, IntegerGrid grid, double tolerance)
	{
		List<IGCurve>[] contourCurves = new List<IGCurve>[contours.Count];

		for (int i = 0; i < contours.Count; i++)
		{
			List<IGCurve> curves = new List<IGCurve>();
			IGCurve last = null;

			foreach (GridVertex vertex in contours[i].GetVertices())
			{
				// After BuildVertices only vertices where loops meet carry an AltEdgeCurve, and a
				// repeat of the previous curve is skipped.
				if (vertex.AltEdgeCurve != null && vertex.AltEdgeCurve != last)
				{
					last = vertex.AltEdgeCurve;
					curves.Add(last);
				}
			}

			if (curves.Count > 1)
				curves.RemoveAt(curves.Count - 1);

			contourCurves[i] = curves;
		}

		for (int cutterIndex = 0; cutterIndex < cutters.Count; cutterIndex++)
		{
			Contour cutter = cutters[cutterIndex];

			LinkedListNode<GridVertex> head = cutter.GetVertices().First;
			LinkedListNode<GridVertex> tail = cutter.GetVertices().Last;

			// A cutter with a single vertex has no end edge to extend.
			if (head.Next == null)
				continue;

			for (int contourIndex = 0; contourIndex < contours.Count; contourIndex++)
			{
				double headParam = 0d;
				double tailParam = 0d;
				Point3D headPoint = null;
				Point3D tailPoint = null;
				double headDistance = double.MaxValue;
				double tailDistance = double.MaxValue;
				IGCurve headCurve = null;
				IGCurve tailCurve = null;
				bool headFound = false;
				bool tailFound = false;

				foreach (IGCurve curve in contourCurves[contourIndex])
				{
					Point3D boxMin, boxMax;
					Size3D size;

					((GEntity)curve).GetBoundingBox(out boxMin, out boxMax, out size);

					// The curve's box is grown by the best distance found so far, so a curve that
					// cannot beat it is skipped before projecting; the first curve always passes
					// because the distance starts at double.MaxValue.
					Point3D headLower = new Point3D(0d, 0d, 0d);
					Point3D headUpper = new Point3D(0d, 0d, 0d);

					headLower.X = boxMin.X - headDistance;
					headLower.Y = boxMin.Y - headDistance;
					headUpper.X = boxMax.X + headDistance;
					headUpper.Y = boxMax.Y + headDistance;

					double param;

					// A projection counts only if its parameter lies inside the curve's domain,
					// which rules out points beyond a curve end. Once distance divided by
					// tolerance falls below Utility.AngularTolerance, the end is taken as found
					// and no later curve is tried for it.
					if (!headFound && Utility.IsPointInsideOrOntoBBox2D(head.Value.Position3D, headLower, headUpper) && curve.Project(head.Value.Position3D, out param) && param >= curve.Domain.Low && param <= curve.Domain.High)
					{
						Point3D projected = curve.PointAt(param);
						double distance = Point3D.Distance(head.Value.Position3D, projected);

						if (distance < headDistance)
						{
							if (distance / tolerance < Utility.AngularTolerance)
								headFound = true;

							headDistance = distance;
							headParam = param;
							headPoint = projected;
							headCurve = curve;
						}
					}

					Point3D tailLower = new Point3D(0d, 0d, 0d);
					Point3D tailUpper = new Point3D(0d, 0d, 0d);

					tailLower.X = boxMin.X - tailDistance;
					tailLower.Y = boxMin.Y - tailDistance;
					tailUpper.X = boxMax.X + tailDistance;
					tailUpper.Y = boxMax.Y + tailDistance;

					if (!tailFound && Utility.IsPointInsideOrOntoBBox2D(tail.Value.Position3D, tailLower, tailUpper) && curve.Project(tail.Value.Position3D, out param) && param >= curve.Domain.Low && param <= curve.Domain.High)
					{
						Point3D projected = curve.PointAt(param);
						double distance = Point3D.Distance(tail.Value.Position3D, projected);

						if (distance < tailDistance)
						{
							if (distance / tolerance < Utility.AngularTolerance)
								tailFound = true;

							tailDistance = distance;
							tailParam = param;
							tailPoint = projected;
							tailCurve = curve;
						}
					}
				}

				GridVertex extension;

				// A head extension becomes the new first vertex, joined to the old head by a line
				// that keeps the old edge's EdgeIndex and FromBooleanIntersection. The line is
				// wrapped as a trim curve when the target curve is one. The old head's EdgeCurve
				// moves to AltEdgeCurve and the line takes its place, matching BuildVertices,
				// which gives a vertex the curve of the edge that ends at it.
				if (headCurve != null && TryCreateExtensionVertex(contours[contourIndex], grid, headCurve, head, head.Next, cutter, tolerance, false, out extension, headParam, headPoint))
				{
					IGCurve line = new GLine(extension.Position3D, head.Value.Position3D);

					line.EdgeIndex = head.Value.EdgeCurve.EdgeIndex;
					line.FromBooleanIntersection = head.Value.EdgeCurve.FromBooleanIntersection;

					if (headCurve is GTrimCurve)
						line = line.GetNurbsForm().GetTrimCurve(line);

					extension.EdgeCurve = line;
					head.Value.AltEdgeCurve = head.Value.EdgeCurve;
					head.Value.EdgeCurve = extension.EdgeCurve;

					cutter.GetVertices().AddFirst(extension);

					// The next target is measured from the new end, so a cutter can be extended
					// once for each target.
					head = cutter.GetVertices().First;
				}

				// The tail mirrors the head: the line runs from the old tail to the new vertex,
				// becomes the new vertex's EdgeCurve and the old tail's AltEdgeCurve, and the
				// vertex is appended.
				if (tailCurve != null && TryCreateExtensionVertex(contours[contourIndex], grid, tailCurve, tail, tail.Previous, cutter, tolerance, true, out extension, tailParam, tailPoint))
				{
					IGCurve line = new GLine(tail.Value.Position3D, extension.Position3D);

					line.EdgeIndex = tail.Value.EdgeCurve.EdgeIndex;
					line.FromBooleanIntersection = tail.Value.EdgeCurve.FromBooleanIntersection;

					if (tailCurve is GTrimCurve)
						line = line.GetNurbsForm().GetTrimCurve(line);

					extension.EdgeCurve = line;
					tail.Value.AltEdgeCurve = extension.EdgeCurve;

					cutter.GetVertices().AddLast(extension);

					tail = cutter.GetVertices().Last;
				}
			}
		}
	}

	/// <summary>
	/// Decides whether an open end of owner should be extended to curve, and builds the new vertex.
	/// When the end is not already at target, the edge between neighbor and end must meet curve.
	/// Also, the end edge must not already cross the segments of contour sampled from curve. A ray
	/// is then cast from the end: sideways from curve when the two tangents are nearly parallel,
	/// trying the opposite side if the first finds nothing, and otherwise straight on along the end
	/// edge. The new vertex is a clone of end, placed 4 grid units past the nearest hit.
	/// </summary>
	private static bool TryCreateExtensionVertex(Contour contour, IntegerGrid grid, IGCurve curve, LinkedListNode<GridVertex> end, LinkedListNode<GridVertex> neighbor, Contour owner, double tolerance, bool atTail, out GridVertex extension, double param, Point3D target)
	{
		extension = null;

		if (!Point3D.AreEqual(end.Value.Position3D, target, tolerance))
		{
			IGCurve edge = end.Value.EdgeCurve;
			IGCurve subCurve;

			if (atTail)
				edge.SubCurve(neighbor.Value.Position3D, end.Value.Position3D, out subCurve);
			else
				edge.SubCurve(end.Value.Position3D, neighbor.Value.Position3D, out subCurve);

			if (subCurve == null)
				return false;

			Point3D[] crossings = curve.IntersectWith(subCurve, true);

			if (crossings == null || crossings.Length == 0)
				return false;
		}

		Vector3D curveTangent = curve.TangentAt(param);

		double edgeParam;

		end.Value.EdgeCurve.Project(end.Value.Position3D, out edgeParam);

		Vector3D edgeTangent = end.Value.EdgeCurve.TangentAt(edgeParam);

		Segment2D endSegment = new Segment2D((double)end.Value.GridX, (double)end.Value.GridY, (double)neighbor.Value.GridX, (double)neighbor.Value.GridY);

		List<Point2D> hits = new List<Point2D>();

		if (CrossesCurveSegments(contour, curve, endSegment))
			return false;

		// The ray length is the sum of the X and Y values of grid.mjf(), applied to a unit
		// direction.
		int sizeX = grid.mjf().X;
		double length = sizeX + grid.mjf().Y;

		Vector2D direction;
		Segment2D ray;

		// Tangents passing Vector3D.AreParallel with 0.1 mean the end runs along curve, so a
		// straight continuation would not reach it, and the ray leaves sideways instead.
		if (Vector3D.AreParallel(curveTangent, edgeTangent, 0.1))
		{
			direction = new Vector2D(curveTangent.Y, -curveTangent.X);
			direction.Normalize();
			direction.X *= length;
			direction.Y *= length;

			ray = new Segment2D((double)end.Value.GridX, (double)end.Value.GridY, end.Value.GridX + direction.X, end.Value.GridY + direction.Y);

			CollectCurveIntersections(contour, curve, hits, ray);

			if (hits.Count == 0)
			{
				direction.Reverse();

				ray = new Segment2D((double)end.Value.GridX, (double)end.Value.GridY, end.Value.GridX + direction.X, end.Value.GridY + direction.Y);

				CollectCurveIntersections(contour, curve, hits, ray);
			}
		}
		else
		{
			direction = new Vector2D((double)(end.Value.GridX - neighbor.Value.GridX), (double)(end.Value.GridY - neighbor.Value.GridY));
			direction.Normalize();
			direction.X *= length;
			direction.Y *= length;

			ray = new Segment2D((double)end.Value.GridX, (double)end.Value.GridY, end.Value.GridX + direction.X, end.Value.GridY + direction.Y);

			CollectCurveIntersections(contour, curve, hits, ray);
		}

		if (hits.Count == 0)
			return false;

		// Hits are ordered by their parameter along the ray, and the smallest gives the nearest
		// crossing.
		List<double> parameters = new List<double>(hits.Count);

		for (int i = 0; i < hits.Count; i++)
			parameters.Add(ray.ClosestPointTo(hits[i]));

		parameters.Sort();

		Point2D nearest = ray.PointAt(parameters[0]);

		// The step to the nearest hit is lengthened by 4 grid units and rounded away from zero, so
		// the new vertex lands past the boundary. A hit 30 units to the right of an end at (100,
		// 50) gives the grid point (134, 50).
		direction = new Vector2D(nearest.X - end.Value.GridX, nearest.Y - end.Value.GridY);

		double distance = direction.Length;

		direction.Normalize();
		direction *= distance + 4d;

		extension = (GridVertex)end.Value.Clone();
		extension.Position3D = target;
		extension.GridX += RoundAwayFromZero(direction.X);
		extension.GridY += RoundAwayFromZero(direction.Y);

		double worldX, worldY;

		// The final grid point is mapped back to world coordinates and placed on the owner's work
		// plane, replacing Position3D.
		grid.ScaleToWorld(extension.GridX, extension.GridY, out worldX, out worldY);

		extension.Position3D = owner.WorkPlane.PointAt(worldX, worldY);

		return true;
	}

	/// <summary>
	/// Reports whether segment meets any edge of contour whose end vertex carries curve as
	/// EdgeCurve, that is, an edge sampled from curve. The list is walked from First to Last
	/// without wrapping, and the intersection tolerance is the shorter of the two segment lengths.
	/// </summary>
	private static bool CrossesCurveSegments(Contour contour, IGCurve curve, Segment2D segment)
	{
		LinkedListNode<GridVertex> node = contour.GetVertices().First;
		LinkedListNode<GridVertex> next = node.Next;

		for (; node != null; node = next)
		{
			next = node.Next;

			if (next == null)
				break;

			if (next.Value.EdgeCurve == curve)
			{
				Segment2D edge = new Segment2D((double)node.Value.GridX, (double)node.Value.GridY, (double)next.Value.GridX, (double)next.Value.GridY);

				double segmentTolerance = Math.Min(segment.Length, edge.Length);

				Point2D first, second;

				if (Segment2D.Intersection(segment, edge, out first, out second, segmentTolerance) != 0)
					return true;
			}
		}

		return false;
	}

	/// <summary>
	/// Same edge selection as CrossesCurveSegments, but every intersection point, up to two per
	/// edge, is collected in hits instead of stopping at the first.
	/// </summary>
	private static void CollectCurveIntersections(Contour contour, IGCurve curve, List<Point2D> hits, Segment2D segment)
	{
		LinkedListNode<GridVertex> node = contour.GetVertices().First;
		LinkedListNode<GridVertex> next = node.Next;

		for (; node != null; node = next)
		{
			next = node.Next;

			if (next == null)
				break;

			if (next.Value.EdgeCurve == curve)
			{
				Segment2D edge = new Segment2D((double)node.Value.GridX, (double)node.Value.GridY, (double)next.Value.GridX, (double)next.Value.GridY);

				double segmentTolerance = Math.Min(segment.Length, edge.Length);

				Point2D first, second;

				if (Segment2D.Intersection(segment, edge, out first, out second, segmentTolerance) != 0)
				{
					if (first != null)
						hits.Add(first);

					if (second != null)
						hits.Add(second);
				}
			}
		}
	}

	/// <summary>
	/// Rounds to the integer farther from zero, so 2.1 gives 3, -2.1 gives -3 and 0 stays 0; an
	/// extension step is never shortened by rounding.
	/// </summary>
	private static int RoundAwayFromZero(double value)
	{
		if (value > 0d)
			return (int)Math.Ceiling(value);

		if (value < 0d)
			return (int)Math.Floor(value);

		return (int)value;
	}

	/// <summary>
	/// Places the target contours that no traced piece touched. An untouched contour whose first
	/// grid point lies inside a counter-clockwise output piece is moved into output; one inside a
	/// clockwise piece is passed on to the next piece. If instead a clockwise piece's first point
	/// lies inside the untouched contour, that contour is moved and the result becomes Enclosing.
	/// Contours still untouched afterwards are moved as well when their first point lies inside a
	/// contour moved earlier.
	/// </summary>
	private static ClipResult ClassifyResults(List<Contour> untouched, List<Contour> output)
	{
		ClipResult result = ClipResult.Regular;

		// outputCount is fixed on entry, so only pieces traced by ClipMany are tested as
		// containers, not contours appended here.
		int outputCount = output.Count;

		Point2D[][] outputPoints = new Point2D[outputCount][];
		Point2D[][] untouchedPoints = new Point2D[untouched.Count][];
		List<Point2D[]> moved = new List<Point2D[]>();

		for (int c = 0; c < untouched.Count; c++)
		{
			Contour contour = untouched[c];

			untouchedPoints[c] = ToGridPoints(contour);

			for (int d = 0; d < outputCount; d++)
			{
				if (outputPoints[d] == null)
					outputPoints[d] = ToGridPoints(output[d]);

				GridVertex first = contour.GetVertices().First.Value;

				bool clockwise = output[d].IsClockwise();

				if (Utility.PointInPolygon(new Point2D((double)first.GridX, (double)first.GridY), (IList<Point2D>)outputPoints[d]))
				{
					if (clockwise)
						continue;

					output.Add(contour);
					// After RemoveAt, the next contour slides into index c, so c is stepped back
					// to visit it.
					untouched.RemoveAt(c);
					moved.Add(untouchedPoints[c]);
					untouchedPoints[c] = null;
					c--;
					break;
				}

				if (Utility.PointInPolygon(outputPoints[d][0], (IList<Point2D>)untouchedPoints[c]))
				{
					if (clockwise)
					{
						output.Add(contour);
						untouched.RemoveAt(c);
						moved.Add(untouchedPoints[c]);
						untouchedPoints[c] = null;
						c--;
						result = ClipResult.Enclosing;
						break;
					}
				}
			}
		}

		// A single pass against the contours moved in the first loop; contours moved here are not
		// added to moved.
		for (int e = 0; e < untouched.Count; e++)
		{
			for (int m = 0; m < moved.Count; m++)
			{
				GridVertex first = untouched[e].GetVertices().First.Value;

				if (Utility.PointInPolygon(new Point2D((double)first.GridX, (double)first.GridY), (IList<Point2D>)moved[m]))
				{
					output.Add(untouched[e]);
					untouched.RemoveAt(e);
					e--;
					break;
				}
			}
		}

		return result;
	}

	private static Point2D[] ToGridPoints(Contour contour)
	{
		int i = 0;

		Point2D[] points = new Point2D[contour.GetVertices().Count];

		foreach (GridVertex vertex in contour.GetVertices())
			points[i++] = new Point2D((double)vertex.GridX, (double)vertex.GridY);

		return points;
	}

	/// <summary>
	/// Compares by stored grid coordinates when a vertex has been moved, and otherwise by current
	/// ones, so a vertex nudged off an edge still matches the point it was built at.
	/// </summary>
	internal static bool HasSameGridPosition(GridVertex a, GridVertex b)
	{
		int ax, ay;

		if (a.IsStored)
		{
			ax = a.StoredX;
			ay = a.StoredY;
		}
		else
		{
			ax = a.GridX;
			ay = a.GridY;
		}

		int bx, by;

		if (b.IsStored)
		{
			bx = b.StoredX;
			by = b.StoredY;
		}
		else
		{
			bx = b.GridX;
			by = b.GridY;
		}

		return ax == bx && ay == by;
	}

	/// <summary>
	/// Tests every edge of first against every edge of second and inserts crossing nodes. An edge
	/// runs from a regular vertex to the next node that is not an unpinned crossing, so crossings
	/// already inserted inside an edge do not shorten it. Edges are taken between consecutive list
	/// nodes only, with no wrap from Last to First.
	/// </summary>
	private static void FindIntersections(IntegerGrid grid, Contour first, Contour second, double tolerance)
	{
		for (LinkedListNode<GridVertex> a = first.GetVertices().First; a.Next != null; a = a.Next)
		{
			if (a.Value.IsIntersection)
				continue;

			// curveA is fetched once for each edge of first and passed by reference, so if
			// ReplaceWithLines turns it into a line, the remaining edges of second are tested
			// against that line.
			IGCurve curveA = GetOriginalCurve(a);

			LinkedListNode<GridVertex> aEnd = Contour.SkipIgnored(a.Next);

			for (LinkedListNode<GridVertex> b = second.GetVertices().First; b.Next != null; b = b.Next)
			{
				if (!b.Value.IsIntersection)
				{
					LinkedListNode<GridVertex> bEnd = Contour.SkipIgnored(b.Next);

					TryIntersectEdges(grid, first, second, a, aEnd, b, bEnd, tolerance, ref curveA);
				}
			}
		}
	}

	/// <summary>
	/// The rounded grid test runs first, and only a grid hit leads to the curve work in
	/// AddIntersection.
	/// </summary>
	private static bool TryIntersectEdges(IntegerGrid grid, Contour first, Contour second, LinkedListNode<GridVertex> a, LinkedListNode<GridVertex> aEnd, LinkedListNode<GridVertex> b, LinkedListNode<GridVertex> bEnd, double tolerance, ref IGCurve curveA)
	{
		double paramA = 0d;
		double paramB = 0d;
		GridVertex intersection = null;

		return IntersectSegments(a.Value, aEnd.Value, b.Value, bEnd.Value, ref paramA, ref paramB, ref intersection) && AddIntersection(grid, first, second, a, aEnd, b, bEnd, tolerance, ref curveA, intersection, paramA, paramB, false);
	}

	/// <summary>
	/// Finds the 3D point for a grid crossing and inserts the node pair; both edges need curves,
	/// otherwise nothing is inserted. The curve intersection within both edges' parameter windows
	/// is tried first. Failing that, the start of edge A is used if it lies on B's curve, and then
	/// the start of B if it lies on A's curve; either way, that vertex's grid and stored
	/// coordinates are copied into the crossing. As a last resort, both curves are replaced by
	/// lines.
	/// </summary>
	private static bool AddIntersection(IntegerGrid grid, Contour first, Contour second, LinkedListNode<GridVertex> a, LinkedListNode<GridVertex> aEnd, LinkedListNode<GridVertex> b, LinkedListNode<GridVertex> bEnd, double tolerance, ref IGCurve curveA, GridVertex intersection, double paramA, double paramB, bool flag)
	{
		bool added = false;
		Point3D point = null;

		IGCurve curveB = GetOriginalCurve(b);

		if (a.Value.EdgeCurve != null && b.Value.EdgeCurve != null)
		{
			bool found;

			point = ComputeCurveIntersection(first.WorkPlane, a.Value, aEnd.Value, b.Value, bEnd.Value, curveA, curveB, tolerance, out found);

			if (point == null)
			{
				point = a.Value.Position3D;

				if (IsOnCurveRange(ref point, curveB, b.Value, bEnd.Value, tolerance))
				{
					intersection.GridX = a.Value.GridX;
					intersection.GridY = a.Value.GridY;
					intersection.StoredY = a.Value.StoredY;
					intersection.StoredX = a.Value.StoredX;
					intersection.IsStored = a.Value.IsStored;
				}
				else
				{
					point = b.Value.Position3D;

					if (IsOnCurveRange(ref point, curveA, a.Value, aEnd.Value, tolerance))
					{
						intersection.GridX = b.Value.GridX;
						intersection.GridY = b.Value.GridY;
						intersection.StoredY = b.Value.StoredY;
						intersection.StoredX = b.Value.StoredX;
						intersection.IsStored = b.Value.IsStored;
					}
					else
					{
						ReplaceWithLines(grid, first, second, a, aEnd, b, bEnd, intersection, ref point, ref curveA, ref curveB);
					}
				}
			}
		}

		if (point == null)
			return added;

		intersection.Position3D = point;

		InsertIntersectionVertices(intersection, first, second, a, aEnd, b, bEnd, curveA, curveB, paramA, paramB);

		return added;
	}

	/// <summary>
	/// Fallback when the curves give no usable point. Both edges become straight lines between
	/// their end vertices, and the lines are intersected on the work plane; if they do not meet,
	/// the grid crossing mapped back to world coordinates is used. Edges whose original curves were
	/// trim curves get trim curves again. curveA and curveB are handed back so later tests use the
	/// lines.
	/// </summary>
	private static void ReplaceWithLines(IntegerGrid grid, Contour first, Contour second, LinkedListNode<GridVertex> a, LinkedListNode<GridVertex> aEnd, LinkedListNode<GridVertex> b, LinkedListNode<GridVertex> bEnd, GridVertex intersection, ref Point3D point, ref IGCurve curveA, ref IGCurve curveB)
	{
		double x, y;

		grid.ScaleToWorld(intersection.GridX, intersection.GridY, out x, out y);

		intersection.Projected2D = new Point2D(x, y);

		bool trimA = curveA is GTrimCurve;
		bool trimB = curveB is GTrimCurve;

		curveA = ReplaceWithLine(a, aEnd, curveA);
		curveB = ReplaceWithLine(b, bEnd, curveB);

		if (!Utility.IntersectionLineLine(curveA, curveB, first.WorkPlane, out point))
			point = first.WorkPlane.PointAt(x, y);

		if (trimA)
			curveA = curveA.GetNurbsForm().GetTrimCurve(((GTrimCurve)curveA).Edge);

		if (trimB)
			curveB = curveB.GetNurbsForm().GetTrimCurve(((GTrimCurve)curveB).Edge);

		intersection.Position3D = point;
	}

	/// <summary>
	/// Replaces the curve of the edge from start to end with a line, oriented by start.IsForward so
	/// it runs the same way as the original. start records the line as its AltEdgeCurve and end as
	/// its EdgeCurve; end's previous EdgeCurve is kept in its AltEdgeCurve if that was empty. Any
	/// nodes between start and end are moved onto the line.
	/// </summary>
	private static IGCurve ReplaceWithLine(LinkedListNode<GridVertex> start, LinkedListNode<GridVertex> end, IGCurve original)
	{
		IGCurve line;

		if (start.Value.IsForward)
			line = new GLine(start.Value.Position3D, end.Value.Position3D);
		else
			line = new GLine(end.Value.Position3D, start.Value.Position3D);

		if (original is GTrimCurve)
		{
			line = line.GetNurbsForm().GetTrimCurve(((GTrimCurve)original).Edge);
			line.EdgeIndex = original.EdgeIndex;
			line.FromBooleanIntersection = original.FromBooleanIntersection;
		}

		start.Value.AltEdgeCurve = line;

		if (end.Value.AltEdgeCurve == null)
			end.Value.AltEdgeCurve = end.Value.EdgeCurve;

		end.Value.EdgeCurve = line;

		ProjectIntermediateVertices(start, end, line);

		return line;
	}

	/// <summary>
	/// Nodes strictly between start and end are crossings inserted earlier. Each is snapped to its
	/// closest point on curve and records curve as its own AltEdgeCurve, while its partner in the
	/// other contour takes curve as EdgeCurve, the same split of curves InsertIntersectionVertices
	/// uses for a pair.
	/// </summary>
	private static void ProjectIntermediateVertices(LinkedListNode<GridVertex> start, LinkedListNode<GridVertex> end, IGCurve curve)
	{
		for (LinkedListNode<GridVertex> node = start.Next; node != end; node = node.Next)
		{
			double param;

			curve.ClosestPointTo(node.Value.Position3D, out param);

			node.Value.Position3D = curve.PointAt(param);
			node.Value.AltEdgeCurve = curve;
			node.Value.NextVertex.Value.EdgeCurve = curve;
		}
	}

	/// <summary>
	/// Creates the two nodes of one crossing, one for each contour, with the same grid position, 3D
	/// position and stored coordinates. Each node keeps its own contour's curve as AltEdgeCurve and
	/// the other contour's curve as EdgeCurve. It points at its twin through NextVertex and names
	/// the other contour as OwnerContour. CurveParam holds the fraction along the edge, so with an
	/// earlier crossing at 0.3 on the same edge, a new one at 0.6 is inserted after it.
	/// </summary>
	private static void InsertIntersectionVertices(GridVertex vertex, Contour first, Contour second, LinkedListNode<GridVertex> a, LinkedListNode<GridVertex> aEnd, LinkedListNode<GridVertex> b, LinkedListNode<GridVertex> bEnd, IGCurve curveA, IGCurve curveB, double paramA, double paramB)
	{
		LinkedListNode<GridVertex> firstNode = Contour.CreateNode(vertex.GridX, vertex.GridY, vertex.Position3D, true, false, false, paramA);
		LinkedListNode<GridVertex> secondNode = Contour.CreateNode(vertex.GridX, vertex.GridY, vertex.Position3D, true, false, false, paramB);

		firstNode.Value.CopyStoredFrom(vertex);
		secondNode.Value.CopyStoredFrom(vertex);

		firstNode.Value.EdgeCurve = curveB;
		firstNode.Value.AltEdgeCurve = curveA;

		secondNode.Value.EdgeCurve = curveA;
		secondNode.Value.AltEdgeCurve = curveB;

		firstNode.Value.NextVertex = secondNode;
		firstNode.Value.OwnerContour = second;

		secondNode.Value.NextVertex = firstNode;
		secondNode.Value.OwnerContour = first;

		firstNode.Value.IsForward = a.Value.IsForward;
		secondNode.Value.IsForward = b.Value.IsForward;

		first.InsertSorted(firstNode, a, aEnd);
		second.InsertSorted(secondNode, b, bEnd);
	}

	/// <summary>
	/// Lowers GridMin to one below any vertex coordinate that reaches it, so ray origins stay
	/// strictly left of and below the contour. A vertex at x -10 with GridMin.X at -10 moves
	/// GridMin.X to -11.
	/// </summary>
	private static void ExpandGridMin(IntegerGrid grid, Contour contour)
	{
		int minX = grid.GridMin.X;
		int minY = grid.GridMin.Y;

		foreach (GridVertex vertex in contour.GetVertices())
		{
			if (vertex.GridX <= minX)
				minX = vertex.GridX - 1;

			if (vertex.GridY <= minY)
				minY = vertex.GridY - 1;
		}

		grid.GridMin = new Point(minX, minY);
	}

	/// <summary>
	/// True when point projects onto curve inside the edge's parameter window, and the projected
	/// point lies within ArePointsClose of point.
	/// </summary>
	private static bool IsOnCurveRange(ref Point3D point, IGCurve curve, GridVertex start, GridVertex end, double tolerance)
	{
		double low, high;

		GetParameterRange(start, end, curve, out low, out high);

		double param;

		curve.Project(point, out param);

		if (!IsInParameterRange(param, low, high, curve.Domain, curve.IsClosed))
			return false;

		Point3D projected = curve.PointAt(param);

		return ArePointsClose(point, projected, tolerance);
	}

	/// <summary>
	/// Point3D.AreEqual with 1000 times the given tolerance, so a tolerance of 0.01 is applied as
	/// 10.
	/// </summary>
	private static bool ArePointsClose(Point3D a, Point3D b, double tolerance)
	{
		return Point3D.AreEqual(a, b, tolerance * 1000d);
	}

	/// <summary>
	/// Breaks a traced Difference piece into separate loops wherever a 3D position repeats. When a
	/// position already in current comes again, the stretch from that earlier vertex is cut out as
	/// its own loop. If the repeat is current's first vertex, current itself is closed and a new
	/// one is begun. Loops of three vertices or fewer are dropped. For positions A, B, C, B, D, A,
	/// the stretch B, C, B is dropped and A, B, D, A is kept.
	/// </summary>
	private static IEnumerable<Contour> SplitSelfTouching(Contour contour)
	{
		List<Contour> result = new List<Contour>();

		LinkedListNode<GridVertex> node = contour.GetVertices().First;

		Contour current = new Contour(contour.WorkPlane);

		for (; node != null; node = node.Next)
		{
			GridVertex vertex = node.Value;
			LinkedListNode<GridVertex> match;

			// The match must not be current's last vertex, so an immediate repeat is simply
			// appended.
			if (current.FindByPosition3D(vertex.Position3D, out match) && match != current.GetVertices().Last)
			{
				if (match.Value != current.GetVertices().First.Value)
				{
					Contour loop = new Contour(contour.WorkPlane);

					LinkedListNode<GridVertex> moving = match;

					while (moving != null)
					{
						loop.GetVertices().AddLast(moving.Value);

						LinkedListNode<GridVertex> removed = moving;

						moving = moving.Next;

						current.GetVertices().Remove(removed);
					}

					loop.GetVertices().AddLast(vertex);

					if (loop.GetVertices().Count > 3)
						result.Add(loop);
				}
				else
				{
					current.GetVertices().AddLast(vertex);

					if (current.GetVertices().Count > 3)
						result.Add(current);

					current = new Contour(contour.WorkPlane);
				}

				// The repeated vertex also starts the continuing contour, so the remaining path
				// stays connected through it.
				current.GetVertices().AddLast(vertex);
			}
			else
			{
				current.GetVertices().AddLast(vertex);
			}
		}

		// The leftover contour is added unless it is already the last one stored.
		if (current.GetVertices().Count > 3)
		{
			if (result.Count > 0)
			{
				if (result[result.Count - 1] != current)
					result.Add(current);
			}
			else
			{
				result.Add(current);
			}
		}

		return result;
	}

	/// <summary>
	/// Walks forward around first from a crossing to find where a Difference piece should start. At
	/// each unvisited crossing it stops if the next node is a regular vertex outside second, or if
	/// the midpoint of its own curve up to the next node falls outside second; visited and regular
	/// nodes are passed over. After a full lap without stopping, it returns the node just before
	/// the start.
	/// </summary>
	private static LinkedListNode<GridVertex> FindStartOutside(Contour first, Contour second, IntegerGrid grid, LinkedListNode<GridVertex> node)
	{
		LinkedListNode<GridVertex> origin = node;

		for (LinkedListNode<GridVertex> next = Utility.CircularNext(node); next != origin; next = Utility.CircularNext(next))
		{
			if (!node.Value.IsVisited && node.Value.IsIntersection)
			{
				if (!next.Value.IsIntersection && !next.Value.IsInside())
					break;

				// The midpoint is taken in parameter space on AltEdgeCurve, the crossing's own
				// contour curve, and tested against second as a detached grid vertex with the
				// closing edge included.
				IGCurve curve = node.Value.AltEdgeCurve;

				double nodeParam;

				curve.Project(node.Value.Position3D, out nodeParam);

				double nextParam;

				curve.Project(next.Value.Position3D, out nextParam);

				double middle = (nodeParam + nextParam) / 2d;

				Point3D midPoint = curve.PointAt(middle);

				bool onBoundary;

				if (!first.FindVertexNode(grid, midPoint).Value.IsInsideContour(grid.GridMin, second, true, out onBoundary))
					break;
			}

			node = next;
		}

		return node;
	}

	/// <summary>
	/// Appends a copy of the first vertex when the ends are not within ArePointsClose, so the piece
	/// ends where it began; operation does not change this.
	/// </summary>
	private static void CloseContour(BooleanOp operation, Contour contour, LinkedList<GridVertex> vertices, double tolerance)
	{
		GridVertex first = vertices.First.Value;
		GridVertex last = vertices.Last.Value;

		if (!ArePointsClose(first.Position3D, last.Position3D, tolerance))
			contour.AppendVertex(first, true);
	}

	/// <summary>
	/// Intersects curveA and curveB and keeps a point only if it falls inside both edges' parameter
	/// windows. When both candidates qualify, the one where the two curves' closest points lie
	/// nearer each other wins. The choice is checked again with IsOnCurveRange on both curves, and
	/// null means no usable point. found reports whether IntersectCurves produced any point at all.
	/// </summary>
	private static Point3D ComputeCurveIntersection(Plane plane, GridVertex a, GridVertex aEnd, GridVertex b, GridVertex bEnd, IGCurve curveA, IGCurve curveB, double tolerance, out bool found)
	{
		found = false;

		Point3D first, second;

		// IntersectCurves is false only when both edges share one curve object, and then no point
		// is taken.
		if (!IntersectCurves(plane, curveA, curveB, out first, out second))
			return null;

		Point3D result = null;

		found = first != null || second != null;

		if (first != null)
		{
			double lowA, highA;

			GetParameterRange(a, aEnd, curveA, out lowA, out highA);

			double lowB, highB;

			GetParameterRange(b, bEnd, curveB, out lowB, out highB);

			double firstOnA;

			curveA.ClosestPointTo(first, out firstOnA);

			double firstOnB;

			curveB.ClosestPointTo(first, out firstOnB);

			if (!IsInParameterRange(firstOnA, lowA, highA, curveA.Domain, curveA.IsClosed) || !IsInParameterRange(firstOnB, lowB, highB, curveB.Domain, curveB.IsClosed))
				first = null;

			result = first;

			if (second != null)
			{
				double secondOnA;

				curveA.ClosestPointTo(second, out secondOnA);

				double secondOnB;

				curveB.ClosestPointTo(second, out secondOnB);

				if (IsInParameterRange(secondOnA, lowA, highA, curveA.Domain, curveA.IsClosed) && IsInParameterRange(secondOnB, lowB, highB, curveB.Domain, curveB.IsClosed))
				{
					if (first == null)
					{
						result = second;
					}
					else
					{
						curveA.ClosestPointTo(first, out firstOnA);
						curveB.ClosestPointTo(first, out firstOnB);

						Point3D firstPointA = curveA.PointAt(firstOnA);
						Point3D firstPointB = curveB.PointAt(firstOnB);
						Point3D secondPointA = curveA.PointAt(secondOnA);
						Point3D secondPointB = curveB.PointAt(secondOnB);

						double secondGap = Vector3D.Subtract(secondPointA, secondPointB).LengthSquared;
						double firstGap = Vector3D.Subtract(firstPointA, firstPointB).LengthSquared;

						if (secondGap < firstGap)
							result = second;
					}
				}
			}

			if (result != null)
			{
				if (!IsOnCurveRange(ref result, curveA, a, aEnd, tolerance) || !IsOnCurveRange(ref result, curveB, b, bEnd, tolerance))
					return null;
			}
		}

		return result;
	}

	/// <summary>
	/// Intersects two curves; lines and circles are handled directly, and NURBS forms that are
	/// straight are first turned into GLine. Anything else goes to Utility.Intersection with zero
	/// tolerance, keeping its first two points. The method returns false, with both points null,
	/// only for the same curve object.
	/// </summary>
	private static bool IntersectCurves(Plane plane, IGCurve first, IGCurve second, out Point3D point1, out Point3D point2)
	{
		point1 = null;
		point2 = null;

		if (first == second)
			return false;

		if (first is GLine)
		{
			GLine line = (GLine)first;

			if (second is GCircle)
			{
				Utility.IntersectionLineCircle(line, (GCircle)second, plane, out point1, out point2);
			}
			else if (second is GLine)
			{
				Utility.IntersectionLineLine((IGCurve)line, second, plane, out point1);
			}
			else
			{
				GCurve nurbs = second.GetNurbsForm();

				if (nurbs.IsLine)
				{
					Utility.IntersectionLineLine((IGCurve)line, (IGCurve)new GLine(nurbs.StartPoint, nurbs.EndPoint), plane, out point1);
				}
				else
				{
					Point3D[] points = Utility.Intersection(first, (IGCurve)nurbs, 0d);

					AssignIntersections(ref point1, ref point2, points);
				}
			}
		}
		else if (first is GCircle)
		{
			GCircle circle = (GCircle)first;

			if (second is GCircle)
			{
				Utility.IntersectionCircleCircle(circle, (GCircle)second, plane, out point1, out point2);
			}
			else if (second is GLine)
			{
				Utility.IntersectionLineCircle((GLine)second, circle, plane, out point1, out point2);
			}
			else
			{
				GCurve nurbs = second.GetNurbsForm();

				if (nurbs.IsLine)
				{
					Utility.IntersectionLineCircle(new GLine(nurbs.StartPoint, nurbs.EndPoint), circle, plane, out point1, out point2);
				}
				else
				{
					Point3D[] points = Utility.Intersection(first, (IGCurve)nurbs, 0d);

					AssignIntersections(ref point1, ref point2, points);
				}
			}
		}
		else
		{
			GCurve firstNurbs = first.GetNurbsForm();

			if (firstNurbs.IsLine)
			{
				GLine line = new GLine(firstNurbs.StartPoint, firstNurbs.EndPoint);

				if (second is GCircle)
				{
					Utility.IntersectionLineCircle(line, (GCircle)second, plane, out point1, out point2);
				}
				else if (second is GLine)
				{
					Utility.IntersectionLineLine((IGCurve)line, second, plane, out point1);
				}
				else
				{
					GCurve secondNurbs = second.GetNurbsForm();

					if (secondNurbs.IsLine)
					{
						GLine secondLine = new GLine(secondNurbs.StartPoint, secondNurbs.EndPoint);

						Utility.IntersectionLineLine((IGCurve)line, (IGCurve)secondLine, plane, out point1);
					}
					else
					{
						Point3D[] points = Utility.Intersection((IGCurve)firstNurbs, (IGCurve)secondNurbs, 0d);

						AssignIntersections(ref point1, ref point2, points);
					}
				}
			}
			else
			{
				Point3D[] points = Utility.Intersection(first, second, 0d);

				AssignIntersections(ref point1, ref point2, points);
			}
		}

		return true;
	}

	/// <summary>
	/// Copies at most the first two points; a null or empty array leaves both outputs unchanged.
	/// </summary>
	private static void AssignIntersections(ref Point3D point1, ref Point3D point2, Point3D[] points)
	{
		if (points != null)
		{
			if (points.Length != 0)
				point1 = points[0];

			if (points.Length > 1)
				point2 = points[1];
		}
	}

	/// <summary>
	/// Checks t against the window [low, high] with Utility.AngularTolerance slack on each side. On
	/// a closed curve whose window touches one end of the domain, t at the other end is accepted
	/// too, since both ends are the same point. When low exceeds high the window wraps past the
	/// seam, so t passes from low up to domain.Max or from domain.Min up to high. With domain [0,
	/// 10], low 8 and high 2, t of 9 and 1 pass and t of 5 fails.
	/// </summary>
	private static bool IsInParameterRange(double t, double low, double high, Interval domain, bool closed)
	{
		if (low <= high)
		{
			if (closed)
			{
				if (Math.Abs(domain.Max - high) < Utility.AngularTolerance)
					return t >= low - Utility.AngularTolerance && t <= high + Utility.AngularTolerance || Math.Abs(domain.Min - t) < Utility.AngularTolerance;

				if (Math.Abs(domain.Min - low) < Utility.AngularTolerance)
					return t >= low - Utility.AngularTolerance && t <= high + Utility.AngularTolerance || Math.Abs(domain.Max - t) < Utility.AngularTolerance;
			}

			return t >= low - Utility.AngularTolerance && t <= high + Utility.AngularTolerance;
		}

		return t >= low - Utility.AngularTolerance && t <= domain.Max + Utility.AngularTolerance || t >= domain.Min - Utility.AngularTolerance && t <= high + Utility.AngularTolerance;
	}

	/// <summary>
	/// Gives the parameter window of the edge from start to end on curve, projecting the two end
	/// points and ordering them by start.IsForward. A low value at the very end of the domain is
	/// lowered by domain.Max. Then, on a closed curve, a high value below low is raised by
	/// domain.Max, so with domain [0, 10], low 8 and high 2, the window becomes 8 to 12. On an open
	/// curve the two values are swapped instead.
	/// </summary>
	private static void GetParameterRange(GridVertex start, GridVertex end, IGCurve curve, out double low, out double high)
	{
		if (start.IsForward)
		{
			curve.Project(start.Position3D, out low);
			curve.Project(end.Position3D, out high);
		}
		else
		{
			curve.Project(end.Position3D, out low);
			curve.Project(start.Position3D, out high);
		}

		if (low >= curve.Domain.Max - Utility.AngularTolerance)
			low = low - curve.Domain.Max;

		if (curve.IsClosed && high < low)
		{
			high = high + curve.Domain.Max;
			return;
		}

		if (high < low)
		{
			double swap = high;
			high = low;
			low = swap;
		}
	}

	/// <summary>
	/// Prefers AltEdgeCurve, which for a vertex where loops meet is the curve of the edge leaving
	/// it, and for a crossing node is its own contour's curve.
	/// </summary>
	private static IGCurve GetOriginalCurve(LinkedListNode<GridVertex> node)
	{
		return node.Value.AltEdgeCurve ?? node.Value.EdgeCurve;
	}

	/// <summary>
	/// Detects two contours built on the same grid points. The lists must have equal counts. The
	/// first vertex of first is looked up in second, and from there both are walked together, with
	/// second wrapping to First.Next; when its First repeats Last, that point is then not compared
	/// twice. The walk ends when first reaches its Last node. Identical contours give first for
	/// Union and Intersection and nothing for Difference, with kind Regular.
	/// </summary>
	private static bool AreIdentical(BooleanOp operation, Contour first, Contour second, List<Contour> result, out OutputKind kind)
	{
		kind = OutputKind.Disjoint;

		if (first.GetVertices().Count != second.GetVertices().Count)
			return false;

		LinkedListNode<GridVertex> a = first.GetVertices().First;
		LinkedListNode<GridVertex> b = second.GetVertices().First;

		bool found = false;

		for (; b != null; b = b.Next)
		{
			if (HasSameGridPosition(b.Value, a.Value))
			{
				found = true;
				break;
			}
		}

		bool identical = false;

		if (found)
		{
			identical = true;

			while (a != null)
			{
				a = a.Next;

				if (a == first.GetVertices().Last)
					break;

				b = b.Next;

				if (b == null)
					b = second.GetVertices().First.Next;

				if (!HasSameGridPosition(a.Value, b.Value))
				{
					identical = false;
					break;
				}
			}
		}

		if (identical)
		{
			if (operation == BooleanOp.Union || operation == BooleanOp.Intersection)
			{
				result.Add(first);
				kind = OutputKind.Regular;
				return true;
			}

			if (operation == BooleanOp.Difference)
			{
				kind = OutputKind.Regular;
				return true;
			}
		}

		return false;
	}

	/// <summary>
	/// Handles containment and no-contact cases after classification. IsFullyInside means every
	/// vertex is regular and inside the other contour; HasIntersections means at least one vertex
	/// is a crossing or lies inside. Intersection returns the inner contour and Union the outer
	/// one. For Difference, first vanishes when it lies inside second and stays whole when second
	/// lies inside it. Returns true when result was filled or the outcome is known to be empty.
	/// </summary>
	private static bool HandleTrivialCases(BooleanOp operation, Contour first, Contour second, List<Contour> result, out OutputKind kind)
	{
		bool firstInside = first.IsFullyInside();
		bool firstCrosses = first.HasIntersections();

		kind = OutputKind.Regular;

		switch (operation)
		{
			case BooleanOp.Intersection:
				if (firstInside)
				{
					result.Add(first);
				}
				else if (second.IsFullyInside())
				{
					result.Add(second);
					kind = OutputKind.Contained;
				}
				else if (!firstCrosses && !second.HasIntersections())
				{
					kind = OutputKind.Disjoint;
					return true;
				}
				break;

			case BooleanOp.Union:
				if (firstInside)
				{
					result.Add(second);
				}
				else if (second.IsFullyInside())
				{
					result.Add(first);
					kind = OutputKind.Contained;
				}
				else if (!firstCrosses && !second.HasIntersections())
				{
					result.Add(first);
					result.Add(second);
					kind = OutputKind.Disjoint;
				}
				break;

			case BooleanOp.Difference:
				if (firstInside)
					return true;

				if (second.IsFullyInside())
				{
					kind = OutputKind.Contained;
					result.Add(first);
				}
				break;
		}

		return result.Count > 0;
	}

	/// <summary>
	/// Copies cutter-side vertices in a fixed direction up to the next crossing, without looking at
	/// inside flags.
	/// </summary>
	private static void TraceMany(Contour contour, ref LinkedListNode<GridVertex> node, ref bool forward)
	{
		do
		{
			GridVertex vertex = node.Value;

			if (vertex.IsVisited)
				break;

			contour.AppendVertex(vertex, forward);
		} while (Advance(ref node, forward));
	}

	/// <summary>
	/// Union keeps the outer boundary: at a crossing the walk turns backward when entering, and
	/// only crossings and vertices outside the other contour are copied.
	/// </summary>
	private static void TraceUnion(Contour contour, bool isEven, bool isFirst, ref LinkedListNode<GridVertex> node, ref bool forward)
	{
		do
		{
			GridVertex vertex = node.Value;

			if (vertex.IsIntersection)
				forward = !vertex.IsEntering;

			if (vertex.IsVisited)
				break;

			if (vertex.IsIntersection || !vertex.IsInside())
				contour.AppendVertex(vertex, forward);
		} while (Advance(ref node, forward));
	}

	/// <summary>
	/// Difference starts each piece forward and reverses at every crossing, copying every vertex it
	/// passes.
	/// </summary>
	private static void TraceDifference(Contour contour, bool isEven, bool isFirst, ref LinkedListNode<GridVertex> node, ref bool forward)
	{
		do
		{
			GridVertex vertex = node.Value;

			if (contour.GetVertices().First == null)
				forward = true;
			else if (vertex.IsIntersection)
				forward = !forward;

			if (vertex.IsVisited)
				break;

			contour.AppendVertex(vertex, forward);
		} while (Advance(ref node, forward));
	}

	/// <summary>
	/// Intersection takes its direction from the crossing's entering flag and copies only crossings
	/// and vertices inside the other contour.
	/// </summary>
	private static void TraceIntersection(Contour contour, bool isEven, bool isFirst, ref LinkedListNode<GridVertex> node, ref bool forward)
	{
		do
		{
			GridVertex vertex = node.Value;

			if (vertex.IsIntersection)
				forward = vertex.IsEntering;

			if (vertex.IsVisited)
				break;

			if (vertex.IsIntersection || vertex.IsInside())
				contour.AppendVertex(vertex, forward);
		} while (Advance(ref node, forward));
	}

	/// <summary>
	/// Marks the current node visited and steps to its circular neighbour in the chosen direction.
	/// Landing on a crossing marks it visited too and ends the run, so that crossing is not copied.
	/// The caller then moves on to its partner, which has the same position and is copied as the
	/// first vertex of the next run.
	/// </summary>
	private static bool Advance(ref LinkedListNode<GridVertex> node, bool forward)
	{
		node.Value.IsVisited = true;

		node = forward ? Utility.CircularNext(node) : Utility.CircularPrevious(node);

		if (node.Value.IsIntersection)
		{
			node.Value.IsVisited = true;
			return false;
		}

		return true;
	}

	/// <summary>
	/// A contour vertex in integer grid coordinates, with its 3D position, the curves of the edges
	/// around it, and the flags used by splitting and tracing. Clone copies every field except
	/// IsPinned, IsSplitVertex, IsTouched and Weight, which start at their defaults in the copy.
	/// </summary>
	internal sealed class GridVertex : ICloneable, IEquatable<GridVertex>
	{
		/// <summary>
		/// A crossing node with IsPinned set is not skipped by SkipIgnored, so it can end an edge.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public bool IsPinned;

		/// <summary>
		/// ProjectToGrid saves GridX, GridY, StoredX and StoredY into the four backup fields, and
		/// RestoreFromGrid copies them back.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		internal int BackupX;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		internal int BackupY;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		internal int BackupAltX;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		internal int BackupAltY;

		/// <summary>
		/// Current grid position; splitting may move it, while the position before the first move
		/// is kept in StoredX and StoredY.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public int GridX;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public int GridY;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public bool IsSplitVertex;

		/// <summary>
		/// After BuildVertices, the curve of the loop the vertex came from; a closed list's first
		/// vertex gets the last loop's curve instead. On a crossing node, it holds the other
		/// contour's curve.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public IGCurve EdgeCurve;

		/// <summary>
		/// Set where curves change. After BuildVertices, a loop's last vertex names the next loop's
		/// curve here. On a crossing node, it holds its own contour's curve.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public IGCurve AltEdgeCurve;

		/// <summary>
		/// Grid position before the vertex was first moved; meaningful only while IsStored is true.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public int StoredX;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public int StoredY;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public bool IsStored;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public bool IsTouched;

		/// <summary>
		/// For a crossing node, its twin in the other contour; tracing jumps through it.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public LinkedListNode<GridVertex> NextVertex;

		/// <summary>
		/// For a crossing node, the contour its twin was inserted into.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public Contour OwnerContour;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public bool IsIntersection;

		/// <summary>
		/// Set on crossings by AssignInsideFlags: true when the walk along this contour passes from
		/// outside the other contour to inside it.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public bool IsEntering;

		/// <summary>
		/// Set by Advance as tracing passes a node; a visited node ends a trace and is never chosen
		/// as a new start.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public bool IsVisited;

		/// <summary>
		/// Fraction along the edge for crossing nodes and the sort key for InsertSorted; regular
		/// vertices keep 0.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public double CurveParam;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public double Weight;

		/// <summary>
		/// Whether the vertex lies inside the other contour, first from ray tests and later
		/// rewritten by AssignInsideFlags.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool isInside;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public Point3D Position3D;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public Point2D Projected2D;

		/// <summary>
		/// Whether the vertex's curves run with the contour's direction. It is flipped when a
		/// contour is reversed or traced backward, and it orients edge lines and parameter windows.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public bool IsForward = true;

		/// <summary>
		/// Read two at a time as x and y steps, each multiplied by the search radius, to give
		/// candidate positions around a vertex in ResolveOnSegment.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private static int[] neighborOffsets = new int[] { 2, -4, -2, -4, -2, 4, 2, 4, 0, 4, 0, -4, 2, 0, -2, 0 };

		public GridVertex()
		{
		}

		public GridVertex(int x, int y)
		{
			GridX = x;
			GridY = y;
		}

		public GridVertex(int x, int y, Point3D position, Point2D projected, IGCurve curve) : this(x, y)
		{
			EdgeCurve = curve;
			Position3D = position;
			Projected2D = projected;
		}

		public GridVertex(int x, int y, Point3D position, bool isIntersection, bool isEntering, bool isVisited, double curveParam) : this(x, y)
		{
			Position3D = position;
			IsIntersection = isIntersection;
			IsEntering = isEntering;
			IsVisited = isVisited;
			CurveParam = curveParam;
		}

		private GridVertex(GridVertex v)
		{
			GridX = v.GridX;
			GridY = v.GridY;
			IsIntersection = v.IsIntersection;
			IsEntering = v.IsEntering;
			isInside = v.IsInside();
			IsVisited = v.IsVisited;
			CurveParam = v.CurveParam;
			StoredX = v.StoredX;
			StoredY = v.StoredY;
			IsStored = v.IsStored;
			EdgeCurve = v.EdgeCurve;
			AltEdgeCurve = v.AltEdgeCurve;
			NextVertex = v.NextVertex;
			OwnerContour = v.OwnerContour;
			Position3D = v.Position3D;
			Projected2D = v.Projected2D;
			BackupAltX = v.BackupAltX;
			BackupAltY = v.BackupAltY;
			BackupX = v.BackupX;
			BackupY = v.BackupY;
			IsForward = v.IsForward;
		}

		public bool IsInside()
		{
			return isInside;
		}

		public void SetInside(bool inside)
		{
			isInside = inside;
		}

		/// <summary>
		/// Saves the position only on the first call, so StoredX and StoredY keep the original
		/// position however often the vertex moves.
		/// </summary>
		public void StoreCoordinates()
		{
			if (!IsStored)
			{
				StoredX = GridX;
				StoredY = GridY;
			}

			IsStored = true;
		}

		/// <summary>
		/// Moves the vertex back to its stored position if it has one and clears IsStored,
		/// returning whether anything was restored.
		/// </summary>
		public bool RestoreCoordinates()
		{
			bool wasStored = IsStored;

			if (IsStored)
			{
				GridX = StoredX;
				GridY = StoredY;
			}

			IsStored = false;

			return wasStored;
		}

		/// <summary>
		/// Uses the stored position when there is one, so a nudged vertex maps back to where it was
		/// built.
		/// </summary>
		public Point2D ToWorldPoint(IntegerGrid grid)
		{
			if (IsStored)
				return GridToWorld((double)StoredX, (double)StoredY, grid);

			return GridToWorld((double)GridX, (double)GridY, grid);
		}

		/// <summary>
		/// Coordinates are cast to int before scaling, dropping any fraction.
		/// </summary>
		public static Point2D GridToWorld(double x, double y, IntegerGrid grid)
		{
			double worldX, worldY;

			grid.ScaleToWorld((int)x, (int)y, out worldX, out worldY);

			return new Point2D(worldX, worldY);
		}

		/// <summary>
		/// Compares current grid coordinates only, ignoring stored positions and 3D data.
		/// </summary>
		public bool Equals(GridVertex other)
		{
			return other.GridX == GridX && other.GridY == GridY;
		}

		public override string ToString()
		{
			return string.Format("Vertex: [{0}, {1}]", GridX, GridY);
		}

		public object Clone()
		{
			return new GridVertex(this);
		}

		/// <summary>
		/// Moves the vertex one more grid row away from its stored row on each call, and mirrors it
		/// across that row if it ended on the unwanted side of contour. The first move goes one row
		/// towards zero. With stored and current row 10, the row becomes 9, or 11 if 9 is on the
		/// wrong side; a later call from 11 tries 12, or else 8.
		/// </summary>
		internal void NudgeVertical(Contour contour, Point origin, bool keepOutside)
		{
			StoreCoordinates();

			int offset = GridY - StoredY;

			if (offset == 0)
			{
				if (GridY < 0)
					GridY++;
				else
					GridY--;
			}
			else
			{
				offset += Math.Sign(offset);

				GridY = StoredY + offset;
			}

			bool onBoundary;
			bool inside = IsInsideContour(origin, contour, false, out onBoundary);

			if (inside & keepOutside || !inside && !keepOutside)
			{
				offset = GridY - StoredY;

				GridY = StoredY - offset;
			}
		}

		internal void CopyStoredFrom(GridVertex other)
		{
			StoredX = other.StoredX;
			StoredY = other.StoredY;
			IsStored = other.IsStored;
		}

		/// <summary>
		/// Exchanges EdgeCurve and AltEdgeCurve when an alternate exists, as needed when the
		/// walking direction reverses and incoming and outgoing edges trade places.
		/// </summary>
		internal void SwapCurves()
		{
			if (AltEdgeCurve != null)
			{
				IGCurve tmp = EdgeCurve;
				EdgeCurve = AltEdgeCurve;
				AltEdgeCurve = tmp;
			}
		}

		/// <summary>
		/// Clears the traversal state of one clip; grid, stored and 3D positions and both curves
		/// stay as they are.
		/// </summary>
		internal void ResetFlags()
		{
			IsIntersection = false;
			IsEntering = false;
			IsVisited = false;
			NextVertex = null;
			OwnerContour = null;
			CurveParam = 0d;
		}

		/// <summary>
		/// Ray-casting test: a ray runs along this vertex's row from origin.X to the vertex, and an
		/// odd number of crossings with contour's edges means inside. Edge ends skip past crossing
		/// nodes. A vertex on a horizontal or vertical edge returns false at once. closeLoop adds
		/// the edge from Last back to First.
		/// </summary>
		internal bool IsInsideContour(Point origin, Contour contour, bool closeLoop, out bool onBoundary)
		{
			int crossings = 0;

			onBoundary = false;

			GridVertex hit = new GridVertex();
			double paramA = 0d;
			double paramB = 0d;

			// An origin that is not left of the vertex is moved to 5 units left of it, so the ray
			// always runs left to right into the vertex.
			if (GridX < origin.X)
				origin.X = GridX - 5;

			LinkedListNode<GridVertex> rayStart = Contour.CreateNode(origin.X, GridY, null, false, false, false, 0d);

			List<GridVertex> onRow = new List<GridVertex>();
			List<GridVertex> counted = new List<GridVertex>();

			for (LinkedListNode<GridVertex> node = contour.GetVertices().First; node.Next != null; node = node.Next)
			{
				if (node.Value.IsIntersection)
					continue;

				LinkedListNode<GridVertex> next = node.Next;

				// A vertex on an axis-aligned edge of contour is reported as outside without
				// setting onBoundary.
				if (node.Value.GridY == GridY && next.Value.GridY == GridY && (node.Value.GridX <= GridX && next.Value.GridX >= GridX || next.Value.GridX <= GridX && node.Value.GridX >= GridX)
					|| node.Value.GridX == GridX && next.Value.GridX == GridX && (node.Value.GridY <= GridY && next.Value.GridY >= GridY || next.Value.GridY <= GridY && node.Value.GridY >= GridY))
					return false;

				// The edge end skips crossing nodes, so the original polygon edge is tested.
				while (next != null && next.Value.IsIntersection)
					next = next.Next;

				GridVertex start = node.Value;
				GridVertex end = next.Value;

				// Edges with an end on the ray's row, at or left of the vertex, need care: a plain
				// segment test would count a shared vertex twice or count a touch as a crossing.
				// onRow remembers row vertices already handled, and for a run along the row the
				// vertices before and after it are found. A crossing counts only when they lie on
				// opposite sides of the row. On row 5, neighbours on rows 2 and 8 count once,
				// while rows 2 and 1 are a touch and do not count.
				if (start.GridX <= GridX && start.GridY == GridY || end.GridX <= GridX && end.GridY == GridY)
				{
					if (start.GridY == GridY)
					{
						if (onRow.Contains(start))
						{
							if (end.GridY != GridY || onRow.Contains(end))
								continue;

							onRow.Add(end);
							continue;
						}

						onRow.Add(start);
					}

					if (end.GridY == GridY)
					{
						if (onRow.Contains(end))
						{
							if (start.GridY != GridY || onRow.Contains(start))
								continue;

							onRow.Add(start);
							continue;
						}

						onRow.Add(end);
					}

					LinkedListNode<GridVertex> before = node;

					// If walking back never leaves the row, the whole contour lies on it and the
					// vertex is reported as on the boundary.
					while (before.Value.GridY == GridY)
					{
						before = Utility.CircularPrevious(before);

						if (before == node)
						{
							onBoundary = true;
							return false;
						}
					}

					// counted keeps a run from being counted again when it is reached from its
					// other end.
					if (!counted.Contains(before.Value))
					{
						counted.Add(before.Value);

						LinkedListNode<GridVertex> after = next;
						LinkedListNode<GridVertex> afterStart = next;

						while (after.Value.GridY == GridY)
						{
							after = Utility.CircularNext(after);

							if (after == afterStart)
							{
								onBoundary = true;
								return false;
							}
						}

						if (Math.Sign(GridY - before.Value.GridY) != Math.Sign(GridY - after.Value.GridY))
							crossings++;
					}
				}
				else if (IntersectSegments(rayStart.Value, this, start, end, ref paramA, ref paramB, ref hit))
				{
					crossings++;
				}
			}

			if (closeLoop)
			{
				GridVertex first = contour.GetVertices().First.Value;
				GridVertex last = contour.GetVertices().Last.Value;

				if (IntersectSegments(rayStart.Value, this, first, last, ref paramA, ref paramB, ref hit))
					crossings++;
			}

			return crossings % 2 == 1;
		}

		internal void UpdateInside(Point origin, Contour contour, bool closeLoop)
		{
			bool onBoundary;

			isInside = IsInsideContour(origin, contour, closeLoop, out onBoundary);
		}

		/// <summary>
		/// True when any vertex of contour sits on this row at or left of this vertex, where this
		/// vertex's row ray would run through that vertex.
		/// </summary>
		public bool IsLeftOnRow(Contour contour)
		{
			foreach (GridVertex vertex in contour.GetVertices())
			{
				if (vertex.GridX <= GridX && vertex.GridY == GridY)
					return true;
			}

			return false;
		}

		/// <summary>
		/// Moves a vertex that lies within a cell of segment to a nearby free grid point.
		/// Candidates come from neighborOffsets at radii 1 to 4, and a candidate still on segment
		/// is skipped. With checkSide set, a candidate must also be off contour's boundary and on
		/// the wanted side. If no candidate fits, a second pass drops the side check; if that fails
		/// too, the vertex keeps the last candidate tried. The original position is saved first and
		/// IsStored is set.
		/// </summary>
		public void ResolveOnSegment(Segment2D segment, Contour contour, Point origin, bool checkSide, bool wantOutside)
		{
			int startX = GridX;
			int startY = GridY;

			StoreCoordinates();

			bool resolved = false;

			for (int pass = 0; pass < 2; pass++)
			{
				for (int radius = 1; radius < 5 && !resolved; radius++)
				{
					int i = 0;

					while (i < neighborOffsets.Length)
					{
						GridX = startX + neighborOffsets[i++] * radius;
						GridY = startY + neighborOffsets[i++] * radius;

						if (IsOnSegment(segment))
							continue;

						if (checkSide)
						{
							bool onBoundary;
							bool inside = IsInsideContour(origin, contour, false, out onBoundary);

							if (onBoundary)
								continue;

							if (wantOutside)
							{
								if (inside)
									continue;

								resolved = true;
								break;
							}

							if (!inside)
								continue;

							resolved = true;
							break;
						}

						resolved = true;
						break;
					}
				}

				if (resolved)
					break;

				checkSide = false;
			}

			IsStored = true;
		}

		/// <summary>
		/// True when the nearest point of segment, taken within its ends, rounds down or up to this
		/// vertex's grid point in both axes. For segment (0,0) to (10,5), vertex (4,3) projects to
		/// (4.4, 2.2); the floor and ceiling there include 4 and 3, so the vertex counts as on the
		/// segment.
		/// </summary>
		internal bool IsOnSegment(Segment2D segment)
		{
			double t = segment.Project(new Point2D((double)GridX, (double)GridY));

			if (t >= 0d && t <= 1d)
			{
				Point2D point = segment.PointAt(t);

				if (GridX == (int)Math.Floor(point.X) || GridX == (int)Math.Ceiling(point.X))
				{
					if (GridY == (int)Math.Floor(point.Y) || GridY == (int)Math.Ceiling(point.Y))
						return true;
				}
			}

			return false;
		}
	}

	/// <summary>
	/// A polygon of GridVertex nodes in a linked list, with the work plane it was projected from
	/// and two sets of bounds: boundsMin and boundsMax in plane coordinates, and MinCorner and
	/// MaxCorner in grid coordinates. When the input repeats its first point at the end, the list
	/// does too, and the many walks from First to Last without wrapping then still cover the
	/// closing edge.
	/// </summary>
	internal sealed class Contour
	{
		public bool NeedsReplacement;

		public bool IsLocked;

		private Point2D boundsMin;

		private Point2D boundsMax;

		internal Point2D MinCorner;

		internal Point2D MaxCorner;

		public IGCurve Curve;

		private LinkedList<GridVertex> vertices;

		public Plane WorkPlane = Plane.XY;

		/// <summary>
		/// boundsMin and boundsMax are taken from data.gfq() and data.gfr() when data is given.
		/// </summary>
		private Contour(Plane plane, ContourData2 data)
		{
			if (data != null)
			{
				boundsMin = data.gfq();
				boundsMax = data.gfr();
			}

			WorkPlane = plane;
		}

		public Contour(Plane plane) : this(plane, (ContourData2)null)
		{
			SetVertices(new LinkedList<GridVertex>());
		}

		/// <summary>
		/// Builds the vertices from the 3D points and data.gfo(), with one curve per loop.
		/// </summary>
		public Contour(Plane plane, IList<IList<Point3D>> points, ContourData2 data, IList<IGCurve> curves, IntegerGrid grid) : this(plane, data)
		{
			SetVertices(BuildVertices(points, data.gfo(), curves, grid));
		}

		public Contour(Plane plane, IList<IList<Point3D>> points, ContourData2 data, IList<IGCurve> curves, IntegerGrid grid, bool flag) : this(plane, data)
		{
			SetVertices(BuildVertices(points, data.gfo(), curves, grid));
		}

		public Contour(IList<Point2D> points, IntegerGrid grid) : this(Plane.XY, new ContourData2(new IList<Point2D>[] { points }))
		{
			SetVertices(BuildVertices(points, grid));
		}

		public Contour(IList<Point2D> points, IntegerGrid grid, bool flag) : this(Plane.XY, new ContourData2(new IList<Point2D>[] { points }))
		{
			SetVertices(BuildVertices(points, grid));
		}

		public Point2D GetBoundsMin()
		{
			return boundsMin;
		}

		public Point2D GetBoundsMax()
		{
			return boundsMax;
		}

		/// <summary>
		/// Rescales every vertex onto grid from its plane coordinates, projecting Position3D onto
		/// WorkPlane where Projected2D is missing. Current and stored positions are backed up first
		/// for RestoreFromGrid.
		/// </summary>
		public void ProjectToGrid(IntegerGrid grid)
		{
			foreach (GridVertex vertex in GetVertices())
			{
				vertex.BackupX = vertex.GridX;
				vertex.BackupY = vertex.GridY;
				vertex.BackupAltX = vertex.StoredX;
				vertex.BackupAltY = vertex.StoredY;

				if (vertex.Projected2D == null)
				{
					Point2D projected = WorkPlane.Project(vertex.Position3D);

					vertex.Projected2D = projected;
				}

				grid.ScaleToGrid(vertex.Projected2D.X, vertex.Projected2D.Y, out vertex.GridX, out vertex.GridY);
			}
		}

		/// <summary>
		/// Puts back the positions ProjectToGrid saved; a vertex still without Projected2D is
		/// projected and scaled instead.
		/// </summary>
		public void RestoreFromGrid(IntegerGrid grid)
		{
			foreach (GridVertex vertex in GetVertices())
			{
				if (vertex.Projected2D == null)
				{
					Point2D projected = WorkPlane.Project(vertex.Position3D);

					vertex.Projected2D = projected;

					grid.ScaleToGrid(projected.X, projected.Y, out vertex.GridX, out vertex.GridY);
				}
				else
				{
					vertex.StoredX = vertex.BackupAltX;
					vertex.StoredY = vertex.BackupAltY;
					vertex.GridX = vertex.BackupX;
					vertex.GridY = vertex.BackupY;
				}
			}
		}

		/// <summary>
		/// Adds a clone, so a traced contour shares no vertex objects with its sources. When the
		/// walk runs backward, IsForward is flipped and a regular vertex's two curves are swapped,
		/// because its incoming and outgoing edges trade places. Crossing nodes keep their pair of
		/// curves.
		/// </summary>
		public void AppendVertex(GridVertex vertex, bool forward)
		{
			GridVertex copy = (GridVertex)vertex.Clone();

			copy.IsForward = forward ? copy.IsForward : !copy.IsForward;

			if (!copy.IsIntersection && !forward)
				copy.SwapCurves();

			GetVertices().AddLast(copy);
		}

		/// <summary>
		/// Builds one grid over the corners reported by every data item; min and max carry the
		/// combined extents out.
		/// </summary>
		public static IntegerGrid CreateGridFromExtents(int revision, IList<ContourData2> data, out Point2D min, out Point2D max)
		{
			min = Point2D.MaxValue;
			max = Point2D.MinValue;

			List<Point2D> corners = new List<Point2D>();

			foreach (ContourData2 item in data)
			{
				corners.Add(item.gfq());
				corners.Add(item.gfr());
			}

			Utility.UpdateMinMax((Transformation)null, (IList<Point2D>)corners, corners.Count, min, max);

			return new IntegerGrid(524288 * revision, min, max);
		}

		public static void GetExtents(IList<ContourData2> data, out Point2D min, out Point2D max)
		{
			min = Point2D.MaxValue;
			max = Point2D.MinValue;

			List<Point2D> corners = new List<Point2D>();

			foreach (ContourData2 item in data)
			{
				corners.Add(item.gfq());
				corners.Add(item.gfr());
			}

			Utility.UpdateMinMax((Transformation)null, (IList<Point2D>)corners, corners.Count, min, max);
		}

		public LinkedList<GridVertex> GetVertices()
		{
			return vertices;
		}

		/// <summary>
		/// Replacing the list also recomputes MinCorner and MaxCorner; an empty list leaves them as
		/// they were.
		/// </summary>
		public void SetVertices(LinkedList<GridVertex> list)
		{
			vertices = list;

			RecalculateBounds();
		}

		/// <summary>
		/// Concatenates the sampled loops into one list, each vertex carrying its loop's curve. The
		/// first point of every loop after the first is not added; instead, the previous loop's
		/// last vertex gets the new loop's curve as AltEdgeCurve. If the list ends where it starts,
		/// both end vertices get curves[0] as AltEdgeCurve and the first vertex takes the last
		/// curve as EdgeCurve, so the closing point carries both curves that meet there.
		/// </summary>
		private static LinkedList<GridVertex> BuildVertices(IList<IList<Point3D>> points3D, IList<IList<Point2D>> points2D, IList<IGCurve> curves, IntegerGrid grid)
		{
			LinkedList<GridVertex> list = new LinkedList<GridVertex>();

			int[] gridPoint = new int[2];

			int loopCount = points2D.Count;

			for (int loop = 0; loop < loopCount; loop++)
			{
				int count = points2D[loop].Count;

				for (int i = 0; i < count; i++)
				{
					if (i == 0 && loop > 0)
					{
						list.Last.Value.AltEdgeCurve = curves[loop];
					}
					else
					{
						grid.ScaleToGrid(points2D[loop][i].X, points2D[loop][i].Y, gridPoint);

						Point3D position = points3D[loop][i];

						list.AddLast(new GridVertex(gridPoint[0], gridPoint[1], position, points2D[loop][i], curves[loop]));
					}
				}
			}

			GridVertex first = list.First.Value;
			GridVertex last = list.Last.Value;

			if (first.GridX == last.GridX && first.GridY == last.GridY)
			{
				list.Last.Value.AltEdgeCurve = curves[0];
				list.First.Value.AltEdgeCurve = curves[0];
				list.First.Value.EdgeCurve = curves[curves.Count - 1];
			}

			return list;
		}

		/// <summary>
		/// Grid-only vertices without 3D points or curves, for contours built directly from 2D
		/// points.
		/// </summary>
		private static LinkedList<GridVertex> BuildVertices(IList<Point2D> points, IntegerGrid grid)
		{
			LinkedList<GridVertex> list = new LinkedList<GridVertex>();

			int[] gridPoint = new int[2];

			for (int i = 0; i < points.Count; i++)
			{
				grid.ScaleToGrid(points[i].X, points[i].Y, gridPoint);

				list.AddLast(new GridVertex(gridPoint[0], gridPoint[1]));
			}

			return list;
		}

		/// <summary>
		/// True as soon as one vertex is a crossing or lies inside the other contour, so a contour
		/// entirely inside also counts.
		/// </summary>
		public bool HasIntersections()
		{
			foreach (GridVertex vertex in GetVertices())
			{
				if (vertex.IsIntersection || vertex.IsInside())
					return true;
			}

			return false;
		}

		/// <summary>
		/// True only when no vertex is a crossing and every vertex lies inside the other contour.
		/// </summary>
		public bool IsFullyInside()
		{
			foreach (GridVertex vertex in GetVertices())
			{
				if (vertex.IsIntersection || !vertex.IsInside())
					return false;
			}

			return true;
		}

		public bool IsLoopClosed()
		{
			GridVertex first = GetVertices().First.Value;
			GridVertex last = GetVertices().Last.Value;

			return first.GridX == last.GridX && first.GridY == last.GridY;
		}

		/// <summary>
		/// Moves nodes from the back to the front until the head is a regular vertex, stopping
		/// after a full turn if every node is a crossing.
		/// </summary>
		public void RotateToNonIntersection()
		{
			if (GetVertices().First.Value.IsIntersection)
			{
				GridVertex first = GetVertices().First.Value;

				do
				{
					LinkedListNode<GridVertex> last = GetVertices().Last;

					GetVertices().Remove(last);
					GetVertices().AddFirst(last);
				} while (GetVertices().First.Value.IsIntersection && GetVertices().First.Value != first);
			}
		}

		/// <summary>
		/// Walks the list once, circularly, from the head, starting outside when the head is a
		/// crossing. Each crossing flips the side and is marked entering when the walk was outside
		/// before it. Each regular vertex is set inside or outside to match, overriding its
		/// ray-test result. Starting outside, the sequence crossing, regular, crossing gives
		/// entering, inside, exiting.
		/// </summary>
		public void AssignInsideFlags()
		{
			LinkedListNode<GridVertex> first = GetVertices().First;

			bool outside;

			if (first.Value.IsIntersection)
				outside = true;
			else
				outside = !first.Value.IsInside();

			for (LinkedListNode<GridVertex> node = Utility.CircularNext(first); node != first; node = Utility.CircularNext(node))
			{
				if (node.Value.IsIntersection)
				{
					node.Value.IsEntering = outside;
					outside = !outside;
				}
				else
				{
					node.Value.SetInside(!outside);
				}
			}
		}

		/// <summary>
		/// Runs the ray test against other for every regular vertex without the closing edge;
		/// crossing nodes are left unchanged.
		/// </summary>
		public void UpdateInsideFlags(Contour other, Point origin)
		{
			for (LinkedListNode<GridVertex> node = GetVertices().First; node != null; node = node.Next)
			{
				if (!node.Value.IsIntersection)
					node.Value.UpdateInside(origin, other, false);
			}
		}

		/// <summary>
		/// Nudges vertically every vertex that has a vertex of other on its row to its left,
		/// restarting from the head after each move until no vertex qualifies. When the head or the
		/// last node moves, the node at the other end takes the same row, so a repeated closing
		/// point stays together.
		/// </summary>
		internal void SplitBy(Contour other, Point origin, bool keepOutside)
		{
			LinkedListNode<GridVertex> node = GetVertices().First;

			while (node != null)
			{
				GridVertex vertex = node.Value;

				if (vertex.IsLeftOnRow(other))
				{
					vertex.NudgeVertical(other, origin, keepOutside);

					if (vertex == GetVertices().First.Value)
					{
						GetVertices().Last.Value.StoreCoordinates();
						GetVertices().Last.Value.GridY = vertex.GridY;
					}
					else if (vertex == GetVertices().Last.Value)
					{
						GetVertices().First.Value.StoreCoordinates();
						GetVertices().First.Value.GridY = vertex.GridY;
					}

					node = GetVertices().First;
				}
				else
				{
					node = node.Next;
				}
			}
		}

		/// <summary>
		/// Walks from start towards end past nodes whose CurveParam is not larger, and inserts
		/// before the first larger one or before end. start, a regular vertex with CurveParam 0, is
		/// always passed.
		/// </summary>
		public void InsertSorted(LinkedListNode<GridVertex> newNode, LinkedListNode<GridVertex> start, LinkedListNode<GridVertex> end)
		{
			LinkedListNode<GridVertex> node = start;

			while (node != end && node.Value.CurveParam <= newNode.Value.CurveParam)
				node = node.Next;

			GetVertices().AddBefore(node, newNode);
		}

		/// <summary>
		/// Builds a detached node at point's grid position; the list is neither searched nor
		/// changed.
		/// </summary>
		public LinkedListNode<GridVertex> FindVertexNode(IntegerGrid grid, Point3D point)
		{
			Point2D projected = WorkPlane.Project(point);

			int x, y;

			grid.ScaleToGrid(projected.X, projected.Y, out x, out y);

			return new LinkedListNode<GridVertex>(new GridVertex(x, y, point, false, false, false, 0d));
		}

		public static LinkedListNode<GridVertex> CreateNode(int x, int y, Point3D position, bool isIntersection, bool isEntering, bool isVisited, double curveParam)
		{
			return new LinkedListNode<GridVertex>(new GridVertex(x, y, position, isIntersection, isEntering, isVisited, curveParam));
		}

		/// <summary>
		/// Skips crossing nodes that are not pinned, returning the next node that can end an edge,
		/// or null at the end of the list.
		/// </summary>
		public static LinkedListNode<GridVertex> SkipIgnored(LinkedListNode<GridVertex> start)
		{
			LinkedListNode<GridVertex> node = start;

			while (node != null && node.Value.IsIntersection && !node.Value.IsPinned)
				node = node.Next;

			return node;
		}

		/// <summary>
		/// Searches circularly from start for where the next piece begins. Union wants an unvisited
		/// vertex not inside the other contour, and on the first pass also not a crossing.
		/// Intersection wants an unvisited crossing, and sets reversed when it is exiting.
		/// Difference wants an unvisited vertex that is not inside. After a full lap without a
		/// match, the node back at start is returned.
		/// </summary>
		public static LinkedListNode<GridVertex> FindNextCrossing(LinkedListNode<GridVertex> start, BooleanOp operation, bool firstPass, out bool reversed)
		{
			LinkedListNode<GridVertex> node = start;

			reversed = false;

			switch (operation)
			{
				case BooleanOp.Union:
					if (firstPass)
					{
						while (node != null && (node.Value.IsInside() || node.Value.IsIntersection || node.Value.IsVisited))
						{
							node = Utility.CircularNext(node);

							if (node.Value == start.Value)
								break;
						}
					}
					else
					{
						while (node != null && (node.Value.IsInside() || node.Value.IsVisited))
						{
							node = Utility.CircularNext(node);

							if (node.Value == start.Value)
								break;
						}
					}
					break;

				case BooleanOp.Intersection:
					while (node != null && (!node.Value.IsIntersection || node.Value.IsVisited))
					{
						node = Utility.CircularNext(node);

						if (node.Value == start.Value)
							break;
					}

					reversed = !node.Value.IsEntering;
					break;

				case BooleanOp.Difference:
					while (node != null && (node.Value.IsInside() || node.Value.IsVisited))
					{
						node = Utility.CircularNext(node);

						if (node.Value == start.Value)
							break;
					}
					break;
			}

			return node;
		}

		internal IList<Point2D> GetPoints(IntegerGrid grid)
		{
			Point2D[] points = new Point2D[GetVertices().Count];

			int i = 0;

			foreach (GridVertex vertex in GetVertices())
				points[i++] = vertex.ToWorldPoint(grid);

			return points;
		}

		/// <summary>
		/// Builds a new list in reverse with the same vertex objects, swapping each vertex's curves
		/// and flipping IsForward so the curve bookkeeping follows the new direction.
		/// </summary>
		internal void ReverseOrder()
		{
			LinkedList<GridVertex> reversed = new LinkedList<GridVertex>();

			for (LinkedListNode<GridVertex> node = GetVertices().Last; node != null; node = node.Previous)
			{
				reversed.AddLast(new LinkedListNode<GridVertex>(node.Value));

				node.Value.SwapCurves();

				node.Value.IsForward = !node.Value.IsForward;
			}

			SetVertices(reversed);
		}

		/// <summary>
		/// Classifies a grid point as Onto when it lies within tolerance of any edge of nonzero
		/// length, and otherwise as Inside or Outside by crossing parity. Edges are consecutive
		/// nodes with no wrap.
		/// </summary>
		internal pointStatusType GetPointStatus(GridVertex vertex, double tolerance)
		{
			LinkedListNode<GridVertex> node = GetVertices().First;
			LinkedListNode<GridVertex> next;

			while (node != null)
			{
				next = node.Next;

				if (next == null)
					break;

				if (node.Value.GridX == next.Value.GridX && node.Value.GridY == next.Value.GridY)
				{
					node = next;
					continue;
				}

				if (Utility.IsPointOnSegment(new Point2D((double)vertex.GridX, (double)vertex.GridY), new Point2D((double)node.Value.GridX, (double)node.Value.GridY), new Point2D((double)next.Value.GridX, (double)next.Value.GridY), tolerance))
					return pointStatusType.Onto;

				node = next;
			}

			int crossings = 0;

			for (node = GetVertices().First; node != null; node = next)
			{
				next = node.Next;

				if (next == null)
					break;

				AddCrossing(vertex, node, next, ref crossings);
			}

			if ((crossings & 1) != 0)
				return pointStatusType.Inside;

			return pointStatusType.Outside;
		}

		/// <summary>
		/// Half-open rule: an edge counts when the point's row lies in [lower y, upper y) and the
		/// edge meets that row to the right of the point, so a shared vertex is counted once. For
		/// edge (0,0) to (0,10) and point (-3,5), the meeting x is 0 and the crossing counts.
		/// </summary>
		private static void AddCrossing(GridVertex vertex, LinkedListNode<GridVertex> current, LinkedListNode<GridVertex> next, ref int crossings)
		{
			if (current.Value.GridY <= vertex.GridY && vertex.GridY < next.Value.GridY || next.Value.GridY <= vertex.GridY && vertex.GridY < current.Value.GridY)
			{
				if (vertex.GridX < (double)(next.Value.GridX - current.Value.GridX) * (double)(vertex.GridY - current.Value.GridY) / (next.Value.GridY - current.Value.GridY) + current.Value.GridX)
					crossings = crossings + 1;
			}
		}

		/// <summary>
		/// Uses grid bounds first, so RecalculateBounds must have run on both contours. Overlap
		/// holds when all vertices of one contour lie inside the other, in either direction, or
		/// when any pair of edges shares an endpoint or intersects.
		/// </summary>
		internal bool IsOverlapping(Contour other)
		{
			LinkedListNode<GridVertex> outer = other.GetVertices().First;

			if (!Utility.DoOverlapOrTouch2D(MinCorner, MaxCorner, other.MinCorner, other.MaxCorner))
				return false;

			bool all = true;

			foreach (GridVertex vertex in other.GetVertices())
			{
				if (!IsPointInside(vertex))
				{
					all = false;
					break;
				}
			}

			if (all)
				return true;

			all = true;

			foreach (GridVertex vertex in GetVertices())
			{
				if (!other.IsPointInside(vertex))
				{
					all = false;
					break;
				}
			}

			if (all)
				return true;

			while (outer != null)
			{
				LinkedListNode<GridVertex> outerNext = outer.Next;

				if (outerNext == null)
					return false;

				Segment2D segment = new Segment2D(new Point2D((double)outer.Value.GridX, (double)outer.Value.GridY), new Point2D((double)outerNext.Value.GridX, (double)outerNext.Value.GridY));

				LinkedListNode<GridVertex> next;

				for (LinkedListNode<GridVertex> node = GetVertices().First; node != null; node = next)
				{
					next = node.Next;

					if (next == null)
						break;

					if (node.Value.GridX == segment.P0.X && node.Value.GridY == segment.P0.Y || node.Value.GridX == segment.P1.X && node.Value.GridY == segment.P1.Y || next.Value.GridX == segment.P0.X && next.Value.GridY == segment.P0.Y || next.Value.GridX == segment.P1.X && next.Value.GridY == segment.P1.Y)
						return true;

					Segment2D edge = new Segment2D(new Point2D((double)node.Value.GridX, (double)node.Value.GridY), new Point2D((double)next.Value.GridX, (double)next.Value.GridY));

					Point2D first, second;

					if (Segment2D.Intersection(segment, edge, out first, out second, Math.Min(segment.Length, edge.Length)) != 0)
						return true;
				}

				outer = outerNext;
			}

			return false;
		}

		/// <summary>
		/// True only when every vertex of other is strictly Inside; a vertex found Onto an edge
		/// within tolerance fails.
		/// </summary>
		internal bool IsContainedIn(Contour other, double tolerance)
		{
			foreach (GridVertex vertex in other.GetVertices())
			{
				if (GetPointStatus(vertex, tolerance) != pointStatusType.Inside)
					return false;
			}

			return true;
		}

		internal GridVertex[] ToArray()
		{
			GridVertex[] array = new GridVertex[GetVertices().Count];

			GetVertices().CopyTo(array, 0);

			return array;
		}

		/// <summary>
		/// Each node takes the curves of the node after it, swapped when that node has an
		/// AltEdgeCurve. The last node takes the first node's original pair, swapped likewise, or
		/// just its EdgeCurve when it had no alternate.
		/// </summary>
		internal void FlipEdgeCurves()
		{
			IGCurve firstCurve = GetVertices().First.Value.EdgeCurve;
			IGCurve firstAltCurve = GetVertices().First.Value.AltEdgeCurve;

			for (LinkedListNode<GridVertex> node = GetVertices().First; node != null; node = node.Next)
			{
				LinkedListNode<GridVertex> next = node.Next;

				if (next != null)
				{
					if (next.Value.AltEdgeCurve != null)
					{
						node.Value.EdgeCurve = next.Value.AltEdgeCurve;
						node.Value.AltEdgeCurve = next.Value.EdgeCurve;
					}
					else
					{
						node.Value.EdgeCurve = next.Value.EdgeCurve;
					}
				}
			}

			if (firstAltCurve != null)
			{
				GetVertices().Last.Value.EdgeCurve = firstAltCurve;
				GetVertices().Last.Value.AltEdgeCurve = firstCurve;
				return;
			}

			GetVertices().Last.Value.EdgeCurve = firstCurve;
		}

		[Conditional("DEBUG")]
		public void DebugDump()
		{
		}

		/// <summary>
		/// Orientation is taken from current grid positions, so moved vertices count where they are
		/// now.
		/// </summary>
		internal bool IsClockwise()
		{
			Point2D[] points = new Point2D[GetVertices().Count];

			int i = 0;

			foreach (GridVertex vertex in GetVertices())
				points[i++] = new Point2D((double)vertex.GridX, (double)vertex.GridY);

			return Utility.IsOrientedClockwise(points);
		}

		internal void EnsureCounterClockwise()
		{
			Point2D[] points = new Point2D[GetVertices().Count];

			int i = 0;

			foreach (GridVertex vertex in GetVertices())
				points[i++] = new Point2D((double)vertex.GridX, (double)vertex.GridY);

			if (Utility.IsOrientedClockwise(points))
				ReverseOrder();
		}

		/// <summary>
		/// Where consecutive nodes share a grid point and exactly one is a crossing, the regular
		/// node is removed, and a crossing takes over a following regular node's AltEdgeCurve.
		/// Pairs of two regular nodes or two crossings are kept.
		/// </summary>
		internal void RemoveDuplicateVertices(BooleanOp operation)
		{
			for (LinkedListNode<GridVertex> node = GetVertices().First; node != null; node = node.Next)
			{
				LinkedListNode<GridVertex> next = node.Next;

				while (next != null && node.Value.GridX == next.Value.GridX && node.Value.GridY == next.Value.GridY)
				{
					if (node.Value.IsIntersection && !next.Value.IsIntersection)
					{
						GetVertices().Remove(next);

						node.Value.AltEdgeCurve = next.Value.AltEdgeCurve;
					}
					else if (!node.Value.IsIntersection && next.Value.IsIntersection)
					{
						GetVertices().Remove(node);

						node = next;
					}

					next = next.Next;
				}
			}
		}

		/// <summary>
		/// Exact coordinate equality with no tolerance, returning the first match from the head.
		/// </summary>
		internal bool FindByPosition3D(Point3D point, out LinkedListNode<GridVertex> found)
		{
			for (LinkedListNode<GridVertex> node = GetVertices().First; node != null; node = node.Next)
			{
				Point3D position = node.Value.Position3D;

				if (position.X == point.X && position.Y == point.Y && position.Z == point.Z)
				{
					found = node;
					return true;
				}
			}

			found = null;
			return false;
		}

		internal bool FindByGrid(GridVertex vertex, out LinkedListNode<GridVertex> found)
		{
			for (LinkedListNode<GridVertex> node = GetVertices().First; node != null; node = node.Next)
			{
				if (node.Value.GridX == vertex.GridX && node.Value.GridY == vertex.GridY)
				{
					found = node;
					return true;
				}
			}

			found = null;
			return false;
		}

		public void RemoveShortEdges(double tolerance)
		{
			RemoveShortEdgesIn(GetVertices(), tolerance);
		}

		/// <summary>
		/// Removes one node of each consecutive pair at the same grid point or within
		/// ArePointsClose. Usually the earlier node goes. When a crossing is followed by a regular
		/// node, the regular one goes instead, and the crossing takes its IsForward and is compared
		/// again with its new neighbour. A node with an AltEdgeCurve is never removed here, so
		/// curve changes survive.
		/// </summary>
		internal static void RemoveShortEdgesIn(LinkedList<GridVertex> list, double tolerance)
		{
			LinkedListNode<GridVertex> node = list.First;

			while (node != null)
			{
				LinkedListNode<GridVertex> nextNode = node.Next;

				if (nextNode == null)
					break;

				GridVertex current = node.Value;
				GridVertex next = nextNode.Value;

				if (HasSameGridPosition(current, next) || ArePointsClose(current.Position3D, next.Position3D, tolerance))
				{
					if (!current.IsIntersection || next.IsIntersection)
					{
						if (node.Value.AltEdgeCurve == null)
						{
							list.Remove(node);
							node = nextNode;
							continue;
						}
					}
					else if (nextNode.Value.AltEdgeCurve == null)
					{
						node.Value.IsForward = nextNode.Value.IsForward;
						list.Remove(nextNode);
						continue;
					}
				}

				node = node.Next;
			}
		}

		/// <summary>
		/// Moves every vertex of this contour that lies within a cell of one of other's edges,
		/// testing each vertex against each edge in turn; a moved vertex is checked against the
		/// remaining edges at its new position.
		/// </summary>
		internal void SplitAgainst(Contour other, Point origin, bool checkSide, bool wantOutside)
		{
			for (LinkedListNode<GridVertex> node = GetVertices().First; node != null; node = node.Next)
			{
				for (LinkedListNode<GridVertex> otherNode = other.GetVertices().First; otherNode != null; otherNode = otherNode.Next)
				{
					LinkedListNode<GridVertex> otherNext = otherNode.Next;

					if (otherNext != null)
					{
						Segment2D segment = new Segment2D((double)otherNode.Value.GridX, (double)otherNode.Value.GridY, (double)otherNext.Value.GridX, (double)otherNext.Value.GridY);

						if (node.Value.IsOnSegment(segment))
							node.Value.ResolveOnSegment(segment, other, origin, checkSide, wantOutside);
					}
				}
			}
		}

		/// <summary>
		/// Grid bounding box of all vertices; skipped for a missing or empty list.
		/// </summary>
		internal void RecalculateBounds()
		{
			if (GetVertices() != null && GetVertices().Count > 0)
			{
				MinCorner = new Point2D((double)GetVertices().First.Value.GridX, (double)GetVertices().First.Value.GridY);
				MaxCorner = (Point2D)MinCorner.Clone();

				foreach (GridVertex vertex in GetVertices())
					Utility.UpdateMinMaxQuick((double)vertex.GridX, (double)vertex.GridY, MinCorner, MaxCorner);
			}
		}

		/// <summary>
		/// Recomputes boundsMin and boundsMax from the vertices' Projected2D points, ignoring
		/// vertices without one.
		/// </summary>
		internal void ComputeBounds()
		{
			List<Point2D> points = new List<Point2D>();

			foreach (GridVertex vertex in GetVertices())
			{
				if (vertex.Projected2D != null)
					points.Add(vertex.Projected2D);
			}

			boundsMin = Point2D.MaxValue;
			boundsMax = Point2D.MinValue;

			Utility.UpdateMinMax((Transformation)null, (IList<Point2D>)points, points.Count, boundsMin, boundsMax);
		}

		/// <summary>
		/// A strict test, so a point on the box border counts as outside.
		/// </summary>
		public bool IsStrictlyInside(GridVertex vertex)
		{
			if (vertex.GridX > MinCorner.X && vertex.GridX < MaxCorner.X && vertex.GridY > MinCorner.Y && vertex.GridY < MaxCorner.Y)
				return true;

			return false;
		}

		/// <summary>
		/// Quick rejection against the strict grid box, then the same half-open crossing count as
		/// AddCrossing over consecutive nodes with no wrap.
		/// </summary>
		internal bool IsPointInside(GridVertex vertex)
		{
			if (!IsStrictlyInside(vertex))
				return false;

			int crossings = 0;

			LinkedListNode<GridVertex> node = GetVertices().First;
			LinkedListNode<GridVertex> next = node.Next;

			while (next != null)
			{
				GridVertex a = node.Value;
				GridVertex b = next.Value;

				if (a.GridY <= vertex.GridY && vertex.GridY < b.GridY || b.GridY <= vertex.GridY && vertex.GridY < a.GridY)
				{
					if (vertex.GridX < (double)(b.GridX - a.GridX) * (double)(vertex.GridY - a.GridY) / (b.GridY - a.GridY) + a.GridX)
						crossings++;
				}

				node = node.Next;

				if (node == null)
					break;

				next = node.Next;
			}

			return (crossings & 1) == 1;
		}
	}
}
