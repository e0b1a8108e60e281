// Stand-in for the devDept CAD library, written from its callers (023_CAD): triangulation of the simple
// polygons that regions and planar meshes are made of.
using System;
using System.Collections.Generic;
using System.Linq;

namespace devDept.Geometry
{
    internal static class PolygonTriangulator
    {
        /// <summary>
        /// Drops a closing point that repeats the first one, and points that repeat their predecessor.
        /// </summary>
        public static List<Point3D> OpenLoop(IEnumerable<Point3D> points)
        {
            var loop = new List<Point3D>();
            foreach (var p in points)
                if (loop.Count == 0 || Point3D.Distance(loop[loop.Count - 1], p) > 1e-12)
                    loop.Add(p);
            while (loop.Count > 1 && Point3D.Distance(loop[0], loop[loop.Count - 1]) <= 1e-12)
                loop.RemoveAt(loop.Count - 1);
            return loop;
        }

        /// <summary>The normal of the loop by Newell's method (its length is twice the loop's area).</summary>
        public static Vector3D Normal(IList<Point3D> loop)
        {
            var n = new Vector3D();
            for (int i = 0; i < loop.Count; i++)
            {
                Point3D a = loop[i], b = loop[(i + 1) % loop.Count];
                n.X += (a.Y - b.Y) * (a.Z + b.Z);
                n.Y += (a.Z - b.Z) * (a.X + b.X);
                n.Z += (a.X - b.X) * (a.Y + b.Y);
            }
            return n;
        }

        /// <summary>The plane the loop lies in, facing the side from which the loop runs counter-clockwise.</summary>
        public static Plane PlaneOf(IList<Point3D> loop)
        {
            var centre = new Point3D();
            foreach (var p in loop) centre += p;
            centre /= Math.Max(1, loop.Count);
            var n = Normal(loop);
            return new Plane(centre, n.Length > 0 ? n : new Vector3D(0, 0, 1));
        }

        /// <summary>
        /// Triangulates the loop (a simple polygon) by ear clipping in the given plane. The triangles index the loop
        /// and run counter-clockwise seen from the side the plane's normal points to.
        /// </summary>
        public static List<IndexTriangle> Triangulate(IList<Point3D> loop, Plane plane)
        {
            var triangles = new List<IndexTriangle>();
            if (loop.Count < 3) return triangles;
            var p2 = loop.Select(plane.Project).ToArray();
            var index = Enumerable.Range(0, loop.Count).ToList();
            if (SignedArea(p2, index) < 0) index.Reverse();

            while (index.Count > 3)
            {
                int ear = -1;
                for (int i = 0; i < index.Count && ear < 0; i++)
                    if (IsEar(p2, index, i, true)) ear = i;
                // Loops with collinear runs may have only flat ears left.
                for (int i = 0; i < index.Count && ear < 0; i++)
                    if (IsEar(p2, index, i, false)) ear = i;
                if (ear < 0) ear = 0;
                int n = index.Count;
                triangles.Add(new IndexTriangle(index[(ear + n - 1) % n], index[ear], index[(ear + 1) % n]));
                index.RemoveAt(ear);
            }
            triangles.Add(new IndexTriangle(index[0], index[1], index[2]));
            return triangles;
        }

        private static double SignedArea(Point2D[] p, List<int> index)
        {
            double area = 0;
            for (int i = 0; i < index.Count; i++)
            {
                Point2D a = p[index[i]], b = p[index[(i + 1) % index.Count]];
                area += a.X * b.Y - b.X * a.Y;
            }
            return area / 2;
        }

        private static double Cross(Point2D a, Point2D b, Point2D c) => (b.X - a.X) * (c.Y - a.Y) - (b.Y - a.Y) * (c.X - a.X);

        private static bool IsEar(Point2D[] p, List<int> index, int i, bool strict)
        {
            int n = index.Count;
            Point2D a = p[index[(i + n - 1) % n]], b = p[index[i]], c = p[index[(i + 1) % n]];
            double turn = Cross(a, b, c);
            if (strict ? turn <= 0 : turn < 0) return false;
            for (int k = 0; k < n; k++)
            {
                if (k == i || k == (i + n - 1) % n || k == (i + 1) % n) continue;
                var q = p[index[k]];
                if (Cross(a, b, q) > 0 && Cross(b, c, q) > 0 && Cross(c, a, q) > 0) return false;
            }
            return true;
        }
    }
}
