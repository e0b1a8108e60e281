' Extension methods that flatten a BlockModelEvaluationRings into lists of entities, mesh results
' and meshes, and into tonnage, volume and density totals. Each RingMeshResults in Evaluations
' links one associated entity to a list of mesh results. A receiver of Nothing or a Nothing
' Evaluations counts as empty: the list methods return an empty list and the totals return NaN.
' Entity filters compare references. The density total is derived from the tonnage and volume
' totals.
Imports Aegis.BlockModelEvaluation
Imports UUBase.Common.Core.Interfaces

Public Module BlockModelEvaluationRingsExtensions
    <System.Runtime.CompilerServices.Extension()>
    Public Function Contains(ByVal bme As BlockModelEvaluationRings, ByVal entity As ICoreEntity) As Boolean
        ' The unique-entity list is rebuilt on every call, so the cost grows with the number of
        ' evaluations.
        Return If(bme Is Nothing, False, GetUniqueEntities(bme).Contains(entity))
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetUniqueEntities(ByVal bme As BlockModelEvaluationRings) As List(Of ICoreEntity)
        Dim entities As New List(Of ICoreEntity)
            If bme Is Nothing OrElse bme.Evaluations Is Nothing Then Return entities
            For Each mesh_res As RingMeshResults In bme.Evaluations
                ' Duplicates are removed by a linear List.Contains, which keeps the order in which
                ' entities are first seen.
                If Not entities.Contains(mesh_res.AssociatedItem) Then entities.Add(mesh_res.AssociatedItem)
            Next
            Return entities
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetAllMeshes(bme As BlockModelEvaluationRings) As List(Of AegisMesh)
        Dim vol_meshs As New List(Of AegisMesh)
        If bme Is Nothing OrElse bme.Evaluations Is Nothing Then Return vol_meshs
        ' Gives one mesh per mesh result, so a mesh that appears in several results is listed more
        ' than once.
        Dim mesh_results As List(Of MeshResults) = bme.GetAllMeshResults()
        For Each meshres As MeshResults In mesh_results
            vol_meshs.Add(meshres.VolumeMesh)
        Next
        Return vol_meshs
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetAllMeshResults(bme As BlockModelEvaluationRings) As List(Of MeshResults)
        Dim mesh_results As New List(Of MeshResults)
        If bme Is Nothing OrElse bme.Evaluations Is Nothing Then Return mesh_results
        For Each meshres As RingMeshResults In bme.Evaluations
            mesh_results.AddRange(meshres.MeshResultsList)
        Next
        Return mesh_results
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetAllMeshResults(bme As BlockModelEvaluationRings, core_entity As ICoreEntity) As List(Of MeshResults)
        Dim mesh_results As New List(Of MeshResults)
        If bme Is Nothing OrElse bme.Evaluations Is Nothing Then Return mesh_results
        For Each meshres As RingMeshResults In bme.Evaluations
            ' Passing Nothing here matches only rings whose AssociatedItem is Nothing. The totals
            ' below treat Nothing as "all rings" instead.
            If meshres.AssociatedItem Is core_entity Then mesh_results.AddRange(meshres.MeshResultsList)
        Next
        Return mesh_results
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetTotalTonnage(bme As BlockModelEvaluationRings, Optional core_entity As ICoreEntity = Nothing) As Double
        If bme Is Nothing OrElse bme.Evaluations Is Nothing Then Return Double.NaN
        Dim total_volume As Double = 0.0
        For Each meshres As RingMeshResults In bme.Evaluations
            ' An entity that matches no ring gives 0.0, not NaN.
            If core_entity IsNot Nothing AndAlso meshres.AssociatedItem IsNot core_entity Then Continue For
            total_volume += meshres.MeshResultsList.Sum(Function(m) m.Tonnage)
        Next
        Return total_volume
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetTotalVolume(bme As BlockModelEvaluationRings, Optional core_entity As ICoreEntity = Nothing) As Double
        If bme Is Nothing OrElse bme.Evaluations Is Nothing Then Return Double.NaN
        Dim total_volume As Double = 0.0
        For Each meshres As RingMeshResults In bme.Evaluations
            If core_entity IsNot Nothing AndAlso meshres.AssociatedItem IsNot core_entity Then Continue For
            total_volume += meshres.MeshResultsList.Sum(Function(m) m.Volume)
        Next
        Return total_volume
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetTotalDensity(bme As BlockModelEvaluationRings, Optional core_entity As ICoreEntity = Nothing) As Double
        If bme Is Nothing OrElse bme.Evaluations Is Nothing Then Return Double.NaN
        ' This is a ratio of totals, so it is a weighted density. For example, rings of 100 t / 40
        ' m³ and 50 t / 10 m³ give 150 / 50 = 3.0, not the mean of 2.5 and 5.0. A zero total
        ' volume yields NaN or Infinity rather than an exception.
        Return bme.GetTotalTonnage(core_entity) / bme.GetTotalVolume(core_entity)
    End Function
End Module
