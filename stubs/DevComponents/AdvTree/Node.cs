// Stand-in for the DevComponents library, written from its callers: the nodes, cells and columns of an
// AdvTree. They hold their text, images, check state and styles; a change repaints the tree, and expanding,
// checking or selecting goes through the tree so that its events are raised.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar;

namespace DevComponents.AdvTree
{
    /// <summary>A node of the tree: its first cell holds the node's own text; the others, one a column.</summary>
    public class Node : Component
    {
        private bool _expanded;
        private bool _visible = true;
        private bool _enabled = true;

        public Node()
        {
            Nodes = new NodeCollection(this);
            Cells = new CellCollection(this);
            Cells.Add(new Cell());
        }

        public Node(string text) : this() { Text = text; }

        public Node(string text, ElementStyle style) : this(text) { Style = style; }

        public NodeCollection Nodes { get; }
        public CellCollection Cells { get; }

        /// <summary>The node's own text (that of its first cell).</summary>
        public string Text { get => Cells[0].Text; set => Cells[0].Text = value; }
        public string Name { get; set; }
        public object Tag { get; set; }
        public object DataKey { get; set; }
        /// <summary>The node's Tag as a string (a folder node's path); setting it sets the Tag.</summary>
        public string TagString { get => Tag as string; set => Tag = value; }
        public object ContextMenu { get; set; }

        /// <summary>A control shown over the node's first cell.</summary>
        public Control HostedControl { get => Cells[0].HostedControl; set => Cells[0].HostedControl = value; }
        public string TooltipText { get; set; }

        private Node _parent;

        /// <summary>The parent node; a change calls OnParentChanged.</summary>
        public Node Parent
        {
            get => _parent;
            internal set { if (_parent == value) return; _parent = value; OnParentChanged(); }
        }

        protected virtual void OnParentChanged() { }
        internal AdvTree OwnerTree { get; set; }

        /// <summary>The tree the node is in.</summary>
        public AdvTree TreeControl => Parent != null ? Parent.TreeControl : OwnerTree;

        public ElementStyle Style { get; set; }
        public ElementStyle StyleSelected { get; set; }
        public ElementStyle StyleMouseOver { get; set; }
        public ElementStyle StyleExpanded { get; set; }

        public Image Image { get => Cells[0].Images.Image; set => Cells[0].Images.Image = value; }
        public Image ImageExpanded { get => Cells[0].Images.ImageExpanded; set => Cells[0].Images.ImageExpanded = value; }
        public int ImageIndex { get => Cells[0].Images.ImageIndex; set => Cells[0].Images.ImageIndex = value; }

        public bool Selectable { get; set; } = true;
        public bool Editable { get; set; } = true;
        public bool DragDropEnabled { get; set; } = true;
        public bool FullRowBackground { get; set; }
        public eNodeExpandVisibility ExpandVisibility { get; set; } = eNodeExpandVisibility.Auto;
        public Rectangle Bounds { get; internal set; }
        internal Rectangle ExpandPartBounds { get; set; }
        internal Rectangle ContentBounds { get; set; }

        public bool Enabled { get => _enabled; set { _enabled = value; Invalidate(); } }
        public bool Visible { get => _visible; set { _visible = value; Invalidate(); } }

        // The node's check box is that of its first cell.
        public bool CheckBoxVisible { get => Cells[0].CheckBoxVisible; set => Cells[0].CheckBoxVisible = value; }
        public eCheckBoxStyle CheckBoxStyle { get => Cells[0].CheckBoxStyle; set => Cells[0].CheckBoxStyle = value; }
        public bool CheckBoxThreeState { get => Cells[0].CheckBoxThreeState; set => Cells[0].CheckBoxThreeState = value; }
        public bool Checked { get => Cells[0].Checked; set => Cells[0].Checked = value; }
        public CheckState CheckState { get => Cells[0].CheckState; set => Cells[0].CheckState = value; }

