// Stand-in for the devDept CAD library, written from its callers (023_CAD): mesh triangles given by vertex
// indices, the volume of a closed mesh, and the kinds and options of meshes that the callers name.
using System.Collections.Generic;

namespace devDept.Geometry
{
    /// <summary>A triangle by the indices of its three vertices, counter-clockwise seen from outside.</summary>
    public class IndexTriangle
    {
        public int V1 { get; set; }
        public int V2 { get; set; }
        public int V3 { get; set; }

        public IndexTriangle(int v1, int v2, int v3)
        {
            V1 = v1;
            V2 = v2;
            V3 = v3;
        }

        internal IndexTriangle Clone() => (IndexTriangle)MemberwiseClone();

        /// <summary>Turns the triangle over (swaps two vertices).</summary>
        internal void Flip()
        {
            int v = V2;
            V2 = V3;
            V3 = v;
        }
    }

    /// <summary>A triangle whose vertex normals are averaged with its neighbours' when shaded.</summary>
    public class SmoothTriangle : IndexTriangle
    {
        public SmoothTriangle(int v1, int v2, int v3) : base(v1, v2, v3) { }
    }

    /// <summary>The volume enclosed by a triangle mesh: positive when its triangles face outwards.</summary>
    public class VolumeProperties
    {
        public double Volume { get; }

        public VolumeProperties(IList<Point3D> vertices, IList<IndexTriangle> triangles)
        {
            double sixTimes = 0;
            foreach (var t in triangles)
            {
                Point3D a = vertices[t.V1], b = vertices[t.V2], c = vertices[t.V3];
                sixTimes += Vector3D.Dot(a, Vector3D.Cross(b, c));
            }
            Volume = sixTimes / 6;
        }
    }

    /// <summary>A curve that can be sectioned out of a mesh and bound a region.</summary>
    public interface ICurve
    {
        /// <summary>The points along the curve, first to last.</summary>
        Point3D[] Vertices { get; }
    }

    /// <summary>Outcome of splitting a mesh.</summary>
    public enum booleanFailureType
    {
        None = 0,
        NotIntersecting,
        NonManifoldEdge
    }
}

namespace devDept.Geometry.Entities
{
    /// <summary>Holds the options of meshes.</summary>
    public abstract class GMesh
    {
        /// <summary>What a mesh carries besides its triangles (the stand-in's meshes carry triangles only).</summary>
        public enum natureType
        {
            Plain = 0
        }

        public enum normalAveragingType
        {
            None,
            AveragedByAngle
        }

        public enum edgeStyleType
        {
            None,
            Sharp
        }
    }

    /// <summary>How a profile follows the corners of a path it is swept along.</summary>
    public enum sweepMethodType
    {
        Cornered = 0,
        DCM = 1
    }
}
