// Stand-in for the DevComponents library, written from its callers: element and item styles that hold the
// values set on them.
using System.ComponentModel;
using System.Drawing;

namespace DevComponents.DotNetBar
{
    /// <summary>Style of an element (panel, label, tree node): colours, borders, corners, text placement.</summary>
    public class ElementStyle : Component
    {
        /// <summary>
        /// Plain value holders for element, colour and panel styles: each property only keeps what
        /// is set on it and nothing here draws, so setting a style changes no control's look,
        /// unlike the library, whose controls paint themselves from these values.
        /// </summary>
        public ElementStyle() { }
        public ElementStyle(string name) { Name = name; }
        public string Name { get; set; }
        public string Class { get; set; } = "";
        public string Description { get; set; }
        public Color BackColor { get; set; } = Color.Empty;
        public Color BackColor2 { get; set; } = Color.Empty;
        public int BackColorGradientAngle { get; set; }
        public eColorSchemePart BackColorSchemePart { get; set; }
        public eColorSchemePart BackColor2SchemePart { get; set; }
        public Image BackgroundImage { get; set; }
        public eStyleBackgroundImage BackgroundImagePosition { get; set; }
        public byte BackgroundImageAlpha { get; set; } = 255;
        public eStyleBorderType Border { get; set; }
        public eStyleBorderType BorderTop { get; set; }
        public eStyleBorderType BorderBottom { get; set; }
        public eStyleBorderType BorderLeft { get; set; }
        public eStyleBorderType BorderRight { get; set; }
        public int BorderWidth { get; set; }
        public int BorderTopWidth { get; set; }
        public int BorderBottomWidth { get; set; }
        public int BorderLeftWidth { get; set; }
        public int BorderRightWidth { get; set; }
        public Color BorderColor { get; set; } = Color.Empty;
        public Color BorderBottomColor { get; set; } = Color.Empty;
        public Color BorderTopColor { get; set; } = Color.Empty;
        public eColorSchemePart BorderColorSchemePart { get; set; }
        public eCornerType CornerType { get; set; }
        public int CornerDiameter { get; set; }
        public Color TextColor { get; set; } = Color.Empty;
        public eColorSchemePart TextColorSchemePart { get; set; }
        public eStyleTextAlignment TextAlignment { get; set; }
        public eStyleTextAlignment TextLineAlignment { get; set; }
        public eStyleTextTrimming TextTrimming { get; set; }
        public bool WordWrap { get; set; }
        public Font Font { get; set; }
        public int PaddingTop { get; set; }
        public int PaddingBottom { get; set; }
        public int PaddingLeft { get; set; }
        public int PaddingRight { get; set; }
        public int MarginTop { get; set; }
        public int MarginBottom { get; set; }
        public int MarginLeft { get; set; }
        public int MarginRight { get; set; }
        public int MaximumHeight { get; set; }

        /// <summary>A new style holding the same values.</summary>
        public ElementStyle Copy()
        {
            var c = new ElementStyle();
            foreach (var p in typeof(ElementStyle).GetProperties())
                if (p.CanWrite && p.DeclaringType == typeof(ElementStyle)) p.SetValue(c, p.GetValue(this));
            return c;
        }
    }

    /// <summary>A colour that may come from a colour scheme part.</summary>
    public class ColorEx
    {
        public ColorEx() { }
        public ColorEx(Color color) { Color = color; }
        public Color Color { get; set; } = Color.Empty;
        public eColorSchemePart ColorSchemePart { get; set; }
        public int Alpha { get; set; } = 255;
    }

    /// <summary>Style of a panel (PanelEx, titles): colours, border, text alignment.</summary>
    public class ItemStyle
    {
        public ColorEx BackColor1 { get; } = new ColorEx();
        public ColorEx BackColor2 { get; } = new ColorEx();
        public ColorEx ForeColor { get; } = new ColorEx();
        public ColorEx BorderColor { get; } = new ColorEx();
        public int GradientAngle { get; set; }
        public StringAlignment Alignment { get; set; }
        public StringAlignment LineAlignment { get; set; } = StringAlignment.Center;
        public eBorderType Border { get; set; }
        public eBorderSide BorderSide { get; set; } = eBorderSide.All;
        public int BorderWidth { get; set; } = 1;
        public eCornerType CornerType { get; set; }
        public int CornerDiameter { get; set; }
        public Image BackgroundImage { get; set; }
        public eBackgroundImagePosition BackgroundImagePosition { get; set; }
        public byte BackgroundImageAlpha { get; set; } = 255;
        public bool WordWrap { get; set; }
        public Font Font { get; set; }
        public int MarginTop { get; set; }
        public int MarginBottom { get; set; }
        public int MarginLeft { get; set; }
        public int MarginRight { get; set; }
    }
}
