/*
 * Adds a plane to the general surface data. ConvertToObject converts the stored control points to
 * a Point4D[,] grid and passes them, with the degrees, knot vectors and plane, to the
 * GPlanarSurface constructor. It then runs CopyDataToObject, which applies the plane once more.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;
using System.Linq;

namespace devDept.Serialization
{
    public class GPlanarSurfaceSurrogate : GSurfaceSurrogate
    {
        #region Constructors

        public GPlanarSurfaceSurrogate(GPlanarSurface planarSurf) : 
            base(planarSurf)
        {
            
        }

        #endregion

        #region Properties

        public Plane Plane;

        #endregion

        protected override GEntity ConvertToObject()
        {
            var controlPoints4D = ControlPoints.ToArray() as Point4D[,];
            var gPlanarSurface = new GPlanarSurface(DegreeU, KnotVectorU, DegreeV, KnotVectorV, controlPoints4D, Plane);
            CopyDataToObject(gPlanarSurface);

            return gPlanarSurface;
        }

        protected override void CopyDataToObject(GEntity entity)
        {
            var gPlanarSurface = entity as GPlanarSurface;
            if (gPlanarSurface != null)
                gPlanarSurface.SetPlane(Plane);

            base.CopyDataToObject(entity);
        }

        protected override void CopyDataFromObject(GEntity entity)
        {
            var gPlanarSurface = (GPlanarSurface)entity;

            Plane = gPlanarSurface.Plane;

            base.CopyDataFromObject(entity);
        }
    }
}
