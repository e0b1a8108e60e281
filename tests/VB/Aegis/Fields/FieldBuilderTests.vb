Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.FragmentationCalculation

Namespace Aegis.Fields

    ''' <summary>The field of a blast (CreateFieldForm2): the Holmberg builder over a voxel rock definition.</summary>
    Public Class FieldBuilderTests

        <Fact>
        Public Sub HolmbergFieldFarFromAChargeIsThePointChargePPVAtEachNode()
            Dim explosive As New Explosive("E1", "Emulsion", 1.0, 3.0, Nothing)
            Dim charge As New Charge(New Polyline({New Point3(0, 0, 0), New Point3(0, 0, 1)}), explosive, 0.05)
            ' Nodes at x = 10..20 m, y = 0, z = 0 and 1 (both 0.5 m from the charge's middle).
            Dim rock As New VoxelRockDefinition(1.0, New Point3(10, 0, 0), 11, 1, 2, Nothing, Nothing)
            rock.compute()
            Dim coefficients As New Dictionary(Of Tuple(Of String, Double), Tuple(Of Double, Double, Double)) From {
                {Tuple.Create("E1", 0.05), Tuple.Create(700.0, 0.7, 1.5)}}

            Dim values = New Global.Aegis.HolmbergFieldBuilder(rock, {charge}, coefficients).Compute(Nothing)

            Dim r = Math.Sqrt(20 * 20 + 0.5 * 0.5)
            Dim expected = 700 * Math.Pow(charge.mass / Math.Pow(r, 1.5 / 0.7), 0.7)
            Assert.Equal(22, values.Length)
            Assert.InRange(values(10), 0.999 * expected, 1.001 * expected)
            Assert.Equal(values(10), values(10 + 11))
            Assert.True(values(0) > values(10))
        End Sub

    End Class

End Namespace
