/*
 * Stores a GEllipse as its plane and two radii over the common entity fields. Because
 * CopyDataToObject is not overridden here, the three values reach the new ellipse only through its
 * constructor. CopyDataFromObject reads them from the entity and then lets the base capture the
 * shared data.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Serialization
{
    public class GEllipseSurrogate : GEntitySurrogate
    {
        #region Constructors

        public GEllipseSurrogate(GEllipse gEllipse) : 
            base(gEllipse)
        {
            
        }

        #endregion

        #region Properties

        public Plane Plane;
        public double RadiusX;
        public double RadiusY;

        #endregion

        protected override GEntity ConvertToObject()
        {
            var gEllipse = new GEllipse(Plane, RadiusX, RadiusY);
            CopyDataToObject(gEllipse);
            return gEllipse;
        }

        protected override void CopyDataFromObject(GEntity gEntity)
        {
            var gEllipse = (GEllipse)gEntity;

            Plane = gEllipse.Plane;
            RadiusX = gEllipse.RadiusX;
            RadiusY = gEllipse.RadiusY;

            base.CopyDataFromObject(gEntity);
        }
    }
}
