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

        ''' <summary>
        ''' On a new page the pattern's spacing and burden boxes show. With the products and hole above, a 1.8 m spacing and a
        ''' 1.5 m burden typed (in the page's feet) show the overlaps of the break circles that the controller works out from
        ''' them and the break radius (rows staggered), and an S/B ratio of 1.2.
        ''' </summary>
        <Fact>
        Public Sub PatternTypedShowsItsOverlapsAndRatio()
            Using window As New MainWindow.RibbonWindow()
                Dim calculator = OpenedCalculator(Of Global.Aegis.BreakControl)(window, "btn_radial_break")
                Dim box = Function(name As String) calculator.Controls.Find(name, True).Single()
                Dim shown = Function(name As String) MainWindow.RibbonWindow.Inner(Of TextBox)(box(name)).Text
                Assert.True(box("dui_spacing").Visible AndAlso box("dui_burden").Visible)
                DirectCast(box("cbo_explosive"), ComboBox).SelectedIndex = 2
                DirectCast(box("cbo_rock"), ComboBox).SelectedIndex = 1
                ' Each value typed stops on the grid's hidden key once the break radius is set, as above.
                For Each typed In {("dui_hole_diameter", "3.5"), ("dui_spacing", "5.906"), ("dui_burden", "4.921")}
                    Record.Exception(Sub() TypeInto.TypeInto(box(typed.Item1), typed.Item2))
                Next

                Dim controller = calculator.Controller
                Assert.Equal(1.8, controller.Spacing, 3)
                Assert.Equal(1.5, controller.Burden, 3)
                Dim diameter = 2 * controller.BreakRadius
                Assert.Equal(((1 - controller.Spacing / diameter) * 100).ToString("0.00"), shown("dui_hole_spacing_overlap"))
                Dim nextRow = Math.Sqrt(controller.Burden ^ 2 + (controller.Spacing / 2) ^ 2)
                Assert.Equal(((1 - nextRow / diameter) * 100).ToString("0.00"), shown("dui_burden_overlap"))
                Assert.Equal("1.20", shown("dui_current_pattern_sb_ratio"))
            End Using
        End Sub

    End Class

End Namespace
