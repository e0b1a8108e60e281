' Builds a report table of the scenario's applied cost items that are tied to a ring, with one
' column per configured header. getRows checks the scenario for errors, turns the headers into
' cost item names, groups and filters the applied costs to ring items, converts units unless
' relative display is chosen, formats each cell through its header, sorts, and may append a totals
' row. GetHeader produces captions in the same column order and adds the currency symbol to cost
' columns. ReadFromStream and writeToStream must stay in step: parent data, an optional old
' generic block, version, displayed unit, then for version 2 a flag and child data.
Imports System.ComponentModel
Imports Aegis.ScenarioRingCostTableHeader
Imports calmeZo.Utilities.UserInterface
Imports UUBase.Common.DataStructures

Public Class ScenarioContext_RingCostItemsTable
    Inherits GenericSortableTableItem(Of TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ' Reading runs after the parameterless constructor, so base initialisation is finished
        ' before any stored values are applied.
        ReadFromStream(inputStream)
    End Sub

#Region "Member Variables"

    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"
    ''' <summary>
    ''' Backing field for DisplayedUnits; it is stored as an Int32 in the stream and decides whether
    ''' getRows converts units.
    ''' </summary>
    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"

    ''' <summary>
    ''' Version 1 layouts end after the displayed unit; version 2 adds a flag and child data.
    ''' </summary>
    Private Const _CURRENT_VERSION As Integer = 2

#End Region

#Region "Public Methods"

    Protected Overloads Overrides Function GetHeader() As String()
        Dim headers(_headers.Count - 1) As String

        For s As Integer = 0 To _headers.Count - 1
            Dim column As ScenarioRingCostTableHeader = DirectCast(_headers(s), ScenarioRingCostTableHeader)
            Dim header As String = column.getHeader(_project.Metric)
            ' The symbol is added only when the header's postfix options include Header and the
            ' column is a unit cost or total, so a "Total" caption with symbol "€" becomes "Total,
            ' €".
            If _headers(s).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                Select Case column.ColumnValue
                    Case TableField.CostObjectUnitCost, TableField.CostObjectTotal
                        header = String.Format("{0}, {1}", header, CurrencySymbol)
                End Select
            End If
            headers(s) = header
        Next
        Return headers
    End Function

    Protected Overloads Overrides Function getRows() As String()()
        Dim rowsList = New List(Of String())

        ' Any error text stops the build; ProcessErrors turns the message and headers into the
        ' returned rows instead of data.
        Dim errorMessage As String = CostModelTableItemHelper.CheckErrors_scenarioContext(_scenario)
        If Not String.IsNullOrEmpty(errorMessage) Then
            Return CostModelTableItemHelper.ProcessErrors(errorMessage, _headers.ToList())
        End If

        Dim rowitems As List(Of String) = New List(Of String)()
        For Each hdr As TableHeader In _headers
            ' Headers whose column maps to no cost item name add nothing, so only named columns
            ' choose which cost items are grouped.
            Dim no_slotbreak_names As String = ScenarioRingCostTableHeader.GetScenarioCostItemFromEnum(DirectCast(hdr, ScenarioRingCostTableHeader).ColumnValue)
            If Not String.IsNullOrEmpty(no_slotbreak_names) Then
                rowitems.Add(no_slotbreak_names)
            End If
        Next

        ' Keeps only items with a Ring; a Nothing input or no matches gives an empty list, never
        ' Nothing.
        Dim filterRings = Function(original_list As List(Of ScenarioCostItem)) As List(Of ScenarioCostItem)
                              Dim constraintI As IEnumerable(Of ScenarioCostItem)
                              If original_list IsNot Nothing Then
                                  constraintI = original_list.Where(Function(s) s.Ring IsNot Nothing)
                              Else
                                  constraintI = Nothing
                              End If

                              If constraintI Is Nothing OrElse constraintI.Count = 0 Then
                                  Return New List(Of ScenarioCostItem)()
                              End If

                              Return constraintI.ToList()
                          End Function

        Dim keys As List(Of ScenarioCostItem) = Nothing
        keys = _scenario.CostsApplied.CreateGroupedFilteredList(rowitems, filterRings)

        'Get list of Adjustments based on selected rows
        If keys Is Nothing OrElse keys.Count = 0 Then
            ' With no ring items the table has zero rows, and sorting and the totals row are
            ' skipped even if totals are enabled.
            Return rowsList.ToArray
        End If

        ' Relative display skips conversion. The flag passed is True for Metric, or for Project
        ' when the project is metric; a Project setting on a non-metric project passes False.
        If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
            keys = CostModelTableItemHelper.SetScenarioCostItemsUnits(keys,
                                                                    DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse
             (DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric))
        End If

        For Each kly As ScenarioCostItem In keys
            Dim s3() As String
            ReDim s3(_headers.Count - 1)
            For r As Integer = 0 To _headers.Count - 1
                ' Each cell is formatted by its own header, so cell order matches the captions
                ' from GetHeader.
                s3(r) = DirectCast(_headers(r), ScenarioRingCostTableHeader).getValue(kly, CurrencySymbol)
            Next
            rowsList.Add(s3)
        Next

        If rowsList IsNot Nothing AndAlso rowsList.Count > 0 Then
            ' SortRows orders rows by SortingColumns; a Nothing result becomes the sorting error
            ' message and the whole table is replaced by error rows.
            rowsList = SortRows(rowsList, _headers.ToList(), SortingColumns.ToList())
            If rowsList Is Nothing Then
                errorMessage = My.Resources.UI_Strings.str_Error_during_sorting
            End If
            If Not String.IsNullOrEmpty(errorMessage) Then
                Return CostModelTableItemHelper.ProcessErrors(errorMessage, _headers.ToList())
            End If
        End If

        'Total line at the bottom.
        If _showTotals Then
            ' Totals are computed from the keys after unit conversion, and the row is added after
            ' sorting so it always stays last.
            Dim aed(_headers.Count - 1) As String
            For s3 As Integer = 0 To _headers.Count - 1
                aed(s3) = DirectCast(_headers(s3), ScenarioRingCostTableHeader).getTotal(_scenario, keys, CurrencySymbol)
            Next
            rowsList.Add(aed)
        End If

        Return rowsList.ToArray
    End Function

    Public Overrides Sub LaunchEditor()
        Dim editor As System.Drawing.Design.UITypeEditor
        ' Looks up the editor registered for the header collection type and edits _headers in
        ' place, using one RuntimeServiceProvider as both context and provider.
        editor = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of ScenarioRingCostTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Dim provider As New RuntimeServiceProvider
        editor.EditValue(provider, provider, _headers)
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Makes the property grid open the ring cost header collection editor for the columns.
    ''' </summary>
    <Editor(GetType(ScenarioRingCostTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property


#End Region

#Region "IReportItem-Members"

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Scenario_Ring_Costs
        End Get
    End Property

    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Scenario
        End Get
    End Property

    ''' <summary>
    ''' Returns the applied cost currency symbol
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CurrencySymbol As String
        Get
            ' A missing scenario, applied costs or cost model at any step yields an empty symbol.
            If _scenario IsNot Nothing AndAlso _scenario.CostsApplied IsNot Nothing AndAlso _scenario.CostsApplied.AppliedCostModel IsNot Nothing Then
                Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
            End If
            Return ""
        End Get
    End Property

    Public Property DisplayedUnits As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return Me._displayedUnit
        End Get
        Set(value As CostModelTableItemHelper.DisplayedUnitType)
            Me._displayedUnit = value
            ' The notification name matches the property settings entry built for the displayed
            ' units.
            OnPropertyChanged(PI_DISPLAYED_UNIT)
        End Set
    End Property

    Protected Overloads Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()
        Dim ps As DevComponents.DotNetBar.PropertySettings
        ps = New DevComponents.DotNetBar.PropertySettings(PI_CURRENCY_SYMBOL)
        ps.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
        ps.Category = My.Resources.UI_Strings.str_Options
        ' The currency comes from the applied cost model, so it is shown but cannot be edited; the
        ' displayed units entry below stays editable.
        ps.ReadOnly = True
        _propertySettingsList.Add(ps)
        ps = New DevComponents.DotNetBar.PropertySettings(PI_DISPLAYED_UNIT)
        ps.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        ps.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(ps)
    End Sub

    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ' A result of 3 means an old generic table block follows, and it must be consumed before
        ' this item's version is read.
        If ReadParentFromStream(inputStream, GetType(ScenarioRingCostTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
        End If

        Dim rdr As IO.BinaryReader
        Dim itemVersion As Integer
        rdr = New IO.BinaryReader(inputStream)
        'Read Version
        itemVersion = rdr.ReadInt32
        ' The stored version is checked against _CURRENT_VERSION before any item data is read.
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(_CURRENT_VERSION, itemVersion, Me.GetType.Name)
        Me._displayedUnit = CType(rdr.ReadInt32(), CostModelTableItemHelper.DisplayedUnitType)

        If itemVersion >= 2 Then
            ' In version 2 a True flag means child data follows; version 1 data ends after the
            ' displayed unit.
            If rdr.ReadBoolean() Then
                ReadFromChild(inputStream)
            End If
        End If
    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        WriteParentToStream(outputStream, saveAsReleaseVersion)

        ' Mirrors the reader: the old generic block is written only when the target release maps
        ' to custom table version 3.
        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If
        Dim wrtr As New IO.BinaryWriter(outputStream)
        WriteVersion(wrtr, saveAsReleaseVersion)
        wrtr.Write(CInt(Me._displayedUnit))
        ' The flag is written only for Aegis_2021_3 and later. A Aegis_2021_2 file gets version 1 from
        ' WriteVersion, and the reader then skips the flag.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            wrtr.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If
        ' The writer is flushed but not disposed, so the stream stays open for the caller to keep
        ' writing.
        wrtr.Flush()
    End Sub

    Private Sub WriteVersion(writer As System.IO.BinaryWriter, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2021_2
                writer.Write(1)
            ' Covers 2021_3 and every later release, all of which use the current layout with the
            ' child flag.
            Case Is >= calmeZo.Aegis.Base.Version.Aegis_2021_3
                writer.Write(_CURRENT_VERSION)
            ' Only Aegis_2021_2 and Aegis_2021_3 or later can be written. Any other release throws rather than
            ' write a layout the reader cannot parse.
            Case Else
                Throw New calmeZo.Utilities.Serialization.Binary.VersionToWriteNotSupportedException(Me)
        End Select
    End Sub


    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Costs_Scenario

        End Get
    End Property

#End Region

End Class
