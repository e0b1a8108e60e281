Imports System.IO
Imports UU_IO.DXF
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Namespace Aegis.ImportExport

    ''' <summary>
    ''' The mesh files the import window takes, read by its importers as the import progress window
    ''' runs them (a background worker each), and Surpac strings through the polyline import window.
    ''' </summary>
    Public Class MeshImportTests
        Implements IDisposable

        Private Shared ReadOnly Tetrahedron As New List(Of Point3) From {New Point3(0, 0, 0), New Point3(1, 0, 0), New Point3(0, 1, 0), New Point3(0, 0, 1)}

        Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))

        Private Function TempFile(name As String) As String
            Directory.CreateDirectory(_folder)
            Return Path.Combine(_folder, name)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Directory.Exists(_folder) Then Directory.Delete(_folder, True)
        End Sub

        ''' <summary>Runs the importer to its end; its end is posted back to this thread (whose own context comes back after).</summary>
        Private Shared Sub Run(importer As Global.Aegis.WireframeFileImporter)
            Dim previous = Threading.SynchronizationContext.Current
            TestUIThread.Enter()
            importer.RunWorkerAsync()
            Threading.SynchronizationContext.SetSynchronizationContext(previous)
            Assert.True(TestUIThread.WaitFor(Function() Not importer.IsBusy))
        End Sub

        <Fact>
        Public Sub DxfMeshIsImportedInMetresWithItsLayer()
            Dim file = TempFile("stope.dxf")
            Dim points = Tetrahedron.Select(Function(p) New Geometry.Point3D(p.x, p.y, p.z)).ToList()
            Dim faces As New List(Of Geometry.MeshFace) From {
                New Geometry.MeshFace(New List(Of Integer) From {0, 2, 1}), New Geometry.MeshFace(New List(Of Integer) From {0, 1, 3}),
                New Geometry.MeshFace(New List(Of Integer) From {1, 2, 3}), New Geometry.MeshFace(New List(Of Integer) From {0, 3, 2})}
            ' Written in feet: the import window is told the file's unit, and the mesh comes in metres.
            Call New DXFDocument(New LengthConverter(Length.Unit.m, Length.Unit.ft)).Write(file, New List(Of Geometry.Mesh) From {New Geometry.Mesh("Stope walls", points, faces)})
            Dim importer As New Global.Aegis.DXFMeshFileImporter(file, Length.Unit.Feet)
            Run(importer)
            Dim mesh = importer.AegisMeshes.Single()
            Assert.Equal("Stope walls", mesh.Id)
            Assert.Equal("stope", mesh.GroupName)
            Assert.Equal(4, mesh.triangleIndices.Count)
            For Each p In Tetrahedron
                Assert.Contains(mesh.points, Function(q) q.EffectivelyEquals(p, 0.000001))
            Next
        End Sub

        <Fact>
        Public Sub WireframesExportedAsDatamineAreImportedAgainAsOnePair()
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject = settings.CreateDefaultProject()
            Dim triangles As New List(Of TrianglePointIndexSet) From {
                New TrianglePointIndexSet(0, 2, 1), New TrianglePointIndexSet(0, 1, 3), New TrianglePointIndexSet(1, 2, 3), New TrianglePointIndexSet(0, 3, 2)}
            Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
            Using export As New Global.Aegis.ExportMeshes(settings, Nothing, {New Global.Aegis.AegisMesh(New Mesh(Tetrahedron, triangles), Color.Gray, "Pit")})
                ' The file as the save dialog leaves it, then OK: written in the project's unit (feet), as it is read back.
                export.GetType().GetField("_folderPathName", flags).SetValue(export, TempFile("pit" & Global.Aegis.ProjectConstants.Mesh_DatamineFileExtension))
                export.GetType().GetMethod("OkButton_Click", flags).Invoke(export, {export, EventArgs.Empty})
            End Using
            ' The import window, given the folder's files, lists the points and triangles files as one wireframe.
            Using import As New Global.Aegis.ImportWireframes(settings, Nothing, Directory.GetFiles(_folder).ToList())
                Dim listed = DirectCast(import.GetType().GetField("wireframeImporterList", flags).GetValue(import), ComponentModel.BindingList(Of Global.Aegis.WireframeFileImporter))
                Dim importer = DirectCast(listed.Single(), Global.Aegis.DatamineMeshFileImporter)
                Run(importer)
                Dim mesh = importer.Meshes.Single()
                Assert.Equal(4, mesh.triangleIndices.Count)
                For Each p In Tetrahedron
                    Assert.Contains(mesh.points, Function(q) q.EffectivelyEquals(p, 0.000001))
                Next
            End Using
        End Sub

        <Fact>
        Public Sub DxfFileWithBadRecordGivesNoMesh()
            ' A vertex coordinate that is not a number: the importer keeps no mesh, which the
            ' import progress window reports as a file it could not import.
            Dim file = TempFile("bad.dxf")
            IO.File.WriteAllText(file, String.Join(vbLf, {"0", "SECTION", "2", "ENTITIES", "0", "3DFACE", "8", "Walls",
                "10", "zero", "20", "0", "30", "0", "11", "1", "21", "0", "31", "0", "12", "0", "22", "1", "32", "0", "13", "0", "23", "1", "33", "0",
                "0", "ENDSEC", "0", "EOF"}))
            Dim importer As New Global.Aegis.DXFMeshFileImporter(file, Length.Unit.Meters)
            Run(importer)
            Assert.Null(importer.AegisMeshes)
        End Sub

        <Fact>
        Public Sub SurpacStringsAreImportedIntoTheProjectInOneGroup()
            ' Two strings (number, Y, X, Z); a record of string number 0 ends each.
            Dim file = TempFile("drive.str")
            IO.File.WriteAllLines(file, {"drive,01-Jan-20,,", "1,0,0,0,", "1,10,0,0,", "0,0,0,0,", "2,0,10,0,", "2,10,20,5,", "0,0,0,0,"})
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject = settings.CreateDefaultProject()
            Using form As New Global.Aegis.ImportPolylineForm(settings)
                DirectCast(form.Controls.Find("imperialRadioButton", True).Single(), RadioButton).Checked = False
                ' The files as the file chooser leaves them, then OK.
                Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                form.GetType().GetField("polylineFiles", flags).SetValue(form, New List(Of String) From {file})
                form.GetType().GetMethod("okButton_Click", flags).Invoke(form, {form, EventArgs.Empty})
            End Using
            Dim paths = settings.ActiveProject.CADPaths.OfType(Of Global.Aegis.AegisPath)().ToList()
            Assert.Equal(2, paths.Count)
            Assert.All(paths, Sub(p) Assert.Equal("drive", p.GroupName))
            Assert.True(paths(1).Points.Last().EffectivelyEquals(New Point3(20, 10, 5), 0.000001))
        End Sub

        <Fact>
        Public Sub OkWithNoFileChosenImportsNothing()
            Dim settings As New Global.Aegis.GlobalSettings()
            settings.ActiveProject = settings.CreateDefaultProject()
            Using form As New Global.Aegis.ImportPolylineForm(settings)
                form.GetType().GetMethod("okButton_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})
            End Using
            Assert.Empty(settings.ActiveProject.CADPaths)
        End Sub

    End Class

End Namespace
