' Builds a report table of the product costs applied to a scenario. Each row is one cost item,
' filtered by product type and optionally converted to metric or imperial units. Rows are then
' sorted and can be followed by a totals row. The column headers in _headers drive the table: they
' choose which cost items are grouped, produce each cell and total, and get new text when Product
' changes. Product and DisplayedUnits are saved after the parent table data in a versioned binary
' block, and ReadFromStream reads that block back in the same order.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.IO
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.DataStructures
Partial Public Class ScenarioContext_ProductTable
    Inherits GenericSortableTableItem(Of ScenarioProductCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' The default constructor runs first, so the base table is fully set up before the stream
        ' overwrites its state.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>
    ''' The PI_ names are shared keys: buildPropertySettingsList registers settings under them, and
    ''' the setters raise OnPropertyChanged with them, so the two must match.
    ''' </summary>
    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"

    Private _productType As CostModelTableItemHelper.ProductType

    Public Const PI_PRODUCT_TYPE As String = "Product"

    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"

    ''' <summary>
    ''' Version 2 is written for Aegis_2021_3 and later and adds the child-data flag. Version 1,
    ''' written for Aegis_2021_2, stops after the displayed unit.
    ''' </summary>
    Private Const _CURRENT_VERSION As Integer = 2


    Protected Overrides Function GetHeader() As String()

        ' Builds one header string per column, in _headers order, using the project's metric flag
        ' to choose the header wording.
        Dim header(_headers.Count - 1) As String

        For i As Integer = 0 To _headers.Count - 1
            Dim scenarioCostHeader As ScenarioProductCostTableHeader = CType(_headers.Item(i), ScenarioProductCostTableHeader)
            Dim headerText As String = scenarioCostHeader.getHeader(_project.Metric)

            If (_headers.Item(i).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header)) Then

                ' Only the unit-cost and total columns are reformatted here, and only when their
                ' postfix options include Header.
                Select Case scenarioCostHeader.ColumnValue

                    Case ScenarioProductCostTableHeader.TableField.CostObjectUnitCost, ScenarioProductCostTableHeader.TableField.CostObjectTotal
                        headerText = String.Format("", headerText, CurrencySymbol)

                End Select
            End If

            header(i) = headerText
        Next

        Return header
    End Function

    Protected Overrides Function getRows() As String()()
        Dim rowsToReturn As New List(Of String())
        Dim errorMessage As String
        ' If the scenario check reports a problem, the table returns the rows that ProcessErrors
        ' builds from the message instead of cost data.
        errorMessage = CostModelTableItemHelper.CheckErrors_scenarioContext(_scenario)
        If Not String.IsNullOrEmpty(errorMessage) Then
            Return CostModelTableItemHelper.ProcessErrors(errorMessage, _headers.ToList)
        End If

        Dim headerList As List(Of String) = New List(Of String)
        ' Maps each column to the name of the cost item it shows. Columns with no mapped name add
        ' nothing to the grouping list.
        For Each scenarioCostItemEnum As ScenarioProductCostTableHeader In _headers
            Dim scenarioCostItemHeader As String = ScenarioProductCostTableHeader.GetScenarioCostItemFromEnum(scenarioCostItemEnum.ColumnValue)
            If (String.IsNullOrEmpty(scenarioCostItemHeader)) Then
                Continue For
            End If
            headerList.Add(scenarioCostItemHeader)
        Next


        ' The filter keeps only cost items whose rule product type matches Product. All keeps
        ' explosives, detonators and primers, so other rule product types never appear. A null
        ' input list, or a Product value with no case, yields an empty list.
        Dim getFilteredCostItems = Function(original_list As List(Of ScenarioCostItem))
                                       If original_list Is Nothing Then
                                           Return New List(Of ScenarioCostItem)
                                       End If
                                       Dim filteredList = New List(Of ScenarioCostItem)
                                       Select Case Product
                                           Case CostModelTableItemHelper.ProductType.All
                                               filteredList = original_list.Where(Function(s) s.CostModelRuleProductType = CostRule.ProductType.Explosive OrElse s.CostModelRuleProductType = CostRule.ProductType.Detonator OrElse s.CostModelRuleProductType = CostRule.ProductType.Primer).ToList

                                           Case CostModelTableItemHelper.ProductType.Explosive
                                               filteredList = original_list.Where(Function(s) s.CostModelRuleProductType = CostRule.ProductType.Explosive).ToList

                                           Case CostModelTableItemHelper.ProductType.Primer
                                               filteredList = original_list.Where(Function(s) s.CostModelRuleProductType = CostRule.ProductType.Primer).ToList

                                           Case CostModelTableItemHelper.ProductType.Detonator
                                               filteredList = original_list.Where(Function(s) s.CostModelRuleProductType = CostRule.ProductType.Detonator).ToList

                                       End Select

                                       If (filteredList Is Nothing OrElse filteredList.Count = 0) Then
                                           Return New List(Of ScenarioCostItem)
                                       End If
                                       Return filteredList.ToList
                                   End Function


        ' The applied costs are grouped by the column item names, and each group is passed through
        ' the product filter.
        Dim filteredScenarioCostItems = _scenario.CostsApplied.CreateGroupedFilteredList(headerList, getFilteredCostItems)

        ' With nothing to show, an empty array is returned, so no totals row is added even when
        ' _showTotals is set.
        If (filteredScenarioCostItems Is Nothing OrElse filteredScenarioCostItems.Count = 0) Then
            Return rowsToReturn.ToArray
        End If

        ' Relative units are left as stored. Otherwise the flag passed is Metric OrElse (Project
        ' AndAlso the project is metric), because AndAlso binds tighter. So Metric always converts
        ' to metric, Project follows the project, and any other non-relative choice passes False.
        If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
            filteredScenarioCostItems = CostModelTableItemHelper.SetScenarioCostItemsUnits(filteredScenarioCostItems, DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric)
        End If


        ' Each cost item becomes one row, with one cell per column filled by that column's
        ' getValue and the current currency symbol.
        For Each scenarioCostItem As ScenarioCostItem In filteredScenarioCostItems
            Dim row(_headers.Count - 1) As String

            For i As Integer = 0 To _headers.Count - 1
                row(i) = CType(_headers.Item(i), ScenarioProductCostTableHeader).getValue(scenarioCostItem, CurrencySymbol)
            Next

            rowsToReturn.Add(row)
        Next

        If rowsToReturn IsNot Nothing Then

            If rowsToReturn.Count > 0 Then
                ' SortRows orders the rows by the user's sorting columns. A Nothing result is
                ' turned into the sorting error message and error rows.
                rowsToReturn = SortRows(rowsToReturn, _headers.ToList, SortingColumns.ToList)
                If rowsToReturn Is Nothing Then
                    errorMessage = My.Resources.UI_Strings.str_Error_during_sorting
                End If

                If Not String.IsNullOrEmpty(errorMessage) Then
                    Return CostModelTableItemHelper.ProcessErrors(errorMessage, _headers.ToList)
                End If
            End If
        End If


        ' The totals row is appended after sorting, so it always stays last. Each column computes
        ' its own total over the same filtered items.
        If (_showTotals) Then
            Dim row(_headers.Count - 1) As String
            For col As Integer = 0 To _headers.Count - 1
                row(col) = CType(_headers.Item(col), ScenarioProductCostTableHeader).getTotal(_scenario, filteredScenarioCostItems, CurrencySymbol)
            Next

            rowsToReturn.Add(row)
        End If


        Return rowsToReturn.ToArray
    End Function

    Public Overrides Sub LaunchEditor()
        ' Opens the UI type editor registered for the header collection type. It edits _headers in
        ' place, passing a RuntimeServiceProvider as both context and provider.
        Dim editor As UITypeEditor = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of ScenarioProductCostTableHeader)), GetType(UITypeEditor)), UITypeEditor)
        Dim serviceProvider As New RuntimeServiceProvider()
        editor.EditValue(serviceProvider, serviceProvider, _headers)
    End Sub

    ''' <summary>
    ''' The attribute makes property grids use the header collection editor for Columns, the same
    ''' list that LaunchEditor edits.
    ''' </summary>
    <EditorAttribute(GetType(ScenarioProductCostTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Scenario_Product_Costs
        End Get
    End Property

    <Browsable(False)>
    Public Overrides ReadOnly Property Context() As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Scenario
        End Get
    End Property

    Public ReadOnly Property CurrencySymbol As String
        Get
            ' The symbol comes from the scenario's applied cost model. It falls back to "$" while
            ' the scenario, its applied costs or the cost model is missing.
            If _scenario IsNot Nothing AndAlso _scenario.CostsApplied IsNot Nothing AndAlso _scenario.CostsApplied.AppliedCostModel IsNot Nothing Then
                Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol

            Else
                Return "$"

            End If


        End Get
    End Property

    Public Property Product As CostModelTableItemHelper.ProductType
        Get
            Return _productType
        End Get
        Set(value As CostModelTableItemHelper.ProductType)
            ' Every CostObjectName column is relabelled to match the chosen product. Types without
            ' a specific label, such as All, get the generic product text. ReadFromStream assigns
            ' _productType directly, so a load neither relabels these headers nor raises the
            ' change notification.
            _productType = value

            For Each h As TableHeader In _headers.Where(Function(s) TypeOf s Is ScenarioProductCostTableHeader AndAlso CType(s, ScenarioProductCostTableHeader).ColumnValue = ScenarioProductCostTableHeader.TableField.CostObjectName)
                Dim explosiveHeader As TableHeader = h
                If explosiveHeader Is Nothing Then
                    Continue For
                End If

                Select Case (_productType)

                    Case CostModelTableItemHelper.ProductType.Detonator
                        explosiveHeader.HeaderText = My.Resources.UI_Strings.str_Detonator1
                    Case CostModelTableItemHelper.ProductType.Explosive
                        explosiveHeader.HeaderText = My.Resources.UI_Strings.str_Explosive
                    Case CostModelTableItemHelper.ProductType.Primer
                        explosiveHeader.HeaderText = My.Resources.UI_Strings.str_Primer1
                    Case Else
                        explosiveHeader.HeaderText = My.Resources.UI_Strings.str_Product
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
        ' A parent table version of 3 means the older generic table data follows the parent block
        ' and must be consumed before this item's own fields.
        If ReadParentFromStream(inputStream, GetType(ScenarioProductCostTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
        End If

        Dim reader As New BinaryReader(inputStream)
        ' CheckVersion compares the stored version against _CURRENT_VERSION before any field is
        ' read, so later reads assume a known layout.
        Dim fileVersion As Integer = reader.ReadInt32()
        VersionHelpers.CheckVersion(_CURRENT_VERSION, fileVersion, Me.GetType().Name)
        _productType = CType(reader.ReadInt32(), CostModelTableItemHelper.ProductType)
        _displayedUnit = CType(reader.ReadInt32(), CostModelTableItemHelper.DisplayedUnitType)

        ' AndAlso keeps the flag from being read for version 1 data, which was written without it.
        ' Reading it anyway would consume bytes that belong to whatever follows in the stream.
        If fileVersion >= 2 AndAlso reader.ReadBoolean() Then
            ReadFromChild(inputStream)
        End If
    End Sub

    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' The write order mirrors ReadFromStream: parent block, optional old generic block,
        ' version, product type, displayed unit, then the flag and child data.
        WriteParentToStream(outputStream, saveAsReleaseVersion)

        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If

        Dim writer As New BinaryWriter(outputStream)
        WriteVersion(writer, saveAsReleaseVersion)
        writer.Write(CInt(_productType))
        writer.Write(CInt(_displayedUnit))

        ' Releases from Aegis_2021_3 on get version 2 from WriteVersion, so the flag is written
        ' exactly when the reader will expect it.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            writer.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        writer.Flush()
    End Sub

    Private Sub WriteVersion(writer As BinaryWriter, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' For example, Aegis_2021_2 writes 1 and any later release writes 2. Earlier releases
        ' throw, because this item cannot be saved in their format.
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2021_2
                writer.Write(1)

            Case Is >= calmeZo.Aegis.Base.Version.Aegis_2021_3
                writer.Write(_CURRENT_VERSION)

            Case Else
                Throw New VersionToWriteNotSupportedException(Me)
        End Select

    End Sub

    Protected Overrides Sub buildPropertySettingsList()

        MyBase.buildPropertySettingsList()

        Dim pCurrencySymbol As New PropertySettings(PI_CURRENCY_SYMBOL)
        pCurrencySymbol.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
        pCurrencySymbol.Category = My.Resources.UI_Strings.str_Options
        ' The currency symbol is read-only here because it always comes from the applied cost
        ' model or the "$" fallback.
        pCurrencySymbol.ReadOnly = True
        _propertySettingsList.Add(pCurrencySymbol)

        Dim pExplosiveOnly As New PropertySettings(PI_PRODUCT_TYPE)
        pExplosiveOnly.DisplayName = My.Resources.UI_Strings.str_Product_Type
        pExplosiveOnly.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(pExplosiveOnly)

        Dim pDisplayedUnits As New PropertySettings(PI_DISPLAYED_UNIT)
        pDisplayedUnits.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        pDisplayedUnits.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(pDisplayedUnits)
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Product_Costs_Scenario
        End Get
    End Property


End Class
