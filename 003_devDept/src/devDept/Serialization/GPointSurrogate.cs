/*
 * Stores a GPoint as its position over the common entity fields. ConvertToObject builds the point
 * from that position and then runs the inherited CopyDataToObject. CopyDataFromObject reads the
 * position before letting the base capture the shared data.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Serialization
{
    public class GPointSurrogate : GEntitySurrogate
    {
        #region Constructors

        public GPointSurrogate(GPoint gPoint) :
            base(gPoint)
        {
            
        }

        #endregion

        #region Properties

        public Point3D Position;

        #endregion

        protected override GEntity ConvertToObject()
        {
            var gPoint = new GPoint(Position);
            CopyDataToObject(gPoint);
            return gPoint;
        }

        protected override void CopyDataFromObject(GEntity entity)
        {
            Position = ((GPoint)entity).Position;

            base.CopyDataFromObject(entity);
        }
    }
}
