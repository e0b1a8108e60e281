Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Aegis.UI
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports CalteNor


''' <summary>
''' This control shows priming points bound to a PrimingPointGridViewModel. The viewmodel holds the
''' selection, units, digits and column settings, and the grid mirrors them through bindings and the
''' update subs below.
''' </summary>
Public Class PrimingPointGrid

#Region "Variables"
	''' <summary>
	''' Allows to bind the priming point grid to a data source holding the priming points.
	''' </summary>
	Private ReadOnly viewmodel As PrimingPointGridViewModel
	''' <summary>
	''' Holds the app global settings for the app.
	''' </summary>
	Private ReadOnly app_settings As GlobalSettings
	''' <summary>
	''' Used for positioning the settings dialog.
	''' </summary>
	Private ReadOnly owner_control As Control

	''' <summary>The priming point table of the main window (owner places its settings window).</summary>
	Public Sub New(globalSettings As GlobalSettings, owner As Control)
		InitializeComponent()
		app_settings = globalSettings
		owner_control = owner
		viewmodel = New PrimingPointGridViewModel(globalSettings)
		AddHandler viewmodel.RowsUpdated, AddressOf viewmodel_PropertyChanged
		AddHandler viewmodel.SelectedRowsUpdated, AddressOf ViewModel_SelectionChanged
		AddHandler viewmodel.GridSettingsUpdated, AddressOf viewmodel_SettingsChanged
		AssembleGrid()
	End Sub
	''' <summary>
	''' This is the order column, needed for sorting.
	''' </summary>
	Private col_order As GridColumn
	''' <summary>
	''' The charge column.
	''' </summary>
	Private col_charge As GridColumn
	''' <summary>
	''' The blast column.
	''' </summary>
	Private col_blast As GridColumn
	''' <summary>
	''' The hole column.
	''' </summary>
	Private col_hole As GridColumn
	''' <summary>
	''' The position column.
	''' </summary>
	Private col_position As GridColumnDoubleWithUnits
	''' <summary>
	''' The slot column.
	''' </summary>
	Private col_slot As GridColumn
	''' <summary>
	''' The delay column.
	''' </summary>
	Private col_delay As GridColumn
	''' <summary>
	''' The delay number column.
	''' </summary>
	Private col_delay_number As GridColumn
	''' <summary>
	''' The detonator name column.
	''' </summary>
	Private col_detonator_name As GridColumn
	''' <summary>
	''' The detonator id column.
	''' </summary>
	Private col_detonator_id As GridColumn
	''' <summary>
	''' The primer name column.
	''' </summary>
	Private col_primer_name As GridColumn
	''' <summary>
	''' The primer id column.
	''' </summary>
	Private col_primer_id As GridColumn
	''' <summary>
	''' Holds the grid's context menu.
	''' </summary>
	Private context_menu As PrimingPointGridContextMenu
#End Region

