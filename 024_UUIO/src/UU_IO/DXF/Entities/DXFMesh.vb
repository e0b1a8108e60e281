Imports UU_IO.DXF.Entities
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.DXF.Entities

    Public Class DXFMesh
        Inherits DXFEntity

        Public Const MESH_START_NAME As String = "MESH"

        Public Const BINARY_DATA_GROUP_CODE As Integer = 310

        Public Const VERTEX_LIST_GROUP_CODE As Integer = 92
        Public Const FACE_LIST_GROUP_CODE As Integer = 93
        Public Const EDGE_LIST_GROUP_CODE As Integer = 94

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

            If unitConverter IsNot Nothing Then
                newPoints = ConvertPointsToProperUnits(newPoints, unitConverter)
            End If

            Return New Mesh(Layer, newPoints, newFaces)
        End Function

        Public Shared Function IsMeshStart(token As DXFTokenReader.DXFCurrentToken) As Boolean
            Return IsGroupCodeAndValue(0, MESH_START_NAME, token)
        End Function

    End Class


End Namespace
