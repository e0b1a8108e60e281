/*
 * Finds and records where two curve chains cross, or where one chain crosses itself, and turns
 * overlapping stretches into separate output chains. Each BoundarySegment instance is one hit:
 * startIndex and endIndex are the edge indices on the two chains involved, and position is the
 * point. For two chains, CollectOverlapSegments hands an IntersectionFinder and shared output
 * lists to second.ScanAdjacentPairs; AddEdgeIntersections fills those lists with point hits,
 * OverlapRecord entries and visited index pairs, and BuildOutlines later turns the overlaps into
 * chains. For a single chain, AddAllIntersections first tests neighbouring edges and then
 * non-adjacent edges through the finder, with TryAddPairIntersections doing the per-pair test.
 */
using System;
using System.Collections.Generic;
using System.Linq;

internal sealed class BoundarySegment
{
	/// <summary>
	/// Edge index on the first chain, or the earlier edge of the pair in the single-chain methods.
	/// </summary>
	public uint startIndex;

	/// <summary>
	/// Edge index on the second chain, or the later edge of the pair in the single-chain methods.
	/// </summary>
	public uint endIndex;

	public uint outerIndex;

	public uint innerIndex;

	public Point2 position = new Point2(2);

	public BoundarySegment()
	{
	}

	public BoundarySegment(uint start, uint end, Point2 point)
	{
		startIndex = start;
		endIndex = end;
		position = point;
	}

	/// <summary>
	/// Results go straight into the lists held by shape (fdj for point hits, fdk for overlaps), so
	/// anything already in them is kept and appended to.
	/// </summary>
	internal static void CollectOverlapSegments(CurveChain first, CurveChain second, IntersectionFinder finder, ShapeData shape)
	{
		List<BoundarySegment> boundarySegments = shape.fdj;
		List<OverlapRecord> overlaps = shape.fdk;
		List<uint> indices = new List<uint>();
		List<uint> buffer = new List<uint>();
		buffer.Capacity = 8;
		// The visited-pair set is filled during the scan and is then read by hrp, so the same
		// instance must be passed to both calls.
		IntersectionHelpers.PairComparer comparer = new IntersectionHelpers.PairComparer(8);
		HashSet<Tuple<uint, uint>> visitedPairs = new HashSet<Tuple<uint, uint>>(comparer);
		second.ScanAdjacentPairs(first, second, finder, indices, buffer, boundarySegments, overlaps, visitedPairs);
		if (second.IsClosed() && boundarySegments.Count > 0)
		{
			// On a closed second chain, hrp returns how many leading entries to keep, and
			// everything after that count is removed. On an open chain, or when there are no hits,
			// the list is left as the scan built it.
			int keepCount = (int)IntersectionHelpers.hrp(0u, (uint)boundarySegments.Count, boundarySegments, visitedPairs, first, second);
			boundarySegments.RemoveRange(keepCount, boundarySegments.Count - keepCount);
		}
	}

