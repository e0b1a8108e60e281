// Stand-in for the devDept CAD library, written from its callers (023_CAD): the 3-D workspace control. It holds
// its entities, blocks, materials, viewports (camera and toolbars) and display settings, maps between screen and
// world through its camera, picks entities and raises the events its callers handle. It renders no scene: a
// paint clears the background and runs the drawing hooks, which derived controls extend.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Linq;
using System.Windows.Forms;
using devDept.Eyeshot.Entities;
using devDept.Geometry;
using devDept.Graphics;

namespace devDept.Eyeshot
{
    public class Workspace : UserControl, ISupportInitialize
    {
        public class SelectionChangedEventArgs : EventArgs
        {
            public IList<Entity> AddedItems { get; }

            public SelectionChangedEventArgs(IList<Entity> addedItems)
            {
                AddedItems = addedItems;
            }
        }

        /// <summary>Raised when a click in a selecting action changes which entities are selected.</summary>
        public event EventHandler<SelectionChangedEventArgs> SelectionChanged;

        private readonly List<Viewport> _viewports = new List<Viewport>();

        public Workspace()
        {
            Entities = new EntityList(this);
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public EntityList Entities { get; }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public BlockKeyedCollection Blocks { get; } = new BlockKeyedCollection();

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public MaterialKeyedCollection Materials { get; } = new MaterialKeyedCollection();

        public Material DefaultMaterial { get; set; }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public IList<Viewport> Viewports => _viewports;

        /// <summary>The first viewport; a workspace given none makes a default one.</summary>
        public Viewport ActiveViewport
        {
            get
            {
                if (_viewports.Count == 0) _viewports.Add(Viewport.CreateDefault(ClientSize));
                return _viewports[0];
            }
        }

        public actionType ActionMode { get; set; }
        public DisplayModeSettingsRendered Rendered { get; } = new DisplayModeSettingsRendered();
        public DisplayModeSettingsShaded Shaded { get; } = new DisplayModeSettingsShaded();
        public DisplayModeSettings Wireframe { get; } = new DisplayModeSettings();
        public BackfaceSettings Backface { get; set; } = new BackfaceSettings(default(backfaceColorMethodType), Color.Gray);
        public ButtonSettings ButtonStyle { get; set; } = new ButtonSettings(32, 0, 4, Color.Yellow);
        public ProgressBar ProgressBar { get; set; }
        public SelectionSettings Selection { get; } = new SelectionSettings();
        public ShortcutKeysSettings ShortcutKeys { get; set; }
        public bool WriteDepthForTransparents { get; set; }
        public bool AccurateTransparency { get; set; }
        public int MinimumFramerate { get; set; }
        public double PlanarShadowOpacity { get; set; }
        public bool ShowNormals { get; set; }
        public ClippingPlane ClippingPlane1 { get; } = new ClippingPlane();

        /// <summary>What the drawing hooks draw with (it draws nothing).</summary>
        public RenderContextBase RenderContext { get; } = new RenderContextBase();

        public void BeginInit() { }

        public void EndInit() => UpdateViewportsSizeAndLocation();

        /// <summary>The rotation that shows the scene from the given standard view.</summary>
        internal static Quaternion ViewRotation(viewType view)
        {
            const double right = Math.PI / 2;
            switch (view)
            {
                case viewType.Top: return new Quaternion(right, 0, right);
                case viewType.Bottom: return new Quaternion(-right, 0, right);
                case viewType.Front: return new Quaternion(0, 0, right);
                case viewType.Back: return new Quaternion(0, 0, -right);
                case viewType.Left: return new Quaternion(0, 0, Math.PI);
                case viewType.Right: return new Quaternion(0, 0, 0);
                case viewType.Isometric: return new Quaternion(Math.Atan(1 / Math.Sqrt(2)), 0, Math.PI / 4);
                default: return new Quaternion(Math.PI / 6, 0, Math.PI / 3);
            }
        }

        public void SetView(viewType view) => ActiveViewport.Camera.Rotation = ViewRotation(view);

        /// <summary>Centres the camera on the visible entities and zooms so that they fill the view.</summary>
        public void ZoomFit()
        {
            Entities.UpdateBoundingBox();
            FitBox(Entities.Where(e => e.Visible).Any() ? Tuple.Create(Entities.BoxMin, Entities.BoxMax) : null);
        }

        public void ZoomFit(IList<Entity> entities, bool selectedOnly)
        {
            foreach (var e in entities) e.UpdateBoundingBox(Blocks);
            FitBox(Entity.Bounds(entities.Where(e => e.BoxMin != null && (!selectedOnly || e.Selected)).SelectMany(e => new[] { e.BoxMin, e.BoxMax })));
        }

        private void FitBox(Tuple<Point3D, Point3D> box)
        {
            if (box == null) return;
            var camera = ActiveViewport.Camera;
            camera.Target = (box.Item1 + box.Item2) / 2;
            double diagonal = Point3D.Distance(box.Item1, box.Item2);
            if (diagonal > 0) camera.ZoomFactor = camera.Distance / (1.1 * diagonal);
        }

        /// <summary>World units per pixel.</summary>
        private double Scale
        {
            get
            {
                var camera = ActiveViewport.Camera;
                return camera.Distance / (camera.ZoomFactor > 0 ? camera.ZoomFactor : 1) / Math.Max(1, ClientSize.Height);
            }
        }

        /// <summary>The screen point (x right, y up from the bottom, z depth) at which p appears.</summary>
        public Point3D WorldToScreen(Point3D p)
        {
            var camera = ActiveViewport.Camera;
            var v = p - camera.Target;
            double s = Scale;
            return new Point3D(ClientSize.Width / 2.0 + Vector3D.Dot(v, camera.Right) / s,
                               ClientSize.Height / 2.0 + Vector3D.Dot(v, camera.Up) / s,
                               Vector3D.Dot(v, camera.Direction));
        }

        /// <summary>Where the line of sight through the screen point (client coordinates) meets the plane.</summary>
        public bool ScreenToPlane(System.Drawing.Point location, Plane plane, out Point3D point)
        {
            var camera = ActiveViewport.Camera;
            double s = Scale;
            var origin = camera.Target + ((location.X - ClientSize.Width / 2.0) * s) * camera.Right
                                       + ((ClientSize.Height / 2.0 - location.Y) * s) * camera.Up;
            var direction = camera.Direction;
            double along = Vector3D.Dot(direction, plane.AxisZ);
            point = null;
            if (Math.Abs(along) < 1e-12) return false;
            point = origin + (Vector3D.Dot(plane.Origin - origin, plane.AxisZ) / along) * direction;
            return true;
        }

        /// <summary>The point under the screen point on the plane through the camera target facing the camera.</summary>
        public Point3D ScreenToWorld(System.Drawing.Point location)
        {
            var camera = ActiveViewport.Camera;
            ScreenToPlane(location, new Plane(camera.Target, camera.Direction), out var point);
            return point;
        }

        /// <summary>
        /// The entity vertex shown closest to the screen point, if within maxDistance pixels; returns the index of
        /// its entity, or -1 (and Nothing) when there is none.
        /// </summary>
        public int FindClosestVertex(System.Drawing.Point location, int maxDistance, out Point3D closest)
        {
            closest = null;
            int found = -1;
            double best = maxDistance;
            for (int i = 0; i < Entities.Count; i++)
            {
                if (Entities[i] == null || !Entities[i].Visible) continue;
                foreach (var p in Entities[i].GetPoints(Blocks))
                {
                    var screen = WorldToScreen(p);
                    double distance = Math.Sqrt(Math.Pow(screen.X - location.X, 2) + Math.Pow(screen.Y - (ClientSize.Height - location.Y), 2));
                    if (distance > best) continue;
                    best = distance;
                    closest = p.Clone();
                    found = i;
                }
            }
            return found;
        }

        /// <summary>The selectable visible entity whose screen box holds the point, the smallest such one.</summary>
        private Entity EntityAt(System.Drawing.Point location)
        {
            var at = new PointF(location.X, ClientSize.Height - location.Y);
            Entity found = null;
            double smallest = double.MaxValue;
            foreach (var e in Entities)
            {
                if (e == null || !e.Visible || !e.Selectable) continue;
                var box = Entity.Bounds(e.GetPoints(Blocks).Select(WorldToScreen));
                if (box == null || at.X < box.Item1.X || at.X > box.Item2.X || at.Y < box.Item1.Y || at.Y > box.Item2.Y) continue;
                double area = (box.Item2.X - box.Item1.X) * (box.Item2.Y - box.Item1.Y);
                if (area < smallest)
                {
                    smallest = area;
                    found = e;
                }
            }
            return found;
        }

        public void UpdateViewportsSizeAndLocation()
        {
            foreach (var viewport in _viewports)
            {
                viewport.Size = ClientSize;
                foreach (var toolBar in viewport.ToolBars ?? new ToolBar[0])
                    toolBar?.Layout(ClientSize, ButtonStyle?.Size ?? 32);
            }
        }

        /// <summary>Fits the depth range to the scene (nothing to do without a renderer).</summary>
        public void AdjustNearAndFarPlanes() { }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            UpdateViewportsSizeAndLocation();
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            UpdateViewportsSizeAndLocation();
            var button = (ActiveViewport.ToolBars ?? new ToolBar[0]).Select(t => t?.ButtonAt(e.Location)).FirstOrDefault(b => b != null);
            if (button != null)
            {
                button.PerformClick(this);
                Invalidate();
            }
            else if (e.Button == MouseButtons.Left && ActionMode == actionType.SelectVisibleByPick)
            {
                var picked = EntityAt(e.Location);
                if (picked != null)
                {
                    picked.Selected = !picked.Selected;
                    SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(picked.Selected ? new[] { picked } : new Entity[0]));
                    Invalidate();
                }
            }
            base.OnMouseUp(e);
        }

