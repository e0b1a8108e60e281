Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor.AwesomeGridEnumerations
Imports CalteNor.DelimitedDoubleUnitInput
Imports UUBase.Common.Math.Units

Partial Public Class MultiValueEditForm

#Region "Fields"
    Private _DataWrappers As List(Of DataWrapper)
    Private _dataType As Type
    Private _eSortType As SortValues
#End Region

#Region "Properties"
    ''' <summary>
    '''     Output is imported upon completion.  It is incumbent upon the user to Dispose of it.
    ''' </summary>
    Public Property Output As IList
#End Region

#Region "Constructors"
    ''' <summary>
    '''     Edits the values given one a row, of the type given (Double shown with the converter's
    '''     unit where one is given, or String), sorted as asked.
    ''' </summary>
    Public Sub New(ByVal values As IList, ByVal dataType As Type, ByVal unitConverter As UnitConverter,
                   ByVal displayedDigits As Integer, ByVal displayTrailingZeros As Boolean, ByVal sortType As SortValues)
        InitializeComponent()
        _dataType = dataType
        _eSortType = sortType
        _DataWrappers = New List(Of DataWrapper)
        If values IsNot Nothing Then
            For Each value As Object In values
                _DataWrappers.Add(New DataWrapper(value))
            Next
        End If
        SetUpColumns(dataType, unitConverter, displayedDigits, displayTrailingZeros)
        SetDecimalPlaces(displayedDigits, displayTrailingZeros)
        SortData()
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    '''     Selects the item in the SuperGridControl and makes its row the active row.
    ''' </summary>
    ''' <param name="wrapped"></param>
    Private Sub ShowSelectedRow(wrapped As DataWrapper)
        Dim rowIndex As Integer = -1
        'Find the row by iterating over all the rows of the grid
        'first we must let windows process all the messages in its queue.
        'otherwise when we add new items the UI will be in a wonky state
        System.Windows.Forms.Application.DoEvents()
        For Each r As GridRow In MultiValueEditGrid.PrimaryGrid.Rows
            If r.DataItem Is wrapped Then
                r.IsSelected = True
                rowIndex = r.RowIndex
            End If
        Next r

        If rowIndex > -1 Then
            MultiValueEditGrid.PrimaryGrid.SetSelectedRows(rowIndex, 1, True)
            MultiValueEditGrid.PrimaryGrid.SetActiveRow(MultiValueEditGrid.PrimaryGrid.Rows(rowIndex))
        End If
    End Sub

    ''' <summary>
    '''     Selects the items in the SuperGridControl.
    '''     For Multiple items
    ''' </summary>
    ''' <param name="wrapped"></param>
    Private Sub ShowSelectedRows(wrapped As List(Of DataWrapper))
        'Find the row by iterating over all the rows of the grid
        'first we must let windows process all the messages in its queue.
        'otherwise when we add new items the UI will be in a wonky state
        System.Windows.Forms.Application.DoEvents()
        Dim rowIndices As New List(Of Integer)
        For Each r As GridRow In MultiValueEditGrid.PrimaryGrid.Rows
            If wrapped.Contains(CType(r.DataItem, DataWrapper)) Then
                r.IsSelected = True
                rowIndices.Add(r.RowIndex)
            End If
        Next r
        If rowIndices.Count > 0 Then
            ' SetActiveRow is called for each row, so the last selected row in grid order ends up
            ' active.
            For Each i In rowIndices
                MultiValueEditGrid.PrimaryGrid.SetSelectedRows(i, 1, True)
                MultiValueEditGrid.PrimaryGrid.SetActiveRow(MultiValueEditGrid.PrimaryGrid.Rows(i))
            Next
        End If
    End Sub

    ''' <summary>
    '''     Sets the current number of decimal places to display in the PrimaryGrid.
    ''' </summary>
    ''' <param name="decimalPlc">number of decimal places</param>
    Private Sub SetDecimalPlaces(decimalPlc As Integer, WithTrailingZeros As Boolean)
        ' This replaces the Row granularity set in the designer with Cell, and turns on
        ' multi-select.
        MultiValueEditGrid.PrimaryGrid.SelectionGranularity = SelectionGranularity.Cell
        MultiValueEditGrid.DisplayedDigits = decimalPlc
        MultiValueEditGrid.PrimaryGrid.ShowRowHeaders = False
        MultiValueEditGrid.DisplayTrailingZeros = WithTrailingZeros
        MultiValueEditGrid.PrimaryGrid.MultiSelect = True
    End Sub

    ''' <summary>
    ''' Types other than Double and String get no column.
    ''' </summary>
    Private Sub SetUpColumns(valueType As Type, unitConverter As UnitConverter, numOfDigit As Integer, withTrailingZero As Boolean)
        Dim cName As String = My.Resources.str_Values
        Dim tType As Type = valueType
        If tType Is GetType(System.Double) Then
            ' A unit column is used only when a converter is given. Both column types are handled
            ' through their common GridColumnDecimals base.
            Dim gridColVal As GridColumnDecimals = CType(If(unitConverter Is Nothing, New GridColumnDoubleText(cName), New GridColumnDoubleWithUnits(cName)),
                                                         GridColumnDecimals)
            ' This must match the DataWrapper.Data property name, the same text as PI_DATA.
            gridColVal.DataPropertyName = "Data"
            gridColVal.AutoSizeMode = CType(2, ColumnAutoSizeMode)
            gridColVal.ColumnSortMode = ColumnSortMode.None
            gridColVal.DisplayedDigits = numOfDigit
            gridColVal.DisplayTrailingZeros = withTrailingZero
            ' This cast is valid only because a non-null converter made the column a
            ' GridColumnDoubleWithUnits.
            If unitConverter IsNot Nothing Then CType(gridColVal, GridColumnDoubleWithUnits).UnitConverter = unitConverter
            gridColVal.CellStyles.Default.Alignment = CType(5, DevComponents.DotNetBar.SuperGrid.Style.Alignment)
            gridColVal.CellStyles.Default.Padding.Right = 10
            MultiValueEditGrid.PrimaryGrid.Columns.Add(gridColVal)
        ElseIf tType Is GetType(System.String) Then
            Dim gridColNameGroup As New GridColumn(cName) With {
                .DataPropertyName = "Data",
                .DataType = GetType(String),
                .EditorType = GetType(TextBoxKeyPressFilter),
                .AutoSizeMode = CType(2, ColumnAutoSizeMode),
                .ColumnSortMode = ColumnSortMode.None
                       }
            gridColNameGroup.CellStyles.Default.Alignment = CType(4, DevComponents.DotNetBar.SuperGrid.Style.Alignment)
            MultiValueEditGrid.PrimaryGrid.Columns.Add(gridColNameGroup)
        End If
    End Sub

    Private Sub SortData()
        If _eSortType <> SortValues.none Then
            _DataWrappers.Sort(AddressOf CompareValues)
        End If
        BindingData()
    End Sub

    Private Sub btn_add_Click(sender As Object, e As EventArgs) Handles btn_new_entry.Click
        ' A new entry holds NaN, or an empty string in a string editor, as a placeholder. CompareTo
        ' places either first, so it sorts to the top when ascending and to the bottom when
        ' descending. On OK it is skipped unless edited.
        Dim NewValue As New DataWrapper(Double.NaN)
        If _dataType Is GetType(String) Then NewValue.Data = String.Empty
        _DataWrappers.Add(NewValue)
        'resort the collection
        SortData()
        ShowSelectedRow(NewValue)
    End Sub

    Private Sub BtnRemove_Click(sender As Object, e As EventArgs) Handles btn_remove_entry.Click
        Dim selRows = GetSelectedDataWrappers()
        If selRows Is Nothing OrElse selRows.Count = 0 Then Return

        ' The lowest selected index is taken before the reverse. After removing rows 3 and 4 from
        ' five rows, only three remain, so index 2 is selected instead of 3.
        Dim newSelInd As Integer = selRows(0)
        selRows.Reverse()
        Dim aryInd As Boolean = True
        Dim rangeDelete As Boolean = False
        For Each selRow In selRows
            Dim sortInd As Integer
            ' sortInd keeps the previous index between iterations because a VB Dim without an
            ' initializer is not reset inside a loop. For a selection of 1, 2, 5 reversed to 5, 2,
            ' 1, the step from 5 to 2 is not 4, so rangeDelete becomes True.
            If aryInd Then
                sortInd = selRow
                aryInd = False
            ElseIf selRow <> sortInd - 1 Then
                'there has been a break in what we are deleting
                rangeDelete = True
            End If

            ' Rows are removed from the highest index down, so each RemoveAt leaves the lower
            ' indices still to be removed in place. Ascending order would shift later rows onto
            ' the wrong positions.
            _DataWrappers.RemoveAt(selRow)
            sortInd = selRow
        Next

        BindingData()

        If _DataWrappers Is Nothing OrElse _DataWrappers.Count = 0 Then
            'there are no items to display in the datagridview
            Return
        End If

        If rangeDelete Then
            ' There is no single neighbour after a non-contiguous delete, so Nothing is passed and
            ' only a row whose DataItem is Nothing would match.
            ShowSelectedRow(Nothing)
        Else
            ShowSelectedRow(_DataWrappers(If(newSelInd < _DataWrappers.Count, newSelInd, newSelInd - 1)))
        End If
    End Sub

    Private Sub MultiValueEditGrid_CellValueChanged(
        sender As Object, e As GridCellValueChangedEventArgs) Handles MultiValueEditGrid.CellValueChanged
        ' Every edit re-sorts and rebinds straight away.
        SortData()
    End Sub

    Private Function GetSelectedDataWrappers() As List(Of Integer)
        Dim selRows = MultiValueEditGrid.PrimaryGrid.GetSelectedRows()
        ' Nothing is returned instead of an empty list, so callers check for both.
        If selRows Is Nothing OrElse selRows.Count = 0 Then
            Return Nothing
        End If

        Dim selIndex As New List(Of Integer)

        For Each selRow In selRows
            If TypeOf selRow Is GridRow Then
                Dim dataObj = CType(selRow, GridRow).DataItem
                If TypeOf (dataObj) Is DataWrapper Then
                    Dim myValue As DataWrapper = CType(dataObj, DataWrapper)
                    Dim index = _DataWrappers.IndexOf(myValue)
                    If Not selIndex.Contains(index) Then
                        selIndex.Add(index)
                    End If
                End If
            End If
        Next

        If selIndex Is Nothing OrElse selIndex.Count = 0 Then
            Return Nothing
        End If
        ' The list is returned in ascending order, which the remove and move handlers rely on when
        ' they reverse it.
        selIndex.Sort()
        Return selIndex
    End Function

    Private Sub BindingData()
        ' The list is changed in place and raises no change notifications, so the DataSource is
        ' set again to refresh the grid.
        MultiValueEditGrid.PrimaryGrid.DataSource = _DataWrappers
    End Sub

    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        'Get values and update value array
        Output = CType(Activator.CreateInstance(GetType(List(Of )).MakeGenericType(_dataType)), IList)
        If _DataWrappers IsNot Nothing AndAlso _DataWrappers.Count > 0 Then
            For Each dw In _DataWrappers
                If dw.Data IsNot Nothing Then
                    ' Data is Object, so these checks bind late. NaN placeholders and empty
                    ' strings are never returned.
                    If dw.Data.GetType Is GetType(Double) AndAlso Double.IsNaN(dw.Data) Then Continue For
                    If dw.Data.GetType Is GetType(String) AndAlso String.IsNullOrEmpty(dw.Data) Then Continue For

                    ' CTypeDynamic converts to the requested element type at runtime, so the typed
                    ' list accepts the value.
                    Output.Add(CTypeDynamic(dw.Data, _dataType))
                End If
            Next
        End If

        'set result and close
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cancel_button_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btn_cancel.Click

        'set result and close 
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub MultiValueEditGrid_SelectionChanged(sender As Object, e As GridEventArgs) Handles MultiValueEditGrid.SelectionChanged
        ' Remove and move need a selection, so they are disabled when nothing is selected.
        If MultiValueEditGrid.PrimaryGrid.SelectedRowCount <= 0 Then
            btn_entry_down.Enabled = False
            btn_entry_up.Enabled = False
            btn_remove_entry.Enabled = False
            Return
        End If

        btn_entry_down.Enabled = True
        btn_entry_up.Enabled = True
        btn_remove_entry.Enabled = True
    End Sub

    Private Sub btn_entry_down_Click(sender As Object, e As EventArgs) Handles btn_entry_down.Click
        moveArrow(1)
    End Sub

    Private Sub btn_entry_up_Click(sender As Object, e As EventArgs) Handles btn_entry_up.Click
        moveArrow(-1)
    End Sub

    Private Sub moveArrow(shift As Integer)
        Dim selInds As List(Of Integer) = GetSelectedDataWrappers()

        If selInds Is Nothing OrElse selInds.Count = 0 Then
            Return
        End If

        'shifting down
        If shift > 0 Then selInds.Reverse()

        Dim newList As New List(Of DataWrapper)
        Dim edge As Integer = If(shift > 0, _DataWrappers.Count, -1)
        For Each selInd In selInds
            Dim dataClass = _DataWrappers(selInd)
            ' An item at the top or bottom edge, or next to a selected item that stays, stays
            ' where it is, but it is still reselected.
            If (selInd + shift) = edge Then
                edge = selInd
                newList.Add(dataClass)
                Continue For
            End If

            _DataWrappers.RemoveAt(selInd)
            _DataWrappers.Insert(selInd + shift, dataClass)
            newList.Add(dataClass)
        Next

        BindingData()

        ShowSelectedRows(newList)
    End Sub

    ''' <summary>
    '''     Comparer function for sorting.
    ''' </summary>
    Private Function CompareValues(ByVal x As DataWrapper, ByVal y As DataWrapper) As Integer
        ' Values that are not IComparable, such as Nothing, are ordered before comparable ones.
        Dim xComp As Boolean = TypeOf (x.Data) Is IComparable
        Dim yComp As Boolean = TypeOf (y.Data) Is IComparable
        If Not (xComp AndAlso yComp) Then
            Return If(xComp, 1, If(yComp, -1, 0))
        End If

        If _eSortType = SortValues.ascending Then
            Return x.Data.CompareTo(y.Data)
        End If

        If _eSortType = SortValues.descending Then
            ' Negating the comparison reverses the ascending order.
            Return -CInt(x.Data.CompareTo(y.Data))
        End If

        Return -1
    End Function

#End Region

#Region "Nested type: DataWrapper"
    Partial Public Class DataWrapper
        Public Const PI_DATA As String = "Data"
        Public Property Data As Object

        Public Sub New(ByVal data As Object)
            Me.Data = data
        End Sub
    End Class
#End Region
End Class
