// Stand-in for the DevComponents library, written from its callers: the AdvTree control. It lays its nodes
// out as an indented list (cells in columns when it has columns), paints them through its renderer,
// expands and collapses, selects (one or many), checks, edits a cell's text in place, drags nodes between
// trees, scrolls, and raises its events where that work happens.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevComponents.AdvTree.Display;
using DevComponents.DotNetBar;

namespace DevComponents.AdvTree
{
    [ToolboxItem(true)]
    public class AdvTree : ScrollableControl, ISupportInitialize
    {
        private const int CheckSize = 13;
        private int _updating;
        private int _selectionEvents;
        private bool _selectionChangedPending;
        private TextBox _editBox;
        private Cell _editCell;
        private Node _mouseDownNode, _dragNode;
        private Point _mouseDownAt;

        public AdvTree()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            AutoScroll = true;
            AllowDrop = true;
            Nodes = new NodeCollection(this);
            SelectedNodes = new NodeCollection(this, true);
            Columns = new ColumnHeaderCollection(this);
            NodeDisplay = new NodeTreeDisplay(this);
        }

        public NodeCollection Nodes { get; }

        /// <summary>The selected nodes; changing it raises SelectionChanged.</summary>
        public NodeCollection SelectedNodes { get; }

        public ColumnHeaderCollection Columns { get; }
        public NodeTreeDisplay NodeDisplay { get; }

        /// <summary>
        /// Only stored here; the library's controls read it to license themselves.
        /// </summary>
        public string LicenseKey { get; set; }

