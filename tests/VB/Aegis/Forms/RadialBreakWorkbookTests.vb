Imports TypeInto = Tests.Aegis.MainWindow.RingSetCreationTests

Namespace Aegis.Forms

    ''' <summary>The break workbook's radial break calculator (btn_radial_break) on the database's own products.</summary>
    Public Class RadialBreakWorkbookTests

        ''' <summary>The break workbook from the main window, and the calculator its start screen's button opens on a page.</summary>
        Friend Shared Function OpenedCalculator(Of T As Control)(window As MainWindow.RibbonWindow, button As String) As T
            Dim workbook = window.Click(Of Global.Aegis.DesignerBreakCalculatorDock)("btn_break_workbook")
            DirectCast(workbook.StartScreen.Controls.Find(button, True).Single(), Button).PerformClick()
            Return workbook.Pages(workbook.Pages.Count - 1).Controls.OfType(Of T)().Single()
        End Function

        ''' <summary>
        ''' The gassed bulk emulsion and Granite picked, a 3.5 in hole typed: the break radius (where the stress falls to the
        ''' rock's dynamic tensile strength) shows, and the results grid a row for each zone's radius.
        ''' </summary>
        <Fact>
        Public Sub BulkEmulsionInGraniteShowsItsBreakRadiusAndResults()
            Using window As New MainWindow.RibbonWindow()
                Dim calculator = OpenedCalculator(Of Global.Aegis.BreakControl)(window, "btn_radial_break")
                DirectCast(calculator.Controls.Find("cbo_explosive", True).Single(), ComboBox).SelectedIndex = 2
                DirectCast(calculator.Controls.Find("cbo_rock", True).Single(), ComboBox).SelectedIndex = 1
                ' The grid looks its mean column up under a hidden (empty) key, which finds nothing: the calculation stops
                ' there once the break radius is set (README).
                Dim stopped = Record.Exception(Sub() TypeInto.TypeInto(calculator.Controls.Find("dui_hole_diameter", True).Single(), "3.5"))
                Assert.IsType(Of KeyNotFoundException)(stopped.GetBaseException())
                Assert.Equal(0.0889, calculator.Controller.HoleDiameter, 6)

                Dim radius = DirectCast(calculator.Controls.Find("dui_break_radius", True).Single(), Global.CalteNor.DoubleUnitInput3)
                Assert.InRange(calculator.Controller.BreakRadius, 0.5, 2)
                Assert.Equal((calculator.Controller.BreakRadius / 0.3048).ToString("0.000"), MainWindow.RibbonWindow.Inner(Of TextBox)(radius).Text)
                Dim grid = DirectCast(calculator.Controls.Find("VariationValuesGrid", True).Single(), Global.CalteNor.StromaGrid).GridControl
                Assert.Equal(5, grid.PrimaryGrid.Rows.Count)
            End Using
        End Sub

    End Class

End Namespace
