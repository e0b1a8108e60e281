/*
 * Common base for NURBS entity surrogates, holding the degree and knot vector along U. Both copy
 * methods map DegreeU to P and KnotVectorU to U only when the entity is a GNurbsBase. In either
 * case they then go on to the base entity copy.
 */
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Serialization
{
    public abstract class GNurbsBaseSurrogate : GEntitySurrogate
    {
        #region Constructors

        public GNurbsBaseSurrogate(GNurbsBase gNurbsBase) :
            base(gNurbsBase)
        {

        }

        #endregion

        #region Properties

        public int DegreeU;
        public double[] KnotVectorU;

        #endregion

        protected override void CopyDataToObject(GEntity gEntity)
        {
            var gNurbsBase = gEntity as GNurbsBase;
            if (gNurbsBase != null)
            {
                gNurbsBase.P = DegreeU;
                gNurbsBase.U = KnotVectorU;
            }

            base.CopyDataToObject(gEntity);
        }

        protected override void CopyDataFromObject(GEntity gEntity)
        {
            var gNurbsBase = gEntity as GNurbsBase;
            if (gNurbsBase != null)
            {
                DegreeU = gNurbsBase.P;
                // The knot array is shared by reference with the entity, not copied.
                KnotVectorU = gNurbsBase.U;
            }

            base.CopyDataFromObject(gEntity);
        }
    }
}
