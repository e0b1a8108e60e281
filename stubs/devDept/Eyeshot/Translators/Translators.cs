// Stand-in for the devDept CAD library, written from its callers (023_CAD): reading meshes from STL and OBJ
// files and writing the meshes of a workspace (those held by its block references included) to them.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using devDept.Eyeshot.Entities;
using devDept.Geometry;

namespace devDept.Eyeshot.Translators
{
    public abstract class ReadFileAsync : WorkUnit
    {
        public string FileName { get; }

        /// <summary>What was read; set by DoWork.</summary>
        public Entity[] Entities { get; protected set; }

        protected ReadFileAsync(string fileName)
        {
            FileName = fileName;
        }

        protected static double Number(string text) => double.Parse(text, NumberStyles.Float, CultureInfo.InvariantCulture);
    }

    /// <summary>Reads an STL file (text or binary) into one mesh.</summary>
    public class ReadSTL : ReadFileAsync
    {
        public ReadSTL(string fileName) : base(fileName) { }

        public override void DoWork()
        {
            var bytes = File.ReadAllBytes(FileName);
            var corners = new List<Point3D>();
            string head = Encoding.ASCII.GetString(bytes, 0, Math.Min(bytes.Length, 512)).TrimStart();
            bool binary = bytes.Length >= 84 && 84 + 50L * BitConverter.ToUInt32(bytes, 80) == bytes.Length;
            if (!binary && head.StartsWith("solid", StringComparison.OrdinalIgnoreCase))
            {
                foreach (var line in File.ReadLines(FileName))
                {
                    var words = line.Trim().Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                    if (words.Length == 4 && words[0] == "vertex")
                        corners.Add(new Point3D(Number(words[1]), Number(words[2]), Number(words[3])));
                }
            }
            else
            {
                uint count = BitConverter.ToUInt32(bytes, 80);
                for (int f = 0; f < count; f++)
                    for (int v = 0; v < 3; v++)
                    {
                        int at = 84 + 50 * f + 12 + 12 * v;
                        corners.Add(new Point3D(BitConverter.ToSingle(bytes, at), BitConverter.ToSingle(bytes, at + 4), BitConverter.ToSingle(bytes, at + 8)));
                    }
            }
            var mesh = new Mesh(corners, Enumerable.Range(0, corners.Count / 3).Select(i => (IndexTriangle)new SmoothTriangle(3 * i, 3 * i + 1, 3 * i + 2)));
            mesh.Weld();
            Entities = new Entity[] { mesh };
        }
    }

    /// <summary>Reads the vertices and faces of an OBJ file into one mesh (faces are split into triangles).</summary>
    public class ReadOBJ : ReadFileAsync
    {
        public ReadOBJ(string fileName) : base(fileName) { }

        public override void DoWork()
        {
            var vertices = new List<Point3D>();
            var triangles = new List<IndexTriangle>();
            foreach (var line in File.ReadLines(FileName))
            {
                var words = line.Trim().Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                if (words.Length >= 4 && words[0] == "v")
                    vertices.Add(new Point3D(Number(words[1]), Number(words[2]), Number(words[3])));
                else if (words.Length >= 4 && words[0] == "f")
                {
                    // "i", "i/t" or "i/t/n"; negative numbers count back from the last vertex read.
                    var face = words.Skip(1).Select(w => int.Parse(w.Split('/')[0], CultureInfo.InvariantCulture))
                                    .Select(i => i < 0 ? vertices.Count + i : i - 1).ToList();
                    for (int i = 1; i + 1 < face.Count; i++)
                        triangles.Add(new SmoothTriangle(face[0], face[i], face[i + 1]));
                }
            }
            Entities = new Entity[] { new Mesh(vertices, triangles) };
        }
    }

    /// <summary>What to write: the meshes of a workspace, or only those of its selected entities.</summary>
    public class WriteParams
    {
        public Workspace Workspace { get; }
        public bool SelectedOnly { get; }

        public WriteParams(Workspace workspace, bool selectedOnly)
        {
            Workspace = workspace;
            SelectedOnly = selectedOnly;
        }

        /// <summary>The meshes to write in world coordinates, block references resolved.</summary>
        internal IEnumerable<Mesh> Meshes()
        {
            foreach (var entity in Workspace.Entities)
                if (entity != null && entity.Visible && (!SelectedOnly || entity.Selected))
                    foreach (var mesh in Meshes(entity, new Transformation(1)))
                        yield return mesh;
        }

