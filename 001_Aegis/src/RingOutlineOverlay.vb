' Builds a ring outline polyline and draws it through a PolylineProjectionRenderer. The renderer
' is rebuilt whenever the settings object or mesh list is replaced, or the current settings raise
' PropertyChanged. The settings setter moves that event handler from the old object to the new
' one. Draw only projects the prepared renderer onto a viewport built from the given one's bounds,
' scale and centre.
Imports UUBase.Common.CADPtr
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering
Imports UUBase.Common.NMath
Imports Aegis.Rendering.Styles

Public Class RingOutlineOverlay

 Private ring As RingEntity

 Private outline_renderer As PolylineProjectionRenderer

 Private settings As RingOutlineOverlayDisplaySettings

 Private mesh_list As AegisMeshList

 Public Sub UpdateProperties(meshes As AegisMeshList, settings As RingOutlineOverlayDisplaySettings)

  ' Both checks compare references. If the settings change, their setter already rebuilds using
  ' the new mesh_list, so update_needed is cleared to avoid a second rebuild.
  Dim update_needed As Boolean = meshes IsNot mesh_list

  mesh_list = meshes

  If settings IsNot Me.settings Then

   RingOutlineOverlaySettings = settings
   update_needed = False
  End If

  If update_needed Then

   UpdateRenderer()
  End If
 End Sub

 Private Sub UpdateRenderer()

 ' With no ring, the renderer is left as it was.
 If ring Is Nothing Then

  Return
 End If

 ' Disabled or missing settings also leave the previous renderer in place. Draw then returns early
 ' when Enabled is false.
 If settings IsNot Nothing AndAlso settings.Enabled Then

  ' The outline geometry is computed here, once per rebuild, from every offset, the meshes and the
  ' trace options. Draw only reprojects it.
  outline_renderer = New PolylineProjectionRenderer(
    RingEntityCalculations.GetRingOutline(ring,
    settings.LeftOffset,
    settings.RightOffset,
    settings.CollarOffset,
    settings.ToeOffset,
    settings.MeasureFrom,
    settings.LeftRightOffsetMode,
    settings.IncludeSlot,
    settings.ExtendToMesh,
    mesh_list,
    settings.MeshTypeToTrace,
    settings.IntersectionLocation,
    settings.LimitToStopeLimit))
  outline_renderer.DisplayStyle = settings.OutlineStyle
 End If
End Sub

 Private Sub settings_PropertyChanged(sender As Object, e As EventArgs)

 UpdateRenderer()
 End Sub

 ''' <summary>
 '''  Gets/Sets the settings used to render this overlay.
 ''' </summary>
 Public Property RingOutlineOverlaySettings As RingOutlineOverlayDisplaySettings
  Get
   Return settings
  End Get
  Set(value As RingOutlineOverlayDisplaySettings)

   If settings IsNot Nothing Then

    ' Unhooking the old settings stops their changes from rebuilding this overlay.
    RemoveHandler settings.PropertyChanged, AddressOf settings_PropertyChanged
   End If

   settings = value

   If settings IsNot Nothing Then

    AddHandler settings.PropertyChanged, AddressOf settings_PropertyChanged
   End If

   UpdateRenderer()
  End Set
 End Property

 ''' <summary>
 '''  Get/Set the fully loaded meshes used for cutting the ring outline off at the mesh.
 ''' </summary>
 Public Property Meshes As AegisMeshList
  Get
   Return mesh_list
  End Get
  Set(value As AegisMeshList)
   If value Is mesh_list Then

    Return
   End If

   mesh_list = value

   UpdateRenderer()
  End Set
 End Property

 <CLSCompliant(False)>
 Public Sub Draw(g As Drawing.Graphics, viewport As Viewport2D, plane As CoordinatePlane3, base_units As Boolean)

  ' RingOutlineOverlaySettings must be set before Draw, because a Nothing value would throw here.
  If Not RingOutlineOverlaySettings.Enabled Then

   Return
  End If

  Dim no_scale_view_port As Viewport

  ' The viewport passed to the renderer is a new one that carries only the screen bounds, scale
  ' and centre of the given viewport.
  no_scale_view_port = New Viewport(viewport.ScreenBounds)
  no_scale_view_port.Scale = viewport.Scale
  no_scale_view_port.Center = viewport.Center

  If outline_renderer IsNot Nothing Then

  outline_renderer.Draw(g, no_scale_view_port, plane, base_units)
 End If
 End Sub
End Class
