' Builds a report table of a scenario's applied cost items, with one row per item returned for the
' columns the configured headers need. getRows gathers each header's data column name and requests
' a list from the scenario's applied costs. It converts units unless relative units are chosen,
' formats each cell through its header, sorts the rows and can append a totals row. The currency
' symbol comes from the applied cost model, or "$" when there is none. The stream format is parent
' data, an optional old generic block, a version, the displayed unit and, from version 2, a child
' flag with child data, so the reader and writer must keep the same order.
Imports Aegis.ScenarioAllCostTableHeader
Imports DevComponents.Editors
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI
Imports calmeZo.Utilities.Serialization.Binary
Imports System.ComponentModel
Imports System.IO
Imports UUBase.Common.DataStructures
Imports Aegis.CostModelTableItemHelper
Imports Aegis.My.Resources

Public Class ScenarioContext_AllCostItemsTable : Inherits GenericSortableTableItem(Of ScenarioAllCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ' The parameterless constructor runs first so the base is built with True before any
        ' fields are read from the stream.
        ReadFromStream(inputStream)
    End Sub
    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"

    Private _displayedUnit As DisplayedUnitType
    ''' <summary>
    ''' Version 2 adds the child-data flag after the displayed unit, and version 1 streams do not
    ''' have it.
    ''' </summary>
    Private Const _CURRENT_VERSION As Integer = 2

    Protected Overrides Function GetHeader() As String()
        Dim headers(_headers.Count - 1) As String
        For index As Integer = 0 To _headers.Count - 1
            Dim header = DirectCast(_headers(index), ScenarioAllCostTableHeader)
            ' The header text depends on the project's metric setting, so the same column can read
            ' differently in metric and non-metric projects.
            Dim headerText As String = header.getHeader(_project.Metric)
            ' Only the unit cost and total columns get the currency suffix, and only when the
            ' header's postfix options include Header. With currency "$", a header text "X"
            ' becomes "X ($)".
            If _headers(index).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                Select Case header.ColumnValue
                    Case ScenarioAllCostTableHeader.TableField.CostObjectUnitCost
                        headerText = $"{headerText} ({CurrencySymbol})"
                    Case ScenarioAllCostTableHeader.TableField.CostObjectTotal
                        headerText = $"{headerText} ({CurrencySymbol})"
                End Select
            End If
            headers(index) = headerText
        Next
        Return headers
    End Function

    Protected Overrides Function getRows() As String()()
        ' A scenario-context error stops the work at once, and the table shows the rows that
        ' ProcessErrors builds from the message.
        Dim errorStr As String = CheckErrors_scenarioContext(_scenario)
        If Not String.IsNullOrEmpty(errorStr) Then Return ProcessErrors(errorStr, _headers.ToList())
        Dim costValuesToDisplay As List(Of ScenarioCostItem), allRows As New List(Of String())
        Dim totalRow As String() = Nothing

        Dim requiredDataColumns As New List(Of String)()
        For Each header As ScenarioAllCostTableHeader In _headers
            Dim requiredValue As String = GetScenarioCostItemFromEnum(header.ColumnValue)
            ' A header that maps to no data column adds nothing to the requested column list, but
            ' it still gets a cell in every row.
            If String.IsNullOrEmpty(requiredValue) Then Continue For
            requiredDataColumns.Add(requiredValue)
        Next
        costValuesToDisplay = _scenario.CostsApplied.CreateGroupedFilteredList(requiredDataColumns, Nothing)

        If costValuesToDisplay IsNot Nothing Then
            ' An empty list returns no rows at all, so no totals row is added either.
            If costValuesToDisplay.Count = 0 Then Return allRows.ToArray()
            If DisplayedUnits <> DisplayedUnitType.Relative Then
                ' The flag is True for Metric, or for Project when the project is metric. Example:
                ' Project with a non-metric project gives False. Relative units skip this
                ' conversion entirely.
                costValuesToDisplay = SetScenarioCostItemsUnits(costValuesToDisplay, DisplayedUnits = DisplayedUnitType.Metric OrElse (DisplayedUnits = DisplayedUnitType.Project AndAlso _project.Metric))
            End If
            For Each costValue In costValuesToDisplay
                Dim row = New String(_headers.Count - 1) {}
                For i = 0 To _headers.Count - 1
                    Dim header = DirectCast(_headers(i), ScenarioAllCostTableHeader)
                    row(i) = header.getValue(costValue, CurrencySymbol)
                Next
                allRows.Add(row)
            Next
            If allRows IsNot Nothing AndAlso allRows.Count > 0 Then
                ' SortRows returns a new list, and Nothing signals a failure. That failure is
                ' turned into the sorting error message and shown through ProcessErrors.
                allRows = SortRows(allRows, _headers.ToList(), SortingColumns.ToList())
                If allRows Is Nothing Then errorStr = UI_Strings.str_Error_during_sorting
                If Not String.IsNullOrEmpty(errorStr) Then Return ProcessErrors(errorStr, _headers.ToList())
            End If

            ' The totals row is added after sorting so it stays last. Each total is computed from
            ' the unit-converted list, not from the formatted strings.
            If _showTotals Then
                totalRow = New String(_headers.Count - 1) {}
                For i = 0 To _headers.Count - 1
                    Dim th As ScenarioAllCostTableHeader = _headers(i)
                    totalRow(i) = th.getTotal(_scenario, costValuesToDisplay, CurrencySymbol)
                Next
                allRows.Add(totalRow)
            End If
            Return allRows.ToArray()
        Else
            'There are no Applied cost values
            Return allRows.ToArray()
        End If
    End Function

    Public Overrides Sub LaunchEditor()
        ' The editor is looked up for the header collection type and edits _headers in place.
        ' RuntimeServiceProvider serves as both the context and the provider, and the value
        ' EditValue returns is not used.
        Dim s As Drawing.Design.UITypeEditor = TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of ScenarioAllCostTableHeader)), GetType(Drawing.Design.UITypeEditor))
        Dim x As New RuntimeServiceProvider()
        s.EditValue(x, x, _headers)
    End Sub

    ''' <summary>
    ''' This attribute makes the property grid open the header collection editor for Columns.
    ''' </summary>
    <Editor(GetType(ScenarioAllCostTableHeader.CollectionEditor), GetType(Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return UI_Strings.str_Scenario_All_Costs
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Overrides Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Scenario
        End Get
    End Property

    Public ReadOnly Property CurrencySymbol As String
        Get
            ' The cases are tested in order and the first True case wins. The null-scenario check
            ' comes first so the second case never reads CostsApplied from Nothing.
            Select Case True
                Case _scenario Is Nothing
                    Return "$"
                Case _scenario.CostsApplied IsNot Nothing AndAlso _scenario.CostsApplied.AppliedCostModel IsNot Nothing
                    Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
                Case Else
                    Return "$"
            End Select
        End Get
    End Property

    Public Property DisplayedUnits As DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set(value As DisplayedUnitType)
            _displayedUnit = value
            ' The notification uses PI_DISPLAYED_UNIT, the same name as the property settings
            ' entry built below.
            OnPropertyChanged(PI_DISPLAYED_UNIT)
        End Set
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim p2 As New DevComponents.DotNetBar.PropertySettings(PI_CURRENCY_SYMBOL)
        p2.DisplayName = UI_Strings.str_Cost_Model_Currency
        p2.Category = UI_Strings.str_Options
        ' The currency is read-only here because it comes from the applied cost model, not from
        ' this item.
        p2.ReadOnly = True
        _propertySettingsList.Add(p2)

        Dim p As New DevComponents.DotNetBar.PropertySettings(PI_DISPLAYED_UNIT)
        p.DisplayName = UI_Strings.str_Cost_Units
        p.Category = UI_Strings.str_Options
        _propertySettingsList.Add(p)
    End Sub

    Public Overrides Sub ReadFromStream(inputStream As Stream)
        ' A parent version of 3 means an old generic table block follows. The writer emits that
        ' block under the matching condition, so the two must stay aligned.
        If ReadParentFromStream(inputStream, GetType(ScenarioAllCostTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
        End If

        Dim dataReader = New BinaryReader(inputStream)
        Dim version = dataReader.ReadInt32()

        ' The stored version is checked against _CURRENT_VERSION before any more fields are read.
        VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType().Name)

        _displayedUnit = CType(dataReader.ReadInt32(), DisplayedUnitType)

        ' AndAlso stops the boolean read for version 1 streams, which have no child flag. A False
        ' flag means no child data follows.
        If version >= 2 AndAlso dataReader.ReadBoolean() Then
            ReadFromChild(inputStream)
        End If
    End Sub

    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        WriteParentToStream(outputStream, saveAsReleaseVersion)
        ' This must mirror the reader's check on the parent version, or the old generic block
        ' would be written but not read, or read but not written.
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)

        Dim w = New BinaryWriter(outputStream)
        WriteVersion(w, saveAsReleaseVersion)

        w.Write(CInt(_displayedUnit))

        ' Only Aegis_2021_2 reaches this early return, since WriteVersion throws for every other
        ' release below Aegis_2021_3. That release writes version 1, and the reader skips the child
        ' flag for version 1.
        If saveAsReleaseVersion < calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            w.Flush()
            Return
        End If

        ' This flag is the boolean that ReadFromStream reads for version 2 and later before it
        ' calls ReadFromChild.
        w.Write(True) 'indicator that child class saved data
        WriteFromChild(outputStream, saveAsReleaseVersion)

        w.Flush()
    End Sub

    ''' <summary>
    ''' Aegis_2021_2 is stamped as version 1, and Aegis_2021_3 or later gets the current version. Any
    ''' other older release cannot be written.
    ''' </summary>
    Private Sub WriteVersion(writer As BinaryWriter, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        If saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2021_2 Then
            writer.Write(1)
        ElseIf saveAsReleaseVersion < calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            Throw New VersionToWriteNotSupportedException(Me)
        Else
            writer.Write(_CURRENT_VERSION)
        End If
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return UI_Strings.str_All_Costs_Scenario
        End Get
    End Property
End Class
