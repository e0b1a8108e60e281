Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.Extensions
Partial Public Class EditControlDoubleText
	Inherits EditControlTextboxX
	Implements IDisplayDecimals

	Protected _AllowInfinity As Boolean
	Protected _AllowNaN As Boolean
	Protected _Cell As GridCell
	Private _Double As Double
	Private Const NOT_AVAILABLE_DISPLAY_VALUE As String = "N/A"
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

	Public Property EmptyInputIsNaN As Boolean

	Public Sub New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' The column hands its digits, trailing zeros, the infinity and NaN it shows and how an empty
	''' entry reads in through its EditorParams.
	''' </summary>
	Public Sub New(ByVal arguments As DoubleTextInputArguments)
		Me.New()
		DisplayedDigits = arguments.DisplayedDigits
		DisplayTrailingZeros = arguments.DisplayTrailingZeros
		_AllowInfinity = arguments.ShowInfinity
		_AllowNaN = arguments.ShowNaN
		EmptyInputIsNaN = arguments.EmptyInputIsNaN
	End Sub

	Public Overrides ReadOnly Property EditorFormattedValue As String
		Get
			Dim Display As String
			' NaN shows as N/A only when NaN is allowed. Otherwise it falls through to
			' FormatDecimal.
			If _AllowNaN AndAlso Double.IsNaN(_Double) Then
				Display = NOT_AVAILABLE_DISPLAY_VALUE
				Return Display
			End If
			If Double.IsInfinity(_Double) Then
				' A disallowed infinity is shown as an empty string instead of its symbol.
				Dim InfinityDisplay As Object = If(_AllowInfinity, _Double, String.Empty)
				Display = InfinityDisplay.ToString
			Else
				Display = _Double.FormatDecimal(DisplayedDigits, DisplayTrailingZeros)
			End If
			Return Display
		End Get
	End Property

	Public Overrides Sub InitializeContext(ByVal cell As GridCell, ByVal style As CellVisualStyle)
		_Cell = cell

		Dim d As Double = 0
		' A null or unparsable cell value leaves _Double unchanged, so the previously held number
		' is kept.
		If cell.Value IsNot Nothing AndAlso Double.TryParse(Convert.ToString(cell.Value), d) Then
			_Double = d
		End If
		MyBase.InitializeContext(cell, style)

	End Sub

	Public Overrides Function GetValue(ByVal value As Object) As String
		Dim panel = _Cell.GridPanel

		' If value is null, or a DBNull.Value while the panel represents nulls as Nothing,
		' the last known value is returned.
		If value Is Nothing OrElse (panel.NullValue = DevComponents.DotNetBar.SuperGrid.NullValue.NullableNull AndAlso value Is DBNull.Value) Then
			Return CStr(_Double)
		End If

		Dim returnValue = Double.NaN

		' We will also allow direct numeric representations NaN, Infinity, and -Infinity to map to appropriate values.
		If Double.TryParse(Convert.ToString(value), returnValue) Then
			' Cache last valid value
			_Double = returnValue
			' Grid and property grid allows on cell edit callbacks to return value as string
			' so that other value is not normalized by the grid when set and we need to return
			' exact value as specified as string.
			If TypeOf value Is String Then Return CStr(_Double)

			' _Double was already updated above, so a rejected infinity or NaN stays cached even
			' though an empty string is returned.
			If Double.IsInfinity(returnValue) Then
				If _AllowInfinity Then
					Return _Double
				Else
					Return String.Empty
				End If
			ElseIf Double.IsNaN(returnValue) Then
				Return If(_AllowNaN, _Double, String.Empty)
			End If
		ElseIf value = NOT_AVAILABLE_DISPLAY_VALUE OrElse value = Double.NaN.ToString Then
			' Input represented NA or NaN so the value is set to NaN.
			_Double = Double.NaN
		ElseIf EmptyInputIsNaN AndAlso String.IsNullOrEmpty(CStr(value)) Then
			' Empty input is treated as NaN.
			_Double = Double.NaN
		End If

		' Finite parsed values, N/A and empty input (when treated as NaN) end up here. Any other
		' unparsable text returns the last cached value unchanged.
		Return _Double
	End Function

	Public Class DoubleTextInputArguments
		Public Property DisplayedDigits As Integer
		Public Property DisplayTrailingZeros As Boolean
		Public Property ShowInfinity As Boolean
		Public Property ShowNaN As Boolean
		Public Property EmptyInputIsNaN As Boolean
	End Class
End Class
