Namespace Aegis.MainWindow

    ''' <summary>
    ''' The break workbook's unit charge calculator shows the figures of the explosive and the rock picked.
    ''' </summary>
    Public Class UnitChargeProductBoxesTests

        ''' <summary>
        ''' The workbook's unit charge calculator, from the main window and the start screen, with the database's gassed
        ''' bulk emulsion and Granite picked, an 8.9 cm hole and a 2.5 m burden typed (each box clicked into first).
        ''' </summary>
        Friend Shared Function Calculator(window As RibbonWindow) As Global.Aegis.UnitChargeCalculatorView
            Dim workbook = window.Click(Of Global.Aegis.DesignerBreakCalculatorDock)("btn_break_workbook")
            DirectCast(workbook.StartScreen.Controls.Find("btn_unit_charge", True).Single(), Button).PerformClick()
            Dim view = workbook.Pages(workbook.Pages.Count - 1).Controls.OfType(Of Global.Aegis.UnitChargeCalculatorView)().Single()
            Dim explosives = DirectCast(view.Controls.Find("cbo_explosive", True).Single(), ComboBox)
            explosives.SelectedIndex = explosives.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = "Bulk emulsion, gassed to 1.15 g/cc")
            Dim rocks = DirectCast(view.Controls.Find("cbo_rock", True).Single(), ComboBox)
            rocks.SelectedIndex = rocks.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = "Granite")
            For Each typed In {("dui_hole_diameter", "8.9"), ("dui_current_pattern_burden", "2.5")}
                Dim box = RibbonWindow.Inner(Of TextBox)(view.Controls.Find(typed.Item1, True).Single())
                box.Focus()
                Application.DoEvents()
                box.Text = typed.Item2
                workbook.ValidateChildren()
            Next
            Return view
        End Function

        ''' <summary>The text a box of the calculator shows, with its unit.</summary>
        Friend Shared Function Shown(view As Control, name As String) As String
            Dim box = DirectCast(view.Controls.Find(name, True).Single(), Global.CalteNor.DoubleUnitInput3)
            Return RibbonWindow.Inner(Of TextBox)(box).Text & " " & box.DisplayUnitString
        End Function

        <Fact>
        Public Sub ExplosiveAndRockBoxesShowThePickedProductsFigures()
            Using window As New RibbonWindow()
                Dim view = Calculator(window)
                ' The seven explosive boxes, then the rock's (Granite has no dynamic strengths).
                For Each box In {("dui_charge_diameter", "8.900 cm"), ("dui_vod_at_charge_diameter", "5750.000 m/s"), ("dui_charge_density", "71.792 lb/ft³"),
                                 ("dui_ideal_detonation_velocity", "5750.000 m/s"), ("dui_bulk_internal_energy", "3680000.00 kJ/m³"),
                                 ("dui_explosive_detonation_pressure", "9505.4687 MPa"), ("dui_thermochemical_pressure", "4752.7344 MPa"),
                                 ("dui_pwave", "5500.000 m/s"), ("dui_swave", "3200.000 m/s"), ("dui_crack_velocity", "2090.000 m/s"), ("dui_rock_density", "165.434 lb/ft³"),
                                 ("dui_static_tensile_strength", "12.00 MPa"), ("dui_static_compressive_strength", "180.00 MPa")}
                    Assert.Equal(box.Item2, Shown(view, box.Item1))
                Next
            End Using
        End Sub

    End Class

End Namespace
