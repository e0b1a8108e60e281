' Holds the display options for one ring view item: flags choosing whether designer settings are
' used, a grid overlay choice, and a group of nested settings objects. Each nested object is
' created on first read, so its getter never returns Nothing and callers can use it without a null
' check. Setters raise PropertyChanged, named by the matching PI_/Pi constant, when the new value
' is judged different. That test is a reference check, Object.Equals or value.Equals, depending on
' the property. Clone builds a new instance from each nested object's Clone, Load copies another
' instance into this one in place through the nested objects' Load, and DefaultValue starts from a
' fresh instance and loads default values into it.
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects

Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

''' <summary>
''' Serves both data binding (through PropertyChanged) and the IBindableObject contract, whose Clone
''' and Load members are implemented by CloneBindableObject and Load further down.
''' </summary>
Public Class RingViewItemDisplaySettings
  Implements INotifyPropertyChanged, IBindableObject

#Region " Constructors "

#End Region

#Region " Properties "

  ''' <summary>
  ''' Each PI_ constant is the exact property name passed to OnPropertyChanged, so listeners can
  ''' compare the event's PropertyName against these constants instead of literals.
  ''' </summary>
  Public Const PI_USE_DESIGNER_GRID_DISPLAY_SETTINGS As String = "UseDesignerGridDisplaySettings"
  Dim _UseDesignerGridDisplaySettings As Boolean = False

  Public Property UseDesignerGridDisplaySettings() As Boolean
    Get

      Return (_UseDesignerGridDisplaySettings)

    End Get
    Set(ByVal value As Boolean)

      ' Skips the event when the value is unchanged; for example, setting False while the field is
      ' already False raises nothing.
      If (value <> _UseDesignerGridDisplaySettings) Then

        _UseDesignerGridDisplaySettings = value
        Me.OnPropertyChanged(PI_USE_DESIGNER_GRID_DISPLAY_SETTINGS)

      End If

    End Set
  End Property

  Public Const PI_GRID_LINE_DISPLAY_SETTINGS As String = "GridSettings"
  Dim _GridSettings As GridDisplaySettings

  Public Property GridSettings() As GridDisplaySettings
    Get

      ' Lazy creation happens here without raising PropertyChanged, so the first read silently
      ' installs a default GridDisplaySettings.
      If (_GridSettings Is Nothing) Then

        _GridSettings = New GridDisplaySettings

      End If

      Return (_GridSettings)

    End Get
    Set(ByVal value As GridDisplaySettings)

      ' This is a reference comparison, so assigning a different instance with equal contents
      ' still raises the event. Assigning Nothing clears the field, and the next read creates a
      ' fresh default object.
      If (Not _GridSettings Is value) Then

        _GridSettings = value
        Me.OnPropertyChanged(PI_GRID_LINE_DISPLAY_SETTINGS)

      End If

    End Set
  End Property

  Public Const PI_GRID_OVERLAY_TO_DISPLAY As String = "GridOverlayToDisplay"
  ''' <summary>
  ''' Has no initializer, so it holds the enum's zero value until it is set; DefaultValue sets it to
  ''' None explicitly.
  ''' </summary>
  Dim _GridOverlayToDisplay As SettingsEnumerations.GridType

  Public Property GridOverlayToDisplay() As SettingsEnumerations.GridType
    Get

      Return (_GridOverlayToDisplay)

    End Get
    Set(ByVal value As SettingsEnumerations.GridType)

      If (value <> _GridOverlayToDisplay) Then

        _GridOverlayToDisplay = value
        Me.OnPropertyChanged(PI_GRID_OVERLAY_TO_DISPLAY)

      End If

    End Set
  End Property

  Public Const PI_USE_DESIGNER_PRIMING_POINT_DISPLAY_SETTINGS As String = "UseDesignerPrimingPointDisplaySettings"
  Dim _UseDesignerPrimingPointDisplaySettings As Boolean = False

  Public Property UseDesignerPrimingPointDisplaySettings() As Boolean
    Get

      Return (_UseDesignerPrimingPointDisplaySettings)

    End Get
    Set(ByVal value As Boolean)

      If (value <> _UseDesignerPrimingPointDisplaySettings) Then

        _UseDesignerPrimingPointDisplaySettings = value
        Me.OnPropertyChanged(PI_USE_DESIGNER_PRIMING_POINT_DISPLAY_SETTINGS)

      End If

    End Set
  End Property

  Public Const PI_PRIMING_POINT_DISPLAY_SETTINGS As String = "PrimingPointDisplaySettings"
  Dim _PrimingPointDisplaySettings As RingViewPrimingPointDisplaySettings

  Public Property PrimingPointDisplaySettings() As RingViewPrimingPointDisplaySettings
    Get

      If (_PrimingPointDisplaySettings Is Nothing) Then

        _PrimingPointDisplaySettings = New RingViewPrimingPointDisplaySettings

      End If

      Return (_PrimingPointDisplaySettings)

    End Get
    Set(ByVal value As RingViewPrimingPointDisplaySettings)

      If (Not _PrimingPointDisplaySettings Is value) Then

        _PrimingPointDisplaySettings = value
        Me.OnPropertyChanged(PI_PRIMING_POINT_DISPLAY_SETTINGS)

      End If

    End Set
  End Property

  Public Const PI_ADJACENT_RINGS_SETTINGS As String = "AdjacentRingSettings"
  Dim _AdjacentRingSettings As AdjacentRingsReportItemDisplaySettings

  Public Property AdjacentRingSettings() As AdjacentRingsReportItemDisplaySettings
    Get

      ' Same lazy-creation rule as the other nested settings, written on one line.
      If (_AdjacentRingSettings Is Nothing) Then _AdjacentRingSettings = New AdjacentRingsReportItemDisplaySettings
      Return _AdjacentRingSettings

    End Get
    Set(ByVal value As AdjacentRingsReportItemDisplaySettings)

      ' Object.Equals returns True when both sides are Nothing and otherwise defers to the stored
      ' instance's Equals, so whether an equal-content copy raises the event depends on that
      ' type's Equals.
      If (Not Object.Equals(_AdjacentRingSettings, value)) Then

        _AdjacentRingSettings = value
        Me.OnPropertyChanged(PI_ADJACENT_RINGS_SETTINGS)

      End If

    End Set
  End Property

  Public Const PI_USE_DESIGNER_RING_OUTLINE_OVERLAY_SETTINGS As String = "UseDesignerRingOutlineOverlaySettings"
  Dim _UseDesignerRingOutlineOverlaySettings As Boolean = False

  Public Property UseDesignerRingOutlineOverlaySettings() As Boolean
    Get

      Return (_UseDesignerRingOutlineOverlaySettings)

    End Get
    Set(ByVal value As Boolean)

      If (value <> _UseDesignerRingOutlineOverlaySettings) Then

        _UseDesignerRingOutlineOverlaySettings = value
        Me.OnPropertyChanged(PI_USE_DESIGNER_RING_OUTLINE_OVERLAY_SETTINGS)

      End If

    End Set
  End Property

  Public Const PI_RING_OUTLINE_OVERLAY_SETTINGS As String = "RingOutlineOverlaySettings"
  Dim _RingOutlineOverlaySettings As RingOutlineOverlayDisplaySettings

  Public Property RingOutlineOverlaySettings() As RingOutlineOverlayDisplaySettings
    Get

      If (_RingOutlineOverlaySettings Is Nothing) Then

        _RingOutlineOverlaySettings = New RingOutlineOverlayDisplaySettings

      End If

      Return (_RingOutlineOverlaySettings)

    End Get
    Set(ByVal value As RingOutlineOverlayDisplaySettings)

      If (Not _RingOutlineOverlaySettings Is value) Then

        _RingOutlineOverlaySettings = value
        Me.OnPropertyChanged(PI_RING_OUTLINE_OVERLAY_SETTINGS)

      End If

    End Set
  End Property

  Public Const PI_PIVOT_POINTS_DISPLAY_SETTINGS As String = "PivotPointsDisplaySettings"
  Dim _PivotPointsDisplaySettings As RingViewPivotPointDisplaySettings

  Public Property PivotPointsDisplaySettings() As RingViewPivotPointDisplaySettings
    Get

      If (_PivotPointsDisplaySettings Is Nothing) Then

        ' Created with a False argument; DefaultValue loads from an object built the same way, so
        ' the default and a lazily created instance start alike.
        _PivotPointsDisplaySettings = New RingViewPivotPointDisplaySettings(False)

      End If

      Return (_PivotPointsDisplaySettings)

    End Get
    Set(ByVal value As RingViewPivotPointDisplaySettings)

      If (Not _PivotPointsDisplaySettings Is value) Then

        _PivotPointsDisplaySettings = value
        Me.OnPropertyChanged(PI_PIVOT_POINTS_DISPLAY_SETTINGS)

      End If

    End Set
  End Property

  Public Const PI_REMOTE_DRILLING_DISPLAY_SETTINGS As String = "RemoteDrillingDisplaySettings"
  Dim _RemoteDrillingDisplaySettings As RingViewRemoteDrillingDisplaySettings

  Public Property RemoteDrillingDisplaySettings() As RingViewRemoteDrillingDisplaySettings
    Get

      If (_RemoteDrillingDisplaySettings Is Nothing) Then

        _RemoteDrillingDisplaySettings = New RingViewRemoteDrillingDisplaySettings

      End If

      Return (_RemoteDrillingDisplaySettings)

    End Get
    Set(ByVal value As RingViewRemoteDrillingDisplaySettings)

      ' Same reference test as the other nested setters, written with IsNot.
      If (_RemoteDrillingDisplaySettings IsNot value) Then

        _RemoteDrillingDisplaySettings = value
        Me.OnPropertyChanged(PI_REMOTE_DRILLING_DISPLAY_SETTINGS)

      End If

    End Set
  End Property

  Public Const PI_WIREFRAME_RENDER_SETTINGS As String = "WireframeRenderSettings"
  Dim _WireframeRenderSettings As WireframeRenderSettings

  Public Property WireframeRenderSettings As WireframeRenderSettings
    Get

      If (_WireframeRenderSettings Is Nothing) Then

        _WireframeRenderSettings = New WireframeRenderSettings

      End If

      Return (_WireframeRenderSettings)

    End Get
    Set(ByVal value As WireframeRenderSettings)

      ' Nothing always passes this test, so assigning Nothing stores it and raises the event even
      ' when the field is already Nothing. Otherwise the new value's Equals decides whether the
      ' value changed.
      If (value Is Nothing OrElse Not value.Equals(_WireframeRenderSettings)) Then

        _WireframeRenderSettings = value
        Me.OnPropertyChanged(PI_WIREFRAME_RENDER_SETTINGS)

      End If

    End Set
  End Property


  Public Const PiPolylineRenderSettings = "PolylineRenderSettings"

  Private _polylinesettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings

  Public Property PolylineRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
    Get
      If _polylinesettings Is Nothing Then
        _polylinesettings = New Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings()
      End If

      Return _polylinesettings
    End Get
    Set(value As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings)
      ' Uses the same test as WireframeRenderSettings: Nothing always raises the event, and any
      ' other value is compared with its own Equals.
      If value Is Nothing OrElse Not value.Equals(_polylinesettings) Then
        _polylinesettings = value
        Me.OnPropertyChanged(PiPolylineRenderSettings)
      End If
    End Set
  End Property

