' Builds a report table of scenario cost items that are tied to a blast, with one formatted row
' per grouped cost item and an optional totals row at the end. Columns come from `_headers`.
' `GetHeader` turns them into captions, and `getRows` does the rest of the work: it checks the
' scenario for errors, gathers grouping keys from the columns, keeps only items with a blast,
' converts units, formats each cell through its column, sorts, and appends totals.
' `DisplayedUnits` is saved after the parent's data, so `ReadFromStream` and `writeToStream` must
' keep the same field order, version numbers and trailing child flag.
Imports proj = calmeZo.Aegis.Base.Version

Partial Public Class ScenarioContext_BlastCostsItemsTable
    Inherits GenericSortableTableItem(Of ScenarioBlastsCostsTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs the parameterless constructor first so the base table is set up before the stream
        ' fills in its state.
        Me.New()
        ReadFromStream(inputStream)
    End Sub


#Region "PROPERTIES"
    ''' <summary>
    ''' This key matches the `CurrencySymbol` property name; the property settings entry built in
    ''' `buildPropertySettingsList` binds to the property through it.
    ''' </summary>
    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"
    ''' <summary>
    ''' Lets the property grid open the header collection editor when the columns are edited.
    ''' </summary>
    <ComponentModel.Editor(GetType(ScenarioBlastsCostsTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            ' Returns the `_headers` collection itself, so changes made through `Columns` change
            ' the table's columns.
            Return _headers
        End Get
    End Property


    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Scenario_Blast_Costs
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Scenario
        End Get
    End Property

    Public ReadOnly Property CurrencySymbol As String
        Get
            ' Falls back to "$" when the scenario, its applied costs or its applied cost model is
            ' missing.
            If _scenario IsNot Nothing AndAlso _scenario.CostsApplied IsNot Nothing AndAlso _scenario.CostsApplied.AppliedCostModel IsNot Nothing Then
                Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
            Else
                Return "$"
            End If
        End Get
    End Property

    Dim _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    ''' <summary>
    ''' Used both as the property-changed name raised by the setter and as the property settings
    ''' key, so it must keep matching the `DisplayedUnits` property name.
    ''' </summary>
    Public Const PI_DISPLAYED_UNIT = "DisplayedUnits"
    Public Property DisplayedUnits As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set(value As CostModelTableItemHelper.DisplayedUnitType)
            _displayedUnit = value
            OnPropertyChanged(PI_DISPLAYED_UNIT)
        End Set
    End Property

    ''' <summary>
    ''' Each caption comes from its header in the project's metric or imperial form. Only the unit
    ''' cost and total columns get the currency symbol, and only when their `UnitPostfix` includes
    ''' `Header`; for example, "Total" with symbol "€" becomes "Total (€)".
    ''' </summary>
    Protected Overrides Function GetHeader() As String()
        Dim _header As String()
        _header = New String(_headers.Count - 1) {}

        For i As Integer = 0 To _headers.Count - 1
            Dim header As ScenarioBlastsCostsTableHeader = _headers(i)
            _header(i) = header.getHeader(_project.Metric)

            If _headers(i).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                If header.ColumnValue = ScenarioBlastsCostsTableHeader.TableField.CostObjectUnitCost Then
                    _header(i) = String.Format("{0} ({1})", _header(i), CurrencySymbol)
                ElseIf header.ColumnValue = ScenarioBlastsCostsTableHeader.TableField.CostObjectTotal Then
                    _header(i) = String.Format("{0} ({1})", _header(i), CurrencySymbol)
                End If
            End If
        Next

        Return _header
    End Function


    Protected Overrides Function getRows() As String()()
        Dim error_check As String

        Dim _rows As List(Of String())
        _rows = New List(Of String())()
        ' A non-empty error text replaces the whole table with error rows built by
        ' `ProcessErrors`, so no cost data is read.
        error_check = CostModelTableItemHelper.CheckErrors_scenarioContext(_scenario)
        If error_check IsNot Nothing AndAlso Not String.IsNullOrEmpty(error_check) Then
            Return CostModelTableItemHelper.ProcessErrors(error_check, _headers.ToList())
        End If

        Dim scenarios_list As List(Of ScenarioCostItem)

        Dim sums_type As New List(Of String)

        ' Columns that map to no cost item give an empty key and add nothing to the grouping list.
        For Each _header As ScenarioBlastsCostsTableHeader In _headers
            Dim sum_type As String = ScenarioBlastsCostsTableHeader.GetScenarioCostItemFromEnum(_header.ColumnValue)
            If Not String.IsNullOrEmpty(sum_type) Then
                sums_type.Add(sum_type)
            End If
        Next

        ' The filter keeps only items with a blast; a null or empty input becomes an empty list,
        ' so the grouping step always gets a list.
        scenarios_list = _scenario.CostsApplied.CreateGroupedFilteredList(sums_type, Function(original_list)
                                                                                        Dim filtered_list = original_list?.Where(Function(s) s.Blast IsNot Nothing)
                                                                                        If filtered_list Is Nothing OrElse filtered_list.Count = 0 Then
                                                                                            Return New List(Of ScenarioCostItem)
                                                                                        Else
                                                                                            Return filtered_list.ToList
                                                                                        End If
                                                                                    End Function)

        ' With nothing to show, the result is an empty array, and no totals row is added.
        If scenarios_list Is Nothing OrElse scenarios_list.Count = 0 Then
            Return _rows.ToArray
        End If

        ' `Relative` leaves values unchanged. Otherwise the conversion flag is `True` for
        ' `Metric`, or for `Project` when the project is metric, and `False` in every other case.
        If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
            scenarios_list = CostModelTableItemHelper.SetScenarioCostItemsUnits(scenarios_list, DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse (DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric))
        End If
        For Each scenario As ScenarioCostItem In scenarios_list
            Dim _row As String()
            _row = New String(_headers.Count - 1) {}
            ' Cells follow header order, and each header formats its own value with the current
            ' currency symbol.
            For i As Integer = 0 To _headers.Count - 1
                _row(i) = DirectCast(_headers(i), ScenarioBlastsCostsTableHeader).getValue(scenario, CurrencySymbol)
            Next
            _rows.Add(_row)
        Next

        If _rows IsNot Nothing AndAlso _rows.Count > 0 Then
            ' `SortRows` returns `Nothing` on failure. That case is turned into a sorting error
            ' message, and the output becomes error rows. When sorting succeeds, `error_check` is
            ' still empty from the earlier check, so the sorted rows go on.
            _rows = SortRows(_rows, _headers.ToList(), SortingColumns.ToList())
            If _rows Is Nothing Then
                error_check = My.Resources.UI_Strings.str_Error_during_sorting
            End If
            If Not String.IsNullOrEmpty(error_check) Then
                Return CostModelTableItemHelper.ProcessErrors(error_check, _headers.ToList())
            End If
        End If
        ' The totals row is added after sorting so that it always stays last. It is computed from
        ' the scenario and the unit-converted item list, not from the formatted strings.
        If _showTotals Then
            Dim row0 As String()
            row0 = New String(_headers.Count - 1) {}
            For i As Integer = 0 To _headers.Count - 1
                row0(i) = DirectCast(_headers(i), ScenarioBlastsCostsTableHeader).getTotal(_scenario, scenarios_list, CurrencySymbol)
            Next
            _rows.Add(row0)
        End If

        Return _rows.ToArray
    End Function


    Public Overrides Sub LaunchEditor()

        ' Looks up the editor registered for the header collection type and edits `_headers` in
        ' place through a runtime service provider.
        Dim _editor As System.Drawing.Design.UITypeEditor = CType(ComponentModel.TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of ScenarioBlastsCostsTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)

        Dim rs As New RuntimeServiceProvider
        _editor.EditValue(rs, rs, _headers)

    End Sub

#End Region


    ''' <summary>
    ''' Adds two options after the base settings: the currency, which is shown read-only because it
    ''' comes from the cost model, and the displayed units, which the user can change.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim cCurrencySymbol As DevComponents.DotNetBar.PropertySettings

        cCurrencySymbol = New DevComponents.DotNetBar.PropertySettings(PI_CURRENCY_SYMBOL)
        cCurrencySymbol.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
        cCurrencySymbol.Category = My.Resources.UI_Strings.str_Options
        cCurrencySymbol.ReadOnly = True
        _propertySettingsList.Add(cCurrencySymbol)

        Dim cProjectUnit As DevComponents.DotNetBar.PropertySettings

        cProjectUnit = New DevComponents.DotNetBar.PropertySettings(PI_DISPLAYED_UNIT)
        cProjectUnit.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        cProjectUnit.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(cProjectUnit)

    End Sub

#Region "STREAM"
    ''' <summary>
    ''' Version 1 streams hold only the displayed unit. Version 2 adds a flag that may be followed
    ''' by child data.
    ''' </summary>
    Private Const _CURRENT_VERSION As Integer = 2

    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ' When the parent reports custom table version 3, an old generic table block follows and
        ' must be read before this class's own fields.
        If ReadParentFromStream(inputStream, GetType(ScenarioBlastsCostsTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
        End If
        Dim reader As New IO.BinaryReader(inputStream)
        Dim version As Integer = reader.ReadInt32()
        ' Checks the stored version against `_CURRENT_VERSION` before any field is read.
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType.Name)
        _displayedUnit = reader.ReadInt32()
        ' Version 1 streams end after the unit value. For version 2 the flag is read first, and
        ' child data is read only when the flag is `True`.
        If version >= 2 AndAlso reader.ReadBoolean Then
            ReadFromChild(inputStream)
        End If
    End Sub

    ''' <summary>
    ''' Writes in the same order the reader expects: parent data, the old generic block when needed,
    ''' version, displayed unit, then the flag and child data.
    ''' </summary>
    Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        WriteParentToStream(outputStream, saveAsReleaseVersion)
        ' Uses the same version 3 test as the reader, so the old generic block is written exactly
        ' when it will be read back.
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If
        Dim writer As New IO.BinaryWriter(outputStream)
        WriteVersion(writer, saveAsReleaseVersion)
        ' The enum is written as an integer, which the reader reads back with `ReadInt32`.
        writer.Write(_displayedUnit)
        ' The True flag is written only where the version written is _CURRENT_VERSION. Release
        ' Aegis_2021_2 gets version 1 with no flag, which matches the reader's check.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            writer.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        ' Flushes the writer so every buffered field reaches the stream before the caller goes on.
        writer.Flush()
    End Sub

    Private Sub WriteVersion(writer As IO.BinaryWriter, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' Only Aegis_2021_2 and releases from Aegis_2021_3 onward can be written. Any other target
        ' release throws rather than producing a stream the reader cannot parse.
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2021_2
                writer.Write(1)
            Case Is >= calmeZo.Aegis.Base.Version.Aegis_2021_3
                writer.Write(_CURRENT_VERSION)
            Case Else
                Throw New calmeZo.Utilities.Serialization.Binary.VersionToWriteNotSupportedException(Me)
        End Select
    End Sub

#End Region

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Blast_Costs_Scenario
        End Get
    End Property
End Class
