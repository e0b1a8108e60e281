' Wires the unit charge calculator's buttons, combo boxes and option menus to its controller, its
' display fields and its animated figure. Rock and explosive picks go to the controller first, and
' the open buttons and input locks are then set from what the controller holds. A unit change
' stores Units before ResetUnits runs, because ResetUnits and the combo updates read
' DisplayBaseUnits. The copy commands build a fresh unit charge from the controller's current
' values. Each value is formatted through its matching display field and tab- or
' semicolon-separated text goes to the clipboard.
Imports CalteNor
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Enumerations.UnitEnumerations
Imports UUBase.Common.Math
Imports UUBase.Common.Core.Break
Imports Aegis.DBAdmin.Ore
Imports Aegis.DBAdmin.Explosive
Imports UUBase.Common.Enumerations
Imports calmeZo.Utilities.Strings

Partial Public Class UnitChargeCalculatorView
    Inherits Aegis.ControlledControl

    ''' <summary>
    ''' Each Initialize call gives a group of display fields one converter, two units, the
    ''' DisplayBaseUnits flag and a digit count. Fields in a group always share settings, so a field
    ''' added to the form must join the right group here. Most converters are built on the first
    ''' unit passed, but the area and impulse calls use a different converter unit.
    ''' </summary>
    Private Sub ResetUnits()
        ' Both diameters share the inch/centimeter pair with three digits, so hole and charge
        ' diameter always show in the same unit.
        ControlExtensions.Initialize({dui_charge_diameter, dui_hole_diameter}, New LengthConverter(Length.Unit.inch), Length.Unit.inch, Length.Unit.centimeters, DisplayBaseUnits, 3)

        ControlExtensions.Initialize({dui_unit_charge_length2, dui_current_pattern_burden}, New LengthConverter(Length.Unit.feet), Length.Unit.feet, Length.Unit.meters, DisplayBaseUnits, 3)

        ControlExtensions.Initialize({dui_static_compressive_strength, dui_static_tensile_strength, dui_dynamic_compressive_strength, dui_dynamic_tensile_strength}, New PressureConverter(Pressure.Unit.poundsPerSquareInch), Pressure.Unit.poundsPerSquareInch, Pressure.Unit.megaPascals, DisplayBaseUnits, 2)

        ControlExtensions.Initialize({dui_charge_density, dui_rock_density}, New DensityConverter(Density.Unit.TonnesPerCubicMeter), Density.Unit.TonnesPerCubicMeter, Density.Unit.PoundPerCubicFoot, DisplayBaseUnits, 3)

        ' Detonation and thermochemical pressure get their own kilobar-based group with four
        ' digits. The strength fields above use psi with two digits.
        ControlExtensions.Initialize({dui_explosive_detonation_pressure, dui_thermochemical_pressure}, New PressureConverter(Pressure.Unit.kiloBar), Pressure.Unit.kiloBar, Pressure.Unit.megaPascals, DisplayBaseUnits, 4)

        ControlExtensions.Initialize({dui_ideal_detonation_velocity, dui_pwave, dui_swave, dui_crack_velocity, dui_vod_at_charge_diameter}, New VelocityConverter(Velocity.Unit.feetPerSecond), Velocity.Unit.feetPerSecond, Velocity.Unit.metersPerSecond, DisplayBaseUnits, 3)

        With dui_bulk_internal_energy
            ControlExtensions.Initialize(dui_bulk_internal_energy, New BulkEnergyConverter(BulkEnergy.Unit.BtupoundPerCubicFoot), BulkEnergy.Unit.BtupoundPerCubicFoot, BulkEnergy.Unit.kilojoulesPerCubicMeter, DisplayBaseUnits, 2)
        End With

        With dui_time_to_free_face2
            ' This overload gets a single unit and no DisplayBaseUnits, so switching between
            ' imperial and metric leaves the time-to-free-face field in milliseconds.
            ControlExtensions.Initialize(dui_time_to_free_face2, New TimeConverter(Time.Unit.milliseconds, Time.Unit.milliseconds), Time.Unit.milliseconds, 2)
        End With

        With dui_unit_charge_volume2
            ControlExtensions.Initialize(dui_unit_charge_volume2, New VolumeConverter(Volume.Unit.cubic_feet), Volume.Unit.cubic_feet, Volume.Unit.cubic_meters, DisplayBaseUnits, 2)
        End With

        With dui_unit_charge_weight2
            ControlExtensions.Initialize(dui_unit_charge_weight2, New WeightConverter(Weight.Unit.pound), Weight.Unit.pound, Weight.Unit.kilogram, DisplayBaseUnits, 2)
        End With

        With dui_unit_charge_energy2
            ControlExtensions.Initialize(dui_unit_charge_energy2, New EnergyConverter(Energy.Unit.inchPoundForces), Energy.Unit.inchPoundForces, Energy.Unit.footPoundForces, DisplayBaseUnits, 2)
        End With

        ' The converter is built on square feet while square inches is passed as the first unit.
        ControlExtensions.Initialize({dui_internal_surface_area}, New AreaConverter(Area.Unit.squareFeet), Area.Unit.squareInches, Area.Unit.squareFeet, DisplayBaseUnits, 2)

        ' The converter's unit differs from the pound-force-second unit passed next.
        ControlExtensions.Initialize({dui_impulse_force}, New ForceSecondUnitConverter(ForceSecond.Unit.PoundPerMinuteTimesSquareInch), ForceSecond.Unit.PoundForceSecond, ForceSecond.Unit.NewtonSecond, DisplayBaseUnits, 2)
    End Sub

    Private Sub btn_help_Click(sender As Object, e As EventArgs) Handles btn_help.Click
        ' Opens the help topic for this calculator by a fixed ID.
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_UNIT_CHARGE_2)
    End Sub

    Private Sub btn_play_Click(sender As Object, e As EventArgs) Handles btn_play.Click
        ' The figure is toggled first, so the image below comes from the new state. While playing
        ' the button shows pause, and while paused it shows play.
        UnitChargeFigure1.PlayOrPause()

        If Not UnitChargeFigure1.Playing Then
            btn_play.Image = My.Resources.action_play_20x20
        Else
            btn_play.Image = My.Resources.action_pause_20x20
        End If
    End Sub

    ''' <summary>
    ''' Runs when the figure's playback ends: only the button image is reset. The figure itself is not told to pause.
    ''' </summary>
    Private Sub PauseFigureAnimation() Handles UnitChargeFigure1.PlaybackEnded
        btn_play.Image = My.Resources.action_play_20x20
    End Sub

    ''' <summary>
    ''' The controller's value is read back after the assignment, so the checks below use whatever
    ''' the controller keeps, not the raw combo value.
    ''' </summary>
    Private Sub cbo_rock_SelectedIndexChanged(sender As Object, e As EventArgs)
        Controller.SelectedRock = Me.cbo_rock.SelectedRock

        ' With a rock chosen, both static strength fields are unchecked and made read-only.
        ' Choosing no rock leaves their lock state as it was.
        If Not Controller.SelectedRock Is Nothing Then
            dui_static_tensile_strength.PushButtonChecked = False
            dui_static_compressive_strength.PushButtonChecked = False
            dui_static_tensile_strength.IsInputReadOnly = True
            dui_static_compressive_strength.IsInputReadOnly = True
        End If

        ' The open-rock button is shown only while the controller holds a rock.
        If Controller.SelectedRock Is Nothing Then
            btn_open_rock.Visible = False
        Else
            btn_open_rock.Visible = True
        End If
    End Sub

    Private Sub btn_open_rock_Click(sender As Object, e As EventArgs) Handles btn_open_rock.Click
        ' ShowDialog(Me) blocks until the read-only view closes. Using then disposes it, so each
        ' click builds a new view.
        Using wf As OreReadonlyView = New OreReadonlyView(_global, Controller.SelectedRock)
            wf.StartPosition = FormStartPosition.CenterParent
            wf.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Same flow as the rock combo, but an explosive pick only sets the open button and locks no
    ''' input fields.
    ''' </summary>
    Private Sub cbo_explosives_SelectedIndexChanged(sender As Object, e As EventArgs)
        Controller.SelectedExplosive = Me.cbo_explosive.SelectedExplosive

        If Controller.SelectedExplosive Is Nothing Then
            btn_open_explosive.Visible = False
        Else
            btn_open_explosive.Visible = True
        End If
    End Sub

    Private Sub OpenExplosivesView_Click(sender As Object, e As EventArgs)
        ' Opens whatever explosive the controller holds at click time, modally and centered on
        ' this control.
        Using wf As ExplosiveReadonlyView = New ExplosiveReadonlyView(_global, Controller.SelectedExplosive)
            wf.StartPosition = FormStartPosition.CenterParent
            wf.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btn_clear_Click(sender As Object, e As EventArgs) Handles btn_clear.Click
        ' Cancel is the default button, so pressing Enter does not wipe the inputs. Only an
        ' explicit OK reaches the reset below.
        If (MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_all_of4,
                            My.Resources.UI_Strings.str_Delete_Inputs,
                            MessageBoxButtons.OKCancel,
                            MessageBoxIcon.Warning,
                            MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel) Then
            Return
        End If

        ' The combos are reset before Controller.Clear, so any selection change they raise reaches
        ' the controller before it is cleared.
        DirectCast(Me.cbo_explosive, ComboBox).SelectedIndex = 0
        DirectCast(Me.cbo_rock, ComboBox).SelectedIndex = 0
        Controller.Clear()
        UnitChargeFigure1.Clear()
    End Sub

    ''' <summary>
    ''' One handler serves all four unit menu choices. Units is stored first because the figure
    ''' target, ResetUnits and the combo flags below all depend on it.
    ''' </summary>
    Private Sub btn_options_ControlSpecificUnitsChanged(e As EventArgs) Handles btn_options.ControlSpecificUnitsClick, btn_options.MetricUnitsClick, btn_options.ImperialUnitsClick, btn_options.ProjectUnitsClick
        Units = btn_options.Units

        ' The figure's lengths go to feet when DisplayBaseUnits is set and to meters otherwise,
        ' matching the burden field's pair.
        Me.UnitChargeFigure1.LengthTargetUnit = If(DisplayBaseUnits, Length.Unit.feet, Length.Unit.meters)
        ResetUnits()
        ShowUnitSelectors(Me, btn_options.ShowUnitSelectors)

        ' In control-specific mode the combos keep their current setting. Otherwise they show base
        ' units for Imperial, or for Standard with DisplayBaseUnits set. For example, Standard
        ' with DisplayBaseUnits False gives False.
        If Not (Units = DisplayUnitType.Control) Then
            Me.cbo_explosive.DisplayBaseUnits = ((Units = DisplayUnitType.Standard AndAlso DisplayBaseUnits) OrElse (Units = DisplayUnitType.Imperial))
        End If
        If Not (Units = DisplayUnitType.Control) Then
            Me.cbo_rock.DisplayBaseUnits = ((Units = DisplayUnitType.Standard AndAlso DisplayBaseUnits) OrElse (Units = DisplayUnitType.Imperial))
        End If
    End Sub

    Private Sub btn_options_ShowTrailingZerosCheckedChanged(sender As Object, e As EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
        ' Applies the menu's trailing-zero choice to every field in this control.
        ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)
    End Sub

    Private Sub DecreaseDecimalPlaces_Click(sender As Object, e As EventArgs)
        ' The controller owns the digit count. It is changed first, then its resulting value is
        ' pushed to all fields, so they follow any limit the controller keeps.
        Controller.DecreaseDecimalDigits()
        ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub IncreaseDecimalPlaces_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
        ' Mirror of the decrease handler, using the controller's updated count.
        Controller.IncreaseDecimalDigits()
        ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub CopyAsTSV_Click(sender As Object, e As EventArgs) Handles btn_copy.Click, btn_copy.CopyExcelClick
        ' Tab-separated, and the Excel copy uses the same tab-separated text.
        Copy(ControlChars.Tab)
    End Sub

    Private Sub CopyAsCSV_Click(sender As Object, e As EventArgs) Handles btn_copy.CopyCSVClick
        ' The CSV copy separates columns with a semicolon, not a comma.
        Copy(";"c)
    End Sub

    Private Sub lbl_show_details_Click(sender As Object, e As EventArgs) Handles lbl_show_details.Click
        ' Clicking the label toggles the details button as if it had been clicked.
        btn_show_additional_values.Checked = Not btn_show_additional_values.Checked
    End Sub

    ''' <summary>
    ''' Builds the export text with the given separator and puts it on the clipboard only when it is
    ''' non-empty.
    ''' </summary>
    Private Sub Copy(separator As Char)
        Dim totals As System.Text.StringBuilder
        totals = totals_copy(separator)

        If totals.Length = 0 Then
            'do nothing
        Else
            My.Computer.Clipboard.SetText(totals.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Writes a timestamp line, a column header, then one label-and-value row per quantity, in the
    ''' same fixed order on every call.
    ''' </summary>
    Private Function totals_copy(separator As Char) As System.Text.StringBuilder
        Dim data As New System.Text.StringBuilder

        ' The pattern is built from the controller's hole diameter and burden at copy time, with
        ' its middle argument fixed at 0.0.
        Dim pattern = New BasicPattern(Controller.HoleDiameter, 0.0, Controller.Burden)
        ' unitCharge can be Nothing. Every row below still writes its label, with an empty value. The
        ' explosive and rock names come from the controller, so they can appear even when unitCharge is
        ' Nothing.
        Dim unitCharge As UUBase.Common.Core.Break.UnitCharge = UnitChargeFactory.ConstructUnitCharge(pattern, Controller.SelectedRock, Controller.LoadedExplosive)

        ' UTC time keeps the generated stamp free of the local time zone.
        Dim dtm = DateTime.UtcNow
        data.AppendFormat(My.Resources.UI_Strings.str_Generated_by_Aegis_UTC, dtm).AppendLine()

        ' The header string is formatted with the separator so its columns line up with the rows
        ' below.
        data.AppendFormat(My.Resources.UI_Strings.str_Name_Value_Unit, separator).AppendLine()

        ' The separator char is joined into the format string. With a tab it becomes "{0}", tab,
        ' "{1}": label, separator, value.
        Dim lbl As String = "{0}" + separator + "{1}"

        ' Each value is formatted through its display field and is also given the separator, so
        ' exported units and digits follow the form's current settings.
        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Hole_Diameter,
                                                    If(unitCharge Is Nothing, String.Empty, unitCharge.Pattern.HoleDiameter.FormatDecimalWithUnitsHideZeros(Me.dui_hole_diameter, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Burden,
                                                    If(unitCharge Is Nothing, String.Empty, unitCharge.Pattern.Burden.FormatDecimalWithUnitsHideZeros(Me.dui_current_pattern_burden, separator, True, True))).AppendLine()

        ' The name comes from the controller, not the unit charge, so this row can hold a name
        ' when the unit charge is Nothing.
        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Explosive,
                                                  If(Me.Controller.SelectedExplosive Is Nothing, String.Empty, Me.Controller.SelectedExplosive.Name)).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Charge_Diameter,
                                                    If(unitCharge Is Nothing, String.Empty, unitCharge.Explosive.LoadedDiameter.FormatDecimalWithUnitsHideZeros(Me.dui_charge_diameter, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Charge_Density,
                                                    If(unitCharge Is Nothing, String.Empty, unitCharge.Explosive.SourceExplosive.LoadedDensity.FormatDecimalWithUnitsHideZeros(Me.dui_charge_density, separator, True, True))).AppendLine()

        ' Detonation velocity at the loaded charge is formatted with the charge-diameter velocity
        ' field, not the ideal velocity field used on the next row.
        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Detonation_Velocity,
                                                      If(unitCharge Is Nothing, String.Empty, unitCharge.Explosive.DetonationVelocity.FormatDecimalWithUnitsHideZeros(Me.dui_vod_at_charge_diameter, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Ideal_Detonation_Velocity,
                                                      If(unitCharge Is Nothing, String.Empty, unitCharge.Explosive.SourceExplosive.IdealVelocity.FormatDecimalWithUnitsHideZeros(Me.dui_ideal_detonation_velocity, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Bulk_Internal_Energy,
                                                      If(unitCharge Is Nothing, String.Empty, unitCharge.Explosive.InternalEnergy.FormatDecimalWithUnitsHideZeros(Me.dui_bulk_internal_energy, separator, True, True))).AppendLine()

        ' Like the explosive row, the rock name is read from the controller.
        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Rock,
                                         If(Me.Controller.SelectedRock Is Nothing, String.Empty, Me.Controller.SelectedRock.Name)).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Static_Tensile_Strength,
                                                       If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.StaticTensileStrength.FormatDecimalWithUnitsHideZeros(Me.dui_static_tensile_strength, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Static_Compressive_Strength,
                                                       If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.StaticCompressiveStrength.FormatDecimalWithUnitsHideZeros(Me.dui_static_compressive_strength, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Wave_Velocity,
                                                       If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.PWaveVelocity.FormatDecimalWithUnitsHideZeros(Me.dui_pwave, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Wave_Velocity1,
                                                       If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.SWaveVelocity.FormatDecimalWithUnitsHideZeros(Me.dui_swave, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Crack_Velocity,
                                                             If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.CrackVelocity.FormatDecimalWithUnitsHideZeros(Me.dui_crack_velocity, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Density,
                                                      If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.Density.FormatDecimalWithUnitsHideZeros(Me.dui_rock_density, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Dynamic_Tensile_Strength,
                                                       If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.DynamicTensileStrength.FormatDecimalWithUnitsHideZeros(Me.dui_dynamic_tensile_strength, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Dynamic_Compressive_Strength,
                                                            If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.DynamicCompressiveStrength.FormatDecimalWithUnitsHideZeros(Me.dui_dynamic_compressive_strength, separator, True, True))).AppendLine()

        ' RQD, RMR and JRC are written with plain ToString, so they get no unit conversion and no
        ' control over decimal digits.
        data.AppendFormat(lbl, My.Resources.UI_Strings.String949,
                                                       If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.RQD.ToString())).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_RMR,
                                                       If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.RMR.ToString())).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_JRC,
                                                       If(unitCharge Is Nothing, String.Empty, unitCharge.Rock.JRC.ToString())).AppendLine()

        ' TimeToFreeFace is multiplied by 1000 before formatting against the millisecond field.
        ' For example, 0.0025 becomes 2.5.
        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Time_To_Free_Face,
                                                             If(unitCharge Is Nothing, String.Empty, (unitCharge.TimeToFreeFace * 1000).FormatDecimalWithUnitsHideZeros(Me.dui_time_to_free_face2, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Internal_Surface_Area,
                                                             If(unitCharge Is Nothing, String.Empty, unitCharge.SurfaceArea.FormatDecimalWithUnitsHideZeros(Me.dui_internal_surface_area, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Unit_Charge_Length,
                                                             If(unitCharge Is Nothing, String.Empty, unitCharge.Length.FormatDecimalWithUnitsHideZeros(Me.dui_unit_charge_length2, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Unit_Charge_Volume,
                                                             If(unitCharge Is Nothing, String.Empty, unitCharge.Volume.FormatDecimalWithUnitsHideZeros(Me.dui_unit_charge_volume2, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Unit_Charge_Weight,
                                                             If(unitCharge Is Nothing, String.Empty, unitCharge.Weight.FormatDecimalWithUnitsHideZeros(Me.dui_unit_charge_weight2, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Unit_Charge_Energy,
                                                              If(unitCharge Is Nothing, String.Empty, unitCharge.Energy.FormatDecimalWithUnitsHideZeros(Me.dui_unit_charge_energy2, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Unit_Charge_Impulse, If(unitCharge Is Nothing, String.Empty,
                                                                             unitCharge.ImpulseForce.FormatDecimalWithUnitsHideZeros(Me.dui_impulse_force, separator, True, True))).AppendLine()

        ' The pressure rows use the kilobar-based fields with four digits set in ResetUnits.
        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Explosive_Detonation_Pressure,
                                                     If(unitCharge Is Nothing, String.Empty, unitCharge.Explosive.DetonationPressure.FormatDecimalWithUnitsHideZeros(Me.dui_explosive_detonation_pressure, separator, True, True))).AppendLine()

        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Thermochemical_Pressure,
                                                      If(unitCharge Is Nothing, String.Empty, unitCharge.Explosive.ThermoChemicalPressure.FormatDecimalWithUnitsHideZeros(Me.dui_thermochemical_pressure, separator, True, True))).AppendLine()

        ' Comments come straight from the text box, cleaned for the clipboard, and are written
        ' whether or not a unit charge was built.
        data.AppendFormat(lbl, My.Resources.UI_Strings.str_Comments,
                                                       Me.rtb_comments.Text.CleanForClipboard).AppendLine()

        Return data
    End Function
End Class
