/*
 * Ties a sketch point to a curve through a curve parameter held in value. The residuals are the
 * coordinates of the curve point at that parameter minus the point. FindBestValue samples the
 * parameter to pick a starting guess. BuildTransformation places the constraint at the point on
 * the sketch plane. Reference is pinned to true.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Eyeshot.Translators;
using devDept.Geometry.ConstraintSolver.Extensions;
using devDept.Serialization;
using Transformation = devDept.Geometry.Transformation;

namespace devDept.Geometry.ConstraintSolver
{
    public partial class PointOnConstraint
    {
        /// <summary>
        /// Gets or sets the sketch point entity of the constraint.
        /// </summary>
        public SketchCurve Point
        {
            get => jud(0);
            set => juj(0, value);
        }

        /// <summary>
        /// Gets or sets the sketch curve entity of the constraint.
        /// </summary>
        public SketchCurve Curve
        {
            get => jud(1);
            set => juj(1, value);
        }

        internal ExpVector GetPointVector() => SketchExpressions.fwd(Point, SketchInternal.plane);

        private Vector3D GetPointPosition() => SketchExpressions.fwd(Point, null).jzw();

        internal override bool IsNotReferenced() => !Reference;

        /// <summary>
        /// Reference always reads true, and any assignment stores true. As a result,
        /// IsNotReferenced returns false for this constraint.
        /// </summary>
        public override bool Reference
        {
            get => true;
            set => base.Reference = true;
        }

        /// <summary>
        /// Samples eight parameters, t = 0, 0.125, …, 0.875. For each one it sets value, calls gcz
        /// on the tracker, then sums the absolute jxm results of the residual list. The method
        /// always returns true.
        /// </summary>
        private protected override bool FindBestValue()
        {
            // test several parameters and keep the one with the smallest residual
            double parameter = 0.0, diff = -1.0;

            var ct = new ResidualTracker();
            ct.gcg(jvl());

            // exps is kept as a list so that every sample evaluates the same residual expressions
            // after value.kbz changes the parameter.
            var exps = GetResiduals().ToList();
            ct.gcd(GetResiduals());

            for (var t = 0.0; t < 1.0; t += 0.125)
            {
                value.kbz(t);
                ct.gcz();

                var sumAbsDiff = exps.Sum(a => Math.Abs(a.jxm()));

                // The first pass has diff -1, so it is always taken. After that, a sample replaces
                // the best one when its sum is less than or equal to the best, so ties move to the
                // later t.
                if (diff >= 0.0 && diff < sumAbsDiff)
                {
                    continue;
                }

                parameter = value.kby();
                diff = sumAbsDiff;
            }

            // Leaves value at the best sample. For example, sums of 3, 1, 1, 2 for t = 0 to 0.375
            // end with the parameter read at t = 0.25.
            value.kbz(parameter);

            return true;
        }

        internal override IEnumerable<Exp> GetResiduals()
        {
            var sp = GetPointVector();
            // The curve is evaluated at parameter value and the point is subtracted. This gives x
            // and y always and z only in 3D sketches, so there are two or three residuals.
            var diff = SketchExpressions.fwg(Curve, (Exp)value, SketchInternal.plane) - sp;

            yield return diff.x;
            yield return diff.y;

            if (SketchInternal.is3d)
            {
                yield return diff.z;
            }
        }

        private protected override Transformation BuildTransformation()
        {
            var origin = SketchExpressions.fwd(Point, SketchInternal.plane).jzw();

            if (!SketchInternal.is3d)
            {
                // In a 2D sketch, Z is flattened to 0 before the translation is built.
                origin.Z = 0.0;
            }

            return TransformFactory.gig(jum()) * new Translation(origin);
        }

        public override SketchItemSurrogate ConvertToSurrogate() => new PointOnConstraintSurrogate(this);

        public override object Clone() => new PointOnConstraint(this);

        internal override Constraint CreateWithCurves(SketchCurve itemFirst, SketchCurve itemSecond = null)
        {
            SketchPoint point;
            SketchCurve curve;
            // Either argument order is accepted. When itemFirst is not a SketchPoint, itemSecond
            // is cast to the point and itemFirst becomes the curve.
            if (itemFirst is SketchPoint)
            {
                point = itemFirst as SketchPoint;
                curve = itemSecond;
            }
            else
            {
                point = itemSecond as SketchPoint;
                curve = itemFirst;
            }
            return new PointOnConstraint(SketchInternal, point, curve);
        }
    }
}
