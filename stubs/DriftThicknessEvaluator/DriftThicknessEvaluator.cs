// Stand-in for DriftThicknessEvaluator.exe, the outside program that Aegis's block-model evaluation
// runs beside itself (BlockModelEvaluation.vb, EvaluationManager), written from that caller. It reads
// the configuration file the caller names on its command line (test.run: "key: value" lines), the
// Datamine point and triangle files of the rings' meshes and the block model, and writes
// ResultsSummary.csv into the output folder, a Datamine file as DatamineResultsFileReader reads it:
// one record per mesh (its triangles share one ID), at the centre of the blocks whose centres lie
// inside the mesh, holding each chosen attribute's mean over those blocks. Lengths are taken as the
// files give them; a rotated block model is read unrotated.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using UU_IO.Datamine.Readers;
using UU_IO.Datamine.Writers;
using UUBase.Common.Math.Geometry;

namespace DriftThicknessEvaluator
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            try
            {
                var config = File.ReadAllLines(args[0]).Where(l => l.Contains(":")).ToDictionary(l => l.Substring(0, l.IndexOf(':')).Trim(), l => l.Substring(l.IndexOf(':') + 1).Trim());
                var attributes = config["attributes"].Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries).Select(a => a.Trim()).ToList();
                var triangles = MeshTriangles(config["triangleVerticesFile"], config["triangleIndicesFile"], config["triangleIDField"]);

                var blockModelReader = new BlockModelReader(config["blockModelFile"]) { IsMetric = true };
                blockModelReader.Read();
                var model = blockModelReader.BlockModel;
                var names = model.ValueDescriptions.Select(n => n.Trim()).ToList();
                var values = attributes.Select(a => names.FindIndex(n => string.Equals(n, a, StringComparison.OrdinalIgnoreCase))).Select(i => i < 0 ? null : model.GetScalarField(i)).ToList();

                var records = new List<double[]>();
                foreach (var mesh in triangles)
                {
                    var inside = new List<Point3>();
                    var sums = new double[attributes.Count];
                    var counts = new int[attributes.Count];
                    for (int k = 0; k < model.NZ; k++)
                        for (int j = 0; j < model.NY; j++)
                            for (int i = 0; i < model.NX; i++)
                            {
                                var centre = model.Origin + new Vector3((i + 0.5) * model.DefaultSize.X, (j + 0.5) * model.DefaultSize.Y, (k + 0.5) * model.DefaultSize.Z);
                                if (!Inside(centre, mesh.Value)) continue;
                                inside.Add(centre);
                                for (int a = 0; a < attributes.Count; a++)
                                {
                                    var value = values[a] == null ? float.NaN : values[a][i + j * model.NX + k * model.NX * model.NY];
                                    if (float.IsNaN(value)) continue;
                                    sums[a] += value;
                                    counts[a]++;
                                }
                            }
                    if (inside.Count == 0) continue;
                    var record = new List<double> { inside.Average(p => p.X), inside.Average(p => p.Y), inside.Average(p => p.Z), mesh.Key };
                    record.AddRange(sums.Select((s, a) => counts[a] == 0 ? 0.0 : s / counts[a]));
                    records.Add(record.ToArray());
                }

                var fieldNames = new List<string> { "XC", "YC", "ZC", config["triangleIDField"] };
                fieldNames.AddRange(attributes);
                new ResultsWriter(Path.Combine(config["outputFolder"], "ResultsSummary.csv"), fieldNames, records).write();
                return 0;
            }
            catch (Exception e)
            {
                Console.Error.WriteLine(e);
                return 1;
            }
        }

        /// <summary>The triangles of each mesh ID: the triangle file's corners (point numbers) looked up in the point file.</summary>
        private static Dictionary<int, List<Point3[]>> MeshTriangles(string pointFile, string triangleFile, string idField)
        {
            var pointsReader = new DatamineFileReader(pointFile);
            pointsReader.Read();
            int x = Column(pointsReader, "XC"), y = Column(pointsReader, "YC"), z = Column(pointsReader, "ZC"), number = Column(pointsReader, "PTNUM");
            var points = pointsReader.DataRecords.ToDictionary(r => (int)Convert.ToDouble(r[number]), r => new Point3(Convert.ToDouble(r[x]), Convert.ToDouble(r[y]), Convert.ToDouble(r[z])));

            var trianglesReader = new DatamineFileReader(triangleFile);
            trianglesReader.Read();
            int p1 = Column(trianglesReader, "INODE1"), p2 = Column(trianglesReader, "INODE2"), p3 = Column(trianglesReader, "INODE3");
            // A Datamine field name holds eight characters.
            int id = Column(trianglesReader, idField.Length > 8 ? idField.Substring(0, 8) : idField);
            return trianglesReader.DataRecords.GroupBy(r => (int)Convert.ToDouble(r[id]))
                .ToDictionary(g => g.Key, g => g.Select(r => new[] { r[p1], r[p2], r[p3] }.Select(p => points[(int)Convert.ToDouble(p)]).ToArray()).ToList());
        }

        /// <summary>The place of a stored field in the file's records.</summary>
        private static int Column(DatamineFileReader reader, string name)
        {
            var stored = reader.Fields.Where(f => !f.IsImplicit).ToList();
            var index = stored.FindIndex(f => string.Equals(f.Name.Trim(), name, StringComparison.OrdinalIgnoreCase));
            if (index < 0) throw new InvalidDataException(string.Format("{0} has no field {1}", reader.FileName, name));
            return index;
        }

        /// <summary>Whether a point lies inside a closed mesh: a ray from it crosses the mesh's triangles an odd number of times.</summary>
        private static bool Inside(Point3 p, List<Point3[]> triangles)
        {
            // A slightly slanted ray, so that it meets no edge or corner of a grid-aligned mesh.
            double dx = 1, dy = 1.234567e-4, dz = 2.345678e-4;
            int crossings = 0;
            foreach (var t in triangles)
            {
                double e1x = t[1].X - t[0].X, e1y = t[1].Y - t[0].Y, e1z = t[1].Z - t[0].Z;
                double e2x = t[2].X - t[0].X, e2y = t[2].Y - t[0].Y, e2z = t[2].Z - t[0].Z;
                double hx = dy * e2z - dz * e2y, hy = dz * e2x - dx * e2z, hz = dx * e2y - dy * e2x;
                double det = e1x * hx + e1y * hy + e1z * hz;
                if (Math.Abs(det) < 1e-12) continue;
                double sx = p.X - t[0].X, sy = p.Y - t[0].Y, sz = p.Z - t[0].Z;
                double u = (sx * hx + sy * hy + sz * hz) / det;
                if (u < 0 || u > 1) continue;
                double qx = sy * e1z - sz * e1y, qy = sz * e1x - sx * e1z, qz = sx * e1y - sy * e1x;
                double v = (dx * qx + dy * qy + dz * qz) / det;
                if (v < 0 || u + v > 1) continue;
                if ((e2x * qx + e2y * qy + e2z * qz) / det > 0) crossings++;
            }
            return crossings % 2 == 1;
        }

        /// <summary>A Datamine file of numeric fields, one record a list of values in field order.</summary>
        private sealed class ResultsWriter : DatamineWriter
        {
            private readonly DMField[] _fields;
            private readonly List<double[]> _records;
            private int _next;

            public ResultsWriter(string fileName, IList<string> names, List<double[]> records) : base(fileName)
            {
                _fields = names.Select((n, i) => new DMField(true, n, i + 1, 0, 0)).ToArray();
                _records = records;
            }

            protected override DMField[] Fields => _fields;

            protected override int RecordCount => _records.Count;

            protected override void writeNextRecord(BinaryWriter writer)
            {
                foreach (var value in _records[_next]) writer.Write(value);
                _next++;
            }
        }
    }
}
