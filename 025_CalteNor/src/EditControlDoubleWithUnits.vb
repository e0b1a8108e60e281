' A SuperGrid cell editor for doubles that are stored in a base unit but edited in a display unit.
' InitializeContext loads the cell value into _Converter as its base value. EditorFormattedValue
' shows the converted display value, and GetValue parses typed text as a display value and returns
' the base value. The formatting settings go to the base text editor, and the unit settings go
' only to the converter.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

<LicenseProvider(GetType(LocalizedLicenseProvider)), ToolboxItem(False)>
Public Class EditControlDoubleWithUnits
    Inherits EditControlDoubleText

    ''' <summary>
    ''' GetValue writes parsed input to DisplayValue and reads BaseValue back, so this object
    ''' carries the value across both units.
    ''' </summary>
    Private _Converter As DoubleWithUnit

    Shared Sub New()
        LicenseManager.Validate(GetType(EditControlDoubleWithUnits))
    End Sub

    ''' <summary>The column hands its settings and its unit converter in through its EditorParams.</summary>
    Public Sub New(ByVal arguments As InputArguments)
        ' Only the formatting and NaN/infinity flags go to the base class, while UnitConverter and
        ' DisplayUnit build the converter below.
        MyBase.New(New DoubleTextInputArguments() With {.DisplayedDigits = arguments.DisplayedDigits, .DisplayTrailingZeros = arguments.DisplayTrailingZeros,
                   .ShowInfinity = arguments.ShowInfinity, .ShowNaN = arguments.ShowNaN, .EmptyInputIsNaN = arguments.EmptyInputIsNaN})
        _Converter = New DoubleWithUnit(arguments.UnitConverter, arguments.DisplayUnit)
    End Sub

    Public Overrides ReadOnly Property EditorFormattedValue As String
        Get
            If Me.EditorCell Is Nothing Then
                Return String.Empty
            Else
                ' A NaN or infinite base value is shown as itself only when allowed, and otherwise
                ' as the column's NullString.
                If Double.IsNaN(_Converter.BaseValue) Then
                    Return If(_AllowNaN, _Converter.BaseValue, MyBase.EditorCell.GridColumn.NullString)
                ElseIf Double.IsInfinity(_Converter.BaseValue) Then
                    Return If(_AllowInfinity, _Converter.BaseValue, MyBase.EditorCell.GridColumn.NullString)
                Else
                    If _Converter Is Nothing Then
                        Return MyBase.EditorFormattedValue
                    Else
                        ' Finite values are shown in the display unit, rounded to DisplayedDigits.
                        Return _Converter.DisplayValue.FormatDecimal(DisplayedDigits, DisplayTrailingZeros)
                    End If
                End If
            End If
        End Get
    End Property

    Public Overrides Function GetValue(value As Object) As String
        Dim gp As GridPanel = _Cell.GridPanel
        ' Nothing is treated as empty, and DBNull is treated as empty only when the panel uses
        ' null references as its null value.
        If value Is Nothing OrElse (gp.NullValue = NullValue.NullReference AndAlso value Is System.DBNull.Value) Then
            Return String.Empty
        Else
            If _Converter Is Nothing Then
                Return String.Empty
            Else
                ' For a Double argument, the converter's current display value is returned rather
                ' than the argument.
                If TypeOf value Is Double Then
                    If Double.IsNaN(_Converter.DisplayValue) AndAlso Not _AllowNaN Then
                        Return String.Empty
                    End If
                    If Double.IsInfinity(_Converter.DisplayValue) AndAlso Not _AllowInfinity Then
                        Return String.Empty
                    End If
                    Return _Converter.DisplayValue
                Else
                    ' Empty text becomes NaN only when EmptyInputIsNaN is set.
                    If String.IsNullOrEmpty(Convert.ToString(value)) AndAlso EmptyInputIsNaN Then
                        Return Double.NaN
                    End If

                    Dim work As Double = Double.NaN
                    ' Input is parsed with the invariant culture, so "1.5" is read as one and a
                    ' half whatever the current culture is. Text that fails to parse leaves the
                    ' previous base value unchanged.
                    If calmeZo.Utilities.Strings.StringExtensions.TryInvariantCultureDoubleParse(Convert.ToString(value), work) Then
                        ' A parsed NaN or infinity that is not allowed is discarded, and the old
                        ' base value is kept.
                        If (Not _AllowNaN AndAlso Double.IsNaN(work)) OrElse (Not _AllowInfinity AndAlso Double.IsInfinity(work)) Then
                            Return _Converter.BaseValue
                        End If
                        _Converter.DisplayValue = work
                    End If

                    Return _Converter.BaseValue
                End If
            End If
        End If
    End Function

    Public Overrides Sub InitializeContext(cell As GridCell, style As CellVisualStyle)
        ' The converter is loaded before base initialization, so the base editor already sees the
        ' cell's value.
        _Converter.BaseValue = cell.Value

        MyBase.InitializeContext(cell, style)
    End Sub

    <LicenseProvider(GetType(LocalizedLicenseProvider))>
    Public Class InputArguments

        Shared Sub New()
            LicenseManager.Validate(GetType(InputArguments))
        End Sub

        Public Property DisplayedDigits As Integer

        Public Property DisplayTrailingZeros As Boolean

        Public Property UnitConverter As UUBase.Common.Math.Units.UnitConverter

        ''' <summary>
        ''' Passed together with UnitConverter to the DoubleWithUnit constructor.
        ''' </summary>
        Public Property DisplayUnit As Integer

        Public Property ShowInfinity As Boolean

        Public Property ShowNaN As Boolean

        Public Property EmptyInputIsNaN As Boolean

        Public Sub New(ByVal displayedDigits As Integer, ByVal displayTrailingZeros As Boolean, ByVal unitConverter As UUBase.Common.Math.Units.UnitConverter, ByVal displayUnit As Integer, ByVal showInfinity As Boolean, ByVal showNaN As Boolean, ByVal emptyInputIsNaN As Boolean)
            Me.DisplayedDigits = displayedDigits
            Me.DisplayTrailingZeros = displayTrailingZeros
            Me.UnitConverter = unitConverter
            Me.DisplayUnit = displayUnit
            Me.ShowInfinity = showInfinity
            Me.ShowNaN = showNaN
            Me.EmptyInputIsNaN = emptyInputIsNaN
        End Sub

    End Class

End Class
