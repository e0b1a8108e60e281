' Connects a break calculator control's inputs, overlap figure, charts, grid and option buttons to
' its Controller, and handles its buttons. FormatSpreadsheetGeneral binds each input's BaseValue
' to a Controller property with OnPropertyChanged updates, so edits reach the controller as they
' are made. The two overlap flags, CalculateSpacingOverlap and CalculateBurdenOverlap, are set by
' the push-button handlers and read back through the bindings to show, hide, lock or skip the
' spacing, burden and overlap inputs. DataUnitsChanged copies the chosen units from btn_options
' and then redraws the figure, charts, grid and combo boxes from the controller's break models.
' The decimal-digit handlers change the controller first and then push its digit count to the
' child controls.
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Databinding
Imports UUBase.Common.Enumerations

Partial Public Class BreakControl
    Inherits ControlledControl

    Private Sub FormatSpreadsheetGeneral()

        ' Every control's bindings are cleared before new ones are added. WinForms throws when a
        ' second binding targets an already bound property, so the clears let this method run
        ' again, for example after the controller changes.
        Me.DataBindings.Clear()
        ' The control's own Text (its page title) follows the calculator's name, with formatting
        ' disabled, unlike the child inputs below.
        Me.DataBindings.Add(New Binding(NameOf(Text), Controller, NameOf(Controller.Name), False, DataSourceUpdateMode.OnPropertyChanged))
        dui_hole_diameter.DataBindings.Clear()
        ' With formatting enabled and OnPropertyChanged, a new BaseValue is written to
        ' Controller.HoleDiameter as soon as it changes, not only when the input loses focus. The
        ' other BaseValue bindings below follow the same pattern.
        dui_hole_diameter.DataBindings.Add(New Binding(NameOf(dui_hole_diameter.BaseValue), Controller, NameOf(Controller.HoleDiameter), True, DataSourceUpdateMode.OnPropertyChanged))

        dui_spacing.DataBindings.Clear()
        dui_spacing.DataBindings.Add(New Binding(NameOf(dui_spacing.BaseValue), Controller, NameOf(Controller.Spacing), True, DataSourceUpdateMode.OnPropertyChanged))
        ' Visible uses a plain Binding on CalculateSpacingOverlap while TabStop goes through
        ' NegateBinding on the same property.
        dui_spacing.DataBindings.Add(New Binding(NameOf(dui_spacing.Visible), Controller, NameOf(Controller.CalculateSpacingOverlap)))
        dui_spacing.DataBindings.Add(New NegateBinding(NameOf(dui_spacing.TabStop), Controller, NameOf(Controller.CalculateSpacingOverlap)))

        dui_burden.DataBindings.Clear()
        '' dui_burden is replaced with the setting value of 'spacing' if spacing overlap is on. So we need to flip this condition
        dui_burden.DataBindings.Add(New Binding(NameOf(dui_burden.BaseValue), Controller, NameOf(Controller.Burden), True, DataSourceUpdateMode.OnPropertyChanged))
        ' Burden repeats the spacing pattern, keyed on CalculateBurdenOverlap instead of
        ' CalculateSpacingOverlap.
        dui_burden.DataBindings.Add(New Binding(NameOf(dui_burden.Visible), Controller, NameOf(Controller.CalculateBurdenOverlap)))
        dui_burden.DataBindings.Add(New NegateBinding(NameOf(dui_burden.TabStop), Controller, NameOf(Controller.CalculateBurdenOverlap)))

        dui_current_pattern_sb_ratio.DataBindings.Clear()
        dui_current_pattern_sb_ratio.DataBindings.Add(New Binding(NameOf(dui_current_pattern_sb_ratio.BaseValue), Controller, NameOf(Controller.SBRatio), True, DataSourceUpdateMode.OnPropertyChanged))

        ' The validator is assigned, not added, so calling this method again replaces it rather
        ' than stacking a second one.
        dui_burden_overlap.PreventativeEndorse = AddressOf isNewBurdenOverlapValid
        dui_burden_overlap.DataBindings.Clear()
        dui_burden_overlap.DataBindings.Add(New Binding(NameOf(dui_burden_overlap.BaseValue), Controller, NameOf(Controller.BurdenOverlap), True, DataSourceUpdateMode.OnPropertyChanged))
        ' The burden overlap input is keyed crosswise. Its Visible, TabStop and Enabled follow
        ' CalculateSpacingOverlap, while IsInputReadOnly follows CalculateBurdenOverlap. A change
        ' to either flag therefore affects both overlap inputs.
        dui_burden_overlap.DataBindings.Add(New NegateBinding(NameOf(dui_burden_overlap.TabStop), Controller, NameOf(Controller.CalculateSpacingOverlap)))
        dui_burden_overlap.DataBindings.Add(New Binding(NameOf(dui_burden_overlap.Visible), Controller, NameOf(Controller.CalculateSpacingOverlap)))
        dui_burden_overlap.DataBindings.Add(New Binding(NameOf(dui_burden_overlap.IsInputReadOnly), Controller, NameOf(Controller.CalculateBurdenOverlap)))
        dui_burden_overlap.DataBindings.Add(New NegateBinding(NameOf(dui_burden_overlap.Enabled), Controller, NameOf(Controller.CalculateSpacingOverlap)))

        ' The spacing overlap input mirrors the burden overlap input with the flags swapped for
        ' Visible, TabStop and IsInputReadOnly. Its Enabled binding stays on
        ' CalculateSpacingOverlap, the same flag that drives Enabled on dui_burden_overlap.
        dui_hole_spacing_overlap.PreventativeEndorse = AddressOf isNewSpacingOverlapValid
        dui_hole_spacing_overlap.DataBindings.Clear()
        dui_hole_spacing_overlap.DataBindings.Add(New Binding(NameOf(dui_hole_spacing_overlap.BaseValue), Controller, NameOf(Controller.SpacingOverlap), True, DataSourceUpdateMode.OnPropertyChanged))
        dui_hole_spacing_overlap.DataBindings.Add(New NegateBinding(NameOf(dui_hole_spacing_overlap.TabStop), Controller, NameOf(Controller.CalculateBurdenOverlap)))
        dui_hole_spacing_overlap.DataBindings.Add(New Binding(NameOf(dui_hole_spacing_overlap.Visible), Controller, NameOf(Controller.CalculateBurdenOverlap)))
        dui_hole_spacing_overlap.DataBindings.Add(New Binding(NameOf(dui_hole_spacing_overlap.IsInputReadOnly), Controller, NameOf(Controller.CalculateSpacingOverlap)))
        dui_hole_spacing_overlap.DataBindings.Add(New NegateBinding(NameOf(dui_hole_spacing_overlap.Enabled), Controller, NameOf(Controller.CalculateSpacingOverlap)))

        dui_charge_diameter.DataBindings.Clear()
        dui_charge_diameter.DataBindings.Add(New Binding(NameOf(dui_charge_diameter.BaseValue), Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_explosive_density.DataBindings.Clear()
        dui_explosive_density.DataBindings.Add(New Binding(NameOf(dui_explosive_density.BaseValue), Controller.ExplosiveProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_detonation_velocity.DataBindings.Clear()
        dui_detonation_velocity.DataBindings.Add(New Binding(NameOf(dui_detonation_velocity.BaseValue), Controller.ExplosiveProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_ideal_vod.DataBindings.Clear()
        dui_ideal_vod.DataBindings.Add(New Binding(NameOf(dui_ideal_vod.BaseValue), Controller.ExplosiveProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_bulk_internal_energy.DataBindings.Clear()
        dui_bulk_internal_energy.DataBindings.Add(New Binding(NameOf(dui_bulk_internal_energy.BaseValue), Controller.ExplosiveProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_vod_at_mid_range_diameter.DataBindings.Clear()
        dui_vod_at_mid_range_diameter.DataBindings.Add(New Binding(NameOf(dui_vod_at_mid_range_diameter.BaseValue), Controller.ExplosiveProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_static_tensile_strength.DataBindings.Clear()
        dui_static_tensile_strength.DataBindings.Add(New Binding(NameOf(dui_static_tensile_strength.BaseValue), Controller, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_static_compressive_strength.DataBindings.Clear()
        dui_static_compressive_strength.DataBindings.Add(New Binding(NameOf(dui_static_compressive_strength.BaseValue), Controller.CurrentRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_pwave.DataBindings.Clear()
        dui_pwave.DataBindings.Add(New Binding(NameOf(dui_pwave.BaseValue), Controller.CurrentRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_swave.DataBindings.Clear()
        dui_swave.DataBindings.Add(New Binding(NameOf(dui_swave.BaseValue), Controller.CurrentRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_crack_velocity.DataBindings.Clear()
        dui_crack_velocity.DataBindings.Add(New Binding(NameOf(dui_crack_velocity.BaseValue), Controller.CurrentRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_rock_density.DataBindings.Clear()
        dui_rock_density.DataBindings.Add(New Binding(NameOf(dui_rock_density.BaseValue), Controller.CurrentRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_dynamic_tensile_strength.DataBindings.Clear()
        dui_dynamic_tensile_strength.DataBindings.Add(New Binding(NameOf(dui_dynamic_tensile_strength.BaseValue), Controller.CurrentRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_dynamic_compressive_strength.DataBindings.Clear()
        dui_dynamic_compressive_strength.DataBindings.Add(New Binding(NameOf(dui_dynamic_compressive_strength.BaseValue), Controller.CurrentRockProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_time_to_free_face.DataBindings.Clear()
        dui_time_to_free_face.DataBindings.Add(New Binding(NameOf(dui_time_to_free_face.BaseValue), Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_length.DataBindings.Clear()
        dui_unit_charge_length.DataBindings.Add(New Binding(NameOf(dui_unit_charge_length.BaseValue), Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_volume.DataBindings.Clear()
        dui_unit_charge_volume.DataBindings.Add(New Binding(NameOf(dui_unit_charge_volume.BaseValue), Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_weight.DataBindings.Clear()
        dui_unit_charge_weight.DataBindings.Add(New Binding(NameOf(dui_unit_charge_weight.BaseValue), Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_unit_charge_energy.DataBindings.Clear()
        dui_unit_charge_energy.DataBindings.Add(New Binding(NameOf(dui_unit_charge_energy.BaseValue), Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_internal_surface_area.DataBindings.Clear()
        dui_internal_surface_area.DataBindings.Add(New Binding(NameOf(dui_internal_surface_area.BaseValue), Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_impulse_force.DataBindings.Clear()
        dui_impulse_force.DataBindings.Add(New Binding(NameOf(dui_impulse_force.BaseValue), Controller.UnitChargeValues, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_explosive_detonation_pressure.DataBindings.Clear()
        dui_explosive_detonation_pressure.DataBindings.Add(New Binding(NameOf(dui_explosive_detonation_pressure.BaseValue), Controller.ExplosiveProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_thermochemical_pressure.DataBindings.Clear()
        dui_thermochemical_pressure.DataBindings.Add(New Binding(NameOf(dui_thermochemical_pressure.BaseValue), Controller.ExplosiveProperties, "", True, DataSourceUpdateMode.OnPropertyChanged))
        dui_break_radius.DataBindings.Clear()
        ' BreakRadius also feeds the figure's TrueRadius further down, so one controller property
        ' drives both the number shown and the drawing.
        dui_break_radius.DataBindings.Add(New Binding(NameOf(dui_break_radius.BaseValue), Controller, NameOf(Controller.BreakRadius), True, DataSourceUpdateMode.OnPropertyChanged))

        textbox_comments.DataBindings.Clear()
        ' The comments text box uses the same immediate update mode, so Controller.Comments
        ' changes with each keystroke.
        textbox_comments.DataBindings.Add(New Binding(NameOf(textbox_comments.Text), Controller, NameOf(Controller.Comments), True, DataSourceUpdateMode.OnPropertyChanged))


        CircleOverlapFigure1.DataBindings.Clear()
        ' The figure's spacing overlap follows the spacing overlap input control rather than
        ' the controller, so it tracks the value that input shows.
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure1.SpacingOverlap), dui_hole_spacing_overlap, NameOf(dui_hole_spacing_overlap.BaseValue), True, DataSourceUpdateMode.OnPropertyChanged))
        ' The figure's radius, spacing, burden, burden overlap and digits come from the
        ' controller, and only the spacing overlap comes from an input control. Its length unit
        ' is set with the display units (UpdateDataSources, DataUnitsChanged).
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure1.TrueRadius), Controller, NameOf(Controller.BreakRadius), True, DataSourceUpdateMode.OnPropertyChanged))
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure1.TrueSpacing), Controller, NameOf(Controller.Spacing), True, DataSourceUpdateMode.OnPropertyChanged))
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure1.TrueBurden), Controller, NameOf(Controller.Burden), True, DataSourceUpdateMode.OnPropertyChanged))
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure1.BurdenOverlap), Controller, NameOf(Controller.BurdenOverlap), True, DataSourceUpdateMode.OnPropertyChanged))
        ' The figure takes its digit count from the controller through this binding. The other
        ' child controls get the count explicitly from ChangeNumberOfDecimals in the decimal-digit
        ' handlers.
        CircleOverlapFigure1.DataBindings.Add(New Binding(NameOf(CircleOverlapFigure1.DisplayedDigits), Controller, NameOf(Controller.NumDecimalDigits), True, DataSourceUpdateMode.OnPropertyChanged))

    End Sub

    ''' <summary>
    ''' One flag sets four things at once. True checks the push button, makes the input editable,
    ''' puts it in the tab order and tells the controller to use the custom static tensile strength.
    ''' False reverses all four.
    ''' </summary>
    Private Sub SetStrengthEnabledState(ByVal aValue As Boolean)

        dui_static_tensile_strength.PushButtonChecked = aValue
        dui_static_tensile_strength.IsInputReadOnly = Not aValue
        dui_static_tensile_strength.TabStop = aValue
        Controller.UseCustomStaticTensileStrength = aValue

    End Sub


    ''' <summary>
    ''' Pressing the push button on the spacing overlap input clears the flag, and the bindings on
    ''' CalculateSpacingOverlap then update Visible, TabStop, IsInputReadOnly and Enabled of the
    ''' spacing and overlap inputs.
    ''' </summary>
    Private Sub OnSpacingOverlapOff(sender As Object, e As EventArgs) Handles dui_hole_spacing_overlap.PushButtonClick

        Controller.CalculateSpacingOverlap = False

    End Sub

    ''' <summary>
    ''' The spacing input's push button sets the same flag that OnSpacingOverlapOff clears. The two
    ''' buttons sit on the two inputs that the flag shows and hides in turn.
    ''' </summary>
    Private Sub OnSpacingOverlapOn(sender As Object, e As EventArgs) Handles dui_spacing.PushButtonClick

        Controller.CalculateSpacingOverlap = True

    End Sub

    ''' <summary>
    ''' The burden overlap input's push button clears CalculateBurdenOverlap, which drives the
    ''' burden input's Visible and TabStop and the overlap inputs' read-only and visible state.
    ''' </summary>
    Private Sub OnBurdenOverlapOff(sender As Object, e As EventArgs) Handles dui_burden_overlap.PushButtonClick

        Controller.CalculateBurdenOverlap = False

    End Sub

    Private Sub OnBurdenOverlapOn(sender As Object, e As EventArgs)

        Controller.CalculateBurdenOverlap = True

    End Sub

#Region "Options"

    ''' <summary>
    ''' The label only toggles the button's Checked state. The panel layout itself is applied in
    ''' OnShowRockStrengths, which reads that same Checked value.
    ''' </summary>
    Private Sub ShowDetails(sender As Object, e As EventArgs) Handles lbl_show_details.Click

        btn_show_additional_values.Checked = Not btn_show_additional_values.Checked

    End Sub

    Private Sub OnShowRockStrengths(sender As Object, e As EventArgs)

        Dim lAlreadyCollapsed As Boolean

        ' Unchecked means the details are collapsed, so lAlreadyCollapsed is True whenever
        ' btn_show_additional_values is not checked.
        lAlreadyCollapsed = Not btn_show_additional_values.Checked

        ' The width is kept and the height snaps to one of the panel's size limits. Collapsed uses
        ' MinimumSize.Height and expanded uses MaximumSize.Height, so both limits must be set in
        ' the designer for the toggle to resize the panel.
        panel_sts.Size = If(lAlreadyCollapsed, New Size(panel_sts.Size.Width, panel_sts.MinimumSize.Height), New Size(panel_sts.Size.Width, panel_sts.MaximumSize.Height))

        panel_calculated_values.Visible = Not lAlreadyCollapsed
        lbl_calculated_values_sub_heading.Visible = Not lAlreadyCollapsed

        panel_calculated_unit_charge_values.Visible = Not lAlreadyCollapsed
        lbl_unit_charge_calculated_values_sub_heading.Visible = Not lAlreadyCollapsed

        ' The grid receives Checked directly, which is the inverse of lAlreadyCollapsed, so rock
        ' strengths are shown in the grid exactly when the detail panels are visible.
        VariationValuesGrid.ShowRockStrengths = btn_show_additional_values.Checked

        ''switch the label accordingly - this should be done after the state change
        Dim original_label As String = My.Resources.UI_Strings.str_Show_Details1
        Dim updated_label As String = My.Resources.UI_Strings.str_Hide_Details1
        ' Both label texts go through the same format string. A collapsed panel shows the "show"
        ' wording and an expanded panel shows the "hide" wording.
        lbl_show_details.Text = If(lAlreadyCollapsed, String.Format(My.Resources.UI_Strings.str_show_hide_details, original_label), String.Format(My.Resources.UI_Strings.str_show_hide_details, updated_label))

        panel_data.Size = New Size(0, 0)

    End Sub

#End Region

    Private Sub DataUnitsChanged(e As EventArgs)

        ' Units is copied from btn_options before anything else because the combo box checks at
        ' the end of this method read it.
        Units = btn_options.Units

        UpdateComponentProperties()

        ControlExtensions.ShowUnitSelectors(Me, btn_options.ShowUnitSelectors)
        ' The figure is given an integer unit code, Millimeter when base units are displayed and
        ' Inch otherwise.
        CircleOverlapFigure1.LengthTargetUnit = If(DisplayBaseUnits, CInt(UUBase.Common.Math.Units.Length.Unit.Millimeter), CInt(UUBase.Common.Math.Units.Length.Unit.Inch))
        chart_break_extent.DisplayBaseUnits = DisplayBaseUnits
        chart_variance.DisplayBaseUnits = DisplayBaseUnits
        ' The main model and the variation dictionary are fetched once and shared by the grid and
        ' both charts, so all three show the same data.
        Dim lMainBreakModel As BreakModel2 = Controller.GetMainBreakModel()
        Dim lBreaksList As Dictionary(Of String, BreakModel2) = Controller.GetBreakModelVariations()
        ' DisplayBaseUnits is set on the grid before it is rebuilt from the variations.
        VariationValuesGrid.DisplayBaseUnits = DisplayBaseUnits
        VariationValuesGrid.UpdateBreakCalculatorGrid(lBreaksList)
        UpdateBreakExtentChart(lMainBreakModel)
        UpdateVarianceChart(lBreaksList)

        ' A Custom unit type leaves the combo boxes as they are. Otherwise they show base units
        ' for SiUnits, or for Unknown when DisplayBaseUnits is True. For example, Unknown with
        ' DisplayBaseUnits False gives False, and any other unit type gives False.
        If Units <> UnitEnumerations.DisplayUnitType.Custom Then
            cbo_explosive.DisplayBaseUnits = (Units = UnitEnumerations.DisplayUnitType.Unknown AndAlso DisplayBaseUnits) OrElse Units = UnitEnumerations.DisplayUnitType.SiUnits
        End If
        If Units <> UnitEnumerations.DisplayUnitType.Custom Then
            cbo_rock.DisplayBaseUnits = (Units = UnitEnumerations.DisplayUnitType.Unknown AndAlso DisplayBaseUnits) OrElse Units = UnitEnumerations.DisplayUnitType.SiUnits
        End If

    End Sub

#Region "Decimal Digits"

    Private Sub ShowTrailingZeros(sender As Object, e As EventArgs)

        ' ControlExtensions applies the trailing-zeros option to this control and its children in
        ' one call.
        ControlExtensions.ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)

    End Sub

    Private Sub DecrementDecimals(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click

        ' The controller changes its digit count first, and the new NumDecimalDigits is then
        ' pushed to the child controls. In the reverse order the controls would receive the old
        ' count.
        Controller.DecreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)

    End Sub

    Private Sub IncrementDecimals(sender As Object, e As EventArgs)

        Controller.IncreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)

    End Sub

#End Region

#Region "Copying and Pasting"

    Private Sub CopyToClipboardTabbed(sender As Object, e As EventArgs) Handles btn_copy.Click, btn_copy.CopyExcelClick

        ' Character code 9 is a tab, so the copied text uses tab-separated cells. Both the normal
        ' copy click and the Excel copy click use this separator.
        CopySpreadsheetFormattedText(Convert.ToChar(9))

    End Sub

    Private Sub CopyToClipboardSemicolon(sender As Object, e As EventArgs)

        ' This variant separates cells with semicolons instead of tabs.
        CopySpreadsheetFormattedText(";"c)

    End Sub

    Private Sub PasteFromExcel(sender As Object, e As EventArgs)

        PasteFromClipboard()

    End Sub

    Private Sub DeleteInputs(sender As Object, e As EventArgs) Handles btn_clear.Click

        ' Button2 (No) is the default, so pressing Enter cancels. Only an explicit Yes goes on to
        ' clear.
        Dim lResult As DialogResult = MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_all_of3, My.Resources.UI_Strings.str_Delete_Inputs, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        If lResult <> DialogResult.No Then
            ' Zeroing BaseValue goes through the OnPropertyChanged bindings to Controller.Burden
            ' and Controller.Spacing. The combo boxes go back to their first entry before
            ' Controller.Clear runs last.
            dui_burden.BaseValue = 0
            dui_spacing.BaseValue = 0
            cbo_explosive.SelectedIndex = 0
            cbo_rock.SelectedIndex = 0
            Controller.Clear()
        End If

    End Sub

#End Region

    Private Sub OnExplosiveSelectionChanged(sender As Object, e As EventArgs)

        ''updates the explosive properties according to the selected explosive
        Controller.SetDatabaseExplosive(cbo_explosive.SelectedExplosive)

        ' Both open buttons track the selection, so a Nothing selection hides them and a later
        ' selection shows them again.
        btn_open_explosive.Visible = (cbo_explosive.SelectedExplosive IsNot Nothing)
        btn_open_explosive_calculator.Visible = (cbo_explosive.SelectedExplosive IsNot Nothing)

    End Sub

    ''' <summary>The VOD pattern calculator on a copy of the selected explosive, at the charge diameter (as the break step's button).</summary>
    Private Sub btn_open_explosive_calculator_Click(sender As Object, e As EventArgs) Handles btn_open_explosive_calculator.Click
        ' The explosive is read back from the controller, not from the combo box, and a missing
        ' explosive ends the click quietly.
        Dim explosive = Controller.GetDatabaseExplosive()
        If explosive Is Nothing Then Return
        ' Using disposes the modal form once ShowDialog returns. CenterParent with Me as owner
        ' centres the form on the form that holds this control.
        Using f = New VODPatternCalculatorForm(_global, explosive.Clone, Controller.ChargeDiameter)
            f.StartPosition = FormStartPosition.CenterParent
            f.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>The current rock's read-only view; with no rock the click does nothing.</summary>
    Private Sub btn_open_rock_Click(sender As Object, e As EventArgs) Handles btn_open_rock.Click
        ' Unlike the explosive calculator, which receives a clone, the rock object is passed to
        ' the read-only view as the controller returns it.
        Dim current_rock = Controller.GetCurrentRock
        If current_rock Is Nothing Then Exit Sub
        Using f = New DBAdmin.Ore.OreReadonlyView(_global, current_rock)
            f.StartPosition = FormStartPosition.CenterParent
            f.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btn_help_Click(sender As Object, e As EventArgs) Handles btn_help.Click
        ' Opens the help topic for the radial break step through its fixed topic ID.
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_STEP_2___RADIAL_BREAK)
    End Sub

End Class
