' Builds a report table listing the cost items applied to the current ring's slot, one row per
' item, with an optional totals row at the end. getRows gathers the scenario's applied costs,
' grouped by the ring, slice and segment parent classes plus any groups named by the configured
' columns. It keeps only items on the ring's slot, may convert their units, formats each cell
' through its column header, sorts the rows and then appends totals. GetHeader adds the currency
' symbol to cost column captions. The displayed-unit setting appears in the property grid and is
' saved to the binary stream after the parent's data.
Imports Aegis.ReportDefinition
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports calmeZo.Utilities.Serialization.Binary
Imports System.IO
Imports Newtonsoft.Json
Imports DevComponents.Instrumentation
Imports Aegis.CostModelTableItemHelper
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Extensions
Imports System.Drawing.Design

Public Class SlotContext_CostTable
	Inherits GenericSortableTableItem(Of SlotCostTableHeader.TableField)



	Public Const PI_CURRENCY_SYMBOL As String = "CurrencySymbol"

	Private _displayedUnit As DisplayedUnitType

	Public Const PI_DISPLAYED_UNIT As String = "DisplayedUnits"

	''' <summary>
	''' Format version written for releases from Aegis_2023_2 on; WriteVersion writes 1 for
	''' Aegis_2023_1, and version 2 adds a flagged child block after the displayed unit.
	''' </summary>
	Private _CURRENT_VERSION As Integer = 2

	Protected Overrides Function GetHeader() As String()
		Dim HeaderList() As String
		HeaderList = New String(_headers.Count - 1) {}
		For i As Integer = 0 To _headers.Count - 1

			Dim CurrentHeader = DirectCast(_headers(i), SlotCostTableHeader)
			Dim Header As String = CurrentHeader.getHeader(_project.Metric)
			' Only headers whose postfix options include Header get a suffix, and of those only
			' the total and unit cost columns; with symbol "€", a caption "Total" becomes "Total
			' [€]".
			If (_headers(i).UnitPostfix).HasFlag(TableHeader.PostfixOptions.Header) Then
				Select Case CurrentHeader.ColumnValue
					Case SlotCostTableHeader.TableField.CostObjectTotal, SlotCostTableHeader.TableField.CostObjectUnitCost
						Header = String.Format("{0} [{1}]", Header, CurrencySymbol)
					Case Else

				End Select


			End If
			HeaderList(i) = Header

		Next
		Return HeaderList
	End Function

	Protected Overrides Function getRows() As String()()
		Dim Rows As List(Of String())
		Dim ErrorString As String

		Rows = New List(Of String())

		' If the slot context reports an error, the table holds error rows built from it instead
		' of cost data.
		ErrorString = CheckErrors_slotContext(_ring)
		If Not String.IsNullOrEmpty(ErrorString) Then
			Return ProcessErrors(ErrorString, _headers.ToList)
		End If

		' The three parent classes are always requested; each column that maps to a cost item
		' group adds that group, and columns that map to nothing are skipped.
		Dim groupsToFilter As New List(Of String)({ScenarioCostItem.PARENT_CLASS_RING, ScenarioCostItem.PARENT_CLASS_SLICE, ScenarioCostItem.PARENT_CLASS_SEGMENT})

		For Each header As TableHeader In _headers

			Dim columnGroup = SlotCostTableHeader.GetScenarioCostItemFromEnum((CType(header, SlotCostTableHeader).ColumnValue))
			If String.IsNullOrEmpty(columnGroup) Then Continue For
			groupsToFilter.Add(columnGroup)
		Next

		Dim filtersList = Function(original_list As List(Of ScenarioCostItem)) As List(Of ScenarioCostItem)
							  ' Uses a reference comparison, so an item is kept only when its Slot
							  ' is the same object as the ring's slot; a Nothing input list yields
							  ' an empty list.
							  Dim filteredList = original_list?.Where(Function(s) s.Slot Is _ring.Ring.Slot)
							  If filteredList Is Nothing OrElse filteredList.Count = 0 Then Return New List(Of ScenarioCostItem)
							  Return filteredList.ToList
						  End Function

		'STARTING THE ADDING OF THE COSTS FOR THE VARIOUS PARENTS

		Dim allItems = _ring.RingSet.Scenario.CostsApplied.CreateGroupedFilteredList(groupsToFilter, filtersList)


		' With no matching items the table is empty, and no totals row is added either.
		If allItems Is Nothing OrElse allItems.Count = 0 Then
			Return Rows.ToArray
		End If
		'possibly convert the currencies
		If Not Me.DisplayedUnits = DisplayedUnitType.Relative Then
			' The flag is True for Metric, or for Project when the project is metric; Relative
			' skips conversion, so values stay as stored.
			allItems = SetScenarioCostItemsUnits(allItems, Me.DisplayedUnits = DisplayedUnitType.Metric OrElse (Me.DisplayedUnits = DisplayedUnitType.Project AndAlso _project.Metric))
		End If


		For Each item As ScenarioCostItem In allItems
			Dim CostObjectCostRow = New String(_headers.Count - 1) {}

			For i As Integer = 0 To _headers.Count - 1

				CostObjectCostRow(i) = CType(_headers(i), SlotCostTableHeader).getValue(item, CurrencySymbol)

			Next

			Rows.Add(CostObjectCostRow)

		Next

		If Rows IsNot Nothing AndAlso Rows.Count > 0 Then
			' SortRows signals failure by returning Nothing, which turns the whole table into
			' error rows.
			Rows = SortRows(Rows, _headers.ToList, SortingColumns.ToList)
			If Rows Is Nothing Then ErrorString = My.Resources.UI_Strings.str_Error_during_sorting


			If Not String.IsNullOrEmpty(ErrorString) Then
				Return ProcessErrors(ErrorString, _headers.ToList)
			End If
		End If

		'STARTS ADDING THE TOTAL ROW
		If _showTotals Then
			' Added after sorting so the totals row stays last; each header computes its own total
			' from the same converted items shown in the rows.
			Dim allRow = New String(_headers.Count - 1) {}
			For i As Integer = 0 To _headers.Count - 1
				allRow(i) = CType(_headers(i), SlotCostTableHeader).getTotal(_ring.RingSet.Scenario, allItems, CurrencySymbol)
			Next

			Rows.Add(allRow)
		End If

		Return Rows.ToArray

	End Function

	Public Overrides Sub LaunchEditor()
		' Looks up the UITypeEditor registered for the header collection type and edits _headers
		' in place, so changes reach Columns directly.
		Dim editor As UITypeEditor = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of SlotCostTableHeader)), GetType(UITypeEditor)), UITypeEditor)
		Dim serviceProvider As New RuntimeServiceProvider
		editor.EditValue(serviceProvider, serviceProvider, _headers)
	End Sub

	<Editor(GetType(SlotCostTableHeader.CollectionEditor), GetType(UITypeEditor))>
	Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
		Get
			Return _headers
		End Get
	End Property

	''' <summary>
	''' the name of the table
	''' </summary>
	''' <returns></returns>
	Public Overrides ReadOnly Property tableName As String
		Get
			Return My.Resources.UI_Strings.str_Slot_All_Costs
		End Get
	End Property

	''' <summary>
	''' The context of the Item
	''' </summary>
	''' <returns></returns>
	<Browsable(False)>
	Public Overrides ReadOnly Property Context As IReportItem.ItemContext
		Get
			Return IReportItem.ItemContext.Slot
		End Get
	End Property

	Public ReadOnly Property CurrencySymbol As String
		Get
			' Falls back to "$" whenever no scenario, applied costs or cost model is available.
			If _scenario Is Nothing OrElse _scenario.CostsApplied Is Nothing OrElse _scenario.CostsApplied.AppliedCostModel Is Nothing Then
				Return "$"
			End If
			Return _scenario.CostsApplied.AppliedCostModel.CurrencySymbol
		End Get
	End Property

	Public Property DisplayedUnits As DisplayedUnitType
		Get
			Return _displayedUnit
		End Get
		Set(ByVal value As DisplayedUnitType)
			_displayedUnit = value
			' The notification name matches the property settings key below, so the grid refreshes
			' this entry.
			OnPropertyChanged(PI_DISPLAYED_UNIT)
		End Set
	End Property

	Protected Overrides Sub buildPropertySettingsList()
		Dim _propertySetting As DevComponents.DotNetBar.PropertySettings
		MyBase.buildPropertySettingsList()

		' Read-only because the symbol comes from the applied cost model, not from this table.
		_propertySetting = New DevComponents.DotNetBar.PropertySettings(PI_CURRENCY_SYMBOL)
		_propertySetting.DisplayName = My.Resources.UI_Strings.str_Cost_Model_Currency
		_propertySetting.Category = My.Resources.UI_Strings.str_Options
		_propertySetting.ReadOnly = True
		_propertySettingsList.Add(_propertySetting)


		_propertySetting = New DevComponents.DotNetBar.PropertySettings(PI_DISPLAYED_UNIT)
		_propertySetting.DisplayName = My.Resources.UI_Strings.str_Cost_Units
		_propertySetting.Category = My.Resources.UI_Strings.str_Options
		_propertySettingsList.Add(_propertySetting)
	End Sub
	Public Overrides Sub ReadFromStream(inputStream As Stream)
		Dim reader As BinaryReader
		Dim version As Integer
		' The parent read returns a version; when it is 3, old generic table data follows and must
		' be consumed before this item's own version, mirroring writeToStream.
		If ReadParentFromStream(inputStream, GetType(SlotCostTableHeader)) = 3 Then
			ReadOldGenericTableItem(inputStream)
		End If
		reader = New BinaryReader(inputStream)
		version = reader.ReadInt32
		VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType.Name)

		' Version 1 data ends after the displayed unit; version 2 adds a boolean that says whether
		' child data follows.
		_displayedUnit = CType(reader.ReadInt32, DisplayedUnitType)
		If version >= 2 Then
			If reader.ReadBoolean() Then
				ReadFromChild(inputStream)
			End If
		End If

	End Sub
	''' <summary>
	''' Saves all the information of this item on the given stream.
	''' </summary>
	Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
		Dim writer As BinaryWriter

		WriteParentToStream(outputStream, saveAsReleaseVersion)

		' Writes the old generic table block under the same condition the reader checks, so both
		' sides stay in step.
		If GetCustomTableVersionBasedOnDesiredRelease(saveAsReleaseVersion) = 3 Then
			WriteOldGenericTableItem(outputStream, saveAsReleaseVersion)
		End If

		writer = New BinaryWriter(outputStream)

		WriteVersion(writer, saveAsReleaseVersion)

		writer.Write(CInt(_displayedUnit))
		' Releases from Aegis_2023_2 on always write the flag as True followed by the child data;
		' Aegis_2023_1 stops after the displayed unit.
		If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2023_2 Then
			writer.Write(True)
			WriteFromChild(outputStream, saveAsReleaseVersion)
		End If

		writer.Flush()

	End Sub
	Private Sub WriteVersion(writer As BinaryWriter, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
		If saveAsReleaseVersion = calmeZo.Aegis.Base.Version.Aegis_2023_1 Then
			writer.Write(1)
		ElseIf saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2023_2 Then
			writer.Write(_CURRENT_VERSION)
		Else
			' Releases older than Aegis_2023_1 cannot be written and raise an exception.
			Throw New VersionToWriteNotSupportedException(Me)
		End If
	End Sub

	Public Overrides ReadOnly Property ItemName As String
		Get
			Return My.Resources.UI_Strings.str_Costs_Slot
		End Get
	End Property


	Public Sub New()
		MyBase.New(True)
	End Sub

	''' <summary>The table read from the stream (as the report page reads its items).</summary>
	Public Sub New(inputStream As System.IO.Stream)
		Me.New()
		' Runs the default constructor first so the base table is set up before the stream fills
		' it.
		ReadFromStream(inputStream)
	End Sub
End Class
