Namespace Common.DataStructures

    ''' <summary>
    ''' A value that has a default and an alternate (a calculated value and one typed over it, say),
    ''' and says which of the two is in use.
    ''' </summary>
    Public Class SwappableValue

        Public Property DefaultValue As Double = Double.NaN
        Public Property AlternateValue As Double = Double.NaN
        Public Property UseAlternateValue As Boolean

        ''' <summary>True for a value with the same two numbers and the same one in use.</summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, SwappableValue)
            Return other IsNot Nothing AndAlso DefaultValue.Equals(other.DefaultValue) AndAlso
                AlternateValue.Equals(other.AlternateValue) AndAlso UseAlternateValue = other.UseAlternateValue
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return DefaultValue.GetHashCode() Xor AlternateValue.GetHashCode()
        End Function

    End Class

End Namespace
