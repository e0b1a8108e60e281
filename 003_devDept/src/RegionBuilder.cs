/// <summary>
/// Combines, splits and offsets planar regions and curves by moving them onto the XY plane and
/// turning each contour into a 2D CurveChain of vertices with weights. It runs chain operations
/// through abp.iis and turns the resulting chains back into curves and GRegion objects. The public
/// region entry points each pick one SplitFunc (SplitChains, UnionChains, MergeChains or
/// SplitByCurves) and hand it to Combine. Combine gets paths and an align-plus-scaling transform
/// from a RegionContext or CurveContext, runs the SplitFunc, builds regions from each yj entry and
/// maps them back with the inverted transform. The offset and inset entry points all reach one
/// OffsetContours, which picks a plane and then either offsets NURBS forms along a direction or
/// passes oriented chain runs to the pf offsetter. ExtractCurves rebuilds curves segment by segment
/// and tags each piece with a source curve, so JoinTrimmedCurves and TrimSource can replace runs of
/// pieces with trimmed spans of the original curves.
/// </summary>
internal static class RegionBuilder
{
    public static int ExportCounter;

    /// <summary>
    /// Runs every chain against the same tool with oc.Difference and gathers all hhj chains into
    /// one flat list, in input order. The out flag reports whether any of those calls produced hhk
    /// chains. SplitChains uses that flag to decide whether an extra entry with the untouched tool
    /// and its holes is emitted.
    /// </summary>
    private static System.Collections.Generic.List<CurveChain>
    ClipChains(System.Collections.Generic.IList<CurveChain> chains, CurveChain tool, out bool hasInner)
    {
        System.Collections.Generic.List<CurveChain> result =
            new System.Collections.Generic.List<CurveChain>();
        hasInner = false;
        for (int index = 0; index < chains.Count; ++index)
        {
            yj split = abp.iis(chains[index], tool, oc.Difference);
            result.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)split.hhj);
            // The OR is not short-circuited and the flag only ever goes from false to true, so one
            // non-empty hhk anywhere is enough to set it.
            hasInner = hasInner | split.hhk.Count > 0;
        }
        return result;
    }

    /// <summary>
    /// Builds two chain lists, one for the outer chain plus its holes and one for the cutter plus
    /// its other chains, and passes them together to a single abp.iis call with oc.Split. The
    /// changed flag from that call is what RegionsFromCurves finally reports. The holes and cutters
    /// lists are read, not copied.
    /// </summary>
    private static System.Collections.Generic.List<yj>
    SplitByCurves(CurveChain outer, CurveChain cutter,
    System.Collections.Generic.IList<CurveChain> holes,
    System.Collections.Generic.IList<CurveChain> cutters, out bool changed)
    {
        System.Collections.Generic.List<CurveChain> outerChains =
            new System.Collections.Generic.List<CurveChain>(1 + holes.Count);
        System.Collections.Generic.List<CurveChain> cutterChains =
            new System.Collections.Generic.List<CurveChain>(1 + cutters.Count);
        // Only the outer side gets its holes reoriented; the cutter side is passed with
        // orientHoles false, so its chains keep whatever orientation ToPathCurve gave them.
        RegionBuilder.AppendChains(outerChains, outer, holes, true);
        RegionBuilder.AppendChains(cutterChains, cutter, cutters, false);
        return abp.iis((System.Collections.Generic.IList<CurveChain>)outerChains, (System.Collections.Generic.IList<CurveChain>)cutterChains, oc.Split, out changed);
    }

    /// <summary>
    /// Appends first and then every chain of rest to target, in order. When orientHoles is set, any
    /// chain with positive ComputeArea is reversed first, so each appended hole ends up with
    /// non-positive area. The reversal acts on the chain objects themselves, so the caller's hole
    /// chains are changed too.
    /// </summary>
    private static void
    AppendChains(System.Collections.Generic.List<CurveChain> target, CurveChain first,
    System.Collections.Generic.IList<CurveChain> rest, bool orientHoles)
    {
        target.Add(first);
        System.Collections.Generic.IEnumerator<CurveChain> enumerator = rest.GetEnumerator();
        try
        {
            while (enumerator.MoveNext())
            {
                CurveChain chain = enumerator.Current;
                // A chain whose area is exactly 0 is left as it is; only a strictly positive area
                // triggers the reversal.
                if (orientHoles && CurveChain.ComputeArea(chain) > 0d)
                {
                    CurveChain.ReverseOrientation(chain);
                }
                target.Add(chain);
            }
        }
        finally
        {
            if (enumerator != null)
            {
                enumerator.Dispose();
            }
        }
    }

    /// <summary>
    /// Splits a region's contours by a set of curves. Combine recognises SplitByCurves as the split
    /// function and then builds regions with DetectRegionsFromContours, so one input region can
    /// produce several outputs. The trim cache is passed into every chain conversion and
    /// back-conversion, and changed carries the flag from the oc.Split call.
    /// </summary>
    internal static devDept.Geometry.Entities.GRegion[]
    RegionsFromCurves(devDept.Geometry.Entities.GRegion region,
    devDept.Geometry.Entities.IGCurve[] curves,
    double tolerance,
    System.Collections.Generic.Dictionary<int, TrimTag> trimCache,
    out devDept.Geometry.Entities.IGCurve[] outerCurves,
    out devDept.Geometry.Entities.IGCurve[] innerCurves,
    out bool changed)
    {
        return RegionBuilder.CombineWithCurves(region, curves,
            out outerCurves,
            out innerCurves,
            new RegionBuilder.SplitFunc(RegionBuilder.SplitByCurves), tolerance, trimCache,
            out changed);
    }

    /// <summary>
    /// Produces yj entries for a pair of outlines with holes, using an oc.Union call on the two
    /// outlines. If the union gives two or more hhj chains, the inputs come back unchanged as two
    /// separate entries. Otherwise the holes of each side are clipped by the other side's outline.
    /// Extra entries for the whole inputs are added when clipping yields hhk chains. Then one entry
    /// per union outline is built whose hhk list collects clipped holes, pairwise hole overlaps and
    /// the union's own hhk chains. valid is never cleared here.
    /// </summary>
    private static System.Collections.Generic.List<yj>
    SplitChains(CurveChain first, CurveChain second,
    System.Collections.Generic.IList<CurveChain> firstHoles,
    System.Collections.Generic.IList<CurveChain> secondHoles, out bool valid)
    {
        valid = true;
        System.Collections.Generic.List<yj> results = new System.Collections.Generic.List<yj>();
        yj entry;
        int i;
        int k;
        int m;
        System.Collections.Generic.List<CurveChain> outlines;
        yj firstEntry;
        yj secondEntry;
        yj secondHoleEntry;
        yj firstHoleEntry;
        yj union = abp.iis(first, second, oc.Union);
        outlines = new System.Collections.Generic.List<CurveChain>((System.Collections.Generic.IEnumerable<CurveChain>)union.hhj);
        // With zero or one union outline the two shapes are handled as one joined piece; with two
        // or more they are returned side by side without further work.
        if (outlines.Count <= 1)
        {
            System.Collections.Generic.List<CurveChain> clipped;
            System.Collections.Generic.List<CurveChain> overlaps;
            System.Collections.Generic.List<CurveChain> unionHoles =
                new System.Collections.Generic.List<CurveChain>((System.Collections.Generic.IEnumerable<CurveChain>)union.hhk);
            bool hasInner;
            // first's holes are clipped by second's outline. If that produced hhk chains, the
            // whole of second with its holes is emitted as its own entry, ahead of the merged
            // entries.
            clipped = RegionBuilder.ClipChains(firstHoles, second, out hasInner);
            if (hasInner)
            {
                secondHoleEntry = new yj();
                secondHoleEntry.hhj.Add(second);
                secondHoleEntry.hhk.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)secondHoles);
                results.Add(secondHoleEntry);
            }
            // The same clipping is done the other way round, with second's holes against first,
            // and the results go into the same clipped list. hasInner is overwritten here, so the
            // check below reflects only this second call.
            clipped.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)RegionBuilder.ClipChains(secondHoles, first, out hasInner));
            if (hasInner)
            {
                firstHoleEntry = new yj();
                firstHoleEntry.hhj.Add(first);
                firstHoleEntry.hhk.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)firstHoles);
                results.Add(firstHoleEntry);
            }
            // There is at most one outline in this branch. The overlap list is still rebuilt for
            // each outline, so with one outline the hole pairs are intersected exactly once.
            for (i = 0; i < outlines.Count; ++i)
            {
                System.Collections.Generic.List<CurveChain> common;
                CurveChain outline = outlines[i];
                entry = new yj();
                overlaps = new System.Collections.Generic.List<CurveChain>();
                // Every hole of first is tested against every hole of second, so the cost is the
                // product of the two hole counts. Each non-empty oc.Intersection result is added
                // as further hole chains of the merged entry.
                for (k = 0; k < firstHoles.Count; ++k)
                {
                    CurveChain firstHole = firstHoles[k];
                    for (m = 0; m < secondHoles.Count; ++m)
                    {
                        CurveChain secondHole = secondHoles[m];
                        common = abp.iis(firstHole, secondHole, oc.Intersection).hhj;
                        if (common.Count > 0)
                        {
                            overlaps.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)common);
                        }
                    }
                }
                // The hole order in the entry is clipped holes, then pairwise overlaps, then the
                // union's own hhk chains; the single outline goes into hhj.
                entry.hhk.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)clipped);
                entry.hhk.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)overlaps);
                entry.hhk.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)unionHoles);
                entry.hhj.Add(outline);
                results.Add(entry);
            }
        }
        else
        {
            // Here the input outlines and their hole lists are reused as they are, with no oc
            // calls applied to them.
            firstEntry = new yj();
            firstEntry.hhj.Add(first);
            firstEntry.hhk.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)firstHoles);
            results.Add(firstEntry);
            secondEntry = new yj();
            secondEntry.hhj.Add(second);
            secondEntry.hhk.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)secondHoles);
            results.Add(secondEntry);
        }
        return results;
    }

    /// <summary>
    /// Public entry point that runs SplitChains through CombineRegions with no trim cache. Callers
    /// always receive outerCurves and innerCurves from Combine as well as the region array.
    /// </summary>
    public static devDept.Geometry.Entities.GRegion[]
    SplitRegions(devDept.Geometry.Entities.GRegion first,
    devDept.Geometry.Entities.GRegion second,
    double tolerance,
    out devDept.Geometry.Entities.IGCurve[] outerCurves,
    out devDept.Geometry.Entities.IGCurve[] innerCurves)
    {
        return RegionBuilder.CombineRegions(first, second, out outerCurves,
            out innerCurves,
            new RegionBuilder.SplitFunc(RegionBuilder.SplitChains), tolerance, null);
    }

    /// <summary>
    /// Collects the hhj chains of chain intersected with each member of others, in others' order.
    /// An empty others list gives an empty result. UnionChains uses it to get the parts of the
    /// first outline that overlap the second side's holes.
    /// </summary>
    private static System.Collections.Generic.IEnumerable<CurveChain>
    IntersectAll(CurveChain chain, System.Collections.Generic.IList<CurveChain> others)
    {
        System.Collections.Generic.List<CurveChain> result = new System.Collections.Generic.List<CurveChain>();
        System.Collections.Generic.IEnumerator<CurveChain> enumerator = ((System.Collections.Generic.IEnumerable<CurveChain>)others).GetEnumerator();
        try
        {
            while (enumerator.MoveNext())
            {
                CurveChain other = enumerator.Current;
                result.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)abp.iis(chain, other, oc.Intersection).hhj);
            }
        }
        finally
        {
            if (enumerator != null)
            {
                enumerator.Dispose();
            }
        }
        return result;
    }

    /// <summary>
    /// Grows a set of chains from seed by joining every hole that overlaps it, then pulls out
    /// chains that end up inside another one. The caller's removed list receives each chain pulled
    /// out, and the inner map marks it true. The return value is the remaining merged chains
    /// followed by holes that touched nothing. UnionChains passes its own outlines list as removed,
    /// so pulled-out chains become extra outlines marked inner.
    /// </summary>
    private static System.Collections.Generic.IList<CurveChain>
    MergeInnerChains(CurveChain seed, System.Collections.Generic.IList<CurveChain> holes,
    System.Collections.Generic.List<CurveChain> removed,
    System.Collections.Generic.Dictionary<CurveChain, bool> inner)
    {
        System.Collections.Generic.List<CurveChain> merged = new System.Collections.Generic.List<CurveChain>();
        merged.Add(seed);
        int g;
        int h;
        int i;
        int k;
        CurveChain hole;
        int count;
        CurveChain other;
        System.Collections.Generic.IList<CurveChain> untouched = new System.Collections.Generic.List<CurveChain>();
        // First phase: each hole is tried against every chain merged so far; a hole may join
        // several of them, and each join replaces the old chain with the union pieces.
        for (k = 0; k < holes.Count; ++k)
        {
            System.Collections.Generic.IList<CurveChain> union;
            hole = holes[k];
            bool touched = false;
            // count is fixed before the scan and decremented on each removal, so union pieces
            // appended during the scan are not tested against the same hole again.
            for (count = merged.Count, i = 0; i < count; ++i)
            {
                CurveChain current = merged[i];
                if (abp.iis(hole, current, oc.Intersection).hhj.Count > 0)
                {
                    touched = true;
                    union = abp.iis(hole, current, oc.Union).hhj;
                    // The old chain is removed, and i is decremented so the chain that slides into
                    // slot i is still examined.
                    merged.RemoveAt(i);
                    --i;
                    --count;
                    merged.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)union);
                }
            }
            // A hole that overlaps no merged chain is kept aside and appended unchanged after the
            // containment phase, so it never takes part in the containment test.
            if (!touched)
            {
                untouched.Add(hole);
            }
        }
        // Second phase: for each ordered pair, other is taken out when the oc.Difference of outer
        // and other yields hhk chains.
        for (h = 0; h < merged.Count; ++h)
        {
            CurveChain outer = merged[h];
            for (g = 0; g < merged.Count; ++g)
            {
                if (h != g)
                {
                    other = merged[g];
                    // A removed chain goes to both the inner map and the removed list. Removing at
                    // g shifts later items down, hence the g decrement.
                    if (abp.iis(outer, other, oc.Difference).hhk.Count > 0)
                    {
                        inner[other] = true;
                        removed.Add(other);
                        merged.RemoveAt(g);
                        --g;
                        // If the removed index was below h, the current outer chain moved one slot
                        // down, so h is decremented to keep pointing at it.
                        if (h > g)
                        {
                            h -= 1;
                        }
                    }
                }
            }
        }
        // The untouched holes come after the merged chains, so the caller sees merged chains
        // first.
        merged.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)untouched);
        return merged;
    }

    /// <summary>
    /// Cuts the outline at outlines[index] by each hole in turn, scanning holes from high to low
    /// index. When a cut splits the outline, pieces beyond the first are appended to outlines and
    /// keep going later from where the split happened. When the outline is used up completely it is
    /// removed and removed is set. Otherwise the method returns the holes that lie wholly inside
    /// the final outline. The caller's outlines list, inner map and startIndices map are all
    /// changed in place.
    /// </summary>
    private static System.Collections.Generic.List<CurveChain>
    SubtractHoles(System.Collections.Generic.List<CurveChain> outlines, int index,
    System.Collections.Generic.IList<CurveChain> holes,
    System.Collections.Generic.Dictionary<CurveChain, bool> inner,
    System.Collections.Generic.Dictionary<int, int> startIndices,
    out bool removed)
    {
        removed = false;
        int h;
        System.Collections.Generic.List<CurveChain> pieces;
        int k;
        int count;
        System.Collections.Generic.List<CurveChain> contained = new System.Collections.Generic.List<CurveChain>();
        CurveChain hole;
        CurveChain candidate;
        int start;
        // Outlines that were produced by an earlier split start at the hole index stored for them;
        // others start at the last hole. For example, with 5 holes a fresh outline starts at hole
        // 4.
        if (!startIndices.TryGetValue(index, out start)) start = holes.Count - 1;
        for (h = start; h >= 0; --h)
        {
            hole = holes[h];
            // Only holes that intersect the current outline cut it; holes that do not intersect
            // are left for the containment pass below.
            if (abp.iis(outlines[index], hole, oc.Intersection).hhj.Count > 0)
            {
                pieces = abp.iis(outlines[index], hole, oc.Difference).hhj;
                System.Collections.Generic.IEnumerator<CurveChain> enumerator = ((System.Collections.Generic.IEnumerable<CurveChain>)pieces).GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        CurveChain piece = enumerator.Current;
                        bool isInner;
                        // Every piece inherits the inner flag of the outline it came from. A
                        // missing entry counts as false, because TryGetValue leaves isInner false
                        // and the non-short-circuit AND keeps it false.
                        inner[piece] = inner.TryGetValue(outlines[index], out isInner) & isInner;
                    }
                }
                finally
                {
                    if (enumerator != null)
                    {
                        enumerator.Dispose();
                    }
                }
                if (pieces.Count > 0)
                {
                    // The first piece replaces the outline in place and the scan continues with
                    // it. Pieces 1 and up are appended at the end of outlines for the caller's
                    // loop to reach later.
                    outlines[index] = pieces[0];
                    count = outlines.Count;
                    int next = h - 1;
                    for (k = 1; k < pieces.Count; ++k)
                    {
                        outlines.Add(pieces[k]);
                        // Each appended piece records h - 1 as its start, because holes h and
                        // above were already applied before the split. Example: 5 holes, a split
                        // at hole 2 into 3 pieces; pieces 1 and 2 are added at positions count and
                        // count + 1 and both resume at hole 1.
                        startIndices[count] = next;
                        ++count;
                    }
                    // The cut outline keeps scanning the lower holes; outlines[index] now refers
                    // to the first piece.
                    continue;
                }
                // No piece is left, so the outline is gone. The caller must decrement its index,
                // because the next outline has moved into this slot.
                outlines.RemoveAt(index);
                removed = true;
                return contained;
            }
        }
        // Containment pass over every hole: a hole counts as inside the outline when the outline
        // minus the hole gives hhk chains. The holes are listed from last to first.
        for (int w = holes.Count - 1; w >= 0; --w)
        {
            candidate = holes[w];
            if (abp.iis(outlines[index], candidate, oc.Difference).hhk.Count > 0)
            {
                contained.Add(candidate);
            }
        }
        return contained;
    }

    /// <summary>
    /// Builds output entries from first and second with their holes. Overlaps of first with
    /// second's holes become outlines marked inner. The oc.Difference of first and second adds more
    /// outlines. If that difference has hhk chains, second is grown with first's holes through
    /// MergeInnerChains. Each outline is then cut by the right hole set with SubtractHoles, and
    /// every surviving outline becomes one entry with the holes it contains. valid is never cleared
    /// here.
    /// </summary>
    private static System.Collections.Generic.List<yj>
    UnionChains(CurveChain first, CurveChain second,
    System.Collections.Generic.IList<CurveChain> firstHoles,
    System.Collections.Generic.IList<CurveChain> secondHoles, out bool valid)
    {
        valid = true;
        System.Collections.Generic.List<CurveChain> outlines;
        int h;
        System.Collections.Generic.Dictionary<CurveChain, bool> inner;
        yj entry;
        System.Collections.Generic.List<yj> results = new System.Collections.Generic.List<yj>();
        outlines = new System.Collections.Generic.List<CurveChain>();
        // These overlap outlines are the only ones marked inner at this point; MergeInnerChains
        // may add more later.
        outlines.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)RegionBuilder.IntersectAll(first, secondHoles));
        inner = new System.Collections.Generic.Dictionary<CurveChain, bool>(outlines.Count);
        System.Collections.Generic.IEnumerator<CurveChain> enumerator = ((System.Collections.Generic.IEnumerable<CurveChain>)outlines).GetEnumerator();
        try
        {
            while (enumerator.MoveNext())
            {
                CurveChain outline = enumerator.Current;
                inner[outline] = true;
            }
        }
        finally
        {
            if (enumerator != null)
            {
                enumerator.Dispose();
            }
        }
        System.Collections.Generic.IList<CurveChain> holes;
        yj difference;
        holes = firstHoles;
        // holes starts as first's own holes and is replaced only when the difference has hhk
        // chains.
        difference = abp.iis(first, second, oc.Difference);
        outlines.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)difference.hhj);
        if (difference.hhk.Count > 0)
        {
            // The outlines list is passed as MergeInnerChains' removed list, so chains it pulls
            // out are appended here as inner outlines and handled by the loop below.
            holes = RegionBuilder.MergeInnerChains(second, firstHoles, outlines, inner);
        }
        CurveChain current;
        System.Collections.Generic.List<CurveChain> contained;
        for (h = 0; h < outlines.Count; ++h)
        {
            entry = new yj();
            bool isInner;
            bool removed;
            // Outlines marked inner are cut only by first's original holes; all other outlines use
            // the holes list, which may be the merged chains.
            if (inner.TryGetValue(outlines[h], out isInner) & isInner)
            {
                // A fresh startIndices map is made for each outline, so pieces appended by one
                // SubtractHoles call fall back to the last-hole start when the loop reaches them.
                contained = RegionBuilder.SubtractHoles(outlines, h, firstHoles, inner,
                    new System.Collections.Generic.Dictionary<int, int>(), out removed);
            }
            else
            {
                contained = RegionBuilder.SubtractHoles(outlines, h, holes, inner,
                    new System.Collections.Generic.Dictionary<int, int>(), out removed);
            }
            // The outline at h was removed, so h is stepped back and the outline now at h is
            // processed next.
            if (removed)
            {
                h--;
                continue;
            }
            current = outlines[h];
            entry.hhk.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)contained);
            entry.hhj.Add(current);
            results.Add(entry);
        }
        return results;
    }

    /// <summary>
    /// Public entry point that runs UnionChains through CombineRegions with no trim cache and
    /// returns one GRegion per surviving entry.
    /// </summary>
    public static devDept.Geometry.Entities.GRegion[]
    UnionRegions(devDept.Geometry.Entities.GRegion first,
    devDept.Geometry.Entities.GRegion second,
    double tolerance,
    out devDept.Geometry.Entities.IGCurve[] outerCurves,
    out devDept.Geometry.Entities.IGCurve[] innerCurves)
    {
        return RegionBuilder.CombineRegions(first, second, out outerCurves,
            out innerCurves,
            new RegionBuilder.SplitFunc(RegionBuilder.UnionChains), tolerance, null);
    }

    /// <summary>
    /// Builds entries from the oc.Intersection of the two outlines, using the holes of both sides
    /// together. Holes that overlap are first joined pairwise. Any joined piece lying inside
    /// another piece is emitted as an entry of its own with no holes. Each intersection outline is
    /// then cut by the remaining holes through SubtractHoles, with one startIndices map shared by
    /// all outlines. valid is never cleared here.
    /// </summary>
    private static System.Collections.Generic.List<yj>
    MergeChains(CurveChain first, CurveChain second, System.Collections.Generic.IList<CurveChain> firstHoles,
    System.Collections.Generic.IList<CurveChain> secondHoles, out bool valid)
    {
        valid = true;
        System.Collections.Generic.IList<CurveChain> pieces;
        System.Collections.Generic.List<CurveChain> holes;
        int i, k, m, n, o, p;
        System.Collections.Generic.List<yj> results = new System.Collections.Generic.List<yj>();
        // Every hhj chain of the intersection is a separate outline; an empty intersection gives
        // no outline entries, and the output then holds only the separate entries found among the
        // holes.
        System.Collections.Generic.List<CurveChain> outlines =
            new System.Collections.Generic.List<CurveChain>((System.Collections.Generic.IEnumerable<CurveChain>)abp.iis(first, second, oc.Intersection).hhj);
        holes = new System.Collections.Generic.List<CurveChain>((System.Collections.Generic.IEnumerable<CurveChain>)firstHoles);
        holes.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)secondHoles);
        CurveChain current;
        yj entry;
        CurveChain other;
        yj separate;
        // Each hole i is compared with every other hole from the end of the list backwards;
        // overlapping pairs are replaced by their oc.Union pieces, so the list can shrink or grow
        // while looping.
        for (i = 0; i < holes.Count; ++i)
        {
            current = holes[i];
            for (m = holes.Count - 1; m >= 0; --m)
            {
                if (i != m)
                {
                    other = holes[m];
                    if (abp.iis(current, other, oc.Intersection).hhj.Count > 0)
                    {
                        pieces = abp.iis(current, other, oc.Union).hhj;
                        // A union piece k for which another piece's oc.Difference gives hhk chains
                        // is taken out and emitted at once as a separate entry. The inner loop
                        // stops at the first match, and k is stepped back because the list
                        // shifted.
                        for (k = 0; k < pieces.Count; ++k)
                        {
                            for (o = 0; o < pieces.Count; ++o)
                            {
                                if (k != o && abp.iis(pieces[o], pieces[k], oc.Difference).hhk.Count > 0)
                                {
                                    separate = new yj();
                                    separate.hhj.Add(pieces[k]);
                                    results.Add(separate);
                                    pieces.RemoveAt(k);
                                    --k;
                                    break;
                                }
                            }
                        }
                        // The first remaining piece replaces hole i, and current is updated so
                        // later comparisons in this inner loop use the joined chain.
                        current = holes[i] = pieces[0];
                        if (pieces.Count > 1)
                        {
                            // With two or more pieces, the second overwrites hole m and the rest
                            // are appended, so they are compared later as their own holes.
                            holes[m] = pieces[1];
                            for (p = 2; p < pieces.Count; ++p)
                            {
                                holes.Add(pieces[p]);
                            }
                        }
                        else
                        {
                            // With one piece, hole m is absorbed and removed. If m was below i,
                            // hole i moved down one slot, so i is decremented to stay on it.
                            if (i > m)
                            {
                                i -= 1;
                            }
                            holes.RemoveAt(m);
                        }
                    }
                }
            }
        }
        // The map is shared by all outlines, so a piece appended by one SubtractHoles call keeps
        // its resume index when this loop reaches it.
        System.Collections.Generic.Dictionary<int, int> startIndices =
            new System.Collections.Generic.Dictionary<int, int>();
        for (n = 0; n < outlines.Count; ++n)
        {
            System.Collections.Generic.List<CurveChain> contained;
            bool removed;
            // An empty inner map is passed, so the pieces' inner flags are recorded only in that
            // throwaway map and do not affect this method.
            contained = SubtractHoles(outlines, n, holes, new System.Collections.Generic.Dictionary<CurveChain, bool>(), startIndices, out removed);
            if (removed)
            {
                n--;
                continue;
            }
            entry = new yj();
            entry.hhk.AddRange((System.Collections.Generic.IEnumerable<CurveChain>)contained);
            entry.hhj.Add(outlines[n]);
            results.Add(entry);
        }
        return results;
    }

    /// <summary>
    /// Public entry point that runs MergeChains through CombineRegions with no trim cache; the
    /// resulting entries, including holes emitted as separate entries, each become one GRegion.
    /// </summary>
    public static devDept.Geometry.Entities.GRegion[]
    MergeRegions(devDept.Geometry.Entities.GRegion first,
    devDept.Geometry.Entities.GRegion second,
    double tolerance,
    out devDept.Geometry.Entities.IGCurve[] outerCurves,
    out devDept.Geometry.Entities.IGCurve[] innerCurves)
    {
        return RegionBuilder.CombineRegions(first, second, out outerCurves,
            out innerCurves,
            new RegionBuilder.SplitFunc(RegionBuilder.MergeChains), tolerance, null);
    }

    /// <summary>
    /// Reverses every contour of a region except the first. Anything that is not a GRegion is left
    /// untouched. ComputePathsAndPlane calls it on both aligned copies before converting them to
    /// chains.
    /// </summary>
    private static void
    ReverseInnerContours(devDept.Geometry.Entities.GEntity entity)
    {
        devDept.Geometry.Entities.GRegion region = entity as devDept.Geometry.Entities.GRegion;
        if (region != null)
        {
            for (int index = 1; index < region.ContourList.Count; ++index)
            {
                region.ContourList[index].Reverse();
            }
        }
    }

    /// <summary>
    /// Returns transformed clones of the curves and leaves the input array and its curves
    /// unchanged. The transform is captured once and applied to each clone.
    /// </summary>
    private static devDept.Geometry.Entities.IGCurve[]
    TransformCopies(devDept.Geometry.Entities.IGCurve[] curves,
    devDept.Geometry.Transformation transformation)
    {
        devDept.Geometry.Transformation transform = transformation;
        return System.Linq.Enumerable.ToArray<devDept.Geometry.Entities.IGCurve>(
            System.Linq.Enumerable.Select<devDept.Geometry.Entities.IGCurve,
            devDept.Geometry.Entities.IGCurve>((System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)curves, new System.Func<devDept.Geometry.Entities.IGCurve,
            devDept.Geometry.Entities.IGCurve>((
            devDept.Geometry.Entities.IGCurve curve) =>
        {
            devDept.Geometry.Entities.IGCurve copy =
                (devDept.Geometry.Entities.IGCurve)curve.Clone();
            ((devDept.Geometry.Entities.GEntity)(object)copy).TransformBy(transform);
            return copy;
        })));
    }

    /// <summary>
    /// Shared driver for all region operations. It gets the two path arrays and the transform from
    /// source, calls split with the first path of each side as outline and the rest as holes, and
    /// converts each returned yj into contours. It builds a region per entry, or several through
    /// DetectRegionsFromContours for SplitByCurves, then maps all regions back with the inverted
    /// transform. Both path arrays must hold at least one chain, since index 0 is read without a
    /// check.
    /// </summary>
    private static devDept.Geometry.Entities.GRegion[]
    Combine(RegionBuilder.ProjectionSource source, out devDept.Geometry.Entities.IGCurve[] outerCurves,
    out devDept.Geometry.Entities.IGCurve[] innerCurves, RegionBuilder.SplitFunc split, double tolerance,
    System.Collections.Generic.Dictionary<int, TrimTag> trimCache, out bool changed)
    {
        devDept.Geometry.Entities.IGCurve[] contours;
        RegionBuilder.TransformClosure closure = new RegionBuilder.TransformClosure();
        System.Collections.Generic.List<devDept.Geometry.Entities.GRegion> regions;
        devDept.Geometry.Entities.IGCurve[] holes;
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> outerList =
            new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>();
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> innerList =
            new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>();
        CurveChain[] firstPaths;
        CurveChain[] secondPaths;
        int contourCount;
        devDept.Geometry.Entities.GRegion[] detected;
        devDept.Geometry.Entities.GRegion region;
        devDept.Geometry.Plane plane;
        // The transform is written straight into the closure so the callbacks passed to ForEach
        // below can use it once it is inverted.
        source.Invoke(out firstPaths, out secondPaths,
            out closure.Transform, out plane);
        RegionBuilder.ExportCounter++;
        // Skip(1) keeps the order of the remaining paths; ToArray gives the split function its own
        // arrays as hole lists.
        System.Collections.Generic.List<yj> entries = split.Invoke(firstPaths[0], secondPaths[0],
            System.Linq.Enumerable.ToArray<CurveChain>(
            System.Linq.Enumerable.Skip<CurveChain>(
            (System.Collections.Generic.IEnumerable<CurveChain>)firstPaths, 1)),
            System.Linq.Enumerable.ToArray<CurveChain>(
            System.Linq.Enumerable.Skip<CurveChain>(
            (System.Collections.Generic.IEnumerable<CurveChain>)secondPaths, 1)), out changed);
        regions = new System.Collections.Generic.List<devDept.Geometry.Entities.GRegion>();
        System.Collections.Generic.IEnumerator<yj> enumerator = ((System.Collections.Generic.IEnumerable<yj>)entries).GetEnumerator();
        try
        {
            while (enumerator.MoveNext())
            {
                yj entry = enumerator.Current;
                contours = RegionBuilder.ToCurves(entry.hhj, trimCache);
                holes = RegionBuilder.ToCurves(entry.hhk, trimCache);
                contourCount = contours.Length;
                // The hhj curves come first and the hhk curves are appended after them, so a
                // region built from this array gets the outer contours ahead of the holes.
                System.Array.Resize<devDept.Geometry.Entities.IGCurve>(ref contours, contours.Length + holes.Length);
                System.Array.Copy(holes, 0, contours, contourCount, holes.Length);
                // An entry whose chains produced no curves is skipped and contributes no region.
                if (contours.Length < 1)
                    continue;
                // A new delegate to the same static method compares equal, so this test is true
                // exactly when split targets SplitByCurves.
                if (split == new RegionBuilder.SplitFunc(RegionBuilder.SplitByCurves))
                {
                    // Regions are detected on Plane.XY because all chains were built after
                    // aligning the source plane to XY.
                    detected = devDept.Geometry.Utility.DetectRegionsFromContours(
                        (System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve>)contours, tolerance,
                        devDept.Geometry.Plane.XY);
                    regions.AddRange(detected);
                }
                else
                {
                    region = new devDept.Geometry.Entities.GRegion(
                        (System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve>)contours,
                        devDept.Geometry.Plane.XY);
                    regions.Add(region);
                }
            }
        }
        finally
        {
            if (enumerator != null)
            {
                enumerator.Dispose();
            }
        }
        // Inverting the stored transform undoes both the alignment and the scaling from
        // ComputeScaling before anything leaves this method.
        closure.Transform.Invert();
        outerList.ForEach(new System.Action<devDept.Geometry.Entities.IGCurve>(closure.TransformCurve));
        innerList.ForEach(new System.Action<devDept.Geometry.Entities.IGCurve>(closure.TransformOpenCurve));
        outerCurves = outerList.ToArray();
        innerCurves = innerList.ToArray();
        // The regions are moved in place back to the original plane and size, and then copied into
        // the returned array.
        regions.ForEach(new System.Action<devDept.Geometry.Entities.GRegion>(closure.TransformRegion));
        return regions.ToArray();
    }

    /// <summary>
    /// Picks a uniform scale for the two curve sets from the diagonal of the box where their
    /// bounding boxes overlap. A diagonal above AngularTolerance and below 10 is scaled up to 10;
    /// anything else keeps the identity. Example: an overlap diagonal of 2.5 gives Scaling(4); a
    /// diagonal of 12 gives Identity.
    /// </summary>
    private static devDept.Geometry.Transformation
    ComputeScaling(System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> first,
    System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve> second)
    {
        devDept.Geometry.Point3D firstMin = devDept.Geometry.Point3D.MaxValue;
        devDept.Geometry.Point3D firstMax = devDept.Geometry.Point3D.MinValue;
        System.Collections.Generic.IEnumerator<devDept.Geometry.Entities.IGCurve> enumerator =
            ((System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)first).GetEnumerator();
        try
        {
            while (enumerator.MoveNext())
            {
                devDept.Geometry.Entities.IGCurve curve = enumerator.Current;
                devDept.Geometry.Point3D min;
                devDept.Geometry.Point3D max;
                devDept.Geometry.Size3D size;
                ((devDept.Geometry.Entities.GEntity)(object)curve).GetBoundingBox(out min, out max, out size);
                // Both corners of each curve's box are fed in, so firstMin and firstMax end up as
                // the corners of a box covering the whole first set.
                devDept.Geometry.Utility.UpdateMinMaxQuick(min, firstMin, firstMax);
                devDept.Geometry.Utility.UpdateMinMaxQuick(max, firstMin, firstMax);
            }
        }
        finally
        {
            if (enumerator != null)
            {
                enumerator.Dispose();
            }
        }
        devDept.Geometry.Point3D secondMin = devDept.Geometry.Point3D.MaxValue;
        devDept.Geometry.Point3D secondMax = devDept.Geometry.Point3D.MinValue;
        foreach (devDept.Geometry.Entities.IGCurve curve in second)
        {
            devDept.Geometry.Point3D min;
            devDept.Geometry.Point3D max;
            devDept.Geometry.Size3D size;
            ((devDept.Geometry.Entities.GEntity)(object)curve).GetBoundingBox(out min, out max, out size);
            devDept.Geometry.Utility.UpdateMinMaxQuick(min, secondMin, secondMax);
            devDept.Geometry.Utility.UpdateMinMaxQuick(max, secondMin, secondMax);
        }
        // Only the diagonal of the overlap box is used; the two overlap corners are discarded.
        double diagonal = devDept.Geometry.Utility.IntersectionBox(
            firstMin, firstMax, secondMin, secondMax, out devDept.Geometry.Point3D _, out devDept.Geometry.Point3D _).Diagonal;
        // The negated tests also send a NaN diagonal to the identity branch, since every
        // comparison with NaN is false.
        return !(diagonal > devDept.Geometry.Utility.AngularTolerance) || !(diagonal < 10.0)
            ? (devDept.Geometry.Transformation)new devDept.Geometry.Identity()
            : new devDept.Geometry.Scaling(10.0 / diagonal);
    }

    /// <summary>
    /// Packs the region, the other entity, the tolerance and the trim cache into a RegionContext
    /// and runs Combine with its ComputePathsAndPlane as the path source. The other entity may be a
    /// region or a single planar curve.
    /// </summary>
    private static devDept.Geometry.Entities.GRegion[]
    CombineRegions(devDept.Geometry.Entities.GRegion region,
    devDept.Geometry.Entities.GEntity other, out devDept.Geometry.Entities.IGCurve[] outerCurves,
    out devDept.Geometry.Entities.IGCurve[] innerCurves, RegionBuilder.SplitFunc split,
    double tolerance, System.Collections.Generic.Dictionary<int, TrimTag> trimCache)
    {
        RegionBuilder.RegionContext context = new RegionBuilder.RegionContext();
        context.Region = region;
        context.Entity = other;
        context.Tolerance = tolerance;
        context.TrimCache = trimCache;
        // The changed flag from the split function is discarded here; only CombineWithCurves
        // passes it back out.
        return RegionBuilder.Combine(new RegionBuilder.ProjectionSource(context.ComputePathsAndPlane),
            out outerCurves, out innerCurves, split,
            context.Tolerance, context.TrimCache,
            out bool _);
    }

    /// <summary>
    /// Like CombineRegions but takes a plain curve array as the second side through CurveContext,
    /// and passes the split function's changed flag back to the caller.
    /// </summary>
    private static devDept.Geometry.Entities.GRegion[]
    CombineWithCurves(devDept.Geometry.Entities.GRegion region,
    devDept.Geometry.Entities.IGCurve[] curves, out devDept.Geometry.Entities.IGCurve[] outerCurves,
    out devDept.Geometry.Entities.IGCurve[] innerCurves, RegionBuilder.SplitFunc split,
    double tolerance, System.Collections.Generic.Dictionary<int, TrimTag> trimCache, out bool changed)
    {
        RegionBuilder.CurveContext context = new RegionBuilder.CurveContext();
        context.Region = region;
        context.Curves = curves;
        context.Tolerance = tolerance;
        context.TrimCache = trimCache;
        return RegionBuilder.Combine(new RegionBuilder.ProjectionSource(context.ComputePaths),
            out outerCurves, out innerCurves, split,
            context.Tolerance, context.TrimCache, out changed);
    }

    /// <summary>
    /// Turns chains back into curves for Combine. Each closed chain becomes one GCompositeCurve of
    /// its extracted, joined pieces. Curves from open chains are gathered together and joined
    /// afterwards with GetConnectedCurves at a fixed 0.01 tolerance. Closed chains come first in
    /// the result, then the connected open curves.
    /// </summary>
    private static devDept.Geometry.Entities.IGCurve[]
    ToCurves(System.Collections.Generic.List<CurveChain> chains,
    System.Collections.Generic.Dictionary<int, TrimTag> trimCache)
    {
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> result =
            new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>();
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> openCurves =
            new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>();
        System.Collections.Generic.IEnumerator<CurveChain> enumerator =
            ((System.Collections.Generic.IEnumerable<CurveChain>)chains).GetEnumerator();
        try
        {
            while (enumerator.MoveNext())
            {
                CurveChain chain = enumerator.Current;
                devDept.Geometry.Entities.IGCurve[] curves = RegionBuilder.ExtractCurves(chain, trimCache, true, false);
                // A closed chain with no extracted curves adds nothing, so it vanishes from the
                // region instead of yielding an empty composite.
                if (chain.IsClosed())
                {
                    if (curves != null && curves.Length > 0)
                    {
                        result.Add(new devDept.Geometry.Entities.GCompositeCurve(curves));
                    }
                }
                else
                {
                    openCurves.AddRange((System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)curves);
                }
            }
        }
        finally
        {
            if (enumerator != null)
            {
                enumerator.Dispose();
            }
        }
        // Open pieces from different chains are connected together, so one result curve can span
        // several chains.
        if (openCurves.Count > 0)
        {
            result.AddRange((System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)
                devDept.Geometry.Utility.GetConnectedCurves(openCurves, 0.01));
        }
        return result.ToArray();
    }

    /// <summary>
    /// Offsets a single curve once, with no holes and no direction, at the default tolerance of
    /// 0.1. Without a direction OffsetContours needs the curve to be planar, or it reaches
    /// OffsetNurbs and throws.
    /// </summary>
    public static devDept.Geometry.Entities.IGCurve[]
    OffsetCurves(devDept.Geometry.Entities.IGCurve curve,
    double distance)
    {
        return RegionBuilder.OffsetContours(curve, null, distance, null, 0.1);
    }

    /// <summary>
    /// Offsets one curve once with a caller-chosen direction and tolerance. The direction vector is
    /// normalised in place inside OffsetContours when the plane is usable.
    /// </summary>
    public static devDept.Geometry.Entities.IGCurve[]
    OffsetCurves(devDept.Geometry.Entities.IGCurve curve,
    double distance, devDept.Geometry.Vector3D direction, double tolerance)
    {
        return RegionBuilder.OffsetContours(curve, null, distance, direction, tolerance);
    }

    /// <summary>
    /// Offsets a region with no direction at the default tolerance of 0.1.
    /// </summary>
    public static devDept.Geometry.Entities.GRegion[] OffsetRegions(devDept.Geometry.Entities.GRegion region,
    double distance)
    {
        return RegionBuilder.OffsetRegions(region, distance, (devDept.Geometry.Vector3D)null);
    }

    /// <summary>
    /// Offsets a region along the given direction at the default tolerance of 0.1.
    /// </summary>
    public static devDept.Geometry.Entities.GRegion[] OffsetRegions(devDept.Geometry.Entities.GRegion region,
    double distance, devDept.Geometry.Vector3D direction)
    {
        return RegionBuilder.OffsetRegions(region, distance, direction, 0.1);
    }

    /// <summary>
    /// Sorts the region's contours into outer and inner by whether their 0.1 tessellation runs
    /// clockwise when projected onto the region plane. It offsets them once in that plane and
    /// rebuilds regions from the offset curves with DetectRegionsFromContours. A contour that is
    /// not clockwise, including a degenerate one, is treated as outer.
    /// </summary>
    public static devDept.Geometry.Entities.GRegion[]
    OffsetRegions(devDept.Geometry.Entities.GRegion region,
    double distance, devDept.Geometry.Vector3D direction, double tolerance)
    {
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> outer =
            new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>(region.ContourList.Count);
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> inner =
            new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>(region.ContourList.Count);
        System.Collections.Generic.IEnumerator<devDept.Geometry.Entities.IGCurve> enumerator =
            ((System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)region.ContourList).GetEnumerator();
        try
        {
            while (enumerator.MoveNext())
            {
                devDept.Geometry.Entities.IGCurve contour = enumerator.Current;
                devDept.Geometry.Point3D[] points;
                // The fixed 0.1 tessellation is used only to find the winding and does not depend
                // on the tolerance argument.
                contour.ComputeTessellation(0.1, out points);
                if (devDept.Geometry.Utility.IsProjectedClockwise(
                    (System.Collections.Generic.IList<devDept.Geometry.Point3D>)points,
                    region.Plane))
                {
                    inner.Add(contour);
                    continue;
                }
                outer.Add(contour);
            }
        }
        finally
        {
            if (enumerator != null)
            {
                enumerator.Dispose();
            }
        }
        devDept.Geometry.Plane plane;
        // The region plane is passed as base plane, so planarity checks are skipped and the
        // returned plane is the region plane itself.
        devDept.Geometry.Entities.IGCurve[] offset = RegionBuilder.OffsetContours(
            (System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve>)outer,
            (System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve>)inner,
            distance, direction, tolerance, region.Plane, out plane);
        // A null offset, which OffsetContours returns when the chain path yields no curves, gives
        // an empty array instead of a region detection call.
        return offset == null
            ? new devDept.Geometry.Entities.GRegion[0]
            : devDept.Geometry.Utility.DetectRegionsFromContours(
                (System.Collections.Generic.IList<devDept.Geometry.Entities.IGCurve>)offset, 0.1, plane);
    }

    /// <summary>
    /// Repeated inward offsets of one curve with no holes, no direction and tolerance 0.1; see
    /// RepeatOffset for how the rings are produced.
    /// </summary>
    public static devDept.Geometry.Entities.IGCurve[]
    InsetCurves(devDept.Geometry.Entities.IGCurve curve,
    double distance)
    {
        return RegionBuilder.RepeatOffset(curve, null, distance, null);
    }

    /// <summary>
    /// Repeated inward offsets of one curve along a direction at the default tolerance.
    /// </summary>
    public static devDept.Geometry.Entities.IGCurve[]
    InsetCurves(devDept.Geometry.Entities.IGCurve curve,
    double distance, devDept.Geometry.Vector3D direction)
    {
        return RegionBuilder.RepeatOffset(curve, null, distance, direction);
    }

    /// <summary>
    /// Repeated inward offsets of one curve with a caller-chosen direction and tolerance.
    /// </summary>
    public static devDept.Geometry.Entities.IGCurve[]
    InsetCurves(devDept.Geometry.Entities.IGCurve curve,
    double distance, devDept.Geometry.Vector3D direction, double tolerance)
    {
        return RegionBuilder.RepeatOffset(curve, null, distance, direction, tolerance);
    }

    /// <summary>
    /// Treats the first contour as outline and the rest as holes, then repeats the offset at the
    /// default tolerance. The region must have at least one contour.
    /// </summary>
    public static devDept.Geometry.Entities.IGCurve[]
    InsetCurves(devDept.Geometry.Entities.GRegion region,
    double distance, devDept.Geometry.Vector3D direction)
    {
        return RegionBuilder.RepeatOffset((devDept.Geometry.Entities.IGCurve)region.ContourList[0],
            (System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve>)System.Linq.Enumerable.ToArray<devDept.Geometry.Entities.IGCurve>(
                System.Linq.Enumerable.Skip<devDept.Geometry.Entities.IGCurve>(
                (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)region.ContourList, 1)),
            distance, direction);
    }

    /// <summary>
    /// Same split of contours as the overload above, with a caller-chosen tolerance.
    /// </summary>
    public static devDept.Geometry.Entities.IGCurve[]
    InsetCurves(devDept.Geometry.Entities.GRegion region,
    double distance, devDept.Geometry.Vector3D direction, double tolerance)
    {
        return RegionBuilder.RepeatOffset(
            region.ContourList[0],
            System.Linq.Enumerable.ToArray<devDept.Geometry.Entities.IGCurve>(
            System.Linq.Enumerable.Skip<devDept.Geometry.Entities.IGCurve>(
            (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)region.ContourList, 1)),
            distance, direction, tolerance);
    }

    /// <summary>
    /// Passes the default tolerance of 0.1 to the full RepeatOffset.
    /// </summary>
    private static devDept.Geometry.Entities.IGCurve[]
    RepeatOffset(devDept.Geometry.Entities.IGCurve curve,
    System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve> holes, double distance,
    devDept.Geometry.Vector3D direction)
    {
        return RegionBuilder.RepeatOffset(curve, holes, distance, direction, 0.1);
    }

    /// <summary>
    /// Produces concentric offset rings by offsetting the same input by distance times 1, 2, 3 and
    /// so on, collecting every ring with positive length. It stops at the first step whose result
    /// is null, empty or holds only zero-length curves. Example: distance 2 becomes -2, and rings
    /// are taken at -2, -4, -6 until one step gives nothing.
    /// </summary>
    private static devDept.Geometry.Entities.IGCurve[]
    RepeatOffset(devDept.Geometry.Entities.IGCurve curve,
    System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve> holes, double distance,
    devDept.Geometry.Vector3D direction, double tolerance)
    {
        devDept.Geometry.Entities.IGCurve[] offset;
        bool proceed;
        System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve> valid;
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> result =
            new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>();
        proceed = true;
        // A zero distance would repeat the same offset at every step, so it is rejected at once.
        if (distance == 0.0)
        {
            throw new devDept.Eyeshot.EyeshotException("Distance can't be 0.");
        }
        // The sign is forced negative, so distance 3 and distance -3 give the same rings.
        if (distance > 0.0)
        {
            distance = distance * -1.0;
        }
        int step = 0;
        while (proceed)
        {
            step++;
            // Each step offsets the original input again with a larger distance; earlier rings are
            // never used as input.
            offset = RegionBuilder.OffsetContours(curve, holes, distance * step, direction, tolerance);
            if (offset != null && offset.Length > 0)
            {
                // Zero-length curves are dropped; a step with curves that all have zero length
                // ends the loop like an empty step.
                valid = System.Linq.Enumerable.Where<devDept.Geometry.Entities.IGCurve>(
                    (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)offset,
                    candidate => candidate.Length() > 0.0);
                if (System.Linq.Enumerable.Any<devDept.Geometry.Entities.IGCurve>(valid))
                {
                    result.AddRange(valid);
                }
                else proceed = false;
                continue;
            }
            proceed = false;
        }
        return result.ToArray();
    }

    /// <summary>
    /// Offsets one curve with optional holes and drops the plane that was chosen.
    /// </summary>
    private static devDept.Geometry.Entities.IGCurve[]
    OffsetContours(devDept.Geometry.Entities.IGCurve curve,
    System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve> holes, double distance,
    devDept.Geometry.Vector3D direction, double tolerance)
    {
        devDept.Geometry.Plane plane;
        return RegionBuilder.OffsetContours(curve, holes, distance, direction, tolerance, out plane);
    }

    /// <summary>
    /// Wraps the single curve in an array and lets the main OffsetContours work out the plane,
    /// since no base plane is given.
    /// </summary>
    private static devDept.Geometry.Entities.IGCurve[]
    OffsetContours(devDept.Geometry.Entities.IGCurve curve,
    System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve> holes, double distance,
    devDept.Geometry.Vector3D direction, double tolerance,
    out devDept.Geometry.Plane plane)
    {
        return RegionBuilder.OffsetContours(
            new devDept.Geometry.Entities.IGCurve[] { curve }, holes, distance, direction, tolerance,
            null, out plane);
    }

    /// <summary>
    /// Main offset routine. It finds a plane (given, from a linear curve and a direction, or from
    /// the curves' own planarity) and decides between NURBS offsetting along direction and the
    /// chain offsetter. For the chain path, the copies are aligned to XY and the orientations are
    /// set so the sign of distance matches the pf offsetter's input. The output runs are mapped
    /// back, connected and filtered by length. The returned array is null when no curves come out
    /// of the chain path.
    /// </summary>
    private static devDept.Geometry.Entities.IGCurve[]
    OffsetContours(System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve> contours,
    System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve> holes,
    double distance, devDept.Geometry.Vector3D direction,
    double tolerance, devDept.Geometry.Plane basePlane,
    out devDept.Geometry.Plane plane)
    {
        RegionBuilder.LengthFilter filter = new RegionBuilder.LengthFilter();
        filter.Epsilon = tolerance;
        bool outerPlanar;
        devDept.Geometry.Entities.IGCurve reference;
        bool innerPlanar;
        CurveSplitResult runs;
        CurveChain outerChain;
        CurveChain innerChain;
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> curves;
        devDept.Geometry.Entities.IGCurve[] result = null;
        devDept.Geometry.Vector3D normal;
        devDept.Geometry.Align3D align;
        bool reversed;
        bool useNurbs = false;
        devDept.Geometry.Plane linePlane;
        outerPlanar = false;
        innerPlanar = true;
        // Without a base plane a reference curve is required: the first contour, else the first
        // hole; with neither, an exception is thrown.
        if (basePlane == null)
        {
            reference = null;
            if (contours != null && contours.Count > 0)
            {
                reference = System.Linq.Enumerable.First<devDept.Geometry.Entities.IGCurve>(
                    (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)contours);
            }
            else
            {
                if (holes != null && holes.Count > 0)
                {
                    reference = System.Linq.Enumerable.First<devDept.Geometry.Entities.IGCurve>(
                        (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)holes);
                }
                else
                {
                    throw new devDept.Eyeshot.EyeshotException("An input curve is mandat" +
                        "ory if no base plane is provided.");
                }
            }
            plane = null;
            // Special case for one linear contour with a direction and no holes: the plane through
            // its start point with the direction as normal is used when the line lies in it.
            // Otherwise the line's own planarity test decides.
            if (contours != null && contours.Count == 1 && (holes == null ||
                holes.Count == 0) && direction != null && reference.IsLinear(filter.Epsilon, out devDept.Geometry.Segment3D _))
            {
                linePlane = new devDept.Geometry.Plane(reference.StartPoint, direction);
                if (reference.IsInPlane(linePlane, filter.Epsilon))
                {
                    outerPlanar = true;
                    plane = linePlane;
                }
                else
                {
                    outerPlanar = reference.IsPlanar(filter.Epsilon, out plane);
                }
            }
            else
            {
                // General case: every contour and every hole must be planar. The plane comes from
                // the last contour tested, or from the last hole when no contour set it.
                outerPlanar = true;
                innerPlanar = true;
                if (contours != null)
                {
                    foreach (devDept.Geometry.Entities.IGCurve contour in contours)
                    {
                        // The compound &= on bool does not short-circuit, so IsPlanar runs for
                        // every contour and plane is overwritten each time.
                        outerPlanar &= contour.IsPlanar(filter.Epsilon, out plane);
                    }
                }
                if (holes != null)
                {
                    devDept.Geometry.Plane holePlane = null;
                    foreach (devDept.Geometry.Entities.IGCurve hole in holes)
                    {
                        innerPlanar &= hole.IsPlanar(filter.Epsilon, out holePlane);
                    }
                    // The hole plane is used only when no contour supplied a plane, for example
                    // when contours is null.
                    if (plane == null)
                    {
                        plane = holePlane;
                    }
                }
            }
        }
        else
        {
            // A given base plane is trusted as is: both sides are treated as planar without
            // testing the curves.
            plane = basePlane;
            outerPlanar = true;
            innerPlanar = true;
        }
        if (outerPlanar & innerPlanar)
        {
            // The normal is a normalised clone of the plane's Z axis, so the plane itself is not
            // changed.
            normal = (devDept.Geometry.Vector3D)plane.AxisZ.Clone();
            normal.Normalize();
            if (direction != null)
            {
                // Normalize is called on the caller's direction vector itself, not on a copy.
                direction.Normalize();
                // A direction opposite to the plane normal flips the sign of distance and keeps
                // the planar chain path.
                if (devDept.Geometry.Vector3D.AreOpposite(direction, normal))
                {
                    distance = distance * -1.0;
                }
                else
                {
                    // A direction that is orthogonal to, or not parallel to, the normal sends the
                    // work to OffsetNurbs; a direction along the normal keeps the planar path with
                    // distance unchanged.
                    if (devDept.Geometry.Vector3D.AreOrthogonal(direction, normal) ||
                        !devDept.Geometry.Vector3D.AreParallel(direction, normal))
                    {
                        useNurbs = true;
                    }
                }
            }
            if (useNurbs)
            {
                result = RegionBuilder.OffsetNurbs(contours, holes, distance, direction, filter.Epsilon);
            }
            else
            {
                // Curves are offset in XY coordinates; the same Align3D is inverted later to bring
                // the results back.
                align = new devDept.Geometry.Align3D(plane, devDept.Geometry.Plane.XY);
                // A positive distance flips the orientation of every chain; AppendRuns flips the
                // output back with the same flag.
                reversed = distance > 0.0;
                runs = new CurveSplitResult();
                if (contours != null)
                {
                    foreach (devDept.Geometry.Entities.IGCurve contour in contours)
                    {
                        devDept.Geometry.Entities.GEntity copy =
                            (devDept.Geometry.Entities.GEntity)((devDept.Geometry.Entities.GEntity)(object)contour).Clone();
                        copy.TransformBy(align);
                        outerChain = RegionBuilder.ToPathCurve((devDept.Geometry.Entities.IGCurve)(object)copy, filter.Epsilon, null);
                        // Contours go to the Reverse list when flipped and to Forward otherwise.
                        // Holes below are placed the other way round, so holes and contours always
                        // land in opposite lists.
                        if (reversed)
                        {
                            CurveChain.ReverseOrientation(outerChain);
                            runs.Reverse.Add(new CurveRun(0u, outerChain, CurveChain.BuildRegion(outerChain)));
                            continue;
                        }
                        runs.Forward.Add(new CurveRun(0u, outerChain, CurveChain.BuildRegion(outerChain)));
                    }
                }
                if (holes != null)
                {
                    foreach (devDept.Geometry.Entities.IGCurve hole in holes)
                    {
                        devDept.Geometry.Entities.GEntity copy =
                            (devDept.Geometry.Entities.GEntity)((devDept.Geometry.Entities.GEntity)(object)hole).Clone();
                        copy.TransformBy(align);
                        innerChain = RegionBuilder.ToPathCurve((devDept.Geometry.Entities.IGCurve)(object)copy, filter.Epsilon, null);
                        // With the flip, holes go to Forward; without it, to Reverse.
                        if (reversed)
                        {
                            CurveChain.ReverseOrientation(innerChain);
                            runs.Forward.Add(new CurveRun(0u, innerChain, CurveChain.BuildRegion(innerChain)));
                            continue;
                        }
                        runs.Reverse.Add(new CurveRun(0u, innerChain, CurveChain.BuildRegion(innerChain)));
                    }
                }
                // The pf offsetter's fac call takes all runs and the signed distance together, so
                // contours and holes are offset in one call.
                pf offsetter = new pf();
                CurveSplitResult offset = offsetter.fac(runs, distance);
                curves = new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>();
                // Forward output runs are appended before Reverse ones, and both are flipped back
                // when the input was flipped.
                RegionBuilder.AppendRuns(offset.Forward, curves, plane, reversed);
                RegionBuilder.AppendRuns(offset.Reverse, curves, plane, reversed);
                // Align is inverted after use, so each output curve is moved from XY back to the
                // chosen plane.
                align.Invert();
                foreach (devDept.Geometry.Entities.IGCurve curve in curves)
                {
                    ((devDept.Geometry.Entities.GEntity)(object)curve).TransformBy(align);
                }
                // Output pieces are joined with the filter tolerance, and joined curves not longer
                // than it are dropped. With no pieces at all, result stays null.
                if (curves.Count > 0)
                {
                    result = System.Linq.Enumerable.ToArray<devDept.Geometry.Entities.IGCurve>(
                        System.Linq.Enumerable.Where<devDept.Geometry.Entities.IGCurve>(
                        (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)devDept.Geometry.Utility.GetConnectedCurves(curves, filter.Epsilon),
                        new System.Func<devDept.Geometry.Entities.IGCurve, bool>(filter.LongerThanEpsilonOf)));
                }
            }
        }
        else
        {
            // Non-planar input always goes to OffsetNurbs, which throws when no direction was
            // given.
            result = RegionBuilder.OffsetNurbs(contours, holes, distance, direction, filter.Epsilon);
        }
        return result;
    }

    /// <summary>
    /// Offsets the NURBS form of every contour and then every hole by the same distance along
    /// direction. The result array is sized to both counts, and a null collection counts as empty.
    /// The results are not joined or filtered.
    /// </summary>
    private static devDept.Geometry.Entities.IGCurve[]
    OffsetNurbs(System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve> contours,
    System.Collections.Generic.ICollection<devDept.Geometry.Entities.IGCurve> holes, double distance,
    devDept.Geometry.Vector3D direction, double tolerance)
    {
        if (direction == null)
        {
            throw new devDept.Eyeshot.EyeshotException("Direction vector can't be null " +
                " on curves that are not all planar" +
                ".");
        }
        int contourCount;
        int holeCount;
        devDept.Geometry.Entities.IGCurve[] result;
        // Sizing from both counts means the result order is contours first, then holes, matching
        // the two loops below.
        contourCount = contours != null
            ? contours.Count
            : 0;
        holeCount = holes != null
            ? holes.Count
            : 0;
        int m;
        result = new devDept.Geometry.Entities.IGCurve[contourCount + holeCount];
        int n = 0;
        m = 0;
        // ElementAt is used because the inputs are collections without an indexer.
        while (m < contourCount)
        {
            result[n] = System.Linq.Enumerable.ElementAt<devDept.Geometry.Entities.IGCurve>(
                (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)contours, m)
                .GetNurbsForm().Offset(distance, direction, tolerance, false);
            m++;
            n++;
        }
        int o = 0;
        while (o < holeCount)
        {
            result[n] = System.Linq.Enumerable.ElementAt<devDept.Geometry.Entities.IGCurve>(
                (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)holes, o)
                .GetNurbsForm().Offset(distance, direction, tolerance, false);
            o++;
            n++;
        }
        return result;
    }

    /// <summary>
    /// Converts offset runs back into unjoined curves with no trim cache. When reverse is set, each
    /// run's gsu chain is reversed in place before extraction, undoing the flip OffsetContours
    /// applied before offsetting.
    /// </summary>
    private static void
    AppendRuns(System.Collections.Generic.List<CurveRun> runs,
    System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> curves,
    devDept.Geometry.Plane plane, bool reverse)
    {
        using (System.Collections.Generic.IEnumerator<CurveRun> enumerator =
            ((System.Collections.Generic.IEnumerable<CurveRun>)runs).GetEnumerator())
        {
            while (enumerator.MoveNext())
            {
                CurveRun run = enumerator.Current;
                if (reverse)
                {
                    CurveChain.ReverseOrientation(run.gsu);
                }
                curves.AddRange((System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)
                    RegionBuilder.ExtractCurves(run.gsu, null, false, false));
            }
        }
    }

    /// <summary>
    /// Returns the plane of a planar curve (tested at 0.1) or of a region, and null for a null
    /// entity. A non-planar curve or any other entity type throws.
    /// </summary>
    private static devDept.Geometry.Plane
    GetPlane(devDept.Geometry.Entities.GEntity entity)
    {
        devDept.Geometry.Entities.IGCurve curve = entity as devDept.Geometry.Entities.IGCurve;
        if (curve != null)
        {
            if (curve.IsPlanar(0.1, out devDept.Geometry.Plane plane))
            {
                return plane;
            }
        }
        else
        {
            devDept.Geometry.Entities.GRegion region = entity as devDept.Geometry.Entities.GRegion;
            if (region != null)
            {
                return region.Plane;
            }
            if (entity == null)
            {
                return null;
            }
        }
        throw new devDept.Eyeshot.EyeshotException("Geometry must be planar or a region");
    }

    /// <summary>
    /// Converts one curve into a CurveChain of 2D vertices with weights, dispatching on its type:
    /// arc, circle, line, linear path, NURBS, elliptical arc, ellipse or composite. Any other type
    /// is tessellated into a linear path. Z coordinates are dropped, so curves are expected to be
    /// aligned to XY first. Each segment carries the source curve as tag and user data, which
    /// ExtractCurves and AssignSource later read to trace pieces back to their origin.
    /// </summary>
    internal static CurveChain
    ToPathCurve(devDept.Geometry.Entities.IGCurve curve, double tolerance,
    System.Collections.Generic.Dictionary<int, TrimTag> trimCache)
    {
        CurveChain chain = null;
        CurveSegment[][] pieces;
        CurveChain part;
        int h;
        int i;
        System.Collections.Generic.List<CurveSegment> segments;
        int m;
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> parts;
        int o;
        // The arc test comes before the circle test, so any arc that is also of the circle type is
        // converted as an arc.
        devDept.Geometry.Entities.GArc arc = curve as devDept.Geometry.Entities.GArc;
        if (arc != null)
        {
            chain = RegionBuilder.FromArc(arc);
        }
        else
        {
            devDept.Geometry.Entities.GCircle circle = curve as devDept.Geometry.Entities.GCircle;
            if (circle != null)
            {
                chain = RegionBuilder.FromCircle(circle);
            }
            else
            {
                devDept.Geometry.Entities.GLine line = curve as devDept.Geometry.Entities.GLine;
                if (line != null)
                {
                    chain = RegionBuilder.FromLine(line);
                }
                else
                {
                    devDept.Geometry.Entities.GLinearPath path = curve as devDept.Geometry.Entities.GLinearPath;
                    if (path != null)
                    {
                        chain = RegionBuilder.FromLinearPath(path);
                    }
                    else
                    {
                        devDept.Geometry.Entities.GCurve nurbs = curve as devDept.Geometry.Entities.GCurve;
                        if (nurbs != null)
                        {
                            chain = RegionBuilder.FromGeneric(nurbs, trimCache);
                        }
                        else
                        {
                            devDept.Geometry.Entities.GEllipticalArc ellipticalArc = curve as devDept.Geometry.Entities.GEllipticalArc;
                            if (ellipticalArc != null)
                            {
                                chain = RegionBuilder.FromGeneric(ellipticalArc, trimCache);
                            }
                            else
                            {
                                devDept.Geometry.Entities.GEllipse ellipse = curve as devDept.Geometry.Entities.GEllipse;
                                if (ellipse != null)
                                {
                                    chain = RegionBuilder.FromGeneric(ellipse, trimCache);
                                }
                                else
                                {
                                    devDept.Geometry.Entities.GCompositeCurve composite = curve as devDept.Geometry.Entities.GCompositeCurve;
                                    if (composite != null)
                                    {
                                        // GPoint items and items reporting IsPoint are dropped
                                        // before conversion, so degenerate parts do not add
                                        // zero-length vertices.
                                        parts = System.Linq.Enumerable.ToList<devDept.Geometry.Entities.IGCurve>(
                                            System.Linq.Enumerable.Where<devDept.Geometry.Entities.IGCurve>(
                                            (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)composite.CurveList,
                                            item => !(item is devDept.Geometry.Entities.GPoint) && !item.IsPoint));
                                        pieces = new CurveSegment[parts.Count][];
                                        part = null;
                                        for (h = 0; h < parts.Count; h++)
                                        {
                                            part = RegionBuilder.ToPathCurve(parts[h], tolerance, trimCache);
                                            // Each part contributes all its vertices but the last,
                                            // since that last vertex is the next part's first.
                                            // Each kept vertex takes its user data from the vertex
                                            // after it. Example: two lines A-B and B-C give pieces
                                            // [A] and [B].
                                            pieces[h] = new CurveSegment[part.CopySegments().Count - 1];
                                            for (i = 0; i < pieces[h].Length; i++)
                                            {
                                                pieces[h][i] = part.CopySegments()[i];
                                                pieces[h][i].SetUserData(part.CopySegments()[i + 1].GetUserData());
                                            }
                                        }
                                        // After the loop, part is the last part, so the composite
                                        // counts as closed when the first vertex of the first part
                                        // matches the last vertex of the last part within
                                        // RelativeTolerance in X and Y.
                                        bool closed = System.Math.Abs(
                                            pieces[0][0].GetX() - part.CopySegments()[part.CopySegments().Count - 1].GetX()) <=
                                            devDept.Geometry.Utility.RelativeTolerance &&
                                            System.Math.Abs(
                                            pieces[0][0].GetY() - part.CopySegments()[part.CopySegments().Count - 1].GetY()) <=
                                            devDept.Geometry.Utility.RelativeTolerance;
                                        segments = new System.Collections.Generic.List<CurveSegment>(pieces.Length * 2);
                                        for (o = 0; o < pieces.Length; o++)
                                        {
                                            segments.AddRange((System.Collections.Generic.IEnumerable<CurveSegment>)pieces[o]);
                                        }
                                        // An open composite gets the final vertex of the last part
                                        // back; the two-line example becomes A, B, C.
                                        if (!closed)
                                        {
                                            segments.Add(part.CopySegments()[part.CopySegments().Count - 1]);
                                        }
                                        else
                                        {
                                            // For a closed composite a final vertex that matches
                                            // the first under Point2.hde with Tolerances.fyy is
                                            // dropped, so the closing point is not stored twice.
                                            int last = segments.Count - 1;
                                            if (Point2.hde(segments[0].GetPoint(), segments[last].GetPoint(), Tolerances.fyy))
                                            {
                                                segments.RemoveAt(last);
                                            }
                                        }
                                        chain = new CurveChain(closed, segments);
                                        // Each vertex from the second on gets the previous
                                        // vertex's tag as user data, and in a closed chain the
                                        // first vertex gets the last vertex's tag.
                                        for (m = 1; m < chain.CopySegments().Count; m++)
                                        {
                                            chain.CopySegments()[m].SetUserData(chain.CopySegments()[m - 1].GetTag());
                                        }
                                        if (chain.IsClosed())
                                        {
                                            chain.CopySegments()[0].SetUserData(chain.CopySegments()[chain.CopySegments().Count - 1].GetTag());
                                        }
                                    }
                                    else
                                    {
                                        // Fallback for other curve types: the tessellation becomes
                                        // a linear path chain, and every vertex is tagged with the
                                        // original curve instead of the temporary path.
                                        devDept.Geometry.Point3D[] points;
                                        curve.ComputeTessellation(tolerance, out points);
                                        chain = RegionBuilder.ToPathCurve(
                                            new devDept.Geometry.Entities.GLinearPath(points), tolerance, null);
                                        foreach (CurveSegment segment in chain.CopySegments())
                                        {
                                            segment.SetTag(curve);
                                            segment.SetUserData(curve);
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }
        return chain;
    }

    /// <summary>
    /// One zero-weight vertex per path vertex, each tagged with the path. A closed path drops its
    /// last vertex, which repeats the first. Example: a closed square stored as 5 vertices gives 4
    /// chain vertices.
    /// </summary>
    private static CurveChain
    FromLinearPath(devDept.Geometry.Entities.GLinearPath path)
    {
        CurveChain chain = new CurveChain();
        chain.SetClosed(path.IsClosed);
        int count = chain.IsClosed() ? path.Vertices.Length - 1 : path.Vertices.Length;
        for (int index = 0; index < count; ++index)
        {
            chain.AddSegment(path.Vertices[index].X, path.Vertices[index].Y, 0d, (devDept.Geometry.Entities.GCurve)null);
            chain.CopySegments()[index].SetUserData(path);
            chain.CopySegments()[index].SetTag(path);
            chain.CopySegments()[index].SetTag(path);
            chain.CopySegments()[index].SetTag(path);
        }
        return chain;
    }

    /// <summary>
    /// Two zero-weight vertices for the line's ends, open chain, both tagged with the line.
    /// </summary>
    private static CurveChain
    FromLine(devDept.Geometry.Entities.GLine line)
    {
        CurveChain chain = new CurveChain();
        chain.AddSegment(line.StartPoint.X, line.StartPoint.Y, 0d, (devDept.Geometry.Entities.GCurve)null);
        chain.AddSegment(line.EndPoint.X, line.EndPoint.Y, 0d, (devDept.Geometry.Entities.GCurve)null);
        chain.SetClosed(false);
        chain.CopySegments()[0].SetUserData(line);
        chain.CopySegments()[1].SetUserData(line);
        chain.CopySegments()[0].SetTag(line);
        chain.CopySegments()[1].SetTag(line);
        return chain;
    }

    /// <summary>
    /// Encodes a NURBS curve by its end control points, with the curve object stored on the first
    /// vertex. A closed curve gives one vertex; an open one gives a second vertex at the last
    /// control point without a curve. ExtractCurves hands vertices that carry a curve to
    /// BuildCurve.
    /// </summary>
    private static CurveChain
    FromNurbs(devDept.Geometry.Entities.GCurve curve)
    {
        CurveChain chain = new CurveChain();
        if (curve.IsClosed)
        {
            chain.AddSegment(curve.ControlPoints[0].Euclid.X, curve.ControlPoints[0].Euclid.Y, 0d, curve);
            chain.SetClosed(curve.IsClosed);
            chain.CopySegments()[0].SetUserData(curve);
            chain.CopySegments()[0].SetTag(curve);
        }
        else
        {
            chain.AddSegment(curve.ControlPoints[0].Euclid.X, curve.ControlPoints[0].Euclid.Y, 0d, curve);
            devDept.Geometry.Point4D last = System.Linq.Enumerable.Last<devDept.Geometry.Point4D>(
                (System.Collections.Generic.IEnumerable<devDept.Geometry.Point4D>)curve.ControlPoints);
            chain.AddSegment(last.Euclid.X, last.Euclid.Y, 0d, (devDept.Geometry.Entities.GCurve)null);
            chain.SetClosed(curve.IsClosed);
            chain.CopySegments()[0].SetUserData(curve);
            chain.CopySegments()[1].SetUserData(curve);
            chain.CopySegments()[0].SetTag(curve);
            chain.CopySegments()[1].SetTag(curve);
        }
        return chain;
    }

    /// <summary>
    /// A full circle as two vertices at the start point and the domain midpoint, both with weight
    /// 1, or -1 when the circle's normal is opposite to +Z. The value 1 equals tan(π/4), which is
    /// what FromArc's quarter-angle formula gives for a half turn.
    /// </summary>
    private static CurveChain
    FromCircle(devDept.Geometry.Entities.GCircle circle)
    {
        CurveChain chain = new CurveChain();
        double weight = devDept.Geometry.Vector3D.AreOpposite(
            circle.Plane.AxisZ, devDept.Geometry.Vector3D.AxisZ) ? -1.0 :
            1.0;
        devDept.Geometry.Entities.GCircle source = circle;
        devDept.Geometry.Interval domain = circle.Domain;
        devDept.Geometry.Point3D middle = source.PointAt(domain.Mid);
        chain.AddSegment(circle.StartPoint.X, circle.StartPoint.Y, weight, (devDept.Geometry.Entities.GCurve)null);
        chain.AddSegment(middle.X, middle.Y, weight, (devDept.Geometry.Entities.GCurve)null);
        chain.SetClosed(true);
        chain.CopySegments()[0].SetTag(circle);
        chain.CopySegments()[0].SetUserData(circle);
        chain.CopySegments()[1].SetTag(circle);
        chain.CopySegments()[1].SetUserData(circle);
        return chain;
    }

    /// <summary>
    /// Converts an arc into one weighted edge. The weight is the absolute tan of a quarter of the
    /// angle from Tolerances.fzk, negated when the arc plane faces opposite to XY. Arcs wider than
    /// π are split at the domain midpoint and rebuilt as three vertices.
    /// </summary>
    private static CurveChain
    FromArc(devDept.Geometry.Entities.GArc arc)
    {
        CurveChain chain;
        double bulge;
        devDept.Geometry.Interval domain;
        // Each half is at most π wide and is converted by the single-edge path below through
        // ToPathCurve.
        if (arc.AngleInRadians > 3.141592653589793)
        {
            devDept.Geometry.Entities.GArc firstSource = arc;
            domain = arc.Domain;
            double firstStart = domain.Min;
            domain = arc.Domain;
            devDept.Geometry.Entities.IGCurve firstHalf;
            firstSource.SubCurve(firstStart, domain.Mid, out firstHalf);
            devDept.Geometry.Entities.GArc secondSource = arc;
            domain = arc.Domain;
            double secondStart = domain.Mid;
            domain = arc.Domain;
            devDept.Geometry.Entities.IGCurve secondHalf;
            secondSource.SubCurve(secondStart, domain.Max, out secondHalf);
            CurveChain firstChain = RegionBuilder.ToPathCurve(
                (devDept.Geometry.Entities.GArc)firstHalf, 0.1, null);
            CurveChain secondChain = RegionBuilder.ToPathCurve(
                (devDept.Geometry.Entities.GArc)secondHalf, 0.1, null);
            // The result keeps the first half's start vertex, whose weight covers the first half,
            // plus both vertices of the second half. The closed flag is left at its default, and
            // every vertex is re-tagged with the whole arc.
            chain = new CurveChain();
            chain.AddSegment(firstChain.CopySegments()[0]);
            chain.AddSegment(secondChain.CopySegments()[0]);
            chain.AddSegment(secondChain.CopySegments()[1]);
            using (System.Collections.Generic.IEnumerator<CurveSegment> enumerator =
                chain.CopySegments().GetEnumerator())
            {
                while (enumerator.MoveNext())
                {
                    CurveSegment segment = enumerator.Current;
                    segment.SetTag(arc);
                    segment.SetUserData(arc);
                }
            }
            return chain;
        }
        // Both end angles are measured around the arc centre with GeometryTests.hao; only the
        // centre point of the WeightedPoint is used.
        Point2 center = new WeightedPoint(arc.Radius, RegionBuilder.ToVector2(arc.Center.AsVector)).point;
        double endAngle;
        endAngle = GeometryTests.hao(center, RegionBuilder.ToVector2(arc.EndPoint.AsVector));
        bulge = System.Math.Abs(
            System.Math.Tan(
                Tolerances.fzk(GeometryTests.hao(center,
                RegionBuilder.ToVector2(arc.StartPoint.AsVector)), endAngle) / 4.0));
        // Weights below 1E-05 are set to 0, and a zero weight makes ExtractCurves build a straight
        // line for this edge.
        if (bulge < 1E-05)
        {
            bulge = 0.0;
        }
        else
        {
            // The weight's sign carries the turning direction, so an arc whose plane faces
            // opposite to XY gets a negative weight.
            if (devDept.Geometry.Vector3D.AreOpposite(
                arc.Plane.AxisZ,
                devDept.Geometry.Plane.XY.AxisZ))
            {
                bulge *= -1.0;
            }
        }
        CurveChain result = new CurveChain();
        result.AddSegment(arc.StartPoint.X, arc.StartPoint.Y, bulge, (devDept.Geometry.Entities.GCurve)null);
        result.AddSegment(arc.EndPoint.X, arc.EndPoint.Y, 0.0, (devDept.Geometry.Entities.GCurve)null);
        result.SetClosed(false);
        result.CopySegments()[0].SetUserData(arc);
        result.CopySegments()[1].SetUserData(arc);
        result.CopySegments()[0].SetTag(arc);
        result.CopySegments()[1].SetTag(arc);
        return result;
    }

    /// <summary>
    /// Converts through the curve's NURBS form; the trim cache argument is not used by this
    /// conversion.
    /// </summary>
    private static CurveChain
    FromGeneric(devDept.Geometry.Entities.IGCurve curve,
    System.Collections.Generic.Dictionary<int, TrimTag> trimCache)
    {
        return RegionBuilder.FromNurbs(curve.GetNurbsForm());
    }

    /// <summary>
    /// Gives the X and Y of a CurveSegment or Point2 as a Point3D; any other object, including
    /// null, gives null.
    /// </summary>
    internal static devDept.Geometry.Point3D
    ToPoint3D(object value)
    {
        CurveSegment segment = value as CurveSegment;
        if (segment == null)
        {
            Point2 point = value as Point2;
            if (point == null)
            {
                return null;
            }
            return new devDept.Geometry.Point3D(point.hcu(), point.hcw());
        }
        return new devDept.Geometry.Point3D(segment.GetX(), segment.GetY());
    }

    /// <summary>
    /// Builds a CurveSegment vertex from a point's X and Y with the given weight; Z is dropped.
    /// </summary>
    internal static CurveSegment
    ToPathPoint(devDept.Geometry.Point3D point, double weight)
    {
        return new CurveSegment(point.X, point.Y, weight);
    }

    /// <summary>
    /// Keeps only X and Y of the vector.
    /// </summary>
    internal static Point2
    ToVector2(devDept.Geometry.Vector3D vector)
    {
        return new Point2(vector.X, vector.Y);
    }

    /// <summary>
    /// Rebuilds curves from a chain by walking consecutive vertex pairs. Each pair becomes a line,
    /// arc or copied curve through AppendSegment, and suitable pieces are extended into one pending
    /// curve. Closed chains also get the closing edge from last to first vertex. Zero-length curves
    /// are dropped. With join set, JoinTrimmedCurves swaps runs of tagged pieces for trimmed source
    /// curves.
    /// </summary>
    internal static devDept.Geometry.Entities.IGCurve[]
    ExtractCurves(CurveChain chain, System.Collections.Generic.Dictionary<int, TrimTag> trimCache, bool join,
    bool forceStraight)
    {
        CurveSegment current;
        CurveSegment next;
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> curves =
            new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>();
        int i;
        double previousWeight = 0.0;
        devDept.Geometry.Entities.GEntity pending;
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> filtered;
        double threshold;
        devDept.Geometry.Entities.IGCurve[] result;
        double radius = 0.0;
        // Returns null, not an empty array, for an empty chain or a single vertex carrying no
        // curve.
        if (chain.CopySegments().Count == 0 || chain.CopySegments().Count == 1 && chain[0].GetCurve() == null)
        {
            return null;
        }
        // The threshold applies to squared distance, so vertices closer than 1E-05 count as the
        // same point.
        threshold = 1E-10;
        pending = null;
        current = chain.CopySegments()[0];
        next = null;
        for (i = 1; i < chain.CopySegments().Count; ++i)
        {
            next = chain.CopySegments()[i];
            // A duplicate vertex produces no edge; the current vertex takes the duplicate's tag
            // and stays the start of the next edge.
            if (devDept.Geometry.Point3D.DistanceSquared(RegionBuilder.ToPoint3D(current), RegionBuilder.ToPoint3D(next)) < threshold)
            {
                current.SetTag(next.GetTag());
            }
            else
            {
                // previousWeight is the weight of the edge just built, which AppendSegment uses to
                // decide whether the next edge can extend the pending curve.
                RegionBuilder.AppendSegment(current, next, curves, ref pending, previousWeight, ref radius, forceStraight,
                    trimCache != null);
                previousWeight = current.GetWeight();
                current = next;
            }
        }
        // The closing edge is built when the last vertex is apart from the first or when its
        // GetKind() returns 2; the pending curve is then added.
        if (chain.IsClosed())
        {
            current = chain.CopySegments()[chain.CopySegments().Count - 1];
            next = chain.CopySegments()[0];
            if (devDept.Geometry.Point3D.DistanceSquared(RegionBuilder.ToPoint3D(current),
                RegionBuilder.ToPoint3D(next)) >= threshold || current.GetKind() == 2)
            {
                RegionBuilder.AppendSegment(current, next, curves, ref pending, previousWeight, ref radius,
                    forceStraight,
                    trimCache != null);
                curves.Add((devDept.Geometry.Entities.IGCurve)(object)pending);
            }
        }
        else
        {
            if (pending != null)
            {
                curves.Add((devDept.Geometry.Entities.IGCurve)(object)pending);
            }
        }
        // Only curves with strictly positive length survive.
        filtered = System.Linq.Enumerable.ToList<devDept.Geometry.Entities.IGCurve>(
            System.Linq.Enumerable.Where<devDept.Geometry.Entities.IGCurve>(
            (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)curves,
            candidate => candidate.Length() > 0.0));
        result = new devDept.Geometry.Entities.IGCurve[0];
        if (filtered.Count > 0)
        {
            // Joining needs the chain's closed flag so the last run can end at the ring's start
            // point.
            result = join ?
                RegionBuilder.JoinTrimmedCurves(filtered, trimCache, chain.IsClosed()) :
                filtered.ToArray();
        }
        return result;
    }

    /// <summary>
    /// Walks extracted pieces in order and reads each piece's curve flag (source curve, reversed).
    /// Consecutive pieces with the same source are gathered into one run through the shared ends
    /// array. A run is flushed with TrimSource when the source changes, an unflagged piece appears,
    /// or the list ends. Unflagged pieces and GCurve pieces are copied through. For closed rings,
    /// startPoint and wrapSource let the last run close on the first.
    /// </summary>
    private static devDept.Geometry.Entities.IGCurve[]
    JoinTrimmedCurves(System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> curves,
    System.Collections.Generic.Dictionary<int, TrimTag> trimCache, bool closed)
    {
        devDept.Geometry.Point3D[] ends;
        devDept.Geometry.Entities.IGCurve curve;
        int index;
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> result =
            new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>(curves.Count);
        devDept.Geometry.Entities.IGCurve pendingSource = null;
        ends = new devDept.Geometry.Point3D[2];
        devDept.Geometry.Entities.IGCurve wrapSource;
        devDept.Geometry.Entities.IGCurve source;
        bool reversed;
        System.Tuple<devDept.Geometry.Entities.IGCurve, bool> flag;
        devDept.Geometry.Point3D startPoint;
        flag = null;
        source = null;
        reversed = false;
        // startPoint begins as the first piece's start and may be moved to the first run's
        // projected start, so a closed ring's last run ends exactly there.
        startPoint = curves[0].StartPoint;
        System.Tuple<devDept.Geometry.Entities.IGCurve, bool> lastFlag =
            ((devDept.Geometry.Entities.GEntity)(object)curves[curves.Count - 1]).GetCurveFlag();
        // The last piece's source serves as neighbour of the first run flushed, since in a closed
        // ring those two runs meet at the start.
        wrapSource = lastFlag != null ? lastFlag.Item1 : null;
        System.Tuple<devDept.Geometry.Entities.IGCurve, bool> endFlag;
        devDept.Geometry.Point3D trimmedStart;
        devDept.Geometry.Entities.IGCurve nextSource;
        devDept.Geometry.Point3D trimmedEnd;
        for (index = 0; index < curves.Count; index++)
        {
            curve = curves[index];
            flag = ((devDept.Geometry.Entities.GEntity)(object)curve).GetCurveFlag();
            if (flag != null)
            {
                source = flag.Item1;
            }
            else
            {
                source = null;
            }
            // An unflagged piece ends any pending run and is copied through unchanged.
            if (source == null)
            {
                if (pendingSource != null)
                {
                    RegionBuilder.TrimSource(result, ends, ref pendingSource, null, null, index, reversed, trimCache,
                        out devDept.Geometry.Point3D _, out devDept.Geometry.Point3D _);
                }
                result.Add(curve);
            }
            else if ((object)curve is devDept.Geometry.Entities.GCurve)
            {
                // A flagged GCurve piece also ends the pending run but is copied through as is,
                // without being trimmed from its source.
                if (pendingSource != null)
                {
                    RegionBuilder.TrimSource(result, ends, ref pendingSource, wrapSource, null, index, reversed, trimCache,
                        out devDept.Geometry.Point3D _, out devDept.Geometry.Point3D _);
                    wrapSource = null;
                }
                result.Add(curve);
                pendingSource = null;
                if (wrapSource != null)
                {
                    startPoint = (devDept.Geometry.Point3D)curve.StartPoint.Clone();
                    wrapSource = null;
                }
            }
            else if ((object)pendingSource == (object)source)
            {
                // Same source as the pending run: the run grows by moving its end to this piece's
                // end.
                ends[1] = curve.EndPoint;
                // On the last piece of a closed ring the run ends at the ring's start point, so the
                // merged curve closes the loop.
                if (index == curves.Count - 1)
                {
                    ends[1] = closed ? startPoint : curve.EndPoint;
                    RegionBuilder.TrimSource(result, ends, ref pendingSource, null, null, index, reversed, trimCache,
                        out devDept.Geometry.Point3D _, out devDept.Geometry.Point3D _);
                }
            }
            else
            {
                // A new source starts a run. The previous run is flushed first with the new source
                // as its end neighbour.
                trimmedStart = null;
                if (pendingSource != null)
                {
                    nextSource = source;
                    // The out arguments cross over: trimmedEnd receives the flushed run's
                    // projected start and trimmedStart its projected end. The new run begins where
                    // the previous one ends, and the first run's start becomes the closing point.
                    RegionBuilder.TrimSource(result, ends, ref pendingSource, wrapSource, nextSource, index, reversed, trimCache,
                        out trimmedEnd, out trimmedStart);
                    if (wrapSource != null)
                    {
                        startPoint = trimmedEnd;
                    }
                    wrapSource = null;
                }
                pendingSource = source;
                // When nothing was flushed, the run starts at the piece's own start point.
                ends[0] = trimmedStart ?? curve.StartPoint;
                ends[1] = curve.EndPoint;
                reversed = flag.Item2;
            }
        }
        // Flushes the run still open after the last piece; for a closed ring whose last piece is
        // flagged, it ends at startPoint.
        if (pendingSource != null)
        {
            endFlag = ((devDept.Geometry.Entities.GEntity)(object)curves[curves.Count - 1]).GetCurveFlag();
            if (endFlag != null)
            {
                if (closed)
                {
                    ends[1] = startPoint;
                }
            }
            RegionBuilder.TrimSource(result, ends, ref pendingSource, null, null, curves.Count - 1, reversed, trimCache,
                out devDept.Geometry.Point3D _, out devDept.Geometry.Point3D _);
        }
        return result.ToArray();
    }

    /// <summary>
    /// Cuts the span between ends out of source and appends it to result, as one piece, two pieces
    /// for a span that wraps across a closed curve's seam, or a clone of the whole source. The end
    /// points are first projected onto source, where a trimmed neighbour can move them onto the
    /// neighbour. Appended pieces copy source's EdgeIndex and FromBooleanIntersection and are
    /// reversed when the run was. The ref source is set to null, which is how the caller clears its
    /// pending run.
    /// </summary>
    private static void
    TrimSource(System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> result,
    devDept.Geometry.Point3D[] ends, ref devDept.Geometry.Entities.IGCurve source,
    devDept.Geometry.Entities.IGCurve startNeighbor, devDept.Geometry.Entities.IGCurve endNeighbor,
    int index, bool reversed, System.Collections.Generic.Dictionary<int, TrimTag> trimCache,
    out devDept.Geometry.Point3D trimmedStart, out devDept.Geometry.Point3D trimmedEnd)
    {
        // For a reversed run the ends and neighbours are swapped, so projection and trimming
        // follow the source's own direction.
        if (reversed)
        {
            ends = System.Linq.Enumerable.ToArray<devDept.Geometry.Point3D>(
                System.Linq.Enumerable.Reverse<devDept.Geometry.Point3D>((System.Collections.Generic.IEnumerable<devDept.Geometry.Point3D>)ends));
            devDept.Geometry.Entities.IGCurve swap = startNeighbor;
            startNeighbor = endNeighbor;
            endNeighbor = swap;
        }
        devDept.Geometry.Interval domain;
        double startParam;
        double endParam;
        RegionBuilder.ProjectEnds(ends, source, startNeighbor, endNeighbor, trimCache, out startParam, out endParam, out trimmedStart, out trimmedEnd);
        devDept.Geometry.Entities.IGCurve[] pieces;
        devDept.Geometry.Entities.GLinearPath path;
        bool atStart = false;
        bool atEnd = false;
        int added = 0;
        // On a closed source, parameters within 1E-05 of either domain end snap to Min for the
        // start and Max for the end. A span of almost zero length means the whole curve.
        if (source.IsClosed)
        {
            domain = source.Domain;
            if (System.Math.Abs(startParam - domain.Min) < 1E-05 || System.Math.Abs(startParam - domain.Max) < 1E-05)
            {
                startParam = domain.Min;
                atStart = true;
            }
            if (System.Math.Abs(endParam - domain.Min) < 1E-05 || System.Math.Abs(endParam - domain.Max) < 1E-05)
            {
                endParam = domain.Max;
                atEnd = true;
            }
            if (System.Math.Abs(endParam - startParam) < devDept.Geometry.Utility.RelativeTolerance)
            {
                atStart = atEnd = true;
            }
        }
        else
        {
            // On an open source only the start near Min and the end near Max count as hitting the
            // ends.
            domain = source.Domain;
            if (System.Math.Abs(startParam - domain.Min) < 1E-05)
            {
                atStart = true;
            }
            if (System.Math.Abs(endParam - domain.Max) < 1E-05)
            {
                atEnd = true;
            }
        }
        int v;
        double step = 1E-08;
        path = source as devDept.Geometry.Entities.GLinearPath;
        // When both ends are hit, a clone of the whole source is used instead of a sub-curve.
        if (atStart & atEnd)
        {
            result.Add((devDept.Geometry.Entities.IGCurve)source.Clone());
            added = 1;
        }
        else
        {
            // A start parameter above the end parameter on a closed source wraps past the seam.
            // Example: domain [0, 10], start 8, end 2 gives pieces [8, 10] and [0, 2].
            bool wraps = startParam > endParam;
            if (source.IsClosed & wraps)
            {
                pieces = new devDept.Geometry.Entities.IGCurve[2];
                int firstIndex = 0;
                int secondIndex = 1;
                // When reversed, the pieces are appended in the other order, so that after each is
                // reversed the output still runs in the chain's direction.
                if (reversed)
                {
                    firstIndex = 1;
                    secondIndex = 0;
                }
                domain = source.Domain;
                if (path == null)
                {
                    source.SubCurve(startParam, domain.Max, out pieces[0]);
                    source.SubCurve(domain.Min, endParam, out pieces[1]);
                }
                else
                {
                    path.lfl(startParam, domain.Max, out pieces[0], step);
                    path.lfl(domain.Min, endParam, out pieces[1], step);
                }
                if (pieces[firstIndex] != null)
                {
                    result.Add(pieces[firstIndex]);
                }
                if (pieces[secondIndex] != null)
                {
                    result.Add(pieces[secondIndex]);
                }
                added = (pieces[0] != null ? 1 : 0) + (pieces[1] != null ? 1 : 0);
            }
            else
            {
                devDept.Geometry.Entities.IGCurve piece;
                // A linear path is cut with lfl and a step of 1E-08, other curves with SubCurve; a
                // failed cut adds nothing.
                if (path == null ? source.SubCurve(startParam, endParam, out piece) : path.lfl(startParam, endParam, out piece, step))
                {
                    result.Add(piece);
                    added = 1;
                }
            }
        }
        // Only the pieces added by this call, the last added entries of result, get the source
        // metadata and reversal.
        for (v = 1; v <= added; v++)
        {
            int position = result.Count - v;
            result[position].EdgeIndex = source.EdgeIndex;
            result[position].FromBooleanIntersection = source.FromBooleanIntersection;
            if (reversed)
            {
                result[position].Reverse();
            }
        }
        // Undoes the earlier swap so the caller receives start and end in run order.
        if (reversed)
        {
            devDept.Geometry.Point3D swapPoint = trimmedEnd;
            trimmedEnd = trimmedStart;
            trimmedStart = swapPoint;
        }
        // Clearing the ref ends the caller's pending run; JoinTrimmedCurves relies on this.
        source = null;
    }

    /// <summary>
    /// Projects the start and end of a run onto source, each with its own neighbour, giving the
    /// trim parameters and the points that were used.
    /// </summary>
    private static void
    ProjectEnds(devDept.Geometry.Point3D[] ends,
    devDept.Geometry.Entities.IGCurve source,
    devDept.Geometry.Entities.IGCurve startNeighbor,
    devDept.Geometry.Entities.IGCurve endNeighbor,
    System.Collections.Generic.Dictionary<int, TrimTag> trimCache, out double startParam, out double endParam,
    out devDept.Geometry.Point3D startPoint,
    out devDept.Geometry.Point3D endPoint)
    {
        startParam = endParam = double.NaN;
        startPoint = RegionBuilder.ProjectOnto(ends[0], source, startNeighbor, trimCache, out startParam);
        endPoint = RegionBuilder.ProjectOnto(ends[1], source, endNeighbor, trimCache, out endParam);
    }

    /// <summary>
    /// Finds the parameter on source for one run end. An InterPoint is reused directly, with its s
    /// value as the parameter. Otherwise the point is projected. When source and neighbour are both
    /// GCurve, a trim cache is present and exactly one of them is marked trimmed, the point may be
    /// replaced with an InterPoint at the two curves' minimum distance.
    /// </summary>
    private static devDept.Geometry.Point3D
    ProjectOnto(devDept.Geometry.Point3D point,
        devDept.Geometry.Entities.IGCurve source,
        devDept.Geometry.Entities.IGCurve neighbor,
        System.Collections.Generic.Dictionary<int, TrimTag> trimCache, out double parameter)
    {
        devDept.Geometry.Entities.GCurve sourceCurve;
        System.Nullable<int> data;
        // Points already made here as InterPoint carry their parameter, so they are not projected
        // again.
        if (point is devDept.Geometry.InterPoint intersection)
        {
            parameter = intersection.s;
            return intersection;
        }
        source.Project(point, out parameter);
        if (neighbor is devDept.Geometry.Entities.GCurve && source is devDept.Geometry.Entities.GCurve && trimCache != null)
        {
            sourceCurve = (devDept.Geometry.Entities.GCurve)source;
            devDept.Geometry.Entities.GCurve neighborCurve = (devDept.Geometry.Entities.GCurve)neighbor;
            // The cache key is the curve's EntityData when it is an int, and -1 otherwise.
            data = sourceCurve.EntityData as int?;
            int sourceKey = data.HasValue ? data.GetValueOrDefault() : -1;
            data = neighborCurve.EntityData as int?;
            int neighborKey = data.HasValue ? data.GetValueOrDefault() : -1;
            TrimTag sourceTag;
            bool sourceTrimmed = trimCache.TryGetValue(sourceKey, out sourceTag) && sourceTag.jej;
            TrimTag neighborTag;
            bool neighborTrimmed = trimCache.TryGetValue(neighborKey, out neighborTag) && neighborTag.jej;
            // Nothing changes when both or neither curve is marked trimmed in the cache.
            if (sourceTrimmed != neighborTrimmed)
            {
                System.Collections.Generic.List<double> parameters =
                    sourceTrimmed ? sourceTag.jeg : neighborTag.jeg;
                // The minimum distance search runs when the trimmed curve's jeg list is empty, or
                // holds one value more than AngularTolerance away from the projected parameter.
                if (parameters.Count == 0 || parameters.Count == 1 &&
                    System.Math.Abs(parameter - parameters[0]) > devDept.Geometry.Utility.AngularTolerance)
                {
                    double neighborParameter;
                    neighbor.Project(point, out neighborParameter);
                    double distance;
                    // Both projected parameters are the starting guesses, and both are updated by
                    // ref; on failure the plain projected point is kept.
                    if (devDept.Geometry.Entities.GCurve.MinimumDistance(sourceCurve, neighborCurve, 0d,
                        ref parameter, ref neighborParameter, out distance))
                    {
                        devDept.Geometry.Point3D closest = sourceCurve.PointAt(parameter);
                        return new devDept.Geometry.InterPoint(closest.X, closest.Y, closest.Z,
                            parameter, 0.0, neighborParameter, 0.0);
                    }
                }
            }
        }
        return point;
    }

    /// <summary>
    /// Handles one edge between two vertices. PrepareSegment settles whether the pending curve is
    /// extended or flushed, then the edge becomes a copied curve when the start vertex carries one,
    /// a line for zero weight or forceStraight, and otherwise an arc. The result becomes the new
    /// pending curve.
    /// </summary>
    private static void
    AppendSegment(CurveSegment start, CurveSegment end,
    System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> curves,
    ref devDept.Geometry.Entities.GEntity pending, double previousWeight, ref double radius,
    bool forceStraight, bool trackSource)
    {
        bool extend;
        devDept.Geometry.Point3D startPoint;
        devDept.Geometry.Point3D endPoint;
        devDept.Geometry.Point3D center;
        if (RegionBuilder.PrepareSegment(curves, forceStraight, ref pending, start, end,
            previousWeight, ref radius, out extend, out startPoint, out endPoint, out center))
        {
            if (start.GetCurve() != null)
            {
                pending = RegionBuilder.BuildCurve(ref pending, startPoint, endPoint, start, end,
                    extend, trackSource, curves);
            }
            else
            {
                pending = RegionBuilder.BuildLine(ref pending, startPoint, endPoint, start, end,
                    extend, trackSource);
            }
        }
        else
        {
            // Arc path: a pending curve that is not an arc passes as null, and PrepareSegment only
            // allows extension when pending is a GArc.
            pending = RegionBuilder.BuildArc(
                pending as devDept.Geometry.Entities.GArc,
                startPoint, endPoint, center, extend, trackSource,
                start.GetWeight(),
                start.IsWeightPositive(), start, end);
        }
    }

    /// <summary>
    /// Sets the curve flag of a new piece to (source curve, reversed). Nothing happens when either
    /// candidate is null. In simple mode the first candidate is used with reversed false. Otherwise
    /// the candidate whose domain covers the projection of the piece's midpoint is chosen, the
    /// closer one when both do, and reversed is decided by tangent votes. The flag is null when the
    /// piece is the chosen curve itself.
    /// </summary>
    private static void
    AssignSource(devDept.Geometry.Entities.IGCurve curve,
    devDept.Geometry.Entities.IGCurve first,
    devDept.Geometry.Entities.IGCurve second,
    bool simple)
    {
        if (first == null || second == null)
        {
            return;
        }
        // simple is set when ExtractCurves got a trim cache, so with a cache the tag alone decides
        // the source.
        if (simple)
        {
            ((devDept.Geometry.Entities.GEntity)(object)curve).SetCurveFlag(curve != first ?
                new System.Tuple<devDept.Geometry.Entities.IGCurve, bool>(first, false) : null);
            return;
        }
        // Three samples at the domain midpoint and 0.1% of the domain length either side give
        // points and tangents for the direction vote.
        double step = curve.Domain.Length * 0.001;
        devDept.Geometry.Point3D[] points = new devDept.Geometry.Point3D[3];
        devDept.Geometry.Vector3D[] tangents = new devDept.Geometry.Vector3D[3];
        double middle = curve.Domain.Mid;
        devDept.Geometry.Entities.GCurve nurbs = curve as devDept.Geometry.Entities.GCurve;
        if (nurbs != null)
        {
            nurbs.EvaluateTangent(middle, out points[0], out tangents[0]);
            nurbs.EvaluateTangent(middle - step, out points[1], out tangents[1]);
            nurbs.EvaluateTangent(middle + step, out points[2], out tangents[2]);
        }
        else
        {
            points[0] = curve.PointAt(middle);
            points[1] = curve.PointAt(middle - step);
            points[2] = curve.PointAt(middle + step);
            tangents[0] = curve.TangentAt(middle);
            tangents[1] = curve.TangentAt(middle - step);
            tangents[2] = curve.TangentAt(middle + step);
        }
        double[] firstParams = System.Linq.Enumerable.ToArray<double>(
            System.Linq.Enumerable.Repeat<double>(double.NaN, 3));
        double[] secondParams = System.Linq.Enumerable.ToArray<double>(
            System.Linq.Enumerable.Repeat<double>(double.NaN, 3));
        first.Project(points[0], out firstParams[0]);
        second.Project(points[0], out secondParams[0]);
        // A midpoint projecting outside first's domain (1E-08 margin) picks second; one outside
        // second's domain picks first.
        if (!first.Domain.Includes(firstParams[0], 1E-08))
        {
            bool reversed = RegionBuilder.IsMostlyReversed(second, points, tangents, secondParams);
            ((devDept.Geometry.Entities.GEntity)(object)curve).SetCurveFlag(curve != second ?
                new System.Tuple<devDept.Geometry.Entities.IGCurve, bool>(second, reversed) : null);
            return;
        }
        if (!second.Domain.Includes(secondParams[0], 1E-08))
        {
            bool reversed = RegionBuilder.IsMostlyReversed(first, points, tangents, firstParams);
            ((devDept.Geometry.Entities.GEntity)(object)curve).SetCurveFlag(curve != first ?
                new System.Tuple<devDept.Geometry.Entities.IGCurve, bool>(first, reversed) : null);
            return;
        }
        {
            // With both domains valid, the closer candidate by squared distance wins, and ties
            // within 1E-08 go to first.
            double firstDistance = devDept.Geometry.Point3D.DistanceSquared(first.PointAt(firstParams[0]), points[0]);
            double secondDistance = devDept.Geometry.Point3D.DistanceSquared(second.PointAt(secondParams[0]), points[0]);
            if (firstDistance <= secondDistance || System.Math.Abs(firstDistance - secondDistance) < 1E-08)
            {
                bool reversed = RegionBuilder.IsMostlyReversed(first, points, tangents, firstParams);
                ((devDept.Geometry.Entities.GEntity)(object)curve).SetCurveFlag(curve != first ?
                    new System.Tuple<devDept.Geometry.Entities.IGCurve, bool>(first, reversed) : null);
                return;
            }
            {
                bool reversed = RegionBuilder.IsMostlyReversed(second, points, tangents, secondParams);
                ((devDept.Geometry.Entities.GEntity)(object)curve).SetCurveFlag(curve != second ?
                    new System.Tuple<devDept.Geometry.Entities.IGCurve, bool>(second, reversed) : null);
            }
        }
    }

    /// <summary>
    /// Majority vote over the sample points. Parameters still NaN are projected inside IsReversedAt
    /// and written back into the array. With 3 samples, points.Length / 2 is 1, so at least 2
    /// reversed tangents are needed.
    /// </summary>
    private static bool
    IsMostlyReversed(devDept.Geometry.Entities.IGCurve curve, devDept.Geometry.Point3D[] points,
    devDept.Geometry.Vector3D[] tangents, double[] parameters)
    {
        int count = 0;
        for (int index = 0; index < points.Length; ++index)
        {
            if (RegionBuilder.IsReversedAt(curve, points[index], tangents[index], ref parameters[index]))
            {
                ++count;
            }
        }
        return count > points.Length / 2;
    }

    /// <summary>
    /// A tangent counts as reversed when its dot product with the curve's tangent at the projected
    /// parameter is negative; an exactly perpendicular tangent does not count.
    /// </summary>
    private static bool
    IsReversedAt(devDept.Geometry.Entities.IGCurve curve, devDept.Geometry.Point3D point,
    devDept.Geometry.Vector3D tangent, ref double parameter)
    {
        if (double.IsNaN(parameter))
        {
            curve.Project(point, out parameter);
        }
        return devDept.Geometry.Vector3D.Dot(curve.TangentAt(parameter), tangent) < 0.0;
    }

    /// <summary>
    /// Decides whether the edge from start to end can extend the pending curve, flushing pending
    /// into curves when it cannot, and returns true when the edge is to be straight. An arc edge
    /// extends only a GArc with the same centre and radius and the same weight sign as the previous
    /// edge. A straight edge extends only when both weights are zero and the start has no curve. In
    /// both cases the pending curve must be a sourceless arc or have start's tag as its source.
    /// </summary>
    private static bool
    PrepareSegment(System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> curves,
    bool forceStraight, ref devDept.Geometry.Entities.GEntity pending, CurveSegment start, CurveSegment end,
    double previousWeight, ref double radius, out bool extend,
    out devDept.Geometry.Point3D startPoint,
    out devDept.Geometry.Point3D endPoint,
    out devDept.Geometry.Point3D center)
    {
        extend = true;
        startPoint = RegionBuilder.ToPoint3D(start);
        endPoint = RegionBuilder.ToPoint3D(end);
        center = null;
        WeightedPoint fillet;
        devDept.Geometry.Entities.GArc previousArc;
        // Non-zero weight: centre and radius come from FilletCalculator.gfs, and the radius is
        // stored for the next edge's comparison.
        if (!start.IsWeightZero())
        {
            fillet = FilletCalculator.gfs(start, end);
            center = RegionBuilder.ToPoint3D(fillet.point);
            previousArc = pending as devDept.Geometry.Entities.GArc;
            if (previousArc != null)
            {
                extend = System.Math.Abs(devDept.Geometry.Point3D.DistanceSquared(previousArc.Center, center)) < devDept.Geometry.Utility.AngularTolerance;
            }
            extend = extend & (pending is devDept.Geometry.Entities.GArc &&
                System.Math.Abs(radius - fillet.weight) < devDept.Geometry.Utility.AngularTolerance &&
                System.Math.Sign(start.GetWeight()) == System.Math.Sign(previousWeight));
            radius = fillet.weight;
        }
        else
        {
            radius = 0.0;
            // Zero weight resets the radius, so a following arc edge never matches it.
            extend = extend & (start.GetCurve() == null && previousWeight == start.GetWeight() && previousWeight == 0.0);
        }
        // The source condition also rules out extending a sourceless line: with no source, only a
        // pending GArc passes.
        devDept.Geometry.Entities.IGCurve source =
            pending == null || pending.GetCurveFlag() == null ? null : pending.GetCurveFlag().Item1;
        extend = extend & (pending != null && pending is devDept.Geometry.Entities.GArc && source == null ||
            source != null && (object)source == start.GetTag() && source.EndPoint != startPoint);
        // A pending curve that cannot be extended is finished here, before the new edge is built.
        if (!extend && pending != null)
        {
            curves.Add((devDept.Geometry.Entities.IGCurve)(object)pending);
            pending = null;
        }
        extend = extend & pending != null;
        // The non-short-circuit OR returns true for zero weight or forced straight edges; the
        // arc's centre may still have been computed.
        return start.IsWeightZero() | forceStraight;
    }

    /// <summary>
    /// Builds or extends an arc. When extending, an arc whose new end comes back to the pending
    /// arc's start becomes a full circle, or a clone of the start vertex's tag curve, and otherwise
    /// the arc is rebuilt from its old start and end plus the new end. A fresh arc gets a plane
    /// through centre, start and end, oriented by the weight sign, and is built from those points
    /// in that plane's own coordinates.
    /// </summary>
    private static devDept.Geometry.Entities.GEntity
    BuildArc(devDept.Geometry.Entities.GArc previous, devDept.Geometry.Point3D startPoint,
        devDept.Geometry.Point3D endPoint,
        devDept.Geometry.Point3D center, bool extend,
        bool trackSource, double weight, bool positive, CurveSegment start,
        CurveSegment end)
    {
        devDept.Geometry.Plane plane;
        devDept.Geometry.Entities.GEntity result = null;
        if (extend)
        {
            // Squared distance below AngularTolerance counts as coming back to the start point.
            if (devDept.Geometry.Point3D.DistanceSquared(previous.StartPoint, endPoint) < devDept.Geometry.Utility.AngularTolerance)
            {
                if (start.GetTag() == null)
                {
                    devDept.Geometry.Plane circlePlane = (devDept.Geometry.Plane)previous.Plane.Clone();
                    // The full circle's plane is rotated by the arc's Domain.Low, so the circle
                    // starts where the arc started.
                    if (System.Math.Abs(previous.Domain.Low) > devDept.Geometry.Utility.AngularTolerance)
                    {
                        circlePlane.Rotate(previous.Domain.Low, previous.Plane.AxisZ, previous.Center);
                    }
                    result = new devDept.Geometry.Entities.GCircle(circlePlane, previous.Center, previous.Radius);
                }
                else
                {
                    result = (devDept.Geometry.Entities.GEntity)((devDept.Geometry.Entities.GEntity)start.GetTag()).Clone();
                }
            }
            else
            {
                result = new devDept.Geometry.Entities.GArc(previous.StartPoint, previous.EndPoint, endPoint, false);
            }
            // An extended curve keeps the pending arc's source flag, so joining still sees it as
            // part of the same run.
            result.SetCurveFlag(previous.GetCurveFlag());
            return result;
        }
        {
            devDept.Geometry.Point3D arcCenter = RegionBuilder.ToPoint3D(FilletCalculator.gfs(start, end).point);
            plane = new devDept.Geometry.Plane(arcCenter, startPoint, endPoint);
            // When the three points give no valid plane, for example when they are collinear, XY
            // is used for positive weight and YX for negative.
            if (!plane.IsValid())
            {
                plane = start.IsWeightPositive() ?
                    devDept.Geometry.Plane.XY :
                    devDept.Geometry.Plane.YX;
            }
            else
            {
                // Positive weight must give a plane normal with non-negative Z and negative weight
                // one with non-positive Z; the plane is flipped otherwise.
                if (start.IsWeightPositive())
                {
                    if (plane.AxisZ.Z < 0.0)
                    {
                        plane.Flip();
                    }
                }
                else
                {
                    if (plane.AxisZ.Z > 0.0)
                    {
                        plane.Flip();
                    }
                }
            }
            // Clones of the points are mapped into the arc plane's frame so the GArc constructor
            // gets 2D coordinates; the original points are not changed.
            devDept.Geometry.Transformation transformation = new devDept.Geometry.Align3D(plane, devDept.Geometry.Plane.XY);
            devDept.Geometry.Point3D point3D = (devDept.Geometry.Point3D)arcCenter.Clone();
            devDept.Geometry.Point3D point3D2 = (devDept.Geometry.Point3D)startPoint.Clone();
            devDept.Geometry.Point3D point3D3 = (devDept.Geometry.Point3D)endPoint.Clone();
            point3D.TransformBy(transformation);
            point3D2.TransformBy(transformation);
            point3D3.TransformBy(transformation);
            devDept.Geometry.Entities.GArc gArc = new devDept.Geometry.Entities.GArc(plane, (devDept.Geometry.Point2D)point3D, (devDept.Geometry.Point2D)point3D2, (devDept.Geometry.Point2D)point3D3);
            RegionBuilder.AssignSource(gArc, (devDept.Geometry.Entities.IGCurve)start.GetTag(), (devDept.Geometry.Entities.IGCurve)start.GetUserData(), trackSource);
            return gArc;
        }
    }

    /// <summary>
    /// Extends the pending line work or starts a new line. Extending upgrades a pending GLine into
    /// a two-vertex GLinearPath carrying the same flag, then appends the new end point as a vertex.
    /// A new GLine gets its source from AssignSource.
    /// </summary>
    private static devDept.Geometry.Entities.GEntity
    BuildLine(ref devDept.Geometry.Entities.GEntity pending, devDept.Geometry.Point3D startPoint,
        devDept.Geometry.Point3D endPoint,
        CurveSegment start, CurveSegment end, bool extend, bool trackSource)
    {
        if (extend)
        {
            devDept.Geometry.Entities.GLine line = pending as devDept.Geometry.Entities.GLine;
            // Only a GLine is upgraded; a pending GLinearPath is extended directly. PrepareSegment
            // has already ensured pending is not null.
            if (line != null)
            {
                devDept.Geometry.Entities.GLinearPath path =
                    new devDept.Geometry.Entities.GLinearPath(
                        new devDept.Geometry.Point3D[] { line.StartPoint, line.EndPoint });
                path.SetCurveFlag(pending.GetCurveFlag());
                pending = path;
            }
            devDept.Geometry.Point3D[] vertices = ((devDept.Geometry.Entities.GLinearPath)pending).Vertices;
            // Array.Resize makes a new array, so the enlarged array is assigned back to Vertices.
            System.Array.Resize(ref vertices, vertices.Length + 1);
            vertices[vertices.Length - 1] = endPoint;
            ((devDept.Geometry.Entities.GLinearPath)pending).Vertices = vertices;
            return pending;
        }
        devDept.Geometry.Entities.GLine segment = new devDept.Geometry.Entities.GLine(startPoint, endPoint);
        RegionBuilder.AssignSource(segment, (devDept.Geometry.Entities.IGCurve)start.GetTag(), (devDept.Geometry.Entities.IGCurve)start.GetUserData(), trackSource);
        return segment;
    }

    private static devDept.Geometry.Entities.GEntity
    BuildCurve(ref devDept.Geometry.Entities.GEntity pending, devDept.Geometry.Point3D startPoint,
        devDept.Geometry.Point3D endPoint,
        CurveSegment start, CurveSegment end, bool extend, bool trackSource,
        System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> curves)
    {
        if (extend)
        {
            throw new devDept.Eyeshot.EyeshotException("NotImplentedException");
        }
        // The result is a clone of the start vertex's curve whose flag points at a second,
        // unflagged clone, with reversed false.
        devDept.Geometry.Entities.GCurve result = (devDept.Geometry.Entities.GCurve)start.GetCurve().Clone();
        devDept.Geometry.Entities.GCurve source = (devDept.Geometry.Entities.GCurve)start.GetCurve().Clone();
        source.SetCurveFlag(null);
        result.SetCurveFlag(new System.Tuple<devDept.Geometry.Entities.IGCurve, bool>(source, false));
        return result;
    }

    /// <summary>
    /// Tells whether a curve is planar and lies in a plane square to direction, in a form the chain
    /// converter can take. Planarity comes from the curve, or from isPlanar and plane when given.
    /// exclude, non-planarity or parallel == false give false. A circle needs its normal parallel
    /// to direction. A composite needs that and only line, circle or linear path members. Any other
    /// curve passes only if it is a GLine.
    /// </summary>
    internal static bool
    IsCoplanarCurve(devDept.Geometry.Entities.IGCurve curve, devDept.Geometry.Vector3D direction,
    double tolerance, bool exclude, System.Nullable<bool> isPlanar, devDept.Geometry.Plane plane,
    System.Nullable<bool> parallel)
    {
        bool result;
        devDept.Geometry.Plane curvePlane = null;
        bool planar;
        // When isPlanar is supplied the curve is not tested, and a plane must be supplied with it.
        if (!isPlanar.HasValue)
        {
            planar = curve.IsPlanar(tolerance, out curvePlane);
        }
        else
        {
            if (plane == null)
            {
                throw new devDept.Eyeshot.EyeshotException("Plane is mandatory if isPlanar" +
                    " is specified.");
            }
            planar = isPlanar.Value;
            curvePlane = plane;
        }
        // parallel == false on a nullable bool is true only for a real false, so a null parallel
        // still allows the normal test below.
        if (exclude || !planar || parallel == false)
        {
            return false;
        }
        devDept.Geometry.Entities.GCircle circle = curve as devDept.Geometry.Entities.GCircle;
        if (circle != null)
        {
            return parallel == true || devDept.Geometry.Vector3D.AreParallel(circle.Plane.AxisZ, direction, tolerance);
        }
        devDept.Geometry.Entities.GCompositeCurve composite = curve as devDept.Geometry.Entities.GCompositeCurve;
        if (composite != null)
        {
            // For a composite the normal comes from curvePlane, whether it was computed or
            // supplied.
            result = parallel == true || devDept.Geometry.Vector3D.AreParallel(curvePlane.AxisZ, direction, tolerance);
            if (result)
            {
                foreach (devDept.Geometry.Entities.IGCurve item in composite.CurveList)
                {
                    result &= item is devDept.Geometry.Entities.GLine || item is devDept.Geometry.Entities.GCircle || item is devDept.Geometry.Entities.GLinearPath;
                }
            }
            return result;
        }
        // A bare line passes without any direction check.
        return curve is devDept.Geometry.Entities.GLine;
    }

    /// <summary>
    /// Holds the Combine transform so ForEach callbacks can apply it. Combine inverts it before the
    /// callbacks run, so each one maps geometry from XY back to the source plane.
    /// </summary>
    private sealed class TransformClosure
    {
        /// <summary>
        /// Written by the path source through an out argument and inverted in place by Combine.
        /// </summary>
        public devDept.Geometry.Transformation Transform;

        public TransformClosure() { }

        internal void
        TransformCurve(devDept.Geometry.Entities.IGCurve curve)
        {
            ((devDept.Geometry.Entities.GEntity)curve).TransformBy(this.Transform);
        }

        internal void
        TransformOpenCurve(devDept.Geometry.Entities.IGCurve curve)
        {
            ((devDept.Geometry.Entities.GEntity)curve).TransformBy(this.Transform);
        }

        internal void
        TransformRegion(devDept.Geometry.Entities.GRegion region)
        {
            region.TransformBy(Transform);
        }
    }

    /// <summary>
    /// Captures the inputs for CombineRegions and produces the two path arrays and the transform in
    /// ComputePathsAndPlane, which Combine calls as its ProjectionSource.
    /// </summary>
    private sealed class RegionContext
    {
        public devDept.Geometry.Entities.GRegion Region;

        public devDept.Geometry.Entities.GEntity Entity;

        public double Tolerance;

        public System.Collections.Generic.Dictionary<int, TrimTag> TrimCache;

        /// <summary>
        /// Conversion delegates created on first use and kept, so later calls on the same context
        /// reuse them.
        /// </summary>
        public System.Func<devDept.Geometry.Entities.IGCurve, CurveChain> ToPathFirst;

        public System.Func<devDept.Geometry.Entities.IGCurve, CurveChain> ToPathSecond;

        public RegionContext() { }

        /// <summary>
        /// Aligns clones of the region and the other entity to XY, scaled as ComputeScaling
        /// decides. Inner contours of both clones are reversed, and the clones' contours are
        /// converted to chains with the context's tolerance and trim cache. The original region and
        /// entity are not changed. The returned plane is the region's plane.
        /// </summary>
        internal void
        ComputePathsAndPlane(out CurveChain[] firstPaths,
            out CurveChain[] secondPaths,
            out devDept.Geometry.Transformation transformation,
            out devDept.Geometry.Plane plane)
        {
            plane = RegionBuilder.GetPlane(Region);
            transformation = new devDept.Geometry.Align3D(plane, devDept.Geometry.Plane.XY);
            devDept.Geometry.Entities.GRegion regionCopy = (devDept.Geometry.Entities.GRegion)Region.Clone();
            devDept.Geometry.Entities.GEntity entityCopy = (devDept.Geometry.Entities.GEntity)Entity.Clone();
            System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> contours = regionCopy.ContourList;
            System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve> others;
            // Only an exact GRegion type contributes its contour list; any other entity, including
            // subclasses of GRegion, is cast to a curve and used as the only second path.
            if (entityCopy.GetType() != typeof(devDept.Geometry.Entities.GRegion))
            {
                others = new System.Collections.Generic.List<devDept.Geometry.Entities.IGCurve>();
                others.Add((devDept.Geometry.Entities.IGCurve)(object)entityCopy);
            }
            else
            {
                others = ((devDept.Geometry.Entities.GRegion)entityCopy).ContourList;
            }
            // The scaling is combined with the alignment, so the inverse in Combine undoes both.
            transformation = transformation * RegionBuilder.ComputeScaling(contours, others);
            regionCopy.TransformBy(transformation);
            entityCopy.TransformBy(transformation);
            // Inner contours are reversed only after transforming, and ReverseInnerContours skips
            // the entity clone when it is not a GRegion.
            RegionBuilder.ReverseInnerContours(regionCopy);
            RegionBuilder.ReverseInnerContours(entityCopy);
            firstPaths = System.Linq.Enumerable.ToArray<CurveChain>(
                System.Linq.Enumerable.Select<devDept.Geometry.Entities.IGCurve, CurveChain>(
                (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)contours,
                this.ToPathFirst ?? (this.ToPathFirst =
                    new System.Func<devDept.Geometry.Entities.IGCurve, CurveChain>(this.ConvertFirst))));
            secondPaths = System.Linq.Enumerable.ToArray<CurveChain>(
                System.Linq.Enumerable.Select<devDept.Geometry.Entities.IGCurve, CurveChain>(
                (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)others,
                this.ToPathSecond ?? (this.ToPathSecond =
                    new System.Func<devDept.Geometry.Entities.IGCurve, CurveChain>(this.ConvertSecond))));
        }

        internal CurveChain
        ConvertFirst(devDept.Geometry.Entities.IGCurve curve)
        {
            return RegionBuilder.ToPathCurve(curve, this.Tolerance, this.TrimCache);
        }

        internal CurveChain
        ConvertSecond(devDept.Geometry.Entities.IGCurve curve)
        {
            return RegionBuilder.ToPathCurve(curve, this.Tolerance, this.TrimCache);
        }
    }

    /// <summary>
    /// Captures the inputs for CombineWithCurves and produces paths for a region against a plain
    /// curve array. Unlike RegionContext, inner contours keep their orientation.
    /// </summary>
    private sealed class CurveContext
    {
        public devDept.Geometry.Entities.GRegion Region;

        public devDept.Geometry.Entities.IGCurve[] Curves;

        public double Tolerance;

        public System.Collections.Generic.Dictionary<int, TrimTag> TrimCache;

        public System.Func<devDept.Geometry.Entities.IGCurve, CurveChain> ToPathFirst;

        public System.Func<devDept.Geometry.Entities.IGCurve, CurveChain> ToPathSecond;

        public CurveContext() { }

        /// <summary>
        /// Aligns and scales transformed copies of the region contours and the curves, then
        /// converts them to chains. The region's contours and the caller's curves stay untouched.
        /// </summary>
        internal void
        ComputePaths(out CurveChain[] firstPaths,
            out CurveChain[] secondPaths,
            out devDept.Geometry.Transformation transformation,
            out devDept.Geometry.Plane plane)
        {
            plane = RegionBuilder.GetPlane(this.Region);
            transformation = new devDept.Geometry.Align3D(plane, devDept.Geometry.Plane.XY);
            transformation = transformation * RegionBuilder.ComputeScaling(this.Region.ContourList, this.Curves);
            // TransformCopies clones before transforming, which is why this path needs no
            // whole-region clone.
            devDept.Geometry.Entities.IGCurve[] contours =
                RegionBuilder.TransformCopies(this.Region.ContourList.ToArray(), transformation);
            devDept.Geometry.Entities.IGCurve[] curves =
                RegionBuilder.TransformCopies(this.Curves, transformation);
            firstPaths = System.Linq.Enumerable.ToArray<CurveChain>(
                System.Linq.Enumerable.Select<devDept.Geometry.Entities.IGCurve, CurveChain>(
                (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)contours,
                this.ToPathFirst ?? (this.ToPathFirst =
                    new System.Func<devDept.Geometry.Entities.IGCurve, CurveChain>(this.ConvertOuter))));
            secondPaths = System.Linq.Enumerable.ToArray<CurveChain>(
                System.Linq.Enumerable.Select<devDept.Geometry.Entities.IGCurve, CurveChain>(
                (System.Collections.Generic.IEnumerable<devDept.Geometry.Entities.IGCurve>)curves,
                this.ToPathSecond ?? (this.ToPathSecond =
                    new System.Func<devDept.Geometry.Entities.IGCurve, CurveChain>(this.ConvertInner))));
        }

        internal CurveChain
        ConvertOuter(devDept.Geometry.Entities.IGCurve curve)
        {
            return RegionBuilder.ToPathCurve(curve, this.Tolerance, this.TrimCache);
        }

        internal CurveChain
        ConvertInner(devDept.Geometry.Entities.IGCurve curve)
        {
            return RegionBuilder.ToPathCurve(curve, this.Tolerance, this.TrimCache);
        }
    }

    /// <summary>
    /// Predicate for keeping offset curves longer than a tolerance; Epsilon is also the tolerance
    /// OffsetContours uses throughout.
    /// </summary>
    private sealed class LengthFilter
    {
        public double Epsilon;

        public LengthFilter() { }

        internal bool
        LongerThanEpsilonOf(devDept.Geometry.Entities.IGCurve curve)
        {
            // Strictly greater, so a curve exactly Epsilon long is dropped.
            return curve.Length() > this.Epsilon;
        }
    }

    /// <summary>
    /// Signature shared by SplitChains, UnionChains, MergeChains and SplitByCurves. It takes two
    /// outlines with their hole lists and returns one yj per output region, with hhj chains used as
    /// leading contours and hhk chains appended after them.
    /// </summary>
    private delegate System.Collections.Generic.List<yj>
    SplitFunc(CurveChain first, CurveChain second,
    System.Collections.Generic.IList<CurveChain> firstHoles,
    System.Collections.Generic.IList<CurveChain> secondHoles, out bool valid);

    /// <summary>
    /// Signature of the context methods that give Combine its two path arrays, the transform into
    /// XY and the source plane.
    /// </summary>
    private delegate void
    ProjectionSource(out CurveChain[] firstPaths,
        out CurveChain[] secondPaths,
        out devDept.Geometry.Transformation transformation,
        out devDept.Geometry.Plane plane);
}
