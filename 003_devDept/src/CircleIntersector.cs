/*
 * Intersects two circles and reports no intersection, coincident circles, one point or two points.
 * It finds the foot of the chord on the line between the centres, then offsets perpendicular to
 * that line by the half-chord height, with 1E-08 as the tolerance throughout.
 */
using System;

sealed class CircleIntersector
{
    internal static ArcAngles IntersectCircles(double radius1, Point2 center1, double radius2, Point2 center2)
    {
        var result = new ArcAngles();
        var delta = Point2.Subtract(center2, center1);
        double distanceSquared = Point2.Dot(delta, delta);
        double distance = Math.Sqrt(distanceSquared);
        // Centres closer than 1E-08 count as concentric. Such circles are either the same circle
        // or never meet.
        if (distance < 1E-08)
        {
            if (Tolerances.AreEqual(radius1, radius2))
                result.Kind = IntersectionKind.Coincident;
            else
                result.Kind = IntersectionKind.None;
        }
        else if (distance > radius1 + radius2 + 1E-08 || distance + 1E-08 < Math.Abs(radius1 - radius2))
        {
            result.Kind = IntersectionKind.None;
        }
        else
        {
            var radius1Squared = radius1 * radius1;
            // This is the distance from center1 to the chord's foot along the line of centres. For
            // example, r1=5 at (0,0) and r2=5 at (8,0) give (25-25+64)/16=4, a foot at (4,0) and a
            // height squared of 25-16=9. Scale is then 3/8, which gives the points (4,-3) and
            // (4,3).
            var along = (radius1Squared - radius2 * radius2 + distanceSquared) / (2 * distance);
            var foot = Point2.Add(center1, Point2.Divide(Point2.Multiply(delta, along), distance));
            var heightSquared = radius1Squared - along * along;
            // A height this small means the circles touch, so the foot itself is the single point.
            if (heightSquared < 1E-08)
            {
                result.Kind = IntersectionKind.OnePoint;
                result.P1 = foot;
            }
            else
            {
                var scale = Math.Sqrt(heightSquared) / distance;
                var offsetX = scale * delta.GetY();
                var offsetY = scale * delta.GetX();
                var x1 = foot.GetX() + offsetX;
                var y1 = foot.GetY() - offsetY;
                var x2 = foot.GetX() - offsetX;
                var y2 = foot.GetY() + offsetY;
                result.P1 = new Point2(x1, y1);
                result.P2 = new Point2(x2, y2);
                if (Point2.AreEqual(result.P1, result.P2))
                    result.Kind = IntersectionKind.OnePoint;
                else
                    result.Kind = IntersectionKind.TwoPoints;
            }
        }
        return result;
    }
}
