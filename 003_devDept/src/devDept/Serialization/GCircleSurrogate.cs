/*
 * Stores a GCircle as its plane and radius on top of the shared entity fields. ConvertToObject
 * builds the circle from both values and then runs CopyDataToObject, which sets them again and
 * hands the common entity data to the base. CopyDataFromObject reads them back before the base
 * does the same.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Serialization
{
    public class GCircleSurrogate : GEntitySurrogate
    {
        #region Constructors

        public GCircleSurrogate(GCircle gCircle) :
            base(gCircle)
        {
            
        }

        #endregion

        #region Properties

        public Plane Plane;
        public double Radius;

        #endregion

        protected override GEntity ConvertToObject()
        {
            var gCircle = new GCircle(Plane, Radius);
            CopyDataToObject(gCircle);
            return gCircle;
        }

        protected override void CopyDataToObject(GEntity entity)
        {
            var gCircle = (GCircle)entity;

            gCircle.Plane = Plane;
            gCircle.Radius = Radius;
            
            base.CopyDataToObject(entity);
        }

        protected override void CopyDataFromObject(GEntity entity)
        {
            var gCircle = (GCircle)entity;

            Plane = gCircle.Plane;
            Radius = gCircle.Radius;

            base.CopyDataFromObject(entity);
        }
    }
}
