// Stand-in for the DevComponents library, written from its callers: the AdvTree renderer. The tree paints
// each node through its system renderer (background, selection, hot tracking, expand part, check box,
// image, text), so a renderer the callers derive can change any part.
using System;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar;

namespace DevComponents.AdvTree.Display
{
    public class NodeRendererEventArgs : EventArgs
    {
        public NodeRendererEventArgs(Graphics g, Node node, Rectangle bounds, ElementStyle style) { Graphics = g; Node = node; NodeBounds = bounds; Style = style; }
        public Graphics Graphics { get; }
        public Node Node { get; }
        public Rectangle NodeBounds { get; set; }
        public ElementStyle Style { get; set; }
    }

    public class NodeCellRendererEventArgs : NodeRendererEventArgs
    {
        public NodeCellRendererEventArgs(Graphics g, Node node, Rectangle bounds, ElementStyle style, Cell cell) : base(g, node, bounds, style) { Cell = cell; }
        public Cell Cell { get; }
        public Font Font { get; set; }
        public Color TextColor { get; set; }
    }

    public class SelectionRendererEventArgs : EventArgs
    {
        public SelectionRendererEventArgs(Graphics g, Node node, Rectangle bounds, eSelectionStyle style, bool treeActive)
        {
            Graphics = g; Node = node; Bounds = bounds; SelectionBoxStyle = style; TreeActive = treeActive;
        }
        public Graphics Graphics { get; }
        public Node Node { get; }
        public Rectangle Bounds { get; set; }
        public eSelectionStyle SelectionBoxStyle { get; }
        public bool TreeActive { get; }
    }

    /// <summary>Fill and border of one kind of selection.</summary>
    public class SelectionColorTable
    {
        public SelectionColorTable(Color fill, Color border) { Fill = fill; Border = border; }
        public Color Fill { get; set; }
        public Color Border { get; set; }
    }

    public class TreeSelectionColors
    {
        public SelectionColorTable FullRowSelect { get; set; } = new SelectionColorTable(Color.FromArgb(168, 205, 241), Color.FromArgb(125, 162, 206));
        public SelectionColorTable FullRowSelectInactive { get; set; } = new SelectionColorTable(Color.FromArgb(229, 229, 229), Color.FromArgb(200, 200, 200));
        public SelectionColorTable HighlightCells { get; set; } = new SelectionColorTable(Color.FromArgb(168, 205, 241), Color.FromArgb(125, 162, 206));
        public SelectionColorTable HighlightCellsInactive { get; set; } = new SelectionColorTable(Color.FromArgb(229, 229, 229), Color.FromArgb(200, 200, 200));
        public SelectionColorTable NodeHotTracking { get; set; } = new SelectionColorTable(Color.FromArgb(229, 243, 251), Color.FromArgb(184, 214, 251));
    }

    public class TreeColorTable
    {
        public TreeSelectionColors Selection { get; set; } = new TreeSelectionColors();
        public Color ExpandButton { get; set; } = Color.DimGray;
        public Color GridLines { get; set; } = Color.FromArgb(226, 226, 226);
    }

    /// <summary>Paints the parts of a node.</summary>
    public class TreeRenderer
    {
        public TreeColorTable ColorTable { get; set; } = new TreeColorTable();

        public virtual void DrawNodeBackground(NodeRendererEventArgs e)
        {
            var back = e.Style?.BackColor ?? Color.Empty;
            if (back.IsEmpty || back.A == 0) return;
            using (var b = new SolidBrush(back)) e.Graphics.FillRectangle(b, e.NodeBounds);
        }

        public virtual void DrawSelection(SelectionRendererEventArgs e)
        {
            var t = e.SelectionBoxStyle == eSelectionStyle.FullRowSelect
                ? (e.TreeActive ? ColorTable.Selection.FullRowSelect : ColorTable.Selection.FullRowSelectInactive)
                : (e.TreeActive ? ColorTable.Selection.HighlightCells : ColorTable.Selection.HighlightCellsInactive);
            Fill(e.Graphics, e.Bounds, t);
        }

        public virtual void DrawHotTracking(SelectionRendererEventArgs e) => Fill(e.Graphics, e.Bounds, ColorTable.Selection.NodeHotTracking);

        private static void Fill(Graphics g, Rectangle r, SelectionColorTable t)
        {
            if (r.IsEmpty) return;
            using (var b = new SolidBrush(t.Fill)) g.FillRectangle(b, r);
            using (var p = new Pen(t.Border)) g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1);
        }

        /// <summary>A triangle pointing right (collapsed) or down (expanded).</summary>
        public virtual void DrawNodeExpandPart(NodeRendererEventArgs e)
        {
            var r = e.Node.ExpandPartBounds;
            if (r.IsEmpty) return;
            int cx = r.X + r.Width / 2, cy = r.Y + r.Height / 2;
            var pts = e.Node.Expanded
                ? new[] { new Point(cx - 4, cy - 2), new Point(cx + 4, cy - 2), new Point(cx, cy + 3) }
                : new[] { new Point(cx - 2, cy - 4), new Point(cx + 3, cy), new Point(cx - 2, cy + 4) };
            using (var b = new SolidBrush(ColorTable.ExpandButton)) e.Graphics.FillPolygon(b, pts);
        }

        public virtual void DrawCellCheckBox(NodeCellRendererEventArgs e)
        {
            var r = e.Cell.CheckBoxBounds;
            if (r.IsEmpty) return;
            if (e.Cell.CheckBoxStyle == eCheckBoxStyle.RadioButton)
                ControlPaint.DrawRadioButton(e.Graphics, r, e.Cell.Checked ? ButtonState.Checked : ButtonState.Normal);
            else
                ControlPaint.DrawCheckBox(e.Graphics, r, e.Cell.CheckState == CheckState.Checked ? ButtonState.Checked
                    : e.Cell.CheckState == CheckState.Indeterminate ? ButtonState.Checked | ButtonState.Inactive : ButtonState.Normal);
        }

        public virtual void DrawCellImage(NodeCellRendererEventArgs e)
        {
            var image = e.Cell.Images.Current(e.Node.Expanded);
            if (image == null) return;
            var b = e.Cell.Bounds;
            e.Graphics.DrawImage(image, b.X, b.Y + (b.Height - image.Height) / 2, image.Width, image.Height);
        }

        public virtual void DrawCellText(NodeCellRendererEventArgs e)
        {
            var b = e.Cell.Bounds;
            var image = e.Cell.Images.Current(e.Node.Expanded);
            if (image != null) b = Rectangle.FromLTRB(b.X + image.Width + 2, b.Y, b.Right, b.Bottom);
            TextRenderer.DrawText(e.Graphics, e.Cell.Text, e.Font, b, e.TextColor,
                TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.SingleLine);
        }
    }

    /// <summary>The renderer a tree uses unless it is given another.</summary>
    public class NodeSystemRenderer : TreeRenderer { }

    /// <summary>How the tree is displayed: its renderer and scroll offset.</summary>
    public class NodeTreeDisplay
    {
        private readonly AdvTree _tree;

        internal NodeTreeDisplay(AdvTree tree) { _tree = tree; }

        public NodeSystemRenderer SystemRenderer { get; set; } = new NodeSystemRenderer();

        /// <summary>The scroll offset (negative as the tree scrolls down or right).</summary>
        public Point Offset => _tree.AutoScrollPosition;
    }
}
