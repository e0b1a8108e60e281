' Links the stress-distribution calculator's controls to its Controller. Selections and menu
' actions are written into the Controller, and controller events come back through
' Controller_PropertyChanged and OnModelChanged. OnModelChanged rebuilds DoubleLogChartControl1
' and HyperbolaChart1 from Controller.ReflectionModel and refreshes the validation labels. The
' chart title is rebuilt by UpdateReflectionUnitChargeControlText from the model's unit charge,
' the controller's decimal count and btn_options' trailing-zero setting. So every handler that
' changes units, digits or zeros calls it after storing the new setting.
Imports UUBase.Common
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions
Imports CalteNor

Partial Public Class ReflectionCalculatorView
    Inherits ControlledControl

    ''' <summary>
    ''' Set units and convert them throughout the object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Overloads Property Units As UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType
        Get
            Return MyBase.Units
        End Get
        Set(value As UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType)
            ' The base value is stored before the unit inputs and chart title are refreshed.
            MyBase.Units = value

            ' The unit inputs and the chart title follow the new units.
            InitializeUnitInputs()
            UpdateReflectionUnitChargeControlText()
        End Set

    End Property

#Region " Calculator "

    ''' <summary>
    ''' Val True means a custom static tensile strength: the push button is checked, the input
    ''' becomes editable and tabbable, and the controller flag is set. False reverses all four, so
    ''' the controls and Controller.UseCustomStaticTensileStrength always change together.
    ''' </summary>
    Private Sub SetCalculatorControlVisibility(ByVal Val As Boolean)

        ' Update all calculator control visibility
        ' based on the calculated visibilities
        ' of the variables
        dui_static_tensile_strength.PushButtonChecked = Val

        dui_static_tensile_strength.IsInputReadOnly = Not Val

        ' Update tabstop as required
        dui_static_tensile_strength.TabStop = Val

        Controller.UseCustomStaticTensileStrength = Val

    End Sub


#Region " View Control Changed Handlers "

    ''' <summary>
    ''' Both explosive buttons are shown only while the controller holds a selected explosive, so
    ''' clearing the combo hides them.
    ''' </summary>
    Private Sub cbo_explosive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Controller.SelectedExplosive = cbo_explosive.SelectedExplosive

        btn_open_explosive.Visible = Controller.SelectedExplosive IsNot Nothing

        btn_open_explosive_calculator.Visible = Controller.SelectedExplosive IsNot Nothing

    End Sub

    ''' <summary>
    ''' After the rock is passed to the controller, the current custom-strength flag is re-applied
    ''' so the controls match whatever the controller decided for the new rock.
    ''' </summary>
    Private Sub cbo_rock_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Controller.SelectedRock = cbo_rock.SelectedRock

        SetCalculatorControlVisibility(Controller.UseCustomStaticTensileStrength)

        ' Visibility follows Controller.CurrentRock, not the combo's SelectedRock.
        btn_open_rock.Visible = Controller.CurrentRock IsNot Nothing

        If Controller.CurrentRock IsNot Nothing Then
            ' This isn't really required, but it's an extra something in case the UI overall logic fails somewhere
            If Controller.CurrentRock.StaticTensileStrength.isNanOrZero Then
                SetCalculatorControlVisibility(True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Forwards controller change notifications as this view's own, with two cases handled first.
    ''' </summary>
    Private Sub Controller_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)

        ' Any rock property we data bind, or this marker will come through this way
        If e.PropertyName = "" Then

            ' The marker can be set independently, but must also update the chart
            If Controller.ReflectionPointMarker IsNot Me.DoubleLogChartControl1.OriginalReflectionPoint Then
                Me.DoubleLogChartControl1.OriginalReflectionPoint = Controller.ReflectionPointMarker
            End If

        ElseIf e.PropertyName = NameOf(Controller.AttenuationSlope) Then
            ' A zero or NaN slope clears the chart's reflection point list and returns early, so
            ' no notification is raised for that change.
            If Controller.AttenuationSlope = 0 OrElse Double.IsNaN(Controller.AttenuationSlope) Then
                Me.DoubleLogChartControl1.OriginalReflectionPointList = Nothing
                Return
            End If
        End If

        OnPropertyChanged(e.PropertyName)

    End Sub

    ''' <summary>
    ''' Rebuilds both charts and all validation output from the controller's current reflection
    ''' model. The strengths are copied before the marker reset and redraw, so the chart draws
    ''' against the new rock values.
    ''' </summary>
    Private Sub OnModelChanged(sender As Object, e As EventArgs)
        Dim model As AttenuationReflectionModel2 = Controller.ReflectionModel

        ' Clear chart
        DoubleLogChartControl1.ClearChart()

        ' Configure new chart

        DoubleLogChartControl1.StaticTensileStrength = Controller.StaticTensileStrength
        DoubleLogChartControl1.StaticCompressiveStrength = Controller.CurrentRockProperties.StaticCompressiveStrength
        DoubleLogChartControl1.DynamicTensileStrength = Controller.CurrentRockProperties.DynamicTensileStrength
        DoubleLogChartControl1.DynamicCompressiveStrength = Controller.CurrentRockProperties.DynamicCompressiveStrength


        ' The null-conditional passes Nothing when there is no model, so the marker is reset even
        ' when no line will be drawn.
        DoubleLogChartControl1.reset_marker_click(Controller.ReflectionModel?.ReflectionLine)

        ' Update chart
        If model IsNot Nothing Then
            DoubleLogChartControl1.UpdateChart(model.ReflectionLine)
        End If

        If Controller IsNot Nothing AndAlso Controller.ReflectionModel IsNot Nothing Then

            ' The hyperbola chart keeps its previous break model when the controller has no
            ' reflection model.
            HyperbolaChart1.HyperbolicBreakModel = Controller.ReflectionModel.ConstructHyperbolicBreakModel
        End If
        UpdateHoleDiamGUI()
        UpdateSBRatioGUI()
        UpdateCSBToTSBGUI()
        UpdateReflectionUnitChargeControlText()

        ' Each error label is shown only when its check fails, and its text is replaced only then.
        lbl_error_explosive.Visible = Not Controller.isExplosiveValid
        If Not Controller.isExplosiveValid Then
            lbl_error_explosive.Text = Controller.getExplosiveErrorMessage
        End If

        lbl_error_rock.Visible = Not Controller.isRockValid
        If Not Controller.isRockValid Then
            lbl_error_rock.Text = Controller.getRockErrorMessage

        End If

    End Sub


    ''' <summary>
    ''' With no controller, model or unit charge, the title is just the stress-distribution string.
    ''' Otherwise the unit charge length is appended as "{title}: {label}={value}". The value is
    ''' formatted with a feet/meter converter, chosen by the chart's base-unit setting, and uses the
    ''' controller's decimal count and the trailing-zero option.
    ''' </summary>
    Private Sub UpdateReflectionUnitChargeControlText()
        Dim model As AttenuationReflectionModel2

        If Controller IsNot Nothing Then
            model = Controller.ReflectionModel
        End If

        If model Is Nothing OrElse model.UnitCharge Is Nothing Then
            Me.DoubleLogChartControl1.Title = My.Resources.UI_Strings.str_Stress_Distribution_Chart
        Else
            Dim lValue As String = model.UnitCharge.Length.FormatDecimal(New LengthConverter(Length.Unit.feet, Length.Unit.meter), Me.DoubleLogChartControl1.DisplayBaseUnits, Controller.NumDecimalDigits, Me.btn_options.ShowTrailingZeroesChecked, True, " "c)
            Me.DoubleLogChartControl1.Title =
                 String.Format(
                    "{0}: {1}={2}",
                    My.Resources.UI_Strings.str_Stress_Distribution_Chart,
                    My.Resources.UI_Strings.str_Unit_Charge_Length,
                    lValue)
        End If
    End Sub

    Private Sub Controller_HoleDiameterChanged(sender As Object, e As EventArgs)
        UpdateHoleDiamGUI()
    End Sub

#Region " Control Updating "

    ''' <summary>
    ''' Label visibility and input highlight follow the same validity check. The error message
    ''' embeds the explosive's critical diameter, formatted like the hole diameter input, or an
    ''' empty string when no explosive is selected.
    ''' </summary>
    Private Sub UpdateHoleDiamGUI()

        lbl_error_hole_diameter.Visible = Not Controller.isHoleDiameterValid
        dui_hole_diameter.DisplayState = If(Controller.isHoleDiameterValid, IDisplayErrorHighlight.State.Normal, IDisplayErrorHighlight.State.Errors)

        If Not Controller.isHoleDiameterValid Then
            Dim lNormalText As String = If(Controller.SelectedExplosive Is Nothing, String.Empty, Controller.SelectedExplosive.CriticalDiameter.FormatDecimalWithUnitsHideZeros(Me.dui_hole_diameter, " "c, False, True))

            lbl_error_hole_diameter.Text = Controller.getHoleDiameterInputMessage(lNormalText)
        End If
    End Sub

    Private Sub UpdateSBRatioGUI()

        lbl_sb_error.Visible = Not Controller.isSBRatioValid

        dui_pattern_sb_ratio.DisplayState = If(Controller.isSBRatioValid, IDisplayErrorHighlight.State.Normal, IDisplayErrorHighlight.State.Errors)

    End Sub
    ''' <summary>
    ''' The highlight reads isCSBToTSBRatioinvalid while the label reads isCSBToTSBRatioValid. The
    ''' message text is written on every call, valid or not.
    ''' </summary>
    Private Sub UpdateCSBToTSBGUI()

        ' Normal error highlight
        dui_csbtsb.DisplayState = If(Not Controller.isCSBToTSBRatioinvalid, IDisplayErrorHighlight.State.Normal, IDisplayErrorHighlight.State.Errors)
        lbl_csb_to_tsb_error.Visible = Not Controller.isCSBToTSBRatioValid

        Me.lbl_csb_to_tsb_error.Text = Me.Controller.GetCSBToTSBRatioErrorMessage

    End Sub
