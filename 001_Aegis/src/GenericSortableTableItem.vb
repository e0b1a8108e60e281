' Base for table items whose rows are ordered by a list of sorting columns and can be narrowed by
' a list of filtering columns, both keyed by a column type T. The two lists live in lazily created
' observable collections, and every change to a list or to one of its elements is passed on as a
' property-changed notification under that list's property name. SortUnFormattedDataRows and
' FilterUnFormattedDataRows map each column's value to a header index and then order or test the
' rows' SortingData or FilteringData at that index. WriteFromChild and ReadFromChild store both
' lists as a versioned binary block: the sorting block comes first and, from format 2 on, the
' filtering block follows it.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Sorting
Imports UUBase.Extensions

Public MustInherit Class GenericSortableTableItem(Of T)
    Inherits CustomTableWithTotalsItem
    ''' <summary>
    ''' Filters applied in list order by FilterUnFormattedDataRows. The field stays Nothing until
    ''' FilteringColumns is first read or a filter block is loaded, and the writers treat Nothing
    ''' the same as an empty list.
    ''' </summary>
    Protected _filteringColumns As ObservableCollectionWithElementPropertyChanged(Of _
                                                                GenericFilteringColumn(Of  _
                                                                    T))
    ''' <summary>
    ''' Name raised in property-change notifications for the filter list, and the key of its
    ''' PropertySettings entry.
    ''' </summary>
    Public Const PI_FILTERING_COLUMNS As String = "FilteringColumns"

    ''' <summary>
    ''' Sort keys in priority order, with the first entry as the primary key. The field is Nothing
    ''' until SortingColumns is first read.
    ''' </summary>
    Protected _sortingColumns As ObservableCollectionWithElementPropertyChanged(Of _
                                                             SortingColumn(Of T))
    Public Const PI_SORTING_COLUMNS As String = "SortingColumns"

    ''' <summary>
    ''' Newest format number, the one written by WriteVersion2.
    ''' </summary>
    Public Const VERSION As Integer = 2

    Protected Sub New(ByVal columns As Boolean)
        MyBase.New(columns)
    End Sub

    <Editor(GetType(UUBase.LocalizableCollectionEditor), GetType(UITypeEditor))> _
    Public ReadOnly Property FilteringColumns _
    As ObservableCollectionWithElementPropertyChanged(Of  _
        GenericFilteringColumn(Of T))
        Get
            ' The list is created on first access, and its handlers are attached here so that
            ' every later edit to the list or to one of its filters surfaces as a
            ' PI_FILTERING_COLUMNS change. Code that reads the raw field must still allow for
            ' Nothing.
            If (_filteringColumns Is Nothing) Then
                _filteringColumns = New ObservableCollectionWithElementPropertyChanged(Of  _
                GenericFilteringColumn(Of T))
                AddHandler _filteringColumns.ElementPropertyChanged, AddressOf _filters_ElementPropertyChanged
                AddHandler _filteringColumns.CollectionChanged, AddressOf _filters_CollectionChanged
                Me.OnPropertyChanged(PI_FILTERING_COLUMNS)
            End If
            Return _filteringColumns
        End Get
    End Property

    <Editor(GetType(UUBase.LocalizableCollectionEditor), GetType(UITypeEditor))> _
    Public ReadOnly Property SortingColumns As ObservableCollectionWithElementPropertyChanged(Of _
        SortingColumn(Of T))
        Get
            ' Same lazy creation as FilteringColumns; element and collection changes are reported
            ' as PI_SORTING_COLUMNS.
            If (_sortingColumns Is Nothing) Then
                _sortingColumns = New ObservableCollectionWithElementPropertyChanged(Of  _
                    SortingColumn(Of T))
                AddHandler _sortingColumns.ElementPropertyChanged, AddressOf _sorts_ElementPropertyChanged
                AddHandler _sortingColumns.CollectionChanged, AddressOf _sorts_CollectionChanged
                Me.OnPropertyChanged(PI_SORTING_COLUMNS)
            End If
            Return _sortingColumns
        End Get
    End Property

    ''' <summary>
    ''' Derived items return True to show the filter list in the property settings. The stored and
    ''' applied filters do not depend on this value.
    ''' </summary>
    Public Overridable Function ShowFiltering() As Boolean
        Return False
    End Function

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        ' Sorting is always offered; filtering is offered only when ShowFiltering returns True.
        Dim s_sorting = New PropertySettings(PI_SORTING_COLUMNS)
        s_sorting.DisplayName = My.Resources.UI_Strings.str_Sorting_Columns
        s_sorting.Category = My.Resources.UI_Strings.str_Table
        _propertySettingsList.Add(s_sorting)
        If (ShowFiltering()) Then
            Dim s = New PropertySettings(PI_FILTERING_COLUMNS)
            s.DisplayName = My.Resources.UI_Strings.str_Filtering_Columns
            s.Category = My.Resources.UI_Strings.str_Table
            _propertySettingsList.Add(s)
        End If

    End Sub

    Protected Sub WriteFromChild(ByVal outputStream As System.IO.Stream, _
                                 ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' Aegis_2022_1 gets format 1, which has no filter block. Any release from
        ' Aegis_2022_2 on gets format 2. Any other release throws instead of writing a format
        ' it cannot read back.
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2022_1
                WriteVersion1(outputStream, saveAsReleaseVersion)
            Case Is >= calmeZo.Aegis.Base.Version.Aegis_2022_2
                WriteVersion2(outputStream, saveAsReleaseVersion)
            Case Else
                Throw New VersionToWriteNotSupportedException(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Reads the Int32 format number that WriteVersion1 or WriteVersion2 wrote first, then hands
    ''' the rest of the stream to the matching reader. If the number is neither 1 nor 2, it is
    ''' consumed and nothing more is read, so both lists keep whatever they already held.
    ''' </summary>
    Protected Sub ReadFromChild(ByVal inputStream As System.IO.Stream)
        Dim _reader = New System.IO.BinaryReader(inputStream)
        Dim readVersion = _reader.ReadInt32()
        If (readVersion = 1) Then
            ReadVersion1(inputStream)
        End If

        If (readVersion = 2) Then
            ReadVersion2(inputStream)
        End If

    End Sub

    ''' <summary>
    ''' Format 1 layout: Int32 1, then a Boolean that is set when sort columns exist, then, if it is
    ''' set, an Int32 count followed by each column's own serialized form.
    ''' </summary>
    Private Sub WriteVersion1(ByVal outputStream As System.IO.Stream, _
                              ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim binaryWriter = New System.IO.BinaryWriter(outputStream)
        binaryWriter.Write(1)

        ' An empty list writes False just as Nothing does, so after a read-back the field stays
        ' Nothing rather than holding an empty list.
        binaryWriter.Write(Not (Me._sortingColumns Is Nothing) AndAlso Me._sortingColumns.Count > 0)
        If (Not (Me._sortingColumns Is Nothing) AndAlso Me._sortingColumns.Count > 0) Then
            binaryWriter.Write(Me._sortingColumns.Count)
            For Each _column In Me._sortingColumns
                _column.Write(outputStream, saveAsReleaseVersion)
            Next _column
        End If

        ' The writer is left undisposed, because disposing a BinaryWriter closes the caller's
        ' stream; Flush passes anything it still holds on to the stream.
        binaryWriter.Flush()
    End Sub

    ''' <summary>
    ''' Format 2 is format 1 with a filter block appended in the same flag, count and items shape.
    ''' Example: two sorts and no filters write Int32 2, True, Int32 2, sort, sort, False.
    ''' </summary>
    Private Sub WriteVersion2(ByVal outputStream As System.IO.Stream, _
                          ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim binaryWriter = New System.IO.BinaryWriter(outputStream)
        binaryWriter.Write(2)

        binaryWriter.Write(Not (Me._sortingColumns Is Nothing) AndAlso Me._sortingColumns.Count > 0)
        If (Not (Me._sortingColumns Is Nothing) AndAlso Me._sortingColumns.Count > 0) Then
            binaryWriter.Write(Me._sortingColumns.Count)
            For Each _column In Me._sortingColumns
                _column.Write(outputStream, saveAsReleaseVersion)
            Next _column
        End If

        binaryWriter.Write(Not (Me._filteringColumns Is Nothing) AndAlso Me._filteringColumns.Count > 0)
        If (Not (Me._filteringColumns Is Nothing) AndAlso Me._filteringColumns.Count > 0) Then
            binaryWriter.Write(Me._filteringColumns.Count)
            For Each _filteringColumn In Me._filteringColumns
                _filteringColumn.Write(outputStream, saveAsReleaseVersion)
            Next

        End If

        binaryWriter.Flush()
    End Sub


    ''' <summary>
    ''' Reads the body of format 1 after ReadFromChild has consumed the version number. Subtracting
    ''' one turns the stored count into the inclusive upper bound of the loop: a count of 3 gives 2,
    ''' and columns 0, 1 and 2 are read.
    ''' </summary>
    Private Sub ReadVersion1(ByVal inputStream As System.IO.Stream)
        Dim binaryReader = New System.IO.BinaryReader(inputStream)
        Dim sortingListExists As Boolean
        sortingListExists = binaryReader.ReadBoolean()
        If (sortingListExists = True) Then
            Dim sortingListCount = (binaryReader.ReadInt32() - 1)
            For c = 0 To sortingListCount
                Dim sort = New SortingColumn(Of T)(inputStream)
                ' The column is added through the property so that the collection is created with
                ' its change handlers attached.
                SortingColumns.Add(sort)
            Next c


        End If

    End Sub

    ''' <summary>
    ''' The blocks must be read in the order WriteVersion2 wrote them: first the sorting flag and
    ''' columns, then the filtering flag and columns.
    ''' </summary>
    Private Sub ReadVersion2(ByVal inputStream As System.IO.Stream)
        Dim binaryReader = New System.IO.BinaryReader(inputStream)
        If (binaryReader.ReadBoolean()) Then
            Dim sortingListCount = binaryReader.ReadInt32() - 1
            For c = 0 To sortingListCount
                Dim sort = New SortingColumn(Of T)(inputStream)
                SortingColumns.Add(sort)
            Next c
        End If


        If binaryReader.ReadBoolean() Then
            Dim filteringListCount = binaryReader.ReadInt32() - 1
            Dim count = 0
            ' This uses the same inclusive bound as the sort loop: a stored count of 2 gives a
            ' bound of 1, and exactly two filters are read.
            Do While count <= filteringListCount
                Dim filter = New GenericFilteringColumn(Of T)(inputStream)
                FilteringColumns.Add(filter)
                count += 1
            Loop
        End If


    End Sub


    ''' <summary>
    ''' Gives derived items access to the base class's own stream writer, so they decide where the
    ''' base data falls relative to the block written by WriteFromChild.
    ''' </summary>
    Protected Sub WriteParentToStream(ByVal outputStream As System.IO.Stream, _
                                      ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
    End Sub

    ''' <summary>
    ''' Returns whatever the base reader returns after it reads the base data and the headers of the
    ''' given header type.
    ''' </summary>
    Protected Function ReadParentFromStream(ByVal inputStream As System.IO.Stream, _
                                         ByVal headerType As System.Type) As Integer
        Return MyBase.ReadFromStreamAndReadHeaders(inputStream, headerType)
    End Function




#Region "Obsolete Write logic"

    ''' <summary>
    ''' Reads the older layout, which holds only the sorting block with no leading version number,
    ''' so this data must not go through ReadFromChild.
    ''' </summary>
    Protected Sub ReadOldGenericTableItem(ByVal inputStream As System.IO.Stream)

        Dim binaryReader = New System.IO.BinaryReader(inputStream)
        If (binaryReader.ReadBoolean()) Then
            Dim sortingListCount = binaryReader.ReadInt32() - 1
            For c = 0 To sortingListCount
                Dim sort = New SortingColumn(Of T)(inputStream)
                SortingColumns.Add(sort)
            Next c
        End If
    End Sub


    ''' <summary>
    ''' Writes the same unversioned, sort-only layout that ReadOldGenericTableItem reads, field for
    ''' field in the same order.
    ''' </summary>
    Protected Sub WriteOldGenericTableItem(ByVal outputstream As System.IO.Stream, _
                                           ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim binaryWriter = New System.IO.BinaryWriter(outputstream)
        binaryWriter.Write(Not (Me._sortingColumns Is Nothing) AndAlso Me._sortingColumns.Count > 0)
        If (Not (Me._sortingColumns Is Nothing) AndAlso Me._sortingColumns.Count > 0) Then
            binaryWriter.Write(Me._sortingColumns.Count)
            For Each _column In Me._sortingColumns
                _column.Write(outputstream, saveAsReleaseVersion)
            Next _column
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Orders rows by every sort column: each column's value finds the header whose Value matches,
    ''' and SortingData is read at that header's index. Rows come back as given, unsorted, when
    ''' there is nothing to sort by, or when any row is Nothing or has a SortingData length that
    ''' differs from the header count, because the index lookup relies on that length.
    ''' </summary>
    Public Overrides Function SortUnFormattedDataRows(ByVal rows As System.Collections.Generic.List(Of  _
                                                                   TableItemRow)) As  _
System.Collections.Generic.List(Of TableItemRow)
        If (rows Is Nothing OrElse rows.Count = 0 OrElse Me._headers Is Nothing OrElse _
            Me._sortingColumns Is Nothing) Then
            Return rows
        ElseIf (rows.Contains(Nothing) OrElse rows.Where(Function(r)
                                                             Return r.SortingData.Count <> Me._headers.Count
                                                         End Function).Count() > 0) Then
            Return rows
        End If

        Dim sortedRows = New List(Of TableItemRow)(rows)
        ' The columns are applied from last to first. LINQ OrderBy is a stable sort, so each later
        ' pass keeps the earlier order among equal keys, and the first column ends up as the
        ' primary key. Example: with [Name ascending, Size descending], rows are ordered by Size
        ' descending and then by Name ascending, so rows with the same Name stay in descending
        ' Size order.
        Dim allSortColumns = Me._sortingColumns.ToList()
        allSortColumns.Reverse()
        ' One comparer serves every column and both directions.
        Dim comparer = New ObjectComparerWithNaturalStringSort(True)
        If Me._headers IsNot Nothing AndAlso Me._headers.Count > 0 Then
            For Each sort In allSortColumns
                Dim checkSort = sort
                ' Convert.ToInt32 reduces the column value to an integer so it can be matched
                ' against each header's Value.
                Dim matchingHeader = Me._headers.Where(Function(h)
                                                           Return h.Value = Convert.ToInt32(checkSort.Column)
                                                       End Function)
                ' Indexing a query result in VB yields Nothing when no header matches, so such a
                ' column is skipped.
                If (matchingHeader(0) Is Nothing) Then
                    Continue For
                End If

                Dim index = Me._headers.IndexOf(matchingHeader(0))

                If (index < 0) Then
                    Continue For
                End If

                If (checkSort.TypeOfSort = TableSortOptions.SortByOptions.Ascending) Then
                    sortedRows = sortedRows.OrderBy(Function(r)
                                                        Return r.SortingData(index)
                                                    End Function, comparer).ToList()
                Else
                    sortedRows = sortedRows.OrderByDescending(Function(r)
                                                                  Return r.SortingData(index)
                                                              End Function, comparer).ToList()
                End If
            Next sort
        End If

        Return sortedRows
    End Function

    ''' <summary>
    ''' Sorts plain string rows by delegating to the shared SortingColumn routine; it reads no state
    ''' of this item.
    ''' </summary>
    Public Function SortRows(ByVal rows As List(Of String()), ByVal headers As List(Of TableHeader), ByVal sort_columns As List(Of SortingColumn(Of T))) As  _
System.Collections.Generic.List(Of String())
        Return SortingColumn(Of T).SortRows(rows, headers, sort_columns)
    End Function

    ''' <summary>
    ''' Keeps only the rows that pass every filter in turn. Each filter narrows the list left by the
    ''' one before, so filters combine as AND. The same guards as in sorting apply: rows come back
    ''' unchanged when there are no filters, or when any row is Nothing or has a FilteringData
    ''' length that differs from the header count.
    ''' </summary>
    Public Overrides Function FilterUnFormattedDataRows(ByVal rows As System.Collections.Generic.List(Of  _
                                                                   TableItemRow)) As  _
System.Collections.Generic.List(Of TableItemRow)
        If (rows Is Nothing OrElse rows.Count = 0 OrElse Me._headers Is Nothing OrElse _
            Me._filteringColumns Is Nothing OrElse Not (Me._filteringColumns.Any())) Then
            Return rows
        ElseIf (rows.Contains(Nothing) OrElse rows.Where(Function(r)
                                                             Return r.FilteringData.Count <> Me._headers.Count
                                                         End Function).Count() > 0) Then
            Return rows
        End If

        Dim filteredRows = New List(Of TableItemRow)(rows)
        Dim comparer = New ObjectComparerWithNaturalStringSort(True)
        If Me._headers IsNot Nothing AndAlso Me._headers.Count > 0 Then
            For Each filter As GenericFilteringColumn(Of T) In Me._filteringColumns
                Dim checkFilter = filter
                Dim matchingHeader = Me._headers.Where(Function(h)
                                                           Return h.Value = Convert.ToInt32(checkFilter.Column)
                                                       End Function)
                If (matchingHeader(0) Is Nothing) Then
                    Continue For
                End If

                Dim index = Me._headers.IndexOf(matchingHeader(0))

                If (index < 0) Then
                    Continue For
                End If

                filteredRows = FilterRows(checkFilter, filteredRows, index)
            Next

        End If

        Return filteredRows
    End Function


    ''' <summary>
    ''' Tests one filter against the value at columnIndex in each row's FilteringData. Rows that are
    ''' Nothing, lack FilteringData or are too short are dropped rather than kept, and an empty or
    ''' Nothing input yields a new empty list.
    ''' </summary>
    Private Function FilterRows(ByVal filter As GenericFilteringColumn(Of T), _
                                ByVal rows As List(Of TableItemRow), _
                                ByVal columnIndex As Integer) As List(Of TableItemRow)
        If (rows Is Nothing OrElse Not (rows.Any())) Then
            Return New List(Of TableItemRow)
        End If

        Dim filteredList = New List(Of TableItemRow)
        For Each row In rows
            If row IsNot Nothing AndAlso row.FilteringData IsNot Nothing AndAlso columnIndex < row.FilteringData.Count Then
                Dim value = row.FilteringData.Item(columnIndex)
                Dim primaryResults = True
                Dim secondaryResults = True
                ' A secondary condition applies only to numeric and text filters; the boolean
                ' branch clears this flag.
                Dim hasSecondaryValue = filter.Secondary <> GenericFilteringColumn(Of T).SecondaryFilterApplication.None
                If filter.FilterType = TableFieldTypeAttribute.TableFieldType.Numeric Then
                    primaryResults = DoesValueSatisfyNumericFilter(filter.PrimaryNumberFilterOperation, filter.PrimaryNumberValue, value)
                    If hasSecondaryValue Then
                        secondaryResults = DoesValueSatisfyNumericFilter(filter.SecondaryNumberFilterOperation, filter.SecondaryNumberValue, value)
                    End If
                ElseIf filter.FilterType = TableFieldTypeAttribute.TableFieldType.Bool Then
                    primaryResults = DoesValueSatisfyBooleanFilter(filter.PrimaryBooleanFilterOperation, filter.PrimaryBooleanValue, value)
                    hasSecondaryValue = False
                ElseIf filter.FilterType = TableFieldTypeAttribute.TableFieldType.Text Then
                    primaryResults = DoesValueSatisfyTextFilter(filter.PrimaryTextFilterOperation, filter.PrimaryTextValue, value)
                    If hasSecondaryValue Then
                        secondaryResults = DoesValueSatisfyTextFilter(filter.SecondaryTextFilterOperation, filter.SecondaryTextValue, value)
                    End If
                Else
                    'not supporting datetime filtering at this time
                End If

                ' A filter type with no branch above leaves primaryResults True, so such a filter
                ' keeps every row.
                If Not hasSecondaryValue Then
                    If primaryResults Then
                        filteredList.Add(row)
                    End If
                Else
                    ' With a secondary condition, the two results combine by OR or by AND.
                    ' Example: a numeric filter of GreaterThan 5 OR LessThan 1 keeps 0 and 7 but
                    ' drops 3.
                    If filter.Secondary = GenericFilteringColumn(Of T).SecondaryFilterApplication.booleanOr Then
                        If primaryResults OrElse secondaryResults Then
                            filteredList.Add(row)
                        End If
                    End If

                    If filter.Secondary = GenericFilteringColumn(Of T).SecondaryFilterApplication.booleanAnd Then
                        If primaryResults AndAlso secondaryResults Then
                            filteredList.Add(row)
                        End If
                    End If

                End If

            End If
        Next

        Return filteredList
    End Function

    ''' <summary>
    ''' A filter value that is not set lets every row through. Otherwise the row value, converted
    ''' with CBool, is tested for equality or inequality, and any other operation returns False.
    ''' </summary>
    Public Function DoesValueSatisfyBooleanFilter(ByVal filter As GenericFilteringColumn(Of T).BooleanFilterOperations, ByVal filterValue As Object, ByVal rowValue As Object) As Boolean
        ' DirectCast to Boolean? accepts either Nothing or a boxed Boolean.
        Dim nullableBool = DirectCast(filterValue, Boolean?)
        Dim ConvertedValue = CBool(rowValue)
        If (Not nullableBool.HasValue) Then
            Return True
        End If

        Select Case filter
            Case GenericFilteringColumn(Of T).BooleanFilterOperations.Equals
                If (nullableBool = ConvertedValue) Then
                    Return True
                End If

            Case GenericFilteringColumn(Of T).BooleanFilterOperations.DoesNotEquals
                If (nullableBool <> ConvertedValue) Then
                    Return True
                End If

        End Select

        Return False
    End Function

    ''' <summary>
    ''' Equals and Contains here are case-sensitive ordinal comparisons. With Equals, a filter of
    ''' Nothing matches null or empty cells; with DoesNotEqual, it matches the non-empty ones. A
    ''' null or empty filter makes Contains and DoesNotContain pass every row.
    ''' </summary>
    Public Function DoesValueSatisfyTextFilter(ByVal filter As GenericFilteringColumn(Of T).TextFilterOperations, ByVal filterValue As Object, ByVal rowValue As Object) As Boolean
        Dim filterString = CStr(filterValue)
        Dim rowStr = CStr(rowValue)
        Select Case filter
            Case GenericFilteringColumn(Of T).TextFilterOperations.Equals
                If filterString Is Nothing AndAlso String.IsNullOrEmpty(rowStr) Then
                    Return True
                End If

                If filterString IsNot Nothing AndAlso filterString.Equals(rowStr) Then
                    Return True
                End If

            Case GenericFilteringColumn(Of T).TextFilterOperations.DoesNotEqual
                If filterString Is Nothing AndAlso Not String.IsNullOrEmpty(rowStr) Then
                    Return True
                End If

                If Not filterString Is Nothing AndAlso Not filterString.Equals(rowStr) Then
                    Return True
                End If

            Case GenericFilteringColumn(Of T).TextFilterOperations.Contains
                If String.IsNullOrEmpty(filterString) OrElse (rowStr IsNot Nothing AndAlso rowStr.Contains(filterString)) Then
                    Return True
                End If

            Case GenericFilteringColumn(Of T).TextFilterOperations.DoesNotContain
                ' A cell that is Nothing counts as not containing the text.
                If String.IsNullOrEmpty(filterString) OrElse rowStr Is Nothing OrElse Not rowStr.Contains(filterString) Then
                    Return True
                End If

        End Select

        Return False
    End Function

    ''' <summary>
    ''' Both values are compared as doubles, and a missing value becomes NaN. For the ordered
    ''' comparisons, a NaN on either side passes the row, so unset filters and empty cells never
    ''' exclude anything there. Equality uses EffectivelyEquals with the tolerance below.
    ''' </summary>
    Public Function DoesValueSatisfyNumericFilter(ByVal filter As GenericFilteringColumn(Of T).NumberFilterOperations, ByVal filterValue As Object, ByVal rowValue As Object) As Boolean
        Dim value = CType(filterValue, Double?)
        Dim rowDoubleValue = If(rowValue Is Nothing, Double.NaN, CDbl(rowValue))
        Dim filterDoubleValue = If(value.HasValue, value.Value, Double.NaN)

        ' Tolerance passed to EffectivelyEquals for every equality test in this method.
        Const balance As Double = 0.00001

        Select Case filter
            Case GenericFilteringColumn(Of T).NumberFilterOperations.Equals
                If filterDoubleValue.EffectivelyEquals(rowDoubleValue, balance) Then
                    Return True
                End If

            Case GenericFilteringColumn(Of T).NumberFilterOperations.DoesNotEqual
                If Not filterDoubleValue.EffectivelyEquals(rowDoubleValue, balance) Then
                    Return True
                End If

            Case GenericFilteringColumn(Of T).NumberFilterOperations.LessThan
                If Double.IsNaN(filterDoubleValue) OrElse rowDoubleValue < filterDoubleValue OrElse Double.IsNaN(rowDoubleValue) Then
                    Return True
                End If

            Case GenericFilteringColumn(Of T).NumberFilterOperations.LessThanOrEqualTo
                ' Example: a filter of 10 keeps 9.5 through the less-than test and 10 through the
                ' equality test, and drops 12.
                If Double.IsNaN(filterDoubleValue) OrElse filterDoubleValue.EffectivelyEquals(rowDoubleValue, balance) OrElse rowDoubleValue < filterDoubleValue OrElse Double.IsNaN(rowDoubleValue) Then
                    Return True
                End If

            Case GenericFilteringColumn(Of T).NumberFilterOperations.GreaterThan
                If rowDoubleValue > filterDoubleValue OrElse Double.IsNaN(filterDoubleValue) OrElse Double.IsNaN(rowDoubleValue) Then
                    Return True
                End If

            Case GenericFilteringColumn(Of T).NumberFilterOperations.GreaterThanOrEqualTo
                If filterDoubleValue.EffectivelyEquals(rowDoubleValue, balance) OrElse rowDoubleValue > filterDoubleValue OrElse Double.IsNaN(filterDoubleValue) OrElse Double.IsNaN(rowDoubleValue) Then
                    Return True
                End If

        End Select

        Return False
    End Function

    ''' <summary>
    ''' Relays any edit to a filter as a change of the FilteringColumns property.
    ''' </summary>
    Private Sub _filters_ElementPropertyChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.OnPropertyChanged(PI_FILTERING_COLUMNS)
    End Sub

    ''' <summary>
    ''' Relays adding, removing or replacing filters as a change of FilteringColumns.
    ''' </summary>
    Private Sub _filters_CollectionChanged()
        Me.OnPropertyChanged(PI_FILTERING_COLUMNS)
    End Sub

    ''' <summary>
    ''' Relays any edit to a sort column as a change of the SortingColumns property.
    ''' </summary>
    Private Sub _sorts_ElementPropertyChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.OnPropertyChanged(PI_SORTING_COLUMNS)
    End Sub

    ''' <summary>
    ''' Relays adding, removing or replacing sort columns as a change of SortingColumns.
    ''' </summary>
    Private Sub _sorts_CollectionChanged()
        Me.OnPropertyChanged(PI_SORTING_COLUMNS)
    End Sub

End Class
