// Stand-in for the DevExpress library, written from its callers in 001_Aegis and 015_calmeZo:
// layout controls. A LayoutControl places the controls put in it after the items of its Root
// group: each item at its own location (stretched with the control's width), or, in a table
// group, in the cell of its row and column; an item with text shows it in a label at its left.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout.Utils;

namespace DevExpress.XtraLayout.Utils
{
    public enum LayoutMode { Regular, Table }
}

namespace DevExpress.XtraLayout
{
    public enum TextAlignModeItem { UseParentOptions, AutoSize }

    public enum SimpleLabelAutoSizeMode { Default, None }

    public class OptionsCustomizationForm
    {
        public Rectangle DesignTimeCustomizationFormPositionAndSize { get; set; }
    }

    public class LayoutControl : Panel, ISupportInitialize, IStyleController
    {
        private const int Indent = 10;
        private LayoutControlGroup root;
        private bool arranging;

        public OptionsCustomizationForm OptionsCustomizationForm { get; } = new OptionsCustomizationForm();

        public LayoutControlGroup Root
        {
            get => root;
            set { root = value; PerformLayout(); }
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            if (root == null || arranging) return;
            arranging = true;
            try
            {
                Rectangle area = ClientRectangle;
                area.Inflate(-Indent, -Indent);
                root.Arrange(this, area);
            }
            finally { arranging = false; }
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() => PerformLayout();
    }

    public class OptionsTableLayoutItem
    {
        public int ColumnIndex { get; set; }
        public int RowIndex { get; set; }
    }

    public class BaseLayoutItem : ISupportInitialize
    {
        private Label caption;

        public string Name { get; set; }
        public string Text { get; set; }
        public string CustomizationFormText { get; set; }
        public Point Location { get; set; }
        public Size Size { get; set; }
        public Size TextSize { get; set; }
        public virtual bool TextVisible { get; set; } = true;
        public TextAlignModeItem TextAlignMode { get; set; }
        /// <summary>
        /// Ignored in this stub, where the caption is always placed to the left of the control; the
        /// library places it on the side that TextLocation names.
        /// </summary>
        public Locations TextLocation { get; set; }
        public int TextToControlDistance { get; set; } = 5;
        public bool AllowHotTrack { get; set; } = true;
        public AppearanceObject AppearanceItemCaption { get; } = new AppearanceObject();
        public OptionsTableLayoutItem OptionsTableLayoutItem { get; } = new OptionsTableLayoutItem();

        /// <summary>Places the item's caption and control in the bounds given.</summary>
        internal virtual void Arrange(LayoutControl owner, Rectangle bounds)
        {
            Control control = ItemControl;
            Rectangle rest = bounds;
            if (TextVisible && !string.IsNullOrEmpty(Text))
            {
                if (caption == null)
                {
                    caption = new Label { AutoEllipsis = true, TextAlign = ContentAlignment.MiddleLeft };
                    owner.Controls.Add(caption);
                }
                caption.Text = Text;
                int width = control == null ? bounds.Width : Math.Min(bounds.Width, TextSize.Width > 0 ? TextSize.Width : TextRenderer.MeasureText(Text, owner.Font).Width);
                int height = control == null ? bounds.Height : Math.Min(bounds.Height, Math.Max(owner.Font.Height + 4, control.Height));
                caption.Bounds = new Rectangle(bounds.X, bounds.Y, width, height);
                rest = new Rectangle(bounds.X + width + TextToControlDistance, bounds.Y, Math.Max(0, bounds.Width - width - TextToControlDistance), bounds.Height);
            }
            else if (caption != null) caption.Text = "";
            if (control != null)
            {
                if (control.Parent != owner) owner.Controls.Add(control);
                control.Bounds = new Rectangle(rest.X + 2, rest.Y + 2, Math.Max(0, rest.Width - 4), Math.Min(control.Height, Math.Max(0, rest.Height - 4)));
            }
        }

        internal virtual Control ItemControl => null;

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class LayoutControlItem : BaseLayoutItem
    {
        public Control Control { get; set; }
        internal override Control ItemControl => Control;
    }

    public class SimpleLabelItem : BaseLayoutItem
    {
        public SimpleLabelAutoSizeMode AutoSizeMode { get; set; }
    }

