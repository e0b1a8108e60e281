// Stand-in for the DevExpress library, written from its callers in 001_Aegis and 015_calmeZo:
// bars. A BarManager shows each of its bars as a tool strip in the dock control on the bar's
// side; a click on an item of a bar raises the item's ItemClick.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraBars
{
    public enum BarDockStyle { None, Left, Top, Right, Bottom }

    [Flags]
    public enum BarCanDockStyle { Top = 2, Bottom = 8 }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item) { Item = item; }

        public BarItem Item { get; }
    }

    public class BarItemImageOptions
    {
        public Image Image { get; set; }
        public int ImageIndex { get; set; } = -1;
        public int LargeImageIndex { get; set; } = -1;
        public Utils.Svg.SvgImage SvgImage { get; set; }
    }

    public class BarItem
    {
        private readonly List<ToolStripItem> links = new List<ToolStripItem>();
        private string caption;
        private bool enabled = true;

        public string Name { get; set; }
        public int Id { get; set; }
        public BarItemImageOptions ImageOptions { get; } = new BarItemImageOptions();

        public string Caption
        {
            get => caption;
            set { caption = value; links.ForEach(l => l.Text = l.ToolTipText = value); }
        }

        public bool Enabled
        {
            get => enabled;
            set { enabled = value; links.ForEach(l => l.Enabled = value); }
        }

        public event EventHandler<ItemClickEventArgs> ItemClick;

        internal ToolStripItem CreateLink()
        {
            Image image = ImageOptions.Image ?? ImageOptions.SvgImage?.Render(new Size(16, 16));
            var link = new ToolStripButton(caption, image)
            {
                Enabled = enabled,
                ToolTipText = caption,
                DisplayStyle = image != null ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.Text,
            };
            link.Click += (sender, e) => ItemClick?.Invoke(this, new ItemClickEventArgs(this));
            links.Add(link);
            return link;
        }
    }

    public class BarButtonItem : BarItem { }

    public class LinkPersistInfo
    {
        public LinkPersistInfo(BarItem item) { Item = item; }

        public BarItem Item { get; }
    }

    /// <summary>
    /// These options are stored but never read in this stub, whereas DevExpress applies them to the
    /// bar.
    /// </summary>
    public class OptionsBar
    {
        public bool AllowQuickCustomization { get; set; } = true;
        public bool DisableClose { get; set; }
        public bool DisableCustomization { get; set; }
        public int DistanceBetweenItems { get; set; }
        public bool DrawDragBorder { get; set; } = true;
        public bool UseWholeRow { get; set; }
    }

    public class Bar
    {
        public string BarName { get; set; }
        public string Text { get; set; }
        public BarCanDockStyle CanDockStyle { get; set; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; }
        public bool Visible { get; set; } = true;
        public List<LinkPersistInfo> LinksPersistInfo { get; } = new List<LinkPersistInfo>();
        public OptionsBar OptionsBar { get; } = new OptionsBar();

        internal ToolStrip CreateStrip()
        {
            var strip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Text = Text ?? BarName, Visible = Visible };
            foreach (LinkPersistInfo link in LinksPersistInfo) strip.Items.Add(link.Item.CreateLink());
            return strip;
        }
    }

    /// <summary>The strip along one side of the form that holds the bars docked there.</summary>
    public class BarDockControl : Control
    {
        public BarManager Manager { get; set; }
    }

    /// <summary>
    /// Its appearances and bar properties are stored but never applied in this stub, unlike
    /// DevExpress, which uses them to paint bars and dock panels.
    /// </summary>
    public class BarAndDockingController : Component, ISupportInitialize
    {
        public BarAndDockingController(IContainer container) { container?.Add(this); }

        public class BarAppearances { public AppearanceObject Dock { get; } = new AppearanceObject(); }
        public class DockingAppearances { public AppearanceObject Panel { get; } = new AppearanceObject(); }
        public class BarProperties { public bool AllowLinkLighting { get; set; } = true; }

        public BarAppearances AppearancesBar { get; } = new BarAppearances();
        public DockingAppearances AppearancesDocking { get; } = new DockingAppearances();
        public BarProperties PropertiesBar { get; } = new BarProperties();

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class BarManager : Component, ISupportInitialize
    {
        // The dock controls come in this order: top, bottom, left, right.
        private static readonly DockStyle[] Sides = { System.Windows.Forms.DockStyle.Top, System.Windows.Forms.DockStyle.Bottom, System.Windows.Forms.DockStyle.Left, System.Windows.Forms.DockStyle.Right };

        public BarManager(IContainer container) { container?.Add(this); }

        public bool AllowCustomization { get; set; } = true;
        public bool AllowMoveBarOnToolbar { get; set; } = true;
        public bool AllowQuickCustomization { get; set; } = true;
        public List<Bar> Bars { get; } = new List<Bar>();
        public List<BarItem> Items { get; } = new List<BarItem>();
        public List<BarDockControl> DockControls { get; } = new List<BarDockControl>();
        public BarAndDockingController Controller { get; set; }
        public Control Form { get; set; }
        public int MaxItemId { get; set; }
        public Bar StatusBar { get; set; }

        void ISupportInitialize.BeginInit() { }

        /// <summary>
        /// Bars become strips only here, so bars, links or Visible changes made after EndInit do
        /// not show in this stub, while DevExpress updates its bars at run time.
        /// </summary>
        void ISupportInitialize.EndInit()
        {
            for (int i = 0; i < DockControls.Count && i < Sides.Length; i++)
            {
                DockControls[i].Dock = Sides[i];
                DockControls[i].Size = Size.Empty;
            }
            foreach (Bar bar in Bars)
            {
                BarDockControl side = DockControls.FirstOrDefault(d => d.Dock.ToString() == bar.DockStyle.ToString());
                if (side == null) continue;
                ToolStrip strip = bar.CreateStrip();
                bool vertical = side.Dock == System.Windows.Forms.DockStyle.Left || side.Dock == System.Windows.Forms.DockStyle.Right;
                if (vertical) strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow;
                strip.Dock = vertical ? System.Windows.Forms.DockStyle.Left : System.Windows.Forms.DockStyle.Top;
                side.Controls.Add(strip);
                if (!bar.Visible) continue;
                if (vertical) side.Width += strip.PreferredSize.Width;
                else side.Height += strip.PreferredSize.Height;
            }
        }
    }
}
