// Stand-in for the DevComponents library, written from its callers: the arguments of the SuperGrid events.
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using DevComponents.DotNetBar.SuperGrid.Style;

namespace DevComponents.DotNetBar.SuperGrid
{
    public class GridEventArgs : EventArgs
    {
        public GridEventArgs(GridPanel gridPanel) { GridPanel = gridPanel; }
        public GridPanel GridPanel { get; }
    }

    public class GridCancelEventArgs : GridEventArgs
    {
        public GridCancelEventArgs(GridPanel gridPanel) : base(gridPanel) { }
        public bool Cancel { get; set; }
    }

    public class GridCellEventArgs : GridEventArgs
    {
        public GridCellEventArgs(GridPanel gridPanel, GridCell gridCell) : base(gridPanel) { GridCell = gridCell; }
        public GridCell GridCell { get; }
    }

    public class GridEditEventArgs : GridCellEventArgs
    {
        public GridEditEventArgs(GridPanel gridPanel, GridCell gridCell, IGridCellEditControl editControl) : base(gridPanel, gridCell) { EditControl = editControl; }
        public IGridCellEditControl EditControl { get; }
        public bool Cancel { get; set; }
    }

    public class GridCloseEditEventArgs : GridCellEventArgs
    {
        public GridCloseEditEventArgs(GridPanel gridPanel, GridCell gridCell) : base(gridPanel, gridCell) { }
    }

    public class GridCellValueChangedEventArgs : GridCellEventArgs
    {
        public GridCellValueChangedEventArgs(GridPanel gridPanel, GridCell gridCell, object oldValue, object newValue) : base(gridPanel, gridCell)
        {
            OldValue = oldValue;
            NewValue = newValue;
        }
        public object OldValue { get; }
        public object NewValue { get; }
    }

    public class GridGetCellFormattedValueEventArgs : GridCellEventArgs
    {
        public GridGetCellFormattedValueEventArgs(GridPanel gridPanel, GridCell gridCell, string formattedValue) : base(gridPanel, gridCell) { FormattedValue = formattedValue; }
        public string FormattedValue { get; set; }
    }

    public class GridGetCellStyleEventArgs : GridCellEventArgs
    {
        public GridGetCellStyleEventArgs(GridPanel gridPanel, GridCell gridCell, StyleType styleType, CellVisualStyle style) : base(gridPanel, gridCell)
        {
            StyleType = styleType;
            Style = style;
        }
        public StyleType StyleType { get; }
        public CellVisualStyle Style { get; set; }
    }

    public class GridDataErrorEventArgs : GridCellEventArgs
    {
        public GridDataErrorEventArgs(GridPanel gridPanel, GridCell gridCell, Exception exception, object value) : base(gridPanel, gridCell)
        {
            Exception = exception;
            Value = value;
        }
        public Exception Exception { get; }
        public object Value { get; set; }
        public bool Retry { get; set; }
        /// <summary>Whether the grid throws the exception after the handlers (false unless a handler sets it).</summary>
        public bool ThrowException { get; set; }
    }

    public class GridRowEventArgs : GridEventArgs
    {
        public GridRowEventArgs(GridPanel gridPanel, GridContainer gridRow) : base(gridPanel) { GridRow = gridRow; }
        public GridContainer GridRow { get; }
    }

    public class GridRowHeaderClickEventArgs : GridRowEventArgs
    {
        public GridRowHeaderClickEventArgs(GridPanel gridPanel, GridContainer gridRow, MouseEventArgs e) : base(gridPanel, gridRow) { MouseEventArgs = e; }
        public MouseEventArgs MouseEventArgs { get; }
    }

    public class GridRowDoubleClickEventArgs : GridRowEventArgs
    {
        public GridRowDoubleClickEventArgs(GridPanel gridPanel, GridContainer gridRow, MouseEventArgs e) : base(gridPanel, gridRow) { MouseEventArgs = e; }
        public MouseEventArgs MouseEventArgs { get; }
        public bool Cancel { get; set; }
    }

