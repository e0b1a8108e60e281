/*
 * Stores a GLinearPath as its vertex array and rebuilds the path from that array.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Serialization
{
    public class GLinearPathSurrogate : GEntitySurrogate
    {
        #region Constructors

        public GLinearPathSurrogate(GLinearPath gLinearPath) :
            base(gLinearPath)
        {
            
        }

        #endregion

        #region Properties

        public Point3D[] Vertices;

        #endregion

        protected override GEntity ConvertToObject()
        {
            var gLinearPath = new GLinearPath(Vertices);
            // This calls the base implementation directly, so a CopyDataToObject override added to
            // this class would not run on this path.
            base.CopyDataToObject(gLinearPath);
            return gLinearPath;
        }

        protected override void CopyDataFromObject(GEntity gEntity)
        {
            var gLinearPath = (GLinearPath)gEntity;

            Vertices = gLinearPath.Vertices;

            base.CopyDataFromObject(gEntity);
        }
    }
}
