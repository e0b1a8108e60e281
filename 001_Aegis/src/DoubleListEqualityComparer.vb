''' <summary>
''' Two lists of numbers are equal when they hold the same values in the same order (the weight per
''' delay table groups charges by their detonation times with it).
''' </summary>
Public Class DoubleListEqualityComparer
    Implements IEqualityComparer(Of List(Of Double))

    Public Overloads Function Equals(x As List(Of Double), y As List(Of Double)) As Boolean Implements IEqualityComparer(Of List(Of Double)).Equals
        If x Is y Then Return True
        If x Is Nothing OrElse y Is Nothing Then Return False
        Return x.SequenceEqual(y)
    End Function

    Public Overloads Function GetHashCode(obj As List(Of Double)) As Integer Implements IEqualityComparer(Of List(Of Double)).GetHashCode
        If obj Is Nothing Then Return 0
        Dim hash As Integer = 17
        For Each value As Double In obj
            hash = hash * 31 + value.GetHashCode()
        Next
        Return hash
    End Function

End Class
