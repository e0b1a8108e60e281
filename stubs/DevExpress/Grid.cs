// Stand-in for the DevExpress library, written from its callers in 001_Aegis and 015_calmeZo:
// the grid. GridControl is a DataGridView that shows the rows of its DataSource; its GridView
// makes the DataGridView's columns from its own, fills unbound cells and cell styles through its
// events, and edits a cell whose column has a repository item with that item's editor, opened
// over the cell on a click and posted to the row's property.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.CustomEditor;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid
{
    /// <summary>The navigator bar under the grid; the callers set its look only.</summary>
    public class ControlNavigator : Control
    {
        public DefaultBoolean AllowHtmlTextInToolTip { get; set; }
        public NavigatorButtonsTextLocation TextLocation { get; set; }
        public string ToolTip { get; set; }
        public ToolTipIconType ToolTipIconType { get; set; }
        public string ToolTipTitle { get; set; }
    }

    public class GridControl : DataGridView
    {
        private BaseView mainView;

        public GridControl()
        {
            AutoGenerateColumns = false;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            AllowUserToResizeRows = false;
            SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            MultiSelect = false;
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
        }

        public ControlNavigator EmbeddedNavigator { get; } = new ControlNavigator();
        public List<BaseView> ViewCollection { get; } = new List<BaseView>();
        public List<RepositoryItem> RepositoryItems { get; } = new List<RepositoryItem>();

        public BaseView MainView
        {
            get => mainView;
            set
            {
                mainView = value;
                if (value != null) value.GridControl = this;
            }
        }

        private GridView View => mainView as GridView;

        /// <summary>Shows the data source's rows anew (after its list changed).</summary>
        public void RefreshDataSource()
        {
            View?.CloseEditor();
            if (DataSource != null && BindingContext?[DataSource, DataMember] is CurrencyManager manager) manager.Refresh();
            Invalidate();
        }

        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            base.OnCellFormatting(e);
            View?.FormatCell(e);
        }

        protected override void OnCellPainting(DataGridViewCellPaintingEventArgs e)
        {
            base.OnCellPainting(e);
            if (!e.Handled) View?.PaintCell(e);
        }

        protected override void OnCellMouseDown(DataGridViewCellMouseEventArgs e)
        {
            base.OnCellMouseDown(e);
            View?.CellMouseDown(e);
        }

        protected override void OnCurrentCellChanged(EventArgs e)
        {
            base.OnCurrentCellChanged(e);
            View?.CurrentCellChanged();
        }

        protected override void OnScroll(ScrollEventArgs e)
        {
            View?.CloseEditor();
            base.OnScroll(e);
        }

        protected override void OnColumnWidthChanged(DataGridViewColumnEventArgs e)
        {
            base.OnColumnWidthChanged(e);
            View?.ColumnWidthChanged(e.Column);
        }

        protected override void OnDataError(bool displayErrorDialogIfNoHandler, DataGridViewDataErrorEventArgs e)
        {
            // A value the cell cannot show is left out rather than reported in a message box.
            e.ThrowException = false;
            base.OnDataError(false, e);
        }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowButtonModeEnum { Default, ShowAlways }

    public class BaseView : Component, ISupportInitialize
    {
        public string Name { get; set; }
        public virtual GridControl GridControl { get; set; }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class CustomColumnDataEventArgs : EventArgs
    {
        internal CustomColumnDataEventArgs(GridColumn column, int listSourceRowIndex)
        {
            Column = column;
            ListSourceRowIndex = listSourceRowIndex;
        }

        public GridColumn Column { get; }
        public int ListSourceRowIndex { get; }
        public object Value { get; set; }
    }

    /// <summary>
    /// The args carry nothing in this stub, while the library's FocusedRowChangedEventArgs give the
    /// previous and the new focused row handles.
    /// </summary>
    public class FocusedRowChangedEventArgs : EventArgs { }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public class RowCellStyleEventArgs : EventArgs
    {
        internal RowCellStyleEventArgs(int rowHandle, GridColumn column)
        {
            RowHandle = rowHandle;
            Column = column;
        }

        public int RowHandle { get; }
        public GridColumn Column { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class GridOptionsBehavior
    {
        public DefaultBoolean AllowAddRows { get; set; }
        public DefaultBoolean AllowDeleteRows { get; set; }
        public DefaultBoolean AllowFixedGroups { get; set; }
    }

    public class GridOptionsCustomization
    {
        public bool AllowColumnMoving { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowQuickHideColumns { get; set; } = true;
        public bool AllowSort { get; set; } = true;
    }

    public class ColumnViewOptionsFilter
    {
        public bool AllowFilterEditor { get; set; } = true;
    }

    public class ColumnViewOptionsFind
    {
        public bool AllowFindPanel { get; set; } = true;
    }

    public class GridOptionsMenu
    {
        /// <summary>
        /// None of these menus exist in this stub, so the flags change nothing; the library opens a
        /// column menu on a right click in a column header while EnableColumnMenu is true.
        /// </summary>
        public bool EnableColumnMenu { get; set; } = true;
        public bool EnableFooterMenu { get; set; } = true;
        public bool EnableGroupPanelMenu { get; set; } = true;
        public DefaultBoolean ShowAddNewSummaryItem { get; set; }
        public bool ShowAutoFilterRowItem { get; set; } = true;
        public bool ShowDateTimeGroupIntervalItems { get; set; } = true;
        public bool ShowGroupSortSummaryItems { get; set; } = true;
        public bool ShowSplitItem { get; set; } = true;
        public DefaultBoolean ShowSummaryItemMode { get; set; }
    }

    public class GridOptionsSelection
    {
        public bool UseIndicatorForSelection { get; set; } = true;
    }

    public class GridOptionsView
    {
        internal GridView View;
        private bool showIndicator = true;
        private bool columnAutoWidth = true;

        /// <summary>
        /// Nothing reads this in this stub, so no group panel is ever shown; the library shows a
        /// group panel above the rows while ShowGroupPanel is true.
        /// </summary>
        public bool ShowGroupPanel { get; set; } = true;
        public ShowButtonModeEnum ShowButtonMode { get; set; }

        public bool ShowIndicator
        {
            get => showIndicator;
            set { showIndicator = value; View.SyncColumns(); }
        }

        public bool ColumnAutoWidth
        {
            get => columnAutoWidth;
            set { columnAutoWidth = value; View.SyncColumns(); }
        }
    }

    public class GridView : BaseView
    {
        private const int InvalidRowHandle = int.MinValue;
        private GridControl grid;
        private bool syncing;
        private int rowHeight;
        private int columnPanelRowHeight;
        private GridColumn autoFillColumn;
        private int focusedRow = InvalidRowHandle;

        // The editor open over a cell, its column and the row object it edits.
        private IBaseEdit activeEditor;
        private GridColumn editColumn;
        private object editRow;
        private readonly Dictionary<RepositoryItem, IBaseEdit> editors = new Dictionary<RepositoryItem, IBaseEdit>();

        public GridView()
        {
            Columns = new GridColumnCollection(this);
            OptionsView.View = this;
        }

        public GridColumnCollection Columns { get; }
        public bool ActiveFilterEnabled { get; set; } = true;
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public ColumnViewOptionsFilter OptionsFilter { get; } = new ColumnViewOptionsFilter();
        public ColumnViewOptionsFind OptionsFind { get; } = new ColumnViewOptionsFind();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsView OptionsView { get; } = new GridOptionsView();

        public event EventHandler<CustomColumnDataEventArgs> CustomUnboundColumnData;
        public event EventHandler<FocusedRowChangedEventArgs> FocusedRowChanged;
        public event EventHandler<RowCellStyleEventArgs> RowCellStyle;
        public event EventHandler ShownEditor;

        public override GridControl GridControl
        {
            get => grid;
            set
            {
                if (grid == value) return;
                grid = value;
                if (grid != null && grid.MainView != this) grid.MainView = this;
                SyncColumns();
            }
        }

        public int RowHeight
        {
            get => rowHeight;
            set { rowHeight = value; SyncColumns(); }
        }

        public int ColumnPanelRowHeight
        {
            get => columnPanelRowHeight;
            set { columnPanelRowHeight = value; SyncColumns(); }
        }

        /// <summary>The column that takes the width the others leave, when ColumnAutoWidth is off.</summary>
        public GridColumn AutoFillColumn
        {
            get => autoFillColumn;
            set { autoFillColumn = value; SyncColumns(); }
        }

        public GridColumn FocusedColumn => ColumnOf(grid?.CurrentCell?.OwningColumn);

        public IBaseEdit ActiveEditor => activeEditor;

        public int FocusedRowHandle
        {
            get => grid?.CurrentCell?.RowIndex ?? InvalidRowHandle;
            set
            {
                if (grid == null) return;
                // The focused column stays; with none, the first one shown takes the focus.
                DataGridViewColumn column = grid.CurrentCell?.OwningColumn
                    ?? grid.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).FirstOrDefault();
                if (value >= 0 && value < grid.Rows.Count && column != null) grid.CurrentCell = grid.Rows[value].Cells[column.Index];
                else grid.CurrentCell = null;
            }
        }

        public int[] GetSelectedRows() => FocusedRowHandle >= 0 ? new[] { FocusedRowHandle } : new int[0];

        /// <summary>Replaces the columns by one for each property of the data source's rows.</summary>
        public void PopulateColumns()
        {
            Columns.Clear();
            if (grid?.DataSource == null) return;
            int index = 0;
            foreach (PropertyDescriptor property in ListBindingHelper.GetListItemProperties(grid.DataSource))
            {
                if (!property.IsBrowsable) continue;
                Columns.Add(new GridColumn
                {
                    FieldName = property.Name,
                    Caption = property.DisplayName,
                    ValueType = property.PropertyType,
                    Visible = true,
                    VisibleIndex = index++,
                });
            }
        }

        /// <summary>Gives each column (but the one that fills) the width its header and cells need.</summary>
        public void BestFitColumns()
        {
            foreach (GridColumn column in Columns.Where(c => c.Visible && c.Dgv != null && c.Dgv.AutoSizeMode != DataGridViewAutoSizeColumnMode.Fill))
            {
                int width = Math.Max(column.GetBestWidth(), column.MinWidth);
                column.Width = column.MaxWidth > 0 ? Math.Min(width, column.MaxWidth) : width;
            }
        }

        /// <summary>Writes the open editor's value to the row's property; false if the property refused it.</summary>
        public bool PostEditor()
        {
            // An edited value in an unbound column is dropped here; the library raises
            // CustomUnboundColumnData again, with IsSetData true, so that the handler can store
            // the value.
            if (activeEditor == null || editRow == null || editColumn.IsUnbound) return true;
            PropertyDescriptor property = TypeDescriptor.GetProperties(editRow)[editColumn.FieldName];
            if (property == null || property.IsReadOnly) return true;
            try
            {
                object value = activeEditor.EditValue;
                if (value != null && !property.PropertyType.IsInstanceOfType(value))
                    value = property.Converter.ConvertFrom(null, null, value);
                property.SetValue(editRow, value);
                return true;
            }
            catch (Exception ex) when (ex is ArgumentException || ex is InvalidCastException || ex is NotSupportedException || ex is FormatException || ex is System.Reflection.TargetInvocationException)
            {
                return false;
            }
        }

        /// <summary>Shows the focused row's values anew.</summary>
        public void UpdateCurrentRow()
        {
            if (grid != null && FocusedRowHandle >= 0) grid.InvalidateRow(FocusedRowHandle);
        }

        internal GridColumn ColumnOf(DataGridViewColumn dgv) => dgv == null ? null : Columns.FirstOrDefault(c => c.Dgv == dgv);

        /// <summary>Makes the DataGridView's columns agree with this view's columns and options.</summary>
        internal void SyncColumns()
        {
            if (grid == null || syncing) return;
            syncing = true;
            try
            {
                foreach (DataGridViewColumn dgv in grid.Columns.Cast<DataGridViewColumn>().ToList())
                    if (ColumnOf(dgv) == null) grid.Columns.Remove(dgv);
                foreach (GridColumn column in Columns)
                {
                    bool check = column.ColumnEdit is RepositoryItemCheckEdit || (column.ColumnEdit == null && column.ValueType == typeof(bool));
                    if (column.Dgv == null || column.Dgv is DataGridViewCheckBoxColumn != check)
                    {
                        if (column.Dgv != null) grid.Columns.Remove(column.Dgv);
                        column.Dgv = check ? new DataGridViewCheckBoxColumn() : (DataGridViewColumn)new DataGridViewTextBoxColumn();
                        grid.Columns.Add(column.Dgv);
                    }
                    DataGridViewColumn d = column.Dgv;
                    d.Name = column.Name ?? column.FieldName;
                    d.HeaderText = column.Caption ?? column.FieldName;
                    d.DataPropertyName = column.IsUnbound ? "" : column.FieldName;
                    d.Visible = column.Visible;
                    d.ReadOnly = column.IsUnbound || column.ColumnEdit != null || !column.OptionsColumn.AllowEdit || column.OptionsColumn.ReadOnly;
                    // Headers never sort in this stub, and no filter buttons are shown, whatever
                    // OptionsCustomization and OptionsFilter hold; the library sorts on a header
                    // click and offers filter buttons in the headers by default.
                    d.SortMode = DataGridViewColumnSortMode.NotSortable;
                    d.Resizable = column.OptionsColumn.AllowSize ? DataGridViewTriState.True : DataGridViewTriState.False;
                    d.MinimumWidth = Math.Max(2, column.MinWidth);
                    d.HeaderCell.Style.WrapMode = column.AppearanceHeader.TextOptions.WordWrap == WordWrap.Wrap ? DataGridViewTriState.True : DataGridViewTriState.False;
                    bool fill = OptionsView.ColumnAutoWidth || column == autoFillColumn;
                    d.AutoSizeMode = fill ? DataGridViewAutoSizeColumnMode.Fill : DataGridViewAutoSizeColumnMode.None;
                    if (!fill) d.Width = column.ClampWidth(column.Width);
                }
                // The DataGridView shows its columns in the order of VisibleIndex: when it differs,
                // they are added anew in that order.
                List<DataGridViewColumn> order = Columns.OrderBy(c => c.Visible ? 0 : 1).ThenBy(c => c.VisibleIndex).ThenBy(c => Columns.IndexOf(c)).Select(c => c.Dgv).ToList();
                if (!order.SequenceEqual(grid.Columns.Cast<DataGridViewColumn>().OrderBy(c => c.DisplayIndex)))
                {
                    grid.Columns.Clear();
                    grid.Columns.AddRange(order.ToArray());
                }
                grid.RowHeadersVisible = OptionsView.ShowIndicator;
                if (columnPanelRowHeight > 0) grid.ColumnHeadersHeight = columnPanelRowHeight;
                if (rowHeight > 0)
                {
                    grid.RowTemplate.Height = rowHeight;
                    foreach (DataGridViewRow row in grid.Rows) row.Height = rowHeight;
                }
            }
            finally { syncing = false; }
        }

        internal void ColumnWidthChanged(DataGridViewColumn dgv)
        {
            GridColumn column = ColumnOf(dgv);
            if (column == null || syncing || dgv.AutoSizeMode == DataGridViewAutoSizeColumnMode.Fill) return;
            int width = column.ClampWidth(dgv.Width);
            if (width != dgv.Width) dgv.Width = width;
            column.StoreWidth(width);
        }

        internal void FormatCell(DataGridViewCellFormattingEventArgs e)
        {
            GridColumn column = ColumnOf(grid.Columns[e.ColumnIndex]);
            if (column == null || e.RowIndex < 0) return;
            if (column.IsUnbound)
            {
                var args = new CustomColumnDataEventArgs(column, e.RowIndex);
                CustomUnboundColumnData?.Invoke(this, args);
                e.Value = Convert.ToString(args.Value);
                e.FormattingApplied = true;
            }
            else if (column.ColumnEdit is RepositoryItemAnyControl any && any.Control != null && !any.Control.SupportsDraw)
            {
                e.Value = any.Control.GetDisplayText(e.Value);
                e.FormattingApplied = true;
            }
            if (RowCellStyle == null) return;
            var style = new RowCellStyleEventArgs(e.RowIndex, column);
            RowCellStyle(this, style);
            // A grid cell has no see-through background: a transparent colour keeps the row's own.
            if (style.Appearance.BackColor.A == 255) e.CellStyle.BackColor = style.Appearance.BackColor;
        }

        /// <summary>Lets a control that draws itself draw the cells of its column.</summary>
        internal void PaintCell(DataGridViewCellPaintingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            GridColumn column = ColumnOf(grid.Columns[e.ColumnIndex]);
            if (!(column?.ColumnEdit is RepositoryItemAnyControl any) || any.Control == null || !any.Control.SupportsDraw) return;
            e.PaintBackground(e.ClipBounds, (e.State & DataGridViewElementStates.Selected) != 0);
            IAnyControlEdit control = any.Control;
            bool editing = activeEditor != null && editColumn == column;
            object editingValue = editing ? control.EditValue : null;
            any.Suppress = true;
            try
            {
                control.SetupAsDrawControl();
                control.EditValue = e.Value;
                control.Draw(new Utils.Drawing.GraphicsCache(e.Graphics), new AnyControlEditViewInfo(e.CellBounds));
                if (editing)
                {
                    control.EditValue = editingValue;
                    control.SetupAsEditControl();
                }
            }
            finally { any.Suppress = false; }
            e.Handled = true;
        }

        internal void CellMouseDown(DataGridViewCellMouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left || e.RowIndex < 0 || e.ColumnIndex < 0) return;
            GridColumn column = ColumnOf(grid.Columns[e.ColumnIndex]);
            if (column?.ColumnEdit == null || !column.OptionsColumn.AllowEdit) return;
            DataGridViewCell cell = grid.Rows[e.RowIndex].Cells[e.ColumnIndex];
            if (grid.CurrentCell != cell) grid.CurrentCell = cell;
            ShowEditor(column, e.RowIndex);
            if (activeEditor == null) return;
            var control = (Control)activeEditor;
            Point at = control.PointToClient(grid.PointToScreen(grid.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false).Location + new Size(e.X, e.Y)));
            activeEditor.Properties.RaiseMouseDown(activeEditor, new MouseEventArgs(e.Button, e.Clicks, at.X, at.Y, e.Delta));
        }

        internal void CurrentCellChanged()
        {
            DataGridViewCell cell = grid.CurrentCell;
            if (activeEditor != null && (cell == null || ColumnOf(cell.OwningColumn) != editColumn || grid.Rows[cell.RowIndex].DataBoundItem != editRow))
                CloseEditor();
            int row = FocusedRowHandle;
            if (row == focusedRow) return;
            focusedRow = row;
            FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs());
        }

        private void ShowEditor(GridColumn column, int rowIndex)
        {
            CloseEditor();
            IBaseEdit editor = EditorFor(column.ColumnEdit);
            if (editor == null) return;
            var control = (Control)editor;
            object row = grid.Rows[rowIndex].DataBoundItem;
            column.ColumnEdit.Suppress = true;
            try
            {
                (column.ColumnEdit as RepositoryItemAnyControl)?.Control.SetupAsEditControl();
                editor.EditValue = column.IsUnbound || row == null ? null : TypeDescriptor.GetProperties(row)[column.FieldName]?.GetValue(row);
            }
            finally { column.ColumnEdit.Suppress = false; }
            column.ColumnEdit.Enabled = true;
            activeEditor = editor;
            editColumn = column;
            editRow = row;
            if (control.Parent != grid) grid.Controls.Add(control);
            control.Bounds = grid.GetCellDisplayRectangle(column.Dgv.Index, rowIndex, false);
            control.Visible = true;
            control.BringToFront();
            ShownEditor?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Posts and hides the open editor.</summary>
        internal void CloseEditor()
        {
            if (activeEditor == null) return;
            PostEditor();
            ((Control)activeEditor).Visible = false;
            activeEditor = null;
            editColumn = null;
            editRow = null;
            grid?.Invalidate();
        }

        private IBaseEdit EditorFor(RepositoryItem item)
        {
            if (editors.TryGetValue(item, out IBaseEdit editor)) return editor;
            if (item is RepositoryItemCheckEdit check) editor = new CheckEdit(check) { CheckAlign = ContentAlignment.MiddleCenter, BackColor = SystemColors.Window };
            else if (item is RepositoryItemAnyControl any && any.Control is Control) editor = new AnyControlEdit(any);
            else return null;
            editors[item] = editor;
            return editor;
        }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        internal Action Changed;
        private bool allowEdit = true, readOnly, allowSize = true;

        public DefaultBoolean AllowSort { get; set; }
        public bool AllowEdit { get => allowEdit; set { allowEdit = value; Changed?.Invoke(); } }
        public bool ReadOnly { get => readOnly; set { readOnly = value; Changed?.Invoke(); } }
        public bool AllowSize { get => allowSize; set { allowSize = value; Changed?.Invoke(); } }
    }

    public class OptionsColumnFilter
    {
        public bool AllowFilter { get; set; } = true;
    }

    public class GridColumn
    {
        internal GridView View;
        internal DataGridViewColumn Dgv;
        internal Type ValueType;
        private string caption, fieldName = "";
        private Type unboundDataType;
        private bool visible;
        private int visibleIndex = -1, minWidth = 20, maxWidth, width = 75;
        private RepositoryItem columnEdit;

        public GridColumn() { OptionsColumn.Changed = Sync; }

        public string Name { get; set; }
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();

        public string Caption { get => caption; set { caption = value; Sync(); } }
        public string FieldName { get => fieldName; set { fieldName = value ?? ""; Sync(); } }
        /// <summary>
        /// Visible and VisibleIndex are independent in this stub; in the library they are linked,
        /// so that a VisibleIndex of -1 hides the column and showing a column gives it an index.
        /// </summary>
        public bool Visible { get => visible; set { visible = value; Sync(); } }
        public int VisibleIndex { get => visibleIndex; set { visibleIndex = value; Sync(); } }
        public int MinWidth { get => minWidth; set { minWidth = value; Sync(); } }
        public int MaxWidth { get => maxWidth; set { maxWidth = value; Sync(); } }
        public RepositoryItem ColumnEdit { get => columnEdit; set { columnEdit = value; Sync(); } }

        /// <summary>The type of an unbound column's values, which the view's CustomUnboundColumnData gives.</summary>
        public Type UnboundDataType
        {
            get => unboundDataType;
            set { unboundDataType = value; ValueType = value; Sync(); }
        }

        public int Width
        {
            get => Dgv != null && Dgv.AutoSizeMode == DataGridViewAutoSizeColumnMode.Fill ? Dgv.Width : width;
            set { width = value; Sync(); }
        }

        /// <summary>The width that shows the header and every cell of the column whole.</summary>
        public int GetBestWidth()
        {
            int header = TextRenderer.MeasureText(caption ?? fieldName, Dgv?.DataGridView?.ColumnHeadersDefaultCellStyle.Font ?? SystemFonts.DefaultFont).Width + 10;
            return Dgv?.DataGridView == null ? header : Math.Max(header, Dgv.GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, true));
        }

        internal bool IsUnbound => unboundDataType != null || fieldName.Length == 0;

        internal int ClampWidth(int value)
        {
            value = Math.Max(value, Math.Max(2, minWidth));
            return maxWidth > 0 ? Math.Min(value, maxWidth) : value;
        }

        internal void StoreWidth(int value) => width = value;

        private void Sync() => View?.SyncColumns();
    }

    public class GridColumnCollection : Collection<GridColumn>
    {
        private readonly GridView view;

        internal GridColumnCollection(GridView view) { this.view = view; }

        /// <summary>The column that shows the given field, or null.</summary>
        public GridColumn this[string fieldName] => this.FirstOrDefault(c => c.FieldName == fieldName);

        public void AddRange(GridColumn[] columns)
        {
            foreach (GridColumn column in columns) Add(column);
        }

        protected override void InsertItem(int index, GridColumn item)
        {
            item.View = view;
            base.InsertItem(index, item);
            view.SyncColumns();
        }

        protected override void RemoveItem(int index)
        {
            this[index].View = null;
            base.RemoveItem(index);
            view.SyncColumns();
        }

        protected override void ClearItems()
        {
            foreach (GridColumn column in this) column.View = null;
            base.ClearItems();
            view.SyncColumns();
        }
    }
}
