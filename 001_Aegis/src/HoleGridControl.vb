' A Windows Forms control that shows the holes held by a HoleGridViewModel in a DevComponents
' SuperGrid and passes user actions back to that view model. The constructor builds the view
' model, the context menu and the columns, subscribes to the view model's events, then calls
' OnSettingsChanged and OnRowsChanged once to draw the current state. Rows go from the view
' model's Rows into the grid's DataSource. Selection goes both ways: OnSelectionChanged writes it
' into the view model, and HighlightSelectedRows copies it back onto the grid rows. Column
' visibility, digits, trailing zeros and units come from the view model's Settings, while angle
' conventions and offered diameters come from the active stope's drill.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.GlobalResources.Localizable
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Classes
Imports System.Windows.Forms
Imports System.ComponentModel
Imports UUBase.Common.Core.Angles
Imports Aegis.Controls.New_Hole_Layout_Grid
Imports Clipboard = System.Windows.Forms.Clipboard

Public Class HoleGridControl

    ''' <summary>
    ''' Created and owned by this control in the constructor. Every handler below reads rows,
    ''' selection, settings and active objects from it and sends every command to it, so it must
    ''' exist before InitializeColumns runs.
    ''' </summary>
    Private ReadOnly HoleGridViewModel As HoleGridViewModel
    ''' <summary>
    ''' Holds the settings object passed to the constructor, which is the same object given to the
    ''' view model.
    ''' </summary>
    Private ReadOnly appGlobalSettings As GlobalSettings

    ''' <summary>
    ''' Passed to the view model at construction and used again as the owner of the settings dialog
    ''' in OpenSettings.
    ''' </summary>
    Private ReadOnly MyParentForm As Control

    ''' ID
    Private IdColumn As GridColumn
    ''' Length
    Private LengthColumn As GridColumnDoubleWithUnits
    ''' Rod count
    Private RodCountColumn As CalteNor.GridColumnDoubleText
    ''' Rotation at collar
    Private RotationColumn As GridColumnAngle
    ''' Apparent rotation
    Private ApparentRotationColumn As GridColumnAngle
    ''' Tilt
    Private TiltColumn As GridColumnAngle
    ''' Diameter
    Private DiameterColumn As GridColumnDoubleWithUnitsCombo
    ''' Horizontal pivot 
    Private HorizontalPivotOffset As GridColumnDoubleWithUnits
    ''' Collar offset 
    Private CollarOffsetColumnX As GridColumnDoubleWithUnits
    ''' Toe offset 
    Private ToeOffsetColumnX As GridColumnDoubleWithUnits
    ''' Breakthrough
    Private BreakthroughColumn As GridColumn
    ''' Status
    Private StatusColumn As GridColumn
    ''' Hole order number
    Private SortColumnOrderNumber As GridColumn
    ''' Priming point count
    Private PrimingPointCountColumn As GridColumn
    ''' Charge count
    Private ChargeCountColumn As GridColumn
    ''' Azimuth
    Private AzimuthColumn As GridColumnDoubleWithUnits
    ''' Collar spacing to next hole
    Private ColumnCollarSpacing As GridColumnDoubleWithUnits
    ''' Collar spacing from previous hole
    Private ColumnCollarSpacingPrevious As GridColumnDoubleWithUnits
    ''' Toe spacing to next hole
    Private ColumnToeSpacing As GridColumnDoubleWithUnits
    ''' Toe spacing from previous hole
    Private ColumnToeSpacingPrevious As GridColumnDoubleWithUnits
    ''' Comments
    Private CommentsColumn As GridColumn
    ''' Angle From Horizontal
    Private AngleFromHorizontalColumn As GridColumnDoubleWithUnits
    ''' Explosive weight 
    Private ExplosiveWeightColumn As GridColumnDoubleWithUnits

    ''' <summary>
    ''' One instance is built in the constructor and reused for every right click. AllowEdit is
    ''' copied onto it, and its events are wired once to the view model commands.
    ''' </summary>
    Private CellMenu As HoleGridContextMenu

    ''' <summary>
    ''' The holes table of the main window: the rows of the active ring's holes and slot from the view
    ''' model, its columns, the context menu and the tool bar's settings, digits, view and unit buttons.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, parent As Control)
        InitializeComponent()
        appGlobalSettings = globalSettings
        MyParentForm = parent
        ' The view model must exist before InitializeColumns, because the column initializers read
        ' its Settings and GetOrderColumnSortDirection. Creating it after that call would throw a
        ' NullReferenceException.
        HoleGridViewModel = New HoleGridViewModel(globalSettings, parent)

        CellMenu = New HoleGridContextMenu(False)
        AddHandler CellMenu.CopyPressed, AddressOf OnClickCopy
        ' The handler names do not match these events. UpdateLengthPressed reaches UpdateLengths,
        ' and the two breakthrough events call UpdateBreakthroughValues with True and False
        ' respectively.
        AddHandler CellMenu.UpdateLengthPressed, AddressOf DataGridContextMenu_PopupContainerUnloaded
        AddHandler CellMenu.UpdateRodCountPressed, AddressOf UpdateLengthsThroughRodCount
        AddHandler CellMenu.UpdateBreakthroughTruePressed, AddressOf breakThroughToolStripMenuItem_PopupContainerUnloaded
        AddHandler CellMenu.UpdateBreakthroughFalsePressed, AddressOf breakThroughToEndPopupContainerUnloaded

        ' Runs before the grid and view model handlers are added and before OnSettingsChanged,
        ' because all of those write to the column fields that this call creates.
        InitializeColumns()
        AddHandler SuperGridControl1.MouseClick, AddressOf MouseClickHandler
        ' Sender and arguments are dropped, so each committed cell value reruns
        ' UpdateColumnConventions. Because the handler is a lambda, it cannot later be detached
        ' with RemoveHandler.
        AddHandler SuperGridControl1.CellValueChanged, Sub(s, e) OnCellChangeCommited()

        ' From here on the view model drives redrawing: settings changes reset the columns, row
        ' changes rebind the grid, selection changes reselect rows, and sort changes update the
        ' order column.
        AddHandler HoleGridViewModel.SettingsChanged, AddressOf OnSettingsChanged
        AddHandler HoleGridViewModel.RowsChanged, AddressOf OnRowsChanged
        AddHandler HoleGridViewModel.SelectedRowsChanged, AddressOf OnSelectedRowsChanged
        AddHandler HoleGridViewModel.SortingOrderUpdated, AddressOf SortColumnNumber

        ' Called directly once so that the grid shows the current settings and rows without
        ' waiting for the view model to raise its first event. Settings come first so that the
        ' columns are configured before the data is bound.
        OnSettingsChanged()
        OnRowsChanged()
    End Sub

    Private Sub BindSettings()
        Me.btn_units_metric.DataBindings.Clear()
        Me.btn_units_metric.DataBindings.Add(New System.Windows.Forms.Binding("", Me.HoleGridViewModel, "", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.btn_units_imperial.DataBindings.Clear()
        Me.btn_units_imperial.DataBindings.Add(New System.Windows.Forms.Binding("", Me.HoleGridViewModel, "", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.btn_units_project.DataBindings.Clear()
        Me.btn_units_project.DataBindings.Add(New System.Windows.Forms.Binding("", Me.HoleGridViewModel, "", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.btn_units_columns.DataBindings.Clear()
        Me.btn_units_columns.DataBindings.Add(New System.Windows.Forms.Binding("", Me.HoleGridViewModel, "", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.btn_trailing_zeros.DataBindings.Clear()
        Me.btn_trailing_zeros.DataBindings.Add(New System.Windows.Forms.Binding("", Me.HoleGridViewModel, "", True, DataSourceUpdateMode.OnPropertyChanged))

        ' Each list is cleared before adding, so this method can run repeatedly. WinForms throws
        ' if the same control property is bound twice.
        Me.SuperGridControl1.DataBindings.Clear()
        ' Two-way binding of the grid's Units to the view model's Units, written back as soon as
        ' the property changes.
        Me.SuperGridControl1.DataBindings.Add(New System.Windows.Forms.Binding("Units", Me.HoleGridViewModel, "Units", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.SuperGridControl1.DataBindings.Add(New System.Windows.Forms.Binding("", Me.HoleGridViewModel, "", True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    ''' <summary>
    ''' Sets the grid's behaviour, creates every column, and adds them in their initial display
    ''' order. It then sets the sort key and adds the two spacing group headers, which must come
    ''' last because they read the display indices of columns that are already added.
    ''' </summary>
    Private Sub InitializeColumns()
        SuperGridControl1.PrimaryGrid.ShowRowHeaders = False
        SuperGridControl1.PrimaryGrid.UseAlternateRowStyle = True
        ' Selection is by whole row and starts empty with no active row, so the only selection
        ' shown is the one HighlightSelectedRows applies from the view model.
        SuperGridControl1.PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        SuperGridControl1.PrimaryGrid.InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.None
        SuperGridControl1.PrimaryGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.None
        ' Only the columns added below appear. Each column binds through its DataPropertyName to
        ' the property named by a HoleGridAbstractRow constant.
        SuperGridControl1.PrimaryGrid.AutoGenerateColumns = False
        ' Cells of read-only columns, such as Status, Order and the counts, are drawn in gray.
        SuperGridControl1.PrimaryGrid.DefaultVisualStyles.CellStyles.[ReadOnly].TextColor = System.Drawing.Color.Gray
        SuperGridControl1.PrimaryGrid.ColumnDragBehavior = DevComponents.DotNetBar.SuperGrid.ColumnDragBehavior.None
        SuperGridControl1.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding(2, 0, 2, 0)
        SuperGridControl1.PrimaryGrid.EnterKeySelectsNextRow = False
        SuperGridControl1.PrimaryGrid.ActiveRowIndicatorStyle = DevComponents.DotNetBar.SuperGrid.ActiveRowIndicatorStyle.Highlight
        ' Clicking a column header or a group header both sorts and lets the user reorder columns.
        SuperGridControl1.PrimaryGrid.ColumnHeaderClickBehavior = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.SortAndReorder
        SuperGridControl1.PrimaryGrid.ColumnGroupHeaderClickBehavior = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.SortAndReorder
        SuperGridControl1.VScrollBar.Width = 17
        SuperGridControl1.HScrollBar.Height = 17

        CommentsColumn = New GridColumn(My.Resources.UI_Strings.str_Comments) With {
            .DataPropertyName = HoleGridAbstractRow.PI_COMMENTS,
            .EditorType = GetType(GridTextBoxXEditControl),
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill,
            .MinimumWidth = 50}

        ' Digits and trailing zeros set here are only initial values. UpdateVisibleColumns
        ' overwrites them from AngleFromHorizontalSettings when OnSettingsChanged runs at the end
        ' of the constructor.
        AngleFromHorizontalColumn = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Angle_From_Horizontal) With {
            .DataPropertyName = HoleGridAbstractRow.PI_ANGLE_FROM_HORIZONTAL,
            .DisplayedDigits = Me.HoleGridViewModel.Settings.ApperentRotationColumnSettings.Digits,
            .DisplayTrailingZeros = Me.HoleGridViewModel.Settings.AzimuthColumnSettings.DisplayTrailingZeros,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill,
            .UnitConverter = New AngleConventionConverter(UUBase.Common.Math.Units.AngleConvention.Unit.Degrees),
            .DefaultImperialUnit = 0,
            .DefaultMetricUnit = 0}

        ' The unit converter and the two default unit indices are passed to the column unchanged.
        ' The column-specific unit is assigned later in UpdateVisibleColumns.
        ExplosiveWeightColumn = New GridColumnDoubleWithUnits(calmeZo.GlobalResources.Localizable.Common.str_Explosive_Weight_Compact) With {
            .DataPropertyName = HoleGridAbstractRow.PI_EXPLOSIVE_WEIGHT,
            .DisplayedDigits = Me.HoleGridViewModel.Settings.ExplosiveWeightColumnSettings.Digits,
            .DisplayTrailingZeros = Me.HoleGridViewModel.Settings.ExplosiveWeightColumnSettings.DisplayTrailingZeros,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill,
            .UnitConverter = New WeightConverter(0),
            .DefaultImperialUnit = 1,
            .DefaultMetricUnit = 0}

        AzimuthColumn = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Azimuth) With {
            .DataPropertyName = HoleGridAbstractRow.PI_AZIMUTH,
            .DisplayedDigits = Me.HoleGridViewModel.Settings.AzimuthColumnSettings.Digits,
            .DisplayTrailingZeros = Me.HoleGridViewModel.Settings.AzimuthColumnSettings.DisplayTrailingZeros,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill,
            .UnitConverter = New AngleConventionConverter(UUBase.Common.Math.Units.AngleConvention.Unit.Degrees),
            .DefaultImperialUnit = 0,
            .DefaultMetricUnit = 0}

        ' The angle columns get no digits or convention here. UpdateVisibleColumns sets their
        ' digits, and UpdateColumnConventions sets their AngleConvention from the drill.
        RotationColumn = New GridColumnAngle(My.Resources.UI_Strings.str_Rotation) With {
            .DataPropertyName = HoleGridAbstractRow.PI_ROTATION,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ApparentRotationColumn = New GridColumnAngle(String.Format(My.Resources.UI_Strings.str_Apparent_Rotation1, Environment.NewLine)) With {
            .DataPropertyName = HoleGridAbstractRow.PI_APPARENT_ROTATION,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ' Marked as a dump angle, and it is the only angle column that UpdateColumnConventions
        ' gives the drill's dump convention. Rotation and apparent rotation get the rotation
        ' convention instead.
        TiltColumn = New GridColumnAngle(My.Resources.UI_Strings.str_Tilt) With {
            .DataPropertyName = HoleGridAbstractRow.PI_TILT,
            .isDumpAngle = True,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ' A combo column whose offered values, BaseValues, are refilled by UpdateColumnConventions
        ' with the drill's hole diameters in meters. With no drill, that list is empty.
        DiameterColumn = New GridColumnDoubleWithUnitsCombo(My.Resources.UI_Strings.str_Diameter1) With {
            .DataPropertyName = HoleGridAbstractRow.PI_DIAMETER,
            .UnitConverter = New LengthConverter(1),
            .DefaultImperialUnit = 2,
            .DefaultMetricUnit = 0,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        IdColumn = New GridColumn(My.Resources.UI_Strings.str_Id) With {
            .DataPropertyName = HoleGridAbstractRow.PI_NAME,
            .EditorType = GetType(GridTextBoxXEditControl),
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ' Length, pivot offset, collar and toe offsets, and the four spacing columns all share
        ' this pattern: a length converter, trailing zeros, and the same default unit indices.
        ' Their settings-driven values are reapplied in UpdateVisibleColumns.
        LengthColumn = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Length) With {
            .UnitConverter = New LengthConverter(1),
            .DisplayTrailingZeros = True,
            .DefaultImperialUnit = 3,
            .DefaultMetricUnit = 1,
            .DataPropertyName = HoleGridAbstractRow.PI_LENGTH,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        RodCountColumn = New CalteNor.GridColumnDoubleText(calmeZo.GlobalResources.Localizable.Common.str_Rod_Count_Compact) With {
            .DisplayTrailingZeros = True,
            .DataPropertyName = HoleGridAbstractRow.PiRodCount,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        HorizontalPivotOffset = New GridColumnDoubleWithUnits(String.Format(My.Resources.UI_Strings.str_Horizontal_Pivot_Offset1, Environment.NewLine)) With {
            .UnitConverter = New LengthConverter(1),
            .DisplayTrailingZeros = True,
            .DefaultImperialUnit = 3,
            .DefaultMetricUnit = 1,
            .DataPropertyName = HoleGridAbstractRow.PI_HORIZONAL_PIVOT_OFFSET,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        CollarOffsetColumnX = New GridColumnDoubleWithUnits(String.Format(My.Resources.UI_Strings.str_Collar_Offset1, Environment.NewLine)) With {
            .UnitConverter = New LengthConverter(1),
            .DisplayTrailingZeros = True,
            .DefaultImperialUnit = 3,
            .DefaultMetricUnit = 1,
            .DataPropertyName = HoleGridAbstractRow.PI_COLLAR_OFFSET,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ToeOffsetColumnX = New GridColumnDoubleWithUnits(String.Format(My.Resources.UI_Strings.str_Toe_Offset1, Environment.NewLine)) With {
            .UnitConverter = New LengthConverter(1),
            .DisplayTrailingZeros = True,
            .DefaultImperialUnit = 3,
            .DefaultMetricUnit = 1,
            .DataPropertyName = HoleGridAbstractRow.PI_TOE_OFFSET,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ' The four spacing columns carry only a short Previous or Next caption. The Collar Spacing
        ' and Toe Spacing group headers above them say which pair each column belongs to.
        ColumnCollarSpacingPrevious = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Previous) With {
            .UnitConverter = New LengthConverter(1),
            .DisplayTrailingZeros = True,
            .DefaultImperialUnit = 3,
            .DefaultMetricUnit = 1,
            .DataPropertyName = HoleGridAbstractRow.PI_COLLAR_SPACING_PREVIOUS,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ColumnCollarSpacing = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Next) With {
            .UnitConverter = New LengthConverter(1),
            .DisplayTrailingZeros = True,
            .DefaultImperialUnit = 3,
            .DefaultMetricUnit = 1,
            .DataPropertyName = HoleGridAbstractRow.PI_COLLAR_SPACING_NEXT,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ColumnToeSpacingPrevious = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Previous) With {
            .UnitConverter = New LengthConverter(1),
            .DisplayTrailingZeros = True,
            .DefaultImperialUnit = 3,
            .DefaultMetricUnit = 1,
            .DataPropertyName = HoleGridAbstractRow.PI_TOE_SPACING_PREVIOUS,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ColumnToeSpacing = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Next) With {
            .UnitConverter = New LengthConverter(1),
            .DisplayTrailingZeros = True,
            .DefaultImperialUnit = 3,
            .DefaultMetricUnit = 1,
            .DataPropertyName = HoleGridAbstractRow.PI_TOE_SPACING_NEXT,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ' Edited with BreakthroughEditControl instead of the default editor. The context menu's
        ' two breakthrough items change these values in bulk through the view model.
        BreakthroughColumn = New GridColumn(My.Resources.UI_Strings.str_Breakthrough) With {
            .DataPropertyName = HoleGridAbstractRow.PI_BREAKTHROUGH,
            .EditorType = GetType(BreakthroughEditControl),
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        StatusColumn = New GridColumn(My.Resources.UI_Strings.str_Status) With {
            .DataPropertyName = HoleGridAbstractRow.PI_STATUS,
            .[ReadOnly] = True,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ' The arrow is hidden, and the direction copies the view model's order. Any value other
        ' than Ascending becomes Descending. SortColumnNumber repeats this same expression, so the
        ' two must be changed together.
        SortColumnOrderNumber = New GridColumn(My.Resources.UI_Strings.str_Order) With {
            .SortIndicator = DevComponents.DotNetBar.SuperGrid.SortIndicator.None,
            .SortDirection = If(
                Me.HoleGridViewModel.GetOrderColumnSortDirection() = DevComponents.DotNetBar.SuperGrid.SortDirection.Ascending,
                DevComponents.DotNetBar.SuperGrid.SortDirection.Ascending,
                DevComponents.DotNetBar.SuperGrid.SortDirection.Descending),
            .DataPropertyName = HoleGridAbstractRow.PI_ORDERED_INDEX,
            .[ReadOnly] = True,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ' Read-only counts taken from the row, with no sort arrow, like the charge count column
        ' below.
        PrimingPointCountColumn = New GridColumn(calmeZo.GlobalResources.Localizable.Common.str_Priming_Point_Count_Compact) With {
            .SortIndicator = DevComponents.DotNetBar.SuperGrid.SortIndicator.None,
            .DataPropertyName = HoleGridAbstractRow.PI_PRIMER_COUNT,
            .[ReadOnly] = True,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ChargeCountColumn = New GridColumn(calmeZo.GlobalResources.Localizable.Common.str_Charge_Count_Compact) With {
            .SortIndicator = DevComponents.DotNetBar.SuperGrid.SortIndicator.None,
            .DataPropertyName = HoleGridAbstractRow.PI_CHARGE_COUNT,
            .[ReadOnly] = True,
            .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}

        ' The add order sets the initial display order. Each Previous and Next spacing pair is
        ' added next to each other, because a group header covers the contiguous display range
        ' from its start column to its end column.
        SuperGridControl1.PrimaryGrid.Columns.Add(StatusColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(IdColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(SortColumnOrderNumber)
        SuperGridControl1.PrimaryGrid.Columns.Add(LengthColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(DiameterColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(RotationColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(ApparentRotationColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(AngleFromHorizontalColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(AzimuthColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(TiltColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(ColumnCollarSpacingPrevious)
        SuperGridControl1.PrimaryGrid.Columns.Add(ColumnCollarSpacing)
        SuperGridControl1.PrimaryGrid.Columns.Add(ColumnToeSpacingPrevious)
        SuperGridControl1.PrimaryGrid.Columns.Add(ColumnToeSpacing)
        SuperGridControl1.PrimaryGrid.Columns.Add(HorizontalPivotOffset)
        SuperGridControl1.PrimaryGrid.Columns.Add(CollarOffsetColumnX)
        SuperGridControl1.PrimaryGrid.Columns.Add(ToeOffsetColumnX)
        SuperGridControl1.PrimaryGrid.Columns.Add(BreakthroughColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(CommentsColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(PrimingPointCountColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(ChargeCountColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(ExplosiveWeightColumn)
        SuperGridControl1.PrimaryGrid.Columns.Add(RodCountColumn)

        ' Cleared first so that the order column is the single sort key.
        SuperGridControl1.PrimaryGrid.SortColumns.Clear()
        SuperGridControl1.PrimaryGrid.SortColumns.Add(SortColumnOrderNumber)
        ' With the add order above, the collar spacing pair sits at display indices 10 and 11 and
        ' the toe spacing pair at 12 and 13. Those are the ranges the two headers receive.
        SuperGridControl1.PrimaryGrid.ColumnHeader.GroupHeaders.AddRange(New ColumnGroupHeader() {CreateCollarSpacingColumnGroupHeader(), CreateToeSpacingColumnGroupHeader()})
        SuperGridControl1.PrimaryGrid.ColumnHeader.RowHeight = 30
        ' When a cell editor closes, the view model applies any edits it has deferred.
        AddHandler SuperGridControl1.CloseEdit, AddressOf OnPrimitGridEditorCloseEvent
    End Sub

    ''' <summary>
    ''' Passes through to the grid's AllowEdit, and also copies the value to the context menu so its
    ''' editing items follow the same rule.
    ''' </summary>
    Public Property AllowEdit() As Boolean
        Get
            Return SuperGridControl1.PrimaryGrid.AllowEdit
        End Get
        Set(ByVal value As Boolean)
            SuperGridControl1.PrimaryGrid.AllowEdit = value
            ' The setter can run before CellMenu is created in the constructor, for example while
            ' InitializeComponent runs, so a missing menu is skipped.
            If CellMenu IsNot Nothing Then
                CellMenu.AllowEdit = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' After the grid lays its rows out again, selection is reapplied from the view model so the
    ''' visible highlight matches SelectedRows.
    ''' </summary>
    Private Sub OnLayoutOrderUpdated(ByVal Sender As Object, ByVal EventArgs As EventArgs) Handles SuperGridControl1.LayoutOrderUpdated
        HighlightSelectedRows()
    End Sub

    ''' <summary>
    ''' Builds a new list of the data items behind the selected top-level rows and gives it to the
    ''' view model. Rows whose DataItem is not a HoleGridAbstractRow are skipped, and with nothing
    ''' selected the view model receives an empty list rather than Nothing.
    ''' </summary>
    Private Sub OnSelectionChanged(sender As Object, e As EventArgs) Handles SuperGridControl1.SelectionChanged
        Dim selectedDataObjects = New List(Of HoleGridAbstractRow)
        ' Rows holds grid elements of several kinds, so OfType keeps only GridRow entries. Nested
        ' rows are not visited.
        For Each row As GridRow In SuperGridControl1.PrimaryGrid.Rows.Cast(Of GridElement)().OfType(Of GridRow)()
            If row.IsSelected Then
                Dim rowData As HoleGridAbstractRow = TryCast(row.DataItem, HoleGridAbstractRow)
                If rowData IsNot Nothing Then
                    selectedDataObjects.Add(rowData)
                End If
            End If
        Next
        Me.HoleGridViewModel.SelectedRows = selectedDataObjects
    End Sub

    Private Sub OnCellChangeCommited()
        UpdateColumnConventions()
    End Sub

    ''' <summary>
    ''' Wired in InitializeColumns. Closing any cell editor makes the view model run its pending
    ''' actions.
    ''' </summary>
    Private Sub OnPrimitGridEditorCloseEvent(sender As Object, e As GridCloseEditEventArgs)
        HoleGridViewModel.PerformPendingActions()
    End Sub

    Private Sub OnActiveCellChanged(sender As Object)
        HoleGridViewModel.PerformPendingActions()
    End Sub

    ''' <summary>
    ''' Runs on the view model's SortingOrderUpdated event. It copies the direction onto the order
    ''' column and invalidates its layout so the grid redraws in the new order.
    ''' </summary>
    Private Sub SortColumnNumber()
        Me.SortColumnOrderNumber.SortDirection = If(
            Me.HoleGridViewModel.GetOrderColumnSortDirection() = DevComponents.DotNetBar.SuperGrid.SortDirection.Ascending,
            DevComponents.DotNetBar.SuperGrid.SortDirection.Ascending,
            DevComponents.DotNetBar.SuperGrid.SortDirection.Descending)

        Me.SortColumnOrderNumber.InvalidateLayout()
    End Sub

    Private Sub OnSettingsChanged()
        ' Returns before touching any column while the view model has no settings. Otherwise
        ' visibility and formatting are applied first, then the drill-dependent conventions.
        If HoleGridViewModel.Settings Is Nothing Then Return
        UpdateVisibleColumns()
        UpdateColumnConventions()
    End Sub

    ''' <summary>
    ''' Rebinding replaces the grid rows, so selection is reapplied afterwards from the view model's
    ''' SelectedRows.
    ''' </summary>
    Private Sub OnRowsChanged()
        BindGrid()
        HighlightSelectedRows()
    End Sub

    Private Sub OnSelectedRowsChanged()
        HighlightSelectedRows()
    End Sub

    ''' <summary>
    ''' Despite its name, this handles the help button and only asks the view model to open the help
    ''' file.
    ''' </summary>
    Private Sub OnClickClose(ByVal sender As Object, ByVal e As EventArgs) Handles btn_help.Click
        HoleGridViewModel.OpenHelpFile()
    End Sub

    Private Sub Bar1_Click() Handles Bar1.Click
        Me.Bar1.Focus()
    End Sub

    ''' <summary>
    ''' The dialog is opened by the view model with the parent control as its owner.
    ''' </summary>
    Private Sub OpenSettings(sender As Object, e As EventArgs) Handles btn_more_options.Click
        Me.HoleGridViewModel.OpenSettings(Me.MyParentForm)
    End Sub

    ''' <summary>
    ''' Only the view model is told to change the digit count. The columns pick up the new digits
    ''' through UpdateVisibleColumns when settings change.
    ''' </summary>
    Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
        Me.HoleGridViewModel.DecreaseDecimalDigits()
    End Sub

    Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
        Me.HoleGridViewModel.IncreaseDecimalDigits()
    End Sub

    ''' <summary>
    ''' Loads a preset column view into the settings. The columns follow through the
    ''' settings-changed path, as with the all-columns button below.
    ''' </summary>
    Private Sub btn_view_basic_Click(sender As Object, e As EventArgs) Handles btn_view_basic.Click
        Me.HoleGridViewModel.Settings.LoadView_Basic()
    End Sub

    Private Sub btn_view_all_Click(sender As Object, e As EventArgs) Handles btn_view_all.Click
        Me.HoleGridViewModel.Settings.LoadView_All()
    End Sub

    ''' <summary>
    ''' Checked is read as it stands when Click runs, so clicking the already active unit button
    ''' writes nothing. The same rule holds for the imperial, project and column-specific buttons.
    ''' </summary>
    Private Sub btn_units_metric_Click(sender As Object, e As EventArgs) Handles btn_units_metric.Click
        If Not (Me.btn_units_metric.Checked) Then
            Me.HoleGridViewModel.Settings.Units = AwesomeGridEnumerations.GridUnits.Metric
        End If
    End Sub

    Private Sub btn_units_imperial_Click(sender As Object, e As EventArgs) Handles btn_units_imperial.Click
        If Not Me.btn_units_imperial.Checked Then
            Me.HoleGridViewModel.Settings.Units = AwesomeGridEnumerations.GridUnits.Imperial
        End If
    End Sub

    Private Sub btn_units_project_Click(sender As Object, e As EventArgs) Handles btn_units_project.Click
        If Not (Me.btn_units_project.Checked) Then
            Me.HoleGridViewModel.Settings.Units = AwesomeGridEnumerations.GridUnits.Project
        End If
    End Sub

    Private Sub btn_units_columns_Click(sender As Object, e As EventArgs) Handles btn_units_columns.Click
        If Not Me.btn_units_columns.Checked Then
            Me.HoleGridViewModel.Settings.Units = AwesomeGridEnumerations.GridUnits.ColumnSpecific
        End If
    End Sub

    ''' <summary>
    ''' Copies the grid's cells as text separated by semicolons and puts the result on the
    ''' clipboard.
    ''' </summary>
    Private Sub OnClickCopyCSV(ByVal sender As Object, ByVal e As EventArgs) Handles btn_copy_csv.Click
        Dim str = CalteNor.DotNetBarExtensions.CopyCellsToString(SuperGridControl1.PrimaryGrid, True, ";"c)
        My.Computer.Clipboard.SetText(str)
    End Sub

    ''' <summary>
    ''' Handles both the copy button and the Excel copy button. Tab separators make the text paste
    ''' into separate spreadsheet columns.
    ''' </summary>
    Private Sub OnClickCopyExcell(ByVal sender As Object, ByVal e As EventArgs) Handles btn_copy.Click, btn_copy_excell.Click
        Dim str = CalteNor.DotNetBarExtensions.CopyCellsToString(SuperGridControl1.PrimaryGrid, True, ControlChars.Tab)
        My.Computer.Clipboard.SetText(str)
    End Sub

    ''' <summary>
    ''' The context menu copy passes the grid straight to the helper, which writes to the clipboard
    ''' itself using tab separators.
    ''' </summary>
    Private Sub OnClickCopy(ByVal sender As Object, ByVal e As EventArgs)
        CalteNor.DotNetBarExtensions.CopyCellsToClipboard(SuperGridControl1.PrimaryGrid, ControlChars.Tab)
    End Sub

    ''' <summary>
    ''' Wired to the menu's UpdateLengthPressed event, not to a popup unload. It recomputes lengths
    ''' through the view model.
    ''' </summary>
    Private Sub DataGridContextMenu_PopupContainerUnloaded(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.HoleGridViewModel.UpdateLengths()
    End Sub

    ''' <summary>
    ''' Wired to UpdateBreakthroughTruePressed. The False variant below is wired to
    ''' UpdateBreakthroughFalsePressed.
    ''' </summary>
    Private Sub breakThroughToolStripMenuItem_PopupContainerUnloaded(ByVal sender As Object, ByVal e As EventArgs)
        Me.HoleGridViewModel.UpdateBreakthroughValues(True)
    End Sub

    Private Sub breakThroughToEndPopupContainerUnloaded(ByVal sender As Object, ByVal e As EventArgs)
        Me.HoleGridViewModel.UpdateBreakthroughValues(False)
    End Sub

    ''' <summary>
    ''' Wired to UpdateRodCountPressed. The view model derives lengths from rod counts.
    ''' </summary>
    Private Sub UpdateLengthsThroughRodCount(ByVal sender As Object, ByVal e As EventArgs)
        Me.HoleGridViewModel.UpdateLengthsThroughRodCount()
    End Sub

    ''' <summary>
    ''' The menu bar is emptied on every click, whichever button is used. A right click shows the
    ''' cell menu only over a cell, or over a row that is already selected. A right click on an
    ''' unselected row outside any cell shows nothing.
    ''' </summary>
    Public Sub MouseClickHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MainContextMenuBar.Items.Clear()
        ' The same hit test is cast to both element types, so at most one of cell and row is set.
        Dim cell As GridCell = TryCast(SuperGridControl1.GetElementAt(e.Location), GridCell)
        Dim row As GridRow = TryCast(SuperGridControl1.GetElementAt(e.Location), GridRow)
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            If ((cell IsNot Nothing) OrElse
                (row IsNot Nothing AndAlso row.IsSelected)) Then
                CellContextMenu = CellMenu
                MainContextMenuBar.Items.AddRange(New BaseItem() {CellContextMenu})
                ' The popup uses Control.MousePosition, which is in screen coordinates.
                ' e.Location, used for the hit test, is in grid client coordinates.
                CellMenu.Popup(Control.MousePosition, SuperGridControl1.PrimaryGrid)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This updates the default angle conventions and the available diameters of the columns.
    ''' </summary>
    Private Sub UpdateColumnConventions()
        ' The defaults are Nothing and an empty list. If any link from view model to drill is
        ' missing, the columns are reset instead of keeping a previous drill's values.
        Dim rotationConvention As AngularConverter = Nothing
        Dim dumpConvention As AngularConverter = Nothing
        Dim availableSizes As List(Of Double) = New List(Of Double)
        If Me.HoleGridViewModel IsNot Nothing AndAlso
           Me.HoleGridViewModel.ActiveObjects IsNot Nothing AndAlso
           Me.HoleGridViewModel.ActiveObjects.ActiveStope IsNot Nothing AndAlso
           Me.HoleGridViewModel.ActiveObjects.ActiveStope.Drill IsNot Nothing Then
            rotationConvention = Me.HoleGridViewModel.ActiveObjects.ActiveStope.Drill.RotationAngularConvention
            dumpConvention = Me.HoleGridViewModel.ActiveObjects.ActiveStope.Drill.DumpAngularConvention

            ' The drill lists diameters in millimeters, and the column takes meters. For example,
            ' 102 becomes 0.102 before being offered in the combo.
            availableSizes =
                (From m In Me.HoleGridViewModel.ActiveObjects.ActiveStope.Drill.AvailableHoleDiameters
                 Select UUBase.Common.Math.Units.Length.Convert(m.HoleDiameter, UUBase.Common.Math.Units.Length.Unit.Millimeter, UUBase.Common.Math.Units.Length.Unit.Meter)).ToList()
        End If

        RotationColumn.AngleConvention = rotationConvention
        ApparentRotationColumn.AngleConvention = rotationConvention
        TiltColumn.AngleConvention = dumpConvention
        DiameterColumn.BaseValues = availableSizes
    End Sub

    ''' <summary>
    ''' The view model's Rows collection becomes the grid's data source. OnRowsChanged calls this on
    ''' every rows event.
    ''' </summary>
    Private Sub BindGrid()
        SuperGridControl1.PrimaryGrid.DataSource = Me.HoleGridViewModel.Rows
    End Sub

    ''' <summary>
    ''' Sets each bound top-level row's IsSelected to whether the view model's SelectedRows contains
    ''' its data item. Rows not in that list are deselected, and if SelectedRows is Nothing, every
    ''' row is deselected.
    ''' </summary>
    Private Sub HighlightSelectedRows()
        If SuperGridControl1.PrimaryGrid Is Nothing Then
            Return
        End If
        For Each row As GridRow In SuperGridControl1.PrimaryGrid.Rows.Cast(Of GridElement)().OfType(Of GridRow)()
            Dim holeGridRow As HoleGridAbstractRow = TryCast(row.DataItem, HoleGridAbstractRow)
            If holeGridRow Is Nothing Then
                Continue For
            End If

            row.IsSelected = (Me.HoleGridViewModel?.SelectedRows IsNot Nothing AndAlso Me.HoleGridViewModel.SelectedRows.Contains(holeGridRow))
        Next row
    End Sub

    ''' <summary>
    ''' Besides visibility, this copies each column's trailing zeros, digit count and, for the ten
    ''' length and weight columns only, the column-specific unit from the settings. Status, Id and
    ''' Comments get only visibility. The angle, azimuth, angle-from-horizontal and rod count
    ''' columns get no unit.
    ''' </summary>
    Private Sub UpdateVisibleColumns()
        ApparentRotationColumn.Visible = Me.HoleGridViewModel.Settings.ApperentRotationColumnSettings.Visible
        CollarOffsetColumnX.Visible = Me.HoleGridViewModel.Settings.CollarOffsetColumnSettings.Visible

        BreakthroughColumn.Visible = Me.HoleGridViewModel.Settings.BreakthroughColumnSettings.Visible
        ColumnCollarSpacing.Visible = Me.HoleGridViewModel.Settings.CollarSpacingNextColumnSettings.Visible
        ColumnCollarSpacingPrevious.Visible = Me.HoleGridViewModel.Settings.CollarSpacingPreviousColumnSettings.Visible
        DiameterColumn.Visible = Me.HoleGridViewModel.Settings.DiameterColumnSettings.Visible
        HorizontalPivotOffset.Visible = Me.HoleGridViewModel.Settings.HorizontalPivotOffsetColumnSettings.Visible
        LengthColumn.Visible = Me.HoleGridViewModel.Settings.LengthColumnSettings.Visible
        RodCountColumn.Visible = Me.HoleGridViewModel.Settings.RodCountColumnSettings.Visible
        ToeOffsetColumnX.Visible = Me.HoleGridViewModel.Settings.ToeOffsetColumnSettings.Visible
        ColumnToeSpacing.Visible = Me.HoleGridViewModel.Settings.ToeSpacingNextColumnSettings.Visible
        ColumnToeSpacingPrevious.Visible = Me.HoleGridViewModel.Settings.ToeSpacingPreviousColumnSettings.Visible
        SortColumnOrderNumber.Visible = Me.HoleGridViewModel.Settings.OrderNumberColumnSettings.Visible
        PrimingPointCountColumn.Visible = Me.HoleGridViewModel.Settings.PrimingPointCountColumnSettings.Visible
        ChargeCountColumn.Visible = Me.HoleGridViewModel.Settings.ChargeCountColumnSettings.Visible
        AzimuthColumn.Visible = Me.HoleGridViewModel.Settings.AzimuthColumnSettings.Visible

        RotationColumn.Visible = Me.HoleGridViewModel.Settings.RotationColumnSettings.Visible
        TiltColumn.Visible = Me.HoleGridViewModel.Settings.TiltColumnSettings.Visible
        StatusColumn.Visible = Me.HoleGridViewModel.Settings.StatusColumnSettings.Visible
        CommentsColumn.Visible = Me.HoleGridViewModel.Settings.CommentColumnSettings.Visible
        AngleFromHorizontalColumn.Visible = Me.HoleGridViewModel.Settings.AngleFromHorizontalSettings.Visible
        IdColumn.Visible = Me.HoleGridViewModel.Settings.IDColumnSettings.Visible
        ExplosiveWeightColumn.Visible = Me.HoleGridViewModel.Settings.ExplosiveWeightColumnSettings.Visible

        ' These values replace the ones given in InitializeColumns, so the settings decide the
        ' final formatting of each column.
        ApparentRotationColumn.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.ApperentRotationColumnSettings.DisplayTrailingZeros
        CollarOffsetColumnX.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.CollarOffsetColumnSettings.DisplayTrailingZeros
        ColumnCollarSpacing.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.CollarSpacingNextColumnSettings.DisplayTrailingZeros
        ColumnCollarSpacingPrevious.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.CollarSpacingPreviousColumnSettings.DisplayTrailingZeros
        DiameterColumn.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.DiameterColumnSettings.DisplayTrailingZeros
        HorizontalPivotOffset.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.HorizontalPivotOffsetColumnSettings.DisplayTrailingZeros
        LengthColumn.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.LengthColumnSettings.DisplayTrailingZeros
        RodCountColumn.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.RodCountColumnSettings.DisplayTrailingZeros
        ToeOffsetColumnX.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.ToeOffsetColumnSettings.DisplayTrailingZeros
        ColumnToeSpacing.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.ToeSpacingNextColumnSettings.DisplayTrailingZeros
        ColumnToeSpacingPrevious.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.ToeSpacingPreviousColumnSettings.DisplayTrailingZeros
        AzimuthColumn.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.AzimuthColumnSettings.DisplayTrailingZeros
        RotationColumn.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.RotationColumnSettings.DisplayTrailingZeros
        TiltColumn.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.TiltColumnSettings.DisplayTrailingZeros
        AngleFromHorizontalColumn.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.AngleFromHorizontalSettings.DisplayTrailingZeros
        ExplosiveWeightColumn.DisplayTrailingZeros = Me.HoleGridViewModel.Settings.ExplosiveWeightColumnSettings.DisplayTrailingZeros
        'AREA: Number of decimal digits 
        ApparentRotationColumn.DisplayedDigits = Me.HoleGridViewModel.Settings.ApperentRotationColumnSettings.Digits
        CollarOffsetColumnX.DisplayedDigits = Me.HoleGridViewModel.Settings.CollarOffsetColumnSettings.Digits
        ColumnCollarSpacing.DisplayedDigits = Me.HoleGridViewModel.Settings.CollarSpacingNextColumnSettings.Digits
        ColumnCollarSpacingPrevious.DisplayedDigits = Me.HoleGridViewModel.Settings.CollarSpacingPreviousColumnSettings.Digits
        DiameterColumn.DisplayedDigits = Me.HoleGridViewModel.Settings.DiameterColumnSettings.Digits
        HorizontalPivotOffset.DisplayedDigits = Me.HoleGridViewModel.Settings.HorizontalPivotOffsetColumnSettings.Digits
        LengthColumn.DisplayedDigits = Me.HoleGridViewModel.Settings.LengthColumnSettings.Digits
        RodCountColumn.DisplayedDigits = Me.HoleGridViewModel.Settings.RodCountColumnSettings.Digits
        ToeOffsetColumnX.DisplayedDigits = Me.HoleGridViewModel.Settings.ToeOffsetColumnSettings.Digits
        ColumnToeSpacing.DisplayedDigits = Me.HoleGridViewModel.Settings.ToeSpacingNextColumnSettings.Digits
        ColumnToeSpacingPrevious.DisplayedDigits = Me.HoleGridViewModel.Settings.ToeSpacingPreviousColumnSettings.Digits
        AzimuthColumn.DisplayedDigits = Me.HoleGridViewModel.Settings.AzimuthColumnSettings.Digits
        RotationColumn.DisplayedDigits = Me.HoleGridViewModel.Settings.RotationColumnSettings.Digits
        TiltColumn.DisplayedDigits = Me.HoleGridViewModel.Settings.TiltColumnSettings.Digits
        AngleFromHorizontalColumn.DisplayedDigits = Me.HoleGridViewModel.Settings.AngleFromHorizontalSettings.Digits
        ExplosiveWeightColumn.DisplayedDigits = Me.HoleGridViewModel.Settings.ExplosiveWeightColumnSettings.Digits
        'ENDAREA

        CollarOffsetColumnX.ColumnSpecificUnit = Me.HoleGridViewModel.Settings.CollarOffsetColumnSettings.Unit
        ColumnCollarSpacing.ColumnSpecificUnit = Me.HoleGridViewModel.Settings.CollarSpacingNextColumnSettings.Unit
        ColumnCollarSpacingPrevious.ColumnSpecificUnit = Me.HoleGridViewModel.Settings.CollarSpacingPreviousColumnSettings.Unit
        DiameterColumn.ColumnSpecificUnit = Me.HoleGridViewModel.Settings.DiameterColumnSettings.Unit
        HorizontalPivotOffset.ColumnSpecificUnit = Me.HoleGridViewModel.Settings.HorizontalPivotOffsetColumnSettings.Unit
        LengthColumn.ColumnSpecificUnit = Me.HoleGridViewModel.Settings.LengthColumnSettings.Unit
        ToeOffsetColumnX.ColumnSpecificUnit = Me.HoleGridViewModel.Settings.ToeOffsetColumnSettings.Unit
        ColumnToeSpacing.ColumnSpecificUnit = Me.HoleGridViewModel.Settings.ToeSpacingNextColumnSettings.Unit
        ColumnToeSpacingPrevious.ColumnSpecificUnit = Me.HoleGridViewModel.Settings.ToeSpacingPreviousColumnSettings.Unit
        ExplosiveWeightColumn.ColumnSpecificUnit = Me.HoleGridViewModel.Settings.ExplosiveWeightColumnSettings.Unit
    End Sub

    ''' <summary>
    ''' Reads display indices at the moment it is called, so InitializeColumns calls it only after
    ''' every column has been added. MinRowHeight is 0 here and 25 for the toe header.
    ''' </summary>
    Private Function CreateCollarSpacingColumnGroupHeader() As ColumnGroupHeader
        Return New ColumnGroupHeader() With
        {
            .MinRowHeight = 0,
            .Name = "groupHeaderCollarSpacing",
            .HeaderText = My.Resources.UI_Strings.str_Collar_Spacing,
            .StartDisplayIndex = SuperGridControl1.PrimaryGrid.Columns.GetDisplayIndex(Me.ColumnCollarSpacingPrevious),
            .EndDisplayIndex = SuperGridControl1.PrimaryGrid.Columns.GetDisplayIndex(Me.ColumnCollarSpacing)
        }
    End Function

    ''' <summary>
    ''' Spans from ColumnToeSpacingPrevious to ColumnToeSpacing, which are added next to each other
    ''' for this reason.
    ''' </summary>
    Private Function CreateToeSpacingColumnGroupHeader() As ColumnGroupHeader
        Return New ColumnGroupHeader() With
        {
            .MinRowHeight = 25,
            .Name = "groupHeaderToeSpacing",
            .HeaderText = My.Resources.UI_Strings.str_Toe_Spacing,
            .StartDisplayIndex = SuperGridControl1.PrimaryGrid.Columns.GetDisplayIndex(Me.ColumnToeSpacingPrevious),
            .EndDisplayIndex = SuperGridControl1.PrimaryGrid.Columns.GetDisplayIndex(Me.ColumnToeSpacing)
        }
    End Function

End Class
