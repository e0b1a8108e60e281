Imports System.ComponentModel
Imports System.Collections.Specialized
Imports calmeZo.UI.Controls.Dialogs
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

''' <summary>
''' The holes table's model: one row per hole of the active ring and one for its slot, in their order
''' across the ring, with the settings of the active project's hole grid. Cells edited in the grid are
''' queued and written to the holes through the hole commands once the edit closes.
''' </summary>
Public Class HoleGridViewModel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' In this class it is raised only for Settings, once a project's grid settings are taken up,
    ''' and for Units, when the settings object reports a change named Units.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private ReadOnly _globalSettings As GlobalSettings
    Private ReadOnly _parent As Control
    ''' <summary>
    ''' Grid edits waiting to be applied. PerformPendingActions runs each closure once, and it
    ''' copies and clears the list first, so an action queued while a run is under way waits for the
    ''' next call.
    ''' </summary>
    Private ReadOnly _actions As New List(Of Action)
    ''' <summary>
    ''' Nothing when globalSettings or its InteractionObject is Nothing. The constructor then
    ''' subscribes to nothing and builds no rows, so Rows stays Nothing and Settings keeps the plain
    ''' defaults.
    ''' </summary>
    Private ReadOnly _interactionObject As ProjectInteractionObject

    Public Event SettingsChanged()
    Public Event RowsChanged()
    Public Event SelectedRowsChanged()
    Public Event SortingOrderUpdated()

    Public Sub New(globalSettings As GlobalSettings, parent As Control)
        _globalSettings = globalSettings
        _parent = parent
        _interactionObject = globalSettings?.InteractionObject
        ' Without an interaction object no model event will ever rebuild or refresh the rows.
        If _interactionObject Is Nothing Then Return
        AddHandler _interactionObject.ActiveProjectChanged, AddressOf UpdateGridSettings
        AddHandler _interactionObject.ActiveRingChanged, AddressOf OnActiveRingChanged
        AddHandler _interactionObject.ActiveRingEntityHoleCollectionChanged, AddressOf OnHolesCollectionChanged
        ' A change to the charges is handled like a change to the hole list: all rows are built
        ' again.
        AddHandler _interactionObject.ActiveRingEntityChargeCollectionChanged, AddressOf OnHolesCollectionChanged
        ' Updated slot holes rebuild the rows in the same way as a change of active ring.
        AddHandler _interactionObject.ActiveRingentitySlotHolesUpdated, AddressOf OnActiveRingChanged
        AddHandler _interactionObject.HoleInActiveRingPropertyChanged, AddressOf OnHolePropertyChanged
        AddHandler _interactionObject.ActiveHoleChanged, AddressOf OnActiveHoleChanged
        ' Takes the project's grid settings and builds the first rows, so both exist before any
        ' model event arrives.
        UpdateGridSettings(Me)
    End Sub

    Public ReadOnly Property ActiveObjects As ProjectInteractionObject
        Get
            Return _interactionObject
        End Get
    End Property

    Public ReadOnly Property Settings As HoleGridDisplaySettings
        Get
            Return _settings
        End Get
    End Property
    ' Plain defaults until a project brings its own grid settings.
    Private _settings As New HoleGridDisplaySettings

    ''' <summary>
    ''' Reads Project when there are no settings. A set without settings does nothing.
    ''' </summary>
    Public Property Units As CalteNor.AwesomeGridEnumerations.GridUnits
        Get
            If _settings Is Nothing Then Return CalteNor.AwesomeGridEnumerations.GridUnits.Project
            Return _settings.Units
        End Get
        Set(value As CalteNor.AwesomeGridEnumerations.GridUnits)
            If _settings IsNot Nothing Then _settings.Units = value
        End Set
    End Property

    Public Property Rows As BindingList(Of HoleGridAbstractRow)
        Get
            Return _rows
        End Get
        Private Set(value As BindingList(Of HoleGridAbstractRow))
            ' The row edit handlers move from the old list to the new one, so rows that are no
            ' longer shown stop queuing edits.
            If _rows IsNot Nothing Then UpdateObservedCollection(_rows, False)
            _rows = value
            If _rows IsNot Nothing Then UpdateObservedCollection(_rows, True)
            ' Raised on every set, even when the new list is the same instance.
            RaiseEvent RowsChanged()
        End Set
    End Property
    Private _rows As BindingList(Of HoleGridAbstractRow)

    Public Property SelectedRows As List(Of HoleGridAbstractRow)
        Get
            Return _selectedRows
        End Get
        Set(value As List(Of HoleGridAbstractRow))
            ' The list is replaced as a whole rather than changed in place, because only this
            ' setter raises SelectedRowsChanged. The value may be Nothing; SelectedHoles allows
            ' for that.
            _selectedRows = value
            RaiseEvent SelectedRowsChanged()
        End Set
    End Property
    Private _selectedRows As New List(Of HoleGridAbstractRow)

    ''' <summary>
    ''' 1 (ascending) when the theme sorts hole listings clockwise or is missing, else -1.
    ''' </summary>
    Public Function GetOrderColumnSortDirection() As Integer
        ' With no settings object or no theme, the order column sorts ascending.
        If _globalSettings Is Nothing OrElse _globalSettings.Theme Is Nothing Then Return 1
        Return If(_globalSettings.Theme.SortHoleListingsTableCW, 1, -1)
    End Function

