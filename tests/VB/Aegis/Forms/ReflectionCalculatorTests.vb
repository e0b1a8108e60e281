Imports System.Windows.Forms
Imports Tests.Aegis.MainWindow

Namespace Aegis.Forms

    ''' <summary>
    ''' The break workbook's reflection calculator (WorkbookStartScreen's reflection button, ReflectionCalculatorView).
    ''' </summary>
    Public Class ReflectionCalculatorTests

        <Fact>
        Public Sub ReflectionButtonBuildsTheCalculatorUpToItsChartsHiddenSeriesNames()
            Using window As New RibbonWindow()
                Dim workbook = window.Click(Of Global.Aegis.DesignerBreakCalculatorDock)("btn_break_workbook")
                Dim button = DirectCast(workbook.StartScreen.Controls.Find("btn_reflection", True).Single(), Button)
                ' Its layout is made; its first calculation stops where the stress chart looks its
                ' series up under hidden names (README).
                Dim stopped = Assert.Throws(Of ArgumentException)(Sub() button.PerformClick())
                Assert.Contains("ReflectionCalculatorView.InitializeView", stopped.StackTrace)
                Assert.Contains("DoubleLogChartControl.get_OriginalReflectionPointSeries", stopped.StackTrace)
            End Using
        End Sub

        <Fact>
        Public Sub RockStrengthPresetsSlopeGivesTheStressAtTheFreeFaceAndTheWorkbookKeepsIt()
            ' As the calculator's pickers and inputs set its controller: the database's explosive and rock, an 89 mm
            ' hole on a 2.5 m burden, and the medium rock-strength class, whose slope the preset gives.
            Dim repository As New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
            repository.Load()
            Dim controller As New Global.Aegis.ReflectionController()
            controller.SelectedExplosive = repository.Explosives.Items.First()
            controller.SelectedRock = repository.Rocks.Items.First()
            controller.PatternController.HoleDiameter = 0.089
            controller.PatternController.Burden = 2.5
            controller.PatternController.Spacing = 3.0
            controller.SelectedRockTypeIndex = Global.Aegis.RockStrengthPresets.RockStrengthType.Medium

            Assert.InRange(controller.AttenuationSlope, 1.05, 1.15)
            Assert.NotNull(controller.ReflectionModel)
            Assert.True(controller.ExpectedStressAtFreeFace > 0)

            Dim kept = Global.Aegis.Serialization.ReflectionCalculatorDP.LoadFromDataPackage(Global.Aegis.Serialization.ReflectionCalculatorDP.GetDataPackage(controller))
            Assert.Equal(controller.ExpectedStressAtFreeFace, kept.ExpectedStressAtFreeFace, 9)
        End Sub

    End Class

End Namespace
