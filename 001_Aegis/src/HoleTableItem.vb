' Builds a report table of holes, either for one ring or for every ring in a ring set, with
' optional totals. getRows collects the holes for the current context, optionally adds slot holes,
' sorts them by name, filters them by rotation angle and wraps each in a HoleTableRowModel. Each
' model then produces rows for the configured PerHoleTableHeader columns. Measure repopulates and
' measures the table once for each sibling ring or ring set before returning to the current one.
' Sort order, angle filter and the slot flag are saved after the base data in a versioned block,
' so reads and writes must use the same field order.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Sorting
Imports System.Drawing.Design
Imports Aegis.My.Resources

''' <summary>
''' Columns are PerHoleTableHeader instances held in the base _headers collection; getRows and
''' Headers_updated cast every header to that type.
''' </summary>
Public Class HoleTableItem
Inherits CustomTableWithTotalsItem

''' <summary>A table whose headers are its columns.</summary>
Public Sub New()
    MyBase.New(True)
End Sub

''' <summary>The table read from the stream (as the report page reads its items).</summary>
Public Sub New(inputStream As System.IO.Stream)
    ' Me.New() runs first, so the field initializers, including _CURRENT_VERSION = 3, are set
    ' before ReadFromStream checks the stream's version.
    Me.New()
    ReadFromStream(inputStream)
End Sub

''' <summary>
''' Keeps RoundTo at 1 for the four delay-related fields: any change to that property on such a
''' column is overwritten. Other fields and other properties pass through unchanged.
''' </summary>
Private Sub Headers_updated(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of TableHeader).ElementPropertyChangedEventArgs)
Dim header As PerHoleTableHeader = DirectCast(e.Element, PerHoleTableHeader)
' Returns early unless the column is DelayNumber, Delays, UniqueDelays or StartDelay.
If (header.ColumnValue <> PerHoleTableHeader.TableField.DelayNumber AndAlso header.ColumnValue <> PerHoleTableHeader.TableField.Delays AndAlso header.ColumnValue <> PerHoleTableHeader.TableField.UniqueDelays AndAlso header.ColumnValue <> PerHoleTableHeader.TableField.StartDelay) Then Return
If (e.PropertyName = NameOf(header.RoundTo)) Then
    header.RoundTo = 1
