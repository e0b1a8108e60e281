// Stand-in for the DevComponents library, written from its callers: the chart control, its panel, XY charts,
// series and points, titles, legend, axes and crosshair. They hold their values; the control draws a plain
// picture of them (titles, a box per XY chart, each visible series as lines, points or bars, and a legend
// whose check boxes show and hide series).
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar.Charts.Style;

namespace DevComponents.DotNetBar.Charts
{
    public enum SeriesType { Point, Line, HorizontalDot, VerticalDot, HorizontalBar, VerticalBar, Bar = VerticalBar, Column = VerticalBar, Bubble, Pie }
    public enum AxisAlignment { NotSet, Near, Far, FarAxis = Far }
    public enum CrosshairLabelMode { NotSet, Common, EachSeries, NearestSeries, AllSeries }
    public enum Direction { NotSet, LeftToRight, RightToLeft, TopToBottom, BottomToTop, Horizontal, Vertical }
    public enum Placement { NotSet, Inside, Outside }
    public enum XyAlignment { NotSet, Top, Bottom, Left, Right }
    public enum PaletteGroup { NotSet, Color, Custom, Light, Pastel, Monochrome }
    public enum PointMarkerType { NotSet, None, Circle, Cross, Diamond, Ellipse, Polygon, Rectangle, Star, Triangle, Image }
    public enum BarFillRange { NotSet, Point, Series, Cluster }
    public enum BarLabelPosition { NotSet, Near, Center, Far, NearInside, FarInside, End }
    public enum PointLabelDisplayMode { NotSet, None, DataLabels, AllSeriesPoints }
    public enum LegendTrackingMode { NotSet, None, ChartSeries, SeriesPoint }
    public enum ContainerLayout { Auto, Horizontal, Vertical, Matrix }
    public enum AutoSizeMode { NotSet, None, Fill }

    /// <summary>A point of a series: an X value and one or more Y values.</summary>
    public class SeriesPoint
    {
        public SeriesPoint() { }
        public SeriesPoint(object valueX, params object[] valueY) { ValueX = valueX; ValueY = valueY; }
        public object ValueX { get; set; }
        public object[] ValueY { get; set; }
        public object Tag { get; set; }
        public bool IsEmpty => ValueY == null || ValueY.Length == 0 || ValueY[0] == null;
    }

    public class SeriesPointCollection : Collection<SeriesPoint>
    {
        internal ChartSeries Owner { get; set; }
        protected override void InsertItem(int index, SeriesPoint item) { base.InsertItem(index, item); Owner?.Changed(); }
        protected override void SetItem(int index, SeriesPoint item) { base.SetItem(index, item); Owner?.Changed(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Owner?.Changed(); }
        protected override void ClearItems() { base.ClearItems(); Owner?.Changed(); }
    }

