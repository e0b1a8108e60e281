// Stand-in for the devDept CAD library, written from its callers (023_CAD): a triangle mesh. It holds its
// vertices and triangles and does the mesh work the callers ask for (orientation, welding, sections, splitting
// by a plane, merging); it is not drawn.
using System;
using System.Collections.Generic;
using System.Linq;
using devDept.Geometry;
using devDept.Geometry.Entities;

namespace devDept.Eyeshot.Entities
{
    public class Mesh : Entity
    {
        public Point3D[] Vertices { get; set; } = new Point3D[0];
        public IndexTriangle[] Triangles { get; set; } = new IndexTriangle[0];
        public GMesh.normalAveragingType NormalAveragingMode { get; set; }
        public GMesh.edgeStyleType EdgeStyle { get; set; }
        public double SmoothingAngle { get; set; }

        public Mesh() { }

        internal Mesh(IEnumerable<Point3D> vertices, IEnumerable<IndexTriangle> triangles)
        {
            Vertices = vertices.ToArray();
            Triangles = triangles.ToArray();
        }

        /// <summary>Whether the mesh has triangles and every triangle indexes three distinct existing vertices.</summary>
        public bool IsValid =>
            Vertices.Length > 0 && Triangles.Length > 0 &&
            Triangles.All(t => InRange(t.V1) && InRange(t.V2) && InRange(t.V3) && t.V1 != t.V2 && t.V2 != t.V3 && t.V3 != t.V1);

        private bool InRange(int v) => v >= 0 && v < Vertices.Length;

        /// <summary>A planar mesh filling the polygon through points.</summary>
        public static Mesh CreatePlanar(IList<Point3D> points, GMesh.natureType nature)
        {
            var loop = PolygonTriangulator.OpenLoop(points);
            var plane = PolygonTriangulator.PlaneOf(loop);
            return new Mesh(loop.Select(p => p.Clone()), PolygonTriangulator.Triangulate(loop, plane));
        }

        public override void TransformBy(Transformation t)
        {
            Vertices = Transformed(Vertices, t);
            if (t.Mirrors) FlipNormal();
        }

        internal override void CopyGeometry()
        {
            Vertices = Copied(Vertices);
            Triangles = Triangles.Select(t => t.Clone()).ToArray();
        }

        internal override IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks) => Vertices;

        private static IEnumerable<Tuple<int, int>> Edges(IndexTriangle t)
        {
            yield return Tuple.Create(t.V1, t.V2);
            yield return Tuple.Create(t.V2, t.V3);
            yield return Tuple.Create(t.V3, t.V1);
        }

        private static Tuple<int, int> Undirected(Tuple<int, int> e) => e.Item1 < e.Item2 ? e : Tuple.Create(e.Item2, e.Item1);

        private Dictionary<Tuple<int, int>, List<int>> EdgeTriangles()
        {
            var map = new Dictionary<Tuple<int, int>, List<int>>();
            for (int i = 0; i < Triangles.Length; i++)
                foreach (var e in Edges(Triangles[i]))
                {
                    var key = Undirected(e);
                    if (!map.TryGetValue(key, out var list)) map[key] = list = new List<int>();
                    list.Add(i);
                }
            return map;
        }

        /// <summary>Whether every edge is shared by exactly two triangles.</summary>
        public bool IsClosed() => Triangles.Length > 0 && EdgeTriangles().Values.All(l => l.Count == 2);

        /// <summary>Turns every triangle over.</summary>
        public void FlipNormal()
        {
            foreach (var t in Triangles) t.Flip();
        }

        /// <summary>
        /// Makes neighbouring triangles agree in orientation (each connected part keeps the orientation of its first
        /// triangle); returns how many triangles were turned over.
        /// </summary>
        public int FixNormals()
        {
            var edges = EdgeTriangles();
            var done = new bool[Triangles.Length];
            int flipped = 0;
            for (int seed = 0; seed < Triangles.Length; seed++)
            {
                if (done[seed]) continue;
                done[seed] = true;
                var queue = new Queue<int>();
                queue.Enqueue(seed);
                while (queue.Count > 0)
                {
                    int i = queue.Dequeue();
                    foreach (var e in Edges(Triangles[i]))
                        foreach (int j in edges[Undirected(e)])
                        {
                            if (done[j]) continue;
                            done[j] = true;
                            // A neighbour that agrees runs along the shared edge the other way.
                            if (Edges(Triangles[j]).Any(f => f.Item1 == e.Item1 && f.Item2 == e.Item2))
                            {
                                Triangles[j].Flip();
                                flipped++;
                            }
                            queue.Enqueue(j);
                        }
                }
            }
            return flipped;
        }

