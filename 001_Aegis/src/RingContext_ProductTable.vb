' Renders one ring's product cost items as a report table, and saves and loads its settings in a
' versioned binary form. getRows checks the ring for errors, asks the scenario's applied costs for
' a grouped list that get_scitems_from_list filters to this ring and product type, converts units
' if needed, then sorts and appends a totals row. GetHeader adds the currency symbol from
' CurrencySymbol to the cost column titles. ReadFromStream and writeToStream must keep the same
' field order: parent data, optional old table data, own version, product type, displayed units,
' then the child flag and child data for version 2.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Serialization.Binary

Public Class RingContext_ProductTable
    Inherits GenericSortableTableItem(Of RingProductCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' The parameterless constructor runs first so the base table exists before the stream
        ' fills it.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>The table of one product's costs (the report editor inserts it with the product's number: 1 primers, 2 detonators, 3 explosives).</summary>
    Public Sub New(product As Integer)
        ' Me.New() runs first so _headers exists when the Product setter renames the name column.
        Me.New()
        Me.Product = CType(product, CostModelTableItemHelper.ProductType)
    End Sub
    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"
    Private _productType As CostModelTableItemHelper.ProductType
    Public Const PI_PRODUCT_TYPE As String = "Product"
    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"
    ''' <summary>
    ''' Version 2 adds a Boolean flag after the displayed units telling whether child data follows;
    ''' version 1 ends after the units.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 2

#Region "Data generation"
    Protected Overrides Function GetHeader() As String()
        'adds the currency symbol to cost headers
        Dim temp As String()
        ' One output title per header, in header order, so the titles line up with the cells
        ' getRows builds.
        ReDim temp(0 To _headers.Count - 1)
        For i As Integer = 0 To _headers.Count - 1
            Dim currentHeader As RingProductCostTableHeader = _headers.Item(i)
            Dim tempHeader As String = currentHeader.getHeader(_project.Metric)
            ' Only the unit cost and total columns get the symbol, and only when their UnitPostfix
            ' includes the Header flag; for example "Unit Cost" with symbol "€" becomes "Unit Cost
            ' (€)".
            If _headers.item(i).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                Select Case currentHeader.ColumnValue
                    Case RingProductCostTableHeader.TableField.CostObjectUnitCost, RingProductCostTableHeader.TableField.CostObjectTotal
                        tempHeader = String.Format("{0} ({1})", tempHeader, CurrencySymbol)
                End Select

            End If
            temp(i) = tempHeader
        Next
        Return temp
    End Function
    Protected Overrides Function getRows() As String()()
        'get rows in current unit
        Dim rows As List(Of String()) = New List(Of String())

        ' A ring error replaces the whole table with the rows ProcessErrors builds, before any
        ' cost lookup is done.
        Dim errors As String = CostModelTableItemHelper.CheckErrors_ringContext(_ring)
        If Not String.IsNullOrEmpty(errors) Then Return CostModelTableItemHelper.ProcessErrors(errors, _headers.ToList())

        'else get rows normally
        Dim columnsToGet As List(Of String) = New List(Of String) From {"CostObjectTotal"}
        For Each headerField As RingProductCostTableHeader In _headers
            If Not String.IsNullOrEmpty(RingProductCostTableHeader.GetScenarioCostItemFromEnum(headerField.ColumnValue)) Then columnsToGet.Add(RingProductCostTableHeader.GetScenarioCostItemFromEnum(headerField.ColumnValue))
        Next

        ' get_scitems_from_list is handed in as the filter, so the grouped list holds only this
        ' ring's items of the chosen product type.
        Dim s As List(Of ScenarioCostItem) = _ring.RingSet.Scenario.CostsApplied.CreateGroupedFilteredList(columnsToGet, AddressOf get_scitems_from_list)
        If s Is Nothing OrElse s.Count = 0 Then
            'no cost items 
            Return rows.ToArray()
        End If

        'syncronize string values with units
        If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
            ' Relative units are left as stored; otherwise metric is used when Metric is chosen,
            ' or when Project is chosen and the project is metric, and imperial in all other
            ' cases.
            s = CostModelTableItemHelper.SetScenarioCostItemsUnits(s, (DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse (DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric = True)))
        End If

        For Each SCI As ScenarioCostItem In s
            'for each cost item, add a row
            Dim temp(0 To _headers.Count - 1) As String
            For i As Integer = 0 To _headers.Count - 1
                temp(i) = DirectCast(_headers(i), RingProductCostTableHeader).getValue(SCI, CurrencySymbol)
            Next
            'now add the row
            rows.Add(temp)
        Next

        'sort items
        If rows IsNot Nothing AndAlso rows.Count > 0 Then
            ' Sorting happens before the totals row is added, so the totals always stay last.
            rows = SortRows(rows, _headers.ToList(), SortingColumns.ToList())
            ' A Nothing result from SortRows is turned into an error table rather than returned.
            If rows Is Nothing Then
                errors = My.Resources.UI_Strings.str_Error_during_sorting
            End If
            If Not String.IsNullOrEmpty(errors) Then Return CostModelTableItemHelper.ProcessErrors(errors, _headers.ToList())
        End If

        'add totals row
        If _showTotals Then
            Dim temp2(0 To _headers.Count - 1) As String
            For i As Integer = 0 To _headers.Count - 1
                ' Totals are worked out from the unsorted cost item list s and the scenario, not
                ' from the formatted row strings.
                temp2(i) = DirectCast(_headers(i), RingProductCostTableHeader).getTotal(_ring.RingSet.Scenario, s, CurrencySymbol)
            Next
            rows.Add(temp2)
        End If
        Return rows.ToArray()
    End Function
#End Region


    Public Overrides Sub LaunchEditor()
        ' Looks up the editor registered for the header collection type and edits _headers in
        ' place, so changes show in the table without a new assignment.
        Dim myUiTypeEditor As UITypeEditor = CType(TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of RingProductCostTableHeader)), GetType(UITypeEditor)), UITypeEditor)
        Dim myEditorContext As RuntimeServiceProvider = New RuntimeServiceProvider
        myUiTypeEditor.EditValue(myEditorContext, myEditorContext, _headers)
    End Sub
#Region "Model properties"
    'Table Data properties
    <ComponentModel.Editor(GetType(RingProductCostTableHeader.CollectionEditor), GetType(Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Product_Costs
        End Get
    End Property
    <ComponentModel.Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Ring
        End Get
    End Property
    Public ReadOnly Property CurrencySymbol As String
        Get
            ' Falls back to "$" when the scenario, its applied costs or the applied cost model is
            ' missing.
            If _scenario Is Nothing OrElse _scenario.CostsApplied Is Nothing OrElse _scenario.CostsApplied.AppliedCostModel Is Nothing Then Return "$"
            Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
        End Get
    End Property
    Public Property Product As CostModelTableItemHelper.ProductType
        Get
            Return _productType
        End Get
        Set(value As CostModelTableItemHelper.ProductType)
            _productType = value
            'rename the product name column
            For Each header As TableHeader In _headers.Where(Function(s) TypeOf s Is RingProductCostTableHeader AndAlso DirectCast(s, RingProductCostTableHeader).ColumnValue = RingProductCostTableHeader.TableField.CostObjectName)
                If header IsNot Nothing Then
                    Select Case _productType
                        Case CostModelTableItemHelper.ProductType.Detonator
                            header.HeaderText = My.Resources.UI_Strings.str_Detonator1
                        Case CostModelTableItemHelper.ProductType.Explosive
                            header.HeaderText = My.Resources.UI_Strings.str_Explosive
                        Case CostModelTableItemHelper.ProductType.Primer
                            header.HeaderText = My.Resources.UI_Strings.str_Primer1
                        Case Else
                            header.HeaderText = My.Resources.UI_Strings.str_Product
                    End Select
                End If
            Next
            ' Raised after the renaming so listeners see the new header text as well as the new
            ' type.
            OnPropertyChanged(NameOf(Product))
        End Set
    End Property

    Public Property DisplayedUnits As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set(value As CostModelTableItemHelper.DisplayedUnitType)
            _displayedUnit = value
            OnPropertyChanged(NameOf(DisplayedUnits))
        End Set
    End Property


#End Region

#Region "File IO"

    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        Dim parentVersion As Integer = ReadParentFromStream(inputStream, GetType(RingProductCostTableHeader))
        ' A parent version of 3 means the file holds old generic table data right after the parent
        ' data, and it must be consumed before this class's own version number.
        If parentVersion = 3 Then
            'old version reading
            ReadOldGenericTableItem(inputStream) 'older tables have the gridtable as part of it in file, so just read it
        End If

        Dim reader As IO.BinaryReader = New IO.BinaryReader(inputStream)
        Dim version As Integer = reader.ReadInt32()

        'version handling
        VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType().Name)

        ' Setting the field directly skips the header renaming and change notification that the
        ' Product setter does.
        _productType = CType(reader.ReadInt32(), CostModelTableItemHelper.ProductType)

        _displayedUnit = reader.ReadInt32()

        'now read from child class
        If version >= 2 AndAlso reader.ReadBoolean Then ReadFromChild(inputStream)
    End Sub

    Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        WriteParentToStream(outputStream, saveAsReleaseVersion)
        'if older release version, write as before
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then WriteOldGenericTableItem(outputStream, saveAsReleaseVersion) 'old way of writing.
        Dim writer As IO.BinaryWriter = New IO.BinaryWriter(outputStream)
        WriteVersion(writer, saveAsReleaseVersion)

        ' Product type and then displayed units are written in the same order ReadFromStream reads
        ' them back.
        writer.Write(_productType)

        writer.Write(_displayedUnit)

        'now write child class info
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            writer.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If
        ' The writer is flushed and not disposed, so buffered bytes reach the stream while the
        ' caller keeps it open.
        writer.Flush()

    End Sub


    Private Sub WriteVersion(ByVal writer As IO.BinaryWriter, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' Release 2021_2 gets version 1 with no child flag; 2021_3 and later get _CURRENT_VERSION;
        ' any other release throws, so nothing is written in an unknown format.
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2021_2
                writer.Write(1)
                Return
            Case Is >= calmeZo.Aegis.Base.Version.Aegis_2021_3
                writer.Write(_CURRENT_VERSION)
                Return
            Case Else
                Throw New VersionToWriteNotSupportedException(Me)
        End Select

    End Sub

#End Region
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        'currency symbol is read only (set at costs)
        Dim hideCurrency As New PropertySettings(NameOf(RingContext_ProductTable.CurrencySymbol))
        hideCurrency.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
        hideCurrency.Category = My.Resources.UI_Strings.str_Options
        hideCurrency.ReadOnly = True
        _propertySettingsList.Add(hideCurrency)

        ' Product and displayed units share the Options category with the currency, so the three
        ' appear together.
        Dim TypeOptions As New PropertySettings(NameOf(Product))
        TypeOptions.DisplayName = My.Resources.UI_Strings.str_Product_Type
        TypeOptions.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(TypeOptions)

        Dim unitSettings As New PropertySettings(NameOf(DisplayedUnits))
        unitSettings.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        unitSettings.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(unitSettings)
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Product_Costs_Ring
        End Get
    End Property

    ''' <summary>
    ''' Used as the filter callback for CreateGroupedFilteredList; ring matching is by reference, so
    ''' only items tied to this exact ring object pass.
    ''' </summary>
    Private Function get_scitems_from_list(ByVal original_list As List(Of ScenarioCostItem)) As List(Of ScenarioCostItem)
        'return a list that only contains cost items for the current ring
        Dim selected_list As IEnumerable(Of ScenarioCostItem)
        ' A Nothing input yields an empty list, so the caller never gets Nothing back.
        If original_list Is Nothing Then Return New List(Of ScenarioCostItem)
        selected_list = New List(Of ScenarioCostItem)
        Select Case Product
            Case CostModelTableItemHelper.ProductType.Primer
                'Return all primer
                selected_list = original_list.Where(Function(s) s.Ring Is _ring AndAlso s.CostModelRuleProductType = CostRule.ProductType.Primer)
            Case CostModelTableItemHelper.ProductType.Detonator
                selected_list = original_list.Where(Function(s) s.Ring Is _ring AndAlso s.CostModelRuleProductType = CostRule.ProductType.Detonator) 'return all Detonators
            ' All accepts explosives, detonators and primers, and no other cost rule product type.
            Case CostModelTableItemHelper.ProductType.All
                selected_list = original_list.Where(Function(s) s.Ring Is _ring AndAlso (s.CostModelRuleProductType = CostRule.ProductType.Explosive OrElse s.CostModelRuleProductType = CostRule.ProductType.Detonator OrElse s.CostModelRuleProductType = CostRule.ProductType.Primer))
            Case CostModelTableItemHelper.ProductType.Explosive
                selected_list = original_list.Where(Function(s) s.Ring Is _ring AndAlso s.CostModelRuleProductType = CostRule.ProductType.Explosive) 'return all explosive
            ' Any other product type leaves selected_list as the empty list set above, so the
            ' table shows no rows.
            Case Else
        End Select
        ' An empty selection returns a new empty list.
        If selected_list Is Nothing OrElse selected_list.Count = 0 Then Return New List(Of ScenarioCostItem)
        Return selected_list.ToList()
    End Function

End Class
