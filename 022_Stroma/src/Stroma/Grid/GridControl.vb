Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports Licensing
Imports Stroma.Grid.Controls
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units

Namespace Stroma.Grid
''' <summary>
''' Represents a simple Grid control to monitor data list result
''' </summary>
<LicenseProvider(GetType(ProtectedLicenseProvider))>
Partial Public Class GridControl
	Implements IBaseOrTargetUnit
	Implements INotifyPropertyChanged

	''' <summary>
	''' These names are passed in PropertyChangedEventArgs and must match the property names for
	''' binding to react.
	''' </summary>
	Public Const ALLOW_EDIT_PROPERTY_IDENTIFIER As String = "AllowEdit"
	Public Const PI_EDITORACTIVE As String = "EditorActive"
	Public Const DATASOURCE_PROPERTY_IDENTIFIER As String = "DataSource"
	Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"

	Private _selectedItemToRestore As Object

	''' <summary>
	''' Runs once per AppDomain, before the first use of the type. LicenseManager.Validate throws
	''' LicenseException if no valid license is found, so no instance can be created without one.
	''' </summary>
	Shared Sub New()
		LicenseManager.Validate(GetType(GridControl))
	End Sub

	#Region "enum"
	Public Enum PaddingAlignment
		Left
		Center
		Right
	End Enum

	''' <summary>
	''' Determines the gridline Style
	''' </summary>
	''' <remarks></remarks>
	Public Enum GridLinesDisplayType1
		None
		Both
		HorizontalOnly
		VerticalOnly
	End Enum
		
	Public Enum GridColumnSizing
		None
		Spring
		Content
	End Enum
	#End Region

	#Region "properties"

	''' <summary>
	''' Gets access on internal SuperGrid
	''' </summary>
	Public ReadOnly Property ActualGridControl As DevComponents.DotNetBar.SuperGrid.SuperGridControl
		Get
			Return UU_UnitGrid1
		End Get
	End Property
	''' <summary>
	''' Gets or sets if a checkbox will be rendered in each row header
	''' </summary>
	Public Property ShowCheckBoxes As Boolean
		Get
			Return UU_UnitGrid1.CheckBoxes
		End Get
		Set(value As Boolean)
			UU_UnitGrid1.CheckBoxes = value
		End Set
	End Property

	Public ReadOnly Property HotRow As GridRow
		Get
			Return UU_UnitGrid1.HotRow
		End Get
	End Property

	''' <summary>
	''' Gets or sets if the grid edits be allow for limited columns
	''' </summary>
	''' <value></value>
	Public Property AllowEdit As Boolean
		Get
			Return UU_UnitGrid1.AllowEdit
		End Get
		Set(value As Boolean)
			' PropertyChanged is raised only when the value actually changes.
			If (value <> UU_UnitGrid1.AllowEdit) Then
				UU_UnitGrid1.AllowEdit = value
				RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ALLOW_EDIT_PROPERTY_IDENTIFIER))
			End If
		End Set
	End Property

	Public ReadOnly Property EditorActive As Boolean
		Get
			Return UU_UnitGrid1.EditorActive
		End Get
	End Property


	''' <summary>
	''' Gets or sets the data that populates the fields and properties of this user control
	''' </summary>
	Public Property DataSource As Object
		Get
			Return UU_UnitGrid1.PrimaryGrid.DataSource
		End Get
		Set(value As Object)
			' Compares by reference, so assigning the same list again does not rebind or raise
			' PropertyChanged, even if its contents changed. RefreshDataSource covers that case.
			If (UU_UnitGrid1.PrimaryGrid.DataSource IsNot value) Then
				UU_UnitGrid1.PrimaryGrid.DataSource = value

				RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DATASOURCE_PROPERTY_IDENTIFIER))
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets whether the bound control displays base units or current units
	''' </summary>
	Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
		Get
			Return UU_UnitGrid1.DisplayBaseUnits
		End Get
		Set(value As Boolean)
			' Switching between base and display units is left to the inner grid. This control
			' only mirrors the flag and notifies on change.
			If (UU_UnitGrid1.DisplayBaseUnits <> value) Then
				UU_UnitGrid1.DisplayBaseUnits = value
				RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER))
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the behaviour of the grid when a column header is clicked.
	''' </summary>
	Public Property ColumnHeaderClickBehaviour As DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior
		Get
			Return UU_UnitGrid1.PrimaryGrid.ColumnHeaderClickBehavior
		End Get
		Set(value As DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior)
			UU_UnitGrid1.PrimaryGrid.ColumnHeaderClickBehavior = value
		End Set
	End Property

	Public Property InitialActiveRow As DevComponents.DotNetBar.SuperGrid.RelativeRow
		Get
			Return UU_UnitGrid1.PrimaryGrid.InitialActiveRow
		End Get
		Set(value As DevComponents.DotNetBar.SuperGrid.RelativeRow)
			UU_UnitGrid1.PrimaryGrid.InitialActiveRow = value
		End Set
	End Property

	Public ReadOnly Property ActiveElement As GridElement
		Get
			Return UU_UnitGrid1.ActiveElement
		End Get
	End Property

	''' <summary>
	''' Gets selected data objects
	''' </summary>
	Public Overridable ReadOnly Property SelectedElements As List(Of Object)
		Get
			' The list is rebuilt on every call. Selected elements that are not rows, such as
			' cells or columns, are skipped, and an unbound row is added as the GridRow itself, so
			' the list can mix data items and rows.
			Dim res As New List(Of Object)()
			For Each item As GridElement In UU_UnitGrid1.GetSelectedElements()
				Dim row As GridRow = TryCast(item, GridRow)
				If (row IsNot Nothing) Then
					If (row.DataItem IsNot Nothing) Then
						res.Add(row.DataItem)
					Else
						res.Add(row)
					End If
				End If
			Next
			Return res
		End Get
	End Property

	Public ReadOnly Property ActiveRow As GridContainer
		Get
			Return UU_UnitGrid1.ActiveRow
		End Get
	End Property


	''' <summary>
	''' Gets or sets whether multiple grid items can be selected
	''' </summary>
	''' <value><c>true</c> if multiple items are selectable; otherwise, <c>false</c> only one Row is selectable</value>
	Public Property AllowMultipleSelection As Boolean
		Get
			Return UU_UnitGrid1.MultiSelect
		End Get
		Set(value As Boolean)
			UU_UnitGrid1.MultiSelect = value
		End Set
	End Property

	Public ReadOnly Property Columns As GridColumnCollection
		Get
			Return UU_UnitGrid1.PrimaryGrid.Columns
		End Get
	End Property

	Public ReadOnly Property Rows As GridItemsCollection
		Get
			Return UU_UnitGrid1.PrimaryGrid.Rows
		End Get
	End Property

	''' <summary>
	''' Gets or sets if column headers are visible
	''' </summary>
	''' <value>Determines whether column headers have to be visible or not</value>
	Public Property ShowColumnHeaders As Boolean
		Get
			Return UU_UnitGrid1.PrimaryGrid.ShowColumnHeader
		End Get
		Set(value As Boolean)
			UU_UnitGrid1.PrimaryGrid.ShowColumnHeader = value
		End Set
	End Property

	''' <summary>
	''' Gets or set the grid's display title
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	Public Property GridTitle As String
		Get
			' Returns an empty string when there is no title. A title that is not a GridTextRow
			' makes CType throw InvalidCastException.
			If (UU_UnitGrid1 IsNot Nothing) Then
				If (UU_UnitGrid1.PrimaryGrid IsNot Nothing) Then
					If (UU_UnitGrid1.PrimaryGrid.Title IsNot Nothing) Then
						Return CType(UU_UnitGrid1.PrimaryGrid.Title, GridTextRow).Text
					End If
				End If
			End If

			Return System.String.Empty
		End Get
		Set(value As String)
			' Every set replaces the title with a new GridTitle object.
			UU_UnitGrid1.PrimaryGrid.Title = New DevComponents.DotNetBar.SuperGrid.GridTitle(value)
		End Set
	End Property


	''' <summary>
	''' Gets or sets if row headers are visible
	''' </summary>
	''' <value>Determines whether rows headers have to be visible or not</value>
	Public Property ShowRowHeaders As Boolean
		Get
			Return UU_UnitGrid1.PrimaryGrid.ShowRowHeaders
		End Get
		Set(value As Boolean)
			UU_UnitGrid1.PrimaryGrid.ShowRowHeaders = value
		End Set
	End Property

	Public Property DefaultRowHeight As Integer
		Get
			Return UU_UnitGrid1.PrimaryGrid.DefaultRowHeight
		End Get
		Set(value As Integer)
			UU_UnitGrid1.PrimaryGrid.DefaultRowHeight = value
		End Set
	End Property

	Public Property SelectionGranularity As SelectionGranularity
		Get
			Return UU_UnitGrid1.PrimaryGrid.SelectionGranularity
		End Get
		Set(value As SelectionGranularity)
			UU_UnitGrid1.PrimaryGrid.SelectionGranularity = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the current horizontal scroll offset.
	''' </summary>
	''' <value></value>
	''' <remarks></remarks>
	Public Property HScrollOffset As Integer
		Get
			Return UU_UnitGrid1.HScrollOffset
		End Get
		Set(value As Integer)
			UU_UnitGrid1.HScrollOffset = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the current vertical scroll offset
	''' </summary>
	Public Property VScrollOffset As Integer
		Get
			Return UU_UnitGrid1.VScrollOffset
		End Get
		Set(value As Integer)
			UU_UnitGrid1.VScrollOffset = value
		End Set
	End Property
	#End Region

	Public Event SelectionChanged As SelectionChangedEventHandler


	Public Event CheckChanged As CheckChangedEventHandler

	''' <summary>
	''' Defines a delegate that should be added to SelectedElementChanged source's events
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Public Delegate Sub SelectionChangedEventHandler(sender As Object, e As EventArgs)

	Public Delegate Sub CheckChangedEventHandler(sender As Object, e As CheckChangeEventArgs)

	<LicenseProvider(GetType(ProtectedLicenseProvider))>
	Public Class CheckChangeEventArgs
		Inherits EventArgs

		Private _boundObject As Object
		Private _checked As Boolean

		''' <summary>
		''' The event args type carries its own license check, run on first use.
		''' </summary>
		Shared Sub New()
			LicenseManager.Validate(GetType(CheckChangeEventArgs))
		End Sub

		Public ReadOnly Property BoundObject() As Object
			Get
				Return _boundObject
			End Get
		End Property

		Public ReadOnly Property Checked() As Boolean
			Get
				Return _checked
			End Get
		End Property

		Public Sub New(ByVal boundObject As Object, ByVal isChecked As Boolean)
			_boundObject = boundObject
			_checked = isChecked
		End Sub
	End Class

	''' <summary>
	''' Handles a selection change on the inner grid. A pending item saved by RefreshDataSource is
	''' selected again once and then cleared, and that pass returns early without raising
	''' SelectionChanged to subscribers.
	''' </summary>
	Private Sub UU_UnitGrid1_SelectionChanged(sender As Object, e As EventArgs) Handles UU_UnitGrid1.SelectionChanged
		If _selectedItemToRestore IsNot Nothing Then
			SelectElement(_selectedItemToRestore)
			_selectedItemToRestore = Nothing
			Return
		End If

		' Only a single selection is scrolled into view and redrawn. With several selected
		' elements the scroll offset is left as it is.
		If UU_UnitGrid1.GetSelectedElements().Count = 1 Then
			If UU_UnitGrid1.GetSelectedRows().Count > 0 Then
				UU_UnitGrid1.GetSelectedRows()(0).EnsureVisible(True)
			End If
			UU_UnitGrid1.PrimaryGrid.InvalidateLayout()
			UU_UnitGrid1.PrimaryGrid.InvalidateRender()
		End If

		RaiseEvent SelectionChanged(Me, New EventArgs())
	End Sub

	''' <summary>
	''' Any StringAlignment becomes a vertically centred alignment, for example Far maps to
	''' MiddleRight. Undefined values give NotSet.
	''' </summary>
	Private Function ConvertFromAlignment(alignment As System.Drawing.StringAlignment) As Alignment
		Select Case alignment
			Case System.Drawing.StringAlignment.Near
				Return Style.Alignment.MiddleLeft
			Case System.Drawing.StringAlignment.Center
				Return Style.Alignment.MiddleCenter
			Case System.Drawing.StringAlignment.Far
				Return Style.Alignment.MiddleRight
			Case Else
				Return Style.Alignment.NotSet
		End Select
	End Function

	#Region "Helper Methods"

	''' <summary>
	''' Adds empty column to the grid
	''' </summary>
	''' <param name="descripition">Column header description</param>
	Public Sub AddEmptyColumn(descripition As String)
		UU_UnitGrid1.AddBasicColumn(descripition)
	End Sub

	''' <summary>
	''' Adds empty column to the grid
	''' </summary>
	''' <param name="descripition">Column header description</param>
	''' <param name="headerAlignment"></param>
	''' <param name="columnAlignment"></param>
	Public Sub AddEmptyColumn(descripition As String, spring As Boolean, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment)
		Dim col As DevComponents.DotNetBar.SuperGrid.GridColumn = UU_UnitGrid1.AddBasicColumn(descripition)
		If spring Then
			col.AutoSizeMode = ColumnAutoSizeMode.Fill
		End If
		col.HeaderStyles.Default.Alignment = ConvertFromAlignment(headerAlignment)
		col.CellStyles.Default.Alignment = ConvertFromAlignment(columnAlignment)
	End Sub

	Public Sub AddBindingColumn(description As String, propertyName As String, editable As Boolean)
		AddBindingColumn(description, propertyName, editable, False)
	End Sub

	Public Sub AddBindingColumn(description As String, propertyName As String, editable As Boolean, spring As Boolean)
		' Defaults to centred header and cell text and no user sorting.
		AddBindingColumn(description, propertyName, editable, spring, System.Drawing.StringAlignment.Center, System.Drawing.StringAlignment.Center, False)
	End Sub

	Public Sub AddBindingColumn(description As String, propertyName As String, editable As Boolean, spring As Boolean, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment)
		AddBindingColumn(description, propertyName, editable, spring, headerAlignment, columnAlignment, False)
	End Sub

	''' <summary>
	''' Adds a new column to the grid (string format)
	''' </summary>
	''' <param name="description"></param>
	''' <param name="propertyName"></param>
	''' <param name="editable"></param>
	''' <param name="spring"></param>
	''' <param name="headerAlignment">This is an enumeration StringAlignment which helps to specify the alignment of the column header text in the individual column class. It has three values: Near, Center and Far.</param>
	''' <param name="columnAlignment">This is an enumeration StringAlignment which helps to specify the alignment of the column text in the individual column class. It has three values: Near, Center and Far.</param>
	Public Sub AddBindingColumn(description As String, propertyName As String, editable As Boolean, spring As Boolean, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment, user_sortable As Boolean)
		' editable only chooses which AddColumn overload creates the column. user_sortable enables
		' multi-column sorting.
		Dim newColumn As DevComponents.DotNetBar.SuperGrid.GridColumn = Nothing
		If editable Then
			newColumn = UU_UnitGrid1.AddColumn(description, propertyName)
		Else
			newColumn = UU_UnitGrid1.AddColumn(description, propertyName, Nothing)
		End If
		If user_sortable Then
			newColumn.ColumnSortMode = ColumnSortMode.Multiple
		End If
		If spring Then
			newColumn.AutoSizeMode = ColumnAutoSizeMode.Fill
		End If
		newColumn.HeaderStyles.Default.Alignment = ConvertFromAlignment(headerAlignment)
		newColumn.CellStyles.Default.Alignment = ConvertFromAlignment(columnAlignment)
	End Sub

	''' <summary>
	''' Adjusts the width after appliaction called thereby overriding the .AutosizeMode setting of the control.
	''' This methods shoud be called manually after populating the data columns.
	''' </summary>
	Public Sub AdjustColumnWidth(bound_property_name As String, width As Integer)
		' Applies only to the first column whose DataPropertyName equals bound_property_name.
		' Nothing happens if no column matches.
		If String.IsNullOrEmpty(bound_property_name) Then Return

		Dim corr_column As GridColumn = Nothing

		For Each cur_column As GridColumn In UU_UnitGrid1.PrimaryGrid.Columns
			If cur_column.DataPropertyName = bound_property_name Then
				corr_column = cur_column
				Exit For
			End If
		Next

		If corr_column IsNot Nothing Then
			' The auto-size mode is switched off first, so that the fixed width is not
			' recalculated away by Fill or AllCells sizing.
			corr_column.AutoSizeMode = ColumnAutoSizeMode.None
			corr_column.Width = width
		End If
	End Sub

	''' <summary>
	''' Adds a new column to the grid (string format)
	''' </summary>
	''' <param name="description"></param>
	''' <param name="propertyName"></param>
	''' <param name="editable"></param>
	Public Sub AddBindingColumn(description As String, propertyName As String, editable As Boolean, column_sizing As GridColumnSizing, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment)
		' Content maps to AllCells sizing and None to a fixed width. This overload never enables
		' user sorting.
		Dim newColumn As DevComponents.DotNetBar.SuperGrid.GridColumn = Nothing
		If editable Then
			newColumn = UU_UnitGrid1.AddColumn(description, propertyName)
		Else
			newColumn = UU_UnitGrid1.AddColumn(description, propertyName, Nothing)
		End If
		Select Case column_sizing
			Case GridColumnSizing.None
				newColumn.AutoSizeMode = ColumnAutoSizeMode.None
			Case GridColumnSizing.Spring
				newColumn.AutoSizeMode = ColumnAutoSizeMode.Fill
			Case GridColumnSizing.Content
				newColumn.AutoSizeMode = ColumnAutoSizeMode.AllCells
		End Select

		newColumn.HeaderStyles.Default.Alignment = ConvertFromAlignment(headerAlignment)
		newColumn.CellStyles.Default.Alignment = ConvertFromAlignment(columnAlignment)
	End Sub

	''' <summary>
	''' Adds a new column to the grid which represents a numeric binding
	''' </summary>
	''' <param name="description">Column header text</param>
	''' <param name="propertyName">Bound member name</param>
	Public Sub AddNumericBindingColumn(description As String, propertyName As String, roundingProvider As Rounding, editable As Boolean)
		AddNumericBindingColumn(description, propertyName, roundingProvider, editable, False)
	End Sub

	Public Sub AddNumericBindingColumn(description As String, propertyName As String, roundingProvider As Rounding, editable As Boolean, spring As Boolean)
		AddNumericBindingColumn(description, propertyName, roundingProvider, editable, spring, System.Drawing.StringAlignment.Center, System.Drawing.StringAlignment.Center)
	End Sub

	''' <summary>
	''' Adds a new column to the grid which represents a numeric binding
	''' </summary>
	''' <param name="description">Column header text</param>
	''' <param name="propertyName">Bound member name</param>
	Public Sub AddNumericBindingColumn(description As String, propertyName As String, roundingProvider As Rounding, editable As Boolean, spring As Boolean, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment)
		' The default NaN text is the literal "NaN".
		AddNumericBindingColumn(description, propertyName, roundingProvider, editable, spring, headerAlignment, columnAlignment, "NaN")
	End Sub

	Public Sub AddNumericBindingColumn(description As String, propertyName As String, roundingProvider As Rounding, editable As Boolean, spring As Boolean, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment, NaNValue As String)
		Dim newColumn As RoundingColumn = UU_UnitGrid1.AddRoundingColumn(description, propertyName, roundingProvider)

		newColumn.AllowEdit = editable
		If spring Then
			newColumn.AutoSizeMode = ColumnAutoSizeMode.Fill
		End If
		newColumn.HeaderStyles.Default.Alignment = ConvertFromAlignment(headerAlignment)
		newColumn.CellStyles.Default.Alignment = ConvertFromAlignment(columnAlignment)
		newColumn.SetNaNText(NaNValue)
	End Sub

	''' <summary>
	''' Adds a new column to the grid which represents a unit-oriented column
	''' </summary>
	''' <param name="description">Column header text</param>
	''' <param name="propertyName">Bound member name</param>
	Public Sub AddUnitBindingColumn(description As String, propertyName As String, roundingProvider As Rounding, unitConverter As Units.UnitConverter, editable As Boolean)
		AddUnitBindingColumn(description, propertyName, roundingProvider, unitConverter, editable, False)
	End Sub

	''' <summary>
	''' Adds a new column to the grid which represents a unit-oriented column
	''' </summary>
	''' <param name="description">Column header text</param>
	''' <param name="propertyName">Bound member name</param>
	Public Sub AddUnitBindingColumn(description As String, propertyName As String, roundingProvider As Rounding, unitConverter As Units.UnitConverter, editable As Boolean, spring As Boolean)
		AddUnitBindingColumn(description, propertyName, roundingProvider, unitConverter, editable, spring, System.Drawing.StringAlignment.Center, System.Drawing.StringAlignment.Center)
	End Sub

	''' <summary>
	''' Adds a new column to the grid which represents a unit-oriented column
	''' </summary>
	''' <param name="description">Column header text</param>
	''' <param name="propertyName">Bound member name</param>
	Public Sub AddUnitBindingColumn(description As String, propertyName As String, roundingProvider As Rounding, unitConverter As Units.UnitConverter, editable As Boolean, spring As Boolean, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment)
		AddUnitBindingColumn(description, propertyName, roundingProvider, unitConverter, editable, spring, headerAlignment, columnAlignment, False, False)
	End Sub

	''' <summary>
	''' Adds a new column to the grid which represents a unit-oriented column
	''' </summary>
	''' <param name="description">Column header text</param>
	''' <param name="propertyName">Bound member name</param>
	Public Sub AddUnitBindingColumn(description As String, propertyName As String, roundingProvider As Rounding, unitConverter As Units.UnitConverter, editable As Boolean, spring As Boolean, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment, user_sortable As Boolean, Optional showZeroValue As Boolean = False)
		' Unit columns express editability through ReadOnly, while the numeric, colour and angle
		' helpers set AllowEdit.
		Dim newColumn As DevComponents.DotNetBar.SuperGrid.GridColumn = UU_UnitGrid1.AddUnitColumn(description, propertyName, roundingProvider, unitConverter, showZeroValue)
		If editable Then
			newColumn.ReadOnly = False
		Else
			newColumn.ReadOnly = True
		End If
		If user_sortable Then
			newColumn.ColumnSortMode = ColumnSortMode.Multiple
		End If
		If spring Then
			newColumn.AutoSizeMode = ColumnAutoSizeMode.Fill
		End If
		newColumn.HeaderStyles.Default.Alignment = ConvertFromAlignment(headerAlignment)
		newColumn.CellStyles.Default.Alignment = ConvertFromAlignment(columnAlignment)
	End Sub

	''' <summary>
	''' Adds a new column to the grid which represents a color
	''' </summary>
	''' <param name="description">Column header text</param>
	''' <param name="propertyName">Bound member name</param>
	Public Sub AddColorColumn(description As String, propertyName As String, editable As Boolean)
		AddColorColumn(description, propertyName, editable, False)
	End Sub


	Public Sub AddColorColumn(description As String, propertyName As String, editable As Boolean, spring As Boolean)
		AddColorColumn(description, propertyName, editable, spring, System.Drawing.StringAlignment.Center, System.Drawing.StringAlignment.Center)
	End Sub

	Public Sub AddColorColumn(description As String, propertyName As String, editable As Boolean, spring As Boolean, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment)
		Dim newColumn As DefaultGridColumn = UU_UnitGrid1.AddSimpleColumn(description, propertyName)

		newColumn.AllowEdit = editable
		If spring Then
			newColumn.AutoSizeMode = ColumnAutoSizeMode.Fill
		End If
		newColumn.HeaderStyles.Default.Alignment = ConvertFromAlignment(headerAlignment)
		newColumn.CellStyles.Default.Alignment = ConvertFromAlignment(columnAlignment)
	End Sub

	Public Sub AddAngleColumn(description As String, propertyName As String, converter As IAngleConverter, editable As Boolean)
		AddAngleColumn(description, propertyName, converter, editable, False, False)
	End Sub


	Public Sub AddAngleColumn(description As String, propertyName As String, converter As IAngleConverter, editable As Boolean, spring As Boolean, IsDumpConvention As Boolean)
		AddAngleColumn(description, propertyName, converter, editable, spring, System.Drawing.StringAlignment.Center, System.Drawing.StringAlignment.Center, IsDumpConvention)
	End Sub


	Public Sub AddAngleColumn(description As String, propertyName As String, converter As IAngleConverter, editable As Boolean, spring As Boolean, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment, IsDumpConvention As Boolean)
		Dim newColumn As AngleGridColumn = UU_UnitGrid1.AddAngleColumn(description, propertyName, converter, IsDumpConvention)

		newColumn.AllowEdit = editable
		If spring Then
			newColumn.AutoSizeMode = ColumnAutoSizeMode.Fill
		End If

		newColumn.HeaderStyles.Default.Alignment = ConvertFromAlignment(headerAlignment)
		newColumn.CellStyles.Default.Alignment = ConvertFromAlignment(columnAlignment)
	End Sub

	''' <summary>
	''' Adds a new column to the grid which represents selected enumeration
	''' </summary>
	''' <param name="description">Column header text</param>
	''' <param name="propertyName">Bound member name</param>
	Public Sub AddSelectionColumn(description As String, propertyName As String, values As Tuple(Of String, Object)())
		AddSelectionColumn(description, propertyName, values, False)
	End Sub


	Public Sub AddSelectionColumn(description As String, propertyName As String, values As Tuple(Of String, Object)(), spring As Boolean)
		AddSelectionColumn(description, propertyName, values, spring, System.Drawing.StringAlignment.Center, System.Drawing.StringAlignment.Center)
	End Sub

	Public Sub AddSelectionColumn(description As String, propertyName As String, values As Tuple(Of String, Object)(), spring As Boolean, headerAlignment As System.Drawing.StringAlignment, columnAlignment As System.Drawing.StringAlignment)
		Dim newColumn As ChoiceColumn = UU_UnitGrid1.AddChoiceColumn(description, propertyName, values)
		If spring Then
			newColumn.AutoSizeMode = ColumnAutoSizeMode.Fill
		End If
		newColumn.HeaderStyles.Default.Alignment = ConvertFromAlignment(headerAlignment)
		newColumn.CellStyles.Default.Alignment = ConvertFromAlignment(columnAlignment)
	End Sub

	''' <summary>
	''' Creates an unbound row whose DataItem is Nothing. Texts fill the columns in order, so
	''' SelectedElements returns the GridRow itself for such a row.
	''' </summary>
	Public Sub AddRow(cell_text As IEnumerable(Of String))
		Dim row As New GridRow(cell_text.ToArray())
		UU_UnitGrid1.PrimaryGrid.Rows.Add(row)
	End Sub

	Public Sub ClearRows()
		Me.UU_UnitGrid1.PrimaryGrid.Rows.Clear()
	End Sub

	Public Sub ClearSelectedElements()
		UU_UnitGrid1.GetSelectedElements().Clear()
	End Sub

	''' <summary>
	''' Selects all visible rows and does NOT affect rows whose Visible property is set to false
	''' </summary>
	Public Sub SelectAll()
		UU_UnitGrid1.PrimaryGrid.SelectAll()
	End Sub

	''' <summary>
	''' Gets the number of selected elements
	''' </summary>
	Public Function SelectedElementsCount() As Integer
		' Builds the whole SelectedElements list only to count it.
		Return SelectedElements.Count
	End Function

	''' <summary>
	''' Activates (see also selects) a underlying data-item, the UI will not change ( no change in scroll-offsets etc... )
	''' </summary>
	''' <param name="item">Underlying data-item</param>
	''' <remarks></remarks>
	Public Sub ActivateElement(item As Object)
		' The current selection is always cleared, even when item is Nothing or no row matches.
		' Rows are matched with Equals, and only the first match is selected and made active.
		Dim hasData As Boolean = item IsNot Nothing

		UU_UnitGrid1.PrimaryGrid.ClearSelectedRows()
		If hasData Then
			For Each element As GridElement In UU_UnitGrid1.PrimaryGrid.Rows
				' Every entry in Rows must be a GridRow, otherwise DirectCast throws
				' InvalidCastException.
				Dim rowToSelect As GridRow = DirectCast(element, GridRow)
				If rowToSelect.DataItem IsNot Nothing Then
					If rowToSelect.DataItem.Equals(item) Then
						UU_UnitGrid1.PrimaryGrid.SetSelected(rowToSelect, True)
						UU_UnitGrid1.PrimaryGrid.SetActiveRow(rowToSelect)
						Return
					End If
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Activates (see also selects) a underlying data-item, the UI will not change ( no change in scroll-offsets etc... )
	''' </summary>
	''' <param name="row"></param>
	''' <remarks></remarks>
	Public Sub ActivateElement(row As GridRow)
		If row Is Nothing Then Return
		With UU_UnitGrid1.PrimaryGrid
			.ClearSelectedRows()
			.SetSelected(row, True)
			.SetActiveRow(row)
		End With
	End Sub

	''' <summary>
	''' Activates (see also selects) a underlying data-item, the UI will not change ( no change in scroll-offsets etc... )
	''' </summary>
	''' <param name="index">Underlying data-item index</param>
	''' <remarks></remarks>
	Public Sub ActivateElement(index As Integer)
		' Negative or too-large indexes return without touching the current selection.
		If index < 0 Then Return
		With Me.UU_UnitGrid1.PrimaryGrid
			If .Rows.Count < index + 1 Then Return
			.ClearSelectedRows()
			Dim itemToSelect As GridRow = DirectCast(.Rows(index), GridRow)
			If itemToSelect IsNot Nothing Then
				.SetSelected(itemToSelect, True)
				.SetActiveRow(itemToSelect)
			End If
		End With
	End Sub

	''' <summary>
	''' Selects a underlying data-item
	''' </summary>
	''' <param name="item">Underlying data-item</param>
	Public Sub SelectElement(item As Object)
		' Nothing clears the selection. Otherwise every row is set explicitly, so all rows whose
		' data item Equals item end up selected. The active row is not changed.
		If item Is Nothing Then
			UU_UnitGrid1.PrimaryGrid.ClearSelectedRows()
		Else
			For Each element As GridElement In UU_UnitGrid1.PrimaryGrid.Rows
				Dim rowToSelect As GridRow = DirectCast(element, GridRow)
				If rowToSelect.DataItem IsNot Nothing AndAlso rowToSelect.DataItem.Equals(item) Then
					UU_UnitGrid1.PrimaryGrid.SetSelected(rowToSelect, True)
				Else
					UU_UnitGrid1.PrimaryGrid.SetSelected(rowToSelect, False)
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Selects a given row
	''' </summary>
	''' <param name="row">Row instance</param>
	Public Sub SelectElement(row As GridRow)
		UU_UnitGrid1.PrimaryGrid.ClearSelectedRows()
		UU_UnitGrid1.PrimaryGrid.Select(row)
	End Sub

	''' <summary>
	''' Selects a underlying data-item
	''' </summary>
	''' <param name="index">Underlying data-item index</param>
	Public Sub SelectElement(index As Integer)
		' index must lie within Rows, because this overload does no range check, unlike
		' ActivateElement(Integer).
		UU_UnitGrid1.PrimaryGrid.ClearSelectedRows()
		Dim itemToSelect As GridRow = DirectCast(UU_UnitGrid1.PrimaryGrid.Rows(index), GridRow)
		UU_UnitGrid1.PrimaryGrid.SetSelected(itemToSelect, True)
	End Sub

	Public Function GetCell(rowIndex As Integer, columnIndex As Integer) As GridCell
		Return UU_UnitGrid1.GetCell(rowIndex, columnIndex)
	End Function

	''' <summary>
	''' Sets whether the new records returned from a data source should be added to existing selection or
	''' it should override selection. By default this property is true and every new record added to the bound
	''' data source will be added to existing selection.
	''' </summary>
	Public Sub SetAutoSelectNewBoundRows(value As Boolean)
		UU_UnitGrid1.PrimaryGrid.AutoSelectNewBoundRows = value
	End Sub


	''' <summary>
	''' Gets or sets the gridline style on the grid
	''' </summary>
	Public Property GridStyle As GridLinesDisplayType1
		Get
			' Any GridLines value outside the four mapped ones is reported as None.
			Dim gridlinestyle As GridLinesDisplayType1 = GridLinesDisplayType1.None
			Select Case UU_UnitGrid1.PrimaryGrid.GridLines
				Case GridLines.None
					gridlinestyle = GridLinesDisplayType1.None
				Case GridLines.Both
					gridlinestyle = GridLinesDisplayType1.Both
				Case GridLines.Horizontal
					gridlinestyle = GridLinesDisplayType1.HorizontalOnly
				Case GridLines.Vertical
					gridlinestyle = GridLinesDisplayType1.VerticalOnly
				Case Else
					gridlinestyle = GridLinesDisplayType1.None
			End Select
			Return gridlinestyle
		End Get

		Set(value As GridLinesDisplayType1)
			' Values outside the enum leave the grid lines unchanged.
			Select Case value
				Case GridLinesDisplayType1.None
					UU_UnitGrid1.PrimaryGrid.GridLines = GridLines.None

				Case GridLinesDisplayType1.Both
					UU_UnitGrid1.PrimaryGrid.GridLines = GridLines.Both

				Case GridLinesDisplayType1.HorizontalOnly
					UU_UnitGrid1.PrimaryGrid.GridLines = GridLines.Horizontal

				Case GridLinesDisplayType1.VerticalOnly
					UU_UnitGrid1.PrimaryGrid.GridLines = GridLines.Vertical
			End Select
		End Set
	End Property


	''' <summary>
	''' Clears all defined columns in this grid
	''' </summary>
	Public Sub ClearColumns()
		UU_UnitGrid1.PrimaryGrid.Columns.Clear()
	End Sub

	''' <summary>
	''' Set all checkboxes to Checked.
	''' </summary>
	''' <remarks>Events are not fired when check state of a row is changed</remarks>
	Public Sub CheckAll()
		' Every entry in Rows must be a GridRow, otherwise DirectCast throws InvalidCastException.
		For Each row As GridElement In UU_UnitGrid1.PrimaryGrid.Rows
			Dim iterationRow As GridRow = DirectCast(row, GridRow)
			iterationRow.Checked = True
		Next
	End Sub

	''' <summary>
	''' Sets all checkboxes to Unchecked.
	''' </summary>
	''' <remarks>Events are not fired when check state of a row is changed</remarks>
	Public Sub UnCheckAll()
		For Each row As GridElement In UU_UnitGrid1.PrimaryGrid.Rows
			Dim iterationRow As GridRow = DirectCast(row, GridRow)
			iterationRow.Checked = False
		Next
	End Sub

	''' <summary>
	''' Indeterminate and any undefined value count as unchecked, so setCheckState cannot store a
	''' third state.
	''' </summary>
	Private Function CheckStateToBool(chck As System.Windows.Forms.CheckState) As Boolean
		Select Case chck
			Case CheckState.Unchecked
				Return False
			Case CheckState.Checked
				Return True
			Case CheckState.Indeterminate
				Return False
			Case Else
				Return False
		End Select
	End Function

	Private Function BoolToCheckState(state As Boolean) As System.Windows.Forms.CheckState
		Return If(state, CheckState.Checked, CheckState.Unchecked)
	End Function

	''' <summary>
	''' Rows are matched by reference with Is, not Equals as the selection methods do. Every
	''' matching row is set, and an item with no row changes nothing.
	''' </summary>
	Public Sub setCheckState(item As Object, checkState As System.Windows.Forms.CheckState)
		For Each element As GridElement In UU_UnitGrid1.PrimaryGrid.Rows
			Dim row As GridRow = DirectCast(element, GridRow)
			If row.DataItem Is item Then
				row.Checked = CheckStateToBool(checkState)
			End If
		Next
	End Sub

	''' <summary>
	''' Throws if no row holds item by reference. Only Checked or Unchecked is ever returned, never
	''' Indeterminate.
	''' </summary>
	Public Function getCheckState(item As Object) As System.Windows.Forms.CheckState
		For Each element As GridElement In UU_UnitGrid1.PrimaryGrid.Rows
			Dim row As GridRow = DirectCast(element, GridRow)
			If row.DataItem Is item Then
				Return BoolToCheckState(row.Checked)
			End If
		Next
		Throw New Exception("Requested item not found in rows")
	End Function

	Public Sub SetActiveRow(row As GridRow)
		UU_UnitGrid1.PrimaryGrid.SetActiveRow(row)
	End Sub

	''' <summary>
	''' Only a single selection is remembered, because the next SelectionChanged restores exactly
	''' one item. A multi-selection is not restored after the rebind.
	''' </summary>
	Public Sub RefreshDataSource()
		If SelectedElements.Count = 1 Then
			_selectedItemToRestore = SelectedElements(0)
		End If
		' The empty BeginDataUpdate and EndDataUpdate pair makes the primary grid reload from its
		' data source, which is what fires the selection change that restores the saved item.
		UU_UnitGrid1.PrimaryGrid.BeginDataUpdate()
		UU_UnitGrid1.PrimaryGrid.EndDataUpdate()
	End Sub