#Region "Common Interface"
	''' <summary>
	''' Returns true if the Supergrid is in Edit mode.
	''' </summary>
	Public Property AllowEdit As Boolean
		Get
			Return grid_priming_points.PrimaryGrid.AllowEdit
		End Get
		Set(ByVal value As Boolean)
			' context_menu is Nothing until AssembleGrid runs. An edit state set before that lives
			' only on the grid, and the menu picks it up when it is constructed from AllowEdit.
			grid_priming_points.PrimaryGrid.AllowEdit = value
			If (context_menu IsNot Nothing) Then context_menu.AllowEdit = value
		End Set
	End Property
#End Region

#Region "Private Subs - Initialization/Assembly"
	''' <summary>
	''' Columns must be added before the group headers are built, and the context menu is created
	''' last, from the current AllowEdit.
	''' </summary>
	Private Sub AssembleGrid()
		''' <summary>
		''' Assembles the Modify tab grid for priming points, its bindings and its context menu.
		''' </summary>
		''' <remarks>
		''' Calls the following subs:
		'''    AssembleGroupHeaders()
		'''    AssembleGroupHeaders2()
		'''    </remarks>
		grid_priming_points.PrimaryGrid.ShowRowHeaders = False
		grid_priming_points.PrimaryGrid.UseAlternateRowStyle = True
		grid_priming_points.PrimaryGrid.SelectionGranularity = SelectionGranularity.RowWithCellHighlight
		grid_priming_points.PrimaryGrid.InitialSelection = RelativeSelection.None
		grid_priming_points.PrimaryGrid.InitialActiveRow = RelativeRow.None
		' With auto generation off, only the columns added below appear. Each DataPropertyName
		' must match a property of PrimingPointGridBindingRow, or that column stays empty.
		grid_priming_points.PrimaryGrid.AutoGenerateColumns = False
		' Grey text marks the read-only columns. The delay, delay number, position and both name
		' columns are the ones left editable.
		grid_priming_points.PrimaryGrid.DefaultVisualStyles.CellStyles.ReadOnly.TextColor = Color.Gray
		' The group header ranges are computed once, from display indices, when the grid is
		' assembled. If columns could be dragged, the headers would no longer sit over the primer
		' and detonator columns.
		grid_priming_points.PrimaryGrid.ColumnDragBehavior = ColumnDragBehavior.None

		' set cell style to have minimum left and right padding
		grid_priming_points.PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Padding = New DevComponents.DotNetBar.SuperGrid.Style.Padding(2, 0, 2, 0)

		' do not let enter key select next row, we use enter in various editors
		grid_priming_points.PrimaryGrid.EnterKeySelectsNextRow = False

		' highlight the active row
		grid_priming_points.PrimaryGrid.ActiveRowIndicatorStyle = ActiveRowIndicatorStyle.Highlight

		' change column header click behavior to select the column
		grid_priming_points.PrimaryGrid.ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.Select
		grid_priming_points.PrimaryGrid.ColumnGroupHeaderClickBehavior = ColumnHeaderClickBehavior.Select

		' allows multiple selections in the grid at once.
		grid_priming_points.PrimaryGrid.MultiSelect = True

		'Set the DataPropertyName to the appropriate items from PrimingPointGridBindingRow!
		col_charge = New GridColumn(My.Resources.UI_Strings.str_Charge4) With {.DataPropertyName = PrimingPointGridBindingRow.PI_CHARGE_ID, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill}
		col_slot = New GridColumn(My.Resources.UI_Strings.str_Slot) With {.DataPropertyName = PrimingPointGridBindingRow.PI_SLOT_ID, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill}
		col_hole = New GridColumn(My.Resources.UI_Strings.str_Hole) With {.DataPropertyName = PrimingPointGridBindingRow.PI_HOLE_ID, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill}
		col_blast = New GridColumn(My.Resources.UI_Strings.str_Blast) With {.DataPropertyName = PrimingPointGridBindingRow.PI_BLAST, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill}
		' The detonator list is read once, here. If there are no settings or no active repository,
		' the null-conditional chain hands the editor Nothing instead of throwing.
		col_detonator_name = New GridColumn(My.Resources.UI_Strings.str_Name1) With {.DataPropertyName = PrimingPointGridBindingRow.PI_DETONATOR, .EditorType = GetType(DetonatorComboCellEditor), .EditorParams = New Object() {New DetonatorComboCellEditor.InputArguments(app_settings?.ActiveRepository?.Detonators?.Items())}, .ReadOnly = False, .AutoSizeMode = ColumnAutoSizeMode.Fill}
		col_detonator_id = New GridColumn(My.Resources.UI_Strings.str_ID1) With {.DataPropertyName = "DetonatorID", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill}
		col_primer_id = New GridColumn(My.Resources.UI_Strings.str_ID1) With {.DataPropertyName = "PrimerID", .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill}
		' This is the only unit-aware column. The units, digits and trailing-zero settings in
		' UpdateGridSettings therefore apply only to position.
		col_position = New GridColumnDoubleWithUnits(My.Resources.UI_Strings.str_Position) With {.UnitConverter = New UUBase.Common.Math.Units.LengthConverter(1), .DisplayTrailingZeros = True, .DefaultImperialUnit = 3, .DefaultMetricUnit = 1, .DataPropertyName = PrimingPointGridBindingRow.PI_POSITION, .AutoSizeMode = ColumnAutoSizeMode.Fill, .FillWeight = 100}
		' The order column drives sorting ascending but shows no sort arrow, so rows follow
		' OrderedIndex without signalling that a sort is active.
		col_order = New GridColumn(My.Resources.UI_Strings.str_Order) With {.SortIndicator = SortIndicator.None, .SortDirection = DevComponents.DotNetBar.SuperGrid.SortDirection.Ascending, .DataPropertyName = PrimingPointGridBindingRow.PI_ORDERED_INDEX, .ReadOnly = True, .AutoSizeMode = ColumnAutoSizeMode.Fill, .FillWeight = 100}
		' Like the detonator editor, the primer list is taken once at assembly and becomes Nothing
		' when no repository is active.
		col_primer_name = New GridColumn(My.Resources.UI_Strings.str_Name1) With {.DataPropertyName = PrimingPointGridBindingRow.PI_PRIMER, .EditorType = GetType(PrimerComboCellEditor), .EditorParams = New Object() {New PrimerComboCellEditor.InputArguments(app_settings?.ActiveRepository?.Primers?.Items())}, .ReadOnly = False, .AutoSizeMode = ColumnAutoSizeMode.AllCells}
		col_delay = New GridColumn(My.Resources.UI_Strings.str_Delay_ms) With {.DataPropertyName = PrimingPointGridBindingRow.PI_DELAY, .EditorType = GetType(System.Windows.Forms.TextBox), .AutoSizeMode = ColumnAutoSizeMode.AllCells}
		col_delay_number = New GridColumn(My.Resources.UI_Strings.str_Delay_Number) With {.DataPropertyName = "DelayNumber", .EditorType = GetType(System.Windows.Forms.TextBox), .AutoSizeMode = ColumnAutoSizeMode.AllCells}
		col_delay_number.CellStyles.Default.Alignment = Alignment.MiddleCenter
		col_delay.CellStyles.Default.Alignment = Alignment.MiddleCenter

		' The add order sets the display order: order 0, blast 1, slot 2, hole 3, charge 4,
		' position 5, delay 6, delay number 7, detonator id 8, detonator name 9, primer id 10,
		' primer name 11. Each group header expects its id and name columns to be next to each
		' other.
		grid_priming_points.PrimaryGrid.Columns.Add(col_order)
		grid_priming_points.PrimaryGrid.Columns.Add(col_blast)
		grid_priming_points.PrimaryGrid.Columns.Add(col_slot)
		grid_priming_points.PrimaryGrid.Columns.Add(col_hole)
		grid_priming_points.PrimaryGrid.Columns.Add(col_charge)
		grid_priming_points.PrimaryGrid.Columns.Add(col_position)
		grid_priming_points.PrimaryGrid.Columns.Add(col_delay)
		grid_priming_points.PrimaryGrid.Columns.Add(col_delay_number)
		grid_priming_points.PrimaryGrid.Columns.Add(col_detonator_id)
		grid_priming_points.PrimaryGrid.Columns.Add(col_detonator_name)
		grid_priming_points.PrimaryGrid.Columns.Add(col_primer_id)
		grid_priming_points.PrimaryGrid.Columns.Add(col_primer_name)

		' Clearing first leaves OrderedIndex as the only sort key, so no column added earlier can
		' take part in the sort.
		grid_priming_points.PrimaryGrid.SortColumns.Clear()
		grid_priming_points.PrimaryGrid.SortColumns.Add(col_order)
		' This must run after the columns are added, because both header builders read display
		' indices from the column collection.
		grid_priming_points.PrimaryGrid.ColumnHeader.GroupHeaders.AddRange(New ColumnGroupHeader() {AssembleGroupHeaders(), AssembleGroupHeaders2()})
		AddHandler grid_priming_points.CloseEdit, AddressOf CloseEditHandler

		' bind the settings buttons to the viewmodel
		btn_units_metric.DataBindings.Clear()
		btn_units_metric.DataBindings.Add(New Binding("Checked", viewmodel, "IsUnitsMetric", True, DataSourceUpdateMode.OnPropertyChanged))
		btn_units_imperial.DataBindings.Clear()
		btn_units_imperial.DataBindings.Add(New Binding("Checked", viewmodel, "IsUnitsImperial", True, DataSourceUpdateMode.OnPropertyChanged))
		btn_units_project.DataBindings.Clear()
		btn_units_project.DataBindings.Add(New Binding("Checked", viewmodel, "IsUnitsProject", True, DataSourceUpdateMode.OnPropertyChanged))
		btn_units_columns.DataBindings.Clear()
		btn_units_columns.DataBindings.Add(New Binding("Checked", viewmodel, "IsUnitsColumnSpecific", True, DataSourceUpdateMode.OnPropertyChanged))
		btn_trailing_zeros.DataBindings.Clear()
		btn_trailing_zeros.DataBindings.Add(New Binding("Checked", viewmodel, "ShowTrailingZeros", True, DataSourceUpdateMode.OnPropertyChanged))

		' bind the grid to the viewmodel
		grid_priming_points.DataBindings.Clear()
		' Once bound, the viewmodel's Units and Digits replace the designer defaults of project
		' units and two digits.
		grid_priming_points.DataBindings.Add(New Binding("Units", viewmodel, "Units", True, DataSourceUpdateMode.OnPropertyChanged))
		grid_priming_points.DataBindings.Add(New Binding("DisplayedDigits", viewmodel, "Digits", True, DataSourceUpdateMode.OnPropertyChanged))

		' bind the database buttons to the viewmodel
		btn_detonator_database.DataBindings.Clear()
		' The database buttons are enabled only when exactly one detonator or primer is selected,
		' and the viewmodel decides whether they are shown at all.
		btn_detonator_database.DataBindings.Add(New Binding("Enabled", viewmodel, "IsSingleDetonatorSelected", True, DataSourceUpdateMode.OnPropertyChanged))
		btn_detonator_database.DataBindings.Add(New Binding("Visible", viewmodel, "DetonatorDatabaseVisible", True, DataSourceUpdateMode.OnPropertyChanged))
		btn_primer_database.DataBindings.Clear()
		btn_primer_database.DataBindings.Add(New Binding("Enabled", viewmodel, "IsSinglePrimerSelected", True, DataSourceUpdateMode.OnPropertyChanged))
		btn_primer_database.DataBindings.Add(New Binding("Visible", viewmodel, "PrimerDatabaseVisible", True, DataSourceUpdateMode.OnPropertyChanged))

		' assemble the context menu
		context_menu = New PrimingPointGridContextMenu(AllowEdit)
		AddHandler context_menu.CopyPressed, AddressOf CopyPressedHandler
		AddHandler context_menu.DeletePressed, AddressOf DeletePressedHandler
		AddHandler context_menu.UpdateDetonatorPressed, AddressOf UpdateDetonatorPressedHandler
		AddHandler context_menu.UpdatePrimerPressed, AddressOf UpdatePrimerPressedHandler
		AddHandler context_menu.UpdatePositionPressed, AddressOf UpdatePositionHandler
		AddHandler context_menu.UpdateDelayPressed, AddressOf UpdateDelayHandler
		AddHandler context_menu.UpdateDelayNumberPressed, AddressOf UpdateDelayNumberHandler
		AddHandler context_menu.ViewSelectedDetonatorPressed, AddressOf ViewDetonatorHandler
		AddHandler context_menu.ViewSelectedPrimerPressed, AddressOf ViewPrimerHandler

		AddHandler grid_priming_points.MouseClick, AddressOf MouseClickHandler
	End Sub

	''' <summary>
	''' Assembles the primer group header.
	''' </summary>
	''' <remarks></remarks>
	Private Function AssembleGroupHeaders() As ColumnGroupHeader
		Dim column_group_header As New ColumnGroupHeader
		column_group_header.MinRowHeight = 0
		column_group_header.Name = "PrimerName"
		column_group_header.HeaderText = My.Resources.UI_Strings.str_Primer1
		' Min and Max let the header span both columns whichever of the two comes first. With the
		' add order in AssembleGrid, primer id sits at display index 10 and primer name at 11, so
		' the header covers 10 to 11.
		Dim IntList() As Integer = New Integer() {grid_priming_points.PrimaryGrid.Columns.GetDisplayIndex(col_primer_name),
			grid_priming_points.PrimaryGrid.Columns.GetDisplayIndex(col_primer_id)}

		column_group_header.StartDisplayIndex = IntList.Min
		column_group_header.EndDisplayIndex = IntList.Max
		Return column_group_header
	End Function

	''' <summary>
	''' Assembles the detonator group header.
	''' </summary>
	''' <remarks></remarks>
	Private Function AssembleGroupHeaders2() As ColumnGroupHeader
		Dim column_group_header As New ColumnGroupHeader
		column_group_header.MinRowHeight = 0
		column_group_header.Name = "DetonatorName"
		column_group_header.HeaderText = My.Resources.UI_Strings.str_Detonator1
		Dim IntList() As Integer = New Integer() {grid_priming_points.PrimaryGrid.Columns.GetDisplayIndex(col_detonator_name),
			grid_priming_points.PrimaryGrid.Columns.GetDisplayIndex(col_detonator_id)}

		column_group_header.StartDisplayIndex = IntList.Min
		column_group_header.EndDisplayIndex = IntList.Max
		Return column_group_header
	End Function
#End Region

#Region "Private Subs - Event Handlers"
	'Called when the grid's selected rows have changed. Syncs the viewmodel with the current selection.
	Private Sub Grid_priming_point_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grid_priming_points.SelectionChanged
		''' <summary>
		''' Updates the grid' selection in the viewModel
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		''' <remarks></remarks>
		Dim row_objects As New List(Of PrimingPointGridBindingRow)

		' Rows that are not GridRow, or that carry no binding row, are skipped. An empty selection
		' hands the viewmodel an empty list, not Nothing.
		For Each element In grid_priming_points.PrimaryGrid.Rows
			Dim row = TryCast(element, GridRow)
			If row Is Nothing OrElse Not row.IsSelected Then Continue For
			Dim rowObject = TryCast(row.DataItem, PrimingPointGridBindingRow)
			If rowObject Is Nothing Then Continue For
			row_objects.Add(rowObject)
		Next

		'Save the selected rows to the viewmodel.
		viewmodel.SelectedRows = row_objects
	End Sub

	''' <summary>
	''' Restores the grid selection after the column order has been updated.
	''' </summary>
	Private Sub grid_priming_points_LayoutOrderUpdated(ByVal sender As Object, ByVal e As EventArgs) Handles grid_priming_points.LayoutOrderUpdated
		' The viewmodel's list is the source of the selection, so it is re-applied after the grid
		' lays its rows out again.
		UpdateGridSelection()
	End Sub

	''' <summary>
	''' Performs the viewmodel's pending actions when a cell edit closes.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub CloseEditHandler(ByVal sender As Object, ByVal e As GridCloseEditEventArgs)
		' The grid itself is passed so the viewmodel can act on it once an edit closes.
		viewmodel.PerformPendingActions(Me)
	End Sub

	''' <summary>
	''' Copies the selected cells to the clipboard.
	''' </summary>
	''' <remarks></remarks>
	Private Sub CopyPressedHandler(sender As Object, e As EventArgs)
		CalteNor.DotNetBarExtensions.CopyCellsToClipboard(grid_priming_points.PrimaryGrid, ControlChars.Tab)
	End Sub

	''' <summary>
	''' Deletes the selected rows.
	''' </summary>
	''' <remarks></remarks>
	Private Sub DeletePressedHandler(sender As Object, e As EventArgs)
		viewmodel.DeleteRows(Nothing)
	End Sub

	''' <summary>
	''' Updates the detonators of the selected priming points.
	''' </summary>
	''' <remarks></remarks>
	Private Sub UpdateDetonatorPressedHandler(sender As Object, e As EventArgs)
		viewmodel.UpdateDetonators(Nothing)
	End Sub

	''' <summary>
	''' Updates the primers of the selected priming points.
	''' </summary>
	''' <remarks></remarks>
	Private Sub UpdatePrimerPressedHandler(sender As Object, e As EventArgs)
		viewmodel.UpdatePrimers(Nothing)
	End Sub

	''' <summary>
	''' Updates the position of the selected priming points.
	''' </summary>
	Private Sub UpdatePositionHandler(sender As Object, e As EventArgs)
		viewmodel.UpdatePrimingPointPosition(Nothing)
	End Sub

	''' <summary>
	''' Updates the delay of the selected priming points.
	''' </summary>
	Private Sub UpdateDelayHandler(sender As Object, e As EventArgs)
		viewmodel.UpdatePrimingPointDelay(Nothing)
	End Sub

	''' <summary>
	''' Updates the delaynumber of the selected priming points.
	''' </summary>
	Private Sub UpdateDelayNumberHandler(sender As Object, e As EventArgs)
		viewmodel.UpdatePrimingPointDelayNumber(Nothing)
	End Sub