        /// <summary>Orients the triangles consistently, facing out of the enclosed volume.</summary>
        public void FlipOutward()
        {
            FixNormals();
            if (new VolumeProperties(Vertices, Triangles).Volume < 0) FlipNormal();
        }

        /// <summary>Merges vertices at the same place, then drops collapsed triangles and unused vertices.</summary>
        public void Weld() => Weld(0);

        /// <summary>Merges vertices closer than maxGap, then drops collapsed triangles and unused vertices.</summary>
        public void Weld(double maxGap)
        {
            var target = new int[Vertices.Length];
            var kept = new List<Point3D>();
            var cells = new Dictionary<Tuple<long, long, long>, List<int>>();
            double cell = maxGap > 0 ? maxGap : 1;
            for (int i = 0; i < Vertices.Length; i++)
            {
                var p = Vertices[i];
                long cx = (long)Math.Floor(p.X / cell), cy = (long)Math.Floor(p.Y / cell), cz = (long)Math.Floor(p.Z / cell);
                int found = -1;
                for (long x = cx - 1; x <= cx + 1 && found < 0; x++)
                    for (long y = cy - 1; y <= cy + 1 && found < 0; y++)
                        for (long z = cz - 1; z <= cz + 1 && found < 0; z++)
                            if (cells.TryGetValue(Tuple.Create(x, y, z), out var list))
                                foreach (int k in list)
                                    if (maxGap > 0 ? Point3D.Distance(kept[k], p) <= maxGap : kept[k].X == p.X && kept[k].Y == p.Y && kept[k].Z == p.Z)
                                    {
                                        found = k;
                                        break;
                                    }
                if (found < 0)
                {
                    found = kept.Count;
                    kept.Add(p);
                    var key = Tuple.Create(cx, cy, cz);
                    if (!cells.TryGetValue(key, out var list)) cells[key] = list = new List<int>();
                    list.Add(found);
                }
                target[i] = found;
            }
            var triangles = new List<IndexTriangle>();
            foreach (var t in Triangles)
            {
                int a = target[t.V1], b = target[t.V2], c = target[t.V3];
                if (a == b || b == c || c == a) continue;
                var copy = t.Clone();
                copy.V1 = a;
                copy.V2 = b;
                copy.V3 = c;
                triangles.Add(copy);
            }
            SetCompacted(kept, triangles);
        }

        /// <summary>Keeps only the vertices the triangles use, renumbered in order of first use.</summary>
        private void SetCompacted(IList<Point3D> vertices, IEnumerable<IndexTriangle> triangles)
        {
            var map = new Dictionary<int, int>();
            var used = new List<Point3D>();
            int Renumber(int v)
            {
                if (!map.TryGetValue(v, out int n))
                {
                    map[v] = n = used.Count;
                    used.Add(vertices[v]);
                }
                return n;
            }
            var list = triangles.ToList();
            foreach (var t in list)
            {
                t.V1 = Renumber(t.V1);
                t.V2 = Renumber(t.V2);
                t.V3 = Renumber(t.V3);
            }
            Vertices = used.ToArray();
            Triangles = list.ToArray();
        }

        /// <summary>Appends the other mesh's triangles; with weld, vertices that coincide are merged.</summary>
        public void MergeWith(Mesh other, bool weld, bool joinEdges)
        {
            int offset = Vertices.Length;
            Vertices = Vertices.Concat(Copied(other.Vertices)).ToArray();
            Triangles = Triangles.Concat(other.Triangles.Select(t =>
            {
                var copy = t.Clone();
                copy.V1 += offset;
                copy.V2 += offset;
                copy.V3 += offset;
                return copy;
            })).ToArray();
            if (weld) Weld();
        }

        /// <summary>
        /// Where the edge (a, b) crosses the plane. The point is worked out from the lower-numbered vertex, so that
        /// sections and splits of one mesh put their points in the very same places.
        /// </summary>
        private Point3D Crossing(int a, int b, double[] distance)
        {
            if (a > b) (a, b) = (b, a);
            double s = distance[a] / (distance[a] - distance[b]);
            return Vertices[a] + s * (Vertices[b] - Vertices[a]);
        }

        /// <summary>Vertex distances from the plane; points on the plane count as in front of it.</summary>
        private double[] Distances(Plane plane) => Vertices.Select(plane.SignedDistance).ToArray();

