Imports UUBase.Common.Math.Geometry

Namespace Rendering

    ''' <summary>
    ''' Takes world points to the 2-D views: a point goes onto the viewing plane (along the plane's
    ''' normal), into the plane's own coordinates (u, v) and through the viewport to the screen.
    ''' </summary>
    Public NotInheritable Class WorldCoordinates

        Private Sub New()
        End Sub

        ''' <summary>The screen point where a world point is drawn.</summary>
        Public Shared Function Project_To_Screen(point As Point3, plane As CoordinatePlane3, viewport As Viewport) As PointF
            Return viewport.Model2DToScreen(plane.World3d_To_Local2d(point))
        End Function

        ''' <summary>The screen polyline where a world polyline is drawn; it stands for the world polyline.</summary>
        Public Shared Function Project_To_Screen(polyline As Polyline, plane As CoordinatePlane3, viewport As Viewport) As PolylineF
            Return New PolylineF(polyline.Points.Select(Function(p) Project_To_Screen(p, plane, viewport)), polyline)
        End Function

        ''' <summary>
        ''' A world point in the frame of the plane: x along uVector, y along vVector, z along the
        ''' normal, all from the plane's origin.
        ''' </summary>
        Public Shared Function To_LocalCoordinateSystem(plane As CoordinatePlane3, point As Point3) As Point3
            Dim d As Vector3 = point - plane.origin
            Return New Point3(d.dotProduct(plane.uVector), d.dotProduct(plane.vVector), d.dotProduct(plane.normal))
        End Function

        ''' <summary>A world point in the frame of the viewing plane (see <see cref="To_LocalCoordinateSystem"/>).</summary>
        Public Shared Function To_ViewingCoordinateSystem(viewing_plane As CoordinatePlane3, point As Point3) As Point3
            Return To_LocalCoordinateSystem(viewing_plane, point)
        End Function

    End Class

    ''' <summary>Takes points of a plane's own frame back to the world.</summary>
    Public NotInheritable Class LocalCoordinates

        Private Sub New()
        End Sub

        ''' <summary>The world point of a point in the frame of the plane (the inverse of WorldCoordinates.To_LocalCoordinateSystem).</summary>
        Public Shared Function To_World(plane As CoordinatePlane3, localPoint As Point3) As Point3
            Return plane.origin + (localPoint.X * plane.uVector + localPoint.Y * plane.vVector + localPoint.Z * plane.normal)
        End Function

    End Class

    ''' <summary>Takes screen points of the 2-D views back to the world.</summary>
    Public NotInheritable Class ScreenCoordinates

        Private Sub New()
        End Sub

        ''' <summary>The world point on the viewing plane that is drawn at a screen point.</summary>
        Public Shared Function To_World(viewport As Viewport, plane As CoordinatePlane3, screen_point As PointF) As Point3
            Dim local = viewport.ScreenTo2DModel(screen_point)
            Return plane.getPointAt(local.X, local.Y)
        End Function

    End Class

End Namespace