#End Region

  Public Const PiAnnotatedPointDisplaySettings = "AnnotatedPointDisplaySettings"
  Dim _annotatedpointdisplaysettings As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
  Public Property AnnotatedPointDisplaySettings As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
    Get
      If _annotatedpointdisplaysettings Is Nothing Then
        _annotatedpointdisplaysettings = New Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings()
      End If
      Return _annotatedpointdisplaysettings
    End Get
    Set(value As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings)
      ' Same test again; a stored Nothing is replaced by a new default on the next read of the
      ' getter.
      If value Is Nothing OrElse Not value.Equals(_annotatedpointdisplaysettings) Then
        _annotatedpointdisplaysettings = value
        Me.OnPropertyChanged(PiAnnotatedPointDisplaySettings)
      End If
    End Set
  End Property

#Region " Methods "

  ''' <summary>
  ''' Every nested value is read through its getter, so a field that is still Nothing becomes a
  ''' default object before it is cloned. The setters on retval do raise PropertyChanged, but
  ''' nothing can have subscribed to the new instance yet. The copy holds the objects returned by
  ''' the nested Clone calls rather than this instance's own objects.
  ''' </summary>
  Public Shadows Function Clone() As RingViewItemDisplaySettings

    Dim retval As New RingViewItemDisplaySettings
    With retval

      .UseDesignerGridDisplaySettings = Me.UseDesignerGridDisplaySettings
      .GridSettings = Me.GridSettings.Clone
      .GridOverlayToDisplay = Me.GridOverlayToDisplay

      .UseDesignerPrimingPointDisplaySettings = Me.UseDesignerPrimingPointDisplaySettings
      .PrimingPointDisplaySettings = Me.PrimingPointDisplaySettings.Clone

      .UseDesignerRingOutlineOverlaySettings = Me.UseDesignerRingOutlineOverlaySettings
      .RingOutlineOverlaySettings = Me.RingOutlineOverlaySettings.Clone

      .PivotPointsDisplaySettings = Me.PivotPointsDisplaySettings.Clone

      .RemoteDrillingDisplaySettings = Me.RemoteDrillingDisplaySettings.Clone

      .AdjacentRingSettings = Me.AdjacentRingSettings.Clone

      .WireframeRenderSettings = Me.WireframeRenderSettings.Clone()

      .PolylineRenderSettings = Me.PolylineRenderSettings.Clone()

      .AnnotatedPointDisplaySettings = Me.AnnotatedPointDisplaySettings.Clone()

    End With

    Return (retval)

  End Function

  ''' <summary>
  ''' Satisfies IBindableObject.Clone under a different name and returns the typed Clone result as
  ''' the interface.
  ''' </summary>
  Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone

    Return (Me.Clone)

  End Function

  ''' <summary>
  ''' If item is Nothing or of another type, TryCast gives Nothing and the method does nothing, with
  ''' no error.
  ''' </summary>
  Public Shadows Sub Load(ByVal item As IBindableObject) Implements IBindableObject.Load

    Dim item_ As RingViewItemDisplaySettings = TryCast(item, RingViewItemDisplaySettings)

    If (Not item_ Is Nothing) Then

      ' Flags go through this instance's setters, so only values that change raise
      ' PropertyChanged. Nested objects are loaded in place, so their identity and any handlers
      ' attached to them are kept, and no PropertyChanged is raised at this level for them.
      With Me

        .UseDesignerGridDisplaySettings = item_.UseDesignerGridDisplaySettings
        ' Both getters create missing objects, so loading works even when either side has never
        ' read its GridSettings.
        .GridSettings.Load(item_.GridSettings)
        .GridOverlayToDisplay = item_.GridOverlayToDisplay

        .UseDesignerPrimingPointDisplaySettings = item_.UseDesignerPrimingPointDisplaySettings
        .PrimingPointDisplaySettings.Load(item_.PrimingPointDisplaySettings)

        .UseDesignerRingOutlineOverlaySettings = item_.UseDesignerRingOutlineOverlaySettings
        .RingOutlineOverlaySettings.Load(item_.RingOutlineOverlaySettings)

        .PivotPointsDisplaySettings.Load(item_.PivotPointsDisplaySettings)

        .AdjacentRingSettings.Load(item_.AdjacentRingSettings)

        .RemoteDrillingDisplaySettings.Load(item_.RemoteDrillingDisplaySettings)

        .WireframeRenderSettings.Load(item_.WireframeRenderSettings)

        .PolylineRenderSettings.Load(item_.PolylineRenderSettings)

        .AnnotatedPointDisplaySettings.Load(item_.AnnotatedPointDisplaySettings)

      End With

    End If

  End Sub

  ''' <summary>
  ''' Only the grid, priming point, ring outline, pivot point and adjacent ring settings are loaded
  ''' here. Remote drilling, wireframe, polyline and annotated point settings are left to their
  ''' getters, which create them with parameterless constructors on first read.
  ''' </summary>
  Public Shared Function DefaultValue() As RingViewItemDisplaySettings

    Dim retval As New RingViewItemDisplaySettings

    With retval

      ' The name DefaulValue_RingView is used as it is declared on GridDisplaySettings.
      .GridSettings.Load(GridDisplaySettings.DefaulValue_RingView)
      .GridOverlayToDisplay = SettingsEnumerations.GridType.None
      ' These flags already default to False, so the assignments confirm the value and raise no
      ' event.
      .UseDesignerGridDisplaySettings = False

      .UseDesignerPrimingPointDisplaySettings = False
      .PrimingPointDisplaySettings.Load(RingViewPrimingPointDisplaySettings.DefaultValue)

      .UseDesignerRingOutlineOverlaySettings = False
      .RingOutlineOverlaySettings.Load(New RingOutlineOverlayDisplaySettings)

      .PivotPointsDisplaySettings.Load(New RingViewPivotPointDisplaySettings(False))

      .AdjacentRingSettings.Load(New AdjacentRingsReportItemDisplaySettings)

    End With

    Return (retval)

  End Function

#End Region

#Region " Interfaces "

  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  ''' <summary>
  ''' Called by every setter after its field is updated, so handlers that read the property back see
  ''' the new value.
  ''' </summary>
  Protected Sub OnPropertyChanged(ByVal propertyName As String)

    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))

  End Sub

#End Region

End Class
