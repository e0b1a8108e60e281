Namespace Serialization
Partial Public Class RingMeshResultsDP
    Inherits Object

    ''' <summary>An empty package, for the serializer.</summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' A package holding one ring's results, its ring named by the indexes of its ring set and
    ''' ring entity in the scenario (-1 and -1 when the ring is not found there).
    ''' </summary>
    Public Sub New(b As RingMeshResults, scenario As Scenario)
        AssociatedRingSetIndex = -1
        AssociatedRingEntityIndex = -1
        MeshResults = New List(Of MeshResultsDP)
        If b Is Nothing Then Return
        Color = b.Color
        Visible = b.Visible
        If b.MeshResultsList IsNot Nothing Then
            For Each m In b.MeshResultsList
                MeshResults.Add(MeshResultsDP.GetDataPackage(m))
            Next
        End If
        If scenario Is Nothing OrElse scenario.RingSets Is Nothing OrElse b.AssociatedItem Is Nothing Then Return
        For setIndex As Integer = 0 To scenario.RingSets.Count - 1
            Dim entities = scenario.RingSets(setIndex).RingEntities
            If entities Is Nothing Then Continue For
            For entityIndex As Integer = 0 To entities.Count - 1
                If entities(entityIndex).Ring Is b.AssociatedItem Then
                    AssociatedRingSetIndex = setIndex
                    AssociatedRingEntityIndex = entityIndex
                    Return
                End If
            Next
        Next
    End Sub

#Region " Properties "

    Public Property AssociatedRingSetIndex As Integer
    Public Property AssociatedRingEntityIndex As System.Int32
    Public Property MeshResults As List(Of MeshResultsDP)
    Public Property Color As Drawing.Color
    Public Property Visible As Boolean

#End Region ' Properties

#Region "Methods"

    Public Shared Function GetDataPackage(ByVal b As RingMeshResults, ByVal scenario As Scenario) As RingMeshResultsDP

        Return New RingMeshResultsDP(b, scenario)

    End Function

    ''' <summary>
    ''' Rebuilds one ring's results and relinks them to a ring through the stored set and entity
    ''' indexes. Returns Nothing when the scenario, the package or the ring set cannot be resolved.
    ''' </summary>
    Public Shared Function LoadFromDataPackage(ByVal dataPackage As RingMeshResultsDP, ByVal scenario As Scenario) As RingMeshResults

        Dim result As RingMeshResults = Nothing
        Dim dp As RingMeshResultsDP = Nothing

        If scenario Is Nothing Then Return Nothing
        If dataPackage Is Nothing Then Return Nothing

        dp = dataPackage

        'find the associated ring set and ring entity index
        'and add the mesh results into it

        Dim ring As UUBase.Common.Core.Ring = Nothing

        If scenario.RingSets IsNot Nothing AndAlso
            dp.AssociatedRingSetIndex >= 0 AndAlso
            scenario.RingSets.Count > dp.AssociatedRingSetIndex AndAlso
            scenario.RingSets(dp.AssociatedRingSetIndex).RingEntities IsNot Nothing Then

            ' An entity index at or past the entity count rejects the whole package, but a
            ' negative index passes this check.
            If scenario.RingSets(dp.AssociatedRingSetIndex).RingEntities.Count > dp.AssociatedRingEntityIndex Then

                'this can be null if the entity index is set to -1
                If dp.AssociatedRingEntityIndex > -1 Then
                    ' A negative entity index leaves ring as Nothing, so the results still load
                    ' but are attached to no ring.
                    ring = scenario.RingSets(dp.AssociatedRingSetIndex).RingEntities(dp.AssociatedRingEntityIndex).Ring
                End If
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If

        'create the mesh results list
        Dim meshResultsList As New List(Of MeshResults)

        For Each v In dp.MeshResults
            meshResultsList.Add(MeshResultsDP.LoadFromDataPackage(v))
        Next

        'create the ring mesh results object
        result = New RingMeshResults(ring, dp.Color, meshResultsList, dp.Visible)

        Return result

    End Function

    Public Shared Function GetAcceptableTypeNames() As String()

        ' Type name matched when reading a stored package.
        Return {"Aegis.Serialization.RingMeshResultsDP"}

    End Function

#End Region ' Methods

End Class
End Namespace