End If
End Sub
''' <summary>
''' The property grid edits this collection through PerHoleTableHeader.CollectionEditor.
''' </summary>
<Editor(GetType(PerHoleTableHeader.CollectionEditor), GetType(UITypeEditor))>
Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
Get
    Return _headers
End Get
End Property
''' <summary>
''' Only ReadFromStream assigns this here; it chooses the branch taken by getRows, getError and
''' Measure.
''' </summary>
Private _context As IReportItem.ItemContext
Public Overrides ReadOnly Property Context As IReportItem.ItemContext
Get
    Return _context
End Get
End Property
Public Overrides ReadOnly Property tableName As String
Get
    Return UI_Strings.str_Hole_Table
End Get
End Property
Private _RowFilterSetting As DevComponents.DotNetBar.PropertySettings
Private _HoleSortOrder As TableSortOptions.SortByOptions
Public Const PI_HOLE_SORT_ORDER As String = NameOf(HoleSortOrder)
''' <summary>
''' Each setter below returns early when the value is unchanged, so OnPropertyChanged fires only on
''' a real change, keyed by the NameOf-based PI_ constant.
''' </summary>
Public Property HoleSortOrder As TableSortOptions.SortByOptions
Get
    Return _HoleSortOrder
End Get
Set(ByVal Value As TableSortOptions.SortByOptions)
    If Value = _HoleSortOrder Then Exit Property
    _HoleSortOrder = Value
    OnPropertyChanged(PI_HOLE_SORT_ORDER)
End Set
End Property
Private _Filter As TableSortOptions.AngleFilter
Public Const PI_FILTER As String = NameOf(RowFilter)
Public Property RowFilter As TableSortOptions.AngleFilter
    Get
        Return _Filter
    End Get
    Set(value As TableSortOptions.AngleFilter)
        If value = _Filter Then Exit Property
        _Filter = value
        OnPropertyChanged(PI_FILTER)
    End Set
End Property
Private _ShowSlotHoles As Boolean
Public Const PI_SHOW_SLOT_HOLES As String = NameOf(ShowSlotHoles)
Public Property ShowSlotHoles() As Boolean
    Get
        Return _ShowSlotHoles
    End Get
    Set(value As Boolean)
        If value = _ShowSlotHoles Then Exit Property
        _ShowSlotHoles = value
        OnPropertyChanged(PI_SHOW_SLOT_HOLES)
    End Set
End Property
''' <summary>
''' Appends the three settings after the base list. Each is keyed by its PI_ constant, which equals
''' the property name.
''' </summary>
Protected Overrides Sub buildPropertySettingsList()
    MyBase.buildPropertySettingsList()
    Dim holeSort As New DevComponents.DotNetBar.PropertySettings(PI_HOLE_SORT_ORDER)
    holeSort.DisplayName = UI_Strings.str_Row_Sort_Order
    holeSort.Description = UI_Strings.str_This_option_controls_how_rows_in_the
    holeSort.Category = UI_Strings.str_Sorting
    Me._propertySettingsList.Add(holeSort)
    _RowFilterSetting = New DevComponents.DotNetBar.PropertySettings(PI_FILTER)
    _RowFilterSetting.DisplayName = UI_Strings.str_Filter_By_Hole_Angle
    _RowFilterSetting.Description = UI_Strings.str_This_option_controls_what_rows_will_be
    _RowFilterSetting.Category = UI_Strings.str_Filtering
    _propertySettingsList.Add(_RowFilterSetting)
    Dim showSlot As New DevComponents.DotNetBar.PropertySettings(PI_SHOW_SLOT_HOLES)
    showSlot.DisplayName = UI_Strings.str_Show_Slot_Holes
    showSlot.Description = UI_Strings.str_Show_slot_holes_along_with_the_other
    showSlot.Category = UI_Strings.str_Filtering
    _propertySettingsList.Add(showSlot)
End Sub
Protected _remoteDrillingModels As Dictionary(Of RingEntity, RemoteDrillingModel)
Public Const PI_REMOTE_DRILLING_MODEL As String = NameOf(RemoteDrillingModels)
''' <summary>
''' Write-only input read by getRows per ring entity; a missing map or a missing key gives that
''' ring's rows a Nothing model.
''' </summary>
Public WriteOnly Property RemoteDrillingModels As Dictionary(Of RingEntity, RemoteDrillingModel)
Set(value As Dictionary(Of RingEntity, RemoteDrillingModel))
    _remoteDrillingModels = value
    OnPropertyChanged(PI_REMOTE_DRILLING_MODEL)
End Set
End Property
''' <summary>
''' Looks up the UITypeEditor registered for the per-hole header collection type and edits _headers
''' in place, with a RuntimeServiceProvider as both context and provider.
''' </summary>
Public Overrides Sub LaunchEditor()
    Dim ce = DirectCast(ComponentModel.TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerHoleTableHeader)), GetType(UITypeEditor)), UITypeEditor)
    Dim ct = New RuntimeServiceProvider()
    ce.EditValue(ct, ct, _headers)
End Sub
''' <summary>
''' True when at least one column is per-deck; an empty sequence gives False.
''' </summary>
Public Function TableContainsChargeColumns(perHoleHeaders As IEnumerable(Of PerHoleTableHeader)) As Boolean
    Return perHoleHeaders.Any(Function(c As PerHoleTableHeader) c.isPerDeck())
