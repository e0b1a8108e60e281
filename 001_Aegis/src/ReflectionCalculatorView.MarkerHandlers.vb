' Event handlers for the partial ReflectionCalculatorView: marker-added events feed the
' controller's PointMarkers list or its ReflectionPointMarker, and PropertyChanged events naming
' Reflection are passed on to OnModelChanged.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports UU_CAD
Imports System.Windows.Forms
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Break
Imports UUBase.Extensions

Partial Public Class ReflectionCalculatorView
    Inherits ControlledControl

#Region "Events"

    Public Delegate Sub OnReflectLoadedEventHandler(sender As Object, e As EventArgs)

#End Region

#Region "Point Marker Selection"
    Private Sub item_MarkerAdded(sender As Object, e As MarkerAddedEventArgs)
        ' Each event appends, with no duplicate check here.
        Controller.PointMarkers.Add(e.Marker)
    End Sub

    Private Sub OnReflectionPointMarkerAdded(sender As Object, e As MarkerAddedEventArgs)
        ' The reference is only reassigned when a different marker arrives, so the controller's
        ' setter is not run again for the marker it already holds.
        If e.Marker IsNot Controller.ReflectionPointMarker Then
            Controller.ReflectionPointMarker = e.Marker
        End If
    End Sub

#End Region

    Private Sub ReflectLoaded(sender As Object, e As PropertyChangedEventArgs)
        ' Exact, case-sensitive match; changes to other properties are ignored.
        If e.PropertyName = "Reflection" Then
            OnModelChanged(Me, EventArgs.Empty)
        End If
    End Sub

#Region "Reflection stuff"
    Private Sub ChangeOfReflection(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        If e.PropertyName = "Reflection" Then
            OnModelChanged(Me, EventArgs.Empty)
        End If
    End Sub
#End Region

End Class
