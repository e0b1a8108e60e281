' Plots single markers on the double-log chart and builds their legend text, clears its series and
' legend items, and shows tooltips for hovered points. Each marker method converts the incoming y
' from the feet unit to ppv with Pressure.Convert. It then hands the point to AddPointToSeries or
' AddAttenuationPointToSeries, which drop zero, negative, NaN or infinite coordinates and convert
' base values to display units through CurrentSDConverter and CurrentVelocityConverter. Only after
' that does it style the series' last point and format legend text with
' FormatDecimalForDoubleLogChart. Most public entry points return at once when
' ProgramConfiguration does not allow their feature.
Imports System.Windows.Forms.DataVisualization.Charting
Imports calmeZo.Core
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.ObjectStyles
Imports UUBase.Extensions

Partial Public Class DoubleLogChartControl
    Inherits System.Windows.Forms.UserControl

#Region "Fields"
    ''' <summary>
    ''' Captions placed into the legend strings and tooltip text built below.
    ''' </summary>
    Private DistanceLegendCaption As String
    Private PPVLegendCaption As String
    Private OriginalReflectionPointCaption As String
    Private ToolTipDistanceCaption As String
    Private ToolTipPressureCaption As String
    Private ToolTipPPVCaption As String
    ''' <summary>
    ''' ShowToolTips leaves the tooltip unchanged when the current mouse position equals this value.
    ''' </summary>
    Private MousePosAtPreviousUpdate As Point
    ''' <summary>
    ''' ClearMarkers resets this count to zero together with MarkerList.
    ''' </summary>
    Private MarkerCount As Integer
    Private ToolTipIsActive As Boolean

    Private CalculatedReflectionLines As List(Of AttenuationReflectionLine)
    'Line Styles
    Private OriginalPointsLineStyle As LineStyle2
    Private IndividualSeriesLineStyle As LineStyle2
    Private AverageReflectionSeriesLineStyle As LineStyle2
    Private FitSeriesLineStyle As LineStyle2

#End Region


    ''' <summary>
    ''' Adds one intersection point to FitIntersectSeries as a filled square, coloured and sized
    ''' from the line style picked by z: 0 uses the DCS style, 1 SCS, 2 DTS, and any other value
    ''' STS. The marker size is the style thickness plus 5, so a thickness of 2 gives size 7. It
    ''' adds nothing while the SpectrumViewing feature is allowed, or when x or y is not positive or
    ''' x falls outside the bottom-scale bounds.
    ''' </summary>
    Private Sub SetPointMarkerDisplayProperties(pointOfInterest As Point3, bottomScaleMaximum As Double, bottomScaleMinimum As Double)

        'Predefining the out color used on the whole function
        Dim lineColor As Color

        If ProgramConfiguration.Instance.IsAllowed(FeatureID.SpectrumViewing) Then
            Return
        End If

        ' The bounds are compared against x as it arrives, before AddAttenuationPointToSeries
        ' converts it to display units.
        If pointOfInterest.x <= 0 OrElse pointOfInterest.y <= 0 _
            OrElse pointOfInterest.x > bottomScaleMaximum OrElse pointOfInterest.x < bottomScaleMinimum Then
            Return
        End If

        AddAttenuationPointToSeries(pointOfInterest, FitIntersectSeries)

        If pointOfInterest.z = 0 Then
            lineColor = LineStyleDCSSeries.Color
            FitIntersectSeries.Points.Last.MarkerSize = CInt(LineStyleDCSSeries.Thickness) + 5
        ElseIf pointOfInterest.z = 1 Then
            lineColor = LineStyleSCSSeries.Color
            FitIntersectSeries.Points.Last.MarkerSize = CInt(LineStyleSCSSeries.Thickness) + 5
        ElseIf pointOfInterest.z = 2 Then
            lineColor = LineStyleDTSSeries.Color
            FitIntersectSeries.Points.Last.MarkerSize = CInt(LineStyleDTSSeries.Thickness) + 5
        Else
            lineColor = LineStyleSTSSeries.Color
            FitIntersectSeries.Points.Last.MarkerSize = CInt(LineStyleSTSSeries.Thickness) + 5
        End If
        FitIntersectSeries.Points.Last.MarkerStyle = MarkerStyle.Square

        FitIntersectSeries.Points.Last.MarkerBorderColor = lineColor
        FitIntersectSeries.Points.Last.MarkerColor = lineColor

    End Sub

    ''' <summary>
    ''' Empties the original-reflection series and hides its legend entry until
    ''' SetOriginalPointDisplayProperties shows it again.
    ''' </summary>
    Private Sub InitializeOriginalReflectionPointSeries()

        OriginalReflectionPointSeries.Points.Clear()
        OriginalReflectionPointSeries.IsVisibleInLegend = False
    End Sub
    ''' <summary>
    ''' Keeps at most one point in OriginalReflectionPointSeries and writes its description into
    ''' that series' legend text.
    ''' </summary>
    Private Sub SetOriginalPointDisplayProperties(pointOfInterest As PointMarker)

        Dim yValue As Double
        Dim x, y, xOtherUnit, yPressure As String

        If Not ProgramConfiguration.Instance.IsAllowed(FeatureID.OriginalReflectionPoints) Then
            Return
        End If

        ' Clearing comes before validation, so invalid input leaves the series empty. The legend
        ' visibility from an earlier call stays as it was.
        OriginalReflectionPointSeries.Points.Clear()

        If pointOfInterest Is Nothing OrElse pointOfInterest.Point Is Nothing _
            OrElse pointOfInterest.Point.y <= 0 OrElse pointOfInterest.Point.x <= 0 Then
            Return
        End If

        ' y arrives in the feet unit and is plotted as ppv. AddPointToSeries then converts both
        ' coordinates from base to display units.
        yValue = Pressure.Convert(pointOfInterest.Point.y, Pressure.unit.feet, Pressure.unit.ppv)

        If Not AddPointToSeries(OriginalReflectionPointSeries, pointOfInterest.Point.x, yValue) Then
            Return
        End If

        ' Transparent fill with a coloured border draws a hollow marker. The colours are set on
        ' the series and on the point itself.
        OriginalReflectionPointSeries.MarkerBorderColor = OriginalReflectionPointSeriesColor
        OriginalReflectionPointSeries.BorderColor = OriginalReflectionPointSeriesColor
        OriginalReflectionPointSeries.MarkerColor = Color.Transparent
        OriginalReflectionPointSeries.Color = Color.Transparent
        OriginalReflectionPointSeries.Points.Last.MarkerBorderColor = Me.OriginalReflectionPointSeriesColor
        OriginalReflectionPointSeries.Points.Last.BorderColor = Me.OriginalReflectionPointSeriesColor
        OriginalReflectionPointSeries.Points.Last.MarkerColor = Color.Transparent
        OriginalReflectionPointSeries.Points.Last.Color = Color.Transparent

        ' From here on xValue and yValue hold display-unit values used only for the legend text.
        Dim xValue As Double = CurrentSDConverter.ConvertFromBase(pointOfInterest.Point.x)
        yValue = CurrentVelocityConverter.ConvertFromBase(yValue)

        ' x uses the current distance units, while xOtherUnit uses ScaledDistanceConverter with
        ' DisplayBaseUnits inverted, so the legend shows both unit systems.
        x = DoubleExtensions.FormatDecimalForDoubleLogChart(xValue, CurrentSDConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        y = DoubleExtensions.FormatDecimalForDoubleLogChart(yValue, DirectCast(CurrentYAxisConverter, UnitConverter), Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        xOtherUnit = DoubleExtensions.FormatDecimalForDoubleLogChart(xValue, ScaledDistanceConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        DoubleExtensions.FormatDecimalForDoubleLogChart(yValue, CurrentPressureConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)

        ' In base units the display y is converted from the feet unit to psi. Otherwise it goes
        ' back to base through the y-axis converter and is then converted from ppv to the feet
        ' unit.
        If DisplayBaseUnits Then
            yPressure = DoubleExtensions.FormatDecimalForDoubleLogChart(Pressure.Convert(yValue, Pressure.unit.feet, Pressure.unit.psi), CurrentPressureConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        Else
            yPressure = DoubleExtensions.FormatDecimalForDoubleLogChart(Pressure.Convert(CurrentYAxisConverter.ConvertToBase(yValue), Pressure.unit.ppv, Pressure.unit.feet), CurrentPressureConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        End If

        ' The placeholders fill in order: the caption, the distance caption with x, then
        ' xOtherUnit, the PPV caption with y, and finally yPressure inside the closing bracket.
        OriginalReflectionPointSeries.LegendText = String.Format("<{0}:  <{1}: {2}{3}>    {4}{5}: {6}{7}>   {8}>",
                                                                 OriginalReflectionPointCaption, " ", DistanceLegendCaption, x, xOtherUnit, " ",
                                                                 PPVLegendCaption, y, yPressure, " ")

        OriginalReflectionPointSeries.IsVisibleInLegend = True

    End Sub
    ''' <summary>
    ''' Adds one point to PointsOfInterestSeries and appends a matching cross-marker item to
    ''' Legend3. Items accumulate across calls until ClearMarkers or ClearMarkersFromChart removes
    ''' them. Callers must pass a marker with a non-null Point, because only SeriesName is tested
    ''' for Nothing.
    ''' </summary>
    Private Sub AddPointOfInterestMarker(pointOfInterest As PointMarker)
        Dim yValue As Double
        Dim pointColor As Color
        Dim pointName, legendText As String
        Dim x, y, xOtherUnit, yPressure As String

        If Not ProgramConfiguration.Instance.IsAllowed(FeatureID.PointMarkers) Then
            Return
        End If

        If (pointOfInterest.Point.x <= 0 OrElse pointOfInterest.Point.y <= 0) Or pointOfInterest.SeriesName Is Nothing Then
            Return
        End If

        ' The colour follows the series name literally: "Fit" takes FitSeries.Color, "Average Fit"
        ' takes AltFitSeries.Color, and any other name gets CornflowerBlue.
        If String.Compare(pointOfInterest.SeriesName, "Fit") = 0 Then
            pointColor = FitSeries.Color
        ElseIf String.Compare(pointOfInterest.SeriesName, "Average Fit") = 0 Then
            pointColor = AltFitSeries.Color
        Else
            pointColor = Color.CornflowerBlue
        End If

        yValue = Pressure.Convert(pointOfInterest.Point.y, Pressure.unit.feet, Pressure.unit.ppv)

        ' A False result means nothing was added, so returning here keeps the styling below off an
        ' older point.
        If Not AddPointToSeries(PointsOfInterestSeries, pointOfInterest.Point.x, yValue) Then
            Return
        End If

        pointName = String.Empty
        ' Only markers on FitSeries or AltFitSeries get a point label. Other markers keep
        ' an empty label and an empty legend caption.
        If pointOfInterest.SeriesName = FitSeries.Name OrElse pointOfInterest.SeriesName = AltFitSeries.Name Then
            pointName = String.Format(My.Resources.UI_Strings.str_Marker, pointOfInterest.Name)
        End If

        ' Label, fill, border, label text and marker all share one colour, so the marker matches
        ' its legend cross.
        PointsOfInterestSeries.Points.Last.Label = pointName
        PointsOfInterestSeries.Points.Last.Color = pointColor
        PointsOfInterestSeries.Points.Last.BorderColor = pointColor
        PointsOfInterestSeries.Points.Last.LabelForeColor = pointColor
        PointsOfInterestSeries.Points.Last.MarkerBorderColor = pointColor
        PointsOfInterestSeries.Points.Last.MarkerColor = pointColor

        Dim xValue As Double = CurrentSDConverter.ConvertFromBase(pointOfInterest.Point.x)
        yValue = CurrentVelocityConverter.ConvertFromBase(yValue)

        x = DoubleExtensions.FormatDecimalForDoubleLogChart(xValue, CurrentSDConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        y = DoubleExtensions.FormatDecimalForDoubleLogChart(yValue, DirectCast(CurrentYAxisConverter, UnitConverter), Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        xOtherUnit = DoubleExtensions.FormatDecimalForDoubleLogChart(xValue, ScaledDistanceConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        DoubleExtensions.FormatDecimalForDoubleLogChart(yValue, CurrentPressureConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        If DisplayBaseUnits Then
            yPressure = DoubleExtensions.FormatDecimalForDoubleLogChart(Pressure.Convert(yValue, Pressure.unit.feet, Pressure.unit.psi), CurrentPressureConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        Else
            yPressure = DoubleExtensions.FormatDecimalForDoubleLogChart(Pressure.Convert(CurrentYAxisConverter.ConvertToBase(yValue), Pressure.unit.ppv, Pressure.unit.feet), CurrentPressureConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        End If

        ' The layout is the same as the original-point legend text, with the marker label in place
        ' of the caption. A marker not on a fit series therefore starts with an empty name.
        legendText = String.Format("<{0}:  <{1}: {2}{3}>    {4}{5}: {6}{7}>   {8}>",
                                   pointName, " ", DistanceLegendCaption, x, xOtherUnit, " ",
                                   PPVLegendCaption, y, yPressure, " ")

        ' Each call appends exactly one custom legend item, a 10-size cross drawn as a marker
        ' image in the point colour.
        Legend3.CustomItems.Add(pointColor, legendText)
        Legend3.CustomItems.Last.ImageStyle = LegendImageStyle.Marker
        Legend3.CustomItems.Last.MarkerStyle = MarkerStyle.Cross
        Legend3.CustomItems.Last.MarkerColor = pointColor
        Legend3.CustomItems.Last.MarkerSize = 10
        Legend3.CustomItems.Last.MarkerBorderColor = pointColor
    End Sub
    ''' <summary>
    ''' Returns False and adds nothing when x or y is zero, negative, NaN or infinite. Otherwise it
    ''' adds the point converted to display units and returns True. NaN passes the first test
    ''' because every comparison with NaN is false, so the later IsNaN checks are what reject it.
    ''' </summary>
    Public Function AddPointToSeries(Series As System.Windows.Forms.DataVisualization.Charting.Series, x As Double, y As Double) As Boolean

        If x <= 0 OrElse y <= 0 Then
            Return False
        End If

        If (Double.IsNaN(x) OrElse Double.IsInfinity(x)) Then
            Return False
        End If

        If (Double.IsNaN(y) OrElse Double.IsInfinity(y)) Then
            Return False
        End If

        Series.Points.AddXY(CurrentSDConverter.ConvertFromBase(x), CurrentVelocityConverter.ConvertFromBase(y))
        Return True
    End Function

    ''' <summary>
    ''' Applies the same filter as AddPointToSeries but reports nothing, so the caller cannot tell
    ''' whether a point was added.
    ''' </summary>
    Private Sub AddAttenuationPointToSeries(p As Point3, s As System.Windows.Forms.DataVisualization.Charting.Series)

        If p.x <= 0 Then
            Return
        End If

        If Double.IsNaN(p.x) _
            OrElse Double.IsInfinity(p.x) _
            OrElse p.y <= 0 _
            OrElse Double.IsNaN(p.y) _
            OrElse Double.IsInfinity(p.y) Then
            Return
        End If

        s.Points.AddXY(CurrentSDConverter.ConvertFromBase(p.x), CurrentVelocityConverter.ConvertFromBase(p.y))
    End Sub

    ''' <summary>
    ''' Empties only these four series and leaves their legend visibility untouched.
    ''' </summary>
    Private Sub ClearAttenuationWindowSeries()

        BoreholeWallSeries.Points.Clear()
        FreeFaceSeries.Points.Clear()
        FitSeries.Points.Clear()
        DataPointSeries.Points.Clear()
    End Sub

    ''' <summary>
    ''' Returns the converter's TargetUnit text. A Nothing converter raises NullReferenceException.
    ''' </summary>
    Private Function GetTargetUnit(converter As UnitConverter) As String

        Return converter.TargetUnit

    End Function


#Region "UI Methods"


    ''' <summary>
    ''' Empties the line-set list, recomputes the axis boundaries from the now-empty list and
    ''' redraws the plot.
    ''' </summary>
    Public Sub ClearChart()

        m_lstLineSetList.Clear()

        Dim unusedOutVar1 As Double = 0
        Dim unusedOutVar2 As Double = 0
        Dim unusedOutVar3 As Double = 0
        Dim unusedOutVar4 As Double = 0
        calculateAndSetAxisBoundaries(unusedOutVar1, unusedOutVar2, unusedOutVar3, unusedOutVar4)

        UpdatePlot()
        UpdatePlot()

    End Sub
    ''' <summary>
    ''' Removes markers completely: MarkerList, the drawn points, every custom item in Legend3 and
    ''' the counter, then redraws.
    ''' </summary>
    Public Sub ClearMarkers()

        Me.MarkerList.Clear()
        PointsOfInterestSeries.Points.Clear()
        Legend3.CustomItems.Clear()
        MarkerCount = 0
        UpdatePlot()

    End Sub
    ''' <summary>
    ''' Removes only the drawn markers and all Legend3 custom items. MarkerList and MarkerCount stay
    ''' as they are, and no redraw follows.
    ''' </summary>
    Public Sub ClearMarkersFromChart()

        PointsOfInterestSeries.Points.Clear()
        Legend3.CustomItems.Clear()

    End Sub

    ''' <summary>
    ''' Does nothing unless the DoubleLogFit feature is allowed. Fit and predicted series are
    ''' emptied and hidden from the legend. The borehole-wall, free-face, trial free-face and
    ''' excluded-point series are only emptied. Point-of-interest and original-reflection markers
    ''' are left in place.
    ''' </summary>
    Public Sub ClearData()

        If Not ProgramConfiguration.Instance.IsAllowed(FeatureID.DoubleLogFit) Then
            Return
        End If

        ReflectedFitSeries.Points.Clear()
        ReflectedFitSeries.IsVisibleInLegend = False
        AltReflectedFitSeries.Points.Clear()
        AltReflectedFitSeries.IsVisibleInLegend = False
        FitSeries.Points.Clear()
        FitSeries.IsVisibleInLegend = False
        DataPointSeries.Points.Clear()

        DataPointSeries.IsVisibleInLegend = False
        BoreholeWallSeries.Points.Clear()
        FreeFaceSeries.Points.Clear()
        AltFitSeries.Points.Clear()
        AltFitSeries.IsVisibleInLegend = False
        ExcludedDataPointSeries.Points.Clear()
        PredictedFitSeries.Points.Clear()
        PredictedFitSeries.IsVisibleInLegend = False
        TrialFreeFaceSeries.Points.Clear()
        PredictedReflectedFitSeries.Points.Clear()

        PredictedReflectedFitSeries.IsVisibleInLegend = False
        AntiReflectedFitSeries.Points.Clear()
        AntiReflectedFitSeries.IsVisibleInLegend = False
        AntiAltReflectedFitSeries.Points.Clear()
        AntiAltReflectedFitSeries.IsVisibleInLegend = False
        FitIntersectSeries.Points.Clear()
        FitIntersectSeries.IsVisibleInLegend = False

    End Sub
    ''' <summary>
    ''' Hides both cursor lines by setting their width to zero, without removing the cursors, and
    ''' deactivates the tooltip.
    ''' </summary>
    Private Sub HideChartCursors()

        Chart1.ChartAreas("ChartArea1").CursorY.LineWidth = 0
        Chart1.ChartAreas("ChartArea1").CursorX.LineWidth = 0
        ToolTip1.Active = False
    End Sub
    ''' <summary>
    ''' Unlike HideChartCursors, this keeps the X cursor line visible.
    ''' </summary>
    Private Sub HideToolTipAndCursorY()

        ToolTip1.Active = False
        Chart1.ChartAreas("ChartArea1").CursorY.LineWidth = 0
    End Sub
    ''' <summary>
    ''' Builds and shows the tooltip for a point under the mouse. It returns early when the feature
    ''' is not allowed, when the mouse has not moved since the last update, or when IsToolTipOn is
    ''' False.
    ''' </summary>
    Private Sub ShowToolTips(SeriesName As String, x As Double, y As Double, markerColor As Color, mousePos As Point)

        Dim pointDepth As String
        Dim pointAttenuation As String
        Dim pointDepthOtherUnit As String
        Dim pointPressureOtherUnit As String
        Dim text As String

        If Not ProgramConfiguration.Instance.IsAllowed(FeatureID.ChartToolTips) Then
            Return
        End If

        If MousePosAtPreviousUpdate = mousePos Then
            Exit Sub
        End If

        If Not IsToolTipOn Then
            Exit Sub
        End If
        ToolTip1.Active = True

        ' CornflowerBlue is the default marker colour, so those points keep the previous text
        ' colour. The test compares Color.Name, so an ARGB-built colour with the same value
        ' carries a hex name and still counts as different.
        If markerColor.Name <> Color.CornflowerBlue.Name Then
            ToolTip1.ForeColor = markerColor
        End If
        ' The value is in milliseconds, so the tooltip stays up for about 32 seconds.
        ToolTip1.AutoPopDelay = 32000

        ' With PPV shown, each value is given once, with x through CurrentSDConverter and y
        ' through CurrentVelocityConverter. Otherwise scaled distance and pressure each appear as
        ' "current / other" by formatting again with DisplayBaseUnits inverted.
        If IsPPVShown Then
            pointDepth = DoubleExtensions.FormatDecimal(x, CurrentSDConverter,
                                                        DisplayBaseUnits,
                                                        DisplayedDigits,
                                                        DisplayTrailingZeros, True, " "c)

            pointAttenuation = DoubleExtensions.FormatDecimal(y, CurrentVelocityConverter, DisplayBaseUnits,
                                                              DisplayedDigits,
                                                              DisplayTrailingZeros, True, " "c)

            text = String.Format("{0}{1}{2}: {3}{4}{5}: {6}",
                                 SeriesName, Environment.NewLine, ToolTipDistanceCaption, pointDepth,
                                 Environment.NewLine, ToolTipPPVCaption, pointAttenuation)
            ToolTip1.SetToolTip(Chart1, text)
        Else
            pointDepth = DoubleExtensions.FormatDecimal(x, ScaledDistanceConverter, DisplayBaseUnits,
                                                        DisplayedDigits,
                                                        DisplayTrailingZeros, True, " "c)
            pointAttenuation = DoubleExtensions.FormatDecimal(y, CurrentPressureConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)

            pointDepthOtherUnit = DoubleExtensions.FormatDecimal(x, ScaledDistanceConverter, Not DisplayBaseUnits,
                                                                 DisplayedDigits,
                                                                 DisplayTrailingZeros, True, " "c)
            pointPressureOtherUnit = DoubleExtensions.FormatDecimal(y, CurrentPressureConverter, Not DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)

            text = String.Format("{0}{1}{2}: {3} / {4}{5}{6}: {7} / {8}",
                                 SeriesName, Environment.NewLine, ToolTipDistanceCaption, pointDepth, pointDepthOtherUnit,
                                 Environment.NewLine, ToolTipPressureCaption, pointAttenuation, pointPressureOtherUnit)
            ToolTip1.SetToolTip(Chart1, text)
        End If

    End Sub
#End Region


End Class