#End Region

    ''' <summary>
    ''' lVisible is the inverse of the check, so the panels and headings are shown exactly while the
    ''' button is checked. The link then reads "Hide details", and "Show details" otherwise.
    ''' </summary>
    Private Sub btn_show_additional_values_CheckedChanged(sender As Object, e As EventArgs) Handles btn_show_additional_values.CheckedChanged
        Dim lVisible As Boolean = Not Me.btn_show_additional_values.Checked

        Dim panels As DevComponents.DotNetBar.PanelEx() = New DevComponents.DotNetBar.PanelEx() {panel_calculated_presure_values, panel_unit_charge, panel_rock_properties}

        For i = 0 To panels.Length - 1
            panels(i).Visible = Not lVisible
        Next

        Dim labels As DevComponents.DotNetBar.LabelX() = New DevComponents.DotNetBar.LabelX() {lbl_heading_pressure, lbl_heading_unit_charge}

        For i = 0 To labels.Length - 1
            labels(i).Visible = Not lVisible
        Next
        ' Change the text
        Me.lbl_show_details.Text = If(lVisible, My.Resources.UI_Strings.str_Show_Details, My.Resources.UI_Strings.str_Hide_Details)
        panel_data.Size = New Size(0, 0)
    End Sub

    ''' <summary>
    ''' Flipping the check raises CheckedChanged, which runs the handler above, so both controls
    ''' stay in step.
    ''' </summary>
    Private Sub btn_show_details_Click(sender As Object, e As EventArgs) Handles lbl_show_details.Click
        Me.btn_show_additional_values.Checked = Not Me.btn_show_additional_values.Checked
    End Sub

