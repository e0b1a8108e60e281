' Keeps the options tree and the tab pages in step, closes the dialog with OK or Cancel, and
' undoes live edits when it closes any other way than OK. While the dialog is open, the inputs
' write straight onto the DoubleLogNonHyperbolicChartDataFitting and HyperbolicChart controls, so
' the charts already show any change. OnFormClosing keeps those changes only when DialogResult is
' OK; otherwise it copies every _saved_ value back onto both charts. The y input treats its value
' as a half-range about zero, and OnVisibleChanged loads the chart's limits into the inputs
' without firing that input's handler.
Imports DevComponents.AdvTree
Imports DevComponents.Editors
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Layout
Imports UUBase.Common.ObjectStyles
Imports Serilog

Partial Public Class HyperbolicChartOptionsForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Line styles for each series on the double-log fitting chart.
    ''' </summary>
    Private fit_series_linestyle As LineStyle2
    Private reflected_fit_series_linestyle As LineStyle2
    Private dcs_series_linestyle As LineStyle2
    Private scs_series_linestyle As LineStyle2
    Private dts_series_linestyle As LineStyle2
    Private sts_series_linestyle As LineStyle2
    Private borehole_wall_linestyle As LineStyle2
    Private free_face_linestyle As LineStyle2

    ''' <summary>
    ''' Axis, legend and gridline settings for the fitting chart.
    ''' </summary>
    Private x_axis_comma_formatting As Boolean
    Private show_fit_equation_option As Boolean
    Private show_reflected_fit_equation_option As Boolean
    Private display_base_units_option As Boolean
    Private show_minor_gridlines_option As Boolean
    Private show_legend_option As Boolean
    Private x_axis_minimum As Double
    Private x_axis_maximum As Double
    Private y_axis_minimum As Double
    Private y_axis_maximum As Double

    Private linestyle_predicted_fit_series As LineStyle2

    Private data_point_color As Color
    Private selected_point_color As Color
    Private original_reflection_point_series_color As Color

    Private linestyle_alt_fit_series As LineStyle2

    'Hyperbolic Graph
    Private linestyle_hyperbola_series As LineStyle2
    Private linestyle_pattern_burden_series As LineStyle2
    Private linestyle_asymptote_series As LineStyle2
    Private linestyle_hyperbolic_length_series As LineStyle2

    ''' <summary>
    ''' Point and fill colours for the hyperbolic chart.
    ''' </summary>
    Private a_value_point_color As Color
    Private b_value_point_color As Color
    Private focus_point_color As Color
    Private borehole_wall_point_color As Color
    Private fill_hyperbolic_area_color As Color

    ''' <summary>
    ''' Display toggles and axis limits for the hyperbolic chart.
    ''' </summary>
    Private show_legend As Boolean
    Private show_minor_gridlines As Boolean
    Private display_base_units As Boolean
    Private show_b_value_vertices As Boolean
    Private show_focus_point As Boolean
    Private show_hyperbolic_break_area As Boolean
    Private fill_hyperbolic_area As Boolean
    Private y_axis_limits As Integer
    Private maintain_aspect_ratio As Boolean
    Private x_axis_min As Double
    Private x_axis_max As Double

    ''' <summary>
    ''' Maps each tree node to its tab page. The hyperbolic parent node and its General child both
    ''' open the general hyperbola tab, and any other node leaves the current tab as it is.
    ''' </summary>
    Public Sub OnSelectedNodeChanged(sender As Object, e As EventArgs) Handles AdvTree1.SelectedIndexChanged
        If Me.AdvTree1.SelectedNode Is Me.node_hyperbolic_parent OrElse Me.AdvTree1.SelectedNode Is Me.node_hyperbolic_general Then
            Me.SuperTabControl1.SelectedTab = Me.tab_general_hyperbola
        ElseIf Me.AdvTree1.SelectedNode Is Me.node_hyperbolic_display_style Then
            Me.SuperTabControl1.SelectedTab = Me.tab_series_points_hyperbola
        ElseIf Me.AdvTree1.SelectedNode Is Me.node_reflection_general Then
            Me.SuperTabControl1.SelectedTab = Me.tab_general_reflection
        ElseIf Me.AdvTree1.SelectedNode Is Me.node_reflection_display_styles Then
            Me.SuperTabControl1.SelectedTab = Me.tab_reflection_display_styles
        End If

    End Sub

    ''' <summary>
    ''' Sets DialogResult before Close so that OnFormClosing sees a result other than OK and
    ''' restores the saved chart settings.
    ''' </summary>
    Private Sub HypserbolicChartOptionsForm_Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' With DialogResult set to OK, OnFormClosing skips the restore, so the edits already applied
    ''' to the charts stay.
    ''' </summary>
    Private Sub HyperboicChartOptionsForm_OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Any result but OK triggers the restore, so closing through the window frame also
        ' discards edits.
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            ' Restores every line style, axis option, limit and colour of the fitting chart from
            ' its saved copy.
            Me.DoubleLogNonHyperbolicChartDataFitting.LineStyleFitSeries = Me._saved_regression_fit_limit_line
            Me.DoubleLogNonHyperbolicChartDataFitting.LineStyleReflectedFitSeries = Me._saved_reflected_side_envelope_limit_line
            Me.DoubleLogNonHyperbolicChartDataFitting.LineStyleAltFitSeries = Me._saved_alternative_failure_limit_line
            Me.DoubleLogNonHyperbolicChartDataFitting.LineStyleDCSSeries = Me._saved_internal_projection_dcs_limit_line
            Me.DoubleLogNonHyperbolicChartDataFitting.LineStyleSCSSeries = Me._saved_internal_projection_scs_limit_line
            Me.DoubleLogNonHyperbolicChartDataFitting.LineStyleDTSSeries = Me._saved_internal_projection_dts_limit_line
            Me.DoubleLogNonHyperbolicChartDataFitting.LineStyleSTSSeries = Me._saved_internal_projection_sts_limit_line
            Me.DoubleLogNonHyperbolicChartDataFitting.LineStyleBoreholeWallSeries = Me._saved_internal_projection_borehole_wall_limit_line
            Me.DoubleLogNonHyperbolicChartDataFitting.LineStyleFreeFaceSeries = Me._saved_internal_projection_free_face_limit_line

            Me.DoubleLogNonHyperbolicChartDataFitting.UseAxisCommaFormatting = Me._saved_internal_projection_x_commas

            Me.DoubleLogNonHyperbolicChartDataFitting.ShowLegend1 = Me._saved_internal_projection_show_legend1
            Me.DoubleLogNonHyperbolicChartDataFitting.ShowLegend2 = Me._saved_internal_projection_show_legend2
            Me.DoubleLogNonHyperbolicChartDataFitting.DisplayBaseUnits = Me._saved_internal_projection_display_base_units
            Me.DoubleLogNonHyperbolicChartDataFitting.ShowMinorGridlines = Me._saved_internal_projection_show_minor_gridlines
            Me.DoubleLogNonHyperbolicChartDataFitting.LegendsTransparent = Me._saved_internal_projection_legends_transparent
            Me.DoubleLogNonHyperbolicChartDataFitting.XMin = Me._saved_internal_projection_x_min
            Me.DoubleLogNonHyperbolicChartDataFitting.XMax = Me._saved_internal_projection_x_max
            Me.DoubleLogNonHyperbolicChartDataFitting.YMin = Me._saved_y_min_projection
            Me.DoubleLogNonHyperbolicChartDataFitting.YMax = Me._saved_y_max_projection
            Me.DoubleLogNonHyperbolicChartDataFitting.LineStylePredictedFitSeries = Me._saved_internal_projection_predicted_fit_series_limit_line

            Me.DoubleLogNonHyperbolicChartDataFitting.DataPointColor = Me._saved_backgroud_data_point_color
            Me.DoubleLogNonHyperbolicChartDataFitting.SelectedPointColor = Me._saved_selected_data_point_color
            Me.DoubleLogNonHyperbolicChartDataFitting.OriginalReflectionPointSeriesColor = Me._saved_original_reflection_point_series_color

            ' Restores the hyperbolic chart's line styles, point colours, toggles and limits in
            ' the same way.
            Me.HyperbolicChart.LineStyleHyperbolaSeries = Me._saved_hyperbola_series_limit_line
            Me.HyperbolicChart.LineStylePatternBurdenSeries = Me._saved_pattern_burden_series_limit_line
            Me.HyperbolicChart.LineStyleAsymptoteSeries = Me._saved_asymptote_series_limit_line

            Me.HyperbolicChart.AValPointColor = Me._saved_a_val_point_color
            Me.HyperbolicChart.BValPointColor = Me._saved_b_val_point_color

            Me.HyperbolicChart.FocusPointColor = Me._saved_focus_point_color
            Me.HyperbolicChart.BoreholeWallPointColor = Me._saved_borehole_wall_point_color

            Me.HyperbolicChart.FillHyperbolicAreaColor = Me._saved_fill_hyperbolic_area_color
            Me.HyperbolicChart.ShowLegend = Me._saved_show_legend_for_hyperbolas
            Me.HyperbolicChart.ShowMinorGridlines = Me._saved_hyperbolic_show_minor_gridlines
            Me.HyperbolicChart.DisplayBaseUnits = Me._saved_hyperbolic_display_base_units

            Me.HyperbolicChart.ShowBValueVertices = Me._saved_show_b_value_vertices
            Me.HyperbolicChart.ShowFocusPoint = Me._saved_show_focus_point
            Me.HyperbolicChart.ShowHyperbolicBreakArea = Me._saved_show_hyperbolic_break_area
            Me.HyperbolicChart.FillHyperbolicArea = Me._saved_fill_hyperbolas_checked

            Me.HyperbolicChart.LineStyleHyperbolicLengthSeries = Me._saved_internal_projection_hyperbolas

            Me.HyperbolicChart.YMax = Me._saved_y_max_internal
            ' YMin is the negative of the saved YMax, so the restored y range is symmetric about
            ' zero. For example, a saved value of 12 gives a range of -12 to 12.
            Me.HyperbolicChart.YMin = -Me._saved_y_max_internal
            Me.HyperbolicChart.XMin = Me._saved_x_min_internal
            Me.HyperbolicChart.XMax = Me._saved_x_max_internal

            Me.HyperbolicChart.MaintainAspectRatio = Me._saved_y_axis_maintain_aspect_ratio
        End If

        ' The base handler runs after the restore, on both the OK and the non-OK path.
        MyBase.OnFormClosing(e)

    End Sub

    ''' <summary>
    ''' Uses the absolute value of the input as a half-range. An input of -5 or 5 gives YMin -5 and
    ''' YMax 5, and an input of 0 collapses the range to 0.
    ''' </summary>
    Private Sub DoubleInput_y_min_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles di_y_min.ValueChanged
        Me.HyperbolicChart.YMax = Math.Abs(Me.di_y_min.Value)
        Me.HyperbolicChart.YMin = -Math.Abs(Me.di_y_min.Value)
    End Sub

    ''' <summary>
    ''' Removes the ValueChanged handler before loading the chart's YMax into di_y_min. Without
    ''' this, the assignment would run DoubleInput_y_min_ValueChanged and rewrite YMin as -YMax,
    ''' discarding a lower bound that is not symmetric. The handler is attached again straight after
    ''' the assignment, so later user edits still reach the chart.
    ''' </summary>
    Private Overloads Sub OnVisibleChanged(sender As Object, e As EventArgs)
        RemoveHandler di_y_min.ValueChanged, AddressOf DoubleInput_y_min_ValueChanged
        Me.di_y_min.Value = Me.HyperbolicChart.YMax
        AddHandler di_y_min.ValueChanged, AddressOf DoubleInput_y_min_ValueChanged
        ' di_x_min is set without removing any handler, so this assignment raises its ValueChanged
        ' event as usual.
        Me.di_x_min.Value = Me.HyperbolicChart.XMin
    End Sub

End Class
