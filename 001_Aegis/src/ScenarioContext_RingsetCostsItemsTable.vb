' Builds a report table of the cost items applied to a scenario, with one configurable column per
' header, optional unit conversion, sorting and a totals row, and saves or loads its settings in a
' versioned binary layout. GetHeader and getRows ask each ScenarioRingsetCostsTableHeader in
' _headers for its caption, cell value and total, so the column collection drives both the header
' line and every row. The currency symbol comes from the scenario's applied cost model and is
' passed into every cell and total. ReadFromStream must consume fields in exactly the order
' writeToStream emits them: parent data, an optional old generic block, version, displayed unit,
' then a flag and child block.
Imports Aegis.CostModelTableItemHelper
Imports DevComponents.DotNetBar
Imports UU.DevTools.Globalization
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Interfaces

Partial Public Class ScenarioContext_RingsetCostsItemsTable
    Inherits GenericSortableTableItem(Of ScenarioRingsetCostsTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Chains to the parameterless constructor so base initialisation is done before any stream
        ' data is applied.
        Me.New()
        ReadFromStream(inputStream)
    End Sub
    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"
    Private _displayedUnit As DisplayedUnitType
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"
    ''' <summary>
    ''' Version 2 added the boolean flag and child block after the displayed unit; version 1 ends at
    ''' the unit.
    ''' </summary>
    Private Const _CURRENT_VERSION As Integer = 2

#Region "Table property implementation"

    Protected Overrides Function GetHeader() As String()
        ' One caption per column, in the same order as the cells that getRows produces.
        Dim headerAsStr(_headers.Count - 1) As String

        Dim scenarioCostHeader As ScenarioRingsetCostsTableHeader
        Dim strItemName As String
        For iColumn = 0 To _headers.Count - 1
            scenarioCostHeader = _headers(iColumn)
            strItemName = scenarioCostHeader.getHeader(_project.Metric)
            
            ' Only the two cost columns get a unit suffix, for example "Unit Cost" becomes "Unit
            ' Cost ($)" when the cost model's symbol is "$".
            If _headers(iColumn).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                'Add units
                Select Case scenarioCostHeader.ColumnValue
                    Case ScenarioRingsetCostsTableHeader.TableField.CostObjectUnitCost
                        strItemName = String.Format("{0} ({1})", strItemName, CurrencySymbol)
                    Case ScenarioRingsetCostsTableHeader.TableField.CostObjectTotal
                        strItemName = String.Format("{0} ({1})", strItemName, CurrencySymbol)
                End Select
            End If

            headerAsStr(iColumn) = strItemName
        Next

        Return headerAsStr
    End Function

    Protected Overrides Function getRows() As String()()
        Dim rows As New List(Of String())
        ' A scenario error short-circuits the table, and ProcessErrors builds the rows that report
        ' it against the current columns.
        Dim strError As String = CheckErrors_scenarioContext(_scenario)
        If Not String.IsNullOrEmpty(strError) Then
            Return ProcessErrors(strError, _headers.ToList())
        End If

        'Get the list of sort headers
        Dim colTypes As New List(Of String)

        For Each head In _headers
            ' Columns that map to an empty item name are skipped, so they do not take part in
            ' grouping.
            Dim curType As String = ScenarioRingsetCostsTableHeader.GetScenarioCostItemFromEnum(CType(head, ScenarioRingsetCostsTableHeader).ColumnValue)

            If Not String.IsNullOrEmpty(curType) Then
                colTypes.Add(curType)
            End If
        Next

        Dim scenarioCostItemList = _scenario.CostsApplied.CreateGroupedFilteredList(colTypes, Nothing)
        ' With nothing to show, an empty array is returned and no totals row is added.
        If scenarioCostItemList Is Nothing OrElse scenarioCostItemList.Count = 0 Then
            Return rows.ToArray()
        End If


        ' 2023.2.4 Number formatting adjustments - Adjust units for display
        If DisplayedUnits <> DisplayedUnitType.Relative Then
            ' The second argument is True when the unit value is 0 or when project units are
            ' chosen and the project is metric; Relative leaves the list unchanged.
            scenarioCostItemList = SetScenarioCostItemsUnits(scenarioCostItemList, CInt(DisplayedUnits) = 0 OrElse (DisplayedUnits = DisplayedUnitType.Project AndAlso _project.Metric))
        End If

        ' Rows creation
        For Each costItem In scenarioCostItemList
            Dim drRow(_headers.Count - 1) As String
            For cellCol = 0 To _headers.Count - 1
                drRow(cellCol) = CType(_headers(cellCol), ScenarioRingsetCostsTableHeader).getValue(costItem, CurrencySymbol)
            Next
            rows.Add(drRow)
        Next

        ' 2023.2.0 Apply sorting
        If rows IsNot Nothing AndAlso rows.Count > 0 Then
            ' SortRows returns Nothing on failure, and the table is then replaced by an error
            ' report.
            rows = SortRows(rows, _headers.ToList(), SortingColumns.ToList())
            If rows Is Nothing Then
                strError = My.Resources.UI_Strings.str_Error_during_sorting
            End If

            ' Any earlier error already returned, so at this point only a sorting failure can make
            ' strError non-empty.
            If Not String.IsNullOrEmpty(strError) Then
                Return ProcessErrors(strError, _headers.ToList())
            End If
        End If

        'Totals calculations
        If _showTotals Then
            ' The totals row is appended after sorting so it always stays last, and it is computed
            ' from the same unit-adjusted list as the rows.
            Dim drTotals(_headers.Count - 1) As String
            For iTotCol = 0 To _headers.Count - 1
                drTotals(iTotCol) = CType(_headers(iTotCol), ScenarioRingsetCostsTableHeader).getTotal(_scenario, scenarioCostItemList, CurrencySymbol)
            Next
            rows.Add(drTotals)
        End If

        Return rows.ToArray()
    End Function
    Public Overrides Sub LaunchEditor()
        ' Looks up the editor registered for the header collection type and edits _headers in
        ' place, so changes show up in the next GetHeader and getRows.
        Dim editor As System.Drawing.Design.UITypeEditor = CType(System.ComponentModel.TypeDescriptor.
            GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of ScenarioRingsetCostsTableHeader)),
                      GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)

        Dim serviceProvider As New RuntimeServiceProvider
        editor.EditValue(serviceProvider, serviceProvider, _headers)
    End Sub

    <System.ComponentModel.Editor(GetType(ScenarioRingsetCostsTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns() As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            ' Returns the live collection rather than a copy, so edits made through the property
            ' grid change the table columns.
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Scenario_Ringset_Costs
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Scenario
        End Get
    End Property

    Public ReadOnly Property CurrencySymbol As String
        Get
            ' Falls back to "$" when the scenario, its applied costs or its cost model is missing.
            If _scenario IsNot Nothing Then
                If _scenario.CostsApplied IsNot Nothing Then
                    If _scenario.CostsApplied.AppliedCostModel IsNot Nothing Then
                        Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
                    End If
                End If
            End If

            Return "$"
        End Get
    End Property

    Public Property DisplayedUnits As DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set
            _displayedUnit = Value
            ' Raises a change notification so a displayed table can refresh after the unit choice
            ' changes.
            OnPropertyChanged("DisplayedUnits")
        End Set
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        ' Each settings name must match its property name exactly. The currency entry is read-only
        ' because its value comes from the cost model.
        Dim curPropSettCurSym As New PropertySettings("CurrencySymbol")
        curPropSettCurSym.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
        curPropSettCurSym.Category = My.Resources.UI_Strings.str_Options
        curPropSettCurSym.ReadOnly = True
        _propertySettingsList.Add(curPropSettCurSym)

        Dim prpSetDisplayedUnit As New PropertySettings("DisplayedUnits")
        prpSetDisplayedUnit.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        prpSetDisplayedUnit.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(prpSetDisplayedUnit)
    End Sub

#End Region


#Region "Save/load"

    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ' A return value of 3 means an old generic table block follows the parent data and must be
        ' consumed before this item's own fields.
        If ReadParentFromStream(inputStream, GetType(ScenarioRingsetCostsTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
        End If

        Dim reader As New IO.BinaryReader(inputStream)

        Dim version As Integer = reader.ReadInt32()
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType().Name)

        ' Read as an Int32 and cast back to the enum, mirroring the writer.Write(_displayedUnit)
        ' call.
        _displayedUnit = CType(reader.ReadInt32(), DisplayedUnitType)

        ' Files saved for release Aegis_2021_2 carry version 1 and have no flag or child block, so nothing
        ' more is read for them.
        If version >= 2 Then
            ' The flag written by the save path says whether a child block follows.
            If reader.ReadBoolean Then
                ReadFromChild(inputStream)
            End If
        End If

    End Sub

    Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        WriteParentToStream(outputStream, saveAsReleaseVersion)

        ' Mirrors the read path, which consumes the old block when the parent reports table
        ' version 3.
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If

        Dim writer As New IO.BinaryWriter(outputStream)
        WriteVersion(writer, saveAsReleaseVersion)
        writer.Write(_displayedUnit)
        ' Saving for an older target writes version 1 with no flag or child, which matches the
        ' reader stopping after the unit when version is below 2.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            writer.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If
        ' The writer is flushed but not disposed, which leaves outputStream open for whatever the
        ' caller writes next.
        writer.Flush()
    End Sub

    ''' <summary>
    ''' Release Aegis_2021_2 gets version 1 and releases before Aegis_2021_3 throw. All other releases get the
    ''' current version.
    ''' </summary>
    Private Sub WriteVersion(ByVal writer As System.IO.BinaryWriter, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' The equality test has to come first because this release is also below Aegis_2021_3 and
        ' would otherwise reach the throw.
        If saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2021_2 Then
            writer.Write(1)
        ElseIf saveAsReleaseVersion < calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            Throw New calmeZo.Utilities.Serialization.Binary.VersionToWriteNotSupportedException(Me)
        Else
            writer.Write(_CURRENT_VERSION)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Unlike tableName, which is the table's title, this returns the item's own resource string.
    ''' </summary>
    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Ringset_Costs_Scenario
        End Get
    End Property
End Class
