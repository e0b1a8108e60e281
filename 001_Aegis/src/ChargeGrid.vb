Imports DevComponents.DotNetBar.SuperGrid

''' <summary>
''' The charges table: the charges of the active ring's holes, one row each, with their hole, slot,
''' blast, collar, toe, length, diameter and explosive. Cells edited change the charges once the edit
''' closes; the context menu copies, deletes, edits the selected charges together, puts them in a
''' blast and shows their explosive. Charges in a blast or a slot are read only.
''' </summary>
Public Class ChargeGrid
    Inherits UserControl

    ''' <summary>
    ''' Filled in the constructor and never replaced, so every handler and row refresh works on the
    ''' same view model; the ChargeGrid.ViewModel property hands it out to others.
    ''' </summary>
    Private ReadOnly _viewModel As ChargeGridViewModel
    Private ReadOnly _global As GlobalSettings
    Private ReadOnly _owner As Control
    Private ReadOnly _grid As New SuperGridControl With {.Dock = DockStyle.Fill}
    Private ReadOnly _contextMenu As New ChargeGridContextMenu(False)
    ''' <summary>
    ''' Set while selection is being passed between the grid and the view model in either direction.
    ''' Setting a row's IsSelected raises the grid's SelectionChanged, and setting the view model's
    ''' SelectedRows may raise SelectedRowsUpdated, so without this flag each side would write a
    ''' half-built selection back to the other.
    ''' </summary>
    Private _updatingSelection As Boolean

    Public Sub New(globalSettings As GlobalSettings, owner As Control)
        _global = globalSettings
        _owner = owner
        _viewModel = New ChargeGridViewModel(globalSettings)
        Name = "ChargeGrid"
        ' The columns must exist before the grid is added and before ShowRows binds the first
        ' rows, since AutoGenerateColumns is turned off.
        AssembleGrid()
        Controls.Add(_grid)
        AddHandler _viewModel.RowsUpdated, AddressOf ShowRows
        AddHandler _viewModel.SelectedRowsUpdated, AddressOf ShowSelection
        AddHandler _grid.SelectionChanged, AddressOf GridSelectionChanged
        ' Edits of collar, toe, length, diameter or explosive reach the charges only here, when
        ' the editor closes; the grid is passed along to the view model.
        AddHandler _grid.CloseEdit, Sub(s, e) _viewModel.PerformPendingActions(Me)
        AddHandler _grid.MouseClick, AddressOf GridMouseClick
        ' Copies the grid's cells with a tab between them.
        AddHandler _contextMenu.CopyPressed, Sub(s, e) CalteNor.DotNetBarExtensions.CopyCellsToClipboard(_grid.PrimaryGrid, ControlChars.Tab)
        AddHandler _contextMenu.DeletePressed, Sub(s, e) _viewModel.DeleteRows()
        AddHandler _contextMenu.UpdateCollarPressed, Sub(s, e) _viewModel.UpdateChargeCollars()
        AddHandler _contextMenu.UpdateToePressed, Sub(s, e) _viewModel.UpdateChargeToes()
        AddHandler _contextMenu.UpdateLengthPressed, Sub(s, e) _viewModel.UpdateChargeLengths()
        AddHandler _contextMenu.UpdateDiameterPressed, Sub(s, e) _viewModel.UpdateChargeDiameters()
        AddHandler _contextMenu.UpdateExplosivePressed, Sub(s, e) _viewModel.UpdateChargeExplosives()
        AddHandler _contextMenu.UpdateBlastToNonePressed, Sub(s, e) _viewModel.UpdateChargeBlasts(Nothing)
        ' The sender is the menu item of one blast, and its Tag holds that Blast; if the sender is
        ' not a BaseItem or its Tag is not a Blast, Nothing is passed, which acts the same as the
        ' "no blast" item.
        AddHandler _contextMenu.UpdateBlastPressed, Sub(s, e) _viewModel.UpdateChargeBlasts(TryCast(TryCast(s, DevComponents.DotNetBar.BaseItem)?.Tag, Blast))
        AddHandler _contextMenu.UpdateNewBlastPressed, Sub(s, e) _viewModel.AssignChargesToNewBlast()
        AddHandler _contextMenu.ViewSelectedExplosivePressed, AddressOf ViewExplosive
        ' The first fill runs after every handler is attached, so the grid starts with the view
        ' model's rows and its selection.
        ShowRows()
    End Sub

    Public ReadOnly Property ViewModel As ChargeGridViewModel
        Get
            Return _viewModel
        End Get
    End Property

    Public ReadOnly Property Grid As SuperGridControl
        Get
            Return _grid
        End Get
    End Property

    Public Property AllowEdit As Boolean
        Get
            Return _grid.PrimaryGrid.AllowEdit
        End Get
        Set(value As Boolean)
            ' The grid and the context menu are switched together, so the menu offers editing
            ' commands only when the cells can be edited.
            _grid.PrimaryGrid.AllowEdit = value
            _contextMenu.AllowEdit = value
        End Set
    End Property

    Private Sub AssembleGrid()
        With _grid.PrimaryGrid
            .ShowRowHeaders = False
            .AutoGenerateColumns = False
            .MultiSelect = True
            .SelectionGranularity = SelectionGranularity.RowWithCellHighlight
            ' Each DataPropertyName comes from NameOf on ChargeGridBindingRow, so renaming a row
            ' property also renames its binding. Order, hole, slot, charge, blast and explosive ID
            ' are always read only; the other five columns can be edited while AllowEdit is on.
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Grid_Order) With {.DataPropertyName = NameOf(ChargeGridBindingRow.OrderedIndex), .ReadOnly = True})
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Grid_Hole) With {.DataPropertyName = NameOf(ChargeGridBindingRow.HoleId), .ReadOnly = True})
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Grid_Slot) With {.DataPropertyName = NameOf(ChargeGridBindingRow.SlotID), .ReadOnly = True})
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Grid_Charge) With {.DataPropertyName = NameOf(ChargeGridBindingRow.ChargeId), .ReadOnly = True})
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Grid_Blast) With {.DataPropertyName = NameOf(ChargeGridBindingRow.Blast), .ReadOnly = True})
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Collar) With {.DataPropertyName = NameOf(ChargeGridBindingRow.ChargeCollar)})
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Grid_Toe) With {.DataPropertyName = NameOf(ChargeGridBindingRow.ChargeToe)})
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Grid_Length) With {.DataPropertyName = NameOf(ChargeGridBindingRow.Length)})
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Grid_Diameter) With {.DataPropertyName = NameOf(ChargeGridBindingRow.ChargeDiameter)})
            ' The explosive list is read from the active repository once, when the grid is built.
            ' If the settings, repository or explosives are Nothing, the editor gets Nothing in
            ' place of the list.
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Grid_Explosive) With {.DataPropertyName = NameOf(ChargeGridBindingRow.ChargeExplosive), .EditorType = GetType(ExplosiveComboCellEditor), .EditorParams = New Object() {New ExplosiveComboCellEditor.InputArguments(_global?.ActiveRepository?.Explosives?.Items())}})
            .Columns.Add(New GridColumn(My.Resources.UI_Strings.str_Charge_Grid_Explosive_ID) With {.DataPropertyName = NameOf(ChargeGridBindingRow.ChargeExplosiveID), .ReadOnly = True})
        End With
    End Sub

    ''' <summary>The rows the view model holds now.</summary>
    Private Sub ShowRows()
        ' Setting a new data source builds new grid rows, which carry no selection, so
        ' ShowSelection must follow.
        _grid.PrimaryGrid.DataSource = _viewModel.Rows
        ShowSelection()
    End Sub

    ''' <summary>The grid selects the rows the view model has selected (the active charge's).</summary>
    Private Sub ShowSelection()
        If _updatingSelection Then Return
        _updatingSelection = True
        Try
            ' A view model with no selection (Nothing) is treated as an empty list, so every row
            ' ends up unselected.
            Dim selected = If(_viewModel.SelectedRows, New List(Of ChargeGridBindingRow))
            For Each element In _grid.PrimaryGrid.Rows
                Dim row = TryCast(element, GridRow)
                ' Rows that are not GridRow, or whose DataItem is not a ChargeGridBindingRow, are
                ' tested with Nothing.
                If row IsNot Nothing Then row.IsSelected = selected.Contains(TryCast(row.DataItem, ChargeGridBindingRow))
            Next
        Finally
            _updatingSelection = False
        End Try
    End Sub

    Private Sub GridSelectionChanged(sender As Object, e As EventArgs)
        If _updatingSelection Then Return
        _updatingSelection = True
        Try
            ' Only the selected rows whose DataItem is a ChargeGridBindingRow go to the view
            ' model, so other rows never get into SelectedRows.
            _viewModel.SelectedRows = _grid.PrimaryGrid.Rows.OfType(Of GridRow)().Where(Function(r) r.IsSelected).Select(Function(r) TryCast(r.DataItem, ChargeGridBindingRow)).Where(Function(r) r IsNot Nothing).ToList()
        Finally
            _updatingSelection = False
        End Try
    End Sub

    Private Sub GridMouseClick(sender As Object, e As MouseEventArgs)
        If e.Button <> MouseButtons.Right Then Return
        ' The menu is placed at the click point turned into screen coordinates. It gets the active
        ' scenario, which is Nothing when there is no project or scenario, together with whether a
        ' single explosive is selected.
        _contextMenu.ShowContextMenu(_global?.ActiveProject?.ActiveScenario, _grid.PointToScreen(e.Location), _grid.PrimaryGrid, _viewModel.IsSingleExplosiveSelected)
    End Sub

    Private Sub ViewExplosive(sender As Object, e As EventArgs)
        ' Repeats the menu's test, because the dialog needs exactly one explosive to show.
        If Not _viewModel.IsSingleExplosiveSelected Then Return
        Using view As New DBAdmin.Explosive.ExplosiveReadonlyView(_global, _viewModel.SelectedExplosive)
            view.StartPosition = FormStartPosition.CenterParent
            ' Shown modally with this control as owner, so CenterParent centres it on this
            ' control; the Using block disposes the dialog once it closes.
            view.ShowDialog(Me)
        End Using
    End Sub

End Class
