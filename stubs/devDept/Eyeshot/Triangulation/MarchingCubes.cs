// Stand-in for the devDept CAD library, written from its callers (023_CAD): the mesh of the surface where a
// scalar field sampled on a regular grid crosses a level. Each grid cell is cut into six tetrahedra and the
// surface is found in each of them.
using System;
using System.Collections.Generic;
using devDept.Eyeshot.Entities;
using devDept.Geometry;

namespace devDept.Eyeshot.Triangulation
{
    /// <summary>The value of the field at a point.</summary>
    public delegate float ScalarField3D(float x, float y, float z);

    public class MarchingCubes : WorkUnit
    {
        // The cube's corners (x, y, z offsets) and its six tetrahedra round the diagonal from corner 0 to 6.
        private static readonly int[,] Corner = { { 0, 0, 0 }, { 1, 0, 0 }, { 1, 1, 0 }, { 0, 1, 0 }, { 0, 0, 1 }, { 1, 0, 1 }, { 1, 1, 1 }, { 0, 1, 1 } };
        private static readonly int[,] Tetrahedra = { { 0, 5, 1, 6 }, { 0, 1, 2, 6 }, { 0, 2, 3, 6 }, { 0, 3, 7, 6 }, { 0, 7, 4, 6 }, { 0, 4, 5, 6 } };

        private readonly int _nx, _ny, _nz;
        private readonly double _dx, _dy, _dz;
        private readonly ScalarField3D _field;

        /// <summary>Points inside the surface have values at or above IsoLevel.</summary>
        public double IsoLevel { get; set; }

        /// <summary>The surface, facing away from the inside; set by DoWork.</summary>
        public Mesh Result { get; private set; }

        /// <summary>The field is sampled at xCount by yCount by zCount grid points, xStep (...) apart from the origin.</summary>
        public MarchingCubes(int xCount, double xStep, int yCount, double yStep, int zCount, double zStep, ScalarField3D field)
        {
            _nx = xCount;
            _ny = yCount;
            _nz = zCount;
            _dx = xStep;
            _dy = yStep;
            _dz = zStep;
            _field = field;
        }

        private long Index(int i, int j, int k) => i + (long)_nx * (j + (long)_ny * k);

        private Point3D At(long index) =>
            new Point3D(index % _nx * _dx, index / _nx % _ny * _dy, index / ((long)_nx * _ny) * _dz);

        public override void DoWork()
        {
            var values = new float[(long)_nx * _ny * _nz];
            for (int k = 0; k < _nz; k++)
                for (int j = 0; j < _ny; j++)
                    for (int i = 0; i < _nx; i++)
                        values[Index(i, j, k)] = _field((float)(i * _dx), (float)(j * _dy), (float)(k * _dz));

            var vertices = new List<Point3D>();
            var triangles = new List<IndexTriangle>();
            var onEdge = new Dictionary<Tuple<long, long>, int>();

            int Crossing(long a, long b)
            {
                if (a > b) (a, b) = (b, a);
                // A grid point right on the level is one vertex for all its edges.
                if (values[a] == IsoLevel) b = a;
                else if (values[b] == IsoLevel) a = b;
                var key = Tuple.Create(a, b);
                if (!onEdge.TryGetValue(key, out int v))
                {
                    double t = a == b ? 0 : (IsoLevel - values[a]) / (values[b] - values[a]);
                    Point3D pa = At(a), pb = At(b);
                    onEdge[key] = v = vertices.Count;
                    vertices.Add(pa + t * (pb - pa));
                }
                return v;
            }

            var inner = new List<long>(4);
            var outer = new List<long>(4);

            // The triangle faces from the tetrahedron's inside corners towards its outside ones.
            void Add(int v1, int v2, int v3)
            {
                if (v1 == v2 || v2 == v3 || v3 == v1) return;
                var t = new IndexTriangle(v1, v2, v3);
                var normal = Vector3D.Cross(vertices[v2] - vertices[v1], vertices[v3] - vertices[v1]);
                var outwards = new Point3D();
                foreach (var v in outer) outwards += At(v) / outer.Count;
                foreach (var v in inner) outwards -= At(v) / inner.Count;
                if (Vector3D.Dot(normal, outwards) < 0) t.Flip();
                triangles.Add(t);
            }

            var corner = new long[8];
            for (int k = 0; k + 1 < _nz; k++)
                for (int j = 0; j + 1 < _ny; j++)
                    for (int i = 0; i + 1 < _nx; i++)
                    {
                        for (int c = 0; c < 8; c++) corner[c] = Index(i + Corner[c, 0], j + Corner[c, 1], k + Corner[c, 2]);
                        for (int t = 0; t < 6; t++)
                        {
                            inner.Clear();
                            outer.Clear();
                            for (int c = 0; c < 4; c++)
                            {
                                long v = corner[Tetrahedra[t, c]];
                                (values[v] >= IsoLevel ? inner : outer).Add(v);
                            }
                            if (inner.Count == 1)
                                Add(Crossing(inner[0], outer[0]), Crossing(inner[0], outer[1]), Crossing(inner[0], outer[2]));
                            else if (inner.Count == 3)
                                Add(Crossing(outer[0], inner[0]), Crossing(outer[0], inner[1]), Crossing(outer[0], inner[2]));
                            else if (inner.Count == 2)
                            {
                                int ac = Crossing(inner[0], outer[0]), ad = Crossing(inner[0], outer[1]);
                                int bd = Crossing(inner[1], outer[1]), bc = Crossing(inner[1], outer[0]);
                                Add(ac, ad, bd);
                                Add(ac, bd, bc);
                            }
                        }
                    }
            Result = new Mesh(vertices, triangles);
        }
    }
}
