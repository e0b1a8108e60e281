Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports calmeZo.Utilities.Serialization.Binary


''' <summary>
''' Report table listing detonators grouped by leg length with a count per group, for a blast,
''' ring set, ring, scenario or whole project.
''' </summary>
Public Class DetonatorLegLengthTable
    Inherits GenericSortableTableItem(Of PerDetonatorByLegLengthTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

#Region "Properties"

    ''' <summary>
    ''' The context which to apply to this item
    ''' </summary>
    ''' <remarks></remarks>
    Private _context As IReportItem.ItemContext
    Private _CURRENT_VERSION As Integer = 3
    ''' <summary>
    ''' Columns used in this table
    ''' </summary>
    ''' <value>The content item properties.</value>
    <ComponentModel.Editor(GetType(PerDetonatorByLegLengthTableHeader.CollectionEditor), GetType(Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    ''' <summary>
    ''' Gets the context which to apply the item.
    ''' </summary>
    ''' <value>The context.</value>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return _context
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Blast_Detonator_Table_By_Leg_Length1
        End Get
    End Property

#End Region





#Region "Functions"



    ''' <summary>
    ''' Shows the custom editor for the collection of headers.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub LaunchEditor()
        Dim serviceProvider As New RuntimeServiceProvider
        ' The value returned by EditValue is not kept, so only changes made to _headers itself
        ' take effect.
        CType(System.ComponentModel.TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerDetonatorByLegLengthTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor).EditValue(serviceProvider, serviceProvider, _headers)
    End Sub

    ''' <summary>
    ''' Gets the value for a total row for a specific column. Used by the recalculate table function
    ''' </summary>
    ''' <param name="columnIndex">Index of the column.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetNonCalculatedTotalValue(columnIndex As Integer) As String
        ' An out-of-range index gives no total rather than throwing.
        If columnIndex < 0 OrElse columnIndex >= _headers.Count Then
            Return Nothing
        End If
        Dim header As PerDetonatorByLegLengthTableHeader = TryCast(_headers(columnIndex), PerDetonatorByLegLengthTableHeader)

        If header Is Nothing Then
            Return Nothing
        End If

        ' Only the detonator ID column shows the "Total" label in the total row. Every other
        ' column returns Nothing here.
        If CType(header.ColumnValue, PerDetonatorByLegLengthTableHeader.TableField) = PerDetonatorByLegLengthTableHeader.TableField.DetonatorId Then
            Return My.Resources.UI_Strings.str_Total
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Gets the table rows for this table
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetUnformattedObjectRows() As List(Of TableItemRow)
        Dim list As New List(Of TableItemRow)
        Dim cellValues(_headers.Count - 1) As Object
        Dim itemList As New List(Of Tuple(Of Detonator, Double, Integer))
        Dim i = 0
        Dim maxLegLength As Double = 0.0

        If Context = IReportItem.ItemContext.Blast Then
            If _blast Is Nothing Then
                Return list
            End If

            Dim countByDetonatorAndLegLength As Dictionary(Of Tuple(Of Detonator, Double), Integer) = _blast.GetCountByDetonatorLegLength

            For Each kvp In countByDetonatorAndLegLength

                itemList.Add(New Tuple(Of Detonator, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Value))
                i += kvp.Value
                If Not Double.IsNaN(kvp.Key.Item2) Then
                    maxLegLength = Math.Max(maxLegLength, kvp.Key.Item2)
                End If
            Next
        ElseIf Context = IReportItem.ItemContext.RingSet Then
            If _ringSet Is Nothing Then
                Return list
            End If

            For Each kvp In _ringSet.CountByDetonatorAndLegLength
                itemList.Add(New Tuple(Of Detonator, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Value))
                i += kvp.Value
                If Not Double.IsNaN(kvp.Key.Item2) Then
                    maxLegLength = Math.Max(maxLegLength, kvp.Key.Item2)
                End If
            Next
        ElseIf Context = IReportItem.ItemContext.Ring Then
            If _ring Is Nothing Then
                Return list
            End If

            ' When a blast is also set, only counts for that blast's index are used.
            Dim countByDetonatorAndLegLength As Dictionary(Of Tuple(Of Detonator, Double), Integer) = If(_blast Is Nothing, RingEntityCalculations.GetCountByDetonatorAndLegLength(_ring), RingEntityCalculations.GetCountByDetonatorAndLegLength(_ring, _blast.Index))

            For Each kvp In countByDetonatorAndLegLength
                itemList.Add(New Tuple(Of Detonator, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Value))
                i += kvp.Value
                If Not Double.IsNaN(kvp.Key.Item2) Then
                    maxLegLength = Math.Max(maxLegLength, kvp.Key.Item2)
                End If
            Next
        ElseIf Context = IReportItem.ItemContext.Scenario Then
            If _scenario Is Nothing Then
                Return list
            End If

            ' Each ring set adds its own entries without merging, so the same detonator and
            ' leg length in two ring sets gives two rows.
            For Each ringSet As RingSet In _scenario.RingSets
                For Each kvp In ringSet.CountByDetonatorAndLegLength
                    itemList.Add(New Tuple(Of Detonator, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Value))
                    i += kvp.Value
                    If Not Double.IsNaN(kvp.Key.Item2) Then
                        maxLegLength = Math.Max(maxLegLength, kvp.Key.Item2)
                    End If
                Next
            Next
        Else
            If _project Is Nothing Then
                Return list
            End If

            ' Same as the scenario case, across all scenarios. Duplicate detonator and leg
            ' length pairs stay as separate rows.
            For Each scenario As Scenario In _project.Scenarios
                For Each ringSet As RingSet In scenario.RingSets
                    For Each kvp In ringSet.CountByDetonatorAndLegLength
                        itemList.Add(New Tuple(Of Detonator, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Value))
                        i += kvp.Value
                        If Not Double.IsNaN(kvp.Key.Item2) Then
                            maxLegLength = Math.Max(maxLegLength, kvp.Key.Item2)
                        End If
                    Next
                Next
            Next
        End If
        If itemList.Count = 0 Then
            Return list
        End If
        For Each item In itemList
            ' A fresh array per row keeps each row's cell values apart from the previous
            ' row's.
            cellValues = New Object(_headers.Count() - 1) {}
            For index As Integer = 0 To _headers.Count() - 1
                ' _project.Metric is read for every row, so _project must be set whatever the
                ' context is.
                cellValues(index) = CType(_headers(index), PerDetonatorByLegLengthTableHeader).getValue(item.Item1, item.Item2, item.Item3, _project.Metric)
            Next
            list.Add(New TableItemRow(cellValues.ToList, item.Item1)) ' Pass detonator as tag, for RecalculateTable for DetonatorLegLengthTable
        Next
        Return list
    End Function


    'Rebuild the content of the header list from a stream.
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        'Read the parent content first
        ReadParentFromStream(inputStream, GetType(PerDetonatorByLegLengthTableHeader))

        Dim binaryReader As New IO.BinaryReader(inputStream)
        Dim version As Integer = binaryReader.ReadInt32
        VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType.Name)
        Dim contextIndex As Integer = binaryReader.ReadInt32
        ' Enum.Parse on a numeric string also accepts numbers that are not defined in
        ' IReportItem.ItemContext, so an unknown stored value loads without error and falls through to the
        ' project branch when rows are built.
        _context = CType([Enum].Parse(GetType(IReportItem.ItemContext), contextIndex.ToString), IReportItem.ItemContext)

        ' Version 1 files stored the detonator ID column with a unit postfix and other
        ' rounding. This resets it to plain values rounded to 1.
        If version = 1 AndAlso _headers IsNot Nothing Then
            For Each tableHeader As TableHeader In _headers
                Dim header As PerDetonatorByLegLengthTableHeader = TryCast(tableHeader, PerDetonatorByLegLengthTableHeader)
                If header Is Nothing OrElse header.ColumnValue <> PerDetonatorByLegLengthTableHeader.TableField.DetonatorId Then Continue For
                'No unit postfix for the Detonator Id
                header.UnitPostfix = TableHeader.PostfixOptions.Values
                header.RoundTo = 1.0
            Next
        End If

        ' Files older than version 3 carry no sorting or guaranteed key columns. They get
        ' sorting by detonator ID, then leg length, and hidden detonator ID and leg length
        ' columns when those are missing.
        If version <= 2 Then
            SortingColumns.Add(New SortingColumn(Of PerDetonatorByLegLengthTableHeader.TableField)(PerDetonatorByLegLengthTableHeader.TableField.DetonatorId, True))
            SortingColumns.Add(New SortingColumn(Of PerDetonatorByLegLengthTableHeader.TableField)(PerDetonatorByLegLengthTableHeader.TableField.LegLength, False))

            ' Every header is cast to PerDetonatorByLegLengthTableHeader here, so a header of
            ' any other type throws instead of being skipped.
            If Not _headers.Any(Function(h) CType(h, PerDetonatorByLegLengthTableHeader).ColumnValue = PerDetonatorByLegLengthTableHeader.TableField.DetonatorId) Then
                _headers.Add(New PerDetonatorByLegLengthTableHeader With {.HeaderText = My.Resources.UI_Strings.str_Detonator_ID, .ColumnValue = PerDetonatorByLegLengthTableHeader.TableField.DetonatorId, .Visible = False})
            End If

            If Not _headers.Any(Function(h) CType(h, PerDetonatorByLegLengthTableHeader).ColumnValue = PerDetonatorByLegLengthTableHeader.TableField.LegLength) Then
                _headers.Add(New PerDetonatorByLegLengthTableHeader With {.HeaderText = My.Resources.UI_Strings.str_Leg_Length, .ColumnValue = PerDetonatorByLegLengthTableHeader.TableField.LegLength, .Visible = False, .RoundTo = 1.0})
            End If

        End If
        ' Version 3 adds a boolean flag before the child content. The writer always writes
        ' True, but the flag is still read so that a False skips the child read.
        If version >= 3 Then
            If binaryReader.ReadBoolean Then
                ReadFromChild(inputStream)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes to a stream with version support
    ''' </summary>
    ''' <param name="outputStream">The stream to output to.</param>
    ''' <param name="saveAsReleaseVersion">The version to save as.</param>
    ''' <remarks></remarks>
    Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        'Call the parent to write the content
        WriteParentToStream(outputStream, saveAsReleaseVersion)

        Dim binaryWriter As New IO.BinaryWriter(outputStream)
        'Store version number When our object Is saved.
        Dim version As Integer
        ' Only release Aegis_2021_2, Aegis_2021_3 and Aegis_2022_1 onwards can be written. Every other release throws,
        ' so there is no fallback to version 1.
        If saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2021_3 OrElse saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2021_2 Then
            version = 2
        ElseIf saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2022_1 Then
            version = 3
        Else
            Throw New VersionToWriteNotSupportedException(Me)
        End If

        ' Order must match ReadFromStream after the parent block: version, context index, then
        ' for version 3 the flag and child content.
        binaryWriter.Write(version)
        If version >= 1 Then
            'Write the context enum index.
            binaryWriter.Write(CInt(_context))
        End If
        If version >= 3 Then
            binaryWriter.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        ' The writer is flushed but not disposed, because disposing it would close
        ' outputStream, which the caller still owns.
        binaryWriter.Flush()
    End Sub


#End Region


    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_per_sequence_table_detonatorleglength
        End Get
    End Property

    Public Overrides Function ShowFiltering() As Boolean
        Return True
    End Function
End Class