	/// <summary>
	/// Tests the edge of second that runs from index to nextIndex against every edge of first whose
	/// box is near it. The finder is asked for candidates inside the edge's bounding box, grown by
	/// Tolerances.fyy on every side. Always returns true.
	/// </summary>
	internal static bool AddEdgeIntersections(CurveChain first, CurveChain second, IntersectionFinder finder, List<uint> candidates, List<uint> buffer, List<BoundarySegment> segments, List<OverlapRecord> overlaps, uint index, uint nextIndex, HashSet<Tuple<uint, uint>> pairs)
	{
		CurveSegment segment = second[(int)index];
		// candidates is reused across calls, so it is cleared before the new query.
		candidates.Clear();
		CurveSegment next = second[(int)nextIndex];
		BoundingBox box = FilletCalculator.gfx(segment, next);
		double tolerance = Tolerances.fyy;
		finder.had(box.cvr - tolerance, box.cvs - tolerance, box.cvt + tolerance, box.cvu + tolerance, candidates, buffer);
		foreach (uint item in candidates)
		{
			// The candidate edge on first runs from item to the index that Tolerances.fzd returns
			// for it.
			uint itemNext = Tolerances.fzd(item, first);
			CurveSegment other = first[(int)item];
			CurveSegment otherNext = first[(int)itemNext];
			IntersectionResult result = FilletCalculator.gga(other, otherNext, segment, next);
			switch (result.dih)
			{
			case IntersectionKind2.bzf:
			case IntersectionKind2.bzh:
				// A hit that lies on the start vertex of either edge is dropped. The one exception
				// is the first edge of an open second chain, which has no edge before it.
				if ((!second.IsClosed() && index == 0) || !IsAtEndpoint(result.dii, other, segment))
				{
					segments.Add(new BoundarySegment(item, index, result.dii));
				}
				break;
			case IntersectionKind2.bzi:
				if ((!second.IsClosed() && index == 0) || !IsAtEndpoint(result.dii, other, segment))
				{
					segments.Add(new BoundarySegment(item, index, result.dii));
				}
				if ((!second.IsClosed() && index == 0) || !IsAtEndpoint(result.dij, other, segment))
				{
					segments.Add(new BoundarySegment(item, index, result.dij));
				}
				break;
			case IntersectionKind2.bzj:
			case IntersectionKind2.bzk:
			case IntersectionKind2.bzl:
				// An overlap is stored with both of its end points. When either end touches an
				// edge's start vertex, the pair formed with that edge's neighbour (from
				// Tolerances.fze) is marked, so that pair is known to be handled already.
				overlaps.Add(new OverlapRecord(item, index, result.dii, result.dij));
				if (Point2.hde(other.GetPoint(), result.dii) || Point2.hde(other.GetPoint(), result.dij))
				{
					pairs.Add(new Tuple<uint, uint>(Tolerances.fze(item, first), index));
				}
				if (Point2.hde(segment.GetPoint(), result.dii) || Point2.hde(segment.GetPoint(), result.dij))
				{
					pairs.Add(new Tuple<uint, uint>(item, Tolerances.fze(index, second)));
				}
				break;
			case IntersectionKind2.bzm:
			{
				// For this kind of result, every point in dik is recorded as a separate hit on the
				// same pair of edges.
				foreach (devDept.Geometry.InterPoint point in result.dik)
				{
					segments.Add(new BoundarySegment(item, index, new Point2(point.X, point.Y)));
				}
				break;
			}
			}
		}
		return true;
	}

	/// <summary>
	/// Returns true when point matches, under Point2.hde, the start point of either segment.
	/// Callers use it to drop hits at shared vertices.
	/// </summary>
	public static bool IsAtEndpoint(Point2 point, CurveSegment first, CurveSegment second)
	{
		if (!Point2.hde(first.GetPoint(), point))
		{
			return Point2.hde(second.GetPoint(), point);
		}
		return true;
	}

