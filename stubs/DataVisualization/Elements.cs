// Stand-in for the WinForms chart library (System.Windows.Forms.DataVisualization), written from the program's
// callers, because Mono's own is not implemented: legends, titles, annotations and the enumerations the callers
// name. They hold their values; the chart draws them.
using System.Collections.ObjectModel;
using System.Drawing;

namespace System.Windows.Forms.DataVisualization.Charting
{
    /// <summary>
    /// Holds only three chart types, while the library's enumeration has many more. The numbers
    /// therefore differ from the library's (Line is 3 and Spline 4 there), so a stored or cast
    /// integer names another member here.
    /// </summary>
    public enum SeriesChartType { Point, Line, Spline }
    public enum ChartDashStyle { NotSet, Dash, DashDot, DashDotDot, Dot, Solid }
    public enum MarkerStyle { None, Square, Circle, Cross }
    public enum Docking { Top, Right, Bottom, Left }
    /// <summary>
    /// Lacks the library's None and InsideArea members, so OutsideArea is 0 here, where the library
    /// has it as 1.
    /// </summary>
    public enum TickMarkStyle { OutsideArea, AcrossAxis }
    public enum DateTimeIntervalType { Auto, Number }
    public enum LegendTableStyle { Auto, Tall }
    public enum TextOrientation { Auto, Rotated270 }
    public enum LegendItemOrder { Auto, SameAsSeriesOrder }
    public enum IntervalAutoMode { FixedCount, VariableCount }
    public enum ChartHatchStyle { None, DarkUpwardDiagonal }
    /// <summary>
    /// Holds only Png, so it is 0 here; in the library Jpeg comes first and Png is 1.
    /// </summary>
    public enum ChartImageFormat { Png }
    public enum LegendImageStyle { Rectangle, Marker }

    /// <summary>A legend: the series shown in it and its own items.</summary>
    public class Legend : ChartNamedElement
    {
        public LegendItemsCollection CustomItems { get; } = new LegendItemsCollection();
        public bool Enabled { get; set; } = true;
        public Docking Docking { get; set; } = Docking.Right;
        public StringAlignment Alignment { get; set; } = StringAlignment.Near;
        public string DockedToChartArea { get; set; } = "NotSet";
        public bool IsDockedInsideChartArea { get; set; } = true;
        public Font Font { get; set; } = new Font(FontFamily.GenericSansSerif, 8f);
        public string Title { get; set; } = string.Empty;
        public Font TitleFont { get; set; } = new Font(FontFamily.GenericSansSerif, 8f, FontStyle.Bold);
        public Color BackColor { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Empty;
        public Color ShadowColor { get; set; } = Color.Empty;
        public Color BackImageTransparentColor { get; set; } = Color.Empty;
        public bool InterlacedRows { get; set; }
        public Color InterlacedRowsColor { get; set; } = Color.Empty;
        public bool IsTextAutoFit { get; set; } = true;
        public int AutoFitMinFontSize { get; set; } = 7;
        public int TextWrapThreshold { get; set; } = 25;
        public bool IsEquallySpacedItems { get; set; }
        public LegendTableStyle TableStyle { get; set; }
        public LegendItemOrder LegendItemOrder { get; set; }
    }

    /// <summary>The legend's own items.</summary>
    public class LegendItemsCollection : Collection<LegendItem>
    {
        public int Add(Color color, string text)
        {
            Add(new LegendItem { Color = color, Name = text });
            return Count - 1;
        }
    }

    public class LegendItem
    {
        public string Name { get; set; } = string.Empty;
        public Color Color { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Black;
        public LegendImageStyle ImageStyle { get; set; }
        public MarkerStyle MarkerStyle { get; set; }
        public int MarkerSize { get; set; } = 5;
        public Color MarkerColor { get; set; } = Color.Empty;
        public Color MarkerBorderColor { get; set; } = Color.Empty;
    }

    public class Title : ChartNamedElement
    {
        public string Text { get; set; } = string.Empty;
        public Font Font { get; set; } = new Font(FontFamily.GenericSansSerif, 8f);
        public Color ForeColor { get; set; } = Color.Black;
        public bool Visible { get; set; } = true;
        public Docking Docking { get; set; } = Docking.Top;
        public int DockingOffset { get; set; }
        public ContentAlignment Alignment { get; set; } = ContentAlignment.MiddleCenter;
        public string DockedToChartArea { get; set; } = "NotSet";
        public bool IsDockedInsideChartArea { get; set; } = true;
        public TextOrientation TextOrientation { get; set; }
    }

    /// <summary>
    /// A shape drawn over the chart. Placed on the axes named by AxisXName/YAxisName (X, Y, Width and Height in axis
    /// values, unless IsSizeAlwaysRelative), else in percent of the chart; a text annotation may hang on a data point.
    /// </summary>
    public abstract class Annotation : ChartNamedElement
    {
        public bool Visible { get; set; } = true;
        public double X { get; set; } = double.NaN;
        public double Y { get; set; } = double.NaN;
        public double Width { get; set; } = double.NaN;
        public double Height { get; set; } = double.NaN;
        public string AxisXName { get; set; } = string.Empty;
        public string YAxisName { get; set; } = string.Empty;
        public string ClipToChartArea { get; set; } = "NotSet";
        public bool IsSizeAlwaysRelative { get; set; } = true;
        public DataPoint AnchorDataPoint { get; set; }
        public double AnchorOffsetX { get; set; }
        public ContentAlignment AnchorAlignment { get; set; } = ContentAlignment.BottomCenter;
        public ContentAlignment Alignment { get; set; } = ContentAlignment.MiddleCenter;
        public Color LineColor { get; set; } = Color.Black;
        public int LineWidth { get; set; } = 1;
        public ChartDashStyle LineDashStyle { get; set; } = ChartDashStyle.Solid;
        public Color ForeColor { get; set; } = Color.Black;
        public Color BackColor { get; set; } = Color.Empty;
        public Color BackSecondaryColor { get; set; } = Color.Empty;
        public ChartHatchStyle BackHatchStyle { get; set; }
        public Font Font { get; set; } = new Font(FontFamily.GenericSansSerif, 8f);
    }

    public class TextAnnotation : Annotation
    {
        public virtual string Text { get; set; } = string.Empty;
    }

    public class RectangleAnnotation : TextAnnotation { }

    public class EllipseAnnotation : RectangleAnnotation { }

    /// <summary>
    /// Abstract here, whereas the library's LineAnnotation is a plain class that can be created on
    /// its own.
    /// </summary>
    public abstract class LineAnnotation : Annotation
    {
        public bool IsInfinitive { get; set; }
    }

    public class VerticalLineAnnotation : LineAnnotation { }

    public class HorizontalLineAnnotation : LineAnnotation { }
}
