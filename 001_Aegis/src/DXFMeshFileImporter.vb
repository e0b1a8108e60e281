' Reads a DXF file on the background worker and turns its ENTITIES section into AegisMesh objects,
' colored from the file's own color codes or from its LAYER table. OnDoWork builds a DXFDocument
' with an optional unit converter and relays the document's progress through
' OnDocumentReportProgress. It collects layer colors first, then converts mesh entities and then
' 3D faces, and assigns the combined list to AegisMeshes only at the end. The progress handler is
' detached in every case, and any read or conversion error propagates to the caller.
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports Aegis.Common.Meshes
Imports calmeZo.Utilities

''' <summary>
''' Represents a mesh threaded file read operation.
''' </summary>
Public Class DXFMeshFileImporter
    Inherits WireframeFileImporter

    ''' <summary>
    ''' Kept separately from the path given to the base class; it is the file that is read, the
    ''' source stored on each mesh, and the basis of the group name.
    ''' </summary>
    Private fileName As String

    Public Sub New(filePath As String, fileUnits As Length.Unit)
        MyBase.New(filePath, fileUnits)
        fileName = filePath
    End Sub

    ''' <summary>
    ''' Runs when the BG thread starts.
    ''' </summary>
    ''' <param name="e">Info on the operation.</param>
    Protected Overrides Sub OnDoWork(e As System.ComponentModel.DoWorkEventArgs)
        ' Called first, before FileUnits is consulted and the file is opened.
        MyBase.OnDoWork(e)
        Dim converter As UnitConverter = Nothing
        ' No converter is made when the file is already in meters, so the document gets Nothing;
        ' otherwise the converter works between meters and the file units.
        If FileUnits <> Length.Unit.Meters Then
            converter = New LengthConverter(Length.Unit.Meters, FileUnits)
        End If
        Dim document As New DXFDocument(converter)
        AddHandler document.ReportProgress, AddressOf OnDocumentReportProgress

        Try
            document.Read(fileName)

            ' Every mesh from this file, whether from mesh entities or 3D faces, gets the file
            ' name without its extension as its group; for example, C:\data\pit.dxf gives pit.
            Dim groupName As String = System.IO.Path.GetFileNameWithoutExtension(fileName)

            Dim allMeshes As New List(Of AegisMesh)
            Dim layerColorCode As New Dictionary(Of String, Integer)
            ' Maps a layer name to its display color. It is filled before entities are read
            ' because both the mesh path and the face path look colors up in it.
            Dim layerColorLut As New Dictionary(Of String, Color)

            If document.Sections.ContainsKey("TABLES") Then
                Dim tableSection As DXFSection = document.Sections("TABLES")
                If tableSection.Tables.ContainsKey("LAYER") Then
                    Dim layerTable As DXFTable = tableSection.Tables("LAYER")
                    Dim colorMap As New DXFColorPaletteMap()
                    For Each layer As DXFLayer In layerTable.Layers
                        ' Dictionary.Add throws on a repeated layer name, and that aborts the
                        ' whole import through the outer Try.
                        layerColorLut.Add(layer.Name, colorMap.GetColor(layer.ColorIndex))
                    Next
                End If
            End If

            If document.Sections.ContainsKey("ENTITIES") Then
                Dim geometrySection As DXFSection = document.Sections("ENTITIES")
                If geometrySection.Meshes IsNot Nothing AndAlso geometrySection.Meshes.Count > 0 Then
                    Dim colorMap As New DXFColorPaletteMap()
                    Dim aegMeshes As New List(Of AegisMesh)
                    Dim meshGroups As New Dictionary(Of String, List(Of AegisMesh))

                    For Each item As UU_IO.DXF.Geometry.Mesh In geometrySection.Meshes
                        Dim layerName As String = item.Layer
                        Dim renderMesh As UUBase.Common.Math.Geometry.Mesh = MeshOperations.ConvertSimpleMeshToProperMesh(item)
                        ' An entity that cannot be converted comes back as Nothing and is skipped,
                        ' so it gets no color and no group.
                        If renderMesh IsNot Nothing Then
                            Dim meshColor As Color = Color.SandyBrown
                            ' Color order: a positive entity color code wins, then the color of
                            ' the entity's layer, then the next wheel color for a layer missing
                            ' from the table. A code of zero or below never indexes the palette.
                            If item.DXFColorCode > 0 Then
                                meshColor = colorMap.GetColor(item.DXFColorCode)
                            Else
                                If layerColorLut.ContainsKey(item.Layer) Then
                                    meshColor = layerColorLut(item.Layer)
                                Else
                                    meshColor = Colors.ColorWheel.GetNextColor
                                End If
                            End If

                            Dim newMesh As New AegisMesh(renderMesh, meshColor, layerName, fileName, AegisMesh.MeshType.Unspecified)
                            ' Mesh entities are tagged with their layer, unlike the face meshes
                            ' below, which are tagged with the file name.
                            newMesh.Tag = item.Layer
                            newMesh.GroupName = groupName
                            aegMeshes.Add(newMesh)

                            If meshGroups.ContainsKey(item.Layer) Then
                                meshGroups(item.Layer).Add(newMesh)
                            Else
                                meshGroups(item.Layer) = New List(Of AegisMesh)
                                meshGroups(item.Layer).Add(newMesh)
                            End If
                        End If

                    Next

                    If aegMeshes.Count > 0 Then allMeshes.AddRange(aegMeshes)
                End If

                If geometrySection.Faces IsNot Nothing AndAlso geometrySection.Faces.Count > 0 Then
                    Dim name As String = System.IO.Path.GetFileNameWithoutExtension(fileName)
                    Dim aegMeshes As New List(Of AegisMesh)
                    Dim meshGroups As New Dictionary(Of String, List(Of AegisMesh))

                    ' Face meshes are built in one call that receives the layer colors, so their
                    ' coloring is decided there and not by the rules above.
                    Dim construtedMeshes = MeshOperations.ConstructMeshesFrom3DFaces(geometrySection.Faces, name, layerColorLut)
                    If construtedMeshes IsNot Nothing AndAlso construtedMeshes.Count > 0 Then
                        For Each faceMesh As AegisMesh In construtedMeshes
                            faceMesh.Tag = name
                            faceMesh.GroupName = groupName
                            If meshGroups.ContainsKey(faceMesh.GroupName) Then
                                meshGroups(faceMesh.GroupName).Add(faceMesh)
                            Else
                                meshGroups(faceMesh.GroupName) = New List(Of AegisMesh)
                                meshGroups(faceMesh.GroupName).Add(faceMesh)
                            End If
                            aegMeshes.Add(faceMesh)
                        Next
                    End If

                    ' Face meshes are appended after the mesh entities, so the final list keeps
                    ' that order.
                    If aegMeshes.Count > 0 Then allMeshes.AddRange(aegMeshes)

                End If
            End If

            ' Reached only if every step above succeeded; on any exception AegisMeshes keeps its
            ' previous value and the error is passed on to the caller.
            Me.AegisMeshes = allMeshes

        Catch ex As Exception
            Throw
        Finally
            ' Placed in Finally so the document's progress handler is removed whether reading
            ' succeeds or throws.
            RemoveHandler document.ReportProgress, AddressOf OnDocumentReportProgress
        End Try

    End Sub

    Private Sub OnDocumentReportProgress(ByVal a As Integer)
        ' Passes the document's progress value unchanged to the base class's reporting.
        ReportProgress(a)
    End Sub

End Class
