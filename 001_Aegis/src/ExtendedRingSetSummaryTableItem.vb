Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Reporting
Imports UUBase.Common.Sorting

Public Class ExtendedRingSetSummaryTableItem
    Inherits CustomTableWithTotalsItem

    ''' <summary>A table whose headers are its columns.</summary>
    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerRingTableHeader, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerRingTableHeader))
    End Sub

#Region "Private Fields"
    Private _columnSortOrder As TableSortOptions.RingSortOrderOptions

    Public Const PI_COLUMN_SORT_ORDER As String = "ColumnSortOrder"

    Private _HoleSortOrder As TableSortOptions.SortByOptions

    Public Const PI_HOLE_SORT_ORDER As String = "HoleSortOrder"

#End Region

#Region "Public Properties"
    Public Property ColumnSortOrder As TableSortOptions.RingSortOrderOptions

        Get
            Return _columnSortOrder
        End Get
        Set(value As TableSortOptions.RingSortOrderOptions)
            ' Equal values return early, so setting the current value raises no PropertyChanged.
            If value = _columnSortOrder Then
                Return
            End If
            _columnSortOrder = value
            OnPropertyChanged(PI_COLUMN_SORT_ORDER)
        End Set
    End Property

    Public Property HoleSortOrder As TableSortOptions.SortByOptions

        Get
            Return _HoleSortOrder
        End Get
        Set(value As TableSortOptions.SortByOptions)
            If value = _HoleSortOrder Then
                Return
            End If
            _HoleSortOrder = value
            OnPropertyChanged(PI_HOLE_SORT_ORDER)
        End Set
    End Property


    ''' <summary>
    ''' The base settings are built first. Both sort options are then added under the same Sorting
    ''' category.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim ps As New PropertySettings(PI_COLUMN_SORT_ORDER)
        ps.DisplayName = My.Resources.UI_Strings.str_Sort_By_Column_Header
        ps.Description = My.Resources.UI_Strings.str_This_option_controls_what_column_in
        ps.Category = My.Resources.UI_Strings.str_Sorting
        _propertySettingsList.Add(ps)

        Dim ps1 As New PropertySettings(PI_HOLE_SORT_ORDER)
        ps1.DisplayName = My.Resources.UI_Strings.str_Row_Sort_Order
        ps1.Description = My.Resources.UI_Strings.str_This_option_controls_how_rows_in_the
        ps1.Category = My.Resources.UI_Strings.str_Sorting
        _propertySettingsList.Add(ps1)


    End Sub


    <Editor(GetType(PerRingTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)

        Get
            Return _headers
        End Get
    End Property

    ''' <summary>
    ''' Sets up and launches the column editor.
    ''' </summary>
    Public Overrides Sub LaunchEditor()
        Dim te As System.Drawing.Design.UITypeEditor = CType(TypeDescriptor.GetEditor _
    (GetType(ObservableCollectionWithElementPropertyChanged(Of PerRingTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Dim provider As RuntimeServiceProvider = New RuntimeServiceProvider
        ' The editor changes _headers in place, so Columns shows the edits.
        te.EditValue(provider, provider, _headers)

    End Sub

    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Scenario
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Table
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns all the rows that we need to copy onto the table for this item.
    ''' </summary>
    ''' <returns>Set of rows to copy</returns>
    Protected Overrides Function getRows() As String()()
        Dim rowList As List(Of String())
        Dim rowItem() As String
        Dim rowEntities As List(Of RingEntity)
        Dim tempIndex As Integer
        Dim innerCounter As Integer
        Dim maxInnerCounter As Integer

        rowList = New List(Of String())

        ' Setting up the new row
        ReDim rowItem(_headers.Count - 1)
        rowEntities = New List(Of RingEntity)

        ' Getting all the ring entities inside the ringsets
        For Each rs As RingSet In _scenario.RingSets
            rowEntities.AddRange(rs.RingEntities)
        Next rs

        ' Getting the sorting of the rows
        If ((Me._HoleSortOrder Mod 2) = 0) Then
            rowEntities.Sort _
                (New RingEntityNaturalSortComparer(Me._columnSortOrder, True))
        ElseIf ((_HoleSortOrder Mod 2) = 1) Then
            rowEntities.Sort _
                 (New RingEntityNaturalSortComparer(Me._columnSortOrder, False))
        End If

        ' Getting the information from the ring entity
        For Each reitem As RingEntity In rowEntities

            ' Setting up the new row
            ReDim rowItem(_headers.Count - 1)
            ' With no headers this is -1, so the loop is skipped and each row is an empty array.
            maxInnerCounter = (_headers.Count - 1)

            ' Getting the row information from the per ring column
            For tempIndex = 0 To maxInnerCounter
                ' Every header must be a PerRingTableHeader even though Columns is typed as
                ' TableHeader, or this cast throws.
                rowItem(tempIndex) = CType(_headers(tempIndex), PerRingTableHeader).getValue(reitem, _project.Metric)
            Next
            rowList.Add(rowItem)

        Next

        ' Adding in the totals Row
        If _showTotals Then
            ' The totals row gets its own array and is added after sorting, so it is always the
            ' last row.
            ReDim rowItem(_headers.Count - 1)
            maxInnerCounter = (_headers.Count - 1)
            For innerCounter = 0 To maxInnerCounter
                ' Getting the total from the per ring column
                rowItem(innerCounter) = CType(_headers(innerCounter), PerRingTableHeader).getTotal(_scenario, _project.Metric)
            Next
            ' End of row, add current row to row list.
            rowList.Add(rowItem)
        End If

        Return rowList.ToArray
    End Function

    ''' <summary>
    ''' Gets the error from the headers setup and the table.
    ''' </summary>
    ''' <returns>Error</returns>
    Protected Overrides Function getError() As String
        Dim errorMessage As String = Nothing
        ' Checking if there is a project.
        If _project Is Nothing Then
            errorMessage = My.Resources.UI_Strings.str_No_Project1
        ' Checking if there is a scenario.
        ElseIf Me._scenario Is Nothing Then
            errorMessage = My.Resources.UI_Strings.str_No_Ring_Set
        Else
            errorMessage = Nothing
        End If
        Return errorMessage
    End Function

    ''' <summary>
    ''' Returns the name of the item.
    ''' </summary>
    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Extended_Ringset_Summary
        End Get
    End Property

End Class
