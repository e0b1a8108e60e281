Imports System.Runtime.CompilerServices

Namespace Common.EqualityComparers

    ''' <summary>
    ''' Compares by reference alone: two objects are equal only when they are the same instance,
    ''' whatever their own Equals says.
    ''' </summary>
    Public Class ObjectReferenceComparer
        Implements IEqualityComparer(Of Object)

        Public Overloads Function Equals(x As Object, y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
            Return Object.ReferenceEquals(x, y)
        End Function

        Public Overloads Function GetHashCode(obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
            Return RuntimeHelpers.GetHashCode(obj)
        End Function

    End Class

End Namespace
