' Holds the display and render settings groups for a ring view and tells listeners through
' INotifyPropertyChanged whenever one group is swapped for another. Each group sits behind a
' property with a backing field, and most also have a public constant holding the name sent in the
' event. Most getters create a default instance on first read, so callers can reach nested members
' without a null check. The pivot point, wireframe, polyline and point render getters return
' whatever was last assigned. Every setter stores the new value before calling OnPropertyChanged,
' so a handler that reads the property back sees the new value.
Imports System.ComponentModel
Public Class RingRendererDisplaySettings
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises PropertyChanged with Me as sender and the given name; with no subscribers RaiseEvent
    ''' does nothing. Being Protected, it lets derived classes notify through the same path.
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Leaves every object field at Nothing and the grid overlay enum at its default; the getters
    ''' below fill groups on first read, so no event fires during construction.
    ''' </summary>
    Public Sub New()

    End Sub

#Region "PrimingPointDisplaySettings"
    ''' <summary>
    ''' Stays Nothing until first read or assignment; the getter is the only place a default
    ''' instance is made.
    ''' </summary>
    Private _primingPointDisplaySettings As RingViewPrimingPointDisplaySettings
    ''' <summary>
    ''' The name sent with PropertyChanged when this group is replaced; handlers can compare
    ''' e.PropertyName against this constant instead of a literal.
    ''' </summary>
    Public Const PI_PROPERTY_NAME = "PrimingPointDisplaySettings"
    Public Property PrimingPointDisplaySettings As RingViewPrimingPointDisplaySettings
        Get
            ' Creating the default here raises no PropertyChanged, so subscribers are never told
            ' about this first instance. Changes made inside the returned object raise nothing on
            ' this class either; only assigning another instance does.
            If _primingPointDisplaySettings Is Nothing Then
                _primingPointDisplaySettings = New RingViewPrimingPointDisplaySettings
            End If
            Return _primingPointDisplaySettings
        End Get
        Set(value As RingViewPrimingPointDisplaySettings)
            ' Compares references, so reassigning the same instance is silent while any different
            ' instance, even one with equal contents, raises the event. Assigning Nothing also
            ' raises it, and the next read then builds a fresh default without another event.
            If Not value Is _primingPointDisplaySettings Then
                _primingPointDisplaySettings = value
                OnPropertyChanged(PI_PROPERTY_NAME)
            End If
        End Set
    End Property
#End Region

#Region "RingOutlineOverlayDisplaySettings"
    Private _ringOutlineOverlayDisplaySettings As RingOutlineOverlayDisplaySettings
    Public Const PI_RING_OUTLINE_OVERLAY_DISPLAY_SETTINGS = "RingOutlineOverlayDisplaySettings"
    Public Property RingOutlineOverlayDisplaySettings As RingOutlineOverlayDisplaySettings
        Get
            If _ringOutlineOverlayDisplaySettings Is Nothing Then
                _ringOutlineOverlayDisplaySettings = New RingOutlineOverlayDisplaySettings
            End If
            Return _ringOutlineOverlayDisplaySettings
        End Get
        Set(value As RingOutlineOverlayDisplaySettings)
            If Not _ringOutlineOverlayDisplaySettings Is value Then
                _ringOutlineOverlayDisplaySettings = value
                OnPropertyChanged(PI_RING_OUTLINE_OVERLAY_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region

#Region "GridDisplaySettings"
    ''' <summary>
    ''' The field name differs from the property, but the string sent with the event is
    ''' "GridDisplaySettings", matching the property name.
    ''' </summary>
    Private _gridLineDisplaySettings As GridDisplaySettings
    Public Const PI_GRID_LINE_DISPLAY_SETTINGS = "GridDisplaySettings"
    Public Property GridDisplaySettings As GridDisplaySettings
        Get
            If _gridLineDisplaySettings Is Nothing Then
                _gridLineDisplaySettings = New GridDisplaySettings
            End If
            Return _gridLineDisplaySettings
        End Get
        Set(value As GridDisplaySettings)
            If Not _gridLineDisplaySettings Is value Then
                _gridLineDisplaySettings = value
                OnPropertyChanged(PI_GRID_LINE_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' A value type, so it needs no lazy creation and never reads as Nothing; it holds the enum's
    ''' default value until set.
    ''' </summary>
    Private _gridOverlayToDisplay As SettingsEnumerations.GridType
    Public Const PI_GRID_OVERLAY_TO_DISPLAY = "GridOverlayToDisplay"
    Public Property GridOverlayToDisplay As SettingsEnumerations.GridType
        Get
            Return _gridOverlayToDisplay
        End Get
        Set(value As SettingsEnumerations.GridType)
            ' Compares enum values, so setting the current value again is silent; switching to a
            ' different GridType member raises exactly one event named GridOverlayToDisplay.
            If Not value = _gridOverlayToDisplay Then
                _gridOverlayToDisplay = value
                OnPropertyChanged(PI_GRID_OVERLAY_TO_DISPLAY)
            End If
        End Set
    End Property

#Region "ToeCircleOverlayDisplaySettings"
    Private _toeCircleOverlayDisplaySettings As CircleOverlayDisplaySettings
    Public Const PI_TOE_CIRCLE_OVERLAY_DISPLAY_SETTINGS = "ToeCircleOverlayDisplaySettings"
    Public Property ToeCircleOverlayDisplaySettings As CircleOverlayDisplaySettings
        Get
            If _toeCircleOverlayDisplaySettings Is Nothing Then
                _toeCircleOverlayDisplaySettings = New CircleOverlayDisplaySettings
            End If
            Return _toeCircleOverlayDisplaySettings
        End Get
        Set(value As CircleOverlayDisplaySettings)
            ' Uses Object.Equals rather than Is: two Nothing values count as equal, Nothing
            ' against an instance counts as different, and otherwise the new value's Equals
            ' decides. If CircleOverlayDisplaySettings overrides Equals, a new instance with equal
            ' contents is neither stored nor announced, unlike the groups that compare references.
            If Not Object.Equals(value, _toeCircleOverlayDisplaySettings) Then
                _toeCircleOverlayDisplaySettings = value
                OnPropertyChanged(PI_TOE_CIRCLE_OVERLAY_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region

#Region "CollarCircleOverlayDisplaySettings"
    Private _collarCircleOverlayDisplaySettings As CircleOverlayDisplaySettings
    Public Const PI_COLLAR_CIRCLE_OVERLAY_DISPLAY_SETTINGS = "CollarCircleOverlayDisplaySettings"
    ''' <summary>
    ''' Shares its type with the toe circle group but has its own field, so each lazily gets a
    ''' separate default instance and editing one leaves the other untouched.
    ''' </summary>
    Public Property CollarCircleOverlayDisplaySettings As CircleOverlayDisplaySettings
        Get
            If _collarCircleOverlayDisplaySettings Is Nothing Then
                _collarCircleOverlayDisplaySettings = New CircleOverlayDisplaySettings()
            End If
            Return _collarCircleOverlayDisplaySettings
        End Get
        Set(value As CircleOverlayDisplaySettings)
            If Not Object.Equals(value, _collarCircleOverlayDisplaySettings) Then
                _collarCircleOverlayDisplaySettings = value
                OnPropertyChanged(PI_COLLAR_CIRCLE_OVERLAY_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region

#Region "OverlayPointsDisplaySettings"
    Private _OverlayPointsDisplaySettings As OverlayPointsDisplaySettings
    Public Const PI_OVERLAY_POINTS_DISPLAY_SETTINGS = "OverlayPointsDisplaySettings"
    Public Property OverlayPointsDisplaySettings As OverlayPointsDisplaySettings
        Get
            If _OverlayPointsDisplaySettings Is Nothing Then
                _OverlayPointsDisplaySettings = New OverlayPointsDisplaySettings
            End If
            Return _OverlayPointsDisplaySettings
        End Get
        Set(value As OverlayPointsDisplaySettings)
            ' Uses the same Equals-based check as the circle overlays, so whether an equal-content
            ' replacement fires depends on OverlayPointsDisplaySettings' own Equals.
            If Not Object.Equals(value, _OverlayPointsDisplaySettings) Then
                _OverlayPointsDisplaySettings = value
                OnPropertyChanged(PI_OVERLAY_POINTS_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region

#Region "PivotPointDisplaySettings"
    Private _pivotPointDisplaySettings As RingViewPivotPointDisplaySettings
    ''' <summary>
    ''' Has no lazy creation and no name constant. Reads return Nothing until assigned, and the
    ''' event carries a literal string that must be renamed together with the property.
    ''' </summary>
    Public Property PivotPointDisplaySettings As RingViewPivotPointDisplaySettings
        Get
            Return _pivotPointDisplaySettings
        End Get
        Set(value As RingViewPivotPointDisplaySettings)
            ' The arguments are in the opposite order to the other Equals checks, so the stored
            ' value's Equals decides when it is not Nothing.
            If Not Object.Equals(_pivotPointDisplaySettings, value) Then
                _pivotPointDisplaySettings = value
                OnPropertyChanged("PivotPointDisplaySettings")
            End If
        End Set
    End Property
#End Region

#Region "RemoteDrillingDisplaySettings"
    Private _remoteDrillingDisplaySettings As RingViewRemoteDrillingDisplaySettings
    Public Const PI_REMOTE_DRILLING_DISPLAY_SETTINGS = "RemoteDrillingDisplaySettings"
    Public Property RemoteDrillingDisplaySettings As RingViewRemoteDrillingDisplaySettings
        Get
            If _remoteDrillingDisplaySettings Is Nothing Then
                _remoteDrillingDisplaySettings = New RingViewRemoteDrillingDisplaySettings
            End If
            Return _remoteDrillingDisplaySettings
        End Get
        Set(value As RingViewRemoteDrillingDisplaySettings)
            ' Equals-based like the circle overlays; assigning Nothing over a stored group raises
            ' the event, and the next read recreates a default.
            If Not Object.Equals(value, _remoteDrillingDisplaySettings) Then
                _remoteDrillingDisplaySettings = value
                OnPropertyChanged(PI_REMOTE_DRILLING_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region

#Region "BacksightPointDisplaySettings"
    Private _backsightPointDisplaySettings As RingViewBacksightPointSettings
    Public Const PI_BACKSIGHT_POINT_DISPLAY_SETTINGS = "BacksightPointDisplaySettings"
    Public Property BacksightPointDisplaySettings As RingViewBacksightPointSettings
        Get
            If _backsightPointDisplaySettings Is Nothing Then
                _backsightPointDisplaySettings = New RingViewBacksightPointSettings
            End If
            Return _backsightPointDisplaySettings
        End Get
        Set(value As RingViewBacksightPointSettings)
            ' Reference comparison again; the property name differs from its type name
            ' RingViewBacksightPointSettings, and the event uses the property name.
            If Not value Is _backsightPointDisplaySettings Then
                _backsightPointDisplaySettings = value
                OnPropertyChanged(PI_BACKSIGHT_POINT_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region


#Region "RingToeGlyph"
    ''' <summary>
    ''' Created on first read like the groups above (the coordinator loads into it); the render
    ''' settings that follow return Nothing until assigned, so readers must check for Nothing.
    ''' </summary>
    Private _RING_GLYPH_DISPLAY_SETTINGS As Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions.RingGlyphDisplaySettings
    ''' <summary>
    ''' The event string follows the property name RingGlyphDisplaySettings, not the field name.
    ''' </summary>
    Public Const PI_RING_GLYPH_DISPLAY_SETTINGS = "RingGlyphDisplaySettings"
    Public Property RingGlyphDisplaySettings As Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions.RingGlyphDisplaySettings
        Get
            If _RING_GLYPH_DISPLAY_SETTINGS Is Nothing Then _RING_GLYPH_DISPLAY_SETTINGS = New Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions.RingGlyphDisplaySettings
            Return _RING_GLYPH_DISPLAY_SETTINGS
        End Get
        Set(value As Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions.RingGlyphDisplaySettings)
            ' Reference check: assigning the same instance stays silent, which matters if a loader
            ' fills the existing object in place and then reassigns it.
            If Not value Is _RING_GLYPH_DISPLAY_SETTINGS Then
                Me._RING_GLYPH_DISPLAY_SETTINGS = value
                OnPropertyChanged(PI_RING_GLYPH_DISPLAY_SETTINGS)
            End If
        End Set
    End Property
