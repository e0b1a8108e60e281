/*
 * Builds a sphere that encloses a set of 3D points, and the struct itself only carries a center
 * and a radius. FromPoints copies the input and hands it to RefineCenter, which repeatedly moves
 * the center toward the current farthest point in ever smaller steps. FromVectors instead makes
 * one pass to find the widest pair of axis extremes, and a second pass that grows the sphere to
 * take in each point left outside. When FromPoints gets an empty input, it returns a
 * default-constructed sphere.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using devDept.Geometry;

struct BoundingSphere
{
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    public Point3D center;
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    public double radius;

    public BoundingSphere(Point3D center, double radius)
    {
        this.center = center;
        this.radius = radius;
    }


    public static BoundingSphere FromPoints(IEnumerable<Point3D> source)
    {
        double margin = 0;
        // The input is materialised once so that it can be indexed and counted; RefineCenter reads
        // elements by position.
        List<Point3D> points = source.ToList();
        List<Point3D> working = new List<Point3D>(points.Count);
        for (int i = 0; i < points.Count; i++)
        {
            working.Add(points[i]);
        }
        // RefineCenter starts from points[0], so an empty list must not reach it.
        if (points.Count > 0)
        {
            double sphereRadius = 0;
            Point3D sphereCenter;
            // The 10000 passes each scan every point, so the cost grows as 10000 times the point
            // count.
            RefineCenter(working, 10000, out sphereCenter, out sphereRadius);
            // The margin is zero here, so the radius is used unchanged.
            return new BoundingSphere(sphereCenter, sphereRadius * (1 + margin));
        }
        return new BoundingSphere();
    }


    /// <summary>
    /// The squared length is taken from the true distance, so each call still costs one square
    /// root.
    /// </summary>
    private static double DistanceSquared(Point3D p1, Point3D p2)
    {
        double distance = Point3D.Distance(p1, p2);
        return distance * distance;
    }

    public static BoundingSphere FromVectors(IEnumerable<Vector3D> source)
    {
        double sphereRadius;
        Point3D sphereCenter;
        // These sentinels start the extremes at opposite infinities, so the first item replaces
        // all six of them.
        Point3D maxValue = new Point3D(double.MaxValue, double.MaxValue, double.MaxValue);
        Point3D minZ = maxValue;
        Point3D minY = maxValue;
        Point3D minX = maxValue;
        Point3D minValue = new Point3D(double.MinValue, double.MinValue, double.MinValue);
        Point3D maxZ = minValue;
        Point3D maxY = minValue;
        Point3D maxX = minValue;
        foreach (Vector3D item in source)
        {
            if (item.X < minX.X)
                minX = item;
            if (item.X > maxX.X)
                maxX = item;
            if (item.Y < minY.Y)
                minY = item;
            if (item.Y > maxY.Y)
                maxY = item;
            if (item.Z < minZ.Z)
                minZ = item;
            if (item.Z > maxZ.Z)
                maxZ = item;
        }
        // Squared spans rank the three extreme pairs the same way true lengths would; the widest
        // pair becomes the first diameter.
        double spanX = DistanceSquared(maxX, minX);
        double spanY = DistanceSquared(maxY, minY);
        double spanZ = DistanceSquared(maxZ, minZ);
        Point3D low = minX;
        Point3D high = maxX;
        double maxSpan = spanX;
        if (spanY > maxSpan)
        {
            maxSpan = spanY;
            low = minY;
            high = maxY;
        }
        // Z is checked last, so maxSpan no longer needs updating once Z wins.
        if (spanZ > maxSpan)
        {
            low = minZ;
            high = maxZ;
        }
        // The midpoint of the widest pair is the center, and half its span is the radius.
        sphereCenter = (low + high) * 0.5;
        double radiusSquared = DistanceSquared(high, sphereCenter);
        sphereRadius = Math.Sqrt(radiusSquared);
        // The source is enumerated a second time, so it must give the same items again.
        foreach (Vector3D item in source)
        {
            double distanceSquared = DistanceSquared(item, sphereCenter);
            if (distanceSquared > radiusSquared)
            {
                // Each outlier grows the sphere so that it touches both the far side of the old
                // sphere and the new point. For example, a radius of 1 at the origin with a point
                // at distance 3 gives a radius of (1+3)/2=2, a shift of 1, and a center of
                // (2*0+1*item)/3, which sits one unit toward the point.
                double distance = Math.Sqrt(distanceSquared);
                sphereRadius = (sphereRadius + distance) * 0.5;
                radiusSquared = sphereRadius * sphereRadius;
                double shift = distance - sphereRadius;
                sphereCenter = (sphereRadius * sphereCenter + shift * item) / distance;
            }
        }
        return new BoundingSphere(sphereCenter, sphereRadius);
    }


    /// <summary>
    /// At pass i the center moves 1/(i+1) of the way to the farthest point. Pass 0 jumps all the
    /// way, pass 1 moves halfway, and so on, so the center settles as the steps shrink. The radius
    /// is the farthest distance measured in the last pass. With zero iterations, the center is
    /// points[0] and the radius is 0.
    /// </summary>
    public static void RefineCenter(List<Point3D> points, int iterations, out Point3D sphereCenter, out double sphereRadius)
    {
        sphereCenter = points[0];
        sphereRadius = 0;
        for (int i = 0; i < iterations; i++)
        {
            int farthest = 0;
            double maxDistance = Point3D.Distance(sphereCenter, points[0]);
            for (int j = 1; j < points.Count; j++)
            {
                double distance = Point3D.Distance(sphereCenter, points[j]);
                if (distance > maxDistance)
                {
                    farthest = j;
                    maxDistance = distance;
                }
            }
            sphereRadius = maxDistance;
            sphereCenter = new Point3D(sphereCenter.X + (1.0 / (i + 1.0)) * (points[farthest].X - sphereCenter.X),
                sphereCenter.Y + (1.0 / (i + 1.0)) * (points[farthest].Y - sphereCenter.Y),
                sphereCenter.Z + (1.0 / (i + 1.0)) * (points[farthest].Z - sphereCenter.Z));
        }
    }
}
