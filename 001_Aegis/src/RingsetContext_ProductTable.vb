' Builds a report table of the applied scenario costs for one ring set, narrowed to a chosen
' product kind. getRows first checks the ring set for errors. It then groups the scenario's
' applied costs by product kind plus each column's mapped cost field and filters them to this ring
' set and Product. It converts units if needed, formats each cell through the column headers,
' sorts the rows and can append a totals row. Product and DisplayedUnits are settings that raise
' change notifications and appear in the property grid. Both are saved after the parent data in a
' versioned binary layout chosen by the target release.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Serialization.Binary

Partial Public Class RingsetContext_ProductTable
    Inherits GenericSortableTableItem(Of RingsetProductCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ' This runs after the parameterless constructor, so the base setup is done before the
        ' stream data is read into the item.
        ReadFromStream(inputStream)
    End Sub

    Protected Overrides Function GetHeader() As String()
        ' There is one entry per column. Each column's getHeader receives the project's Metric
        ' flag.
        Dim header(_headers.Count - 1) As String
        For i = 0 To _headers.Count - 1
            Dim colHeader As RingsetProductCostTableHeader = CType(_headers(i), RingsetProductCostTableHeader)
            Dim headerText As String = colHeader.getHeader(_project.Metric)
            ' Only the two cost columns get a suffix, and only when their postfix options include
            ' Header. For example, a title "Unit Cost" with symbol "$" becomes "Unit Cost[$]".
            If _headers(i).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                Select Case colHeader.ColumnValue
                    Case RingsetProductCostTableHeader.TableField.CostObjectUnitCost
                        headerText = $"{headerText}[{CurrencySymbol}]"
                    Case RingsetProductCostTableHeader.TableField.CostObjectTotal
                        headerText = $"{headerText}[{CurrencySymbol}]"
                End Select
            End If
            header(i) = headerText
        Next i

        Return header
    End Function

    Protected Overrides Function getRows() As String()()
        Dim boundrows As New List(Of String())
        Dim errors = CostModelTableItemHelper.CheckErrors_ringsetContext(_ringSet)
        ' Any error text from the ring set check replaces the whole table with the output of
        ' ProcessErrors, and no cost rows are built.
        If Not String.IsNullOrEmpty(errors) Then
            Return CostModelTableItemHelper.ProcessErrors(errors, _headers.ToList())
        End If
        ' The product kind is always grouped on; columns whose field maps to an empty cost item
        ' add nothing.
        Dim scenario_costrowItems As List(Of String) = New List(Of String) From {ScenarioCostItem.NameOf_AppliedCostVehicle}

        'Grab unique non-null items on table.
        For Each row As RingsetProductCostTableHeader In _headers
            If Not String.IsNullOrEmpty(RingsetProductCostTableHeader.GetScenarioCostItemFromEnum(row.ColumnValue)) Then
                scenario_costrowItems.Add(RingsetProductCostTableHeader.GetScenarioCostItemFromEnum(row.ColumnValue))
            End If
        Next
        ' The grouping keys and the filter are passed together. Filter_ScenarioCosts_Products
        ' keeps only items of this ring set that match Product.
        Dim scenario_costitems As List(Of ScenarioCostItem) = _ringSet.Scenario.CostsApplied.CreateGroupedFilteredList(scenario_costrowItems, AddressOf Filter_ScenarioCosts_Products)
        ' With no matching costs the table is empty, and no totals row is added even when
        ' _showTotals is set.
        If scenario_costitems Is Nothing OrElse scenario_costitems.Count = 0 Then
            Return boundrows.ToArray
        End If
        ' Relative leaves the values as they are. Otherwise the flag is True for Metric, or for
        ' Project when the project is metric. Project with a non-metric project gives False.
        If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
            ' The list is reassigned, so the totals row below is computed from the converted items
            ' too.
            scenario_costitems = CostModelTableItemHelper.SetScenarioCostItemsUnits(scenario_costitems, DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse (DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric))
        End If
        For Each scenarioCostItem As ScenarioCostItem In scenario_costitems
            Dim currentrow(_headers.Count - 1) As String
            For i = 0 To _headers.Count - 1
                ' Each header formats its own field of the cost item with the currency symbol.
                currentrow(i) = CType(_headers(i), RingsetProductCostTableHeader).getValue(scenarioCostItem, CurrencySymbol)
            Next i
            boundrows.Add(currentrow)
        Next

        If Not boundrows Is Nothing AndAlso boundrows.Count > 0 Then
            ' SortRows orders the rows by SortingColumns. A Nothing result is treated as a
            ' failure, and the table is replaced by the sorting error message.
            boundrows = SortRows(boundrows, _headers.ToList, SortingColumns.ToList)
            If Not boundrows Is Nothing Then
                If Not String.IsNullOrEmpty(errors) Then
                    Return CostModelTableItemHelper.ProcessErrors(errors, _headers.ToList())
                End If
            Else
                errors = My.Resources.UI_Strings.str_Error_during_sorting
                Return CostModelTableItemHelper.ProcessErrors(errors, _headers.ToList())
            End If
        End If
        ' The totals row is appended after sorting, so it always stays last. Each column totals
        ' over the same list that produced the rows.
        If _showTotals Then
            Dim totalsRow(_headers.Count - 1) As String
            For i = 0 To _headers.Count - 1
                totalsRow(i) = CType(_headers(i), RingsetProductCostTableHeader).getTotal(_ringSet.Scenario, scenario_costitems, CurrencySymbol)
            Next i
            boundrows.Add(totalsRow)
        End If
        Return boundrows.ToArray
    End Function

    ''' <summary>
    ''' This attribute lets the property grid open the header collection editor on this property.
    ''' </summary>
    <Editor(GetType(RingsetProductCostTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns() As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property
    Public Overrides Sub LaunchEditor()
        ' The editor is looked up by the collection type and edits _headers directly, using
        ' RuntimeServiceProvider as both the context and the service provider.
        Dim ed As UITypeEditor = CType(TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of RingsetProductCostTableHeader)), GetType(UITypeEditor)), UITypeEditor)
        Dim service As New RuntimeServiceProvider
        ed.EditValue(service, service, _headers)
    End Sub
    Public Overrides ReadOnly Property tableName() As String
        Get
            Return My.Resources.UI_Strings.str_Ringset_Product_Costs
        End Get
    End Property
    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.RingSet
        End Get
    End Property
    ''' <summary>
    ''' The PI_ constants are used both as change-notification names and as property-grid setting
    ''' keys, so each must equal its property name.
    ''' </summary>
    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"
    Public ReadOnly Property CurrencySymbol As String
        Get
            ' "NA" is shown whenever any link from the scenario to the applied cost model is
            ' missing.
            If _scenario Is Nothing Then Return "NA"
            If _scenario.CostsApplied Is Nothing Then Return "NA"
            If _scenario.CostsApplied.AppliedCostModel Is Nothing Then Return "NA"
            Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
        End Get
    End Property
    Private _productType As CostModelTableItemHelper.ProductType
    Public Const PI_PRODUCT_TYPE As String = "Product"
    Public Property Product As CostModelTableItemHelper.ProductType
        Get
            Return _productType
        End Get
        Set
            _productType = value
            'Update each column header's Label.

            For Each header In _headers.Where(Function(s) TypeOf s Is RingsetProductCostTableHeader AndAlso CType(s, RingsetProductCostTableHeader).ColumnValue = RingsetProductCostTableHeader.TableField.CostObjectName)
                If header Is Nothing Then Continue For
                ' Only columns showing CostObjectName are relabelled. All, and any value not
                ' listed, use the generic product label.
                Select Case _productType
                    Case CostModelTableItemHelper.ProductType.Primer
                        header.HeaderText = My.Resources.UI_Strings.str_Primer1
                    Case CostModelTableItemHelper.ProductType.Detonator
                        header.HeaderText = My.Resources.UI_Strings.str_Detonator1
                    Case CostModelTableItemHelper.ProductType.Explosive
                        header.HeaderText = My.Resources.UI_Strings.str_Explosive
                    Case Else
                        header.HeaderText = My.Resources.UI_Strings.str_Product
                End Select
            Next
            ' The notification is raised after the labels change, so listeners see the updated
            ' headers.
            OnPropertyChanged(PI_PRODUCT_TYPE)
        End Set
    End Property
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"
    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    Public Property DisplayedUnits As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set
            _displayedUnit = value
            OnPropertyChanged(PI_DISPLAYED_UNIT)
        End Set
    End Property


    ''' <summary>
    ''' Format 2 is written for Aegis_2021_3 and later. It is passed to CheckVersion together with
    ''' the version read from the stream.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 2
    Public Overrides Sub ReadFromStream(ByVal inputStream As IO.Stream)
        ' When the parent read returns 3, the older generic table block comes next in the stream
        ' and must be consumed before this class's data.
        If ReadParentFromStream(inputStream, GetType(RingsetProductCostTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
        End If
        ' The read order must match writeToStream: version, product type, units, and then, for
        ' format 2, a flag followed by child data.
        Dim binaryReader = New IO.BinaryReader(inputStream)
        Dim version = binaryReader.ReadInt32
        VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType().Name)
        Me._productType = CType(binaryReader.ReadInt32, CostModelTableItemHelper.ProductType)
        Me._displayedUnit = CType(binaryReader.ReadInt32, CostModelTableItemHelper.DisplayedUnitType)
        ' AndAlso keeps the flag from being read for format 1, because those streams end after the
        ' units value.
        If version >= 2 AndAlso binaryReader.ReadBoolean() Then
            ReadFromChild(inputStream)
        End If
    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' The order is parent data, then the optional old generic block, then this class's data,
        ' mirroring ReadFromStream.
        WriteParentToStream(outputStream, saveAsReleaseVersion)
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If
        ' The BinaryWriter shares the stream and is flushed but not disposed, since disposing it
        ' would close the stream.
        Dim binaryWriter = New IO.BinaryWriter(outputStream)
        WriteVersion(binaryWriter, saveAsReleaseVersion)
        ' Both enums are stored as Int32 values and cast back when read.
        binaryWriter.Write(CInt(Me._productType))
        binaryWriter.Write(CInt(Me._displayedUnit))
        ' Only Aegis_2021_3 or later writes format 2, which is the only format the reader expects the flag
        ' and child data in; Aegis_2021_2 output stops after the units value.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            binaryWriter.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If
        binaryWriter.Flush()
    End Sub

    ''' <summary>
    ''' Aegis_2021_2 maps to format 1 and Aegis_2021_3 or later to _CURRENT_VERSION; any other release throws, so it
    ''' cannot be saved.
    ''' </summary>
    Private Sub WriteVersion(ByVal writer As IO.BinaryWriter, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2021_2
                writer.Write(1)
            ' This case covers Aegis_2021_3 and every later release value.
            Case >= calmeZo.Aegis.Base.Version.Aegis_2021_3
                writer.Write(Me._CURRENT_VERSION)
            Case Else
                Throw New VersionToWriteNotSupportedException(Me)
        End Select
    End Sub

    Protected Overrides Sub buildPropertySettingsList()
        ' The three options are added after the base settings. The currency setting is read-only
        ' because it comes from the applied cost model.
        MyBase.buildPropertySettingsList()

        Dim p_method As New DevComponents.DotNetBar.PropertySettings(PI_CURRENCY_SYMBOL)
        p_method.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
        p_method.Category = My.Resources.UI_Strings.str_Options
        p_method.ReadOnly = True
        _propertySettingsList.Add(p_method)

        Dim p_product_type As New DevComponents.DotNetBar.PropertySettings(PI_PRODUCT_TYPE)
        p_product_type.DisplayName = My.Resources.UI_Strings.str_Product_Type
        p_product_type.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(p_product_type)

        Dim p_displayed_unit As New DevComponents.DotNetBar.PropertySettings(PI_DISPLAYED_UNIT)
        p_displayed_unit.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        p_displayed_unit.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(p_displayed_unit)
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Product_Costs_Ringset
        End Get
    End Property

    Private Function Filter_ScenarioCosts_Products(ByVal original_list As List(Of ScenarioCostItem)) As List(Of ScenarioCostItem)
        ' A Nothing input gives an empty list rather than Nothing.
        If original_list Is Nothing Then
            Return New List(Of ScenarioCostItem)
        End If
        Dim filtered As IEnumerable(Of ScenarioCostItem) = New List(Of ScenarioCostItem)
        ' Items are matched to the ring set by reference. For example, Detonator keeps only this
        ' ring set's items whose rule type is Detonator, while All keeps explosives, detonators
        ' and primers. A product value not listed leaves filtered as the empty list.
        Select Case Product
            Case CostModelTableItemHelper.ProductType.Primer
                filtered = original_list.Where(Function(s) s.RingSet Is _ringSet AndAlso s.CostModelRuleProductType = CostRule.ProductType.Primer)
            Case CostModelTableItemHelper.ProductType.Detonator
                filtered = original_list.Where(Function(s) s.RingSet Is _ringSet AndAlso s.CostModelRuleProductType = CostRule.ProductType.Detonator)
            Case CostModelTableItemHelper.ProductType.All
                filtered = original_list.Where(Function(s) s.RingSet Is _ringSet AndAlso (s.CostModelRuleProductType = CostRule.ProductType.Explosive OrElse s.CostModelRuleProductType = CostRule.ProductType.Detonator OrElse s.CostModelRuleProductType = CostRule.ProductType.Primer))
            Case CostModelTableItemHelper.ProductType.Explosive
                filtered = original_list.Where(Function(s) s.RingSet Is _ringSet AndAlso s.CostModelRuleProductType = CostRule.ProductType.Explosive)
        End Select
        ' Count runs the deferred query. An empty result returns a new empty list instead of the
        ' query.
        If filtered Is Nothing OrElse filtered.Count = 0 Then
            Return New List(Of ScenarioCostItem)
        End If
        Return filtered.ToList
    End Function

End Class