End Function
''' <summary>
''' Returns Nothing when the ring (or ring set) or the project needed by the current context is
''' missing. Any other context adds no hole rows, leaving at most the totals row.
''' </summary>
Protected Overrides Function getRows() As String()()
    Dim rows As List(Of String())
    Dim custom_table_row_models As List(Of HoleTableRowModel)
    Dim table_columns As List(Of PerHoleTableHeader)
    Dim show_slot As Boolean
    Dim num_columns As Integer
    Dim ix As Integer
    Dim remote_drilling_model As RemoteDrillingModel
    Dim holes As List(Of Hole)

    rows = New List(Of String())
    custom_table_row_models = New List(Of HoleTableRowModel)
    table_columns = _headers.Select(Function(h) DirectCast(h, PerHoleTableHeader)).ToList()

    show_slot = False
    ' show_slot ends True when any column is per-deck, the same test TableContainsChargeColumns
    ' makes; it does not depend on ShowSlotHoles.
    num_columns = _headers.Count - 1
    For ix = 0 To num_columns
        If DirectCast(_headers(ix), PerHoleTableHeader).isPerDeck() Then show_slot = True
    Next

    Select Case _context
        Case IReportItem.ItemContext.Ring
            If _ring Is Nothing Or _project Is Nothing Then
                getRows = Nothing
                Exit Function
            End If

            ' The remote drilling model is looked up by ring entity and is Nothing when the map is
            ' unset or has no entry.
            remote_drilling_model = If(_remoteDrillingModels IsNot Nothing AndAlso _remoteDrillingModels.ContainsKey(_ring), _remoteDrillingModels(_ring), Nothing)
            holes = New List(Of Hole)
            holes.AddRange(_ring.Ring.Holes)
            ' Slot holes are appended before sorting, so they interleave with ring holes by name.
            If _ShowSlotHoles And _ring.Ring.Slot IsNot Nothing Then holes.AddRange(_ring.Ring.Slot.Holes)

            ' Only the parity of the sort option matters: 0, 2, 4 pass True to the comparer and 1,
            ' 3 pass False. A negative odd value yields -1 from Mod and leaves the list unsorted.
            If _HoleSortOrder Mod 2 = 0 Then
                holes.Sort(New HoleNameNaturalSortComparer(TableSortOptions.HoleSortOrderOptions.HoleName, True))
            ElseIf _HoleSortOrder Mod 2 = 1 Then
                holes.Sort(New HoleNameNaturalSortComparer(TableSortOptions.HoleSortOrderOptions.HoleName, False))
            End If
            ' Filtering after sorting is safe because FilterHoles keeps the relative order of the
            ' holes it returns.
            holes = FilterHoles(RowFilter, holes)

            For Each current_hole In holes
                If _blast Is Nothing Then
                    ' Without a blast, every hole is shown with all of its charges.
                    custom_table_row_models.Add(New HoleTableRowModel(current_hole, current_hole.Charges.ToList, _ring, remote_drilling_model))
                Else
                    ' blast_index is the position of _blast in its scenario's Blasts list. It
                    ' stays -1 when the scenario or list is missing or empty, and IndexOf also
                    ' gives -1 when the blast is absent.
                    Dim blast_index As Integer = -1
                    If _blast IsNot Nothing AndAlso _blast.Scenario IsNot Nothing AndAlso _blast.Scenario.Blasts IsNot Nothing AndAlso _blast.Scenario.Blasts.Count > 0 Then
                        blast_index = _blast.Scenario.Blasts.IndexOf(_blast)
                    End If
                    ' With per-deck columns, holes outside the blast are dropped and only charges
                    ' whose BlastId equals blast_index are kept. Without them, every hole keeps
                    ' all charges.
                    If TableContainsChargeColumns(table_columns) Then
                        If current_hole.isInBlast(blast_index, True) Then
                            Dim blast_charges = New List(Of Charge)
                            For Each hole_charge In current_hole.Charges
                                If hole_charge.BlastId = blast_index Then blast_charges.Add(hole_charge)
                            Next
                            custom_table_row_models.Add(New HoleTableRowModel(current_hole, blast_charges, _ring, remote_drilling_model))
                        End If
                    Else
                        custom_table_row_models.Add(New HoleTableRowModel(current_hole, current_hole.Charges.ToList, _ring, remote_drilling_model))
                    End If
                End If
            Next

        Case IReportItem.ItemContext.RingSet
            If _ringSet Is Nothing Or _project Is Nothing Then
                getRows = Nothing
                Exit Function
            End If

            ' Each hole is paired with its ring entity so that NaturalSortComparer can reach the
            ' ring set ID and the drilling-model lookup can find the ring.
            Dim rets = New List(Of Tuple(Of Hole, RingEntity))
            Dim holes_by_ring = New Dictionary(Of RingEntity, List(Of Hole))
            For Each entity In _ringSet.RingEntities
                ' Ring entities without a Ring contribute no rows.
                If entity.Ring Is Nothing Then Continue For
                Dim ring_holes = FilterHoles(RowFilter, entity.Ring.Holes.ToList)
                If ring_holes IsNot Nothing Then
                    If Not holes_by_ring.ContainsKey(entity) Then holes_by_ring.Add(entity, New List(Of Hole))
                    holes_by_ring(entity).AddRange(ring_holes)
                    For Each ring_hole In ring_holes
                        rets.Add(New Tuple(Of Hole, RingEntity)(ring_hole, entity))
                    Next
                End If
                ' Slot holes join the same list only when ShowSlotHoles is set, and they pass
                ' through the same angle filter.
                If _ShowSlotHoles AndAlso entity.Ring.Slot IsNot Nothing Then
                    Dim slot_holes = FilterHoles(RowFilter, entity.Ring.Slot.Holes.ToList)
                    If slot_holes IsNot Nothing Then
                        If Not holes_by_ring.ContainsKey(entity) Then holes_by_ring.Add(entity, New List(Of Hole))
                        holes_by_ring(entity).AddRange(slot_holes)
                        For Each slot_hole In slot_holes
                            rets.Add(New Tuple(Of Hole, RingEntity)(slot_hole, entity))
                        Next
                    End If
                End If
            Next

            ' Sorts across the whole set by ring set ID, then ring ID, then hole ID, using the
            ' same parity rule as the Ring branch.
            If _HoleSortOrder Mod 2 = 0 Then
                rets.Sort(New NaturalSortComparer(True))
            ElseIf _HoleSortOrder Mod 2 = 1 Then
                rets.Sort(New NaturalSortComparer(False))
            End If

            For Each tup In rets
                remote_drilling_model = If(_remoteDrillingModels IsNot Nothing AndAlso _remoteDrillingModels.ContainsKey(tup.Item2), _remoteDrillingModels(tup.Item2), Nothing)
                ' Unlike the Ring branch, no blast filtering happens here: every hole keeps all
                ' its charges.
                custom_table_row_models.Add(New HoleTableRowModel(tup.Item1, tup.Item1.Charges.ToList, tup.Item2, remote_drilling_model))
            Next

    End Select

    For Each model In custom_table_row_models
        ' A single model may return several rows, which is why AddRange is used.
        rows.AddRange(model.GetRows(table_columns, show_slot, _project.Metric))
    Next

    If _showTotals Then
        ' The totals row is computed from the same models and columns as the body rows.
        rows.Add(HoleTableRowModel.GetTotalRow(table_columns, custom_table_row_models, _project.Metric).ToArray())
    End If

    Return rows.ToArray

