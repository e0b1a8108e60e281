Imports calmeZo.Aegis.UI
Imports System.IO
Imports UUBase.Common.DataStructures
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary
Imports System.ComponentModel
Imports System.Drawing.Design

Partial Public Class RingsetContext_RingCostItemsTable
    Inherits GenericSortableTableItem(Of RingsetRingCostTableHeader.TableField)

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

#Region "Properties"

    'FIXED: LZM-N3WHSE needs to be TableField of currency symbols so that they can be Readonly
    ''' <summary>
    ''' Rc9.2 
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"

    Private _displayedUnit As CostModelTableItemHelper.DisplayedUnitType
    ''' <summary>
    ''' Rc9.2 
    ''' </summary>
    ''' <remarks></remarks>
    Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"

#End Region

#Region "Overrides"

    Private _CURRENT_VERSION As Integer = 2

    'make sure to change table name (and gets/sets)

#Region "Protected"

    Protected Overrides Function GetHeader() As String()
        Dim headerArray As String()
        Dim currentHeader As RingsetRingCostTableHeader
        Dim headerString As String
        Dim colValue As RingsetRingCostTableHeader.TableField
        ReDim headerArray(_headers.Count - 1)
        For i As Integer = 0 To _headers.Count - 1
            currentHeader = DirectCast(_headers(i), RingsetRingCostTableHeader)
            headerString = currentHeader.getHeader(_project.Metric)
            ' The currency suffix is added only for unit cost and total columns flagged for a
            ' header postfix.
            If _headers(i).UnitPostfix.HasFlag(TableHeader.PostfixOptions.Header) Then
                colValue = currentHeader.ColumnValue
                If colValue = RingsetRingCostTableHeader.TableField.CostObjectUnitCost Then
                    ' Example: a "Unit Cost" header with symbol "$" becomes "Unit Cost ($)";
                    ' without a cost model it becomes "Unit Cost ()".
                    headerString = String.Format("{0} ({1})", headerString, CurrencySymbol)
                ElseIf colValue = RingsetRingCostTableHeader.TableField.CostObjectTotal Then
                    headerString = String.Format("{0} ({1})", headerString, CurrencySymbol)
                End If
            End If
            headerArray(i) = headerString
        Next
        Return headerArray
    End Function

    Protected Overrides Function getRows() As String()()
        Dim rowsList As New List(Of String())

        Dim err As String = CostModelTableItemHelper.CheckErrors_ringsetContext(_ringSet)

        If Not String.IsNullOrEmpty(err) Then
            Return CostModelTableItemHelper.ProcessErrors(err, _headers.ToList)
        End If

        ' "RingSet" is always grouped on; columns that map to no cost item add nothing.
        Dim headersToSample As New List(Of String) From {"RingSet"}

        Dim costItems As List(Of ScenarioCostItem)
        Dim costItemName As String
        For Each head As TableHeader In _headers
            costItemName = RingsetRingCostTableHeader.GetScenarioCostItemFromEnum(DirectCast(head, RingsetRingCostTableHeader).ColumnValue)
            If Not String.IsNullOrEmpty(costItemName) Then
                headersToSample.Add(costItemName)
            End If
        Next

        costItems = _ringSet.Scenario.CostsApplied.CreateGroupedFilteredList(headersToSample,
                                                 Function(original_list)
                                                     ' Keeps only items of this ring set, compared by
                                                     ' reference, that have a ring; a null source list
                                                     ' gives an empty list.
                                                     Dim query_list = original_list?.Where(Function(s) s.RingSet Is _ringSet AndAlso s.Ring IsNot Nothing)
                                                     If query_list Is Nothing OrElse query_list.Count = 0 Then
                                                         Return New List(Of ScenarioCostItem)
                                                     Else
                                                         Return query_list.ToList()
                                                     End If
                                                 End Function)

        ' No matching items gives an empty table, with no totals row even when totals are shown.
        If costItems Is Nothing OrElse costItems.Count = 0 Then
            Return rowsList.ToArray()
        End If
        'transform costItems according to displayedUnits setting, which is separate from Project metric
        If DisplayedUnits <> CostModelTableItemHelper.DisplayedUnitType.Relative Then
            ' AndAlso binds tighter than OrElse, so the flag is Metric OrElse (Project AndAlso
            ' project is metric); Relative keeps the stored values.
            costItems = CostModelTableItemHelper.SetScenarioCostItemsUnits(costItems, DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Metric OrElse
                                                                           DisplayedUnits = CostModelTableItemHelper.DisplayedUnitType.Project AndAlso _project.Metric)
        End If


        For Each costItem In costItems
            'always list the costs associated with this object
            Dim row(_headers.Count - 1) As String
            For i As Integer = 0 To _headers.Count - 1
                row(i) = (DirectCast(_headers(i), RingsetRingCostTableHeader)).getValue(costItem, CurrencySymbol)
            Next
            rowsList.Add(row)
        Next

        If rowsList IsNot Nothing AndAlso rowsList.Count > 0 Then
            ' Sorting happens before the totals row is added, so totals always stay last.
            rowsList = SortRows(rowsList, _headers.ToList(), SortingColumns.ToList)
            If rowsList Is Nothing Then
                'FIXED: LZM-NC8JDB need to check for errors and report them!!  
                'shouldn't report sorting errors if there were other errors to report
                err = My.Resources.UI_Strings.str_Error_during_sorting
            End If
            ' err is still empty here unless sorting failed, because earlier errors already
            ' returned; on failure error rows replace the table.
            If Not String.IsNullOrEmpty(err) Then
                Return CostModelTableItemHelper.ProcessErrors(err, _headers.ToList)
            End If
        End If

        If _showTotals Then
            Dim totalsRow(_headers.Count - 1) As String
            For i As Integer = 0 To _headers.Count - 1
                ' Totals come from the unit-converted item list, so they use the same units as the
                ' rows.
                totalsRow(i) = (DirectCast(_headers(i), RingsetRingCostTableHeader)).getTotal(_ringSet.Scenario, costItems, CurrencySymbol)
            Next
            rowsList.Add(totalsRow)
        End If

        Return rowsList.ToArray()
    End Function

