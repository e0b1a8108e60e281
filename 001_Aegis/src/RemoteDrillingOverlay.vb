' Draws remote-drilling information for a ring: boundary outlines for the model's offset polygons,
' and cross markers at each hole's remote drilling point. The model and the display settings come
' in through write-only properties. Draw does nothing until both are set. Each polygon's style
' comes from the boundary entry that matches its mesh type. Each marker is drawn by a temporary
' PointFOverlay that shares one settings object.
Imports UUBase.Rendering
Imports UUBase.Rendering.Overlays
Imports UUBase.Common.CADPtr
Imports Aegis.Rendering.Styles
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core
Imports UUBase.Common.ObjectStyles
Imports calmeZo.Utilities.Extensions.SystemGraphics

Public Class RemoteDrillingOverlay

 Inherits Rendering.SceneItem

 Private ring As RingEntity

 Private display_settings As RingViewRemoteDrillingDisplaySettings

 Private remote_drilling_model As RemoteDrillingModel

 Private meshes As AegisMeshList
 <CLSCompliant(False)>
 Public Overrides Sub Draw(g As Drawing.Graphics, viewport As UUBase.Rendering.Viewport, viewing_plane As CoordinatePlane3, base_units As Boolean)

  ' Both fields are assigned only through the write-only properties below, so the overlay stays
  ' blank until the caller supplies them.
  If remote_drilling_model Is Nothing OrElse display_settings Is Nothing Then

   Return
  End If

  ' When both switches are off, this returns before MyBase.Draw, so the base drawing is skipped
  ' too.
  If Not display_settings.ShowBoundaries AndAlso Not display_settings.ShowMarkers Then

   Return
  End If

  MyBase.Draw(g, viewport, viewing_plane, base_units)

  If display_settings.ShowBoundaries Then

   For Each polygon In remote_drilling_model.OffsetPolygons

    ' A polygon is skipped when its mesh type has no boundary entry or that entry is not visible.
    Dim boundary_settings = GetDrillingBoundaryDisplaySettings(polygon.AssociatedMesh.Type)

    If boundary_settings Is Nothing Then

     Continue For
    End If

    If Not boundary_settings.Visible Then

     Continue For
    End If

    Dim line_style As LineStyle2

    ' With UseMeshColor set, only the colour comes from the mesh's report outline. Thickness and
    ' dash style still come from the boundary settings.
    If boundary_settings.UseMeshColor Then

     line_style = New LineStyle2(polygon.AssociatedMesh.ReportStyle.Outline.Color,
     boundary_settings.OutlineStyle.Thickness, boundary_settings.OutlineStyle.DashStyle)
    Else

     line_style = boundary_settings.OutlineStyle
    End If

    BasicObjectDrawer.OutlineComplexPolygon(polygon.Polygon, g, viewport.Matrix, line_style)
   Next
  End If

  If display_settings.ShowMarkers Then

   ' One settings object, built per Draw call, is reused for every hole's marker.
   Dim marker_settings As New PointOverlayDisplaySettings With {
     .CrossLineLength = display_settings.MarkerSize,
     .CrossLineStyle = display_settings.MarkerLineStyle,
     .Visible = True}

   For Each h As Hole In RingEntityAccessors.GetAllHoles(ring)

    Dim pt = remote_drilling_model.GetRemoteDrillingPoint(h)

    ' A hole whose point fails IsValid at this bound gets no marker. The other holes are still
    ' drawn.
    If pt.IsValid(1000000000.0) Then

     Dim overlay As New PointFOverlay With {
       .DisplaySettings = marker_settings,
       .Point = pt}

     overlay.Draw(g, viewing_plane, viewport.Matrix)
    End If
   Next
  End If
 End Sub

 ''' <summary>
 ''' Linear scan that returns the first entry whose MeshClass equals t, so later entries for the
 ''' same class are ignored. Returns Nothing when no entry matches.
 ''' </summary>
 Private Function GetDrillingBoundaryDisplaySettings(t As AegisMesh.MeshType) As RemoteDrillingBoundaryDisplaySettings

  For Each item In display_settings.DrillingBoundaries

   If item.MeshClass = t Then

    Return item
   End If
  Next

  Return Nothing
 End Function

 ''' <summary>
 '''  Gets/Sets the settings used to render this overlay.
 ''' </summary>
 Public WriteOnly Property DisplaySettings As RingViewRemoteDrillingDisplaySettings
  Set(value As RingViewRemoteDrillingDisplaySettings)

   display_settings = value
  End Set
 End Property

 Public WriteOnly Property RemoteDrillingModel As RemoteDrillingModel
  Set(value As RemoteDrillingModel)
   ' Uses Object.Equals, so a value equal to the current model leaves the field unchanged.
   If Not Object.Equals(value, remote_drilling_model) Then

    remote_drilling_model = value
   End If
  End Set
 End Property

 Public WriteOnly Property CADMeshes As AegisMeshList
  Set(value As AegisMeshList)

   ' A reference check: assigning the same list again changes nothing.
   If meshes Is value Then

    Return
   End If

   meshes = value
  End Set
 End Property
End Class
