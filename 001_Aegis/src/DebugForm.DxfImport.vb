' Handles the DXF import button by asking for a file, parsing it into a DXFDocument, writing a
' text dump of what was parsed into the output text box, and then turning its meshes, lines and
' polylines into project objects. The dump and the conversion each walk dxf_Document.Sections on
' their own. The dump only reads the document. The conversion adds to
' _global.ActiveProject.CADMeshes and CADPaths. A single layer-name counter, shared across all
' sections and all three object kinds, keeps the first object on a layer under the plain layer
' name and gives each later one a numbered suffix.
Imports System.Text
Imports UU_IO.DXF
Imports UU_IO.DXF.Entities
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Geometry

Partial Public Class DebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' The steps run in a fixed order: choose and check the file, read it, show the dump, then add
    ''' the converted objects. The text box is therefore filled before any project object is
    ''' created.
    ''' </summary>
    Private Sub importDxf_Click(sender As Object, e As EventArgs) Handles ImportDXFButton.Click

        ' An empty or Nothing result, or a path that does not point to an existing file, ends the
        ' handler before any parsing or project change happens.
        Dim dxf_FilePath = Me.SelectDxfFileToImport()
        If String.IsNullOrEmpty(dxf_FilePath) OrElse Not IO.File.Exists(dxf_FilePath) Then Exit Sub

        Dim dxf_Document As New DXFDocument()
        ' Everything below reads the collections this call fills in, so it must come first.
        dxf_Document.Read(dxf_FilePath)

#Region "Import test"
        ' Nesting depth in the dump is shown by runs of this character. Sections have no prefix,
        ' their children get 15, entity details get 25, the deepest lists get 30 and unclassified
        ' keywords get 40.
        Dim separator As Char = "."
        Dim OutputString As New StringBuilder
        OutputString.AppendFormat("Sections: {0}", dxf_Document.Sections.Count).AppendLine()
        For Each section In dxf_Document.Sections
            ' Sections is enumerated as key/value pairs. Each line shows the section name followed
            ' by "#" and the number of entries in its Contents.
            OutputString.AppendFormat("{0} #{1}", section.Value.Name, section.Value.Contents.Count).AppendLine()
            ' Each child collection (tables, blocks, entities, unclassified keywords) is skipped
            ' when it is Nothing or empty, so a section may print only its header line.
            If section.Value.Tables IsNot Nothing AndAlso section.Value.Tables.Count > 0 Then
                For Each Table In section.Value.Tables
                    OutputString.AppendFormat("{0}{1} #{2}", New String(separator, 15), Table.Value.Name, Table.Value.Contents.Count).AppendLine()
                    If Table.Value.Layers IsNot Nothing AndAlso Table.Value.Layers.Count > 0 Then
                        For Each Layer In Table.Value.Layers
                            OutputString.AppendFormat("{0}{1} #{2}", New String(separator, 30), Layer.Name, Layer.Contents.Count).AppendLine()
                        Next
                    End If
                Next
            End If
            If section.Value.Blocks IsNot Nothing AndAlso section.Value.Blocks.Count > 0 Then
                For Each Block In section.Value.Blocks
                    ' Blocks are listed by their dictionary key rather than a Name property.
                    OutputString.AppendFormat("{0}{1} #{2}", New String(separator, 15), Block.Key, Block.Value.Contents.Count).AppendLine()
                Next
            End If
            If section.Value.Entities IsNot Nothing AndAlso section.Value.Entities.Count > 0 Then
                For Each Entity In section.Value.Entities
                    ' The TypeOf checks are tried in order and the first match wins. Any entity
                    ' type not handled here falls through to the generic line with its name and
                    ' Contents count.
                    If TypeOf (Entity) Is DXFPolyline Then
                        Dim pline = DirectCast(Entity, DXFPolyline)
                        OutputString.AppendFormat("{0}{1} - Layer: {2} - #Vertices {3}", New String(separator, 15), pline.Name, pline.Layer, pline.Vertices.Count).AppendLine()
                        OutputString.AppendFormat("{0}{1}", New String(separator, 25), pline.Subclass).AppendLine()
                        OutputString.AppendFormat("{0}Closed: {1}", New String(separator, 25), pline.IsClosed.ToString()).AppendLine()
                        OutputString.AppendFormat("{0}Is 3D: {1}", New String(separator, 25), pline.IsThreeD.ToString()).AppendLine()
                        OutputString.AppendFormat("{0}Polygon Mesh: {1}", New String(separator, 25), pline.IsPolygonMesh.ToString()).AppendLine()
                        OutputString.AppendFormat("{0}Polygon Mesh closed: {1}", New String(separator, 25), pline.IsPolygonMeshClosed.ToString()).AppendLine()
                        OutputString.AppendFormat("{0}PolyfaceMesh: {1}", New String(separator, 25), pline.IsPolyFaceMesh.ToString()).AppendLine()
                        ' For a polyface mesh, the vertices move one level deeper (30) and are
                        ' followed by the face list. Each face prints its four FaceVertex values
                        ' as one tuple.
                        If pline.IsPolyFaceMesh Then
                            OutputString.AppendFormat("{0}Vertices #{1}", New String(separator, 25), pline.Vertices.Count).AppendLine()
                            For Each vert In pline.Vertices
                                OutputString.AppendFormat("{0}({1}, {2}, {3})", New String(separator, 30), vert.X, vert.Y, vert.Z).AppendLine()
                            Next
                            OutputString.AppendFormat("{0}#Faces {1}", New String(separator, 25), pline.Faces.Count).AppendLine()
                            For Each face In pline.Faces
                                OutputString.AppendFormat("{0}({1}, {2}, {3}, {4})", New String(separator, 30), face.FaceVertex1, face.FaceVertex2, face.FaceVertex3, face.FaceVertex4).AppendLine()
                            Next
                        Else
                            ' For any other polyline, the vertex coordinates are printed directly
                            ' at depth 25.
                            For Each vert In pline.Vertices
                                OutputString.AppendFormat("{0}({1}, {2}, {3})", New String(separator, 25), vert.X, vert.Y, vert.Z).AppendLine()
                            Next
                        End If
                    ElseIf TypeOf (Entity) Is DXFLine Then
                        Dim line = DirectCast(Entity, DXFLine)
                        OutputString.AppendFormat("{0}{1} - Layer: {2}", New String(separator, 15), line.Name, line.Layer).AppendLine()
                        OutputString.AppendFormat("{0}Start: ({1}, {2}, {3})", New String(separator, 25), line.StartPoint.X, line.StartPoint.Y, line.StartPoint.Z).AppendLine()
                        OutputString.AppendFormat("{0}End: ({1}, {2}, {3})", New String(separator, 25), line.EndPoint.X, line.EndPoint.Y, line.EndPoint.Z).AppendLine()
                    ElseIf TypeOf (Entity) Is DXF3DFace Then
                        Dim face = DirectCast(Entity, DXF3DFace)
                        OutputString.AppendFormat("{0}{1} - Layer: {2}", New String(separator, 15), face.Name, face.Layer).AppendLine()
                        OutputString.AppendFormat("{0}P1: ({1}, {2}, {3})", New String(separator, 25), face.Point1.X, face.Point1.Y, face.Point1.Z).AppendLine()
                        OutputString.AppendFormat("{0}P2: ({1}, {2}, {3})", New String(separator, 25), face.Point2.X, face.Point2.Y, face.Point2.Z).AppendLine()
                        OutputString.AppendFormat("{0}P3: ({1}, {2}, {3})", New String(separator, 25), face.Point3.X, face.Point3.Y, face.Point3.Z).AppendLine()
                        ' A fourth corner is printed only when the face is not a triangle and
                        ' Point4 is actually set.
                        If Not face.IsTriangle Then
                            If face.Point4 IsNot Nothing Then
                                OutputString.AppendFormat("{0}P4: ({1}, {2}, {3})", New String(separator, 25), face.Point4.X, face.Point4.Y, face.Point4.Z).AppendLine()
                            End If
                        End If
                    ElseIf TypeOf (Entity) Is DXFMesh Then
                        Dim mesh = DirectCast(Entity, DXFMesh)
                        OutputString.AppendFormat("{0}{1} - Layer: {2}", New String(separator, 15), mesh.Name, mesh.Layer).AppendLine()
                        ' Meshes print only their vertex, face and edge counts, not their
                        ' coordinates.
                        OutputString.AppendFormat("{0}Vertices #{1}", New String(separator, 25), mesh.Vertices.Count).AppendLine()
                        OutputString.AppendFormat("{0}Faces #{1}", New String(separator, 25), mesh.Faces.Count).AppendLine()
                        OutputString.AppendFormat("{0}Edges #{1}", New String(separator, 25), mesh.Edges.Count).AppendLine()
                    ElseIf TypeOf (Entity) Is DXFLWPolyline Then
                        Dim pline = DirectCast(Entity, DXFLWPolyline)
                        OutputString.AppendFormat("{0}{1} - Layer: {2} - #Vertices {3}", New String(separator, 15), pline.Name, pline.Layer, pline.Vertices.Count).AppendLine()
                        OutputString.AppendFormat("{0}{1}", New String(separator, 25), pline.Subclass).AppendLine()
                        OutputString.AppendFormat("{0}Closed: {1}", New String(separator, 25), pline.IsClosed.ToString()).AppendLine()
                        ' Lightweight polylines print their vertices the same way as ordinary
                        ' non-mesh polylines.
                        For Each vert In pline.Vertices
                            OutputString.AppendFormat("{0}({1}, {2}, {3})", New String(separator, 25), vert.X, vert.Y, vert.Z).AppendLine()
                        Next
                    Else
                        OutputString.AppendFormat("{0}{1} #{2}", New String(separator, 15), Entity.Name, Entity.Contents.Count).AppendLine()
                    End If
                Next
            End If
            If section.Value.UnClassifiedKeyWords IsNot Nothing AndAlso section.Value.UnClassifiedKeyWords.Count > 0 Then
                ' The chained AppendLine leaves a blank line between the "Unknown:" header and the
                ' keyword list.
                OutputString.AppendLine("Unknown:").AppendLine()
                For Each keyword In section.Value.UnClassifiedKeyWords
                    OutputString.AppendFormat("{0}{1}", New String(separator, 40), keyword).AppendLine()
                Next
            End If
        Next
        ' The whole dump replaces the text box contents at once. It is visible even if the
        ' conversion below fails partway.
        Me.OutputTextbox.Text = OutputString.ToString()
#End Region

        ' Maps each source layer name to how many times it has been seen after the first. For
        ' example, three objects on layer "Wall" become "Wall", "Wall_1" and "Wall_2". Keys use
        ' the default case-sensitive string comparison, so "wall" and "Wall" are counted
        ' separately.
        Dim layerCounts As New Dictionary(Of String, Integer)
        For Each section In dxf_Document.Sections
            ' Within each section, meshes are converted first, then lines, then polylines, and
            ' this order sets the suffixes. A mesh and a line on layer "A" become "A" and "A_1"
            ' respectively.
            If section.Value.Meshes IsNot Nothing AndAlso section.Value.Meshes.Count > 0 Then
                For Each mesh In section.Value.Meshes
                    Dim layerName As String = mesh.Layer
                    ' The counter is incremented before it is formatted, so the first duplicate
                    ' gets suffix 1. The stored 0 marks only that the name has been seen.
                    If layerCounts.ContainsKey(layerName) Then
                        layerCounts(layerName) = layerCounts(layerName) + 1
                        layerName = String.Format("{0}_{1}", layerName, layerCounts(layerName))
                    Else
                        layerCounts(layerName) = 0
                    End If
                    Dim meshGeometry = ConvertDxfMesh(mesh)
                    ' Each imported mesh gets a new color from ColorWheel, the possibly suffixed
                    ' layer name, and the source file path. It is given MeshType.Unspecified.
                    Dim importedMesh As New AegisMesh(meshGeometry, calmeZo.Utilities.Colors.ColorWheel.GetNextColor(), layerName, dxf_FilePath, AegisMesh.MeshType.Unspecified)
                    _global.ActiveProject.CADMeshes.Add(importedMesh)
                Next
            End If
            If section.Value.Lines IsNot Nothing AndAlso section.Value.Lines.Count > 0 Then
                For Each dxfLine In section.Value.Lines
                    Dim layerName As String = dxfLine.Layer
                    If layerCounts.ContainsKey(layerName) Then
                        layerCounts(layerName) = layerCounts(layerName) + 1
                        layerName = String.Format("{0}_{1}", layerName, layerCounts(layerName))
                    Else
                        layerCounts(layerName) = 0
                    End If
                    ' A DXF line becomes a two-point path from StartPoint to EndPoint.
                    Dim linePoints As New List(Of Point3)
                    linePoints.Add(dxfLine.StartPoint.ToPoint3())
                    linePoints.Add(dxfLine.EndPoint.ToPoint3())
                    ' Lines use the same naming and coloring steps as meshes, but are stored as
                    ' paths in CADPaths.
                    Dim linePath As New AegisPath(linePoints, calmeZo.Utilities.Colors.ColorWheel.GetNextColor(), layerName, dxf_FilePath)
                    _global.ActiveProject.CADPaths.Add(linePath)
                Next
            End If
            If section.Value.Polylines IsNot Nothing AndAlso section.Value.Polylines.Count > 0 Then
                For Each polyline In section.Value.Polylines
                    Dim layerName As String = polyline.Layer
                    If layerCounts.ContainsKey(layerName) Then
                        layerCounts(layerName) = layerCounts(layerName) + 1
                        layerName = String.Format("{0}_{1}", layerName, layerCounts(layerName))
                    Else
                        layerCounts(layerName) = 0
                    End If
                    Dim pathPoints As New List(Of Point3)
                    ' Vertices are copied in file order, so the path follows the polyline's
                    ' drawing order.
                    For Each vertex In polyline.Vertices
                        pathPoints.Add(vertex.ToPoint3())
                    Next
                    ' A closed polyline repeats its first point at the end so the path returns to
                    ' its start. For example, four vertices give a path of five points.
                    If polyline.IsClosed Then
                        pathPoints.Add(pathPoints(0))
                    End If
                    ' Polylines share CADPaths and layerCounts with lines, so they continue the
                    ' same per-layer numbering.
                    Dim polylinePath As New AegisPath(pathPoints, calmeZo.Utilities.Colors.ColorWheel.GetNextColor(), layerName, dxf_FilePath)
                    _global.ActiveProject.CADPaths.Add(polylinePath)
                Next
            End If
        Next

    End Sub

End Class
