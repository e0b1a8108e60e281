' Binds the break-step control's inputs and displays to its controller and reacts to its buttons.
' Most state lives on the controller. The CalculateSpacingOverlap and CalculateBurdenOverlap flags
' decide, through bindings, which input of each spacing/overlap or burden/overlap pair is
' editable. The push-button handlers only flip those flags. A units change sets Units first, then
' rebuilds every binding and refreshes the figure, charts, grid and summaries from freshly fetched
' break models. The main break model's tonnages can be copied to the clipboard as delimited text.
' The table of strength variations can be saved as a comma-delimited file.
Imports UUBase.Common.Core
Imports UUBase.Extensions
Imports UUBase.Common
Imports UUBase.Common.Databinding
Imports CalteNor
Imports Stroma.Grid
Imports System.IO
Imports Aegis.Core
Imports UUBase.Common.Core.Convert
Imports System.Web
Imports UUBase.Common.files

Partial Public Class BreakStepControl
    Inherits ControlledControl

#Region "Set Visible Fields"

    ''' <summary>
    ''' Each control's bindings are cleared before new ones are added, so running this again (as
    ''' UpdateControls does after every units change) replaces the bindings. Without the Clear,
    ''' WinForms would throw an ArgumentException for a second binding on the same control property.
    ''' </summary>
    Private Sub SetEnableDisableState()
        Me.DataBindings.Clear()
        ' The control's own Text follows the controller's Name, with formatting turned off, unlike
        ' the value bindings below.
        Me.DataBindings.Add(New Binding(SystemPropertyNames.Text, Controller, SystemPropertyNames.Name, False, DataSourceUpdateMode.OnPropertyChanged))

        txt_explosive_name.DataBindings.Clear()
        ' Controller.ExplosiveProperties is read once here, so this binding stays on that object
        ' until this method runs again.
        txt_explosive_name.DataBindings.Add(New Binding(SystemPropertyNames.Text, Controller.ExplosiveProperties, SystemPropertyNames.Name, True, DataSourceUpdateMode.OnPropertyChanged))

        dui_hole_diameter.DataBindings.Clear()
        dui_hole_diameter.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller, SystemPropertyNames.HoleDiameter, True, DataSourceUpdateMode.OnPropertyChanged))
        ' Assigning Endorse replaces any earlier delegate, so repeated calls leave a single
        ' hole-diameter check in place.
        dui_hole_diameter.Endorse = AddressOf isHoleDiameterValid

        dui_spacing.DataBindings.Clear()
        dui_spacing.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller, SystemPropertyNames.Spacing, True, DataSourceUpdateMode.OnPropertyChanged))
        ' Spacing takes EnabledState straight from CalculateSpacingOverlap and IsInputReadOnly
        ' through NegateBinding. The spacing-overlap input binds the same two properties with the
        ' binding kinds swapped, so one flag drives the two inputs in opposite ways.
        dui_spacing.DataBindings.Add(New Binding(SystemPropertyNames.EnabledState, Controller, NameOf(Controller.CalculateSpacingOverlap)))
        dui_spacing.DataBindings.Add(New NegateBinding(NameOf(CalteNor.DoubleUnitInput3.IsInputReadOnly), Controller, NameOf(Controller.CalculateSpacingOverlap)))

        dui_burden.DataBindings.Clear()
        dui_burden.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller, SystemPropertyNames.Burden, True, DataSourceUpdateMode.OnPropertyChanged))
        ' Same pairing as spacing: CalculateBurdenOverlap drives burden one way and the
        ' burden-overlap input the other way.
        dui_burden.DataBindings.Add(New Binding(SystemPropertyNames.EnabledState, Controller, NameOf(Controller.CalculateBurdenOverlap)))
        dui_burden.DataBindings.Add(New NegateBinding(NameOf(CalteNor.DoubleUnitInput3.IsInputReadOnly), Controller, NameOf(Controller.CalculateBurdenOverlap)))

        dui_current_pattern_sb_ratio.DataBindings.Clear()
        dui_current_pattern_sb_ratio.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller, SystemPropertyNames.CurrentPatternSBRatio, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_current_pattern_sb_ratio.Endorse = AddressOf isSBRatioValid
        dui_burden_overlap.PreventativeEndorse = AddressOf isNewBurdenOverlapValid

        dui_burden_overlap.DataBindings.Clear()
        ' The overlap value itself is always two-way bound; only its editability and enabled state
        ' follow the flag.
        dui_burden_overlap.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller, SystemPropertyNames.BurdenOverlap, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_burden_overlap.DataBindings.Add(New NegateBinding("", Controller, NameOf(Controller.CalculateBurdenOverlap)))
        dui_burden_overlap.DataBindings.Add(New Binding(NameOf(CalteNor.DoubleUnitInput3.IsInputReadOnly), Controller, NameOf(Controller.CalculateBurdenOverlap)))
        dui_burden_overlap.DataBindings.Add(New NegateBinding(SystemPropertyNames.EnabledState, Controller, NameOf(Controller.CalculateBurdenOverlap)))
        dui_hole_spacing_overlap.PreventativeEndorse = AddressOf isNewSpacingOverlapValid

        dui_hole_spacing_overlap.DataBindings.Clear()
        ' Spacing overlap mirrors the burden-overlap bindings above, driven by
        ' CalculateSpacingOverlap instead.
        dui_hole_spacing_overlap.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller, SystemPropertyNames.SpacingOverlap, True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hole_spacing_overlap.DataBindings.Add(New NegateBinding("", Controller, NameOf(Controller.CalculateSpacingOverlap)))
        dui_hole_spacing_overlap.DataBindings.Add(New Binding(NameOf(CalteNor.DoubleUnitInput3.IsInputReadOnly), Controller, NameOf(Controller.CalculateSpacingOverlap)))
        dui_hole_spacing_overlap.DataBindings.Add(New NegateBinding(SystemPropertyNames.EnabledState, Controller, NameOf(Controller.CalculateSpacingOverlap)))

        dui_charge_diameter.DataBindings.Clear()
        dui_charge_diameter.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller, SystemPropertyNames.ChargeDiameter, True, DataSourceUpdateMode.OnPropertyChanged))

        dui_static_tensile_strength.DataBindings.Clear()
        ' Tensile strength binds to the controller itself, not to CurrentRockProperties like
        ' compressive strength, so it can hold a custom value while UseCustomStaticTensileStrength
        ' is set.
        dui_static_tensile_strength.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller, SystemPropertyNames.StaticTensileStrength, True, DataSourceUpdateMode.OnPropertyChanged))

        dui_static_compressive_strength.DataBindings.Clear()
        dui_static_compressive_strength.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller.CurrentRockProperties, SystemPropertyNames.StaticCompressiveStrength, True, DataSourceUpdateMode.OnPropertyChanged))

        txt_rock_name.DataBindings.Clear()
        txt_rock_name.DataBindings.Add(New Binding(SystemPropertyNames.Text, Controller.CurrentRockProperties, SystemPropertyNames.Name, True, DataSourceUpdateMode.OnPropertyChanged))

        dui_time_to_free_face.DataBindings.Clear()
        ' The calculated unit-charge outputs bind to Controller.UnitChargeValues. NameOf ties each
        ' property name to the member, so a rename there cannot silently break the binding.
        dui_time_to_free_face.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.TimeToFreeFace), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_unit_charge_length.DataBindings.Clear()
        dui_unit_charge_length.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeLength), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_unit_charge_volume.DataBindings.Clear()
        dui_unit_charge_volume.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeVolume), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_unit_charge_weight.DataBindings.Clear()
        dui_unit_charge_weight.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeWeight), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_unit_charge_energy.DataBindings.Clear()
        dui_unit_charge_energy.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeEnergy), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_internal_surface_area.DataBindings.Clear()
        dui_internal_surface_area.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeInternalArea), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_impulse_force.DataBindings.Clear()
        dui_impulse_force.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller.UnitChargeValues, NameOf(Controller.UnitChargeValues.UnitChargeImpluse), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_explosive_detonation_pressure.DataBindings.Clear()
        dui_explosive_detonation_pressure.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller.ExplosiveProperties, SystemPropertyNames.DetonationPressure, True, DataSourceUpdateMode.OnPropertyChanged))

        dui_thermochemical_pressure.DataBindings.Clear()
        dui_thermochemical_pressure.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller.ExplosiveProperties, SystemPropertyNames.ThermochemicalPressure, True, DataSourceUpdateMode.OnPropertyChanged))

        dui_break_radius.DataBindings.Clear()
        dui_break_radius.DataBindings.Add(New Binding(SystemPropertyNames.DataValue, Controller, SystemPropertyNames.DataValue, True, DataSourceUpdateMode.OnPropertyChanged))

        textbox_comments.DataBindings.Clear()
        textbox_comments.DataBindings.Add(New Binding("", Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))

        CircleOverlapFigure1.DataBindings.Clear()
        ' The overlap figure redraws from the controller's break radius, spacing, burden, both
        ' overlaps and the staggered flag. Each binding updates on property change, so edits above
        ' show in the figure at once.
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure.TrueRadius), Controller, NameOf(BreakStepController.BreakRadius), True, DataSourceUpdateMode.OnPropertyChanged))
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure.TrueSpacing), Controller, SystemPropertyNames.Spacing, True, DataSourceUpdateMode.OnPropertyChanged))
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure.TrueBurden), Controller, SystemPropertyNames.Burden, True, DataSourceUpdateMode.OnPropertyChanged))
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure.SpacingOverlap), Controller, SystemPropertyNames.SpacingOverlap, True, DataSourceUpdateMode.OnPropertyChanged))
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure.BurdenOverlap), Controller, SystemPropertyNames.BurdenOverlap, True, DataSourceUpdateMode.OnPropertyChanged))
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure.Staggered), Controller, NameOf(BreakStepController.OverlapStaggered), True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

#End Region

    ''' <summary>
    ''' True means a custom tensile strength is in use: the push button shows checked, the input
    ''' becomes editable and reachable by Tab, and the controller is told to use the entered value.
    ''' False reverses all four.
    ''' </summary>
    Private Sub SetStrengthInputReadOnlyState(enabled As Boolean)
        dui_static_tensile_strength.PushButtonChecked = enabled
        dui_static_tensile_strength.IsInputReadOnly = Not enabled
        'Allow to tab into the stens field if custom is selected
        dui_static_tensile_strength.TabStop = enabled
        Controller.UseCustomStaticTensileStrength = enabled
    End Sub
    ''' <summary>
    ''' Pressing the overlap input's button makes the overlap the editable value by clearing the
    ''' flag the bindings watch.
    ''' </summary>
    Private Sub dui_hole_spacing_overlap_PushButtonClick(sender As Object, e As EventArgs) Handles dui_hole_spacing_overlap.PushButtonClick
        Controller.CalculateSpacingOverlap = False
    End Sub
    ''' <summary>
    ''' Pressing spacing's button sets the flag back, making spacing editable and the overlap
    ''' read-only.
    ''' </summary>
    Private Sub dui_spacing_PushButtonClick(sender As Object, e As EventArgs) Handles dui_spacing.PushButtonClick
        Controller.CalculateSpacingOverlap = True
    End Sub
    Private Sub dui_burden_overlap_PushButtonClick(sender As Object, e As EventArgs) Handles dui_burden_overlap.PushButtonClick
        Controller.CalculateBurdenOverlap = False
    End Sub
    Private Sub dui_burden_PushButtonClick(sender As Object, e As EventArgs) Handles dui_burden.PushButtonClick
        Controller.CalculateBurdenOverlap = True
    End Sub
    Private Sub lbl_show_details_Click(sender As Object, e As EventArgs) Handles lbl_show_details.Click
        ' Toggling the check box raises CheckedChanged, so the handler below does all the layout
        ' work for both the label and the button.
        btn_show_additional_values.Checked = Not btn_show_additional_values.Checked
    End Sub

    Private Sub btn_show_additional_values_CheckedChanged(sender As Object, e As EventArgs) Handles btn_show_additional_values.CheckedChanged
        Dim hidingAdditionalValues = Not btn_show_additional_values.Checked
        ' Only the height changes, between the panel's MinimumSize and MaximumSize heights; the
        ' width is kept.
        panel_sts.Size = If(hidingAdditionalValues, New Size(panel_sts.Size.Width, panel_sts.MinimumSize.Height), New Size(panel_sts.Size.Width, panel_sts.MaximumSize.Height))
        panel_calculated_values.Visible = Not hidingAdditionalValues
        lbl_calculated_values_sub_heading.Visible = Not hidingAdditionalValues
        panel_calculated_unit_charge_values.Visible = Not hidingAdditionalValues
        lbl_unit_charge_calculated_values_sub_heading.Visible = Not hidingAdditionalValues

        ' The variation grid shows rock strengths only while details are shown.
        VariationValuesGrid.ShowRockStrengths = btn_show_additional_values.Checked
        Dim show_details = My.Resources.UI_Strings.str_Show_Details1
        Dim hide_details = My.Resources.UI_Strings.str_Hide_Details1

        lbl_show_details.Text = If(hidingAdditionalValues, String.Format("{0}", show_details), String.Format("{0}", hide_details))
        panel_data.Size = New Size(0, 0)
    End Sub

    ''' <summary>
    ''' Handles all four unit-choice events of the options button. Units is set before
    ''' SetEnableDisableState so the rebuilt bindings and unit selectors pick up the new choice.
    ''' </summary>
    Private Sub UpdateControls(e As EventArgs) Handles btn_options.ControlSpecificUnitsClick, btn_options.MetricUnitsClick, btn_options.ImperialUnitsClick, btn_options.ProjectUnitsClick
        Units = btn_options.Units

        SetEnableDisableState()
        ControlExtensions.ShowUnitSelectors(Me, btn_options.ShowUnitSelectors)
        ' The figure draws in millimetres when DisplayBaseUnits is True and in inches otherwise.
        CircleOverlapFigure1.LengthTargetUnit = If(DisplayBaseUnits, UUBase.Common.Math.Units.LengthConverter.IDX_mm, UUBase.Common.Math.Units.LengthConverter.IDX_inch)
        chart_break_extent.DisplayBaseUnits = (DisplayBaseUnits)
        chart_variance.DisplayBaseUnits = (DisplayBaseUnits)
        ' The main model and the variations are fetched once here and passed to the grid and both
        ' update routines, so all of them show the same results.
        Dim main_break_result = Controller.GetMainBreakModel()

        Dim variation_results = Controller.GetBreakModelVariations
        VariationValuesGrid.UpdateBreakCalculatorGrid(variation_results)

        update_summary_results(main_break_result)
        update_variation_results(variation_results)
    End Sub

    Private Sub btn_options_TrailingZeroesClick(sender As Object, e As EventArgs)
        ' Applies the options button's trailing-zero setting to every control under this one.
        ControlExtensions.ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)
    End Sub

    Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
        ' The controller keeps the digit count, so after changing it the value it now holds is
        ' pushed to every control. The same holds for the increase button below.
        Controller.DecreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
        Controller.IncreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    End Sub

    Private Sub btn_copy_Click(sender As Object, e As EventArgs) Handles btn_copy.Click
        ' Copies only the main break model, tab-delimited.
        copy_results_clipboard(System.Convert.ToChar(vbTab))
    End Sub

    Private Sub btn_copy_with_semicolons_Click(sender As Object, e As EventArgs)
        copy_results_clipboard(";"c)
    End Sub
    Private Sub btn_export_to_file_Click(sender As Object, e As EventArgs) Handles btn_export_to_file.Click
        export_results_to_file()
    End Sub

    Private Sub btn_open_explosive_Click(sender As Object, e As EventArgs) Handles btn_open_explosive.Click

        ' if there is a loaded explosive then open it
        Dim loaded_explosive = Controller.GetLoadedExplosive()
        ' Nothing opens when no explosive is loaded. The dialog shows the loaded explosive's
        ' SourceExplosive, and Using disposes the modal form once it closes.
        If loaded_explosive IsNot Nothing Then
            Using f = New DBAdmin.Explosive.ExplosiveReadonlyView(_global, loaded_explosive.SourceExplosive)
                f.StartPosition = FormStartPosition.CenterParent
                f.ShowDialog(Me)
            End Using
        End If
    End Sub
    Private Sub btn_open_explosive_calculator_Click(sender As Object, e As EventArgs) Handles btn_open_explosive_calculator.Click
        Dim explosive As Explosive
        explosive = Controller.GetDatabaseExplosive()

        ' Without a database explosive the calculator is not opened.
        If explosive Is Nothing Then Return

        Dim current_explosive = explosive.Clone
        ' The calculator receives the result of Clone together with the controller's current
        ' charge diameter.
        Using f = New VODPatternCalculatorForm(_global, current_explosive, Controller.ChargeDiameter)
            f.StartPosition = FormStartPosition.CenterParent
            f.ShowDialog(Me)
        End Using
    End Sub
    Private Sub btn_open_rock_Click(sender As Object, e As EventArgs) Handles btn_open_rock.Click
        Dim current_rock = Controller.GetCurrentRock
        ' Without a current rock the read-only rock view is not opened.
        If current_rock Is Nothing Then Exit Sub

        Using f = New DBAdmin.Ore.OreReadonlyView(_global, current_rock)
            f.StartPosition = FormStartPosition.CenterParent
            f.ShowDialog(Me)
        End Using
    End Sub
    Private Sub dui_static_tensile_strength_PushButtonClick(sender As Object, e As EventArgs) Handles dui_static_tensile_strength.PushButtonClick
        ' Passes the negation of the current checked state, so each press toggles: an unchecked
        ' button leads to SetStrengthInputReadOnlyState(True), leaving it checked and editable.
        SetStrengthInputReadOnlyState(Not dui_static_tensile_strength.PushButtonChecked)
    End Sub

    Private Sub btn_help_Click(sender As Object, e As EventArgs) Handles btn_help.Click
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_STEP_2___RADIAL_BREAK)
    End Sub

