' Holds the display settings for a blast ring view: charge drawing, scale overlay, grid, hole name
' text and hull visibility. Each sub-settings getter creates a default object on first read, so it
' never returns Nothing. Setters do nothing when the value is unchanged and otherwise raise
' PropertyChanged with the property name. Load copies another instance's values into this one's
' existing sub-objects between the update-started and update-ended events, and Clone builds a new
' instance through Load.
Imports System.Drawing
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

Public Class BlastManagementRingViewSettings
    Implements IBindableObject

#Region "PropertyChanged"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter routes through here, passing either a string literal or its matching PI_
    ''' constant.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub
#End Region

    'Display Settings
    Public Event DisplaySettingsUpdateStarted(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised in pairs around Load with a Nothing argument, so listeners can treat the several
    ''' changes made there as one update.
    ''' </summary>
    Public Event DisplaySettingsUpdateEnded(ByVal sender As Object, ByVal e As EventArgs)

    'Hole display modeling settings
    Private m_ChargeDisplaySettings As ChargePolylineDisplaySettings
    Public Const PI_CHARGE_DISPLAY_SETTINGS As String = "ChargeDisplaySettings"
    Public Property ChargeDisplaySettings() As ChargePolylineDisplaySettings
        Get

            ' The default is stored straight into the field, so this first read raises no
            ' PropertyChanged.
            If m_ChargeDisplaySettings Is Nothing Then m_ChargeDisplaySettings = New ChargePolylineDisplaySettings()

            Return m_ChargeDisplaySettings
        End Get
        Set(ByVal Value As ChargePolylineDisplaySettings)

            ' Uses reference identity, so assigning the same instance again raises no event.
            ' Assigning Nothing raises the event, and the next read creates a fresh default.
            If m_ChargeDisplaySettings Is Value Then Exit Property

            m_ChargeDisplaySettings = Value

            OnPropertyChanged("ChargeDisplaySettings")
        End Set
    End Property

    Private m_ScaleSettings As ScaleOverlaySettings
    Public Const PI_SCALE_SETTINGS As String = "ScaleSettings"
    Public Property ScaleSettings() As ScaleOverlaySettings
        Get
            ' Same lazy default as the charge settings, created without raising an event.
            If m_ScaleSettings Is Nothing Then m_ScaleSettings = New ScaleOverlaySettings()

            Return m_ScaleSettings
        End Get
        Set(ByVal Value As ScaleOverlaySettings)
            If Value Is m_ScaleSettings Then Exit Property

            m_ScaleSettings = Value

            OnPropertyChanged("ScaleSettings")
        End Set
    End Property

    'Grid Settings
    Private m_GridDisplaySettings As GridDisplaySettings
    Public Const PI_GRID_DISPLAY_SETTINGS As String = "GridDisplaySettings"
    Public Property GridDisplaySettings() As GridDisplaySettings
        Get
            ' The default grid shows both axes with automatic step size. It is assigned through
            ' the property setter, so the first read raises
            ' PropertyChanged("GridDisplaySettings").
            If Me.m_GridDisplaySettings Is Nothing Then
                Dim l_settings As New GridDisplaySettings
                With l_settings
                    .XAxisDisplaySettings.ShowAxis = True
                    .YAxisDisplaySettings.ShowAxis = True
                    .XAxisDisplaySettings.AutomaticStepSize = True
                    .YAxisDisplaySettings.AutomaticStepSize = True
                End With
                Me.GridDisplaySettings = l_settings
            End If

            Return Me.m_GridDisplaySettings
        End Get
        Set(ByVal Value As GridDisplaySettings)
            ' Object.Equals uses the type's Equals override when one exists, so a different but
            ' equal object is not stored and raises no event.
            If Object.Equals(Value, Me.m_GridDisplaySettings) Then Exit Property

            Me.m_GridDisplaySettings = Value

            OnPropertyChanged("GridDisplaySettings")
        End Set
    End Property

    'Hull settings
    Private m_ShowHull As Boolean = False
    Const PI_SHOW_HULL As String = "ShowHull"
    Public Property ShowHull() As Boolean
        Get
            Return Me.m_ShowHull
        End Get
        Set(ByVal Value As Boolean)
            ' Compares with the current value, so setting False on a new instance raises nothing.
            If Value = Me.ShowHull Then Exit Property

            Me.m_ShowHull = Value
            OnPropertyChanged(PI_SHOW_HULL)
        End Set
    End Property

    Private m_HoleTextSettings As RingHoleNameDisplaySettings
    Public Const PI_HOLE_TEXT_SETTINGS As String = "HoleTextSettings"
    Public Property HoleTextSettings As RingHoleNameDisplaySettings
        Get
            If Me.m_HoleTextSettings Is Nothing Then
                Dim l_settings As New RingHoleNameDisplaySettings()
                ' Goes through the setter, so the first read raises PropertyChanged for
                ' HoleTextSettings.
                Me.HoleTextSettings = l_settings
            End If

            Return Me.m_HoleTextSettings
        End Get
        Set(value As RingHoleNameDisplaySettings)
            If Object.Equals(value, Me.m_HoleTextSettings) Then Exit Property

            Me.m_HoleTextSettings = value
            OnPropertyChanged(PI_HOLE_TEXT_SETTINGS)
        End Set
    End Property

    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Function Clone() As BlastManagementRingViewSettings
        Dim l_clone As New BlastManagementRingViewSettings
        ' Load fills the clone's own lazily created sub-objects rather than sharing this
        ' instance's objects.
        l_clone.Load(Me)

        Return l_clone
    End Function

    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
        Dim l_settings = TryCast(settings, BlastManagementRingViewSettings)
        ' Nothing or an object of another type is ignored, and neither update event is raised.
        If l_settings Is Nothing Then Exit Sub

        RaiseEvent DisplaySettingsUpdateStarted(Me, Nothing)

        ' Sub-objects are updated in place, not replaced, so no PropertyChanged is raised for them
        ' here. Reading either side's getters first creates any missing defaults.
        Me.ChargeDisplaySettings.Load(l_settings.ChargeDisplaySettings)
        Me.ScaleSettings.Load(l_settings.ScaleSettings)
        Me.GridDisplaySettings.Load(l_settings.GridDisplaySettings)
        Me.HoleTextSettings.Load(l_settings.HoleTextSettings)
        Me.ShowHull = l_settings.ShowHull

        RaiseEvent DisplaySettingsUpdateEnded(Me, Nothing)
    End Sub
End Class
