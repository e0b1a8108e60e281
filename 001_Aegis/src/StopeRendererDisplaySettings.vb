' Holds a stope renderer's display settings as nested settings objects plus a grid-type choice,
' raising PropertyChanged whenever a property is given a different value. Each property has a
' public constant whose value is the exact name passed to OnPropertyChanged, so listeners can
' compare e.PropertyName against it. The ring marker, grid, burden circle and annotated point
' getters create a default object on first read and never return Nothing. The wireframe and
' polyline getters return the field as it is. Edits made inside a nested object raise nothing
' here; only replacing the whole object does.
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings
Imports System.Runtime.CompilerServices
Imports System.ComponentModel

''' <summary>
''' Implements INotifyPropertyChanged so bound controls or other listeners refresh when a property
''' is replaced.
''' </summary>
Public Class StopeRendererDisplaySettings
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "    *****     ON PROPERTY CHANGED     *****"
    '' Implementation of OnPropertyChanged

    <MethodImpl(MethodImplOptions.NoInlining)> Protected Sub OnPropertyChanged(ByVal propertyName As String)
        ' Sends this instance as the sender; RaiseEvent does nothing when no handler is attached.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

    Public Const PI_RING_MARKER_LINE_DISPLAY_SETTINGS As String = "RingMarkerLineSettings"
    Private _RingMarkerLineSettings As RingMarkerLineDisplaySettings
    Public Property RingMarkerLineSettings As RingMarkerLineDisplaySettings
        Get
            ' Lazy creation: the first read stores a new default object, so later reads return
            ' that same instance and changes made through it are kept.
            If Me._RingMarkerLineSettings Is Nothing Then
                Me._RingMarkerLineSettings = New RingMarkerLineDisplaySettings
            End If

            Return Me._RingMarkerLineSettings
        End Get
        Set(ByVal value As RingMarkerLineDisplaySettings)
            ' Reference comparison: assigning the instance already held raises nothing. Assigning
            ' Nothing clears the field, and the next read then creates a fresh default.
            If value IsNot Me._RingMarkerLineSettings Then
                Me._RingMarkerLineSettings = value
                Me.OnPropertyChanged("RingMarkerLineSettings")
            End If
        End Set
    End Property

    Public Const PI_GRID_SETTINGS As String = "GridSettings"
    Private _GridSettings As GridDisplaySettings
    Public Property GridSettings As GridDisplaySettings
        Get
            If Me._GridSettings Is Nothing Then
                Me._GridSettings = New GridDisplaySettings
            End If

            Return Me._GridSettings
        End Get
        Set(ByVal value As GridDisplaySettings)
            If value IsNot Me._GridSettings Then
                Me._GridSettings = value
                Me.OnPropertyChanged("GridSettings")
            End If
        End Set
    End Property

    Public Const PI_BURDEN_CIRCLE_OVERLAY_DISPLAY_SETTINGS As String = "BurdenCircleOverlayDisplaySettings"
    Private _BurdenCircleOverlayDisplaySettings As CircleOverlayDisplaySettings
    Public Property BurdenCircleOverlayDisplaySettings As CircleOverlayDisplaySettings
        Get
            If Me._BurdenCircleOverlayDisplaySettings Is Nothing Then
                Me._BurdenCircleOverlayDisplaySettings = New CircleOverlayDisplaySettings
            End If

            Return Me._BurdenCircleOverlayDisplaySettings
        End Get
        Set(ByVal value As CircleOverlayDisplaySettings)
            ' Object.Equals treats two Nothing values as equal, then calls value's own Equals. An
            ' equal but distinct object therefore neither replaces the stored one nor raises the
            ' event.
            If Not Object.Equals(value, Me._BurdenCircleOverlayDisplaySettings) Then
                Me._BurdenCircleOverlayDisplaySettings = value
                Me.OnPropertyChanged("BurdenCircleOverlayDisplaySettings")
            End If
        End Set
    End Property

    Public Const PI_GRID_OVERLAY_TO_DISPLAY As String = "GridOverlayToDisplay"
    ''' <summary>
    ''' An enum field, so it holds the type's zero value until it is set.
    ''' </summary>
    Private _GridOverlayToDisplay As SettingsEnumerations.GridType
    Public Property GridOverlayToDisplay As SettingsEnumerations.GridType
        Get
            Return Me._GridOverlayToDisplay
        End Get
        Set(ByVal value As SettingsEnumerations.GridType)
            ' Value comparison: setting the same grid type again raises no event.
            If value <> Me._GridOverlayToDisplay Then
                Me._GridOverlayToDisplay = value
                Me.OnPropertyChanged("GridOverlayToDisplay")
            End If
        End Set
    End Property

    Public Const PI_WIREFRAME_RENDER_SETTINGS As String = "WireframeRenderSettings"
    Private _WireframeRenderSettings As WireframeRenderSettings
    Public Property WireframeRenderSettings As WireframeRenderSettings
        Get
            ' Unlike the properties above there is no lazy creation, so this returns Nothing until
            ' a value has been assigned.
            Return Me._WireframeRenderSettings
        End Get
        Set(ByVal value As WireframeRenderSettings)
            If value IsNot Me._WireframeRenderSettings Then
                Me._WireframeRenderSettings = value
                Me.OnPropertyChanged("WireframeRenderSettings")
            End If
        End Set
    End Property

    Public Const PiPolylineRenderSettings As String = "PolylineRenderSettings"
    Private _PolylineRenderSettings As Polyline_Settings.PolylineRenderSettings
    Public Property PolylineRenderSettings As Polyline_Settings.PolylineRenderSettings
        Get
            ' Like the wireframe getter, this has no default creation and may return Nothing.
            Return Me._PolylineRenderSettings
        End Get
        Set(value As Polyline_Settings.PolylineRenderSettings)
            If value IsNot Me._PolylineRenderSettings Then
                Me._PolylineRenderSettings = value
                Me.OnPropertyChanged("PolylineRenderSettings")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The constant's name says "Points", but its value matches the singular name raised by the
    ''' setter below, so listeners comparing against it still match.
    ''' </summary>
    Public Const PiAnnotatedPointsDisplaySettings As String = "AnnotatedPointDisplaySettings"
    Private _AnnotatedPointDisplaySettings As PointRenderSettings.AnnotatedPointDisplaySettings
    Public Property AnnotatedPointDisplaySettings As PointRenderSettings.AnnotatedPointDisplaySettings
        Get
            If Me._AnnotatedPointDisplaySettings Is Nothing Then
                Me._AnnotatedPointDisplaySettings = New PointRenderSettings.AnnotatedPointDisplaySettings
            End If

            Return Me._AnnotatedPointDisplaySettings
        End Get
        Set(value As PointRenderSettings.AnnotatedPointDisplaySettings)
            If value IsNot Me._AnnotatedPointDisplaySettings Then
                Me._AnnotatedPointDisplaySettings = value
                Me.OnPropertyChanged("AnnotatedPointDisplaySettings")
            End If
        End Set
    End Property

End Class
