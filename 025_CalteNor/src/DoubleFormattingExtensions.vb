' Turns Double values into display text for IDisplayDecimalsWithUnits items, delegating the
' numeric formatting to UUBase DoubleExtensions.FormatDecimal overloads. FormatDecimal returns
' only the number. The two unit variants place the delimiter and DisplayUnitString after it, and
' reuse FormatDecimal for the truncated form. Missing items or converters fall back to
' Double.ToString, and non-finite values (plus zero in the HideZeros variant) print no number.
Imports UUBase
Imports System.Runtime.CompilerServices
Imports System.ComponentModel

<LicenseProvider(GetType(Licensing.ComponentLicenseProvider))> Public Module DoubleFormattingExtensions

    ''' <summary>
    ''' Runs once before the module is first used; LicenseManager.Validate throws LicenseException
    ''' without a valid license, so no formatting call proceeds.
    ''' </summary>
    Sub New()
        LicenseManager.Validate(GetType(DoubleFormattingExtensions))
    End Sub

    ''' <summary>
    ''' A row of a delimited export is DATA_EXPORT_FORMAT_STR, the delimiter, then
    ''' DATA_EXPORT_FORMAT_UNITS, formatted with the label and the value (which FormatDecimalWithUnits
    ''' gives with its unit after the same delimiter).
    ''' </summary>
    Public Const DATA_EXPORT_FORMAT_STR As String = "{0}"
    Public Const DATA_EXPORT_FORMAT_UNITS As String = "{1}"

    ''' <summary>
    ''' FormatDecimal for a ui view item
    ''' </summary>
    <Extension()> Public Function FormatDecimal(ByVal value As Double, ByVal unit_view_item As IDisplayDecimalsWithUnits) As String

        If (Not unit_view_item Is Nothing) Then
            If (Not unit_view_item.UnitConverter Is Nothing) Then
                ' Non-finite values are blanked only when a converter is set; without one they go
                ' to the digits-only overload below.
                If Double.IsNaN(value) Then
                    Return String.Empty
                Else
                    If Not Double.IsNegativeInfinity(value) AndAlso Not Double.IsPositiveInfinity(value) Then
                        Return UUBase.Extensions.DoubleExtensions.FormatDecimal(value, unit_view_item.UnitConverter, unit_view_item.DisplayUnit, unit_view_item.DisplayedDigits, unit_view_item.DisplayTrailingZeros)
                    Else
                        Return String.Empty
                    End If
                End If
            End If
            ' An item without a converter has its value shown unconverted, still honouring the
            ' item's digit and trailing-zero settings.
            Return UUBase.Extensions.DoubleExtensions.FormatDecimal(value, unit_view_item.DisplayedDigits, unit_view_item.DisplayTrailingZeros)
        End If
        ' Reached only when the item is Nothing, so current-culture ToString is used and NaN or
        ' infinities are not blanked.
        Return value.ToString()

    End Function

    ''' <summary>
    ''' FormatDecimalWithUnits for a UI view item
    ''' </summary>
    <Extension()> Public Function FormatDecimalWithUnits(ByVal value As Double,
                                                         ByVal unit_view_item As IDisplayDecimalsWithUnits,
                                                         Optional ByVal delimiter As Char = " "c,
                                                         Optional ByVal full_precision As Boolean = True,
                                                         Optional ByVal show_empty_unit As Boolean = False) As String

        Dim full As String
        Dim trunc As String

        If (Not unit_view_item Is Nothing) Then
            If (Not unit_view_item.UnitConverter Is Nothing) Then
                If Double.IsNaN(value) OrElse Double.IsNegativeInfinity(value) OrElse Double.IsPositiveInfinity(value) Then
                    If show_empty_unit Then
                        ' Gives just the delimiter plus the unit, so delimiter " " and unit "mm"
                        ' give " mm".
                        Return String.Format("{0}{1}{2}", String.Empty, delimiter, unit_view_item.DisplayUnitString)
                    Else
                        Return String.Empty
                    End If
                Else
                    ' full uses the converter without digit settings, while trunc applies the
                    ' item's digits; full_precision (default True) picks one, so "12.5" with
                    ' delimiter ";" and unit "mm" yields "12.5;mm".
                    full = UUBase.Extensions.DoubleExtensions.FormatDecimal(value, unit_view_item.UnitConverter, unit_view_item.DisplayUnit)
                    trunc = FormatDecimal(value, unit_view_item)
                    Return String.Format("{0}{1}{2}", If(full_precision, full, trunc), delimiter, unit_view_item.DisplayUnitString)
                End If
            End If

        End If

        ' Unlike FormatDecimal, an item with no converter gets plain ToString here, without a unit
        ' or digit settings.
        Return value.ToString()

    End Function

    ''' <summary>
    ''' FormatDecimalWithUnits for a UI view item, hiding zero values
    ''' </summary>
    <Extension()> Public Function FormatDecimalWithUnitsHideZeros(ByVal value As Double,
                                                                  ByVal unit_view_item As IDisplayDecimalsWithUnits,
                                                                  Optional ByVal delimiter As Char = " "c,
                                                                  Optional ByVal full_precision As Boolean = True,
                                                                  Optional ByVal show_empty_unit As Boolean = True) As String

        Dim full As String
        Dim trunc As String

        If (unit_view_item IsNot Nothing AndAlso unit_view_item.UnitConverter IsNot Nothing) Then
            ' An exact 0.0 is hidden like NaN and infinities; show_empty_unit defaults to True
            ' here, so zero with unit "kg" prints " kg".
            If Double.IsNaN(value) OrElse Double.IsNegativeInfinity(value) OrElse Double.IsPositiveInfinity(value) OrElse value = 0.0 Then
                If Not show_empty_unit Then
                    Return String.Empty
                Else
                    Return String.Format("{0}{1}{2}", String.Empty, delimiter, unit_view_item.DisplayUnitString)
                End If
            Else
                full = UUBase.Extensions.DoubleExtensions.FormatDecimal(value, unit_view_item.UnitConverter, unit_view_item.DisplayUnit)
                trunc = FormatDecimal(value, unit_view_item)
            End If
        Else
            ' No unit is available here, so hidden values become empty text and others plain
            ' ToString.
            If (unit_view_item Is Nothing OrElse unit_view_item.UnitConverter Is Nothing) AndAlso
               (Double.IsNaN(value) OrElse Double.IsNegativeInfinity(value) OrElse Double.IsPositiveInfinity(value) OrElse value = 0.0) Then
                Return String.Empty
            End If
            Return value.ToString()
        End If

        ' Only the converter branch with a visible value gets here, so full and trunc are both
        ' assigned.
        Return String.Format("{0}{1}{2}", If(full_precision, full, trunc), delimiter, unit_view_item.DisplayUnitString)

    End Function

End Module