        /// <summary>Runs a lengthy job to its end.</summary>
        public void DoWork(WorkUnit workUnit) => workUnit.DoWork();

        protected override void OnPaint(PaintEventArgs e)
        {
            UpdateViewportsSizeAndLocation();
            var background = ActiveViewport.Background;
            e.Graphics.Clear(background != null && background.TopColor.A > 0 ? background.TopColor : BackColor);
            PaintBackBuffer();
            base.OnPaint(e);
        }

        /// <summary>Runs the drawing hooks of the scene and of the overlay.</summary>
        public void PaintBackBuffer()
        {
            var drawParams = new DrawSceneParams();
            DrawViewport(drawParams);
            DrawOverlay(drawParams);
        }

        /// <summary>Shows the frame drawn last (nothing to show without a renderer).</summary>
        public void SwapBuffers() { }

        protected virtual void DrawViewport(DrawSceneParams myParams) { }

        protected virtual void DrawOverlay(DrawSceneParams myParams) { }

        /// <summary>Draws a text over the scene (the stand-in draws nothing).</summary>
        public void DrawText(int x, int y, string text, Font textFont, Color textColor, Color fillColor, ContentAlignment textAlign) { }

        public void DrawTextOutlined(int x, int y, string text, Font textFont, Color textColor, Color outlineColor, float outlineThickness,
            ContentAlignment textAlign) { }

