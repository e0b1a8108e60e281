Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace Aegis.BlockModel

    ''' <summary>
    ''' Block-model evaluation of the rings' volumes (the evaluate step of Main's BlockModelEvaluationButton
    ''' workflow, BlockModelEvaluateRingsController), in its volume mode: each ring's assigned meshes give
    ''' their volume and, at the default density, their tonnage.
    ''' </summary>
    Public Class BlockModelEvaluationTests

        <Fact>
        Public Sub EachRingGetsTheVolumeAndTonnageOfItsMeshes()
            Dim first As New Global.Aegis.RingEntity(New Ring("R1"))
            Dim second As New Global.Aegis.RingEntity(New Ring("R2"))
            Dim controller As New Global.Aegis.BlockModelEvaluateRingsController() With {.CalculationMode = 2, .DefaultDensity = 2.7}
            controller.MeshAssignments = New Dictionary(Of Global.Aegis.AegisMesh, Global.Aegis.RingEntity) From {
                {New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(0, 0, 0), New Point3(2, 1, 10)), Color.Red, "R1 volume"), first},
                {New Global.Aegis.AegisMesh(Mesh.CreateBox(New Point3(0, 3, 0), New Point3(1, 4, 3)), Color.Blue, "R2 volume"), second}}
            controller.RingColors = New Dictionary(Of Global.Aegis.RingEntity, Color) From {{first, Color.Red}, {second, Color.Blue}}

            controller.EvaluateMeshes()

            Dim results = controller.BlockModelEvaluation.Evaluations.ToDictionary(Function(r) r.AssociatedItem.Id, Function(r) r.MeshResultsList.Single())
            Assert.Equal({20.0, 54.0}, {results("R1").Volume, results("R1").Tonnage}.Select(Function(v) Math.Round(v, 6)))
            Assert.Equal({3.0, 8.1}, {results("R2").Volume, results("R2").Tonnage}.Select(Function(v) Math.Round(v, 6)))
        End Sub

    End Class

End Namespace
