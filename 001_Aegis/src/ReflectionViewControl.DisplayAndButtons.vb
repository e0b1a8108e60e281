' Pushes the controller's rock strengths and reflection model into the double-log stress chart and
' the hyperbola chart, then refreshes the chart title, the CSB-to-TSB ratio warning and the
' intercept labels. Handlers for digits, units and trailing zeros each end with update_units, so
' the title's charge length follows the new formatting. Other handlers open modal dialogs for the
' selected rock, the explosive, the VOD calculator and chart options. Clipboard handlers copy the
' reflection data as tab- or semicolon-separated text. Values are read from Controller each time a
' method runs.
Imports DevComponents.DotNetBar
Imports CalteNor
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Partial Public Class ReflectionViewControl
  Inherits ControlledControl

  ''' <summary>
  ''' The chart is cleared and its four strength thresholds are set before anything is drawn, so a
  ''' redraw always uses the current rock properties. With no reflection model the chart is left
  ''' cleared, and the hyperbola chart keeps whatever break model it had before.
  ''' </summary>
  Private Sub display_reflection_model()
    Dim reflective_wave_model As AttenuationReflectionModel2 = Controller.ReflectionModel
    DoubleLogChartControl1.ClearChart()
    DoubleLogChartControl1.StaticTensileStrength = Controller.SelectedRockProperties.StaticTensileStrength
    DoubleLogChartControl1.StaticCompressiveStrength = Controller.SelectedRockProperties.StaticCompressiveStrength
    DoubleLogChartControl1.DynamicTensileStrength = Controller.SelectedRockProperties.DynamicTensileStrength
    DoubleLogChartControl1.DynamicCompressiveStrength = Controller.SelectedRockProperties.DynamicCompressiveStrength

    ' Only update draw the reflective wave chart if the reflective wave model has been supplied
    If Not reflective_wave_model Is Nothing Then
      ' Both calls receive the same reflection line, with the marker reset made before the chart
      ' is redrawn.
      DoubleLogChartControl1.reset_marker_click1(reflective_wave_model.ReflectionLine)
      DoubleLogChartControl1.UpdateChart(reflective_wave_model.ReflectionLine)
    End If

    If Not Controller Is Nothing AndAlso Not reflective_wave_model Is Nothing Then
      Dim hyperbola_model As HyperbolicBreakModel = reflective_wave_model.ConstructHyperbolicBreakModel
      HyperbolaChart1.HyperbolicBreakModel = hyperbola_model
    End If
    HyperbolaChart1.BlastRadius = Controller.BlastRadius
    ' These three run after both charts are updated and rebuild the text and label state from the
    ' controller.
    Me.update_units()
    Me.update_csb_to_tsb_error()
    Me.IntersectionsVisible()
  End Sub

  ''' <summary>
  ''' The highlight state and the label visibility both come from isCSBToTSBRatioValid. The message
  ''' text is assigned even when the ratio is valid, but the label is hidden then.
  ''' </summary>
  Private Sub update_csb_to_tsb_error()
    dui_csbtsb.DisplayState = If(Controller.isCSBToTSBRatioValid, CalteNor.IDisplayErrorHighlight.State.Normal, CalteNor.IDisplayErrorHighlight.State.Warnings)
    lbl_csb_to_tsb_error.Visible = Not Controller.isCSBToTSBRatioValid
    lbl_csb_to_tsb_error.Text = Controller.GetCSBToTSBRatioErrorMessage
  End Sub

  ''' <summary>
  ''' Each intercept drives a pair of mutually exclusive widgets. When the value is NaN or zero, the
  ''' "no intersection" label shows; otherwise the value display shows. For example, InterceptAtSTS
  ''' = 0 shows lbl_no_intersection_sts and hides lbl_at_sts and dui_intercept_sts.
  ''' </summary>
  Private Sub IntersectionsVisible()
    lbl_no_intersection_sts.Visible = Controller.InterceptAtSTS.isNanOrZero
    lbl_at_sts.Visible = Not Controller.InterceptAtSTS.isNanOrZero
    dui_intercept_sts.Visible = Not Controller.InterceptAtSTS.isNanOrZero
    lbl_no_intersection_dts.Visible = Controller.InterceptAtDTS.isNanOrZero
    lbl_at_dts.Visible = Not Controller.InterceptAtDTS.isNanOrZero
    dui_intercept_dts.Visible = Not Controller.InterceptAtDTS.isNanOrZero
    lbl_no_intersection_scs.Visible = Controller.InterceptAtSCS.isNanOrZero
    lbl_at_scs.Visible = Not Controller.InterceptAtSCS.isNanOrZero
    dui_intercept_scs.Visible = Not Controller.InterceptAtSCS.isNanOrZero
    lbl_no_intersection_dcs.Visible = Controller.InterceptAtDCS.isNanOrZero
    lbl_at_dcs.Visible = Not Controller.InterceptAtDCS.isNanOrZero
    dui_intercept_dcs.Visible = Not Controller.InterceptAtDCS.isNanOrZero

    ' Free-face intercepts follow the same NaN-or-zero rule, but have no separate "at" label.
    lbl_no_intersect_free_face_sts.Visible = Controller.InterceptAtSTSFromFreeFace.isNanOrZero
    dui_intersect_free_face_sts.Visible = Not Controller.InterceptAtSTSFromFreeFace.isNanOrZero
    lbl_no_intersect_free_face_dts.Visible = Controller.InterceptAtDTSFromFreeFace.isNanOrZero
    dui_intersect_free_face_dts.Visible = Not Controller.InterceptAtDTSFromFreeFace.isNanOrZero

    lbl_no_intersect_free_face_scs.Visible = Controller.InterceptAtSCSFromFreeFace.isNanOrZero
    dui_intersect_free_face_scs.Visible = Not Controller.InterceptAtSCSFromFreeFace.isNanOrZero

    lbl_no_intersect_free_face_dcs.Visible = Controller.InterceptAtDCSFromFreeFace.isNanOrZero
    dui_intersect_free_face_dcs.Visible = Not Controller.InterceptAtDCSFromFreeFace.isNanOrZero

    lbl_distance_dts_intercept.Visible = Controller.InterceptAtDTSFromFreeFace.isNanOrZero
    dui_ff_to_dts.Visible = Not Controller.InterceptAtDTSFromFreeFace.isNanOrZero
  End Sub

  ''' <summary>
  ''' The chart title depends on the loaded model. With no model or no unit charge, only the base
  ''' title is shown. Otherwise the unit charge length is appended, converted from metres to
  ''' millimetres and formatted with the chart's DisplayBaseUnits, the controller's digit count and
  ''' the trailing-zero option. Any handler that changes one of those inputs calls this again.
  ''' </summary>
  Private Sub update_units()
    Dim loadedexplosive As AttenuationReflectionModel2 = Controller.ReflectionModel
    If loadedexplosive Is Nothing OrElse loadedexplosive.UnitCharge Is Nothing Then
      DoubleLogChartControl1.Title = My.Resources.UI_Strings.str_Stress_Distribution_Chart
      Return
    End If
    Dim charge_length As String = loadedexplosive.UnitCharge.Length.FormatDecimal(New LengthConverter(Length.Unit.Meter, Length.Unit.Milimeter), DoubleLogChartControl1.DisplayBaseUnits, Controller.NumDecimalDigits, btn_options.ShowTrailingZeroesChecked, True, " "c)
    DoubleLogChartControl1.Title = $"{My.Resources.UI_Strings.str_Stress_Distribution_Chart} ({My.Resources.UI_Strings.str_Unit_Charge_Length} {charge_length})"
  End Sub

  Private Sub btn_help_Click(sender As Object, e As EventArgs) Handles btn_help.Click
    AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_STEP_3___STRESS_DISTRIBUTION)
  End Sub

  ''' <summary>
  ''' The five detail panels and four headings are all shown or hidden together. The link text
  ''' offers the opposite action to the current state.
  ''' </summary>
  Private Sub btn_show_additional_values_CheckedChanged(sender As Object, e As EventArgs)
    Dim hide_results As Boolean = Not btn_show_additional_values.Checked

    For Each p In New PanelEx() {panel_rock_properties, panel_calculated_presure_values, panel_unit_charge, panel_selected_rock, panel_explosive_parameters}
      p.Visible = Not hide_results
    Next

    For Each l In New LabelX() {lbl_heading_pressure, lbl_heading_unit_charge, lbl_heading_rock_parameters, lbl_heading_explosive_parameters}
      l.Visible = Not hide_results
    Next
    lbl_show_details.Text = If(hide_results, My.Resources.UI_Strings.str_Show_Details, My.Resources.UI_Strings.str_Hide_Details)
    panel_data.Size = New Size(0, 0)
  End Sub


  ''' <summary>
  ''' This only flips the button's Checked state and changes no panel itself.
  ''' </summary>
  Private Sub btn_show_additional_values_Click(sender As Object, e As EventArgs) Handles lbl_show_details.Click
    btn_show_additional_values.Checked = Not btn_show_additional_values.Checked
  End Sub


  ''' <summary>
  ''' The controller's digit count is changed first, because both the control-wide decimal update
  ''' and the title formatting read NumDecimalDigits afterwards.
  ''' </summary>
  Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click
    Controller.DecreaseDecimalDigits()
    ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    update_units()
  End Sub
  ''' <summary>
  ''' The order of steps is the same as for decreasing: controller first, then displays, then title.
  ''' </summary>
  Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs) Handles btn_increase_digits.Click
    Controller.IncreaseDecimalDigits()
    ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)
    update_units()
  End Sub
  ''' <summary>
  ''' DisplayBaseUnits is set before update_units because the title formatting reads it.
  ''' </summary>
  Private Sub update_content(ea As EventArgs)
    Units = btn_options.Units
    DoubleLogChartControl1.DisplayBaseUnits = btn_options.MetricChecked
    update_units()
    ControlExtensions.ShowUnitSelectors(Me, btn_options.ShowUnitSelectors)
  End Sub

  ''' <summary>
  ''' update_units reads ShowTrailingZeroesChecked, so the title is reformatted along with the other
  ''' displays.
  ''' </summary>
  Private Sub btn_options_UserInterfaceOptionsChanged(sender As Object, e As EventArgs)
    ControlExtensions.ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)
    update_units()
  End Sub

  ''' <summary>
  ''' The method returns silently when no rock is selected. The Using block disposes the dialog once
  ''' ShowDialog returns.
  ''' </summary>
  Private Sub btn_open_current_rock_Click(sender As Object, e As EventArgs)
    Dim rock = Controller.SelectedRock
    If rock Is Nothing Then Return
    Using form = New DBAdmin.Ore.OreReadonlyView(_global, rock)
      form.StartPosition = FormStartPosition.CenterParent
      form.ShowDialog(Me)
    End Using
  End Sub
  ''' <summary>
  ''' The explosive dialog is modal and centred on the parent form.
  ''' </summary>
  Private Sub btn_open_current_explosive_Click(sender As Object, e As EventArgs) Handles btn_open_current_explosive.Click
    If Controller.CurrentLoadedExplosive Is Nothing Then Return
    Using new_explosive As New DBAdmin.Explosive.ExplosiveReadonlyView(_global, Controller.CurrentExplosive)
      new_explosive.StartPosition = FormStartPosition.CenterParent
      new_explosive.ShowDialog(Me)
    End Using
  End Sub

  ''' <summary>
  ''' The calculator receives the result of Clone rather than the controller's own explosive
  ''' instance, plus the current charge diameter.
  ''' </summary>
  Private Sub btn_open_explosive_calculator_Click(sender As Object, e As EventArgs) Handles btn_open_explosive_calculator.Click
    Dim current_explosive As UUBase.Common.Core.Explosive = Controller.CurrentExplosive
    If current_explosive Is Nothing Then Return
    Dim new_explosive As UUBase.Common.Core.Explosive = current_explosive.Clone()

    Using form = New VODPatternCalculatorForm(_global, new_explosive, Controller.CurrentChargeDiameter)
      form.StartPosition = FormStartPosition.CenterParent
      form.ShowDialog(Me)
    End Using
  End Sub
  ''' <summary>
  ''' Both PropertyChanged handlers are detached while the unit flags and title are set, then
  ''' reattached. Changes raised by this setup therefore do not reach the handlers, and a repeated
  ''' Load does not attach them twice, since RemoveHandler on a handler that isn't attached does
  ''' nothing.
  ''' </summary>
  Private Sub ReactiveControl1_Load(sender As Object, e As EventArgs)
    RemoveHandler HyperbolaChart1.PropertyChanged, AddressOf HyperbolaChart1_PropertyChanged
    RemoveHandler Me.DoubleLogChartControl1.PropertyChanged, AddressOf DoubleLogChartControl1_PropertyChanged

    HyperbolaChart1.DisplayBaseUnits = btn_options.MetricChecked
    DoubleLogChartControl1.DisplayBaseUnits = btn_options.MetricChecked
    update_units()

    AddHandler HyperbolaChart1.PropertyChanged, AddressOf HyperbolaChart1_PropertyChanged
    AddHandler Me.DoubleLogChartControl1.PropertyChanged, AddressOf DoubleLogChartControl1_PropertyChanged
  End Sub


  ''' <summary>
  ''' The options form always gets both charts. The third argument is the double-log chart when the
  ''' results tab is selected, and the hyperbola chart otherwise.
  ''' </summary>
  Private Sub btn_options_SettingsChanged(sender As Object, e As EventArgs)
    Dim chart As Object = HyperbolaChart1
    If SuperTabControl1.SelectedTab Is tab_results Then
      chart = DoubleLogChartControl1
    End If
    Using form As New HyperbolicChartOptionsForm(HyperbolaChart1, DoubleLogChartControl1, chart)
      form.ShowDialog(Me)
    End Using
  End Sub

  ''' <summary>
  ''' Only index 0 counts as weight scaling. Any other index, including -1 when nothing is selected,
  ''' sets IsWeightScaled to False.
  ''' </summary>
  Private Sub ScalingCombo_SelectedIndexChanged(sender As Object, e As EventArgs)
    Controller.IsWeightScaled = ScalingCombo.SelectedIndex = 0
  End Sub

