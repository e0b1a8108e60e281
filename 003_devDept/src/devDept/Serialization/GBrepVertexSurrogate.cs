/*
 * Extends the point surrogate for B-rep vertices by adding the Parents index array. Rebuilding
 * creates a Vertex from X, Y and Z, then copies Parents before the base copies the remaining point
 * data.
 */
using devDept.Geometry;
using devDept.Geometry.Entities.GBrep;

namespace devDept.Serialization
{
    public class GBrepVertexSurrogate : Point3DSurrogate
    {
        #region Constructors

        public GBrepVertexSurrogate(Vertex vertex)
            : base(vertex)
        {
        }

        #endregion

        #region Properties

        public int[] Parents;

        #endregion

        protected override Point2D ConvertToObject()
        {
            var vertex = new Vertex(X, Y, Z);
            CopyDataToObject(vertex);
            return vertex;
        }

        protected override void CopyDataToObject(Point2D p)
        {
            (p as Vertex).Parents = Parents;
            base.CopyDataToObject(p);
        }

        protected override void CopyDataFromObject(Point2D p)
        {
            var vertex = p as Vertex;
            // The field takes the same array reference the vertex holds, so the array itself is
            // not duplicated.
            Parents = vertex.Parents;

            base.CopyDataFromObject(p);
        }
    }
}
