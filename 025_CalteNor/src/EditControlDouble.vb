' Formats a grid cell's double value for display with a set number of digits and optional trailing
' zeros. It also makes a cell read-only when its row's data item lists the column's bound property
' as read-only.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.Extensions
<ToolboxItem(False)>
Public Class EditControlDouble
	Inherits GridDoubleInputEditControl
	Implements IDisplayDecimals

	Private _Cell As GridCell
	Private _DisplayedDigits As Integer
	Private _DisplayTrailingZeros As Boolean

	<Browsable(False)>
	Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
		Get
			Return _DisplayedDigits
		End Get
		Set(ByVal Value As Integer)
			_DisplayedDigits = Value
		End Set
	End Property

	<Browsable(False)>
	Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
		Get
			Return _DisplayTrailingZeros
		End Get
		Set(ByVal Value As Boolean)
			_DisplayTrailingZeros = Value
		End Set
	End Property

	<Browsable(False)>
	Public Overrides ReadOnly Property EditorFormattedValue As String
		Get
			' CDbl turns a Nothing editor value into 0, so an empty cell is formatted as zero.
			Return CDbl(Me.EditorValue).FormatDecimal(Me.DisplayedDigits, Me.DisplayTrailingZeros)
		End Get
	End Property

	Public Overrides Sub InitializeContext(ByVal cell As GridCell, ByVal style As CellVisualStyle)
		_Cell = cell

		Dim readOnlyItem = TryCast(cell.GridRow.DataItem, IContainReadonlyProperties)
		' Rows whose data item lacks this interface keep whatever ReadOnly setting the cell
		' already had.
		If readOnlyItem IsNot Nothing Then
			cell.ReadOnly = readOnlyItem.ReadOnlyProperties.Contains(cell.GridColumn.DataPropertyName)
		End If

		' ReadOnly is decided before the base class initializes the editor for this cell.
		MyBase.InitializeContext(cell, style)
	End Sub

	Public Class InputArguments
		Public Property DisplayedDigits As Integer
		Public Property DisplayTrailingZeros As Boolean
		Public Property ShowUpDown As Boolean
		Public Property EmptyInputIsNaN As Boolean
	End Class
End Class