        private IEnumerable<Mesh> Meshes(Entity entity, Transformation placement)
        {
            if (entity is Mesh mesh)
            {
                var placed = (Mesh)mesh.Clone();
                placed.TransformBy(placement);
                yield return placed;
            }
            else if (entity is BlockReference reference)
            {
                var block = Workspace.Blocks.Find(reference.BlockName);
                if (block == null) yield break;
                foreach (var child in block.Entities)
                    foreach (var m in Meshes(child, Transformation.Multiply(placement, reference.Transformation)))
                        yield return m;
            }
        }
    }

    public class WriteParamsWithMaterials : WriteParams
    {
        public bool SeparateObjects { get; }

        public WriteParamsWithMaterials(Workspace workspace, bool selectedOnly, bool separateObjects) : base(workspace, selectedOnly)
        {
            SeparateObjects = separateObjects;
        }
    }

    public abstract class WriteFileAsync : WorkUnit
    {
        protected WriteParams Params { get; }
        public string FileName { get; }

        protected WriteFileAsync(WriteParams writeParams, string fileName)
        {
            Params = writeParams;
            FileName = fileName;
        }

        protected static string Number(double value) => value.ToString("R", CultureInfo.InvariantCulture);
    }

    /// <summary>Writes the triangles of the meshes as an STL file (binary or text).</summary>
    public class WriteSTL : WriteFileAsync
    {
        private readonly bool _binary;

        public WriteSTL(WriteParams writeParams, string fileName, bool binary) : base(writeParams, fileName)
        {
            _binary = binary;
        }

        private static IEnumerable<Point3D[]> Facets(IEnumerable<Mesh> meshes) =>
            meshes.SelectMany(m => m.Triangles.Select(t => new[] { m.Vertices[t.V1], m.Vertices[t.V2], m.Vertices[t.V3] }));

        private static Vector3D Normal(Point3D[] f)
        {
            var n = Vector3D.Cross(f[1] - f[0], f[2] - f[0]);
            n.Normalize();
            return n;
        }

        public override void DoWork()
        {
            var facets = Facets(Params.Meshes()).ToList();
            if (_binary)
            {
                using (var writer = new BinaryWriter(File.Create(FileName)))
                {
                    writer.Write(new byte[80]);
                    writer.Write((uint)facets.Count);
                    foreach (var f in facets)
                    {
                        foreach (var p in new Point3D[] { Normal(f) }.Concat(f))
                        {
                            writer.Write((float)p.X);
                            writer.Write((float)p.Y);
                            writer.Write((float)p.Z);
                        }
                        writer.Write((ushort)0);
                    }
                }
                return;
            }
            using (var writer = new StreamWriter(FileName))
            {
                writer.WriteLine("solid mesh");
                foreach (var f in facets)
                {
                    var n = Normal(f);
                    writer.WriteLine($"facet normal {Number(n.X)} {Number(n.Y)} {Number(n.Z)}");
                    writer.WriteLine("outer loop");
                    foreach (var p in f) writer.WriteLine($"vertex {Number(p.X)} {Number(p.Y)} {Number(p.Z)}");
                    writer.WriteLine("endloop");
                    writer.WriteLine("endfacet");
                }
                writer.WriteLine("endsolid mesh");
            }
        }
    }

    /// <summary>Writes the meshes as an OBJ file, one object per mesh.</summary>
    public class WriteOBJ : WriteFileAsync
    {
        public WriteOBJ(WriteParams writeParams, string fileName) : base(writeParams, fileName) { }

        public override void DoWork()
        {
            using (var writer = new StreamWriter(FileName))
            {
                int offset = 1, count = 0;
                foreach (var mesh in Params.Meshes())
                {
                    writer.WriteLine($"o mesh{++count}");
                    foreach (var p in mesh.Vertices) writer.WriteLine($"v {Number(p.X)} {Number(p.Y)} {Number(p.Z)}");
                    foreach (var t in mesh.Triangles) writer.WriteLine($"f {t.V1 + offset} {t.V2 + offset} {t.V3 + offset}");
                    offset += mesh.Vertices.Length;
                }
            }
        }
    }
}
