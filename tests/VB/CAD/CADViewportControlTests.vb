Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports UU_CAD
Imports UUBase.Common.Math.Geometry

Namespace CAD

    ''' <summary>
    ''' These tests check CADViewportControl: meshes and paths added to it appear in its inner
    ''' scene, its camera copies from one control to another, it has the working plane of a top-down
    ''' view, and meshes and paths survive a stream round trip.
    ''' </summary>
    Public Class CADViewportControlTests

        ''' <summary>The 3-D scene inside the control.</summary>
        Private Shared Function Scene(viewport As CADViewportControl) As CADViewportWithOverlay
            ' DirectCast throws if the first child is of another type, so every test relies on the
            ' scene being Controls(0).
            Return DirectCast(viewport.Controls(0), CADViewportWithOverlay)
        End Function

        <Fact>
        Public Sub MeshAndPathAddedToViewportAreFoundAmongItsEntities()
            Using viewport As New CADViewportControl()
                Dim box As New CADMesh(Global.UUBase.Common.Math.Geometry.Mesh.CreateBox(New Point3(0, 0, 0), New Point3(2, 1, 1)), Color.Red)
                Dim path As New CADLinearPath(New List(Of Point3) From {New Point3(0, 0, 0), New Point3(5, 0, 0)}, Color.Blue)
                viewport.CADMeshes.Add(box)
                viewport.CADPaths.Add(path)

                Dim entities = Scene(viewport).Entities
                ' Adding the mesh puts its BlockReference into the scene, and that reference's
                ' EntityData leads back to the CADMesh itself.
                Assert.Contains(box.BlockReference, entities)
                Assert.Same(box, box.BlockReference.EntityData)
                Assert.Contains(path.BlockReference, entities)
                ' Both stand where they were drawn: the scene spans the box and the path.
                entities.UpdateBoundingBox()
                Assert.Equal(New Double() {0, 0, 0}, entities.BoxMin.ToArray().Select(Function(v) System.Math.Round(v, 9)))
                Assert.Equal(New Double() {5, 1, 1}, entities.BoxMax.ToArray().Select(Function(v) System.Math.Round(v, 9)))

                ' Removing the mesh takes out only its reference; the path's reference stays.
                viewport.CADMeshes.Remove(box)
                Assert.DoesNotContain(box.BlockReference, entities)
                Assert.Contains(path.BlockReference, entities)
            End Using
        End Sub

        <Fact>
        Public Sub CameraSetToAViewIsReadBack()
            Using first As New CADViewportControl(), second As New CADViewportControl()
                Dim view = Scene(first).ActiveViewport.Camera
                view.Target = New Point3D(10, 20, 30)
                view.Distance = 250
                view.Rotation = New Quaternion(0, 0, 1, 1)
                view.ZoomFactor = 3

                ' The second control's camera is a separate object from the first view's camera,
                ' and every compared value is copied across.
                second.Camera = first.Camera
                Dim camera = Scene(second).ActiveViewport.Camera
                Assert.NotSame(view, camera)
                Assert.Equal(view.Target, camera.Target)
                Assert.Equal(250.0, camera.Distance)
                Assert.Equal(view.Rotation, camera.Rotation)
                Assert.Equal(view.ProjectionMode, camera.ProjectionMode)
                Assert.Equal(3.0, camera.ZoomFactor)
            End Using
        End Sub

        <Fact>
        Public Sub UnlockedWorkingPlaneOfATopViewLiesAlongWorldXAndY()
            Using viewport As New CADViewportControl(), form As New Form()
                form.Controls.Add(viewport)
                form.Show()
                ' Looking straight down: pitch of a quarter turn.
                Dim view = Scene(viewport).ActiveViewport.Camera
                view.Target = New Point3D(0, 0, 0)
                view.Distance = 100
                view.Rotation = New Quaternion(System.Math.PI / 2, 0, 0)
                viewport.WorkingPlaneLocked = True
                viewport.WorkingPlaneLocked = False

                Dim plane = viewport.WorkingPlane
                ' After rounding to 9 places, U must be exactly world x and V exactly world y.
                Assert.Equal(New Double() {1, 0, 0}, plane.UVector.toDoubles().Select(Function(v) System.Math.Round(v, 9)))
                Assert.Equal(New Double() {0, 1, 0}, plane.VVector.toDoubles().Select(Function(v) System.Math.Round(v, 9)))
            End Using
        End Sub

        <Fact>
        Public Sub MeshWrittenToStreamReadsBackWithItsColourAndStyle()
            Dim box As New CADMesh(Global.UUBase.Common.Math.Geometry.Mesh.CreateBox(New Point3(0, 0, 0), New Point3(2, 1, 1)), Color.FromArgb(200, 10, 20, 30))
            box.ReportStyle.OutlineColor = Color.Green
            Using stream As New IO.MemoryStream()
                ' The mesh is written at the most recent version and then read back from the start
                ' of the same stream.
                box.writeToStream(stream, calmeZo.Aegis.Base.Version.MostRecent)
                stream.Position = 0
                Dim read As New CADMesh(stream)
                Assert.Equal(box.Color, read.Color)
                Assert.Equal(Color.Green.ToArgb(), read.ReportStyle.OutlineColor.ToArgb())
                Assert.Equal(box.points.Length, read.points.Length)
                Assert.True(read.Visible)
                ' The 2 × 1 × 1 box gives a volume of 2, which shows that the points were read
                ' back as well as the count.
                Assert.Equal(2.0, read.Volume, 9)
                ' Reading must stop exactly at the end of the stream, so the reader consumes every
                ' byte that the writer wrote.
                Assert.Equal(stream.Length, stream.Position)
            End Using
        End Sub

        <Fact>
        Public Sub PathWrittenToStreamReadsBackWithItsPointsAndColour()
            ' The path has three points and a colour with alpha 128, so both the point list and a
            ' translucent colour must survive the round trip.
            Dim path As New CADLinearPath(New List(Of Point3) From {New Point3(0, 0, 0), New Point3(5, 1, -2), New Point3(6, 1, -2)}, Color.FromArgb(128, 1, 2, 3))
            Using stream As New IO.MemoryStream()
                path.writeToStream(stream, calmeZo.Aegis.Base.Version.MostRecent)
                stream.Position = 0
                Dim read As New CADLinearPath(stream)
                Assert.Equal(path.points, read.points)
                Assert.Equal(path.color, read.color)
                Assert.Equal(stream.Length, stream.Position)
            End Using
        End Sub

    End Class

End Namespace