End Function
''' <summary>
''' A Nothing or empty list, or AngleFilter.None, returns the input list itself. Other filters build
''' a new list.
''' </summary>
Private Function FilterHoles(hole_filter As TableSortOptions.AngleFilter, holes As List(Of Hole)) As List(Of Hole)
    If holes Is Nothing OrElse holes.Count = 0 Then Return holes
    If hole_filter = TableSortOptions.AngleFilter.None Then Return holes

    Dim filtered_holes = New List(Of Hole)
    For Each current_hole In holes
        If hole_filter = TableSortOptions.AngleFilter.VerticalOnly Then
            ' Matching uses exact floating-point equality, so an angle of 3.14159 is not equal to
            ' Math.PI and is dropped. Any filter value not tested here keeps every hole.
            If current_hole.CalculateRotationAngle() = Math.PI Then filtered_holes.Add(current_hole)
        ElseIf hole_filter = TableSortOptions.AngleFilter.HorizontalOnly Then
            If current_hole.CalculateRotationAngle() = 0.0 Then filtered_holes.Add(current_hole)
        ElseIf hole_filter = TableSortOptions.AngleFilter.All Then
            If current_hole.CalculateRotationAngle() = 0.0 OrElse current_hole.CalculateRotationAngle() = Math.PI Then filtered_holes.Add(current_hole)
        Else
            filtered_holes.Add(current_hole)
        End If
    Next
    Return filtered_holes
