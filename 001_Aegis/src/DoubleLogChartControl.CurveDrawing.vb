' Draws attenuation data onto the double-log chart: fitted and reflected curves, included and
' excluded data points, strength-intersection markers, original reflection points,
' point-of-interest markers and horizontal or vertical guide lines. The two larger routines take
' the x range by reference and replace or widen it, so a caller reads back a range that covers
' everything they plotted. All work is driven by the shared LineSetList and the CanBeReflected
' flag. Curves are sampled through AttenuationStressAt and added with AddPointToSeries. Data
' points go through AddAttenuationPointToSeries and are coloured afterwards.
Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Acoustic
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Core.Calculations
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports CalteNor

Partial Public Class DoubleLogChartControl
    Inherits UserControl
    Implements IBaseOrTargetUnit
    Implements INotifyPropertyChanged
    Implements IDisplayDecimals

#Region "Private Methods"

    ''' <summary>
    ''' Draws the fitted curve and, where possible, the reflected curve of each line set
    ''' </summary>
    Private Sub drawFitCurves(ByRef dataMinX As Double, ByRef dataMaxX As Double, ByRef minX As Double, ByRef maxX As Double)
        Dim errorMessage As String = String.Empty

        ' The curve limits are compared with the curve's borehole wall and free face, so they are
        ' first put into base units. Those are the same base units AttenuationStressAt is given.
        If Not DisplayBaseUnits Then
            minX = scaledDistanceConverter.ConvertToBase(minX)
            maxX = scaledDistanceConverter.ConvertToBase(maxX)
        End If

        If LineSetList IsNot Nothing AndAlso LineSetList.Count >= 1 Then
            For Each lineSet As AttenuationReflectionLine In LineSetList
                Dim defaultCurve As AttenuationCurve = lineSet.DefaultCurve
                Dim reflectionCurve As AttenuationCurve = lineSet.ReflectionCurve

                ' Only curves with positive K and B are drawn; any other curve is skipped.
                If defaultCurve.KValue > 0 AndAlso defaultCurve.BValue > 0 Then
                    Dim startX As Double = minX
                    Dim endX As Double = maxX

                    ' The first line set's data decides the span for every set. Without a usable
                    ' second data point, the curve runs between the borehole wall and the free
                    ' face, clipped to the current range. Otherwise it spans the measured data
                    ' range.
                    If LineSetList(0).DataPoints Is Nothing OrElse LineSetList(0).DataPoints.Count <= 1 OrElse LineSetList(0).DataPoints(1).x = 0 OrElse LineSetList(0).DataPoints(1).y = 0 Then
                        If defaultCurve.SDBoreholeWall > minX Then
                            startX = defaultCurve.SDBoreholeWall
                        End If
                        If defaultCurve.FreeFace > 0 AndAlso defaultCurve.FreeFace < maxX Then
                            endX = defaultCurve.FreeFace
                        End If
                    Else
                        startX = dataMinX
                        endX = dataMaxX
                    End If

                    ' Widening the ByRef bounds lets the caller scale the axis to include the
                    ' whole drawn curve.
                    minX = System.Math.Min(minX, startX)
                    maxX = System.Math.Max(maxX, endX)

                    ' Both end stresses are converted to display units only to check that the
                    ' curve yields a plottable range before any points are added.
                    Dim startStress As Double = CurrentYAxisConverter.ConvertFromBase(AttenuationStressAt(startX, defaultCurve.KValue, defaultCurve.BValue))
                    Dim endStress As Double = CurrentYAxisConverter.ConvertFromBase(AttenuationStressAt(endX, defaultCurve.KValue, defaultCurve.BValue))

                    If startStress < 1.0E+20 AndAlso endStress > 0 Then
                        Dim curveSeries As Series
                        ' A line set with a name tag is an alternate fit and goes to the Alt
                        ' series, which keeps it apart from the main fit in the legend and
                        ' styling.
                        If lineSet.NameTag <> "" Then
                            curveSeries = AltFitSeries
                        Else
                            curveSeries = FitSeries
                        End If
                        addSingleCurve(curveSeries, startX, endX, defaultCurve.KValue, defaultCurve.BValue)

                        ' The reflected curve uses the reflection curve's own K and B over the
                        ' same x span as the default curve, and it is drawn only when a free face
                        ' exists.
                        If defaultCurve.FreeFace > 0 AndAlso CanBeReflected Then
                            If lineSet.NameTag <> "" Then
                                curveSeries = AltReflectedFitSeries
                            Else
                                curveSeries = ReflectedFitSeries
                            End If
                            addSingleCurve(curveSeries, startX, endX, reflectionCurve.KValue, reflectionCurve.BValue)
                        End If
                    End If
                ElseIf Not (defaultCurve.KValue <= 0 OrElse defaultCurve.BValue <= 0) Then
                    errorMessage = String.Format(My.Resources.UI_Strings.str_Cannot_draw_Alternate_Curve_values, errorMessage, lineSet.NameTag, Environment.NewLine)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Plots data points, excluded points, intersection markers, the original reflection point and
    ''' point-of-interest markers. When the chart is not reflected, it replaces or widens minX and
    ''' maxX from the plotted points; minY and maxY are not changed here.
    ''' </summary>
    Private Sub calculateAndSetAxisBoundaries(ByRef minX As Double, ByRef maxX As Double, ByRef minY As Double, ByRef maxY As Double)
        If LineSetList Is Nothing Then
            Return
        End If

        ' In reflected mode, no data points are plotted. Only the enabled strength intersections
        ' are marked, each at its strength value with index 0 to 3 in z.
        If CanBeReflected Then
            If LineSetList.Count > 0 Then
                For Each lineSet As AttenuationReflectionLine In LineSetList
                    If lineSet.DCSIntersect > 0 AndAlso ShowDCS Then
                        SetPointMarkerDisplayProperties(New Point3(lineSet.DCSIntersect, DynamicCompressiveStrength, 0), lineSet.DefaultCurve.FreeFace, lineSet.DefaultCurve.SDBoreholeWall)
                    End If
                    If lineSet.SCSIntersect > 0 AndAlso ShowSCS Then
                        SetPointMarkerDisplayProperties(New Point3(lineSet.SCSIntersect, StaticCompressiveStrength, 1), lineSet.DefaultCurve.FreeFace, lineSet.DefaultCurve.SDBoreholeWall)
                    End If
                    If lineSet.DTSIntersect > 0 AndAlso ShowDTS Then
                        SetPointMarkerDisplayProperties(New Point3(lineSet.DTSIntersect, DynamicTensileStrength, 2), lineSet.DefaultCurve.FreeFace, lineSet.DefaultCurve.SDBoreholeWall)
                    End If
                    If lineSet.STSIntersect > 0 AndAlso ShowSTS Then
                        SetPointMarkerDisplayProperties(New Point3(lineSet.STSIntersect, StaticTensileStrength, 3), lineSet.DefaultCurve.FreeFace, lineSet.DefaultCurve.SDBoreholeWall)
                    End If
                Next
            End If
        Else
            ' Excluded points are cleared here because they are re-added further down for the
            ' non-reflected case.
            ExcludedDataPointSeries.Points.Clear()
            If LineSetList.Count > 0 Then
                ' Only the first line set's points are plotted. Points must lie strictly between 0
                ' and 1e24 on both axes, which keeps them valid on log axes.
                If Not CanBeReflected AndAlso LineSetList.First().DataPoints IsNot Nothing AndAlso LineSetList.First().DataPoints.Count > 0 Then
                    Dim maxDataX As Double = Double.NegativeInfinity
                    Dim minDataX As Double = Double.PositiveInfinity
                    For Each dataPoint As Point3 In LineSetList.First().DataPoints
                        If dataPoint IsNot Nothing AndAlso dataPoint.x < 1.0E+24 AndAlso dataPoint.x > 0 AndAlso dataPoint.y < 1.0E+24 AndAlso dataPoint.y > 0 Then
                            addSelectedPoint(dataPoint)
                            maxDataX = System.Math.Max(dataPoint.x, maxDataX)
                            minDataX = System.Math.Min(dataPoint.x, minDataX)
                        End If
                    Next
                    ' Here minX and maxX are replaced, not widened, so the range follows the
                    ' included data points.
                    maxX = maxDataX
                    minX = minDataX
                End If
            End If
        End If

        ' Excluded points only widen the range, so a point at x 0.5 with data spanning 1 to 20
        ' yields minX 0.5.
        If LineSetList.Count > 0 AndAlso Not CanBeReflected AndAlso LineSetList.First().ExcludedDataPoints IsNot Nothing AndAlso LineSetList.First().ExcludedDataPoints.Count > 0 Then
            Dim maxExcludedX As Double = Double.NegativeInfinity
            Dim minExcludedX As Double = Double.PositiveInfinity
            For Each excludedPoint As Point3 In LineSetList.First().ExcludedDataPoints
                If excludedPoint IsNot Nothing AndAlso excludedPoint.x < 1.0E+24 AndAlso excludedPoint.x > 0 AndAlso excludedPoint.y < 1.0E+24 AndAlso excludedPoint.y > 0 Then
                    addExcludedPoint(excludedPoint)
                    maxExcludedX = System.Math.Max(excludedPoint.x, maxExcludedX)
                    minExcludedX = System.Math.Min(excludedPoint.x, minExcludedX)
                End If
            Next
            maxX = System.Math.Max(maxExcludedX, maxX)
            minX = System.Math.Min(minExcludedX, minX)
        End If

        ' The list is expected to hold the weight-scaled point at index 0 and the other point at
        ' index 1. Only the point matching the current scaling is shown, and only if both of its
        ' coordinates are positive.
        If OriginalReflectionPointList IsNot Nothing AndAlso OriginalReflectionPointList.Count = 2 Then
            If IsWeightScaled Then
                If OriginalReflectionPointList(0).Point.x > 0 AndAlso OriginalReflectionPointList(0).Point.y > 0 Then
                    SetOriginalPointDisplayProperties(OriginalReflectionPointList(0))
                End If
            Else
                If OriginalReflectionPointList(1).Point.x > 0 AndAlso OriginalReflectionPointList(1).Point.y > 0 Then
                    SetOriginalPointDisplayProperties(OriginalReflectionPointList(1))
                End If
            End If
        ElseIf OriginalReflectionPointList Is Nothing Then
            ' With no list at all, the series is reset; a list of any other length leaves it
            ' untouched.
            InitializeOriginalReflectionPointSeries()
        End If

        If MarkerList IsNot Nothing AndAlso MarkerList.Count > 0 Then
            For Each marker As PointMarker In MarkerList
                AddPointOfInterestMarker(marker)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds a single horizontal line at the given value
    ''' </summary>
    ''' <param name="series">Series to add point to</param>
    ''' <param name="YAxisValue">Y value of the line</param>
    ''' <remarks></remarks>
    Private Sub addVisibleHorizontalLineAtValue(ByVal series As Series, ByVal YAxisValue As Double, ByVal minX As Double, ByVal maxX As Double)
        ' Zero, infinite and NaN values cannot be placed on a log axis, so no line is drawn.
        If LineSetList Is Nothing OrElse LineSetList.Count = 0 OrElse YAxisValue = 0 OrElse Double.IsInfinity(YAxisValue) Then
            Return
        End If
        If Double.IsNaN(YAxisValue) Then
            Return
        End If

        Dim startX As Double = minX
        Dim endX As Double = maxX
        For Each lineSet As AttenuationReflectionLine In LineSetList
            Dim boreholeWall As Double = lineSet.DefaultCurve.SDBoreholeWall
            Dim freeFace As Double = lineSet.DefaultCurve.FreeFace
            ' The segment is limited to the range shared by all line sets. With range 1 to 100,
            ' set A (wall 2, free face 50) and set B (wall 3, no free face), the line runs from 3
            ' to 50.
            startX = System.Math.Max(startX, boreholeWall)
            If freeFace > 0 Then
                endX = System.Math.Min(endX, freeFace)
            End If
        Next

        ' Two points at the same y make one horizontal segment.
        AddPointToSeries(series, startX, YAxisValue)
        AddPointToSeries(series, endX, YAxisValue)
    End Sub

    ''' <summary>
    ''' Adds a single vertical line at the given value
    ''' </summary>
    ''' <param name="series">Series to add point to</param>
    ''' <param name="XAxisValue">Value in base scaled distance units</param>
    ''' <remarks></remarks>
    Private Sub addVisibleVerticalLineAtValue(ByVal series As Series, ByVal XAxisValue As Double)
        Dim minY As Double
        Dim maxY As Double

        ' An invalid position empties the series and hides it from the legend, so an old line does
        ' not stay visible.
        If XAxisValue <= 0 OrElse Double.IsInfinity(XAxisValue) OrElse Double.IsNaN(XAxisValue) Then
            series.Points.Clear()
            series.IsVisibleInLegend = False
            Return
        End If

        ' The incoming value is in base scaled-distance units, while the chart plots in the
        ' current display units.
        XAxisValue = CurrentSDConverter.ConvertFromBase(XAxisValue)

        Try
            Chart1.ChartAreas(0).RecalculateAxesScale()
            ' The axis limits are rounded out to whole decades. A minimum of 0.035 gives 0.01, and
            ' a maximum of 450 gives 1000.
            minY = System.Math.Pow(10, System.Math.Floor(System.Math.Log10(Chart1.ChartAreas(0).AxisY.Minimum)))
            maxY = System.Math.Pow(10, System.Math.Ceiling(System.Math.Log10(Chart1.ChartAreas(0).AxisY.Maximum)))
        Catch ex As Exception
            minY = 0.01
            maxY = 1000
            Chart1.ChartAreas(0).AxisY.Minimum = minY
            Chart1.ChartAreas(0).AxisY.Maximum = maxY
        End Try

        ' The line is stretched to at least the configured YMax and, when YMin is positive, down
        ' to YMin.
        If maxY < YMax Then
            maxY = YMax
        End If
        If minY > YMin AndAlso YMin > 0 Then
            minY = YMin
        End If

        series.Points.AddXY(XAxisValue, minY)
        series.Points.AddXY(XAxisValue, maxY)
    End Sub

    ''' <summary>
    ''' Samples the attenuation curve at a few x positions inside the range. The chart joins them
    ''' with straight segments.
    ''' </summary>
    Private Sub addSingleCurve(ByVal series As Series, ByVal minX As Double, ByVal maxX As Double, ByVal kValue As Double, ByVal bValue As Double)
        Dim offset As Double = 1.0E-13
        ' The range is split into thirds. For minX 1 and maxX 10 the step is about 3, giving
        ' samples near 1, 4, 7 and 10.
        Dim stepSize As Double = If(minX = maxX, 1.0, (maxX - minX - offset) / 3)

        ' The tiny offset keeps every sample strictly inside the range. When minX equals maxX, the
        ' start is above the end, so no points are added.
        For x As Double = minX + offset To maxX - offset Step stepSize - offset
            Dim y As Double = AttenuationStressAt(x, kValue, bValue)
            AddPointToSeries(series, x, y)
        Next
    End Sub

    ''' <summary>
    ''' Adds one data point and refreshes the legend count. Points with z equal to 1 are drawn in
    ''' the selected colour, and all others in the normal data colour.
    ''' </summary>
    Private Sub addSelectedPoint(ByVal point As Point3)
        If point.x <= 0 OrElse point.y <= 0 OrElse point.x > 1.0E+24 OrElse point.x <= 0 Then
            Return
        End If

        AddAttenuationPointToSeries(point, DataPointSeries)
        DataPointSeries.IsVisibleInLegend = True
        DataPointSeries.LegendText = String.Format(My.Resources.UI_Strings.str_Data_Points_Count, "", DataPointSeries.Points.Count)

        ' Border, label and marker colours are all set, so a selected point differs from others in
        ' every visible part.
        If point.z = 1 Then
            DataPointSeries.Points.Last().BorderColor = SelectedPointColor
            DataPointSeries.Points.Last().LabelForeColor = SelectedPointColor
            DataPointSeries.Points.Last().MarkerBorderColor = SelectedPointColor
            DataPointSeries.Points.Last().MarkerColor = SelectedPointColor
        Else
            DataPointSeries.Points.Last().BorderColor = DataPointColor
            DataPointSeries.Points.Last().LabelForeColor = DataPointColor
            DataPointSeries.Points.Last().MarkerBorderColor = DataPointColor
            DataPointSeries.Points.Last().MarkerColor = DataPointColor
        End If
    End Sub

    ''' <summary>
    ''' Adds one excluded point using the same bounds check as selected points, then refreshes the
    ''' excluded-point legend count.
    ''' </summary>
    Private Sub addExcludedPoint(ByVal point As Point3)
        If point.x <= 0 OrElse point.y <= 0 OrElse point.x > 1.0E+24 OrElse point.x <= 0 Then
            Return
        End If

        AddAttenuationPointToSeries(point, ExcludedDataPointSeries)
        ExcludedDataPointSeries.IsVisibleInLegend = True
        ExcludedDataPointSeries.LegendText = String.Format(My.Resources.UI_Strings.str_Excluded_Data_Points_Count, "", ExcludedDataPointSeries.Points.Count)
        ' Only the marker colour is overridden; the other styling stays as
        ' AddAttenuationPointToSeries leaves it.
        ExcludedDataPointSeries.Points.Last().MarkerColor = ExcludedDataPointColor
    End Sub

#End Region

End Class
