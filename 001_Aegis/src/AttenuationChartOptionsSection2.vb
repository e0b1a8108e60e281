' Copies a chart's current display settings into an options snapshot when built. It then binds its
' controls to the chart's properties, so edits show on the chart at once. Revert writes the
' snapshot back to the chart. Two combo handlers turn unit and y-axis choices into chart flags.
' The constructor sets chart_control before calling UpdateBindings, because each binding is
' skipped while the chart is Nothing.
Imports DevComponents.DotNetBar
Imports UUBase.Common.Math

Public Class AttenuationChartOptionsSection2

    ''' <summary>
    ''' Snapshot of the chart's look at construction; only Revert reads it back.
    ''' </summary>
    Private options As AttenuationChartOptions

    Private chart_control As DoubleLogChartControl

    ''' <summary>
    ''' The options page of an attenuation chart: its look as it stands is kept (Revert puts it
    ''' back) and the pickers edit the chart directly.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, chart As DoubleLogChartControl)
        MyBase.New()
        _global = globalSettings
        chart_control = chart
        ' The y-axis entry is derived from the chart: IsPPVShown True gives PPV, False gives
        ' Stress.
        options = New AttenuationChartOptions With {
            .AttenuationLineStyle = chart.LineStyleFitSeries, .AttenuationOverlayLineStyle = chart.LineStyleAltFitSeries,
            .DataPointColor = chart.DataPointColor, .DataPointExcludedColor = chart.ExcludedDataPointColor,
            .DisplayMetricUnits = chart.DisplayBaseUnits, .ShowMinorGridLines = chart.ShowMinorGridlines, .ShowLegend = chart.ShowLegend1,
            .YAxisUnits = If(chart.IsPPVShown, AttenuationChartOptions.YAxisType.PPV, AttenuationChartOptions.YAxisType.Stress),
            .isAxisNumberFormatNormal = chart.UseAxisCommaFormatting}.Clone()
        ' The unit combo opens on Metric when the chart displays base units, otherwise on
        ' Imperial, so Project is never the starting choice.
        cbo_units.Initialize(GetType(UnitEnumerations.GeneralUnitType), If(chart.DisplayBaseUnits, UnitEnumerations.GeneralUnitType.Metric, UnitEnumerations.GeneralUnitType.Imperial))
        cbo_yaxis_units.Initialize(GetType(AttenuationChartOptions.YAxisType), options.YAxisUnits)
        ' Handlers are attached only after Initialize, so any selection event raised while the
        ' combos are filled does not reach the chart.
        AddHandler cbo_units.SelectedIndexChanged, AddressOf cbo_units_ValueChanged
        AddHandler cbo_yaxis_units.SelectedIndexChanged, AddressOf cbo_yaxis_units_ValueChanged
        UpdateBindings()
    End Sub

    Public Sub UpdateBindings()

        ' Each binding is cleared before it is re-added, so repeated calls do not bind the same
        ' property twice, which WinForms rejects.
        chk_show_legend.DataBindings.Clear()

        If chart_control IsNot Nothing Then
            ' Only the checkbox's visibility is bound here, to IsFitAvailable, and it updates as
            ' soon as that property changes.
            chk_show_legend.DataBindings.Add(New Binding("Visible", chart_control, "IsFitAvailable", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        chk_show_minor_gridlines.DataBindings.Clear()

        If chart_control IsNot Nothing Then
            chk_show_minor_gridlines.DataBindings.Add(New Binding("Visible", chart_control, "IsFitEnabled", True, DataSourceUpdateMode.OnPropertyChanged))
        End If

        ls_attenuation.DataBindings.Clear()

        If chart_control IsNot Nothing Then

            ls_attenuation.DataBindings.Add(New Binding("SelectedLineStyle", chart_control, "DoubleLineStyle", True, DataSourceUpdateMode.OnPropertyChanged))

        End If

        ls_overlay.DataBindings.Clear()

        If chart_control IsNot Nothing Then

            ls_overlay.DataBindings.Add(New Binding("SelectedLineStyle", chart_control, "FitLineStyle", True, DataSourceUpdateMode.OnPropertyChanged))

        End If

        cp_data.DataBindings.Clear()

        If chart_control IsNot Nothing Then

            cp_data.DataBindings.Add(New Binding("SelectedColor", chart_control, "DoubleDataLineColor", True, DataSourceUpdateMode.OnPropertyChanged))

        End If

        cp_excludedData.DataBindings.Clear()

        If chart_control IsNot Nothing Then

            cp_excludedData.DataBindings.Add(New Binding("SelectedColor", chart_control, "ExcludedDoubleDataLineColor", True, DataSourceUpdateMode.OnPropertyChanged))

        End If

    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_attenuation_parent
    End Function

    ''' <summary>
    ''' Reapplies the construction-time snapshot, undoing picker edits, and does nothing if either
    ''' the snapshot or the chart is missing.
    ''' </summary>
    Public Overrides Sub Revert()

        If options IsNot Nothing AndAlso chart_control IsNot Nothing Then

            options.ApplyOptionsToChart(chart_control)

        End If

    End Sub

    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()

        ' This order matches the panels returned below, display style first, then general.
        Return New SuperTabItem() {tab_display_style, tab_general}

    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()

        Return New SuperTabControlPanel() {SuperTabControlPanel_DisplayStyle, SuperTabControlPanel_General}

    End Function

    Private Sub cbo_units_ValueChanged(sender As Object, e As EventArgs)

        Dim selected_unit As UnitEnumerations.GeneralUnitType = cbo_units.SelectedEnumValue

        ' Project takes the active project's Metric flag, so a metric project sets
        ' DisplayBaseUnits to True.
        If selected_unit = UnitEnumerations.GeneralUnitType.Project Then
            chart_control.DisplayBaseUnits = _global.ActiveProject.Metric
        Else
            chart_control.DisplayBaseUnits = selected_unit = UnitEnumerations.GeneralUnitType.Metric
        End If

    End Sub

    Private Sub cbo_yaxis_units_ValueChanged(sender As Object, e As EventArgs)

        Dim type As AttenuationChartOptions.YAxisType = cbo_yaxis_units.SelectedEnumValue

        ' Any choice other than PPV, such as Stress, sets IsPPVShown to False.
        chart_control.IsPPVShown = type = AttenuationChartOptions.YAxisType.PPV

    End Sub

End Class