End Function

''' <summary>
''' Orders (hole, ring entity) pairs in three stages: ring set ID, then the hole's ring ID, then
''' hole ID. The first stage that differs decides, and descending order negates the result.
''' </summary>
Public Class NaturalSortComparer
Implements IComparer(Of Tuple(Of Hole, RingEntity))
Implements IDisposable

''' <summary>
''' When both parts parse as Integer they compare numerically, so "9" sorts before "10". Otherwise
''' String.CompareTo is used, including for digit runs too large for Integer.
''' </summary>
Private Shared Function CompareNaturalParts(ByVal left_part As String, ByVal right_part As String) As Integer
    Dim compare_result As Integer
    Dim value_a, value_b As Integer
    If Integer.TryParse(left_part, value_a) Then
        If Integer.TryParse(right_part, value_b) Then
            compare_result = value_a.CompareTo(value_b)
        Else
            compare_result = left_part.CompareTo(right_part)
        End If
    Else
        compare_result = left_part.CompareTo(right_part)
    End If

    Return compare_result
End Function

Public Sub Dispose() Implements IDisposable.Dispose
    If _dictionary IsNot Nothing Then _dictionary.Clear()
    _dictionary = Nothing
End Sub

Dim _ascending_sort As Boolean
Public Sub New(ascending_sort As Boolean)
    _ascending_sort = ascending_sort
End Sub

