/*
 * Stores a NURBS curve as its weighted control points plus the degree and knot vector kept by the
 * NURBS base surrogate.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Serialization
{
    public class GCurveSurrogate : GNurbsBaseSurrogate
    {
        #region Constructors

        public GCurveSurrogate(GCurve gCurve) :
            base(gCurve)
        {
            
        }

        #endregion

        #region Properties

        public Point4D[] WeightedPoints;

        #endregion

        protected override GEntity ConvertToObject()
        {
            // The points go to the constructor and are written again to ControlPoints2 in
            // CopyDataToObject. After that, the base restores the degree and knots into P and U.
            var curve = new GCurve(DegreeU, KnotVectorU, WeightedPoints, true);
            CopyDataToObject(curve);

            return curve;
        }

        protected override void CopyDataToObject(GEntity entity)
        {
            var curve = entity as GCurve;
            if (curve != null)
                curve.ControlPoints2 = WeightedPoints;

            base.CopyDataToObject(entity);
        }

        protected override void CopyDataFromObject(GEntity entity)
        {
            var curve = entity as GCurve;
            WeightedPoints = curve.ControlPoints2;

            base.CopyDataFromObject(entity);
        }
    }
}
