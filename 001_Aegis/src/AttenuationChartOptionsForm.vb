''' <summary>
''' The options window of the attenuation calculator's chart: one page, the chart's line styles,
''' colours, units and axes. Cancel puts the chart back as it was.
''' </summary>
Public Class AttenuationChartOptionsForm
    Inherits AbstractTreeBasedOptionsForm

    Public Sub New(globalSettings As GlobalSettings, chart As DoubleLogChartControl)
        MyBase.New(globalSettings)
        _subSections.Add(New AttenuationChartOptionsSection2(globalSettings, chart))
        AddControls()
    End Sub

End Class
