''' <summary>
''' Orders the cells of table rows: text in natural order ("R9" before "R10", UUBase's
''' NaturalSortComparer), other values of one type by their own order, Nothing first; values of
''' different types by their text. Descending when not ascending.
''' </summary>
Public Class ObjectComparerWithNaturalStringSort
    Implements IComparer(Of Object)

    Private ReadOnly _ascending As Boolean

    Public Sub New(ascending As Boolean)
        _ascending = ascending
    End Sub

    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer(Of Object).Compare
        Dim result As Integer
        If x Is Nothing OrElse y Is Nothing Then
            result = If(x Is Nothing, If(y Is Nothing, 0, -1), 1)
        ElseIf TypeOf x Is String OrElse TypeOf y Is String OrElse x.GetType() IsNot y.GetType() OrElse TypeOf x IsNot IComparable Then
            result = UUBase.Common.Sorting.NaturalSortComparer.CompareNatural(x.ToString(), y.ToString())
        Else
            result = DirectCast(x, IComparable).CompareTo(y)
        End If
        Return If(_ascending, result, -result)
    End Function

End Class
