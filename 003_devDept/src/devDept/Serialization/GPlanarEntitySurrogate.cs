/*
 * Stores a GPlanarEntity as its plane over the common entity fields. ConvertToObject constructs
 * the entity from the plane and runs CopyDataToObject. CopyDataFromObject reads the plane before
 * the base captures the shared data.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Serialization
{
    public class GPlanarEntitySurrogate : GEntitySurrogate
    {
        #region Constructors

        public GPlanarEntitySurrogate(GPlanarEntity gPlanarEntity) : 
            base(gPlanarEntity)
        {
            
        }

        #endregion

        #region Properties

        public Plane Plane;

        #endregion

        protected override GEntity ConvertToObject()
        {
            var gPlanarEntity = new GPlanarEntity(Plane);
            CopyDataToObject(gPlanarEntity);
            return gPlanarEntity;
        }

        protected override void CopyDataFromObject(GEntity gEntity)
        {
            var gPlanarEntity = (GPlanarEntity)gEntity;

            Plane = gPlanarEntity.Plane;

            base.CopyDataFromObject(gEntity);
        }
    }
}
