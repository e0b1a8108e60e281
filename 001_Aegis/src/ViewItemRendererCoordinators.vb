Imports System.ComponentModel
Imports UUBase.Extensions

''' <summary>
''' Keeps the renderer settings of a report's plan-view item in step with the item's display
''' settings: each call of GetRendererDisplaySettings copies them in, and a change inside them
''' asks the item to draw again (and to set its ring markers up again when they changed).
''' </summary>
Public Class PlanViewItemRendererCoordinator
    Implements ICoordinateRendererSettings

    ''' <summary>
    ''' Raised on every change the handler receives, ring-marker changes included, so a listener
    ''' that only redraws needs just this event.
    ''' </summary>
    Public Event RendererInvalidated(sender As Object)
    ''' <summary>
    ''' Raised just before RendererInvalidated, and only for a change to the RingMarkerLineSettings
    ''' property itself or a change whose sender is a RingMarkerLineDisplaySettings object.
    ''' </summary>
    Public Event RendererRingMarkersInvalidated(sender As Object)

    Private ReadOnly _item As PlanViewItem
    ''' <summary>
    ''' Created on the first GetRendererDisplaySettings call and reused afterwards; each later call
    ''' loads into this same object, so a caller that keeps the reference sees the newer values.
    ''' </summary>
    Private _rendererDisplaySettings As StopeRendererDisplaySettings

    Public Sub New(item As PlanViewItem)
        _item = item
    End Sub

    Public Sub BeginMonitoringChanges() Implements ICoordinateRendererSettings.BeginMonitoringChanges
        ' If DisplaySettings is Nothing at this moment, no handler is attached, and a settings
        ' object assigned later is not watched until this method runs again.
        If _item.DisplaySettings IsNot Nothing Then _item.DisplaySettings.AddNestedPropertyChangedHandlers(AddressOf OnItemDisplaySettingsChanged)
    End Sub

    Public Sub StopMonitoringChanges() Implements ICoordinateRendererSettings.StopMonitoringChanges
        ' Acts on the object DisplaySettings holds at the time of this call, not on the one it
        ' held when BeginMonitoringChanges ran.
        If _item.DisplaySettings IsNot Nothing Then RemoveNestedHandlers(_item.DisplaySettings)
    End Sub

    Private Sub RemoveNestedHandlers(source As INotifyPropertyChanged)
        RemoveHandler source.PropertyChanged, AddressOf OnItemDisplaySettingsChanged
    End Sub

    Private Sub OnItemDisplaySettingsChanged(sender As Object, e As PropertyChangedEventArgs)
        ' The sender may be a nested settings object. For example, a change raised by a
        ' RingMarkerLineDisplaySettings instance matches by sender type and raises both events,
        ' while a grid change raises only RendererInvalidated.
        If e.PropertyName = NameOf(PlanViewItemDisplaySettings.RingMarkerLineSettings) OrElse TypeOf sender Is RingMarkerLineDisplaySettings Then
            RaiseEvent RendererRingMarkersInvalidated(Me)
        End If
        RaiseEvent RendererInvalidated(Me)
    End Sub

    Public Function GetRendererDisplaySettings() As StopeRendererDisplaySettings
        If _rendererDisplaySettings Is Nothing Then _rendererDisplaySettings = New StopeRendererDisplaySettings()
        Dim settings = _item.DisplaySettings
        ' With no display settings, the earlier loaded values are returned unchanged; on the first
        ' call these are the defaults of a new StopeRendererDisplaySettings.
        If settings IsNot Nothing Then
            ' The ring-marker and grid settings are loaded with no null check. The wireframe and
            ' polyline settings load only when present; otherwise they keep whatever an earlier
            ' call loaded.
            _rendererDisplaySettings.RingMarkerLineSettings.Load(settings.RingMarkerLineSettings)
            _rendererDisplaySettings.GridSettings.Load(settings.GridSettings)
            If settings.WireframeRenderSettings IsNot Nothing Then _rendererDisplaySettings.WireframeRenderSettings.Load(settings.WireframeRenderSettings)
            If settings.PolylineRenderSettings IsNot Nothing Then _rendererDisplaySettings.PolylineRenderSettings.Load(settings.PolylineRenderSettings)
        End If
        Return _rendererDisplaySettings
    End Function

End Class

''' <summary>
''' Keeps the renderer settings of a report's long-section item in step with the item's display
''' settings, as the plan-view item's coordinator does.
''' </summary>
Public Class LongSectionViewRendererCoordinator
    Implements ICoordinateRendererSettings

    Public Event RendererInvalidated(sender As Object)
    Public Event RendererRingMarkersInvalidated(sender As Object)

    Private ReadOnly _item As LongSectionView
    ''' <summary>
    ''' Built lazily and reused, as in the plan-view coordinator, so repeated calls return the same
    ''' instance.
    ''' </summary>
    Private _rendererDisplaySettings As StopeRendererDisplaySettings

    Public Sub New(item As LongSectionView)
        _item = item
    End Sub

    Public Sub BeginMonitoringChanges() Implements ICoordinateRendererSettings.BeginMonitoringChanges
        If _item.DisplaySettings IsNot Nothing Then _item.DisplaySettings.AddNestedPropertyChangedHandlers(AddressOf OnItemDisplaySettingsChanged)
    End Sub

    Public Sub StopMonitoringChanges() Implements ICoordinateRendererSettings.StopMonitoringChanges
        If _item.DisplaySettings IsNot Nothing Then RemoveHandler _item.DisplaySettings.PropertyChanged, AddressOf OnItemDisplaySettingsChanged
    End Sub

    Private Sub OnItemDisplaySettingsChanged(sender As Object, e As PropertyChangedEventArgs)
        ' The property name is checked against the long-section settings type. A change from a
        ' RingMarkerLineDisplaySettings sender also matches, so both events are raised.
        If e.PropertyName = NameOf(LongSectionViewItemDisplaySettings.RingMarkerLineSettings) OrElse TypeOf sender Is RingMarkerLineDisplaySettings Then
            RaiseEvent RendererRingMarkersInvalidated(Me)
        End If
        RaiseEvent RendererInvalidated(Me)
    End Sub

    Public Function GetRendererDisplaySettings() As StopeRendererDisplaySettings
        If _rendererDisplaySettings Is Nothing Then _rendererDisplaySettings = New StopeRendererDisplaySettings()
        Dim settings = _item.DisplaySettings
        ' A missing DisplaySettings leaves the cached values untouched instead of clearing them.
        If settings IsNot Nothing Then
            _rendererDisplaySettings.RingMarkerLineSettings.Load(settings.RingMarkerLineSettings)
            _rendererDisplaySettings.GridSettings.Load(settings.GridSettings)
            If settings.WireframeRenderSettings IsNot Nothing Then _rendererDisplaySettings.WireframeRenderSettings.Load(settings.WireframeRenderSettings)
            If settings.PolylineRenderSettings IsNot Nothing Then _rendererDisplaySettings.PolylineRenderSettings.Load(settings.PolylineRenderSettings)
        End If
        Return _rendererDisplaySettings
    End Function

End Class

''' <summary>
''' Keeps the renderer settings of a report's ring-view item in step with the item's display
''' settings (grid, priming points, ring outline, pivot points, remote drilling, wireframes and
''' polylines); a change inside them asks the item to draw again.
''' </summary>
Public Class RingViewItemRendererCoordinator
    Implements ICoordinateRendererSettings

    ''' <summary>
    ''' This is the only event here, because the ring view has no ring markers to rebuild
    ''' separately.
    ''' </summary>
    Public Event RendererInvalidated(sender As Object)

    Private ReadOnly _item As RingViewItem
    ''' <summary>
    ''' A RingRendererDisplaySettings, not the stope type, because the ring renderer takes a
    ''' different set of overlays.
    ''' </summary>
    Private _rendererDisplaySettings As RingRendererDisplaySettings

    Public Sub New(item As RingViewItem)
        _item = item
    End Sub

    Public Sub BeginMonitoringChanges() Implements ICoordinateRendererSettings.BeginMonitoringChanges
        If _item.DisplaySettings IsNot Nothing Then _item.DisplaySettings.AddNestedPropertyChangedHandlers(AddressOf OnItemDisplaySettingsChanged)
    End Sub

    Public Sub StopMonitoringChanges() Implements ICoordinateRendererSettings.StopMonitoringChanges
        If _item.DisplaySettings IsNot Nothing Then RemoveHandler _item.DisplaySettings.PropertyChanged, AddressOf OnItemDisplaySettingsChanged
    End Sub

    Private Sub OnItemDisplaySettingsChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Every change, whatever its sender or property name, asks for a full redraw.
        RaiseEvent RendererInvalidated(Me)
    End Sub

    Public Function GetRendererDisplaySettings() As RingRendererDisplaySettings
        If _rendererDisplaySettings Is Nothing Then _rendererDisplaySettings = New RingRendererDisplaySettings()
        Dim settings = _item.DisplaySettings
        If settings IsNot Nothing Then
            With _rendererDisplaySettings
                .GridDisplaySettings.Load(settings.GridSettings)
                ' This is a plain assignment rather than a Load, so the value is taken over
                ' directly on every call.
                .GridOverlayToDisplay = settings.GridOverlayToDisplay
                .PrimingPointDisplaySettings.Load(settings.PrimingPointDisplaySettings)
                .RingOutlineOverlayDisplaySettings.Load(settings.RingOutlineOverlaySettings)
                .PivotPointDisplaySettings.Load(settings.PivotPointsDisplaySettings)
                .RemoteDrillingDisplaySettings.Load(settings.RemoteDrillingDisplaySettings)
                ' As in the other coordinators, absent wireframe or polyline settings leave the
                ' previously loaded values in place.
                If settings.WireframeRenderSettings IsNot Nothing Then .WireframeRenderSettings.Load(settings.WireframeRenderSettings)
                If settings.PolylineRenderSettings IsNot Nothing Then .PolylineRenderSettings.Load(settings.PolylineRenderSettings)
            End With
        End If
        ' This is the same cached instance on every call, refreshed from the item's current
        ' settings whenever those exist.
        Return _rendererDisplaySettings
    End Function

End Class
