' Builds the ring-level hole cost table. Rows come from the scenario's applied costs, narrowed to
' items of the current ring that have a hole and no slot, and grouped by "Segment", "CoreBlock"
' and the cost item ids of the chosen columns. Each row is converted to the displayed units,
' formatted cell by cell by its column header, sorted, and can be followed by a totals row. Saving
' writes the parent data, an optional legacy table block, then this item's own version, unit
' setting and child block, and reading must consume them in that same order.
Imports UUBase.Common.DataStructures

Public Class RingContext_HoleCostItemsTable
    Inherits GenericSortableTableItem(Of RingHoleCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' The parameterless constructor must run first so the base table is set up before the
        ' stream is read into it.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"
    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"

    ''' <summary>
    ''' The newest format this item reads, and the one it writes for Aegis_2021_3 or later; format 2
    ''' adds the child block after the unit setting.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 2

#Region "Overrides"
    Protected Overrides Function GetHeader() As String()
        ' One header string per column, in the same order as _headers.
        Dim numberOfHeaders(_headers.Count - 1) As String

        For i As Integer = 0 To _headers.Count - 1
            Dim currentColumn = DirectCast(_headers(i), RingHoleCostTableHeader)

            Dim header As String = currentColumn.getHeader(_project.Metric)

            ' Only the two cost columns get the currency suffix, and only when the column's
            ' postfix options include Header; with symbol "€", "Unit Cost" becomes "Unit Cost
            ' (€)".
            If _headers(i).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                Select Case currentColumn.ColumnValue
                    Case RingHoleCostTableHeader.TableField.CostObjectUnitCost, RingHoleCostTableHeader.TableField.CostObjectTotal
                        header = String.Format("{0} ({1})", header, CurrencySymbol)
                End Select
            End If

            numberOfHeaders(i) = header
        Next
        Return numberOfHeaders
    End Function

    Protected Overrides Function getRows() As String()()
        Dim rows As New List(Of String())
        ' Any ring-context error replaces the whole table with the error rows built by
        ' ProcessErrors, so no cost lookup is attempted.
        Dim error_msg As String = CostModelTableItemHelper.CheckErrors_ringContext(_ring)

        If Not String.IsNullOrEmpty(error_msg) Then
            Return CostModelTableItemHelper.ProcessErrors(error_msg, _headers.ToList)
        End If
        ' Segment and CoreBlock are always requested; a header adds a further id only when its
        ' column maps to a scenario cost item, and headers that map to an empty id are skipped.
        Dim types As New List(Of String)({"Segment", "CoreBlock"})
        Dim holeId As String
        For Each header As RingHoleCostTableHeader In _headers
            holeId = RingHoleCostTableHeader.GetScenarioCostItemFromEnum(header.ColumnValue)
            If String.IsNullOrEmpty(holeId) Then
                Continue For
            Else
                types.Add(holeId)
            End If
        Next
        Dim getSingleScenarioCostsRingContext = Function(original_list As List(Of ScenarioCostItem)) As List(Of ScenarioCostItem)
                                                    Dim filteredList As List(Of ScenarioCostItem)
                                                    ' Ring is compared by reference, so only items
                                                    ' pointing at this exact ring object are kept; a
                                                    ' null source list gives an empty list rather than
                                                    ' Nothing.
                                                    Dim filtered = original_list?.Where(Function(s) s.Ring Is _ring AndAlso s.Hole IsNot Nothing AndAlso s.Slot Is Nothing)
                                                    If filtered Is Nothing OrElse filtered.Count = 0 Then
                                                        filteredList = New List(Of ScenarioCostItem)
                                                    Else
                                                        filteredList = filtered.ToList
                                                    End If
                                                    Return filteredList
                                                End Function
        Dim curScenarioCostList As List(Of ScenarioCostItem) = _ring.RingSet.Scenario.CostsApplied.CreateGroupedFilteredList(types, getSingleScenarioCostsRingContext)

        ' A null or empty list ends with no rows at all, not even a totals row.
        If curScenarioCostList IsNot Nothing Then
            If curScenarioCostList.Count = 0 Then
                Return rows.ToArray()
            End If

            ' Relative leaves the values as they are; otherwise the conversion is metric when
            ' Metric is chosen, or when Project is chosen and the project is metric, and
            ' non-metric in every other case.
            If (Not DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Relative) Then
                curScenarioCostList = CostModelTableItemHelper.SetScenarioCostItemsUnits(curScenarioCostList, (DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse (DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric)))
            End If

            For Each cost In curScenarioCostList

                Dim row(_headers.Count - 1) As String
                For i As Integer = 0 To _headers.Count - 1
                    row(i) = DirectCast(_headers(i), RingHoleCostTableHeader).getValue(cost, CurrencySymbol)
                Next
                rows.Add(row)
            Next

            ' error_msg is always empty here, because a non-empty value returned earlier; it only
            ' becomes set when sorting fails.
            If rows IsNot Nothing AndAlso rows.Count > 0 Then
                ' A Nothing result from SortRows turns the whole table into the sorting error
                ' table.
                rows = SortRows(rows, _headers.ToList, Me.SortingColumns.ToList)
                If rows Is Nothing Then
                    error_msg = My.Resources.UI_Strings.str_Error_during_sorting
                End If
                If Not String.IsNullOrEmpty(error_msg) Then
                    Return CostModelTableItemHelper.ProcessErrors(error_msg, _headers.ToList)
                End If
            End If

            ' The totals row is appended after sorting, so it always stays last; each header
            ' computes its total from the unit-converted cost items, not from the formatted
            ' strings.
            If _showTotals Then
                Dim rowTotal(_headers.Count - 1) As String
                For i As Integer = 0 To _headers.Count - 1
                    rowTotal(i) = DirectCast(_headers(i), RingHoleCostTableHeader).getTotal(_ring.RingSet.Scenario, curScenarioCostList, CurrencySymbol)
                Next
                rows.Add(rowTotal)
            End If
        End If
        Return rows.ToArray()

    End Function
#End Region

#Region "Properties"

    ''' <summary>
    ''' Links the column collection to the header collection editor shown in the property grid.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(RingHoleCostTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
Public ReadOnly Property Columns() As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Hole_Costs
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Ring
        End Get
    End Property

    Public ReadOnly Property CurrencySymbol As String
        Get
            If _scenario Is Nothing Then
                ' The generic currency sign is used when there is no scenario, no applied costs or
                ' no applied cost model.
                Return "¤"
            End If

            If _scenario.CostsApplied Is Nothing OrElse _scenario.CostsApplied.AppliedCostModel Is Nothing Then
                Return "¤"
            End If

            Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
        End Get
    End Property

    Public Property DisplayedUnits() As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set(value As CostModelTableItemHelper.DisplayedUnitType)
            _displayedUnit = value
            ' The notification name matches PI_DISPLAYED_UNIT, the key used by the property
            ' setting for this value.
            OnPropertyChanged("DisplayedUnits")
        End Set
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Hole_Costs_Ring
        End Get
    End Property

#End Region

#Region "Constructor"

#End Region

#Region "Private Functions"
#End Region

#Region "Public Functions"

    Protected Overrides Sub buildPropertySettingsList()

        MyBase.buildPropertySettingsList()

        Dim propCurrency As New DevComponents.DotNetBar.PropertySettings(PI_CURRENCY_SYMBOL)
        With propCurrency
            .DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
            .Category = My.Resources.UI_Strings.str_Options
            ' Read-only because the symbol comes from the applied cost model, not from the table
            ' item.
            .ReadOnly = True
        End With
        _propertySettingsList.Add(propCurrency)

        Dim propDisplayedUnits As New DevComponents.DotNetBar.PropertySettings(PI_DISPLAYED_UNIT)
        With propDisplayedUnits
            .DisplayName = My.Resources.UI_Strings.str_Cost_Units
            .Category = My.Resources.UI_Strings.str_Options
        End With
        _propertySettingsList.Add(propDisplayedUnits)

    End Sub

    Public Overrides Sub LaunchEditor()
        ' Finds the editor registered for the header collection type and edits _headers in place,
        ' with the same service provider passed as both context and provider.
        Dim editor = DirectCast(System.ComponentModel.TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of RingHoleCostTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Dim serviceProvider As New RuntimeServiceProvider()
        editor.EditValue(serviceProvider, serviceProvider, Me._headers)
    End Sub

    Public Overrides Sub ReadFromStream(inputStream As System.IO.Stream)
        ' Mirrors the write side: when the parent reports this table version, the legacy generic
        ' table block follows and must be read before this item's own data.
        If Me.ReadParentFromStream(inputStream, GetType(RingHoleCostTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
        End If

        Dim reader As New System.IO.BinaryReader(inputStream)

        ' CheckVersion compares the stored version with _CURRENT_VERSION before any further field
        ' is read.
        Dim version As Integer = reader.ReadInt32()
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType.Name)

        _displayedUnit = reader.ReadInt32()

        ' Version 1 streams end after the unit setting; version 2 streams carry a flag, and child
        ' data follows only when that flag is True.
        If version >= 2 Then
            If reader.ReadBoolean Then
                ReadFromChild(inputStream)
            End If
        End If

    End Sub

    Public Overrides Sub writeToStream(outputStream As System.IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)

        WriteParentToStream(outputStream, saveAsReleaseVersion)

        ' Same decision as in ReadFromStream, so a reader finds the legacy block exactly when it
        ' was written.
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If

        Dim writer As New System.IO.BinaryWriter(outputStream)

        WriteVersion(writer, saveAsReleaseVersion)

        ' Paired with the ReadInt32 in ReadFromStream, which restores the unit setting.
        writer.Write(_displayedUnit)

        ' Aegis_2021_3 or later is written as version 2, so the reader expects this flag; it is
        ' always True when written here.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            writer.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        ' The writer is flushed but not disposed, so the caller's stream stays open for whatever
        ' is written after this item.
        writer.Flush()

    End Sub

    ''' <summary>
    ''' Only Aegis_2021_2 (version 1) and Aegis_2021_3 or later (version 2) can be written. Any other target
    ''' release throws before the item's own data is written.
    ''' </summary>
    Private Sub WriteVersion(writer As System.IO.BinaryWriter, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2021_2
                writer.Write(1)
            ' Every release from Aegis_2021_3 onward is written with the current version number.
            Case Is >= calmeZo.Aegis.Base.Version.Aegis_2021_3
                writer.Write(_CURRENT_VERSION)
            Case Else
                Throw New calmeZo.Utilities.Serialization.Binary.VersionToWriteNotSupportedException(Me)
        End Select
    End Sub

#End Region

End Class
