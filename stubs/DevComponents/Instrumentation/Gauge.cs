// Stand-in for the DevComponents library, written from its callers: a linear gauge. It draws its scales'
// sections and pointers across the control, and a pointer the user may change follows the mouse.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.Instrumentation
{
    public enum BarPointerStyle { Square, Rounded, VerticalThermo }
    public enum NeedlePointerStyle { Style1, TriangleWithCap }
    public enum DisplayPlacement { Near, Center, Far }
    public enum PointerStyle { Needle, Bar, Marker, Thermometer }
    public enum PointerOrigin { Left, Center, Right }
    public enum GaugeMarkerStyle { None, Rectangle, Triangle, Circle }
    public enum GaugeFrameStyle { None, Rectangular, Circular }

    /// <summary>A fill of one colour or a gradient of two.</summary>
    public class GradientFillColor
    {
        public GradientFillColor() { }
        public GradientFillColor(Color color) { Color1 = color; }
        public GradientFillColor(Color color1, Color color2) { Color1 = color1; Color2 = color2; }
        public Color Color1 { get; set; }
        public Color Color2 { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Empty;
        public int BorderWidth { get; set; }
    }

    public class GaugeItem
    {
        public string Name { get; set; } = "";
        public bool Visible { get; set; } = true;
    }

    public class GaugeFrame
    {
        public GaugeFrameStyle Style { get; set; } = GaugeFrameStyle.Rectangular;
        public GradientFillColor BackColor { get; set; } = new GradientFillColor();
        public GradientFillColor FrameColor { get; set; } = new GradientFillColor();
        public bool ClipOuterFrame { get; set; }
        public float FrameSigmaFocus { get; set; }
        public float FrameSigmaScale { get; set; }
    }

    public class GaugeTickMarkLayout
    {
        public GradientFillColor FillColor { get; set; } = new GradientFillColor();
        public float Length { get; set; }
        public float Width { get; set; }
    }

    public class GaugeTickMark : GaugeItem
    {
        public double Interval { get; set; }
        public double IntervalOffset { get; set; }
        public GaugeTickMarkLayout Layout { get; } = new GaugeTickMarkLayout();
    }

    public class GaugeLabelLayout
    {
        public bool AutoSize { get; set; } = true;
        public Font Font { get; set; }
        public DisplayPlacement Placement { get; set; }
        public bool RotateLabel { get; set; } = true;
    }

    public class GaugeLabels : GaugeItem
    {
        public double Interval { get; set; }
        public double IntervalOffset { get; set; }
    }

    /// <summary>A text at a value of the scale.</summary>
    public class GaugeCustomLabel : GaugeItem
    {
        public GaugeCustomLabel() { }
        public GaugeCustomLabel(GaugeLinearScale scale) { }
        public string Text { get; set; }
        public double Value { get; set; }
        public GaugeLabelLayout Layout { get; } = new GaugeLabelLayout();
        public GaugeTickMark TickMark { get; } = new GaugeTickMark();
    }

    /// <summary>A coloured band of the scale from a start to an end value.</summary>
    public class GaugeSection : GaugeItem
    {
        public GaugeSection() { }
        public GaugeSection(GaugeLinearScale scale) { }
        public double StartValue { get; set; } = double.NaN;
        public double EndValue { get; set; } = double.NaN;
        public float Width { get; set; }
        public GradientFillColor FillColor { get; set; } = new GradientFillColor();
        public GradientFillColor MajorTickMarkFillColor { get; set; } = new GradientFillColor();
    }

    /// <summary>A pointer at a value of the scale.</summary>
    public class GaugePointer : GaugeItem
    {
        private double value;
        internal GaugeLinearScale Scale;

        public GaugePointer() { }
        public GaugePointer(GaugeLinearScale scale) { Scale = scale; }

        public double Value
        {
            get => value;
            set
            {
                double v = SnapInterval > 0 ? Math.Round(value / SnapInterval) * SnapInterval : value;
                if (Scale != null) v = Math.Max(Scale.MinValue, Math.Min(Scale.MaxValue, v));
                if (this.value == v) return;
                this.value = v;
                Scale?.Gauge?.OnPointerValueChanged(this);
            }
        }
        public bool AllowUserChange { get; set; }
        public double SnapInterval { get; set; }
        public PointerStyle Style { get; set; }
        public BarPointerStyle BarStyle { get; set; }
        public NeedlePointerStyle NeedleStyle { get; set; }
        public GaugeMarkerStyle MarkerStyle { get; set; }
        public DisplayPlacement Placement { get; set; }
        public PointerOrigin Origin { get; set; }
        public double OriginInterval { get; set; }
        public float Width { get; set; }
        public float Length { get; set; }
        public float ScaleOffset { get; set; }
        public float BulbSize { get; set; }
        public bool RotateCap { get; set; }
        public GradientFillColor FillColor { get; set; } = new GradientFillColor(Color.Black);
        public GradientFillColor CapFillColor { get; set; } = new GradientFillColor();
        public GradientFillColor ThermoBackColor { get; set; } = new GradientFillColor();
    }

    /// <summary>Items of a scale, found also by name.</summary>
    public class GaugeItemCollection<T> : Collection<T> where T : GaugeItem
    {
        private readonly Action<T> added;
        internal GaugeItemCollection(Action<T> added) { this.added = added; }
        public T this[string name] { get { foreach (var i in this) if (i.Name == name) return i; return null; } }
        public void AddRange(T[] items) { foreach (var i in items) Add(i); }
        protected override void InsertItem(int index, T item) { base.InsertItem(index, item); added?.Invoke(item); }
    }

    /// <summary>A straight scale from a minimum to a maximum value.</summary>
    public class GaugeLinearScale : GaugeItem
    {
        internal GaugeControl Gauge;

        public GaugeLinearScale()
        {
            Pointers = new GaugeItemCollection<GaugePointer>(p => { p.Scale = this; Gauge?.Invalidate(); });
            Sections = new GaugeItemCollection<GaugeSection>(s => Gauge?.Invalidate());
            CustomLabels = new GaugeItemCollection<GaugeCustomLabel>(l => Gauge?.Invalidate());
        }
        public GaugeLinearScale(GaugeControl gauge) : this() { Gauge = gauge; }

        public GaugeItemCollection<GaugePointer> Pointers { get; }
        public GaugeItemCollection<GaugeSection> Sections { get; }
        public GaugeItemCollection<GaugeCustomLabel> CustomLabels { get; }
        public GaugeLabels Labels { get; } = new GaugeLabels();
        public GaugeTickMark MajorTickMarks { get; } = new GaugeTickMark();
        public GaugeTickMark MinorTickMarks { get; } = new GaugeTickMark();
        public GaugeItem MinPin { get; } = new GaugeItem();
        public GaugeItem MaxPin { get; } = new GaugeItem();
        public double MinValue { get; set; }
        public double MaxValue { get; set; } = 100;
        public double MinLimit { get; set; }
        public double MaxLimit { get; set; } = 100;
        public float Width { get; set; }
        public PointF Location { get; set; }
        public SizeF Size { get; set; }
        public Color BorderColor { get; set; }
        public int BorderWidth { get; set; }
    }

    /// <summary>A gauge of linear scales.</summary>
    public class GaugeControl : Control, ISupportInitialize
    {
        private GaugePointer dragged;

        public GaugeControl()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint, true);
            LinearScales = new GaugeItemCollection<GaugeLinearScale>(s => { s.Gauge = this; Invalidate(); });
        }

        public GaugeItemCollection<GaugeLinearScale> LinearScales { get; }
        public GaugeFrame Frame { get; } = new GaugeFrame();
        public string LicenseKey { get; set; }

        public void BeginInit() { }
        public void EndInit() { Invalidate(); }

        internal void OnPointerValueChanged(GaugePointer p)
        {
            // This stub only repaints here and raises no event. The library's GaugeControl also
            // raises PointerValueChanged so handlers learn of the new value.
            Invalidate();
        }

        private Rectangle Track => new Rectangle(6, Height / 3, Math.Max(1, Width - 12), Math.Max(1, Height / 3));

        private float X(GaugeLinearScale s, double v)
        {
            double span = s.MaxValue - s.MinValue;
            return Track.Left + (float)(span == 0 ? 0 : (v - s.MinValue) / span * Track.Width);
        }

        /// <summary>
        /// This stub draws only the sections, custom labels and triangle pointers on a flat track
        /// across the middle third. It ignores the frame, tick marks, scale labels, pins and
        /// pointer styles, all of which the library's gauge draws.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            foreach (var s in LinearScales)
            {
                foreach (var sec in s.Sections)
                {
                    double a = double.IsNaN(sec.StartValue) ? s.MinValue : sec.StartValue, b = double.IsNaN(sec.EndValue) ? s.MaxValue : sec.EndValue;
                    float x1 = X(s, Math.Min(a, b)), x2 = X(s, Math.Max(a, b));
                    using (var br = new SolidBrush(sec.FillColor.Color1)) g.FillRectangle(br, x1, Track.Top, Math.Max(1, x2 - x1), Track.Height);
                }
                if (s.BorderWidth > 0) using (var p = new Pen(s.BorderColor, s.BorderWidth)) g.DrawRectangle(p, Track);
                foreach (var l in s.CustomLabels)
                    using (var br = new SolidBrush(ForeColor))
                        g.DrawString(l.Text, l.Layout.Font ?? Font, br, X(s, l.Value) - 8, Track.Bottom);
                foreach (var p in s.Pointers)
                {
                    float x = X(s, p.Value);
                    using (var br = new SolidBrush(p.FillColor.Color1))
                        g.FillPolygon(br, new[] { new PointF(x - 5, 0), new PointF(x + 5, 0), new PointF(x, Track.Top) });
                }
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            // This stub takes the first pointer that allows user change, wherever the press lands.
            // In the library's gauge the user grabs and drags the pointer itself.
            foreach (var s in LinearScales)
                foreach (var p in s.Pointers)
                    if (p.AllowUserChange) { dragged = p; Follow(e.X); return; }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (dragged != null && e.Button == MouseButtons.Left) Follow(e.X);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            dragged = null;
        }

        private void Follow(int x)
        {
            var s = dragged.Scale;
            if (s == null) return;
            dragged.Value = s.MinValue + (double)(x - Track.Left) / Track.Width * (s.MaxValue - s.MinValue);
        }
    }
}
