/*
 * Stores a composite curve as a list of its member entities and rebuilds the curve from that list.
 * This class does not override CopyDataToObject, so the shared entity data on the new curve comes
 * from the inherited implementation.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;
using System.Collections.Generic;
using System.Linq;

namespace devDept.Serialization
{
    public class GCompositeCurveSurrogate : GEntitySurrogate
    {
        #region Constructors

        public GCompositeCurveSurrogate(GCompositeCurve compositeCurve) :
            base(compositeCurve)
        {
            
        }

        #endregion

        #region Properties

        public List<GEntity> CurveList;

        #endregion

        protected override GEntity ConvertToObject()
        {
            // Cast throws InvalidCastException if any stored entity does not implement IGCurve.
            var gCompositeCurve = new GCompositeCurve(CurveList.Cast<IGCurve>().ToList(), false);
            CopyDataToObject(gCompositeCurve);
            return gCompositeCurve;
        }

        protected override void CopyDataFromObject(GEntity entity)
        {
            var gCompositeCurve = (GCompositeCurve)entity;

            CurveList = gCompositeCurve.CurveList.Cast<GEntity>().ToList();

            base.CopyDataFromObject(entity);
        }
    }
}
