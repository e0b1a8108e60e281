/*
 * Writes the option into the serialization data after the base state, under the same key that the
 * deserializing constructor reads back.
 */
using System.Runtime.Serialization;
using devDept.Geometry.ConstraintSolver.Utils;

namespace devDept.Geometry.ConstraintSolver
{
    public partial class PointLineDistanceConstraint
    {
        public override void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            base.GetObjectData(info, context);
            info.AddValue(StringLookup.cvd(894760656), GetOption());
        }
    }
}
