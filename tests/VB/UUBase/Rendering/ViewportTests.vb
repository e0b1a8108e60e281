Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

Namespace UUBase.RenderingTests

    Public Class ViewportTests

        <Fact>
        Public Sub WorldPointGoesToScreenAndBack()
            ' A ring plane facing north: v runs up.
            Dim plane As New CoordinatePlane3(New Point3(100, 200, 50), Vector3.North)
            Dim viewport As New Viewport(New RectangleF(0, 0, 800, 600)) With {.Scale = 10, .Center = New PointF(5, 2)}

            ' The centre of the viewport, (5, 2) on the plane, is drawn at the middle of the screen.
            Dim middle = WorldCoordinates.Project_To_Screen(plane.getPointAt(5, 2), plane, viewport)
            Assert.Equal(400.0F, middle.X, 3)
            Assert.Equal(300.0F, middle.Y, 3)

            ' One metre further along u is ten pixels to the right; one metre up, ten pixels higher,
            ' wherever the point lies off the plane.
            Dim world = plane.getPointAt(6, 2) + Vector3.Up + 7 * Vector3.North
            Dim above = WorldCoordinates.Project_To_Screen(world, plane, viewport)
            Assert.Equal(410.0F, above.X, 3)
            Assert.Equal(290.0F, above.Y, 3)

            ' The same through the viewport's matrix.
            Dim pts = {plane.World3d_To_Local2d(world)}
            viewport.Matrix.TransformPoints(pts)
            Assert.Equal(above.X, pts(0).X, 3)
            Assert.Equal(above.Y, pts(0).Y, 3)

            ' Back from the screen, the point lands on the plane where it was drawn.
            Dim back = ScreenCoordinates.To_World(viewport, plane, above)
            Assert.True(back.EffectivelyEquals(plane.project(world), 0.0001))

            ' A copy draws the same way until its scale changes, and reports the change.
            Dim copy = viewport.Clone()
            Assert.True(Viewport.Equals(copy, viewport))
            Dim changed As String = Nothing
            AddHandler copy.PropertyChanged, Sub(s, e) changed = e.PropertyName
            copy.Scale = 20
            Assert.Equal(ViewportProperties.ScaleProperty, changed)
            Assert.False(copy.Equals(viewport))

            ' Margins shrink the display rectangle the centre is drawn in the middle of.
            copy.Margin = New Printing.Margins(0, 0, 0, 100)
            Assert.Equal(ViewportProperties.DisplayRectangleProperty, changed)
            Assert.Equal(New RectangleF(0, 0, 800, 500), copy.DisplayRectangle)
            Assert.Equal(250.0F, WorldCoordinates.Project_To_Screen(plane.getPointAt(5, 2), plane, copy).Y, 3)
        End Sub

    End Class

End Namespace