    public class EmptySpaceItem : BaseLayoutItem
    {
        public override bool TextVisible { get; set; }
    }

    public class ColumnDefinition
    {
        public SizeType SizeType { get; set; }
        public double Width { get; set; }
    }

    public class RowDefinition
    {
        public SizeType SizeType { get; set; }
        public double Height { get; set; }
    }

    public class OptionsTableLayoutGroup
    {
        public List<ColumnDefinition> ColumnDefinitions { get; } = new List<ColumnDefinition>();
        public List<RowDefinition> RowDefinitions { get; } = new List<RowDefinition>();
    }

    public class LayoutControlGroup : BaseLayoutItem
    {
        public List<BaseLayoutItem> Items { get; } = new List<BaseLayoutItem>();
        public DefaultBoolean EnableIndentsWithoutBorders { get; set; }
        /// <summary>
        /// Group borders and captions are never drawn in this stub, whatever this holds; the
        /// library draws them while GroupBordersVisible is true.
        /// </summary>
        public bool GroupBordersVisible { get; set; } = true;
        public LayoutMode LayoutMode { get; set; }
        public OptionsTableLayoutGroup OptionsTableLayoutGroup { get; } = new OptionsTableLayoutGroup();

        internal override void Arrange(LayoutControl owner, Rectangle bounds)
        {
            if (LayoutMode == LayoutMode.Table)
            {
                int[] widths = Split(bounds.Width, OptionsTableLayoutGroup.ColumnDefinitions.Select((c, index) =>
                    (c.SizeType, c.SizeType == SizeType.AutoSize ? Math.Max(c.Width, CaptionWidth(owner, index)) : c.Width)));
                int[] heights = Split(bounds.Height, OptionsTableLayoutGroup.RowDefinitions.Select(r => (r.SizeType, r.Height)));
                foreach (BaseLayoutItem item in Items)
                {
                    int column = Math.Min(item.OptionsTableLayoutItem.ColumnIndex, widths.Length - 1);
                    int row = Math.Min(item.OptionsTableLayoutItem.RowIndex, heights.Length - 1);
                    if (column < 0 || row < 0) continue;
                    item.Arrange(owner, new Rectangle(bounds.X + widths.Take(column).Sum(), bounds.Y + heights.Take(row).Sum(), widths[column], heights[row]));
                }
                return;
            }
            // Items keep the places they were given; those that reach the group's right edge take
            // the width that the control has gained or lost since.
            int groupWidth = Items.Count == 0 ? 0 : Items.Max(i => i.Location.X + i.Size.Width);
            foreach (BaseLayoutItem item in Items)
            {
                int width = item.Size.Width;
                if (item.Location.X + width >= groupWidth) width = Math.Max(0, bounds.Width - item.Location.X);
                item.Arrange(owner, new Rectangle(bounds.X + item.Location.X, bounds.Y + item.Location.Y, width, item.Size.Height));
            }
        }

        /// <summary>The width of the widest caption in a column: an auto-sized column is as wide.</summary>
        private double CaptionWidth(LayoutControl owner, int column) =>
            Items.Where(i => i.OptionsTableLayoutItem.ColumnIndex == column && i.TextVisible && !string.IsNullOrEmpty(i.Text))
                .Select(i => TextRenderer.MeasureText(i.Text, owner.Font).Width + 4.0).DefaultIfEmpty(0).Max();

        /// <summary>Sizes of the columns (or rows): fixed and auto-sized ones take their size, percent ones share the rest.</summary>
        private static int[] Split(int total, IEnumerable<(SizeType type, double size)> definitions)
        {
            var list = definitions.ToList();
            if (list.Count == 0) return new[] { total };
            double fixedSum = list.Where(d => d.type != SizeType.Percent).Sum(d => d.size);
            double percentSum = list.Where(d => d.type == SizeType.Percent).Sum(d => d.size);
            double free = Math.Max(0, total - fixedSum);
            return list.Select(d => (int)(d.type == SizeType.Percent ? (percentSum > 0 ? free * d.size / percentSum : 0) : d.size)).ToArray();
        }
    }
}

namespace DevExpress.XtraDataLayout
{
    public class DataLayoutControl : XtraLayout.LayoutControl { }
}
