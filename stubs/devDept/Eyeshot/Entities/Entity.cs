// Stand-in for the devDept CAD library, written from its callers (023_CAD): the base of the entities a viewport
// holds, and the entity lists of viewports and blocks. Entities keep their geometry and bounds; nothing is drawn.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using devDept.Geometry;

namespace devDept.Eyeshot.Entities
{
    /// <summary>Where an entity takes its colour (or line weight) from.</summary>
    public enum colorMethodType
    {
        byLayer,
        byEntity
    }

    public abstract class Entity : IDisposable
    {
        public bool Selected { get; set; }
        public bool Selectable { get; set; } = true;
        public bool Visible { get; set; } = true;
        public Color Color { get; set; } = Color.Black;
        public colorMethodType ColorMethod { get; set; } = colorMethodType.byLayer;
        public float LineWeight { get; set; } = 1;
        public colorMethodType LineWeightMethod { get; set; } = colorMethodType.byLayer;
        public string MaterialName { get; set; }
        public string LayerName { get; set; } = "Default";

        /// <summary>Any object the caller attaches to the entity.</summary>
        public object EntityData { get; set; }

        /// <summary>Corners of the bounding box; Nothing until the entity has been regenerated in a viewport.</summary>
        public Point3D BoxMin { get; private set; }
        public Point3D BoxMax { get; private set; }

        /// <summary>Applies t to the entity's geometry.</summary>
        public abstract void TransformBy(Transformation t);

        public void Translate(double dx, double dy, double dz) => TransformBy(Transformation.Translation(dx, dy, dz));

        public void Translate(Vector3D v) => Translate(v.X, v.Y, v.Z);

        /// <summary>A copy with its own geometry.</summary>
        public virtual object Clone()
        {
            var copy = (Entity)MemberwiseClone();
            copy.CopyGeometry();
            return copy;
        }

        /// <summary>Replaces the clone's shared geometry with copies.</summary>
        internal abstract void CopyGeometry();

        /// <summary>The entity's characteristic points in world coordinates (block references look up their block).</summary>
        internal abstract IEnumerable<Point3D> GetPoints(BlockKeyedCollection blocks);

        /// <summary>Recomputes BoxMin and BoxMax from the entity's points.</summary>
        internal void UpdateBoundingBox(BlockKeyedCollection blocks)
        {
            var box = Bounds(GetPoints(blocks));
            BoxMin = box?.Item1;
            BoxMax = box?.Item2;
        }

        internal static Tuple<Point3D, Point3D> Bounds(IEnumerable<Point3D> points)
        {
            Point3D min = null, max = null;
            foreach (var p in points)
            {
                if (min == null)
                {
                    min = p.Clone();
                    max = p.Clone();
                    continue;
                }
                min.X = Math.Min(min.X, p.X); min.Y = Math.Min(min.Y, p.Y); min.Z = Math.Min(min.Z, p.Z);
                max.X = Math.Max(max.X, p.X); max.Y = Math.Max(max.Y, p.Y); max.Z = Math.Max(max.Z, p.Z);
            }
            return min == null ? null : Tuple.Create(min, max);
        }

        internal static Point3D[] Transformed(IEnumerable<Point3D> points, Transformation t) =>
            points.Select(t.Apply).ToArray();

        internal static Point3D[] Copied(IEnumerable<Point3D> points) => points?.Select(p => p.Clone()).ToArray();

        /// <summary>Drawing hooks that derived entities may replace; the stand-in draws nothing.</summary>
        protected virtual void DrawForShadow(RenderParams renderParams) { }

        protected virtual void DrawEdges(DrawParams renderParams) { }

        protected virtual void DrawSilhouettes(DrawSilhouettesParams renderParams) { }

        public virtual void Dispose() { }
    }

    /// <summary>
    /// The entities of a viewport or of a block. In a viewport, an entity's bounding box is brought up to date as
    /// it is added.
    /// </summary>
    public class EntityList : Collection<Entity>
    {
        private readonly Workspace _owner;

        public EntityList() { }

        internal EntityList(Workspace owner)
        {
            _owner = owner;
        }

        /// <summary>Corners of the box around the visible entities, as of the last UpdateBoundingBox.</summary>
        public Point3D BoxMin { get; private set; } = new Point3D();
        public Point3D BoxMax { get; private set; } = new Point3D();

        /// <summary>Adding Nothing adds nothing.</summary>
        protected override void InsertItem(int index, Entity item)
        {
            if (item == null) return;
            base.InsertItem(index, item);
            item.UpdateBoundingBox(_owner?.Blocks);
        }

        /// <summary>Regenerates every entity (their bounding boxes).</summary>
        public void Regen()
        {
            foreach (var e in this)
                e?.UpdateBoundingBox(_owner?.Blocks);
        }

        public void Regen(RegenParams regenParams) => Regen();

        public void UpdateBoundingBox()
        {
            var visible = this.Where(e => e != null && e.Visible).ToList();
            foreach (var e in visible)
                e.UpdateBoundingBox(_owner?.Blocks);
            var box = Entity.Bounds(visible.Where(e => e.BoxMin != null).SelectMany(e => new[] { e.BoxMin, e.BoxMax }));
            BoxMin = box?.Item1 ?? new Point3D();
            BoxMax = box?.Item2 ?? new Point3D();
        }
    }

    /// <summary>Options of a regeneration (none are used by the stand-in).</summary>
    public class RegenParams { }
}
