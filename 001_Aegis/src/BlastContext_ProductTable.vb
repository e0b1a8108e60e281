' Builds a report table of per-blast product costs (explosives, primers, detonators) and saves and
' loads its settings in a versioned binary format. getRows checks the blast for errors, then
' groups and filters the scenario's applied costs by the selected Product and by the columns'
' mapped properties. It optionally converts units, turns each cost item into a row through its
' column header, sorts the rows and appends a totals row. Product, DisplayedUnits and the currency
' symbol are shown as property-grid settings, and the Product setter also renames the product-name
' column. writeToStream and ReadFromStream must stay in step: parent data, an optional legacy
' block, this class's version, two enum values, then child data when the version is 2 or higher.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.IO
Imports Aegis.BaseHoleCostProperties.ProductType
Imports Aegis.ProjectExtensions
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Utilities.Serialization.Binary.VersionHelpers
Imports UUBase.Common.DataStructures
Partial Public Class BlastContext_ProductTable
    Inherits GenericSortableTableItem(Of BlastProductCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs the parameterless constructor first, so the base is set up before any stream data
        ' is applied over it.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>
    ''' These PI_ keys equal the names of the CurrencySymbol, Product and DisplayedUnits properties,
    ''' and serve both as property-changed names and as PropertySettings keys.
    ''' </summary>
    Public Const PI_CURRENCY_SYMBOL = "CurrencySymbol"
    Dim _productType As CostModelTableItemHelper.ProductType
    Public Const PI_PRODUCT_TYPE = "Product"
    Dim _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    Public Const PI_DISPLAYED_UNIT = "DisplayedUnits"
    ''' <summary>
    ''' Written as the format version for every release from Aegis_2021_3 on, and given to
    ''' CheckVersion together with the version read back.
    ''' </summary>
    Dim _CURRENT_VERSION As Integer = 2

    Protected Overrides Function GetHeader() As String()
        Dim result() As String

        Dim j As Integer
        Dim header As BlastProductCostTableHeader
        Dim text As String
        ReDim result(_headers.Count - 1)
        For j = 0 To _headers.Count - 1
            header = _headers.Item(j)
            text = header.getHeader(_project.Metric)
            ' Only columns flagged to carry a unit in the header get a suffix, and only the
            ' unit-cost and total columns use it, so with a "$" model the header becomes "<text>
            ' ($)".
            If _headers.Item(j).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                Select Case header.ColumnValue
                    Case BlastProductCostTableHeader.TableField.CostObjectUnitCost
                        text = String.Format("{0} ({1})", text, CurrencySymbol)
                    Case BlastProductCostTableHeader.TableField.CostObjectTotal
                        text = String.Format("{0} ({1})", text, CurrencySymbol)
                End Select
            End If
            result(j) = text
        Next

        Return result
    End Function

    Protected Overrides Function getRows() As String()()
        Dim rows As List(Of String())
        Dim returnValue As String()()
        Dim errorString As String
        Dim scenario_list As List(Of ScenarioCostItem)

        Dim total_row() As String 'this is reserved for the final totals row.

        rows = New List(Of String())

        Dim i As Integer
        Dim row() As String
        Dim j As Integer

        ' On a blast error the table shows error rows built from the message instead of cost data.
        errorString = CostModelTableItemHelper.CheckErrors_blastContext(_blast)
        If Not String.IsNullOrEmpty(errorString) Then
            returnValue = CostModelTableItemHelper.ProcessErrors(errorString, _headers.ToList)
            GoTo Exit_Point
        End If

        'sort, including filtering for the current blast and product type
        Dim grouping_properties As New List(Of String) From {"CostObjectName"}
        Dim filter As Func(Of List(Of ScenarioCostItem), List(Of ScenarioCostItem))
        Dim text As String
        For Each col In _headers
            text = BlastProductCostTableHeader.GetScenarioCostItemFromEnum(DirectCast(col, BlastProductCostTableHeader).ColumnValue)
            If String.IsNullOrEmpty(text) Then Continue For
            grouping_properties.Add(text)
        Next

        ' Keeps only items whose Blast is this exact blast object (reference check). The product
        ' type must match the selected Product, and All accepts the three product types. Any other
        ' Product value leaves the empty list, and a null input also gives an empty list.
        filter = Function(original_list As List(Of ScenarioCostItem)) As List(Of ScenarioCostItem)
                     Dim filtered As IEnumerable(Of ScenarioCostItem)
                     If original_list Is Nothing Then
                         Return New List(Of ScenarioCostItem)
                     End If
                     filtered = New List(Of ScenarioCostItem)
                     Select Case Product
                         Case CostModelTableItemHelper.ProductType.All
                             filtered = original_list.Where(Function(s) s.Blast Is _blast AndAlso (s.CostModelRuleProductType = CostRule.ProductType.Explosive OrElse s.CostModelRuleProductType = CostRule.ProductType.Detonator OrElse s.CostModelRuleProductType = CostRule.ProductType.Primer))
                         Case CostModelTableItemHelper.ProductType.Explosive
                             filtered = original_list.Where(Function(s) s.Blast Is _blast AndAlso s.CostModelRuleProductType = CostRule.ProductType.Explosive)
                         Case CostModelTableItemHelper.ProductType.Primer
                             filtered = original_list.Where(Function(s) s.Blast Is _blast AndAlso s.CostModelRuleProductType = CostRule.ProductType.Primer)
                         Case CostModelTableItemHelper.ProductType.Detonator
                             filtered = original_list.Where(Function(s) s.Blast Is _blast AndAlso s.CostModelRuleProductType = CostRule.ProductType.Detonator)
                     End Select
                     If filtered Is Nothing OrElse filtered.Count = 0 Then
                         Return New List(Of ScenarioCostItem)
                     Else
                         Return filtered.ToList
                     End If
                 End Function
        ' Grouping and filtering are handed to the cost collection, which receives the property
        ' list and the filter lambda defined above.
        scenario_list = _blast.Scenario.CostsApplied.CreateGroupedFilteredList(grouping_properties, filter)

        'apply the filtered columns to the rows
        If scenario_list Is Nothing OrElse scenario_list.Count = 0 Then
            returnValue = rows.ToArray
            GoTo Exit_Point
        End If

        'scale units appropriately.  Costmodel items are internally stored in metric or imperial and will be returned in that unit.
        If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
            ' Metric converts to metric, Project follows the project's Metric flag, and any other
            ' value other than Relative (which is skipped) converts to imperial.
            scenario_list = CostModelTableItemHelper.SetScenarioCostItemsUnits(scenario_list, If(DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric, True, DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric))
        End If


        For Each item In scenario_list
            'explode the scenariocostitem
            ReDim row(_headers.Count - 1)
            For j = 0 To _headers.Count - 1
                row(j) = DirectCast(_headers.Item(j), BlastProductCostTableHeader).getValue(item, CurrencySymbol)
            Next j
            rows.Add(row)
        Next


        If rows IsNot Nothing AndAlso rows.Count > 0 Then
            ' A Nothing result from SortRows is treated as a sort failure and becomes error rows.
            rows = SortRows(rows, _headers.ToList, SortingColumns.ToList)
            If rows Is Nothing Then
                errorString = My.Resources.UI_Strings.str_Error_during_sorting
            End If

            If String.IsNullOrEmpty(errorString) = False Then
                returnValue = CostModelTableItemHelper.ProcessErrors(errorString, _headers.ToList)
                GoTo Exit_Point
            End If
        End If

        'add the totals row
        If _showTotals Then
            ' The totals row is added after sorting, so it always stays last. Its values come from
            ' the filtered, unit-converted item list and not from the formatted strings.
            ReDim total_row(_headers.Count - 1)
            For i = 0 To _headers.Count - 1
                total_row(i) = DirectCast(_headers.Item(i), BlastProductCostTableHeader).getTotal(_blast.Scenario, scenario_list, CurrencySymbol)
            Next
            rows.Add(total_row)
        End If

        returnValue = rows.ToArray

Exit_Point:
        Return returnValue
    End Function

    Public Overrides Sub LaunchEditor()
        ' Looks up the editor registered for the header collection type and edits _headers in
        ' place, using one RuntimeServiceProvider as both context and service provider.
        Dim editor As UITypeEditor = DirectCast(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of BlastProductCostTableHeader)), GetType(UITypeEditor)), UITypeEditor)
        Dim provider As New RuntimeServiceProvider
        editor.EditValue(provider, provider, _headers)
    End Sub


    <EditorAttribute(GetType(BlastProductCostTableHeader.CollectionEditor),
    GetType(UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Blast_Product_Costs
        End Get
    End Property

    ''' <summary>
    ''' Always reports the Blast context and is hidden from the property grid.
    ''' </summary>
    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Blast
        End Get
    End Property


    Public ReadOnly Property CurrencySymbol As String
        Get
            ' Falls back to "$" when there is no scenario, no applied costs or no applied cost
            ' model.
            If _scenario IsNot Nothing AndAlso _scenario.CostsApplied IsNot Nothing AndAlso _scenario.CostsApplied.AppliedCostModel IsNot Nothing Then
                Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
            Else
                Return "$"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Setting the product also relabels the cost-object-name column to the matching product word,
    ''' using the generic product label for All or any other value. The change is then announced
    ''' under PI_PRODUCT_TYPE.
    ''' </summary>
    Public Overloads Property Product As CostModelTableItemHelper.ProductType
        Get
            Return _productType
        End Get
        Set(ByVal value As CostModelTableItemHelper.ProductType)
            _productType = value

            For Each header In From h In _headers Where TypeOf h Is BlastProductCostTableHeader AndAlso DirectCast(h, BlastProductCostTableHeader).ColumnValue = BlastProductCostTableHeader.TableField.CostObjectName
                If header Is Nothing Then Continue For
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

    Public Overrides Sub ReadFromStream(inputStream As Stream)
        Dim br As BinaryReader
        Dim version As Integer

        ' A parent format value of 3 means a legacy generic-table block follows, and it must be
        ' consumed before this class's own data.
        If ReadParentFromStream(inputStream, GetType(BlastProductCostTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
        End If

        br = New BinaryReader(inputStream)
        version = br.ReadInt32
        CheckVersion(_CURRENT_VERSION, version, Me.GetType.Name)
        ' Enum values are stored as raw Int32 and read back without a range check.
        _productType = br.ReadInt32
        _displayedUnit = br.ReadInt32
        ' Version 1 streams end after the two enum values and carry no child or sorting data.
        If version < 2 Then GoTo exit_point

        'this is the object, its children, and sorting columns method
        If br.ReadBoolean = False Then
            GoTo exit_point
        End If
        ReadFromChild(inputStream)
exit_point:
    End Sub


    Public Overrides Sub writeToStream(ByVal outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim bw As BinaryWriter

        ' The write order mirrors ReadFromStream: parent data, the optional legacy block, the
        ' version number, product type, displayed units, then the flag and child data.
        WriteParentToStream(outputStream, saveAsReleaseVersion)

        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If

        bw = New BinaryWriter(outputStream)
        ' Only the first matching case runs, so Aegis_2021_2 gets version 1 even when a later
        ' case would also match.
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2021_2
                bw.Write(1)

            ' Releases older than Aegis_2021_2, or between the two named releases, are rejected
            ' rather than written in an unreadable form.
            Case Is >= calmeZo.Aegis.Base.Version.Aegis_2021_3
                bw.Write(_CURRENT_VERSION)
            Case Else
                Throw New VersionToWriteNotSupportedException(Me)
        End Select

        bw.Write(_productType)
        bw.Write(_displayedUnit)


        ' Only version-2 output includes the flag and child data, which matches the version < 2
        ' exit in ReadFromStream.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            bw.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        ' Flushes the writer so its buffered bytes reach the stream before the caller continues.
        bw.Flush()
    End Sub

    Protected Overrides Sub buildPropertySettingsList()
        Dim prop As PropertySettings
        Dim name_setting, units_setting As PropertySettings

        ' Base settings come first, and this class's three options follow in a fixed order within
        ' the Options category.
        MyBase.buildPropertySettingsList()

        prop = New PropertySettings(PI_PRODUCT_TYPE)
        prop.DisplayName = My.Resources.UI_Strings.str_Product_Type
        prop.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(prop)

        name_setting = New PropertySettings(PI_CURRENCY_SYMBOL)
        name_setting.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
        name_setting.Category = My.Resources.UI_Strings.str_Options
        ' Read-only because the currency comes from the applied cost model and has no setter here.
        name_setting.ReadOnly = True
        _propertySettingsList.Add(name_setting)

        units_setting = New PropertySettings(PI_DISPLAYED_UNIT)
        units_setting.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        units_setting.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(units_setting)
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Product_Table_Blast
        End Get
    End Property
End Class