Dim _dictionary As Dictionary(Of String, String())
''' <summary>
''' Returns 0 at once when all three raw IDs match. Otherwise each ID has its spaces removed and is
''' split into text and digit runs.
''' </summary>
Private Function Compare(ByVal left_hole As Tuple(Of Hole, RingEntity), ByVal right_hole As Tuple(Of Hole, RingEntity)) As Integer Implements IComparer(Of Tuple(Of Hole, RingEntity)).Compare
    Dim compare_result As Integer
    Dim left_ring_set_name = left_hole.Item2.RingSet.ID
    Dim left_ring_name = left_hole.Item1.Ring.Id
    Dim left_hole_name = left_hole.Item1.Id
    Dim right_ring_set_name = right_hole.Item2.RingSet.ID
    Dim right_ring_name = right_hole.Item1.Ring.Id
    Dim right_hole_name = right_hole.Item1.Id
    If left_ring_set_name = right_ring_set_name AndAlso left_ring_name = right_ring_name AndAlso left_hole_name = right_hole_name Then Return 0

    ' The capturing group keeps digit runs as tokens: "R 12A" becomes "R12A", then {"R","12","A"}.
    ' "H9" becomes {"H","9",""}.
    Dim left_ring_set_tokens As String() = Regex.Split(left_ring_set_name.Replace(" ", String.Empty), "(\d+)")
    Dim left_ring_tokens As String() = Regex.Split(left_ring_name.Replace(" ", String.Empty), "(\d+)")
    Dim left_hole_tokens As String() = Regex.Split(left_hole_name.Replace(" ", String.Empty), "(\d+)")
    Dim right_ring_set_tokens As String() = Regex.Split(right_ring_set_name.Replace(" ", String.Empty), "(\d+)")
    Dim right_ring_tokens As String() = Regex.Split(right_ring_name.Replace(" ", String.Empty), "(\d+)")
    Dim right_hole_tokens As String() = Regex.Split(right_hole_name.Replace(" ", String.Empty), "(\d+)")
    Dim i As Integer = 0


    ' Worked example: hole IDs "H9" and "H10" first differ at token 1; 9 < 10 gives -1 when
    ' ascending and 1 when descending.
    While (i < left_ring_set_tokens.Length AndAlso i < right_ring_set_tokens.Length)
        If left_ring_set_tokens(i) <> right_ring_set_tokens(i) Then
            compare_result = CompareNaturalParts(left_ring_set_tokens(i), right_ring_set_tokens(i))
            Return If(_ascending_sort, compare_result, -compare_result)
        End If
        i += 1
    End While

    ' If we make it through the list and they are all the same, it could be that one 
    If right_ring_set_tokens.Length > left_ring_set_tokens.Length Then
        compare_result = 1
    ElseIf left_ring_set_tokens.Length > right_ring_set_tokens.Length Then
        compare_result = -1
    Else
        ' The ring IDs are compared only when the ring set tokens match completely, using the same
        ' token and length rules.
        i = 0
        While (i < left_ring_tokens.Length AndAlso i < right_ring_tokens.Length)
            If left_ring_tokens(i) <> right_ring_tokens(i) Then
                compare_result = CompareNaturalParts(left_ring_tokens(i), right_ring_tokens(i))
                Return If(_ascending_sort, compare_result, -compare_result)
            End If
            i += 1
        End While

        If right_ring_tokens.Length > left_ring_tokens.Length Then
            compare_result = 1
        ElseIf left_ring_tokens.Length > right_ring_tokens.Length Then
            compare_result = -1
        Else
            ' At this point the two rings are the same until here, so compare the 
            ' last part of the name.
            i = 0
            ' The hole IDs are compared last, under the same rules.
            While (i < left_hole_tokens.Length AndAlso i < right_hole_tokens.Length)
                If left_hole_tokens(i) <> right_hole_tokens(i) Then
                    compare_result = CompareNaturalParts(left_hole_tokens(i), right_hole_tokens(i))
                    Return If(_ascending_sort, compare_result, -compare_result)
                End If
                    i += 1
            End While

            If right_hole_tokens.Length > left_hole_tokens.Length Then
                compare_result = 1
            ElseIf left_hole_tokens.Length > right_hole_tokens.Length Then
                compare_result = -1
            Else '*should* be the same at this point

                ' This point is reached when the IDs differ only by spaces, such as "H 1" and
                ' "H1", which tokenize the same way.
                compare_result = 0
            End If
        End If
    End If
    ' Length-based and equal results are also negated here for descending order.
    Return If(_ascending_sort, compare_result, -compare_result)
End Function
End Class
''' <summary>
''' Returns a message when the context lacks its ring set or ring; a ring entity without a Ring also
''' counts as missing. Nothing means no error.
''' </summary>
Protected Overrides Function getError() As String
If _context = IReportItem.ItemContext.RingSet AndAlso _ringSet Is Nothing Then
    getError = UI_Strings.str_No_Ring_Set
ElseIf _context = IReportItem.ItemContext.Ring AndAlso (_ring Is Nothing OrElse _ring.Ring Is Nothing) Then
    getError = UI_Strings.str_No_Ring
Else
    getError = Nothing
