Namespace Aegis.Analysis

    ''' <summary>
    ''' The break workbook's radial break calculation (BreakController, the controller of its BreakControl): an
    ''' explosive of the database in a rock, a hole diameter and a pattern give the break radius, taken where
    ''' the explosion's stress falls to the rock's dynamic tensile strength.
    ''' </summary>
    Public Class RadialBreakTests

        <Fact>
        Public Sub BreakRadiusOfTheExplosiveShrinksInAStrongerRock()
            Dim repository As New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
            repository.Load()
            Dim rock = repository.Rocks.Items.First().Clone()
            rock.DynamicTensileStrength = 20
            Dim controller As New Global.Aegis.BreakController()
            controller.SetDatabaseExplosive(repository.Explosives.Items.First())
            controller.SetDatabaseRock(rock)
            ' The pattern typed in, its overlaps worked out (rather than the other way round).
            controller.CalculateSpacingOverlap = True
            controller.CalculateBurdenOverlap = True
            controller.HoleDiameter = 0.102
            controller.Spacing = 3
            controller.Burden = 2.5
            Dim radius = controller.BreakRadius
            Assert.InRange(radius, 0.051, 10)

            Dim stronger = rock.Clone()
            stronger.DynamicTensileStrength = 40
            controller.SetDatabaseRock(stronger)
            Assert.InRange(controller.BreakRadius, 0.051, radius - 0.01)
        End Sub

        ''' <summary>
        ''' The calculator's Clear keeps the hole diameter and pattern: choosing the same explosive and rock again gives the
        ''' break radius back.
        ''' </summary>
        <Fact>
        Public Sub ClearedCalculatorGivesTheBreakRadiusBackForTheSameProducts()
            Dim repository As New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
            repository.Load()
            Dim explosive = repository.Explosives.Items.First()
            Dim rock = repository.Rocks.Items.First()
            Dim controller As New Global.Aegis.BreakController()
            controller.SetDatabaseExplosive(explosive)
            controller.SetDatabaseRock(rock)
            controller.HoleDiameter = 0.102
            controller.Spacing = 3
            controller.Burden = 2.5
            Dim radius = controller.BreakRadius
            Assert.False(Double.IsNaN(radius))

            controller.Clear()
            controller.SetDatabaseExplosive(explosive)
            controller.SetDatabaseRock(rock)
            Assert.Equal(radius, controller.BreakRadius, 6)
        End Sub

    End Class

End Namespace
