Imports System.Windows.Forms.DataVisualization.Charting
Imports DevComponents.DotNetBar
Imports UUBase.Common.Math.Geometry

Namespace Aegis.Charts

    ''' <summary>The best-fit window of a blast's break, opened from the main window, and the graph it plots the fit on.</summary>
    Public Class BestFitChartTests

        ''' <summary>The best-fit window as the main window's ribbon command opens it for the active blast.</summary>
        Private Shared Function OpenBestFit(main As Global.Aegis.Main) As Global.Aegis.BestFitForm2
            Dim ribbon = DirectCast(main.Controls.Find("Ribbon1", False).Single(), RibbonControl)
            Dim command = ribbon.Items.OfType(Of RibbonTabItem)().
                Select(Function(t) MainWindow.MainWindowTests.Find(t.Panel.Controls.OfType(Of RibbonBar)().SelectMany(Function(b) b.Items.Cast(Of BaseItem)()), "bestFitMenuItem")).
                First(Function(i) i IsNot Nothing)
            DirectCast(command, ButtonItem).RaiseClick()
            Return main.OwnedForms.OfType(Of Global.Aegis.BestFitForm2)().Single()
        End Function

        Private Shared Function NewSettings() As Global.Aegis.GlobalSettings
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject = settings.CreateDefaultProject()
            Dim blast As New Global.Aegis.Blast("B1")
            settings.ActiveProject.ActiveScenario.Blasts.Add(blast)
            settings.ActiveProject.ActiveScenario.ActiveBlast = blast
            Return settings
        End Function

        <Fact>
        Public Sub BestFitWindowOpensWithItsGraphAndTheFitSamplesArePlottedOnIt()
            Using main As New Global.Aegis.Main(NewSettings()), form = OpenBestFit(main)
                Dim graph = DirectCast(form.Controls.Find("NewUnitGraphingControl1", True).Single(), Global.Aegis.NewUnitGraphingControl)
                Dim chart = graph.Controls.OfType(Of Chart)().Single()
                Dim samples As New List(Of Point2) From {New Point2(2, 40), New Point2(3, 25), New Point2(5, 12)}

                ' As the window's progress handler plots the samples of the fit.
                graph.UpdateSeries("Fit", Color.Red, Global.Aegis.NewUnitGraphingControl.SeriesType.Spline, samples, False, 5)

                Dim series = chart.Series.Single(Function(s) s.Name = "Fit")
                Assert.Equal(SeriesChartType.Spline, series.ChartType)
                Assert.Equal({2.0, 3.0, 5.0}, series.Points.Select(Function(p) p.XValue))
                Assert.Equal({40.0, 25.0, 12.0}, series.Points.Select(Function(p) p.YValues(0)))
            End Using
        End Sub

        ''' <summary>The graph's X range: a minimum not below the maximum, or not positive on its logarithmic axis, is refused.</summary>
        <Fact>
        Public Sub GraphRefusesAMinimumAtOrAboveItsMaximumOrNotPositiveOnItsLogAxis()
            Using main As New Global.Aegis.Main(NewSettings()), form = OpenBestFit(main)
                Dim graph = DirectCast(form.Controls.Find("NewUnitGraphingControl1", True).Single(), Global.Aegis.NewUnitGraphingControl)
                Dim axisX = graph.Controls.OfType(Of Chart)().Single().ChartAreas(0).AxisX
                Assert.True(axisX.IsLogarithmic)

                graph.XMin = 150
                graph.XMin = 0
                Assert.Equal(1.0, axisX.Minimum)

                graph.XMin = 5
                graph.XMax = 50
                Assert.Equal({5.0, 50.0}, {axisX.Minimum, axisX.Maximum})
            End Using
        End Sub

    End Class

End Namespace
