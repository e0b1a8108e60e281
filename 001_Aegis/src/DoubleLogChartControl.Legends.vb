' Builds the legend texts of a log-log stress chart and chooses its Y-axis range from the loaded
' line sets. resetChartLegend fills the legends first from the first line set through
' setDoubleLogLegends, then from the second set's default curve. When the first set is tagged
' "Primary Objects", the second set's text therefore replaces the first's in AltFitSeries and
' ShotSiteSeries. The legend helpers share the unit converters, digit settings and label strings
' held on the control, and each hides its series when the value it would show cannot be drawn.
' findMinMax scans data points, fitted curves and the four strength values to set Y-axis bounds
' rounded to powers of ten.
Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting
Imports CalteNor.Visualization
Imports UUBase.Extensions
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports CalteNor

Partial Public Class DoubleLogChartControl
    Inherits System.Windows.Forms.UserControl
    Implements UUBase.Common.Math.Units.IBaseOrTargetUnit, INotifyPropertyChanged, IDisplayDecimals

    ''' <summary>
    ''' Label fragments spliced into legend text: the strings ending in Legend open each entry, and
    ''' the lbl_ strings prefix the numbers that follow.
    ''' </summary>
    Private lbl_SD As String
    Private lbl_Strength As String
    Private pstsLegend As String
    Private pscsLegend As String
    Private pdtsLegend As String
    Private pdcsLegend As String
    Private pRdyLegend As String
    Private pFreeFaceLegend As String
    Private pvaLegend As String
    Private pvbLegend As String
    Private pvaBwLegend As String
    Private lbl_K As String
    Private lbl_B As String
    Private lbl_FitSD As String
    Private lbl_FitStrength As String
    ''' <summary>
    ''' When True, findMinMax takes data point Y values as they are instead of passing them through
    ''' CurrentYAxisConverter.
    ''' </summary>
    Private pConvertToStrength As Boolean


    ''' <summary>
    ''' Set Legend for the two double tensile lines
    ''' </summary>
    Private Sub resetChartLegend()
        ' The legend uses the control's font family at a fixed 7-point size, whatever size the
        ' control font has.
        Legend.Font = New Font(Me.Font.FontFamily, 7)

        ' Any non-null list reaches setDoubleLogLegends, which returns by itself when the list is
        ' empty.
        If LineSetList IsNot Nothing AndAlso LineSetList.Count >= 0 Then
            setDoubleLogLegends()
        End If

        'Set Layouts

        If LineSetList IsNot Nothing AndAlso LineSetList.Count > 1 Then

            ' Only the second line set feeds this call, and its text overwrites AltFitSeries and
            ' ShotSiteSeries if setDoubleLogLegends already wrote there.
            Dim shotCurve As AttenuationCurve = LineSetList(1).DefaultCurve

            Dim k, b, f As Double
            k = shotCurve.KValue
            b = shotCurve.BValue
            f = shotCurve.FreeFace

            Dim sts As Series = AltFitSeries
            Dim scs As Series = ShotSiteSeries

            SetFitSeriesLegend(k, b, f, sts, scs, True, shotCurve.SDBoreholeWall)
        End If
    End Sub

    Private Sub setDoubleLogLegends()

        If LineSetList.Count <= 0 Then
            Exit Sub
        End If

        Dim firstSet As AttenuationReflectionLine = LineSetList(0)
        Dim firstShot As AttenuationCurve = firstSet.DefaultCurve

        ' The tag string picks which pair of series gets the first curve's fit legend; any other
        ' tag uses FitSeries and FitIntersectSeries.
        If firstSet.NameTag = "Primary Objects" Then
            SetFitSeriesLegend(firstShot.KValue, firstShot.BValue, firstShot.FreeFace,
                               AltFitSeries, ShotSiteSeries, False, firstShot.SDBoreholeWall)
        Else
            SetFitSeriesLegend(firstShot.KValue, firstShot.BValue, firstShot.FreeFace, FitSeries, FitIntersectSeries, False,
                           firstShot.SDBoreholeWall)
        End If

        ' The borehole wall and free-face entries each show only a scaled distance, both taken
        ' from the first set's default curve.
        SetStrengthLegend(firstShot.SDBoreholeWall, pRdyLegend, BoreholeWallSeries)
        SetStrengthLegend(firstShot.FreeFace, pFreeFaceLegend, FreeFaceSeries)

        ' Each strength line shows its strength and the scaled distance where the first set
        ' crosses it; the pairing of series to strength made here is matched again by reference
        ' inside the helper.
        SetStrengthLagendWithIntersect(Me.StaticTensileStrength, STSSeries, firstSet.STSIntersect, Me.pstsLegend)
        SetStrengthLagendWithIntersect(Me.StaticCompressiveStrength, NamedSeries2, firstSet.SCSIntersect, Me.pscsLegend)
        SetStrengthLagendWithIntersect(Me.DynamicTensileStrength, NamedSeries3, firstSet.DTSIntersect, Me.pdtsLegend)
        SetStrengthLagendWithIntersect(Me.DynamicCompressiveStrength, NamedSeries1, firstSet.DCSIntersect, Me.pdcsLegend)
    End Sub

    Private Sub SetStrengthLagendWithIntersect(ByVal Strength As Double, stsSeries As Series, intersectSD As Double, strLegend As String)

        ' Visibility checks run before any text is built, so a hidden series keeps its older
        ' LegendText but does not show it.
        If CanBeReflected = False Then
            stsSeries.IsVisibleInLegend = False
            Exit Sub
        End If

        ' Each Show flag hides only its own series, found by comparing references.
        If ShowSCS = False AndAlso stsSeries Is NamedSeries2 Then
            stsSeries.IsVisibleInLegend = False
            Exit Sub
        End If

        If ShowSTS = False AndAlso stsSeries Is Me.StsSeries Then
            stsSeries.IsVisibleInLegend = False
            Exit Sub
        End If

        If ShowDCS = False AndAlso stsSeries Is NamedSeries1 Then
            stsSeries.IsVisibleInLegend = False
            Exit Sub

        End If

        If ShowDTS = False AndAlso stsSeries Is NamedSeries3 Then
            stsSeries.IsVisibleInLegend = False
            Exit Sub
        End If

        ' A zero or negative strength means there is nothing to plot, so the entry is hidden
        ' rather than printed as 0.
        If Strength > 0 Then
            'Now Redo legend
            Dim strStrength As String = Strength.FormatDecimal(CurrentYAxisConverter, False, DisplayedDigits, DisplayTrailingZeros, True, " "c)

            ' The intersect is held in base units and is converted to the display unit only when
            ' base units are not shown.
            If DisplayBaseUnits = False Then
                intersectSD = CurrentSDConverter.ConvertFromBase(intersectSD)
            End If

            Dim strIntersect As String = intersectSD.FormatDecimal(CurrentSDConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)

            ' Fields are tab-separated so entries line up: name, tab, strength label and value,
            ' tab, distance label and value, tab.
            stsSeries.LegendText = String.Format("Best Fit = {0}{1} @ {2}{3}{4}{5}{6}{7}", {strLegend, vbTab, lbl_Strength, strStrength, vbTab, lbl_SD, strIntersect, vbTab})
            stsSeries.IsVisibleInLegend = True
        Else
            stsSeries.IsVisibleInLegend = False
        End If
    End Sub


    Private Sub SetStrengthLegend(sd As Double, strLegend As String, ss As Series)


        ' A non-reflectable chart or a non-positive distance hides the entry; this distance gets
        ' no ConvertFromBase step before formatting.
        If CanBeReflected = False Then
            ss.IsVisibleInLegend = False
            Exit Sub
        ElseIf sd <= 0 Then
            ss.IsVisibleInLegend = False
            Exit Sub
        End If


        Dim strIntersect As String = sd.FormatDecimal(CurrentSDConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
        ss.LegendText = String.Format("Rdy = {0}{1} @ {2}{3}{4}", {strLegend, vbTab, lbl_SD, strIntersect, vbTab})
        ss.IsVisibleInLegend = True
    End Sub

    ''' <summary>
    ''' Update the 2 single series legends and intersect things
    ''' </summary>
    Private Sub SetFitSeriesLegend(ByVal k As Double, ByVal b As Double, ByVal f As Double,
                                   ByRef sts As Series,
                                   ByRef scs As Series,
                                   ByVal visible As Boolean, ByVal sd As Double)

        Dim in_k, in_b As String

        'Get Strength and SD
        If k > 0 AndAlso b > 0 AndAlso sd > 0 Then 'I mean if a projection can be made
            ' The power law y = k * sd^-b gives the fitted stress at distance sd; for example, k =
            ' 10, b = 1, sd = 2 gives 10 * 2^-1 = 5 before unit formatting.
            Dim STStrength As String = (k * sd ^ -b).FormatDecimal(CurrentYAxisConverter, False, DisplayedDigits, DisplayTrailingZeros, True, " "c)
            ' This legend field shows the exponent b, with no unit converter.
            Dim intersectSD As String = b.FormatDecimal(DisplayedDigits, DisplayTrailingZeros)

            sts.LegendText = String.Format("Best Fit = {0}{1} @ {2}{3}{4}{5}{6}{7}", {pvaLegend, vbTab, lbl_K, STStrength, vbTab, lbl_B, intersectSD, vbTab})
            sts.IsVisibleInLegend = True

            ' With f = 4 in the same example, the free-face stress is 10 * 4^-1 = 2.5; when f is
            ' not positive, scs keeps whatever legend it had.
            If f > 0 Then
                Dim sisStrength As String = (k * f ^ -b).FormatDecimal(CurrentYAxisConverter, False, DisplayedDigits, DisplayTrailingZeros, True, " "c)
                Dim intersectSD2 As String = f.FormatDecimal(CurrentSDConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)
                scs.LegendText = String.Format("FIT = {0}{1} @ {2}{3}{4}{5}{6}{7}{8}", {pvbLegend, vbTab, lbl_FitStrength, sisStrength, vbTab, lbl_FitSD, lbl_SD, intersectSD2, vbTab})
                scs.IsVisibleInLegend = True
            End If
            ' A completed projection ends here, so the code below runs only when k, b or sd is not
            ' positive.
            Exit Sub
        End If

        ' On a reflectable chart, a missing projection leaves every fit legend unchanged.
        If CanBeReflected Then
            Exit Sub
        End If

        ' Without a distance, the legend shows k itself, formatted with the Y-axis converter, and
        ' b as a plain number.
        If k > 0 AndAlso b > 0 Then
            in_b = b.FormatDecimal(DisplayedDigits, DisplayTrailingZeros)

            'Log-log space
            in_k = k.FormatDecimal(CurrentYAxisConverter, DisplayBaseUnits, DisplayedDigits, DisplayTrailingZeros, True, " "c)

            ' Matching FitSeries by reference picks the legend label. Any other series passed in
            ' ends up updating AltFitSeries.
            If sts Is FitSeries Then
                FitSeries.LegendText = String.Format("Best Fit = {0}{1} @ {2}{3}{4}{5}{6}{7}", {pvaLegend, vbTab, lbl_K, in_k, vbTab, lbl_B, in_b, vbTab})
                FitSeries.IsVisibleInLegend = True
                Exit Sub
            End If

            AltFitSeries.LegendText = String.Format("Best Fit = {0}{1} @ {2}{3}{4}{5}{6}{7}", {pvaBwLegend, vbTab, lbl_K, in_k, vbTab, lbl_B, in_b, vbTab})
            AltFitSeries.IsVisibleInLegend = True
        End If

    End Sub

    ''' <summary>
    ''' Sets Y-axis bounds rounded outward to powers of ten. fixedSD and fixedMaxX replace each
    ''' curve's own distances when the chart is not reflectable. foundMin and foundMax receive the
    ''' unrounded bounds only when these come from the data rather than from YMin or YMax.
    ''' </summary>
    Private Sub findMinMax(ByRef fixedSD As Double, ByRef fixedMaxX As Double, ByRef foundMin As Double, ByRef foundMax As Double)

        ' With no line sets, the axis falls back to 0.1 to 100 and foundMin and foundMax are left
        ' untouched.
        If LineSetList Is Nothing OrElse LineSetList.Count = 0 Then
            Me.Chart1.ChartAreas.Item(0).AxisY.Minimum = 0.1
            Me.Chart1.ChartAreas.Item(0).AxisY.Maximum = 100
            Exit Sub
        End If

        '***********************************************************
        '*****Step 1: Get rough Y min/max
        Dim tmpmin As Double = Double.PositiveInfinity
        Dim TmpMax As Double = Double.NegativeInfinity
        Dim fitSD As Double
        Dim XmaxVlaue As Double

        For Each lineSet In LineSetList


            fitSD = lineSet.DefaultCurve.SDBoreholeWall
            XmaxVlaue = lineSet.DefaultCurve.FreeFace
            ' A zero free-face distance means the curve is evaluated out to the chart's XMax
            ' instead.
            If XmaxVlaue = 0 Then
                XmaxVlaue = XMax
            End If

            If CanBeReflected = False Then
                fitSD = fixedSD
                XmaxVlaue = fixedMaxX
            End If

            If lineSet.DataPoints IsNot Nothing AndAlso lineSet.DataPoints.Count > 0 Then
                For Each pt As Point3 In lineSet.DataPoints
                    'First check if any in range....
                    If pt.X > XMax Then Continue For
                    If pt.X < XMin Then Continue For

                    If pConvertToStrength Then
                        tmpmin = Math.Min(tmpmin, pt.Y)
                        TmpMax = Math.Max(TmpMax, pt.Y)
                    Else
                        tmpmin = Math.Min(tmpmin, CurrentYAxisConverter.ConvertFromBase(pt.Y))
                        TmpMax = Math.Max(TmpMax, CurrentYAxisConverter.ConvertFromBase(pt.Y))
                    End If
                Next
            End If

            '*************************************
            '***Fitted line members
            If fitSD <> 0 AndAlso lineSet.DefaultCurve.KValue > 0 AndAlso lineSet.DefaultCurve.BValue > 0 Then
                ' Distances go to base units before the curve is evaluated, and the stresses come
                ' back through the Y converter. The far distance feeds the minimum and the wall
                ' distance the maximum.
                fitSD = CurrentSDConverter.ConvertToBase(fitSD)
                XmaxVlaue = CurrentSDConverter.ConvertToBase(XmaxVlaue)

                Dim Max_Y_Value_At_X As Double = lineSet.DefaultCurve.getPaStressAt(XmaxVlaue)
                Dim Min_Y_Value_At_X As Double = lineSet.DefaultCurve.getPaStressAt(fitSD)

                Dim i_LogliKMin As Double = CurrentYAxisConverter.ConvertFromBase(Max_Y_Value_At_X)
                Dim i_LogliKMax As Double = CurrentYAxisConverter.ConvertFromBase(Min_Y_Value_At_X)

                tmpmin = Math.Min(i_LogliKMin, tmpmin)
                TmpMax = Math.Max(i_LogliKMax, TmpMax)

                '*************************************
                '***Reflected line members

                If lineSet.ReflectionCurve.KValue > 0 AndAlso lineSet.ReflectionCurve.BValue < 0 _
                        AndAlso lineSet.ReflectionCurve.SDBoreholeWall > 0 Then
                    ' The reflected curve counts only with a negative exponent and a positive wall
                    ' distance, and its stresses are used without unit conversion.
                    fitSD = lineSet.ReflectionCurve.SDBoreholeWall
                    XmaxVlaue = lineSet.ReflectionCurve.FreeFace
                    Max_Y_Value_At_X = lineSet.ReflectionCurve.getStressAt(fitSD)
                    Min_Y_Value_At_X = lineSet.ReflectionCurve.getStressAt(XmaxVlaue)

                    i_LogliKMin = Max_Y_Value_At_X
                    i_LogliKMax = Min_Y_Value_At_X

                    tmpmin = Math.Min(i_LogliKMin, tmpmin)
                    TmpMax = Math.Max(i_LogliKMax, TmpMax)
                End If
                '**********************************************
            End If

        Next


        'Now include strengths
        Dim strmax As Double = Pressure.Convert(DynamicCompressiveStrength, Pressure.unit.Pa, Pressure.unit.MPa)
        ' Strengths are held in Pa and compared in MPa; for example, 40,000,000 Pa becomes 40 and
        ' raises TmpMax if the data peaked lower. Strengths only ever raise the upper bound.
        If strmax > TmpMax Then
            TmpMax = strmax
        End If

        strmax = Pressure.Convert(StaticCompressiveStrength, Pressure.unit.Pa, Pressure.unit.MPa)
        If strmax > TmpMax Then
            TmpMax = strmax
        End If

        strmax = Pressure.Convert(DynamicTensileStrength, Pressure.unit.Pa, Pressure.unit.MPa)
        If strmax > TmpMax Then
            TmpMax = strmax
        End If

        strmax = Pressure.Convert(StaticTensileStrength, Pressure.unit.Pa, Pressure.unit.MPa)
        If strmax > TmpMax Then
            TmpMax = strmax
        End If

        ' The computed minimum is used only when YMin is zero and the value lies below the
        ' maximum. For example, 0.35 gives log10 of about -0.46, floored to -1, so the axis starts
        ' at 0.1. Off base units on a reflectable chart, the MPa value is first scaled to kPa.
        If Double.IsPositiveInfinity(tmpmin) = False AndAlso tmpmin > 0 AndAlso tmpmin < TmpMax AndAlso YMin = 0 Then
            'This is definatly out of scale
            'Push value to be cut
            foundMin = tmpmin

            Dim axisMin As Double = tmpmin
            If DisplayBaseUnits = False AndAlso CanBeReflected Then
                axisMin = Pressure.Convert(tmpmin, Pressure.unit.MPa, Pressure.unit.kPa)
            End If

            Me.Chart1.ChartAreas.Item(0).AxisY.Minimum = 10 ^ (Math.Floor(Math.Log10(axisMin)))
        ElseIf YMin > 0 Then
            Me.Chart1.ChartAreas.Item(0).AxisY.Minimum = 10 ^ (Math.Floor(Math.Log10(YMin)))
        End If


        ' The computed maximum is applied only when it is finite and positive, and either lies
        ' above the minimum or the data gave no minimum; every other case goes to DoneMax.
        If Double.IsNegativeInfinity(TmpMax) = False AndAlso TmpMax > 0 Then
            If tmpmin < TmpMax Then GoTo EnterMax
            If tmpmin = Double.PositiveInfinity Then GoTo EnterMax
        End If

        GoTo DoneMax

EnterMax:
        ' A nonzero YMax takes the place of the computed maximum.
        If YMax <> 0 Then GoTo DoneMax

        foundMax = TmpMax

        If DisplayBaseUnits = False AndAlso CanBeReflected AndAlso YMax = 0 Then
            TmpMax = Pressure.Convert(TmpMax, Pressure.unit.MPa, Pressure.unit.kPa)
        End If

        ' The maximum is rounded up a decade; for example, 37 gives log10 of about 1.57, ceiling
        ' 2, so the axis ends at 100.
        Me.Chart1.ChartAreas.Item(0).AxisY.Maximum = 10 ^ (Math.Ceiling(Math.Log10(TmpMax)))
        GoTo CheckLimits

DoneMax:
        ' A positive YMax is rounded up the same way. If it lands below the current minimum, the
        ' minimum drops three decades, so 1000 becomes 10^floor(3 - 3) = 1.
        If YMax > 0 Then
            Me.Chart1.ChartAreas.Item(0).AxisY.Maximum = 10 ^ (Math.Ceiling(Math.Log10(YMax)))
            'Make sure that min is lower than max
            If Me.Chart1.ChartAreas.Item(0).AxisY.Maximum < Me.Chart1.ChartAreas.Item(0).AxisY.Minimum Then
                Me.Chart1.ChartAreas.Item(0).AxisY.Minimum = 10 ^ (Math.Floor(Math.Log10(Me.Chart1.ChartAreas.Item(0).AxisY.Minimum) - 3))
            End If
        End If

CheckLimits:
        ' Any zero, NaN or infinite bound left by the steps above is replaced: the minimum by
        ' 0.001 and the maximum by 100.
        If Me.Chart1.ChartAreas.Item(0).AxisY.Minimum = 0 OrElse Double.IsNaN(Me.Chart1.ChartAreas.Item(0).AxisY.Minimum) OrElse Double.IsInfinity(Me.Chart1.ChartAreas.Item(0).AxisY.Minimum) Then
            Me.Chart1.ChartAreas.Item(0).AxisY.Minimum = 0.001
        End If

        If Me.Chart1.ChartAreas.Item(0).AxisY.Maximum = 0 OrElse Double.IsNaN(Me.Chart1.ChartAreas.Item(0).AxisY.Maximum) OrElse Double.IsInfinity(Me.Chart1.ChartAreas.Item(0).AxisY.Maximum) Then
            Me.Chart1.ChartAreas.Item(0).AxisY.Maximum = 100
        End If
    End Sub

End Class