        public bool HasChildNodes => Nodes.Count > 0;
        public int Index => Parent != null ? Parent.Nodes.IndexOf(this) : TreeControl?.Nodes.IndexOf(this) ?? -1;
        public int Level => Parent == null ? 0 : Parent.Level + 1;
        public bool IsSelected => TreeControl?.SelectedNodes.Contains(this) ?? false;
        internal bool IsMouseOver => TreeControl?.HotNode == this;
        public Cell SelectedCell { get; set; }

        private NodeCollection Siblings => Parent?.Nodes ?? TreeControl?.Nodes;
        public Node NextNode { get { var s = Siblings; int i = Index; return s != null && i >= 0 && i + 1 < s.Count ? s[i + 1] : null; } }
        public Node PrevNode { get { var s = Siblings; int i = Index; return s != null && i > 0 ? s[i - 1] : null; } }

        public string FullPath
        {
            get
            {
                var sep = TreeControl?.PathSeparator ?? "\\";
                return Parent == null ? Text : Parent.FullPath + sep + Text;
            }
        }

        /// <summary>Whether the child nodes show; changing it raises the tree's expand events.</summary>
        public bool Expanded
        {
            get => _expanded;
            set { if (value) Expand(eTreeAction.Code); else Collapse(eTreeAction.Code); }
        }

        public void Expand() => Expand(eTreeAction.Code);
        public void Collapse() => Collapse(eTreeAction.Code);
        internal void Toggle(eTreeAction action) { if (_expanded) Collapse(action); else Expand(action); }

        public void Expand(eTreeAction action) => SetExpanded(true, action);
        public void Collapse(eTreeAction action) => SetExpanded(false, action);

        public void ExpandAll()
        {
            Expand();
            foreach (Node n in Nodes) n.ExpandAll();
        }

        public void CollapseAll()
        {
            foreach (Node n in Nodes) n.CollapseAll();
            Collapse();
        }

        private void SetExpanded(bool expanded, eTreeAction action)
        {
            if (_expanded == expanded) return;
            var tree = TreeControl;
            OnExpandChanging(expanded, action);
            _expanded = expanded;
            tree?.DoAfterExpandChange(this, expanded, action);
            Invalidate();
        }

        public event EventHandler NodeClick;
        public event EventHandler NodeDoubleClick;
        public event EventHandler NodeMouseDown;
        public event EventHandler NodeMouseEnter;
        public event EventHandler NodeMouseLeave;

        internal void InvokeNodeClick(EventArgs e) => NodeClick?.Invoke(this, e);
        internal void InvokeNodeDoubleClick(EventArgs e) => OnNodeDoubleClick(e);
        internal void InvokeNodeMouseDown(EventArgs e) => NodeMouseDown?.Invoke(this, e);
        internal void InvokeNodeMouseEnter(EventArgs e) => NodeMouseEnter?.Invoke(this, e);
        internal void InvokeNodeMouseLeave(EventArgs e) => NodeMouseLeave?.Invoke(this, e);

        /// <summary>Raises the node's NodeDoubleClick.</summary>
        protected virtual void OnNodeDoubleClick(EventArgs e) => NodeDoubleClick?.Invoke(this, e);

        /// <summary>Called before the node expands or collapses.</summary>
        protected virtual void OnExpandChanging(bool expanded, eTreeAction action) { }

        /// <summary>Takes the node out of its parent (or of the tree).</summary>
        public void Remove() => Siblings?.Remove(this);

        public void Remove(eTreeAction action) => Remove();

        public void EnsureVisible()
        {
            for (var p = Parent; p != null; p = p.Parent) p.Expanded = true;
            TreeControl?.EnsureNodeVisible(this);
        }

        /// <summary>Starts editing the node's text in place.</summary>
        public void BeginEdit() => TreeControl?.EditCell(Cells[0]);
        public void BeginEdit(int cellIndex) => TreeControl?.EditCell(Cells[cellIndex]);

        public void SetSelectedCell(Cell cell, eTreeAction action) => SelectedCell = cell;

        public object GetValue(int cellIndex) => cellIndex < Cells.Count ? Cells[cellIndex].Text : null;

        public void Invalidate() => TreeControl?.Invalidate();

