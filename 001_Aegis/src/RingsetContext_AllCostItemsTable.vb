' Builds a report table of the costs applied to one ring set, with one row per cost item and one
' column per configured header. Headers live in the inherited _headers collection, and each header
' formats its own cell and total value. getRows checks the ring set for errors, filters the
' scenario's applied costs down to this ring set, converts units, sorts the rows, and can append a
' totals row. The displayed-unit setting is saved and loaded in a versioned binary layout, and
' ReadFromStream must read fields in the same order writeToStream writes them.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.IO
Imports UUBase.Common.DataStructures
Imports DevComponents.DotNetBar
Imports calmeZo
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary

Public Class RingsetContext_AllCostItemsTable
    Inherits GenericSortableTableItem(Of RingsetAllCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        ' Runs the parameterless constructor first so the base is set up before the stream fills
        ' in the fields.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"
    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"
    ''' <summary>
    ''' The item version that WriteVersion writes for newer releases, and the highest version
    ''' CheckVersion accepts when reading.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 2


    Protected Overrides Function GetHeader() As String()
        Dim headers(_headers.Count - 1) As String
        Dim count As Integer
        For count = 0 To _headers.Count - 1
            Dim header As RingsetAllCostTableHeader = _headers.Item(count)
            Dim s = header.getHeader(_project.Metric)
            ' Only the total and unit-cost columns get the currency suffix, and only when the
            ' header's postfix options include the header flag. For example, a "Total" header with
            ' symbol "€" becomes "Total(€)".
            If _headers.Item(count).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                Select Case header.ColumnValue
                    Case RingsetAllCostTableHeader.TableField.CostObjectTotal, RingsetAllCostTableHeader.TableField.CostObjectUnitCost
                        s = String.Format("{0}({1})", s, CurrencySymbol)
                End Select
            End If

            headers(count) = s
        Next

        Return headers
    End Function

    Protected Overrides Function getRows() As String()()

        Dim rows As New List(Of String())
        ' A non-empty error string skips all cost work, and ProcessErrors then turns the message
        ' into rows laid out against the headers.
        Dim errors = CostModelTableItemHelper.CheckErrors_ringsetContext(_ringSet)
        ' The list always starts with the costed product. Each header that maps to a scenario
        ' cost item adds that item's type.
        Dim TangibleTypeString As List(Of String) = New List(Of String)({ScenarioCostItem.NameOf_CostVehicle})
        If String.IsNullOrEmpty(errors) Then
            Dim tempItem As String = Nothing


            For Each raw_header As TableHeader In _headers
                ' Headers that map to no scenario cost item return an empty name and add nothing
                ' to the filter list.
                tempItem = RingsetAllCostTableHeader.GetScenarioCostItemFromEnum(CType(raw_header, RingsetAllCostTableHeader).ColumnValue)

                If String.IsNullOrEmpty(tempItem) Then
                    Continue For
                End If
                TangibleTypeString.Add(tempItem)
            Next
            ' The callback receives each grouped list and keeps only items whose RingSet is this
            ' exact instance. A null or empty group becomes an empty list.
            Dim CostsToDisplay As List(Of ScenarioCostItem) = _ringSet.Scenario.CostsApplied.CreateGroupedFilteredList(TangibleTypeString,
                Function(original_list As List(Of ScenarioCostItem))
                    If original_list Is Nothing OrElse original_list.Count = 0 Then
                        Return New List(Of ScenarioCostItem)
                    Else
                        Return original_list.Where(Function(s) s.RingSet Is _ringSet).ToList()
                    End If
                End Function)


            If CostsToDisplay Is Nothing OrElse CostsToDisplay.Count = 0 Then
                Return rows.ToArray
            Else
                Dim row As String()
                ' Relative units skip conversion. Otherwise AndAlso binds tighter than OrElse, so
                ' the flag is Metric, or Project together with a metric project. For example,
                ' Project with a non-metric project passes False.
                If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
                    CostsToDisplay = CostModelTableItemHelper.SetScenarioCostItemsUnits(CostsToDisplay, DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric)
                End If
                For Each cost As ScenarioCostItem In CostsToDisplay
                    ' A new array is allocated for each cost because the previous row is already
                    ' stored in the list.
                    ReDim row(_headers.Count - 1)
                    For count = 0 To _headers.Count - 1
                        row(count) = CType(_headers.Item(count), RingsetAllCostTableHeader).getValue(cost, CurrencySymbol)
                    Next
                    rows.Add(row)
                Next

                If rows IsNot Nothing AndAlso rows.Count > 0 Then
                    ' Sorting uses the configured sorting columns. A Nothing result is treated as
                    ' a failure and produces the sorting error message instead of rows.
                    rows = SortRows(rows, _headers.ToList(), SortingColumns.ToList())
                    If rows IsNot Nothing Then
                        If _showTotals Then
                            Dim total_row As String()
                            ' The totals row is added after sorting so it stays at the bottom of
                            ' the table.
                            ReDim total_row(_headers.Count - 1)
                            For col_index As Integer = 0 To _headers.Count - 1
                                Dim totals As RingsetAllCostTableHeader = _headers(col_index)
                                ' Totals are computed from the unit-converted cost items and the
                                ' scenario, not by summing the formatted cell strings.
                                total_row(col_index) = totals.getTotal(_ringSet.Scenario, CostsToDisplay, Me.CurrencySymbol)
                            Next
                            rows.Add(total_row)
                        End If
                        Return rows.ToArray
                    Else
                        errors = My.Resources.UI_Strings.str_Error_during_sorting
                    End If

                End If


                If Not String.IsNullOrEmpty(errors) Then
                    ' This is reached only when sorting failed, and it shows the error in place of
                    ' the data.
                    Return CostModelTableItemHelper.ProcessErrors(errors, _headers.ToList())
                End If

            End If
        Else
            Return CostModelTableItemHelper.ProcessErrors(errors, _headers.ToList())
        End If
        Return rows.ToArray

    End Function

    Public Overrides Sub LaunchEditor()
        ' Looks up the UITypeEditor registered for the header collection type and edits _headers
        ' in place. The same RuntimeServiceProvider serves as both the context and the service
        ' provider.
        Dim editor = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of RingsetAllCostTableHeader)), GetType(UITypeEditor)), UITypeEditor)
        Dim provider As RuntimeServiceProvider = New RuntimeServiceProvider()
        editor.EditValue(provider, provider, _headers)

    End Sub

    ''' <summary>
    ''' The attribute lets a property grid open the header collection editor on this property.
    ''' </summary>
    <Editor(GetType(RingsetAllCostTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return Me._headers
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Ringset_All_Costs
        End Get
    End Property

    <Browsable(False)>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.RingSet
        End Get
    End Property

    Public ReadOnly Property CurrencySymbol As String
        Get
            ' Falls back to "$" when the scenario, its applied costs or the applied cost model is
            ' missing.
            Return If(_scenario Is Nothing OrElse _scenario.CostsApplied Is Nothing OrElse _scenario.CostsApplied.AppliedCostModel Is Nothing, "$", _scenario.CostsApplied.AppliedCostModel.CurrencySymbol)
        End Get
    End Property

    Public Property DisplayedUnits As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set(ByVal value As CostModelTableItemHelper.DisplayedUnitType)
            _displayedUnit = value
            ' Raises the notification under the same key that the property settings list uses for
            ' this option.
            OnPropertyChanged(PI_DISPLAYED_UNIT)
        End Set
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        ' Shown as read-only because the currency comes from the applied cost model and cannot be
        ' set on the table.
        Dim psCostModelCurrency As New PropertySettings(PI_CURRENCY_SYMBOL) With
                                            {
                                                .DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency,
                                                .Category = My.Resources.UI_Strings.str_Options,
                                                .ReadOnly = True
                                            }
        _propertySettingsList.Add(psCostModelCurrency)

        Dim psCostsUnits As PropertySettings = New PropertySettings(PI_DISPLAYED_UNIT) With
                                            {
                                                .DisplayName = My.Resources.UI_Strings.str_Cost_Units,
                                                .Category = My.Resources.UI_Strings.str_Options
                                            }
        _propertySettingsList.Add(psCostsUnits)


    End Sub

    Public Overrides Sub ReadFromStream(ByVal inputStream As Stream)
        Dim reader As BinaryReader
        Dim version As Int32


        ' A parent result of 3 means an older generic table block follows, and it must be consumed
        ' before the item's own fields.
        Select Case ReadParentFromStream(inputStream, GetType(RingsetAllCostTableHeader))
            Case 3
                ReadOldGenericTableItem(inputStream)
        End Select


        reader = New BinaryReader(inputStream)
        ' item version
        version = reader.ReadInt32()
        VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType().Name)
        ' The displayed unit is stored as an Int32 and cast straight back to the enum without
        ' range checking.
        _displayedUnit = CType(reader.ReadInt32(), CostModelTableItemHelper.DisplayedUnitType)
        ' Version 1 data ends after the displayed unit. From version 2 on, a boolean marks whether
        ' a child block follows.
        If (version >= 2) Then
            If reader.ReadBoolean() Then
                ReadFromChild(inputStream)
            End If
        End If

    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As Stream, ByVal saveAsReleaseVersion As Global.calmeZo.Aegis.Base.Version)
        Dim writer As BinaryWriter

        WriteParentToStream(outputStream, saveAsReleaseVersion)
        ' Mirrors the read side so the older generic block is written whenever the target release
        ' maps to custom table version 3.
        If Me.GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
            WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End If

        writer = New BinaryWriter(outputStream)
        WriteVersion(writer, saveAsReleaseVersion)
        writer.Write(CInt(_displayedUnit))
        ' Only the version 2 layout carries the flag and child block. Writing True here is what
        ' makes ReadFromStream call ReadFromChild.
        If (saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3) Then
            writer.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If

        ' Flushes the writer so buffered fields reach the stream before the caller continues
        ' writing.
        writer.Flush()
    End Sub


    Private Sub WriteVersion(ByVal writer As BinaryWriter, ByVal saveAsReleaseVersion As Global.calmeZo.Aegis.Base.Version)
        ' Release Aegis_2021_2 is written as item version 1, which has no flag or child block. Releases 76
        ' and later get the current version. Any other release throws, so saving to it fails.
        Select Case saveAsReleaseVersion
            Case Global.calmeZo.Aegis.Base.Version.Aegis_2021_2
                writer.Write(1)
            Case Else
                If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
                    writer.Write(_CURRENT_VERSION)
                    Return
                End If

                Throw New VersionToWriteNotSupportedException(Me)
        End Select
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_All_Costs_Ringset
        End Get
    End Property

End Class