#End Region
#Region "WireframeRenderSettings"
    Private _wireframeRenderSettings As WireframeRenderSettings
    Public Const PI_WIREFRAME_RENDER_SETTINGS = "WireframeRenderSettings"
    Public Property WireframeRenderSettings As WireframeRenderSettings
        Get
            Return _wireframeRenderSettings
        End Get
        Set(value As WireframeRenderSettings)
            ' Reference comparison with no default to fall back on. Replacing a value with Nothing
            ' raises the event, and reads then keep returning Nothing.
            If Not value Is _wireframeRenderSettings Then
                Me._wireframeRenderSettings = value
                OnPropertyChanged(PI_WIREFRAME_RENDER_SETTINGS)
            End If
        End Set
    End Property
#End Region

#Region "PolylineRenderSettings"
    Private _polylineRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
    ''' <summary>
    ''' Unlike the upper-case PI_ constants above, this one is Pascal case; listeners must still
    ''' match its exact string value "PolylineRenderSettings".
    ''' </summary>
    Public Const PiPolylineRenderSettings = "PolylineRenderSettings"
    Public Property PolylineRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
        Get
            Return _polylineRenderSettings
        End Get
        Set(value As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings)
            ' Same reference-compare rule as the wireframe group; a new instance with identical
            ' contents still raises the event.
            If Not value Is _polylineRenderSettings Then
                Me._polylineRenderSettings = value
                OnPropertyChanged(PiPolylineRenderSettings)
            End If
        End Set
    End Property
#End Region

#Region "PointRenderSettings"
    Private _pointRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
    Public Const PiPointRenderSettings = "PointRenderSettings"
    ''' <summary>
    ''' The property is named PointRenderSettings but holds an AnnotatedPointDisplaySettings; the
    ''' event string follows the property name.
    ''' </summary>
    Public Property PointRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
        Get
            Return _pointRenderSettings
        End Get
        Set(value As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings)
            ' Any different reference, including Nothing after a value, raises one event named by
            ' PiPointRenderSettings; reassigning the current instance raises none.
            If Not value Is _pointRenderSettings Then
                Me._pointRenderSettings = value
                OnPropertyChanged(PiPointRenderSettings)
            End If
        End Set
    End Property
#End Region


End Class
