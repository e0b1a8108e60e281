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

    End Class

End Namespace
