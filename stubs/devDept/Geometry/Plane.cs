// Stand-in for the devDept CAD library, written from its callers (023_CAD): planes with an origin and an
// orthonormal frame, transformations (4x4 matrices) and rotations (quaternions).
using System;

namespace devDept.Geometry
{
    /// <summary>A plane through Origin with the orthonormal frame AxisX, AxisY and normal AxisZ.</summary>
    public class Plane
    {
        public Point3D Origin { get; set; }
        public Vector3D AxisX { get; private set; }
        public Vector3D AxisY { get; private set; }
        public Vector3D AxisZ { get; private set; }

        /// <summary>Through origin, facing normal. AxisX is horizontal (world X when the plane is level).</summary>
        public Plane(Point3D origin, Vector3D normal)
        {
            Origin = origin;
            AxisZ = Vector3D.Unit(normal);
            var x = Vector3D.Cross(new Vector3D(0, 0, 1), AxisZ);
            AxisX = x.Normalize() ? x : new Vector3D(1, 0, 0);
            AxisY = Vector3D.Cross(AxisZ, AxisX);
        }

        /// <summary>Through origin, spanned by xAxis and yAxis; yAxis is made perpendicular to xAxis.</summary>
        public Plane(Point3D origin, Vector3D xAxis, Vector3D yAxis)
        {
            Origin = origin;
            AxisX = Vector3D.Unit(xAxis);
            AxisZ = Vector3D.Unit(Vector3D.Cross(xAxis, yAxis));
            AxisY = Vector3D.Cross(AxisZ, AxisX);
        }

        /// <summary>The coordinates of p, projected onto the plane, along AxisX and AxisY.</summary>
        public Point2D Project(Point3D p)
        {
            var d = p - Origin;
            return new Point2D(Vector3D.Dot(d, AxisX), Vector3D.Dot(d, AxisY));
        }

        /// <summary>The point of the plane with coordinates p along AxisX and AxisY.</summary>
        public Point3D PointAt(Point2D p) => Origin + p.X * AxisX + p.Y * AxisY;

        /// <summary>Signed distance of p from the plane, positive on the side AxisZ points to.</summary>
        internal double SignedDistance(Point3D p) => Vector3D.Dot(p - Origin, AxisZ);

        internal Plane TransformedBy(Transformation t) =>
            new Plane(t.Apply(Origin), t.ApplyToVector(AxisX), t.ApplyToVector(AxisY));
    }

    /// <summary>An affine transformation held as a 4x4 matrix acting on column vectors.</summary>
    public class Transformation
    {
        private readonly double[,] _m = new double[4, 4];

        /// <summary>Uniform scaling by scaleFactor about the origin (1 gives the identity).</summary>
        public Transformation(double scaleFactor)
        {
            _m[0, 0] = _m[1, 1] = _m[2, 2] = scaleFactor;
            _m[3, 3] = 1;
        }

        /// <summary>From a 4x4 matrix (rows, last column the translation).</summary>
        public Transformation(double[,] matrix)
        {
            for (int r = 0; r < 4; r++)
                for (int c = 0; c < 4; c++)
                    _m[r, c] = matrix[r, c];
        }

        internal static Transformation Translation(double dx, double dy, double dz) =>
            new Transformation(new double[,] { { 1, 0, 0, dx }, { 0, 1, 0, dy }, { 0, 0, 1, dz }, { 0, 0, 0, 1 } });

        internal Point3D Apply(Point3D p)
        {
            double x = _m[0, 0] * p.X + _m[0, 1] * p.Y + _m[0, 2] * p.Z + _m[0, 3];
            double y = _m[1, 0] * p.X + _m[1, 1] * p.Y + _m[1, 2] * p.Z + _m[1, 3];
            double z = _m[2, 0] * p.X + _m[2, 1] * p.Y + _m[2, 2] * p.Z + _m[2, 3];
            double w = _m[3, 0] * p.X + _m[3, 1] * p.Y + _m[3, 2] * p.Z + _m[3, 3];
            return w == 1 || w == 0 ? new Point3D(x, y, z) : new Point3D(x / w, y / w, z / w);
        }

