' Holds the display options for a plan view item and reports each change through PropertyChanged
' so that bound views can react. Grid and ring marker line settings are created with defaults on
' first read, so those two getters never return Nothing. The adjacent ring, wireframe, polyline
' and annotated point settings stay Nothing until they are assigned. Clone builds a new instance
' from copies of the nested settings, and Load copies another instance's values into the nested
' objects this one already holds; both also serve the IBindableObject contract.
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles

Public Class PlanViewItemDisplaySettings
    Implements INotifyPropertyChanged

    Implements IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with the name taken from one of the PI_ or Pi constants below, so
    ''' listeners can match on those constants instead of literal strings.
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Builds the grid defaults that the GridSettings getter uses on first read. Both axes are
    ''' shown with an automatic step size and solid lines of width 1 over black; major lines use
    ''' alpha 128 and minor lines alpha 64, so major lines draw about twice as opaque. Labels use
    ''' Arial 10 with LabelRounding 1 applied.
    ''' </summary>
    Private Function GetDefaultGridDisplaySettings() As GridDisplaySettings
        Dim settings As GridDisplaySettings = New GridDisplaySettings()
        settings.XAxisDisplaySettings.AutomaticStepSize = True
        settings.YAxisDisplaySettings.AutomaticStepSize = True
        settings.XAxisDisplaySettings.ShowAxis = True
        settings.YAxisDisplaySettings.ShowAxis = True
        settings.XAxisDisplaySettings.MinorLineStyle = New LineStyle2(Color.FromArgb(64, Color.Black), 1.0!, Drawing2D.DashStyle.Solid)
        settings.XAxisDisplaySettings.MajorLineStyle = New LineStyle2(Color.FromArgb(128, Color.Black), 1.0!, Drawing2D.DashStyle.Solid)
        settings.YAxisDisplaySettings.MinorLineStyle = New LineStyle2(Color.FromArgb(64, Color.Black), 1.0!, Drawing2D.DashStyle.Solid)
        settings.YAxisDisplaySettings.MajorLineStyle = New LineStyle2(Color.FromArgb(128, Color.Black), 1.0!, Drawing2D.DashStyle.Solid)
        With settings
            .XAxisDisplaySettings.LabelTextStyle = New TextStyle() With {.TextFont = New Font("Arial", 10.0!)}
            .YAxisDisplaySettings.LabelTextStyle = New TextStyle() With {.TextFont = New Font("Arial", 10.0!)}
            .XAxisDisplaySettings.LabelRounding = 1
            .YAxisDisplaySettings.LabelRounding = 1
            .XAxisDisplaySettings.ApplyRounding = True
            .YAxisDisplaySettings.ApplyRounding = True
        End With
        Return settings
    End Function

    ''' <summary>
    ''' Supplies the default ring marker line, a solid red line of width 2 with the default marker
    ''' style option, which the RingMarkerLineSettings getter creates lazily.
    ''' </summary>
    Private Function GetDefaultRingMarkerLineDisplaySettings() As RingMarkerLineDisplaySettings
        Return New RingMarkerLineDisplaySettings With {.DefaultRingStyle = New LineStyle2(Color.Red, 2.0!, Drawing2D.DashStyle.Solid), .StyleRingMarker = RingMarkerLineDisplaySettings.StyleRingMarkers.DefaultOption}
    End Function


    ''' <summary>
    ''' Each constant holds a property name for OnPropertyChanged, and NameOf keeps it in step if
    ''' the property is renamed.
    ''' </summary>
    Public Const PI_USE_RING_SET_RING_MARKER_LINE_SETTINGS As String = NameOf(UseRingSetRingMarkerLineSettings)
    Private _useRingSetRingMarkerLineSettings As Boolean

    Public Property UseRingSetRingMarkerLineSettings As Boolean
        Get
            Return _useRingSetRingMarkerLineSettings
        End Get
        Set(value As Boolean)
            ' Assigning the current value again returns early, so PropertyChanged fires only on a
            ' real change.
            If value = _useRingSetRingMarkerLineSettings Then
                Return
            End If

            _useRingSetRingMarkerLineSettings = value
            OnPropertyChanged(PI_USE_RING_SET_RING_MARKER_LINE_SETTINGS)
        End Set
    End Property

    Public Const PI_RING_MARKER_LINE_DISPLAY_SETTINGS As String = NameOf(RingMarkerLineSettings)
    Private _ringMarkerLineDisplaySettings As RingMarkerLineDisplaySettings

    Public Property RingMarkerLineSettings As RingMarkerLineDisplaySettings
        Get
            ' The default is created lazily on first read, so Clone and Load can dereference this
            ' property without a null check. Assigning Nothing later just makes the next read
            ' rebuild the default.
            If _ringMarkerLineDisplaySettings Is Nothing Then
                _ringMarkerLineDisplaySettings = GetDefaultRingMarkerLineDisplaySettings()
            End If

            Return _ringMarkerLineDisplaySettings
        End Get

        Set(value As RingMarkerLineDisplaySettings)
            ' The comparison is by reference, so assigning a different object with equal contents
            ' still raises PropertyChanged.
            If value Is _ringMarkerLineDisplaySettings Then
                Return
            End If

            _ringMarkerLineDisplaySettings = value
            OnPropertyChanged(PI_RING_MARKER_LINE_DISPLAY_SETTINGS)
        End Set
    End Property

    Public Const PI_USE_RING_SET_GRID_SETTINGS As String = NameOf(UseRingSetGridSettings)
    Private _useRingSetGridSettings As Boolean

    Public Property UseRingSetGridSettings As Boolean
        Get
            Return _useRingSetGridSettings
        End Get
        Set(value As Boolean)
            If (value = _useRingSetGridSettings) Then
                Return
            End If

            _useRingSetGridSettings = value
            OnPropertyChanged(PI_USE_RING_SET_GRID_SETTINGS)
        End Set
    End Property

    Public Const PI_GRID_SETTINGS As String = NameOf(GridSettings)
    Private _gridSettings As GridDisplaySettings

    Public Property GridSettings As GridDisplaySettings
        Get
            ' Same lazy default as RingMarkerLineSettings, built by GetDefaultGridDisplaySettings.
            If _gridSettings Is Nothing Then
                _gridSettings = GetDefaultGridDisplaySettings()
            End If

            Return _gridSettings
        End Get
        Set(value As GridDisplaySettings)
            ' Reference comparison, as in RingMarkerLineSettings.
            If value Is _gridSettings Then
                Return
            End If

            _gridSettings = value
            OnPropertyChanged(PI_GRID_SETTINGS)
        End Set
    End Property

    Public Const PI_ADJACENT_RING_SETTINGS As String = NameOf(AdjacentRingSettings)
    Private _adjacentRingSettings As AdjacentRingsReportItemDisplaySettings
    Public Property AdjacentRingSettings As AdjacentRingsReportItemDisplaySettings
        Get
            Return _adjacentRingSettings
        End Get
        Set(value As AdjacentRingsReportItemDisplaySettings)
            ' Unlike the grid and ring marker setters, this one compares with Equals, whose
            ' meaning is defined by AdjacentRingsReportItemDisplaySettings. Assigning Nothing
            ' skips the check and always raises PropertyChanged, even when the field was already
            ' Nothing.
            If value IsNot Nothing Then
                If value.Equals(_adjacentRingSettings) Then
                    Return
                End If
            End If

            _adjacentRingSettings = value
            OnPropertyChanged(PI_ADJACENT_RING_SETTINGS)
        End Set
    End Property

    Public Const PI_WIREFRAME_RENDER_SETTINGS As String = NameOf(WireframeRenderSettings)
    Private _wireframeRenderSettings As WireframeRenderSettings
    Public Property WireframeRenderSettings As WireframeRenderSettings
        Get
            Return _wireframeRenderSettings
        End Get
        Set(value As WireframeRenderSettings)
            ' Uses the same Equals-based check as AdjacentRingSettings. There is no lazy default,
            ' so the getter returns Nothing until a value is set.
            If value IsNot Nothing Then
                If value.Equals(_wireframeRenderSettings) Then
                    Return
                End If
            End If

            _wireframeRenderSettings = value
            OnPropertyChanged(PI_WIREFRAME_RENDER_SETTINGS)
        End Set
    End Property

    Public Const PiPolylineRenderSettings As String = NameOf(PolylineRenderSettings)
    Private _polylineRenderSettings As Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings

    Public Property PolylineRenderSettings As Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
        Get
            Return _polylineRenderSettings
        End Get
        Set(value As Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings)
            ' Same Equals check and Nothing handling as the other nested settings setters.
            If value IsNot Nothing Then
                If value.Equals(_polylineRenderSettings) Then
                    Return
                End If
            End If

            _polylineRenderSettings = value
            OnPropertyChanged(PiPolylineRenderSettings)
        End Set
    End Property

    Public Const PiAnnotatedPointDisplaySettings As String = NameOf(AnnotatedPointDisplaySettings)
    Private _annotatedPointDisplaySettings As Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings

    Public Property AnnotatedPointDisplaySettings As Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
        Get
            Return _annotatedPointDisplaySettings
        End Get
        Set(value As Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings)
            ' Same Equals check and Nothing handling as the other nested settings setters.
            If value IsNot Nothing Then
                If value.Equals(_annotatedPointDisplaySettings) Then
                    Return
                End If
            End If

            _annotatedPointDisplaySettings = value
            OnPropertyChanged(PiAnnotatedPointDisplaySettings)
        End Set
    End Property


    ''' <summary>
    ''' Copies the two flags, then assigns each nested settings object through its own Clone instead
    ''' of sharing the reference. The grid and ring marker getters supply defaults if their fields
    ''' are empty, and the ?. operator on AdjacentRingSettings keeps a Nothing there as Nothing in
    ''' the copy. The setters raise PropertyChanged on the new instance, but nothing has subscribed
    ''' to it yet.
    ''' </summary>
    Public Overloads Function Clone() As PlanViewItemDisplaySettings
        Dim settings As PlanViewItemDisplaySettings = New PlanViewItemDisplaySettings()
        settings.UseRingSetRingMarkerLineSettings = Me.UseRingSetRingMarkerLineSettings
        settings.UseRingSetGridSettings = Me.UseRingSetGridSettings
        settings.RingMarkerLineSettings = Me.RingMarkerLineSettings.Clone()
        settings.GridSettings = Me.GridSettings.Clone()
        settings.AdjacentRingSettings = Me.AdjacentRingSettings?.Clone()
        settings.AnnotatedPointDisplaySettings = Me.AnnotatedPointDisplaySettings.Clone()
        settings.WireframeRenderSettings = Me.WireframeRenderSettings.Clone()
        settings.PolylineRenderSettings = Me.PolylineRenderSettings.Clone()
        settings.AnnotatedPointDisplaySettings = Me.AnnotatedPointDisplaySettings.Clone()
        Return settings
    End Function

    ''' <summary>
    ''' The explicit IBindableObject.Clone forwards to the typed Overloads Clone. The name differs
    ''' because the class already has a public Clone that returns the concrete type.
    ''' </summary>
    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone()
    End Function

    ''' <summary>
    ''' Copies values from another PlanViewItemDisplaySettings into this one. TryCast yields Nothing
    ''' for any other IBindableObject and for Nothing, so such input is ignored.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim settings = TryCast(item, PlanViewItemDisplaySettings)

        If settings Is Nothing Then
            Return
        End If
        ' The flags go through their setters, so PropertyChanged is raised only for flags that
        ' actually change.
        Me.UseRingSetRingMarkerLineSettings = settings.UseRingSetRingMarkerLineSettings
        Me.UseRingSetGridSettings = settings.UseRingSetGridSettings

        ' Nested settings are loaded into the objects this instance already holds instead of being
        ' replaced, so anything bound to those objects keeps its reference. The getters create the
        ' grid and ring marker defaults first if needed.
        Me.RingMarkerLineSettings.Load(settings.RingMarkerLineSettings)
        Me.GridSettings.Load(settings.GridSettings)

        ' If the source's adjacent ring settings are Nothing, this instance's stay unchanged. If
        ' this instance's are Nothing, it receives a clone, since there is no object to Load into.
        If Not settings.AdjacentRingSettings Is Nothing Then
            If Me.AdjacentRingSettings Is Nothing Then
                Me.AdjacentRingSettings = settings.AdjacentRingSettings.Clone()
            Else
                Me.AdjacentRingSettings.Load(settings.AdjacentRingSettings)
            End If
        End If

        ' The wireframe, polyline and annotated point settings are loaded in place the same way,
        ' keeping this instance's existing objects.
        Me.WireframeRenderSettings.Load(settings.WireframeRenderSettings)

        Me.PolylineRenderSettings.Load(settings.PolylineRenderSettings)
        Me.AnnotatedPointDisplaySettings.Load(settings.AnnotatedPointDisplaySettings)
    End Sub

End Class