#Region "Clipboard"

  ''' <summary>
  ''' Both a plain click and the Excel option copy with a tab separator.
  ''' </summary>
  Private Sub btn_copy_CopyExcelClick(sender As Object, e As EventArgs) Handles btn_copy.Click, btn_copy.CopyExcelClick
    CopySelectedData(Convert.ToChar(Keys.Tab))
  End Sub

  ''' <summary>
  ''' The CSV option uses a semicolon separator.
  ''' </summary>
  Private Sub CopyCsvToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles btn_copy.CopyCSVClick
    CopySelectedData(";"c)
  End Sub

  ''' <summary>
  ''' When there is no data, the clipboard is left untouched instead of being cleared.
  ''' </summary>
  Private Sub CopySelectedData(sep As Char)
    Dim build = GetSelectedDataInText(sep)
    If build.Length = 0 Then Return
    Clipboard.SetText(build.ToString)
  End Sub

  ''' <summary>
  ''' This returns an empty builder rather than Nothing when there is no reflection model, so the
  ''' caller can test Length directly.
  ''' </summary>
  Private Function GetSelectedDataInText(sep As Char) As System.Text.StringBuilder
    Dim build As System.Text.StringBuilder
    Dim reflection_model As AttenuationReflectionModel2 = Controller.ReflectionModel

    If Not reflection_model Is Nothing Then
      build = ReflectionDataExport.CompileReflectionDataToExportFormat(reflection_model, sep)
    Else
      build = New System.Text.StringBuilder
    End If

    Return build
  End Function


#End Region
End Class
