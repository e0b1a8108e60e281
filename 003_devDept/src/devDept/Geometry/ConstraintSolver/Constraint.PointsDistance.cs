/*
 * Declares the point-distance constraint with two creation paths. One takes two point curves and
 * also calls juc; the other takes a single line whose ends are measured. GetFirstPointVector and
 * GetSecondPointVector resolve those two ends on the sketch plane for the residual.
 */
using System.Runtime.Serialization;
using devDept.Geometry.ConstraintSolver.Extensions;
using devDept.Serialization;

namespace devDept.Geometry.ConstraintSolver
{
    [System.Serializable]
    public partial class PointsDistanceConstraint : ValueConstraint
    {
        internal hvOrientation? orientation;

        protected PointsDistanceConstraint(PointsDistanceConstraint another) : base(another)
        {
        }

        internal PointsDistanceConstraint(SketchInternal sketchInternal) : base(sketchInternal)
        {
        }

        internal PointsDistanceConstraint(SketchInternal sketchInternal, SketchCurve point1, SketchCurve point2) :
            base(sketchInternal)
        {
            this.jty(point1);
            this.jty(point2);
            juc();
            klt();
        }

        internal PointsDistanceConstraint(SketchInternal sketchInternal, SketchCurve line) : base(sketchInternal)
        {
            this.jty(line);
            // The line constructor adds one entity and skips juc, unlike the two-point
            // constructor.
            klt();
        }

        public PointsDistanceConstraint(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }

        internal ExpVector GetFirstPointVector() => GetPointVector(0, SketchInternal.plane);

        internal ExpVector GetSecondPointVector() => GetPointVector(1, SketchInternal.plane);
    }
}
