/*
 * Stores a cone as the cylindrical surface data plus a half angle and a tip point. This class does
 * not override CopyDataToObject, so these two values reach a new GConicalSurface only through its
 * constructor. CopyDataFromObject reads them before the base captures the rest.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;
using System.Linq;

namespace devDept.Serialization
{
    public class GConicalSurfaceSurrogate : GCylindricalSurfaceSurrogate
    {
        #region Constructors

        public GConicalSurfaceSurrogate(GConicalSurface conicalSurf) :
            base(conicalSurf)
        {
            
        }
        #endregion

        #region Properties

        public double HalfAngle;
        public Point3D Tip;

        #endregion

        protected override GEntity ConvertToObject()
        {
            // The as-cast yields null if ToArray does not return a Point4D[,], and Generatrix
            // likewise becomes null if it is not an IGCurve.
            var controlPoints4D = ControlPoints.ToArray() as Point4D[,];
            var gConicalSurface = new GConicalSurface(DegreeU, KnotVectorU, DegreeV, KnotVectorV, controlPoints4D, Generatrix as IGCurve, Radius, SeamPlane, HalfAngle, Tip);
            CopyDataToObject(gConicalSurface);

            return gConicalSurface;
        }

        protected override void CopyDataFromObject(GEntity entity)
        {
            var gConicalSurface = (GConicalSurface)entity;

            HalfAngle = gConicalSurface.HalfAngle;
            Tip = gConicalSurface.Tip;

            base.CopyDataFromObject(entity);
        }
    }
}
