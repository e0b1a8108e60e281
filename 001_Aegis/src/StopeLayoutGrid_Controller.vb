Imports System.ComponentModel
Imports UUBase
Imports Aegis.MoveRings

''' <summary>
''' Behind the stope layout grid: one StopeLayoutGrid_BindingRow per ring of the active stope (in
''' the ring set's order) with its name, azimuth, dump, distances from the ends of the reference
''' line and burdens to the neighbouring rings. An edit typed in a row is queued and applied by
''' PerformPendingActions once the cell is closed: names and angles go to the ring, distances and
''' burdens move rings along the reference line (MoveRingsCommand). The context menu's operations
''' act on the rings given.
''' </summary>
Public Class StopeLayoutGrid_Controller
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' _global can be Nothing; the properties below read it through null-conditional access.
    ''' </summary>
    Private ReadOnly _global As GlobalSettings
    Private ReadOnly _grid As StopeLayoutGrid
    ''' <summary>
    ''' Replaced as a whole by RebuildRows; row i holds the ring at position i of the ring set, and
    ''' the queued edits and IndexOfRing rely on that.
    ''' </summary>
    Private _rows As BindingList(Of StopeLayoutGrid_BindingRow)
    ''' <summary>
    ''' Edits waiting for PerformPendingActions, run in the order they were queued.
    ''' </summary>
    Private ReadOnly _pending As New List(Of Action)

    Public Sub New(globalSettings As GlobalSettings, grid As StopeLayoutGrid)
        _global = globalSettings
        _grid = grid
        ' A new stope and a new project both rebuild the rows through the same handler; with no
        ' interaction object the grid stays as first built.
        If InteractionObject IsNot Nothing Then
            AddHandler InteractionObject.ActiveStopeChanged, AddressOf OnActiveStopeChanged
            AddHandler InteractionObject.ActiveProjectChanged, AddressOf OnActiveStopeChanged
        End If
        ' Builds the first rows at once, so Rows is not Nothing after construction.
        RebuildRows()
    End Sub

    Public ReadOnly Property InteractionObject As ProjectInteractionObject
        Get
            Return _global?.InteractionObject
        End Get
    End Property

    ''' <summary>The active project's grid settings, or the stored defaults without a project.</summary>
    Public ReadOnly Property DisplaySettings As StopeLayoutGrid_Settings
        Get
            Dim project = _global?.ActiveProject
            If project IsNot Nothing AndAlso project.DisplaySettings IsNot Nothing Then Return project.DisplaySettings.StopeLayoutGrid
            ' Without a project the shared defaults are returned, so changing the digits then
            ' changes the stored defaults.
            Return GlobalSettings.DefaultObjectSettings.Project.StopeLayoutGrid
        End Get
    End Property

    ''' <summary>Replaced (with a PropertyChanged of Rows) whenever the stope or its rings change.</summary>
    Public ReadOnly Property Rows As BindingList(Of StopeLayoutGrid_BindingRow)
        Get
            Return _rows
        End Get
    End Property

    Private ReadOnly Property ActiveStope As RingSet
        Get
            Return InteractionObject?.ActiveStope
        End Get
    End Property

#Region "Rows"

    Private Sub OnActiveStopeChanged(sender As Object)
        ' Queued edits hold row indices and rings of the old stope, so they are dropped before the
        ' rows are rebuilt.
        _pending.Clear()
        RebuildRows()
    End Sub

    Private Sub RebuildRows()
        ' The old rows' handlers are removed first so rows no longer shown stop queueing edits.
        If _rows IsNot Nothing Then
            For Each row In _rows
                DetachRow(row)
            Next
        End If
        Dim rows As New BindingList(Of StopeLayoutGrid_BindingRow)
        Dim stope = ActiveStope
        If stope IsNot Nothing Then
            Dim index As Integer = 0
            For Each ringEntity As RingEntity In stope.RingEntities
                ' OrderedIndex records the ring's position in the ring set.
                Dim row As New StopeLayoutGrid_BindingRow(ringEntity) With {.OrderedIndex = index}
                AttachRow(row)
                rows.Add(row)
                index += 1
            Next
        End If
        _rows = rows
        ' Values are filled in before the Rows change is announced, so the grid binds to rows that
        ' already have their distances and burdens.
        RefreshDistances()
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Rows)))
    End Sub

    ''' <summary>
    ''' Distances from both ends of the reference line, and each ring's burden to the ring before
    ''' and after it (the difference of their distances; NaN for the first/last ring).
    ''' </summary>
    Private Sub RefreshDistances()
        Dim stope = ActiveStope
        If _rows Is Nothing OrElse stope Is Nothing Then Return
        Dim starts As New List(Of Double)
        For Each row In _rows
            Dim ringEntity = row.AssociatedRingEntity
            ' Each ring's distance from the start is kept to work out the burdens in the second
            ' pass.
            Dim fromStart As Double = RingEntityCalculations.GetDistanceFromBeginningOfReferenceLine(ringEntity, stope)
            row.UpdateNameValue(ringEntity.Id)
            row.UpdateAzimuthValue(ringEntity.Azimuth)
            row.UpdateDumpValue(ringEntity.Dump)
            row.UpdateDistanceFromBeginningOfReferenceLine(fromStart)
            row.UpdateDistanceFromEndOfReferenceLine(RingEntityCalculations.GetDistanceFromEndOfReferenceLine(ringEntity, stope))
            starts.Add(fromStart)
        Next
        For i As Integer = 0 To _rows.Count - 1
            ' Burdens are absolute differences of start distances; for starts 0, 3 and 7 the
            ' middle row gets 3 before and 4 after.
            _rows(i).UpdateBurdenPreviousValue(If(i > 0, Math.Abs(starts(i) - starts(i - 1)), Double.NaN))
            _rows(i).UpdateBurdenNextValue(If(i < _rows.Count - 1, Math.Abs(starts(i + 1) - starts(i)), Double.NaN))
            _rows(i).RefreshReadonly()
        Next
    End Sub

    Private Sub AttachRow(row As StopeLayoutGrid_BindingRow)
        ' The handlers take the ring entity as sender; the context menu methods call them with a
        ' ring directly.
        AddHandler row.NameChangedInGrid, AddressOf OnNameChanged
        AddHandler row.AzimuthChangedInGrid, AddressOf OnAzimuthChanged
        AddHandler row.DumpChangedInGrid, AddressOf OnDumpChanged
        AddHandler row.BurdenPreviousValueChangedInGrid, AddressOf OnBurdenPreviousChanged
        AddHandler row.BurdenNextValueChangedInGrid, AddressOf OnBurdenNextChanged
        AddHandler row.DistanceFromStartChangedInGrid, AddressOf OnDistanceFromStartChanged
        AddHandler row.DistanceFromEndChangedInGrid, AddressOf OnDistanceFromEndChanged
    End Sub

    Private Sub DetachRow(row As StopeLayoutGrid_BindingRow)
        ' Must mirror AttachRow exactly, or discarded rows keep a reference to the controller and
        ' keep queueing edits.
        RemoveHandler row.NameChangedInGrid, AddressOf OnNameChanged
        RemoveHandler row.AzimuthChangedInGrid, AddressOf OnAzimuthChanged
        RemoveHandler row.DumpChangedInGrid, AddressOf OnDumpChanged
        RemoveHandler row.BurdenPreviousValueChangedInGrid, AddressOf OnBurdenPreviousChanged
        RemoveHandler row.BurdenNextValueChangedInGrid, AddressOf OnBurdenNextChanged
        RemoveHandler row.DistanceFromStartChangedInGrid, AddressOf OnDistanceFromStartChanged
        RemoveHandler row.DistanceFromEndChangedInGrid, AddressOf OnDistanceFromEndChanged
    End Sub

