Imports System.IO
Imports System.Xml.Linq
Imports UU_IO.DXF
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports AegisProject = Aegis.Project

Namespace Aegis.ImportExport

    ''' <summary>
    ''' A ring set's holes exported through the program's own exporters as the main window's handlers
    ''' call them (the IREDES export window run to its OK, the holes exporter given the chosen file
    ''' name), and read back: the drill plans as XML (the program has no reader of its own for them),
    ''' the DXF file by the DXF reader the wireframe import uses.
    ''' </summary>
    Public Class ExportTests

        Shared Sub New()
            Global.Aegis.Scenario.DEFAULT_PREFIX = "Scenario"
        End Sub

        Private Shared Function TempFile(name As String) As String
            Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(folder)
            Return Path.Combine(folder, name)
        End Function

        ''' <summary>A ring of three holes 10 m long, fanned in the plane y = constant, drilled from a pivot below them.</summary>
        Private Shared Function NewRing(id As String, y As Double) As Ring
            Dim ring As New Ring(id) With {.plane = New Plane3(New Point3(0, y, 0), New Vector3(0, 1, 0))}
            For i As Integer = 0 To 2
                ring.Holes.Add(New Hole("H" & (i + 1), New Polyline({New Point3(i * 2.0, y, 0), New Point3(i * 3.0, y, 10)}), 0.045))
            Next
            ring.PivotPoints.Add(New Point3(0, y, -1.5))
            Return ring
        End Function

        ''' <summary>A project whose active scenario holds one ring set of two rings, with a drill rig.</summary>
        Private Shared Function NewProjectWithRingSet(ByRef ringSet As Global.Aegis.RingSet) As AegisProject
            Dim project As New AegisProject()
            Dim line As New Global.Aegis.AegisPath({New Point3(0, -1, 0), New Point3(0, 10, 0)}, Color.Black, "Drive", "")
            ringSet = New Global.Aegis.RingSet("Stope 1", Global.Aegis.RingSet.SourceType.Generated, String.Empty, line, New DrillRig("R", "Rig", 1.8, 20, 1.6))
            project.ActiveScenario.RingSets.Add(ringSet)
            Dim entities = {New Global.Aegis.RingEntity(ringSet, NewRing("R1", 0)), New Global.Aegis.RingEntity(ringSet, NewRing("R2", 3))}
            Call New Global.Aegis.AddRingsToRingsetCommand(entities, ringSet).Execute()
            Return project
        End Function

        <Fact>
        Public Sub RingsExportedToIredesDrillPlansReadBackWithTheirCollarsAndToes()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            NewProjectWithRingSet(ringSet)
            Dim folder = Path.GetDirectoryName(TempFile("x"))
            Try
                ' As the ring-set handler does: its rings gathered into an IREDES stope for the export window,
                ' which writes one drill plan per ring checked to the folder given when OK is pressed.
                Dim settings As New Global.Aegis.GlobalSettings() With {.ActiveProject = ringSet.Scenario.Project}
                Dim stope As New Global.IREDES.Core.Stope(ringSet.ID) With {
                    .Drill = New Global.IREDES.Core.Drill(ringSet.Drill.Manufacturer, ringSet.Drill.ID, CType(ringSet.Drill.IREDESTransformation, Global.IREDES.Core.Ring.Transformation))}
                For Each re In ringSet.RingEntities
                    stope.Rings.Add(Global.Aegis.RingEntityExtensions.ToIREDESRing(re))
                Next
                Using form As New Global.Aegis.UI.IREDESOutput(New List(Of Global.IREDES.Core.Stope) From {stope}, Color.White, Color.White, settings)
                    form.Controls.Find("OutputFolderTextBox", True).Single().Text = folder
                    CType(form.Controls.Find("RingTreeView", True).Single(), TreeView).Nodes(0).Checked = True
                    form.GetType().GetMethod("OKButton_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, {form, EventArgs.Empty})
                End Using
                For Each re In ringSet.RingEntities
                    Dim read = XDocument.Load(Directory.GetFiles(folder, "*.xml").Single(Function(f) Path.GetFileNameWithoutExtension(f).Contains(re.Id)))
                    Dim holes = read.Descendants().Where(Function(e) e.Name.LocalName = "Hole").ToList()
                    Assert.Equal(re.Ring.Holes.Count, holes.Count)
                    For Each hole In re.Ring.Holes
                        Dim node = holes.Single(Function(e) e.Elements().First(Function(c) c.Name.LocalName = "Name").Value = hole.Id)
                        Dim pointOf = Function(tag As String)
                                          Dim pos = node.Elements().First(Function(c) c.Name.LocalName = tag).Elements().Select(Function(c) Double.Parse(c.Value, Globalization.CultureInfo.InvariantCulture)).ToArray()
                                          Return New Point3(pos(0), pos(1), pos(2))
                                      End Function
                        Assert.True(pointOf("StartPoint").EffectivelyEquals(hole.Collar, 0.001), hole.Id & " collar")
                        Assert.True(pointOf("EndPoint").EffectivelyEquals(hole.Toe, 0.001), hole.Id & " toe")
                    Next
                Next
            Finally
                Directory.Delete(folder, True)
            End Try
        End Sub

        <Fact>
        Public Sub RingSetHolesExportedToDxfReadBackAsPolylinesFromCollarToToe()
            Dim ringSet As Global.Aegis.RingSet = Nothing
            NewProjectWithRingSet(ringSet)
            Dim file = TempFile("holes.dxf")
            Try
                ' As Main.ExportHoles does with the chosen file name.
                Global.Aegis.ExportHolesBaseClass.GetExporter(ringSet, file, "dxf").Export(True, Color.Red)
                Dim document As New DXFDocument()
                document.Read(file)
                Dim polylines = document.Sections(DXFDocument.ENTITIES).Polylines
                Dim holes = ringSet.GetHoles()
                Assert.Equal(6, holes.Count)
                Assert.Equal(holes.Count, polylines.Count)
                For i As Integer = 0 To holes.Count - 1
                    Assert.Equal(holes(i).Id, polylines(i).Layer)
                    Assert.True(polylines(i).Vertices(0).ToPoint3().EffectivelyEquals(holes(i).Collar, 0.000001), holes(i).Id & " collar")
                    Assert.True(polylines(i).Vertices.Last().ToPoint3().EffectivelyEquals(holes(i).Toe, 0.000001), holes(i).Id & " toe")
                Next
            Finally
                Directory.Delete(Path.GetDirectoryName(file), True)
            End Try
        End Sub

    End Class

End Namespace
