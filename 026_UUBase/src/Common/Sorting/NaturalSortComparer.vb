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

    ''' <summary>
    ''' Orders holes by name in natural order (H2 before H10), or by length or diameter, ascending or
    ''' descending; holes equal in length or diameter keep the order of their names.
    ''' </summary>
    Public Class HoleNameNaturalSortComparer
        Implements IComparer(Of Core.Hole)

        Private ReadOnly _sortBy As TableSortOptions.HoleSortOrderOptions
        Private ReadOnly _ascending As Boolean

        Public Sub New(ascending As Boolean)
            Me.New(TableSortOptions.HoleSortOrderOptions.HoleName, ascending)
        End Sub

        Public Sub New(sortBy As TableSortOptions.HoleSortOrderOptions, ascending As Boolean)
            _sortBy = sortBy
            _ascending = ascending
        End Sub

        Public Function Compare(x As Core.Hole, y As Core.Hole) As Integer Implements IComparer(Of Core.Hole).Compare
            If x Is y Then Return 0
            If x Is Nothing OrElse y Is Nothing Then Return If(x Is Nothing, -1, 1) * If(_ascending, 1, -1)
            Dim result = 0
            Select Case _sortBy
                Case TableSortOptions.HoleSortOrderOptions.Length
                    result = Core.HoleExtensions.length(x).CompareTo(Core.HoleExtensions.length(y))
                Case TableSortOptions.HoleSortOrderOptions.Diameter
                    result = x.Radius.CompareTo(y.Radius)
            End Select
            If result = 0 Then result = NaturalSortComparer.CompareNatural(x.Id, y.Id)
            Return If(_ascending, result, -result)
        End Function

    End Class

End Namespace
