// Stand-in for the DevComponents library, written from its callers: the SuperGrid control. It lays out and
// paints its primary panel plainly (title, column headers, row headers, cells as text), selects rows and
// cells with the mouse and keys, edits a cell in place with the column's edit control, deletes rows, sorts
// by a column header click, scrolls, and raises the grid's events where that work happens.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar.SuperGrid.Style;

namespace DevComponents.DotNetBar.SuperGrid
{
    [ToolboxItem(true)]
    public class SuperGridControl : Control, INotifyPropertyChanged
    {
        public event PropertyChangedEventHandler PropertyChanged;
        protected virtual void OnPropertyChanged(string propertyName) => PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));

        private const int TextRowHeight = 20;
        private readonly VScrollBar _vScroll = new VScrollBar { Dock = DockStyle.Right, Visible = false };
        private readonly HScrollBar _hScroll = new HScrollBar { Dock = DockStyle.Bottom, Visible = false };
        private IGridCellEditControl _editor;
        private GridCell _editCell;
        private bool _closing;
        private int _rowsTop, _contentHeight, _contentWidth, _insertRowTop = -1, _groupByTop = -1;
        private GridColumn _pressedColumn;
        private readonly List<Tuple<Rectangle, GridColumn>> _groupBoxes = new List<Tuple<Rectangle, GridColumn>>();
        private readonly List<Tuple<Rectangle, string, GridTextRow>> _textRowLinks = new List<Tuple<Rectangle, string, GridTextRow>>();

        public SuperGridControl()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            PrimaryGrid = new GridPanel { SuperGrid = this };
            Controls.Add(_vScroll);
            Controls.Add(_hScroll);
            _vScroll.Scroll += (s, e) => SetScroll(e, true);
            _hScroll.Scroll += (s, e) => SetScroll(e, false);
        }

        public GridPanel PrimaryGrid { get; }

        /// <summary>The default styles of the grid (those of its primary panel).</summary>
        public DefaultVisualStyles DefaultVisualStyles { get => PrimaryGrid.DefaultVisualStyles; set => PrimaryGrid.DefaultVisualStyles = value; }

        public VScrollBar VScrollBar => _vScroll;
        public HScrollBar HScrollBar => _hScroll;

        /// <summary>
        /// This key is only stored here and nothing in this stub reads it, whereas the DotNetBar
        /// controls use it for licensing.
        /// </summary>
        public string LicenseKey { get; set; }
        public TabSelection TabSelection { get; set; }
        /// <summary>
        /// This flag is only stored and never read here, so this stub has no touch scrolling,
        /// whereas in the DotNetBar controls it turns touch support on.
        /// </summary>
        public bool TouchEnabled { get; set; }

        /// <summary>Whether the scroll bars may show when the rows or columns need them.</summary>
        public bool VScrollBarVisible { get; set; } = true;
        public bool HScrollBarVisible { get; set; } = true;

        public int VScrollOffset
        {
            get => _vScroll.Visible ? _vScroll.Value : 0;
            set { _vScroll.Value = Math.Max(_vScroll.Minimum, Math.Min(value, _vScroll.Maximum)); Invalidate(); }
        }

        public int HScrollOffset
        {
            get => _hScroll.Visible ? _hScroll.Value : 0;
            set { _hScroll.Value = Math.Max(_hScroll.Minimum, Math.Min(value, _hScroll.Maximum)); Invalidate(); }
        }

        internal int RowsTop => _rowsTop;

        public GridRow ActiveRow => PrimaryGrid.ActiveRow;
        public GridCell ActiveCell => PrimaryGrid.ActiveCell;
        public GridElement ActiveElement => (GridElement)PrimaryGrid.ActiveCell ?? PrimaryGrid.ActiveRow;
        public bool EditorActive => _editor != null;
        public IGridCellEditControl ActiveEditor => _editor;
        internal GridCell EditCell => _editCell;

        /// <summary>The colours of the parts of a filter expression.</summary>
        public FilterExprColors FilterExprColors { get; } = new FilterExprColors();

        public SelectedElementCollection GetSelectedElements() => PrimaryGrid.GetSelectedElements();
        public SelectedElementCollection GetSelectedRows() => PrimaryGrid.GetSelectedRows();
        public SelectedElementCollection GetSelectedCells() => PrimaryGrid.GetSelectedCells();
        public GridCell GetCell(int rowIndex, int columnIndex) => PrimaryGrid.GetCell(rowIndex, columnIndex);

        /// <summary>The deepest element (cell, row, column) at a point of the control.</summary>
        public GridElement GetElementAt(Point pt) => GetElementAt(pt.X, pt.Y);

        public GridElement GetElementAt(int x, int y)
        {
            DoLayout();
            var e = PrimaryGrid.GetElementAt(x + HScrollOffset, y + VScrollOffset);
            return e is GridRow row ? row.GetElementAt(x + HScrollOffset, y + VScrollOffset) ?? row : e;
        }

        // ---------------- events ----------------

        public event EventHandler<GridEventArgs> SelectionChanged;
        public event EventHandler<GridCellValueChangedEventArgs> CellValueChanged;
        public event EventHandler<GridEditEventArgs> BeginEdit;
        public event EventHandler<GridEditEventArgs> EndEdit;
        public event EventHandler<GridCloseEditEventArgs> CloseEdit;
        public event EventHandler<GridGetCellFormattedValueEventArgs> GetCellFormattedValue;
        public event EventHandler<GridGetCellStyleEventArgs> GetCellStyle;
        public event EventHandler<GridDataErrorEventArgs> DataError;
        public event EventHandler<GridRowHeaderClickEventArgs> RowHeaderClick;
        public event EventHandler<GridRowDoubleClickEventArgs> RowDoubleClick;
        public event EventHandler<GridRowDeletedEventArgs> RowDeleted;
        public event EventHandler<GridAfterCheckEventArgs> AfterCheck;
        public event EventHandler<GridScrollEventArgs> Scroll;
        public event EventHandler<GridDataBindingCompleteEventArgs> DataBindingComplete;
        public event EventHandler<GridCompareElementsEventArgs> CompareElements;
        public event EventHandler<GridTextRowMarkupLinkClickEventArgs> TextRowMarkupLinkClick;
        public event EventHandler<GridUpdateCellDisplayRangesEventArgs> UpdateCellDisplayRanges;

        public event EventHandler<GridEventArgs> DataFilteringComplete;
        public event EventHandler<GridGroupChangedEventArgs> GroupChanged;
        public event EventHandler<GridGetGroupIdEventArgs> GetGroupId;
        public event EventHandler<GridGetGroupDetailRowsEventArgs> GetGroupDetailRows;
        public event EventHandler<GridRowValidatedEventArgs> RowValidated;

        /// <summary>A row is validated when the active row leaves it, or the focus leaves the grid.</summary>
        internal void DoRowValidated(GridPanel panel, GridRow row) => RowValidated?.Invoke(this, new GridRowValidatedEventArgs(panel, row));

        protected override void OnLeave(EventArgs e)
        {
            base.OnLeave(e);
            if (ActiveRow != null) DoRowValidated(PrimaryGrid, ActiveRow);
        }

        internal void DoDataFilteringComplete(GridPanel panel) => DataFilteringComplete?.Invoke(this, new GridEventArgs(panel));
        internal void DoGroupChanged(GridPanel panel) => GroupChanged?.Invoke(this, new GridGroupChangedEventArgs(panel));

        /// <summary>Raised after a panel's rows were put in another order (sorted or grouped).</summary>
        public event EventHandler<GridEventArgs> LayoutOrderUpdated;
        internal void DoLayoutOrderUpdated(GridPanel panel) => LayoutOrderUpdated?.Invoke(this, new GridEventArgs(panel));

        internal object DoGetGroupId(GridPanel panel, GridRow row, GridColumn column)
        {
            var e = new GridGetGroupIdEventArgs(panel, row, column, row.GetCell(column.ColumnIndex)?.Value);
            GetGroupId?.Invoke(this, e);
            return e.GroupId;
        }

        internal List<GridRow> DoGetGroupDetailRows(GridPanel panel, GridGroup group)
        {
            if (GetGroupDetailRows == null) return null;
            var e = new GridGetGroupDetailRowsEventArgs(panel, group);
            GetGroupDetailRows(this, e);
            return e.PostDetailRows;
        }

        internal void DoSelectionChanged(GridPanel panel) => SelectionChanged?.Invoke(this, new GridEventArgs(panel));
        internal void DoDataBindingComplete(GridPanel panel) => DataBindingComplete?.Invoke(this, new GridDataBindingCompleteEventArgs(panel));

        internal void DoCellValueChanged(GridCell cell, object oldValue, object newValue)
            => CellValueChanged?.Invoke(this, new GridCellValueChangedEventArgs(cell.GridPanel, cell, oldValue, newValue));

        internal string DoGetCellFormattedValue(GridCell cell, string text)
        {
            if (GetCellFormattedValue == null) return text;
            var e = new GridGetCellFormattedValueEventArgs(cell.GridPanel, cell, text);
            GetCellFormattedValue(this, e);
            return e.FormattedValue;
        }

        /// <summary>Raises DataError; true when a handler took the error and did not ask for it to be thrown.</summary>
        internal bool DoDataError(GridPanel panel, GridCell cell, Exception ex, object value)
        {
            if (DataError == null) return false;
            var e = new GridDataErrorEventArgs(panel, cell, ex, value);
            DataError(this, e);
            return !e.ThrowException;
        }

        internal void DoAfterCheck(GridPanel panel, GridContainer item) => AfterCheck?.Invoke(this, new GridAfterCheckEventArgs(panel, item));

        internal int? DoCompareElements(GridPanel panel, GridElement a, GridElement b)
        {
            if (CompareElements == null) return null;
            var e = new GridCompareElementsEventArgs(panel, a, b);
            CompareElements(this, e);
            return e.Cancel ? e.Result : (int?)null;
        }

        // ---------------- layout ----------------

        /// <summary>Places the columns, rows and cells (grid coordinates) and sizes the scroll bars.</summary>
        private void DoLayout()
        {
            var panel = PrimaryGrid;
            var rows = panel.Rows;
            int y = 0;
            y = PlaceTextRow(panel.Title, y);
            y = PlaceTextRow(panel.Header, y);
            int footerHeight = TextRowHeight * Lines(panel.Footer);
            panel.Footer.Bounds = new Rectangle(0, ClientSize.Height - footerHeight - (_hScroll.Visible ? _hScroll.Height : 0), ClientSize.Width, footerHeight);
            _groupByTop = panel.GroupByRow.Visible ? y : -1;
            if (_groupByTop >= 0) y += TextRowHeight;
            int headerTop = y;
            if (panel.ShowColumnHeader) y += TextRowHeight;
            _rowsTop = y;

            int left = panel.ShowRowHeaders ? panel.RowHeaderWidth : 0;
            int avail = ClientSize.Width - left - (_vScroll.Visible ? _vScroll.Width : 0);
            var visible = panel.Columns.Where(c => c.Visible).ToList();
            var fill = visible.Where(c => c.AutoSizeMode == ColumnAutoSizeMode.Fill).ToList();
            int fixedWidth = visible.Except(fill).Sum(c => c.Width);
            int fillWidth = fill.Count == 0 ? 0 : Math.Max(0, avail - fixedWidth) / fill.Count;
            int x = left;
            foreach (var col in panel.Columns)
            {
                int w = !col.Visible ? 0 : fill.Contains(col) ? Math.Max(col.MinimumWidth, fillWidth) : col.Width;
                col.Bounds = new Rectangle(x, headerTop + VScrollOffset, w, TextRowHeight);
                x += w;
            }
            _contentWidth = x;

            foreach (var item in panel.FlatRows) item.Bounds = Rectangle.Empty;
            foreach (var item in DisplayItems(rows))
            {
                int h = item is GridRow r ? r.Height : panel.DefaultRowHeight;
                item.Bounds = new Rectangle(0, y, x, h);
                if (item is GridRow row)
                {
                    var cells = row.Cells;
                    for (int i = 0; i < cells.Count && i < panel.Columns.Count; i++)
                    {
                        var cb = panel.Columns[i].Bounds;
                        cells[i].Bounds = new Rectangle(cb.X, y, cb.Width, h);
                    }
                }
                y += h;
            }
            _insertRowTop = panel.AllowRowInsert && !panel.ReadOnly ? y : -1;
            if (_insertRowTop >= 0) y += panel.DefaultRowHeight;
            _contentHeight = y;
            UpdateCellDisplayRanges?.Invoke(this, new GridUpdateCellDisplayRangesEventArgs(panel));

            int viewHeight = ClientSize.Height - (_hScroll.Visible ? _hScroll.Height : 0) - footerHeight;
            UpdateScrollBar(_vScroll, VScrollBarVisible ? _contentHeight : 0, viewHeight);
            UpdateScrollBar(_hScroll, HScrollBarVisible ? _contentWidth : 0, ClientSize.Width - (_vScroll.Visible ? _vScroll.Width : 0));
        }

        private static int Lines(GridTextRow row) => string.IsNullOrEmpty(row.Text) || !row.Visible ? 0
            : (row.EnableMarkup ? Markup.Plain(row.Text) : row.Text).Replace("\r\n", "\n").Split('\n').Length;

        private int PlaceTextRow(GridTextRow row, int y)
        {
            row.Bounds = new Rectangle(0, y, ClientSize.Width, Lines(row) * TextRowHeight);
            return y + row.Bounds.Height;
        }

        private void PaintTextRow(Graphics g, GridTextRow row, TextRowVisualStyle style)
        {
            if (row.Bounds.Height == 0) return;
            PaintBox(g, row.Bounds, style.Background, SystemColors.Control);
            var links = Markup.Draw(g, row.Text, row.EnableMarkup, style.Font ?? Font, row.Bounds, style.TextColor.IsEmpty ? ForeColor : style.TextColor, TextRowHeight);
            _textRowLinks.AddRange(links.Select(l => Tuple.Create(l.Item1, l.Item2, row)));
        }

        private static void UpdateScrollBar(System.Windows.Forms.ScrollBar bar, int content, int view)
        {
            bool show = content > view && view > 0;
            if (bar.Visible != show) bar.Visible = show;
            if (!show) return;
            bar.Maximum = content;
            bar.LargeChange = Math.Max(1, view);
            bar.SmallChange = TextRowHeight;
            if (bar.Value > content - view + 1) bar.Value = Math.Max(0, content - view + 1);
        }

        private void SetScroll(ScrollEventArgs e, bool vertical)
        {
            if (_editor != null) CommitEdit();
            Invalidate();
            Scroll?.Invoke(this, new GridScrollEventArgs(PrimaryGrid, e));
        }

        internal void EnsureVisible(GridContainer row, bool center)
        {
            DoLayout();
            if (!_vScroll.Visible) return;
            int view = ClientSize.Height - _rowsTop - (_hScroll.Visible ? _hScroll.Height : 0);
            int top = row.Bounds.Y - _rowsTop;
            int offset = VScrollOffset;
            if (center) offset = top - (view - row.Bounds.Height) / 2;
            else if (top < offset) offset = top;
            else if (top + row.Bounds.Height > offset + view) offset = top + row.Bounds.Height - view;
            int old = VScrollOffset;
            VScrollOffset = Math.Max(0, offset);
            if (old != VScrollOffset)
                Scroll?.Invoke(this, new GridScrollEventArgs(PrimaryGrid, new ScrollEventArgs(ScrollEventType.ThumbPosition, old, VScrollOffset, ScrollOrientation.VerticalScroll)));
        }

        // ---------------- painting ----------------

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            DoLayout();
            var g = e.Graphics;
            var panel = PrimaryGrid;
            int hOff = HScrollOffset, vOff = VScrollOffset;

            g.SetClip(Rectangle.FromLTRB(0, _rowsTop, ClientSize.Width, panel.Footer.Bounds.Height > 0 ? panel.Footer.Bounds.Top : ClientSize.Height));
            g.TranslateTransform(-hOff, -vOff);
            bool alternate = false;
            foreach (var item in DisplayItems(panel.Rows))
            {
                if (item.Bounds.Bottom < vOff + _rowsTop || item.Bounds.Top > vOff + ClientSize.Height) { alternate = !alternate; continue; }
                if (item is GridGroup group)
                {
                    var gb = new Rectangle(hOff, group.Bounds.Y, Math.Max(_contentWidth, ClientSize.Width), group.Bounds.Height);
                    g.FillRectangle(SystemBrushes.ControlLight, gb);
                    TextRenderer.DrawText(g, (group.Expanded ? "\u25BC " : "\u25B6 ") + group.Text + " (" + group.AllRows().Count(r => !r.IsDetailRow) + ")",
                        Font, gb, ForeColor, TextFormatFlags.VerticalCenter);
                    continue;
                }
                if (!(item is GridRow row)) continue;
                if (panel.ShowRowHeaders)
                {
                    var rh = new Rectangle(hOff, row.Bounds.Y, panel.RowHeaderWidth, row.Bounds.Height);
                    g.FillRectangle(row == panel.ActiveRow ? SystemBrushes.ControlDark : SystemBrushes.Control, rh);
                    g.DrawRectangle(SystemPens.ControlDark, rh);
                    if (panel.CheckBoxes && row.ShowCheckBox)
                        ControlPaint.DrawCheckBox(g, rh.X + 3, rh.Y + (rh.Height - 13) / 2, 13, 13, row.Checked ? ButtonState.Checked : ButtonState.Normal);
                    else if (!string.IsNullOrEmpty(row.RowHeaderText))
                        TextRenderer.DrawText(g, row.RowHeaderText, Font, rh, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                }
                var cells = row.Cells;
                for (int i = 0; i < cells.Count && i < panel.Columns.Count; i++)
                {
                    if (!panel.Columns[i].Visible || cells[i] == _editCell) continue;
                    PaintCell(g, cells[i], alternate && panel.UseAlternateRowStyle);
                }
                alternate = !alternate;
            }
            g.ResetTransform();
            g.ResetClip();

            if (_insertRowTop >= 0 && panel.ShowRowHeaders)
                TextRenderer.DrawText(g, "*", Font, new Rectangle(0, _insertRowTop - vOff, panel.RowHeaderWidth, panel.DefaultRowHeight), ForeColor);
            if (panel.Rows.Count == 0 && !string.IsNullOrEmpty(panel.NoRowsText))
                TextRenderer.DrawText(g, panel.NoRowsText, Font, new Rectangle(0, _rowsTop, ClientSize.Width, TextRowHeight), SystemColors.GrayText);

            _textRowLinks.Clear();
            PaintTextRow(g, panel.Title, panel.DefaultVisualStyles.TitleStyles.Default);
            PaintTextRow(g, panel.Header, panel.DefaultVisualStyles.HeaderStyles.Default);
            PaintTextRow(g, panel.Footer, panel.DefaultVisualStyles.FooterStyles.Default);
            if (_groupByTop >= 0) PaintGroupByRow(g, panel);
            if (panel.ShowColumnHeader)
            {
                var headerStyle = panel.DefaultVisualStyles.ColumnHeaderStyles.Default;
                g.TranslateTransform(-hOff, -vOff);
                foreach (var col in panel.Columns.Where(c => c.Visible))
                {
                    var b = col.Bounds;
                    PaintBox(g, b, col.HeaderStyles.Default.Background.IsEmpty ? headerStyle.Background : col.HeaderStyles.Default.Background, SystemColors.Control);
                    g.DrawRectangle(SystemPens.ControlDark, b);
                    var text = col.HeaderText + (col.SortDirection == SortDirection.Ascending ? " \u25B2" : col.SortDirection == SortDirection.Descending ? " \u25BC" : "");
                    TextRenderer.DrawText(g, text, headerStyle.Font ?? Font, b, headerStyle.TextColor.IsEmpty ? ForeColor : headerStyle.TextColor, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                }
                g.ResetTransform();
            }
        }

        /// <summary>The strip that holds a box a group column, or its watermark while there is none.</summary>
        private void PaintGroupByRow(Graphics g, GridPanel panel)
        {
            var strip = new Rectangle(0, _groupByTop, ClientSize.Width, TextRowHeight);
            g.FillRectangle(SystemBrushes.ControlLight, strip);
            _groupBoxes.Clear();
            if (panel.GroupColumns.Count == 0)
            {
                TextRenderer.DrawText(g, panel.GroupByRow.WatermarkText ?? panel.GroupByRow.Text ?? "", Font, strip, SystemColors.GrayText, TextFormatFlags.VerticalCenter);
                return;
            }
            int x = 4;
            foreach (var col in panel.GroupColumns)
            {
                int w = TextRenderer.MeasureText(g, col.HeaderText ?? "", Font).Width + 10;
                var box = new Rectangle(x, _groupByTop + 2, w, TextRowHeight - 4);
                g.FillRectangle(SystemBrushes.Control, box);
                g.DrawRectangle(SystemPens.ControlDark, box);
                TextRenderer.DrawText(g, col.HeaderText, Font, box, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.HorizontalCenter);
                _groupBoxes.Add(Tuple.Create(box, col));
                x += w + 4;
            }
        }

        /// <summary>The rows and groups that show, in display order (rows of collapsed groups left out).</summary>
        private static IEnumerable<GridElement> DisplayItems(GridItemsCollection rows)
        {
            foreach (var e in rows)
            {
                if (!e.Visible) continue;
                yield return e;
                if (e is GridGroup g && g.Expanded)
                    foreach (var sub in DisplayItems(g.RowList)) yield return sub;
            }
        }

        private static void PaintBox(Graphics g, Rectangle r, Background back, Color fallback)
        {
            using (var b = new SolidBrush(back == null || back.IsEmpty ? fallback : back.Color1))
                g.FillRectangle(b, r);
        }

        /// <summary>The style a cell is painted with: panel, column, row and cell defaults, then GetCellStyle.</summary>
        private CellVisualStyle CellStyle(GridCell cell, bool alternate)
        {
            var panel = cell.GridPanel;
            var styles = panel.DefaultVisualStyles;
            var type = cell.IsReadOnly ? StyleType.ReadOnly : StyleType.Default;
            if (cell.IsSelected || cell.GridRow.IsSelected) type = cell.IsReadOnly ? StyleType.ReadOnlySelected : StyleType.Selected;
            var style = styles.CellStyles.Default.Copy();
            if (alternate) styles.AlternateRowCellStyles.Default.ApplyStyle(style);
            cell.GridColumn?.CellStyles.Default.ApplyStyle(style);
            cell.GridRow.CellStyles.Default.ApplyStyle(style);
            cell.CellStyles.Default.ApplyStyle(style);
            if (type != StyleType.Default)
            {
                styles.CellStyles[type].ApplyStyle(style);
                cell.GridColumn?.CellStyles[type].ApplyStyle(style);
                cell.CellStyles[type].ApplyStyle(style);
            }
            if (GetCellStyle != null)
            {
                var e = new GridGetCellStyleEventArgs(panel, cell, type, style);
                GetCellStyle(this, e);
                style = e.Style ?? style;
            }
            return style;
        }

        private void PaintCell(Graphics g, GridCell cell, bool alternate)
        {
            var style = CellStyle(cell, alternate);
            bool selected = cell.IsSelected || cell.GridRow.IsSelected;
            PaintBox(g, cell.Bounds, selected && style.Background.IsEmpty ? new Background(SystemColors.Highlight) : style.Background, BackColor);
            var render = cell.RenderControl;
            if (render != null)
            {
                render.InitializeContext(cell, style);
                render.CellRender(g);
            }
            else PaintCellText(g, cell, cell.FormattedValue, style);
            if (PrimaryGrid.GridLines != GridLines.None) g.DrawRectangle(SystemPens.ControlLight, cell.Bounds);
        }

        internal void PaintCellText(Graphics g, GridCell cell, string text, CellVisualStyle style = null)
        {
            style = style ?? CellStyle(cell, false);
            bool selected = cell.IsSelected || cell.GridRow.IsSelected;
            var color = !style.TextColor.IsEmpty ? style.TextColor : selected ? SystemColors.HighlightText : ForeColor;
            TextRenderer.DrawText(g, text, style.Font ?? Font, Rectangle.Inflate(cell.Bounds, -2, 0), color, Flags(style.Alignment));
        }

        private static TextFormatFlags Flags(Alignment a)
        {
            var f = TextFormatFlags.EndEllipsis | TextFormatFlags.SingleLine;
            switch (a)
            {
                case Alignment.TopLeft: return f | TextFormatFlags.Top;
                case Alignment.TopCenter: return f | TextFormatFlags.Top | TextFormatFlags.HorizontalCenter;
                case Alignment.TopRight: return f | TextFormatFlags.Top | TextFormatFlags.Right;
                case Alignment.MiddleCenter: return f | TextFormatFlags.VerticalCenter | TextFormatFlags.HorizontalCenter;
                case Alignment.MiddleRight: return f | TextFormatFlags.VerticalCenter | TextFormatFlags.Right;
                case Alignment.BottomLeft: return f | TextFormatFlags.Bottom;
                case Alignment.BottomCenter: return f | TextFormatFlags.Bottom | TextFormatFlags.HorizontalCenter;
                case Alignment.BottomRight: return f | TextFormatFlags.Bottom | TextFormatFlags.Right;
                default: return f | TextFormatFlags.VerticalCenter;
            }
        }

        // ---------------- mouse and keys ----------------

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            if (_editor != null) CommitEdit();
            var panel = PrimaryGrid;
            var link = _textRowLinks.FirstOrDefault(l => l.Item1.Contains(e.Location));
            if (link != null)
            {
                TextRowMarkupLinkClick?.Invoke(this, new GridTextRowMarkupLinkClickEventArgs(panel, link.Item3, link.Item2, link.Item2));
                return;
            }
            _pressedColumn = null;
            if (_groupByTop >= 0 && e.Y >= _groupByTop && e.Y < _groupByTop + TextRowHeight)
            {
                // A click on a group box takes that column out of the grouping.
                var box = _groupBoxes.FirstOrDefault(b => b.Item1.Contains(e.Location));
                if (box != null) panel.GroupColumns.Remove(box.Item2);
                return;
            }
            var hit = GetElementAt(e.X, e.Y);
            if (hit is GridColumn col)
            {
                if (e.Button == MouseButtons.Left) _pressedColumn = col;
                return;
            }
            OnMouseDownRows(e, hit);
        }

        /// <summary>A column header released over the group-by strip groups by it; released on itself, it sorts or selects.</summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            var col = _pressedColumn;
            _pressedColumn = null;
            if (col == null) return;
            var panel = PrimaryGrid;
            if (_groupByTop >= 0 && e.Y >= _groupByTop && e.Y < _groupByTop + TextRowHeight) { panel.SetGroup(col); return; }
            if (GetElementAt(e.X, e.Y) != col) return;
            if (panel.ColumnHeaderClickBehavior == ColumnHeaderClickBehavior.SortAndReorder && col.AllowSort && col.ColumnSortMode != ColumnSortMode.None)
                panel.SetSort(col);
            else if (panel.ColumnHeaderClickBehavior == ColumnHeaderClickBehavior.Select || panel.ColumnHeaderClickBehavior == ColumnHeaderClickBehavior.SelectColumn)
            {
                if ((ModifierKeys & Keys.Control) == 0 || !panel.MultiSelect) panel.ClearAll();
                panel.SetSelected(col, true);
            }
        }

        private void OnMouseDownRows(MouseEventArgs e, GridElement hit)
        {
            var panel = PrimaryGrid;
            if (hit is GridGroup hitGroup) { hitGroup.Expanded = !hitGroup.Expanded; Invalidate(); return; }
            var row = hit as GridRow ?? (hit as GridCell)?.GridRow;
            int gy = e.Y + VScrollOffset;
            if (row == null && _insertRowTop >= 0 && gy >= _insertRowTop && gy < _insertRowTop + panel.DefaultRowHeight && e.Y >= _rowsTop)
            {
                InsertRow(e.X + HScrollOffset);
                return;
            }
            if (row == null) return;
            bool keep = panel.MultiSelect && (ModifierKeys & (Keys.Control | Keys.Shift)) != 0;
            if (hit is GridRow && panel.ShowRowHeaders && e.X + HScrollOffset < panel.RowHeaderWidth)
            {
                if (panel.CheckBoxes && row.ShowCheckBox) row.Checked = !row.Checked;
                SelectRow(row, keep);
                RowHeaderClick?.Invoke(this, new GridRowHeaderClickEventArgs(panel, row, e));
                return;
            }
            if (hit is GridCell cell)
            {
                if (panel.SelectionGranularity == SelectionGranularity.Cell && e.Button == MouseButtons.Left)
                {
                    if (!keep) panel.ClearAll();
                    panel.SetSelected(cell, true);
                    panel.SetActiveCell(cell);
                }
                else if (!(e.Button == MouseButtons.Right && row.IsSelected))
                {
                    SelectRow(row, keep);
                    panel.SetActiveCell(cell);
                }
            }
            else SelectRow(row, keep);
        }

        private void SelectRow(GridRow row, bool keep)
        {
            var panel = PrimaryGrid;
            if (!keep) panel.ClearAll();
            panel.SetSelected(row, !keep || !row.IsSelected);
            panel.SetActiveRow(row);
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            var hit = GetElementAt(e.X, e.Y);
            var row = hit as GridRow ?? (hit as GridCell)?.GridRow;
            if (row == null) return;
            var args = new GridRowDoubleClickEventArgs(PrimaryGrid, row, e);
            RowDoubleClick?.Invoke(this, args);
            if (!args.Cancel && hit is GridCell cell) StartEdit(cell, true);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (!_vScroll.Visible) return;
            int old = VScrollOffset;
            VScrollOffset = old - Math.Sign(e.Delta) * 3 * TextRowHeight;
            if (old != VScrollOffset) SetScroll(new ScrollEventArgs(ScrollEventType.ThumbPosition, old, VScrollOffset, ScrollOrientation.VerticalScroll), true);
        }

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: case Keys.Enter: return true;
            }
            return base.IsInputKey(keyData);
        }

        protected override bool ProcessDialogKey(Keys keyData)
        {
            if (_editor != null)
            {
                if (keyData == Keys.Enter || keyData == Keys.Tab) { CommitEdit(); Focus(); return true; }
                if (keyData == Keys.Escape) { AbortEdit(); Focus(); return true; }
            }
            return base.ProcessDialogKey(keyData);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled || _editor != null) return;
            var panel = PrimaryGrid;
            var rows = DisplayItems(panel.Rows).OfType<GridRow>().ToList();
            int i = panel.ActiveRow == null ? -1 : rows.IndexOf(panel.ActiveRow);
            switch (e.KeyCode)
            {
                case Keys.Up:
                case Keys.Down:
                    int next = e.KeyCode == Keys.Up ? Math.Max(0, i - 1) : Math.Min(rows.Count - 1, i + 1);
                    if (next < 0 || next >= rows.Count) return;
                    SelectRow(rows[next], e.Shift && panel.MultiSelect);
                    int col = panel.ActiveCell?.ColumnIndex ?? -1;
                    if (col >= 0) panel.SetActiveCell(rows[next].GetCell(col));
                    EnsureVisible(rows[next], false);
                    e.Handled = true;
                    break;
                case Keys.F2:
                case Keys.Enter:
                    if (panel.ActiveCell != null) StartEdit(panel.ActiveCell, true);
                    e.Handled = true;
                    break;
                case Keys.Delete:
                    if (panel.AllowRowDelete) DeleteSelectedRows();
                    break;
                case Keys.A:
                    if (e.Control && panel.MultiSelect) { panel.SelectAll(); e.Handled = true; }
                    break;
                case Keys.C:
                    if (e.Control) { panel.CopyCellsToClipboard(); e.Handled = true; }
                    break;
            }
        }

        public event EventHandler<GridRowSetDefaultValuesEventArgs> RowSetDefaultValues;

        /// <summary>Adds a row for the user (to the bound list, or as an own row), lets RowSetDefaultValues
        /// handlers fill it, selects it and edits the cell of the clicked column.</summary>
        private void InsertRow(int x)
        {
            var panel = PrimaryGrid;
            GridRow row;
            if (panel.DataSource != null)
            {
                var item = panel.AddNewBoundItem();
                if (item == null) return;
                row = panel.AllRows().FirstOrDefault(r => ReferenceEquals(r.DataItem, item));
                if (row == null) return;
            }
            else
            {
                row = new GridRow();
                panel.Rows.Add(row);
            }
            RowSetDefaultValues?.Invoke(this, new GridRowSetDefaultValuesEventArgs(panel, row, NewRowContext.RowInit));
            DoLayout();
            SelectRow(row, false);
            var cell = row.Cells.FirstOrDefault(c => c.Bounds.Left <= x && x < c.Bounds.Right);
            if (cell != null) { panel.SetActiveCell(cell); StartEdit(cell, true); }
        }

        /// <summary>Deletes the selected rows: bound items leave their list, own rows are marked deleted.</summary>
        private void DeleteSelectedRows()
        {
            var panel = PrimaryGrid;
            var selected = panel.GetSelectedRows();
            if (selected.Count == 0) return;
            foreach (GridRow row in selected.OfType<GridRow>())
            {
                if (!panel.RemoveBoundItem(row))
                {
                    row.IsDeleted = true;
                }
                panel.SetSelected(row, false);
            }
            RowDeleted?.Invoke(this, new GridRowDeletedEventArgs(panel, selected));
            Invalidate();
        }

        // ---------------- editing ----------------

        /// <summary>Opens the cell's edit control over the cell; BeginEdit handlers may cancel.</summary>
        internal bool StartEdit(GridCell cell, bool selectAll)
        {
            if (cell == null || !cell.AllowEdit) return false;
            if (_editor != null) CommitEdit();
            var editor = cell.EditControl;
            var style = CellStyle(cell, false);
            editor.InitializeContext(cell, style);
            if (cell.IsReadOnly) return false;
            var e = new GridEditEventArgs(cell.GridPanel, cell, editor);
            BeginEdit?.Invoke(this, e);
            if (e.Cancel) return false;
            _editor = editor;
            _editCell = cell;
            if (editor is Control c)
            {
                DoLayout();
                var b = cell.Bounds;
                b.Offset(-HScrollOffset, -VScrollOffset);
                c.Bounds = b;
                c.Leave += EditorLeave;
                Controls.Add(c);
                c.BringToFront();
                c.Focus();
            }
            // What the editor does to make itself ready (filling its list) is no change of the user's.
            editor.SuspendUpdate = true;
            try { editor.BeginEdit(selectAll); }
            finally { editor.SuspendUpdate = false; }
            Invalidate();
            return true;
        }

        private void EditorLeave(object sender, EventArgs e) => CommitEdit();

        /// <summary>Ends the edit: EndEdit handlers may cancel, else a changed value goes to the cell.</summary>
        internal bool CommitEdit()
        {
            var editor = _editor;
            var cell = _editCell;
            if (editor == null || _closing) return true;
            _closing = true;
            try
            {
                var e = new GridEditEventArgs(cell.GridPanel, cell, editor);
                EndEdit?.Invoke(this, e);
                if (!e.Cancel && editor.EditorValueChanged)
                {
                    editor.EditorValueChanged = false;
                    cell.Value = editor.EditorValue;
                }
                editor.EndEdit();
                CloseEditor(editor, cell);
                return !e.Cancel;
            }
            finally { _closing = false; }
        }

        /// <summary>Drops the edit; the cell keeps its value.</summary>
        internal void AbortEdit()
        {
            var editor = _editor;
            var cell = _editCell;
            if (editor == null || _closing) return;
            editor.CancelEdit();
            editor.EditorValueChanged = false;
            CloseEditor(editor, cell);
        }

        private void CloseEditor(IGridCellEditControl editor, GridCell cell)
        {
            _editor = null;
            _editCell = null;
            if (editor is Control c)
            {
                c.Leave -= EditorLeave;
                Controls.Remove(c);
            }
            CloseEdit?.Invoke(this, new GridCloseEditEventArgs(cell.GridPanel, cell));
            Invalidate();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Invalidate();
        }
    }
}
