' Mesh pairs a layer with a list of Point3D values and a list of MeshFace objects. It keeps the
' caller's own lists rather than copies, so later changes to those lists show through the
' read-only properties.
Namespace UU_IO.DXF.Geometry
Public Class Mesh
    Inherits GeometricEntity

    Public Sub New(layer As String, points As List(Of Point3D), faces As List(Of MeshFace))
        MyBase.New(layer)

        Me._Points = points
        Me._Faces = faces

    End Sub

#Region "Properties"

    Private _Points As List(Of Point3D)
    Public ReadOnly Property Points() As List(Of Point3D)
        Get
            Return Me._Points
        End Get
    End Property

    Private _Faces As List(Of MeshFace)
    Public ReadOnly Property Faces() As List(Of MeshFace)
        Get
            Return Me._Faces
        End Get
    End Property

#End Region

End Class
End Namespace
