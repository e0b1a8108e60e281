' Routes chart events to the controller: double-log markers are added to its point markers, a
' hyperbola marker replaces its reflection marker, and a unit change on either chart resyncs the
' metric option and redraws.
Imports Stroma.Grid
Imports UU_CAD
Imports UUBase.Common.Core

Partial Public Class ReflectionViewControl
    Inherits ControlledControl

#Region "Event handlers"
    Private Sub DoubleLogChartControl1_MarkerAdded(sender As Object, e As UUBase.Common.Core.MarkerAddedEventArgs)
        Controller.PointMarkers.Add(e.Marker)
    End Sub

    Private Sub HyperbolaChart1_MarkerAdded(sender As Object, e As UUBase.Common.Core.MarkerAddedEventArgs)
        ' Skips the assignment when the marker is already the controller's reflection marker.
        If e.Marker IsNot Controller.ReflectionPointMarker Then
            Controller.ReflectionPointMarker = e.Marker
        End If
    End Sub

    Private Sub DoubleLogChartControl1_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = NameOf(DoubleLogChartControl1.DisplayBaseUnits) Then
            ' Metric stays checked only while both charts show base units.
            Me.btn_options.MetricChecked = Me.HyperbolaChart1.DisplayBaseUnits AndAlso Me.DoubleLogChartControl1.DisplayBaseUnits
            Me.display_reflection_model()
        End If
    End Sub

    Private Sub HyperbolaChart1_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' NameOf yields only "DisplayBaseUnits", so this matches the hyperbola chart's property of
        ' that name.
        If e.PropertyName = NameOf(DoubleLogChartControl1.DisplayBaseUnits) Then
            Me.btn_options.MetricChecked = Me.HyperbolaChart1.DisplayBaseUnits AndAlso Me.DoubleLogChartControl1.DisplayBaseUnits
            Me.display_reflection_model()
        End If
    End Sub
#End Region

End Class
