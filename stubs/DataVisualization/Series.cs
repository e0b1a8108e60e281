// Stand-in for the WinForms chart library (System.Windows.Forms.DataVisualization), written from the program's
// callers, because Mono's own is not implemented: a series and its points. They hold what they are given; the
// chart draws them.
using System.Drawing;

namespace System.Windows.Forms.DataVisualization.Charting
{
    /// <summary>A point of a series: an X value and its Y values, with the look that overrides its series'.</summary>
    public class DataPoint
    {
        public DataPoint(double xValue, double yValue) : this(xValue, new[] { yValue }) { }

        public DataPoint(double xValue, double[] yValues)
        {
            XValue = xValue;
            YValues = yValues;
        }

        internal Series Series { get; set; }
        public double XValue { get; set; }
        public double[] YValues { get; set; }
        public Color Color { get; set; } = Color.Empty;
        public int MarkerSize { get; set; } = -1;
        public int MarkerBorderWidth { get; set; } = -1;
        public bool IsVisibleInLegend { get; set; } = true;
        public MarkerStyle MarkerStyle { get; set; } = MarkerStyle.None;
        public Color MarkerColor { get; set; } = Color.Empty;
        public Color MarkerBorderColor { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Empty;
        public string Label { get; set; } = string.Empty;
        public Color LabelForeColor { get; set; } = Color.Black;
    }

    /// <summary>A series: its points, how they are drawn, and the chart area and legend it belongs to.</summary>
    public class Series : ChartNamedElement
    {
        public Series() { Points = new DataPointCollection(this); }

        public Series(string name) : this() { Name = name; }

        /// <summary>A series of the given name whose points hold the given number of Y values (the callers give one).</summary>
        public Series(string name, int yValues) : this(name) { }

        public DataPointCollection Points { get; }
        public SeriesChartType ChartType { get; set; } = SeriesChartType.Line;
        public string ChartArea { get; set; } = string.Empty;
        public string Legend { get; set; } = string.Empty;
        public string LegendText { get; set; } = string.Empty;
        public bool IsVisibleInLegend { get; set; } = true;
        public Color Color { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Empty;
        public int BorderWidth { get; set; } = 1;
        public ChartDashStyle BorderDashStyle { get; set; } = ChartDashStyle.Solid;
        public MarkerStyle MarkerStyle { get; set; } = MarkerStyle.None;
        public int MarkerSize { get; set; } = 5;
        public Color MarkerColor { get; set; } = Color.Empty;
        public Color MarkerBorderColor { get; set; } = Color.Empty;
        public int MarkerBorderWidth { get; set; } = 1;
    }
}