        /// <summary>An image of the view: the background colour, as the stand-in renders no scene.</summary>
        public Bitmap RenderToBitmap(double scale, bool highQuality, bool includeOverlay)
        {
            var bitmap = new Bitmap(Math.Max(1, (int)(ClientSize.Width * scale)), Math.Max(1, (int)(ClientSize.Height * scale)));
            using (var g = System.Drawing.Graphics.FromImage(bitmap))
                g.Clear(ActiveViewport.Background?.TopColor ?? BackColor);
            return bitmap;
        }

        public void WriteToFileRaster(float scale, string fileName, ImageFormat format) =>
            WriteToFileRaster(scale, 1, fileName, format, true, true);

        /// <summary>Saves the view's image; formats without an encoder are saved as PNG.</summary>
        public void WriteToFileRaster(float scale, double lineWeightFactor, string fileName, ImageFormat format, bool highQuality,
            bool includeOverlay)
        {
            using (var bitmap = RenderToBitmap(scale, highQuality, includeOverlay))
            {
                bool known = ImageCodecInfo.GetImageEncoders().Any(c => c.FormatID == format.Guid);
                bitmap.Save(fileName, known ? format : ImageFormat.Png);
            }
        }

        /// <summary>Shows a print preview of the view's image on a page of the given size (hundredths of an inch).</summary>
        public void PrintPreview(Size pageSize, bool landscape)
        {
            using (var image = RenderToBitmap(1, true, true))
            using (var document = new PrintDocument())
            using (var dialog = new PrintPreviewDialog { Document = document })
            {
                document.DefaultPageSettings.PaperSize = new PaperSize("View", pageSize.Width, pageSize.Height);
                document.DefaultPageSettings.Landscape = landscape;
                document.PrintPage += (sender, e) => e.Graphics.DrawImage(image, e.MarginBounds.Location);
                dialog.ShowDialog(this);
            }
        }
    }

    /// <summary>The workspace that the callers' viewport derives from.</summary>
    public class Design : Workspace
    {
    }

    /// <summary>A named group of entities that block references place in the scene.</summary>
    public class Block : IDisposable
    {
        public string Name { get; }
        public EntityList Entities { get; } = new EntityList();

        public Block(string name)
        {
            Name = name;
        }

        public void Dispose() { }
    }

    /// <summary>The blocks of a workspace by name; adding a block replaces one of the same name.</summary>
    public class BlockKeyedCollection : Collection<Block>
    {
        public Block Find(string name) => this.FirstOrDefault(b => b != null && b.Name == name);

        public bool Contains(string name) => Find(name) != null;

        public bool Remove(string name) => Remove(Find(name));

        protected override void InsertItem(int index, Block item)
        {
            int existing = IndexOf(Find(item.Name));
            if (existing >= 0)
            {
                base.RemoveItem(existing);
                if (existing < index) index--;
            }
            base.InsertItem(index, item);
        }
    }

    /// <summary>The materials of a workspace by name; adding a material replaces one of the same name.</summary>
    public class MaterialKeyedCollection : Collection<Material>
    {
        public Material Find(string name) => this.FirstOrDefault(m => m != null && m.Name == name);

        public bool Contains(string name) => Find(name) != null;

        protected override void InsertItem(int index, Material item)
        {
            int existing = IndexOf(Find(item.Name));
            if (existing >= 0)
            {
                base.RemoveItem(existing);
                if (existing < index) index--;
            }
            base.InsertItem(index, item);
        }
    }

    /// <summary>A lengthy job (a file to read or write, a mesh to compute) that a workspace runs.</summary>
    public abstract class WorkUnit
    {
        public abstract void DoWork();
    }

    /// <summary>Parameters handed to the drawing hooks (the stand-in draws nothing).</summary>
    public class DrawSceneParams { }

    public class RenderParams { }

    public class DrawParams : RenderParams { }

    public class DrawSilhouettesParams : RenderParams { }
}
