// Stand-in for the devDept CAD library, written from its callers (023_CAD): the simple entities (paths,
// lines, points, bars, circles, texts, dimensions, quads) and block references. They hold their geometry and
// move with the transformations applied to them; nothing is drawn.
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Geometry;

namespace devDept.Eyeshot.Entities
{
    /// <summary>A polyline through its vertices.</summary>
    public class LinearPath : Entity, ICurve
    {
        public Point3D[] Vertices { get; set; }

        public LinearPath(IList<Point3D> points)
        {
            Vertices = points.ToArray();
        }

        public override void TransformBy(Transformation t) => Vertices = Transformed(Vertices, t);

        internal override void CopyGeometry() => Vertices = Copied(Vertices);

        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks) => Vertices;
    }

    public class Line : Entity, ICurve
    {
        public Point3D StartPoint { get; set; }
        public Point3D EndPoint { get; set; }

        public Line(Point3D start, Point3D end)
        {
            StartPoint = start;
            EndPoint = end;
        }

        public Point3D[] Vertices => new[] { StartPoint, EndPoint };

        public override void TransformBy(Transformation t)
        {
            StartPoint = t.Apply(StartPoint);
            EndPoint = t.Apply(EndPoint);
        }

        internal override void CopyGeometry()
        {
            StartPoint = StartPoint.Clone();
            EndPoint = EndPoint.Clone();
        }

        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks) => Vertices;
    }

    /// <summary>A point shown as a dot of the given size in pixels.</summary>
    public class Point : Entity
    {
        public Point3D Position { get; set; }
        public float Size { get; set; }

        public Point(Point3D position, float size)
        {
            Position = position;
            Size = size;
        }

        public override void TransformBy(Transformation t) => Position = t.Apply(Position);

        internal override void CopyGeometry() => Position = Position.Clone();

        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks) => new[] { Position };
    }

    /// <summary>A round bar between two points, shown with the given number of slices around.</summary>
    public class Bar : Entity
    {
        public Point3D P1 { get; set; }
        public Point3D P2 { get; set; }
        public double Radius { get; set; }
        public int Slices { get; set; }

        public Bar(Point3D p1, Point3D p2, double radius, int slices)
        {
            P1 = p1;
            P2 = p2;
            Radius = radius;
            Slices = slices;
        }

        public override void TransformBy(Transformation t)
        {
            P1 = t.Apply(P1);
            P2 = t.Apply(P2);
        }

        internal override void CopyGeometry()
        {
            P1 = P1.Clone();
            P2 = P2.Clone();
        }

        /// <summary>
        /// Only the two end points bound the bar here, so the radius adds nothing to its box; in
        /// Eyeshot, the bar's box takes in its round surface as well as its axis.
        /// </summary>
        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks) => new[] { P1, P2 };
    }

    /// <summary>Entities that lie in a plane of their own.</summary>
    public abstract class PlanarEntity : Entity
    {
        public Plane Plane { get; set; }

        protected PlanarEntity(Plane plane)
        {
            Plane = plane;
        }

        public override void TransformBy(Transformation t) => Plane = Plane.TransformedBy(t);

        internal override void CopyGeometry() => Plane = new Plane(Plane.Origin.Clone(), Plane.AxisX, Plane.AxisY);
    }

    public class Circle : PlanarEntity, ICurve
    {
        public double Radius { get; set; }

        public Circle(Plane plane, double radius) : base(plane)
        {
            Radius = radius;
        }

        /// <summary>Points round the circle no further apart than length, the last one repeating the first.</summary>
        public Point3D[] GetPointsByLength(double length)
        {
            int n = Math.Max(3, (int)Math.Ceiling(2 * Math.PI * Radius / length));
            var points = new Point3D[n + 1];
            for (int i = 0; i < n; i++)
            {
                double angle = 2 * Math.PI * i / n;
                points[i] = Plane.PointAt(new Point2D(Radius * Math.Cos(angle), Radius * Math.Sin(angle)));
            }
            points[n] = points[0].Clone();
            return points;
        }

        public Point3D[] Vertices => GetPointsByLength(2 * Math.PI * Radius / 32);

        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks) => Vertices;
    }

    public class Text : PlanarEntity
    {
        public enum alignmentType
        {
            MiddleCenter,
            BaselineLeft,
            BaselineRight
        }

        public string TextString { get; set; }
        public double Height { get; set; }
        public alignmentType Alignment { get; set; }

        public Text(Plane plane, string text, double height, alignmentType alignment) : base(plane)
        {
            TextString = text;
            Height = height;
            Alignment = alignment;
        }

        /// <summary>
        /// The stub bounds a text by its insertion point alone, so its box has no size however long
        /// the string or tall the height; in Eyeshot, a regenerated text's box spans the drawn
        /// characters.
        /// </summary>
        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks) => new[] { Plane.Origin };
    }

    /// <summary>A dimension of the distance between two points, its text placed at a third.</summary>
    public class LinearDim : PlanarEntity
    {
        public Point3D ExtLine1 { get; set; }
        public Point3D ExtLine2 { get; set; }
        public Point3D TextLocation { get; set; }
        public double TextHeight { get; set; }
        public string TextString { get; set; }

        public LinearDim(Plane plane, Point3D extLine1, Point3D extLine2, Point3D textLocation, double textHeight) : base(plane)
        {
            ExtLine1 = extLine1;
            ExtLine2 = extLine2;
            TextLocation = textLocation;
            TextHeight = textHeight;
        }

        public override void TransformBy(Transformation t)
        {
            base.TransformBy(t);
            ExtLine1 = t.Apply(ExtLine1);
            ExtLine2 = t.Apply(ExtLine2);
            TextLocation = t.Apply(TextLocation);
        }

        internal override void CopyGeometry()
        {
            base.CopyGeometry();
            ExtLine1 = ExtLine1.Clone();
            ExtLine2 = ExtLine2.Clone();
            TextLocation = TextLocation.Clone();
        }

        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks) => new[] { ExtLine1, ExtLine2, TextLocation };
    }

    /// <summary>A four-cornered face.</summary>
    public class Quad : Entity
    {
        public Point3D[] Vertices { get; set; }

        public Quad(Point3D p0, Point3D p1, Point3D p2, Point3D p3)
        {
            Vertices = new[] { p0, p1, p2, p3 };
        }

        public override void TransformBy(Transformation t) => Vertices = Transformed(Vertices, t);

        internal override void CopyGeometry() => Vertices = Copied(Vertices);

        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks) => Vertices;
    }

    /// <summary>An instance of a named block of the viewport, placed by a transformation.</summary>
    public class BlockReference : Entity
    {
        public string BlockName { get; set; }
        public Transformation Transformation { get; private set; }

        public BlockReference(Transformation transformation, string blockName)
        {
            Transformation = transformation;
            BlockName = blockName;
        }

        /// <summary>The block turned by rotation (radians) about Z and moved to insertionPoint.</summary>
        public BlockReference(Point3D insertionPoint, string blockName, double rotation)
        {
            double c = Math.Cos(rotation), s = Math.Sin(rotation);
            Transformation = new Transformation(new double[,]
            {
                { c, -s, 0, insertionPoint.X }, { s, c, 0, insertionPoint.Y }, { 0, 0, 1, insertionPoint.Z }, { 0, 0, 0, 1 }
            });
            BlockName = blockName;
        }

        public override void TransformBy(Transformation t) => Transformation = Transformation.Multiply(t, Transformation);

        internal override void CopyGeometry() { }

        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks)
        {
            var block = blocks?.Find(BlockName);
            if (block == null) return Enumerable.Empty<Point3D>();
            return Transformed(block.Entities.Where(e => e != null).SelectMany(e => e.GetPoints(blocks)), Transformation);
        }
    }
}
