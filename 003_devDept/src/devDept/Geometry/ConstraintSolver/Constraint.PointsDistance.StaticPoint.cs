/*
 * Builds a distance residual between two points. The points come either from the two ends of one
 * line or from two separate point entities. GetPointVector and GetPointPosition choose the source
 * the same way: a line first, then two points. When neither check passes, they return null or a
 * zero vector respectively.
 */
using System.Collections.Generic;
using devDept.Eyeshot.Translators;
using devDept.Geometry.ConstraintSolver.Extensions;
using devDept.Serialization;
using Transformation = devDept.Geometry.Transformation;

namespace devDept.Geometry.ConstraintSolver
{
    public partial class PointsDistanceConstraint
    {
        internal override IEnumerable<Exp> GetResiduals()
        {
            // The residual is jzt applied to the second point's vector minus the first's, less the
            // target value.
            yield return (GetSecondPointVector() - GetFirstPointVector()).jzt() - (Exp)value;
        }

        private ExpVector GetPointVector(int ent, SketchPlane cs)
        {
            if (juh(IEntityType.Line, 1))
            {
                return SketchExpressions.fwk(jui(IEntityType.Line, 0), ent, cs);
            }
            else if (juh(IEntityType.Point, 2))
            {
                return SketchExpressions.fwk(jui(IEntityType.Point, ent), 0, cs);
            }

            return null;
        }

        private Vector3D GetPointPosition(int ent, SketchPlane cs)
        {
            if (juh(IEntityType.Line, 1))
            {
                return SketchExpressions.fwl(jui(IEntityType.Line, 0), ent, cs);
            }
            else if (juh(IEntityType.Point, 2))
            {
                return SketchExpressions.fwl(jui(IEntityType.Point, ent), 0, cs);
            }

            return new Vector3D();
        }

        private protected override Transformation BuildTransformation()
        {
            var main = GetPointPosition(0, null);
            var gap = GetPointPosition(1, null);
            return juo(main, gap, SketchInternal.plane);
        }

        public override SketchItemSurrogate ConvertToSurrogate() =>
            new PointsDistanceConstraintSurrogate(this);

        public override object Clone() => new PointsDistanceConstraint(this);
    }
}