        /// <summary>The cell at a point of the tree control.</summary>
        public Cell GetCellAt(int x, int y)
        {
            var tree = TreeControl;
            var pt = tree == null ? new Point(x, y) : new Point(x - tree.AutoScrollPosition.X, y - tree.AutoScrollPosition.Y);
            return Cells.FirstOrDefault(c => c.Bounds.Contains(pt));
        }

        /// <summary>Called before a cell of this node changes its check state; handlers may cancel.</summary>
        protected internal virtual void OnBeforeCellCheck(Cell cell, AdvTreeCellBeforeCheckEventArgs e) { }

        public override string ToString() => Text;
    }

    /// <summary>The images of a cell.</summary>
    public class CellImages
    {
        private readonly Cell _cell;
        private Image _image, _imageExpanded;

        internal CellImages(Cell cell) { _cell = cell; }

        public Image Image { get => _image; set { _image = value; _cell.Invalidate(); } }
        public Image ImageExpanded { get => _imageExpanded; set { _imageExpanded = value; _cell.Invalidate(); } }
        public int ImageIndex { get; set; } = -1;
        public eCellPartAlignment ImageAlignment { get; set; }

        /// <summary>The image the cell shows.</summary>
        internal Image Current(bool expanded) => expanded && _imageExpanded != null ? _imageExpanded : _image;
    }

    /// <summary>A cell of a node: text, image and an optional check box.</summary>
    public class Cell : Component
    {
        private string _text = "";
        private CheckState _checkState;

        public Cell() { Images = new CellImages(this); }
        public Cell(string text) : this() { _text = text ?? ""; }
        public Cell(string text, ElementStyle style) : this(text) { StyleNormal = style; }

        public Node Parent { get; internal set; }
        public string Text
        {
            get => _text;
            set
            {
                if (_text == (value ?? "")) return;
                _text = value ?? "";
                OnTextChanged();
                Invalidate();
            }
        }

        protected virtual void OnTextChanged() { }

        /// <summary>The column of this cell.</summary>
        public ColumnHeader ColumnHeader
        {
            get
            {
                var cols = Parent?.TreeControl?.Columns;
                int i = Parent?.Cells.IndexOf(this) ?? -1;
                return cols != null && i >= 0 && i < cols.Count ? cols[i] : null;
            }
        }
        public string Name { get; set; }
        public object Tag { get; set; }
        public CellImages Images { get; }
        public Rectangle Bounds { get; internal set; }
        public bool Editable { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public bool Selectable { get; set; } = true;
        public bool WordWrap { get; set; }
        public Control HostedControl { get; set; }
        public ElementStyle StyleNormal { get; set; }
        public ElementStyle StyleSelected { get; set; }
        public ElementStyle StyleMouseOver { get; set; }
        public eCellEditorType EditorType { get; set; }

        public bool CheckBoxVisible { get; set; }
        public eCheckBoxStyle CheckBoxStyle { get; set; } = eCheckBoxStyle.CheckBox;
        public bool CheckBoxThreeState { get; set; }
        internal Rectangle CheckBoxBounds { get; set; }

        public bool Checked { get => _checkState != CheckState.Unchecked; set => CheckState = value ? CheckState.Checked : CheckState.Unchecked; }

        /// <summary>The check state; a change raises the tree's check events.</summary>
        public CheckState CheckState
        {
            get => _checkState;
            set => SetChecked(value, eTreeAction.Code);
        }

        public void SetChecked(CheckState state, eTreeAction action)
        {
            if (_checkState == state) return;
            var tree = Parent?.TreeControl;
            if (Parent != null)
            {
                var e = new AdvTreeCellBeforeCheckEventArgs(action, this, state);
                Parent.OnBeforeCellCheck(this, e);
                if (e.Cancel) return;
            }
            if (tree != null && tree.DoBeforeCheck(this, state, action)) return;
            _checkState = state;
            // A radio button clears the other radio buttons among its siblings.
            if (state == CheckState.Checked && CheckBoxStyle == eCheckBoxStyle.RadioButton && Parent != null)
            {
                var siblings = Parent.Parent?.Nodes ?? tree?.Nodes;
                int index = Parent.Cells.IndexOf(this);
                if (siblings != null)
                    foreach (Node n in siblings)
                        if (n != Parent && index < n.Cells.Count && n.Cells[index].CheckBoxStyle == eCheckBoxStyle.RadioButton)
                            n.Cells[index].Checked = false;
            }
            InvokeAfterCheck(action);
            Invalidate();
        }

        /// <summary>Raises the tree's AfterCheck for this cell.</summary>
        protected virtual void InvokeAfterCheck(eTreeAction action) => Parent?.TreeControl?.DoAfterCheck(this, action);

        /// <summary>Whether the cell's text can be edited (the cell, its column and its node allow it).</summary>
        public bool IsEditable
        {
            get
            {
                var node = Parent;
                if (node == null || !Editable || !node.Editable || !node.Enabled) return false;
                var cols = node.TreeControl?.Columns;
                int i = node.Cells.IndexOf(this);
                return cols == null || i >= cols.Count || cols[i].Editable;
            }
        }

        internal void Invalidate() => Parent?.Invalidate();

        public override string ToString() => Text;
    }