#End Region

#Region "Public"

    'LZM-TM62QD Customers report that this menu item is not useful 
    Public Overrides Sub LaunchEditor()
        Dim editor As UITypeEditor = DirectCast(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of RingsetRingCostTableHeader)),
                                                                GetType(System.Drawing.Design.UITypeEditor)), UITypeEditor)
        Dim provider As New RuntimeServiceProvider
        'Note a null context is not handled properly
        editor.EditValue(provider, provider, _headers)
        'NOTE: Applying changes is a membership thing only.  All settings are saved in the column table items.
    End Sub
    <Editor(GetType(RingsetRingCostTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Columns() As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            ' Returns the live collection, so changes made through it affect this table directly.
            Return _headers
        End Get
    End Property

#End Region

#End Region

#Region "IReportItem"

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Ringset_Ring_Costs
        End Get
    End Property
    <Browsable(False)>
    Public Overrides ReadOnly Property Context() As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.RingSet
        End Get
    End Property
    ''' <summary>
    ''' Default value is blank.
    ''' </summary>
    Public ReadOnly Property CurrencySymbol() As String
        Get
            ' Missing scenario, applied costs or cost model gives an empty symbol instead of
            ' throwing.
            If _scenario Is Nothing OrElse _scenario.CostsApplied Is Nothing OrElse
                _scenario.CostsApplied.AppliedCostModel Is Nothing Then
                Return ""
            End If
            Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
        End Get
    End Property

    ''' <summary>
    ''' Rc9.2  Default value is for costs in metric project. s
    ''' </summary>
    Public Property DisplayedUnits() As CostModelTableItemHelper.DisplayedUnitType
        Get
            Return _displayedUnit
        End Get
        Set(ByVal value As CostModelTableItemHelper.DisplayedUnitType)
            _displayedUnit = value
            ' The event name must match the property name for the property grid setting to
            ' refresh.
            OnPropertyChanged(PI_DISPLAYED_UNIT)
        End Set
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Ring_Costs_Ringset
        End Get
    End Property

#End Region

#Region "GUI Interface"

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()
        ' Settings are keyed by property name, so PI_CURRENCY_SYMBOL and PI_DISPLAYED_UNIT must
        ' stay equal to the property names.
        Dim unitsPropertySetting As New DevComponents.DotNetBar.PropertySettings(PI_CURRENCY_SYMBOL)
        unitsPropertySetting.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
        unitsPropertySetting.Category = My.Resources.UI_Strings.str_Options
        unitsPropertySetting.ReadOnly = True
        _propertySettingsList.Add(unitsPropertySetting)
        Dim unitsPropertySetting2 As New DevComponents.DotNetBar.PropertySettings(PI_DISPLAYED_UNIT)
        unitsPropertySetting2.DisplayName = My.Resources.UI_Strings.str_Cost_Units
        unitsPropertySetting2.Category = My.Resources.UI_Strings.str_Options
        _propertySettingsList.Add(unitsPropertySetting2)
    End Sub

#End Region

#Region "Serialization"

    ''' <summary>
    ''' Read order must mirror writeToStream: parent, optional old header, version, displayed unit,
    ''' then the child flag and child.
    ''' </summary>
    Public Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)
        'get the TableItem header and call base class to do the read
        If ReadParentFromStream(inputStream, GetType(RingsetRingCostTableHeader)) = 3 Then
            'must read/toss old header
            ReadOldGenericTableItem(inputStream)
        End If
        ' Not disposed, because disposing the reader would also close inputStream.
        Dim binaryReader As New System.IO.BinaryReader(inputStream)
        Dim projectContextTableVersion As Integer = binaryReader.ReadInt32
        VersionHelpers.CheckVersion(_CURRENT_VERSION, projectContextTableVersion, Me.GetType.Name)
        ' Read before the child data, so the unit setting is restored without raising a property
        ' change.
        _displayedUnit = CType(binaryReader.ReadInt32, CostModelTableItemHelper.DisplayedUnitType)
        ' Stored version 1 (Aegis_2021_2) ends after the displayed unit, with no child flag or child
        ' data.
        If projectContextTableVersion >= 2 Then
            'version 1 didn't even write a null _Item true/false
            If binaryReader.ReadBoolean Then
                ReadFromChild(inputStream)
            End If
        End If
    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As Version)
        'write the TableItem header and call base class to do the write
        WriteParentToStream(outputStream, saveAsReleaseVersion)
        ' Old-format header follows the parent only for custom table version 3, which pairs with
        ' the version 3 check in ReadFromStream.
        Select Case GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion)
            Case 3
                WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
        End Select
        ' Not disposed, because disposing a BinaryWriter built this way also closes outputStream,
        ' which the caller still owns.
        Dim binaryWriter As New BinaryWriter(outputStream)
        WriteVersion(binaryWriter, saveAsReleaseVersion)
        binaryWriter.Write(CInt(_displayedUnit))
        ' From Aegis_2021_3 on, the flag is always True, so the reader always goes on to ReadFromChild.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            'version 1 didn't even write a false for null _item
            binaryWriter.Write(True)
            WriteFromChild(outputStream, saveAsReleaseVersion)
        End If
        binaryWriter.Flush()
    End Sub

    Private Sub WriteVersion(ByVal writer As BinaryWriter, ByVal saveAsReleaseVersion As Version)
        ' Only Aegis_2021_2 and releases from Aegis_2021_3 on can be written; any other target release throws
        ' before any table data is written.
        If saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2021_2 Then
            'version 1 was actually specific to 5.1, instead of 5.2, don't increment
            writer.Write(1)
        ElseIf saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2021_3 Then
            writer.Write(_CURRENT_VERSION)
        Else
            Throw New VersionToWriteNotSupportedException(Me)
        End If
    End Sub

#End Region

End Class
