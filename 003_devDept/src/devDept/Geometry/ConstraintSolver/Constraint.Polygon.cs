/*
 * Holds a regular-polygon constraint as a flat vertex array plus a separate Center point. SetSides
 * registers each side with jty, copies its end points into the array and places Center at the mean
 * of all vertices. The Solve part reads this array layout. Copies clone both the array and Center,
 * while deserialization restores only Center.
 */
using System;
using System.Runtime.Serialization;
using devDept.Geometry.ConstraintSolver.Utils;
using devDept.Serialization;

namespace devDept.Geometry.ConstraintSolver
{
    [Serializable]
    public partial class PolygonConstraint : Constraint
    {
        public SketchPoint Center;
        internal SketchPoint[] vertices;
        internal int _sidesLen;

        internal PolygonConstraint(SketchInternal sketchInternal) : base(sketchInternal)
        {
        }

        internal PolygonConstraint(SketchInternal sketchInternal, SketchLine[] sides) : base(sketchInternal)
        {
            _sidesLen = sides.Length;
            SetSides(sides);
        }

        protected PolygonConstraint(PolygonConstraint another) : base(another)
        {
            // Array Clone is shallow, so the copy gets its own array but shares the SketchPoint
            // objects with the original.
            vertices = another.vertices?.Clone() as SketchPoint[];
            _sidesLen = another._sidesLen;
            Center = another.Center?.Clone() as SketchPoint;
        }

        public PolygonConstraint(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            Center = (SketchPoint)info.GetValue(StringLookup.cvd(894760706), typeof(SketchPoint));
        }

        private void SetSides(SketchLine[] sides)
        {
            // _sidesLen must be set before this call, because VertexCount is 2 * _sidesLen. sides
            // must hold at least that many lines.
            vertices = new SketchPoint[VertexCount()];

            int i;
            for (i = 0; i < _sidesLen; i++)
            {
                var currentSketchLine = sides[i];
                this.jty(currentSketchLine);

                // note! make sure not to use setter
                vertices[2 * i] = currentSketchLine.StartPoint;
                vertices[2 * i + 1] = currentSketchLine.EndPoint;
            }

            var center = Point2D.Origin;

            for (var j = 0; j < VertexCount(); j++)
            {
                var pos = vertices[j].PlanePosition;
                center = center + pos;
            }

            // Takes the mean of all 2n vertices. When sides join end to start, each corner is
            // counted twice, so a unit square still gives (0.5, 0.5).
            center = center / vertices.Length;
            Center = new SketchPoint(SketchInternal);

            Center.kkd(center.X, center.Y);
        }

        private int VertexCount() => 2 * _sidesLen;

        public override SketchItemSurrogate ConvertToSurrogate() => new PolygonConstraintSurrogate(this);

        public override object Clone() => new PolygonConstraint(this);
    }
}
