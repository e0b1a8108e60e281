Namespace Common.Math

    ''' <summary>Conversions between degrees and radians.</summary>
    Public NotInheritable Class Angles
        Private Sub New()
        End Sub

        Public Shared Function Degrees2Radians(degrees As Double) As Double
            Return degrees * System.Math.PI / 180.0
        End Function

        Public Shared Function Radians2Degrees(radians As Double) As Double
            Return radians * 180.0 / System.Math.PI
        End Function
    End Class

    ''' <summary>Comparison of doubles within a tolerance.</summary>
    Public NotInheritable Class DoubleHelper
        Private Sub New()
        End Sub

        ''' <summary>Whether a and b differ by no more than tolerance; two NaNs count as equal.</summary>
        Public Shared Function DoubleEquals(a As Double, b As Double, tolerance As Double) As Boolean
            If Double.IsNaN(a) OrElse Double.IsNaN(b) Then Return Double.IsNaN(a) AndAlso Double.IsNaN(b)
            If a = b Then Return True
            Return System.Math.Abs(a - b) <= tolerance
        End Function
    End Class

    Public NotInheritable Class Ranges
        Private Sub New()
        End Sub

        ''' <summary>value limited to the range min to max.</summary>
        Public Shared Function Clamp(Of T As IComparable(Of T))(min As T, max As T, value As T) As T
            If value.CompareTo(min) < 0 Then Return min
            If value.CompareTo(max) > 0 Then Return max
            Return value
        End Function
    End Class

    Public NotInheritable Class BitMask
        Private Sub New()
        End Sub

        ''' <summary>mask with bit number bit (0 = lowest) set.</summary>
        Public Shared Function TurnBitMaskOn(mask As Byte, bit As Integer) As Byte
            Return CByte(mask Or (1 << bit))
        End Function

        ''' <summary>mask with bit number bit (0 = lowest) cleared.</summary>
        Public Shared Function TurnBitMaskOff(mask As Byte, bit As Integer) As Byte
            Return CByte(mask And Not (1 << bit) And &HFF)
        End Function

        Public Shared Function IsBitOn(mask As Byte, bit As Integer) As Boolean
            Return (mask And (1 << bit)) <> 0
        End Function
    End Class

    Public NotInheritable Class UnitEnumerations
        Private Sub New()
        End Sub

        ''' <summary>Which units a view shows its values in.</summary>
        Public Enum GeneralUnitType
            Metric = 0
            Imperial = 1
            ''' <summary>The base units the values are kept in.</summary>
            BaseUnits = 2
            ''' <summary>Whatever the project is set to.</summary>
            Project = 3
        End Enum
    End Class

    ''' <summary>
    ''' Writes angles (radians, clockwise from the reference direction) in a convention of its own
    ''' and reads them back.
    ''' </summary>
    Public Interface IAngleConverter
        ''' <summary>
        ''' The angle written in the convention. With isDumpConvention, angles of the lower half turn
        ''' are first turned by π into the upper half.
        ''' </summary>
        Function Format(angle As Double, isDumpConvention As Boolean, rounding As Rounding, showDegreeSymbol As Boolean) As String
        ''' <summary>The angle (radians) that text stands for, or NaN when it stands for none.</summary>
        Function Parse(text As String, isDumpConvention As Boolean) As Double
        ''' <summary>As Format, with at most digits decimals and without the degree symbol.</summary>
        Function FormatDecimal(angle As Double, isDumpConvention As Boolean, digits As Integer, showTrailingZeros As Boolean) As String
    End Interface

End Namespace