    public class GridRowDeletedEventArgs : GridEventArgs
    {
        public GridRowDeletedEventArgs(GridPanel gridPanel, SelectedElementCollection selectedRows) : base(gridPanel) { SelectedRows = selectedRows; }
        public SelectedElementCollection SelectedRows { get; }
    }

    public enum NewRowContext { None, RowInit, RowActivate, RowDeactivate }

    public class GridRowSetDefaultValuesEventArgs : GridEventArgs
    {
        public GridRowSetDefaultValuesEventArgs(GridPanel gridPanel, GridRow gridRow, NewRowContext context) : base(gridPanel)
        {
            GridRow = gridRow;
            NewRowContext = context;
        }
        public GridRow GridRow { get; }
        public NewRowContext NewRowContext { get; }
    }

    public class GridRowValidatedEventArgs : GridEventArgs
    {
        public GridRowValidatedEventArgs(GridPanel gridPanel, GridRow gridRow) : base(gridPanel) { GridRow = gridRow; }
        public GridRow GridRow { get; }
    }

    public class GridAfterCheckEventArgs : GridEventArgs
    {
        public GridAfterCheckEventArgs(GridPanel gridPanel, GridContainer item) : base(gridPanel) { Item = item; }
        public GridContainer Item { get; }
    }

    public class GridScrollEventArgs : GridEventArgs
    {
        public GridScrollEventArgs(GridPanel gridPanel, ScrollEventArgs e) : base(gridPanel) { ScrollEventArgs = e; }
        public ScrollEventArgs ScrollEventArgs { get; }
    }

    public class GridDataBindingCompleteEventArgs : GridEventArgs
    {
        public GridDataBindingCompleteEventArgs(GridPanel gridPanel) : base(gridPanel) { }
    }

    public class GridCompareElementsEventArgs : GridCancelEventArgs
    {
        public GridCompareElementsEventArgs(GridPanel gridPanel, GridElement a, GridElement b) : base(gridPanel)
        {
            ElementA = a;
            ElementB = b;
        }
        public GridElement ElementA { get; }
        public GridElement ElementB { get; }
        public int Result { get; set; }
    }

    public class GridGroupChangedEventArgs : GridEventArgs
    {
        public GridGroupChangedEventArgs(GridPanel gridPanel) : base(gridPanel) { }
    }

    public class GridGetGroupDetailRowsEventArgs : GridEventArgs
    {
        public GridGetGroupDetailRowsEventArgs(GridPanel gridPanel, GridGroup gridGroup) : base(gridPanel) { GridGroup = gridGroup; }
        public GridGroup GridGroup { get; }
        /// <summary>Rows a handler adds after the group's rows.</summary>
        public List<GridRow> PostDetailRows { get; set; }
    }

    public class GridGetGroupIdEventArgs : GridEventArgs
    {
        public GridGetGroupIdEventArgs(GridPanel gridPanel, GridElement gridItem, GridColumn gridColumn, object groupId) : base(gridPanel)
        {
            GridItem = gridItem;
            GridColumn = gridColumn;
            GroupId = groupId;
        }
        public GridElement GridItem { get; }
        public GridColumn GridColumn { get; }
        public object GroupId { get; set; }
    }

    public class GridFilterPopupOpeningEventArgs : GridCancelEventArgs
    {
        public GridFilterPopupOpeningEventArgs(GridPanel gridPanel, GridColumn gridColumn, FilterPopup filterPopup) : base(gridPanel)
        {
            GridColumn = gridColumn;
            FilterPopup = filterPopup;
        }
        public GridColumn GridColumn { get; }
        public FilterPopup FilterPopup { get; }
    }

    public class GridTextRowMarkupLinkClickEventArgs : GridEventArgs
    {
        public GridTextRowMarkupLinkClickEventArgs(GridPanel gridPanel, GridTextRow textRow, string name, string href) : base(gridPanel)
        {
            GridTextRow = textRow;
            Name = name;
            HRef = href;
        }
        public GridTextRow GridTextRow { get; }
        public string Name { get; }
        public string HRef { get; }
    }

    public class GridUpdateCellDisplayRangesEventArgs : GridEventArgs
    {
        public GridUpdateCellDisplayRangesEventArgs(GridPanel gridPanel) : base(gridPanel) { }
    }
}
