' Edits the display options of a hyperbola chart and a double-log chart from one tree-paged form.
' The constructor first copies the charts' current settings into the _saved_ fields. It then binds
' each picker and check box to a chart property, so every change is written to that chart straight
' away. Next it fills the unit and number-format combos, and only after that attaches their
' handlers. The handlers below turn combo selections into the charts' DisplayBaseUnits and
' UseAxisCommaFormatting flags. The saved fields and the two chart references are the state that
' all of these steps share.
Imports Aegis.SpecialsControls
Imports calmeZo.GlobalResources
Imports IREDES

Partial Public Class HyperbolicChartOptionsForm
    Inherits Aegis.ChildFormSuperClass

    ''' <summary>
    ''' The hyperbola chart being edited, declared WithEvents so the class can handle its events
    ''' with Handles clauses. SaveChartSamples and SetupDataBindings both read it, so it must be
    ''' assigned before either runs.
    ''' </summary>
    Private WithEvents HyperbolicChart As HyperbolaChart

    ' Below the non-shared variables are stored when the form is opened
    ' So that the information can be restored if the cancel button is clicked by the user
    ' Hyperbolic options form variables
    Private _saved_y_min_projection As Double
    Private _saved_y_max_projection As Double

    ''' <summary>
    ''' Double-log chart settings: its predicted-fit line style and its normal and selected data
    ''' point colors. They pair with the double-log Y range in the two fields above.
    ''' </summary>
    Private _saved_internal_projection_predicted_fit_series_limit_line As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_backgroud_data_point_color As Color
    Private _saved_selected_data_point_color As Color

    ''' <summary>
    ''' Hyperbola chart settings. _saved_internal_projection_hyperbolas holds the hyperbola chart's
    ''' hyperbolic-length line style, not a double-log style.
    ''' </summary>
    Private _saved_fill_hyperbolas_checked As Boolean
    Private _saved_internal_projection_hyperbolas As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_show_legend_for_hyperbolas As Boolean

    ''' <summary>
    ''' Hyperbola chart aspect-ratio flag and its XMin, XMax and YMax; no Y minimum is captured for
    ''' this chart.
    ''' </summary>
    Private _saved_y_axis_maintain_aspect_ratio As Boolean
    Private _saved_x_min_internal As Double
    Private _saved_x_max_internal As Double
    Private _saved_y_max_internal As Double

    Private _saved_fill_hyperbolic_area_color As Color
    Private _saved_hyperbolic_show_minor_gridlines As Boolean
    Private _saved_hyperbolic_display_base_units As Boolean
    Private _saved_show_b_value_vertices As Boolean
    Private _saved_show_focus_point As Boolean
    Private _saved_show_hyperbolic_break_area As Boolean

    ''' <summary>
    ''' Double-log chart fit, reflected-fit and alternative-fit line styles, each taken as a clone.
    ''' </summary>
    Private _saved_regression_fit_limit_line As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_reflected_side_envelope_limit_line As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_alternative_failure_limit_line As UUBase.Common.ObjectStyles.LineStyle2

    ''' <summary>
    ''' Double-log chart per-series line styles, one for each of the six series pickers bound in
    ''' SetupDataBindings.
    ''' </summary>
    Private _saved_internal_projection_dcs_limit_line As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_internal_projection_scs_limit_line As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_internal_projection_dts_limit_line As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_internal_projection_sts_limit_line As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_internal_projection_borehole_wall_limit_line As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_internal_projection_free_face_limit_line As UUBase.Common.ObjectStyles.LineStyle2

    ''' <summary>
    ''' Double-log chart toggles. x_commas holds UseAxisCommaFormatting, the same flag that the
    ''' Y-axis number format combo sets.
    ''' </summary>
    Private _saved_internal_projection_x_commas As Boolean
    Private _saved_internal_projection_show_legend1 As Boolean
    Private _saved_internal_projection_show_legend2 As Boolean
    Private _saved_internal_projection_display_base_units As Boolean
    Private _saved_internal_projection_show_minor_gridlines As Boolean
    Private _saved_internal_projection_legends_transparent As Boolean

    ''' <summary>
    ''' Double-log chart X range, kept apart from the hyperbola chart's X range in
    ''' _saved_x_min_internal and _saved_x_max_internal.
    ''' </summary>
    Private _saved_internal_projection_x_min As Double
    Private _saved_internal_projection_x_max As Double

    Private _saved_original_reflection_point_series_color As Color

    ''' <summary>
    ''' Hyperbola chart curve, pattern-burden and asymptote line styles.
    ''' </summary>
    Private _saved_hyperbola_series_limit_line As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_pattern_burden_series_limit_line As UUBase.Common.ObjectStyles.LineStyle2
    Private _saved_asymptote_series_limit_line As UUBase.Common.ObjectStyles.LineStyle2

    ''' <summary>
    ''' Hyperbola chart point colors, the values behind the four vertex, focus and borehole color
    ''' pickers.
    ''' </summary>
    Private _saved_a_val_point_color As Color
    Private _saved_b_val_point_color As Color
    Private _saved_focus_point_color As Color
    Private _saved_borehole_wall_point_color As Color

    ''' <summary>
    ''' The double-log chart being edited; the constructor also gives the same object to
    ''' a_double_log_chart.
    ''' </summary>
    Private Property DoubleLogNonHyperbolicChartDataFitting As DoubleLogChartControl

    ''' <summary>
    ''' The options of the hyperbola chart and of the double-log chart. The page of activeChart (one of the
    ''' two) opens first. Edits go to the charts at once; any close but OK puts the saved settings back.
    ''' </summary>
    Public Sub New(hyperbolaChart As HyperbolaChart, doubleLogChart As DoubleLogChartControl, activeChart As Object)
        MyBase.New()
        InitializeComponent()
        Me.HyperbolicChart = hyperbolaChart
        Me.DoubleLogNonHyperbolicChartDataFitting = doubleLogChart
        a_double_log_chart = doubleLogChart
        ' The snapshot is taken before any control is bound, so the saved values are the charts'
        ' settings as they were when the form opened.
        SaveChartSamples()
        SetupDataBindings()
        ' Maps True to BaseUnits and False to Project, so each unit combo starts on its chart's
        ' current unit mode.
        Dim baseOrProject = Function(baseUnits As Boolean) If(baseUnits, UUBase.Common.Math.UnitEnumerations.GeneralUnitType.BaseUnits, UUBase.Common.Math.UnitEnumerations.GeneralUnitType.Project)
        cbo_units.Initialize(GetType(UUBase.Common.Math.UnitEnumerations.GeneralUnitType), baseOrProject(hyperbolaChart.DisplayBaseUnits))
        cbo_reflection_chart_units.Initialize(GetType(UUBase.Common.Math.UnitEnumerations.GeneralUnitType), baseOrProject(doubleLogChart.DisplayBaseUnits))
        ' Index 1 means comma formatting and index 0 means none, the same mapping that
        ' SelectedNumberFormatChanged applies.
        cbo_y_axis_number_format.SelectedIndex = If(doubleLogChart.UseAxisCommaFormatting, 1, 0)
        ' The handlers are attached only after the combos have their first selection. This keeps
        ' that setup from firing the handlers and writing back into the charts.
        AddHandler cbo_units.SelectedIndexChanged, AddressOf selected_units_changed_only_legend
        AddHandler cbo_reflection_chart_units.SelectedIndexChanged, AddressOf selected_units_changed_reflection
        AddHandler cbo_y_axis_number_format.SelectedIndexChanged, AddressOf SelectedNumberFormatChanged
        AddHandler btn_ok.Click, AddressOf HyperboicChartOptionsForm_OK_Button_Click
        AddHandler btn_cancel.Click, AddressOf HypserbolicChartOptionsForm_Cancel_Button_Click
        AddHandler HelpButtonClicked, AddressOf help_button_click
        AddHandler VisibleChanged, AddressOf OnVisibleChanged
        ' TypeOf on Nothing gives False, so a null activeChart, or any object that is not a
        ' DoubleLogChartControl, opens the hyperbolic page.
        AdvTree1.SelectedNode = If(TypeOf activeChart Is DoubleLogChartControl, node_reflection_general, node_hyperbolic_general)
    End Sub

    ''' <summary>
    ''' Binds a control property (the first argument) to the chart property named by each PI_
    ''' constant. OnPropertyChanged writes to the chart on every change of the control property
    ''' rather than on validation, so edits show at once. That is why the snapshot has to exist
    ''' before this runs.
    ''' </summary>
    Private Sub SetupDataBindings()

        'Hyperbola chart
        HyperbolicLengthLineStylePickerButton1.DataBindings.Add("CustomLineStyle", HyperbolicChart, HyperbolaChart.PI_HyperbolicLength_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        HyperbolicCurveLineStylePickerButton.DataBindings.Add("CustomLineStyle", HyperbolicChart, HyperbolaChart.PI_HYPERBOLA_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        PatternBurdenLineStylePickerButton.DataBindings.Add("CustomLineStyle", HyperbolicChart, HyperbolaChart.PI_PATTERN_BURDEN_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        AsymptoteLineStylePickerButton.DataBindings.Add("CustomLineStyle", HyperbolicChart, HyperbolaChart.PI_ASYMPTOTE_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        BlastRadiusLineStylePickerButton1.DataBindings.Add("CustomLineStyle", HyperbolicChart, HyperbolaChart.PI_BLAST_RADIUS_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        AVertexColorPickerButton.DataBindings.Add("CustomColor", HyperbolicChart, HyperbolaChart.PI_AVAL_POINT_COLOR, True, DataSourceUpdateMode.OnPropertyChanged)
        BVertexColorPickerButton.DataBindings.Add("CustomColor", HyperbolicChart, HyperbolaChart.PI_BVAL_POINT_COLOR, True, DataSourceUpdateMode.OnPropertyChanged)
        FocusPointColorPickerButton1.DataBindings.Add("CustomColor", HyperbolicChart, HyperbolaChart.PI_FOCUS_POINT_COLOR, True, DataSourceUpdateMode.OnPropertyChanged)
        BoreholeColorPickerButton.DataBindings.Add("CustomColor", HyperbolicChart, HyperbolaChart.PI_BOREHOLE_WALL_POINT_COLOR, True, DataSourceUpdateMode.OnPropertyChanged)

        'Hyperbola chart with double vertical axis
        BreakAreaFillColorPickerButton3.DataBindings.Add("CustomColor", HyperbolicChart, HyperbolaChart.PI_FILL_HYPERBOLIC_AREA_COLOR, True, DataSourceUpdateMode.OnPropertyChanged)
        ' These legend and minor-gridline boxes target the hyperbola chart. The double-log
        ' counterparts are bound further down through PI_SHOW_LEGEND1, PI_SHOW_LEGEND2 and
        ' PI_SHOW_MINOR_GRIDLINES.
        chk_show_legend.DataBindings.Add("Checked", HyperbolicChart, HyperbolaChart.PI_SHOW_LEGEND, True, DataSourceUpdateMode.OnPropertyChanged)
        chk_MinorGridlines.DataBindings.Add("Checked", HyperbolicChart, HyperbolaChart.PI_SHOW_MINOR_GRIDLINES, True, DataSourceUpdateMode.OnPropertyChanged)


        chk_show_b_vertices.DataBindings.Add("Checked", HyperbolicChart, HyperbolaChart.PI_SHOW_B_VALUE_VERTICES, True, DataSourceUpdateMode.OnPropertyChanged)
        chk_show_focus_point.DataBindings.Add("Checked", HyperbolicChart, HyperbolaChart.PI_SHOW_FOCUS_POINT, True, DataSourceUpdateMode.OnPropertyChanged)

        ' datapoints
        chk_show_dts.DataBindings.Add("Checked", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_SHOW_DTS, True, DataSourceUpdateMode.OnPropertyChanged)
        chk_show_dcs.DataBindings.Add("Checked", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_SHOW_DCS, True, DataSourceUpdateMode.OnPropertyChanged)
        chk_bx_tooltip_hyperbola.DataBindings.Add("Checked", HyperbolicChart, HyperbolaChart.PI_IS_TOOLTIP_ON, True, DataSourceUpdateMode.OnPropertyChanged)
        chk_bx_tooltip_reflection.DataBindings.Add("Checked", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_IS_TOOLTIP_ON, True, DataSourceUpdateMode.OnPropertyChanged)

        ' e-series
        chk_show_data_legend.DataBindings.Add("Checked", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_SHOW_LEGEND1, True, DataSourceUpdateMode.OnPropertyChanged)
        chk_show_minor_grid_lines.DataBindings.Add("Checked", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_SHOW_MINOR_GRIDLINES, True, DataSourceUpdateMode.OnPropertyChanged)

        chk_transparent_marker_legend.DataBindings.Add("Checked", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_LEGENDS_TRANSPARENT, True, DataSourceUpdateMode.OnPropertyChanged)
        chk_show_marker_legend.DataBindings.Add("Checked", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_SHOW_LEGEND2, True, DataSourceUpdateMode.OnPropertyChanged)
        OriginalReflectionPointSelectedColorPickerButton.DataBindings.Add("CustomColor", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_ORIG_REFLECT_SERIES_COLOR, True, DataSourceUpdateMode.OnPropertyChanged)
        chk_show_sts.DataBindings.Add("Checked", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_SHOW_STS, True, DataSourceUpdateMode.OnPropertyChanged)
        chk_show_scs.DataBindings.Add("Checked", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_SHOW_SCS, True, DataSourceUpdateMode.OnPropertyChanged)

        ' Break-area visibility, fill and annotation font belong to the hyperbola chart, together
        ' with the fill color bound above.
        chk_show_break_area.DataBindings.Add("Checked", HyperbolicChart, HyperbolaChart.PI_SHOW_HOW_HYPERBOLIC_BREAK_AREA, True, DataSourceUpdateMode.OnPropertyChanged)
        chk_fill_break_area.DataBindings.Add("Checked", HyperbolicChart, HyperbolaChart.PI_FILL_HYPERBOLIC_AREA, True, DataSourceUpdateMode.OnPropertyChanged)
        BreakAreaFontTextStylePickerButton2.DataBindings.Add("CustomFontStyle", HyperbolicChart, HyperbolaChart.PI_HYPERBOLIC_AREA_ANNOTATION_TEXT_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)

        ' Only the hyperbola chart's X minimum is bound. Its X maximum, Y maximum and aspect-ratio
        ' flag are in the snapshot but have no binding in this method.
        di_x_min.DataBindings.Add("InputValue", HyperbolicChart, HyperbolaChart.PI_X_MIN, True, DataSourceUpdateMode.OnPropertyChanged)

        ' Double-log line style pickers. The alternative-fit and predicted-fit styles are saved in
        ' the snapshot but are not bound here.
        AttenuationCurveLineStylePickerButton.DataBindings.Add("CustomLineStyle", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_FIT_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        ReflectionLineStylePickerButton.DataBindings.Add("CustomLineStyle", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_REFLECTED_FIT_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        DCSLineStylePickerButton.DataBindings.Add("CustomLineStyle", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_DCS_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        SCSLineStylePickerButton.DataBindings.Add("CustomLineStyle", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_SCS_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        DTSLineStylePickerButton.DataBindings.Add("CustomLineStyle", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_DTS_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        STSLineStylePickerButton.DataBindings.Add("CustomLineStyle", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_STS_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        BoreholeLineStylePickerButton.DataBindings.Add("CustomLineStyle", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_BOREHOLE_WALL_SERIES_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)
        FreeFaceLineStylePickerButton.DataBindings.Add("CustomLineStyle", DoubleLogNonHyperbolicChartDataFitting, DoubleLogChartControl.PI_FREE_FACE_LINE_STYLE, True, DataSourceUpdateMode.OnPropertyChanged)

    End Sub

    ''' <summary>
    '''     Saves the chart samples to memory before the form is loaded
    ''' </summary>
    Private Sub SaveChartSamples()


        ' Line styles are taken through Clone. Color, Double and Boolean are value types, so plain
        ' assignment already copies them. The snapshot covers more properties than
        ' SetupDataBindings binds.
        _saved_y_min_projection = DoubleLogNonHyperbolicChartDataFitting.YMin
        _saved_y_max_projection = DoubleLogNonHyperbolicChartDataFitting.YMax

        _saved_internal_projection_predicted_fit_series_limit_line = DoubleLogNonHyperbolicChartDataFitting.LineStylePredictedFitSeries.Clone

        _saved_backgroud_data_point_color = DoubleLogNonHyperbolicChartDataFitting.DataPointColor

        _saved_selected_data_point_color = DoubleLogNonHyperbolicChartDataFitting.SelectedPointColor

        _saved_fill_hyperbolic_area_color = HyperbolicChart.FillHyperbolicAreaColor
        _saved_show_legend_for_hyperbolas = HyperbolicChart.ShowLegend
        _saved_hyperbolic_show_minor_gridlines = HyperbolicChart.ShowMinorGridlines
        _saved_hyperbolic_display_base_units = HyperbolicChart.DisplayBaseUnits
        _saved_show_b_value_vertices = HyperbolicChart.ShowBValueVertices
        _saved_show_focus_point = HyperbolicChart.ShowFocusPoint
        _saved_show_hyperbolic_break_area = HyperbolicChart.ShowHyperbolicBreakArea

        _saved_fill_hyperbolas_checked = HyperbolicChart.FillHyperbolicArea

        ' The style bound to HyperbolicLengthLineStylePickerButton1 goes into the field named for
        ' hyperbolas, while the curve style goes to _saved_hyperbola_series_limit_line below.
        _saved_internal_projection_hyperbolas = HyperbolicChart.LineStyleHyperbolicLengthSeries.Clone

        _saved_y_axis_maintain_aspect_ratio = HyperbolicChart.MaintainAspectRatio

        _saved_x_min_internal = HyperbolicChart.XMin
        _saved_x_max_internal = HyperbolicChart.XMax
        _saved_y_max_internal = HyperbolicChart.YMax


        ' separate model properties
        _saved_regression_fit_limit_line = DoubleLogNonHyperbolicChartDataFitting.LineStyleFitSeries.Clone

        _saved_reflected_side_envelope_limit_line = DoubleLogNonHyperbolicChartDataFitting.LineStyleReflectedFitSeries.Clone

        _saved_alternative_failure_limit_line = DoubleLogNonHyperbolicChartDataFitting.LineStyleAltFitSeries.Clone

        _saved_internal_projection_dcs_limit_line = DoubleLogNonHyperbolicChartDataFitting.LineStyleDCSSeries.Clone

        _saved_internal_projection_scs_limit_line = DoubleLogNonHyperbolicChartDataFitting.LineStyleSCSSeries.Clone

        _saved_internal_projection_dts_limit_line = DoubleLogNonHyperbolicChartDataFitting.LineStyleDTSSeries.Clone

        _saved_internal_projection_sts_limit_line = DoubleLogNonHyperbolicChartDataFitting.LineStyleSTSSeries.Clone

        _saved_internal_projection_borehole_wall_limit_line = DoubleLogNonHyperbolicChartDataFitting.LineStyleBoreholeWallSeries.Clone

        _saved_internal_projection_free_face_limit_line = DoubleLogNonHyperbolicChartDataFitting.LineStyleFreeFaceSeries.Clone
        ' The comma flag captured here is also what the constructor uses to pick the number-format
        ' combo's starting index.
        _saved_internal_projection_x_commas = DoubleLogNonHyperbolicChartDataFitting.UseAxisCommaFormatting
        _saved_internal_projection_show_legend1 = DoubleLogNonHyperbolicChartDataFitting.ShowLegend1
        _saved_internal_projection_show_legend2 = DoubleLogNonHyperbolicChartDataFitting.ShowLegend2
        _saved_internal_projection_display_base_units = DoubleLogNonHyperbolicChartDataFitting.DisplayBaseUnits
        _saved_internal_projection_show_minor_gridlines = DoubleLogNonHyperbolicChartDataFitting.ShowMinorGridlines
        _saved_internal_projection_legends_transparent = DoubleLogNonHyperbolicChartDataFitting.LegendsTransparent

        _saved_internal_projection_x_min = DoubleLogNonHyperbolicChartDataFitting.XMin
        _saved_internal_projection_x_max = DoubleLogNonHyperbolicChartDataFitting.XMax

        _saved_original_reflection_point_series_color = DoubleLogNonHyperbolicChartDataFitting.OriginalReflectionPointSeriesColor


        _saved_hyperbola_series_limit_line = HyperbolicChart.LineStyleHyperbolaSeries.Clone
        _saved_pattern_burden_series_limit_line = HyperbolicChart.LineStylePatternBurdenSeries.Clone
        _saved_asymptote_series_limit_line = HyperbolicChart.LineStyleAsymptoteSeries.Clone

        _saved_a_val_point_color = HyperbolicChart.AValPointColor
        _saved_b_val_point_color = HyperbolicChart.BValPointColor
        _saved_focus_point_color = HyperbolicChart.FocusPointColor
        _saved_borehole_wall_point_color = HyperbolicChart.BoreholeWallPointColor

    End Sub


    ''' <summary>
    ''' VB reads the right side as a comparison, so DisplayBaseUnits becomes True only for
    ''' BaseUnits; Project, or any other enum value, sets it False. Only the hyperbola chart
    ''' changes, and the double-log chart keeps its own unit mode.
    ''' </summary>
    Private Sub selected_units_changed_only_legend(sender As Object, e As EventArgs)
        Dim selected_unit As UUBase.Common.Math.UnitEnumerations.GeneralUnitType = CType(cbo_units.SelectedEnumValue, UUBase.Common.Math.UnitEnumerations.GeneralUnitType)

        HyperbolicChart.DisplayBaseUnits = selected_unit = UUBase.Common.Math.UnitEnumerations.GeneralUnitType.BaseUnits
    End Sub
    ''' <summary>
    ''' Same mapping as the hyperbola unit handler, but driven by the reflection-page combo and
    ''' applied only to the double-log chart.
    ''' </summary>
    Private Sub selected_units_changed_reflection(sender As Object, e As EventArgs)
        Dim selected_unit As UUBase.Common.Math.UnitEnumerations.GeneralUnitType = CType(cbo_reflection_chart_units.SelectedEnumValue, UUBase.Common.Math.UnitEnumerations.GeneralUnitType)

        DoubleLogNonHyperbolicChartDataFitting.DisplayBaseUnits = selected_unit = UUBase.Common.Math.UnitEnumerations.GeneralUnitType.BaseUnits
    End Sub

    ''' <summary>
    ''' Opens the help topic registered for this options window; no chart state is touched.
    ''' </summary>
    Private Sub help_button_click(sender As Object, e As EventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_OPTIONS_WINDOW_2)
    End Sub

    ''' <summary>
    ''' Index 0 turns comma formatting off. Any other index, including -1 when the selection is
    ''' cleared, turns it on. For example, choosing the second entry (index 1) sets
    ''' UseAxisCommaFormatting to True on the double-log chart only.
    ''' </summary>
    Public Sub SelectedNumberFormatChanged(sender As Object, e As EventArgs)
        DoubleLogNonHyperbolicChartDataFitting.UseAxisCommaFormatting = If(cbo_y_axis_number_format.SelectedIndex = 0, False, True)
    End Sub

End Class