    /// <summary>Something drawn over a series (a trend line).</summary>
    public abstract class ChartIndicator
    {
        public string Name { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class TrendLine : ChartIndicator
    {
        public object ValueX1 { get; set; }
        public object ValueX2 { get; set; }
    }

    /// <summary>A series of points drawn as lines, points or bars.</summary>
    public class ChartSeries
    {
        private bool _visible = true;

        private SeriesPointCollection _points;

        public ChartSeries() { SeriesPoints = new SeriesPointCollection(); }
        public ChartSeries(string name) : this() { Name = name; }
        public ChartSeries(string name, SeriesType type) : this(name) { SeriesType = type; }

        public string Name { get; set; }
        public string LegendText { get; set; }
        public object Tag { get; set; }
        public SeriesType SeriesType { get; set; } = SeriesType.Line;
        public SeriesPointCollection SeriesPoints
        {
            get => _points;
            set { _points = value ?? new SeriesPointCollection(); _points.Owner = this; Changed(); }
        }
        public Collection<ChartIndicator> ChartIndicators { get; } = new Collection<ChartIndicator>();
        public Tbool CrosshairHighlightPoints { get; set; }
        public BarFillRange BarFillRange { get; set; }
        public Tbool BarShadingEnabled { get; set; }
        public bool ShowInLegend { get; set; } = true;
        public bool EnableEmptyValues { get; set; }
        public ChartLegendItemVisualStyles ChartLegendItemVisualStyles { get; set; } = new ChartLegendItemVisualStyles();
        public object EmptyValues { get; set; }
        public bool ShowEmptyPoints { get; set; }
        public ChartSeriesVisualStyle ChartSeriesVisualStyle { get; set; } = new ChartSeriesVisualStyle();
        public DataLabelVisualStyle DataLabelVisualStyle { get; set; } = new DataLabelVisualStyle();
        internal ChartXy Chart { get; set; }

        /// <summary>Whether the series shows; a change tells the chart control.</summary>
        public bool Visible
        {
            get => _visible;
            set { if (_visible == value) return; _visible = value; Chart?.ChartControl?.DoPropertyChanged(nameof(Visible)); Changed(); }
        }

        internal void Changed() => Chart?.ChartControl?.Invalidate();
    }

    public class ChartSeriesCollection : Collection<ChartSeries>
    {
        private readonly ChartXy _owner;
        internal ChartSeriesCollection(ChartXy owner) { _owner = owner; }
        public ChartSeries this[string name] => this.FirstOrDefault(s => s.Name == name);
        protected override void InsertItem(int index, ChartSeries item) { item.Chart = _owner; base.InsertItem(index, item); _owner.Changed(); }
        protected override void SetItem(int index, ChartSeries item) { item.Chart = _owner; base.SetItem(index, item); _owner.Changed(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); _owner.Changed(); }
        protected override void ClearItems() { base.ClearItems(); _owner.Changed(); }
    }

    /// <summary>Text placed on a chart.</summary>
    public class ChartNote
    {
        public ChartNote() { }
        public ChartNote(string name) { Name = name; }
        public string Name { get; set; }
        public string Text { get; set; }
        public bool Visible { get; set; } = true;
        public ChartTitleVisualStyle ChartTitleVisualStyle { get; set; } = new ChartTitleVisualStyle();
    }

    public class ChartTitle : ChartNote
    {
        public ChartTitle() { }
        public ChartTitle(string name) : base(name) { }
        public XyAlignment XyAlignment { get; set; }
        public bool EnableTextMarkup { get; set; }
        public RotateDegrees RotateDegrees { get; set; }
    }

    public class ChartTitleCollection : Collection<ChartTitle>
    {
        public ChartTitle this[string name] => this.FirstOrDefault(t => t.Name == name);
    }

    public class ChartGridLines
    {
        public bool Visible { get; set; } = true;
        public ChartGridLinesVisualStyle GridLinesVisualStyle { get; set; } = new ChartGridLinesVisualStyle();
    }

    public class ChartAxis
    {
        public ChartTitle Title { get; set; } = new ChartTitle();
        public ChartGridLines MajorGridLines { get; set; } = new ChartGridLines();
        public ChartGridLines MinorGridLines { get; set; } = new ChartGridLines();
        public AxisAlignment AxisAlignment { get; set; }
        public bool UseAlternateBackground { get; set; }
        public int AxisMargins { get; set; }
        public int AxisNearMargin { get; set; }
        public object MinValue { get; set; }
        public object MaxValue { get; set; }
        public ChartAxisVisualStyle ChartAxisVisualStyle { get; set; } = new ChartAxisVisualStyle();
        public bool Visible { get; set; } = true;
    }

    public class ChartCrosshair
    {
        public CrosshairLabelMode CrosshairLabelMode { get; set; }
        public CrosshairValueVisualStyle CrosshairLabelVisualStyle { get; set; } = new CrosshairValueVisualStyle();
        public CrosshairVisualStyle CrosshairVisualStyle { get; set; } = new CrosshairVisualStyle();
        public bool ShowValueXLabels { get; set; }
        public bool ShowValueXLine { get; set; }
        public bool ShowValueYLabels { get; set; }
        public bool ShowValueYLine { get; set; }
        public bool ShowCrosshairLabels { get; set; }
        public bool ShowCrosshairLabelMarkers { get; set; }
        public bool ShowGroupHeaders { get; set; }
        public bool HighlightPoints { get; set; }
    }

    /// <summary>One entry of a legend: a series with its check box.</summary>
    public class ChartLegendItem
    {
        internal ChartLegendItem(ChartSeries series) { Series = series; }
        internal ChartSeries Series { get; }
        public string Name => Series.LegendText ?? Series.Name;
        public Rectangle Bounds { get; internal set; }

        /// <summary>Checked while the series shows.</summary>
        public CheckState CheckState
        {
            get => Series.Visible ? CheckState.Checked : CheckState.Unchecked;
            set => Series.Visible = value != CheckState.Unchecked;
        }
    }

    public class ChartLegend
    {
        private readonly ChartContainer _owner;
        internal ChartLegend(ChartContainer owner) { _owner = owner; }

        public bool Visible { get; set; } = true;
        public Alignment Alignment { get; set; }
        public Direction Direction { get; set; }
        public Placement Placement { get; set; }
        public double MaxHorizontalPct { get; set; }
        public bool AlignVerticalItems { get; set; }
        public LegendTrackingMode TrackingMode { get; set; }
        public bool ShowCheckBoxes { get; set; }
        public bool ShowPieSeriesCheckBoxes { get; set; }
        public bool ShowPieSeriesPointCheckBoxes { get; set; }
        public bool ShowPieRingsInLegend { get; set; }
        public bool ShowPieRingCheckBoxes { get; set; }
        public ChartLegendVisualStyles ChartLegendVisualStyles { get; set; } = new ChartLegendVisualStyles();
        public ChartLegendItemVisualStyles ChartLegendItemVisualStyles { get; set; } = new ChartLegendItemVisualStyles();

        private readonly List<ChartLegendItem> _items = new List<ChartLegendItem>();

        /// <summary>One item a series of the chart, in series order.</summary>
        public List<ChartLegendItem> LegendItems
        {
            get
            {
                var series = (_owner as ChartXy)?.ChartSeries.ToList() ?? new List<ChartSeries>();
                _items.RemoveAll(i => !series.Contains(i.Series));
                _items.RemoveAll(i => !i.Series.ShowInLegend);
                foreach (var s in series.Where(s => s.ShowInLegend && _items.All(i => i.Series != s))) _items.Add(new ChartLegendItem(s));
                _items.Sort((a, b) => series.IndexOf(a.Series).CompareTo(series.IndexOf(b.Series)));
                return _items;
            }
        }
    }

    /// <summary>What charts and the chart panel share: name, titles, legend, styles.</summary>
    public abstract class ChartContainer
    {
        protected ChartContainer() { Legend = new ChartLegend(this); }

        public string Name { get; set; }
        public object Tag { get; set; }
        public bool Visible { get; set; } = true;
        public string EmptyText { get; set; }
        public bool EnableSelection { get; set; }
        public bool MatrixAlignEndRow { get; set; }
        public ChartTitleCollection Titles { get; } = new ChartTitleCollection();
        public ChartLegend Legend { get; }
        public ContainerVisualStyles ContainerVisualStyles { get; set; } = new ContainerVisualStyles();
        internal ChartContainer Parent { get; set; }
        internal Rectangle Bounds { get; set; }

        internal ChartControl ChartControl => this is ChartPanel p ? p.Control : Parent?.ChartControl;

        internal void Changed() => ChartControl?.Invalidate();
    }

    /// <summary>A chart with X and Y axes and its series.</summary>
    public class ChartXy : ChartContainer
    {
        public ChartXy() { ChartSeries = new ChartSeriesCollection(this); }
        public ChartXy(string name) : this() { Name = name; }

        public ChartSeriesCollection ChartSeries { get; }
        public ChartAxis AxisX { get; set; } = new ChartAxis();
        public ChartAxis AxisY { get; set; } = new ChartAxis();
        public ChartCrosshair ChartCrosshair { get; set; } = new ChartCrosshair();
        public ChartSeriesVisualStyle ChartSeriesVisualStyle { get; set; } = new ChartSeriesVisualStyle();
        public ChartXyVisualStyle ChartVisualStyle { get; set; } = new ChartXyVisualStyle();
        public DataLabelVisualStyle DataLabelVisualStyle { get; set; } = new DataLabelVisualStyle();
        public Color[] CustomPalette { get; set; }
        public PaletteGroup PaletteGroup { get; set; }
        public BarFillRange BarFillRange { get; set; }
        public BarLabelPosition BarLabelPosition { get; set; }
        public SeriesType AutoGenSeriesType { get; set; }
        public Tbool BarShadingEnabled { get; set; }
        public Tbool BarShowAsHistogram { get; set; }
        public double BarWidthRatio { get; set; }
        public double BarSpacingRatio { get; set; }
        public int BarSpacing { get; set; }
        public bool EnableEmptyValues { get; set; }
        public PointLabelDisplayMode PointLabelDisplayMode { get; set; }
    }

    public class ChartContainerCollection : Collection<ChartContainer>
    {
        private readonly ChartPanel _owner;
        internal ChartContainerCollection(ChartPanel owner) { _owner = owner; }
        public ChartContainer this[string name] => this.FirstOrDefault(c => c.Name == name);

        /// <summary>The container at the index (an Object, so that callers reach the members of the chart it is).</summary>
        public new object this[int index] { get => base[index]; set => base[index] = (ChartContainer)value; }
        protected override void InsertItem(int index, ChartContainer item) { item.Parent = _owner; base.InsertItem(index, item); _owner.Changed(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); _owner.Changed(); }
        protected override void ClearItems() { base.ClearItems(); _owner.Changed(); }
    }

    /// <summary>The panel of a chart control: the charts it lays out.</summary>
    public class ChartPanel : ChartContainer
    {
        internal ChartPanel(ChartControl control) { Control = control; ChartContainers = new ChartContainerCollection(this); }
        internal ChartControl Control { get; }

        public ChartContainerCollection ChartContainers { get; }
        public ContainerLayout ContainerLayout { get; set; }
        public AutoSizeMode AutoSizeMode { get; set; }
        public ChartPanelVisualStyle ChartPanelVisualStyle { get; set; } = new ChartPanelVisualStyle();
        public DefaultVisualStyles DefaultVisualStyles { get; set; } = new DefaultVisualStyles();
    }

    public class LegendItemCheckedChangedEventArgs : EventArgs
    {
        public LegendItemCheckedChangedEventArgs(ChartLegendItem item) { LegendItem = item; }
        public ChartLegendItem LegendItem { get; }
    }
}
