' Builds a project-level report table that compares product cost items (explosive, detonator,
' primer) across every scenario, one row per cost item, with the columns chosen by the user.
' getRows first checks the project for calculation errors, and any error replaces the whole table.
' Otherwise it turns the selected headers into cost-item keys, filters each scenario's applied
' costs by the Product option, converts units, asks each header to format its cell, then sorts.
' Product and DisplayedUnits are the options this class adds, and ReadFromStream and writeToStream
' persist them in the same field order, so the two must stay symmetric.
Imports System.ComponentModel
Imports calmeZo.Utilities.Serialization.Binary

Public Class ProjectContext_CompareProductTable
    Inherits GenericSortableTableItem(Of ProjectCompareProductCostTableHeader.TableField)
    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Me.New() runs first so that base initialisation is finished before ReadFromStream
        ' overwrites the fields with values from the stream.
        Me.New()
        ReadFromStream(inputStream)
    End Sub
    ''' <summary>
    ''' Gets the headers for the table
    ''' </summary>
    Protected Overrides Function GetHeader() As String()
        'header
        Dim header() As String
        ' One slot per header, so the header array lines up with each row built in getRows; with
        ' no headers, ReDim to -1 gives an empty array.
        ReDim header(Me._headers.Count - 1)

        'loop through fields
        For i As Integer = 0 To Me._headers.Count - 1
            'add header text
            Dim s As String = CType(Me._headers(i), ProjectCompareProductCostTableHeader).getHeader(Me._project.Metric)
            ' The header text is computed from the project's Metric flag, so unit labels follow
            ' the project setting rather than DisplayedUnits.
            header(i) = s
        Next

        Return header
    End Function
    Protected Overrides Function getRows() As String()()
        Dim t As String()() = Nothing

        'get the rows
        Dim rows As List(Of String()) = New List(Of String())

        'IMPORTANT:This next check is very important
        'make sure there are not errors while calculating things
        'such as the when a drilling row is empty
        s_errors_check:
        ' This runs before any cost data is touched; a non-empty result means the project or its
        ' scenarios cannot give values, and the table is replaced by the error rows that
        ' ProcessErrors shapes to the current headers.
        Dim s_errors As String = CostModelTableItemHelper.CheckErrors_projectContext(Me._project)

        If Not String.IsNullOrEmpty(s_errors) Then
            'there are errors, perhaps the project was not calculated or
            'the scenarios were not calculated
            t = CostModelTableItemHelper.ProcessErrors(s_errors, Me._headers.ToList())
            Return t
        End If

        'get the columns selected
        Dim currencies As New List(Of String)
        ' Each selected column is mapped to a scenario cost-item key; columns with no mapping give
        ' an empty string and are skipped, so the list holds only keys that
        ' CreateGroupedFilteredList can group by.
        For Each table_header As TableHeader In Me._headers
            Dim s1 As String = ProjectCompareProductCostTableHeader.GetScenarioCostItemFromEnum(CType(table_header, ProjectCompareProductCostTableHeader).ColumnValue)
            If Not String.IsNullOrEmpty(s1) Then
                currencies.Add(s1)
            End If
        Next
        'now get the cost items for product item
        Dim custom_condition = Function(original_list As List(Of ScenarioCostItem)) As List(Of ScenarioCostItem)
                                   ' A Nothing input gives an empty list, so the filter never
                                   ' hands Nothing back to CreateGroupedFilteredList.
                                   If IsNothing(original_list) Then
                                       Return New List(Of ScenarioCostItem)
                                   End If

                                   Dim filtered As IEnumerable(Of ScenarioCostItem) = New List(Of ScenarioCostItem)
                                   ' All keeps the three product types; a Product value matched by
                                   ' no case leaves filtered as the starting empty list, so that
                                   ' scenario gives no rows.
                                   Select Case Me.Product
                                       Case CostModelTableItemHelper.ProductType.All
                                           filtered = original_list.Where(Function(s) s.CostModelRuleProductType = CostRule.ProductType.Explosive OrElse
                                                                              s.CostModelRuleProductType = CostRule.ProductType.Detonator OrElse
                                                                              s.CostModelRuleProductType = CostRule.ProductType.Primer)
                                       Case CostModelTableItemHelper.ProductType.Explosive
                                           filtered = original_list.Where(Function(s) s.CostModelRuleProductType = CostRule.ProductType.Explosive)
                                       Case CostModelTableItemHelper.ProductType.Primer
                                           filtered = original_list.Where(Function(s) s.CostModelRuleProductType = CostRule.ProductType.Primer)
                                       Case CostModelTableItemHelper.ProductType.Detonator
                                           filtered = original_list.Where(Function(s) s.CostModelRuleProductType = CostRule.ProductType.Detonator)
                                   End Select

                                   ' Count() enumerates the deferred Where query; an empty result
                                   ' still returns a new list rather than the query.
                                   If IsNothing(filtered) OrElse filtered.Count() = 0 Then
                                       Return New List(Of ScenarioCostItem)
                                   Else
                                       Return filtered.ToList()
                                   End If
                               End Function
        'get all cost items selected for each scenario
        Dim all_cost_items As New List(Of ScenarioCostItem)
        Dim s_cost_items As List(Of ScenarioCostItem)
        ' Items from every scenario are concatenated into one list, so the table has one row per
        ' cost item, not per scenario.
        For Each s As Scenario In Me._project.Scenarios
            ' Scenarios with no applied cost model add no rows rather than failing.
            If Not IsNothing(s) AndAlso
                Not IsNothing(s.CostsApplied) AndAlso
                    Not IsNothing(s.CostsApplied.AppliedCostModel) Then
                'get all cost items from selected cost objects with the condition specified
                s_cost_items = s.CostsApplied.CreateGroupedFilteredList(currencies, custom_condition)
                If Not IsNothing(s_cost_items) Then
                    'add to list
                    all_cost_items.AddRange(s_cost_items)
                End If
            End If
        Next

        'now check the metric or imperial units, change if necessary
        If Not Me.DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Relative Then
            ' Relative skips conversion. Otherwise the flag means metric: Metric always gives
            ' True; Project follows the project, so DisplayedUnits = Project with Metric = False
            ' gives False, meaning imperial.
            all_cost_items = CostModelTableItemHelper.SetScenarioCostItemsUnits(all_cost_items,
                                                                                Me.DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse
                                                                                    (Me.DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso
                                                                                     Me._project.Metric))
        End If
        'now add the cost item values for each scenario
        For Each csi As ScenarioCostItem In all_cost_items
            Dim row() As String
            ' Row width equals the header count so that cell i sits under header i.
            ReDim row(Me._headers.Count - 1)

            'loop through fields
            For i As Integer = 0 To Me._headers.Count - 1
                ' Each header formats its own cell from the cost item, so adding a column only
                ' needs a new header field, not a change here.
                row(i) = CType(Me._headers(i), ProjectCompareProductCostTableHeader).getValue(csi)
            Next
            rows.Add(row)
        Next

        ' rows is never Nothing at this point, so this only skips sorting an empty table. s_errors
        ' is empty here because the earlier error branch returned.
        If Not IsNothing(rows) AndAlso rows.Count > 0 Then
            'sort the value
            rows = SortRows(rows, Me._headers.ToList(), Me.SortingColumns.ToList())
            'sort
            If IsNothing(rows) Then
                ' SortRows returning Nothing counts as a sort failure, and the whole table becomes
                ' an error table instead of unsorted rows.
                s_errors = My.Resources.UI_Strings.str_Error_during_sorting
            End If
            If Not String.IsNullOrEmpty(s_errors) Then
                t = CostModelTableItemHelper.ProcessErrors(s_errors, Me._headers.ToList())
                Return t
            End If
        End If

        'get the table
        t = rows.ToArray()

        ' With no cost items this returns a zero-length array, not Nothing.
        Return t
    End Function
    Public Overrides Sub LaunchEditor()
        ' The editor is the one registered for the header collection type through TypeDescriptor;
        ' it edits _headers in place, so changes show up on the next getRows.
        Dim editor As System.Drawing.Design.UITypeEditor = CType(TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of ProjectCompareProductCostTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Dim service_provider As New RuntimeServiceProvider()
        editor.EditValue(service_provider, service_provider, Me._headers)
    End Sub
#Region "Product Item"
#Region "Field Types"
    'private members
    Private _productType As CostModelTableItemHelper.ProductType
    ''' <summary>
    ''' Each PI constant is both the name raised in PropertyChanged and the key of its property-grid
    ''' setting, and it matches the property's name.
    ''' </summary>
    Public Const PI_PRODUCT_TYPE As String = "Product"
    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"
    ''' <summary>
    ''' Format version written for release 2021_3 and later; version 2 adds a flag and child block
    ''' after the two option fields.
    ''' </summary>
    Private Const _CURRENT_VERSION As Integer = 2
#End Region
#Region "Properties"
    ''' <summary>
    ''' Shadowed only to hide it from the property grid; the value is still stored in the base.
    ''' </summary>
    <Browsable(False)>
    Public Shadows Property ShowTotals As Boolean
        Get
            Return MyBase.ShowTotals
        End Get
        Set(ByVal value As Boolean)
            MyBase.ShowTotals = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the same _headers collection as Columns, but with the header-specific collection
    ''' editor for the grid.
    ''' </summary>
    <Editor(GetType(ProjectCompareProductCostTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return Me._headers
        End Get
    End Property
    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Project_Product_Costs
        End Get
    End Property
    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Project
        End Get
    End Property
    ''' <summary>
    ''' the product type explosive or detonator that we are using
    ''' </summary>
    Public Property Product() As CostModelTableItemHelper.ProductType
        Get
            Return Me._productType
        End Get
        Set(ByVal value As CostModelTableItemHelper.ProductType)
            ' The value is stored before the loop; only CostObjectName columns are renamed, and
            ' All falls into Case Else to get the generic product label. The event fires after the
            ' headers change.
            Me._productType = value

            'change the text for the headings, only change name of cost object
            For Each header As TableHeader In Me._headers.Where(Function(s) TypeOf s Is ProjectCompareProductCostTableHeader AndAlso CType(s, ProjectCompareProductCostTableHeader).ColumnValue = ProjectCompareProductCostTableHeader.TableField.CostObjectName)
                'get the header
                If Not IsNothing(header) Then
                    Select Case Me._productType
                        Case CostModelTableItemHelper.ProductType.Detonator
                            header.HeaderText = My.Resources.UI_Strings.str_Detonator1
                        Case CostModelTableItemHelper.ProductType.Primer
                            header.HeaderText = My.Resources.UI_Strings.str_Primer1
                        Case CostModelTableItemHelper.ProductType.Explosive
                            header.HeaderText = My.Resources.UI_Strings.str_Explosive
                        Case Else
                            header.HeaderText = My.Resources.UI_Strings.str_Product
                    End Select
                End If
            Next

            OnPropertyChanged(PI_PRODUCT_TYPE)
        End Set
    End Property
    Public Property DisplayedUnits() As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return Me._displayedUnit
        End Get
        Set(ByVal value As CostModelTableItemHelper.DisplayedUnitType)
            ' Nothing is recalculated here; listeners to the property-change event pick up the new
            ' unit mode.
            Me._displayedUnit = value
            'fire event
            OnPropertyChanged(PI_DISPLAYED_UNIT)
        End Set
    End Property
#End Region
    ''' <summary>
    ''' read from stream
    ''' </summary>
    Public Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)

        ' A parent table version of 3 means the old generic table layout comes next, and it must
        ' be consumed before this class's own block; the order mirrors writeToStream.
        If Me.ReadParentFromStream(inputStream, GetType(ProjectCompareProductCostTableHeader)) = 3 Then
            'read header
            Me.ReadOldGenericTableItem(inputStream)
        End If

        Dim binaryReader As New System.IO.BinaryReader(inputStream)
        ' The version is checked before any field is read, so a file newer than _CURRENT_VERSION
        ' is handled by CheckVersion rather than misread.
        Dim version As Integer = binaryReader.ReadInt32

        'check the version and whether or not it can be read by this class
        VersionHelpers.CheckVersion(Me._CURRENT_VERSION, version, Me.GetType.Name)

        ' Both enums are stored as Int32 in fixed order, product then units.
        Me._productType = CType(binaryReader.ReadInt32(), CostModelTableItemHelper.ProductType)
        Me._displayedUnit = CType(binaryReader.ReadInt32(), CostModelTableItemHelper.DisplayedUnitType)

        ' Version 1 data has no trailing flag; AndAlso makes sure the Boolean is read only for
        ' version 2 and later.
        If version >= 2 AndAlso binaryReader.ReadBoolean() Then
            'now read
            Me.ReadFromChild(inputStream)
        End If
    End Sub
    ''' <summary>
    ''' write to stream
    ''' </summary>
    Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        'now write info
        Me.WriteParentToStream(outputStream, saveAsReleaseVersion)

        ' Mirrors the reader: the old generic block is written only when the target release maps
        ' to table version 3.
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            Me.WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If

        Dim i32 As New System.IO.BinaryWriter(outputStream)

        'write version if these tables are being written for the current version,
        'if not current version then write down the old file as the file since
        '         that out put can be read back in
        If saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2021_2 Then
            ' Release 2021_2 gets version 1 with no child flag, so older readers can load it;
            ' releases before that throw.
            i32.Write(1) 'version
        ElseIf saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            i32.Write(Me._CURRENT_VERSION) 'version
        Else
            Throw New VersionToWriteNotSupportedException(Me)
        End If

        i32.Write(CInt(Me._productType))
        i32.Write(CInt(Me._displayedUnit))

        'write a bool so the child data can be read back
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            ' Always True when written here, so the reader's flag check always loads the child
            ' block for these files.
            i32.Write(True)
            Me.WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        ' The writer is flushed but not disposed, which leaves the stream open for the caller.
        i32.Flush()
    End Sub
    Protected Overrides Sub buildPropertySettingsList()
        ' Base entries come first, then both options are added under the Options category using
        ' the PI names as keys.
        MyBase.buildPropertySettingsList()

        Dim property_settings As DevComponents.DotNetBar.PropertySettings

        property_settings = New DevComponents.DotNetBar.PropertySettings(PI_PRODUCT_TYPE)
        property_settings.DisplayName = My.Resources.UI_Strings.str_Product_Type
        property_settings.Category = My.Resources.UI_Strings.str_Options
        Me._propertySettingsList.Add(property_settings)

        property_settings = New DevComponents.DotNetBar.PropertySettings(PI_DISPLAYED_UNIT)
        property_settings.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        property_settings.Category = My.Resources.UI_Strings.str_Options
        Me._propertySettingsList.Add(property_settings)
    End Sub
#End Region
    Public Overrides ReadOnly Property ItemName() As String
        Get
            ' This display name differs from tableName, which names the table itself.
            Return My.Resources.UI_Strings.str_Compare_Products_Project
        End Get
    End Property
End Class