	/// <summary>
	/// Builds one output chain for each run of overlaps. Overlaps are sorted along first, and an
	/// overlap that starts where the current chain ends extends that chain instead of opening a new
	/// one. The result's lists of chains, start boundaries, end boundaries and orientation flags
	/// stay aligned index by index.
	/// </summary>
	internal static OutlineResult BuildOutlines(List<OverlapRecord> overlaps, CurveChain first, CurveChain second)
	{
		OutlineResult result = new OutlineResult();
		if (overlaps.Count == 0)
		{
			return result;
		}
		// When imy lies farther than imz from the start of its edge on first, as measured by
		// GeometryTests.han, the record is passed to Tolerances.fzh before sorting.
		foreach (OverlapRecord item in overlaps)
		{
			Point2 start = first[(int)item.imw].GetPoint();
			double num = GeometryTests.han(start, item.imy);
			double num2 = GeometryTests.han(start, item.imz);
			if (num > num2)
			{
				Tolerances.fzh(item);
			}
		}
		overlaps.Sort(0, overlaps.Count, new PathPointComparer(first));
		List<bool> orientations = result.hot;
		List<BoundarySegment> startSegments = result.hor;
		List<BoundarySegment> endSegments = result.hos;
		List<CurveChain> chains = result.hoq;
		CurveChain current = new CurveChain();
		AppendLoopSegment(0u, overlaps, first, second, current, orientations, startSegments);
		for (uint i = 1u; i < overlaps.Count; i++)
		{
			OverlapRecord overlap = overlaps[(int)i];
			CurveSegment segment = first[(int)overlap.imw];
			CurveSegment next = first[(int)Tolerances.fzd(overlap.imw, first)];
			// The overlap continues the chain. The chain's last piece is replaced by two pieces of
			// the current edge, split at imy and at imz. The first piece keeps the attributes, tag
			// and user data of segment, and the second keeps those of next.
			if (Point2.hde(overlap.imy, current.LastSegment().GetPoint()))
			{
				// Segments are edited on the list returned by CopySegments and then written back
				// with SetSegments.
				List<CurveSegment> list = current.CopySegments();
				list.RemoveAt(current.CopySegments().Count - 1);
				current.SetSegments(list);
				FilletResult startResult = FilletCalculator.gft(segment, next, overlap.imy, null);
				current.AddSegment(startResult.dzi);
				current[current.CopySegments().Count - 1].Attributes = segment.Attributes;
				current[current.CopySegments().Count - 1].SetTag(segment.GetTag());
				current[current.CopySegments().Count - 1].SetUserData(segment.GetUserData());
				FilletResult endResult = FilletCalculator.gft(segment, next, overlap.imz, null);
				current.AddSegment(endResult.dzi);
				current[current.CopySegments().Count - 1].Attributes = next.Attributes;
				current[current.CopySegments().Count - 1].SetTag(next.GetTag());
				current[current.CopySegments().Count - 1].SetUserData(next.GetUserData());
				continue;
			}
			// The run has ended: the previous overlap closes the current chain, and overlap i
			// starts a new one.
			AppendClosingSegment(i - 1, overlaps, second, chains, ref current, endSegments);
			AppendLoopSegment(i, overlaps, first, second, current, orientations, startSegments);
		}
		AppendClosingSegment((uint)(overlaps.Count - 1), overlaps, second, chains, ref current, endSegments);
		// On a loop, the last chain may end where the first chain begins. In that case the two are
		// merged: the last chain drops its final piece and takes on chain 0's pieces. The merged
		// chain keeps chain 0's end boundary, and all four lists drop their index 0 so they stay
		// aligned.
		if (chains.Count > 1 && Point2.hde(chains.Last().LastSegment().GetPoint(), chains[0][0].GetPoint()))
		{
			CurveChain last = chains.Last();
			List<CurveSegment> list2 = last.CopySegments();
			list2.RemoveAt(last.CopySegments().Count - 1);
			last.SetSegments(list2);
			last.GetSegments().AddRange(chains[0].GetSegments());
			endSegments[endSegments.Count - 1] = endSegments[0];
			endSegments.RemoveAt(0);
			startSegments.RemoveAt(0);
			chains.RemoveAt(0);
			orientations.RemoveAt(0);
		}
		return result;
	}

