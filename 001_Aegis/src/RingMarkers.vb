' Draws ring markers for a ringset onto a 2D graphics surface and reports the area they cover in a
' viewing plane. Draw walks the ring entities of the screen element's ringset. For each ring it
' takes the precomputed screen line, picks a line style from DisplaySettings by the ring's state,
' and adds two arrowed look-direction prongs. CalculateBoundingBox projects calculated hole
' positions, or the points of the ringset's own bounding box, into the plane. ActiveRing is set
' from outside and only read while drawing.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Extensions
Imports UUBase.Common.ObjectStyles
Imports UUBase.Rendering
Imports System.Drawing.Drawing2D
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports Aegis.Rendering
Imports calmeZo.Utilities.Extensions

Public Class RingMarkers
  Inherits SceneItem
  Private m_displaysettings As RingMarkersDisplaySettings
  Public Const PI_DISPLAY_STYLE As String = "DisplaySettings"

  Private m_ringsetScreenElement As RingMarkerScreenElement
  ''' <summary>
  ''' Draw compares this with each ring by reference to pick the selected style; Nothing means no
  ''' ring gets it.
  ''' </summary>
  Private m_ActiveRing As RingEntity


  Public Property DisplaySettings As RingMarkersDisplaySettings
    Get
      ' The first read creates defaults through the setter, so listeners receive a PropertyChanged
      ' notice for DisplaySettings at that moment.
      If m_displaysettings Is Nothing Then Me.DisplaySettings = New RingMarkersDisplaySettings
      Return m_displaysettings
    End Get
    Set(value As RingMarkersDisplaySettings)
      ' Object.Equals falls back to a reference check unless the settings type overrides Equals,
      ' so assigning the same instance raises no event.
      If Not Object.Equals(value, m_displaysettings) Then
        m_displaysettings = value
        OnPropertyChanged("DisplaySettings")
      End If
    End Set

  End Property

  Public Property RingsetScreenElement As RingMarkerScreenElement
    Get
      If m_ringsetScreenElement Is Nothing Then
        ' Created on demand so Draw and the bounding-box code get an element; the setter stores
        ' any value, Nothing included, without a change event, and a later read replaces Nothing
        ' with a new element.
        m_ringsetScreenElement = New RingMarkerScreenElement
      End If
      Return m_ringsetScreenElement
    End Get
    Set(value As RingMarkerScreenElement)
      If Not value Is m_ringsetScreenElement Then
        m_ringsetScreenElement = value

      End If

    End Set
  End Property

  Public WriteOnly Property ActiveRing As RingEntity
    Set(value As RingEntity)
      m_ActiveRing = value
    End Set
  End Property

  Public Overrides Sub Draw(g As System.Drawing.Graphics, viewport As Viewport, plane As CoordinatePlane3, base_units As Boolean)

    ' Every guard must hold or nothing is drawn; Show comes from the base scene item.
    If Show AndAlso Not g Is Nothing AndAlso Not viewport Is Nothing AndAlso Not RingsetScreenElement Is Nothing AndAlso Not RingsetScreenElement.Ringset Is Nothing Then
      For Each cr As RingEntity In RingsetScreenElement.Ringset.RingEntities
        ' Rings are drawn from their precomputed line in RingLines. A missing entry is
        ' skipped.
        If Not RingsetScreenElement.RingLines.ContainsKey(cr) Then
          Continue For
        End If
        Dim markerlines As LineSegmentF = RingsetScreenElement.RingLines(cr)
        ' Styles override in rising priority: unedited is the default, any other edit state
        ' replaces it, surveyed holes replace that, and the selected style wins last when enabled
        ' and this ring is the active one. An edited ring with surveyed holes therefore draws in
        ' the surveyed style.
        Dim linestyle As LineStyle2 = DisplaySettings.UneditedRingStyle.Clone

        If cr.EditState <> RingEntity.EditStates.Unedited Then linestyle = DisplaySettings.EditedRingStyle.Clone
        If cr.ContainsSurveyedHoles Then linestyle = DisplaySettings.SurveyedRingStyle.Clone

        If DisplaySettings.isSelectedRingDisplayedDifferently AndAlso m_ActiveRing Is cr Then linestyle = DisplaySettings.SelectedRingStyle.Clone

        Using linePen As New Pen(linestyle.Color, linestyle.Thickness) With {.DashStyle = linestyle.DashStyle}

          g.DrawSafeLine(linePen, markerlines.P1.X, markerlines.P1.Y, markerlines.P2.X, markerlines.P2.Y)

        End Using

        ' Prong length scales with the viewport: LookDirectionLineScale 2 at viewport scale 10
        ' gives prongs 20 units long, while a scale of 0 collapses them to points.
        Dim length As Double = DisplaySettings.LookDirectionLineScale * viewport.Scale
        ' The offset is perpendicular to the ring line, so both prongs point to the same side.
        Dim directionOfSight As VectorF = markerlines.Vector.Norm.Perp
        Dim offset As VectorF = length * directionOfSight
        ' The start prong sits 5 units back from P2 along the line direction and the end prong 5
        ' units in from P1, so neither prong touches the line's endpoints.
        Dim pronge_point_start As System.Drawing.PointF = markerlines.P2 - 5.0F * markerlines.Vector.Norm
        Dim pronge_point_end As System.Drawing.PointF = markerlines.P1 + 5.0F * markerlines.Vector.Norm

        ' Prongs use a fixed 1-unit pen but keep the ring's colour and dash style; the arrow caps
        ' at each prong's outer end take scale and flatness from the settings.
        Using p As New Pen(linestyle.Color, 1) With {.DashStyle = linestyle.DashStyle}
          g.DrawSafeLine(p, pronge_point_start, pronge_point_start + offset)
          g.DrawSafeLine(p, pronge_point_end, pronge_point_end + offset)
          GDIHelper.AddArrowCap(g, p.Color, pronge_point_start, pronge_point_start + offset, DisplaySettings.LookDirectionArrowScale, DisplaySettings.LookDirectionArrowFlatness, True)
          GDIHelper.AddArrowCap(g, p.Color, pronge_point_end, pronge_point_end + offset, DisplaySettings.LookDirectionArrowScale, DisplaySettings.LookDirectionArrowFlatness, True)
        End Using

      Next
    End If

  End Sub

  Protected Overrides Function CalculateBoundingBox(viewing_plane As CoordinatePlane3) As AxisAlignedBoundingBoxF
    ' Returns Nothing when no viewing plane is given, no points are found, or the box is infinite
    ' or NaN, so callers must handle a missing box.
    Dim aabbf As AxisAlignedBoundingBoxF = Nothing
    If Not viewing_plane Is Nothing Then
      Dim bb As AxisAlignedBoundingBoxF = Nothing
      ' Calculated hole positions are preferred; Nothing falls back to the points of the ringset's
      ' own bounding box, or to an empty list when there is no ringset.
      Dim points As List(Of Point3) = RingsetScreenElement.RingsetHolesScreenElement.GetCalculatedHolePositions()
      If points Is Nothing Then
        If Not RingsetScreenElement.Ringset Is Nothing Then
          points = RingsetScreenElement.Ringset.CalculateAxisAlignedBoundingBox().Points
        Else
          points = New List(Of Point3)
        End If
      End If

      Dim localPoints As New List(Of PointF)
      For Each p3 As Point3 In points
        ' Each world point is brought into the viewing coordinate system before being flattened to
        ' the plane's 2D local coordinates.
        WorldCoordinates.To_ViewingCoordinateSystem(viewing_plane, p3)
        localPoints.Add(viewing_plane.World3d_To_Local2d(p3))
      Next

      If Not localPoints Is Nothing AndAlso localPoints.Count > 0 Then
        bb = New AxisAlignedBoundingBoxF(localPoints)
      End If

      If Not bb Is Nothing AndAlso Not bb.isInfinity() AndAlso Not bb.isNaN() Then
        aabbf = bb
      End If
    End If
    Return aabbf
  End Function
End Class
