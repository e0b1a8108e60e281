' Holds one mesh vertex as three coordinates and turns it, or a list of such vertices, into
' Point3D values with an empty layer name.
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.DXF.Entities

    Public Class DXFMeshVertex
        Inherits DXFEntity

        Public Const X_NAME As Integer = 10
        Public Const Y_NAME As Integer = 20
        Public Const Z_NAME As Integer = 30

        Property X As Double
        Property Y As Double
        Property Z As Double

        Public Function ToPoint3D() As Point3D
            Return New Point3D(X, Y, Z, "")
        End Function

        ''' <summary>
        ''' The unit converter is ignored, so vertex coordinates come back exactly as stored.
        ''' </summary>
        Public Overrides Function GetGeometry(unitConverter As UnitConverter) As GeometricEntity
            Return ToPoint3D()
        End Function

        ''' <summary>
        ''' A Nothing or empty list returns Nothing rather than an empty list. Otherwise the result
        ''' has one point per vertex, in input order.
        ''' </summary>
        Public Shared Function ToPoint3D(vertices As List(Of DXFMeshVertex)) As List(Of Point3D)

            If vertices Is Nothing OrElse vertices.Count = 0 Then
                Return Nothing
            End If

            Dim newMeshPoints As New List(Of Point3D)

            For Each vertice As DXFMeshVertex In vertices
                Dim meshVertice As Point3D = vertice.ToPoint3D()

                If meshVertice IsNot Nothing Then
                    newMeshPoints.Add(meshVertice)
                End If
            Next

            Return newMeshPoints

        End Function

    End Class


End Namespace