	/// <summary>
	/// Opens a chain for overlaps[index] with two pieces of the first chain's edge, split at imy
	/// and at imz. It records whether the two chains run against each other and the boundary where
	/// the chain starts.
	/// </summary>
	internal static void AppendLoopSegment(uint index, List<OverlapRecord> overlaps, CurveChain first, CurveChain second, CurveChain target, List<bool> orientations, List<BoundarySegment> startSegments)
	{
		OverlapRecord overlap = overlaps[(int)index];
		CurveSegment segment = first[(int)overlap.imw];
		CurveSegment next = first[(int)Tolerances.fzd(overlap.imw, first)];
		CurveSegment otherSegment = second[(int)overlap.imx];
		CurveSegment otherNext = second[(int)Tolerances.fzd(overlap.imx, second)];
		Point2 direction = FilletCalculator.gfv(segment, next, segment.GetPoint());
		Point2 otherDirection = FilletCalculator.gfv(otherSegment, otherNext, otherSegment.GetPoint());
		// The orientation flag is true unless Point2.hdc of the two edge directions, taken at each
		// edge's start point, is positive.
		bool sameDirection = Point2.hdc(direction, otherDirection) > 0.0;
		orientations.Add(!sameDirection);
		// imz is passed as a limit only when the edge has a curve.
		Point2 limit = ((segment.GetCurve() != null) ? overlap.imz : null);
		FilletResult startResult = FilletCalculator.gft(segment, next, overlap.imy, limit);
		target.AddSegment(startResult.dzi);
		target[target.CopySegments().Count - 1].Attributes = segment.Attributes;
		target[target.CopySegments().Count - 1].SetTag(segment.GetTag());
		target[target.CopySegments().Count - 1].SetUserData(segment.GetUserData());
		FilletResult endResult = FilletCalculator.gft(segment, next, overlap.imz, null);
		// An end piece with zero weight has its curve cleared.
		if (endResult.dzi.IsWeightZero())
		{
			endResult.dzi.SetCurve(null);
		}
		target.AddSegment(endResult.dzi);
		target[target.CopySegments().Count - 1].Attributes = next.Attributes;
		target[target.CopySegments().Count - 1].SetTag(next.GetTag());
		target[target.CopySegments().Count - 1].SetUserData(next.GetUserData());
		BoundarySegment boundary = new BoundarySegment();
		boundary.position = startResult.dzi.GetPoint();
		boundary.startIndex = overlap.imw;
		// When imy sits on the edge's start vertex, the boundary is credited to the neighbouring
		// edge given by Tolerances.fze.
		if (Point2.hde(segment.GetPoint(), overlap.imy))
		{
			boundary.startIndex = Tolerances.fze(overlap.imw, first);
		}
		if (Point2.hde(otherSegment.GetPoint(), boundary.position))
		{
			// The first edge of an open chain has no neighbour before it, so it keeps index 0.
			bool atOpenStart = overlap.imx == 0 && !second.IsClosed();
			boundary.endIndex = atOpenStart ? 0u : Tolerances.fze(overlap.imx, second);
		}
		else
		{
			boundary.endIndex = overlap.imx;
		}
		startSegments.Add(boundary);
	}

	/// <summary>
	/// Closes the current chain into a new slot at the end of chains. current is passed by ref to
	/// Tolerances.fzh, so the caller's reference may change. Then the end boundary at imz is
	/// recorded, using the same edge-index rule as AppendLoopSegment.
	/// </summary>
	internal static void AppendClosingSegment(uint index, List<OverlapRecord> overlaps, CurveChain second, List<CurveChain> chains, ref CurveChain current, List<BoundarySegment> endSegments)
	{
		OverlapRecord overlap = overlaps[(int)index];
		CurveSegment otherSegment = second[(int)overlap.imx];
		chains.Add(new CurveChain());
		Tolerances.fzh(ref current, chains, chains.Count - 1);
		BoundarySegment boundary = new BoundarySegment();
		boundary.position = overlap.imz;
		boundary.startIndex = overlap.imw;
		if (Point2.hde(otherSegment.GetPoint(), boundary.position))
		{
			bool atOpenStart = overlap.imx == 0 && !second.IsClosed();
			boundary.endIndex = atOpenStart ? 0u : Tolerances.fze(overlap.imx, second);
		}
		else
		{
			boundary.endIndex = overlap.imx;
		}
		CurveSegment last = chains.Last().PeekLastSegment();
		// When the last piece is of kind 2, it is adjusted to the boundary position by
		// FilletCalculator.gfu.
		if ((int)last.GetKind() == 2)
		{
			FilletCalculator.gfu(boundary.position, last);
		}
		endSegments.Add(boundary);
	}

