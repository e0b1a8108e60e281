// Stand-in for the DevComponents library, written from its callers: the SuperGrid enumerations.
namespace DevComponents.DotNetBar.SuperGrid
{
    public enum SelectionGranularity { Cell, Row, RowWithCellHighlight }
    public enum RelativeRow { None, ActiveRow, FirstRow, LastRow }
    public enum RelativeSelection { None, ActiveCell, FirstCell, LastCell, First, Last, DataRow1, FirstDataCell, PageUp, PageDown }
    public enum ColumnAutoSizeMode { NotSet, None, AllCells, AllCellsExceptHeader, ColumnHeader, DisplayedCells, DisplayedCellsExceptHeader, Fill, AllButFill }
    public enum ColumnHeaderClickBehavior { None, Default, Select, SelectColumn, SortAndReorder, CommandColumnClick }
    public enum SortDirection { None, Ascending, Descending }
    public enum SortCycle { NotSet, AscDesc, AscDescNone, ReverseToggle }
    public enum SortIndicator { None, Ascending, Descending, Automatic }
    public enum SortLevel { None, Root, Expanded, All }
    public enum ColumnSortMode { None, Single, Multiple }
    public enum RowHeaderVisibility { Always, Never, PanelControlled }
    public enum ImageVisibility { Auto, Always, Never }
    public enum GroupBoxLayout { Flat, Hierarchical }
    public enum GroupSortElement { GroupHeader, Header, Label, ColumnControl }
    public enum ColumnDragBehavior { None, Normal, ExtendedSelection }
    public enum FilterMatchType { None, RegularExpressions, Wildcards }
    public enum FilterLevel { None, Root, Expanded, All }
    public enum FilterEditType { Default, None, ColorPicker, CheckBox, ComboBox, DateTime, TextBox }
    public enum ValueChangeBehavior { None, InvalidateLayout, InvalidateRender }
    public enum StretchBehavior { None, Both, ColumnWidth, RowHeight }
    public enum CellEditMode { None, InPlace, Modal, NonModal }
    public enum ActiveRowIndicatorStyle { None, Highlight, BlackTriangleMark, ImageAndRowBorder, RowHeaderCells, Selector }
    public enum GridLines { None, Horizontal, Vertical, Both }
    public enum ColumnResizeMode { None, ResizeDisabled, MoveFollowingElements, AutoSize, AutoSizeAllCells }
    public enum TopLeftHeaderSelectBehavior { NoSelection, SelectAll, SelectAllWithFirstRowActive }
    public enum RowWhitespaceClickBehavior { None, ClearSelection, SelectRow, ExtendSelection }
    public enum TabSelection { Cell, Control, Controls }
    public enum RowScope { Displayed, DisplayedRows, Visible, All }
    public enum NullValue { DBNull, NullReference, NullableNull }
}
