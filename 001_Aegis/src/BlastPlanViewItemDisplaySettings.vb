''' <remarks>Based on the Blast Patterns Default Settings that exist in Aegis Database Globals. Now be stored per project</remarks>
Public Class BlastPlanViewItemDisplaySettings
	Implements System.ComponentModel.INotifyPropertyChanged
	Implements UUBase.Common.Core.Interfaces.IBindableObject
	''' <summary>
	''' Raises PropertyChanged with the name it is given. Every setter in this class passes its
	''' matching PI_/Pi constant, so listeners can tell which property changed by comparing against
	''' those constants.
	''' </summary>
	Protected Sub OnPropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
	End Sub

	''' <summary>
	''' If True use RingSet Default Ring Marker Settings
	''' </summary>
	Public Const PI_USE_RING_SET_RING_MARKER_LINE_SETTINGS As String = "UseRingSetRingMarkerLineSettings"
	Public Property UseRingSetRingMarkerLineSettings As Boolean
		Get
			Return m_UseRingSetRingMarkerLineSettings
		End Get
		Set(ByVal value As Boolean)
			' Assigning the value already held returns early, so no PropertyChanged event is
			' raised when nothing actually changes.
			If value = m_UseRingSetRingMarkerLineSettings Then Return
			m_UseRingSetRingMarkerLineSettings = value
			OnPropertyChanged(PI_USE_RING_SET_RING_MARKER_LINE_SETTINGS)
		End Set
	End Property
	Private m_UseRingSetRingMarkerLineSettings As Boolean

	''' <summary>
	''' Default Settings for Ring Marker Lines
	''' </summary>
	Public Const PI_RING_MARKER_LINE_DISPLAY_SETTINGS As String = "RingMarkerLineSettings"
	Public Property RingMarkerLineSettings As RingMarkerLineDisplaySettings
		Get
			' The getter lazily creates a default instance, so it never returns Nothing. Storing
			' Nothing through the setter is allowed, and the next read replaces it with a new
			' default without raising an event.
			If m_RingMarkerLineSettings Is Nothing Then m_RingMarkerLineSettings = New RingMarkerLineDisplaySettings
			Return m_RingMarkerLineSettings
		End Get
		Set(ByVal value As RingMarkerLineDisplaySettings)
			' This is a reference comparison: assigning a different instance with identical
			' contents still counts as a change and raises the event.
			If value Is m_RingMarkerLineSettings Then Return
			m_RingMarkerLineSettings = value
			OnPropertyChanged(PI_RING_MARKER_LINE_DISPLAY_SETTINGS)
		End Set
	End Property
	Private m_RingMarkerLineSettings As RingMarkerLineDisplaySettings


	''' <summary>
	''' If True use RingSet Default Grid Settings
	''' </summary>
	Public Const PI_USE_RING_SET_GRID_SETTINGS As String = "UseRingSetGridSettings"
	Public Property UseRingSetGridSettings As Boolean
		Get
			Return m_UseRingSetGridSettings
		End Get
		Set(ByVal value As Boolean)
			' Works like the ring marker flag: repeated assignments of the same Boolean are
			' ignored and raise no event.
			If value = m_UseRingSetGridSettings Then Return
			m_UseRingSetGridSettings = value
			OnPropertyChanged(PI_USE_RING_SET_GRID_SETTINGS)
		End Set
	End Property
	Private m_UseRingSetGridSettings As Boolean


	''' <summary>
	''' 'Default Grid Settings
	''' </summary>
	Public Const PI_GRID_SETTINGS As String = "GridSettings"
	Public Property GridSettings As GridDisplaySettings
		Get
			' Same lazy creation as RingMarkerLineSettings: reading GridSettings always gives an
			' object, even before anything was assigned or after Nothing was stored.
			If m_GridDisplaySettings Is Nothing Then m_GridDisplaySettings = New GridDisplaySettings
			Return m_GridDisplaySettings
		End Get
		Set(ByVal value As GridDisplaySettings)
			If value Is m_GridDisplaySettings Then Return
			m_GridDisplaySettings = value
			OnPropertyChanged(PI_GRID_SETTINGS)
		End Set
	End Property
	Private m_GridDisplaySettings As GridDisplaySettings


	Public Const PI_WIREFRAME_RENDER_SETTINGS As String = "WireframeRenderSettings"
	Public Property WireframeRenderSettings As WireframeRenderSettings
		Get
			If m_WireframeRenderSettings Is Nothing Then m_WireframeRenderSettings = New WireframeRenderSettings
			Return m_WireframeRenderSettings
		End Get
		Set(ByVal value As WireframeRenderSettings)
			' Unlike the ring marker and grid setters, this setter skips values that are Equal to
			' the current one, not just the same reference. Assigning Nothing always passes this
			' check, so the field is stored and the event is raised.
			If value IsNot Nothing AndAlso value.Equals(m_WireframeRenderSettings) Then Return
			m_WireframeRenderSettings = value
			OnPropertyChanged(PI_WIREFRAME_RENDER_SETTINGS)
		End Set
	End Property
	Private m_WireframeRenderSettings As WireframeRenderSettings

	''' <summary>
	''' 'Default Polyline (Grid, Design, Section etc) Settings
	''' </summary>
	Public Const PiPolylineRenderSettings As String = "PolylineRenderSettings"
	Public Property PolylineRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
		Get
			If m_PolylineRenderSettings Is Nothing Then m_PolylineRenderSettings = New Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
			Return m_PolylineRenderSettings
		End Get
		Set(ByVal value As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings)
			' Same Equals-based check as WireframeRenderSettings, so assigning an equal instance
			' is ignored.
			If value IsNot Nothing AndAlso value.Equals(m_PolylineRenderSettings) Then Return
			m_PolylineRenderSettings = value
			OnPropertyChanged(PiPolylineRenderSettings)
		End Set
	End Property
	Private m_PolylineRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings

	''' <summary>
	''' 'Default Point Settings
	''' </summary>
	Public Const PiAnnotatedPointDisplaySettings As String = "AnnotatedPointDisplaySettings"
	Public Property AnnotatedPointDisplaySettings As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
		Get
			If m_AnnotatedPointDisplaySettings Is Nothing Then m_AnnotatedPointDisplaySettings = New Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
			Return m_AnnotatedPointDisplaySettings
		End Get
		Set(ByVal value As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings)
			' Same Equals-based check as the other render settings, so assigning an equal instance
			' raises no event.
			If value IsNot Nothing AndAlso value.Equals(m_AnnotatedPointDisplaySettings) Then Return
			m_AnnotatedPointDisplaySettings = value
			OnPropertyChanged(PiAnnotatedPointDisplaySettings)
		End Set
	End Property
	Private m_AnnotatedPointDisplaySettings As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings


	''' <summary>
	''' Each value is read through its getter, so a nested object that is still Nothing on the
	''' source is first created as a default and then cloned. The copy is given the result of each
	''' nested Clone call, not the source's own instances. Assigning into the new object raises
	''' PropertyChanged on it, but nothing can be listening yet.
	''' </summary>
	Public Function Clone() As BlastPlanViewItemDisplaySettings
		Dim _v As New BlastPlanViewItemDisplaySettings
		_v.UseRingSetRingMarkerLineSettings = UseRingSetRingMarkerLineSettings
		_v.UseRingSetGridSettings = UseRingSetGridSettings
		_v.RingMarkerLineSettings = RingMarkerLineSettings.Clone
		_v.GridSettings = GridSettings.Clone
		_v.WireframeRenderSettings = WireframeRenderSettings.Clone
		_v.PolylineRenderSettings = PolylineRenderSettings.Clone
		_v.AnnotatedPointDisplaySettings = AnnotatedPointDisplaySettings.Clone
		Return _v
	End Function

	Public Function CloneBindableObject() As UUBase.Common.Core.Interfaces.IBindableObject Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone
		' Implements the interface Clone by delegating to the typed Clone, so both paths produce
		' the same copy.
		Return Clone()
	End Function

	Public Sub Load(ByVal item As UUBase.Common.Core.Interfaces.IBindableObject) Implements UUBase.Common.Core.Interfaces.IBindableObject.Load
		' If item is Nothing or a different type, TryCast returns Nothing and the whole load is
		' silently skipped.
		Dim v = TryCast(item, BlastPlanViewItemDisplaySettings)
		If v IsNot Nothing Then
			UseRingSetRingMarkerLineSettings = v.UseRingSetRingMarkerLineSettings
			UseRingSetGridSettings = v.UseRingSetGridSettings
			' Nested settings are copied into the objects this instance already holds, using their
			' own Load, instead of being swapped for the source's objects. References that other
			' code holds to these nested objects therefore stay valid, and this class raises no
			' PropertyChanged for them; only the two Boolean setters above can raise events here.
			RingMarkerLineSettings.Load(v.RingMarkerLineSettings)
			GridSettings.Load(v.GridSettings)
			WireframeRenderSettings.Load(v.WireframeRenderSettings)
			PolylineRenderSettings.Load(v.PolylineRenderSettings)
			AnnotatedPointDisplaySettings.Load(v.AnnotatedPointDisplaySettings)
		End If
	End Sub

	Public Shared Function DefaultValue() As BlastPlanViewItemDisplaySettings
		' Only four members are set explicitly. The wireframe, polyline and annotated point
		' settings stay Nothing until they are first read, when their getters create defaults.
		' Both flags are False, which matches the field defaults anyway.
		Return New BlastPlanViewItemDisplaySettings With {.RingMarkerLineSettings = New RingMarkerLineDisplaySettings, .GridSettings = New GridDisplaySettings, .UseRingSetRingMarkerLineSettings = False, .UseRingSetGridSettings = False}
	End Function
	''' <summary>
	''' Raised only from OnPropertyChanged, which the setters call after they store a new value.
	''' </summary>
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
End Class
