// Stand-in for the DevExpress library, written from its callers in 001_Aegis and 015_calmeZo:
// shared values, appearances, SVG images, look and feel and skins. Appearances and skins hold the
// values set on them; SVG images are drawn through the Svg package.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True, False, Default }

    public enum WordWrap { Default, Wrap, NoWrap }

    public enum Trimming { Default, EllipsisCharacter }

    public enum VertAlignment { Default, Top }

    public enum Locations { Default, Left }

    public enum ToolTipIconType { None }

    public enum MessageBeepSound { None }

    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
        public bool UseImage { get; set; }
        public bool UseTextOptions { get; set; }
    }

    public class TextOptions
    {
        public WordWrap WordWrap { get; set; }
        public Trimming Trimming { get; set; }
        public VertAlignment VAlignment { get; set; }
    }

    /// <summary>Colours and text options of one part of a control; it holds what is set on it.</summary>
    public class AppearanceObject
    {
        public Color BackColor { get; set; }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();
    }

    /// <summary>A list of SVG images, each drawn at ImageSize where it is shown.</summary>
    public class SvgImageCollection : List<Svg.SvgImage>
    {
        public Size ImageSize { get; set; } = new Size(16, 16);

        public void Add(string name, Svg.SvgImage image) => Add(image);
    }
}

namespace DevExpress.Utils.Svg
{
    /// <summary>An SVG picture read from a stream, drawn to a bitmap when shown.</summary>
    public class SvgImage
    {
        private readonly global::Svg.SvgDocument document;

        private SvgImage(global::Svg.SvgDocument document) { this.document = document; }

        public object Tag { get; set; }

        public static SvgImage FromStream(Stream stream) =>
            new SvgImage(global::Svg.SvgDocument.Open<global::Svg.SvgDocument>(stream));

        private Image rendered;

        internal Image Render(Size size)
        {
            if (rendered == null || rendered.Size != size) rendered = document.Draw(size.Width, size.Height);
            return rendered;
        }
    }
}

namespace DevExpress.Utils.Behaviors
{
    /// <summary>Holds behaviours attached to controls; the callers attach none.</summary>
    public class BehaviorManager : Component, ISupportInitialize
    {
        public BehaviorManager(IContainer container) { container?.Add(this); }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}

namespace DevExpress.Utils.Drawing
{
    /// <summary>The surface a cell is drawn on.</summary>
    public class GraphicsCache
    {
        public GraphicsCache(Graphics graphics) { Graphics = graphics; }

        public Graphics Graphics { get; }
    }
}

namespace DevExpress.LookAndFeel
{
    /// <summary>The skin that controls are drawn with; it holds the name set on it.</summary>
    public class UserLookAndFeel
    {
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();

        public string SkinName { get; private set; } = "DevExpress Style";
        public bool UseDefaultLookAndFeel { get; set; } = true;

        public void SetSkinStyle(string skinName) { SkinName = skinName; }
    }
}

namespace DevExpress.UserSkins
{
    public static class BonusSkins
    {
        /// <summary>Makes the extra skins known; the stand-in draws every skin the same way.</summary>
        public static void Register() { }
    }
}
