' Base for a report table item that builds its rows either from raw string rows supplied by
' getRows or from typed row objects that are formatted, filtered, sorted and optionally closed
' with a totals row. The populate method gets an error or missing-project message first; otherwise
' it fetches rows through GetDataRows, optionally keeps only an inclusive index range, lets
' subclasses reshape the rows by column count, prepends header texts and stores the result before
' calling the base populate. The totals and range settings raise change notifications, are listed
' as editable property settings, and are written after the base data. They are read back only when
' the stream's version is 2 or later. A description attribute carrying a field type kind follows
' the class.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Partial Public MustInherit Class CustomTableWithTotalsItem
    Inherits CustomTableItem

    ''' <summary>
    ''' The same identifier string is passed to OnPropertyChanged and used as the key of the
    ''' matching PropertySettings entry.
    ''' </summary>
    Public Const SHOW_TOTALS_PROPERTY_IDENTIFIER As String = "ShowTotals"

    Public Const START_ROW_PROPERTY_IDENTIFIER As String = "StartRow"
    ''' <summary>
    ''' Zero-based index into the data rows, which does not count the header row. The StartRow
    ''' setter keeps it at 0 or above.
    ''' </summary>
    Private _startRow As Integer

    Public Const END_ROW_PROPERTY_IDENTIFIER As String = "EndRow"
    ''' <summary>
    ''' Inclusive last index of the row range. The EndRow setter never lets it fall below _startRow.
    ''' It may exceed the row count, because GetRowsFromRange clips it.
    ''' </summary>
    Private _endRow As Integer


    Public Const USE_ROW_RANGE_PROPERTY_IDENTIFIER As String = "UseRowRange"
    Private _useRowRange As Boolean

    ''' <summary>
    ''' The columns flag is passed unchanged to the base constructor.
    ''' </summary>
    Protected Sub New(ByVal columns As Boolean)
        MyBase.New(columns)
    End Sub

    Public Property ShowTotals() As Boolean
        Get
            Return Me._showTotals
        End Get
        Set(ByVal value As Boolean)
            ' Returning on an equal value avoids raising a change notification when nothing
            ' changed.
            If Me._showTotals = value Then
                Return
            End If
            Me._showTotals = value
            Me.OnPropertyChanged(CustomTableWithTotalsItem.SHOW_TOTALS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property StartRow As Integer
        Get
            Return _startRow
        End Get
        Set(ByVal value As Integer)
            If value <> _startRow Then
                ' Negative values are clamped to 0.
                _startRow = Math.Max(0, value)

                ' Moving the start past the end drags the end along through the EndRow property,
                ' so an EndRow notification fires as well. For example, with start 2 and end 5,
                ' setting 8 gives start 8 and end 8.
                If _endRow < _startRow Then
                    Me.EndRow = Me._startRow
                End If

                Me.OnPropertyChanged(START_ROW_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property EndRow As Integer
        Get
            Return _endRow
        End Get
        Set(ByVal value As Integer)
            If value <> _endRow Then
                ' A value below the start is raised to the start. For example, with start 4,
                ' setting 1 stores 4.
                Me._endRow = Math.Max(Me._startRow, value)
                Me.OnPropertyChanged(END_ROW_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property UseRowRange As Boolean
        Get
            Return _useRowRange
        End Get
        Set(ByVal value As Boolean)

            If _useRowRange = value Then
                Return
            End If
            _useRowRange = value
            OnPropertyChanged(USE_ROW_RANGE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        ' Calling the base first keeps the inherited entries ahead of the ones added here.
        MyBase.buildPropertySettingsList()
#Region "Options"

        Dim showTotalsPs As New PropertySettings(SHOW_TOTALS_PROPERTY_IDENTIFIER)
        showTotalsPs.DisplayName = My.Resources.UI_Strings.str_Show_Totals
        showTotalsPs.Category = My.Resources.UI_Strings.str_Options
        Me._propertySettingsList.Add(showTotalsPs)

#End Region

#Region "Multi Page"

        Dim startRowPs As New PropertySettings(START_ROW_PROPERTY_IDENTIFIER)
        startRowPs.DisplayName = My.Resources.UI_Strings.str_Start_Row
        startRowPs.Category = My.Resources.UI_Strings.str_Multi_Page
        Me._propertySettingsList.Add(startRowPs)


        Dim endRowPs As New PropertySettings(END_ROW_PROPERTY_IDENTIFIER)
        endRowPs.DisplayName = My.Resources.UI_Strings.str_End_Row
        endRowPs.Category = My.Resources.UI_Strings.str_Multi_Page
        Me._propertySettingsList.Add(endRowPs)

        Dim useRowRangeSettings As New PropertySettings(USE_ROW_RANGE_PROPERTY_IDENTIFIER)
        useRowRangeSettings.DisplayName = My.Resources.UI_Strings.str_Use_Row_Range
        useRowRangeSettings.Category = My.Resources.UI_Strings.str_Multi_Page
        Me._propertySettingsList.Add(useRowRangeSettings)

#End Region
    End Sub

    ''' <summary>
    ''' The base data is written first, then a Boolean and two Int32 values. This order must match
    ''' both read methods below. The writer is not disposed, because disposing it would also close
    ''' outputStream.
    ''' </summary>
    Public Overrides Sub writeToStream(ByVal outputStream As IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim bw As IO.BinaryWriter
        bw = New IO.BinaryWriter(outputStream)
        bw.Write(_useRowRange)
        bw.Write(_startRow)
        bw.Write(_endRow)
    End Sub

    Protected Overrides Function ReadFromStreamAndReadHeaders(ByVal inputStream As IO.Stream, ByVal headerType As Type) As Integer
        Dim version As Integer = MyBase.ReadFromStreamAndReadHeaders(inputStream, headerType)

        ' Streams with a version below 2 do not contain these three fields, so the current values
        ' are kept.
        If version < 2 Then
            Return version
        End If

        Dim br As IO.BinaryReader
        br = New IO.BinaryReader(inputStream)
        _useRowRange = br.ReadBoolean()
        _startRow = br.ReadInt32()
        _endRow = br.ReadInt32()

        Return version
    End Function

    ''' <summary>
    ''' Reads the same three fields as ReadFromStreamAndReadHeaders, for callers that have already
    ''' obtained the parent's version number.
    ''' </summary>
    Protected Sub ReadCustomTableWithTotalsItem(ByVal versionOfParent As Integer, ByVal inputStream As IO.Stream)
        If versionOfParent < 2 Then
            Return
        End If
        Dim br As IO.BinaryReader
        br = New IO.BinaryReader(inputStream)
        _useRowRange = br.ReadBoolean()
        _startRow = br.ReadInt32()
        _endRow = br.ReadInt32()
    End Sub

    ''' <summary>
    ''' Returning Nothing makes GetDataRows fall back to the string rows from getRows.
    ''' </summary>
    Public Overridable Function GetUnformattedObjectRows() As List(Of TableItemRow)
        Return Nothing
    End Function

    ''' <summary>
    ''' Per-column values are computed before filtering and sorting, so those overrides can use
    ''' DisplayData, FilteringData and SortingData. Totals are taken from the filtered rows, using
    ''' raw Data values (formatBeforeTotalling is False). They are then formatted through the same
    ''' method as the data rows, and finally per-column overrides are applied.
    ''' </summary>
    Public Overridable Function GetFormattedRows(ByVal rows As List(Of TableItemRow), ByVal isProjectMetric As Boolean) As List(Of String())
        Dim retval As List(Of String()) = New List(Of String())

        If rows Is Nothing Then
            Return retval
        End If

        UpdateTableItemRowsWithCalculatedValues(rows, isProjectMetric)

        rows = FilterUnFormattedDataRows(rows)

        rows = SortUnFormattedDataRows(rows)

        retval.AddRange(From r In rows Select r.DisplayData.ToArray())

        If (Me._showTotals) Then
            Dim totalsRow As TableItemRow = GetCalculatedTotalsRow(rows, False, isProjectMetric)
            UpdateTableItemRowsWithCalculatedValues(New TableItemRow() {totalsRow}, isProjectMetric)
            Dim formattedtotals() As String = OverrideCalculatedTotals(totalsRow.DisplayData.ToArray())
            retval.Add(formattedtotals)
        End If

        Return retval
    End Function

    ''' <summary>
    ''' The three lists are cleared first so that repeated calls do not append duplicates. Each
    ''' row's Data needs at least as many entries as there are headers.
    ''' </summary>
    Public Sub UpdateTableItemRowsWithCalculatedValues(ByVal rows As IEnumerable(Of TableItemRow), ByVal isProjectMetric As Boolean)
        If rows Is Nothing Then Return
        For Each row As TableItemRow In rows
            row.DisplayData.Clear()
            row.SortingData.Clear()
            row.FilteringData.Clear()
            For I As Integer = 0 To Me._headers.Count - 1
                Dim header As TableHeader = Me._headers(I)
                Dim rowObject As Object = row.ReferenceToRowObject
                row.DisplayData.Add(header.GetFormattedValue(row.Data(I), rowObject, isProjectMetric))
                row.FilteringData.Add(header.GetValueForFiltering(row.Data(I), rowObject, isProjectMetric))
                row.SortingData.Add(header.GetValueForSorting(row.Data(I), rowObject, isProjectMetric))
            Next
        Next
    End Sub

    Protected NotOverridable Overrides Sub populate()
        ' A missing project takes precedence over any error from getError. In either case the
        ' table becomes a single one-cell row and the base populate is skipped.
        Dim noProjectError As String = Me.getError()
        If Me._project Is Nothing Then
            noProjectError = My.Resources.UI_Strings.str_No_Project1
        End If
        If Not noProjectError Is Nothing Then
            _data = {New String() {noProjectError}}
            Return
        End If

        Dim rows As List(Of String()) = Me.GetDataRows(Me._project.Metric())
        Dim data As List(Of String()) = New List(Of String())()

        ' The range is applied before column reshaping and before the header is inserted, so
        ' indexes count data rows only. For example, with 5 rows, start 2 and end 10, rows 2 to 4
        ' are kept.
        data.AddRange(If(Me._useRowRange, Me.GetRowsFromRange(Me._startRow, Me._endRow,
                     rows), rows))
        data = Me.GetRowsByNumberOfColumns(data)
        ' The header texts always occupy row 0 of the stored data.
        data.Insert(0, GetHeader())
        _data = data.ToArray()

        MyBase.populate()
    End Sub

    Protected Overridable Function GetRowsByNumberOfColumns(ByVal rows As List(Of String())) As List(Of String())
        Return rows
    End Function


    ''' <summary>
    ''' Row objects, when provided, take priority over getRows. If both are Nothing, the result is
    ''' an empty list.
    ''' </summary>
    Public Overridable Function GetDataRows(ByVal isProjectMetric As Boolean) As List(Of String())
        Dim objectsRows As List(Of TableItemRow) = GetUnformattedObjectRows()
        Dim retval As New List(Of String())
        If objectsRows Is Nothing Then
            Dim rows As String()() = Me.getRows
            If rows IsNot Nothing Then retval.AddRange(rows.ToList)
        Else
            retval = GetFormattedRows(objectsRows, isProjectMetric)
        End If
        Return retval
    End Function

    ''' <summary>
    ''' For each header column, a non-Nothing value from GetNonCalculatedTotalValue replaces the
    ''' computed total. formattedTotals needs at least one entry per header.
    ''' </summary>
    Public Overridable Function OverrideCalculatedTotals(ByVal formattedTotals() As String) As String()
        Dim overriddenTotals As New List(Of String)
        For r As Integer = 0 To Me._headers.Count - 1
            Dim calculatedTotal = Me.GetNonCalculatedTotalValue(r)
            overriddenTotals.Add(If(calculatedTotal, formattedTotals(r)))
        Next
        Return overriddenTotals.ToArray
    End Function

    ''' <summary>
    ''' For each column, Double and Integer values are summed separately and other types are
    ''' ignored. If any Double is present, the Double sum is used. With formatBeforeTotalling, each
    ''' Double is converted and rounded to display units before summing, and the sum is converted
    ''' back to base units. The total therefore matches the shown values: for example, 1.04 + 1.04
    ''' rounded to one decimal gives 2.0, not 2.1.
    ''' </summary>
    Public Overridable Function GetCalculatedTotalsRow(ByVal dataRows As List(Of TableItemRow), ByVal formatBeforeTotalling As Boolean, ByVal projectIsMetric As Boolean) As TableItemRow
        Dim totalsRow As New List(Of Object)

        'Add up the totals
        For cIdx As Integer = 0 To Me._headers.Count - 1
            Dim column As TableHeader = Me._headers(cIdx)
            Dim total As Double? = Nothing
            Dim intotal As Integer? = Nothing

            For rIdx As Integer = 0 To dataRows.Count - 1
                Dim value As Object = dataRows(rIdx).Data(cIdx)

                If TypeOf (value) Is Double Then
                    Dim dbltotal As Double = CDbl(value)
                    If Not total.HasValue Then total = 0.0
                    If formatBeforeTotalling Then
                        dbltotal = column.convert(dbltotal, projectIsMetric)
                        dbltotal = column.GetRoundingProvider().Round(dbltotal)
                    End If
                    total += dbltotal

                ElseIf TypeOf (value) Is Integer Then
                    If Not intotal.HasValue Then intotal = 0
                    intotal += CInt(value)
                End If
            Next

            If formatBeforeTotalling = True AndAlso total.HasValue Then
                total = column.ConvertToBase(total.Value, projectIsMetric)
            End If

            ' Columns with no numeric values get an empty string, so the totals row keeps one
            ' entry per header.
            If Not total.HasValue AndAlso Not intotal.HasValue Then
                totalsRow.Add(String.Empty)
            ElseIf total.HasValue Then
                totalsRow.Add(total.Value)
            ElseIf intotal.HasValue Then
                totalsRow.Add(intotal.Value)
            Else
                totalsRow.Add(String.Empty)
            End If
        Next

        Return New TableItemRow(totalsRow, Nothing)

    End Function

    ''' <summary>
    ''' The range is inclusive, and endIdx is clipped to the last row. If startIdx is past the end,
    ''' the result is empty. A negative startIdx would make the list indexer throw.
    ''' </summary>
    Public Function GetRowsFromRange(ByVal startIdx As Integer, ByVal endIdx As Integer, ByVal dataRows As List(Of String())) As List(Of String())
        Dim ret As New List(Of String())
        For r As Integer = startIdx To System.Math.Min(endIdx, dataRows.Count - 1)
            ret.Add(dataRows(r))
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Nothing means the calculated total is kept for that column.
    ''' </summary>
    Public Overridable Function GetNonCalculatedTotalValue(ByVal columnIndex As Integer) As String
        Return Nothing
    End Function

    Public Overridable Function SortUnFormattedDataRows(ByVal rows As List(Of TableItemRow)) As List(Of TableItemRow)
        Return rows
    End Function

    Public Overridable Function FilterUnFormattedDataRows(ByVal rows As List(Of TableItemRow)) As List(Of TableItemRow)
        Return rows
    End Function

    ''' <summary>
    ''' Reads _project, so it relies on populate having already returned when there is no project.
    ''' </summary>
    Protected Overridable Function GetHeader() As String()
        Dim headerTexts() As String
        ReDim headerTexts(_headers.Count - 1)
        For I As Integer = 0 To Me._headers.Count - 1
            Dim h As TableHeader = Me._headers(I)
            headerTexts(I) = h.getHeader(_project.Metric)
        Next
        Return headerTexts
    End Function

    Protected Overridable Function getRows() As String()()
        Return Nothing
    End Function

    ''' <summary>
    ''' Stores the supplied context in the shared fields that getRows overrides read, then returns
    ''' the raw rows without formatting, range or header.
    ''' </summary>
    Public Function GetData(ByVal re As RingEntity, ByVal blast As Blast, ByVal ringset As RingSet, ByVal scenario As Scenario, ByVal project As Project) As String()()
        Me._ringSet = ringset
        Me._scenario = scenario
        Me._project = project
        _blast = blast
        Me._ring = re
        Return getRows()
    End Function

    ''' <summary>
    ''' Nothing means there is no error, and populate then builds the table.
    ''' </summary>
    Protected Overridable Function getError() As String
        Return Nothing
    End Function

End Class

''' <summary>
''' Multiple instances are allowed on any target. The field type kind is exposed through the
''' read-only ValueType property.
''' </summary>
<AttributeUsage(AttributeTargets.All, AllowMultiple:=True)>
Public Class TableFieldTypeAttribute
    Inherits DescriptionAttribute
    Enum TableFieldType
        None = 0
        [Text] = 1
        Numeric = 2
        [Bool] = 3
    End Enum

    Private _valueType As TableFieldType
    Public ReadOnly Property ValueType() As TableFieldType
        Get
            Return _valueType
        End Get
    End Property

End Class
