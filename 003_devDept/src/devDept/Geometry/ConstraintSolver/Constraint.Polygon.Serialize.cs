/*
 * Serializes the polygon's Center point after the base state, under the key the deserializing
 * constructor reads back.
 */
using System.Runtime.Serialization;
using devDept.Geometry.ConstraintSolver.Utils;

namespace devDept.Geometry.ConstraintSolver
{
    public partial class PolygonConstraint
    {
        public override void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            base.GetObjectData(info, context);
            info.AddValue(StringLookup.cvd(894760706), Center);
        }
    }
}
