' Builds a sortable report table of product costs for the slot of the current ring, with one row
' per grouped cost item and an optional totals row. getRows checks the ring for errors and asks
' the scenario's applied costs for a grouped list, using GroupByRow as the filter. It then
' converts units if needed, fills each cell through the column headers, sorts, and appends totals.
' The Product and DisplayedUnits settings drive both the filtering and the unit conversion. They
' are saved with the table by writeToStream and restored by ReadFromStream in the same field
' order.
#Region "Imports directives"
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports DevComponents.DotNetBar
Imports UUBase.Common.DataStructures
Imports calmeZo.Utilities.Serialization.Binary

#End Region
Partial Public Class SlotContext_ProductTable
    Inherits GenericSortableTableItem(Of SlotProductCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        ' Chains to the parameterless constructor so the base table is set up before
        ' ReadFromStream fills it.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>
    ''' These constants are the property keys passed to OnPropertyChanged and PropertySettings. The
    ''' NameOf keys and the literal "Product" all match the names of the properties they stand for.
    ''' </summary>
    Public Const PI_CURRENCY_SYMBOL = NameOf(CurrencySymbol)
    Dim _productType As CostModelTableItemHelper.ProductType
    Public Const PI_PRODUCT_TYPE = "Product"
    Dim _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    Public Const PI_DISPLAYED_UNIT = NameOf(DisplayedUnits)

    ''' <summary>
    ''' Current layout version of this class's own stream block. Version 2 added a boolean flag
    ''' followed by child data after the two enum fields.
    ''' </summary>
    Dim _CURRENT_VERSION As Integer = 2

    Protected Overrides Function GetHeader() As String()
        ' Builds one caption per column from the header's metric-aware text. Unit-cost and total
        ' columns whose postfix includes Header get the currency appended, so "Cost" with "$"
        ' becomes "Cost ($)".
        Dim values(_headers.Count - 1) As String

        For i As Integer = 0 To _headers.Count - 1
            Dim header = CType(_headers(i), SlotProductCostTableHeader)
            Dim headerName = header.getHeader(_project.Metric)

            If _headers(i).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                Select Case header.ColumnValue
                    Case SlotProductCostTableHeader.TableField.CostObjectUnitCost
                        headerName = String.Format("{0} ({1})", headerName, CurrencySymbol)
                    Case SlotProductCostTableHeader.TableField.CostObjectTotal
                        headerName = String.Format("{0} ({1})", headerName, CurrencySymbol)
                End Select
            End If
            values(i) = headerName
        Next
        Return values
    End Function

    ''' <summary>
    ''' Produces the cell text for the table. On a slot error it returns the error rows from
    ''' ProcessErrors instead of data. An empty grouped list gives an empty array with no totals
    ''' row.
    ''' </summary>
    Protected Overrides Function getRows() As String()()
        Dim rows As List(Of String())
        Dim errorMessage As String
        Dim columnNamesForSorting As List(Of String)
        Dim criteriaForFiltering As Func(Of List(Of ScenarioCostItem), List(Of ScenarioCostItem))

        rows = New List(Of String())

        ' These three field names always lead the grouping and sort column list, ahead of the
        ' names taken from the visible headers.
        Dim detonatorValue = SlotProductCostTableHeader.GetScenarioCostItemFromEnum(SlotProductCostTableHeader.TableField.CostObjectTotal)
        Dim explosiveValue = SlotProductCostTableHeader.GetScenarioCostItemFromEnum(SlotProductCostTableHeader.TableField.CostObjectQuantity)
        Dim primerValue = SlotProductCostTableHeader.GetScenarioCostItemFromEnum(SlotProductCostTableHeader.TableField.CostObjectName)

        errorMessage = CostModelTableItemHelper.CheckErrors_slotContext(_ring)
        If Not String.IsNullOrEmpty(errorMessage) Then
            Return CostModelTableItemHelper.ProcessErrors(errorMessage, _headers.ToList())
        End If

        ' Headers that map to an empty name are skipped, so only real cost-item fields are used
        ' for grouping.
        columnNamesForSorting = New List(Of String)({detonatorValue, explosiveValue, primerValue})

        For Each header As SlotProductCostTableHeader In _headers
            Dim headerValue = SlotProductCostTableHeader.GetScenarioCostItemFromEnum(header.ColumnValue)
            If Not String.IsNullOrEmpty(headerValue) Then
                columnNamesForSorting.Add(headerValue)
            End If
        Next

        criteriaForFiltering = AddressOf GroupByRow

        ' GroupByRow is passed as a delegate and reads Product and _ring when it runs, so both
        ' must be set before rows are built.
        Dim list As List(Of ScenarioCostItem) = _ring.RingSet.Scenario.CostsApplied.CreateGroupedFilteredList(columnNamesForSorting, criteriaForFiltering)

        If list Is Nothing OrElse list.Count = 0 Then
            Return rows.ToArray()
        End If

        ' Relative units leave the values unconverted. Otherwise the flag is True for Metric, or
        ' for Project when the project is metric. For example, Project with a non-metric project
        ' passes False.
        If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
            list = CostModelTableItemHelper.SetScenarioCostItemsUnits(list, DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse (DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric = True))
        End If

        For Each costObject In list
            Dim contents(_headers.Count - 1) As String
            For i = 0 To _headers.Count - 1
                contents(i) = CType(_headers(i), SlotProductCostTableHeader).getValue(costObject, CurrencySymbol)
            Next

            rows.Add(contents)
        Next

        ' Sorting happens before the totals row is added, so that row always stays last. A Nothing
        ' result from SortRows turns the whole output into error rows.
        If rows IsNot Nothing AndAlso rows.Count > 0 Then
            rows = SortRows(rows, _headers.ToList(), SortingColumns.ToList())

            If rows Is Nothing Then
                errorMessage = My.Resources.UI_Strings.str_Error_during_sorting
            End If

            If Not String.IsNullOrEmpty(errorMessage) Then
                Return CostModelTableItemHelper.ProcessErrors(errorMessage, _headers.ToList())
            End If
        End If

        If _showTotals Then
            Dim rowTotal(_headers.Count - 1) As String
            For i = 0 To _headers.Count - 1
                ' Each column computes its own total over the same converted list that produced
                ' the data rows.
                rowTotal(i) = CType(_headers(i), SlotProductCostTableHeader).getTotal(_ring.RingSet.Scenario, list, CurrencySymbol)
            Next
            rows.Add(rowTotal)
        End If

        Return rows.ToArray()
    End Function

    Public Overrides Sub LaunchEditor()
        ' Looks up the UITypeEditor registered for the header collection type and edits _headers
        ' in place. RuntimeServiceProvider serves as both the context and the service provider.
        Dim editor As UITypeEditor = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of SlotProductCostTableHeader)), GetType(UITypeEditor)), UITypeEditor)
        Dim serviceProvider As New RuntimeServiceProvider()
        editor.EditValue(serviceProvider, serviceProvider, _headers)
    End Sub

    ''' <summary>
    ''' The Editor attribute lets property grids open the column collection with the slot product
    ''' header editor.
    ''' </summary>
    <Editor(GetType(SlotProductCostTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Slot_Product_Costs
        End Get
    End Property

    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Slot
        End Get
    End Property

    ''' <summary>
    ''' Walks the scenario, its applied costs and the cost model one step at a time. It returns an
    ''' empty string as soon as any link is Nothing.
    ''' </summary>
    Public ReadOnly Property CurrencySymbol As String
        Get
            If _scenario IsNot Nothing Then
                If _scenario.CostsApplied IsNot Nothing Then
                    If _scenario.CostsApplied.AppliedCostModel IsNot Nothing Then
                        Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
                    End If
                End If
            End If

            Return String.Empty
        End Get
    End Property

    Public Property Product As CostModelTableItemHelper.ProductType
        Get

            Return _productType
        End Get
        Set(value As CostModelTableItemHelper.ProductType)
            ' Changing the product renames every CostObjectName column to match the chosen type.
            ' Any value other than Primer, Detonator or Explosive uses the generic product
            ' caption.
            _productType = value
            For Each column In (From element In _headers Where TypeOf element Is SlotProductCostTableHeader AndAlso DirectCast(element, SlotProductCostTableHeader).ColumnValue = SlotProductCostTableHeader.TableField.CostObjectName)
                Select Case _productType
                    Case CostModelTableItemHelper.ProductType.Primer
                        column.HeaderText = My.Resources.UI_Strings.str_Primer1
                    Case CostModelTableItemHelper.ProductType.Detonator
                        column.HeaderText = My.Resources.UI_Strings.str_Detonator1
                    Case CostModelTableItemHelper.ProductType.Explosive
                        column.HeaderText = My.Resources.UI_Strings.str_Explosive
                    Case Else
                        column.HeaderText = My.Resources.UI_Strings.str_Product
                End Select
            Next
            OnPropertyChanged(PI_PRODUCT_TYPE)
        End Set
    End Property

    Public Property DisplayedUnits As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set(value As CostModelTableItemHelper.DisplayedUnitType)
            _displayedUnit = value
            OnPropertyChanged(PI_DISPLAYED_UNIT)
        End Set
    End Property

    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        Dim reader As IO.BinaryReader
        Dim _version As Int32

        ' A parent layout of 3 means the older generic table block follows and must be consumed
        ' first. Otherwise the next Int32 would not be this class's version.
        If ReadParentFromStream(inputStream, GetType(SlotProductCostTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
        End If

        reader = New IO.BinaryReader(inputStream)
        ' Fields are read in the same order writeToStream writes them: version, product type,
        ' displayed unit, then the optional flag and child data.
        _version = reader.ReadInt32()

        VersionHelpers.CheckVersion(_CURRENT_VERSION, _version, Me.GetType().Name)
        _productType = reader.ReadInt32()
        _displayedUnit = reader.ReadInt32()

        ' Version 1 data has no flag, so the boolean is only read for version 2 or later. The
        ' child block is read only when that flag is True.
        If _version >= 2 AndAlso reader.ReadBoolean() = True Then
            ReadFromChild(inputStream)
        End If

    End Sub

    Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim writer As IO.BinaryWriter

        WriteParentToStream(outputStream, saveAsReleaseVersion)

        ' Mirrors ReadFromStream: the older generic block is written only when the target release
        ' maps to custom table version 3.
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            'older version 
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If
        writer = New IO.BinaryWriter(outputStream)
        WriteVersion(writer, saveAsReleaseVersion)

        writer.Write(CType(_productType, Int32))
        writer.Write(CType(_displayedUnit, Int32))
        ' Releases from 2022_1 on always write True and the child data. This matches version 2,
        ' which WriteVersion emits for the same releases.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2022_1 Then
            writer.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        writer.Flush()
    End Sub

    ''' <summary>
    ''' Maps the target release to a layout number: 2021_2 writes 1 and 2022_1 or later writes 2.
    ''' Earlier releases throw, so the unit cannot be saved for them.
    ''' </summary>
    Private Sub WriteVersion(ByVal writer As IO.BinaryWriter, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        If saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2021_2 Then
            writer.Write(1)
        ElseIf saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2022_1 Then
            writer.Write(_CURRENT_VERSION)
        Else
            Throw New VersionToWriteNotSupportedException(Me)
        End If
    End Sub

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim currency = New PropertySettings(PI_CURRENCY_SYMBOL)
        currency.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
        currency.Category = My.Resources.UI_Strings.str_Options
        ' The currency is read-only because it always comes from the applied cost model, and the
        ' property has no setter.
        currency.ReadOnly = True
        _propertySettingsList.Add(currency)

        Dim project = New PropertySettings(PI_PRODUCT_TYPE)
        project.DisplayName = My.Resources.UI_Strings.str_Product_Type
        project.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(project)

        Dim units As PropertySettings
        units = New PropertySettings(PI_DISPLAYED_UNIT)
        units.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        units.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(units)

    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Product_Costs_Slot
        End Get
    End Property

    ''' <summary>
    ''' Keeps only cost items whose Slot is the same object as the ring's slot, narrowed by the
    ''' Product setting. With All, detonator, explosive and primer items are kept. A Nothing input
    ''' gives an empty list.
    ''' </summary>
    Private Function GroupByRow(ByVal original_list As List(Of ScenarioCostItem)) As List(Of ScenarioCostItem)
        If original_list Is Nothing Then
            Return New List(Of ScenarioCostItem)
        End If
        Dim filtered_list As IEnumerable(Of ScenarioCostItem) = New List(Of ScenarioCostItem)

        ' A Product value outside these four cases leaves filtered_list as the empty list it
        ' started as.
        Select Case Product
            Case CostModelTableItemHelper.ProductType.All
                filtered_list = original_list.Where(Function(s) ((s.Slot Is _ring.Ring.Slot AndAlso s.CostModelRuleProductType = CostRule.ProductType.Detonator) OrElse (s.Slot Is _ring.Ring.Slot AndAlso s.CostModelRuleProductType = CostRule.ProductType.Explosive) OrElse (s.Slot Is _ring.Ring.Slot AndAlso s.CostModelRuleProductType = CostRule.ProductType.Primer)))
            Case CostModelTableItemHelper.ProductType.Primer
                filtered_list = original_list.Where(Function(s) s.Slot Is _ring.Ring.Slot AndAlso s.CostModelRuleProductType = CostRule.ProductType.Primer)
            Case CostModelTableItemHelper.ProductType.Detonator
                filtered_list = original_list.Where(Function(s) s.Slot Is _ring.Ring.Slot AndAlso s.CostModelRuleProductType = CostRule.ProductType.Detonator)
            Case CostModelTableItemHelper.ProductType.Explosive
                filtered_list = original_list.Where(Function(s) s.Slot Is _ring.Ring.Slot AndAlso s.CostModelRuleProductType = CostRule.ProductType.Explosive)
        End Select
        ' Always returns a new list, so callers never get the LINQ query itself.
        If filtered_list Is Nothing OrElse filtered_list.Count = 0 Then
            Return New List(Of ScenarioCostItem)
        End If
        Return filtered_list.ToList()
    End Function
End Class
