// Stand-in for the DevComponents library, written from its callers: a combo box whose drop-down is a tree
// (ComboTree), and the events of combo boxes that show their data in columns.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.AdvTree;
using ColumnHeader = DevComponents.AdvTree.ColumnHeader;

namespace DevComponents.DotNetBar.Controls
{
    public class DataNodeEventArgs : EventArgs
    {
        public DataNodeEventArgs(Node node, object dataItem) { Node = node; DataItem = dataItem; }
        public Node Node { get; }
        public object DataItem { get; }
    }

    public delegate void DataNodeEventHandler(object sender, DataNodeEventArgs e);

    public class DataColumnEventArgs : EventArgs
    {
        public DataColumnEventArgs(ColumnHeader columnHeader) { ColumnHeader = columnHeader; }
        public ColumnHeader ColumnHeader { get; }
    }

    public delegate void DataColumnEventHandler(object sender, DataColumnEventArgs e);

    /// <summary>A read-only text box that drops down a tree; picking a node selects it.</summary>
    public class ComboTree : Control
    {
        private readonly TextBox text = new TextBox { ReadOnly = true, Dock = DockStyle.Fill };
        private readonly Button button = new Button { Dock = DockStyle.Right, Width = 18, Text = "▾" };
        private readonly ToolStripDropDown dropDown = new ToolStripDropDown { AutoClose = true };
        private Node selected;

        public ComboTree()
        {
            Tree = new AdvTree.AdvTree { ColumnsVisible = false };
            Controls.Add(text);
            Controls.Add(button);
            Height = text.PreferredHeight;
            dropDown.Items.Add(new ToolStripControlHost(Tree) { AutoSize = false });
            button.Click += (s, e) => ShowDropDown();
            text.Click += (s, e) => ShowDropDown();
            Tree.NodeClick += (s, e) => { SelectedNode = e.Node; dropDown.Close(); };
        }

        /// <summary>The tree shown in the drop-down.</summary>
        public AdvTree.AdvTree Tree { get; }
        public NodeCollection Nodes => Tree.Nodes;
        public bool ColumnsVisible { get => Tree.ColumnsVisible; set => Tree.ColumnsVisible = value; }
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public ElementStyle GroupNodeStyle { get; set; }
        public eDotNetBarStyle Style { get; set; }
        public string LicenseKey { get; set; }
        public string WatermarkText { get; set; }
        public Editors.InputButtonSettings ButtonDropDown { get; } = new Editors.InputButtonSettings { Visible = true };
        public Editors.InputButtonSettings ButtonClear { get; } = new Editors.InputButtonSettings();
        public Editors.InputButtonSettings ButtonCustom { get; } = new Editors.InputButtonSettings();
        public Editors.InputButtonSettings ButtonCustom2 { get; } = new Editors.InputButtonSettings();
        /// <summary>The width of the drop-down; 0 drops it down as wide as the combo.</summary>
        public int DropDownWidth { get; set; }

        public event EventHandler SelectedIndexChanged;

        public Node SelectedNode
        {
            get => selected;
            set
            {
                if (selected == value) return;
                selected = value;
                text.Text = value?.Text ?? "";
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>Sizes the drop-down's tree to the combo's width.</summary>
        public void UpdateTreeSize()
        {
            var host = dropDown.Items[0];
            host.Size = new Size(Math.Max(DropDownWidth > 0 ? DropDownWidth : Width, 150), 200);
        }

        public void ShowDropDown()
        {
            UpdateTreeSize();
            dropDown.Show(this, new Point(0, Height));
        }
    }
}