#End Region

#Region "Edits typed in the grid"

    Private Sub OnNameChanged(sender As Object, newValue As String)
        Dim ringEntity = TryCast(sender, RingEntity)
        ' Blank names are ignored; the rename itself waits in the queue.
        If ringEntity Is Nothing OrElse String.IsNullOrWhiteSpace(newValue) Then Return
        _pending.Add(Sub() ringEntity.Id = newValue)
    End Sub

    Private Sub OnAzimuthChanged(sender As Object, newValue As Double)
        Dim ringEntity = TryCast(sender, RingEntity)
        ' NaN is treated as no value and queues nothing.
        If ringEntity Is Nothing OrElse Double.IsNaN(newValue) Then Return
        _pending.Add(Sub() ringEntity.Azimuth = newValue)
    End Sub

    Private Sub OnDumpChanged(sender As Object, newValue As Double)
        Dim ringEntity = TryCast(sender, RingEntity)
        If ringEntity Is Nothing OrElse Double.IsNaN(newValue) Then Return
        _pending.Add(Sub() ringEntity.Dump = newValue)
    End Sub

    ''' <summary>A new burden to the previous ring moves this ring and the rings after it.</summary>
    Private Sub OnBurdenPreviousChanged(sender As Object, newValue As Double)
        Dim index = IndexOfRing(TryCast(sender, RingEntity))
        ' The first ring has no previous ring, so index 0 and rings not in the grid (-1) are
        ' ignored.
        If index <= 0 OrElse Double.IsNaN(newValue) Then Return
        ' The gap is measured when the action runs, not when queued, so earlier queued moves
        ' count. With rings at start distances 0, 3 and 6, a new burden of 4 on the second ring
        ' gives delta 1 and moves the second and third rings one unit towards the end.
        _pending.Add(Sub() MoveRingsFrom(index, newValue - CurrentGap(index - 1, index)))
    End Sub

    ''' <summary>A new burden to the next ring moves the rings after this one.</summary>
    Private Sub OnBurdenNextChanged(sender As Object, newValue As Double)
        Dim index = IndexOfRing(TryCast(sender, RingEntity))
        ' The last ring has no next ring; the rings from index + 1 on are moved, so this ring
        ' stays where it is.
        If index < 0 OrElse index >= _rows.Count - 1 OrElse Double.IsNaN(newValue) Then Return
        _pending.Add(Sub() MoveRingsFrom(index + 1, newValue - CurrentGap(index, index + 1)))
    End Sub

    Private Sub OnDistanceFromStartChanged(sender As Object, newValue As Double)
        Dim ringEntity = TryCast(sender, RingEntity)
        If ringEntity Is Nothing OrElse Double.IsNaN(newValue) OrElse ActiveStope Is Nothing Then Return
        ' The delta is the new start distance minus the one at run time: from 2 to 5 gives +3,
        ' towards the end.
        _pending.Add(Sub() MoveRings({ringEntity}, newValue - RingEntityCalculations.GetDistanceFromBeginningOfReferenceLine(ringEntity, ActiveStope)))
    End Sub

    Private Sub OnDistanceFromEndChanged(sender As Object, newValue As Double)
        Dim ringEntity = TryCast(sender, RingEntity)
        If ringEntity Is Nothing OrElse Double.IsNaN(newValue) OrElse ActiveStope Is Nothing Then Return
        ' Reversed because the distance from the end shrinks as a ring moves towards the end: from
        ' 10 to 7 gives +3.
        _pending.Add(Sub() MoveRings({ringEntity}, RingEntityCalculations.GetDistanceFromEndOfReferenceLine(ringEntity, ActiveStope) - newValue))
    End Sub

    ''' <summary>Applies the queued edits in order, then shows the rings' new values.</summary>
    Public Sub PerformPendingActions()
        If _pending.Count = 0 Then Return
        ' The queue is copied and cleared before running, so it is empty afterwards even when an
        ' action throws.
        Dim actions = _pending.ToList()
        _pending.Clear()
        Try
            For Each action In actions
                action()
            Next
        Catch ex As Exception
            ' An exception stops the remaining actions and is shown as a warning over the grid;
            ' the values are refreshed in either case.
            MessageBox.Show(_grid, ex.Message, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        RefreshDistances()
    End Sub

    Private Function IndexOfRing(ringEntity As RingEntity) As Integer
        ' Returns -1 for Nothing, for no rows and for a ring not in the grid; rings are compared
        ' by reference.
        If ringEntity Is Nothing OrElse _rows Is Nothing Then Return -1
        For i As Integer = 0 To _rows.Count - 1
            If _rows(i).AssociatedRingEntity Is ringEntity Then Return i
        Next
        Return -1
    End Function

    Private Function CurrentGap(first As Integer, second As Integer) As Double
        Dim stope = ActiveStope
        ' The absolute difference, so the gap is positive whichever ring lies further along the
        ' line.
        Return Math.Abs(RingEntityCalculations.GetDistanceFromBeginningOfReferenceLine(_rows(second).AssociatedRingEntity, stope) -
                        RingEntityCalculations.GetDistanceFromBeginningOfReferenceLine(_rows(first).AssociatedRingEntity, stope))
    End Function

    Private Sub MoveRingsFrom(index As Integer, delta As Double)
        Dim rings As New List(Of RingEntity)
        ' Takes the ring at index and every ring after it in the grid, so the spacing among them
        ' is kept.
        For i As Integer = index To _rows.Count - 1
            rings.Add(_rows(i).AssociatedRingEntity)
        Next
        MoveRings(rings, delta)
    End Sub

    ''' <summary>Moves rings along the reference line: a positive delta towards its end.</summary>
    Private Sub MoveRings(rings As IEnumerable(Of RingEntity), delta As Double)
        ' A change below one millionth is treated as no move, so unchanged values run no command.
        If Math.Abs(delta) < 0.000001 Then Return
        ' The sign picks the direction and the command gets only the size.
        Dim direction = If(delta > 0, MeasureFrom.MoveToEndOfReferenceLine, MeasureFrom.MoveToStartOfReferenceLine)
        Dim command As New MoveRingsCommand(direction, Math.Abs(delta), rings.ToList())
        command.Execute()
    End Sub