    /// <summary>A column of the tree.</summary>
    public class ColumnHeader : Component
    {
        public ColumnHeader() { Width = new ColumnWidth(); }
        public ColumnHeader(string text) : this() { Text = text; }

        public string Text { get; set; }
        public string Name { get; set; }
        public object Tag { get; set; }
        public string DataFieldName { get; set; }
        public ColumnWidth Width { get; }
        public int MinimumWidth { get; set; }
        public bool Visible { get; set; } = true;
        public bool Editable { get; set; } = true;
        public bool SortingEnabled { get; set; } = true;
        public ElementStyle StyleNormal { get; set; }
        public eCellEditorType EditorType { get; set; }
        public Rectangle Bounds { get; internal set; }
        public Image Image { get; set; }
        internal AdvTree Tree { get; set; }

        /// <summary>The tree of the column.</summary>
        public AdvTree AdvTree => Tree;

        /// <summary>Sizes the column to its widest cell and its header.</summary>
        public void AutoSize()
        {
            var tree = Tree;
            if (tree == null) return;
            int index = tree.Columns.IndexOf(this);
            int w = TextRenderer.MeasureText(Text ?? "", tree.Font).Width + 8;
            foreach (var n in tree.AllNodes(tree.Nodes))
                if (index < n.Cells.Count)
                {
                    var c = n.Cells[index];
                    int cw = TextRenderer.MeasureText(c.Text, tree.Font).Width + 8 + (c.Images.Image?.Width ?? 0) + (c.CheckBoxVisible ? 16 : 0);
                    if (index == 0) cw += n.Level * AdvTree.Indent + tree.ExpandWidth;
                    w = Math.Max(w, cw);
                }
            Width.Absolute = Math.Max(MinimumWidth, w);
            tree.Invalidate();
        }
    }

    /// <summary>The width of a column: absolute pixels, or a share of the tree's width.</summary>
    public class ColumnWidth
    {
        public int Absolute { get; set; } = 100;
        public int Relative { get; set; }
        public bool AutoSize { get; set; }
        public eColumnAutoSizeMode AutoSizeMode { get; set; }
        public bool AutoSizeMinHeader { get; set; }
    }

    /// <summary>The lines drawn between nodes.</summary>
    public class NodeConnector : Component
    {
        public Color LineColor { get; set; } = SystemColors.ControlText;
    }

    /// <summary>Nodes under a node or at the root of a tree.</summary>
    public class NodeCollection : CollectionBase, IEnumerable<Node>
    {
        private readonly Node _owner;
        private readonly AdvTree _tree;
        private readonly bool _selection;

        internal NodeCollection(Node owner) { _owner = owner; }
        internal NodeCollection(AdvTree tree, bool selection = false) { _tree = tree; _selection = selection; }

        public Node this[int index] { get => (Node)List[index]; set => List[index] = value; }

