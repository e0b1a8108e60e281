''' <summary>
''' Plots an explosive's bulk internal energy against charge diameter on a DotNetBar XY chart.
''' setupPlot creates three series and the energy converter: one for stored diameters, one for a
''' single design point and one for a sampled curve. The update methods use those objects, so
''' setupPlot must run before any of them. At every diameter, GetVOD's velocity is passed to
''' Explosive.CalculateBulkInternalEnergy, and NaN or non-positive energies are dropped. Each update
''' clears its own series first, so repeated calls replace points instead of appending them, and
''' DisplayBaseUnits chooses raw base values or converted ones.
''' </summary>
Public Class EnergyCurveChart
    Inherits AbstractExplosiveChart

    ''' <summary>
    ''' Maps J/m3 (base) to kilobar (target); when DisplayBaseUnits is set, energies bypass it and
    ''' are plotted unchanged.
    ''' </summary>
    Dim mExplosiveEnergyConverter As UUBase.Common.Math.Units.BulkEnergyConverter
    Dim mExplosiveEnergySeries, mExplosiveEnergyCurveSeries As DevComponents.DotNetBar.Charts.ChartSeries
    Public Sub New()
        MyBase.New()
    End Sub
    Protected Overrides Sub setupPlot()
        mExplosiveEnergyConverter = New UUBase.Common.Math.Units.BulkEnergyConverter(UUBase.Common.Math.Units.BulkEnergy.unit.J_m3, UUBase.Common.Math.Units.BulkEnergy.unit.kilobar)

        mExplosiveEnergySeries = createPlotsSeries()
        _designSeries = createDesignSeries()
        mExplosiveEnergyCurveSeries = createBulkEnergyCurveSeries()

        ' Title units follow the same DisplayBaseUnits choice as the plotted points, so labels and
        ' data agree.
        Dim energyUnits As String = If(DisplayBaseUnits, mExplosiveEnergyConverter.getName(mExplosiveEnergyConverter.BaseIndex), mExplosiveEnergyConverter.getName(mExplosiveEnergyConverter.TargetIndex))
        Dim diameterUnits As String = If(DisplayBaseUnits, _diameterConverter.getName(_diameterConverter.BaseIndex), _diameterConverter.getName(_diameterConverter.TargetIndex))

        With CType(ChartControl1.ChartPanel.ChartContainers(0), DevComponents.DotNetBar.Charts.ChartXy)

            With CType(.Titles(0), DevComponents.DotNetBar.Charts.ChartNote)
                .Text = String.Format(My.Resources.UI_Strings.str_Internal_Energy_VS_Charge_Diameter, energyUnits, diameterUnits)
            End With

            ' Clearing first keeps a repeated setupPlot call from stacking duplicate series in the
            ' container.
            .ChartSeries.Clear()
            .ChartSeries.Add(mExplosiveEnergySeries)
            .ChartSeries.Add(_designSeries)
            .ChartSeries.Add(mExplosiveEnergyCurveSeries)
        End With

    End Sub
    Private Function createBulkEnergyCurveSeries() As DevComponents.DotNetBar.Charts.ChartSeries
        Return New DevComponents.DotNetBar.Charts.ChartSeries(My.Resources.UI_Strings.str_Energy_Curve, CType(3, DevComponents.DotNetBar.Charts.SeriesType))
    End Function
    Private Function createPlotsSeries() As DevComponents.DotNetBar.Charts.ChartSeries
        Dim retVal As New DevComponents.DotNetBar.Charts.ChartSeries(My.Resources.UI_Strings.str_Diameters, CType(4, DevComponents.DotNetBar.Charts.SeriesType))
        retVal.ChartSeriesVisualStyle.MarkerVisualStyle.Type = CType(1, DevComponents.DotNetBar.Charts.PointMarkerType)
        Return retVal
    End Function
    Private Function createDesignSeries() As DevComponents.DotNetBar.Charts.ChartSeries

        Dim retVal As New DevComponents.DotNetBar.Charts.ChartSeries(My.Resources.UI_Strings.str_Design_Diameter, CType(4, DevComponents.DotNetBar.Charts.SeriesType))
        ' Visibility is fixed here, but UpdateDesignPlot also checks _showDesignValue, so no point
        ' is added while it is off.
        retVal.Visible = _showDesignValue
        retVal.ChartSeriesVisualStyle.MarkerVisualStyle.Type = CType(5, DevComponents.DotNetBar.Charts.PointMarkerType)
        Return retVal
    End Function
    ''' <summary>
    ''' Refreshes the curve and the stored diameters; the design point is refreshed only through
    ''' UpdateDesignPlot.
    ''' </summary>
    Public Overrides Sub UpdatePlots()
        UpdateEnergyPlot()
        UpdateDatabasePlot()
    End Sub
    Public Sub UpdateEnergyPlot()
        mExplosiveEnergyCurveSeries.SeriesPoints.Clear()

        If Not _explosive Is Nothing Then

            Dim startDiameter As Double = CalculatePlotStart()
            Dim endDiameter As Double = CalculatePlotEnd()
            ' Gives about 100 intervals across the range. A zero-width range would give a zero
            ' step, so 1 is used instead; for example, start 50 and end 150 give spacing 1.
            Dim spacing As Double = If(startDiameter = endDiameter, 1, (endDiameter - startDiameter) / 100)

            Dim vod As Double
            Dim energy As Double
            ' The bound is one step past endDiameter, so the curve reaches slightly beyond the
            ' range: 50 to 150 with spacing 1 visits 50 through 151, 102 samples in exact
            ' arithmetic.
            For curDiameter As Double = startDiameter To endDiameter + spacing Step spacing
                vod = GetVOD(curDiameter)
                energy = Explosive.CalculateBulkInternalEnergy(vod)
                ' Rejected diameters leave gaps instead of zero-valued points.
                If Not isNanOrNegtiveNumber(energy) Then
                    If DisplayBaseUnits Then
                        mExplosiveEnergyCurveSeries.SeriesPoints.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(curDiameter, energy))
                    Else
                        mExplosiveEnergyCurveSeries.SeriesPoints.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(_diameterConverter.ConvertFromBase(curDiameter), mExplosiveEnergyConverter.ConvertFromBase(energy)))
                    End If
                End If
            Next
        End If

    End Sub
    Public Sub UpdateDatabasePlot()

        mExplosiveEnergySeries.SeriesPoints.Clear()

        If Not _explosive Is Nothing Then

            ' One marker per stored charge diameter, using the same energy derivation as the curve
            ' so the two are comparable.
            For Each charge In Explosive.ChargeDiameters

                Dim bulkEnergy = Explosive.CalculateBulkInternalEnergy(GetVOD(charge.ChargeDiameter))

                If Not isNanOrNegtiveNumber(bulkEnergy) Then
                    If DisplayBaseUnits Then
                        mExplosiveEnergySeries.SeriesPoints.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(charge.ChargeDiameter, bulkEnergy))
                    Else
                        mExplosiveEnergySeries.SeriesPoints.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(_diameterConverter.ConvertFromBase(charge.ChargeDiameter), mExplosiveEnergyConverter.ConvertFromBase(bulkEnergy)))
                    End If

                End If
            Next

        End If

    End Sub
    Public Overrides Sub UpdateDesignPlot()

        Dim designEnergy As Double
        _designSeries.SeriesPoints.Clear()
        ' When ExplosiveValid() fails, the series stays empty after the Clear above.
        If ExplosiveValid() Then
            designEnergy = Explosive.CalculateBulkInternalEnergy(GetVOD(DesignDiameter))
            If Not isNanOrNegtiveNumber(designEnergy) AndAlso _showDesignValue Then
                If DisplayBaseUnits Then
                    _designSeries.SeriesPoints.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(DesignDiameter, designEnergy))
                Else
                    _designSeries.SeriesPoints.Add(New DevComponents.DotNetBar.Charts.SeriesPoint(_diameterConverter.ConvertFromBase(DesignDiameter), mExplosiveEnergyConverter.ConvertFromBase(designEnergy)))
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' NaN and zero both return True; positive infinity returns False and would be plotted.
    ''' </summary>
    Private Function isNanOrNegtiveNumber(value As Double) As Boolean
        Return Double.IsNaN(value) OrElse value <= 0
    End Function
End Class
