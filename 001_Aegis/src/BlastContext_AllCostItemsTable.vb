' Builds a report table of one blast's applied scenario cost items, with one row per cost item,
' one column per configured header, and an optional totals row. GetHeader and getRows override the
' generic sortable base. Rows come from the scenario's applied costs, are filtered to the current
' blast, converted to the chosen units when needed, formatted per column and sorted. Failed
' validation or sorting replaces them with an error table. The currency symbol and the
' displayed-unit choice are shared by headers, cells and totals. Binary serialization writes a
' version-1 or version-2 layout chosen by the target release, and ReadFromStream must read fields
' in the same order they were written.
Imports Aegis.Base
Imports calmeZo.Utilities.Text
Imports DevComponents.DotNetBar
Imports System.IO
Imports System.ComponentModel
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Aegis.Base
Imports UUBase.Common.DataStructures
Imports System.Drawing.Design
Imports calmeZo.IO
Imports Aegis.UI
Imports System.ComponentModel.Design
Imports calmeZo.Utilities

Public Class BlastContext_AllCostItemsTable
    Inherits GenericSortableTableItem(Of BlastAllCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Me.New runs first so the base table state exists before ReadFromStream fills it.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

#Region "Properties"


    ''' <summary>
    ''' Matches the CurrencySymbol property name; buildPropertySettingsList registers the grid entry
    ''' under it.
    ''' </summary>
    Public Const PI_CURRENCY_SYMBOL = "CurrencySymbol"

    ''' <summary>
    ''' Backs DisplayedUnits; it is stored as an Int32 in both stream layouts and decides whether
    ''' and how getRows converts cost units.
    ''' </summary>
    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType

    ''' <summary>
    ''' Matches the DisplayedUnits property name; the setter raises change notification with it and
    ''' the settings list keys the grid entry by it.
    ''' </summary>
    Public Const PI_DISPLAYED_UNIT = "DisplayedUnits"
#End Region

#Region "Serialization"

    ''' <summary>
    ''' Highest layout version this class writes; ReadFromStream checks each stored version against
    ''' it before reading further.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 2

#End Region

#Region "Table"


    Protected Overrides Function GetHeader() As String()
        Dim toreturn(_headers.Count - 1) As String

        For i = 0 To _headers.Count - 1
            Dim head As BlastAllCostTableHeader
            Dim current = _headers(i)

            head = DirectCast(current, BlastAllCostTableHeader)

            Dim header As String = head.getHeader(_project.Metric)

            ' Only the unit-cost and total columns get the currency. For example, a header "Unit
            ' Cost" with symbol "$" becomes "Unit Cost ($)". Other columns keep the text from
            ' getHeader, which already reflects the project's metric setting.
            If current.UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                Select Case head.ColumnValue
                    Case BlastAllCostTableHeader.TableField.CostObjectUnitCost, BlastAllCostTableHeader.TableField.CostObjectTotal
                        header = $"{header} ({CurrencySymbol})"
                End Select
            End If

            toreturn(i) = header

        Next

        Return toreturn
    End Function

    Protected Overrides Function getRows() As String()()
        Dim toreturn As List(Of String())
        ' Validation runs first; a non-empty message skips all row building and falls through to
        ' ProcessErrors at the end.
        Dim errMessage = CostModelTableItemHelper.CheckErrors_blastContext(_blast)

        toreturn = New List(Of String())

        If String.IsNullOrEmpty(errMessage) Then

            ' Grouping keys start with the blast label, then add the scenario cost item name of
            ' each column, skipping columns that have none.
            Dim headersList = New List(Of String) From {My.Resources.UI_Strings.str_Blast}

            For Each t In _headers

                Dim header = (BlastAllCostTableHeader.GetScenarioCostItemFromEnum(DirectCast(t, BlastAllCostTableHeader).ColumnValue))
                If Not String.IsNullOrEmpty(header) Then
                    headersList.Add(header)
                End If
            Next

            ' Keeps only items whose Blast is this very object (a reference comparison); a null or
            ' empty result becomes a new empty list, so the caller always receives a list.
            Dim prune = Function(original_list As List(Of ScenarioCostItem))
                            Dim filtered_list = original_list?.Where(Function(s) s.Blast Is _blast)
                            If filtered_list Is Nothing OrElse filtered_list.Count = 0 Then Return New List(Of ScenarioCostItem)
                            Return filtered_list.ToList
                        End Function

            Dim costs As List(Of ScenarioCostItem) = _blast.Scenario.CostsApplied.CreateGroupedFilteredList(headersList, prune)

            ' With no matching costs the table is empty and gets no totals row.
            If costs Is Nothing OrElse costs.Count = 0 Then
                Return toreturn.ToArray
            End If

            ' Relative units are left as stored. Otherwise the metric flag is True for Metric, or
            ' for Project when the project is metric; for example, Project on a non-metric project
            ' passes False.
            If Me.DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
                costs = CostModelTableItemHelper.SetScenarioCostItemsUnits(costs, Me.DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse (Me.DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric))
            End If

            For Each cost In costs
                Dim values(_headers.Count - 1) As String

                For c = 0 To _headers.Count - 1
                    Dim current = _headers(c)

                    Dim table As BlastAllCostTableHeader = DirectCast(current, BlastAllCostTableHeader)
                    ' Each cell is formatted by its own column header from the cost item and the
                    ' currency symbol.
                    values(c) = table.getValue(cost, CurrencySymbol)
                Next

                toreturn.Add(values)
            Next
            If (toreturn IsNot Nothing AndAlso toreturn.Count > 0) Then
                ' Sorting happens before the totals row is appended, so totals stay last.
                toreturn = SortRows(toreturn, _headers.ToList, SortingColumns.ToList)
                If toreturn Is Nothing Then
                    'if we didnt get a valid return value, estimate we had a sorting error
                    'this option should be ok since nullreturn only occurs after catching a sort error
                    errMessage = My.Resources.UI_Strings.str_Error_during_sorting
                End If
                ' Here errMessage can only come from sorting, since validation passed; the sorted
                ' rows are dropped and the error table built from the headers is returned instead.
                If Not String.IsNullOrEmpty(errMessage) Then
                    Return CostModelTableItemHelper.ProcessErrors(errMessage, _headers.ToList)
                End If
            End If

            If _showTotals Then
                Dim totals() As String
                totals = New String(_headers.Count - 1) {}
                For i = 0 To _headers.Count - 1
                    Dim current = _headers(i)

                    Dim header = DirectCast(current, BlastAllCostTableHeader)

                    ' Totals use the same possibly unit-converted costs list as the rows, so both
                    ' share one unit system.
                    totals(i) = header.getTotal(_blast.Scenario, costs, CurrencySymbol)
                Next
                toreturn.Add(totals)
            End If

            Return toreturn.ToArray
        End If

        Return CostModelTableItemHelper.ProcessErrors(errMessage, _headers.ToList)
    End Function

    ''' <summary>
    ''' Looks up the UITypeEditor registered for the header collection type and edits _headers in
    ''' place, with RuntimeServiceProvider acting as both context and service provider.
    ''' </summary>
    Public Overrides Sub LaunchEditor()
        Dim editor As UITypeEditor = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of BlastAllCostTableHeader)), GetType(UITypeEditor)), UITypeEditor)
        Dim provider As New RuntimeServiceProvider()
        editor.EditValue(provider, provider, _headers)
    End Sub

#End Region

#Region "Interfaces"
    ''' <summary>
    ''' The Editor attribute gives the property grid the header collection editor; the returned
    ''' collection is the live _headers, so edits change the table's columns directly.
    ''' </summary>
    <Editor(GetType(BlastAllCostTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Blast_All_Costs
        End Get
    End Property

    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Blast
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Advanced_Costing_Blast
        End Get
    End Property

    ''' <summary>
    ''' Walks from scenario to applied costs to cost model, falling back to "$" when any link is
    ''' Nothing.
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

            Return "$"

        End Get
    End Property

    Public Property DisplayedUnits As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set(value As CostModelTableItemHelper.DisplayedUnitType)
            _displayedUnit = value
            ' Raises change notification under PI_DISPLAYED_UNIT so listeners can refresh the
            ' table.
            OnPropertyChanged(PI_DISPLAYED_UNIT)
        End Set
    End Property

    ''' <summary>
    ''' Base settings are built first. Then the currency entry, read-only because it derives from
    ''' the cost model, and the units entry are added under Options.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim currency = New PropertySettings(PI_CURRENCY_SYMBOL) With {.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency,
                                                                     .Category = My.Resources.UI_Strings.str_Options,
                                                                     .ReadOnly = True}
        _propertySettingsList.Add(currency)

        Dim displayedUnitsSettings = New PropertySettings(PI_DISPLAYED_UNIT) With {.DisplayName = My.Resources.UI_Strings.str_Cost_Units}
        displayedUnitsSettings.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(displayedUnitsSettings)

    End Sub


#End Region


#Region "Serialization"

    Public Overrides Sub ReadFromStream(inputStream As Stream)
        ' The parent read returns a table version; 3 means an older generic table block follows
        ' the parent data and must be consumed before this class's own version number.
        If ReadParentFromStream(inputStream, GetType(BlastAllCostTableHeader)) = 3 Then
            ReadOldGenericTableItem(inputStream)
        End If

        Dim reader As New BinaryReader(inputStream)

        ' read version number
        Dim version As Integer = reader.ReadInt32()
        VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType().Name)

        _displayedUnit = CType(reader.ReadInt32, CostModelTableItemHelper.DisplayedUnitType)

        ' AndAlso short-circuits, so the child flag is read only from version 2 data; version 1
        ' streams end after the displayed unit.
        If version >= 2 AndAlso reader.ReadBoolean Then
            ReadFromChild(inputStream)
        End If
    End Sub

    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' Releases above Aegis_2021_2 but below Aegis_2021_3 have no layout here and throw.
        Select Case saveAsReleaseVersion
            Case calmeZo.Aegis.Base.Version.Aegis_2021_2
                WriteVersion1(outputStream, saveAsReleaseVersion)
            Case Is >= calmeZo.Aegis.Base.Version.Aegis_2021_3
                WriteVersion2(outputStream, saveAsReleaseVersion)
            ' Releases older than Aegis_2021_2 also land here.
            Case Else
                Throw New VersionToWriteNotSupportedException(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Version-1 layout is parent data, then the old generic table block when the parent version
    ''' for this release is 3, then Int32 1 and the displayed unit, with no child flag.
    ''' </summary>
    Public Sub WriteVersion1(outputStream As Stream, saveAsReleaseVersion As Version)
        WriteParentToStream(outputStream, saveAsReleaseVersion)

        If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If

        Dim writer As BinaryWriter = New BinaryWriter(outputStream)

        writer.Write(1)

        writer.Write(CInt(_displayedUnit))

        writer.Flush()
    End Sub
    ''' <summary>
    ''' Version-2 layout is parent data, Int32 2, the displayed unit, a True flag, then child data,
    ''' in the order ReadFromStream expects.
    ''' </summary>
    Public Sub WriteVersion2(outputStream As Stream, saveAsReleaseVersion As Version)
        WriteParentToStream(outputStream, saveAsReleaseVersion)
        Dim writer As BinaryWriter = New BinaryWriter(outputStream)
        writer.Write(2)
        writer.Write(CInt(_displayedUnit))
        writer.Write(True) 'from child

        WriteFromChild(outputStream, saveAsReleaseVersion)

        writer.Flush()
    End Sub

#End Region

End Class
