/*
 * Orders overlap records along a curve chain: first by segment index, then by squared distance
 * from that segment's start point. Records on the same segment therefore sort from its start
 * outward.
 */
using System.Collections.Generic;
using System.Diagnostics;

sealed class PathPointComparer : IComparer<OverlapRecord>
{
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private readonly CurveChain chain;


    public PathPointComparer(CurveChain chain)
    {
        this.chain = chain;
    }


    public int IsEquivalent(PathPointComparer other)
    {
        return 0;
    }


    public double SquaredDistance(Point2 from, Point2 to)
    {
        var delta = Point2.Subtract(to, from);
        return Point2.Dot(delta, delta);
    }


    public int Compare(OverlapRecord x, OverlapRecord y)
    {
        if (x.SegmentIndex != y.SegmentIndex)
        {
            if (x.SegmentIndex < y.SegmentIndex)
                return -1;
            else if (x.SegmentIndex > y.SegmentIndex)
                return 1;
            else
                return 0;
        }
        // Distance is measured in a straight line from the segment start, not along the curve.
        // Squared values keep the same order as true distances.
        var origin = chain[(int)x.SegmentIndex].GetStartPoint();
        var dSquared = SquaredDistance(origin, x.Location);
        var dSquared2 = SquaredDistance(origin, y.Location);
        if (dSquared < dSquared2)
            return -1;
        else if (dSquared > dSquared2)
            return 1;
        else
            return 0;
    }
}
