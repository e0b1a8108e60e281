' Draws the holes of a ringset into a viewport as a scene item, using one of two coloring layers
' picked by Settings.SelectedHoleDrawingMode. Both layers are created lazily on first access and
' share this item's single HolesScreenElement. Each layer reads its own sub-settings object from
' Settings when it is built. Layers already built keep the sub-settings objects they got at that
' time. The blast layer also receives the current Blasts collection when created, and again
' whenever Blasts is reassigned.
Imports Aegis.Rendering
Imports UUBase.Rendering

Public Class RingsetHoles
    Inherits SceneItem
#Region "Properties"

    Private m_ringsetHolesScreenElement As HolesScreenElement
    Property RingsetHolesScreenElement() As HolesScreenElement
        Get
            ' The getter never returns Nothing. Setting Nothing makes the next read build a fresh
            ' element, but layers created earlier keep the element they were given.
            If m_ringsetHolesScreenElement Is Nothing Then m_ringsetHolesScreenElement = New HolesScreenElement()
            Return m_ringsetHolesScreenElement
        End Get
        Set(ByVal value As HolesScreenElement)
            If value IsNot m_ringsetHolesScreenElement Then
                m_ringsetHolesScreenElement = value
            End If
        End Set
    End Property

    Private m_blastCollection As BlastCollection
    Property Blasts() As BlastCollection
        Get
            Return m_blastCollection
        End Get
        Set(ByVal value As BlastCollection)
            If (value IsNot m_blastCollection) Then
                ' The field is set before HolesByBlastLayer is touched. If that access creates the
                ' layer, its initializer already reads the new collection, and the assignment on
                ' the next line then repeats it.
                m_blastCollection = value
                HolesByBlastLayer.Blasts = m_blastCollection
            End If
        End Set
    End Property

    Private m_holesByExplosiveLayer As RingsetHolesColoredByExplosive
    Public ReadOnly Property HolesByExplosiveLayer As RingsetHolesColoredByExplosive
        Get
            ' The Settings getter used here can itself create default settings, so the first
            ' access may build both objects.
            If (m_holesByExplosiveLayer Is Nothing) Then
                m_holesByExplosiveLayer = New RingsetHolesColoredByExplosive With {
                    .Settings = Me.Settings.ColorHolesByExplosiveSettings,
                    .RingsetHolesScreenElement = Me.RingsetHolesScreenElement
                }
            End If
            Return m_holesByExplosiveLayer
        End Get
    End Property

    Private m_holesByBlastLayer As RingsetHolesColoredByMultiBlast
    Public ReadOnly Property HolesByBlastLayer As RingsetHolesColoredByMultiBlast
        Get
            If (m_holesByBlastLayer Is Nothing) Then
                m_holesByBlastLayer = New RingsetHolesColoredByMultiBlast With {
                    .Settings = Me.Settings.MultiBlastHoleDrawingSettings,
                    .RingsetHolesScreenElement = Me.RingsetHolesScreenElement,
                    .Blasts = Me.Blasts
                }
            End If
            Return m_holesByBlastLayer
        End Get
    End Property

    Private m_settings As RingsetHolesDisplaySettings
    Public Property Settings() As RingsetHolesDisplaySettings
        Get
            If (Me.m_settings Is Nothing) Then
                Me.m_settings = New RingsetHolesDisplaySettings
                ' New settings default to Blast mode, so holes are colored by multi-blast unless
                ' the mode is changed.
                Me.m_settings.SelectedHoleDrawingMode = RingsetHolesDisplaySettings.HoleDrawingMode.Blast
            End If
            Return Me.m_settings
        End Get
        Set(ByVal value As RingsetHolesDisplaySettings)
            If value IsNot m_settings Then
                Me.m_settings = value
                ' Invalidates the scene so it redraws with the new settings object. This runs only
                ' when a different instance is assigned.
                OnSceneItemInvalidated()
            End If
        End Set
    End Property

#End Region

#Region "Methods"

    Sub New()
    End Sub

    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal viewport As Viewport, ByVal plane As UUBase.Common.Math.Geometry.CoordinatePlane3, ByVal base_units As Boolean)

        ' Draws nothing without a Graphics, a viewport, or a ringset on the shared screen element.
        If (Not (g Is Nothing)) AndAlso (Not (viewport Is Nothing)) Then
            If (Me.RingsetHolesScreenElement IsNot Nothing AndAlso Me.RingsetHolesScreenElement.Ringset IsNot Nothing) Then
                Dim mode = Me.Settings.SelectedHoleDrawingMode
                ' Only the layer for the current mode is drawn, and it is created here on first
                ' use. A mode value other than Explosive or Blast matches no case and draws
                ' nothing.
                Select Case mode
                    Case RingsetHolesDisplaySettings.HoleDrawingMode.Explosive
                        Me.HolesByExplosiveLayer.Draw(g, viewport, plane, base_units)
                    Case RingsetHolesDisplaySettings.HoleDrawingMode.Blast
                        Me.HolesByBlastLayer.Draw(g, viewport, plane, base_units)
                End Select
            End If
        End If
    End Sub

#End Region

End Class