#Region "User Entry points"
	Private Sub setFocus() Handles bar_top.Click
		bar_top.Focus()
	End Sub

	''' <summary>
	''' Opens the grid settings, positioned relative to the owner control.
	''' </summary>
	Private Sub OpenSettingsHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_more_options.Click
		viewmodel.OpenSettings(owner_control)
	End Sub

	''' <summary>
	''' Decreases the digits displayed in the grid.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub DecreaseDigits(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_decrease_digits.Click
		viewmodel.DecreaseDecimalDigits()
	End Sub

	''' <summary>
	''' Increases the digits displayed in the grid.
	''' </summary>
	Private Sub IncreaseDigits(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_increase_digits.Click
		viewmodel.IncreaseDecimalDigits()
	End Sub

	''' <summary>
	''' Activates the metric units in the grid.
	''' </summary>
	Private Sub ActivateMetric(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_units_metric.Click
		viewmodel.ActivateMetricUnit()
	End Sub

	''' <summary>
	''' Activates imperial units in the grid.
	''' </summary>
	Private Sub ActivateImperial(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_units_imperial.Click
		viewmodel.ActivateImperialUnit()
	End Sub

	''' <summary>
	''' Activates project units in the grid.
	''' </summary>
	Private Sub ActivateProject(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_units_project.Click
		viewmodel.ActivateProjectUnit()
	End Sub

	''' <summary>
	''' Activates the column's own units in the grid.
	''' </summary>
	Private Sub ActivateColumnSpecific(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_units_columns.Click
		viewmodel.ActivateColumnSpecificUnit()
	End Sub

	''' <summary>
	''' Copies the grid selection to the clipboard as semicolon separated text.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub CopyExcel(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_copy_csv.Click
		' A semicolon separates the fields. The True argument is passed the same way as in the
		' tab-separated copy.
		Dim copied_cells As String = CalteNor.DotNetBarExtensions.CopyCellsToString(grid_priming_points.PrimaryGrid, True, ";"c)
		My.Computer.Clipboard.SetText(copied_cells)
	End Sub

	''' <summary>
	''' Copies the grid selection to the clipboard as tab separated text.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub CopyTSV(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_copy.Click, btn_copy_excel.Click
		' Clicking the parent copy button itself also copies tab-separated text, the same as its
		' Excel sub-item.
		Dim copied_cells As String = CalteNor.DotNetBarExtensions.CopyCellsToString(grid_priming_points.PrimaryGrid, True, ControlChars.Tab)
		My.Computer.Clipboard.SetText(copied_cells)
	End Sub

	''' <summary>
	''' Opens the help file.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub OpenHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_help.Click
		viewmodel.OpenHelpFile()
	End Sub

	''' <summary>
	''' The menu items are cleared on every click, so a left click or a click outside the cells
	''' drops the previous menu. Only a right click on a cell or row builds and shows it again.
	''' </summary>
	Public Sub MouseClickHandler(sender As Object, e As MouseEventArgs)
		''' <summary>
		''' Handles right-clicks on the grid cells!
		''' Right clicks open a context menu that allows viewing a specific detonator.
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		''' <remarks></remarks>

		cmb_main_context_menu.Items.Clear()
		If e.Button = MouseButtons.Right AndAlso (TypeOf grid_priming_points.GetElementAt(e.Location) Is GridCell OrElse
			TypeOf grid_priming_points.GetElementAt(e.Location) Is GridRow) Then
			' The designer's cm_cell is replaced by the single menu built in AssembleGrid, so the
			' handlers wired there serve every right click.
			cm_cell = context_menu
			Dim mylist = cmb_main_context_menu.Items
			mylist.AddRange(New DevComponents.DotNetBar.BaseItem() {cm_cell})

			' Control.MousePosition is in screen coordinates, which is what the menu needs to open
			' under the cursor; e.Location is relative to the grid and would place it wrongly. The
			' single-selection flags are read from the viewmodel at click time, so they reflect
			' the selection made by this click.
			context_menu.ShowContextMenu(Control.MousePosition, grid_priming_points.PrimaryGrid, viewmodel.IsSingleDetonatorSelected, viewmodel.IsSinglePrimerSelected)
		End If
	End Sub

	''' <summary>
	''' Shows the details of a specific primer.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub ViewPrimerHandler(sender As Object, e As EventArgs) Handles btn_primer_database.Click
		' The context menu reaches this handler without going through the bound Enabled state of
		' the toolbar button, so the single-selection check is repeated here.
		If Not viewmodel.IsSinglePrimerSelected Then Return

		' Using disposes the dialog after it closes. ShowDialog(Me) makes it modal to the form
		' that holds this control.
		Using form_primer = New Aegis.DBAdmin.Primer.PrimerForm3(app_settings, viewmodel.SelectedPrimer, True, True)
			form_primer.StartPosition = FormStartPosition.CenterParent
			form_primer.ShowDialog(Me)
		End Using
	End Sub

	''' <summary>
	''' Shows the details of a specific detonator.
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub ViewDetonatorHandler(sender As Object, e As EventArgs) Handles btn_detonator_database.Click
		' The same guard as for primers applies: the context menu path skips the Enabled binding
		' of the toolbar button.
		If Not viewmodel.IsSingleDetonatorSelected Then Return

		Using form_detonator = New Aegis.DBAdmin.Detonator.DetonatorForm3(app_settings, viewmodel.SelectedDetonator, True)
			form_detonator.StartPosition = FormStartPosition.CenterParent
			form_detonator.ShowDialog(Me)
		End Using
	End Sub

#End Region

	''' <summary>
	''' Handles updates from the viewmodel properties
	''' </summary>
	''' <remarks></remarks>
	Private Sub viewmodel_PropertyChanged()
		UpdateGridDataSource()
	End Sub

	Private Sub ViewModel_SelectionChanged()
		''' <summary>
		''' Updates the selection of the grid when changes are made in code.
		''' For example, when the editing is cancelled in the dialog, the selection prior to the dialog activation
		''' is restored.
		''' </summary>
		''' <remarks></remarks>
		UpdateGridSelection()
	End Sub

	Private Sub viewmodel_SettingsChanged()
		''' <summary>
		''' Updates the grid for the settings.
		''' </summary>
		''' <remarks></remarks>
		UpdateGridSettings()
	End Sub

	''' <summary>
	''' Rebinds the grid to the viewmodel's rows.
	''' </summary>
	Private Sub UpdateGridDataSource()
		' Assigning DataSource rebuilds the rows from viewmodel.Rows. Row selection is restored
		' separately through UpdateGridSelection.
		grid_priming_points.PrimaryGrid.DataSource = viewmodel.Rows
	End Sub

	''' <summary>
	''' Selects the grid rows that are selected in the viewmodel.
	''' </summary>
	Private Sub UpdateGridSelection()
		If grid_priming_points.PrimaryGrid Is Nothing Then Return

		For Each element In grid_priming_points.PrimaryGrid.Rows
			Dim row = TryCast(element, GridRow)
			If row Is Nothing Then Continue For

			Dim rowObject = TryCast(row.DataItem, PrimingPointGridBindingRow)
			If rowObject Is Nothing Then Continue For

			' If the viewmodel or its selection is Nothing, every row is deselected. Otherwise a
			' row stays selected only when the viewmodel's list contains its binding row.
			row.IsSelected = viewmodel?.SelectedRows IsNot Nothing AndAlso
				viewmodel.SelectedRows.Contains(rowObject)
		Next
	End Sub

	''' <summary>
	''' Settings and each of its column settings must be set before this runs. Digits, units and
	''' trailing zeros go only to the position column.
	''' </summary>
	Private Sub UpdateGridSettings()
		''' <summary>
		''' Updates
		'''  the grid column visibility
		'''  the grid column trailing zeros
		'''  the grid column digits and unit
		''' </summary>
		''' <remarks></remarks>
		col_charge.Visible = viewmodel.Settings.ChargeIDColumnSettings.Visible
		col_position.Visible = viewmodel.Settings.PrimingPointPositionColumnSettings.Visible
		col_delay.Visible = viewmodel.Settings.DelayColumnSettings.Visible
		col_order.Visible = viewmodel.Settings.OrderIDColumnSettings.Visible
		col_blast.Visible = viewmodel.Settings.BlastColumnSettings.Visible
		col_slot.Visible = viewmodel.Settings.SlotColumnSettings.Visible
		col_hole.Visible = viewmodel.Settings.HoleIDColumnSettings.Visible
		col_primer_name.Visible = viewmodel.Settings.PrimerColumnSettings.Visible
		col_primer_id.Visible = viewmodel.Settings.PrimerIDColumnSettings.Visible
		col_detonator_name.Visible = viewmodel.Settings.DetonatorColumnSettings.Visible
		col_detonator_id.Visible = viewmodel.Settings.DetonatorIDColumnSettings.Visible
		col_delay_number.Visible = viewmodel.Settings.DelayNumberColumnSettings.Visible
		col_position.DisplayTrailingZeros = viewmodel.Settings.PrimingPointPositionColumnSettings.DisplayTrailingZeros
		col_position.DisplayedDigits = viewmodel.Settings.PrimingPointPositionColumnSettings.Digits
		col_position.ColumnSpecificUnit = viewmodel.Settings.PrimingPointPositionColumnSettings.Unit
	End Sub
#End Region
End Class