#Region "Strength Chart/Grid"

    Private Sub cbo_strength_values_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' The combo's index is stored as the controller's selected variation index, so the list
        ' order must match the controller's variations.
        Controller.SelectedBreakModelVariationIndex = cbo_strength_values.SelectedIndex
    End Sub
#End Region

    Private Sub export_results_to_file()
        Dim filename As String
        ' The default file name joins explosive name, rock name, hole diameter with its unit,
        ' spacing, and burden with its unit. For example "Expl_Rock_102_mm_2.5_3_m" before
        ' MakeSafeFilename replaces unusable characters with underscores.
        filename = String.Format("{0}_{1}_{2}_{3}_{4}_{5}_{6}",
                                                   {Controller.GetDatabaseExplosive().Name _
                                                     , Controller.GetCurrentRock().Name _
                                                     , dui_hole_diameter.DisplayValue _
                                                     , dui_hole_diameter.DisplayUnitString _
                                                     , dui_spacing.DisplayValue _
                                                     , dui_burden.DisplayValue _
                                                     , dui_burden.DisplayUnitString})
        filename = Paths.MakeSafeFilename(filename, "_"c)

        Dim savePath As String
        ' The filter uses ProjectConstants.DelimitedFileExtension both in the visible description
        ' and in the pattern.
        savePath = Common.UserPrompts.SaveFileDialogPrompt(Nothing, "Select File to save table to", String.Format("CSV (*{0})|*{0}", ProjectConstants.DelimitedFileExtension), filename)
        ' A cancelled dialog returns an empty path, and nothing is written.
        If String.IsNullOrEmpty(savePath) Then Exit Sub
        ' The file holds the whole variation table with commas, while the clipboard copy holds
        ' only the main model.
        Dim sb = break_table_to_delimiter_string(System.Convert.ToChar(","))
        ' WriteAllText creates the file or overwrites an existing one. An empty table writes an
        ' empty file.
        System.IO.File.WriteAllText(savePath, sb.ToString())
    End Sub
    Private Sub copy_results_clipboard(delimiter_char As Char)
        Dim b = get_results_string(delimiter_char)
        ' The clipboard is set only when text was built; with no main model the builder stays
        ' empty and the clipboard is left unchanged.
        If b.Length Then My.Computer.Clipboard.SetText(b.ToString)
    End Sub
    Private Function get_results_string(delimiter_char As Char) As Text.StringBuilder
        ' Feeds the controller's current main break model into the overload below.
        Return get_results_string(Controller.GetMainBreakModel(), delimiter_char)
    End Function

    ''' <summary>The break of one model: a header line and the model's line.</summary>
    Private Function get_results_string(model As UUBase.Common.Core.Break.BreakModel2, delimiter_char As Char) As Text.StringBuilder
        Dim text As New Text.StringBuilder()
        ' Without a model the result is empty, with no header either, which the clipboard copy
        ' relies on to skip.
        If model Is Nothing Then Return text
        append_break_header(text, delimiter_char)
        ' The single row is labelled with BreakStepController.Title.
        append_break_row(text, delimiter_char, BreakStepController.Title, model)
        Return text
    End Function

    ''' <summary>The break table: a header line and one line per rock strength variation.</summary>
    Private Function break_table_to_delimiter_string(delimiter_char As Char) As Text.StringBuilder
        Dim text As New Text.StringBuilder()
        Dim breaks = Controller.GetBreakModelVariations()
        ' A missing or empty variation set gives an empty builder with no header.
        If breaks Is Nothing OrElse breaks.Count = 0 Then Return text
        append_break_header(text, delimiter_char)
        For Each variation In breaks
            ' Each variation's Key becomes the row label, and rows follow the collection's
            ' enumeration order.
            append_break_row(text, delimiter_char, variation.Key, variation.Value)
        Next
        Return text
    End Function

    Private Shared Sub append_break_header(text As Text.StringBuilder, delimiter_char As Char)
        ' The first header cell is empty because each data row starts with its label. That gives
        ' six cells: label column, then crush, shatter, minimum, pattern and maximum.
        text.AppendLine(String.Join(delimiter_char, {String.Empty, My.Resources.UI_Strings.str_Crush, My.Resources.UI_Strings.str_Shatter,
                                                     My.Resources.UI_Strings.str_Minimum3, My.Resources.UI_Strings.str_Pattern, My.Resources.UI_Strings.str_Maximum3}))
    End Sub

    ''' <summary>Crush, shatter, minimum, pattern and maximum tonnages of one break.</summary>
    Private Shared Sub append_break_row(text As Text.StringBuilder, delimiter_char As Char, name As String, b As UUBase.Common.Core.Break.BreakModel2)
        ' A missing model adds no row; the header already written stays.
        If b Is Nothing Then Return
        ' Values are written with plain ToString, without the units or decimal-digit settings the
        ' display controls use.
        text.AppendLine(String.Join(delimiter_char, {name, b.CrushZoneTonnage.ToString(), b.ShatterZoneTonnage.ToString(),
                                                     b.MinimumBreakTonnage.ToString(), b.PatternBreakTonnage.ToString(), b.MaximumBreakTonnage.ToString()}))
    End Sub

End Class
