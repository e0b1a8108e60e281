Imports UU_IO.DXF.Entities
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.DXF.Entities

    ''' <summary>
    ''' Holds a MESH entity's vertices, faces, edges and binary data, built in one pass over the
    ''' group code/value pairs in Contents.
    ''' </summary>
    Public Class DXFMesh
        Inherits DXFEntity

        Public Const MESH_START_NAME As String = "MESH"

        ''' <summary>
        ''' Values under this code are kept as raw strings in the order read, without decoding.
        ''' </summary>
        Public Const BINARY_DATA_GROUP_CODE As Integer = 310

        ''' <summary>
        ''' Each of these three codes selects the list that later 10/20/30 and 90 groups belong to.
        ''' </summary>
        Public Const VERTEX_LIST_GROUP_CODE As Integer = 92
        Public Const FACE_LIST_GROUP_CODE As Integer = 93
        Public Const EDGE_LIST_GROUP_CODE As Integer = 94

        ''' <summary>
        ''' Vertices follow the vertex count (92) as 10/20/30 groups; the values under 90 after the
        ''' face list size (93) run as a vertex count and that many 0-based indices per face, and
        ''' after the edge count (94) as pairs of vertex indices.
        ''' </summary>
        Public Sub New(reader As DXFTokenReader)
            MyBase.New(reader)
            BinaryData = New List(Of String)
            Vertices = New List(Of DXFMeshVertex)
            Faces = New List(Of DXFMeshFace)
            Edges = New List(Of DXFMeshEdge)
            ' Zero means no list has started yet, so coordinate and 90 groups that come before any
            ' 92, 93 or 94 are ignored.
            Dim list_code As Integer = 0
            Dim face As DXFMeshFace = Nothing
            Dim face_size As Integer = 0
            Dim edge_start As Integer? = Nothing
            For Each pair In Contents
                Select Case pair.Item1
                    Case VERTEX_LIST_GROUP_CODE, FACE_LIST_GROUP_CODE, EDGE_LIST_GROUP_CODE
                        ' Switching lists resets neither the face being filled nor a pending edge
                        ' start, so either carries over into a later list of the same kind.
                        list_code = pair.Item1
                    Case BINARY_DATA_GROUP_CODE
                        BinaryData.Add(pair.Item2)
                    Case DXFMeshVertex.X_NAME
                        ' Each X group starts a new vertex, and Y and Z fill the latest one; a Y
                        ' or Z that comes before any X is dropped.
                        If list_code = VERTEX_LIST_GROUP_CODE Then Vertices.Add(New DXFMeshVertex With {.X = StringToDouble(pair.Item2), .Layer = Layer})
                    Case DXFMeshVertex.Y_NAME
                        If list_code = VERTEX_LIST_GROUP_CODE AndAlso Vertices.Count > 0 Then Vertices(Vertices.Count - 1).Y = StringToDouble(pair.Item2)
                    Case DXFMeshVertex.Z_NAME
                        If list_code = VERTEX_LIST_GROUP_CODE AndAlso Vertices.Count > 0 Then Vertices(Vertices.Count - 1).Z = StringToDouble(pair.Item2)
                    Case DXFMeshFace.FACE_INDEX_GROUPCODE
                        Dim value As Integer = StringToInteger(pair.Item2)
                        If list_code = FACE_LIST_GROUP_CODE Then
                            ' For the values 3, 0, 1, 2, 4, the first 3 opens a face of size 3 and
                            ' 0, 1, 2 fill it. The face is then full, so 4 becomes the next face's
                            ' size. A size of 0 is full at once, so the next value opens another
                            ' face.
                            If face Is Nothing OrElse face.VerticeIndex.Count = face_size Then
                                face_size = value
                                face = New DXFMeshFace With {.VerticeIndex = New List(Of Integer), .Layer = Layer}
                                Faces.Add(face)
                            Else
                                face.VerticeIndex.Add(value)
                            End If
                        ElseIf list_code = EDGE_LIST_GROUP_CODE Then
                            ' Values pair up in order, so an odd value left at the end never
                            ' becomes an edge.
                            If edge_start.HasValue Then
                                Edges.Add(New DXFMeshEdge With {.EdgeStart = edge_start.Value, .EdgeEnd = value, .Layer = Layer})
                                edge_start = Nothing
                            Else
                                edge_start = value
                            End If
                        End If
                End Select
            Next
        End Sub

        Property BinaryData As List(Of String)
        Property Vertices As List(Of DXFMeshVertex)
        Property Faces As List(Of DXFMeshFace)
        Property Edges As List(Of DXFMeshEdge)

        ''' <summary>
        ''' Either list is Nothing when its source is null or empty. Only the points are converted,
        ''' because faces hold vertex indices, not coordinates.
        ''' </summary>
        Public Overrides Function GetGeometry(unitConverter As UnitConverter) As GeometricEntity
            Dim newPoints As List(Of Point3D) = DXFMeshVertex.ToPoint3D(Vertices)
            Dim newFaces As List(Of MeshFace) = DXFMeshFace.ToMeshFace(Faces)

            ' Without a converter, the coordinates stay in the file's units.
            If unitConverter IsNot Nothing Then
                newPoints = ConvertPointsToProperUnits(newPoints, unitConverter)
            End If

            Return New Mesh(Layer, newPoints, newFaces)
        End Function

        ''' <summary>
        ''' True for a token with group code 0 and the value MESH, which marks where this entity
        ''' starts.
        ''' </summary>
        Public Shared Function IsMeshStart(token As DXFTokenReader.DXFCurrentToken) As Boolean
            Return IsGroupCodeAndValue(0, MESH_START_NAME, token)
        End Function

    End Class


End Namespace
