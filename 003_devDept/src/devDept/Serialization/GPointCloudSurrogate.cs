/*
 * Stores a point cloud as its vertex array. The vertices reach a new GPointCloud only through its
 * constructor.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Serialization
{
    public class GPointCloudSurrogate : GEntitySurrogate
    {
        #region Constructors

        public GPointCloudSurrogate(GPointCloud gPointCloud) :
            base(gPointCloud)
        {
            
        }

        #endregion

        #region Properties

        public Point3D[] Vertices;

        #endregion

        protected override GEntity ConvertToObject()
        {
            var gPointCloud = new GPointCloud(Vertices);
            CopyDataToObject(gPointCloud);
            return gPointCloud;
        }

        protected override void CopyDataToObject(GEntity gEntity)
        {
            ((GPointCloud)gEntity).ComputeNature();

            base.CopyDataToObject(gEntity);
        }

        protected override void CopyDataFromObject(GEntity gEntity)
        {
            Vertices = ((GPointCloud)gEntity).Vertices;

            base.CopyDataFromObject(gEntity);
        }
    }
}
