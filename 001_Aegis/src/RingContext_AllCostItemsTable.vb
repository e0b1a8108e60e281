' Builds a report table for one ring, with one row for each applied cost item that belongs to that
' ring and an optional totals row at the end. getRows first checks the ring for errors. It then
' gathers the vehicle names the configured columns need, filters the scenario's applied costs down
' to this ring and converts units unless relative units are chosen. Each header then formats its
' own cell, the rows are sorted and the totals row is added. GetHeader builds the column titles,
' adding the currency symbol to cost columns. writeToStream and ReadFromStream must keep the same
' order: parent data, an optional old table block, this item's version, the displayed unit, then a
' flag and the base table data.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.IO
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Aegis.Base
Imports DevComponents.DotNetBar
Imports Aegis.My.Resources

Public Class RingContext_AllCostItemsTable
    Inherits GenericSortableTableItem(Of RingAllCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs the default constructor first so base setup is done before the stored values
        ' overwrite it.
        Me.New()
        ReadFromStream(inputStream)
    End Sub
    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"

    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    ''' <summary>
    ''' Equals the DisplayedUnits property name, so the property setting and the change notification
    ''' both refer to that property.
    ''' </summary>
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"

    ''' <summary>
    ''' Written as the stored version for Aegis_2021_3 and later, and used as the reference when a
    ''' read version is checked.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 2

#Region "Implemented Methods"

    Protected Overrides Function GetHeader() As String()
        Dim headerStrings() As String
        ' An empty header collection gives a zero-length array.
        ReDim headerStrings(_headers.Count - 1)
        For i As Integer = 0 To _headers.Count - 1
            Dim reportHeader = DirectCast(_headers(i), RingAllCostTableHeader)
            Dim newheader = reportHeader.getHeader(_project.Metric)

            ' The currency is added only when the header's postfix options include Header and the
            ' column is unit cost or total; for example, a title "Total" with symbol "EUR" becomes
            ' "Total (EUR)".
            If _headers(i).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) AndAlso
                (reportHeader.ColumnValue = RingAllCostTableHeader.TableField.CostObjectUnitCost OrElse
                reportHeader.ColumnValue = RingAllCostTableHeader.TableField.CostObjectTotal) Then

                newheader = String.Format("{0} ({1})", newheader, CurrencySymbol)
            End If

            headerStrings(i) = newheader
        Next

        Return headerStrings
    End Function


    Protected Overrides Function getRows() As String()()
        Dim rows As List(Of String()) = New List(Of String())()

        Dim errorString As String = String.Empty
        Dim currentCostItems As List(Of ScenarioCostItem)

        ' Any ring error replaces the whole table with the output of ProcessErrors, so no cost
        ' lookup happens.
        errorString = CostModelTableItemHelper.CheckErrors_ringContext(_ring)
        If Not String.IsNullOrEmpty(errorString) Then
            Return CostModelTableItemHelper.ProcessErrors(errorString, _headers.ToList())
        End If

        ' The two vehicle names are always grouping keys, and each column that maps to a scenario
        ' cost item adds one more name.
        Dim uniqueVehicles = New List(Of String)({ScenarioCostItem.NameOf_CostVehicle, ScenarioCostItem.NameOf_AppliedCostVehicle})
        Dim vehicleNumber As String

        ' all cost items
        For Each header As RingAllCostTableHeader In _headers
            vehicleNumber = RingAllCostTableHeader.GetScenarioCostItemFromEnum(header.ColumnValue)
            If Not String.IsNullOrEmpty(vehicleNumber) Then uniqueVehicles.Add(vehicleNumber)
        Next

        currentCostItems = _ring.RingSet.Scenario.CostsApplied.CreateGroupedFilteredList(uniqueVehicles,
                                                                      Function(original_list)
                                                                          ' Keeps only items whose Ring is this exact ring
                                                                          ' instance (reference comparison); a null or empty
                                                                          ' source becomes an empty list, not Nothing.
                                                                          Dim list = original_list?.Where(Function(s) s.Ring Is _ring)
                                                                          If list Is Nothing OrElse list.Count = 0 Then Return New List(Of ScenarioCostItem)()
                                                                          Return list.ToList()
                                                                      End Function)
        ' With no items, an empty array is returned and no totals row is built.
        If currentCostItems Is Nothing Then
            Return rows.ToArray()
        End If

        If currentCostItems.Count = 0 Then Return rows.ToArray()

        ' Relative units are shown as stored. In `A OrElse B AndAlso C`, AndAlso binds tighter, so
        ' the flag is true for Metric, or for Project when the project is metric; for example,
        ' Project with a non-metric project gives False.
        If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
            currentCostItems = CostModelTableItemHelper.SetScenarioCostItemsUnits(currentCostItems,
                                DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse
                                DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric)
        End If

        For Each item As ScenarioCostItem In currentCostItems
            ' Each header turns the item into its own cell text, so column order follows _headers.
            Dim vehicleRow As String() = New String(_headers.Count - 1) {}
            For col As Integer = 0 To _headers.Count - 1
                vehicleRow(col) = DirectCast(_headers(col), RingAllCostTableHeader).getValue(item, CurrencySymbol)
            Next

            rows.Add(vehicleRow)
        Next

        If rows IsNot Nothing AndAlso rows.Count > 0 Then
            ' A Nothing result from SortRows is turned into the sorting error message and reported
            ' through ProcessErrors.
            rows = SortRows(rows,
                        _headers.ToList(),
                        SortingColumns.ToList())

            If rows Is Nothing Then
                errorString = UI_Strings.str_Error_during_sorting
            End If

            If Not String.IsNullOrEmpty(errorString) Then
                Return CostModelTableItemHelper.ProcessErrors(errorString, _headers.ToList())
            End If
        End If

        ' The totals row is added after sorting so it stays last, and it is computed from the
        ' unit-converted item list.
        If _showTotals Then
            Dim totalsRow As String() = New String(_headers.Count - 1) {}
            For tt As Integer = 0 To _headers.Count - 1
                totalsRow(tt) = DirectCast(_headers(tt), RingAllCostTableHeader).getTotal(_ring.RingSet.Scenario, currentCostItems, CurrencySymbol)
            Next
            rows.Add(totalsRow)
        End If

        Return rows.ToArray()
    End Function

    Public Overrides Sub LaunchEditor()
        ' Takes the editor registered for the header collection type and edits _headers in place;
        ' the same provider serves as both the context and the service provider.
        Dim editor As UITypeEditor = DirectCast(TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of RingAllCostTableHeader)), GetType(UITypeEditor)), UITypeEditor)

        Dim provider = New RuntimeServiceProvider()
        editor.EditValue(provider, provider, _headers)
    End Sub

    <Editor(GetType(RingAllCostTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns() As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return UI_Strings.str_Ring_All_Costs
        End Get
    End Property

    <Browsable(False)>
    Public Overrides ReadOnly Property Context() As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Ring
        End Get
    End Property

    Public ReadOnly Property CurrencySymbol() As String
        Get
            ' With no scenario, cost model list or applied model, the error text is returned in
            ' place of a symbol, and it then shows in the headers and cells.
            If _scenario Is Nothing OrElse
                _scenario.CostsApplied Is Nothing OrElse
                _scenario.CostsApplied.AppliedCostModel Is Nothing Then
                Return UI_Strings.str_Error_no_cost_model_available
            Else
                Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
            End If
        End Get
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

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        ' The currency is shown read-only under Options because it comes from the applied cost
        ' model.
        Dim currencySymbolPropertySetting = New PropertySettings(PI_CURRENCY_SYMBOL)
        currencySymbolPropertySetting.DisplayName = UI_Strings.str_Cost_Model_Currency
        currencySymbolPropertySetting.Category = UI_Strings.str_Options
        currencySymbolPropertySetting.ReadOnly = True
        _propertySettingsList.Add(currencySymbolPropertySetting)

        Dim displayed_units_PropertySetting = New PropertySettings(PI_DISPLAYED_UNIT)
        displayed_units_PropertySetting.DisplayName = UI_Strings.str_Cost_Units
        displayed_units_PropertySetting.Category = UI_Strings.str_Options
        ' Unlike the currency setting, this one stays editable, and the setter raises the change
        ' notification.
        _propertySettingsList.Add(displayed_units_PropertySetting)
    End Sub

    Public Overrides Sub ReadFromStream(inputStream As Stream)
        'Call the base class implementation (GenericTableItem.readFromStream()), 
        'which takes care of all the common attributes (title, width, height, 
        'borders, etc.):
        If ReadParentFromStream(inputStream, GetType(RingAllCostTableHeader)) = 3 Then
            'Version 3 stored the table information directly in GenericTableItem:
            ReadOldGenericTableItem(inputStream)
        End If

        'Read the table-specific attributes:
        Dim reader = New BinaryReader(inputStream)
        ' This version is read after the parent data, so it must come right after whatever the
        ' parent and the old block consumed.
        Dim readVersion As Integer = reader.ReadInt32()
        VersionHelpers.CheckVersion(_CURRENT_VERSION, readVersion, Me.GetType().Name)

        ' The unit is stored as an Int32 and cast back to the enum with no range check.
        _displayedUnit = CType(reader.ReadInt32(), CostModelTableItemHelper.DisplayedUnitType)

        ' The flag and the base table data exist only from stored version 2 on. The writer emits
        ' them only for Aegis_2021_3 and later, so versions 1 and 2 must keep matching those releases.
        If readVersion >= 2 AndAlso reader.ReadBoolean() Then
            ' Version 1 streams have no flag or base table data, which matches what writeToStream
            ' emits for Aegis_2021_2.
            MyBase.ReadFromChild(inputStream)
        End If
    End Sub

    ''' <summary>
    ''' The write order here must match ReadFromStream step by step, or every later field would be
    ''' misread.
    ''' </summary>
    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As Version)
        'Call the base class implementation (GenericTableItem.writeToStream()), 
        'which takes care of all the common attributes (title, width, height, 
        'borders, etc.):
        Call MyBase.WriteParentToStream(outputStream, saveAsReleaseVersion)

        ' Writes the old table block under the same version-3 condition on which the reader
        ' expects it.
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If

        Dim writer As BinaryWriter = New BinaryWriter(outputStream)
        WriteVersion(writer, saveAsReleaseVersion)
        writer.Write(CInt(_displayedUnit))

        ' The True flag always comes before the base table data; the reader reads this flag
        ' whenever the stored version is 2 or higher.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            writer.Write(True)

            MyBase.WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        ' The writer is flushed but not disposed, because disposing a BinaryWriter would close the
        ' caller's stream.
        Call writer.Flush()
    End Sub

#End Region

#Region "IO"
    Private Sub WriteVersion(writer As BinaryWriter, saveAsReleaseVersion As Version)
        ' Only Aegis_2021_2 (stored as 1) and Aegis_2021_3 or later can be written. Any other target release
        ' throws.
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2021_2
                writer.Write(1)
            ' The value written here becomes readVersion on load, and it decides whether a flag
            ' follows the displayed unit.
            Case Is >= calmeZo.Aegis.Base.Version.Aegis_2021_3
                writer.Write(_CURRENT_VERSION)
            Case Else
                Throw New VersionToWriteNotSupportedException(Me)
        End Select
    End Sub
#End Region
    Public Overrides ReadOnly Property ItemName As String
        Get
            Return UI_Strings.str_All_Costs_Ring
        End Get
    End Property
End Class
