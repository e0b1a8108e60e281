// Stand-in for the devDept CAD library, written from its callers (023_CAD): a planar region bounded by a
// closed outline, turned into meshes by filling it, extruding it or sweeping it along a path.
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Eyeshot.Entities
{
    public class Region : Entity
    {
        /// <summary>The outline, without a closing point.</summary>
        public Point3D[] Contour { get; private set; }
        public Plane Plane { get; private set; }

        public Region(ICurve contour) : this(contour, null, false) { }

        /// <summary>The region bounded by contour, lying in plane (the contour's own plane when Nothing).</summary>
        public Region(ICurve contour, Plane plane, bool checkOrientation)
        {
            Contour = PolygonTriangulator.OpenLoop(contour.Vertices.Select(p => p.Clone())).ToArray();
            Plane = plane ?? PolygonTriangulator.PlaneOf(Contour);
        }

        public override void TransformBy(Transformation t)
        {
            Contour = Transformed(Contour, t);
            Plane = Plane.TransformedBy(t);
        }

        internal override void CopyGeometry() => Contour = Copied(Contour);

        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks) => Contour;

        /// <summary>The triangles filling the outline: none when it has fewer than three points (no area).</summary>
        private List<IndexTriangle> Fill() => PolygonTriangulator.Triangulate(Contour, Plane);

        /// <summary>The region filled with triangles.</summary>
        public Mesh ConvertToMesh(double tolerance, GMesh.natureType nature) => new Mesh(Copied(Contour), Fill());

        /// <summary>The closed solid swept by the region moving along amount.</summary>
        public Mesh ExtrudeAsMesh(Vector3D amount, double tolerance, GMesh.natureType nature) =>
            Solid(new[] { Contour, Contour.Select(p => p + amount).ToArray() });

        public Mesh SweepAsMesh(ICurve rail, double tolerance, sweepMethodType sweepMethod) =>
            SweepAsMesh(rail, tolerance, sweepMethod, GMesh.natureType.Plain);

        /// <summary>
        /// The closed solid swept by the region along rail, which starts where the region lies. The outline moves
        /// along each leg of the rail and turns each corner in the plane halving the corner's angle.
        /// </summary>
        public Mesh SweepAsMesh(ICurve rail, double tolerance, sweepMethodType sweepMethod, GMesh.natureType nature)
        {
            var path = new List<Point3D>();
            foreach (var p in rail.Vertices)
                if (path.Count == 0 || Point3D.Distance(path[path.Count - 1], p) > 1e-12) path.Add(p);
            if (path.Count < 2) throw new ArgumentException("A sweep needs a rail of at least two distinct points.");

            var legs = new List<Vector3D>();
            for (int i = 0; i + 1 < path.Count; i++) legs.Add(Vector3D.Unit(path[i + 1] - path[i]));

            var sections = new List<Point3D[]> { Contour };
            for (int i = 1; i < path.Count; i++)
            {
                var along = legs[i - 1];
                var cut = i < legs.Count ? along + legs[i] : along;
                var normal = Vector3D.Unit(cut);
                if (normal.Length == 0) normal = along;
                double dot = Vector3D.Dot(along, normal);
                sections.Add(sections[i - 1].Select(q => q + Vector3D.Dot(path[i] - q, normal) / dot * along).ToArray());
            }
            return Solid(sections);
        }

        /// <summary>
        /// The mesh closing the sections (copies of the outline) with side quads and two end caps; an empty mesh
        /// when the outline has no area to close.
        /// </summary>
        private Mesh Solid(IList<Point3D[]> sections)
        {
            var cap = Fill();
            if (cap.Count == 0) return new Mesh();
            int n = Contour.Length, last = (sections.Count - 1) * n;
            var triangles = new List<IndexTriangle>();
            foreach (var t in cap)
            {
                triangles.Add(new IndexTriangle(t.V1, t.V3, t.V2));
                triangles.Add(new IndexTriangle(last + t.V1, last + t.V2, last + t.V3));
            }
            for (int s = 0; s + 1 < sections.Count; s++)
                for (int k = 0; k < n; k++)
                {
                    int a = s * n + k, b = s * n + (k + 1) % n;
                    triangles.Add(new IndexTriangle(a, b, b + n));
                    triangles.Add(new IndexTriangle(a, b + n, a + n));
                }
            var mesh = new Mesh(sections.SelectMany(section => section.Select(p => p.Clone())), triangles);
            mesh.FlipOutward();
            return mesh;
        }
    }
}
