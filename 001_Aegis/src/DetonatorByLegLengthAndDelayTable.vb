' Builds a report table of detonator counts grouped by detonator and two numeric key parts, taken
' from a blast, ring set, ring, scenario or whole project according to the item's context.
' GetUnformattedObjectRows gathers (detonator, number, number, count) tuples from the context's
' source and asks each column header for its cell, while GetNonCalculatedTotalValue supplies
' labels for the totals row. Persistence writes the parent data, then a version number, the
' context and, from version 3, a flag followed by child data; ReadFromStream reads in the same
' order and upgrades headers and sorting of older versions.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.IO
Imports calmeZo.Aegis.Base

Public Class DetonatorByLegLengthAndDelayTable
    Inherits GenericSortableTableItem(Of PerDetonatorByLegLengthAndDelayTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs the parameterless constructor first so the base setup exists before the stream
        ' fills in headers and context.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>The table of a context (IReportItem.ItemContext as a number), as the report editor's menus insert it.</summary>
    Public Sub New(context As Integer)
        Me.New()
        ' The integer is cast to the enum without checking, so a value outside the defined members
        ' is kept as is.
        _context = CType(context, IReportItem.ItemContext)
    End Sub

    ' ReSharper disable once ConvertToConstant.Local
    Private _context As IReportItem.ItemContext
    ''' <summary>
    ''' Passed to CheckVersion on reading; it must equal the highest number written, which is the 4
    ''' in WriteVersion4.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 4

    ''' <summary>
    ''' When the unit postfix of a DelayNumber or Delay column changes, its rounding is reset to 1;
    ''' changes to other properties or other columns are ignored.
    ''' </summary>
    Private Sub Headers_updated(sender As Object, e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader).ElementPropertyChangedEventArgs)
        Dim header As PerDetonatorByLegLengthAndDelayTableHeader = CType(e.Element, PerDetonatorByLegLengthAndDelayTableHeader)

        If header.ColumnValue = PerDetonatorByLegLengthAndDelayTableHeader.TableField.DelayNumber OrElse
           header.ColumnValue = PerDetonatorByLegLengthAndDelayTableHeader.TableField.Delay Then
            If e.PropertyName = NameOf(header.UnitPostfix) Then
                header.RoundTo = 1
            End If
        End If
    End Sub

    <Editor(GetType(PerDetonatorByLegLengthAndDelayTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            ' Returns the live header collection, so edits made through the collection editor
            ' change the table directly.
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
            Return My.Resources.UI_Strings.str_Blast_Detonator_Table_by_Leg_Length
        End Get
    End Property


    Public Overrides Sub LaunchEditor()
        ' Looks up the editor registered for the header collection type and edits _headers in
        ' place, with one RuntimeServiceProvider serving as both context and service provider.
        Dim uiTypeEditor As UITypeEditor =
                CType(
                    TypeDescriptor.GetEditor(
                        GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of
                            PerDetonatorByLegLengthAndDelayTableHeader)),
                        GetType(UITypeEditor)), UITypeEditor)

        Dim provider As New RuntimeServiceProvider()

        uiTypeEditor.EditValue(provider, provider, _headers)
    End Sub

    ''' <summary>
    ''' Labels for the totals row: the Detonator column shows the Total text, DelayNumber and Delay
    ''' stay blank, and every other column, a non-matching header type or an index outside the list
    ''' gives Nothing; with columns [Detonator, Delay, Count], index 0 gives Total, 1 gives an empty
    ''' string, and 2 or 5 give Nothing.
    ''' </summary>
    Public Overrides Function GetNonCalculatedTotalValue(columnIndex As Integer) As String
        If columnIndex < _headers.Count AndAlso columnIndex >= 0 Then
            Dim perDetonatorHeader As PerDetonatorByLegLengthAndDelayTableHeader =
                    TryCast(_headers(columnIndex), PerDetonatorByLegLengthAndDelayTableHeader)

            If perDetonatorHeader Is Nothing Then
                Return Nothing
            ElseIf perDetonatorHeader.ColumnValue = PerDetonatorByLegLengthAndDelayTableHeader.TableField.Detonator Then
                Return My.Resources.UI_Strings.str_Total
            ElseIf perDetonatorHeader.ColumnValue = PerDetonatorByLegLengthAndDelayTableHeader.TableField.DelayNumber Then
                Return String.Empty
            ElseIf perDetonatorHeader.ColumnValue = PerDetonatorByLegLengthAndDelayTableHeader.TableField.Delay Then
                Return String.Empty
            Else
                Return Nothing
            End If
        End If

        Return Nothing
    End Function

    Public Overrides Function GetUnformattedObjectRows() As List(Of TableItemRow)
        Dim returnData As New List(Of TableItemRow)
        ' Each row later gets its own new array, so this first allocation is only a placeholder.
        Dim row(_headers.Count - 1) As Object
        Dim rowData As New List(Of Tuple(Of UUBase.Common.Core.Detonator, Double, Double, Integer))
        Dim total As Integer = 0

        ' Each branch returns an empty list when its source object is not set, and any context not
        ' named here falls to the project branch.
        If Context = IReportItem.ItemContext.Blast Then
            If _blast Is Nothing Then
                Return returnData
            End If

            Dim detonatorsByLengthAndDelay = _blast.GetCountByDetonatorLegLengthAndDelay()

            For Each kvp In detonatorsByLengthAndDelay
                rowData.Add(New Tuple(Of UUBase.Common.Core.Detonator, Double, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Key.Item3, kvp.Value))
                total += kvp.Value
            Next
        ElseIf Context = IReportItem.ItemContext.RingSet Then
            If _ringSet Is Nothing Then
                Return returnData
            End If

            Dim detonatorsByLengthAndDelay = _ringSet.CountByDetonatorLegLengthAndDelay

            For Each kvp In detonatorsByLengthAndDelay
                rowData.Add(New Tuple(Of UUBase.Common.Core.Detonator, Double, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Key.Item3, kvp.Value))
                total += kvp.Value
            Next
        ElseIf Context = IReportItem.ItemContext.Ring Then
            If _ring Is Nothing Then
                Return returnData
            End If

            ' With a blast set, the ring is counted through the overload that also takes the blast
            ' index.
            Dim detonatorsByLengthAndDelay = If(_blast IsNot Nothing, RingEntityCalculations.GetCountByDetonatorLegLengthAndDelay(_ring, _blast.Index), RingEntityCalculations.GetCountByDetonatorLegLengthAndDelay(_ring))

            For Each kvp In detonatorsByLengthAndDelay
                rowData.Add(New Tuple(Of UUBase.Common.Core.Detonator, Double, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Key.Item3, kvp.Value))
                total += kvp.Value
            Next
        ElseIf Context = IReportItem.ItemContext.Scenario Then
            If _scenario Is Nothing Then
                Return returnData
            End If

            ' Counts from each ring set are appended without merging, so one key found in two ring
            ' sets gives two rows; ring set A with count 3 and B with count 2 for the same key
            ' give rows of 3 and 2, not one of 5.
            For Each currentRingSet As RingSet In _scenario.RingSets
                For Each kvp In currentRingSet.CountByDetonatorLegLengthAndDelay
                    rowData.Add(New Tuple(Of UUBase.Common.Core.Detonator, Double, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Key.Item3, kvp.Value))
                    total += kvp.Value
                Next
            Next
        Else
            If _project Is Nothing Then
                Return returnData
            End If

            For Each currentScenario As Scenario In _project.Scenarios
                For Each currentRingSet As RingSet In currentScenario.RingSets
                    For Each kvp In currentRingSet.CountByDetonatorLegLengthAndDelay
                        rowData.Add(New Tuple(Of UUBase.Common.Core.Detonator, Double, Double, Integer)(kvp.Key.Item1, kvp.Key.Item2, kvp.Key.Item3, kvp.Value))
                        total += kvp.Value
                    Next
                Next
            Next
        End If

        If rowData.Count = 0 Then
            'do nothing...so returnData is returned as an empty list
            Return returnData
        End If

        For Each rowItem In rowData
            row = New Object(_headers.Count - 1) {}
            For i = 0 To _headers.Count - 1

                ' Every header must be a PerDetonatorByLegLengthAndDelayTableHeader here, because
                ' CType throws on any other type, and _project.Metric is read in every context, so
                ' _project must be set whenever rows exist.
                row(i) = CType(_headers(i), PerDetonatorByLegLengthAndDelayTableHeader).getValue(rowItem.Item1, rowItem.Item2, rowItem.Item4, _project.Metric, rowItem.Item3)
            Next

            ' The detonator of the tuple is attached to the row as its source object.
            returnData.Add(New TableItemRow(row.ToList(), rowItem.Item1))
        Next

        Return returnData
    End Function

    '//version 1 -- added "Context" to the file, too

    '//version 2 -- childless, columns are all within the decsendant class PerDetonatorByLegLengthTableHeader

    '//version 3 -- marked binaryserializeable as not childless

    '//version 4 -- new sorting mechanism
    ' 2023.2.8 -- fine tune number (e.g. 999.99) from % to value

    Public Overrides Sub ReadFromStream(inputStream As Stream)
        ' The parent block comes first in the stream, so it must be read before the version
        ' number.
        ReadParentFromStream(inputStream, GetType(PerDetonatorByLegLengthAndDelayTableHeader))
        ' The reader is not disposed, since disposing a BinaryReader closes the underlying stream
        ' that the caller still reads from.
        Dim bw As New BinaryReader(inputStream)
        Dim version = bw.ReadInt32()

        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType().Name)

        ' The integer is parsed through its string form, so an undefined number still becomes an
        ' enum value instead of failing.
        _context = CType([Enum].Parse(GetType(IReportItem.ItemContext), bw.ReadInt32().ToString), IReportItem.ItemContext)

        ' Files of version 1 get the Count column (the totals) switched to plain values rounded to 1
        ' when loaded.
        If version = 1 Then
            If _headers IsNot Nothing Then
                For Each item As TableHeader In _headers
                    Dim header As PerDetonatorByLegLengthAndDelayTableHeader = TryCast(item, PerDetonatorByLegLengthAndDelayTableHeader)
                    If header IsNot Nothing AndAlso header.ColumnValue = PerDetonatorByLegLengthAndDelayTableHeader.TableField.Count Then
                        header.UnitPostfix = TableHeader.PostfixOptions.Values
                        header.RoundTo = 1
                    End If
                Next
            End If
        End If

        ' Version 2 files carry no sort order, so Delay and then Detonator are added as the
        ' sorting columns.
        If version = 2 Then
            Me.SortingColumns.Add(New SortingColumn(Of PerDetonatorByLegLengthAndDelayTableHeader.TableField)(PerDetonatorByLegLengthAndDelayTableHeader.TableField.Delay, False))
            Me.SortingColumns.Add(New SortingColumn(Of PerDetonatorByLegLengthAndDelayTableHeader.TableField)(PerDetonatorByLegLengthAndDelayTableHeader.TableField.Detonator, False))
        End If

        ' Versions 1 and 2 wrote no flag, so the Boolean is read only for version 3 and later, and
        ' child data follows only when it is True.
        If version >= 3 AndAlso bw.ReadBoolean() Then
            ReadFromChild(inputStream)
        End If
    End Sub

    '++++++++++ Version 1 ++++++++++
    Private Sub WriteVersion2(ByVal outputstream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' Version 2 layout is parent data, the number 2 and the context, with no flag and no child
        ' block, matching what the reader expects below version 3.
        WriteParentToStream(outputstream, saveAsReleaseVersion)

        Dim bw As New BinaryWriter(outputstream)
        bw.Write(2)
        bw.Write(CType(_context, Integer))

        ' Flushed rather than disposed, since disposing a BinaryWriter would close the output
        ' stream shared with later writes.
        bw.Flush()
    End Sub

    '++++++++++ Version 2 ++++++++++
    Private Sub WriteVersion3(ByVal outputstream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        WriteParentToStream(outputstream, saveAsReleaseVersion)

        Dim bw As New BinaryWriter(outputstream)
        bw.Write(3)
        bw.Write(CType(_context, Integer))
        bw.Write(True)

        WriteFromChild(outputstream, saveAsReleaseVersion)

        bw.Flush()
    End Sub

    '++++++++++ Version 3 ++++++++++
    Private Sub WriteVersion4(ByVal outputstream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' Same layout as WriteVersion3; only the number differs, and writing 4 keeps the reader
        ' from adding the version 2 default sorting.
        WriteParentToStream(outputstream, saveAsReleaseVersion)

        Dim bw As New BinaryWriter(outputstream)
        bw.Write(4)
        bw.Write(CType(_context, Integer))
        bw.Write(True)

        WriteFromChild(outputstream, saveAsReleaseVersion)

        bw.Flush()
    End Sub

    Public Overrides Sub writeToStream(outputStream As Stream,
                                       saveAsReleaseVersion As calmeZo.Aegis.Base.Version)

        ' Maps the target release to a file format, and the Is >= case relies on the order of the
        ' release enum values, so later releases all write version 4 and releases before
        ' Aegis_2021_2 throw.
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2021_2
                WriteVersion2(outputStream, saveAsReleaseVersion)
            Case calmeZo.Aegis.Base.Version.Aegis_2021_3
                WriteVersion3(outputStream, saveAsReleaseVersion)
            Case Is >= calmeZo.Aegis.Base.Version.Aegis_2022_1
                WriteVersion4(outputStream, saveAsReleaseVersion)
            Case Else
                Throw New calmeZo.Utilities.Serialization.Binary.VersionToWriteNotSupportedException(Me)
        End Select

    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Detonator_By_Leg_Length_and_Delay
        End Get
    End Property

    Public Overrides Function ShowFiltering() As Boolean
        ' Always enables filtering for this table.
        Return True
    End Function

End Class
