' Presents the charges of the active ring entity as bindable grid rows and turns grid edits and
' toolbar commands into charge actions on the shared global settings. The interaction object's
' events all lead into PopulateRowCollection, which rebuilds the rows in position order and then
' refreshes selection, blast, order and id cells on the new rows. Edits typed into row cells are
' not applied at once: they are queued as ChargeGridAction objects in _actions and run only when
' PerformPendingActions is called. Bulk commands act directly on the given rows, or on
' SelectedRows when none are passed, and prompt for values in the grid's current display unit
' before handing them to the action layer.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports calmeZo.UI.Controls.Dialogs
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

''' <summary>
''' View model behind the charge grid; it owns the row list and the pending edit queue, and reads
''' its column and unit settings from the active project's display settings rather than keeping a
''' copy.
''' </summary>
Public Class ChargeGridViewModel
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Source of the interaction object, the action layer, the active project and repository, and
    ''' the theme used for sort direction.
    ''' </summary>
    Private ReadOnly _globalSettings As GlobalSettings
    ''' <summary>
    ''' Queue of edits made in grid cells, filled by the row event handlers and emptied only by
    ''' PerformPendingActions.
    ''' </summary>
    Private ReadOnly _actions As List(Of ICommandExecutor)
    ''' <summary>
    ''' Taken from the global settings once in the constructor; when it is Nothing no events are
    ''' wired and the grid stays empty.
    ''' </summary>
    Private ReadOnly _interactionObject As ProjectInteractionObject

    ''' <summary>
    ''' The charges of the settings' active ring: the rows are built again when the project, the ring,
    ''' its holes or charges change, and the blasts shown when the scenario's blasts change.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings)
        _globalSettings = globalSettings
        _actions = New List(Of ICommandExecutor)
        ' The null-conditional read lets a Nothing globalSettings reach the early return below
        ' instead of throwing.
        _interactionObject = globalSettings?.InteractionObject
        If _interactionObject Is Nothing Then Return
        ' Ring change, hole charging updates, hole and charge collection changes and in-charge
        ' property changes all rebuild the rows; blast changes only refresh the blast cells.
        AddHandler _interactionObject.ActiveProjectChanged, AddressOf UpdateGridSettings
        AddHandler _interactionObject.ActiveRingChanged, AddressOf OnObservedCollectionChanged
        AddHandler _interactionObject.ActiveHoleChanged, AddressOf OnActiveHoleChanged
        AddHandler _interactionObject.ActiveRingentitySlotHolesUpdated, AddressOf OnHoleChargingDataChanged
        AddHandler _interactionObject.ActiveRingEntityHoleCollectionChanged, AddressOf OnHolesCollectionChanged
        AddHandler _interactionObject.ActiveRingEntityChargeCollectionChanged, AddressOf OnHolesCollectionChanged
        AddHandler _interactionObject.PropertyChangedInsideChargeInActiveRing, AddressOf OnRowChanged
        AddHandler _interactionObject.ActiveScenariosBlastCollectionChanged, AddressOf OnBlastsUpdated
        AddHandler _interactionObject.ActiveRingEntityPropertyChanged, AddressOf OnManualEditPropertyChanged
        AddHandler _interactionObject.ActiveProject_DisplaySettingsPropertyChanged, AddressOf OnDisplaySettingsPropertyChanged
        ' Picks up the current project's grid settings and builds the first set of rows, so the
        ' grid is filled before any interaction event fires.
        UpdateGridSettings(Me)
    End Sub

    ''' <summary>
    ''' Raised when an observed collection reports a SortOrder property change, so the view can
    ''' re-sort.
    ''' </summary>
    Public Event SortingOrderUpdated()
    Public Event SelectedRowsUpdated()
    Public Event RowsUpdated()
    Public Event GridSettingsUpdated()

    Public ReadOnly Property Settings As ChargeGridSettings
        Get
            Return _settings
        End Get
    End Property
    Private _settings As ChargeGridSettings

    ''' <summary>
    ''' Replacing the list moves the per-row edit handlers from the old rows to the new ones, so
    ''' rows that are no longer shown cannot queue edits.
    ''' </summary>
    Public Property Rows As BindingList(Of ChargeGridBindingRow)
        Get
            Return _rows
        End Get
        Private Set(value As BindingList(Of ChargeGridBindingRow))
            ' Unsubscribing before the swap keeps a rebuilt row set from leaving the old row
            ' objects wired to OnRowLengthChanged and the other edit handlers.
            If _rows IsNot Nothing Then
                UpdateObservedCollection(_rows, False)
            End If
            _rows = value
            If _rows IsNot Nothing Then
                ' Only rows present at assignment time get handlers; rows later added to the same
                ' BindingList are not subscribed.
                UpdateObservedCollection(_rows, True)
            End If
            RaiseEvent RowsUpdated()
        End Set
    End Property
    Private _rows As BindingList(Of ChargeGridBindingRow)

    ''' <summary>
    ''' Setting the selection also recomputes the explosive button state and may change the
    ''' interaction object's active charge.
    ''' </summary>
    Public Property SelectedRows As List(Of ChargeGridBindingRow)
        Get
            Return _selectedRows
        End Get
        Set(value As List(Of ChargeGridBindingRow))
            _selectedRows = value
            UpdateSelectedRowsPropertiesAndTooltips()
            RaiseEvent SelectedRowsUpdated()
        End Set
    End Property
    Private _selectedRows As List(Of ChargeGridBindingRow)

    ''' <summary>
    ''' Returns 1 when the theme asks for clockwise hole listing order or when there is no theme at
    ''' all, and -1 otherwise; the view multiplies the order column comparison by this value.
    ''' </summary>
    Public Function GetOrderColumnSortDirection() As Integer
        If _globalSettings Is Nothing OrElse _globalSettings.Theme Is Nothing Then
            Return 1
        End If

        If _globalSettings.Theme.SortHoleListingsTableCW Then
            Return 1
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Each PI_ constant holds the same text as the name of the property declared after it.
    ''' </summary>
    Public Const PI_SHOW_TRAILING_ZEROS As String = "ShowTrailingZeros"

    ''' <summary>
    ''' The getter reports True as soon as any visible decimal column shows trailing zeros; hidden
    ''' columns are ignored when reading.
    ''' </summary>
    Public Property ShowTrailingZeros As Boolean
        Get
            For Each column In Me.Settings.ColumnSettings
                If column.Visible Then
                    Dim dcolumn = TryCast(column, DecimalColumnDisplaySettings)
                    If dcolumn IsNot Nothing AndAlso dcolumn.DisplayTrailingZeros Then
                        Return True
                    End If
                End If
            Next

            Return False
        End Get
        Set(value As Boolean)
            ' The setter writes to every decimal column, visible or hidden, so a column shown
            ' later keeps the same trailing zero choice.
            For Each column In Me.Settings.ColumnSettings
                Dim dcolumn = TryCast(column, DecimalColumnDisplaySettings)
                If dcolumn IsNot Nothing Then
                    dcolumn.DisplayTrailingZeros = value
                End If
            Next
        End Set
    End Property

    Public Const PI_IS_UNITS_METRIC As String = "IsUnitsMetric"

    Public ReadOnly Property IsUnitsMetric As Boolean
        Get
            ' Falls back to True when no settings are loaded yet, so metric is reported as the
            ' default unit mode.
            Return If(Me.Settings Is Nothing,
                 True,
                 Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric)
        End Get
    End Property

    Public Const PI_IS_UNITS_IMPERIAL As String = "IsUnitsImperial"

    Public ReadOnly Property IsUnitsImperial As Boolean
        Get
            Return Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Imperial
        End Get
    End Property

    Public Const PI_IS_UNITS_PROJECT As String = "IsUnitsProject"

    Public ReadOnly Property IsUnitsProject As Boolean
        Get
            Return Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Project
        End Get
    End Property

    Public Const PI_IS_UNITS_COLUMN_SPECIFIC As String = "IsUnitsColumnSpecific"

    Public ReadOnly Property IsUnitsColumnSpecific As Boolean
        Get
            Return Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.ColumnSpecific
        End Get
    End Property

    Public Const PI_UNITS As String = "Units"

    Public Property Units As CalteNor.AwesomeGridEnumerations.GridUnits
        Get
            Return Me.Settings.Units
        End Get
        Set(value As CalteNor.AwesomeGridEnumerations.GridUnits)
            ' Assigning the value already set raises no notification.
            If Not Me.Settings.Units = value Then
                Me.Settings.Units = value
                Me.OnPropertyChanged(NameOf(Units))
            End If
        End Set
    End Property

    Public Const PI_IS_PROJECT_METRIC As String = "IsProjectMetric"

    ''' <summary>
    ''' Reports the unit system of the active project itself, independent of the grid's chosen
    ''' display units.
    ''' </summary>
    Public ReadOnly Property IsProjectMetric As Boolean
        Get
            Return _interactionObject.ActiveProject.Metric
        End Get
    End Property

    Public Const PI_IS_SINGLE_EXPLOSIVE_SELECTED As String = "IsSingleExplosiveSelected"

    ''' <summary>
    ''' Set in UpdateSelectedRowsPropertiesAndTooltips; True only when all selected rows share the
    ''' first row's explosive.
    ''' </summary>
    Public Property IsSingleExplosiveSelected As Boolean
        Get
            Return _isSingleExplosiveSelected
        End Get
        Private Set(value As Boolean)
            If _isSingleExplosiveSelected <> value Then
                _isSingleExplosiveSelected = value
                Me.OnPropertyChanged(NameOf(IsSingleExplosiveSelected))
            End If
        End Set
    End Property
    Private _isSingleExplosiveSelected As Boolean

    ''' <summary>
    ''' The explosive of the first selected row, or Nothing when nothing is selected; read together
    ''' with IsSingleExplosiveSelected.
    ''' </summary>
    Public ReadOnly Property SelectedExplosive As Explosive
        Get
            Return _selectedExplosive
        End Get
    End Property
    Private _selectedExplosive As Explosive

    Public Const PI_EXPLOSIVE_BUTTON_TOOLTIP_TEXT As String = "ExplosiveButtonToolTipText"

    ''' <summary>
    ''' The tooltip changes with the selection: it prompts to select rows, to pick rows with one
    ''' explosive, or describes opening the explosive view.
    ''' </summary>
    Public Property ExplosiveButtonToolTipText As String
        Get
            Return _explosiveButtonToolTipText
        End Get
        Set(value As String)
            If Not (String.Equals(_explosiveButtonToolTipText, value)) Then
                _explosiveButtonToolTipText = value
                OnPropertyChanged(NameOf(ExplosiveButtonToolTipText))
            End If
        End Set
    End Property
    Private _explosiveButtonToolTipText As String

    ''' <summary>
    ''' Collects the rows whose charge is the same object as the interaction object's active charge;
    ''' with duplicates of one charge all of them are returned.
    ''' </summary>
    Private Function GetRowsForActiveHole() As List(Of ChargeGridBindingRow)
        Dim result = New List(Of ChargeGridBindingRow)
        If Me.Rows IsNot Nothing AndAlso _interactionObject IsNot Nothing Then
            For Each row In Me.Rows
                If row IsNot Nothing Then
                    ' Reference comparison, so a row built for an equal but different charge
                    ' object is not selected.
                    If row.AssociatedCharge Is _interactionObject.ActiveCharge(True) Then
                        result.Add(row)
                    End If
                End If
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' Rebuilds every row from the model, then refreshes selection, blast text, order index and id,
    ''' in that order, all of which read the new _rows.
    ''' </summary>
    Private Sub PopulateRowCollection()
        Dim entity As RingEntity = Nothing
        Dim activeHole As Hole = Nothing

        ' With no active ring entity the row list stays empty and an empty BindingList is still
        ' assigned below.
        entity = _interactionObject?.ActiveRingEntity

        Dim rowList = New List(Of ChargeGridBindingRow)
        If entity IsNot Nothing AndAlso _interactionObject IsNot Nothing Then
            ' In SelectedHole mode only the charges of one hole are listed; any other mode lists
            ' every hole and slot hole of the ring.
            If Me.Settings.DisplayMode = ChargeGridSettings.ChargeGridDisplayMode.SelectedHole Then
                activeHole = _interactionObject.ActiveHole(True)
                ' When no hole is active, the active charge's hole is used, so selecting a charge
                ' alone is enough to show its hole.
                If activeHole Is Nothing Then
                    If _interactionObject.ActiveCharge(True) IsNot Nothing Then
                        activeHole = _interactionObject.ActiveCharge(True).Hole
                    End If
                End If

                ' With neither an active hole nor an active charge the grid is emptied and the
                ' follow-up refreshes are skipped.
                If activeHole Is Nothing Then
                    Me.Rows = New BindingList(Of ChargeGridBindingRow)
                    Return
                End If

                rowList = GetRowsForSelectedRingEntity(entity, activeHole)
            Else
                rowList = GetRowsForAllRingEntities(entity)
            End If
        End If
        ' Assigning through the Rows property, not the field, wires edit handlers and raises
        ' RowsUpdated.
        Me.Rows = New BindingList(Of ChargeGridBindingRow)(rowList)
        ' Must run after the new rows are assigned, because the selection is matched against the
        ' rows in _rows.
        UpdateSelectedRowsViews()
        UpdateBlastProperties()
        ' Order index is set after the rows are in their final list order, since it is taken from
        ' each row's list position.
        UpdateOrderColumnCellContents()
        UpdateIdProperty()
    End Sub

    ''' <summary>
    ''' Derives the explosive button state from the selection and keeps the active charge inside the
    ''' selection.
    ''' </summary>
    Private Sub UpdateSelectedRowsPropertiesAndTooltips()
        Dim selectedExplosive As Explosive
        Dim addExplosive = True, selectedRowHasSameChargeExplosive = True
        Dim message As String

        ' An empty selection clears the active charge and resets the explosive state and tooltip.
        If _selectedRows Is Nothing OrElse _selectedRows.Count = 0 Then
            _interactionObject.ActiveCharge(True) = Nothing
            Me.IsSingleExplosiveSelected = False
            ExplosiveButtonToolTipText = My.Resources.UI_Strings.str_SelectOneOrMoreRows
            _selectedExplosive = Nothing
            Return
        End If

        addExplosive = False
        ' The first selected row's explosive is the reference; every other row is compared with it
        ' by Object.Equals.
        selectedExplosive = _selectedRows.Item(0).AssociatedCharge.Explosive
        selectedRowHasSameChargeExplosive = True

        For Each row In _selectedRows
            If row.AssociatedCharge Is _interactionObject.ActiveCharge(True) Then
                addExplosive = True
            End If
            ' Example: rows A and B both using explosive X give True; A with X and B with Y give
            ' False after B is checked.
            If row IsNot _selectedRows.Item(0) AndAlso Not Object.Equals(selectedExplosive, row.AssociatedCharge.Explosive) Then
                selectedRowHasSameChargeExplosive = False
            End If
        Next

        Me.IsSingleExplosiveSelected = selectedRowHasSameChargeExplosive
        _selectedExplosive = selectedExplosive

        message = If(selectedRowHasSameChargeExplosive, My.Resources.UI_Strings.str_Open_a_read_only_database_view_of_the_selected_explosive, My.Resources.UI_Strings.str_Selected_rows_must_contain_the_same_explosive)
        ExplosiveButtonToolTipText = message

        ' If the current active charge is not among the selected rows, the first selected row's
        ' charge becomes active; if it is, it stays active.
        If Not addExplosive Then
            _interactionObject.ActiveCharge(True) = _selectedRows.First.AssociatedCharge
        End If
    End Sub

    ''' <summary>
    ''' Builds one row per charge of the hole, in the order returned by the charge position
    ''' comparer; the slot argument is Nothing.
    ''' </summary>
    Private Function GetRowsForSelectedRingEntity(entity As RingEntity, selectedHole As Hole) As List(Of ChargeGridBindingRow)
        If selectedHole Is Nothing Then
            Return New List(Of ChargeGridBindingRow)
        End If
        Dim result As New List(Of ChargeGridBindingRow)
        Dim row As ChargeGridBindingRow = Nothing

        ' Charges come pre-sorted, so row order inside a hole follows charge position, not
        ' collection order.
        For Each holeCharge In ChargePositionComparer.GetHoleSortedCharges(selectedHole, True)
            row = New ChargeGridBindingRow(holeCharge, selectedHole, entity, Nothing)
            result.Add(row)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Lists charges for every hole of the ring and for each hole of its slot, ordering holes and
    ''' the slot together by position.
    ''' </summary>
    Private Function GetRowsForAllRingEntities(entity As RingEntity) As List(Of ChargeGridBindingRow)
        If entity Is Nothing Then
            Return New List(Of ChargeGridBindingRow)
        End If

        Dim result As New List(Of ChargeGridBindingRow)
        Dim row As ChargeGridBindingRow = Nothing

        If entity IsNot Nothing AndAlso entity.Ring IsNot Nothing Then
            Dim items = New List(Of Object)
            ' Holes and the slot are mixed in one Object list so a single position comparer can
            ' place the slot among the holes.
            items.AddRange(_interactionObject.ActiveRingEntity.Ring.Holes.ToList())
            If entity.Ring.Slot IsNot Nothing Then
                items.Add(entity.Ring.Slot)
            End If

            ' The comparer is built from the entity, so item order depends on the active ring
            ' entity's geometry.
            items.Sort(New RingEntityItemPositionComparer(entity))

            For Each item In items
                If TypeOf item Is Hole Then
                    Dim itemHole = CType(item, Hole)
                    For Each holeCharge In ChargePositionComparer.GetHoleSortedCharges(itemHole, True)
                        row = New ChargeGridBindingRow(holeCharge, itemHole, entity, Nothing)
                        result.Add(row)
                    Next
                ElseIf TypeOf item Is Slot Then
                    Dim itemSlot = CType(item, Slot)
                    ' Slot holes are emitted together at the slot's position, each carrying the
                    ' slot so the row knows it belongs to one.
                    For Each slotHole In itemSlot.Holes
                        For Each holeCharge In ChargePositionComparer.GetHoleSortedCharges(slotHole, True)
                            row = New ChargeGridBindingRow(holeCharge, slotHole, entity, itemSlot)
                            result.Add(row)
                        Next
                    Next
                End If
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Writes each row's charge id text from the charge itself after the rows are rebuilt.
    ''' </summary>
    Private Sub UpdateIdProperty()
        If _rows IsNot Nothing Then
            For Each row In _rows
                Dim charges = ChargePositionComparer.GetHoleSortedCharges(row.AssociatedHole, True)
                row.UpdateChargeId(UUBase.Common.Core.ChargeExtensions.GetId(row.AssociatedCharge, False))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills each row's blast column with the blast id text for the active scenario.
    ''' </summary>
    Private Sub UpdateBlastProperties()
        Dim blastId As String

        If _rows Is Nothing Then Return
        If _interactionObject Is Nothing Then Return
        ' Without an active scenario the blast cells keep whatever text they had.
        If _interactionObject.ActiveScenario Is Nothing Then Return

        For Each row In _rows
            blastId = Aegis.Extensions.ChargeExtensions.GetBlastIDString(row.AssociatedCharge, _interactionObject.ActiveScenario)
            row.UpdateBlast(blastId)
        Next
    End Sub

    ''' <summary>
    ''' Assigning SelectedRows runs the tooltip and active charge update and raises
    ''' SelectedRowsUpdated.
    ''' </summary>
    Private Sub UpdateSelectedRowsViews()
        SelectedRows = GetRowsForActiveHole()
    End Sub

    ''' <summary>
    ''' Example: a list of three rows gets order indexes 0, 1 and 2; IndexOf returns the first
    ''' match, so a row object listed twice gets the earlier index.
    ''' </summary>
    Private Sub UpdateOrderColumnCellContents()
        If _rows IsNot Nothing Then
            For Each row In _rows
                row.UpdateOrderIndex(_rows.IndexOf(row))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Asks each row to recompute its charge-derived properties; does nothing while there is no
    ''' active scenario.
    ''' </summary>
    Private Sub RefreshReadOnlyState()
        If _rows Is Nothing Then Return
        If _interactionObject Is Nothing Then Return
        If _interactionObject.ActiveScenario Is Nothing Then Return

        For Each row In Rows
            row.UpdateChargeRowProperties()
        Next
    End Sub

    ''' <summary>
    ''' Asks each row to recompute which of its cells are read only.
    ''' </summary>
    Private Sub RefreshColumnsReadOnlyState()
        For Each row In Rows
            row.RefreshReadonly()
        Next
    End Sub

    Private Sub OnRowChanged(sender As Object, e As System.EventArgs)
        PopulateRowCollection()
    End Sub

    ''' <summary>
    ''' Only the SortOrder property is relayed; other property changes of the observed object are
    ''' ignored.
    ''' </summary>
    Private Sub OnObservedCollectionPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = "SortOrder" Then
            RaiseEvent SortingOrderUpdated()
        End If
    End Sub

    Private Sub OnObservedCollectionChanged(sender As Object)
        PopulateRowCollection()
    End Sub

    Private Sub OnHoleChargingDataChanged(sender As Object)
        PopulateRowCollection()
    End Sub

    Private Sub OnHolesCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        PopulateRowCollection()
    End Sub

    ''' <summary>
    ''' Blast changes touch only the blast column, so the rows are not rebuilt.
    ''' </summary>
    Private Sub OnBlastsUpdated(sender As Object, e As System.EventArgs)
        UpdateBlastProperties()
    End Sub

    Private Sub OnDisplaySettingsPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = "" Then
            OnPropertyChanged(NameOf(Settings))
        End If
    End Sub

    Private Sub OnManualEditPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = "" Then
            RefreshReadOnlyState()
        End If
    End Sub

    Private Sub OnScenarioChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = "" OrElse e.PropertyName = "" OrElse e.PropertyName = "" Then
            RefreshReadOnlyState()
        ElseIf e.PropertyName = "" Then
            UpdateBlastProperties()
        End If
    End Sub

    ''' <summary>
    ''' Called for the initial load and on every active project change; it switches the grid
    ''' settings to the new project's and rebuilds the rows.
    ''' </summary>
    Private Sub UpdateGridSettings(sender As Object)
        If _interactionObject Is Nothing Then
            Return
        End If

        If _settings IsNot Nothing Then
            ' The old settings object is unhooked before a new one is taken, so a project switch
            ' does not leave two settings objects driving this grid.
            RemoveHandler _settings.PropertyChanged, AddressOf Me.OnSettingsChanged
        End If

        ' Removing before adding keeps this handler registered once however many times the project
        ' changes; removing an unregistered handler does nothing.
        RemoveHandler _interactionObject.ActiveProject_ChargeGridDisplaySettings_PropertyChanged, AddressOf UpdateReferencePropertyGroup

        ' _settings is replaced only when the project supplies display settings; otherwise the
        ' previous settings object is kept and hooked again.
        If _interactionObject.ActiveProject IsNot Nothing AndAlso _interactionObject.ActiveProject.DisplaySettings IsNot Nothing Then
            _settings = _interactionObject.ActiveProject.DisplaySettings.ChargeLayoutGrid
        End If

        If _settings IsNot Nothing Then
            AddHandler _settings.PropertyChanged, AddressOf Me.OnSettingsChanged
        End If

        AddHandler _interactionObject.ActiveProject_ChargeGridDisplaySettings_PropertyChanged, AddressOf UpdateReferencePropertyGroup

        ' The rows are rebuilt with the new settings, since display mode and units may differ
        ' between projects.
        PopulateRowCollection()
        OnPropertyChanged(NameOf(Settings))
        RaiseEvent GridSettingsUpdated()
    End Sub

    ''' <summary>
    ''' Relays charge grid display setting changes of the active project to the view as
    ''' GridSettingsUpdated, raised for every change.
    ''' </summary>
    Private Sub UpdateReferencePropertyGroup(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = "" Then
            OnPropertyChanged("")
        End If
        RaiseEvent GridSettingsUpdated()
    End Sub

    ''' <summary>
    ''' One settings change rebuilds the rows and returns; a Units change is relayed as property
    ''' notifications of this view model.
    ''' </summary>
    Private Sub OnSettingsChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = "" Then
            PopulateRowCollection()
            Return
        End If

        If e.PropertyName = NameOf(Units) Then
            OnPropertyChanged("")
            OnPropertyChanged("")
            OnPropertyChanged("")
            OnPropertyChanged("")
        End If
    End Sub

    ''' <summary>
    ''' In any other display mode all holes are already listed, so changing the active hole needs no
    ''' rebuild.
    ''' </summary>
    Private Sub OnActiveHoleChanged(sender As Object)
        If Me.Settings.DisplayMode = ChargeGridSettings.ChargeGridDisplayMode.SelectedHole Then
            PopulateRowCollection()
        End If
    End Sub

    Private Sub OnActiveRingChanged(sender As Object)
        PopulateRowCollection()
    End Sub

    Private Sub OnHoleChargingChanged(sender As Object)
        PopulateRowCollection()
    End Sub

    Private Sub OnChargesChanged(sender As Object)
        PopulateRowCollection()
    End Sub

    Private Sub OnChargesCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        PopulateRowCollection()
    End Sub

    Private Sub OnProjectPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If e.PropertyName = "" Then
            PopulateRowCollection()
        End If
    End Sub

    Private Sub OnChargeChanged(sender As Object)
        If _interactionObject Is Nothing Then
            Return
        End If

        ' While the active ring is being switched, the selection is left alone and updated after
        ' the rows are rebuilt.
        If _interactionObject.IsActiveRingChanging Then
            Return
        End If

        UpdateSelectedRowsViews()
    End Sub

    ''' <summary>
    ''' Scaling changes only affect which cells are editable, so the rows are not rebuilt.
    ''' </summary>
    Private Sub OnScalingFactorChanged(sender As Object, e As System.EventArgs)
        RefreshColumnsReadOnlyState()
    End Sub

    ''' <summary>
    ''' Adds or removes this view model's five edit handlers on every non-null row of the list,
    ''' depending on subscribe.
    ''' </summary>
    Private Sub UpdateObservedCollection(rowList As BindingList(Of ChargeGridBindingRow), subscribe As Boolean)
        If rowList IsNot Nothing AndAlso rowList.Count <> 0 Then
            For Each row In rowList
                If row IsNot Nothing Then
                    If subscribe Then
                        AddHandler row.LengthChangedInGrid, AddressOf OnRowLengthChanged
                        AddHandler row.CollarChangedInGrid, AddressOf OnRowCollarChanged
                        AddHandler row.ToeChangedInGrid, AddressOf OnRowToeChanged
                        AddHandler row.DiameterChangedInGrid, AddressOf OnRowDiameterChanged
                        AddHandler row.ExplosiveChangedInGrid, AddressOf OnRowExplosiveChanged
                    Else
                        RemoveHandler row.LengthChangedInGrid, AddressOf OnRowLengthChanged
                        RemoveHandler row.CollarChangedInGrid, AddressOf OnRowCollarChanged
                        RemoveHandler row.ToeChangedInGrid, AddressOf OnRowToeChanged
                        RemoveHandler row.DiameterChangedInGrid, AddressOf OnRowDiameterChanged
                        RemoveHandler row.ExplosiveChangedInGrid, AddressOf OnRowExplosiveChanged
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Queues a charge length edit; the row raises it with the charge as sender and the value typed
    ''' in the grid.
    ''' </summary>
    Private Sub OnRowLengthChanged(sender As Object, newValue As Double)
        Dim changedCharge As Charge
        Dim actionDisplayUnit As Integer

        changedCharge = TryCast(sender, Charge)
        If changedCharge Is Nothing Then
            Return
        End If

        ' When length column settings or the active project are missing, the edit is dropped
        ' without being queued.
        If Settings?.ChargeLengthColumnSettings Is Nothing Then
        Else
            If _globalSettings?.ActiveProject Is Nothing Then
            Else
                ' The display unit is worked out from the grid's unit mode and the project's
                ' metric flag, so the action knows which unit the typed value is in.
                actionDisplayUnit = Settings.ChargeLengthColumnSettings.GetUnit(Settings.Units, _globalSettings.ActiveProject.Metric, 1, 3)
                ' Queued only; the charge is unchanged until PerformPendingActions runs the
                ' action.
                _actions.Add(New ChargeGridAction(Of Double)(
                             AddressOf _globalSettings.Actions.UpdateChargeLength,
                             changedCharge,
                             Nothing,
                             newValue,
                             Settings.PromptToKeepManualEdits,
                             actionDisplayUnit,
                             3,
                             False))
            End If
        End If

    End Sub

    Private Sub OnRowCollarChanged(sender As Object, newValue As Double)
        Dim changedCharge As Charge
        Dim actionDisplayUnit As Integer

        changedCharge = TryCast(sender, Charge)
        If changedCharge Is Nothing Then
            Return
        End If

        ' Same queuing as the length edit, skipped when collar column settings or the active
        ' project are missing.
        If Not (Settings?.ChargeCollarColumnSettings Is Nothing OrElse _globalSettings?.ActiveProject Is Nothing) Then
            actionDisplayUnit = Settings.ChargeCollarColumnSettings.GetUnit(Settings.Units, _globalSettings.ActiveProject.Metric, 1, 3)
            _actions.Add(New ChargeGridAction(Of Double)(
            AddressOf _globalSettings.Actions.UpdateChargeCollar,
            changedCharge,
            Nothing,
            newValue,
            Settings.PromptToKeepManualEdits,
            actionDisplayUnit,
            3,
            False))
        End If

    End Sub

    Private Sub OnRowToeChanged(sender As Object, newValue As Double)
        Dim changedCharge As Charge
        Dim actionDisplayUnit As Integer

        changedCharge = TryCast(sender, Charge)
        ' A non-Charge sender, missing toe column settings or no active project all drop the edit.
        If changedCharge Is Nothing OrElse Settings?.ChargeToeColumnSettings Is Nothing OrElse _globalSettings?.ActiveProject Is Nothing Then
        Else
            actionDisplayUnit = Settings.ChargeToeColumnSettings.GetUnit(Settings.Units, _globalSettings.ActiveProject.Metric, 1, 3)
            _actions.Add(New ChargeGridAction(Of Double)(
                         AddressOf _globalSettings.Actions.UpdateChargeToe,
                         changedCharge,
                         Nothing,
                         newValue,
                         Settings.PromptToKeepManualEdits,
                         actionDisplayUnit,
                         3,
                         False))
        End If
    End Sub

    ''' <summary>
    ''' Queues a diameter edit; its unit is computed from the diameter column with arguments 0 and 2
    ''' instead of the 1 and 3 the length, collar and toe edits pass.
    ''' </summary>
    Private Sub OnRowDiameterChanged(sender As Object, newValue As Double)
        Dim changedCharge As Charge

        changedCharge = TryCast(sender, Charge)
        If changedCharge Is Nothing OrElse Settings?.ChargeDiameterColumnSettings Is Nothing Then
            Return
        End If

        If _globalSettings?.ActiveProject Is Nothing Then
        Else
            _actions.Add(New ChargeGridAction(Of Double)(
            AddressOf _globalSettings.Actions.UpdateChargeDiameter,
            changedCharge,
            Nothing,
            newValue, Settings.PromptToKeepManualEdits,
            Settings.ChargeDiameterColumnSettings.GetUnit(Settings.Units, _globalSettings.ActiveProject.Metric, 0, 2),
            3,
            False))
        End If

    End Sub

    ''' <summary>
    ''' Queues an explosive change; -1 is passed for unit and digits, the two numeric arguments the
    ''' length edits fill.
    ''' </summary>
    Private Sub OnRowExplosiveChanged(sender As Object, newExplosive As Explosive)
        Dim changedCharge As Charge

        changedCharge = TryCast(sender, Charge)
        If changedCharge Is Nothing Then
            Return
        End If

        _actions.Add(New ChargeGridAction(Of Explosive)(
        AddressOf UpdateChargeExplosive,
        changedCharge,
        Nothing,
        newExplosive,
        Settings.PromptToKeepManualEdits,
        -1,
        -1,
        False))
    End Sub

    ''' <summary>
    ''' Adapts the single-charge action signature to the list-based explosive update of the action
    ''' layer; unit, digits and silent are not used.
    ''' </summary>
    Private Sub UpdateChargeExplosive(targetCharge As Charge, newExplosive As Explosive, parent As Windows.Forms.Control,
                                      keepManualEdits As Boolean, unitId As Integer, digits As Integer, silent As Boolean)
        Dim list As New List(Of Charge)
        list.Add(targetCharge)
        _globalSettings.Actions.UpdateChargeExplosive(list, parent, newExplosive, keepManualEdits)
    End Sub

    ''' <summary>
    ''' Does nothing until grid settings are loaded; the settings form edits the same settings
    ''' object the grid reads.
    ''' </summary>
    Public Sub OpenSettings(parent As Control)
        If Me.Settings Is Nothing Then
            Return
        End If

        Dim settingsForm = New ChargesGridSettingsForm(_globalSettings, Settings)
        ' Inside the main window the form is shown as a child form; any other parent gets a modal
        ' dialog.
        If TypeOf parent Is Main Then
            CType(parent, Main).ShowChildForm(settingsForm)
        Else
            settingsForm.ShowDialog(parent)
        End If
    End Sub

    ''' <summary>
    ''' Writing Settings.Units raises the settings PropertyChanged, which OnSettingsChanged relays
    ''' to the view.
    ''' </summary>
    Public Sub ActivateMetricUnit()
        If Me.Settings IsNot Nothing Then
            Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
        End If
    End Sub

    Public Sub ActivateImperialUnit()
        If Me.Settings IsNot Nothing Then
            Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Imperial
        End If
    End Sub

    Public Sub ActivateProjectUnit()
        If Me.Settings IsNot Nothing Then
            Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Project
        End If
    End Sub

    Public Sub ActivateColumnSpecificUnit()
        If Me.Settings IsNot Nothing Then
            Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.ColumnSpecific
        End If
    End Sub

    ''' <summary>
    ''' Example: a decimal column at 3 digits drops to 2; one already at 0 is left at 0.
    ''' </summary>
    Public Sub DecreaseDecimalDigits()
        If Me.Settings Is Nothing OrElse Me.Settings.ColumnSettings Is Nothing Then Return

        For Each column In Me.Settings.ColumnSettings
            Dim dcolumn = TryCast(column, DecimalColumnDisplaySettings)
            If dcolumn IsNot Nothing Then
                If dcolumn.Digits > 0 Then
                    dcolumn.Digits -= 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Digits are raised by one per call up to 10; a column at 10 stays at 10.
    ''' </summary>
    Public Sub IncreaseDecimalDigits()
        If Me.Settings Is Nothing OrElse Me.Settings.ColumnSettings Is Nothing Then Return

        For Each column In Me.Settings.ColumnSettings
            Dim dcolumn = TryCast(column, DecimalColumnDisplaySettings)
            If dcolumn IsNot Nothing Then
                If dcolumn.Digits < 10 Then
                    dcolumn.Digits += 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs queued edits in the order they were made, then empties the queue and refreshes
    ''' read-only state.
    ''' </summary>
    Public Sub PerformPendingActions(parent As Control)
        If Me.Settings IsNot Nothing Then
            Dim keepManualEdits = Me.Settings.PromptToKeepManualEdits
        End If

        ' Each queued action executes once; an exception here leaves the queue uncleared.
        For Each action In _actions
            action.Execute()
        Next

        _actions.Clear()
        RefreshReadOnlyState()
    End Sub

    ''' <summary>
    ''' Deletes the charges of the given rows, or of the selected rows when none are passed; needs
    ''' the action layer and settings.
    ''' </summary>
    Public Sub DeleteRows(Optional rows As List(Of ChargeGridBindingRow) = Nothing)
        If rows Is Nothing Then
            rows = SelectedRows
        End If

        If rows Is Nothing Then
        Else
            If _globalSettings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then
            Else
                ' Selecting charges from rows lazily; Any skips the action when the row list is
                ' empty.
                Dim charges As IEnumerable(Of Charge) = From row In rows Select row.AssociatedCharge
                If charges.Any Then
                    _globalSettings.Actions.DeleteCharges(charges.ToList, Nothing, Me.Settings.PromptToKeepManualEdits)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the rows' charges into a new blast; needs an active scenario besides the action layer
    ''' and settings.
    ''' </summary>
    Public Sub AssignChargesToNewBlast(Optional rows As List(Of ChargeGridBindingRow) = Nothing)
        If rows Is Nothing Then
            rows = SelectedRows
        End If

        If rows Is Nothing Then
        Else
            If _globalSettings?.Actions Is Nothing Then
            Else
                If _interactionObject?.ActiveScenario Is Nothing OrElse Me.Settings Is Nothing Then
                Else
                    Dim charges As IEnumerable(Of Charge) = From row In rows Select row.AssociatedCharge
                    If charges.Any Then
                        _globalSettings.Actions.AssignChargesToNewBlast(charges.ToList, Nothing, Me.Settings.PromptToKeepManualEdits)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Assigns the rows' charges to the given blast within the active scenario; blast may be left
    ''' Nothing.
    ''' </summary>
    Public Sub UpdateChargeBlasts(Optional blast As Blast = Nothing, Optional rows As List(Of ChargeGridBindingRow) = Nothing)
        If rows Is Nothing Then
            rows = SelectedRows
        End If

        If rows Is Nothing Then
        Else
            If _globalSettings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then
            Else
                Dim charges As IEnumerable(Of Charge) = From row In rows Select row.AssociatedCharge
                If charges.Any Then
                    _globalSettings.Actions.UpdateChargeBlast(charges.ToList, Nothing, Me.Settings.PromptToKeepManualEdits, _globalSettings?.InteractionObject?.ActiveScenario, blast)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prompts for one collar value and applies it to every charge of the rows; needs the action
    ''' layer, an active project and collar column settings.
    ''' </summary>
    Public Sub UpdateChargeCollars(Optional rows As List(Of ChargeGridBindingRow) = Nothing)
        If rows Is Nothing Then
            rows = SelectedRows
        End If

        If rows Is Nothing Then
        Else
            If _globalSettings?.Actions Is Nothing OrElse _globalSettings.ActiveProject Is Nothing Then
            Else
                If Settings?.ChargeCollarColumnSettings Is Nothing Then
                Else
                    Dim charges As IEnumerable(Of Charge) = From row In rows Select row.AssociatedCharge
                    If charges.Any Then
                        ' The prompt is shown in the collar column's current display unit, so the
                        ' user types in the unit the grid shows.
                        Dim unitId = Settings.ChargeCollarColumnSettings.GetUnit(Settings.Units, _globalSettings.ActiveProject.Metric, 1, 3)
                        Dim selectedUnit = CType(unitId, Length.Unit)
                        ' An empty answer from the input box is treated as a cancel.
                        Dim collarString = DialogFactory.InputBox(String.Format(My.Resources.UI_Strings.str_Enter_Desired_Collar, Length.getName(selectedUnit)), My.Resources.UI_Strings.str_Charge_Collar, "", False)
                        Dim collar As Double
                        ' Input that does not parse as a Double is ignored without a message.
                        If Not String.IsNullOrEmpty(collarString) AndAlso Double.TryParse(collarString, collar) Then
                            ' Values in any unit id but 1 are converted to meters before the
                            ' action; a value in unit id 1 is passed unchanged.
                            If unitId <> 1 Then
                                collar = Length.Convert(collar, selectedUnit, Length.Unit.UnitOfMeters)
                            End If

                            ' The same value goes to every charge; the unit id is passed on
                            ' together with 3 as the digits argument.
                            _globalSettings.Actions.UpdateChargeCollar(charges.ToList, collar, Nothing, Me.Settings.PromptToKeepManualEdits, unitId, 3, False)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prompts for one length and applies it to the rows' charges, converting like the collar
    ''' command.
    ''' </summary>
    Public Sub UpdateChargeLengths(Optional rows As List(Of ChargeGridBindingRow) = Nothing)
        If rows Is Nothing Then
            rows = SelectedRows
        End If

        If rows Is Nothing Then
        Else
            If _globalSettings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then
            Else
                ' The explosives list is only checked for presence; without a repository explosive
                ' list the command does nothing.
                Dim explosives = _globalSettings?.ActiveRepository?.Explosives?.Items()
                If explosives Is Nothing Then
                    Return
                End If

                Dim charges As IEnumerable(Of Charge) = From row In rows Select row.AssociatedCharge
                If charges.Any Then
                    ' The unit comes from the length column settings and the project's metric
                    ' flag, both read without a separate check.
                    Dim unitId = Settings.ChargeLengthColumnSettings.GetUnit(Settings.Units, _globalSettings.ActiveProject.Metric, 1, 3)
                    Dim selectedUnit = CType(unitId, Length.Unit)
                    Dim lengthString = DialogFactory.InputBox(String.Format(My.Resources.UI_Strings.str_Enter_Desired_Length, Length.getName(selectedUnit)), My.Resources.UI_Strings.str_Charge_Length, "", False)
                    Dim newLength As Double
                    If Not String.IsNullOrEmpty(lengthString) AndAlso Double.TryParse(lengthString, newLength) Then
                        If unitId <> 1 Then
                            newLength = Length.Convert(newLength, selectedUnit, Length.Unit.UnitOfMeters)
                        End If

                        _globalSettings.Actions.UpdateChargeLength(charges.ToList, newLength, Nothing, Me.Settings.PromptToKeepManualEdits, unitId, 3, False)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prompts for one toe value and applies it to the rows' charges, with the same checks and
    ''' conversion as the length command.
    ''' </summary>
    Public Sub UpdateChargeToes(Optional rows As List(Of ChargeGridBindingRow) = Nothing)
        If rows Is Nothing Then
            rows = SelectedRows
        End If

        If rows Is Nothing Then
        Else
            If _globalSettings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then
            Else
                Dim explosives = _globalSettings?.ActiveRepository?.Explosives?.Items()
                If explosives Is Nothing Then
                    Return
                End If

                Dim charges As IEnumerable(Of Charge) = From row In rows Select row.AssociatedCharge
                If charges.Any Then
                    Dim unitId = Settings.ChargeToeColumnSettings.GetUnit(Settings.Units, _globalSettings.ActiveProject.Metric, 1, 3)
                    Dim selectedUnit = CType(unitId, Length.Unit)
                    Dim toeString = DialogFactory.InputBox(String.Format(My.Resources.UI_Strings.str_Enter_Desired_Toe, Length.getName(selectedUnit)), My.Resources.UI_Strings.str_Charge_Toe, "", False)
                    Dim toe As Double
                    If Not String.IsNullOrEmpty(toeString) AndAlso Double.TryParse(toeString, toe) Then
                        If unitId <> 1 Then
                            toe = Length.Convert(toe, selectedUnit, Length.Unit.UnitOfMeters)
                        End If

                        _globalSettings.Actions.UpdateChargeToe(charges.ToList, toe, Nothing, Me.Settings.PromptToKeepManualEdits, unitId, 3, False)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prompts for one diameter in a unit chosen from the grid's unit mode and applies it to the
    ''' rows' charges.
    ''' </summary>
    Public Sub UpdateChargeDiameters(Optional rows As List(Of ChargeGridBindingRow) = Nothing)
        If rows Is Nothing Then
            rows = SelectedRows
        End If

        If rows Is Nothing Then
        Else
            If _globalSettings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then
            Else
                Dim charges As IEnumerable(Of Charge) = From row In rows Select row.AssociatedCharge
                If charges.Any Then
                    ' Millimeters are used unless the unit mode selects inches or a
                    ' column-specific unit.
                    Dim diameterUnit As Length.Unit = Length.Unit.UnitOfMillimeters
                    ' Example: Project mode on a non-metric project, or Imperial mode, gives
                    ' inches; Project mode on a metric project keeps millimeters.
                    If (Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Project AndAlso Not _globalSettings.ActiveProject.Metric) OrElse Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Imperial Then
                        diameterUnit = Length.Unit.UnitOfInches
                    End If
                    ' ColumnSpecific overrides both cases above with the diameter column's own
                    ' unit.
                    If Me.Settings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.ColumnSpecific Then
                        diameterUnit = CType(Me.Settings.ChargeDiameterColumnSettings.Unit, Length.Unit)
                    End If
                    Dim diameterString = DialogFactory.InputBox(String.Format(My.Resources.UI_Strings.str_Enter_Desired_Diameter_Value, Length.getName(diameterUnit)), My.Resources.UI_Strings.str_Charge_Diameter, "", False)
                    Dim diameter As Double
                    If Not String.IsNullOrEmpty(diameterString) AndAlso Double.TryParse(diameterString, diameter) Then
                        ' Unlike the other prompts, the test is against the meters unit itself, so
                        ' any unit other than meters is converted.
                        If diameterUnit <> Length.Unit.UnitOfMeters Then
                            diameter = Length.Convert(diameter, diameterUnit, Length.Unit.UnitOfMeters)
                        End If

                        ' The chosen unit is passed as its integer value, so the action layer gets
                        ' the unit the user typed in.
                        _globalSettings.Actions.UpdateChargeDiameter(charges.ToList, diameter, Nothing, Me.Settings.PromptToKeepManualEdits, CInt(diameterUnit), 3, False)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick one explosive from the active repository and applies it to all charges of
    ''' the rows.
    ''' </summary>
    Public Sub UpdateChargeExplosives(Optional rows As List(Of ChargeGridBindingRow) = Nothing)
        If rows Is Nothing Then
            rows = SelectedRows
        End If

        If rows Is Nothing Then
        Else
            If _globalSettings?.Actions Is Nothing OrElse Me.Settings Is Nothing Then
            Else
                Dim explosives = _globalSettings?.ActiveRepository?.Explosives?.Items()
                If explosives Is Nothing Then
                    Return
                End If

                Dim charges As IEnumerable(Of Charge) = From row In rows Select row.AssociatedCharge
                If charges.Any Then
                    ' The selector lists every repository explosive and shows values by the
                    ' project's metric flag.
                    Dim itemSelectorForm = New ExplosiveSelector(_globalSettings.ActiveRepository.Explosives.Items().ToList(), _globalSettings.ActiveProject.Metric)
                    Dim res = itemSelectorForm.ShowDialog()
                    ' Any result other than OK leaves the charges unchanged.
                    If res = System.Windows.Forms.DialogResult.OK Then
                        _globalSettings.Actions.UpdateChargeExplosive(charges.ToList, Nothing, itemSelectorForm.SelectedExplosive, Me.Settings.PromptToKeepManualEdits)
                    End If
                End If
            End If
        End If
    End Sub
End Class
