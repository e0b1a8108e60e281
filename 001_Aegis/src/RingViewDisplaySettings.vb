' Holds the ring view's display options as a tree of child settings objects plus one grid-type
' choice, and reports changes through PropertyChanged for binding. Each object-valued property is
' created on first read, so callers do not receive Nothing from a getter. Each setter stores the
' new value and raises PropertyChanged with the property's name only when the value differs. Clone
' builds an empty instance and calls Load. Load copies state into the existing child objects
' through each child's own Load instead of swapping references, so GridOverlayToDisplay is the
' only property that goes through a setter during a copy.
Imports System.ComponentModel
Imports Aegis.Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions
Imports UUBase.Common.Core.Interfaces

Public Class RingViewDisplaySettings : Implements INotifyPropertyChanged : Implements IBindableObject


#Region "Events"

    ''' <summary>
    ''' Listeners receive the property name as text and can compare it against the PI_ constants,
    ''' whose values equal the literals the setters pass.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#End Region


#Region "Protected Methods"

    ''' <summary>
    ''' The name is passed through unchecked, so when a property is renamed, the literal in its
    ''' setter and its PI_ constant must be edited together.
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region


#Region "Public Properties"

    Private m_PrimingPointDisplaySettings As RingViewPrimingPointDisplaySettings
    ''' <summary>
    ''' Each PI_ constant gives outside code the property name without repeating the string.
    ''' </summary>
    Public Const PI_PRIMING_POINT_DISPLAY_SETTINGS As String = "PrimingPointDisplaySettings"
    Public Property PrimingPointDisplaySettings() As RingViewPrimingPointDisplaySettings
        Get
            ' The default comes from RingViewPrimingPointDisplaySettings.DefaultValue() rather
            ' than a plain constructor. Assigning Nothing through the setter makes the next read
            ' build a fresh default.
            If m_PrimingPointDisplaySettings Is Nothing Then m_PrimingPointDisplaySettings = RingViewPrimingPointDisplaySettings.DefaultValue()
            Return m_PrimingPointDisplaySettings
        End Get
        Set(ByVal value As RingViewPrimingPointDisplaySettings)
            ' References are compared, so assigning the same instance is silent. A different
            ' instance with equal contents still replaces the field and raises PropertyChanged.
            If value Is m_PrimingPointDisplaySettings Then Return
            m_PrimingPointDisplaySettings = value
            OnPropertyChanged("PrimingPointDisplaySettings")
        End Set
    End Property

    Private m_RingOutlineOverlayDisplaySettings As RingOutlineOverlayDisplaySettings
    Public Const PI_RING_OUTLINE_OVERLAY_DISPLAY_SETTINGS As String = "RingOutlineOverlayDisplaySettings"
    Public Property RingOutlineOverlayDisplaySettings() As RingOutlineOverlayDisplaySettings
        Get
            ' The remaining object getters build their defaults with parameterless constructors
            ' and follow the same Nothing-then-create rule.
            If m_RingOutlineOverlayDisplaySettings Is Nothing Then m_RingOutlineOverlayDisplaySettings = New RingOutlineOverlayDisplaySettings()
            Return m_RingOutlineOverlayDisplaySettings
        End Get
        Set(ByVal value As RingOutlineOverlayDisplaySettings)
            If m_RingOutlineOverlayDisplaySettings Is value Then Return
            m_RingOutlineOverlayDisplaySettings = value
            OnPropertyChanged("RingOutlineOverlayDisplaySettings")
        End Set
    End Property

    Private m_GridDisplaySettings As GridDisplaySettings
    ''' <summary>
    ''' The constant is named for grid lines, but its value is "GridDisplaySettings", the same text
    ''' the setter raises.
    ''' </summary>
    Public Const PI_GRID_LINE_DISPLAY_SETTINGS As String = "GridDisplaySettings"
    Public Property GridDisplaySettings() As GridDisplaySettings
        Get
            If m_GridDisplaySettings Is Nothing Then m_GridDisplaySettings = New GridDisplaySettings()
            Return m_GridDisplaySettings
        End Get
        Set(ByVal value As GridDisplaySettings)
            If m_GridDisplaySettings Is value Then Return
            m_GridDisplaySettings = value
            OnPropertyChanged("GridDisplaySettings")
        End Set
    End Property

    ''' <summary>
    ''' This value is not lazily created: until it is set, it holds the GridType enum's zero value.
    ''' </summary>
    Private m_GridOverlayToDisplay As SettingsEnumerations.GridType
    Public Const PI_GRID_OVERLAY_TO_DISPLAY As String = "GridOverlayToDisplay"
    Public Property GridOverlayToDisplay() As SettingsEnumerations.GridType
        Get
            Return m_GridOverlayToDisplay
        End Get
        Set(ByVal value As SettingsEnumerations.GridType)
            ' Enum values compare by value, so setting the current choice again raises nothing.
            If value = m_GridOverlayToDisplay Then Return
            m_GridOverlayToDisplay = value
            OnPropertyChanged("GridOverlayToDisplay")
        End Set
    End Property

    Private m_ToeCircleOverlayDisplaySettings As CircleOverlayDisplaySettings
    Public Const PI_TOE_CIRCLE_OVERLAY_DISPLAY_SETTINGS As String = "ToeCircleOverlayDisplaySettings"
    ''' <summary>
    ''' Created on first read without raising PropertyChanged.
    ''' </summary>
    Public Property ToeCircleOverlayDisplaySettings() As CircleOverlayDisplaySettings
        Get
            If m_ToeCircleOverlayDisplaySettings Is Nothing Then m_ToeCircleOverlayDisplaySettings = New CircleOverlayDisplaySettings()
            Return m_ToeCircleOverlayDisplaySettings
        End Get
        Set(ByVal value As CircleOverlayDisplaySettings)
            ' This calls the shared Object.Equals(a, b). The same reference, or both Nothing,
            ' returns early. Otherwise the result comes from CircleOverlayDisplaySettings' own
            ' Equals, so an instance that compares equal is not stored and raises nothing.
            If Equals(value, m_ToeCircleOverlayDisplaySettings) Then Return
            m_ToeCircleOverlayDisplaySettings = value
            OnPropertyChanged("ToeCircleOverlayDisplaySettings")
        End Set
    End Property

    Private m_CollarCircleOverlayDisplaySettings As CircleOverlayDisplaySettings
    Public Const PI_COLLAR_CIRCLE_OVERLAY_DISPLAY_SETTINGS As String = "CollarCircleOverlayDisplaySettings"
    Public Property CollarCircleOverlayDisplaySettings() As CircleOverlayDisplaySettings
        Get
            If m_CollarCircleOverlayDisplaySettings Is Nothing Then m_CollarCircleOverlayDisplaySettings = New CircleOverlayDisplaySettings()
            Return m_CollarCircleOverlayDisplaySettings
        End Get
        Set(ByVal value As CircleOverlayDisplaySettings)
            ' This is the same Object.Equals check as the toe circle setter.
            If Equals(value, m_CollarCircleOverlayDisplaySettings) Then Return
            m_CollarCircleOverlayDisplaySettings = value
            OnPropertyChanged("CollarCircleOverlayDisplaySettings")
        End Set
    End Property

    Private m_OverlayPointsDisplaySettings As OverlayPointsDisplaySettings
    Public Const PI_OVERLAY_POINTS_DISPLAY_SETTINGS As String = "OverlayPointsDisplaySettings"
    Public Property OverlayPointsDisplaySettings() As OverlayPointsDisplaySettings
        Get
            If m_OverlayPointsDisplaySettings Is Nothing Then m_OverlayPointsDisplaySettings = New OverlayPointsDisplaySettings()
            Return m_OverlayPointsDisplaySettings
        End Get
        Set(ByVal value As OverlayPointsDisplaySettings)
            ' This is the same Object.Equals check as the circle setters, applied to
            ' OverlayPointsDisplaySettings.
            If Equals(value, m_OverlayPointsDisplaySettings) Then Return
            m_OverlayPointsDisplaySettings = value
            OnPropertyChanged("OverlayPointsDisplaySettings")
        End Set
    End Property

    Private m_RemoteDrillingDisplaySettings As RingViewRemoteDrillingDisplaySettings
    Public Const PI_REMOTE_DRILLING_DISPLAY_SETTINGS As String = "RemoteDrillingDisplaySettings"
    Public Property RemoteDrillingDisplaySettings() As RingViewRemoteDrillingDisplaySettings
        Get
            If m_RemoteDrillingDisplaySettings Is Nothing Then m_RemoteDrillingDisplaySettings = New RingViewRemoteDrillingDisplaySettings()
            Return m_RemoteDrillingDisplaySettings
        End Get
        Set(ByVal value As RingViewRemoteDrillingDisplaySettings)
            If m_RemoteDrillingDisplaySettings Is value Then Return
            m_RemoteDrillingDisplaySettings = value
            OnPropertyChanged("RemoteDrillingDisplaySettings")
        End Set
    End Property

    Private m_RemoteDrillingSettings As RemoteDrillingSettings
    Public Const PI_REMOTE_DRILLING_SETTINGS As String = "RemoteDrillingSettings"
    Public Property RemoteDrillingSettings() As RemoteDrillingSettings
        Get
            If m_RemoteDrillingSettings Is Nothing Then m_RemoteDrillingSettings = New RemoteDrillingSettings()
            Return m_RemoteDrillingSettings
        End Get
        Set(ByVal value As RemoteDrillingSettings)
            If m_RemoteDrillingSettings Is value Then Return
            m_RemoteDrillingSettings = value
            OnPropertyChanged("RemoteDrillingSettings")
        End Set
    End Property

    ''' <summary>
    ''' Created on first read without raising PropertyChanged.
    ''' </summary>
    Private m_BacksightPointSettings As RingViewBacksightPointSettings
    Public Const PI_BACK_SIGHT_POINT_SETTINGS As String = "BacksightPointSettings"
    Public Property BacksightPointSettings() As RingViewBacksightPointSettings
        Get
            If m_BacksightPointSettings Is Nothing Then m_BacksightPointSettings = New RingViewBacksightPointSettings()
            Return m_BacksightPointSettings
        End Get
        Set(ByVal value As RingViewBacksightPointSettings)
            If value Is m_BacksightPointSettings Then Return
            m_BacksightPointSettings = value
            OnPropertyChanged("BacksightPointSettings")
        End Set
    End Property

    Private m_RingGlyphDisplaySettings As RingGlyphDisplaySettings
    Public Const PI_RING_GLYPH_DISPLAY_SETTINGS As String = "RingGlyphDisplaySettings"
    Public Property RingGlyphDisplaySettings() As RingGlyphDisplaySettings
        Get
            If m_RingGlyphDisplaySettings Is Nothing Then m_RingGlyphDisplaySettings = New RingGlyphDisplaySettings()
            Return m_RingGlyphDisplaySettings
        End Get
        Set(ByVal value As RingGlyphDisplaySettings)
            If value Is m_RingGlyphDisplaySettings Then Return
            m_RingGlyphDisplaySettings = value
            OnPropertyChanged("RingGlyphDisplaySettings")
        End Set
    End Property

