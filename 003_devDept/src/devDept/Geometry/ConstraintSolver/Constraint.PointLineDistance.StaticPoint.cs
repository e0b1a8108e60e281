/*
 * Binds a point and a line as the constraint's first and second entities and builds the residual
 * the solver drives to zero. The residuals and the expression-vector helpers project onto the
 * sketch plane, so the solver can vary them. BuildTransformation instead reads plain positions,
 * passing no plane, to place the constraint. CreateWithCurves accepts the two curves in either
 * order and always passes the SketchPoint as the point.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Eyeshot.Translators;
using devDept.Geometry.ConstraintSolver.Utils;
using devDept.Serialization;
using Transformation = devDept.Geometry.Transformation;

namespace devDept.Geometry.ConstraintSolver
{
    public partial class PointLineDistanceConstraint
    {
        internal Constraint.option GetOption() => option_;

        internal void SetOption(Constraint.option option) => option_ = option;

        internal override Enum GetOptionEnum() => GetOption();

        internal override void SetOptionEnum(Enum value) => SetOption((Constraint.option)(object)value);

        /// <summary>
        /// Gets or sets the sketch point entity of the distance constraint.
        /// </summary>
        public SketchCurve Point
        {
            get => jud(0);
            set => juj(0, value);
        }

        /// <summary>
        /// Gets or sets the sketch line entity of the distance constraint.
        /// </summary>
        public SketchCurve Line
        {
            get => jud(1);
            set => juj(1, value);
        }

        internal ExpVector GetPointVector() => SketchExpressions.fwd(Point, SketchInternal.plane);

        /// <summary>
        /// Both line helpers evaluate fwf and take element 0 as the start and element 1 as the end;
        /// the position helpers below use the same order with no plane.
        /// </summary>
        internal ExpVector GetLineStartVector() => SketchExpressions.fwf(Line, SketchInternal.plane).ToArray()[0];

        internal ExpVector GetLineEndVector() => SketchExpressions.fwf(Line, SketchInternal.plane).ToArray()[1];

        private Vector3D GetPointPosition() => SketchExpressions.fwd(Point, null).jzw();

        private Vector3D GetLineStartPosition() => SketchExpressions.fwf(Line, null).ToArray()[0].jzw();

        private Vector3D GetLineEndPosition() => SketchExpressions.fwf(Line, null).ToArray()[1].jzw();

        internal override IEnumerable<Exp> GetResiduals()
        {
            // There is a single residual: DistanceMath.edj over the point and the two line ends,
            // minus the target value. It is zero when that expression equals value.
            yield return DistanceMath.edj(GetPointVector(), GetLineStartVector(), GetLineEndVector(), SketchInternal.is3d) - (Exp)value;
        }

        private protected override Transformation BuildTransformation()
        {
            var start = GetLineStartPosition();
            var end = GetLineEndPosition();
            var origin = GetPointPosition();
            return jun(start, end, origin, jum());
        }

        public override SketchItemSurrogate ConvertToSurrogate() => new PointLineDistanceConstraintSurrogate(this);

        public override object Clone() => new PointLineDistanceConstraint(this);

        internal override Constraint CreateWithCurves(SketchCurve itemFirst, SketchCurve itemSecond = null)
        {
            // A SketchPoint given first keeps the argument order. Otherwise the arguments are
            // swapped, so itemSecond is passed as the point and itemFirst as the line.
            if (itemFirst is SketchPoint)
            {
                return new PointLineDistanceConstraint(SketchInternal, itemFirst, itemSecond);
            }
            else
            {
                return new PointLineDistanceConstraint(SketchInternal, itemSecond, itemFirst);
            }
        }
    }
}
