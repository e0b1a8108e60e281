// Stand-in for the DevComponents library, written from its callers: the SuperGrid collections. Adding an
// element makes the owner its parent; a change lays the grid out again.
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Collections.ObjectModel;
using System.Linq;

namespace DevComponents.DotNetBar.SuperGrid.Primitives
{
    /// <summary>A list of the grid's elements.</summary>
    public class CustomCollection<T> : Collection<T>
    {
    }
}

namespace DevComponents.DotNetBar.SuperGrid
{
    public abstract class GridElementCollection<T> : Primitives.CustomCollection<T> where T : GridElement
    {
        private readonly GridElement _owner;

        protected GridElementCollection(GridElement owner) { _owner = owner; }

        protected GridElement Owner => _owner;

        protected override void InsertItem(int index, T item)
        {
            if (_owner != null) item.Parent = _owner;
            base.InsertItem(index, item);
            Changed();
        }

        protected override void SetItem(int index, T item)
        {
            if (_owner != null) item.Parent = _owner;
            base.SetItem(index, item);
            Changed();
        }

        protected override void RemoveItem(int index)
        {
            if (_owner != null && ReferenceEquals(this[index].Parent, _owner)) this[index].Parent = null;
            base.RemoveItem(index);
            Changed();
        }

        protected override void ClearItems()
        {
            if (_owner != null)
                foreach (var item in this) if (ReferenceEquals(item.Parent, _owner)) item.Parent = null;
            base.ClearItems();
            Changed();
        }

        protected virtual void Changed() => _owner?.InvalidateLayout();

        public void AddRange(IEnumerable<T> items)
        {
            foreach (var item in items.ToList()) Add(item);
        }
    }

    /// <summary>The rows of a panel or of a row.</summary>
    public class GridItemsCollection : GridElementCollection<GridElement>, INotifyCollectionChanged
    {
        internal GridItemsCollection(GridElement owner) : base(owner) { }

        public event NotifyCollectionChangedEventHandler CollectionChanged;

        protected override void Changed()
        {
            base.Changed();
            CollectionChanged?.Invoke(this, new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset));
        }
    }

    public class GridCellCollection : GridElementCollection<GridCell>
    {
        internal GridCellCollection(GridElement owner) : base(owner) { }

        /// <summary>The cell of the column with this name.</summary>
        public GridCell this[string columnName]
        {
            get
            {
                var col = (Owner as GridRow)?.GridPanel?.Columns[columnName];
                return col == null || col.ColumnIndex >= Count ? null : this[col.ColumnIndex];
            }
        }
    }

    public class GridColumnCollection : GridElementCollection<GridColumn>
    {
        internal GridColumnCollection(GridPanel owner) : base(owner) { }

        /// <summary>The column with this name (or, failing that, bound to this property).</summary>
        public GridColumn this[string name] =>
            this.FirstOrDefault(c => c.Name == name) ?? this.FirstOrDefault(c => c.DataPropertyName == name);

        public int GetDisplayIndex(GridColumn column) => IndexOf(column);
        public int GetDisplayIndex(int index) => index;

        protected override void Changed()
        {
            // Cells of bound rows follow the columns; they are made again for the new set.
            if (Owner is GridPanel p)
                foreach (var r in p.AllRows())
                    if (r.DataItem != null) r.ClearCells();
            base.Changed();
        }
    }

    /// <summary>The group columns of a panel; a change groups its rows again.</summary>
    public class GroupColumnCollection : Collection<GridColumn>
    {
        private readonly GridPanel _panel;
        internal GroupColumnCollection(GridPanel panel) { _panel = panel; }
        protected override void InsertItem(int index, GridColumn item) { base.InsertItem(index, item); _panel.ApplyGrouping(); }
        protected override void SetItem(int index, GridColumn item) { base.SetItem(index, item); _panel.ApplyGrouping(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); _panel.ApplyGrouping(); }
        protected override void ClearItems() { base.ClearItems(); _panel.ApplyGrouping(); }
    }

    public class GroupHeaderCollection : Collection<ColumnGroupHeader>
    {
        public void AddRange(ColumnGroupHeader[] headers) { foreach (var h in headers) Add(h); }
    }

    /// <summary>Rows, columns or cells that are selected.</summary>
    public class SelectedElementCollection : List<GridElement>
    {
        public SelectedElementCollection() { }
        public SelectedElementCollection(int capacity) : base(capacity) { }
    }
}
