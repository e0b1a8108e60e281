/*
 * Declares the point-on-curve constraint and its constructors. The sketch-based constructors set
 * _selectByRefPoints, while the copy and deserialization constructors only defer to the base.
 */
using System.Runtime.Serialization;
using devDept.Eyeshot.Translators;
using devDept.Geometry.ConstraintSolver.Extensions;
using devDept.Serialization;

namespace devDept.Geometry.ConstraintSolver
{
    [System.Serializable]
    public partial class PointOnConstraint : ValueConstraint
    {
        protected PointOnConstraint(PointOnConstraint another)
          : base(another)
        { }

        internal PointOnConstraint(SketchInternal sketchInternal)
          : base(sketchInternal) => _selectByRefPoints = true;

        internal PointOnConstraint(SketchInternal sketchInternal, SketchCurve point, SketchCurve curve,
            bool @ref = true) : base(sketchInternal)
        {
            // The base setter receives true whatever @ref is, because the Reference override
            // ignores the value assigned.
            Reference = @ref;
            this.jty(point);
            this.jty(curve);
            // The starting curve parameter is 0.51. FindBestValue can later replace it with one of
            // its sampled parameters.
            SetValue(0.51);
            klt();
            _selectByRefPoints = true;
        }

        public PointOnConstraint(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }
}
