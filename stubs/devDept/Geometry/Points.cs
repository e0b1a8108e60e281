// Stand-in for the devDept CAD library, written from its callers (023_CAD): points and vectors in two and
// three dimensions, with the arithmetic the callers do on them.
using System;

namespace devDept.Geometry
{
    /// <summary>A point in the plane (screen coordinates or coordinates on a plane).</summary>
    public class Point2D
    {
        public double X { get; set; }
        public double Y { get; set; }

        public Point2D() { }

        public Point2D(double x, double y)
        {
            X = x;
            Y = y;
        }

        /// <summary>Sends the point to the renderer as a vertex (the stand-in renders nothing).</summary>
        public void DrawGL() => OpenGL.gl.Vertex2d(X, Y);

        public static Point2D operator +(Point2D a, Point2D b) => new Point2D(a.X + b.X, a.Y + b.Y);
        public static Point2D operator -(Point2D a, Point2D b) => new Point2D(a.X - b.X, a.Y - b.Y);

        public override string ToString() => $"{X}, {Y}";
    }

    public class Vector2D : Point2D
    {
        public Vector2D() { }

        public Vector2D(double x, double y) : base(x, y) { }

        public double Length => Math.Sqrt(X * X + Y * Y);

        /// <summary>Makes the vector unit length; false (and no change) for a zero vector.</summary>
        public bool Normalize()
        {
            double length = Length;
            if (length == 0) return false;
            X /= length;
            Y /= length;
            return true;
        }

        public static Vector2D Subtract(Point2D p1, Point2D p2) => new Vector2D(p1.X - p2.X, p1.Y - p2.Y);

        public static Vector2D operator *(double s, Vector2D v) => new Vector2D(s * v.X, s * v.Y);
        public static Vector2D operator *(Vector2D v, double s) => new Vector2D(s * v.X, s * v.Y);
    }

    /// <summary>A point in space. Points and vectors add, subtract and scale component by component.</summary>
    public class Point3D
    {
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }

        public Point3D() { }

        public Point3D(double x, double y) : this(x, y, 0) { }

        public Point3D(double x, double y, double z)
        {
            X = x;
            Y = y;
            Z = z;
        }

        /// <summary>From {x, y} or {x, y, z}.</summary>
        public Point3D(double[] xyz) : this(xyz[0], xyz[1], xyz.Length > 2 ? xyz[2] : 0) { }

        public double[] ToArray() => new[] { X, Y, Z };

        public static double Distance(Point3D p1, Point3D p2)
        {
            double dx = p1.X - p2.X, dy = p1.Y - p2.Y, dz = p1.Z - p2.Z;
            return Math.Sqrt(dx * dx + dy * dy + dz * dz);
        }

        /// <summary>Sends the point to the renderer as a vertex (the stand-in renders nothing).</summary>
        public void DrawGL() => OpenGL.gl.Vertex3d(X, Y, Z);

        internal Point3D Clone() => new Point3D(X, Y, Z);

        /// <summary>A screen point taken as its X and Y.</summary>
        public static implicit operator Point2D(Point3D p) => new Point2D(p.X, p.Y);

        public static Point3D operator +(Point3D a, Point3D b) => new Point3D(a.X + b.X, a.Y + b.Y, a.Z + b.Z);
        public static Point3D operator -(Point3D a, Point3D b) => new Point3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z);
        public static Point3D operator -(Point3D a) => new Point3D(-a.X, -a.Y, -a.Z);
        public static Point3D operator *(double s, Point3D p) => new Point3D(s * p.X, s * p.Y, s * p.Z);
        public static Point3D operator *(Point3D p, double s) => new Point3D(s * p.X, s * p.Y, s * p.Z);
        public static Point3D operator /(Point3D p, double s) => new Point3D(p.X / s, p.Y / s, p.Z / s);

        public override string ToString() => $"{X}, {Y}, {Z}";
    }

    public class Vector3D : Point3D
    {
        public Vector3D() { }

        public Vector3D(double x, double y, double z) : base(x, y, z) { }

        public Vector3D(double[] xyz) : base(xyz) { }

        /// <summary>The vector from p1 to p2.</summary>
        public Vector3D(Point3D p1, Point3D p2) : base(p2.X - p1.X, p2.Y - p1.Y, p2.Z - p1.Z) { }

        public double Length => Math.Sqrt(X * X + Y * Y + Z * Z);

        /// <summary>Makes the vector unit length; false (and no change) for a zero vector.</summary>
        public bool Normalize()
        {
            double length = Length;
            if (length == 0) return false;
            X /= length;
            Y /= length;
            Z /= length;
            return true;
        }

        public static Vector3D Subtract(Point3D p1, Point3D p2) => new Vector3D(p1.X - p2.X, p1.Y - p2.Y, p1.Z - p2.Z);

        public static double Dot(Point3D v1, Point3D v2) => v1.X * v2.X + v1.Y * v2.Y + v1.Z * v2.Z;

        public static Vector3D Cross(Point3D v1, Point3D v2) =>
            new Vector3D(v1.Y * v2.Z - v1.Z * v2.Y, v1.Z * v2.X - v1.X * v2.Z, v1.X * v2.Y - v1.Y * v2.X);

        public static Vector3D operator *(double s, Vector3D v) => new Vector3D(s * v.X, s * v.Y, s * v.Z);
        public static Vector3D operator *(Vector3D v, double s) => new Vector3D(s * v.X, s * v.Y, s * v.Z);
        public static Vector3D operator -(Vector3D v) => new Vector3D(-v.X, -v.Y, -v.Z);

        /// <summary>The unit vector along v (v itself is left alone).</summary>
        internal static Vector3D Unit(Point3D v)
        {
            var u = new Vector3D(v.X, v.Y, v.Z);
            u.Normalize();
            return u;
        }
    }
}
