' Converts between mesh representations and splits loose triangles into separate meshes by
' connectivity. ReconstructMeshesFromCommonPoints flattens the triangles of several AegisMesh
' objects into ThreeDFace objects and passes them to ConstructMeshesFrom3DFaces. That method
' groups faces that share vertices and calls CreateGeometryMesh on each group to build an indexed
' mesh whose Tag carries a face layer. The layer then selects each resulting AegisMesh's colour
' and name. ConvertSimpleMeshToProperMesh stands apart: it turns a DXF mesh with polygon faces
' into an indexed triangle mesh.
Imports calmeZo.Utilities
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Geometry

Namespace Common.Meshes
''' <summary>
''' Holds only shared helpers; the private constructor prevents instances.
''' </summary>
Public NotInheritable Class MeshOperations

  Private Sub New()

  End Sub

  ''' <summary>
  ''' Returns Nothing for a null or empty list; otherwise the input mesh boundaries are discarded
  ''' and the regrouped meshes take the most frequent input Id as their base name.
  ''' </summary>
  Public Shared Function ReconstructMeshesFromCommonPoints(ByVal meshes As List(Of AegisMesh), ByVal default_name As String, ByVal layer_color_map As Dictionary(Of String, Color)) As List(Of AegisMesh)
    If meshes Is Nothing OrElse meshes.Count = 0 Then
      Return Nothing
    End If

    ' Counts how many input meshes carry each Id, so the most common Id can become the base name.
    Dim naming_counter As New Dictionary(Of String, Integer)
    Dim faces As New List(Of ThreeDFace)
    For Each m In meshes
      If naming_counter.ContainsKey(m.Id) = True Then
        naming_counter(m.Id) += 1
      Else
        naming_counter.Add(m.Id, 1)
      End If

      For Each ti In m.triangleIndices
        ' Each triangle becomes a standalone face, so the grouping step alone decides which
        ' triangles end up together.
        Dim p1 As New Point3D(m.points(ti.P1).x, m.points(ti.P1).y, m.points(ti.P1).z)
        Dim p2 As New Point3D(m.points(ti.P2).x, m.points(ti.P2).y, m.points(ti.P2).z)
        Dim p3 As New Point3D(m.points(ti.P3).x, m.points(ti.P3).y, m.points(ti.P3).z)
        Dim f As New ThreeDFace(p1, p2, p3)
        ' Only a string Tag is used as the layer, which later supplies the mesh name and the
        ' colour-map key.
        If m.Tag IsNot Nothing AndAlso TypeOf m.Tag Is String Then
          f.Layer = m.Tag
        End If
        faces.Add(f)
      Next
    Next

    ' Get the most common name
    Dim mesh_name As String = default_name
    If naming_counter.Keys.Count > 0 Then
      Dim name As String = mesh_name
      Dim max As Integer = Integer.MinValue
      
      ' The strict greater-than lets ties go to the key enumerated first, so counts {A:2, B:2}
      ' yield A.
      For Each kvp In naming_counter
        If kvp.Value > max Then
          name = kvp.Key
          max = kvp.Value
        End If
      Next

      mesh_name = name
    End If

    Return ConstructMeshesFrom3DFaces(faces, mesh_name, layer_color_map)
  End Function

  ''' <summary>
  ''' Returns Nothing for no faces; otherwise it returns one AegisMesh per group of faces connected
  ''' through shared vertices.
  ''' </summary>
  Public Shared Function ConstructMeshesFrom3DFaces(ByVal faces As List(Of ThreeDFace), ByVal mesh_name As String, ByVal layer_color_map As Dictionary(Of String, Color)) As List(Of AegisMesh)
    If faces Is Nothing OrElse faces.Count = 0 Then
      Return Nothing
    End If

    ' Each tuple is one group: Item1 holds its vertices and Item2 its faces.
    Dim pointsAndFacesList As New List(Of Tuple(Of HashSet(Of Point3D), HashSet(Of ThreeDFace)))
    pointsAndFacesList.Add(New Tuple(Of HashSet(Of Point3D), HashSet(Of ThreeDFace))(
                           New HashSet(Of Point3D), New HashSet(Of ThreeDFace)))
    ' Seeds the first group with the first face; the loop below visits that face again, and the
    ' sets ignore the duplicates.
    pointsAndFacesList(0).Item1.Add(faces(0).Point1)
    pointsAndFacesList(0).Item1.Add(faces(0).Point2)
    pointsAndFacesList(0).Item1.Add(faces(0).Point3)
    If faces(0).Point4 IsNot Nothing Then
      pointsAndFacesList(0).Item1.Add(faces(0).Point4)
    End If
    pointsAndFacesList(0).Item2.Add(faces(0))

    For Each f In faces
      Dim found = False
      ' A face joins only the first group sharing a vertex with it, even if it touches others; the
      ' merge pass below joins such groups.
      For Each pf In pointsAndFacesList
        If pf.Item1.Contains(f.Point1) OrElse
          pf.Item1.Contains(f.Point2) OrElse
          pf.Item1.Contains(f.Point3) Then
          'Point 1, 2, or 3 triangle
          pf.Item2.Add(f)
          pf.Item1.Add(f.Point1)
          pf.Item1.Add(f.Point2)
          pf.Item1.Add(f.Point3)
          If f.Point4 IsNot Nothing Then
            pf.Item1.Add(f.Point4)
          End If

          found = True
          Exit For
        End If

        ' A quad whose first three vertices match no group may still connect through its fourth
        ' vertex.
        If f.Point4 IsNot Nothing AndAlso pf.Item1.Contains(f.Point4) Then
          'This  face may not be found by point1,2,3 but may be found by point 4 in quad face
          pf.Item2.Add(f)
          pf.Item1.Add(f.Point1)
          pf.Item1.Add(f.Point2)
          pf.Item1.Add(f.Point3)
          pf.Item1.Add(f.Point4)

          found = True
          Exit For
        End If
      Next

      If Not found Then
        ' No current combinations work for this face so create a new one and add to the list.
        Dim pf = New Tuple(Of HashSet(Of Point3D), HashSet(Of ThreeDFace))(
          New HashSet(Of Point3D), New HashSet(Of ThreeDFace))
        pf.Item1.Add(f.Point1)
        pf.Item1.Add(f.Point2)
        pf.Item1.Add(f.Point3)
        If f.Point4 IsNot Nothing Then
          pf.Item1.Add(f.Point4)
        End If

        pf.Item2.Add(f)
        pointsAndFacesList.Add(pf)
      End If
    Next

    ' Absorbed groups are emptied rather than removed, so the list is not changed while it is
    ' enumerated. Example: faces A(p1,p2,p3), B(p4,p5,p6) and C(p3,p4,p7) in that order. C joins
    ' A's group and adds p4, then this pass merges B's group into it through p4.
    For Each pf In pointsAndFacesList
      If pf.Item1.Count = 0 OrElse pf.Item2.Count = 0 Then
        Continue For
      End If

      For Each ofp In pointsAndFacesList
        If pf Is ofp Then Continue For

        Dim intersect = pf.Item1.Intersect(ofp.Item1)
        If intersect IsNot Nothing AndAlso intersect.Count > 0 Then
          For Each p In ofp.Item1
            pf.Item1.Add(p)
          Next
          For Each f In ofp.Item2
            pf.Item2.Add(f)
          Next
          ofp.Item1.Clear()
          ofp.Item2.Clear()
        End If
      Next
    Next

    ' Iterates backwards so RemoveAt does not shift entries that are still to be checked.
    For index = pointsAndFacesList.Count - 1 To 0 Step -1
      Dim pf = pointsAndFacesList(index)
      If pf.Item1.Count = 0 OrElse pf.Item2.Count = 0 Then
        pointsAndFacesList.RemoveAt(index)
      End If
    Next

    Dim mesh_list As New List(Of AegisMesh)
    Dim mesh_count = 0
    For Each pf In pointsAndFacesList
      Dim m = CreateGeometryMesh(pf)
      Dim c = Color.Empty
      ' Untagged groups take the next wheel colour; tagged groups missing from the map keep
      ' Color.Empty. layer_color_map must be non-null whenever any group has a tag.
      If String.IsNullOrEmpty(m.Tag) = True Then
        c = calmeZo.Utilities.Colors.ColorWheel.GetNextColor()
      Else
        If layer_color_map.ContainsKey(m.Tag) = True Then
          c = layer_color_map(m.Tag)
        End If
      End If

      ' With mesh_name "Body", untagged groups become Body_0, Body_1 and so on. The counter also
      ' advances for tagged groups, so numbers can skip.
      Dim name = $"{mesh_name}_{mesh_count}"
      If String.IsNullOrEmpty(m.Tag) = False Then
        name = m.Tag
      End If

      Dim aegis_mesh = New AegisMesh(m, c, name, String.Empty, AegisMesh.MeshType.Unspecified)
      aegis_mesh.GroupName = m.Tag
      mesh_list.Add(aegis_mesh)
      mesh_count += 1
    Next

    Return mesh_list
  End Function

  ''' <summary>
  ''' Numbers the vertices in set enumeration order, and point_map turns each face corner into an
  ''' index. A quad is split along its 1-3 diagonal into triangles (1,2,3) and (1,3,4). The Tag
  ''' becomes the layer of the last face enumerated.
  ''' </summary>
  Public Shared Function CreateGeometryMesh(ByVal pointsAndFaces As Tuple(Of HashSet(Of Point3D), HashSet(Of ThreeDFace))) As Global.UUBase.Common.Math.Geometry.Mesh
    Dim point_list = New List(Of Point3)
    Dim point_map = New Dictionary(Of Point3, Integer)
    Dim index = 0
    For Each p In pointsAndFaces.Item1
      Dim pt = p.ToPoint3()
      point_list.Add(pt)
      point_map.Add(pt, index)
      index = index + 1
    Next

    Dim triangle_list = New List(Of TrianglePointIndexSet)
    Dim layer = String.Empty
    For Each f In pointsAndFaces.Item2
      layer = f.Layer
      If f.IsTriangle = True Then
        triangle_list.Add(New TrianglePointIndexSet(point_map(f.Point1.ToPoint3()),
                                                    point_map(f.Point2.ToPoint3()),
                                                    point_map(f.Point3.ToPoint3())))
      Else
        triangle_list.Add(New TrianglePointIndexSet(point_map(f.Point1.ToPoint3()),
                                                    point_map(f.Point2.ToPoint3()),
                                                    point_map(f.Point3.ToPoint3())))
        triangle_list.Add(New TrianglePointIndexSet(point_map(f.Point1.ToPoint3()),
                                                    point_map(f.Point3.ToPoint3()),
                                                    point_map(f.Point4.ToPoint3())))
      End If
    Next

    Return New Global.UUBase.Common.Math.Geometry.Mesh(point_list, triangle_list) With {
    .Tag = layer
    }
  End Function

  Public Shared Function ConvertSimpleMeshToProperMesh(ByVal mesh As Global.UU_IO.DXF.Geometry.Mesh) As Global.UUBase.Common.Math.Geometry.Mesh
    ' A null mesh, or missing or empty points or faces, yields Nothing.
    If mesh?.Points Is Nothing Then : Return Nothing
    ElseIf mesh.Points.Count = 0 Then : Return Nothing
    ElseIf mesh.Faces Is Nothing Then : Return Nothing
    ElseIf mesh.Faces.Count = 0 Then : Return Nothing
    End If

    ' Points are copied in their original order, so the DXF face indices can be used unchanged.
    Dim pList As New List(Of Point3)
    For Each m In mesh.Points
      pList.Add(m.ToPoint3)
    Next

    Dim tiList As New List(Of TrianglePointIndexSet)
    For Each f In mesh.Faces
      ' Faces with fewer than three indices cannot form a triangle and are skipped.
      If f.FaceIndexList.Count < 3 Then : Continue For
      ElseIf f.FaceIndexList.Count = 3 Then
        tiList.Add(New TrianglePointIndexSet(f.FaceIndexList(0), f.FaceIndexList(1), f.FaceIndexList(2)))
      ElseIf f.FaceIndexList.Count = 4 Then
        ' A fourth index of -1 marks a triangle stored in four slots.
        If f.FaceIndexList(3) = -1 Then
          tiList.Add(New TrianglePointIndexSet(f.FaceIndexList(0), f.FaceIndexList(1), f.FaceIndexList(2)))
        Else
          tiList.Add(New TrianglePointIndexSet(f.FaceIndexList(0), f.FaceIndexList(1), f.FaceIndexList(2)))
          tiList.Add(New TrianglePointIndexSet(f.FaceIndexList(0), f.FaceIndexList(2), f.FaceIndexList(3)))
        End If
      Else
        ' Larger polygons are fanned from the first vertex, so indices [a,b,c,d,e] give (a,b,c),
        ' (a,c,d) and (a,d,e).
        Dim p1 As Integer = f.FaceIndexList(0)
        Dim p2 As Integer = f.FaceIndexList(1)
        Dim maxIndex = f.FaceIndexList.Count - 1
#Disable Warning BC42016 ' Conversion from 'Double' to 'Integer' may lose precision.
        For index = 2 To maxIndex
          tiList.Add(New TrianglePointIndexSet(p1, p2, f.FaceIndexList(index)))
          p2 = f.FaceIndexList(index)
        Next
#Enable Warning BC42016 ' Conversion from 'Double' to 'Integer' may lose precision.
      End If
    Next

    Return New Global.UUBase.Common.Math.Geometry.Mesh(pList, tiList)
  End Function
End Class
End Namespace
