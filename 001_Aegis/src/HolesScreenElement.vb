Imports System.ComponentModel
Imports Aegis.Rendering
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

''' <summary>
''' Where the holes of a ring set are drawn on the screen: one ScreenHole per hole (Nothing for a
''' hole that misses the viewing plane), placed as Settings.HolePositionMode asks: at the holes' true
''' crossings of the plane, relative to the ring marker line with slot holes at their true places, or
''' relative to the ring marker line. Recalculated when the plane, the viewport, the ring set, its
''' geometry or the settings change.
''' </summary>
Public Class HolesScreenElement
    Inherits ScreenPositionObject

    Private ReadOnly _truePositions As New RealisticHolesPositions
    Private ReadOnly _trueSlotPositions As New RingsetHolesScreenElementWithTruePositionedSlotHoles
    Private ReadOnly _relativePositions As New RelativeHolesPositions
    Private _changed As Boolean = True
    ''' <summary>The holes drawn as unavailable, cached by derived elements until their inputs change.</summary>
    Protected _cachedUnavailableHoles As List(Of Hole)

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Properties "

    Private _ringset As RingSet
    Public Property Ringset As RingSet
        Get
            Return _ringset
        End Get
        Set(value As RingSet)
            If value Is _ringset Then Return
            If _ringset IsNot Nothing Then
                RemoveHandler _ringset.GeometryChange, AddressOf OnRingsetGeometryChange
            End If
            _ringset = value
            If _ringset IsNot Nothing Then
                AddHandler _ringset.GeometryChange, AddressOf OnRingsetGeometryChange
            End If
            _changed = True
            _cachedUnavailableHoles = Nothing
            OnPropertyChanged(NameOf(Ringset))
        End Set
    End Property

    Private _settings As HolesPositioningSettings
    Public Property Settings As HolesPositioningSettings
        Get
            If _settings Is Nothing Then Me.Settings = New HolesPositioningSettings()
            Return _settings
        End Get
        Set(value As HolesPositioningSettings)
            If value Is _settings Then Return
            If _settings IsNot Nothing Then RemoveHandler _settings.PropertyChanged, AddressOf OnSettingsPropertyChanged
            _settings = value
            If _settings IsNot Nothing Then AddHandler _settings.PropertyChanged, AddressOf OnSettingsPropertyChanged
            _changed = True
            OnPropertyChanged(NameOf(Settings))
        End Set
    End Property

    Private _holeCenters As Dictionary(Of Hole, ScreenHole)
    Public Property HoleCenters As Dictionary(Of Hole, ScreenHole)
        Get
            If _holeCenters Is Nothing Then _holeCenters = New Dictionary(Of Hole, ScreenHole)
            Return _holeCenters
        End Get
        Protected Set(value As Dictionary(Of Hole, ScreenHole))
            _holeCenters = If(value, New Dictionary(Of Hole, ScreenHole))
            OnPropertyChanged(NameOf(HoleCenters))
        End Set
    End Property

    ''' <summary>The relative placement, which also gives the ring marker lines the relative holes sit on.</summary>
    Public ReadOnly Property RelativeHoleScreenPosition As RelativeHolesPositions
        Get
            Return _relativePositions
        End Get
    End Property

#End Region

#Region " Screen position "

    Protected Overrides Function NeedRecalculating(viewport As Viewport, plane As CoordinatePlane3) As Boolean
        Dim changed = _changed OrElse _holeCenters Is Nothing OrElse isPlaneChanged(plane) OrElse isViewportChanged(viewport)
        _changed = False
        Return changed
    End Function

    Protected Overrides Sub UpdateScreenPosition()
        If Ringset Is Nothing OrElse _plane Is Nothing OrElse _viewport Is Nothing Then
            HoleCenters.Clear()
            Exit Sub
        End If

        HoleCenters = GetUpdatedHoleCenters()
    End Sub

    ''' <summary>The holes' screen positions in the mode the settings ask for, on the cached plane and viewport.</summary>
    Protected Function GetUpdatedHoleCenters() As Dictionary(Of Hole, ScreenHole)
        If Ringset Is Nothing OrElse _plane Is Nothing OrElse _viewport Is Nothing Then Return New Dictionary(Of Hole, ScreenHole)
        Select Case Settings.HolePositionMode
            Case HolesPositioningSettings.PositioningType.RelativeHoles
                Return If(_relativePositions.GetScreenPosition(Ringset, _plane, _viewport, Settings), New Dictionary(Of Hole, ScreenHole))
            Case HolesPositioningSettings.PositioningType.RelativeWithTrueSlot
                Return _trueSlotPositions.GetScreenPosition(Ringset, _plane, _viewport, CSng(Settings.HoleScale), CSng(Settings.SlotHoleScale))
            Case Else
                Return _truePositions.GetScreenPosition(Ringset, _plane, _viewport)
        End Select
    End Function

    ''' <summary>The world points the holes were last placed at, in the current mode; Nothing when none is.</summary>
    Public Function GetCalculatedHolePositions() As List(Of Point3)
        If _holeCenters Is Nothing OrElse _holeCenters.Count = 0 Then Return Nothing
        Select Case Settings.HolePositionMode
            Case HolesPositioningSettings.PositioningType.RelativeHoles
                Return _relativePositions.GetCalculatedHolePositions()
            Case HolesPositioningSettings.PositioningType.RelativeWithTrueSlot
                Return _trueSlotPositions.GetCalculatedHolePositions()
            Case Else
                Return _truePositions.GetCalculatedHolePositions()
        End Select
    End Function

    ''' <summary>The holes drawn as unavailable; here none.</summary>
    Public Overridable Function GetUnavailableHoles() As List(Of Hole)
        Return New List(Of Hole)()
    End Function

#End Region

#Region " Handlers "

    Private Sub OnRingsetGeometryChange(sender As Object, e As RingSetEventArgs)
        _changed = True
        _cachedUnavailableHoles = Nothing
        OnPropertyChanged(NameOf(Ringset))
    End Sub

    Private Sub OnSettingsPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        _changed = True
        OnPropertyChanged(NameOf(Settings))
    End Sub

#End Region

End Class
