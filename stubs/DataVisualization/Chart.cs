// Stand-in for the WinForms chart library (System.Windows.Forms.DataVisualization), written from the program's
// callers, because Mono's own is not implemented: the chart control. It lays out its titles, legends and chart
// areas, and draws a plain picture: each area's axes with grids and labels, the series of the area scaled to the
// axes (lines, points or columns), cursors, annotations and legends. SaveImage writes that picture; Printing
// previews it.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public class Chart : Control, ISupportInitialize
    {
        private static readonly Color[] Palette = { Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.DarkOrange, Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.SlateGray };
        private readonly List<Tuple<Legend, RectangleF, List<Tuple<string, Color, Series>>>> legendLayout = new List<Tuple<Legend, RectangleF, List<Tuple<string, Color, Series>>>>();
        private readonly List<Tuple<Title, RectangleF>> titleLayout = new List<Tuple<Title, RectangleF>>();

        public Chart()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw
                | ControlStyles.SupportsTransparentBackColor, true);
            BackColor = Color.White;
            Series = new ChartNamedElementCollection<Series>(this, "Series");
            ChartAreas = new ChartNamedElementCollection<ChartArea>(this, "ChartArea");
            Legends = new ChartNamedElementCollection<Legend>(this, "Legend");
            Titles = new ChartNamedElementCollection<Title>(this, "Title");
            Annotations = new ChartNamedElementCollection<Annotation>(this, "Annotation");
            Printing = new PrintingManager(this);
        }

        public ChartNamedElementCollection<Series> Series { get; }
        public ChartNamedElementCollection<ChartArea> ChartAreas { get; }
        public ChartNamedElementCollection<Legend> Legends { get; }
        public ChartNamedElementCollection<Title> Titles { get; }
        public ChartNamedElementCollection<Annotation> Annotations { get; }
        public PrintingManager Printing { get; }
        public Color BorderlineColor { get; set; } = Color.Black;
        public ChartDashStyle BorderlineDashStyle { get; set; } = ChartDashStyle.NotSet;
        public int BorderlineWidth { get; set; } = 1;

        public void BeginInit() { }
        public void EndInit() => Invalidate();

        /// <summary>Draws the annotations again where they now stand.</summary>
        public void UpdateAnnotations() => Invalidate();

        /// <summary>Writes the chart's picture, at the control's size, as a PNG image (the one format the callers ask for).</summary>
        public void SaveImage(Stream imageStream, ChartImageFormat format)
        {
            using (var bitmap = new Bitmap(Math.Max(Width, 1), Math.Max(Height, 1)))
            {
                using (var g = Graphics.FromImage(bitmap)) Draw(g, new Rectangle(0, 0, bitmap.Width, bitmap.Height));
                bitmap.Save(imageStream, ImageFormat.Png);
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Draw(e.Graphics, ClientRectangle);
            base.OnPaint(e);
        }

        internal Color ColorOf(Series series)
        {
            if (!series.Color.IsEmpty) return series.Color;
            return Palette[Math.Max(0, Series.IndexOf(series)) % Palette.Length];
        }

        /// <summary>Places the titles, the legends and the chart areas' plots in the given bounds.</summary>
        internal void Arrange(Rectangle bounds)
        {
            var free = RectangleF.Inflate(bounds, -4, -4);
            titleLayout.Clear();
            foreach (var title in Titles.Where(t => t.Visible && !string.IsNullOrEmpty(t.Text)))
            {
                var size = TextRenderer.MeasureText(title.Text, title.Font);
                bool bottom = title.Docking == Docking.Bottom;
                var rect = new RectangleF(free.Left, bottom ? free.Bottom - size.Height : free.Top, free.Width, size.Height);
                titleLayout.Add(Tuple.Create(title, rect));
                free = bottom ? new RectangleF(free.Left, free.Top, free.Width, free.Height - size.Height)
                              : new RectangleF(free.Left, free.Top + size.Height, free.Width, free.Height - size.Height);
            }

            legendLayout.Clear();
            foreach (var legend in Legends.Where(l => l.Enabled))
            {
                bool first = Legends[0] == legend;
                var items = Series.Where(s => s.IsVisibleInLegend && (s.Legend == legend.Name || (first && Legends.FindByName(s.Legend) == null)))
                    .Select(s => Tuple.Create(string.IsNullOrEmpty(s.LegendText) ? s.Name : s.LegendText, ColorOf(s), s))
                    .Concat(legend.CustomItems.Select(i => Tuple.Create(i.Name, i.Color.IsEmpty ? i.MarkerColor : i.Color, (Series)null))).ToList();
                if (items.Count == 0) continue;
                int rowHeight = TextRenderer.MeasureText("Ag", legend.Font).Height + 2;
                float width = Math.Min(free.Width / 3, items.Max(i => TextRenderer.MeasureText(i.Item1 ?? string.Empty, legend.Font).Width) + 30);
                float height = Math.Min(free.Height, rowHeight * items.Count + 6);
                RectangleF rect;
                switch (legend.Docking)
                {
                    case Docking.Left: rect = new RectangleF(free.Left, free.Top, width, height); free = new RectangleF(free.Left + width, free.Top, free.Width - width, free.Height); break;
                    case Docking.Top: rect = new RectangleF(free.Left, free.Top, width, height); free = new RectangleF(free.Left, free.Top + height, free.Width, free.Height - height); break;
                    case Docking.Bottom: rect = new RectangleF(free.Left, free.Bottom - height, width, height); free = new RectangleF(free.Left, free.Top, free.Width, free.Height - height); break;
                    default: rect = new RectangleF(free.Right - width, free.Top, width, height); free = new RectangleF(free.Left, free.Top, free.Width - width, free.Height); break;
                }
                legendLayout.Add(Tuple.Create(legend, rect, items));
            }

            var areas = ChartAreas.ToList();
            for (int i = 0; i < areas.Count; i++)
            {
                var area = areas[i];
                var rect = new RectangleF(free.Left, free.Top + i * free.Height / areas.Count, free.Width, free.Height / areas.Count);
                int labelHeight = TextRenderer.MeasureText("0", Font).Height;
                float left = 8 + LabelWidth(area.AxisY) + (string.IsNullOrEmpty(area.AxisY.Title) ? 0 : TextRenderer.MeasureText(area.AxisY.Title, area.AxisY.TitleFont).Height + 4);
                float bottom = 8 + labelHeight + (string.IsNullOrEmpty(area.AxisX.Title) ? 0 : TextRenderer.MeasureText(area.AxisX.Title, area.AxisX.TitleFont).Height + 4);
                area.PlotRectangle = new RectangleF(rect.Left + left, rect.Top + 8, Math.Max(1, rect.Width - left - 16), Math.Max(1, rect.Height - bottom - 8));
            }
        }

        private float LabelWidth(Axis axis)
        {
            var range = axis.ScaleRange();
            return axis.MajorSteps(range).Select(v => TextRenderer.MeasureText(axis.Label(v), Font).Width).DefaultIfEmpty(0).Max();
        }

        /// <summary>Draws the chart in the given bounds.</summary>
        internal void Draw(Graphics g, Rectangle bounds)
        {
            using (var back = new SolidBrush(BackColor)) g.FillRectangle(back, bounds);
            Arrange(bounds);
            g.SmoothingMode = SmoothingMode.AntiAlias;
            if (BorderlineWidth > 0 && BorderlineDashStyle != ChartDashStyle.NotSet)
                using (var pen = NewPen(BorderlineColor, BorderlineWidth, BorderlineDashStyle)) g.DrawRectangle(pen, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1);
            foreach (var t in titleLayout)
                using (var brush = new SolidBrush(t.Item1.ForeColor)) g.DrawString(t.Item1.Text, t.Item1.Font, brush, t.Item2, new StringFormat { Alignment = StringAlignment.Center });
            foreach (var area in ChartAreas) DrawArea(g, area);
            foreach (var annotation in Annotations.Where(a => a.Visible)) DrawAnnotation(g, annotation, bounds);
            foreach (var l in legendLayout) DrawLegend(g, l.Item1, l.Item2, l.Item3);
        }

        private void DrawArea(Graphics g, ChartArea area)
        {
            var plot = area.PlotRectangle;
            var xr = area.AxisX.ScaleRange();
            var yr = area.AxisY.ScaleRange();
            if (!area.BackColor.IsEmpty) using (var b = new SolidBrush(area.BackColor)) g.FillRectangle(b, plot);
            DrawGrid(g, area.AxisX, plot, xr);
            DrawGrid(g, area.AxisY, plot, yr);
            using (var pen = new Pen(area.BorderColor.IsEmpty ? Color.Black : area.BorderColor)) g.DrawRectangle(pen, plot.X, plot.Y, plot.Width, plot.Height);

            var state = g.Save();
            g.SetClip(plot);
            foreach (var series in area.SeriesOfArea()) DrawSeries(g, series, area, plot, xr, yr);
            DrawCursor(g, area.CursorX, area.AxisX, plot, xr);
            DrawCursor(g, area.CursorY, area.AxisY, plot, yr);
            g.Restore(state);
        }

        private void DrawGrid(Graphics g, Axis axis, RectangleF plot, Tuple<double, double> range)
        {
            float Pixel(double v) => (float)(axis.IsX ? plot.Left + (v - range.Item1) / (range.Item2 - range.Item1) * plot.Width
                                                      : plot.Bottom - (v - range.Item1) / (range.Item2 - range.Item1) * plot.Height);
            if (axis.MinorGrid.Enabled && axis.IsLogarithmic)
                using (var pen = new Pen(axis.MinorGrid.LineColor))
                    for (double d = Math.Floor(range.Item1); d < range.Item2; d++)
                        for (int k = 2; k < 10; k++)
                        {
                            double v = d + Math.Log10(k);
                            if (v <= range.Item1 || v >= range.Item2) continue;
                            float p = Pixel(v);
                            if (axis.IsX) g.DrawLine(pen, p, plot.Top, p, plot.Bottom); else g.DrawLine(pen, plot.Left, p, plot.Right, p);
                        }
            using (var pen = new Pen(axis.MajorGrid.LineColor))
            using (var brush = new SolidBrush(ForeColor))
                foreach (double v in axis.MajorSteps(range))
                {
                    float p = Pixel(v);
                    string label = axis.Label(v);
                    var size = g.MeasureString(label, Font);
                    if (axis.IsX)
                    {
                        if (axis.MajorGrid.Enabled) g.DrawLine(pen, p, plot.Top, p, plot.Bottom);
                        g.DrawString(label, Font, brush, p - size.Width / 2, plot.Bottom + 3);
                    }
                    else
                    {
                        if (axis.MajorGrid.Enabled) g.DrawLine(pen, plot.Left, p, plot.Right, p);
                        g.DrawString(label, Font, brush, plot.Left - size.Width - 3, p - size.Height / 2);
                    }
                }
            if (string.IsNullOrEmpty(axis.Title)) return;
            using (var brush = new SolidBrush(ForeColor))
            {
                var size = g.MeasureString(axis.Title, axis.TitleFont);
                if (axis.IsX)
                    g.DrawString(axis.Title, axis.TitleFont, brush, plot.Left + (plot.Width - size.Width) / 2, plot.Bottom + 4 + Font.Height);
                else
                {
                    var state = g.Save();
                    g.TranslateTransform(plot.Left - LabelWidth(axis) - 8 - size.Height, plot.Top + (plot.Height + size.Width) / 2);
                    g.RotateTransform(-90);
                    g.DrawString(axis.Title, axis.TitleFont, brush, 0, 0);
                    g.Restore(state);
                }
            }
        }

        private void DrawSeries(Graphics g, Series series, ChartArea area, RectangleF plot, Tuple<double, double> xr, Tuple<double, double> yr)
        {
            var color = ColorOf(series);
            var points = series.Points.Where(p => p.YValues != null && p.YValues.Length > 0)
                .Select(p => Tuple.Create(p, new PointF(area.AxisX.DataToPixel(p.XValue, plot, xr), area.AxisY.DataToPixel(p.YValues[0], plot, yr))))
                .Where(t => !float.IsNaN(t.Item2.X) && !float.IsNaN(t.Item2.Y) && !float.IsInfinity(t.Item2.X) && !float.IsInfinity(t.Item2.Y)
                            && Math.Abs(t.Item2.X) < 1e6 && Math.Abs(t.Item2.Y) < 1e6).ToList();
            bool pointChart = series.ChartType == SeriesChartType.Point;
            if (!pointChart && points.Count > 1 && series.BorderWidth > 0)
                using (var pen = NewPen(color, series.BorderWidth, series.BorderDashStyle))
                    g.DrawLines(pen, points.Select(t => t.Item2).ToArray());
            var markerColor = series.MarkerColor.IsEmpty ? color : series.MarkerColor;
            foreach (var t in points)
            {
                var p = t.Item1;
                var style = p.MarkerStyle != MarkerStyle.None ? p.MarkerStyle : series.MarkerStyle != MarkerStyle.None ? series.MarkerStyle : pointChart ? MarkerStyle.Circle : MarkerStyle.None;
                if (style != MarkerStyle.None)
                    DrawMarker(g, style, t.Item2, p.MarkerSize >= 0 ? p.MarkerSize : series.MarkerSize,
                               !p.MarkerColor.IsEmpty ? p.MarkerColor : !p.Color.IsEmpty ? p.Color : markerColor,
                               !p.MarkerBorderColor.IsEmpty ? p.MarkerBorderColor : series.MarkerBorderColor,
                               p.MarkerBorderWidth >= 0 ? p.MarkerBorderWidth : series.MarkerBorderWidth);
                if (!string.IsNullOrEmpty(p.Label))
                    using (var brush = new SolidBrush(p.LabelForeColor)) g.DrawString(p.Label, Font, brush, t.Item2.X + 4, t.Item2.Y - Font.Height);
            }
        }

        private static void DrawMarker(Graphics g, MarkerStyle style, PointF at, int size, Color fill, Color border, int borderWidth)
        {
            if (size <= 0) return;
            var rect = new RectangleF(at.X - size / 2f, at.Y - size / 2f, size, size);
            using (var brush = new SolidBrush(fill))
            using (var pen = new Pen(border.IsEmpty ? fill : border, Math.Max(1, borderWidth)))
                switch (style)
                {
                    case MarkerStyle.Square:
                        g.FillRectangle(brush, rect); g.DrawRectangle(pen, rect.X, rect.Y, rect.Width, rect.Height); break;
                    case MarkerStyle.Cross:
                        g.DrawLine(pen, rect.Left, rect.Top, rect.Right, rect.Bottom); g.DrawLine(pen, rect.Left, rect.Bottom, rect.Right, rect.Top); break;
                    default:
                        g.FillEllipse(brush, rect); g.DrawEllipse(pen, rect); break;
                }
        }

        private static void DrawCursor(Graphics g, Cursor cursor, Axis axis, RectangleF plot, Tuple<double, double> range)
        {
            if (double.IsNaN(cursor.Position) || cursor.LineWidth <= 0) return;
            double t = (cursor.Position - range.Item1) / (range.Item2 - range.Item1);
            using (var pen = new Pen(cursor.LineColor, cursor.LineWidth))
                if (axis.IsX) { float x = (float)(plot.Left + t * plot.Width); g.DrawLine(pen, x, plot.Top, x, plot.Bottom); }
                else { float y = (float)(plot.Bottom - t * plot.Height); g.DrawLine(pen, plot.Left, y, plot.Right, y); }
        }

        private ChartArea AreaOf(Annotation annotation)
        {
            string name = (annotation.AxisXName ?? string.Empty).Split('\\')[0];
            return ChartAreas.FindByName(name) ?? ChartAreas.FindByName(annotation.ClipToChartArea) ?? ChartAreas.FirstOrDefault();
        }

        private void DrawAnnotation(Graphics g, Annotation annotation, Rectangle bounds)
        {
            var area = AreaOf(annotation);
            RectangleF rect;
            if (annotation.AnchorDataPoint?.Series != null && area != null)
            {
                var p = annotation.AnchorDataPoint;
                var plot = area.PlotRectangle;
                float x = area.AxisX.DataToPixel(p.XValue, plot, area.AxisX.ScaleRange()) + (float)(annotation.AnchorOffsetX * bounds.Width / 100);
                float y = area.AxisY.DataToPixel(p.YValues[0], plot, area.AxisY.ScaleRange());
                var size = g.MeasureString((annotation as TextAnnotation)?.Text ?? string.Empty, annotation.Font);
                rect = new RectangleF(x - size.Width / 2, y - size.Height, size.Width, size.Height);
            }
            else if (!string.IsNullOrEmpty(annotation.AxisXName) && area != null)
            {
                if (double.IsNaN(annotation.X) || double.IsNaN(annotation.Y)) return;
                var plot = area.PlotRectangle;
                var xr = area.AxisX.ScaleRange();
                var yr = area.AxisY.ScaleRange();
                float x0 = area.AxisX.DataToPixel(annotation.X, plot, xr), y0 = area.AxisY.DataToPixel(annotation.Y, plot, yr);
                float w = double.IsNaN(annotation.Width) ? 0 : annotation.IsSizeAlwaysRelative ? (float)(annotation.Width * bounds.Width / 100) : area.AxisX.DataToPixel(annotation.X + annotation.Width, plot, xr) - x0;
                float h = double.IsNaN(annotation.Height) ? 0 : annotation.IsSizeAlwaysRelative ? (float)(annotation.Height * bounds.Height / 100) : y0 - area.AxisY.DataToPixel(annotation.Y + annotation.Height, plot, yr);
                rect = new RectangleF(x0, y0 - h, w, h);
            }
            else
            {
                if (double.IsNaN(annotation.X) || double.IsNaN(annotation.Y)) return;
                rect = new RectangleF((float)(annotation.X * bounds.Width / 100), (float)(annotation.Y * bounds.Height / 100),
                                      (float)((double.IsNaN(annotation.Width) ? 0 : annotation.Width) * bounds.Width / 100),
                                      (float)((double.IsNaN(annotation.Height) ? 0 : annotation.Height) * bounds.Height / 100));
            }
            if (float.IsNaN(rect.X) || float.IsNaN(rect.Y) || float.IsNaN(rect.Width) || float.IsNaN(rect.Height)) return;
            var state = g.Save();
            if (area != null && annotation.ClipToChartArea == area.Name) g.SetClip(area.PlotRectangle);
            using (var pen = NewPen(annotation.LineColor, annotation.LineWidth, annotation.LineDashStyle))
            {
                var plot = area?.PlotRectangle ?? bounds;
                if (annotation is VerticalLineAnnotation) g.DrawLine(pen, rect.X, plot.Top, rect.X, plot.Bottom);
                else if (annotation is HorizontalLineAnnotation) g.DrawLine(pen, plot.Left, rect.Y, plot.Right, rect.Y);
                else if (annotation is EllipseAnnotation)
                {
                    if (!annotation.BackColor.IsEmpty) using (var b = new SolidBrush(annotation.BackColor)) g.FillEllipse(b, rect);
                    if (annotation.LineWidth > 0) g.DrawEllipse(pen, rect.X, rect.Y, rect.Width, rect.Height);
                }
                else if (annotation is RectangleAnnotation)
                {
                    if (!annotation.BackColor.IsEmpty) using (var b = new SolidBrush(annotation.BackColor)) g.FillRectangle(b, rect);
                    if (annotation.LineWidth > 0) g.DrawRectangle(pen, rect.X, rect.Y, rect.Width, rect.Height);
                }
            }
            if (annotation is TextAnnotation text && !string.IsNullOrEmpty(text.Text))
                using (var brush = new SolidBrush(annotation.ForeColor)) g.DrawString(text.Text, annotation.Font, brush, rect.Location);
            g.Restore(state);
        }

        private static void DrawLegend(Graphics g, Legend legend, RectangleF rect, List<Tuple<string, Color, Series>> items)
        {
            if (!legend.BackColor.IsEmpty) using (var b = new SolidBrush(legend.BackColor)) g.FillRectangle(b, rect);
            if (!legend.BorderColor.IsEmpty) using (var pen = new Pen(legend.BorderColor)) g.DrawRectangle(pen, rect.X, rect.Y, rect.Width, rect.Height);
            float rowHeight = (rect.Height - 6) / Math.Max(1, items.Count);
            float y = rect.Top + 3;
            using (var brush = new SolidBrush(Color.Black))
                foreach (var item in items)
                {
                    using (var swatch = new SolidBrush(item.Item2.IsEmpty ? Color.Gray : item.Item2))
                        g.FillRectangle(swatch, rect.Left + 4, y + rowHeight / 2 - 4, 16, 8);
                    g.DrawString(item.Item1 ?? string.Empty, legend.Font, brush, rect.Left + 24, y);
                    y += rowHeight;
                }
        }

        private static Pen NewPen(Color color, int width, ChartDashStyle style)
        {
            var pen = new Pen(color, Math.Max(1, width));
            switch (style)
            {
                case ChartDashStyle.Dash: pen.DashStyle = DashStyle.Dash; break;
                case ChartDashStyle.DashDot: pen.DashStyle = DashStyle.DashDot; break;
                case ChartDashStyle.DashDotDot: pen.DashStyle = DashStyle.DashDotDot; break;
                case ChartDashStyle.Dot: pen.DashStyle = DashStyle.Dot; break;
            }
            return pen;
        }
    }

    /// <summary>Prints the chart's picture on a page; PrintPreview shows the page first.</summary>
    public class PrintingManager
    {
        private readonly Chart chart;

        internal PrintingManager(Chart chart) { this.chart = chart; }

        public void PrintPreview()
        {
            using (var document = new PrintDocument())
            using (var dialog = new PrintPreviewDialog { Document = document })
            {
                document.PrintPage += (s, e) =>
                {
                    var bounds = e.MarginBounds;
                    var state = e.Graphics.Save();
                    e.Graphics.TranslateTransform(bounds.X, bounds.Y);
                    chart.Draw(e.Graphics, new Rectangle(0, 0, Math.Min(bounds.Width, Math.Max(chart.Width, 1)), Math.Min(bounds.Height, Math.Max(chart.Height, 1))));
                    e.Graphics.Restore(state);
                };
                dialog.ShowDialog(chart.FindForm());
            }
        }
    }
}
