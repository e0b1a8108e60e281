' Shows a tooltip for whatever the mouse is nearest on the log-log chart, and turns the last curve
' tip into a saved marker on click. Each getDataTip method gathers candidates: measured data
' points from the first line set, fitted curves and reflected curves. It compares their vertical
' pixel distance from the cursor at the cursor's x and hands the winner to drawDataPoint, which
' writes the tip text and moves the horizontal cursor line. Only getDataTipForLineSets stores its
' hit in _lastPoint and _pointSeries, so the click handlers and setMarker can add a PointMarker
' only after that method has found a main fitted or reflected curve. reset_marker_click clears
' that state and the marker count together.
Imports System.Windows.Forms.DataVisualization
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Core.Calculations
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry

Partial Public Class DoubleLogChartControl
    Inherits System.Windows.Forms.UserControl

#Region " Fields "

    ''' <summary>
    ''' Last tip point from getDataTipForLineSets, in chart display units; it is left in place when
    ''' a tip is hidden, so the marker code must also check _pointSeries.
    ''' </summary>
    Private _lastPoint As Point2
    ''' <summary>
    ''' Series of the last line-set tip; it is set to Nothing after a miss, which blocks marker
    ''' creation.
    ''' </summary>
    Private _pointSeries As DataVisualization.Charting.Series
    ''' <summary>
    ''' Running number used as each new marker's label; it is zeroed by reset_marker_click.
    ''' </summary>
    Private _markerCount As Integer

#End Region

#Region " Properties "

    ''' <summary>
    ''' The first entry is read as the major line set by the data-point tips.
    ''' </summary>
    ' LineSetList, XMin, XMax, DataPointColor, FitSeries and MarkerList are the control's own
    ' properties (DoubleLogChartControl.ScalingAndConverters, .ColorsAndLineStyles,
    ' .SeriesAndLegendOptions and .StrengthsAndMarkers).

#End Region

