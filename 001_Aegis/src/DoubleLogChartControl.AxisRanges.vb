' Sets the logarithmic X-axis range and gridline alignment of the chart's first chart area, and
' draws the reflection reference lines. Attenuation ranges come from the x values of the first
' line set's kept and excluded points. Reflection ranges come from the borehole wall and free face
' of that line set's default curve. Values are held in base units and converted to display units
' through CurrentSDConverter whenever DisplayBaseUnits is False. Both axis methods return the
' chosen limits through ByRef parameters, and DrawReflectionLines takes such a pair as the span
' for its horizontal lines.
Imports System.ComponentModel
Imports System.Linq
Imports System.Windows.Forms.DataVisualization.Charting
Imports CalteNor

Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math.Units

Partial Public Class DoubleLogChartControl
    Inherits UserControl
    Implements IBaseOrTargetUnit
    Implements INotifyPropertyChanged, IDisplayDecimals

#Region "Attenuation"

    ''' <summary>
    ''' Only LineSetList(0) is inspected. It picks one of four cases, writes the display-unit range
    ''' to AxisX, and hands the unpadded limits back through the ByRef parameters in base units.
    ''' </summary>
    Private Sub AdjustAttenuationAxis(ByRef axisMin As Double, ByRef axisMax As Double)
        'Try and snap the graph to the nearest factor of 10 (Nearest low graph, nearest high graph)
        If LineSetList Is Nothing OrElse LineSetList.Count = 0 OrElse ((LineSetList.First.DataPoints Is Nothing OrElse LineSetList.First.DataPoints.Count = 0) AndAlso If(LineSetList.First.ExcludedDataPoints Is Nothing, True, LineSetList.First.ExcludedDataPoints.Count < 1)) OrElse IsCustomDataEntry Then
            'Reset the axis to defaults (Mainly for custom data points not having bounds set on the axis)
            axisMin = 0.1
            ' The fixed 0.1 to 10 range with zero offsets covers the case of no points at all and
            ' every custom data entry.
            Chart1.ChartAreas(0).AxisX.Minimum = axisMin
            axisMax = 10
            Chart1.ChartAreas(0).AxisX.Maximum = axisMax
            Chart1.ChartAreas(0).AxisX.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MajorGrid.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MajorTickMark.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MinorGrid.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MinorTickMark.IntervalOffset = 0
            Return
        End If

        ' This case is one kept point with no excluded points, or two kept points whose second has
        ' a zero x or y. Only the first point's x is used, so the axis starts at the decade at or
        ' below it. A non-positive x falls back to 0.1.
        If LineSetList(0).DataPoints IsNot Nothing AndAlso ((LineSetList.Count >= 1 AndAlso LineSetList(0).DataPoints.Count = 1 AndAlso (LineSetList(0).ExcludedDataPoints Is Nothing OrElse LineSetList(0).ExcludedDataPoints.Count = 0)) OrElse (LineSetList.Count >= 1 AndAlso LineSetList(0).DataPoints.Count = 2 AndAlso (LineSetList(0).ExcludedDataPoints Is Nothing OrElse LineSetList(0).ExcludedDataPoints.Count = 0) AndAlso (LineSetList(0).DataPoints(1).x = 0 OrElse LineSetList(0).DataPoints(1).y = 0))) Then
            'IF we have a custom data entry....
            '.... with a single data point, or two data points of which the second one has zeros....
            'OK poor logic on my part for doing it this way, but it works until proven otherwise
            axisMin = If(LineSetList(0).DataPoints(0).x > 0, Math.Pow(10, Math.Floor(Math.Log10(LineSetList(0).DataPoints(0).x))), 0.1)
            If Not DisplayBaseUnits Then 'Model-Base to Display-Base
                axisMin = CurrentSDConverter.ConvertFromBase(axisMin)
            End If
            Chart1.ChartAreas(0).AxisX.Minimum = axisMin

            ' The maximum is two decades above the minimum, computed on the base-unit value. For
            ' example, x = 3.5 gives a minimum of 1 and a maximum of 100.
            axisMax = Math.Pow(10, Math.Floor(Math.Log10(If(DisplayBaseUnits, axisMin, CurrentSDConverter.ConvertToBase(axisMin)))) + 2)
            If Not DisplayBaseUnits Then 'Model-Base to Display-Base
                axisMax = CurrentSDConverter.ConvertFromBase(axisMax)
            End If
            Chart1.ChartAreas(0).AxisX.Maximum = axisMax

            ' On a log axis, interval offsets are measured in decades. ceil(log10(min)) −
            ' log10(min) moves the first major line onto the next whole power of ten. A minimum of
            ' exactly 1 gives an offset of 0.
            Dim start As Double = Math.Log10(axisMin)
            Chart1.ChartAreas(0).AxisX.IntervalOffset = Math.Ceiling(start) - start
            Chart1.ChartAreas(0).AxisX.MajorGrid.IntervalOffset = Math.Ceiling(start) - start
            Chart1.ChartAreas(0).AxisX.MajorTickMark.IntervalOffset = Math.Ceiling(start) - start
            ' Minor lines are shifted one decade earlier than the major lines, so they also fill
            ' the partial decade before the first major line.
            Chart1.ChartAreas(0).AxisX.MinorGrid.IntervalOffset = Math.Ceiling(start) - start - 1
            Chart1.ChartAreas(0).AxisX.MinorTickMark.IntervalOffset = Math.Ceiling(start) - start - 1
            ' The chart keeps display units, but callers receive base units.
            If Not DisplayBaseUnits Then
                axisMin = CurrentSDConverter.ConvertToBase(axisMin)
                axisMax = CurrentSDConverter.ConvertToBase(axisMax)
            End If
            Return
        ElseIf LineSetList.Count >= 1 AndAlso LineSetList(0).ExcludedDataPoints IsNot Nothing AndAlso LineSetList(0).ExcludedDataPoints.Count = 1 AndAlso If(LineSetList(0).DataPoints Is Nothing, True, LineSetList(0).DataPoints.Count = 0) Then
            axisMin = If(LineSetList(0).ExcludedDataPoints(0).x > 0, Math.Pow(10, Math.Floor(Math.Log10(LineSetList(0).ExcludedDataPoints(0).x))), 0.1)
            If Not DisplayBaseUnits Then 'Model-Base to Display-Base
                axisMin = CurrentSDConverter.ConvertFromBase(axisMin)
            End If
            Chart1.ChartAreas(0).AxisX.Minimum = axisMin

            axisMax = Math.Pow(10, Math.Floor(Math.Log10(If(DisplayBaseUnits, axisMin, CurrentSDConverter.ConvertToBase(axisMin)))) + 2)
            If Not DisplayBaseUnits Then 'Model-Base to Display-Base
                axisMax = CurrentSDConverter.ConvertFromBase(axisMax)
            End If
            Chart1.ChartAreas(0).AxisX.Maximum = axisMax

            Dim start As Double = Math.Log10(axisMin)
            Chart1.ChartAreas(0).AxisX.IntervalOffset = Math.Ceiling(start) - start
            Chart1.ChartAreas(0).AxisX.MajorGrid.IntervalOffset = Math.Ceiling(start) - start
            Chart1.ChartAreas(0).AxisX.MajorTickMark.IntervalOffset = Math.Ceiling(start) - start
            Chart1.ChartAreas(0).AxisX.MinorGrid.IntervalOffset = Math.Ceiling(start) - start - 1
            Chart1.ChartAreas(0).AxisX.MinorTickMark.IntervalOffset = Math.Ceiling(start) - start - 1
            If Not DisplayBaseUnits Then
                axisMin = CurrentSDConverter.ConvertToBase(axisMin)
                axisMax = CurrentSDConverter.ConvertToBase(axisMax)
            End If
            Return
        Else
            ' The infinities act as identities for the Min/Max scans. Case 1 has already excluded
            ' an empty first line set, so at least one scan replaces them.
            axisMin = Double.PositiveInfinity
            axisMax = Double.NegativeInfinity

            If LineSetList(0).DataPoints IsNot Nothing AndAlso LineSetList(0).DataPoints.Count > 0 AndAlso LineSetList(0).DataPoints.Count > 0 Then
                For Each dataPoint As Point3 In LineSetList(0).DataPoints
                    axisMin = Math.Min(axisMin, dataPoint.x)
                    axisMax = Math.Max(axisMax, dataPoint.x)
                Next
            End If

            If LineSetList(0).ExcludedDataPoints IsNot Nothing AndAlso LineSetList(0).ExcludedDataPoints.Count > 0 AndAlso LineSetList(0).ExcludedDataPoints.Count > 0 Then
                For Each excludedPoint As Point3 In LineSetList(0).ExcludedDataPoints
                    axisMin = Math.Min(axisMin, excludedPoint.x)
                    axisMax = Math.Max(axisMax, excludedPoint.x)
                Next
            End If
        End If

        ' The limits are converted to display units before clamping, so the 0.1 floor and the
        ' fallback maximum apply in display units.
        If Not DisplayBaseUnits Then 'Model-Base to Display-Base
            axisMin = CurrentSDConverter.ConvertFromBase(axisMin)
            axisMax = CurrentSDConverter.ConvertFromBase(axisMax)
        End If
        ' A log axis cannot show zero or negative values, so the floor is 0.1.
        If axisMin <= 0.0 Then
            axisMin = 0.1
        End If

        ' Coincident points, such as all x equal to 5, give a two-decade span from 5 to 100.
        If axisMax <= axisMin Then
            axisMax = Math.Pow(10, Math.Floor(Math.Log10(axisMin)) + 2)
        End If
        ' The axis is padded by 5% on each side, and only the chart gets the padded values. For
        ' data from 2 to 40, the axis runs from 1.9 to 42, while axisMin and axisMax stay 2 and
        ' 40.
        Dim majorOverrun As Double = 0.95 * axisMin
        Dim majorUnderrun As Double = 1.05 * axisMax

        Chart1.ChartAreas(0).AxisX.Minimum = majorOverrun
        Chart1.ChartAreas(0).AxisX.Maximum = majorUnderrun
        ' With a padded minimum of 1.9, log10 is about 0.279 and the offset is about 0.721, which
        ' puts the first major line at 10.
        Dim offsetLog As Double = Math.Log10(majorOverrun)
        Chart1.ChartAreas(0).AxisX.IntervalOffset = Math.Ceiling(offsetLog) - offsetLog
        Chart1.ChartAreas(0).AxisX.MajorGrid.IntervalOffset = Math.Ceiling(offsetLog) - offsetLog
        Chart1.ChartAreas(0).AxisX.MajorTickMark.IntervalOffset = Math.Ceiling(offsetLog) - offsetLog
        Chart1.ChartAreas(0).AxisX.MinorGrid.IntervalOffset = Math.Ceiling(offsetLog) - offsetLog - 1
        Chart1.ChartAreas(0).AxisX.MinorTickMark.IntervalOffset = Math.Ceiling(offsetLog) - offsetLog - 1
        ' Zero Y limits are replaced so the logarithmic Y axis never receives a zero bound.
        If Chart1.ChartAreas(0).AxisY.Minimum = 0 Then Chart1.ChartAreas(0).AxisY.Minimum = 0.001
        If Chart1.ChartAreas(0).AxisY.Maximum = 0 Then Chart1.ChartAreas(0).AxisY.Maximum = 100
        If Not DisplayBaseUnits Then
            axisMin = CurrentSDConverter.ConvertToBase(axisMin)
            axisMax = CurrentSDConverter.ConvertToBase(axisMax)
        End If
    End Sub

    ''' <summary>
    ''' If there are no line sets, the chart gets the 0.01 to 10 defaults and the method returns
    ''' without assigning axisMin or axisMax.
    ''' </summary>
    Private Sub AdjustReflectionAxis(ByRef axisMin As Double, ByRef axisMax As Double)
        If LineSetList Is Nothing OrElse LineSetList.Count = 0 Then
            'Set default values for attenuation chart
            Chart1.ChartAreas(0).AxisX.Minimum = 0.01
            Chart1.ChartAreas(0).AxisX.Maximum = 10
            Chart1.ChartAreas(0).AxisX.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MajorGrid.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MajorTickMark.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MinorGrid.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MinorTickMark.IntervalOffset = 0
            Return
        End If

        'Get x-axis from the default curve of the first line set
        Dim boreholeWall As Double = LineSetList.First.DefaultCurve.SDBoreholeWall
        ' The borehole wall is converted from base units once, here. Everything after this works
        ' in display units, and so do the returned limits.
        If Not DisplayBaseUnits Then 'Model-Base to Display-Base
            boreholeWall = CurrentSDConverter.ConvertFromBase(LineSetList.First.DefaultCurve.SDBoreholeWall)
        End If
        Math.Log10(boreholeWall)
        Math.Log10(XMin)
        ' A non-positive or NaN wall falls back to 0.01, because NaN > 0 is False.
        Chart1.ChartAreas(0).AxisX.Minimum = If(boreholeWall > 0.0, boreholeWall, 0.01)
        axisMin = Chart1.ChartAreas(0).AxisX.Minimum
        ' The maximum rounds the free face up to a whole decade: 3.2 gives 10 and 15 gives 100. A
        ' non-positive free face gives 10.
        axisMax = If(LineSetList.First.DefaultCurve.FreeFace > 0.0, Math.Pow(10, Math.Ceiling(Math.Log10(If(DisplayBaseUnits, LineSetList.First.DefaultCurve.FreeFace, CurrentSDConverter.ConvertFromBase(LineSetList.First.DefaultCurve.FreeFace))))), 10.0)
        Chart1.ChartAreas(0).AxisX.Maximum = axisMax

        ' Major lines are aligned to the decades above the borehole wall, in the same way as on
        ' the attenuation axis.
        If boreholeWall > 0.0 Then
            Dim wallLog As Double = Math.Log10(boreholeWall)
            Chart1.ChartAreas(0).AxisX.IntervalOffset = Math.Ceiling(wallLog) - wallLog
            Chart1.ChartAreas(0).AxisX.MajorGrid.IntervalOffset = Math.Ceiling(wallLog) - wallLog
            Chart1.ChartAreas(0).AxisX.MajorTickMark.IntervalOffset = Math.Ceiling(wallLog) - wallLog
            Chart1.ChartAreas(0).AxisX.MinorGrid.IntervalOffset = Math.Ceiling(wallLog) - wallLog - 1
            Chart1.ChartAreas(0).AxisX.MinorTickMark.IntervalOffset = Math.Ceiling(wallLog) - wallLog - 1
        End If

        ' This guard catches an infinite wall that passed the > 0 test. It resets the minimum and
        ' the offsets on the chart only, and axisMin keeps the value assigned earlier.
        If Chart1.ChartAreas(0).AxisX.Minimum <= 0.0 OrElse Double.IsNaN(Chart1.ChartAreas(0).AxisX.Minimum) OrElse Double.IsInfinity(Chart1.ChartAreas(0).AxisX.Minimum) Then
            Chart1.ChartAreas(0).AxisX.Minimum = 0.001
            Chart1.ChartAreas(0).AxisX.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MajorGrid.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MajorTickMark.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MinorGrid.IntervalOffset = 0
            Chart1.ChartAreas(0).AxisX.MinorTickMark.IntervalOffset = 0
        End If

        ' The method returns early here, so the ordering check below is skipped once the maximum
        ' has been forced to 100.
        If Chart1.ChartAreas(0).AxisX.Maximum <= 0.0 OrElse Double.IsNaN(Chart1.ChartAreas(0).AxisX.Maximum) OrElse Double.IsInfinity(Chart1.ChartAreas(0).AxisX.Maximum) Then
            Chart1.ChartAreas(0).AxisX.Maximum = 100
            Return
        End If

        ' If the minimum is above the maximum, the maximum becomes one decade past the minimum's
        ' ceiling decade. For example, a minimum of 20 and a maximum of 10 give a new maximum of
        ' 1000.
        If Chart1.ChartAreas(0).AxisX.Maximum < Chart1.ChartAreas(0).AxisX.Minimum Then
            Chart1.ChartAreas(0).AxisX.Maximum = Math.Pow(10, Math.Ceiling(Math.Log10(Chart1.ChartAreas(0).AxisX.Minimum)) + 1)
        End If
    End Sub

    ''' <summary>
    ''' Nothing is drawn unless CanBeReflected is set. Existing strength lines are cleared first, so
    ''' repeated calls do not stack duplicates.
    ''' </summary>
    Private Sub DrawReflectionLines(axisMin As Double, axisMax As Double)
        If CanBeReflected Then
            ClearStrengthLines()
            If ShowDCS Then
                ' Each enabled strength is drawn as a horizontal line spanning axisMin to axisMax
                ' at its value.
                addVisibleHorizontalLineAtValue(NamedSeries1, DynamicCompressiveStrength, axisMin, axisMax)
            End If
            If ShowSCS Then
                addVisibleHorizontalLineAtValue(NamedSeries2, StaticCompressiveStrength, axisMin, axisMax)
            End If
            If ShowSTS Then
                addVisibleHorizontalLineAtValue(STSSeries, StaticTensileStrength, axisMin, axisMax)
            End If
            If ShowDTS Then
                addVisibleHorizontalLineAtValue(NamedSeries3, DynamicTensileStrength, axisMin, axisMax)
            End If

            ' The vertical markers use the raw borehole wall and free face values from the first
            ' line set. A marker is skipped when its value is zero or negative.
            If LineSetList.Count > 0 AndAlso LineSetList.First.DefaultCurve.SDBoreholeWall > 0.0 Then
                addVisibleVerticalLineAtValue(BoreholeWallSeries, LineSetList.First.DefaultCurve.SDBoreholeWall)
            End If
            If LineSetList.Count > 0 AndAlso LineSetList(0).DefaultCurve.FreeFace > 0.0 Then
                addVisibleVerticalLineAtValue(FreeFaceSeries, LineSetList(0).DefaultCurve.FreeFace)
            End If
        End If
    End Sub

#End Region ' Attenuation

End Class
