' Sums the per-radius lengths of every ring entity in a ring set. Radii that the 0.0001-tolerance
' comparer treats as equal are added together under one key, and a set without entities yields an
' empty dictionary.
Imports System.Runtime.CompilerServices

Public Module RingSetAccessors
    <Extension()> _
    Public Function GetLengthByRadius(ByVal ringSet As RingSet) As Dictionary(Of Double, Double)
        Dim result As New Dictionary(Of Double, Double)(New calmeZo.Utilities.EqualityComparers.DoubleEqualityComparer(0.0001))
        If ringSet?.RingEntities Is Nothing Then Return result
        For Each re As RingEntity In ringSet.RingEntities
            For Each kvp As KeyValuePair(Of Double, Double) In re.LengthByRadius
                If result.ContainsKey(kvp.Key) Then
                    result(kvp.Key) += kvp.Value
                Else
                    result(kvp.Key) = kvp.Value
                End If
            Next
        Next
        Return result
    End Function
End Module
