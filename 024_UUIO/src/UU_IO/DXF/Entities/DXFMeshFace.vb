' Holds one mesh face as a list of vertex indices and turns lists of such faces into MeshFace
' objects, optionally shifting every index by a fixed offset.
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.DXF.Entities

    Public Class DXFMeshFace
        Inherits DXFEntity

        Public Const FACE_INDEX_GROUPCODE As Integer = 90

        Public Property VerticeIndex As List(Of Integer)

        Public Overrides Function GetGeometry(unitConverter As UnitConverter) As GeometricEntity
            Return New MeshFace(VerticeIndex)
        End Function

        ''' <summary>
        ''' A Nothing or empty input returns Nothing, not an empty list. With index_offset 4, a face
        ''' with indices 0, 1, 2 becomes 4, 5, 6. A face whose VerticeIndex is Nothing yields a
        ''' MeshFace built from Nothing.
        ''' </summary>
        Public Shared Function ToMeshFace(faces As List(Of DXFMeshFace), Optional index_offset As Integer = 0) As List(Of MeshFace)

            If faces Is Nothing OrElse faces.Count = 0 Then
                Return Nothing
            End If

            Dim newMeshFaces As New List(Of MeshFace)

            For Each face As DXFMeshFace In faces
                Dim meshFace As MeshFace = New MeshFace(If(face.VerticeIndex Is Nothing, Nothing, face.VerticeIndex.Select(Function(i) i + index_offset).ToList()))

                If meshFace IsNot Nothing Then
                    newMeshFaces.Add(meshFace)
                End If
            Next

            Return newMeshFaces

        End Function

    End Class

End Namespace
