/*
 * Declares the point-line distance constraint, its stored option and its constructors. The copy
 * and deserialization paths both carry the option over.
 */
using System;
using System.Runtime.Serialization;
using devDept.Eyeshot.Translators;
using devDept.Geometry.ConstraintSolver.Utils;
using devDept.Serialization;

namespace devDept.Geometry.ConstraintSolver
{
    /// <summary>
    /// Represents a constraint that maintains absolute distance between a point and a line.
    /// </summary>
    [Serializable]
    public partial class PointLineDistanceConstraint : ValueConstraint
    {
        private Constraint.option option_;

        protected PointLineDistanceConstraint(PointLineDistanceConstraint another)
          : base(another) => SetOption(another.GetOption());

        internal PointLineDistanceConstraint(SketchInternal sketchInternal)
          : base(sketchInternal)
        { }

        internal PointLineDistanceConstraint(SketchInternal sketchInternal, SketchCurve point, SketchCurve line) : base(sketchInternal)
        {
            this.jty(point);
            this.jty(line);
            // A new constraint starts with a target value of 1.0 before the jub and klt calls that
            // follow.
            SetValue(1.0);
            jub();
            klt();
        }

        public PointLineDistanceConstraint(SerializationInfo info, StreamingContext context)
          : base(info, context)
        {
            // Reads the option under the same key that GetObjectData writes. The cast fails if the
            // stored value is not a Constraint.option.
            SetOption((Constraint.option)info.GetValue(StringLookup.cvd(894760656), typeof(Constraint.option)));
        }
    }
}