	/// <summary>
	/// Finds crossings between neighbouring edges of one chain. With exactly two segments, only a
	/// closed loop whose two weights are negatives of each other (per Tolerances.fzb) gives hits,
	/// and then both vertices are recorded. Example: with 4 segments, the triples tested are
	/// (0,1,2) and (1,2,3), plus (2,3,0) and (3,0,1) when the chain is closed.
	/// </summary>
	public static void AddSelfIntersections(CurveChain chain, List<BoundarySegment> segments)
	{
		if (chain.SegmentCount() < 2)
		{
			return;
		}
		if (chain.SegmentCount() == 2)
		{
			if (chain.IsClosedLoop() && Tolerances.fzb(chain[0].GetWeight(), -chain[1].GetWeight()))
			{
				segments.Add(new BoundarySegment(0u, 1u, chain[1].GetPoint()));
				segments.Add(new BoundarySegment(1u, 0u, chain[0].GetPoint()));
			}
			return;
		}
		for (uint i = 2u; i < chain.SegmentCount(); i++)
		{
			AddTripleIntersections(chain, segments, i - 2, i - 1, i);
		}
		if (chain.IsClosedLoop())
		{
			AddTripleIntersections(chain, segments, chain.SegmentCount() - 2, chain.SegmentCount() - 1, 0u);
			AddTripleIntersections(chain, segments, chain.SegmentCount() - 1, 0u, 1u);
		}
	}

	/// <summary>
	/// Intersects the edge from previousIndex to index with the edge from index to nextIndex. Hits
	/// at the vertex they share are ignored.
	/// </summary>
	public static void AddTripleIntersections(CurveChain chain, List<BoundarySegment> segments, uint previousIndex, uint index, uint nextIndex)
	{
		CurveSegment previous = chain[(int)previousIndex];
		CurveSegment segment = chain[(int)index];
		CurveSegment next = chain[(int)nextIndex];
		// Two equal start points mean a zero-length edge. It is recorded as a hit at that point
		// without intersecting.
		if (Point2.hde(previous.GetPoint(), segment.GetPoint()))
		{
			segments.Add(new BoundarySegment(previousIndex, index, previous.GetPoint()));
			return;
		}
		IntersectionResult result = FilletCalculator.gga(previous, segment, segment, next);
		switch (result.dih)
		{
		default:
			return;
		case IntersectionKind2.bzf:
		case IntersectionKind2.bzh:
			if (!Point2.hde(result.dii, segment.GetPoint()))
			{
				segments.Add(new BoundarySegment(previousIndex, index, result.dii));
			}
			return;
		case IntersectionKind2.bzi:
			if (!Point2.hde(result.dii, segment.GetPoint()))
			{
				segments.Add(new BoundarySegment(previousIndex, index, result.dii));
			}
			if (!Point2.hde(result.dij, segment.GetPoint()))
			{
				segments.Add(new BoundarySegment(previousIndex, index, result.dij));
			}
			return;
		case IntersectionKind2.bzj:
		case IntersectionKind2.bzl:
			segments.Add(new BoundarySegment(previousIndex, index, result.dii));
			return;
		// This result kind is not supported for neighbouring edges and throws.
		case IntersectionKind2.bzm:
			throw new devDept.Eyeshot.EyeshotException(StringLookup.cvd(894763451));
		case IntersectionKind2.bzg:
		case IntersectionKind2.bzk:
			return;
		}
	}

	/// <summary>
	/// Non-adjacent pairs are tested only when the chain has 3 or more segments, and each call uses
	/// a fresh visited-pair set.
	/// </summary>
	public static void AddSegmentIntersections(CurveChain chain, List<BoundarySegment> segments, IntersectionFinder finder)
	{
		if (chain.SegmentCount() >= 3)
		{
			finder.hac(chain, segments, new HashSet<Tuple<uint, uint>>(new IntersectionHelpers.PairComparer(8)));
		}
	}

