' Keeps a RingRendererDisplaySettings object in step with the ring view display settings of the
' active ring set held by the project interaction object. The constructor makes the first copy. It
' then subscribes so that changing the active ring set, or its display settings, repeats the same
' copy through OnDisplaySettingsChanged. Any property change inside the renderer settings is
' passed on as RingRendererDisplaySettingsUpdated, and consumers read the result through
' RendererDisplaySettings.
Option Strict On
Imports System.ComponentModel
Imports UUBase.Extensions
Public Class RingRendererDisplaySettingsCoordinator
    Implements INotifyPropertyChanged


#Region "events"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

#Region "ctor"

    ''' <summary>
    ''' Requires setting and its InteractionObject to be non-null, because io is dereferenced
    ''' without a check. With no active ring set, or no display settings on it, the renderer
    ''' settings keep the values of a new RingRendererDisplaySettings.
    ''' </summary>
    Public Sub New(setting As GlobalSettings)
        Dim io As ProjectInteractionObject = setting.InteractionObject
        _global = setting
        Dim pds As RingViewDisplaySettings


        If _ring_renderer_settings Is Nothing Then
            _ring_renderer_settings = New RingRendererDisplaySettings()
        End If

        If io.ActiveStope IsNot Nothing AndAlso io.ActiveStope.DisplaySettings IsNot Nothing AndAlso _ring_renderer_settings IsNot Nothing Then
            pds = io.ActiveStope.DisplaySettings.RingViewDisplaySettings

            _ring_renderer_settings.GridDisplaySettings.Load(pds.GridDisplaySettings)
            ' Assigned directly rather than loaded, unlike the nested settings objects around it.
            _ring_renderer_settings.GridOverlayToDisplay = pds.GridOverlayToDisplay

            _ring_renderer_settings.PrimingPointDisplaySettings.Load(pds.PrimingPointDisplaySettings)
            _ring_renderer_settings.RingOutlineOverlayDisplaySettings.Load(pds.RingOutlineOverlayDisplaySettings)
            _ring_renderer_settings.ToeCircleOverlayDisplaySettings.Load(pds.ToeCircleOverlayDisplaySettings)
            _ring_renderer_settings.CollarCircleOverlayDisplaySettings.Load(pds.CollarCircleOverlayDisplaySettings)
            _ring_renderer_settings.OverlayPointsDisplaySettings.Load(pds.OverlayPointsDisplaySettings)
            _ring_renderer_settings.RemoteDrillingDisplaySettings.Load(pds.RemoteDrillingDisplaySettings)

            _ring_renderer_settings.BacksightPointDisplaySettings.Load(pds.BacksightPointSettings)
            _ring_renderer_settings.RingGlyphDisplaySettings.Load(pds.RingGlyphDisplaySettings)
            pds = Nothing
        End If

        ' Another active ring set, or a change inside its display settings, is copied in; a change
        ' inside the copied settings is reported as one update.
        AddHandler io.ActiveStopeChanged, AddressOf OnDisplaySettingsChanged
        AddHandler io.ActiveStope_DisplaySettingsPropertyChanged, AddressOf _global_PropertyChanged
        ' Attached after the initial copy, so the copy made in the constructor raises no
        ' RingRendererDisplaySettingsUpdated.
        _ring_renderer_settings.AddNestedPropertyChangedHandlers(AddressOf _ring_renderer_settings_PropertyChanged)
    End Sub
#End Region

#Region "temp revit"
    Private _global As GlobalSettings

    ''' <summary>
    ''' Adapter with the PropertyChangedEventHandler signature; it ignores which property changed
    ''' and copies everything again.
    ''' </summary>
    Private Sub _global_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        OnDisplaySettingsChanged()
    End Sub

    ''' <summary>
    ''' Adapter that matches the ActiveStopeChanged handler signature and forwards to the
    ''' parameterless copy.
    ''' </summary>
    Private Sub OnDisplaySettingsChanged(sender As Object)
        OnDisplaySettingsChanged()
    End Sub

    ''' <summary>
    ''' Repeats the constructor's copy, field by field, from the current active ring set. Unlike the
    ''' constructor, it tolerates a missing _global or InteractionObject and then simply copies
    ''' nothing.
    ''' </summary>
    Private Sub OnDisplaySettingsChanged()
        Dim pds As RingViewDisplaySettings
        If _global IsNot Nothing Then
            If _global.InteractionObject IsNot Nothing Then
                If _global.InteractionObject.ActiveStope IsNot Nothing AndAlso _global.InteractionObject.ActiveStope.DisplaySettings IsNot Nothing AndAlso _ring_renderer_settings IsNot Nothing Then
                    pds = _global.InteractionObject.ActiveStope.DisplaySettings.RingViewDisplaySettings

                    _ring_renderer_settings.GridDisplaySettings.Load(pds.GridDisplaySettings)
                    _ring_renderer_settings.GridOverlayToDisplay = pds.GridOverlayToDisplay

                    _ring_renderer_settings.PrimingPointDisplaySettings.Load(pds.PrimingPointDisplaySettings)
                    _ring_renderer_settings.RingOutlineOverlayDisplaySettings.Load(pds.RingOutlineOverlayDisplaySettings)
                    _ring_renderer_settings.ToeCircleOverlayDisplaySettings.Load(pds.ToeCircleOverlayDisplaySettings)
                    _ring_renderer_settings.CollarCircleOverlayDisplaySettings.Load(pds.CollarCircleOverlayDisplaySettings)
                    _ring_renderer_settings.OverlayPointsDisplaySettings.Load(pds.OverlayPointsDisplaySettings)
                    _ring_renderer_settings.RemoteDrillingDisplaySettings.Load(pds.RemoteDrillingDisplaySettings)
                    _ring_renderer_settings.BacksightPointDisplaySettings.Load(pds.BacksightPointSettings)
                    _ring_renderer_settings.RingGlyphDisplaySettings.Load(pds.RingGlyphDisplaySettings)

                    pds = Nothing
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the nested handler added in the constructor, after which changes inside the renderer
    ''' settings no longer raise RingRendererDisplaySettingsUpdated.
    ''' </summary>
    Public Sub DettachHandlers()
        If _ring_renderer_settings IsNot Nothing Then
            _ring_renderer_settings.RemoveNestedPropertyChangedHandlers(AddressOf _ring_renderer_settings_PropertyChanged)
        End If
    End Sub

    ''' <summary>
    ''' Raised with the coordinator as sender for each nested property change reported by the
    ''' renderer settings.
    ''' </summary>
    Public Event RingRendererDisplaySettingsUpdated(sender As Object)

    Private Sub _ring_renderer_settings_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent RingRendererDisplaySettingsUpdated(Me)
    End Sub

#End Region

#Region "properties"
    ''' <summary>
    ''' Returns the live instance the coordinator keeps updating, not a copy, so readers see later
    ''' changes without fetching it again.
    ''' </summary>
    Public ReadOnly Property RendererDisplaySettings As RingRendererDisplaySettings
        Get
            Return _ring_renderer_settings
        End Get
    End Property

    Private _ring_renderer_settings As RingRendererDisplaySettings


#End Region

End Class