#Region "Rows"

    Private Sub PopulateRowCollection()
        Dim rowList As New List(Of HoleGridAbstractRow)
        Dim entity = _interactionObject?.ActiveRingEntity
        ' With no active ring, or a ring entity without a ring, rowList stays empty and Rows
        ' becomes an empty list rather than Nothing.
        If entity IsNot Nothing AndAlso entity.Ring IsNot Nothing Then
            Dim items As New List(Of Object)
            items.AddRange(entity.Ring.Holes.ToList())
            ' The slot joins the holes as one more item, so that holes and slot share a single
            ' order.
            If entity.Ring.Slot IsNot Nothing Then items.Add(entity.Ring.Slot)
            ' The comparer built for the active entity decides the order across the ring.
            ' Everything after this step, including order numbers and spacings, depends on it.
            items.Sort(New RingEntityItemPositionComparer(entity))
            For Each item In items
                If TypeOf item Is Hole Then
                    rowList.Add(New HoleGridHoleRow(CType(item, Hole), entity))
                ElseIf TypeOf item Is Slot Then
                    rowList.Add(New HoleGridSlotRow(CType(item, Slot), entity))
                End If
            Next
        End If

        ' Order indices count from 1 and the slot row takes a number like a hole: three holes and
        ' a slot get 1 to 4 in sorted order.
        For i = 0 To rowList.Count - 1
            rowList(i).UpdateOrderIndex(i + 1)
            rowList(i).UpdateHoleGridRowProperties()
        Next
        ' Spacings are measured between rows that sit next to each other, so this step has to
        ' follow the sort.
        UpdateSpacings(rowList)

        ' Assigning Rows goes through its setter, which unsubscribes the old rows, subscribes the
        ' new ones and raises RowsChanged. The selection is set after this.
        Me.Rows = New BindingList(Of HoleGridAbstractRow)(rowList)
        ' Every rebuild drops any selection of several rows and leaves only the active hole's row
        ' selected.
        SelectActiveHoleRow()
    End Sub

    ''' <summary>
    ''' Collar and toe spacings are the distances to the neighbouring rows' collars and toes; the first
    ''' row has no previous and the last no next spacing (NaN).
    ''' </summary>
    Private Shared Sub UpdateSpacings(rowList As List(Of HoleGridAbstractRow))
        ' Example with rows A, B, C: B's previous spacing is the distance from A to B and its next
        ' spacing the distance from B to C. A has no previous spacing and C no next spacing, so
        ' both are NaN.
        For i = 0 To rowList.Count - 1
            Dim prev = If(i > 0, rowList(i - 1), Nothing)
            Dim nxt = If(i < rowList.Count - 1, rowList(i + 1), Nothing)
            rowList(i).UpdateCollarSpacingPrevious(Spacing(rowList(i), prev, True))
            rowList(i).UpdateCollarSpacingNext(Spacing(rowList(i), nxt, True))
            rowList(i).UpdateToeSpacingPrevious(Spacing(rowList(i), prev, False))
            rowList(i).UpdateToeSpacingNext(Spacing(rowList(i), nxt, False))
        Next
    End Sub

    ''' <summary>
    ''' The result is also NaN when either row has neither a slot nor a hole, or when its point is
    ''' Nothing.
    ''' </summary>
    Private Shared Function Spacing(row As HoleGridAbstractRow, other As HoleGridAbstractRow, atCollar As Boolean) As Double
        Dim a = RowPoint(row, atCollar)
        Dim b = RowPoint(other, atCollar)
        If a Is Nothing OrElse b Is Nothing Then Return Double.NaN
        Return a.distanceTo(b)
    End Function

    Private Shared Function RowPoint(row As HoleGridAbstractRow, atCollar As Boolean) As UUBase.Common.Math.Geometry.Point3
        If row Is Nothing Then Return Nothing
        ' The slot is checked first, so a row that has both a slot and a hole is measured as a
        ' slot. At the collar end that means the average of the slot's collar coordinates; at the
        ' toe end, its Toe.
        If row.AssociatedSlot IsNot Nothing Then Return If(atCollar, row.AssociatedSlot.GetAverageCollarCoordinate(), row.AssociatedSlot.Toe)
        If row.AssociatedHole IsNot Nothing Then Return If(atCollar, row.AssociatedHole.Collar, row.AssociatedHole.Toe)
        Return Nothing
    End Function

    ''' <summary>
    ''' The same row objects are kept, so no handlers are moved and RowsChanged is not raised.
    ''' Spacings are worked out again because one hole's new collar or toe changes the spacings of
    ''' its neighbours too.
    ''' </summary>
    Private Sub RefreshRowValues()
        If _rows Is Nothing Then Return
        For Each row In _rows
            row.UpdateHoleGridRowProperties()
            row.RefreshReadonly()
        Next
        UpdateSpacings(_rows.ToList())
    End Sub

    Private Sub SelectActiveHoleRow()
        ' The True argument is passed to the interaction object's ActiveHole as it stands.
        Dim activeHole = _interactionObject?.ActiveHole(True)
        Dim selected As New List(Of HoleGridAbstractRow)
        If activeHole IsNot Nothing AndAlso _rows IsNot Nothing Then
            ' Rows are matched to the active hole by reference. With no active hole, or no rows,
            ' the selection is emptied.
            selected.AddRange(From r In _rows Where r.AssociatedHole Is activeHole)
        End If
        Me.SelectedRows = selected
    End Sub

    Private Sub UpdateObservedCollection(rowList As BindingList(Of HoleGridAbstractRow), subscribe As Boolean)
        For Each row In rowList
            ' Empty entries in the list are skipped both when subscribing and when unsubscribing.
            If row Is Nothing Then Continue For
            If subscribe Then
                AddHandler row.NameChangedInGrid, AddressOf OnRowNameChanged
                AddHandler row.LengthValueChangedInGrid, AddressOf OnRowLengthChanged
                AddHandler row.DiameterValueChangedInGrid, AddressOf OnRowDiameterChanged
                AddHandler row.BreakthroughValueChangedInGrid, AddressOf OnRowBreakthroughChanged
                AddHandler row.RotationValueChangedInGrid, AddressOf OnRowRotationChanged
                AddHandler row.TiltValueChangedInGrid, AddressOf OnRowTiltChanged
                AddHandler row.HorizontalPivotOffsetValueChangedInGrid, AddressOf OnRowHorizontalPivotOffsetChanged
                AddHandler row.CollarOffsetValueChangedInGrid, AddressOf OnRowCollarOffsetChanged
                AddHandler row.ToeOffsetValueChangedInGrid, AddressOf OnRowToeOffsetChanged
                AddHandler row.CommentsValueChangedInGrid, AddressOf OnRowCommentsChanged
                AddHandler row.RodCountValueChangedInGrid, AddressOf OnRowRodCountChanged
                AddHandler row.CollarSpacingPreviousValueChangedInGrid, AddressOf OnRowCollarSpacingPreviousChanged
                AddHandler row.CollarSpacingNextValueChangedInGrid, AddressOf OnRowCollarSpacingNextChanged
                AddHandler row.ToeSpacingPreviousValueChangedInGrid, AddressOf OnRowToeSpacingPreviousChanged
                AddHandler row.ToeSpacingNextValueChangedInGrid, AddressOf OnRowToeSpacingNextChanged
            Else
                ' This list must name exactly the same fifteen handlers as the AddHandler block. A
                ' handler left out here would stay attached to an old row and keep queuing edits
                ' against its hole.
                RemoveHandler row.NameChangedInGrid, AddressOf OnRowNameChanged
                RemoveHandler row.LengthValueChangedInGrid, AddressOf OnRowLengthChanged
                RemoveHandler row.DiameterValueChangedInGrid, AddressOf OnRowDiameterChanged
                RemoveHandler row.BreakthroughValueChangedInGrid, AddressOf OnRowBreakthroughChanged
                RemoveHandler row.RotationValueChangedInGrid, AddressOf OnRowRotationChanged
                RemoveHandler row.TiltValueChangedInGrid, AddressOf OnRowTiltChanged
                RemoveHandler row.HorizontalPivotOffsetValueChangedInGrid, AddressOf OnRowHorizontalPivotOffsetChanged
                RemoveHandler row.CollarOffsetValueChangedInGrid, AddressOf OnRowCollarOffsetChanged
                RemoveHandler row.ToeOffsetValueChangedInGrid, AddressOf OnRowToeOffsetChanged
                RemoveHandler row.CommentsValueChangedInGrid, AddressOf OnRowCommentsChanged
                RemoveHandler row.RodCountValueChangedInGrid, AddressOf OnRowRodCountChanged
                RemoveHandler row.CollarSpacingPreviousValueChangedInGrid, AddressOf OnRowCollarSpacingPreviousChanged
                RemoveHandler row.CollarSpacingNextValueChangedInGrid, AddressOf OnRowCollarSpacingNextChanged
                RemoveHandler row.ToeSpacingPreviousValueChangedInGrid, AddressOf OnRowToeSpacingPreviousChanged
                RemoveHandler row.ToeSpacingNextValueChangedInGrid, AddressOf OnRowToeSpacingNextChanged
            End If
        Next
    End Sub

#End Region

#Region "Edits"

    ''' <summary>The hole row that raised an edit (slot rows have no hole and are ignored).</summary>
    Private Shared Function EditedHoleRow(sender As Object) As HoleGridAbstractRow
        Dim row = TryCast(sender, HoleGridAbstractRow)
        ' A row with a slot is ignored even if it also has a hole, matching the way RowPoint
        ' treats such a row as a slot.
        If row Is Nothing OrElse row.AssociatedHole Is Nothing OrElse row.AssociatedSlot IsNot Nothing Then Return Nothing
        Return row
    End Function

    Private Function NeighbourHole(row As HoleGridAbstractRow, offset As Integer) As Hole
        If _rows Is Nothing Then Return Nothing
        ' Offset -1 gives the previous row and 1 the next one.
        Dim i = _rows.IndexOf(row) + offset
        ' Past either end there is no neighbour. Otherwise the neighbouring row's AssociatedHole
        ' is returned, and that may itself be Nothing.
        If i < 0 OrElse i >= _rows.Count Then Return Nothing
        Return _rows(i).AssociatedHole
    End Function

    Private ReadOnly Property PromptToKeep As Boolean
        Get
            Return _settings IsNot Nothing AndAlso _settings.PromptToKeepManualEdits
        End Get
    End Property

    Private Sub QueueCommand(command As UUBase.Commands.IUndoableCommand, formatter As UUBase.Commands.IErrorCodeMessageFormatter)
        ' The command is built when the edit is queued, but PromptToKeep is read inside the
        ' closure. The keep-edits setting in force when the queue runs is the one that applies.
        _actions.Add(Sub() Commands.ExecuteCommandPromptForKeepChanges.Execute(command, _parent, PromptToKeep, formatter))
    End Sub

    Private Sub OnRowNameChanged(sender As Object, newValue As String)
        Dim row = EditedHoleRow(sender)
        If row Is Nothing Then Return
        ' Like every handler below, this one only queues. The hole is unchanged until
        ' PerformPendingActions runs.
        QueueCommand(New Commands.Holes.UpdateHoleNameCommand(row.AssociatedHole, row.AssociatedRingEntity, newValue), New HoleNameCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowCommentsChanged(sender As Object, newValue As String)
        Dim row = EditedHoleRow(sender)
        If row Is Nothing Then Return
        QueueCommand(New Commands.Holes.UpdateHoleCommentCommand(row.AssociatedHole, row.AssociatedRingEntity, newValue), New HoleCommentCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowDiameterChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        If row Is Nothing Then Return
        QueueCommand(New Commands.Holes.UpdateHoleDiameterCommand(row.AssociatedHole, row.AssociatedRingEntity, newValue), New HoleDiameterCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowRotationChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        If row Is Nothing Then Return
        QueueCommand(New Commands.Holes.UpdateHoleRotationCommand(row.AssociatedHole, row.AssociatedRingEntity, newValue), New HoleRotationCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowTiltChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        If row Is Nothing Then Return
        QueueCommand(New Commands.Holes.UpdateHoleTiltCommand(row.AssociatedHole, row.AssociatedRingEntity, newValue), New HoleTiltCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowHorizontalPivotOffsetChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        If row Is Nothing Then Return
        QueueCommand(New Commands.Holes.UpdateHoleHorizontalPivotOffsetCommand(row.AssociatedHole, row.AssociatedRingEntity, newValue), New HoleHorizontalPivotOffsetCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowCollarOffsetChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        If row Is Nothing Then Return
        QueueCommand(New Commands.Holes.UpdateHoleCollarOffsetCommand(row.AssociatedHole, row.AssociatedRingEntity, newValue), New HoleCollarOffsetCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowToeOffsetChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        If row Is Nothing Then Return
        QueueCommand(New Commands.Holes.UpdateHoleToeOffsetCommand(row.AssociatedHole, row.AssociatedRingEntity, newValue), New HoleToeOffsetCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowCollarSpacingPreviousChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        ' A spacing edit needs a neighbouring hole: an edit to the first row's previous spacing or
        ' the last row's next spacing is dropped.
        Dim other = If(row Is Nothing, Nothing, NeighbourHole(row, -1))
        If other Is Nothing Then Return
        ' The neighbour hole is passed along so the command knows which distance the new value
        ' sets.
        QueueCommand(New Commands.Holes.UpdateHoleCollarSpacingPreviousCommand(row.AssociatedHole, row.AssociatedRingEntity, other, newValue), New HoleCollarSpacingPreviousCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowCollarSpacingNextChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        Dim other = If(row Is Nothing, Nothing, NeighbourHole(row, 1))
        If other Is Nothing Then Return
        QueueCommand(New Commands.Holes.UpdateHoleCollarSpacingNextCommand(row.AssociatedHole, row.AssociatedRingEntity, other, newValue), New HoleCollarSpacingNextCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowToeSpacingPreviousChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        Dim other = If(row Is Nothing, Nothing, NeighbourHole(row, -1))
        If other Is Nothing Then Return
        QueueCommand(New Commands.Holes.UpdateHoleToeSpacingPreviousCommand(row.AssociatedHole, row.AssociatedRingEntity, other, newValue), New HoleToeSpacingPreviousCommandErrorMessageFormatter())
    End Sub

    Private Sub OnRowToeSpacingNextChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        Dim other = If(row Is Nothing, Nothing, NeighbourHole(row, 1))
        If other Is Nothing Then Return
        QueueCommand(New Commands.Holes.UpdateHoleToeSpacingNextCommand(row.AssociatedHole, row.AssociatedRingEntity, other, newValue), New HoleToeSpacingNextCommandErrorMessageFormatter())
    End Sub

    ''' <summary>No hole command changes the length: the hole is lengthened or shortened at its toe.</summary>
    Private Sub OnRowLengthChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        ' Not (newValue > 0) rejects zero, negative values and NaN alike.
        If row Is Nothing OrElse Not (newValue > 0) Then Return
        Dim hole = row.AssociatedHole
        ' This goes straight to the hole at run time, without the command path with its keep-edits
        ' prompt and error formatter.
        _actions.Add(Sub() hole.UpdateLength(newValue))
    End Sub

    ''' <summary>A rod count sets the length to that many rods of the ring set's drill.</summary>
    Private Sub OnRowRodCountChanged(sender As Object, newValue As Double)
        Dim row = EditedHoleRow(sender)
        ' The rod length comes from the drill of the row's own ring set. When there is no ring set
        ' or no drill it is 0, and the edit is dropped.
        Dim rodLength = If(row?.AssociatedRingEntity?.RingSet?.Drill Is Nothing, 0.0, row.AssociatedRingEntity.RingSet.Drill.RodLength)
        If row Is Nothing OrElse Not (rodLength > 0) OrElse Not (newValue > 0) Then Return
        Dim hole = row.AssociatedHole
        ' Example: 10 rods with a rod length of 1.8 give a length of 18.
        _actions.Add(Sub() hole.UpdateLength(newValue * rodLength))
    End Sub

    Private Sub OnRowBreakthroughChanged(sender As Object, newValue As Boolean)
        Dim row = EditedHoleRow(sender)
        If row Is Nothing Then Return
        Dim hole = row.AssociatedHole
        ' Like the length edits, the breakthrough flag is written to the hole directly when the
        ' queue runs.
        _actions.Add(Sub() hole.Breakthrough = newValue)
    End Sub

    ''' <summary>
    ''' Runs the queued edits in the order they were made, once each, then reads the rows' values again.
    ''' </summary>
    Public Sub PerformPendingActions()
        If _actions.Count = 0 Then Return
        ' A snapshot is taken first, so that actions queued while these run are neither lost nor
        ' run twice.
        Dim pending = _actions.ToList()
        _actions.Clear()
        For Each action In pending
            action.Invoke()
        Next
        ' Row values are read back once, after all queued edits have run, rather than after each
        ' edit.
        RefreshRowValues()
    End Sub

    Private ReadOnly Property SelectedHoles As List(Of Hole)
        Get
            If _selectedRows Is Nothing Then Return New List(Of Hole)
            ' Slot rows and rows without a hole are left out, so these bulk edits reach holes
            ' only.
            Return (From r In _selectedRows Where r.AssociatedHole IsNot Nothing AndAlso r.AssociatedSlot Is Nothing
                    Select r.AssociatedHole).ToList()
        End Get
    End Property

    ''' <summary>Asks one length (in the length column's unit) and gives it to the selected holes.</summary>
    Public Sub UpdateLengths()
        Dim holes = SelectedHoles
        If holes.Count = 0 OrElse _settings Is Nothing Then Return
        ' Treated as metric when there is no active project.
        Dim isMetric = _globalSettings?.ActiveProject Is Nothing OrElse _globalSettings.ActiveProject.Metric
        ' The arguments 1 and 3 are passed to GetUnit as they stand. The returned id 1 is then
        ' taken to need no conversion.
        Dim unitId = _settings.LengthColumnSettings.GetUnit(_settings.Units, isMetric, 1, 3)
        Dim selectedUnit = CType(unitId, Length.Unit)
        Dim lengthString = DialogFactory.InputBox(String.Format(My.Resources.UI_Strings.str_Enter_Desired_Length, Length.getName(selectedUnit)), My.Resources.UI_Strings.str_Hole_Length, "", False)
        Dim newLength As Double
        ' A cancelled prompt or text that does not parse leaves every hole unchanged. Parsing
        ' follows the current culture.
        If String.IsNullOrEmpty(lengthString) OrElse Not Double.TryParse(lengthString, newLength) Then Return
        ' A length entered in any unit other than id 1 is converted to metres before it is checked
        ' and applied.
        If unitId <> 1 Then newLength = Length.Convert(newLength, selectedUnit, Length.Unit.UnitOfMeters)
        ' The check runs after conversion, so zero, negative values and NaN are rejected in every
        ' unit.
        If Not (newLength > 0) Then Return
        For Each hole In holes
            ' Unlike grid edits, these changes are applied at once rather than queued. The rows
            ' are refreshed only once, after the loop.
            hole.UpdateLength(newLength)
        Next
        RefreshRowValues()
    End Sub

    ''' <summary>Asks one rod count and sets the selected holes to that many rods of the drill.</summary>
    Public Sub UpdateLengthsThroughRodCount()
        Dim holes = SelectedHoles
        ' This uses the active stope's drill, whereas a rod count edited in the grid uses the
        ' row's ring set drill.
        Dim drill = _interactionObject?.ActiveStope?.Drill
        If holes.Count = 0 OrElse drill Is Nothing OrElse Not (drill.RodLength > 0) Then Return
        Dim countString = DialogFactory.InputBox(My.Resources.UI_Strings.str_Rod_Count, My.Resources.UI_Strings.str_Rod_Count, "", False)
        Dim rodCount As Double
        ' Fractional counts are accepted: 2.5 rods with a rod length of 3 give 7.5.
        If String.IsNullOrEmpty(countString) OrElse Not Double.TryParse(countString, rodCount) OrElse Not (rodCount > 0) Then Return
        For Each hole In holes
            hole.UpdateLength(rodCount * drill.RodLength)
        Next
        RefreshRowValues()
    End Sub

    ''' <summary>
    ''' Nothing guards against an empty selection: the loop just does nothing and the rows are still
    ''' refreshed.
    ''' </summary>
    Public Sub UpdateBreakthroughValues(value As Boolean)
        For Each hole In SelectedHoles
            hole.Breakthrough = value
        Next
        RefreshRowValues()
    End Sub

#End Region

#Region "Settings"

    Private Sub UpdateGridSettings(sender As Object)
        ' Unhooked first, so the previous project's settings no longer raise SettingsChanged here.
        If _settings IsNot Nothing Then RemoveHandler _settings.PropertyChanged, AddressOf OnSettingsPropertyChanged
        ' When the new project has no display settings, the previous settings object stays in use.
        If _interactionObject?.ActiveProject?.DisplaySettings IsNot Nothing Then
            _settings = _interactionObject.ActiveProject.DisplaySettings.HoleLayoutGrid
        End If
        If _settings IsNot Nothing Then AddHandler _settings.PropertyChanged, AddressOf OnSettingsPropertyChanged
        ' A project change rebuilds the rows as well, since the active ring may belong to the new
        ' project.
        PopulateRowCollection()
        OnPropertyChanged(NameOf(Settings))
        RaiseEvent SettingsChanged()
    End Sub

    Private Sub OnSettingsPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Every settings change raises SettingsChanged, but only a change named Units is passed on
        ' through PropertyChanged.
        If e.PropertyName = NameOf(Units) Then OnPropertyChanged(NameOf(Units))
        RaiseEvent SettingsChanged()
    End Sub

    Public Sub OpenSettings(parent As Control)
        If _settings Is Nothing Then Return
        Dim settingsForm = New HoleGridDisplaySettingsForm(_globalSettings, _settings)
        ' Inside the main window the form is shown as a child form; for any other parent it is a
        ' modal dialog.
        If TypeOf parent Is Main Then
            CType(parent, Main).ShowChildForm(settingsForm)
        Else
            settingsForm.ShowDialog(parent)
        End If
    End Sub

    Public Sub OpenHelpFile()
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_HOLES_GRID___SETTINGS)
    End Sub

    ''' <summary>Digits of every decimal column go down by one, not below 0.</summary>
    Public Sub DecreaseDecimalDigits()
        If _settings?.ColumnSettings Is Nothing Then Return
        For Each column In _settings.ColumnSettings.OfType(Of DecimalColumnDisplaySettings)()
            ' A column already at 0 digits stays at 0.
            If column.Digits > 0 Then column.Digits -= 1
        Next
    End Sub

    ''' <summary>Digits of every decimal column go up by one, at most 10.</summary>
    Public Sub IncreaseDecimalDigits()
        If _settings?.ColumnSettings Is Nothing Then Return
        For Each column In _settings.ColumnSettings.OfType(Of DecimalColumnDisplaySettings)()
            ' A column already at 10 digits stays at 10.
            If column.Digits < 10 Then column.Digits += 1
        Next
    End Sub

#End Region

#Region "Model events"

    Private Sub OnActiveRingChanged(sender As Object)
        PopulateRowCollection()
    End Sub

    ''' <summary>
    ''' Changes to the hole list and to the charges both rebuild every row, which also resets the
    ''' selection to the active hole's row.
    ''' </summary>
    Private Sub OnHolesCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        PopulateRowCollection()
    End Sub

    Private Sub OnHolePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' A hole property change refreshes values in place without re-sorting the rows.
        ' SortingOrderUpdated is raised every time so listeners can sort again.
        RefreshRowValues()
        RaiseEvent SortingOrderUpdated()
    End Sub

    Private Sub OnActiveHoleChanged(sender As Object)
        ' A change of active hole replaces the whole selection with that hole's row.
        SelectActiveHoleRow()
    End Sub

#End Region

End Class
