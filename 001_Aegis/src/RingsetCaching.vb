''' <summary>
''' Snapshots ring entities as deep copies made by RingEntityBinarySerialization.BinaryStreamClone,
''' and restores them later. GetCachedRingEntities keys each copy by its live entity.
''' LoadRingEntities passes each saved pair whose key is still in the given list to
''' RingEntityActions.LoadGeometry.
''' </summary>
Public Module RingsetCaching

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function GetCachedRingEntities(rings As List(Of RingEntity), Optional excludeBlastRing As Boolean = False) As Dictionary(Of RingEntity, RingEntity)
        Dim saved As New Dictionary(Of RingEntity, RingEntity)

        If rings Is Nothing Then Return saved
        For Each re As RingEntity In rings
            ' A Nothing list yields an empty dictionary, and an entity listed twice is cloned only
            ' once.
            If Not saved.ContainsKey(re) Then
                If excludeBlastRing = False OrElse RingEntityAccessors.RingAssociatedWithBlast(re) = False Then
                    saved.Add(re, RingEntityBinarySerialization.BinaryStreamClone(re))
                End If
            End If
        Next
        Return saved
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Sub LoadRingEntities(ring_entities As List(Of RingEntity), saved As Dictionary(Of RingEntity, RingEntity))
        ' saved.Count is used as a Boolean, so an empty dictionary skips the loop; entities no
        ' longer in ring_entities are not restored.
        If ring_entities IsNot Nothing AndAlso saved IsNot Nothing AndAlso saved.Count Then
            For Each kvp As KeyValuePair(Of RingEntity, RingEntity) In saved
                Dim re As RingEntity = kvp.Key
                If ring_entities.Contains(re) Then
                    RingEntityActions.LoadGeometry(re, kvp.Value)
                End If
            Next
        End If
    End Sub

End Module
