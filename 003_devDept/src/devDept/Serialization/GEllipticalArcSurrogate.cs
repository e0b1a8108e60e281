/*
 * Extends the ellipse surrogate with the parameter interval of an elliptical arc.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Serialization
{
    public class GEllipticalArcSurrogate : GEllipseSurrogate
    {
        #region Constructors

        public GEllipticalArcSurrogate(GEllipticalArc gEllipticalArc) : 
            base(gEllipticalArc)
        {
            
        }

        #endregion

        #region Properties

        public Interval Domain;

        #endregion

        protected override GEntity ConvertToObject()
        {
            // The interval's t0 and t1 are passed as the last two constructor arguments. The plane
            // and radii come from the fields filled by GEllipseSurrogate, which is why
            // CopyDataFromObject below calls the base after reading Domain.
            var gEllipticalArc = new GEllipticalArc(Plane, RadiusX, RadiusY, Domain.t0, Domain.t1);
            CopyDataToObject(gEllipticalArc);
            return gEllipticalArc;
        }

        protected override void CopyDataFromObject(GEntity gEntity)
        {
            Domain = ((GEllipticalArc)gEntity).Domain;

            base.CopyDataFromObject(gEntity);
        }
    }
}
