// Stand-in for the DevComponents library, written from its callers: the elements of a SuperGrid (panel,
// rows, cells, columns, text rows). Rows of a bound panel come from its data source; a bound cell reads and
// writes its item's property. Bounds are in grid coordinates (before the scroll offsets are taken off).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevComponents.DotNetBar.SuperGrid.Style;

namespace DevComponents.DotNetBar.SuperGrid
{
    /// <summary>Anything the grid lays out and paints.</summary>
    public abstract class GridElement : INotifyPropertyChanged
    {
        private SuperGridControl _superGrid;

        public event PropertyChangedEventHandler PropertyChanged;
        protected virtual void OnPropertyChanged(string propertyName) => PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));

        public GridElement Parent { get; internal set; }
        public object Tag { get; set; }
        public Rectangle Bounds { get; internal set; }
        public virtual bool Visible { get; set; } = true;

        public SuperGridControl SuperGrid
        {
            get => _superGrid ?? Parent?.SuperGrid;
            internal set => _superGrid = value;
        }

        /// <summary>The panel this element belongs to.</summary>
        public GridPanel GridPanel
        {
            get
            {
                for (GridElement e = this is GridPanel ? Parent : this; e != null; e = e.Parent)
                    if (e is GridPanel p) return p;
                return this as GridPanel;
            }
        }

        /// <summary>Scrolls the grid so the element (its row) shows.</summary>
        public void EnsureVisible(bool center = false)
        {
            var row = this as GridContainer ?? (this as GridCell)?.GridRow;
            if (row != null && !(row is GridPanel)) SuperGrid?.EnsureVisible(row, center);
        }

        /// <summary>
        /// Here this only repaints the control, just as InvalidateRender does. In the library it
        /// also marks the layout to be worked out again before the next paint.
        /// </summary>
        public void InvalidateRender() => SuperGrid?.Invalidate();
        public void InvalidateLayout() => SuperGrid?.Invalidate();
    }

    /// <summary>An element that holds rows.</summary>
    public abstract class GridContainer : GridElement
    {
        private readonly GridItemsCollection _rows;
        private bool _checked;

        protected GridContainer() { _rows = new GridItemsCollection(this); }

        /// <summary>The rows (of a bound panel: those of its data source, bound on first use).</summary>
        public virtual GridItemsCollection Rows => _rows;
        internal GridItemsCollection RowList => _rows;

        public bool Expanded { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool AllowSelection { get; set; } = true;
        public bool ShowCheckBox { get; set; } = true;
        public RowVisualStyles RowStyles { get; set; } = new RowVisualStyles();

        /// <summary>The rows deleted and not yet purged.</summary>
        public IEnumerable DeletedRows => AllRows().Where(r => r.IsDeleted).ToList();

        /// <summary>Every row under this container, through its groups, in order.</summary>
        internal IEnumerable<GridRow> AllRows()
        {
            foreach (var e in RowList)
            {
                if (e is GridRow r) yield return r;
                if (e is GridContainer c && c.RowList.Count > 0)
                    foreach (var sub in c.AllRows()) yield return sub;
            }
        }

        /// <summary>Takes the deleted rows out.</summary>
        public void PurgeDeletedRows()
        {
            foreach (GridRow r in DeletedRows) (r.Parent as GridContainer)?.RowList.Remove(r);
            InvalidateLayout();
        }

        public virtual bool IsSelected
        {
            get => GridPanel?.IsItemSelected(this) ?? false;
            set => GridPanel?.SetSelected(this, value);
        }

        /// <summary>The check box of the row (grids with CheckBoxes); a change raises BeforeCheck and AfterCheck.</summary>
        public bool Checked
        {
            get => _checked;
            set
            {
                if (_checked == value) return;
                _checked = value;
                // Only AfterCheck is raised here, so no handler can stop the change. In the
                // library a cancelable BeforeCheck comes first.
                SuperGrid?.DoAfterCheck(GridPanel ?? this as GridPanel, this);
                InvalidateRender();
            }
        }

        /// <summary>Index of this row among the rows of its parent.</summary>
        public int Index => Parent is GridContainer c ? c.RowList.IndexOf(this) : -1;

        public int RowIndex => Index;
        public int FullIndex => Index;

    }

    /// <summary>The grid: columns, rows (own or from a data source), selection and the settings of the grid.</summary>
    public class GridPanel : GridContainer
    {
        private object _dataSource;
        private string _dataMember = "";
        private IList _boundList;
        private bool _needsBinding;
        private GridTextRow _title, _header, _footer;
        private GridRow _activeRow;
        private GridCell _activeCell;
        private readonly HashSet<GridElement> _selected = new HashSet<GridElement>();
        private bool _sortAscending;

        public GridPanel()
        {
            Columns = new GridColumnCollection(this);
        }

        public GridColumnCollection Columns { get; }

        public string Name { get; set; }
        public string DataMember { get => _dataMember; set { _dataMember = value ?? ""; RequestBinding(); } }

        /// <summary>A list (IList, IListSource, BindingSource, ...) whose items become the rows; bound on first use.</summary>
        public object DataSource
        {
            get => _dataSource;
            set
            {
                if (ReferenceEquals(_dataSource, value)) return;
                Unhook();
                _dataSource = value;
                RequestBinding();
            }
        }

        public bool AutoGenerateColumns { get; set; } = true;
        public bool AutoSelectNewBoundRows { get; set; } = true;
        public bool AutoSelectDeleteBoundRows { get; set; } = true;

        public override GridItemsCollection Rows
        {
            get { EnsureBound(); return RowList; }
        }

        // Settings that the stand-in holds.
        public bool AllowEdit { get; set; } = true;
        public bool AllowRowDelete { get; set; }
        public bool AllowRowInsert { get; set; }
        public bool CheckBoxes { get; set; }
        public bool MultiSelect { get; set; } = true;
        public bool ShowColumnHeader { get; set; } = true;
        public bool ShowRowHeaders { get; set; } = true;
        public bool ShowRowGridIndex { get; set; }
        public bool ShowRowDirtyMarker { get; set; } = true;
        public bool ShowTreeButtons { get; set; }
        public bool UseAlternateRowStyle { get; set; }
        public bool UseAlternateColumnStyle { get; set; }
        public bool EnterKeySelectsNextRow { get; set; } = true;
        public bool KeepRowsSorted { get; set; } = true;
        public bool EnableFiltering { get; set; }
        public bool EnableColumnFiltering { get; set; }
        public bool EnableRowFiltering { get; set; }
        public bool EnsureVisibleAfterGrouping { get; set; } = true;
        public bool FocusCuesEnabled { get; set; } = true;
        public bool AutoExpandSetGroup { get; set; }
        public int DefaultRowHeight { get; set; } = 20;
        public int MinRowHeight { get; set; } = 5;
        public int RowHeaderWidth { get; set; } = 20;
        public int FrozenColumnCount { get; set; }
        public string NullString { get; set; } = "";
        public NullValue NullValue { get; set; } = NullValue.DBNull;
        public string NoRowsText { get; set; }
        public SelectionGranularity SelectionGranularity { get; set; } = SelectionGranularity.Cell;
        public ColumnHeaderClickBehavior ColumnHeaderClickBehavior { get; set; } = ColumnHeaderClickBehavior.SortAndReorder;
        public ColumnHeaderClickBehavior ColumnGroupHeaderClickBehavior { get; set; }
        public ColumnDragBehavior ColumnDragBehavior { get; set; } = ColumnDragBehavior.Normal;
        public RelativeRow InitialActiveRow { get; set; } = RelativeRow.FirstRow;
        public RelativeSelection InitialSelection { get; set; } = RelativeSelection.FirstCell;
        public ActiveRowIndicatorStyle ActiveRowIndicatorStyle { get; set; } = ActiveRowIndicatorStyle.Highlight;
        public GridLines GridLines { get; set; } = GridLines.Both;
        public SortCycle SortCycle { get; set; }
        public SortLevel SortLevel { get; set; }
        public GroupSortElement GroupSortElement { get; set; }
        public FilterLevel FilterLevel { get; set; }
        public FilterMatchType FilterMatchType { get; set; }
        public TopLeftHeaderSelectBehavior TopLeftHeaderSelectBehavior { get; set; }
        public RowWhitespaceClickBehavior RowWhitespaceClickBehavior { get; set; }
        public DefaultVisualStyles DefaultVisualStyles { get; set; } = new DefaultVisualStyles();
        public GridColumnHeader ColumnHeader { get; } = new GridColumnHeader();
        public GridGroupByRow GroupByRow { get; } = new GridGroupByRow();
        public GridFilter Filter { get; } = new GridFilter();

        public GridTextRow Title { get => _title ?? (Title = new GridTitle()); set { _title = value; if (value != null) value.Parent = this; } }
        public GridTextRow Header { get => _header ?? (Header = new GridHeader()); set { _header = value; if (value != null) value.Parent = this; } }
        public GridTextRow Footer { get => _footer ?? (Footer = new GridFooter()); set { _footer = value; if (value != null) value.Parent = this; } }
        public GridTextRow Caption { get => Title; set => Title = value; }


        // ---------------- data binding ----------------

        internal void RequestBinding()
        {
            _needsBinding = true;
            InvalidateLayout();
        }

        /// <summary>Builds the rows (and columns that AutoGenerateColumns asks for) from the data source.</summary>
        internal void EnsureBound()
        {
            if (!_needsBinding) return;
            _needsBinding = false;
            var selectedItems = _selected.OfType<GridRow>().Select(r => r.DataItem).Where(i => i != null).ToList();
            var activeItem = _activeRow?.DataItem;
            Unhook();
            if (_dataSource == null)
            {
                if (_boundList != null) { RowList.Clear(); _boundList = null; }
                return;
            }
            _boundList = ListHelper.GetList(_dataSource, _dataMember);
            if (_boundList is IBindingList bl) bl.ListChanged += OnListChanged;
            else if (_boundList is INotifyCollectionChanged nc) nc.CollectionChanged += OnCollectionChanged;

            if (AutoGenerateColumns)
            {
                foreach (PropertyDescriptor pd in ListHelper.GetItemProperties(_boundList))
                {
                    if (Columns.Any(c => c.DataPropertyName == pd.Name || c.Name == pd.Name)) continue;
                    Columns.Add(new GridColumn(pd.Name) { HeaderText = pd.DisplayName, DataPropertyName = pd.Name, ReadOnly = pd.IsReadOnly });
                }
            }

            // Rows of items still in the list are kept, so that references to them stay good.
            var old = AllRows().Where(r => r.DataItem != null).GroupBy(r => r.DataItem).ToDictionary(g => g.Key, g => new Queue<GridRow>(g));
            _selected.Clear();
            _activeRow = null;
            _activeCell = null;
            RowList.Clear();
            if (_boundList != null)
                foreach (var item in _boundList)
                    RowList.Add(item != null && old.TryGetValue(item, out var q) && q.Count > 0 ? q.Dequeue() : new GridRow { DataItem = item });
            foreach (GridRow r in RowList)
            {
                if (selectedItems.Contains(r.DataItem)) _selected.Add(r);
                if (activeItem != null && Equals(r.DataItem, activeItem)) _activeRow = r;
            }
            if (GroupColumns.Count > 0) ApplyGrouping();
            SuperGrid?.DoDataBindingComplete(this);
            SuperGrid?.DoDataFilteringComplete(this);
        }

        private void Unhook()
        {
            if (_boundList is IBindingList bl) bl.ListChanged -= OnListChanged;
            else if (_boundList is INotifyCollectionChanged nc) nc.CollectionChanged -= OnCollectionChanged;
        }

        private void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.ItemChanged) InvalidateRender();
            else RequestBinding();
        }

        private void OnCollectionChanged(object sender, NotifyCollectionChangedEventArgs e) => RequestBinding();

        /// <summary>Writes a bound row's item back to (or takes it out of) the data source.</summary>
        internal bool RemoveBoundItem(GridRow row)
        {
            if (_boundList == null || row.DataItem == null || _boundList.IsReadOnly || _boundList.IsFixedSize) return false;
            _boundList.Remove(row.DataItem);
            RequestBinding();
            return true;
        }

        /// <summary>A new item added to the bound list (which must allow it); Nothing otherwise.</summary>
        internal object AddNewBoundItem()
        {
            EnsureBound();
            object item = null;
            if (_boundList is IBindingList bl && bl.AllowNew) { item = bl.AddNew(); (bl as ICancelAddNew)?.EndNew(bl.IndexOf(item)); }
            else if (_boundList != null && !_boundList.IsFixedSize && !_boundList.IsReadOnly)
            {
                var type = ListHelper.GetItemType(_boundList);
                if (type == null || type.GetConstructor(Type.EmptyTypes) == null) return null;
                item = Activator.CreateInstance(type);
                _boundList.Add(item);
            }
            RequestBinding();
            EnsureBound();
            return item;
        }

        internal PropertyDescriptor FindProperty(object item, string name)
        {
            if (item == null || string.IsNullOrEmpty(name)) return null;
            if (item is ICustomTypeDescriptor || _boundList == null)
                return TypeDescriptor.GetProperties(item).Find(name, false);
            return ListHelper.GetItemProperties(_boundList).Find(name, false)
                   ?? TypeDescriptor.GetProperties(item).Find(name, false);
        }

        /// <summary>
        /// BeginDataUpdate does nothing in this stub, and EndDataUpdate only marks the panel to
        /// bind again on next use. In the library the pair holds back the grid's updates while a
        /// batch of data changes is made.
        /// </summary>
        public void BeginDataUpdate() { }
        public void EndDataUpdate() => RequestBinding();

        // ---------------- selection ----------------

        internal bool IsItemSelected(GridElement e) => _selected.Contains(e);

        public void SetSelected(GridElement item, bool selected)
        {
            if (item == null) return;
            bool changed = selected ? _selected.Add(item) : _selected.Remove(item);
            if (changed) { SuperGrid?.DoSelectionChanged(this); InvalidateRender(); }
        }

        public void Select(GridElement item) => SetSelected(item, true);

        public void SetSelectedRows(int startIndex, int count, bool selected)
        {
            var rows = Rows;
            for (int i = startIndex; i < startIndex + count && i < rows.Count; i++)
                if (rows[i] is GridRow r) SetSelected(r, selected);
        }

        public void SetSelectedColumns(int startIndex, int count, bool selected)
        {
            for (int i = startIndex; i < startIndex + count && i < Columns.Count; i++) SetSelected(Columns[i], selected);
        }

        public void SetSelectedCells(int startRowIndex, int startColumnIndex, int rowCount, int columnCount, bool selected)
        {
            for (int r = startRowIndex; r < startRowIndex + rowCount; r++)
                for (int c = startColumnIndex; c < startColumnIndex + columnCount; c++)
                    SetSelected(GetCell(r, c), selected);
        }

        public void ClearSelectedRows() => ClearSelected(e => e is GridContainer);
        public void ClearSelectedCells() => ClearSelected(e => e is GridCell);
        public void ClearAll() => ClearSelected(e => true);

        public void ClearDirtyRowMarkers()
        {
            foreach (var r in AllRows()) r.RowDirty = false;
            InvalidateRender();
        }

        private void ClearSelected(Func<GridElement, bool> which)
        {
            if (_selected.RemoveWhere(e => which(e)) > 0) { SuperGrid?.DoSelectionChanged(this); InvalidateRender(); }
        }

        public void SelectAll()
        {
            foreach (var r in AllRows()) _selected.Add(r);
            SuperGrid?.DoSelectionChanged(this);
            InvalidateRender();
        }

        /// <summary>The selected rows, in row order.</summary>
        public SelectedElementCollection GetSelectedRows()
        {
            var c = new SelectedElementCollection();
            EnsureBound();
            c.AddRange(AllRows().Where(r => _selected.Contains(r)));
            return c;
        }

        internal SelectedElementCollection GetSelectedColumns()
        {
            var c = new SelectedElementCollection();
            c.AddRange(Columns.Where(col => _selected.Contains(col)));
            return c;
        }

        public SelectedElementCollection GetSelectedCells()
        {
            var c = new SelectedElementCollection();
            EnsureBound();
            foreach (var r in AllRows())
                c.AddRange(r.Cells.Where(cell => _selected.Contains(cell)));
            return c;
        }

        /// <summary>Rows, columns and cells selected.</summary>
        public SelectedElementCollection GetSelectedElements()
        {
            var c = GetSelectedRows();
            c.AddRange(GetSelectedColumns());
            c.AddRange(GetSelectedCells());
            return c;
        }

        public SelectedElementCollection SelectedRows => GetSelectedRows();
        public SelectedElementCollection SelectedColumns => GetSelectedColumns();
        public SelectedElementCollection SelectedCells => GetSelectedCells();
        public int SelectedRowCount => GetSelectedRows().Count;
        public int SelectedColumnCount => GetSelectedColumns().Count;
        public int SelectedCellCount => GetSelectedCells().Count;

        public GridRow ActiveRow => _activeRow;
        public GridCell ActiveCell => _activeCell;

        public bool SetActiveRow(GridContainer row)
        {
            var left = _activeRow;
            _activeRow = row as GridRow;
            if (left != null && left != _activeRow) SuperGrid?.DoRowValidated(this, left);
            if (_activeCell != null && _activeCell.GridRow != _activeRow) _activeCell = null;
            InvalidateRender();
            return true;
        }

        public bool SetActiveCell(GridCell cell)
        {
            _activeCell = cell;
            if (cell != null && cell.GridRow != _activeRow) SetActiveRow(cell.GridRow);
            InvalidateRender();
            return true;
        }

        // ---------------- rows, cells, sorting ----------------

        public GridCell GetCell(int rowIndex, int columnIndex)
        {
            var rows = Rows;
            if (rowIndex < 0 || rowIndex >= rows.Count) return null;
            var row = rows[rowIndex] as GridRow;
            return row != null && columnIndex >= 0 && columnIndex < row.Cells.Count ? row.Cells[columnIndex] : null;
        }

        /// <summary>Every row, nested rows included, in display order.</summary>
        public IEnumerable<GridElement> FlatRows
        {
            get
            {
                EnsureBound();
                foreach (var r in Flat(RowList)) yield return r;
            }
        }

        /// <summary>The row (or column, in the header) at a point in grid coordinates.</summary>
        public GridElement GetElementAt(int x, int y)
        {
            var grid = SuperGrid;
            if (grid != null && y - grid.VScrollOffset < grid.RowsTop)
                return Columns.FirstOrDefault(c => c.Visible && c.Bounds.Contains(x, c.Bounds.Y + 1));
            EnsureBound();
            return Flat(RowList).FirstOrDefault(r => r.Visible && r.Bounds.Contains(x, y));
        }

        private static IEnumerable<GridElement> Flat(GridItemsCollection rows)
        {
            foreach (var r in rows)
            {
                yield return r;
                if (r is GridContainer c && c.RowList.Count > 0)
                    foreach (var sub in Flat(c.RowList)) yield return sub;
            }
        }

        public GridColumnCollection SortColumns { get; } = new GridColumnCollection(null);
        /// <summary>The columns the rows are grouped by; a change groups the rows again.</summary>
        public GroupColumnCollection GroupColumns => _groupColumns ?? (_groupColumns = new GroupColumnCollection(this));
        private GroupColumnCollection _groupColumns;

        public void SetSort(GridColumn column) => SetSort(column, column != null && column.SortDirection == SortDirection.Ascending ? SortDirection.Descending : SortDirection.Ascending);

        public void SetSort(GridColumn column, SortDirection direction)
        {
            SortColumns.Clear();
            AddSort(column, direction);
        }

        public void AddSort(GridColumn column, SortDirection direction)
        {
            if (column == null) return;
            if (!SortColumns.Contains(column)) SortColumns.Add(column);
            column.SortDirection = direction;
            SortRows();
        }

        /// <summary>Orders the rows by the sort columns (CompareElements handlers may give the order of two cells).</summary>
        internal void SortRows()
        {
            EnsureBound();
            var rows = AllRows().Where(r => !r.IsDetailRow).Cast<GridElement>().ToList();
            if (SortColumns.Count == 0 || rows.Count < 2) return;
            var grid = SuperGrid;
            int Compare(GridElement x, GridElement y)
            {
                foreach (var col in SortColumns)
                {
                    var a = (x as GridRow)?.GetCell(col.ColumnIndex);
                    var b = (y as GridRow)?.GetCell(col.ColumnIndex);
                    int r = grid?.DoCompareElements(this, a, b) ?? CompareValues(a?.Value, b?.Value);
                    if (col.SortDirection == SortDirection.Descending) r = -r;
                    if (r != 0) return r;
                }
                return 0;
            }
            var sorted = rows.Select((r, i) => new { r, i }).ToList();
            sorted.Sort((p, q) => { int c = Compare(p.r, q.r); return c != 0 ? c : p.i.CompareTo(q.i); });
            RowList.Clear();
            foreach (var p in sorted) RowList.Add(p.r);
            if (GroupColumns.Count > 0) { ApplyGrouping(); return; }
            InvalidateLayout();
            grid?.DoLayoutOrderUpdated(this);
        }

        private static int CompareValues(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull ? 0 : -1;
            if (b == null || b is DBNull) return 1;
            if (a is IComparable ca && a.GetType() == b.GetType()) return ca.CompareTo(b);
            return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCulture);
        }

        public void SetGroup(GridColumn column) { if (column != null && !GroupColumns.Contains(column)) GroupColumns.Add(column); }
        public void ClearGroup() => GroupColumns.Clear();

        /// <summary>Puts the data rows into groups (one a distinct group id of each group column, nested),
        /// with the detail rows GetGroupDetailRows handlers give; no group columns, the rows stand alone.</summary>
        internal void ApplyGrouping()
        {
            var data = AllRows().Where(r => !r.IsDetailRow).ToList();
            RowList.Clear();
            if (GroupColumns.Count == 0) foreach (var r in data) RowList.Add(r);
            else BuildGroups(RowList, data, 0);
            InvalidateLayout();
            SuperGrid?.DoGroupChanged(this);
            SuperGrid?.DoLayoutOrderUpdated(this);
        }

        private void BuildGroups(GridItemsCollection into, List<GridRow> rows, int level)
        {
            var column = GroupColumns[level];
            var groups = new List<GridGroup>();
            foreach (var row in rows)
            {
                var id = SuperGrid?.DoGetGroupId(this, row, column) ?? row.GetCell(column.ColumnIndex)?.Value;
                var group = groups.FirstOrDefault(g => Equals(g.GroupValue, id));
                if (group == null) groups.Add(group = new GridGroup(column, id));
                group.Pending.Add(row);
            }
            foreach (var group in groups)
            {
                into.Add(group);
                if (level + 1 < GroupColumns.Count) BuildGroups(group.RowList, group.Pending, level + 1);
                else foreach (var r in group.Pending) group.RowList.Add(r);
                group.Pending.Clear();
                var detail = SuperGrid?.DoGetGroupDetailRows(this, group);
                if (detail != null)
                    foreach (var d in detail) { d.IsDetailRow = true; group.RowList.Add(d); }
            }
        }

        // ---------------- copying ----------------

        /// <summary>The selected cells (or the cells of the selected rows) as text, one line a row.</summary>
        public string CopyCellsToString(bool includeColumnHeaders = false, bool includeRowHeaders = false, char separator = '\t', bool includeHiddenColumns = false)
        {
            var sb = new StringBuilder();
            var cols = Columns.Where(c => includeHiddenColumns || c.Visible).ToList();
            if (includeColumnHeaders)
                sb.AppendLine(string.Join(separator.ToString(), cols.Select(c => c.HeaderText)));
            var selectedCells = GetSelectedCells().OfType<GridCell>().ToList();
            foreach (var row in Rows.OfType<GridRow>())
            {
                var cells = cols.Select(c => row.Cells[c.ColumnIndex]).ToList();
                if (!row.IsSelected)
                {
                    cells = cells.Where(selectedCells.Contains).ToList();
                    if (cells.Count == 0) continue;
                }
                var line = string.Join(separator.ToString(), cells.Select(c => c.FormattedValue));
                sb.AppendLine(includeRowHeaders ? (row.Index + 1) + separator.ToString() + line : line);
            }
            return sb.ToString();
        }

        public void CopyCellsToClipboard(bool includeColumnHeaders = false, bool includeRowHeaders = false, char separator = '\t', bool includeHiddenColumns = false)
        {
            var text = CopyCellsToString(includeColumnHeaders, includeRowHeaders, separator, includeHiddenColumns);
            if (text.Length > 0) Clipboard.SetText(text);
        }

        public void CopySelectedCellsToClipboard(bool includeColumnHeaders, bool includeRowHeaders, char separator, bool includeHiddenColumns)
            => CopyCellsToClipboard(includeColumnHeaders, includeRowHeaders, separator, includeHiddenColumns);

        public CellVisualStyle GetEffectiveStyle() => DefaultVisualStyles.CellStyles.Default;
    }

    /// <summary>A row of cells; bound rows take their values from DataItem.</summary>
    public class GridRow : GridContainer
    {
        private readonly GridCellCollection _cells;
        private int _height;

        public GridRow(params object[] values)
        {
            _cells = new GridCellCollection(this);
            if (values != null)
                foreach (var v in values) _cells.Add(new GridCell(v));
        }

        public GridRow(IEnumerable<object> values) : this(values?.ToArray()) { }

        public object DataItem { get; internal set; }
        public CellVisualStyles CellStyles { get; set; } = new CellVisualStyles();

        internal void ClearCells() => _cells.Clear();

        /// <summary>The cells, one a column (bound rows get theirs when first asked).</summary>
        public GridCellCollection Cells
        {
            get
            {
                var panel = GridPanel;
                if (panel != null)
                    while (_cells.Count < panel.Columns.Count) _cells.Add(new GridCell());
                return _cells;
            }
        }

        public GridCell this[int index] => Cells[index];
        public GridCell this[string columnName] => Cells[columnName];

        /// <summary>Whether the row is deleted; a deleted row is hidden until it is purged.</summary>
        public bool IsDeleted { get => _deleted; set { _deleted = value; Visible = !value; InvalidateLayout(); } }
        private bool _deleted;
        /// <summary>
        /// Always false in this stub: no filter is ever applied, so the filtering settings are only
        /// stored. In the library it is true for a row the active filter hides.
        /// </summary>
        public bool IsRowFilteredOut => false;
        public void SetActive() => GridPanel?.SetActiveRow(this);
        /// <summary>
        /// Always false in this stub, which has no insert row. In the library it is true for the
        /// panel's insert row.
        /// </summary>
        public bool IsInsertRow => false;
        public bool IsDetailRow { get; internal set; }
        public bool RowDirty { get; set; }
        public string InfoText { get; set; }
        public string RowHeaderText { get; set; }
        public object EditState { get; set; }

        public int Height { get => _height > 0 ? _height : GridPanel?.DefaultRowHeight ?? 20; set => _height = value; }

        public SelectedElementCollection SelectedCells
        {
            get
            {
                var c = new SelectedElementCollection();
                c.AddRange(Cells.Where(cell => cell.IsSelected));
                return c;
            }
        }

        public GridCell GetCell(int columnIndex) => columnIndex >= 0 && columnIndex < Cells.Count ? Cells[columnIndex] : null;

        /// <summary>The cell at a point in grid coordinates.</summary>
        public GridElement GetElementAt(int x, int y) => Cells.FirstOrDefault(c => c.Bounds.Contains(x, y));
    }

    /// <summary>A cell: its own value, or (in a bound row) the value of its item's property.</summary>
    public class GridCell : GridElement
    {
        private object _value;
        private bool _readOnly;

        public GridCell() { }
        public GridCell(object value) { _value = value; }

        public GridRow GridRow => Parent as GridRow;

        public int ColumnIndex => GridRow?.Cells.IndexOf(this) ?? -1;
        public int RowIndex => GridRow?.Index ?? -1;

        public GridColumn GridColumn
        {
            get
            {
                var cols = GridPanel?.Columns;
                int i = ColumnIndex;
                return cols != null && i >= 0 && i < cols.Count ? cols[i] : null;
            }
        }

        public CellVisualStyles CellStyles { get; set; } = new CellVisualStyles();
        public bool ReadOnly { get => _readOnly; set => _readOnly = value; }
        public bool IsReadOnly => _readOnly || (GridColumn?.ReadOnly ?? false) || (GridRow?.ReadOnly ?? false) || (GridPanel?.ReadOnly ?? false);
        public bool AllowEdit
        {
            get => _allowEdit && !IsReadOnly && (GridColumn?.AllowEdit ?? true) && (GridPanel?.AllowEdit ?? true);
            set => _allowEdit = value;
        }
        private bool _allowEdit = true;
        public bool IsSelected { get => GridPanel?.IsItemSelected(this) ?? false; set => GridPanel?.SetSelected(this, value); }
        public bool IsValueNull => Value == null || Value is DBNull;
        public Rectangle ContentBounds => Bounds;
        public object EditorValue => Value;

        private PropertyDescriptor BoundProperty
        {
            get
            {
                var row = GridRow;
                var item = row?.DataItem;
                return item == null ? null : GridPanel?.FindProperty(item, GridColumn?.DataPropertyName);
            }
        }

        /// <summary>The value; setting it writes it to the bound item and raises CellValueChanged.</summary>
        public object Value
        {
            get
            {
                var pd = BoundProperty;
                return pd != null ? pd.GetValue(GridRow.DataItem) : _value;
            }
            set
            {
                var old = Value;
                var pd = BoundProperty;
                if (pd != null)
                {
                    try
                    {
                        // The value the item already holds is not written again (a cell's render control hands each
                        // painted value back; an item that announces every write would have the grid repaint without end).
                        var converted = ConvertTo(value, pd.PropertyType);
                        if (Equals(old, converted)) return;
                        pd.SetValue(GridRow.DataItem, converted);
                    }
                    catch (Exception ex)
                    {
                        var grid = SuperGrid;
                        if (grid == null || !grid.DoDataError(GridPanel, this, ex, value)) throw;
                        return;
                    }
                }
                else _value = value;
                if (Equals(old, value)) return;
                GridRow?.SetDirty();
                SuperGrid?.DoCellValueChanged(this, old, value);
                InvalidateRender();
            }
        }

        private static object ConvertTo(object value, Type type)
        {
            if (value == null || value is DBNull) return type.IsValueType && Nullable.GetUnderlyingType(type) == null ? Activator.CreateInstance(type) : null;
            if (type.IsInstanceOfType(value)) return value;
            var target = Nullable.GetUnderlyingType(type) ?? type;
            var conv = TypeDescriptor.GetConverter(target);
            if (conv.CanConvertFrom(value.GetType())) return conv.ConvertFrom(null, System.Globalization.CultureInfo.CurrentCulture, value);
            return Convert.ChangeType(value, target, System.Globalization.CultureInfo.CurrentCulture);
        }

        /// <summary>The text shown, after the grid's GetCellFormattedValue handlers.</summary>
        public string FormattedValue
        {
            get
            {
                var v = Value;
                string text = v == null || v is DBNull ? NullString ?? GridColumn?.NullString ?? GridPanel?.NullString ?? "" : Convert.ToString(v);
                var grid = SuperGrid;
                return grid != null ? grid.DoGetCellFormattedValue(this, text) : text;
            }
        }

        public string Text => FormattedValue;
        public string NullString { get; set; }

        /// <summary>Stores the edit control's value in the cell.</summary>
        public void UpdateCellValue(IGridCellEditControl editControl) => Value = editControl.EditorValue;

        /// <summary>Takes the edit control's changed value into the cell at once.</summary>
        public void EditorValueChanged(IGridCellEditControl editControl)
        {
            editControl.EditorValueChanged = false;
            Value = editControl.EditorValue;
        }

        /// <summary>Tells the grid the edit control's value changed.</summary>
        public void SetEditorDirty(IGridCellEditControl editControl)
        {
            editControl.EditorValueChanged = true;
            GridRow?.SetDirty();
        }

        /// <summary>The cell's own editor type; unset, the column's.</summary>
        public Type EditorType { get => _editorType; set { _editorType = value; _editControl = _renderControl = null; } }
        private Type _editorType;
        private IGridCellEditControl _editControl, _renderControl;

        public IGridCellEditControl EditControl => _editorType == null ? GridColumn?.EditControl : _editControl ?? (_editControl = GridColumn.MakeEditor(_editorType, null));
        internal IGridCellEditControl RenderControl => _editorType == null ? GridColumn?.RenderControl : _renderControl ?? (_renderControl = GridColumn.MakeEditor(_editorType, null));

        /// <summary>Paints the cell's text in its bounds.</summary>
        public void CellRender(Graphics g) => SuperGrid?.PaintCellText(g, this, FormattedValue);

        /// <summary>Paints the text the edit control gives for the cell.</summary>
        public void CellRender(IGridCellEditControl editor, Graphics g) => SuperGrid?.PaintCellText(g, this, editor.EditorFormattedValue);


        public void SetActive() => GridPanel?.SetActiveCell(this);

        /// <summary>Makes the cell the active one, and selects it too when asked.</summary>
        public void SetActive(bool select) { SetActive(); if (select) IsSelected = true; }

        /// <summary>Whether the cell is the one being edited.</summary>
        public bool IsEditorCell => SuperGrid?.ActiveEditor != null && SuperGrid.EditCell == this;

        /// <summary>A cell that stands in no row.</summary>
        public bool IsEmptyCell => GridRow == null;

        /// <summary>Ends the edit of this cell, keeping the edited value.</summary>
        public bool EndEdit() => !IsEditorCell || SuperGrid.CommitEdit();

        /// <summary>Whether the value is an expression (text starting with '=').</summary>
        public bool IsValueExpression => Value is string s && s.StartsWith("=");

        /// <summary>The value of an arithmetic expression ("=1+2*3").</summary>
        public object GetExpValue(string expression)
        {
            var text = (expression ?? "").TrimStart('=');
            using (var table = new System.Data.DataTable())
                return table.Compute(text, null);
        }

        public void PaintEditorBackground(PaintEventArgs e, IGridCellEditControl editor)
        {
            if (editor is Control c)
                using (var b = new SolidBrush(c.BackColor)) e.Graphics.FillRectangle(b, e.ClipRectangle);
        }


        public bool BeginEdit(bool selectAll) => SuperGrid?.StartEdit(this, selectAll) ?? false;
    }

    /// <summary>The list a data source stands for, and the properties of its items.</summary>
    internal static class ListHelper
    {
        internal static IList GetList(object dataSource, string dataMember = null)
        {
            var source = dataSource is IListSource ls ? ls.GetList() : dataSource;
            if (!string.IsNullOrEmpty(dataMember) && source != null)
            {
                var pd = (source is ITypedList tl ? tl.GetItemProperties(null) : TypeDescriptor.GetProperties(source)).Find(dataMember, true);
                var first = source is IList l && l.Count > 0 ? l[0] : source;
                if (pd != null && first != null) source = pd.GetValue(first);
                if (source is IListSource inner) source = inner.GetList();
            }
            return source as IList;
        }

        internal static Type GetItemType(IList list)
        {
            var generic = list?.GetType().GetInterfaces().FirstOrDefault(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IList<>));
            if (generic != null) return generic.GetGenericArguments()[0];
            return list != null && list.Count > 0 ? list[0]?.GetType() : null;
        }

        internal static PropertyDescriptorCollection GetItemProperties(IList list)
        {
            if (list is ITypedList tl) return tl.GetItemProperties(null);
            var type = GetItemType(list);
            return type == null ? PropertyDescriptorCollection.Empty : TypeDescriptor.GetProperties(type);
        }
    }

    internal static class GridRowExtensions
    {
        internal static void SetDirty(this GridRow row) => row.RowDirty = true;
    }

    /// <summary>A column: header text, the property it binds to, width and editor.</summary>
    public class GridColumn : GridElement
    {
        private int _width = 100;
        private IGridCellEditControl _editControl, _renderControl;
        private Type _editorType;

        public GridColumn() { }
        public GridColumn(string name) { Name = name; HeaderText = name; }

        public string Name { get; set; }
        public string HeaderText { get; set; }
        public string DataPropertyName { get; set; }
        public bool AllowEdit { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool AllowSort { get; set; } = true;
        public bool AllowSelection { get; set; } = true;
        public bool AutoSize { get; set; }
        public bool AllowSize { get; set; } = true;
        public Tbool EnableFiltering { get; set; }
        public bool FilterAutoScan { get; set; }
        public string NullString { get; set; }
        public object DefaultNewRowCellValue { get; set; }
        public Type DataType { get; set; }
        public bool EnableHeaderMarkup { get; set; }
        public Tbool ShowPanelFilterExpr { get; set; }
        public FilterMatchType FilterMatchType { get; set; }

        /// <summary>The size the widest cell (and, asked, the header) of the column needs.</summary>
        public Size GetMaximumCellSize(RowScope scope, bool includeHeader)
        {
            var grid = SuperGrid;
            var font = grid?.Font ?? Control.DefaultFont;
            int w = includeHeader ? TextRenderer.MeasureText(HeaderText ?? "", font).Width : 0;
            int h = 0;
            var panel = GridPanel;
            panel?.EnsureBound();
            var rows = panel?.AllRows() ?? Enumerable.Empty<GridRow>();
            foreach (var row in rows.Where(r => scope == RowScope.All || r.Visible))
            {
                var cell = row.GetCell(ColumnIndex);
                if (cell == null) continue;
                var size = TextRenderer.MeasureText(cell.FormattedValue ?? "", font);
                w = Math.Max(w, size.Width);
                h = Math.Max(h, size.Height);
            }
            return new Size(w + 8, h);
        }
        public int SelectedCellCount => GridPanel?.GetSelectedCells().OfType<GridCell>().Count(c => c.GridColumn == this) ?? 0;
        public int MinimumWidth { get; set; } = 5;
        public int FillWeight { get; set; } = 100;
        public int Width { get => _width; set { _width = value; InvalidateLayout(); } }
        public ColumnAutoSizeMode AutoSizeMode { get; set; }
        public ColumnSortMode ColumnSortMode { get; set; } = ColumnSortMode.Single;
        public ColumnResizeMode ResizeMode { get; set; } = ColumnResizeMode.MoveFollowingElements;
        public SortIndicator SortIndicator { get; set; } = SortIndicator.Automatic;
        public SortCycle SortCycle { get; set; }
        public SortDirection SortDirection { get; set; }
        public FilterEditType FilterEditType { get; set; }
        public CellVisualStyles CellStyles { get; set; } = new CellVisualStyles();
        public ColumnHeaderVisualStyles HeaderStyles { get; set; } = new ColumnHeaderVisualStyles();
        private object _editorParams;
        /// <summary>The edit control's arguments; new ones make the column's controls anew.</summary>
        public object EditorParams { get => _editorParams; set { _editorParams = value; _editControl = _renderControl = null; } }

        public GridColumnCollection Columns => GridPanel?.Columns;
        public int ColumnIndex => Parent is GridPanel p ? p.Columns.IndexOf(this) : -1;
        public bool IsSelected { get => GridPanel?.IsItemSelected(this) ?? false; set => GridPanel?.SetSelected(this, value); }

        /// <summary>The type of the cells' edit control (a Control implementing IGridCellEditControl).</summary>
        public Type EditorType
        {
            get => _editorType ?? typeof(GridTextBoxXEditControl);
            set { _editorType = value; _editControl = _renderControl = null; }
        }

        /// <summary>The column's edit control, made from EditorType (and EditorParams) on first use.</summary>
        public IGridCellEditControl EditControl => _editControl ?? (_editControl = MakeEditor(EditorType, EditorParams));

        /// <summary>A second instance that paints the cells while the first edits.</summary>
        internal IGridCellEditControl RenderControl => _renderControl ?? (_renderControl = MakeEditor(EditorType, EditorParams));

        internal static IGridCellEditControl MakeEditor(Type type, object parameters)
        {
            if (!typeof(IGridCellEditControl).IsAssignableFrom(type)) type = typeof(GridTextBoxXEditControl);
            return (IGridCellEditControl)(parameters is object[] args ? Activator.CreateInstance(type, args) : Activator.CreateInstance(type));
        }

        public override string ToString() => HeaderText ?? Name ?? base.ToString();
    }

    /// <summary>Rows that share a group id of a group column.</summary>
    public class GridGroup : GridContainer
    {
        internal GridGroup(GridColumn column, object groupValue) { Column = column; GroupValue = groupValue; }
        internal List<GridRow> Pending { get; } = new List<GridRow>();
        public GridColumn Column { get; }
        internal object GroupValue { get; }
        public string Text => (Column?.HeaderText ?? "") + ": " + Convert.ToString(GroupValue);
    }

    /// <summary>A row of text over the grid (title, header, footer, caption).</summary>
    public class GridTextRow : GridElement
    {
        public GridTextRow() { }
        public GridTextRow(string text) { Text = text; }
        public string Text { get; set; }
        public int RowHeight { get; set; }

        /// <summary>Whether the text's markup (&lt;b&gt;, &lt;a href&gt;, ...) is read; otherwise it shows as written.</summary>
        public bool EnableMarkup { get; set; }
        public bool AllowSelection { get; set; }
        public TextRowVisualStyles RowStyles { get; set; } = new TextRowVisualStyles();
        public override bool Visible { get; set; } = true;
    }

    public class GridTitle : GridTextRow
    {
        public GridTitle() { }
        public GridTitle(string text) : base(text) { }
    }

    public class GridHeader : GridTextRow { }
    public class GridFooter : GridTextRow { }

    public class GridColumnHeader : GridElement
    {
        public int RowHeight { get; set; }
        public Image FilterImage { get; set; }
        public Alignment FilterImageAlignment { get; set; }
        public ImageVisibility FilterImageVisibility { get; set; }
        public RowHeaderVisibility RowHeaderVisibility { get; set; } = RowHeaderVisibility.PanelControlled;
        public GroupHeaderCollection GroupHeaders { get; } = new GroupHeaderCollection();
        public ColumnHeaderRowVisualStyles ColumnHeaderStyles { get; set; } = new ColumnHeaderRowVisualStyles();
    }

    public class ColumnGroupHeader : GridElement
    {
        public int MinRowHeight { get; set; }
        public string Name { get; set; }
        public string HeaderText { get; set; }
        public int StartDisplayIndex { get; set; }
        public int EndDisplayIndex { get; set; }
        public ColumnHeaderVisualStyles HeaderStyles { get; set; } = new ColumnHeaderVisualStyles();
        public GroupHeaderCollection GroupHeaders { get; } = new GroupHeaderCollection();
    }

    public class GridGroupByRow : GridTextRow
    {
        public GridGroupByRow() { Visible = false; }
        public bool AllowUserSort { get; set; } = true;
        public int CornerRadius { get; set; }
        public ImageVisibility FilterImageVisibility { get; set; }
        public RowHeaderVisibility RowHeaderVisibility { get; set; }
        public GroupBoxLayout GroupBoxLayout { get; set; }
        public string WatermarkText { get; set; }
    }

    public class GridFilter : GridElement
    {
        public int RowHeight { get; set; }
        public bool ShowPanelFilterExpr { get; set; }
    }
}
