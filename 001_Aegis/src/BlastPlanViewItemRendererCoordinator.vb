' Keeps a renderer-side copy of a blast plan view item's display settings and signals when drawing
' must be redone. The renderer copy is created lazily by GetRendererDisplaySettings or
' BeginMonitoringChanges. Refreshing it loads the item's grid, ring marker, wireframe and polyline
' settings into the matching groups. Changes on the item's settings trigger that reload, and
' changes on the renderer copy raise the invalidation events. BeginMonitoringChanges and
' StopMonitoringChanges work as a pair that adds and removes the same handlers.
Imports UUBase.Extensions
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
Public Class BlastPlanViewItemRendererCoordinator
    Implements ICoordinateRendererSettings
#Region "ICoordinateRendererSettings"

    Public Event RendererInvalidated(sender As Object)

    Public Event RendererRingMarkersInvalidated(sender As Object)


    ''' <summary>
    ''' Creates the renderer copy first so there is always something to subscribe to. With no item,
    ''' only the renderer copy is watched.
    ''' </summary>
    Public Sub BeginMonitoringChanges() Implements ICoordinateRendererSettings.BeginMonitoringChanges
        If rendererDisplaySettings Is Nothing Then
            rendererDisplaySettings = New StopeRendererDisplaySettings
        End If
        rendererDisplaySettings.AddNestedPropertyChangedHandlers(AddressOf onDisplaySettingsUpdated)

        If _item Is Nothing Then Return


        _item.DisplaySettings.AddNestedPropertyChangedHandlers(AddressOf OnItemsDisplaySettingsUpdated)
    End Sub
    ''' <summary>
    ''' Removes the handlers that BeginMonitoringChanges added. Each one names the same method on
    ''' the same instance, so the removal matches the earlier registration.
    ''' </summary>
    Public Sub StopMonitoringChanges() Implements ICoordinateRendererSettings.StopMonitoringChanges
        If rendererDisplaySettings IsNot Nothing Then
            rendererDisplaySettings.RemoveNestedPropertyChangedHandlers(AddressOf onDisplaySettingsUpdated)
        End If
        If _item Is Nothing Then Return
        _item.DisplaySettings.RemoveNestedPropertyChangedHandlers(AddressOf OnItemsDisplaySettingsUpdated)
    End Sub

#End Region

    ''' <summary>
    ''' Any nested change on the item's settings reloads all four groups, whichever property
    ''' changed.
    ''' </summary>
    Public Sub OnItemsDisplaySettingsUpdated(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        onDisplaySettingsUpdated()
    End Sub
    ''' <summary>
    ''' RendererInvalidated is raised for every change. A change to either named property also
    ''' raises RendererRingMarkersInvalidated, and that event comes first.
    ''' </summary>
    Private Sub onDisplaySettingsUpdated(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = "RingMarkerLineSettings" OrElse e.PropertyName = "UnreadablePropertyName" Then
            RaiseEvent RendererRingMarkersInvalidated(Me)
        End If
        RaiseEvent RendererInvalidated(Me)
    End Sub

    Private rendererDisplaySettings As StopeRendererDisplaySettings = Nothing

    ''' <summary>
    ''' May be Nothing, so each method checks it before use.
    ''' </summary>
    Private ReadOnly _item As BlastPlanViewItem

    Public Sub New(item As BlastPlanViewItem)
        _item = item
    End Sub
    ''' <summary>
    ''' Settings that already exist are still reloaded from the item, so callers always get current
    ''' values.
    ''' </summary>
    Public Function GetRendererDisplaySettings() As StopeRendererDisplaySettings
        If rendererDisplaySettings Is Nothing Then
            rendererDisplaySettings = New StopeRendererDisplaySettings
        End If
        onDisplaySettingsUpdated()

        Return rendererDisplaySettings
    End Function

    ''' <summary>
    ''' If the item, its DisplaySettings or the renderer copy is Nothing, nothing is loaded.
    ''' Otherwise each group loads only when its target group exists.
    ''' </summary>
    Private Sub onDisplaySettingsUpdated()
        If Not _item Is Nothing AndAlso Not _item.DisplaySettings Is Nothing Then
            If True Then
                If rendererDisplaySettings Is Nothing Then Return

                Dim s = _item.DisplaySettings.GridSettings
                If Not rendererDisplaySettings.GridSettings Is Nothing Then
                    rendererDisplaySettings.GridSettings.Load(s)
                End If

                Dim s1 = _item.DisplaySettings.RingMarkerLineSettings
                If Not rendererDisplaySettings.RingMarkerLineSettings Is Nothing Then
                    rendererDisplaySettings.RingMarkerLineSettings.Load(s1)
                End If

                Dim s2 = _item.DisplaySettings.WireframeRenderSettings
                If Not rendererDisplaySettings.WireframeRenderSettings Is Nothing Then
                    rendererDisplaySettings.WireframeRenderSettings.Load(s2)
                End If

                Dim s3 = _item.DisplaySettings.PolylineRenderSettings
                If Not rendererDisplaySettings.PolylineRenderSettings Is Nothing Then
                    rendererDisplaySettings.PolylineRenderSettings.Load(s3)
                End If
            End If
        End If
    End Sub

End Class
