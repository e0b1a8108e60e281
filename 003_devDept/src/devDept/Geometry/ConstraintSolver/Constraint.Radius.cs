/*
 * Constrains a curve's radius to the target value. The only residual is jvp on the first entity
 * minus value.kca(). BuildTransformation places the constraint at the curve center given by fwe on
 * the sketch plane. CreateWithCurves copies the current value onto a new constraint for another
 * curve.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using devDept.Eyeshot.Translators;
using devDept.Geometry.ConstraintSolver.Extensions;
using devDept.Serialization;

namespace devDept.Geometry.ConstraintSolver
{
    [System.Serializable]
    public class RadiusConstraint : ValueConstraint
    {
        protected RadiusConstraint(RadiusConstraint another)
          : base(another)
        { }

        internal RadiusConstraint(SketchInternal sketchInternal)
          : base(sketchInternal)
        { }

        internal RadiusConstraint(SketchInternal sketchInternal, SketchCurve geometry)
          : base(sketchInternal)
        {
            this.jty(geometry);
            klt();
        }

        public RadiusConstraint(SerializationInfo info, StreamingContext context)
          : base(info, context)
        { }

        internal Exp GetRadius() => jud(0).jvp();

        private ExpVector GetCenterVector() => SketchExpressions.fwe(jud(0), null);

        internal override IEnumerable<Exp> GetResiduals()
        {
            yield return GetRadius() - value.kca();
        }

        private protected override Transformation BuildTransformation() => TransformFactory.gig(SketchInternal.plane) * new Translation(SketchExpressions.fwe(jud(0), SketchInternal.plane).jzw());

        public override SketchItemSurrogate ConvertToSurrogate() => new RadiusConstraintSurrogate(this);

        public override object Clone() => new RadiusConstraint(this);

        /// <summary>
        /// Only itemFirst is used. The new constraint receives this one's value.kby() number, so a
        /// radius of 10 carries over as 10.
        /// </summary>
        internal override Constraint CreateWithCurves(SketchCurve itemFirst, SketchCurve itemSecond = null)
        {
            var constraint = new RadiusConstraint(SketchInternal, itemFirst);
            constraint.SetValue(value.kby());
            return constraint;
        }
    }
}