#End Region

#Region "Event Handlers"

	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	''' <summary>
	''' The key and mouse handlers below forward the inner grid's input to this control's own
	''' events, so code that subscribes to GridControl receives them.
	''' </summary>
	Private Sub UU_UnitGrid1_KeyUp(sender As Object, e As KeyEventArgs) Handles UU_UnitGrid1.KeyUp
		MyBase.OnKeyUp(e)
	End Sub

	Private Sub UU_UnitGrid1_KeyDown(sender As Object, e As KeyEventArgs) Handles UU_UnitGrid1.KeyDown
		MyBase.OnKeyDown(e)
	End Sub

	Private Sub UU_UnitGrid1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles UU_UnitGrid1.MouseDoubleClick
		MyBase.OnMouseDoubleClick(e)
	End Sub

	Private Sub UU_UnitGrid1_MouseClick(sender As Object, e As MouseEventArgs) Handles UU_UnitGrid1.MouseClick
		MyBase.OnMouseClick(e)
	End Sub

	Private Sub UU_UnitGrid1_MouseMove(sender As Object, e As MouseEventArgs) Handles UU_UnitGrid1.MouseMove
		MyBase.OnMouseMove(e)
	End Sub

	Private Sub UU_UnitGrid1_MouseEnter(sender As Object, e As EventArgs) Handles UU_UnitGrid1.MouseEnter
		MyBase.OnMouseEnter(e)
	End Sub

	Private Sub UU_UnitGrid1_MouseLeave(sender As Object, e As EventArgs) Handles UU_UnitGrid1.MouseLeave
		MyBase.OnMouseLeave(e)
	End Sub

	Private Sub UU_UnitGrid1_Scroll(sender As Object, e As GridScrollEventArgs) Handles UU_UnitGrid1.Scroll
		' Only the inner ScrollEventArgs is passed on, not the grid-specific arguments.
		Me.OnScroll(e.ScrollEventArgs)
	End Sub

	''' <summary>
	''' Formats every cell except those in a DoubleColumn, which keep the inner grid's own
	''' formatting.
	''' </summary>
	Protected Friend Overridable Sub OnValueFormatting(sender As Object, e As GridGetCellFormattedValueEventArgs) Handles UU_UnitGrid1.GetCellFormattedValue
		Try
			If TypeOf e.GridCell.GridColumn IsNot DoubleColumn Then
				Dim customUIRaisedEvent As ValueFormattingEventArgs = New ValueFormattingEventArgs(e.GridCell.Value, e.GridCell.GridRow.DataItem, e.GridCell.GridColumn.DataPropertyName, e.GridCell.GridColumn.HeaderText, e.GridCell.GridRow.Index)

				' A string value of "NaN", in any letter case, is shown as "---" before
				' subscribers see it. A Nothing value in a rounding column takes that column's
				' null text.
				If TypeOf (e.GridCell.Value) Is String AndAlso System.String.Compare(CStr(e.GridCell.Value), "NaN", True) = 0 Then
					customUIRaisedEvent.Value = "---"
				ElseIf e.GridCell.Value Is Nothing Then
					Dim roundingCol As RoundingColumn = TryCast(e.GridCell.GridColumn, RoundingColumn)

					If roundingCol IsNot Nothing Then
						customUIRaisedEvent.Value = roundingCol.GetNullValue()
					End If
				End If

				' Subscribers may change Value. Only a non-Nothing Value replaces FormattedValue,
				' so setting it to Nothing keeps the formatted text the grid already had.
				RaiseEvent ValueFormatting(Me, customUIRaisedEvent)

				If customUIRaisedEvent.Value IsNot Nothing Then
					e.FormattedValue = customUIRaisedEvent.Value.ToString()
				End If

				' Runs after the subscribers, so the inner grid's formatting gets the last word on
				' this cell.
				UU_UnitGrid1.FormatCellValue(sender, e)
			End If
		Catch ex As ArgumentOutOfRangeException
		End Try
	End Sub

	Public Event ValueFormatting(sender As Object, e As ValueFormattingEventArgs)
	Public Event BeforeEdit(sender As Object, e As BeforeEditEventArgs)
	Public Event AfterEdit(sender As Object, e As AfterEditEventArgs)
	Public Event CloseEdit(sender As Object, e As EventArgs)
	Public Event CellValueChanged(sender As Object, e As GridCellValueChangedEventArgs)


	Private Sub OnBeginEdit(sender As Object, e As GridEditEventArgs) Handles UU_UnitGrid1.BeginEdit
		Dim customUIRaisedEvent As BeforeEditEventArgs = New BeforeEditEventArgs(e.GridCell.GridRow.DataItem, e.GridCell.GridColumn.DataPropertyName, e.GridCell.Value)
		RaiseEvent BeforeEdit(Me, customUIRaisedEvent)
		' A subscriber that sets Cancel stops the editor from opening.
		e.Cancel = customUIRaisedEvent.Cancel
	End Sub

	Private Sub OnEndEdit(sender As Object, e As GridEditEventArgs) Handles UU_UnitGrid1.EndEdit
		Dim value As Object = Nothing
		If TypeOf e.EditControl Is UnitEditControl Then
			value = (DirectCast(e.EditControl, UnitEditControl)).ToBaseValue(Convert.ToDouble(e.GridCell.Value))
		Else
			value = e.GridCell.Value
		End If
		Dim customUIRaisedEvent As AfterEditEventArgs = New AfterEditEventArgs(value, e.GridCell.GridRow.DataItem, e.GridCell.GridColumn.DataPropertyName)
		RaiseEvent AfterEdit(Me, customUIRaisedEvent)
		' A subscriber can reject the edit by setting Cancel.
		e.Cancel = customUIRaisedEvent.Cancel
	End Sub

	Private Sub OnCloseEdit() Handles UU_UnitGrid1.CloseEdit
		RaiseEvent CloseEdit(Me, New System.EventArgs())
	End Sub

	''' <summary>
	''' Unlike the other events, this passes the inner grid as sender, not this control.
	''' </summary>
	Private Sub OnCellValueChanged(sender As Object, e As GridCellValueChangedEventArgs) Handles UU_UnitGrid1.CellValueChanged
		RaiseEvent CellValueChanged(sender, e)
	End Sub

	Private Sub OnGridMouseDoubleClick(sender As Object, e As MouseEventArgs) Handles UU_UnitGrid1.MouseDoubleClick
	End Sub

	Private Sub UU_UnitGrid1_MouseUp(sender As Object, e As MouseEventArgs) Handles UU_UnitGrid1.MouseUp
		Me.OnMouseUp(e)
	End Sub

	''' <summary>
	''' The reported Checked value is the checked item's, and BoundObject is e.Item.
	''' </summary>
	Private Sub UU_UnitGrid1_AfterCheck(sender As Object, e As GridAfterCheckEventArgs) Handles UU_UnitGrid1.AfterCheck
		RaiseEvent CheckChanged(Me, New CheckChangeEventArgs(e.Item, e.Item.Checked))
	End Sub

#End Region
End Class

End Namespace
