Imports System.Text.RegularExpressions

Namespace Common.Sorting

    ''' <summary>
    ''' Orders names as people read them: each name, without its spaces, is split into runs of
    ''' digits and of other characters, and runs of digits compare as numbers, so "R9" comes before
    ''' "R10". Nothing sorts as an empty name.
    ''' </summary>
    Public Class NaturalSortComparer
        Implements IComparer(Of String)

        Private ReadOnly _ascending As Boolean

        Public Sub New(ascending As Boolean)
            _ascending = ascending
        End Sub

        Public Function Compare(x As String, y As String) As Integer Implements IComparer(Of String).Compare
            Dim result = CompareNatural(x, y)
            Return If(_ascending, result, -result)
        End Function

        ''' <summary>The ascending natural order of two names.</summary>
        Public Shared Function CompareNatural(x As String, y As String) As Integer
            Dim left = Tokens(x)
            Dim right = Tokens(y)
            For i = 0 To System.Math.Min(left.Length, right.Length) - 1
                If left(i) = right(i) Then Continue For
                Dim leftNumber, rightNumber As Decimal
                If Decimal.TryParse(left(i), leftNumber) AndAlso Decimal.TryParse(right(i), rightNumber) AndAlso leftNumber <> rightNumber Then
                    Return leftNumber.CompareTo(rightNumber)
                End If
                Return String.CompareOrdinal(left(i), right(i))
            Next
            Return left.Length.CompareTo(right.Length)
        End Function

        Private Shared Function Tokens(name As String) As String()
            Return Regex.Split(If(name, String.Empty).Replace(" ", String.Empty), "(\d+)").Where(Function(t) t.Length > 0).ToArray()
        End Function

    End Class

End Namespace
