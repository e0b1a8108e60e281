Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Math.Units

Namespace Extensions

    ''' <summary>Tolerant comparisons of doubles and their formatting for display, with or without units.</summary>
    Public Module DoubleExtensions

        Public Const DefaultTolerance As Double = 0.000001

        ''' <summary>Whether a and b differ by no more than tolerance; two NaNs count as equal.</summary>
        <Extension()>
        Public Function EffectivelyEquals(a As Double, b As Double, Optional tolerance As Double = DefaultTolerance) As Boolean
            If Double.IsNaN(a) OrElse Double.IsNaN(b) Then Return Double.IsNaN(a) AndAlso Double.IsNaN(b)
            If a = b Then Return True
            Return System.Math.Abs(a - b) <= tolerance
        End Function

        <Extension()>
        Public Function EffectivelyZero(a As Double, Optional tolerance As Double = DefaultTolerance) As Boolean
            Return System.Math.Abs(a) <= tolerance
        End Function

        <Extension()>
        Public Function isNanOrZero(a As Double) As Boolean
            Return Double.IsNaN(a) OrElse a = 0
        End Function

        <Extension()>
        Public Function IsNanOrInfinity(a As Double) As Boolean
            Return Double.IsNaN(a) OrElse Double.IsInfinity(a)
        End Function

        ''' <summary>value limited to the range min to max.</summary>
        <Extension()>
        Public Function Clamp(value As Double, min As Double, max As Double) As Double
            If value < min Then Return min
            If value > max Then Return max
            Return value
        End Function

        <Extension()>
        Public Function ToDegree(radians As Double) As Double
            Return radians * 180.0 / System.Math.PI
        End Function

        <Extension()>
        Public Function ToRadian(degrees As Double) As Double
            Return degrees * System.Math.PI / 180.0
        End Function

        ''' <summary>The value with at most digits decimals; without showTrailingZeros, "1.50" is written "1.5".</summary>
        <Extension()>
        Public Function FormatDecimal(value As Double, digits As Integer, showTrailingZeros As Boolean) As String
            If Double.IsNaN(value) OrElse Double.IsInfinity(value) Then Return value.ToString(CultureInfo.CurrentCulture)
            digits = System.Math.Max(0, System.Math.Min(15, digits))
            Dim rounded = System.Math.Round(value, digits, MidpointRounding.AwayFromZero)
            If digits = 0 Then Return rounded.ToString("0", CultureInfo.CurrentCulture)
            Dim pattern = "0." & New String(If(showTrailingZeros, "0"c, "#"c), digits)
            Return rounded.ToString(pattern, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>The value (kept in the converter's base unit) in the unit unitIndex, at full precision.</summary>
        <Extension()>
        Public Function FormatDecimal(value As Double, converter As UnitConverter, unitIndex As Integer) As String
            Return ToUnit(value, converter, unitIndex).ToString(CultureInfo.CurrentCulture)
        End Function

        ''' <summary>The value (kept in the converter's base unit) in the unit unitIndex, with at most digits decimals.</summary>
        <Extension()>
        Public Function FormatDecimal(value As Double, converter As UnitConverter, unitIndex As Integer, digits As Integer, showTrailingZeros As Boolean) As String
            Return FormatDecimal(ToUnit(value, converter, unitIndex), digits, showTrailingZeros)
        End Function

        ''' <summary>
        ''' The value in the base or the target unit of the converter, with at most digits decimals,
        ''' and, with showUnit, followed by the delimiter and the unit's name.
        ''' </summary>
        <Extension()>
        Public Function FormatDecimal(value As Double, converter As UnitConverter, displayBaseUnits As Boolean, digits As Integer, showTrailingZeros As Boolean,
                                      Optional showUnit As Boolean = True, Optional delimiter As Char = " "c) As String
            Dim index = UnitIndex(converter, displayBaseUnits)
            Return WithUnit(FormatDecimal(ToUnit(value, converter, index), digits, showTrailingZeros), converter, index, showUnit, delimiter)
        End Function

        ''' <summary>
        ''' The value in the target unit with minDecimals to maxDecimals decimals (trailing zeros up to
        ''' minDecimals only with addZeros), and with showUnit the delimiter and the unit's name.
        ''' </summary>
        <Extension()>
        Public Function FormatDecimal(value As Double, converter As UnitConverter, minDecimals As Integer, maxDecimals As Integer, addZeros As Boolean,
                                      showUnit As Boolean, delimiter As Char) As String
            Dim index = UnitIndex(converter, False)
            Dim v = ToUnit(value, converter, index)
            maxDecimals = System.Math.Max(0, System.Math.Min(15, System.Math.Max(minDecimals, maxDecimals)))
            minDecimals = System.Math.Max(0, System.Math.Min(minDecimals, maxDecimals))
            Dim text As String
            If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then
                text = v.ToString(CultureInfo.CurrentCulture)
            Else
                Dim pattern = "0" & If(maxDecimals > 0, "." & New String("0"c, If(addZeros, minDecimals, 0)) & New String("#"c, maxDecimals - If(addZeros, minDecimals, 0)), "")
                text = System.Math.Round(v, maxDecimals, MidpointRounding.AwayFromZero).ToString(pattern, CultureInfo.CurrentCulture)
            End If
            Return WithUnit(text, converter, index, showUnit, delimiter)
        End Function

        ''' <summary>
        ''' The value in the base or the target unit followed by the delimiter and the unit's name; at
        ''' full precision, or else with two decimals. A value that is not finite gives an empty text,
        ''' or with showEmptyUnit the delimiter and the unit alone.
        ''' </summary>
        <Extension()>
        Public Function FormatDecimal(value As Double, converter As UnitConverter, displayBaseUnits As Boolean, fullPrecision As Boolean, delimiter As Char,
                                      Optional showEmptyUnit As Boolean = False) As String
            Dim index = UnitIndex(converter, displayBaseUnits)
            Dim unitName = If(converter Is Nothing, String.Empty, converter.getName(index))
            If Double.IsNaN(value) OrElse Double.IsInfinity(value) Then
                Return If(showEmptyUnit, delimiter & unitName, String.Empty)
            End If
            Dim v = ToUnit(value, converter, index)
            Dim text = If(fullPrecision, v.ToString(CultureInfo.CurrentCulture), FormatDecimal(v, 2, True))
            Return If(converter Is Nothing, text, text & delimiter & unitName)
        End Function

        ''' <summary>
        ''' As FormatDecimal with units, for the labels of a double logarithmic chart: values below
        ''' one keep two significant digits, so that they do not show as zero.
        ''' </summary>
        Public Function FormatDecimalForDoubleLogChart(value As Double, converter As UnitConverter, displayBaseUnits As Boolean, digits As Integer, showTrailingZeros As Boolean,
                                                       Optional showUnit As Boolean = True, Optional delimiter As Char = " "c) As String
            Dim index = UnitIndex(converter, displayBaseUnits)
            Return WithUnit(FormatDecimalForDoubleLogChart(ToUnit(value, converter, index), digits, showTrailingZeros), converter, index, showUnit, delimiter)
        End Function

        Public Function FormatDecimalForDoubleLogChart(value As Double, Optional digits As Integer = 2, Optional showTrailingZeros As Boolean = False) As String
            If value <> 0 AndAlso Not Double.IsNaN(value) AndAlso Not Double.IsInfinity(value) AndAlso System.Math.Abs(value) < 1 Then
                Dim significant = 1 - CInt(System.Math.Floor(System.Math.Log10(System.Math.Abs(value))))
                digits = System.Math.Max(digits, significant)
            End If
            Return FormatDecimal(value, digits, showTrailingZeros)
        End Function

        Private Function UnitIndex(converter As UnitConverter, displayBaseUnits As Boolean) As Integer
            If converter Is Nothing Then Return 0
            Return If(displayBaseUnits, converter.BaseIndex, converter.TargetIndex)
        End Function

        Private Function ToUnit(value As Double, converter As UnitConverter, unitIndex As Integer) As Double
            If converter Is Nothing Then Return value
            Return converter.Convert(value, converter.BaseIndex, unitIndex)
        End Function

        Private Function WithUnit(text As String, converter As UnitConverter, unitIndex As Integer, showUnit As Boolean, delimiter As Char) As String
            If Not showUnit OrElse converter Is Nothing Then Return text
            Return text & delimiter & converter.getName(unitIndex)
        End Function

    End Module

End Namespace
