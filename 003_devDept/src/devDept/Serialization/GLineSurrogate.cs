/*
 * Stores a GLine as its two end points over the common entity fields and rebuilds it with the
 * two-point constructor. Only the capture side is overridden, so the inherited CopyDataToObject
 * applies the shared data to the new line.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Serialization
{
    public class GLineSurrogate : GEntitySurrogate
    {
        #region Constructors

        public GLineSurrogate(GLine gLine) : 
            base(gLine)
        {
            
        }

        #endregion

        #region Properties

        public Point3D StartPoint;
        public Point3D EndPoint;

        #endregion

        protected override GEntity ConvertToObject()
        {
            var gLine = new GLine(StartPoint, EndPoint);
            CopyDataToObject(gLine);
            return gLine;
        }

        protected override void CopyDataFromObject(GEntity entity)
        {
            var gLine = (GLine)entity;

            StartPoint = gLine.StartPoint;
            EndPoint = gLine.EndPoint;

            base.CopyDataFromObject(entity);
        }
    }
}
