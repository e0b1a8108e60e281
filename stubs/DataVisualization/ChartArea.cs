// Stand-in for the WinForms chart library (System.Windows.Forms.DataVisualization), written from the program's
// callers, because Mono's own is not implemented: a chart area, its axes and cursors. An axis takes its range
// from its Minimum and Maximum, else from the data of the area's series; it maps values to pixels of the area's
// plot as the chart last laid it out. On a logarithmic axis positions (pixel conversions, cursors) are exponents
// of ten, while Minimum and Maximum stay values, as the callers use them.
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public class ChartArea : ChartNamedElement
    {
        public ChartArea()
        {
            AxisX = new Axis(this, true);
            AxisY = new Axis(this, false);
            CursorX = new Cursor(AxisX);
            CursorY = new Cursor(AxisY);
        }

        public Axis AxisX { get; }
        public Axis AxisY { get; }
        public Cursor CursorX { get; }
        public Cursor CursorY { get; }
        public Color BackColor { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Black;
        public ChartDashStyle BorderDashStyle { get; set; } = ChartDashStyle.NotSet;
        public Color ShadowColor { get; set; } = Color.FromArgb(128, 0, 0, 0);

        /// <summary>The plot rectangle of the area at the chart's last layout.</summary>
        internal RectangleF PlotRectangle { get; set; }

        /// <summary>The series drawn in this area (those naming it, or naming none when it is the first area).</summary>
        internal IEnumerable<Series> SeriesOfArea()
        {
            if (Chart == null) return Enumerable.Empty<Series>();
            bool first = Chart.ChartAreas.Count > 0 && Chart.ChartAreas[0] == this;
            return Chart.Series.Where(s => (s.ChartArea == Name || (first && (string.IsNullOrEmpty(s.ChartArea) || Chart.ChartAreas.FindByName(s.ChartArea) == null))));
        }

        /// <summary>Lays the chart out again, so the axes take their ranges from the data as it stands.</summary>
        public void RecalculateAxesScale()
        {
            Chart?.Arrange(Chart.ClientRectangle);
        }
    }

    public class Axis
    {
        private readonly ChartArea area;
        private double minimum = double.NaN;
        private double maximum = double.NaN;

        internal Axis(ChartArea area, bool isX)
        {
            this.area = area;
            IsX = isX;
            ScaleView = new AxisScaleView(this);
        }

        internal bool IsX { get; }
        internal ChartArea Area => area;
        public string Title { get; set; } = string.Empty;
        public Font TitleFont { get; set; } = new Font(FontFamily.GenericSansSerif, 8f);
        public bool IsLogarithmic { get; set; }
        public double Interval { get; set; }
        public double IntervalOffset { get; set; }
        public IntervalAutoMode IntervalAutoMode { get; set; }
        public bool IsLabelAutoFit { get; set; } = true;
        public LabelStyle LabelStyle { get; } = new LabelStyle();
        public Grid MajorGrid { get; } = new Grid { Enabled = true, LineColor = Color.Black };
        public Grid MinorGrid { get; } = new Grid { LineColor = Color.Black };
        public TickMark MajorTickMark { get; } = new TickMark { Enabled = true };
        public TickMark MinorTickMark { get; } = new TickMark { Size = 0.5f };
        public AxisScaleView ScaleView { get; }
        public AxisScrollBar ScrollBar { get; } = new AxisScrollBar();
        public Collection<StripLine> StripLines { get; } = new Collection<StripLine>();

        /// <summary>The lowest value shown: the one set, else the one the data gives (NaN when neither).</summary>
        public double Minimum
        {
            get => double.IsNaN(minimum) ? FromScale(AutoRange().Item1) : minimum;
            set { minimum = value; area.Redraw(); }
        }

        public double Maximum
        {
            get => double.IsNaN(maximum) ? FromScale(AutoRange().Item2) : maximum;
            set { maximum = value; area.Redraw(); }
        }

        private double ToScale(double value) => IsLogarithmic ? Math.Log10(value) : value;
        private double FromScale(double value) => IsLogarithmic ? Math.Pow(10, value) : value;

        /// <summary>The range of the axis in its own scale (exponents on a logarithmic axis).</summary>
        internal Tuple<double, double> ScaleRange()
        {
            if (ScaleView.IsZoomed) return ScaleView.View;
            var auto = AutoRange();
            double lo = double.IsNaN(minimum) ? auto.Item1 : ToScale(minimum);
            double hi = double.IsNaN(maximum) ? auto.Item2 : ToScale(maximum);
            if (double.IsNaN(lo) || double.IsInfinity(lo)) lo = auto.Item1;
            if (double.IsNaN(hi) || double.IsInfinity(hi) || hi <= lo) hi = lo + (IsLogarithmic ? 1 : Math.Max(Math.Abs(lo), 1));
            return Tuple.Create(lo, hi);
        }

        /// <summary>The range the data of the area's series gives, in the axis' scale, widened to whole steps.</summary>
        private Tuple<double, double> AutoRange()
        {
            var values = area.SeriesOfArea().SelectMany(s => s.Points)
                .SelectMany(p => IsX ? new[] { p.XValue } : p.YValues ?? new double[0])
                .Where(v => !double.IsNaN(v) && !double.IsInfinity(v) && (!IsLogarithmic || v > 0)).Select(ToScale).ToList();
            if (values.Count == 0) return Tuple.Create(0.0, 1.0);
            double lo = values.Min(), hi = values.Max();
            if (IsLogarithmic) return Tuple.Create(Math.Floor(lo), Math.Max(Math.Ceiling(hi), Math.Floor(lo) + 1));
            if (hi == lo) { lo -= 1; hi += 1; }
            double step = NiceStep((hi - lo) / 5);
            lo = Math.Floor(lo / step) * step;
            hi = Math.Ceiling(hi / step) * step;
            if (!IsX && lo > 0 && lo < hi / 2) lo = 0;
            return Tuple.Create(lo, hi);
        }

        internal static double NiceStep(double rough)
        {
            double magnitude = Math.Pow(10, Math.Floor(Math.Log10(rough)));
            double f = rough / magnitude;
            return (f <= 1 ? 1 : f <= 2 ? 2 : f <= 5 ? 5 : 10) * magnitude;
        }

        private RectangleF Plot()
        {
            var chart = area.Chart;
            if (chart == null || chart.ClientSize.Width <= 0 || chart.ClientSize.Height <= 0)
                throw new InvalidOperationException("The chart area has not been laid out.");
            chart.Arrange(chart.ClientRectangle);
            return area.PlotRectangle;
        }

        /// <summary>The pixel of an axis position (an exponent on a logarithmic axis), in the chart's coordinates.</summary>
        public double ValueToPixelPosition(double axisValue)
        {
            var plot = Plot();
            var range = ScaleRange();
            double t = (axisValue - range.Item1) / (range.Item2 - range.Item1);
            return IsX ? plot.Left + t * plot.Width : plot.Bottom - t * plot.Height;
        }

        /// <summary>The axis position (an exponent on a logarithmic axis) at a pixel of the chart.</summary>
        public double PixelPositionToValue(double position)
        {
            var plot = Plot();
            var range = ScaleRange();
            double t = IsX ? (position - plot.Left) / plot.Width : (plot.Bottom - position) / plot.Height;
            return range.Item1 + t * (range.Item2 - range.Item1);
        }

        /// <summary>The pixel of a data value in the given plot rectangle (NaN where a logarithmic axis can't show it).</summary>
        internal float DataToPixel(double value, RectangleF plot, Tuple<double, double> range)
        {
            if (IsLogarithmic && value <= 0) return float.NaN;
            double t = (ToScale(value) - range.Item1) / (range.Item2 - range.Item1);
            return (float)(IsX ? plot.Left + t * plot.Width : plot.Bottom - t * plot.Height);
        }

        /// <summary>The positions of the labelled steps in the axis' scale: every decade on a logarithmic axis.</summary>
        internal IEnumerable<double> MajorSteps(Tuple<double, double> range)
        {
            double interval = LabelStyle.Interval > 0 ? LabelStyle.Interval : Interval > 0 ? Interval : 0;
            double step = IsLogarithmic ? Math.Max(1, Math.Round(interval)) : interval > 0 ? interval : NiceStep((range.Item2 - range.Item1) / 5);
            if ((range.Item2 - range.Item1) / step > 100) step = NiceStep((range.Item2 - range.Item1) / 5);
            for (double v = Math.Ceiling(range.Item1 / step - 1e-9) * step; v <= range.Item2 + 1e-9 * step; v += step) yield return v;
        }

        internal string Label(double scaleValue)
        {
            double v = FromScale(scaleValue);
            return string.IsNullOrEmpty(LabelStyle.Format) ? Math.Round(v, 10).ToString("G6") : v.ToString(LabelStyle.Format);
        }
    }

    public class LabelStyle
    {
        public double Interval { get; set; }
        public bool TruncatedLabels { get; set; }
        public string Format { get; set; } = string.Empty;
    }

    public class Grid
    {
        public bool Enabled { get; set; }
        public double Interval { get; set; }
        public double IntervalOffset { get; set; }
        public DateTimeIntervalType IntervalType { get; set; }
        public DateTimeIntervalType IntervalOffsetType { get; set; }
        public Color LineColor { get; set; } = Color.Black;
    }

    public class TickMark : Grid
    {
        public float Size { get; set; } = 1f;
        public TickMarkStyle TickMarkStyle { get; set; } = TickMarkStyle.OutsideArea;
    }

    /// <summary>The part of an axis in view: each Zoom narrows it (kept in a history), ZoomReset undoes one, Scroll moves it.</summary>
    public class AxisScaleView
    {
        private readonly Axis axis;
        private readonly Stack<Tuple<double, double>> history = new Stack<Tuple<double, double>>();

        internal AxisScaleView(Axis axis) { this.axis = axis; }

        public bool Zoomable { get; set; } = true;
        public bool IsZoomed => history.Count > 0;

        /// <summary>The view's range in the axis' positions, when zoomed.</summary>
        internal Tuple<double, double> View { get; private set; }

        public double ViewMinimum => IsZoomed ? View.Item1 : axis.ScaleRange().Item1;

        public void Zoom(double viewStart, double viewEnd)
        {
            history.Push(View);
            View = Tuple.Create(Math.Min(viewStart, viewEnd), Math.Max(viewStart, viewEnd));
            axis.Area.Redraw();
        }

        public void ZoomReset()
        {
            if (history.Count > 0) View = history.Pop();
            axis.Area.Redraw();
        }

        /// <summary>Moves a zoomed view so that it starts at the given position.</summary>
        public void Scroll(double newPosition)
        {
            if (!IsZoomed) return;
            View = Tuple.Create(newPosition, newPosition + View.Item2 - View.Item1);
            axis.Area.Redraw();
        }
    }

    public class AxisScrollBar
    {
        public bool Enabled { get; set; } = true;
    }

    /// <summary>A band of an axis; it keeps its interval and colour (the plain picture draws no bands).</summary>
    public class StripLine
    {
        public double Interval { get; set; }
        public Color BackColor { get; set; } = Color.Empty;
    }

    /// <summary>The cursor line of an axis, at a position of that axis (an exponent on a logarithmic axis).</summary>
    public class Cursor
    {
        private readonly Axis axis;

        internal Cursor(Axis axis) { this.axis = axis; }

        public double Position { get; set; } = double.NaN;
        public double Interval { get; set; } = 1;
        public double IntervalOffset { get; set; }
        public int LineWidth { get; set; } = 1;
        public Color LineColor { get; set; } = Color.Red;
        public bool IsUserEnabled { get; set; }
        public bool IsUserSelectionEnabled { get; set; }
        public double SelectionStart { get; set; } = double.NaN;
        public double SelectionEnd { get; set; } = double.NaN;

        public void SetCursorPosition(double newPosition)
        {
            Position = Snap(newPosition);
            Redraw();
        }

        /// <summary>Places the cursor at the pixel of a point; with roundToBoundary it stays within the axis range.</summary>
        public void SetCursorPixelPosition(PointF point, bool roundToBoundary)
        {
            double value = axis.PixelPositionToValue(axis.IsX ? point.X : point.Y);
            if (roundToBoundary)
            {
                var range = axis.ScaleRange();
                value = Math.Min(Math.Max(value, range.Item1), range.Item2);
            }
            Position = Snap(value);
            Redraw();
        }

        private double Snap(double value) => Interval > 0 ? Math.Round((value - IntervalOffset) / Interval) * Interval + IntervalOffset : value;

        private void Redraw() => axis.Area.Redraw();
    }
}
