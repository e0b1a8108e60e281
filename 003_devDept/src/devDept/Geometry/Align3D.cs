/*
 * A transformation that maps one frame onto another. Both constructors end by passing a source
 * plane and a destination plane to the inherited Rotation, and the serialization members only
 * forward to the base class.
 */
using System.Runtime.Serialization;
using System;
using System.Security.Permissions;

namespace devDept.Geometry
{
    [Serializable]
    public class Align3D : Transformation
    {
        public Align3D(Plane originalFrame, Plane destinationFrame)
        {
            Rotation(originalFrame, destinationFrame);
        }

        /// <summary>
        /// p1A, p2A and p3A define the source plane, and p1B, p2B and p3B define the destination
        /// plane passed to Rotation.
        /// </summary>
        public Align3D(Point3D p1A, Point3D p1B, Point3D p2A, Point3D p2B, Point3D p3A, Point3D p3B)
        {
            Plane pl1 = new Plane(p1A, p2A, p3A);
            Plane pl2 = new Plane(p1B, p2B, p3B);
            Rotation(pl1, pl2);
        }

        #region Serialization

        public Align3D(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }

        [SecurityPermission(SecurityAction.Demand, SerializationFormatter = true)]
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            base.GetObjectData(info, context);
        }

        #endregion
    }
}
