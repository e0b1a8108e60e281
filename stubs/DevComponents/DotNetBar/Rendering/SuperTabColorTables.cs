// Stand-in for the DevComponents library, written from its callers: the colour tables of tab strips and panels.
// They hold the colours set on them.
using System.Drawing;

namespace DevComponents.DotNetBar.Rendering
{
    public class SuperTabLinearGradientColorTable
    {
        public SuperTabLinearGradientColorTable() { }
        public SuperTabLinearGradientColorTable(Color color) { Colors = new[] { color }; }
        public Color[] Colors { get; set; }
        public float[] Positions { get; set; }
        public int GradientAngle { get; set; } = 90;
        public bool? AdaptiveGradient { get; set; }
    }

    public class SuperTabControlBoxStateColorTable
    {
        public Color Background { get; set; }
        public Color Border { get; set; }
    }

    /// <summary>
    /// Nothing in the stub reads these tables, so colours set on a tab control, tab or panel change
    /// nothing on screen, unlike DotNetBar, whose renderer paints with them.
    /// </summary>
    public class SuperTabColorTable
    {
        public SuperTabLinearGradientColorTable Background { get; set; }
        public Color InnerBorder { get; set; }
        public Color OuterBorder { get; set; }
        public Color SelectionMarker { get; set; }
        public Color InsertMarker { get; set; }
        public SuperTabItemColorTable Default { get; set; }
        public SuperTabControlBoxStateColorTable ControlBoxDefault { get; set; }
    }

    public class SuperTabItemStateColorTable
    {
        public SuperTabLinearGradientColorTable Background { get; set; }
        public Color InnerBorder { get; set; }
        public Color OuterBorder { get; set; }
        public Color Text { get; set; }
    }

    public class SuperTabColorStates
    {
        public SuperTabItemStateColorTable Normal { get; set; }
        public SuperTabItemStateColorTable Selected { get; set; }
        public SuperTabItemStateColorTable MouseOver { get; set; }
        public SuperTabItemStateColorTable Disabled { get; set; } = new SuperTabItemStateColorTable();
    }

    public class SuperTabItemColorTable
    {
        public SuperTabColorStates Default { get; set; }
        public SuperTabLinearGradientColorTable Background { get; set; }
    }

    public class SuperTabPanelItemColorTable
    {
        public SuperTabLinearGradientColorTable Background { get; set; }
        public Color InnerBorder { get; set; }
        public Color OuterBorder { get; set; }
    }

    public class SuperTabPanelColorTable
    {
        public SuperTabPanelItemColorTable Default { get; set; }
    }
}
