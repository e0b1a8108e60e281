' Holds the display settings for one long-section view item and tells bound listeners when any of
' them is replaced. Each setter stores its value and raises PropertyChanged only when the value
' differs, using the matching Public Const string as the property name. The ring marker line and
' grid settings are created on first read, while the adjacent-ring, wireframe, polyline and
' annotated-point settings may stay Nothing. Clone produces a detached copy through the public
' setters, and Load copies another instance's values into this one in place.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

Public Class LongSectionViewItemDisplaySettings
    Implements INotifyPropertyChanged
    Implements IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter passes its matching Public Const here, so the name listeners receive always
    ''' equals the property's real name. RaiseEvent does nothing when no handler is attached.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#Region "   Properties"

    'Ring Marker Line Settings'
    Private _useringsetringmarkerlinesettings As Boolean
    Public Const PI_USE_RING_SET_RING_MARKER_LINE_SETTINGS As String = "UseRingSetRingMarkerLineSettings"
    Public Property UseRingSetRingMarkerLineSettings As Boolean
        Get
            Return _useringsetringmarkerlinesettings
        End Get
        Set(value As Boolean)
            ' Assigning the same value returns early, so bindings are not refreshed and no event
            ' is raised.
            If value = _useringsetringmarkerlinesettings Then Exit Property
            _useringsetringmarkerlinesettings = value
            OnPropertyChanged(PI_USE_RING_SET_RING_MARKER_LINE_SETTINGS)
        End Set
    End Property

    Private _ringmarkerlinesettings As RingMarkerLineDisplaySettings
    Public Const PI_RING_MARKER_LINE_DISPLAY_SETTINGS As String = "RingMarkerLineSettings"
    Public Property RingMarkerLineSettings As RingMarkerLineDisplaySettings
        Get
            ' The getter creates a default instance on first read, so it never returns Nothing and
            ' callers such as Clone and Load can use its members directly. If Nothing is assigned,
            ' the next read quietly creates a fresh default without raising PropertyChanged.
            If _ringmarkerlinesettings Is Nothing Then _ringmarkerlinesettings = New RingMarkerLineDisplaySettings
            Return _ringmarkerlinesettings
        End Get
        Set(value As RingMarkerLineDisplaySettings)
            ' The comparison is by reference. A different instance with identical contents still
            ' replaces the field and raises the event.
            If value Is _ringmarkerlinesettings Then Exit Property
            _ringmarkerlinesettings = value
            OnPropertyChanged(PI_RING_MARKER_LINE_DISPLAY_SETTINGS)
        End Set
    End Property

    'Grid Settings'
    Private _usegridsettings As Boolean
    Public Const PI_USE_RING_SET_GRID_SETTINGS As String = "UseRingSetGridSettings"
    Public Property UseRingSetGridSettings As Boolean
        Get
            Return _usegridsettings
        End Get
        Set(value As Boolean)
            If value = _usegridsettings Then Exit Property
            _usegridsettings = value
            OnPropertyChanged(PI_USE_RING_SET_GRID_SETTINGS)
        End Set
    End Property

    Private _gridsettings As GridDisplaySettings
    Public Const PI_GRID_SETTINGS As String = "GridSettings"
    Public Property GridSettings As GridDisplaySettings
        Get
            ' This is the same lazy creation as the ring marker settings, so GridSettings is never
            ' Nothing when read.
            If _gridsettings Is Nothing Then _gridsettings = New GridDisplaySettings
            Return _gridsettings
        End Get
        Set(value As GridDisplaySettings)
            If value Is _gridsettings Then Exit Property
            _gridsettings = value
            OnPropertyChanged(PI_GRID_SETTINGS)
        End Set
    End Property

    'Adjacent Rings Report Item Display Settings
    Private _adjacentringreportitemdisplaysettings As AdjacentRingsReportItemDisplaySettings
    Public Const PI_ADJACENT_RINGS_SETTINGS As String = "AdjacentRingSettings"
    Public Property AdjacentRingSettings As AdjacentRingsReportItemDisplaySettings
        Get
            Return _adjacentringreportitemdisplaysettings
        End Get
        Set(value As AdjacentRingsReportItemDisplaySettings)
            ' The early exit uses the type's own Equals, so it applies only to a non-Nothing
            ' value. Assigning Nothing always stores it and notifies, even when the field is
            ' already Nothing. Setting Nothing twice raises two events.
            If value IsNot Nothing AndAlso value.Equals(_adjacentringreportitemdisplaysettings) Then Exit Property
            _adjacentringreportitemdisplaysettings = value
            OnPropertyChanged(PI_ADJACENT_RINGS_SETTINGS)
        End Set
    End Property

    'Wireframe Render Settings'
    Private _wireframe_render_settings As WireframeRenderSettings
    Public Const PI_WIREFRAME_RENDER_SETTINGS As String = "WireframeRenderSettings"
    Public Property WireframeRenderSettings As WireframeRenderSettings
        Get
            Return _wireframe_render_settings
        End Get
        Set(value As WireframeRenderSettings)
            ' This follows the same rule as AdjacentRingSettings: Nothing always notifies, and an
            ' equal non-Nothing value is ignored.
            If value IsNot Nothing AndAlso value.Equals(_wireframe_render_settings) Then Exit Property
            _wireframe_render_settings = value
            OnPropertyChanged(PI_WIREFRAME_RENDER_SETTINGS)
        End Set
    End Property

    'Polyline Render Settings'
    Private _polylinerendersettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
    ''' <summary>
    ''' Unlike the other constants, this one has no declared type. It is still only used as the
    ''' property name passed to OnPropertyChanged.
    ''' </summary>
    Public Const PiPolylineRenderSettings = "PolylineRenderSettings"
    Public Property PolylineRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
        Get
            Return _polylinerendersettings
        End Get
        Set(value As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings)
            If value IsNot Nothing AndAlso value.Equals(_polylinerendersettings) Then Exit Property
            _polylinerendersettings = value
            OnPropertyChanged(PiPolylineRenderSettings)
        End Set
    End Property

    'Annotated Point Display Settings'
    Private _annotatedpointdisplaysettings As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
    Public Const PiAnnotatedPointDisplaySettings = "AnnotatedPointDisplaySettings"
    Public Property AnnotatedPointDisplaySettings As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
        Get
            Return _annotatedpointdisplaysettings
        End Get
        Set(value As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings)
            If value IsNot Nothing AndAlso value.Equals(_annotatedpointdisplaysettings) Then Exit Property
            _annotatedpointdisplaysettings = value
            OnPropertyChanged(PiAnnotatedPointDisplaySettings)
        End Set
    End Property

#End Region


#Region "   Clone"

    Public Function Clone() As LongSectionViewItemDisplaySettings
        ' The new instance has no subscribers yet, so the setter notifications below go to no one.
        Dim cp As New LongSectionViewItemDisplaySettings
        With cp
            'Ring Marker Line Settings'
            .UseRingSetRingMarkerLineSettings = UseRingSetRingMarkerLineSettings
            'Grid Settings'
            .UseRingSetGridSettings = UseRingSetGridSettings
            ' These reads go through the lazy getters, so the copy always gets non-Nothing ring
            ' marker and grid settings, even when this instance never created them.
            .RingMarkerLineSettings = RingMarkerLineSettings.Clone
            .GridSettings = GridSettings.Clone
            ' The null-conditional clone keeps an unset optional setting as Nothing in the copy,
            ' instead of throwing.
            .AdjacentRingSettings = AdjacentRingSettings?.Clone
            .WireframeRenderSettings = WireframeRenderSettings?.Clone

            'Polyline Render Settings'
            .PolylineRenderSettings = PolylineRenderSettings?.Clone

            'Annotated Point Display Settings'
            .AnnotatedPointDisplaySettings = AnnotatedPointDisplaySettings?.Clone
        End With
        Return cp
    End Function

    ''' <summary>
    ''' A second function name is needed because Visual Basic cannot overload Clone by return type
    ''' alone. The interface call returns the same typed copy.
    ''' </summary>
    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

#End Region


#Region "   UU_Load"

    ''' <summary>
    ''' Values are loaded into the existing sub-setting instances rather than replacing them, so
    ''' references already handed out keep pointing at the live settings. A sub-setting that is
    ''' still Nothing is set from a copy of the source's instance.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim p = TryCast(item, LongSectionViewItemDisplaySettings)
        ' An argument of any other type, or Nothing, is ignored and leaves every setting
        ' unchanged.
        If p Is Nothing Then Exit Sub
        UseRingSetRingMarkerLineSettings = p.UseRingSetRingMarkerLineSettings
        UseRingSetGridSettings = p.UseRingSetGridSettings
        ' Both getters create instances on demand, so neither side can be Nothing here. The values
        ' are loaded into the existing object rather than replacing it.
        RingMarkerLineSettings.Load(p.RingMarkerLineSettings)
        GridSettings.Load(p.GridSettings)
        ' When the source has no adjacent-ring settings, the target keeps whatever it already had,
        ' and execution jumps past the copy to the wireframe step.
        If p.AdjacentRingSettings Is Nothing Then GoTo loadWireframeSettings
        ' If the target has none, it takes a clone rather than sharing the source's instance. That
        ' way later edits to either object do not leak into the other.
        If AdjacentRingSettings Is Nothing Then AdjacentRingSettings = p.AdjacentRingSettings.Clone Else AdjacentRingSettings.Load(p.AdjacentRingSettings)
loadWireframeSettings:
        ' If both the target and the source are Nothing, the null-conditional clone leaves the
        ' target as Nothing.
        If WireframeRenderSettings Is Nothing Then WireframeRenderSettings = p.WireframeRenderSettings?.Clone Else WireframeRenderSettings.Load(p.WireframeRenderSettings)
        If PolylineRenderSettings Is Nothing Then PolylineRenderSettings = p.PolylineRenderSettings?.Clone Else PolylineRenderSettings.Load(p.PolylineRenderSettings)
        ' This is the same clone-or-load choice as the wireframe settings. It is the last step, so
        ' every earlier setting has already been copied.
        If AnnotatedPointDisplaySettings Is Nothing Then AnnotatedPointDisplaySettings = p.AnnotatedPointDisplaySettings?.Clone Else AnnotatedPointDisplaySettings.Load(p.AnnotatedPointDisplaySettings)
    End Sub

#End Region

End Class