#End Region

#Region "Context menu"

    Public Sub EditPreviousBurden(rings As List(Of RingEntity))
        ' Burdens exist only as row values, so AskLength reads them from the rings' rows.
        Dim value = AskLength(My.Resources.UI_Strings.str_Edit_Burden_Previous, rings, Function(r) r.BurdenPrevious)
        If Not value.HasValue Then Return
        ' In grid order, each queued move measures its gap after the moves before it, so every
        ' selected ring ends the same burden from its previous ring.
        For Each ringEntity In OrderedSelection(rings)
            OnBurdenPreviousChanged(ringEntity, value.Value)
        Next
        PerformPendingActions()
    End Sub

    Public Sub EditNextBurden(rings As List(Of RingEntity))
        Dim value = AskLength(My.Resources.UI_Strings.str_Edit_Burden_Next, rings, Function(r) r.BurdenNext)
        If Not value.HasValue Then Return
        For Each ringEntity In OrderedSelection(rings)
            OnBurdenNextChanged(ringEntity, value.Value)
        Next
        PerformPendingActions()
    End Sub

    Public Sub EditAzimuth(rings As List(Of RingEntity))
        Dim value = AskNumber(My.Resources.UI_Strings.str_Edit_Azimuths, rings, Function(r) r.Azimuth)
        If Not value.HasValue Then Return
        For Each ringEntity In OrderedSelection(rings)
            OnAzimuthChanged(ringEntity, value.Value)
        Next
        PerformPendingActions()
    End Sub

    Public Sub EditDump(rings As List(Of RingEntity))
        Dim value = AskNumber(My.Resources.UI_Strings.str_Edit_Dump_Angle, rings, Function(r) r.Dump)
        If Not value.HasValue Then Return
        For Each ringEntity In OrderedSelection(rings)
            OnDumpChanged(ringEntity, value.Value)
        Next
        PerformPendingActions()
    End Sub

    ''' <summary>A copy of the ring halfway between it and the ring before it (or one burden before the first).</summary>
    Public Sub AddRingBefore(ringEntity As RingEntity)
        AddRingNextTo(ringEntity, before:=True)
    End Sub

    ''' <summary>A copy of the ring halfway between it and the ring after it (or one burden after the last).</summary>
    Public Sub AddRingAfter(ringEntity As RingEntity)
        AddRingNextTo(ringEntity, before:=False)
    End Sub

    Private Sub AddRingNextTo(ringEntity As RingEntity, before As Boolean)
        Dim stope = ActiveStope
        Dim index = IndexOfRing(ringEntity)
        If stope Is Nothing OrElse index < 0 Then Return
        ' The neighbour is the ring on the side where the copy goes.
        Dim neighbour As Integer = If(before, index - 1, index + 1)
        Dim offset As Double
        ' With a neighbour on that side the copy goes halfway: between rings at 3 and 6 the offset
        ' is 1.5.
        If neighbour >= 0 AndAlso neighbour < _rows.Count Then
            offset = CurrentGap(Math.Min(index, neighbour), Math.Max(index, neighbour)) / 2
        ElseIf _rows.Count > 1 Then
            offset = CurrentGap(If(before, 0, index - 1), If(before, 1, index))
        Else
            ' A stope with a single ring gives no gap to copy, so nothing is added.
            Return
        End If
        Dim copy As New RingEntity(ringEntity.Ring.Clone())
        ' The copy is named after the ring, with _a for before or _b for after.
        copy.Id = String.Format("{0}_{1}", ringEntity.Id, If(before, "a", "b"))
        Dim command As New AddRingsToRingsetCommand({copy}, stope)
        command.Execute()
        ' The copy is added first, then moved by the offset, negative for before.
        MoveRings({copy}, If(before, -offset, offset))
        ' Rows are rebuilt so the new ring gets its row.
        RebuildRows()
    End Sub

    Public Sub Delete(rings As List(Of RingEntity))
        Dim stope = ActiveStope
        If stope Is Nothing OrElse rings Is Nothing OrElse rings.Count = 0 Then Return
        For Each ringEntity In rings
            ' Rings with locked holes or tied to a blast are skipped without notice; the others
            ' are removed from the ring set.
            If ringEntity.ContainsLockedHoles OrElse RingEntityAccessors.RingAssociatedWithBlast(ringEntity) Then Continue For
            stope.RingEntities.Remove(ringEntity)
        Next
        RebuildRows()
    End Sub

    ''' <summary>Merges the rings into the first of them (its name kept), through MergeRingsCommand.</summary>
    Public Sub Merge(rings As List(Of RingEntity))
        Dim stope = ActiveStope
        If stope Is Nothing OrElse rings Is Nothing OrElse rings.Count < 2 Then Return
        Dim ordered = OrderedSelection(rings)
        ' Ordering first makes the target the ring earliest in the grid, not the first one
        ' selected.
        Dim command As New MergeRingsCommand(stope, ordered, ordered(0), ordered(0).Id, False)
        Try
            command.Execute()
        Catch ex As Exception
            MessageBox.Show(_grid, ex.Message, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Rows are rebuilt even when the merge failed, so the grid matches whatever state the
        ' stope is in.
        RebuildRows()
    End Sub

    Public Sub IncreaseDecimalDigits()
        ' Digits are kept between 0 and 10.
        DisplaySettings.NumDecimalDigits = Math.Min(DisplaySettings.NumDecimalDigits + 1, 10)
    End Sub

    Public Sub DecreaseDecimalDigits()
        DisplaySettings.NumDecimalDigits = Math.Max(DisplaySettings.NumDecimalDigits - 1, 0)
    End Sub

    ''' <summary>The rings in the grid's order (ring set order), whatever order they were selected in.</summary>
    Private Function OrderedSelection(rings As List(Of RingEntity)) As List(Of RingEntity)
        If rings Is Nothing Then Return New List(Of RingEntity)
        ' Rings not in the grid are dropped.
        Return rings.Where(Function(r) IndexOfRing(r) >= 0).OrderBy(Function(r) IndexOfRing(r)).ToList()
    End Function

    Private Function AskLength(title As String, rings As List(Of RingEntity), current As Func(Of StopeLayoutGrid_BindingRow, Double)) As Double?
        Return AskNumber(title, rings, Function(r As RingEntity)
                                           Dim index = IndexOfRing(r)
                                           ' A ring missing from the grid yields NaN, which
                                           ' AskNumber offers as an empty field.
                                           Return If(index < 0, Double.NaN, current(_rows(index)))
                                       End Function)
    End Function

    ''' <summary>
    ''' Asks for one value for all the rings (the first ring's value offered); Nothing when
    ''' cancelled or not a number.
    ''' </summary>
    Private Function AskNumber(title As String, rings As List(Of RingEntity), current As Func(Of RingEntity, Double)) As Double?
        If rings Is Nothing OrElse rings.Count = 0 Then Return Nothing
        ' Only the first ring's value is proposed, even when the rings differ.
        Dim first As Double = current(rings(0))
        Dim proposal As String = If(Double.IsNaN(first), String.Empty, first.ToString(Globalization.CultureInfo.CurrentCulture))
        ' InputBox returns an empty string on cancel, which the next check turns into Nothing.
        Dim answer As String = Microsoft.VisualBasic.Interaction.InputBox(title, title, proposal)
        Dim value As Double
        ' Parsed in the current culture, so a comma decimal separator works where the culture uses
        ' one.
        If String.IsNullOrWhiteSpace(answer) OrElse Not Double.TryParse(answer, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, value) Then Return Nothing
        Return value
    End Function

#End Region

End Class