	/// <summary>
	/// Builds a box from the given bounds, grows it by 1E-08 with cvv, and passes the edge at index
	/// to finder.hae to be tested against the edges found in that box. Always returns true.
	/// </summary>
	public static bool TryAddIntersections(CurveChain chain, IntersectionFinder finder, uint index, double minX, double minY, double maxX, double maxY, List<BoundarySegment> segments, HashSet<Tuple<uint, uint>> pairs)
	{
		List<uint> candidates = new List<uint>();
		candidates.Capacity = 8;
		uint nextIndex = Tolerances.fzd(index, chain);
		CurveSegment segment = chain[(int)index];
		CurveSegment next = chain[(int)nextIndex];
		BoundingBox box = new BoundingBox();
		box.cvr = minX;
		box.cvs = minY;
		box.cvt = maxX;
		box.cvu = maxY;
		BoundingBox searchBox = box;
		searchBox.cvv(1E-08);
		finder.hae(searchBox.cvr, searchBox.cvs, searchBox.cvt, searchBox.cvu, candidates, chain, segment, next, segments, pairs, index, nextIndex);
		return true;
	}

	/// <summary>
	/// Tests the edge from segmentIndex to nextSegmentIndex against the edge from index to its next
	/// index. Edges that share an index are skipped. Always returns true.
	/// </summary>
	public static bool TryAddPairIntersections(CurveChain chain, CurveSegment segment, CurveSegment next, List<BoundarySegment> segments, HashSet<Tuple<uint, uint>> pairs, uint index, uint segmentIndex, uint nextSegmentIndex)
	{
		uint nextIndex = Tolerances.fzd(index, chain);
		if (segmentIndex != index && segmentIndex != nextIndex && nextSegmentIndex != index && nextSegmentIndex != nextIndex)
		{
			// A pair is marked with its indices reversed, so the mirrored visit is skipped.
			// Example: a call with index 5 and segmentIndex 2 stores (2,5). A later call with
			// index 2 and segmentIndex 5 finds (2,5) and returns.
			if (pairs.Contains(new Tuple<uint, uint>(index, segmentIndex)))
			{
				return true;
			}
			pairs.Add(new Tuple<uint, uint>(segmentIndex, index));
			CurveSegment other = chain[(int)index];
			CurveSegment otherNext = chain[(int)nextIndex];
			IntersectionResult result = FilletCalculator.gga(segment, next, other, otherNext);
			switch (result.dih)
			{
			case IntersectionKind2.bzf:
			case IntersectionKind2.bzh:
				if (!IsAtEndpoint(result.dii, segment, other))
				{
					segments.Add(new BoundarySegment(segmentIndex, index, result.dii));
				}
				break;
			case IntersectionKind2.bzi:
				if (!IsAtEndpoint(result.dii, segment, other))
				{
					segments.Add(new BoundarySegment(segmentIndex, index, result.dii));
				}
				if (!IsAtEndpoint(result.dij, segment, other))
				{
					segments.Add(new BoundarySegment(segmentIndex, index, result.dij));
				}
				break;
			case IntersectionKind2.bzj:
			case IntersectionKind2.bzl:
				if (!IsAtEndpoint(result.dii, segment, other))
				{
					segments.Add(new BoundarySegment(segmentIndex, index, result.dii));
				}
				if (!IsAtEndpoint(result.dij, segment, other))
				{
					segments.Add(new BoundarySegment(segmentIndex, index, result.dij));
				}
				break;
			case IntersectionKind2.bzm:
				throw new devDept.Eyeshot.EyeshotException(StringLookup.cvd(894763451));
			case IntersectionKind2.bzk:
			case IntersectionKind2.bzg:
				break;
			}
		}
		return true;
	}

	/// <summary>
	/// Neighbouring edges are tested first, then non-adjacent ones, and both write into the same
	/// list.
	/// </summary>
	public static void AddAllIntersections(CurveChain chain, List<BoundarySegment> segments, IntersectionFinder finder)
	{
		AddSelfIntersections(chain, segments);
		AddSegmentIntersections(chain, segments, finder);
	}
}
