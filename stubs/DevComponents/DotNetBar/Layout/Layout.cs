// Stand-in for the DevComponents library, written from its callers: a layout control that places its items'
// controls side by side, each as wide as its item says (pixels or percent).
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar.Layout
{
    public enum eLayoutSizeType { Absolute, Percentage }

    public class LayoutItemBase : Component
    {
        public string Name { get; set; }
        public int Width { get; set; } = 100;
        public eLayoutSizeType WidthType { get; set; }
        public int Height { get; set; } = 100;
        public eLayoutSizeType HeightType { get; set; }
        public Size MinSize { get; set; }
    }

    public class LayoutControlItem : LayoutItemBase
    {
        public Control Control { get; set; }
    }

    public class LayoutItemCollection : Collection<LayoutItemBase>
    {
        public void AddRange(LayoutItemBase[] items) { foreach (var i in items) Add(i); }
    }

    public class LayoutGroup : LayoutItemBase
    {
        public LayoutItemCollection Items { get; } = new LayoutItemCollection();
    }

    /// <summary>Places the controls of the items of its root group side by side.</summary>
    public class LayoutControl : Panel
    {
        public LayoutGroup RootGroup { get; } = new LayoutGroup();

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            int x = 0, w = ClientSize.Width, h = ClientSize.Height;
            foreach (var i in RootGroup.Items)
            {
                int iw = i.WidthType == eLayoutSizeType.Percentage ? w * i.Width / 100 : i.Width;
                int ih = i.HeightType == eLayoutSizeType.Percentage ? h * i.Height / 100 : i.Height;
                iw = Math.Max(iw, i.MinSize.Width); ih = Math.Max(ih, i.MinSize.Height);
                if (i is LayoutControlItem c && c.Control != null) c.Control.Bounds = new Rectangle(x, 0, iw, ih);
                x += iw;
            }
        }
    }
}