        internal Vector3D ApplyToVector(Point3D v) =>
            new Vector3D(_m[0, 0] * v.X + _m[0, 1] * v.Y + _m[0, 2] * v.Z,
                         _m[1, 0] * v.X + _m[1, 1] * v.Y + _m[1, 2] * v.Z,
                         _m[2, 0] * v.X + _m[2, 1] * v.Y + _m[2, 2] * v.Z);

        /// <summary>Whether the transformation turns the handedness (negative determinant of the 3x3 part).</summary>
        internal bool Mirrors =>
            _m[0, 0] * (_m[1, 1] * _m[2, 2] - _m[1, 2] * _m[2, 1])
            - _m[0, 1] * (_m[1, 0] * _m[2, 2] - _m[1, 2] * _m[2, 0])
            + _m[0, 2] * (_m[1, 0] * _m[2, 1] - _m[1, 1] * _m[2, 0]) < 0;

        /// <summary>The transformation that applies b first, then a.</summary>
        internal static Transformation Multiply(Transformation a, Transformation b)
        {
            var m = new double[4, 4];
            for (int r = 0; r < 4; r++)
                for (int c = 0; c < 4; c++)
                    for (int k = 0; k < 4; k++)
                        m[r, c] += a._m[r, k] * b._m[k, c];
            return new Transformation(m);
        }
    }

    /// <summary>A rotation held as a unit quaternion (X, Y, Z vector part, W scalar part).</summary>
    public class Quaternion
    {
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public double W { get; set; }

        public Quaternion(double x, double y, double z, double w)
        {
            X = x;
            Y = y;
            Z = z;
            W = w;
        }

        /// <summary>
        /// The turn by yaw about Z, then by pitch about Y, then by roll about X (radians). A camera with
        /// this rotation looks along (-cos pitch cos yaw, cos pitch sin yaw, -sin pitch).
        /// </summary>
        public Quaternion(double pitch, double roll, double yaw)
        {
            var q = Multiply(Multiply(Axis(0, roll), Axis(1, pitch)), Axis(2, yaw));
            X = q.X;
            Y = q.Y;
            Z = q.Z;
            W = q.W;
        }

        private static Quaternion Axis(int axis, double angle)
        {
            double s = Math.Sin(angle / 2);
            return new Quaternion(axis == 0 ? s : 0, axis == 1 ? s : 0, axis == 2 ? s : 0, Math.Cos(angle / 2));
        }

        /// <summary>Makes the quaternion unit length; false (and no change) when it is zero.</summary>
        public bool Normalize()
        {
            double length = Math.Sqrt(X * X + Y * Y + Z * Z + W * W);
            if (length == 0 || double.IsNaN(length)) return false;
            X /= length;
            Y /= length;
            Z /= length;
            W /= length;
            return true;
        }

        private static Quaternion Multiply(Quaternion a, Quaternion b) => new Quaternion(
            a.W * b.X + a.X * b.W + a.Y * b.Z - a.Z * b.Y,
            a.W * b.Y - a.X * b.Z + a.Y * b.W + a.Z * b.X,
            a.W * b.Z + a.X * b.Y - a.Y * b.X + a.Z * b.W,
            a.W * b.W - a.X * b.X - a.Y * b.Y - a.Z * b.Z);

        /// <summary>v turned by this rotation.</summary>
        internal Vector3D Rotate(Point3D v)
        {
            var r = Multiply(Multiply(this, new Quaternion(v.X, v.Y, v.Z, 0)), Conjugate());
            return new Vector3D(r.X, r.Y, r.Z);
        }

        internal Quaternion Conjugate() => new Quaternion(-X, -Y, -Z, W);
    }
}
