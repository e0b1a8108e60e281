' Builds the string rows of a per-hole report table from the current scenario and project, and
' saves and loads the table's settings. getRows maps each hole in the scenario's ring sets to its
' ring entity, filters the holes by rotation angle, sorts them, and pairs each with any remote
' drilling model for its entity. Each pair becomes a HoleTableRowModel, which expands into rows
' shaped by the headers in _headers, with an optional totals row at the end. The base class writes
' its data first and this class then writes version, context and sort order, and ReadFromStream
' reads them back in that same order.
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Aegis.Base
Imports System.ComponentModel
Imports System.IO
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core
Imports UUBase.Common.Sorting
Imports UUBase.Common.Sorting.TableSortOptions
Imports UUBase.Common.DataStructures



Partial Public Class ExtendedHoleTableItem
    Inherits CustomTableWithTotalsItem

    ''' <summary>A table whose headers are its columns.</summary>
    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        ' Runs the parameterless constructor first so the base table exists before the stream is
        ' read into it.
        Me.New()
        ReadFromStream(inputStream)
    End Sub



#Region "PROPERTIES MAPPING"

    ''' <summary>
    ''' Set only by ReadFromStream and saved by writeToStream; getError checks for a missing
    ''' scenario only when this is Ring.
    ''' </summary>
    Private _context As IReportItem.ItemContext

    Private Sub Headers_updated(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of TableHeader).ElementPropertyChangedEventArgs)

        ' The cast throws if the changed element is not a PerHoleTableHeader.
        Dim header = CType(e.Element, PerHoleTableHeader)

        If header.ColumnValue = PerHoleTableHeader.TableField.DelayNumber OrElse
        header.ColumnValue = PerHoleTableHeader.TableField.Delays OrElse
        header.ColumnValue = PerHoleTableHeader.TableField.StartDelay OrElse
        header.ColumnValue = PerHoleTableHeader.TableField.UniqueDelays Then

            ' Any USE_DEVICES change on a delay-type column resets RoundTo to 1, overwriting
            ' whatever rounding was set before.
            If e.PropertyName = "USE_DEVICES" Then
                header.RoundTo = 1
            End If

        End If
    End Sub

    ''' <summary>
    ''' Property grids edit this collection with PerHoleTableHeader.CollectionEditor; the getter
    ''' returns the live _headers collection, so edits change the table's columns directly.
    ''' </summary>
    <Editor(GetType(PerHoleTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return _context
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Extended_Hole_Table
        End Get
    End Property


    Private _HoleSortOrder As UUBase.Common.Sorting.TableSortOptions.SortByOptions
    Public Const PI_HOLE_SORT_ORDER As String = "HoleSortOrder"
    Public Property HoleSortOrder() As UUBase.Common.Sorting.TableSortOptions.SortByOptions
        Get
            Return _HoleSortOrder
        End Get
        Set(ByVal value As UUBase.Common.Sorting.TableSortOptions.SortByOptions)
            ' Notifies only on a real change, so setting the same value again raises no event.
            If Not value = _HoleSortOrder Then
                _HoleSortOrder = value
                OnPropertyChanged("HoleSortOrder")
            End If
        End Set
    End Property

    Private _Filter As UUBase.Common.Sorting.TableSortOptions.AngleFilter
    Public Const PI_FILTER As String = "RowFilter"
    Public Property RowFilter() As UUBase.Common.Sorting.TableSortOptions.AngleFilter
        Get
            Return _Filter
        End Get
        Set(ByVal value As UUBase.Common.Sorting.TableSortOptions.AngleFilter)
            If Not value = _Filter Then
                _Filter = value
                OnPropertyChanged("RowFilter")
            End If
        End Set
    End Property
    Protected _remoteDrillingModels As Dictionary(Of RingEntity, RemoteDrillingModel)
    Public Const PI_REMOTE_DRILLING_MODEL As String = "RemoteDrillingModels"
    ''' <summary>
    ''' getRows looks up a model by ring entity; entities with no entry, or a dictionary never set,
    ''' give rows with a Nothing model.
    ''' </summary>
    Public WriteOnly Property RemoteDrillingModels As Dictionary(Of RingEntity, RemoteDrillingModel)
        Set(value As Dictionary(Of RingEntity, RemoteDrillingModel))
            _remoteDrillingModels = value
            OnPropertyChanged("RemoteDrillingModels")
        End Set
    End Property
#End Region


    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        ' The setting names match the property names and the PI_ constants, which ties each entry
        ' to its property.
        Dim HoleSortOrderSettings = New PropertySettings("HoleSortOrder")
        With HoleSortOrderSettings
            .DisplayName = My.Resources.UI_Strings.str_Row_Sort_Order
            .Description = My.Resources.UI_Strings.str_This_option_controls_how_rows_in_the
            .Category = My.Resources.UI_Strings.str_Sorting
        End With


        _propertySettingsList.Add(HoleSortOrderSettings)

        Dim FilterSettings = New PropertySettings("RowFilter")
        With FilterSettings
            .DisplayName = My.Resources.UI_Strings.str_Filter_By_Hole_Angle
            .Description = My.Resources.UI_Strings.str_This_option_controls_what_rows_will_be
            .Category = My.Resources.UI_Strings.str_Filtering
        End With

        _propertySettingsList.Add(FilterSettings)
    End Sub

    Public Overrides Sub LaunchEditor()
        Dim ed = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerHoleTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Dim rsp = New RuntimeServiceProvider()
        ' The editor is found by the PerHoleTableHeader collection type and edits _headers in
        ' place, with one RuntimeServiceProvider passed as both context and provider.
        ed.EditValue(rsp, rsp, _headers)
    End Sub

    Protected Overrides Function getRows() As String()()

        Dim rows As List(Of String()) = New List(Of String())

        Dim hasEMP As Boolean = False

        ' The query casts every header, so it throws if any header is not a PerHoleTableHeader.
        Dim headersByEntity As List(Of PerHoleTableHeader) = (From h As PerHoleTableHeader In _headers).ToList()

        Dim modelsByEntity As List(Of HoleTableRowModel) = New List(Of HoleTableRowModel)

        For i As Integer = 0 To _headers.Count - 1
            ' A single per-deck column is enough to set hasEMP, which is passed to every row
            ' model.
            If CType(_headers.Item(i), PerHoleTableHeader).isPerDeck Then
                hasEMP = True
            End If
        Next

        ' Returns Nothing, not an empty array, when either the scenario or the project is missing.
        If _scenario Is Nothing Or _project Is Nothing Then
            Return Nothing
        End If
        Dim holesByEntity As Dictionary(Of UUBase.Common.Core.Hole, RingEntity) = New Dictionary(Of UUBase.Common.Core.Hole, RingEntity)


        For Each scenarioRingSet In _scenario.RingSets
            For Each rse As RingEntity In scenarioRingSet.RingEntities
                For Each ringHole In rse.Ring.Holes
                    ' Indexer assignment means a hole listed under several ring entities maps to
                    ' the last one visited.
                    holesByEntity(ringHole) = rse
                Next
            Next
        Next

        If Not RowFilter = TableSortOptions.AngleFilter.None Then
            ' Holes are removed from a copy because the loop enumerates the original dictionary.
            Dim filteredHoles As New Dictionary(Of Hole, RingEntity)(holesByEntity)

            For Each kvp As KeyValuePair(Of Hole, RingEntity) In holesByEntity
                Select Case RowFilter
                    Case TableSortOptions.AngleFilter.Collared
                        ' Angles are compared exactly, so a hole at 0.0001 radians is dropped
                        ' under Collared and kept under no filter.
                        If Not kvp.Key.CalculateRotationAngle() = 0 Then
                            filteredHoles.Remove(kvp.Key)
                        End If
                    Case TableSortOptions.AngleFilter.Toes_Up
                        If Not kvp.Key.CalculateRotationAngle() = Math.PI Then
                            filteredHoles.Remove(kvp.Key)
                        End If
                    Case TableSortOptions.AngleFilter.Toes_Down
                        ' Toes_Down keeps holes whose angle is exactly 0 or exactly Math.PI.
                        If Not (kvp.Key.CalculateRotationAngle() = 0 OrElse kvp.Key.CalculateRotationAngle() = Math.PI) Then
                            filteredHoles.Remove(kvp.Key)
                        End If
                End Select
            Next

            holesByEntity = filteredHoles
        End If


        ' The pairs are copied into a list so they can be sorted, because a dictionary keeps no
        ' sort order.
        Dim entityMapping As New List(Of Tuple(Of Hole, RingEntity))


        For Each kvp As KeyValuePair(Of Hole, RingEntity) In holesByEntity
            entityMapping.Add(New Tuple(Of Hole, RingEntity)(kvp.Key, kvp.Value))
        Next

        ' Even values sort with NaturalSortComparer(True) and odd values with False, so 0 gives
        ' True and 3 gives False; a negative odd value gives -1 from Mod, so neither branch runs
        ' and the list stays unsorted.
        If _HoleSortOrder Mod 2 = 0 Then
            entityMapping.Sort(New HoleTableItem.NaturalSortComparer(True))
        ElseIf _HoleSortOrder Mod 2 = 1 Then
            entityMapping.Sort(New HoleTableItem.NaturalSortComparer(False))

        End If

        For Each item As Tuple(Of Hole, RingEntity) In entityMapping
            ' The model stays Nothing unless the dictionary exists and has an entry for this ring
            ' entity.
            Dim model As RemoteDrillingModel = CType(Nothing, RemoteDrillingModel)
            If Not _remoteDrillingModels Is Nothing Then
                If _remoteDrillingModels.ContainsKey(item.Item2) Then
                    model = _remoteDrillingModels.Item(item.Item2)
                End If
            End If
            ' ToList copies the hole's charges into a list for the row model.
            modelsByEntity.Add(New HoleTableRowModel(item.Item1, item.Item1.Charges.ToList(), item.Item2, model))
        Next

        For Each rowModel In modelsByEntity
            ' Each row model may add several rows; the project's Metric flag is passed on for unit
            ' formatting.
            rows.AddRange(rowModel.GetRows(headersByEntity, hasEMP, _project.Metric))
        Next

        If _showTotals Then
            ' The totals row is built from the filtered and sorted models only.
            rows.Add(HoleTableRowModel.GetTotalRow(headersByEntity, modelsByEntity, _project.Metric).ToArray)
        End If
        Return rows.ToArray
    End Function

    Protected Overrides Function getError() As String
        ' Any other context, or a present scenario, reports no error with Nothing.
        If _context = IReportItem.ItemContext.Ring AndAlso (_scenario Is Nothing OrElse _scenario.RingSets Is Nothing) Then Return My.Resources.UI_Strings.str_No_Scenario

        Return Nothing
    End Function


    ''' <summary>
    ''' Version 2 added the sort order, which version 1 streams do not contain.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 2

    Public Overrides Sub ReadFromStream(inputStream As System.IO.Stream)

        ' If the base read returns a value below 2, nothing more is read, and _context and
        ' _HoleSortOrder keep their current values.
        If MyBase.ReadFromStreamAndReadHeaders(inputStream, GetType(PerHoleTableHeader)) < 2 Then Exit Sub

        Dim br = New BinaryReader(inputStream)

        Dim ver = br.ReadInt32
        VersionHelpers.CheckVersion(_CURRENT_VERSION, ver, Me.GetType.Name)
        ' The Int32 is converted implicitly to the context enum.
        _context = br.ReadInt32

        If ver >= 2 Then
            ' Older streams leave the sort order at its existing value.
            _HoleSortOrder = br.ReadInt32
        End If

    End Sub
    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As Version)
        ' The base data goes first, matching the order in which ReadFromStream reads it back.
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim bw = New BinaryWriter(outputStream)
        bw.Write(_CURRENT_VERSION)
        bw.Write(_context)
        bw.Write(_HoleSortOrder)
        ' Flush writes out the buffered bytes without closing the writer, so outputStream stays
        ' usable.
        bw.Flush()

    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            ' Returns the same resource string as tableName.
            Return My.Resources.UI_Strings.str_Extended_Hole_Table
        End Get
    End Property

End Class
