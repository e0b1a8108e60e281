' Two report table items that turn ring data into rows of text. RingPropertiesItem lists one ring
' as label/value pairs. RingTableItem lists one row per ring of a ring set, sorted and optionally
' followed by a totals row. Both read their stored headers back as PerRingTableHeader, and each
' header produces a cell from a ring or ring set in the project's metric. RingTableItem's Measure
' swaps in each of the scenario's other ring sets, repopulating and measuring for each, before
' restoring its own set.
Imports calmeZo.Aegis.Base

Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Entities
Imports calmeZo.Utilities.Extensions
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Sorting.TableSortOptions

Public Class RingPropertiesItem
    Inherits CustomTableItem

    ''' <summary>The item as the report editor's menus insert it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerRingTableHeader, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerRingTableHeader))
    End Sub

    Protected Overrides Sub populate()
        ' Needs both a ring and a project; otherwise _data becomes a single row with one cell
        ' holding the no-ring message.
        If Not _ring Is Nothing And _project IsNot Nothing Then

            Dim l = New List(Of String())()
            ' Each header becomes one two-cell row holding its label and then its value for _ring,
            ' so three headers give three rows.
            For Each _h As PerRingTableHeader In _headers
                l.Add({_h.getHeader(_project.Metric), _h.getValue(_ring, _project.Metric)})
            Next
            _data = l.ToArray()

            ' The base populate runs only once _data holds the header rows; the message branch
            ' sets _data without calling it.
            MyBase.populate()
        Else
            _data = New String(0)() {}
            _data(0) = {My.Resources.UI_Strings.str_No_Ring_Set}
        End If

    End Sub

    <System.ComponentModel.Editor(GetType(PerRingTableHeader.CollectionEditor), GetType(Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Rows As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get

    End Property

    Public Overrides Sub LaunchEditor()
        ' The editor is looked up by the type of a PerRingTableHeader collection, and
        ' RuntimeServiceProvider serves as both context and provider; the value EditValue returns
        ' is discarded, so only changes made to _headers itself are kept.
        Dim editor = CType(System.ComponentModel.TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerRingTableHeader)), GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
        Dim sp = New RuntimeServiceProvider
        editor.EditValue(sp, sp, _headers)
    End Sub

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            ' A single ring, unlike RingTableItem, whose context is a ring set.
            Return IReportItem.ItemContext.Ring
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Properties_Table
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Properties
        End Get
    End Property
End Class

Public Class RingTableItem
    Inherits CustomTableWithTotalsItem

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerRingTableHeader, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerRingTableHeader))
    End Sub


    Private _columnSortOrder As RingSortOrderOptions

    Public Const PI_COLUMN_SORT_ORDER = "ColumnSortOrder"
    Public Property ColumnSortOrder As RingSortOrderOptions
        Get
            Return _columnSortOrder
        End Get
        Set(ByVal value As RingSortOrderOptions)
            ' The early return means PropertyChanged fires only on an actual change.
            If _columnSortOrder = value Then Return
            _columnSortOrder = value
            OnPropertyChanged(PI_COLUMN_SORT_ORDER)
        End Set
    End Property


    Private _HoleSortOrder As SortByOptions

    Public Const PI_HOLE_SORT_ORDER = "HoleSortOrder"
    Public Property HoleSortOrder As SortByOptions
        Get
            Return _HoleSortOrder
        End Get
        Set(ByVal value As SortByOptions)
            If value = _HoleSortOrder Then Return
            _HoleSortOrder = value
            OnPropertyChanged(PI_HOLE_SORT_ORDER)
        End Set
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()
        ' Both entries are keyed by the same strings the setters pass to OnPropertyChanged, and
        ' both are grouped under the Sorting category.
        Dim psColumnSort = New PropertySettings(RingTableItem.PI_COLUMN_SORT_ORDER) With {
                .DisplayName = My.Resources.UI_Strings.str_Sort_By_Column_Header,
                .Description = My.Resources.UI_Strings.str_This_option_controls_what_column_in,
                .Category = My.Resources.UI_Strings.str_Sorting}
        _propertySettingsList.Add(psColumnSort)
        _propertySettingsList.Add(New PropertySettings(RingTableItem.PI_HOLE_SORT_ORDER) With {.DisplayName = My.Resources.UI_Strings.str_Row_Sort_Order, .Description = My.Resources.UI_Strings.str_This_option_controls_how_rows_in_the, .Category = My.Resources.UI_Strings.str_Sorting})

    End Sub
    <System.ComponentModel.Editor(GetType(PerRingTableHeader.CollectionEditor), GetType(Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides Sub LaunchEditor()
        Dim editor = CType(System.ComponentModel.TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerRingTableHeader)), GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
        Dim sp = New RuntimeServiceProvider()
        editor.EditValue(sp, sp, _headers)
    End Sub

    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.RingSet
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Table
        End Get
    End Property


    Protected Overrides Function getRows() As String()()
        Dim l = New List(Of String())
        Dim data = New String(_headers.Count - 1) {}
        Dim rings = New List(Of RingEntity)
        ' Sorting this new list leaves the order of the ring set's own RingEntities collection
        ' untouched.
        rings.AddRange(_ringSet.RingEntities)
        ' The parity of HoleSortOrder's integer value picks the comparer's Boolean flag: even
        ' values pass True and odd values pass False (for example, 3 Mod 2 = 1 gives False). A
        ' negative odd value gives -1, matches neither branch, and leaves the rings in their
        ' original order.
        If CInt(_HoleSortOrder) Mod 2 = 0 Then
            rings.Sort(New RingEntityNaturalSortComparer(_columnSortOrder, True))
        ElseIf CInt(_HoleSortOrder) Mod 2 = 1 Then
            rings.Sort(New RingEntityNaturalSortComparer(_columnSortOrder, False))
        End If

        For Each re In rings
            ' Each ring needs a fresh array because l keeps references; reusing one array would
            ' make every row show the last ring's values.
            data = New String(_headers.Count - 1) {}
            Dim H As Integer = 0
            For H = 0 To _headers.Count - 1
                data(H) = CType(_headers(H), PerRingTableHeader).getValue(re, _project.Metric)
            Next
            l.Add(data)
        Next
        ' The totals row comes last and uses each header's getTotal over the whole ring set rather
        ' than summing the rows above.
        If _showTotals Then
            Dim total = New String(_headers.Count - 1) {}
            For I = 0 To _headers.Count - 1
                total(I) = CType(_headers(I), PerRingTableHeader).getTotal(_ringSet, _project.Metric)
            Next
            l.Add(total)
        End If
        Return l.ToArray()
    End Function
    Protected Overrides Function getError() As String
        Dim txt As String = Nothing

        ' The project is checked before the ring set, so a missing project wins; Nothing means
        ' there is no error.
        If _project Is Nothing Then
            txt = My.Resources.UI_Strings.str_No_Project1

        ElseIf _ringSet Is Nothing Then
            txt = My.Resources.UI_Strings.str_No_Ring_Set

        Else
            txt = Nothing
        End If
        Return txt
    End Function

    Public Overrides Sub Measure(ByVal g As Drawing.Graphics)
        ' Without a ring set, nothing is populated or measured.
        If _ringSet Is Nothing Then Return
        Dim rs = _ringSet
        If _scenario IsNot Nothing Then
            ' Each other ring set in the scenario is swapped in, populated and measured in turn.
            ' With three sets where the current one is second, the order is first, third, then
            ' second.
            For Each _rs In _scenario.RingSets
                ' The current set is matched by reference and skipped here, so it is measured only
                ' once, at the end.
                If _rs Is rs Then Continue For
                _ringSet = _rs
                populate()
                MyBase.Measure(g)
            Next
        End If
        ' Restoring and repopulating last leaves _ringSet and _data on the item's own set after
        ' measuring.
        _ringSet = rs
        populate()

        MyBase.Measure(g)
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Summary_Table
        End Get
    End Property

End Class