        public int Add(Node node) => List.Add(node);
        public int Add(Node node, eTreeAction action) => Add(node);
        public void AddRange(Node[] nodes) { foreach (var n in nodes) Add(n); }
        public void Insert(int index, Node node) => List.Insert(index, node);
        public void Remove(Node node) { if (List.Contains(node)) List.Remove(node); }
        public void Remove(Node node, eTreeAction action) => Remove(node);
        public bool Contains(Node node) => List.Contains(node);
        public int IndexOf(Node node) => List.IndexOf(node);
        public void CopyTo(Node[] array, int index) => List.CopyTo(array, index);
        public Node[] ToArray() => this.ToList().ToArray();

        public new IEnumerator<Node> GetEnumerator()
        {
            foreach (Node n in InnerList.ToArray()) yield return n;
        }

        private AdvTree Tree => _tree ?? _owner?.TreeControl;

        protected override void OnInsertComplete(int index, object value)
        {
            var node = (Node)value;
            if (_selection) { _tree.DoSelectionChanged(); return; }
            node.Parent = _owner;
            node.OwnerTree = _owner == null ? _tree : null;
            Tree?.DoAfterNodeInsert(node);
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            var node = (Node)value;
            if (_selection) { _tree.DoSelectionChanged(); return; }
            var tree = Tree;
            if (node.Parent == _owner) node.Parent = null;
            node.OwnerTree = null;
            tree?.DoAfterNodeRemove(node, this);
        }

        protected override void OnClear()
        {
            if (_selection) return;
            foreach (Node n in InnerList) { n.Parent = null; n.OwnerTree = null; }
        }

        protected override void OnClearComplete()
        {
            if (_selection) _tree.DoSelectionChanged();
            else Tree?.DoNodesCleared();
        }
    }

    /// <summary>The cells of a node.</summary>
    public class CellCollection : CollectionBase, IEnumerable<Cell>
    {
        private readonly Node _owner;

        internal CellCollection(Node owner) { _owner = owner; }

        public Cell this[int index] => (Cell)List[index];
        public Cell this[string name] => this.FirstOrDefault(c => c.Name == name);

        public int Add(Cell cell) => List.Add(cell);
        public void AddRange(Cell[] cells) { foreach (var c in cells) Add(c); }
        public void Insert(int index, Cell cell) => List.Insert(index, cell);
        public void Remove(Cell cell) => List.Remove(cell);
        public bool Contains(Cell cell) => List.Contains(cell);
        public int IndexOf(Cell cell) => List.IndexOf(cell);

        public new IEnumerator<Cell> GetEnumerator()
        {
            foreach (Cell c in InnerList.ToArray()) yield return c;
        }

        protected override void OnInsertComplete(int index, object value) { ((Cell)value).Parent = _owner; _owner.Invalidate(); }
        protected override void OnRemoveComplete(int index, object value) { ((Cell)value).Parent = null; _owner.Invalidate(); }
        protected override void OnClearComplete() => _owner.Invalidate();
    }

    /// <summary>The columns of a tree.</summary>
    public class ColumnHeaderCollection : CollectionBase, IEnumerable<ColumnHeader>
    {
        private readonly AdvTree _tree;

        internal ColumnHeaderCollection(AdvTree tree) { _tree = tree; }

        public ColumnHeader this[int index] => (ColumnHeader)List[index];
        public ColumnHeader this[string name] => this.FirstOrDefault(c => c.Name == name);

        public int Add(ColumnHeader column) => List.Add(column);
        public void AddRange(ColumnHeader[] columns) { foreach (var c in columns) Add(c); }
        public void Insert(int index, ColumnHeader column) => List.Insert(index, column);
        public void Remove(ColumnHeader column) => List.Remove(column);
        public bool Contains(ColumnHeader column) => List.Contains(column);
        public int IndexOf(ColumnHeader column) => List.IndexOf(column);

        public new IEnumerator<ColumnHeader> GetEnumerator()
        {
            foreach (ColumnHeader c in InnerList.ToArray()) yield return c;
        }

        protected override void OnInsertComplete(int index, object value) { ((ColumnHeader)value).Tree = _tree; _tree?.Invalidate(); }
        protected override void OnRemoveComplete(int index, object value) => _tree?.Invalidate();
    }
}