#Region " Methods "

    ''' <summary>
    ''' Chooses among the nearest excluded point, the nearest used point, the first line set's curve
    ''' and the second line set's curve. LineSetList must hold at least two entries, since
    ''' LineSetList(1) is read directly.
    ''' </summary>
    Private Sub getDataTipForAllCurves(cursor As Point)
        ' get closest points to cursor in the excluded and the used data points
        Dim cursorPoint As Point3 = getClosestDataPointToCursor(cursor, LineSetList.First().ExcludedDataPoints)
        Dim cursorPoint2 As Point3 = getClosestDataPointToCursor(cursor, LineSetList.First().DataPoints)
        Dim drawingPoint As Point3
        Dim pointSeries As DataVisualization.Charting.Series

        'find nearest data point
        If cursorPoint Is Nothing Then
            drawingPoint = cursorPoint2
            pointSeries = DataPointSeries
        ElseIf cursorPoint2 Is Nothing Then
            drawingPoint = cursorPoint
            pointSeries = ExcludedDataPointSeries
        Else
            ' The axis value at the cursor's pixel is a base-10 exponent, so 10 raised to it gives
            ' the value under the cursor; for example, an axis value of 2 gives 100.
            Dim displayvalue As Double = System.Math.Pow(10, Chart1.ChartAreas("ChartArea1").AxisY.PixelPositionToValue(cursor.Y))
            If System.Math.Abs(cursorPoint.y - displayvalue) < System.Math.Abs(cursorPoint2.y - displayvalue) Then
                drawingPoint = cursorPoint
                pointSeries = ExcludedDataPointSeries
            Else
                drawingPoint = cursorPoint2
                pointSeries = DataPointSeries
            End If
        End If

        ' get stress values on major and reflection curve at the cursor position
        Dim xAxisLocation As Double = System.Math.Round(System.Math.Pow(10, Chart1.ChartAreas("ChartArea1").AxisX.PixelPositionToValue(cursor.X)), 4, MidpointRounding.AwayFromZero)
        Dim mainYvalue As Double = CurrentYAxisConverter.ConvertFromBase(LineSetList.First().DefaultCurve.getPaStressAt(CurrentSDConverter.ConvertToBase(xAxisLocation)))

        ' Same x as above, used for the second line set's curve.
        Dim xAxisLocation2 As Double = System.Math.Round(System.Math.Pow(10, Chart1.ChartAreas("ChartArea1").AxisX.PixelPositionToValue(cursor.X)), 4, MidpointRounding.AwayFromZero)
        Dim reflectionYvalue As Double = CurrentYAxisConverter.ConvertFromBase(LineSetList(1).DefaultCurve.getPaStressAt(CurrentSDConverter.ConvertToBase(xAxisLocation2)))

        ' Curve distances are vertical pixel gaps between the cursor and each curve at the
        ' cursor's x; a PositiveInfinity distance removes that curve from the choice below.
        Dim distmajorstress As Double = System.Math.Abs(cursor.Y - Chart1.ChartAreas("ChartArea1").AxisY.ValueToPixelPosition(mainYvalue))
        ' A first-set curve whose BValue isn't positive never counts.
        If LineSetList(0).DefaultCurve.BValue <= 0 Then
            distmajorstress = Double.PositiveInfinity
        End If

        Dim distreflectionstress As Double = System.Math.Abs(cursor.Y - Chart1.ChartAreas("ChartArea1").AxisY.ValueToPixelPosition(reflectionYvalue))
        If LineSetList(1).DefaultCurve.BValue <= 0 Then
            distreflectionstress = Double.PositiveInfinity
        End If

        ' A NaN stress from the second curve also rules it out.
        If Double.IsNaN(reflectionYvalue) Then
            distreflectionstress = Double.PositiveInfinity
        End If

        ' With no data point, the curve with the smaller gap wins; a tie goes to the second line
        ' set unless its stress is NaN.
        If drawingPoint Is Nothing Then
            If Double.IsPositiveInfinity(distmajorstress) AndAlso Double.IsPositiveInfinity(distreflectionstress) Then
                HideToolTipAndCursorY()
                Return
            End If

            Dim curveSeries As DataVisualization.Charting.Series = If(distmajorstress < distreflectionstress OrElse Double.IsNaN(reflectionYvalue), FitSeries, AltFitSeries)
            Dim curveX As Double = If(distmajorstress < distreflectionstress OrElse Double.IsNaN(reflectionYvalue), xAxisLocation, xAxisLocation2)
            Dim curveY As Double = If(distmajorstress < distreflectionstress OrElse Double.IsNaN(reflectionYvalue), mainYvalue, reflectionYvalue)
            drawDataPoint(curveX, curveY, cursor, curveSeries)
            Return
        End If

        ' Data point coordinates are held in base units and are converted for display before the
        ' pixel comparison.
        Dim pointX As Double = CurrentSDConverter.ConvertFromBase(drawingPoint.x)
        Dim pointY As Double = CurrentYAxisConverter.ConvertFromBase(drawingPoint.y)
        Dim distancePoint As Double = System.Math.Abs(cursor.Y - Chart1.ChartAreas("ChartArea1").AxisY.ValueToPixelPosition(pointY))

        ' The smallest of the three gaps wins, checked in the order data point, first curve,
        ' second curve, so ties favour the earlier one; for example, gaps of 4, 4 and 7 show the
        ' data point.
        If System.Math.Min(distancePoint, System.Math.Min(distmajorstress, distreflectionstress)) = distancePoint Then
            drawDataPoint(pointX, pointY, cursor, pointSeries)
        ElseIf System.Math.Min(distancePoint, System.Math.Min(distmajorstress, distreflectionstress)) = distmajorstress Then
            drawDataPoint(xAxisLocation, mainYvalue, cursor, FitSeries)
        Else
            drawDataPoint(xAxisLocation2, reflectionYvalue, cursor, AltFitSeries)
        End If
    End Sub

    ''' <summary>
    ''' Tip for data points and the first line set's fitted curve only; used and excluded points are
    ''' pooled, and any data hit is shown as DataPointSeries.
    ''' </summary>
    Private Sub getDataTipForDataAndMajor(cursor As Point)
        ' When the first curve's BValue isn't positive, no tip is shown at all, even over a data
        ' point.
        If LineSetList.First().DefaultCurve.BValue <= 0 Then
            HideToolTipAndCursorY()
            Return
        End If

        Dim xAxisLocation As Double = System.Math.Round(System.Math.Pow(10, Chart1.ChartAreas("ChartArea1").AxisX.PixelPositionToValue(cursor.X)), 4, MidpointRounding.AwayFromZero)
        Dim mainYvalue As Double = CurrentYAxisConverter.ConvertFromBase(LineSetList.First().DefaultCurve.getPaStressAt(CurrentSDConverter.ConvertToBase(xAxisLocation)))

        Dim data As List(Of Point3) = New List(Of Point3)()
        If LineSetList.First().DataPoints IsNot Nothing AndAlso LineSetList.First().DataPoints.Count > 0 Then
            data.AddRange(LineSetList.First().DataPoints)
        End If
        If LineSetList.First().ExcludedDataPoints IsNot Nothing AndAlso LineSetList.First().ExcludedDataPoints.Count > 0 Then
            data.AddRange(LineSetList.First().ExcludedDataPoints)
        End If
        Dim cursorPoint As Point3 = getClosestDataPointToCursor(cursor, data)
        If cursorPoint IsNot Nothing Then
            Dim drawingPoint As Double = CurrentSDConverter.ConvertFromBase(cursorPoint.x)
            Dim stressLocation As Double = CurrentYAxisConverter.ConvertFromBase(cursorPoint.y)

            Dim distancePoint As Double = System.Math.Abs(cursor.Y - Chart1.ChartAreas("ChartArea1").AxisY.ValueToPixelPosition(stressLocation))
            Dim distancePoint2 As Double = System.Math.Abs(cursor.Y - Chart1.ChartAreas("ChartArea1").AxisY.ValueToPixelPosition(mainYvalue))

            ' The data point wins only when it is strictly nearer; equal gaps show the curve.
            If distancePoint < distancePoint2 Then
                drawDataPoint(drawingPoint, stressLocation, cursor, DataPointSeries)
            Else
                drawDataPoint(xAxisLocation, mainYvalue, cursor, FitSeries)
            End If
        Else
            drawDataPoint(xAxisLocation, mainYvalue, cursor, FitSeries)
        End If
    End Sub

    ''' <summary>
    ''' Works like getDataTipForDataAndMajor, but the curve point arrives from the caller as sd and
    ''' stress, in the units drawDataPoint expects, and no BValue is checked.
    ''' </summary>
    Private Sub getDataTipForDataAndCurve(cursor As Point, sd As Double, stress As Double)
        Dim data As List(Of Point3) = New List(Of Point3)()
        If LineSetList.First().DataPoints IsNot Nothing AndAlso LineSetList.First().DataPoints.Count > 0 Then
            data.AddRange(LineSetList.First().DataPoints)
        End If
        If LineSetList.First().ExcludedDataPoints IsNot Nothing AndAlso LineSetList.First().ExcludedDataPoints.Count > 0 Then
            data.AddRange(LineSetList.First().ExcludedDataPoints)
        End If
        Dim previousDataPoint As Point3 = getClosestDataPointToCursor(cursor, data)

        If previousDataPoint Is Nothing Then
            drawDataPoint(sd, stress, cursor, FitSeries)
            Return
        End If

        Dim d As Double = CurrentSDConverter.ConvertFromBase(previousDataPoint.x)
        Dim dataref As Double = CurrentYAxisConverter.ConvertFromBase(previousDataPoint.y)

        ' Get distance from data point to cursor
        Dim d_stress As Double = System.Math.Abs(cursor.Y - Chart1.ChartAreas("ChartArea1").AxisY.ValueToPixelPosition(dataref))

        ' Get distance from curve to cursor
        Dim d_maj_stress As Double = System.Math.Abs(cursor.Y - Chart1.ChartAreas("ChartArea1").AxisY.ValueToPixelPosition(stress))

        ' A one-pixel allowance favours the data point: gaps of 6 for the point and 5 for the
        ' curve still show the point.
        If d_stress <= d_maj_stress + 1 Then
            drawDataPoint(d, dataref, cursor, DataPointSeries)
            Return
        End If
        drawDataPoint(sd, stress, cursor, FitSeries)
    End Sub

    ''' <summary>
    ''' Searches every line set for the nearest fitted or reflected curve at the cursor's x,
    ''' skipping curves outside their SD range, and records the winner for marker creation.
    ''' </summary>
    Private Sub getDataTipForLineSets(cursor As Point, sd As Double, stress As Double)
        Dim sdBase As Double = CurrentSDConverter.ConvertToBase(sd)
        Dim closestDistance As Double = Double.PositiveInfinity
        Dim closestSeries As DataVisualization.Charting.Series = Nothing
        Dim closestStress As Double
        Dim freeFace As Double = -1

        For Each lineSet As AttenuationReflectionLine In LineSetList
            Dim minSD As Double = XMin
            Dim maxSD As Double = XMax
            ' A positive FreeFace caps the range and a positive SDBoreholeWall raises its floor;
            ' otherwise XMin and XMax apply.
            If lineSet.DefaultCurve.FreeFace > 0 Then
                maxSD = lineSet.DefaultCurve.FreeFace
            End If
            If lineSet.DefaultCurve.SDBoreholeWall > 0 Then
                minSD = lineSet.DefaultCurve.SDBoreholeWall
            End If

            ' The cursor is outside the range of the curve
            If (sdBase < minSD AndAlso lineSet.DefaultCurve.SDBoreholeWall > 0) OrElse (sdBase > maxSD AndAlso lineSet.DefaultCurve.SDBoreholeWall > 0) Then
                HideToolTipAndCursorY()
                _pointSeries = Nothing
                Continue For
            End If

            Dim curveStress As Double = CurrentYAxisConverter.ConvertFromBase(lineSet.DefaultCurve.getPaStressAt(CurrentSDConverter.ConvertToBase(sd)))
            Dim reflectionStress As Double = Double.PositiveInfinity
            ' Reflection stress is computed only for a reflection curve with a positive KValue and
            ' a negative BValue; otherwise it stays PositiveInfinity.
            If lineSet.ReflectionCurve.KValue > 0 AndAlso lineSet.ReflectionCurve.BValue < 0 Then
                reflectionStress = CurrentYAxisConverter.ConvertFromBase(AttenuationStressAt(CurrentSDConverter.ConvertToBase(sd), lineSet.ReflectionCurve.KValue, lineSet.ReflectionCurve.BValue))
            End If

            Dim reflectionDistance As Double = Double.PositiveInfinity
            Dim curveDistance As Double = Double.PositiveInfinity
            ' The fitted curve counts only strictly between the borehole wall and the free face.
            ' A limit that is not positive (no free face or no borehole wall) bounds nothing, as
            ' in drawFitCurves.
            If (Not lineSet.DefaultCurve.FreeFace > 0 OrElse sdBase < lineSet.DefaultCurve.FreeFace) AndAlso (Not lineSet.DefaultCurve.SDBoreholeWall > 0 OrElse sdBase > lineSet.DefaultCurve.SDBoreholeWall) Then
                curveDistance = System.Math.Abs(cursor.Y - Chart1.ChartAreas("ChartArea1").AxisY.ValueToPixelPosition(curveStress))
            End If
            ' The reflected curve counts only when ReflectedFitSeries holds at least two points
            ' and the cursor lies before the free face. With a FreeFace that isn't positive, any
            ' positive SD fails this test.
            If ReflectedFitSeries.Points.Count > 1 AndAlso sdBase < lineSet.DefaultCurve.FreeFace Then
                reflectionDistance = System.Math.Abs(cursor.Y - Chart1.ChartAreas("ChartArea1").AxisY.ValueToPixelPosition(reflectionStress))
            End If

            ' Comparing against closestDistance means a later line set replaces an earlier one
            ' only when it is at least as close. Because the test uses equality, a later set wins
            ' exact ties. A distance left infinite means that curve does not count here.
            If curveDistance < Double.PositiveInfinity AndAlso curveDistance = System.Math.Min(System.Math.Min(curveDistance, reflectionDistance), closestDistance) Then
                ' Because the fitted curve is tested first, it beats the same set's reflection on
                ' an equal gap. An empty NameTag picks the main series, and any other tag picks
                ' the Alt series.
                If lineSet.NameTag = "" Then
                    closestStress = curveStress
                    closestSeries = FitSeries
                Else
                    closestStress = curveStress
                    closestSeries = AltFitSeries
                End If
                ' Only a reflection hit carries a free face; -1 marks none.
                freeFace = -1
                closestDistance = curveDistance
            ElseIf reflectionDistance < Double.PositiveInfinity AndAlso reflectionDistance = System.Math.Min(System.Math.Min(curveDistance, reflectionDistance), closestDistance) Then
                If lineSet.NameTag = "" Then
                    closestStress = reflectionStress
                    closestSeries = ReflectedFitSeries
                Else
                    closestStress = reflectionStress
                    closestSeries = AltReflectedFitSeries
                End If
                freeFace = lineSet.DefaultCurve.FreeFace
                closestDistance = reflectionDistance
            End If
        Next

        ' With no curve counting at the cursor, the last tip is hidden and can't become a marker.
        If closestSeries Is Nothing Then
            HideToolTipAndCursorY()
            _pointSeries = Nothing
            Return
        End If

        ' Gap from the cursor's SD to the free face, worked out in base units and then converted
        ' for display. With freeFace at -1 it is negative, and only reflected-curve tips show it.
        Dim distanceToFreeFace As Double = CurrentSDConverter.ConvertFromBase(freeFace - CurrentSDConverter.ConvertToBase(System.Math.Pow(10, Chart1.ChartAreas("ChartArea1").AxisX.PixelPositionToValue(cursor.X))))
        ' This is the only place a hit is stored for a later click to turn into a marker.
        _pointSeries = closestSeries
        _lastPoint = New Point2(sd, closestStress)
        drawDataPoint(sd, closestStress, cursor, closestSeries, distanceToFreeFace)
    End Sub

    ''' <summary>
    ''' Tip for data points only; with neither used nor excluded points, the tip is hidden.
    ''' </summary>
    Private Sub getDataTipForDataPoints(cursor As Point)
        Dim data As List(Of Point3) = New List(Of Point3)()
        If LineSetList.First().DataPoints IsNot Nothing Then
            If LineSetList.First().DataPoints.Count > 0 Then
                data.AddRange(LineSetList.First().DataPoints)
            End If
        End If
        If LineSetList.First().ExcludedDataPoints IsNot Nothing AndAlso LineSetList.First().ExcludedDataPoints.Count > 0 Then
            data.AddRange(LineSetList.First().ExcludedDataPoints)
        End If
        Dim cursorPoint As Point3 = getClosestDataPointToCursor(cursor, data)
        If cursorPoint Is Nothing Then
            HideToolTipAndCursorY()
            Return
        End If
        Dim drawingPoint As Double = CurrentSDConverter.ConvertFromBase(cursorPoint.x)
        Dim stressLocation As Double = CurrentYAxisConverter.ConvertFromBase(cursorPoint.y)
        drawDataPoint(drawingPoint, stressLocation, cursor, DataPointSeries)
    End Sub

    ''' <summary>
    ''' Inputs are in chart display units. The tip text gets base-unit values when DisplayBaseUnits
    ''' is False, while the cursor line keeps the display value.
    ''' </summary>
    Private Sub drawDataPoint(sd As Double, stress As Double, cursor As Point, series As DataVisualization.Charting.Series, Optional distanceToFreeFace As Double = -1)
        Dim displaySD As Double = sd
        Dim displayStress As Double = stress
        Dim displayDistance As Double = distanceToFreeFace
        If Not DisplayBaseUnits Then
            displaySD = CurrentSDConverter.ConvertToBase(displaySD)
            displayDistance = CurrentSDConverter.ConvertToBase(displayDistance)
            displayStress = CurrentYAxisConverter.ConvertToBase(displayStress)
        End If

        ' AltFitSeries matches no branch, so for it only the crosshair moves and no tip text is
        ' shown.
        If series Is DataPointSeries Then
            ShowToolTips(My.Resources.UI_Strings.str_Data_Points, displaySD, displayStress, DataPointColor, cursor)
        ElseIf series Is ReflectedFitSeries OrElse series Is AltReflectedFitSeries Then
            ShowMyToolTip(My.Resources.UI_Strings.str_Reflected_Attenuation_Curve, displaySD, displayStress, series.Color, cursor, displayDistance)
        ElseIf series Is FitSeries Then
            ShowToolTips(My.Resources.UI_Strings.str_Attenuation_Curve, displaySD, displayStress, series.Color, cursor)
        End If

        ' The horizontal cursor sits at log10 of the display stress, matching the axis's base-10
        ' exponent scale; a stress that isn't positive gives no finite position.
        Chart1.ChartAreas("ChartArea1").CursorY.LineWidth = 1
        Chart1.ChartAreas("ChartArea1").CursorY.SetCursorPosition(System.Math.Log10(stress))
    End Sub

    ''' <summary>
    ''' A double click goes through setMarker, which also refreshes the chart's markers.
    ''' </summary>
    Private Sub Chart1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseDoubleClick
        setMarker()
    End Sub

    ''' <summary>
    ''' A single click adds a marker for the last line-set tip but doesn't clear the chart markers
    ''' or call UpdatePlot, unlike setMarker.
    ''' </summary>
    Private Sub plotClick(sender As System.Object, e As System.EventArgs) Handles Chart1.MouseClick
        If _lastPoint Is Nothing Then
            Return
        End If
        Dim x As Double
        Dim y As Double
        ' Markers are stored in base units, so display coordinates are converted when
        ' DisplayBaseUnits is False.
        If DisplayBaseUnits = False Then
            x = CurrentSDConverter.ConvertToBase(_lastPoint.x)
            y = CurrentYAxisConverter.ConvertToBase(_lastPoint.y)
        Else
            x = _lastPoint.x
            y = _lastPoint.y
        End If
        If _pointSeries Is FitSeries OrElse _pointSeries Is ReflectedFitSeries Then
            ' The label is the running count, for example "0" for the first marker after a reset;
            ' the series name records which curve the marker lay on.
            MarkerList.Add(New PointMarker(New Point2(x, y), _markerCount.ToString(), _pointSeries.Name))
            _markerCount += 1
        End If
    End Sub

    ''' <summary>
    ''' Starts the markers over for a newly shown reflection line: the markers set on the previous
    ''' line, the last tip point and the marker count are dropped.
    ''' </summary>
    Public Sub reset_marker_click(line As AttenuationReflectionLine)
        _lastPoint = Nothing
        _pointSeries = Nothing
        _markerCount = 0
        ClearMarkers()
    End Sub

    ''' <summary>
    ''' Performs the same reset as reset_marker_click, under a second name.
    ''' </summary>
    Public Sub reset_marker_click1(line As AttenuationReflectionLine)
        reset_marker_click(line)
    End Sub

    ''' <summary>
    ''' Adds a marker from the last line-set tip, then removes the markers from the chart and calls
    ''' UpdatePlot with the grown MarkerList.
    ''' </summary>
    Public Sub setMarker()
        If _lastPoint IsNot Nothing Then
            Dim x As Double
            Dim y As Double
            If DisplayBaseUnits Then
                x = _lastPoint.x
                y = _lastPoint.y
            Else
                x = CurrentSDConverter.ConvertToBase(_lastPoint.x)
                y = CurrentYAxisConverter.ConvertToBase(_lastPoint.y)
            End If

            ' Only FitSeries and ReflectedFitSeries hits become markers, so points on the second
            ' set's series are never saved.
            If _pointSeries Is FitSeries OrElse _pointSeries Is ReflectedFitSeries Then
                MarkerList.Add(New PointMarker(New Point2(x, y), _markerCount.ToString(), _pointSeries.Name))
                ClearMarkersFromChart()
                ' The count goes up only after a marker is added, so labels run 0, 1, 2 with no
                ' gaps.
                _markerCount += 1
                UpdatePlot()
            End If
        End If
    End Sub

#End Region

End Class