End If
End Function
Public Overrides Sub Measure(g As Graphics)
Select Case _context
    Case IReportItem.ItemContext.None 'Do nothing 
        Exit Sub
    Case IReportItem.ItemContext.Ring
        ' The siblings come from the blast when one is set, otherwise from the ring set, otherwise
        ' there are none.
        If _ring IsNot Nothing Then
            Dim measured_ring_entity = _ring
            Dim list As IEnumerable(Of RingEntity) = Enumerable.Empty(Of RingEntity)()
            If _ringSet IsNot Nothing Then list = _ringSet.RingEntities
            If _blast IsNot Nothing Then list = _blast.RingEntities

            ' Populates and measures each sibling ring in turn. The original ring is then restored
            ' and measured last, so _ring and the populated contents end on it.
            For Each r As RingEntity In list
                If r Is measured_ring_entity Then Continue For
                _ring = r
                populate()
                MyBase.Measure(g)
            Next

            _ring = measured_ring_entity
            populate()
            MyBase.Measure(g)

        End If
    Case IReportItem.ItemContext.RingSet
        If _ringSet IsNot Nothing Then
            Dim measured_ring_set = _ringSet

            ' Same pattern for ring sets: every other ring set in the scenario is measured first,
            ' then the original is restored and measured.
            If Not (_scenario Is Nothing) Then
                For Each rs As RingSet In _scenario.RingSets
                    If rs Is measured_ring_set Then Continue For
                    _ringSet = rs
                    Call populate()
                    MyBase.Measure(g)
                Next
            End If

            _ringSet = measured_ring_set
            Call populate()
            MyBase.Measure(g)

        End If

End Select

End Sub

Public Overrides Sub ReadFromStream(inputStream As Stream)
' The base reads its own data plus the headers as PerHoleTableHeader and returns its stream
' version. Below 2, no block from this class follows.
Dim CURRENT_VERSION = MyBase.ReadFromStreamAndReadHeaders(inputStream, GetType(PerHoleTableHeader))

If CURRENT_VERSION < 2 Then
    'There are no fields written in version 1
    Return
End If

Dim reader As New BinaryReader(inputStream)
Dim ver = reader.ReadInt32()
' VersionHelpers.CheckVersion is given this class's _CURRENT_VERSION, the version read from the
' stream and the type name.
VersionHelpers.CheckVersion(_CURRENT_VERSION, ver, Me.GetType().Name)

' Fields are read in the order writeToStream writes them. Fields absent from older versions keep
' their defaults: the sort order from version 2, the filter and slot flag from version 3.
_context = CType(reader.ReadInt32(), IReportItem.ItemContext)

If ver >= 2 Then
    _HoleSortOrder = CType(reader.ReadInt32, TableSortOptions.SortByOptions)
End If

If ver >= 3 Then
    _Filter = CType(reader.ReadInt32, TableSortOptions.AngleFilter)
    _ShowSlotHoles = reader.ReadBoolean
End If

End Sub

''' <summary>
''' Version of this class's own block. New fields must be appended at the end of writeToStream and
''' read in ReadFromStream under a matching version test.
''' </summary>
Private _CURRENT_VERSION As Integer = 3

''' <summary>
''' Writes the base data, then the block in the order version, context, sort order, filter, slot
''' flag. saveAsReleaseVersion is passed only to the base.
''' </summary>
Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
MyBase.writeToStream(outputStream, saveAsReleaseVersion)

Dim writer As New BinaryWriter(outputStream)
writer.Write(_CURRENT_VERSION)
writer.Write(CInt(_context))
writer.Write(CInt(_HoleSortOrder))
writer.Write(CInt(_Filter))
writer.Write(_ShowSlotHoles)
' The writer is flushed but not disposed, which leaves outputStream open.
writer.Flush()

End Sub

''' <summary>
''' This reads a different resource string from tableName.
''' </summary>
Public Overrides ReadOnly Property ItemName As String
Get
    Return UI_Strings.str_Ring_Table
End Get
End Property

End Class