#Region " MENU "

    ''' <summary>
    ''' The controller is changed first so NumDecimalDigits already holds the new count. That count
    ''' is then pushed to every child control and the chart title.
    ''' </summary>
    Private Sub btn_decrease_digits_Click(sender As Object, e As EventArgs) Handles btn_decrease_digits.Click

        Controller.DecreaseDecimalDigits()

        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)

        UpdateReflectionUnitChargeControlText()
    End Sub

    ''' <summary>
    ''' Same order as the decrease handler: controller, then child controls, then title.
    ''' </summary>
    Private Sub btn_increase_digits_Click(sender As Object, e As EventArgs)

        Controller.IncreaseDecimalDigits()

        ControlExtensions.ChangeNumberOfDecimals(Me, Controller.NumDecimalDigits)

        UpdateReflectionUnitChargeControlText()

    End Sub


    ''' <summary>
    ''' The title is rebuilt because its unit charge value reads ShowTrailingZeroesChecked.
    ''' </summary>
    Private Sub btn_show_zeros_ShowTrailingZerosCheckedChanged(sender As Object, e As EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
        ControlExtensions.ShowTrailingZeros(Me, btn_options.ShowTrailingZeroesChecked)

        UpdateReflectionUnitChargeControlText()
    End Sub


    Private Sub btn_scale_weight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScalingCombo.SelectedIndexChanged

        ' Index 0 means weight scaling; any other index turns it off.
        Controller.IsWeightScaled = (ScalingCombo.SelectedIndex = 0)

    End Sub

    ''' <summary>
    ''' Spacing, burden and hole diameter are zeroed before SetPattern re-applies the current
    ''' pattern. The combos are reset to their first entries, except rock type, which goes to its
    ''' last item.
    ''' </summary>
    Private Sub btn_clear_Click(sender As Object, e As EventArgs) Handles btn_clear.Click

        Controller.PatternController.Spacing = 0
        Controller.PatternController.Burden = 0
        Controller.PatternController.HoleDiameter = 0
        Controller.PatternController.SetPattern(Controller.PatternController.Pattern)
        Me.cbo_explosive.SelectedIndex = 0
        Me.cbo_rock.SelectedIndex = 0
        ScalingCombo.SelectedIndex = 0
        cbo_rock_type.SelectedIndex = cbo_rock_type.Items.Count - 1
        ' A NaN slope is treated like zero by Controller_PropertyChanged, which clears the
        ' reflection point list when the controller reports this change.
        Controller.AttenuationSlope = Double.NaN

        Controller.RockStrengthRangeSelectedValue = 0.5
    End Sub

    Private Sub ApplyUnitSelection(e As EventArgs)

        ' Assigning through the Units property runs its setter, so the unit inputs and chart title
        ' follow the new selection.
        Units = btn_options.Units

        ControlExtensions.ShowUnitSelectors(Me, btn_options.ShowUnitSelectors)

        ' Mixed leaves both combos unchanged. Otherwise they show base units for Metric, or for
        ' Project when DisplayBaseUnits is set. For example, Project with DisplayBaseUnits False
        ' gives False.
        If Units <> UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Mixed Then
            cbo_explosive.DisplayBaseUnits = (Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Project AndAlso DisplayBaseUnits) OrElse Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Metric
            cbo_rock.DisplayBaseUnits = (Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Project AndAlso DisplayBaseUnits) OrElse Units = UUBase.Common.Enumerations.UnitEnumerations.DisplayUnitType.Metric
        End If

    End Sub


#End Region

    Private Sub btn_get_slope_Click(sender As Object, e As EventArgs) Handles btn_request_attenuation_values.Click
        Controller.RequestAttenuationData()
    End Sub

    ''' <summary>
    ''' Shows the current rock in a read-only dialog centred on this view. The Using block disposes
    ''' the form after it closes, and nothing opens when there is no rock.
    ''' </summary>
    Private Sub btn_open_ore_Click(sender As Object, e As EventArgs)

        Dim lRock As Rock = Controller.CurrentRock

        If lRock IsNot Nothing Then
            Using lForm As New DBAdmin.Ore.OreReadonlyView(Me._global, lRock)
                lForm.StartPosition = FormStartPosition.CenterParent
                lForm.ShowDialog(Me)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' The dialog shows the loaded explosive's SourceExplosive, not the combo's SelectedExplosive.
    ''' </summary>
    Private Sub btn_show_explosive_Click(sender As Object, e As EventArgs) Handles btn_open_explosive.Click
        Dim loadedExp As LoadedExplosive = Controller.LoadedExplosive

        If loadedExp IsNot Nothing Then
            Using lForm As New DBAdmin.Explosive.ExplosiveReadonlyView(_global, loadedExp.SourceExplosive)
                lForm.StartPosition = FormStartPosition.CenterParent
                lForm.ShowDialog(Me)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Each click toggles custom mode by passing the inverse of the button's current checked state.
    ''' </summary>
    Private Sub btn_open_static_tensile_Click(sender As Object, e As EventArgs) Handles dui_static_tensile_strength.PushButtonClick
        Me.SetCalculatorControlVisibility(Not Me.dui_static_tensile_strength.PushButtonChecked)
    End Sub

    Private Sub btn_showHelpRockFrac_click(sender As Object, e As EventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_STRESS_DISTRIBUTION_2)
    End Sub


    ''' <summary>
    ''' The calculator form gets the result of Clone() on the selected explosive plus the
    ''' controller's charge diameter. It opens only when an explosive is selected.
    ''' </summary>
    Private Sub btn_open_explosive_calculator_Click(sender As Object, e As EventArgs)

        If Controller.SelectedExplosive IsNot Nothing Then
            Using VODPatternCalcForm As New VODPatternCalculatorForm(Me._global, Controller.SelectedExplosive.Clone(), Controller.ChargeDiameter)
                VODPatternCalcForm.StartPosition = FormStartPosition.CenterParent
                VODPatternCalcForm.ShowDialog(Me)
            End Using


        End If
    End Sub
#End Region

#End Region

#Region " REPORT "

    ''' <summary>
    ''' Both report buttons call report_to_file and differ only in the field separator: tab here,
    ''' semicolon below.
    ''' </summary>
    Private Sub btn_report_tab_click(sender As Object, e As EventArgs)
        report_to_file(Convert.ToChar(ControlChars.Tab))
    End Sub

    Private Sub btn_report_semicolon_click(sender As Object, e As EventArgs)
        report_to_file(";"c)
    End Sub


#End Region

#Region " Chart Settings "

    ''' <summary>
    ''' Both chart handlers are detached while the charts change units. Otherwise each assignment
    ''' would run ChartPropertyChanged, setting MetricChecked from a half-updated pair and
    ''' rebuilding the title twice. The title is rebuilt once here before the handlers are
    ''' re-attached.
    ''' </summary>
    Private Sub btn_options_ChartMetricClick(sender As Object, e As EventArgs) Handles btn_options.ChartMetricClick

        RemoveHandler HyperbolaChart1.PropertyChanged, AddressOf HyperbolaChartPropertyChanged

        RemoveHandler DoubleLogChartControl1.PropertyChanged, AddressOf ChartPropertyChanged

        Me.HyperbolaChart1.DisplayBaseUnits = Me.btn_options.MetricChecked

        Me.DoubleLogChartControl1.DisplayBaseUnits = Me.btn_options.MetricChecked

        UpdateReflectionUnitChargeControlText()


        AddHandler Me.HyperbolaChart1.PropertyChanged, AddressOf HyperbolaChartPropertyChanged

        AddHandler DoubleLogChartControl1.PropertyChanged, AddressOf ChartPropertyChanged


    End Sub

    ''' <summary>
    ''' A chart's display units changed: the metric option follows both charts (checked while both
    ''' show base units) and the chart title is written again in the new units.
    ''' </summary>
    Private Sub ChartPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' NameOf yields only the member name "DisplayBaseUnits", so this check matches events from
        ' both charts.
        If e.PropertyName = NameOf(DoubleLogChartControl1.DisplayBaseUnits) Then
            Me.btn_options.MetricChecked = Me.HyperbolaChart1.DisplayBaseUnits AndAlso Me.DoubleLogChartControl1.DisplayBaseUnits
            UpdateReflectionUnitChargeControlText()
        End If
    End Sub

    ''' <summary>
    ''' Hyperbola chart events take the same path as double-log chart events.
    ''' </summary>
    Private Sub HyperbolaChartPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ChartPropertyChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The options form always gets the hyperbola chart and the double-log chart. Its third
    ''' argument is the double-log chart while the results tab is selected, and the hyperbola chart
    ''' otherwise. The Using block disposes the form after the dialog closes.
    ''' </summary>
    Private Sub btn_chart_settings_Click(sender As Object, e As EventArgs)

        Dim form As HyperbolicChartOptionsForm
        Dim chart1 As HyperbolaChart
        Dim chart2 As Object

        chart1 = HyperbolaChart1
        If SuperTabControl1.SelectedTab Is tab_results Then
            chart2 = DoubleLogChartControl1
        Else
            chart2 = HyperbolaChart1
        End If

        form = New HyperbolicChartOptionsForm(chart1, DoubleLogChartControl1, chart2)

        Me.HyperbolaChart1 = chart1

        Using (form)
            form.ShowDialog(Me)
        End Using

    End Sub

#End Region

End Class
