// Stand-in for the DevComponents library, written from its callers: the chart control. It draws each visible
// XY chart of its panel plainly (titles, a framed plot scaled to the data, series as lines, points or bars,
// a legend with check boxes), shows and hides a series when its legend check box is clicked, and raises
// LegendItemCheckedChanged and PropertyChanged where that happens.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar.Charts.Style;

namespace DevComponents.DotNetBar.Charts
{
    /// <summary>The print helper of a chart (prints the chart on a page); the program only makes one.</summary>
    public class ChartPrint
    {
        private readonly ChartControl chartControl;
        /// <summary>
        /// Here the helper only keeps the control and has nothing to print with, unlike the library
        /// class, which prints the chart.
        /// </summary>
        public ChartPrint(ChartControl chartControl) { this.chartControl = chartControl; }
    }

    [ToolboxItem(true)]
    public class ChartControl : Control, INotifyPropertyChanged
    {
        /// <summary>
        /// Any palette group other than Custom falls back to this one fixed list in this stub,
        /// whereas the library gives each of its palette groups its own colors.
        /// </summary>
        private static readonly Color[] Palette = { Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.DarkOrange, Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.SlateGray };

        public ChartControl()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw
                | ControlStyles.SupportsTransparentBackColor, true);
            ChartPanel = new ChartPanel(this);
        }

        public ChartPanel ChartPanel { get; }
        public DefaultVisualStyles DefaultVisualStyles { get; set; } = new DefaultVisualStyles();
        /// <summary>
        /// The stub only stores the key and never reads it, while the library's controls check it
        /// for their license.
        /// </summary>
        public string LicenseKey { get; set; }

        public event PropertyChangedEventHandler PropertyChanged;
        public event EventHandler<LegendItemCheckedChangedEventArgs> LegendItemCheckedChanged;

        internal void DoPropertyChanged(string name)
        {
            Invalidate();
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name));
        }

        private static double? Number(object v)
        {
            if (v == null || v is DBNull) return null;
            if (v is DateTime d) return d.ToOADate();
            try { return Convert.ToDouble(v); } catch (FormatException) { return null; } catch (InvalidCastException) { return null; }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            var area = ClientRectangle;
            foreach (var t in ChartPanel.Titles.Where(t => t.Visible && !string.IsNullOrEmpty(t.Text)))
                area = DrawTitle(g, t, area);
            var charts = ChartPanel.ChartContainers.OfType<ChartXy>().Where(c => c.Visible).ToList();
            if (charts.Count == 0) return;
            // This stub treats only a horizontal layout apart and stacks the charts vertically for
            // every other layout, Matrix included, while the library arranges a Matrix layout in
            // rows and columns.
            bool horizontal = ChartPanel.ContainerLayout == ContainerLayout.Horizontal;
            for (int i = 0; i < charts.Count; i++)
            {
                var r = horizontal
                    ? new Rectangle(area.X + area.Width * i / charts.Count, area.Y, area.Width / charts.Count, area.Height)
                    : new Rectangle(area.X, area.Y + area.Height * i / charts.Count, area.Width, area.Height / charts.Count);
                charts[i].Bounds = r;
                DrawChart(g, charts[i], r);
            }
        }

        private Rectangle DrawTitle(Graphics g, ChartNote t, Rectangle area)
        {
            var font = t.ChartTitleVisualStyle.Font ?? Font;
            int h = TextRenderer.MeasureText(g, t.Text, font).Height + 4;
            var color = t.ChartTitleVisualStyle.TextColor.IsEmpty ? ForeColor : t.ChartTitleVisualStyle.TextColor;
            TextRenderer.DrawText(g, t.Text, font, new Rectangle(area.X, area.Y, area.Width, h), color, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            return Rectangle.FromLTRB(area.X, area.Y + h, area.Right, area.Bottom);
        }

        private void DrawChart(Graphics g, ChartXy chart, Rectangle area)
        {
            foreach (var t in chart.Titles.Where(t => t.Visible && !string.IsNullOrEmpty(t.Text)))
                area = DrawTitle(g, t, area);
            var series = chart.ChartSeries.ToList();
            int legendHeight = chart.Legend.Visible && series.Count > 0 ? Font.Height + 6 : 0;
            var plot = Rectangle.FromLTRB(area.X + 40, area.Y + 8, area.Right - 10, area.Bottom - 20 - legendHeight);
            if (plot.Width <= 0 || plot.Height <= 0) return;
            var back = chart.ChartVisualStyle.Background;
            if (!back.IsEmpty) using (var b = new SolidBrush(back.Color1)) g.FillRectangle(b, plot);
            g.DrawRectangle(SystemPens.ControlDark, plot);

            var shown = series.Where(s => s.Visible).ToList();
            var categories = shown.SelectMany(s => s.SeriesPoints).Select(p => p.ValueX).Where(x => x != null && Number(x) == null).Select(Convert.ToString).Distinct().ToList();
            double X(SeriesPoint p) => Number(p.ValueX) ?? categories.IndexOf(Convert.ToString(p.ValueX));
            var points = shown.SelectMany(s => s.SeriesPoints).Where(p => !p.IsEmpty && Number(p.ValueY[0]) != null).ToList();
            if (points.Count > 0)
            {
                double minX = points.Min(X), maxX = points.Max(X);
                double minY = Math.Min(0, points.Min(p => Number(p.ValueY[0]).Value)), maxY = points.Max(p => Number(p.ValueY[0]).Value);
                if (maxX <= minX) { minX -= 1; maxX += 1; }
                if (maxY <= minY) maxY = minY + 1;
                bool bars = shown.Any(s => s.SeriesType == SeriesType.VerticalBar || s.SeriesType == SeriesType.HorizontalBar);
                if (bars) { minX -= 0.5; maxX += 0.5; }
                PointF At(double x, double y) => new PointF(
                    (float)(plot.Left + (x - minX) / (maxX - minX) * plot.Width),
                    (float)(plot.Bottom - (y - minY) / (maxY - minY) * plot.Height));
                TextRenderer.DrawText(g, maxY.ToString("G4"), Font, new Point(area.X, plot.Top), ForeColor);
                TextRenderer.DrawText(g, minY.ToString("G4"), Font, new Point(area.X, plot.Bottom - Font.Height), ForeColor);
                for (int i = 0; i < shown.Count; i++)
                {
                    var s = shown[i];
                    var color = SeriesColor(chart, s);
                    var pts = s.SeriesPoints.Where(p => !p.IsEmpty && Number(p.ValueY[0]) != null).Select(p => At(X(p), Number(p.ValueY[0]).Value)).ToArray();
                    using (var pen = new Pen(color, Math.Max(1, s.ChartSeriesVisualStyle.LineStyle.LineWidth)))
                    using (var brush = new SolidBrush(color))
                    {
                        if (s.SeriesType == SeriesType.Line && pts.Length > 1) g.DrawLines(pen, pts);
                        else if (s.SeriesType == SeriesType.VerticalBar || s.SeriesType == SeriesType.HorizontalBar)
                        {
                            float w = Math.Max(2, plot.Width / (float)((maxX - minX) * Math.Max(1, shown.Count) * 1.5));
                            var zero = At(0, Math.Max(minY, 0)).Y;
                            foreach (var p in pts)
                                g.FillRectangle(brush, p.X - w * shown.Count / 2 + i * w, Math.Min(p.Y, zero), w, Math.Abs(zero - p.Y));
                        }
                        else foreach (var p in pts) g.FillEllipse(brush, p.X - 3, p.Y - 3, 6, 6);
                    }
                }
            }
            if (legendHeight > 0) DrawLegend(g, chart, new Rectangle(area.X, area.Bottom - legendHeight, area.Width, legendHeight));
        }

        private Color SeriesColor(ChartXy chart, ChartSeries s)
        {
            var style = s.ChartSeriesVisualStyle;
            if (!style.LineStyle.LineColor.IsEmpty) return style.LineStyle.LineColor;
            if (!style.BarVisualStyle.Background.IsEmpty) return style.BarVisualStyle.Background.Color1;
            var palette = chart.PaletteGroup == PaletteGroup.Custom && chart.CustomPalette?.Length > 0 ? chart.CustomPalette : Palette;
            return palette[Math.Max(0, chart.ChartSeries.IndexOf(s)) % palette.Length];
        }

        private void DrawLegend(Graphics g, ChartXy chart, Rectangle r)
        {
            int x = r.X + 4;
            foreach (var item in chart.Legend.LegendItems)
            {
                var text = item.Name ?? "";
                int w = TextRenderer.MeasureText(g, text, Font).Width + 34;
                item.Bounds = new Rectangle(x, r.Y, w, r.Height);
                int y = r.Y + (r.Height - 12) / 2;
                if (chart.Legend.ShowCheckBoxes)
                {
                    ControlPaint.DrawCheckBox(g, x, y, 12, 12, item.CheckState == CheckState.Checked ? ButtonState.Checked : ButtonState.Normal);
                    x += 14;
                }
                using (var b = new SolidBrush(SeriesColor(chart, item.Series))) g.FillRectangle(b, x, y, 12, 12);
                TextRenderer.DrawText(g, text, Font, new Point(x + 16, r.Y + 3), ForeColor);
                x += w;
            }
        }

        /// <summary>A click on a legend item's check box shows or hides its series.</summary>
        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (e.Button != MouseButtons.Left) return;
            foreach (var chart in ChartPanel.ChartContainers.OfType<ChartXy>().Where(c => c.Visible && c.Legend.Visible && c.Legend.ShowCheckBoxes))
            {
                var item = chart.Legend.LegendItems.FirstOrDefault(i => i.Bounds.Contains(e.Location));
                if (item == null) continue;
                item.CheckState = item.CheckState == CheckState.Checked ? CheckState.Unchecked : CheckState.Checked;
                LegendItemCheckedChanged?.Invoke(this, new LegendItemCheckedChangedEventArgs(item));
                return;
            }
        }
    }
}