        /// <summary>The context menu bar that holds the menus of the nodes (Node.ContextMenu).</summary>
        public ContextMenuBar ContextMenuBar { get; set; }
        public bool MultiSelect { get; set; }
        public eMultiSelectRule MultiSelectRule { get; set; }
        public eSelectionStyle SelectionBoxStyle { get; set; } = eSelectionStyle.HighlightCells;
        public bool ColumnsVisible { get; set; } = true;
        public bool DoubleClickTogglesNode { get; set; } = true;
        public bool DragDropEnabled { get; set; } = true;
        public bool GridColumnLines { get; set; } = true;
        /// <summary>The colour of the column lines drawn between the columns' cells (empty: the system's light control colour).</summary>
        public Color GridLinesColor { get; set; }
        /// <summary>The back colour of every second row (empty: none).</summary>
        public Color AlternateRowColor { get; set; }
        public bool GridColumnLineResizeEnabled { get; set; }
        public bool AllowExternalDrop { get; set; } = true;
        public bool KeyboardSearchEnabled { get; set; } = true;
        public int DropAsChildOffset { get; set; }
        /// <summary>Whether the tree scrolls sideways when its nodes are wider than it.</summary>
        public bool HScrollBarVisible { get; set; } = true;
        public bool HotTracking { get; set; }
        public bool CellEdit { get; set; }
        public bool ExpandButtonVisible { get; set; } = true;
        public eExpandButtonType ExpandButtonType { get; set; } = eExpandButtonType.Triangle;
        public string PathSeparator { get; set; } = "\\";
        internal const int Indent = 16;
        public int ExpandWidth { get; set; } = 16;
        private const int NodeSpacing = 3;
        public NodeConnector NodesConnector { get; set; }
        public ElementStyle NodeStyle { get; set; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public eColorSchemeStyle ColorSchemeStyle { get; set; }
        public ImageList ImageList { get; set; }
        public bool MultiNodeDragDropAllowed { get; set; } = true;
        public bool MultiNodeDragCountVisible { get; set; } = true;
        public bool DragDropNodeCopyEnabled { get; set; } = true;
        public bool SelectionPerCell { get; set; }
        public bool AllowUserToResizeColumns { get; set; } = true;
        public bool AllowUserToReorderColumns { get; set; }
        public ElementStyle CellStyleDefault { get; set; }
        public ElementStyle CellStyleSelected { get; set; }
        public ElementStyle CellStyleMouseOver { get; set; }
        public System.Collections.ObjectModel.Collection<ElementStyle> Styles { get; } = new System.Collections.ObjectModel.Collection<ElementStyle>();

        /// <summary>Whether a selection fills the whole row.</summary>
        public bool FullRowSelect
        {
            get => SelectionBoxStyle == eSelectionStyle.FullRowSelect;
            set => SelectionBoxStyle = value ? eSelectionStyle.FullRowSelect : eSelectionStyle.HighlightCells;
        }

        /// <summary>The node whose child nodes the tree shows as its top level (Nothing: the tree's own nodes).</summary>
        public Node DisplayRootNode { get => _displayRoot; set { _displayRoot = value; Invalidate(); } }
        private Node _displayRoot;

        private NodeCollection TopNodes => _displayRoot?.Nodes ?? Nodes;
        private int LevelOf(Node n) => n.Level - (_displayRoot == null ? 0 : _displayRoot.Level + 1);

        // ---------------- data binding ----------------

        private object _dataSource;
        private string _displayMembers = "";

        /// <summary>A list whose items become the nodes (DataKey holds the item; DisplayMembers give the cells).</summary>
        public object DataSource
        {
            get => _dataSource;
            set
            {
                if (_dataSource is IBindingList old) old.ListChanged -= DataListChanged;
                _dataSource = value;
                if (_dataSource is IBindingList bl) bl.ListChanged += DataListChanged;
                BindNodes();
            }
        }

        /// <summary>Comma separated property names: the first gives the node's text, the others its cells.</summary>
        public string DisplayMembers { get => _displayMembers; set { _displayMembers = value ?? ""; if (_dataSource != null) BindNodes(); } }

        public string ValueMember { get; set; }

        /// <summary>The ValueMember property of the selected node's item.</summary>
        public object SelectedValue
        {
            get
            {
                var item = SelectedNode?.DataKey;
                if (item == null || string.IsNullOrEmpty(ValueMember)) return item;
                return TypeDescriptor.GetProperties(item).Find(ValueMember, true)?.GetValue(item);
            }
        }

        private void DataListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.ItemChanged) { RefreshBoundNode(e.NewIndex); return; }
            BindNodes();
        }

        private string[] Members => _displayMembers.Split(',').Select(m => m.Trim()).Where(m => m.Length > 0).ToArray();

        private void BindNodes()
        {
            var list = _dataSource == null ? null : DotNetBar.SuperGrid.ListHelper.GetList(_dataSource);
            BeginUpdate();
            try
            {
                Nodes.Clear();
                if (list == null) return;
                var members = Members;
                if (Columns.Count == 0)
                    foreach (var m in members.DefaultIfEmpty(""))
                        Columns.Add(new ColumnHeader(m) { DataFieldName = m });
                foreach (var item in list)
                {
                    var node = new Node { DataKey = item };
                    for (int i = 1; i < Math.Max(1, members.Length); i++) node.Cells.Add(new Cell());
                    FillNode(node, item, members);
                    Nodes.Add(node);
                    DataNodeCreated?.Invoke(this, new DotNetBar.Controls.DataNodeEventArgs(node, item));
                }
            }
            finally { EndUpdate(); }
        }

        private void RefreshBoundNode(int index)
        {
            var list = DotNetBar.SuperGrid.ListHelper.GetList(_dataSource);
            if (list == null || index < 0 || index >= list.Count || index >= Nodes.Count) return;
            FillNode(Nodes[index], list[index], Members);
        }

        /// <summary>When set, each bound value passes through Format before it is shown.</summary>
        public bool FormattingEnabled { get; set; }

        public event DotNetBar.Controls.TreeConvertEventHandler Format;

        private void FillNode(Node node, object item, string[] members)
        {
            if (members.Length == 0) { node.Text = FormatValue(item); return; }
            var props = TypeDescriptor.GetProperties(item);
            for (int i = 0; i < members.Length && i < node.Cells.Count; i++)
                node.Cells[i].Text = FormatValue(props.Find(members[i], true)?.GetValue(item));
        }

        private string FormatValue(object value)
        {
            if (FormattingEnabled && Format != null)
            {
                var e = new DotNetBar.Controls.TreeConvertEventArgs(value, typeof(string));
                Format(this, e);
                value = e.Value;
            }
            return Convert.ToString(value);
        }

        /// <summary>The node under the mouse and its cell under the mouse.</summary>
        internal Node HotNode { get; private set; }
        public Cell HotCell { get; private set; }

        public void BeginInit() { }
        public void EndInit() { }
        public void BeginUpdate() => _updating++;
        public void EndUpdate() { if (_updating > 0) _updating--; RefreshItems(); }
        public void RefreshItems() => Invalidate();

        public new void Invalidate()
        {
            if (_updating == 0) base.Invalidate();
        }

        // ---------------- events ----------------

        public event EventHandler SelectionChanged;

        /// <summary>Raised for each node made from an item of the DataSource.</summary>
        public event DotNetBar.Controls.DataNodeEventHandler DataNodeCreated;
        public event EventHandler SelectedIndexChanged;
        private Node _lastSelected;
        public event AdvTreeNodeCancelEventHandler BeforeNodeSelect;
        public event AdvTreeNodeEventHandler AfterNodeSelect;
        public event AdvTreeNodeEventHandler AfterNodeDeselect;
        public event AdvTreeNodeEventHandler AfterExpand;
        public event AdvTreeNodeEventHandler AfterCollapse;
        public event AdvTreeCellBeforeCheckEventHandler BeforeCheck;
        public event AdvTreeCellEventHandler AfterCheck;
        public event AdvTreeCellEventHandler CellCheckChanged;
        public event CellEditEventHandler BeforeCellEdit;
        public event CellEditEventHandler AfterCellEdit;
        public event CellEditEventHandler AfterCellEditComplete;
        public event TreeNodeMouseEventHandler NodeClick;
        public event TreeNodeMouseEventHandler NodeDoubleClick;
        public event TreeNodeMouseEventHandler NodeMouseUp;
        public event TreeNodeMouseEventHandler NodeMouseEnter;
        public event TreeNodeMouseEventHandler NodeMouseLeave;
        public event TreeNodeCollectionEventHandler AfterNodeInsert;
        public event TreeNodeCollectionEventHandler AfterNodeRemove;
        public event TreeDragFeedbackEventHandler NodeDragFeedback;
        public event TreeDragDropEventHandler BeforeNodeDrop;

        protected virtual void OnSelectionChanged(EventArgs e) => SelectionChanged?.Invoke(this, e);
        protected virtual void OnBeforeNodeSelect(AdvTreeNodeCancelEventArgs e) => BeforeNodeSelect?.Invoke(this, e);
        protected virtual void OnAfterNodeSelect(AdvTreeNodeEventArgs e) => AfterNodeSelect?.Invoke(this, e);
        protected virtual void OnAfterNodeDeselect(AdvTreeNodeEventArgs e) => AfterNodeDeselect?.Invoke(this, e);
        protected virtual void OnSelectedIndexChanged(EventArgs e) => SelectedIndexChanged?.Invoke(this, e);
        protected virtual void OnBeforeCheck(AdvTreeCellBeforeCheckEventArgs e) => BeforeCheck?.Invoke(this, e);
        protected virtual void OnBeforeCellCheck(Cell cell, AdvTreeCellBeforeCheckEventArgs e) => OnBeforeCheck(e);
        protected virtual void OnAfterCheck(AdvTreeCellEventArgs e)
        {
            AfterCheck?.Invoke(this, e);
            CellCheckChanged?.Invoke(this, e);
        }
        protected virtual void OnBeforeCellEdit(CellEditEventArgs e) => BeforeCellEdit?.Invoke(this, e);
        protected virtual void OnAfterCellEdit(CellEditEventArgs e) => AfterCellEdit?.Invoke(this, e);
        protected virtual void OnAfterCellEditComplete(CellEditEventArgs e) => AfterCellEditComplete?.Invoke(this, e);

        internal void DoSelectionChanged()
        {
            if (_selectionEvents > 0) { _selectionChangedPending = true; return; }
            Invalidate();
            OnSelectionChanged(EventArgs.Empty);
            if (_lastSelected != SelectedNode)
            {
                _lastSelected = SelectedNode;
                OnSelectedIndexChanged(EventArgs.Empty);
            }
        }

        internal void DoAfterNodeInsert(Node node) { AfterNodeInsert?.Invoke(this, new TreeNodeCollectionEventArgs(eTreeAction.Code, node, node.Parent)); Invalidate(); }

        internal void DoAfterNodeRemove(Node node, NodeCollection from)
        {
            if (SelectedNodes.Contains(node)) SelectedNodes.Remove(node);
            AfterNodeRemove?.Invoke(this, new TreeNodeCollectionEventArgs(eTreeAction.Code, node, null));
            Invalidate();
        }

        internal void DoNodesCleared()
        {
            var gone = SelectedNodes.Where(n => n.TreeControl != this).ToList();
            foreach (var n in gone) SelectedNodes.Remove(n);
            Invalidate();
        }

        internal void DoAfterExpandChange(Node node, bool expanded, eTreeAction action)
        {
            (expanded ? AfterExpand : AfterCollapse)?.Invoke(this, new AdvTreeNodeEventArgs(action, node));
            if (!expanded && SelectedNode != null && IsDescendant(SelectedNode, node)) SelectNode(node, action);
        }

        private static bool IsDescendant(Node n, Node ancestor)
        {
            for (var p = n.Parent; p != null; p = p.Parent) if (p == ancestor) return true;
            return false;
        }

        internal bool DoBeforeCheck(Cell cell, CheckState state, eTreeAction action)
        {
            var e = new AdvTreeCellBeforeCheckEventArgs(action, cell, state);
            OnBeforeCellCheck(cell, e);
            return e.Cancel;
        }

        internal void DoAfterCheck(Cell cell, eTreeAction action) => OnAfterCheck(new AdvTreeCellEventArgs(action, cell));

        // ---------------- selection ----------------

        /// <summary>The selected node (the first of SelectedNodes); setting it selects that node alone.</summary>
        public Node SelectedNode
        {
            get => SelectedNodes.Count > 0 ? SelectedNodes[0] : null;
            set => SelectNode(value, eTreeAction.Code);
        }

        /// <summary>Index of the selected node among its siblings; -1 clears the selection, another value selects that top node.</summary>
        public int SelectedIndex
        {
            get => SelectedNode?.Index ?? -1;
            set => SelectedNode = value >= 0 && value < TopNodes.Count ? TopNodes[value] : null;
        }

        /// <summary>Takes one node out of the selection, leaving the others selected.</summary>
        public void DeselectNode(Node node, eTreeAction action)
        {
            if (node == null || !SelectedNodes.Contains(node)) return;
            _selectionEvents++;
            try
            {
                SelectedNodes.Remove(node);
                OnAfterNodeDeselect(new AdvTreeNodeEventArgs(action, node));
            }
            finally { EndSelectionEvents(); }
        }

        /// <summary>Selects a node alone (Nothing clears the selection); BeforeNodeSelect handlers may cancel.</summary>
        public void SelectNode(Node node, eTreeAction action)
        {
            if (node != null && SelectedNodes.Count == 1 && SelectedNodes[0] == node) return;
            if (node != null && !node.Selectable) return;
            var before = new AdvTreeNodeCancelEventArgs(action, node);
            OnBeforeNodeSelect(before);
            if (before.Cancel) return;
            _selectionEvents++;
            try
            {
                foreach (var n in SelectedNodes.ToList())
                {
                    SelectedNodes.Remove(n);
                    OnAfterNodeDeselect(new AdvTreeNodeEventArgs(action, n));
                }
                if (node != null) SelectedNodes.Add(node);
            }
            finally { EndSelectionEvents(); }
            OnAfterNodeSelect(new AdvTreeNodeEventArgs(action, node));
        }

        /// <summary>Adds or removes a node of a multiple selection.</summary>
        private void ToggleSelected(Node node, eTreeAction action)
        {
            if (!node.Selectable) return;
            if (SelectedNodes.Contains(node))
            {
                SelectedNodes.Remove(node);
                OnAfterNodeDeselect(new AdvTreeNodeEventArgs(action, node));
                return;
            }
            if (MultiSelectRule == eMultiSelectRule.SameParent && SelectedNodes.Count > 0 && SelectedNodes[0].Parent != node.Parent) { SelectNode(node, action); return; }
            var before = new AdvTreeNodeCancelEventArgs(action, node);
            OnBeforeNodeSelect(before);
            if (before.Cancel) return;
            SelectedNodes.Add(node);
            OnAfterNodeSelect(new AdvTreeNodeEventArgs(action, node));
        }

        private void EndSelectionEvents()
        {
            if (--_selectionEvents == 0 && _selectionChangedPending)
            {
                _selectionChangedPending = false;
                DoSelectionChanged();
            }
        }

        // ---------------- finding ----------------

        /// <summary>Every node, depth first.</summary>
        internal IEnumerable<Node> AllNodes(NodeCollection nodes)
        {
            foreach (var n in nodes)
            {
                yield return n;
                foreach (var c in AllNodes(n.Nodes)) yield return c;
            }
        }

        /// <summary>The nodes that show (their parents expanded), in display order.</summary>
        private IEnumerable<Node> VisibleNodes(NodeCollection nodes)
        {
            foreach (var n in nodes.Where(n => n.Visible))
            {
                yield return n;
                if (n.Expanded)
                    foreach (var c in VisibleNodes(n.Nodes)) yield return c;
            }
        }

        public void ExpandAll() { foreach (var n in Nodes) n.ExpandAll(); }
        public void CollapseAll() { foreach (var n in Nodes) n.CollapseAll(); }

        /// <summary>The node at a point of the control.</summary>
        public Node GetNodeAt(Point p) => GetNodeAt(p.X, p.Y);

        public Node GetNodeAt(int x, int y)
        {
            DoLayout();
            var pt = new Point(x - AutoScrollPosition.X, y - AutoScrollPosition.Y);
            return VisibleNodes(TopNodes).FirstOrDefault(n => n.Bounds.Top <= pt.Y && pt.Y < n.Bounds.Bottom);
        }

        public Cell GetCellAt(int x, int y)
        {
            var node = GetNodeAt(x, y);
            var pt = new Point(x - AutoScrollPosition.X, y - AutoScrollPosition.Y);
            return node?.Cells.FirstOrDefault(c => c.Bounds.Contains(pt));
        }

        internal void EnsureNodeVisible(Node node)
        {
            DoLayout();
            var b = node.Bounds;
            int top = -AutoScrollPosition.Y;
            if (b.Top < top + HeaderHeight) AutoScrollPosition = new Point(-AutoScrollPosition.X, b.Top - HeaderHeight);
            else if (b.Bottom > top + ClientSize.Height) AutoScrollPosition = new Point(-AutoScrollPosition.X, b.Bottom - ClientSize.Height);
        }

        // ---------------- layout and painting ----------------

        private int HeaderHeight => ColumnsVisible && Columns.Count > 0 ? Font.Height + 8 : 0;
        private int RowHeight => Math.Max(Font.Height + NodeSpacing + 2, 18);

        /// <summary>Places the nodes and their cells (in tree coordinates) and sizes the scroll area.</summary>
        private void DoLayout()
        {
            int y = HeaderHeight, width = 0;
            int x = 0;
            var cols = Columns.Where(c => c.Visible).ToList();
            foreach (var c in Columns)
            {
                int w = !c.Visible ? 0 : c.Width.Relative > 0 ? ClientSize.Width * c.Width.Relative / 100 : c.Width.Absolute;
                c.Bounds = new Rectangle(x, 0, w, HeaderHeight);
                x += w;
            }
            int columnsWidth = x;
            foreach (var node in VisibleNodes(TopNodes))
            {
                int h = RowHeight;
                var images = node.Cells.Select(c => c.Images.Current(node.Expanded)).Where(i => i != null);
                if (images.Any()) h = Math.Max(h, images.Max(i => i.Height) + 2);
                int indent = LevelOf(node) * Indent;
                bool expandable = node.ExpandVisibility == eNodeExpandVisibility.Visible || (node.ExpandVisibility == eNodeExpandVisibility.Auto && node.Nodes.Count > 0);
                node.ExpandPartBounds = expandable && ExpandButtonVisible && ExpandButtonType != eExpandButtonType.None ? new Rectangle(indent, y, ExpandWidth, h) : Rectangle.Empty;
                int cx = indent + ExpandWidth;
                for (int i = 0; i < node.Cells.Count; i++)
                {
                    var cell = node.Cells[i];
                    int left = i == 0 ? cx : (i < Columns.Count ? Columns[i].Bounds.Left : cx);
                    int right = i < Columns.Count && Columns.Count > 0 ? Columns[i].Bounds.Right : left + TextRenderer.MeasureText(cell.Text, Font).Width + 24;
                    if (i > 0 && i >= Columns.Count) right = left;
                    if (cell.CheckBoxVisible)
                    {
                        cell.CheckBoxBounds = new Rectangle(left, y + (h - CheckSize) / 2, CheckSize, CheckSize);
                        left += CheckSize + 3;
                    }
                    else cell.CheckBoxBounds = Rectangle.Empty;
                    cell.Bounds = Rectangle.FromLTRB(left, y, Math.Max(left, right), y + h);
                    if (i == 0) cx = cell.Bounds.Right;
                }
                int nodeRight = Math.Max(node.Cells.Max(c => c.Bounds.Right), columnsWidth);
                node.Bounds = new Rectangle(indent, y, Math.Max(nodeRight, ClientSize.Width) - indent, h);
                node.ContentBounds = Rectangle.FromLTRB(node.Cells[0].Bounds.Left, y, node.Cells[0].Bounds.Right, y + h);
                width = Math.Max(width, nodeRight);
                y += h;
            }
            var min = new Size(HScrollBarVisible ? width : 0, y);
            if (AutoScrollMinSize != min) AutoScrollMinSize = min;
            PlaceHostedControls();
        }

        /// <summary>Shows each hosted control over its cell while the cell shows, and hides it otherwise.</summary>
        private void PlaceHostedControls()
        {
            var shown = new HashSet<Node>(VisibleNodes(TopNodes));
            foreach (var node in AllNodes(Nodes))
                foreach (var cell in node.Cells.Where(c => c.HostedControl != null))
                {
                    var c = cell.HostedControl;
                    if (c.Parent != this) Controls.Add(c);
                    bool show = shown.Contains(node);
                    if (show)
                    {
                        var b = cell.Bounds;
                        b.Offset(AutoScrollPosition);
                        if (c.Bounds != b) c.Bounds = b;
                    }
                    if (c.Visible != show) c.Visible = show;
                }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            DoLayout();
            var g = e.Graphics;
            var renderer = NodeDisplay.SystemRenderer ?? new NodeSystemRenderer();
            g.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y);
            int row = 0;
            foreach (var node in VisibleNodes(TopNodes))
            {
                var style = node.IsSelected && node.StyleSelected != null ? node.StyleSelected
                    : node.IsMouseOver && node.StyleMouseOver != null ? node.StyleMouseOver
                    : node.Style ?? NodeStyle;
                var full = new Rectangle(0, node.Bounds.Y, Math.Max(node.Bounds.Right, ClientSize.Width), node.Bounds.Height);
                if (row % 2 == 1 && !AlternateRowColor.IsEmpty)
                    using (var alternate = new SolidBrush(AlternateRowColor)) g.FillRectangle(alternate, full);
                renderer.DrawNodeBackground(new NodeRendererEventArgs(g, node, full, style));
                var selBounds = SelectionBoxStyle == eSelectionStyle.FullRowSelect ? full : node.ContentBounds;
                if (HotTracking && node == HotNode) renderer.DrawHotTracking(new SelectionRendererEventArgs(g, node, selBounds, SelectionBoxStyle, Focused));
                if (node.IsSelected) renderer.DrawSelection(new SelectionRendererEventArgs(g, node, selBounds, SelectionBoxStyle, Focused));
                renderer.DrawNodeExpandPart(new NodeRendererEventArgs(g, node, node.Bounds, style));
                foreach (var cell in node.Cells)
                {
                    if (cell == _editCell) continue;
                    var cellStyle = node.IsSelected && (cell.StyleSelected ?? CellStyleSelected) != null ? cell.StyleSelected ?? CellStyleSelected : cell.StyleNormal ?? style ?? CellStyleDefault;
                    var ce = new NodeCellRendererEventArgs(g, node, node.Bounds, cellStyle, cell)
                    {
                        Font = cellStyle?.Font ?? Font,
                        TextColor = !node.Enabled || !cell.Enabled ? SystemColors.GrayText
                            : cellStyle != null && !cellStyle.TextColor.IsEmpty ? cellStyle.TextColor : ForeColor
                    };
                    if (cell.CheckBoxVisible) renderer.DrawCellCheckBox(ce);
                    renderer.DrawCellImage(ce);
                    renderer.DrawCellText(ce);
                }
                row++;
            }
            if (GridColumnLines && HeaderHeight > 0)
                using (var pen = new Pen(GridLinesColor.IsEmpty ? SystemColors.ControlLight : GridLinesColor))
                    foreach (var c in Columns.Where(c => c.Visible))
                        g.DrawLine(pen, c.Bounds.Right - 1, HeaderHeight, c.Bounds.Right - 1, AutoScrollMinSize.Height);
            g.ResetTransform();
            if (HeaderHeight > 0)
            {
                g.TranslateTransform(AutoScrollPosition.X, 0);
                foreach (var c in Columns.Where(c => c.Visible))
                {
                    g.FillRectangle(SystemBrushes.Control, c.Bounds);
                    g.DrawRectangle(SystemPens.ControlDark, c.Bounds.X, c.Bounds.Y, c.Bounds.Width - 1, c.Bounds.Height - 1);
                    TextRenderer.DrawText(g, c.Text, Font, c.Bounds, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                }
                g.ResetTransform();
            }
        }

        // ---------------- mouse and keys ----------------

        private Point ToTree(Point p) => new Point(p.X - AutoScrollPosition.X, p.Y - AutoScrollPosition.Y);

        private TreeNodeMouseEventArgs NodeArgs(Node node, MouseEventArgs e) => new TreeNodeMouseEventArgs(node, e.Button, e.Clicks, e.Delta, e.X, e.Y);

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            if (_editCell != null) EndCellEdit(false);
            var node = GetNodeAt(e.Location);
            _mouseDownNode = node;
            _mouseDownAt = e.Location;
            if (node == null) return;
            var pt = ToTree(e.Location);
            node.InvokeNodeMouseDown(e);
            if (e.Button == MouseButtons.Left && node.ExpandPartBounds.Contains(pt)) { node.Toggle(eTreeAction.Mouse); _mouseDownNode = null; return; }
            var cell = node.Cells.FirstOrDefault(c => c.Bounds.Contains(pt) || c.CheckBoxBounds.Contains(pt));
            if (cell != null) node.SelectedCell = cell;
            if (e.Button == MouseButtons.Left && cell != null && cell.CheckBoxBounds.Contains(pt) && node.Enabled && cell.Enabled)
            {
                var next = cell.CheckBoxThreeState
                    ? (cell.CheckState == CheckState.Unchecked ? CheckState.Checked : cell.CheckState == CheckState.Checked ? CheckState.Indeterminate : CheckState.Unchecked)
                    : (cell.Checked ? CheckState.Unchecked : CheckState.Checked);
                if (cell.CheckBoxStyle == eCheckBoxStyle.RadioButton) next = CheckState.Checked;
                cell.SetChecked(next, eTreeAction.Mouse);
                return;
            }
            if (e.Button == MouseButtons.Right && node.IsSelected) return;
            if (MultiSelect && (ModifierKeys & Keys.Control) != 0) ToggleSelected(node, eTreeAction.Mouse);
            else if (MultiSelect && (ModifierKeys & Keys.Shift) != 0 && SelectedNode != null) SelectRange(SelectedNode, node);
            else SelectNode(node, eTreeAction.Mouse);
        }

        private void SelectRange(Node from, Node to)
        {
            var list = VisibleNodes(TopNodes).ToList();
            int a = list.IndexOf(from), b = list.IndexOf(to);
            if (a < 0 || b < 0) return;
            _selectionEvents++;
            try
            {
                foreach (var n in list.Skip(Math.Min(a, b)).Take(Math.Abs(a - b) + 1))
                    if (!n.IsSelected && n.Selectable) SelectedNodes.Add(n);
            }
            finally { EndSelectionEvents(); }
            OnAfterNodeSelect(new AdvTreeNodeEventArgs(eTreeAction.Mouse, to));
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            var node = GetNodeAt(e.Location);
            _dragNode = null;
            if (node == null) return;
            NodeMouseUp?.Invoke(this, NodeArgs(node, e));
            if (node == _mouseDownNode)
            {
                NodeClick?.Invoke(this, NodeArgs(node, e));
                node.InvokeNodeClick(e);
            }
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            var node = GetNodeAt(e.Location);
            if (node == null || node.ExpandPartBounds.Contains(ToTree(e.Location))) return;
            NodeDoubleClick?.Invoke(this, NodeArgs(node, e));
            node.InvokeNodeDoubleClick(e);
            if (DoubleClickTogglesNode && node.Nodes.Count > 0) node.Toggle(eTreeAction.Mouse);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            var node = GetNodeAt(e.Location);
            var cell = node?.Cells.FirstOrDefault(c => c.Bounds.Contains(ToTree(e.Location)));
            if (node != HotNode)
            {
                if (HotNode != null) { NodeMouseLeave?.Invoke(this, NodeArgs(HotNode, e)); HotNode.InvokeNodeMouseLeave(e); }
                HotNode = node;
                if (node != null) { NodeMouseEnter?.Invoke(this, NodeArgs(node, e)); node.InvokeNodeMouseEnter(e); }
                if (HotTracking) Invalidate();
            }
            if (cell != HotCell) { HotCell = cell; if (HotTracking) Invalidate(); }
            if (e.Button == MouseButtons.Left && _mouseDownNode != null && _dragNode == null && DragDropEnabled && _mouseDownNode.DragDropEnabled
                && (Math.Abs(e.X - _mouseDownAt.X) > SystemInformation.DragSize.Width || Math.Abs(e.Y - _mouseDownAt.Y) > SystemInformation.DragSize.Height))
            {
                _dragNode = _mouseDownNode;
                // Offers only a move of the one pressed node. MultiNodeDragDropAllowed and
                // DragDropNodeCopyEnabled therefore play no part in this drag, whereas the
                // library's tree can drag the selected nodes together and copy them when those are
                // set.
                DoDragDrop(_dragNode, DragDropEffects.Move);
                _dragNode = null;
            }
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            if (HotNode == null) return;
            var args = new MouseEventArgs(MouseButtons.None, 0, 0, 0, 0);
            NodeMouseLeave?.Invoke(this, NodeArgs(HotNode, args));
            HotNode.InvokeNodeMouseLeave(args);
            HotNode = null;
            HotCell = null;
            if (HotTracking) Invalidate();
        }

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: return true;
            }
            return base.IsInputKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled || _editCell != null) return;
            var node = SelectedNode;
            var list = VisibleNodes(TopNodes).ToList();
            int i = node == null ? -1 : list.IndexOf(node);
            // Handles only the arrow keys, Space and F2. Typed letters select nothing here even
            // with KeyboardSearchEnabled, unlike the library's tree, which then searches the
            // nodes' text as the user types.
            switch (e.KeyCode)
            {
                case Keys.Up: if (i > 0) { SelectNode(list[i - 1], eTreeAction.Keyboard); list[i - 1].EnsureVisible(); } e.Handled = true; break;
                case Keys.Down: if (i + 1 < list.Count) { SelectNode(list[i + 1], eTreeAction.Keyboard); list[i + 1].EnsureVisible(); } e.Handled = true; break;
                case Keys.Right: if (node != null && node.Nodes.Count > 0) node.Expand(eTreeAction.Keyboard); e.Handled = true; break;
                case Keys.Left:
                    if (node == null) break;
                    if (node.Expanded) node.Collapse(eTreeAction.Keyboard); else if (node.Parent != null) SelectNode(node.Parent, eTreeAction.Keyboard);
                    e.Handled = true;
                    break;
                case Keys.Space:
                    if (node != null && node.CheckBoxVisible) { node.Cells[0].SetChecked(node.Checked ? CheckState.Unchecked : CheckState.Checked, eTreeAction.Keyboard); e.Handled = true; }
                    break;
                case Keys.F2:
                    if (node != null) { EditCell(node.SelectedCell ?? node.Cells[0]); e.Handled = true; }
                    break;
            }
        }

        // ---------------- cell editing ----------------

        /// <summary>Opens a text box over the cell; BeforeCellEdit handlers may cancel.</summary>
        internal void EditCell(Cell cell)
        {
            if (cell?.Parent == null || !cell.IsEditable) return;
            if (_editCell != null) EndCellEdit(false);
            var e = new CellEditEventArgs(cell, eTreeAction.Code, cell.Text);
            OnBeforeCellEdit(e);
            if (e.Cancel) return;
            cell.Parent.EnsureVisible();
            DoLayout();
            _editCell = cell;
            var b = cell.Bounds;
            b.Offset(AutoScrollPosition);
            _editBox = new TextBox { Bounds = b, Text = cell.Text, Font = Font };
            _editBox.KeyDown += EditBoxKeyDown;
            _editBox.Leave += (s, a) => EndCellEdit(false);
            Controls.Add(_editBox);
            _editBox.Focus();
            _editBox.SelectAll();
            Invalidate();
        }

        private void EditBoxKeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter) { EndCellEdit(false); e.Handled = e.SuppressKeyPress = true; }
            else if (e.KeyCode == Keys.Escape) { EndCellEdit(true); e.Handled = e.SuppressKeyPress = true; }
        }

        /// <summary>Closes the edit: AfterCellEdit handlers may change the text or cancel; then AfterCellEditComplete.</summary>
        private void EndCellEdit(bool cancel)
        {
            var cell = _editCell;
            var box = _editBox;
            if (cell == null) return;
            _editCell = null;
            _editBox = null;
            var e = new CellEditEventArgs(cell, eTreeAction.Code, box.Text) { Cancel = cancel };
            if (!cancel) OnAfterCellEdit(e);
            if (!e.Cancel) cell.Text = e.NewText;
            Controls.Remove(box);
            box.Dispose();
            Focus();
            OnAfterCellEditComplete(e);
            Invalidate();
        }

        // ---------------- drag and drop ----------------

        private Node DraggedNode(DragEventArgs e) => e.Data.GetDataPresent(typeof(Node)) ? (Node)e.Data.GetData(typeof(Node)) : null;

        /// <summary>The node a drop would go under (Nothing: the root) and where among its nodes.</summary>
        private TreeDragFeedbackEventArgs Feedback(DragEventArgs e, Node dragNode)
        {
            var target = GetNodeAt(PointToClient(new Point(e.X, e.Y)));
            for (var p = target; p != null; p = p.Parent) if (p == dragNode) return null;
            // The insert position is always the end of the target's nodes. A drop therefore
            // becomes the last child of the node under the pointer, or the last top node over
            // empty space, and DropAsChildOffset is never read. The library's tree can also place
            // a node before or after the node under the pointer.
            var args = new TreeDragFeedbackEventArgs(target, target?.Nodes.Count ?? Nodes.Count, dragNode);
            NodeDragFeedback?.Invoke(this, args);
            return args;
        }

        protected override void OnDragOver(DragEventArgs e)
        {
            base.OnDragOver(e);
            var node = DraggedNode(e);
            if (node == null || !DragDropEnabled) return;
            var f = Feedback(e, node);
            e.Effect = f != null && f.AllowDrop ? f.Effect : DragDropEffects.None;
        }

        protected override void OnDragDrop(DragEventArgs e)
        {
            base.OnDragDrop(e);
            var node = DraggedNode(e);
            if (node == null || !DragDropEnabled) return;
            var f = Feedback(e, node);
            if (f == null || !f.AllowDrop) return;
            var drop = new TreeDragDropEventArgs(eTreeAction.Mouse, node, f.ParentNode) { InsertPosition = f.InsertPosition };
            BeforeNodeDrop?.Invoke(this, drop);
            if (drop.Cancel) return;
            node.Remove();
            var into = drop.NewParentNode?.Nodes ?? Nodes;
            into.Insert(Math.Min(Math.Max(0, drop.InsertPosition), into.Count), node);
            drop.NewParentNode?.Expand(eTreeAction.Mouse);
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Invalidate();
        }
    }

    public delegate void AdvTreeNodeEventHandler(object sender, AdvTreeNodeEventArgs e);
    public delegate void AdvTreeNodeCancelEventHandler(object sender, AdvTreeNodeCancelEventArgs e);
    public delegate void AdvTreeCellEventHandler(object sender, AdvTreeCellEventArgs e);
    public delegate void AdvTreeCellBeforeCheckEventHandler(object sender, AdvTreeCellBeforeCheckEventArgs e);
    public delegate void CellEditEventHandler(object sender, CellEditEventArgs e);
    public delegate void TreeNodeMouseEventHandler(object sender, TreeNodeMouseEventArgs e);
    public delegate void TreeNodeCollectionEventHandler(object sender, TreeNodeCollectionEventArgs e);
    public delegate void TreeDragFeedbackEventHandler(object sender, TreeDragFeedbackEventArgs e);
    public delegate void TreeDragDropEventHandler(object sender, TreeDragDropEventArgs e);
}
