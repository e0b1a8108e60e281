// Stand-in for the DevComponents library, written from its callers: the AdvTree enumerations and the
// arguments of its events.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.AdvTree
{
    public enum eTreeAction { Code, Mouse, Keyboard, Expand, Collapse }
    public enum eSelectionStyle { HighlightCells, FullRowSelect, NodeMarker }
    public enum eExpandButtonType { None, Rectangle, Ellipse, Image, Triangle }
    public enum eMultiSelectRule { SameParent, AnyNode }
    public enum eNodeExpandVisibility { Auto, Visible, Hidden }
    public enum eColorSchemeStyle { Office2007, Office, VS2005, Metro }
    public enum eCellEditorType { Default, Custom, NumericInteger, NumericDouble, NumericCurrency, Date, Time, DateTime }
    public enum eCellPartAlignment { Default, NearCenter, FarCenter, NearTop, CenterTop, FarTop, NearBottom, CenterBottom, FarBottom }
    public enum eColumnAutoSizeMode { Default, AllCells, ColumnHeader }
    public enum eSelectionMode { None, Single, Multiple }

    public class AdvTreeNodeEventArgs : EventArgs
    {
        public AdvTreeNodeEventArgs(eTreeAction action, Node node) { Action = action; Node = node; }
        public eTreeAction Action { get; }
        public Node Node { get; }
    }

    public class AdvTreeNodeCancelEventArgs : AdvTreeNodeEventArgs
    {
        public AdvTreeNodeCancelEventArgs(eTreeAction action, Node node) : base(action, node) { }
        public bool Cancel { get; set; }
    }

    public class AdvTreeCellEventArgs : EventArgs
    {
        public AdvTreeCellEventArgs(eTreeAction action, Cell cell) { Action = action; Cell = cell; }
        public eTreeAction Action { get; }
        public Cell Cell { get; }
    }

    public class AdvTreeCellBeforeCheckEventArgs : AdvTreeCellEventArgs
    {
        public AdvTreeCellBeforeCheckEventArgs(eTreeAction action, Cell cell, CheckState newCheckState) : base(action, cell) { NewCheckState = newCheckState; }
        public CheckState NewCheckState { get; }
        public bool Cancel { get; set; }
    }

    public class TreeNodeMouseEventArgs : MouseEventArgs
    {
        public TreeNodeMouseEventArgs(Node node, MouseButtons button, int clicks, int delta, int x, int y) : base(button, clicks, x, y, delta) { Node = node; }
        public Node Node { get; }
    }

    public class CellEditEventArgs : EventArgs
    {
        public CellEditEventArgs(Cell cell, eTreeAction action, string newText) { Cell = cell; Action = action; NewText = newText; }
        public Cell Cell { get; }
        public eTreeAction Action { get; }
        public string NewText { get; set; }
        public bool Cancel { get; set; }
    }

    public class TreeNodeCollectionEventArgs : EventArgs
    {
        public TreeNodeCollectionEventArgs(eTreeAction action, Node node, Node parentNode) { Action = action; Node = node; ParentNode = parentNode; }
        public eTreeAction Action { get; }
        public Node Node { get; }
        public Node ParentNode { get; }
    }

    public class TreeDragDropEventArgs : AdvTreeNodeCancelEventArgs
    {
        public TreeDragDropEventArgs(eTreeAction action, Node node, Node newParentNode) : base(action, node) { NewParentNode = newParentNode; }
        public Node NewParentNode { get; set; }
        public int InsertPosition { get; set; }
    }

    public class TreeDragFeedbackEventArgs : EventArgs
    {
        public TreeDragFeedbackEventArgs(Node parentNode, int insertPosition, Node dragNode) { ParentNode = parentNode; InsertPosition = insertPosition; DragNode = dragNode; }
        public Node ParentNode { get; set; }
        public int InsertPosition { get; set; }
        public Node DragNode { get; }
        public bool AllowDrop { get; set; } = true;
        public DragDropEffects Effect { get; set; } = DragDropEffects.Move;
    }
}

namespace DevComponents.AdvTree
{
    /// <summary>Names of the element style classes of the tree.</summary>
    public static class ElementStyleClassKeys
    {
        public const string TreeBackgroundKey = "TreeBackground";
    }
}

namespace DevComponents.DotNetBar.Controls
{
    public delegate void TreeConvertEventHandler(object sender, TreeConvertEventArgs e);

    /// <summary>A bound value on its way to a node's text; the handler may replace Value.</summary>
    public class TreeConvertEventArgs : System.Windows.Forms.ConvertEventArgs
    {
        public TreeConvertEventArgs(object value, System.Type desiredType) : base(value, desiredType) { }
    }
}