#End Region


#Region "Public Methods"

    ''' <summary>
    ''' The new instance starts with every field Nothing. Load then reads each child through its
    ''' getter, which creates an object that receives the source's values, so the copy's children
    ''' are its own objects and not the source's references.
    ''' </summary>
    Public Function Clone() As RingViewDisplaySettings
        Dim toReturn = New RingViewDisplaySettings()
        toReturn.Load(Me)
        Return toReturn
    End Function

    ''' <summary>
    ''' This is the interface form of Clone for code that handles IBindableObject generically; the
    ''' result is still a RingViewDisplaySettings.
    ''' </summary>
    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function


    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        ' An item that is not a RingViewDisplaySettings, including Nothing, leaves this object
        ' unchanged and raises no error.
        Dim __inputItem = TryCast(item, RingViewDisplaySettings)
        If __inputItem Is Nothing Then Return
        ' Each getter call on both sides creates missing children first, so a source whose
        ' children were never read still yields defaults. Loading in place keeps the child
        ' references that listeners or bindings already hold.
        GridDisplaySettings.Load(__inputItem.GridDisplaySettings)
        ' This is the only assignment made through a setter here, so it is the only
        ' PropertyChanged this class raises during Load, and it is raised only when the grid type
        ' differs.
        GridOverlayToDisplay = __inputItem.GridOverlayToDisplay
        RingOutlineOverlayDisplaySettings.Load(__inputItem.RingOutlineOverlayDisplaySettings)
        ToeCircleOverlayDisplaySettings.Load(__inputItem.ToeCircleOverlayDisplaySettings)
        CollarCircleOverlayDisplaySettings.Load(__inputItem.CollarCircleOverlayDisplaySettings)
        PrimingPointDisplaySettings.Load(__inputItem.PrimingPointDisplaySettings)
        OverlayPointsDisplaySettings.Load(__inputItem.OverlayPointsDisplaySettings)
        RemoteDrillingSettings.Load(__inputItem.RemoteDrillingSettings)
        RemoteDrillingDisplaySettings.Load(__inputItem.RemoteDrillingDisplaySettings)
        BacksightPointSettings.Load(__inputItem.BacksightPointSettings)
        RingGlyphDisplaySettings.Load(__inputItem.RingGlyphDisplaySettings)
    End Sub

#End Region

End Class