        private static bool Front(double d) => d >= 0;

        /// <summary>The outlines where the plane cuts the mesh, as linear paths (closed ones end on their start).</summary>
        public ICurve[] Section(Plane plane, double tolerance)
        {
            var d = Distances(plane);
            // Each cut triangle gives a segment between two crossed edges.
            var links = new Dictionary<Tuple<int, int>, List<Tuple<int, int>>>();
            var points = new Dictionary<Tuple<int, int>, Point3D>();
            foreach (var t in Triangles)
            {
                var crossed = Edges(t).Where(e => Front(d[e.Item1]) != Front(d[e.Item2])).Select(Undirected).ToList();
                if (crossed.Count != 2) continue;
                foreach (var e in crossed)
                {
                    if (!points.ContainsKey(e)) points[e] = Crossing(e.Item1, e.Item2, d);
                    if (!links.TryGetValue(e, out var list)) links[e] = list = new List<Tuple<int, int>>();
                }
                links[crossed[0]].Add(crossed[1]);
                links[crossed[1]].Add(crossed[0]);
            }

            var curves = new List<ICurve>();
            var visited = new HashSet<Tuple<int, int>>();
            // Open chains are walked from an end, closed ones from anywhere.
            foreach (var start in links.Keys.OrderBy(k => links[k].Count == 1 ? 0 : 1).ToList())
            {
                if (visited.Contains(start)) continue;
                var chain = new List<Tuple<int, int>> { start };
                visited.Add(start);
                var current = start;
                while (true)
                {
                    var next = links[current].FirstOrDefault(k => !visited.Contains(k));
                    if (next == null) break;
                    visited.Add(next);
                    chain.Add(next);
                    current = next;
                }
                var path = chain.Select(k => points[k].Clone()).ToList();
                if (chain.Count > 2 && links[current].Contains(start)) path.Add(points[start].Clone());
                if (path.Count > 1) curves.Add(new LinearPath(path));
            }
            return curves.ToArray();
        }

        /// <summary>
        /// Cuts the mesh along the plane into the part in front of it and the part behind it (open where cut).
        /// </summary>
        public booleanFailureType SplitBy(Plane plane, bool keepOriginal, out Mesh[] parts)
        {
            parts = new Mesh[0];
            var edges = EdgeTriangles();
            if (edges.Values.Any(l => l.Count > 2)) return booleanFailureType.NonManifoldEdge;

            var d = Distances(plane);
            var vertices = Vertices.ToList();
            var crossings = new Dictionary<Tuple<int, int>, int>();
            int CrossingVertex(int a, int b)
            {
                var key = Undirected(Tuple.Create(a, b));
                if (!crossings.TryGetValue(key, out int v))
                {
                    crossings[key] = v = vertices.Count;
                    vertices.Add(Crossing(a, b, d));
                }
                return v;
            }

            var front = new List<IndexTriangle>();
            var back = new List<IndexTriangle>();
            foreach (var t in Triangles)
            {
                int[] v = { t.V1, t.V2, t.V3 };
                int frontCount = v.Count(i => Front(d[i]));
                if (frontCount == 3) { front.Add(t.Clone()); continue; }
                if (frontCount == 0) { back.Add(t.Clone()); continue; }
                // Rotate so that v[0] is the vertex alone on its side.
                while (!(Front(d[v[0]]) != Front(d[v[1]]) && Front(d[v[1]]) == Front(d[v[2]])))
                    v = new[] { v[1], v[2], v[0] };
                int p = CrossingVertex(v[0], v[1]), q = CrossingVertex(v[2], v[0]);
                var alone = Front(d[v[0]]) ? front : back;
                var pair = Front(d[v[0]]) ? back : front;
                alone.Add(new IndexTriangle(v[0], p, q));
                pair.Add(new IndexTriangle(p, v[1], v[2]));
                pair.Add(new IndexTriangle(p, v[2], q));
            }
            if (front.Count == 0 || back.Count == 0) return booleanFailureType.NotIntersecting;

            var frontPart = new Mesh { Color = Color, ColorMethod = ColorMethod, LayerName = LayerName };
            frontPart.SetCompacted(vertices.Select(p => p.Clone()).ToList(), front);
            var backPart = new Mesh { Color = Color, ColorMethod = ColorMethod, LayerName = LayerName };
            backPart.SetCompacted(vertices.Select(p => p.Clone()).ToList(), back);
            parts = new[] { frontPart, backPart };
            return booleanFailureType.None;
        }
    }
}
