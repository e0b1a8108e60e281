/*
 * Defines two helper types for the triangulation: a directed edge that keeps the removed triangle
 * it came from, which fills the edge buffer read by FldRcr and MakeTriangles, and an index
 * triangle with a visited flag for the neighbour search plus a corner indexer.
 */
using devDept.Geometry.Entities;

namespace devDept.Geometry.Triangulation
{
    public partial class Delaunay
    {
        private sealed class TriangleEdge : IndexLine
        {
            #region Fields

            public DelaunayTriangle OwnerTriangle;

            #endregion

            #region Constructors

            public TriangleEdge(int v1, int v2, DelaunayTriangle ownerTriangle) : base(v1, v2)
            {
                OwnerTriangle = ownerTriangle;
            }

            #endregion

            public override string ToString()
            {
                return string.Format(StringLookup.cvd(894739228), base.ToString(), OwnerTriangle.ToString());
            }
        }

        protected class DelaunayTriangle : IndexTriangle
        {
            #region Fields

            /// <summary>
            /// Set when ProcessTriangle or VisitTriangle tests the triangle, and cleared on every
            /// triangle after each point's search.
            /// </summary>
            public bool visited;

            #endregion

            #region Constructors

            public DelaunayTriangle(int v1, int v2, int v3) : base(v1, v2, v3) { }

            #endregion

            #region Properties

            /// <summary>
            /// 0 gives V1, 1 gives V2, any other value gives V3.
            /// </summary>
            public int this[int i]
            {
                get
                {
                    switch (i)
                    {
                        case 0:
                            return this.V1;
                        case 1:
                            return this.V2;
                        default:
                            return this.V3;
                    }
                }
            }

            #endregion
        }
    }
}
