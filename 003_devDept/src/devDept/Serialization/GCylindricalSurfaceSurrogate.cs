/*
 * Adds a radius to the revolved-surface data. ConvertToObject turns the stored control points into
 * a Point4D[,] grid. It passes that grid, with the degrees, knot vectors, generatrix, radius and
 * seam plane, to the GCylindricalSurface constructor, then runs the inherited CopyDataToObject.
 * This class overrides only the capture side.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;
using System.Linq;

namespace devDept.Serialization
{
    public class GCylindricalSurfaceSurrogate : GRevolvedSurfaceSurrogate
    {
        #region Constructors

        public GCylindricalSurfaceSurrogate(GCylindricalSurface cylSurf) :
            base(cylSurf)
        {
            
        }

        #endregion

        #region Properties

        public double Radius;

        #endregion

        protected override GEntity ConvertToObject()
        {
            var controlPoints4D = ControlPoints.ToArray() as Point4D[,];
            var gCylindricalSurface = new GCylindricalSurface(DegreeU, KnotVectorU, DegreeV, KnotVectorV, controlPoints4D, Generatrix as IGCurve, Radius, SeamPlane);
            CopyDataToObject(gCylindricalSurface);

            return gCylindricalSurface;
        }

        protected override void CopyDataFromObject(GEntity entity)
        {
            var gCylindricalSurface = (GCylindricalSurface)entity;

            Radius = gCylindricalSurface.Radius;

            base.CopyDataFromObject(entity);
        }
    }
}
